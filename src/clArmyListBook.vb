' Represents one army list book parsed from an XML element: its number, name, epoch and the army
' lists it contains. Each list is built from a Liste child and given a reference back to this
' book, so code holding only the list can reach the book's epoch.
Imports System.Xml
Public Class clArmyListBook
    Private _bookNumber As Integer
    Private _bookName As String
    ''' <summary>
    ''' Remains AM when the element has no Epoche child.
    ''' </summary>
    Private _epoche As String = "AM"
    Private _armyList As List(Of clArmyList)

#Region "Konstruktoren"
    Public Sub New(element As XmlElement)
        Dim node As XmlNode
        Dim nodeList As XmlNodeList
        Dim listItem As clArmyList
        If element IsNot Nothing Then
            node = element.SelectSingleNode("Nummer")
            If node IsNot Nothing Then _bookNumber = XmlConvert.ToInt32(node.InnerText)
            node = element.SelectSingleNode("Name")
            If node IsNot Nothing Then _bookName = node.InnerText
            node = element.SelectSingleNode("Epoche")
            If node IsNot Nothing Then _epoche = node.InnerText
            ' The list collection is created only for a non-Nothing element; otherwise armyList
            ' returns Nothing.
            _armyList = New List(Of clArmyList)
            nodeList = element.SelectNodes("Liste")
            For Each node In nodeList
                listItem = New clArmyList(CType(node, XmlElement))
                listItem.book = Me
                _armyList.Add(listItem)
            Next
        End If
    End Sub
#End Region

#Region "Properties"
    Public ReadOnly Property bookNumber As Integer
        Get
            Return _bookNumber
        End Get
    End Property

    Public ReadOnly Property bookName As String
        Get
            Return _bookName
        End Get
    End Property

    Public ReadOnly Property epoche As String
        Get
            Return _epoche
        End Get
    End Property

    Public ReadOnly Property armyList As List(Of clArmyList)
        Get
            Return _armyList
        End Get
    End Property

    Public Overrides Function ToString() As String
        Return bookName
    End Function
#End Region
End Class
