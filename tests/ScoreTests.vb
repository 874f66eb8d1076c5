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
        Dim g = Game(New clTournamentSettingsContainer(CType(Nothing, MainForm)) With {.useDigit = False}, 10, 4, 8, 8)
        Assert.Equal(21.0, g.player1.getTotalScore(False))
        Assert.Equal(4.0, g.player2.getTotalScore(False))
    End Sub
End Class
