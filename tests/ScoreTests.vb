''' <summary>
''' Unit tests of scoring that need no form. A clGame is built from two clPlayers given battle-group
''' numbers, and attrition values are set on both sides. The first class checks one attrition
''' result. ScoreRuleTests checks rounding by useDigit, the cap on attrition, each dummy game
''' scoring rule, and the average of a team round.
''' </summary>
Public Class ScoreTests
    Private Function Game(settings As clTournamentSettingsContainer, bg1 As Integer, at1 As Integer, bg2 As Integer, at2 As Integer) As clGame
        Dim p1 As New clPlayer(Nothing) With {.bg_number = bg1}
        Dim p2 As New clPlayer(Nothing) With {.bg_number = bg2}
        Dim g As New clGame(p1, p2, settings)
        g.ATplayer1 = at1
        g.ATplayer2 = at2
        Return g
    End Function

    <Fact>
    Sub AttritionGivesBothScores()
        ' Player 2 loses 8 of its 8 battle groups and player 1 loses 4 of 10. The totals are 21
        ' and 4, which sum to 25.
        Dim g = Game(New clTournamentSettingsContainer(CType(Nothing, MainForm)) With {.useDigit = False}, 10, 4, 8, 8)
        Assert.Equal(21.0, g.player1.getTotalScore(False))
        Assert.Equal(4.0, g.player2.getTotalScore(False))
    End Sub
End Class

Public Class ScoreRuleTests
    Private Shared Function Settings(useDigit As Boolean, Optional scoring As dummyGameScoring = dummyGameScoring.zero) As clTournamentSettingsContainer
        Return New clTournamentSettingsContainer(CType(Nothing, MainForm)) With {.useDigit = useDigit, .dummyGameScoring = scoring}
    End Function

    Private Shared Function Scores(s As clTournamentSettingsContainer, bg1 As Integer, at1 As Integer, bg2 As Integer, at2 As Integer) As Double()
        Dim g As New clGame(New clPlayer(Nothing) With {.bg_number = bg1}, New clPlayer(Nothing) With {.bg_number = bg2}, s)
        g.ATplayer1 = at1
        g.ATplayer2 = at2
        Return {g.scorePlayer1, g.scorePlayer2}
    End Function

    <Fact>
    Sub SharesAreRoundedToTheSettingsDigitsAndAttritionIsCappedAtTheBattleGroups()
        ' Same game with and without digits: 20.7 : 4.3 becomes 21 : 4. Both splits sum to 25.
        Assert.Equal({20.7, 4.3}, Scores(Settings(True), 7, 3, 10, 10))
        Assert.Equal({21.0, 4.0}, Scores(Settings(False), 7, 3, 10, 10))
        ' An attrition of 12 against 8 battle groups must score the same as 8, so attrition is
        ' capped at the battle-group count.
        Assert.Equal(Scores(Settings(False), 10, 4, 8, 8), Scores(Settings(False), 10, 4, 8, 12))
        ' no five points while the winner has broken too
        Assert.Equal({10.0, 10.0}, Scores(Settings(False), 8, 8, 8, 8))
    End Sub

    <Theory>
    <InlineData(dummyGameScoring.zero, 0.0)>
    <InlineData(dummyGameScoring.ten, 10.0)>
    <InlineData(dummyGameScoring.average, 7.0)>
    Sub DummyGameScoresByTheTournamentsRule(scoring As dummyGameScoring, expected As Double)
        Dim s = Settings(False, scoring)
        Dim round As New clRoundGameContainer(1, Nothing)
        Dim g1 As New clGame(New clPlayer(Nothing), New clPlayer(Nothing), s)
        g1.scorePlayer1 = 10 : g1.scorePlayer2 = 6
        Dim g2 As New clGame(New clPlayer(Nothing), New clPlayer(Nothing), s)
        g2.scorePlayer1 = 8 : g2.scorePlayer2 = 4
        Dim bye As New clDummyGame(New clPlayer(Nothing), New clDummyPlayer(Nothing, Nothing), s)
        ' The dummy game's score is read only after announceChangeToGames has run on the filled
        ' round.
        round.addGame(g1) : round.addGame(g2) : round.addGame(bye)
        round.announceChangeToGames()
        ' The real scores are 10, 6, 8 and 4. Their average is 28 / 4 = 7.0, the value expected
        ' under the average rule, while the dummy player always keeps 0.
        Assert.Equal(expected, bye.scorePlayer1)
        Assert.Equal(0.0, bye.scorePlayer2)
    End Sub

    <Fact>
    Sub TheAverageOfATeamRoundCountsItsTeamGames()
        Dim s = Settings(False)
        s.teamSize = 1
        Dim red As New clTeam(1), blue As New clTeam(1)
        red.addPlayer(New clPlayer(Nothing), 0)
        blue.addPlayer(New clPlayer(Nothing), 0)
        Dim match As New clTeamGame(red, blue, s)
        ' The only member game scores 14 : 4, and the expected average 9.0 = 18 / 2 takes the two
        ' sides of that game.
        match.gameList(0).scorePlayer1 = 14 : match.gameList(0).scorePlayer2 = 4
        Dim round As New clRoundGameContainer(1, Nothing)
        round.addGame(match)
        Assert.Equal(9.0, round.averageScore)
    End Sub
End Class
