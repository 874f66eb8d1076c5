' A bye game against a clDummyPlayer: player 2 always scores 0 and player 1 gets a score chosen by
' the tournament's dummy-game scoring, unless someone has set it by hand. The _scorePlayer1Changed
' flag records a manual score, is restored from XML in the constructor and is written back by
' write2Xml, so calcScore keeps respecting it after a reload.
Imports System.Xml

Public Class clDummyGame
    Inherits clGame

    Private _roundGameContainer As clRoundGameContainer
    Private _scorePlayer1Changed As Boolean = False

    Public Sub New(ByVal player1 As clPlayer, ByVal player2 As clDummyPlayer, ByVal settings As clTournamentSettingsContainer)
        MyBase.New(player1, player2, settings)
    End Sub

    Public Sub New(ByVal element As XmlElement, ByVal player1 As clPlayer, ByVal player2 As clDummyPlayer, ByVal settings As clTournamentSettingsContainer)
        MyBase.New(element, player1, player2, settings)
        If element IsNot Nothing Then
            Dim e As XmlNode
            e = element.SelectSingleNode("scorePlayer1Changed")
            If e IsNot Nothing Then _scorePlayer1Changed = XmlConvert.ToBoolean(e.InnerText)
        End If
    End Sub

    Public Overrides Property scorePlayer1 As Double
        Get
            Return MyBase.scorePlayer1
        End Get
        Set(value As Double)
            ' Any write through this property counts as manual and stops calcScore from
            ' overwriting the score.
            _scorePlayer1Changed = True
            MyBase.scorePlayer1 = value
        End Set
    End Property

    Public Overrides Property tableNumber As Integer
        Get
            ' A bye has no table; assigned table numbers are discarded.
            Return 0
        End Get
        Set(value As Integer)

        End Set
    End Property

    Public Overrides Property scoreChanged As Boolean
        Get
            ' Always reported as unchanged, whatever the base class records through the protected
            ' setter.
            Return False
        End Get
        Protected Set(value As Boolean)
            MyBase.scoreChanged = value
        End Set
    End Property


    Public Property roundGameContainer As clRoundGameContainer
        Get
            Return _roundGameContainer
        End Get
        Set(value As clRoundGameContainer)
            _roundGameContainer = value
        End Set
    End Property

    Public Overrides Sub calcScore()
        scorePlayer2 = 0
        If Not _scorePlayer1Changed Then
            ' Writes go through MyBase so the automatic score does not set the manual flag; with
            ' average scoring and no round container the score falls back to 10.
            If settings.dummyGameScoring = tournamentFunction.dummyGameScoring.zero Then MyBase.scorePlayer1 = 0
            If settings.dummyGameScoring = tournamentFunction.dummyGameScoring.ten Then MyBase.scorePlayer1 = 10
            If settings.dummyGameScoring = tournamentFunction.dummyGameScoring.average Then
                If _roundGameContainer IsNot Nothing Then
                    MyBase.scorePlayer1 = _roundGameContainer.averageScore
                Else
                    MyBase.scorePlayer1 = 10
                End If
            End If
        End If
    End Sub

    Public Overrides Sub write2Xml(xmlWr As Xml.XmlTextWriter)
        writeDummyGame2Xml(xmlWr, "DummySpiel", _scorePlayer1Changed)
    End Sub
End Class
