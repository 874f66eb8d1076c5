' Represents one army list read from an XML element, with its number, its name and a reference
' back to the book that contains it. The name is used for display and for case-insensitive
' ordering, which lets sorted collections of these be searched by name.
Imports System.Xml

Public Class clArmyList
    Implements IComparable

    Private _listNumber As Integer
    Private _listName As String
    Private _book As clArmyListBook

#Region "Konstruktor"
    ''' <summary>
    ''' A Nothing element or a missing child leaves the number at 0 and the name at Nothing.
    ''' </summary>
    Public Sub New(element As XmlElement)
        Dim node As XmlNode
        If element IsNot Nothing Then
            node = element.SelectSingleNode("Listennummer")
            If node IsNot Nothing Then _listNumber = XmlConvert.ToInt32(node.InnerText)
            node = element.SelectSingleNode("Listenname")
            If node IsNot Nothing Then _listName = node.InnerText
        End If
    End Sub
#End Region

#Region "Properties"
    Public ReadOnly Property listNumber As Integer
        Get
            Return _listNumber
        End Get
    End Property

    Public ReadOnly Property listName As String
        Get
            Return _listName
        End Get
    End Property

    Public Property book As clArmyListBook
        Get
            Return _book
        End Get
        Set(value As clArmyListBook)
            _book = value
        End Set
    End Property

    Public Overrides Function ToString() As String
        Return listName
    End Function
#End Region

#Region "Interfaces"
    ''' <summary>
    ''' Orders by lowercased name, so "Britons" sorts before "carthaginians". An object of any other
    ''' type compares as equal and returns 0.
    ''' </summary>
    Public Function CompareTo(obj As Object) As Integer Implements IComparable.CompareTo
        Dim rVal = 0

        If TypeOf obj Is clArmyList Then
            Dim l As clArmyList = CType(obj, clArmyList)
            If ToString.ToLower < l.ToString.ToLower Then rVal = -1
            If ToString.ToLower > l.ToString.ToLower Then rVal = 1
        End If
        Return rVal
    End Function
#End Region

End Class
