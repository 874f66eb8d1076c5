' A placeholder opponent for byes: its id and both total scores are fixed at -1, every setter
' discards its value, and write2Xml writes nothing. Its name is the translated dummy-player text,
' or a built-in fallback when none is available, prefixed with "* "; firstname, compName and
' ToString all return that same name.
Imports System.Xml

Public Class clDummyPlayer
    Inherits clPlayer

    Private _translator As clTranslator

    Public Sub New(ByVal armyListBookContainer As clArmyListBookContainer, ByVal translator As clTranslator)
        MyBase.New(armyListBookContainer)
        _translator = translator
    End Sub

    Default Public Overrides ReadOnly Property getTotalScore(incBonus As Boolean) As Double
        Get
            Return -1
        End Get
    End Property

    Default Public Overrides ReadOnly Property getTotalScore(round As Integer, incBonus As Boolean) As Double
        Get
            Return -1
        End Get
    End Property

    Public Overrides Property id As Integer
        Get
            Return -1
        End Get
        Set(value As Integer)

        End Set
    End Property

    Public Overrides Property name As String
        Get
            Dim dummyPlayerName As String = ""
            If _translator IsNot Nothing Then dummyPlayerName = _translator.getTranslation(userStrings.dummyPlayerName)
            ' Rebuilt on each read, so a change of language shows up without touching the player.
            If dummyPlayerName = "" Then dummyPlayerName = "kein Spiel"
            Return "* " & dummyPlayerName
        End Get
        Set(value As String)

        End Set
    End Property

    Public Overrides Property firstname As String
        Get
            Return name
        End Get
        Set(value As String)

        End Set
    End Property

    Public Overrides ReadOnly Property compName As String
        Get
            Return name
        End Get
    End Property

    Public Overrides Function ToString() As String
        Return name
    End Function

    Public Overrides Sub write2Xml(xmlWr As Xml.XmlTextWriter)

    End Sub

End Class
