' Builds every army list book from an XML document and also keeps one flat list of all their army
' lists sorted by name. A player's army name is matched against that sorted list by binary search.
' When the same name occurs in books of different epochs, the epoch of the previous match, kept in
' _lastEpoche, decides which list is chosen and is then updated. So the order in which players are
' checked can change the result.
Imports System.Xml

Public Class clArmyListBookContainer

    Private _bookList As List(Of clArmyListBook)
    Private _alphaArmyList As New List(Of clArmyList)
    Private _lastEpoche As String = "AM"

#Region "Konstruktoren"
    Public Sub New(xmlDoc As XmlDocument)
        Dim book As clArmyListBook
        Dim node As XmlNode
        Dim nodeList As XmlNodeList

        If xmlDoc IsNot Nothing Then
            _bookList = New List(Of clArmyListBook)
            ' Buch elements are collected from anywhere in the document.
            nodeList = xmlDoc.GetElementsByTagName("Buch")
            For Each node In nodeList
                book = New clArmyListBook(CType(node, XmlElement))
                _bookList.Add(book)
                For Each item As clArmyList In book.armyList
                    _alphaArmyList.Add(item)
                Next
            Next
        End If
        ' Sorts with clArmyList.CompareTo, by lowercased name; the binary search in getArmyByName
        ' depends on this order.
        _alphaArmyList.Sort()
    End Sub
#End Region

#Region "Properties"
    Public ReadOnly Property bookList As List(Of clArmyListBook)
        Get
            Return _bookList
        End Get
    End Property

    Public WriteOnly Property lastEpoche As String
        Set(value As String)
            _lastEpoche = value
        End Set
    End Property

    ''' <summary>
    ''' Scans every book without stopping, so with duplicate numbers the last match wins; returns
    ''' Nothing when none matches.
    ''' </summary>
    Public Function getBookById(id As Integer) As clArmyListBook
        Dim rBook As clArmyListBook
        rBook = Nothing
        For Each b As clArmyListBook In _bookList
            If b.bookNumber = id Then rBook = b
        Next
        Return rBook
    End Function

    Public ReadOnly Property alphaArmyList As List(Of clArmyList)
        Get
            Return _alphaArmyList
        End Get
    End Property


#End Region

#Region "Funktionen"
    Public Sub checkPlayerArmy(player As clPlayer)
        Dim armyList As clArmyList

        armyList = getArmyByName(player.army)
        ' An unmatched name leaves the player's current list object unchanged.
        If armyList IsNot Nothing Then player.armyListObject = armyList
    End Sub

    Private Function getArmyByName(armyName As String) As clArmyList
        Dim armyList As clArmyList
        Dim i As Integer
        Dim low As Integer = 0
        ' Requires a name that is not Nothing; an empty list finds nothing. The loop can stop with
        ' high <= low on a mismatch, so the match is checked again below.
        Dim high As Integer = _alphaArmyList.Count - 1
        ' With 5 entries the search starts at index 2; if that name is smaller, low becomes 3 and
        ' half becomes 3.
        Dim half As Integer = (high + low) \ 2
        Dim down As Boolean = False
        armyList = Nothing
        If _alphaArmyList.Count = 0 Then Return armyList
        Do While (_alphaArmyList(half).listName.ToLower <> armyName.ToLower) And (high > low)
            If _alphaArmyList(half).listName.ToLower < armyName.ToLower Then
                low = half + 1
            Else
                high = half - 1
            End If
            half = (high + low) \ 2
        Loop

        If _alphaArmyList(half).listName.ToLower = armyName.ToLower Then
            'Mehrdeutigkeit prüfen
            armyList = _alphaArmyList(half)
            If armyList.book.epoche <> _lastEpoche Then
                'von der gefundenen Stelle aus rückwärts suchen, ob die gleiche Liste schon mal gefunden wurde alternativ innerhalb der aktuellen Epoche erscheint
                'keine Armeeliste kann in mehr verschiedenen Büchern der selben Epoche erscheinen
                i = half - 1
                down = True
                Do While (i >= 0) And down
                    If (_alphaArmyList(i).listName.ToLower <> armyName.ToLower) Or (_alphaArmyList(i).book.epoche = _lastEpoche) Then
                        down = False
                    End If
                    i -= 1
                Loop
                If _alphaArmyList(i + 1).listName.ToLower = armyName.ToLower And _alphaArmyList(i + 1).book.epoche = _lastEpoche Then
                    armyList = _alphaArmyList(i + 1)
                Else
                    'Gegenfall
                    i = half + 1
                    down = True
                    Do While (i < _alphaArmyList.Count) And down
                        If (_alphaArmyList(i).listName.ToLower <> armyName.ToLower) Or (_alphaArmyList(i).book.epoche = _lastEpoche) Then
                            down = False
                        End If
                        i += 1
                    Loop
                    If _alphaArmyList(i - 1).listName.ToLower = armyName.ToLower Then
                        armyList = _alphaArmyList(i - 1)
                    End If
                End If
            End If
            ' Keeps the chosen list's epoch so the next ambiguous name prefers it.
            _lastEpoche = armyList.book.epoche
        End If

        Return armyList
    End Function
#End Region

End Class
