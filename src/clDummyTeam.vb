' The team counterpart of clDummyPlayer: a team that discards added players, ignores name changes,
' writes nothing to XML and is named "* " plus the translated dummy-player text, or a built-in
' fallback.
Imports System.Xml

Public Class clDummyTeam
    Inherits clTeam
    Private _translator As clTranslator

    Public Sub New(ByVal teamsize As Integer, ByVal translator As clTranslator)
        MyBase.New(teamsize)
        _translator = translator
    End Sub

    ''' <summary>
    ''' Every player added is discarded.
    ''' </summary>
    Public Overrides Sub addPlayer(player As clPlayer, pos As Integer)

    End Sub

    Public Overrides ReadOnly Property compName As String
        Get
            Return name
        End Get
    End Property

    Public Overrides Function ToString() As String
        Return name
    End Function

    Public Overrides Property name As String
        Get
            Dim dummyPlayerName As String = ""
            If _translator IsNot Nothing Then dummyPlayerName = _translator.getTranslation(userStrings.dummyPlayerName)
            If dummyPlayerName = "" Then dummyPlayerName = "kein Spiel"
            Return "* " & dummyPlayerName
        End Get
        Set(value As String)

        End Set
    End Property

    Public Overrides Sub write2Xml(xmlWr As Xml.XmlTextWriter)

    End Sub

End Class
