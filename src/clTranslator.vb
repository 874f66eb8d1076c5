' Looks up interface texts in a language XML document whose Sprache elements are identified by
' their first attribute. Setting language picks the matching element, and chooseLanguage lets the
' user choose from a dialog listing every such element. getTranslation reads a child named S plus
' the numeric userStrings value from the selected element, so lookups depend on a language having
' been selected.
Imports System.Xml

Public Class clTranslator

    Private _xmlDoc As XmlDocument
    Private _languageSet As XmlElement
    Private _selectedLanguage As String = ""

    Public Property language As String
        Get
            Return _selectedLanguage
        End Get
        Set(value As String)
            Try
                _selectedLanguage = value
                Dim nodeList As XmlNodeList = _xmlDoc.GetElementsByTagName("Sprache")
                For Each node As XmlNode In nodeList
                    ' If no element matches, the previous selection stays in use, even though
                    ' language now returns the new name.
                    If node.Attributes(0).InnerText = value Then
                        _languageSet = DirectCast(node, XmlElement)
                    End If
                Next
            Catch ex As Exception
                MsgBox("Fehler bei der Sprachauswahl.")
            End Try
        End Set
    End Property

    Public Sub New(xmlDoc As XmlDocument)
        _xmlDoc = xmlDoc
    End Sub

    Public Sub chooseLanguage(appstart As Boolean)
        Dim nl As XmlNodeList
        Dim n As XmlNode
        Dim at As XmlAttribute
        Dim languageList As New List(Of String)
        Dim dlgSL As DialogSelectLanguage

        Try
            nl = _xmlDoc.GetElementsByTagName("Sprache")
            For Each n In nl
                at = n.Attributes.Item(0)
                languageList.Add(at.InnerText)
            Next
            dlgSL = New DialogSelectLanguage(Me, languageList, _selectedLanguage)
            If appstart Then dlgSL.StartPosition = FormStartPosition.CenterScreen
            dlgSL.ShowDialog()
            language = dlgSL.language
            dlgSL.Dispose()
        Catch ex As Exception
            MsgBox("Sprachauswahl konnte nicht geladen werden." & Environment.NewLine & ex.Message)
        End Try
    End Sub

    Public Function getTranslation(text As userStrings) As String
        ' For example, a userStrings value of 5 looks up S5, and a stored "//" becomes a line
        ' break.
        Return tournamentFunction.getValueFromSingleXmlNode(_languageSet, "S" & CInt(text)).Replace("//", Environment.NewLine)
    End Function

End Class
