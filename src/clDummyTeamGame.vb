' A bye in a team tournament against a clDummyTeam, scored like clDummyGame: player 2 always gets
' 0 and player 1 an automatic score unless it was set by hand. The manual flag is saved through
' writeDummyGame2Xml with DummyTeamSpiel as the name and read back in the XML constructor, and the
' list of individual games cannot be replaced.
Imports System.Xml

Public Class clDummyTeamGame
    Inherits clTeamGame

    Private _roundGameContainer As clRoundGameContainer
    Private _scorePlayer1Changed As Boolean = False

    Public Sub New(ByVal player1 As clTeam, ByVal player2 As clDummyTeam, ByVal settings As clTournamentSettingsContainer)
        MyBase.New(player1, player2, settings)
    End Sub

    Public Sub New(ByVal element As XmlElement, ByVal player1 As clTeam, ByVal player2 As clDummyTeam, ByVal settings As clTournamentSettingsContainer)
        MyBase.New(element, player1, player2, settings)
        ' Restores the manual flag that write2Xml saves, so a score set by hand stays.
        Dim e As XmlNode = element.SelectSingleNode("scorePlayer1Changed")
        If e IsNot Nothing Then _scorePlayer1Changed = XmlConvert.ToBoolean(e.InnerText)
    End Sub

    Public Overrides Property scorePlayer1 As Double
        Get
            Return MyBase.scorePlayer1
        End Get
        Set(value As Double)
            ' Any write through this property marks the score as manual, so calcScore leaves it
            ' alone.
            _scorePlayer1Changed = True
            MyBase.scorePlayer1 = value
        End Set
    End Property

    Public Overrides Property scoreChanged As Boolean
        Get
            Return False
        End Get
        Protected Set(value As Boolean)
            MyBase.scoreChanged = value
        End Set
    End Property

    ''' <summary>
    ''' Assigned lists are discarded; reads return the base class's list.
    ''' </summary>
    Public Overrides Property gameList As List(Of clGame)
        Get
            Return MyBase.gameList
        End Get
        Set(value As List(Of clGame))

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
            If settings.dummyGameScoring = tournamentFunction.dummyGameScoring.zero Then MyBase.scorePlayer1 = 0
            ' Ten points per team member, so teamSize 3 gives 30; MyBase is used so these
            ' automatic values do not set the manual flag.
            If settings.dummyGameScoring = tournamentFunction.dummyGameScoring.ten Then MyBase.scorePlayer1 = 10 * settings.teamSize
            If settings.dummyGameScoring = tournamentFunction.dummyGameScoring.average Then
                If _roundGameContainer IsNot Nothing Then
                    MyBase.scorePlayer1 = _roundGameContainer.averageScore
                Else
                    ' Without a round container the average case falls back to 10, not scaled by
                    ' team size.
                    MyBase.scorePlayer1 = 10
                End If
            End If
        End If
    End Sub

    Public Overrides Sub write2Xml(xmlWr As Xml.XmlTextWriter)
        writeDummyGame2Xml(xmlWr, "DummyTeamSpiel", _scorePlayer1Changed)
    End Sub
End Class
