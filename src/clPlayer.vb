' Holds one individual player: name, first name, army with list and book numbers, a signed army
' year, era, BG count and an optional team. The XML constructor and write2Xml use the same German
' element names, so a saved player reads back into the same fields. Setting army clears the list
' and book numbers and hands the player to the army list book container for checking.
' armyListObject instead fills all four army fields straight from a list. Changing bg_number makes
' every game of the player recalculate through the base class.
Imports System.Xml

Public Class clPlayer
    Inherits clPlayerBase

    Dim _firstName As String = ""
    Dim _army As String = ""
    Dim _armyListNumber As Integer = 0
    Dim _armyYear As Integer = 0
    Dim _bookNumber As Integer = 0
    Dim _bgNumber As Integer = 0
    Dim _epoche As String = ""
    Dim _team As clTeam = Nothing
    ''' <summary>
    ''' May be Nothing, in which case the army setter skips checkPlayerArmy.
    ''' </summary>
    Dim _armyListBookContainer As clArmyListBookContainer

    Public Sub New(ByVal armyListBookContainer As clArmyListBookContainer)
        _armyListBookContainer = armyListBookContainer
    End Sub

    Public Sub New(ByVal armyListBookContainer As clArmyListBookContainer, ByVal element As XmlElement)
        Me.New(armyListBookContainer)
        If element IsNot Nothing Then
            Dim xn As XmlNode

            xn = element.SelectSingleNode("SpielerID")
            If xn IsNot Nothing Then
                ' id, name, bonusMalus and pool belong to clPlayerBase and are set through its
                ' properties.
                id = XmlConvert.ToInt32(xn.InnerText)
            End If
            xn = element.SelectSingleNode("Name")
            If xn IsNot Nothing Then
                name = xn.InnerText
            End If
            xn = element.SelectSingleNode("Vorname")
            If xn IsNot Nothing Then
                _firstName = xn.InnerText
            End If
            xn = element.SelectSingleNode("Armee")
            If xn IsNot Nothing Then
                _army = xn.InnerText
            End If
            xn = element.SelectSingleNode("Armeelistennummer")
            If xn IsNot Nothing Then
                _armyListNumber = XmlConvert.ToInt32(xn.InnerText)
            End If
            xn = element.SelectSingleNode("Armeejahr")
            If xn IsNot Nothing Then
                _armyYear = XmlConvert.ToInt32(xn.InnerText)
            End If
            xn = element.SelectSingleNode("Buchnummer")
            If xn IsNot Nothing Then
                _bookNumber = XmlConvert.ToInt32(xn.InnerText)
            End If
            xn = element.SelectSingleNode("Epoche")
            If xn IsNot Nothing Then
                _epoche = xn.InnerText
            End If
            xn = element.SelectSingleNode("BG-Anzahl")
            If xn IsNot Nothing Then
                ' Assigned to the field rather than through bg_number, so loading a player
                ' recalculates no games.
                _bgNumber = XmlConvert.ToInt32(xn.InnerText)
            End If
            xn = element.SelectSingleNode("BonusMalus")
            If xn IsNot Nothing Then
                bonusMalus = XmlConvert.ToDouble(xn.InnerText)
            End If
            'This line is required for consistenty with older versions, where we did save army with BonusMalus
            xn = element.SelectSingleNode("Armee")
            If xn IsNot Nothing Then
                _army = xn.InnerText
            End If
            xn = element.SelectSingleNode("Pool")
            If xn IsNot Nothing Then
                pool = XmlConvert.ToInt32(xn.InnerText)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Only detaches the player from its team; games that reference this player are not touched
    ''' here.
    ''' </summary>
    Public Sub dispose()
        If team IsNot Nothing Then
            team.removePlayer(Me)
        End If
    End Sub

    Public Overridable Property firstname() As String
        Get
            Return _firstName
        End Get
        Set(ByVal Value As String)
            _firstName = Value
        End Set
    End Property

    Public Overrides ReadOnly Property compName() As String
        Get
            ' Same text as ToString but without the team position suffix.
            Return name & ", " & firstname
        End Get
    End Property

    Public Overrides Property army() As String
        Get
            Return _army
        End Get
        Set(ByVal Value As String)
            ' The list and book numbers are cleared so they no longer describe the previous army;
            ' when a container exists, checkPlayerArmy is then called with this player.
            _army = Value
            _armyListNumber = 0
            _bookNumber = 0
            If _armyListBookContainer IsNot Nothing Then
                Me._armyListBookContainer.checkPlayerArmy(Me)
            End If
        End Set
    End Property

    Public ReadOnly Property armyListNumber() As Integer
        Get
            Return _armyListNumber
        End Get
    End Property

    Public ReadOnly Property epoche() As String
        Get
            Return Me._epoche
        End Get
    End Property

    ''' <summary>
    ''' The raw stored year, negative for years before Christ as setArmyYear stores them. The
    ''' comparers and clGame.CompareTo use it, so -300 sorts before 200.
    ''' </summary>
    Public Property signedArmyYear() As Integer
        Get
            Return _armyYear
        End Get
        Set(ByVal year As Integer)
            _armyYear = year
        End Set
    End Property
    ''' <summary>
    ''' Returns the army year as a positive number
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public ReadOnly Property armyYear() As Integer
        Get
            Return Math.Abs(_armyYear)
        End Get
    End Property
    ''' <summary>
    ''' returns true if army year is negative.
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public ReadOnly Property armyBC() As Boolean
        Get
            Return _armyYear < 0
        End Get
    End Property
    ''' <summary>
    ''' Sets the army year and the era
    ''' </summary>
    ''' <param name="year">The year, always positive</param>
    ''' <param name="bc">When true, year on input is counted before Christ (E.g. 300 BC)</param>
    ''' <remarks></remarks>
    Public Sub setArmyYear(ByVal year As Integer, ByVal bc As Boolean)
        If bc Then
            ' The sign comes only from bc: setArmyYear(-300, False) stores 300 and
            ' setArmyYear(300, True) stores -300.
            _armyYear = Math.Abs(year) * -1
        Else
            _armyYear = Math.Abs(year)
        End If
    End Sub

    Public ReadOnly Property bookNumber() As Integer
        Get
            Return _bookNumber
        End Get
    End Property

    ''' <summary>
    ''' Equals bookNumber except in two cases. In book 13, list numbers 312 to 331 map to other book
    ''' numbers, some of them depending on armyYear. List 1144 gives 102 whatever the book is. Book
    ''' 13 lists outside these cases keep 13. Example: book 13, list 328, year 1100 is not below
    ''' 1050 but is below 1299, so the result is 4.
    ''' </summary>
    Public ReadOnly Property histBookNumber() As Integer
        Get
            Dim hbn As Integer = bookNumber

            If bookNumber = 13 Then
                Select Case armyListNumber
                    Case 312 To 318
                        hbn = 1
                    Case 319 To 322
                        hbn = 9
                    Case 323
                        hbn = 11
                    Case 324, 325, 327
                        ' armyYear is the absolute value, so a BC year is compared by its size
                        ' alone: 300 BC counts as below 494.
                        If armyYear < 494 Then
                            hbn = 5
                        Else
                            hbn = 7
                        End If
                    Case 326
                        hbn = 7
                    Case 328
                        If armyYear < 1050 Then
                            hbn = 7
                        ElseIf armyYear < 1299 Then
                            hbn = 4
                        Else
                            hbn = 6
                        End If
                    Case 329, 330, 331
                        hbn = 2
                End Select
            End If

            If armyListNumber = 1144 Then
                hbn = 102
            End If


            Return hbn
        End Get
    End Property

    Public Overridable Property bg_number() As Integer
        Get
            Return _bgNumber
        End Get
        Set(ByVal Value As Integer)
            _bgNumber = Value
            ' A game's calcScore uses this value only when that game's own BG count for this
            ' player is 0.
            anounceChangeToGames()
        End Set
    End Property

    Public Property team() As clTeam
        Get
            Return _team
        End Get
        Set(ByVal Value As clTeam)
            _team = Value
        End Set
    End Property

    ''' <summary>
    ''' Writes the fields directly instead of going through the army setter, so nothing is reset and
    ''' checkPlayerArmy is not called. epoche is set only here or when loading.
    ''' </summary>
    Public WriteOnly Property armyListObject() As clArmyList
        Set(ByVal Value As clArmyList)
            _army = Value.listName
            _armyListNumber = Value.listNumber
            _bookNumber = Value.book.bookNumber
            _epoche = Value.book.epoche
        End Set
    End Property

    Public Overrides Function ToString() As String
        Dim s As String = name & ", " & firstname
        Dim pos As Integer
        If team IsNot Nothing Then
            ' A team position above 0 is appended, e.g. "Name, First (2)". clPlayerComparerAlpha
            ' sorts on this text, so the suffix takes part in alphabetical order.
            pos = team.getPos4Player(Me)
            If pos > 0 Then
                s = s & " (" & pos.ToString & ")"
            End If
        End If
        Return s
    End Function

    ''' <summary>
    ''' Writes the signed year under Armeejahr, matching what the constructor reads into _armyYear.
    ''' </summary>
    Public Overloads Overrides Sub write2Xml(ByVal xmlWr As XmlTextWriter)
        With xmlWr
            .WriteStartElement("Spieler")
            .WriteStartElement("SpielerID")
            .WriteValue(id)
            .WriteEndElement()
            .WriteStartElement("Name")
            .WriteValue(name)
            .WriteEndElement()
            .WriteStartElement("Vorname")
            .WriteValue(firstname)
            .WriteEndElement()
            .WriteStartElement("Armee")
            .WriteValue(army)
            .WriteEndElement()
            .WriteStartElement("Armeelistennummer")
            .WriteValue(armyListNumber)
            .WriteEndElement()
            .WriteStartElement("Armeejahr")
            .WriteValue(signedArmyYear)
            .WriteEndElement()
            .WriteStartElement("Buchnummer")
            .WriteValue(bookNumber)
            .WriteEndElement()
            .WriteStartElement("Epoche")
            .WriteValue(epoche)
            .WriteEndElement()
            .WriteStartElement("BG-Anzahl")
            .WriteValue(bg_number)
            .WriteEndElement()
            .WriteStartElement("BonusMalus")
            .WriteValue(bonusMalus)
            .WriteEndElement()
            .WriteStartElement("Pool")
            .WriteValue(pool)
            .WriteEndElement()
            .WriteEndElement()
        End With
    End Sub
End Class
