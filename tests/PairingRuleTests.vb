Public Class PairingRuleTests
    <Fact>
    Sub PairingNeverRepeatsAnOpponent()
        Dim form = Start()
        Dim t = NewTournament(form, "Vier")
        TypePlayers(form, {"Meier", "Hans"}, {"Schulz", "Eva"}, {"Weber", "Udo"}, {"Koch", "Ina"})
        form.NeuSchweizerSystemToolStripMenuItem.PerformClick()
        form.NeuzufaelligToolStripMenuItem.PerformClick()
        form.NeuSchweizerSystemToolStripMenuItem.PerformClick()
        Dim pairs = Enumerable.Range(1, 3).SelectMany(Function(r) RoundTests.Games(t, r)).Select(Function(g) String.Join("-", {g.player1.name, g.player2.name}.OrderBy(Function(n) n))).ToList()
        Assert.Equal(6, pairs.Distinct().Count())
        Using box As New Dialogs()
            form.NeuSchweizerSystemToolStripMenuItem.PerformClick()
            Assert.Single(box.Messages)
        End Using
        Assert.Equal(3, t.roundlist.roundCount)
        Quit(form)
    End Sub

    Private Shared Function ByePlayer(t As clTournament, round As Integer) As String
        Return RoundTests.Games(t, round).OfType(Of clDummyGame).Single().player1.name
    End Function

    <Fact>
    Sub AtTheBottomTheDummyGoesToTheLowestPlayerWhoHasNotHadIt()
        Dim form = Start()
        Dim t = ScoredRound(form, Sub(d) d.rbPositionBottom.Checked = True)
        Assert.Equal("Wolf", ByePlayer(t, 1))
        form.NeuSchweizerSystemToolStripMenuItem.PerformClick()
        Assert.Equal("Meier", ByePlayer(t, 2))
        Quit(form)
    End Sub

    <Fact>
    Sub AtRandomTheDummyGoesToAPlayerWhoHasNotHadIt()
        Dim form = Start()
        Dim t = ScoredRound(form, Sub(d) d.rbPositionRandom.Checked = True)
        For round = 2 To 3
            form.NeuSchweizerSystemToolStripMenuItem.PerformClick()
        Next
        Assert.Equal(3, {ByePlayer(t, 1), ByePlayer(t, 2), ByePlayer(t, 3)}.Distinct().Count())
        Quit(form)
    End Sub

    ''' <summary>Round 1: Meier 20 : 0 Koch, Schulz 10 : 8 Weber; Meier and Schulz share a pool.
    ''' The British system pairs Meier with another pool's player only within the distance.</summary>
    <Theory>
    <InlineData(1, "Meier-Schulz")>
    <InlineData(2, "Meier-Weber")>
    Sub BritishSystemTakesAnotherPoolsPlayerWithinTheDistance(distance As Integer, expected As String)
        Dim form = Start()
        Dim t = NewTournament(form, "Britisch")
        TypePlayers(form, {"Meier", "Hans"}, {"Schulz", "Eva"}, {"Weber", "Udo"}, {"Koch", "Ina"})
        form.tabConMain.SelectedTab = form.TabPageRundenVerwaltung
        form.ManuellToolStripMenuItem.PerformClick()
        AddGame(form, "Meier", "Koch")
        AddGame(form, "Schulz", "Weber")
        form.btnAllowEditRound.PerformClick()
        TypeCell(form.dgvShowRound, GameRow(form, "Meier"), 6, "20")
        TypeCell(form.dgvShowRound, GameRow(form, "Meier"), 7, "0")
        TypeCell(form.dgvShowRound, GameRow(form, "Schulz"), 6, "10")
        TypeCell(form.dgvShowRound, GameRow(form, "Schulz"), 7, "8")
        NewPool(form, "Nord", "Meier", "Schulz")
        form.cBxBritishSystem.Checked = True
        form.nudMaxAltDistance.Value = distance
        form.SchweizerSystemMitPoolToolStripMenuItem.PerformClick()
        Assert.Contains(expected, RoundTests.Pairs(t, 2))
        Quit(form)
    End Sub

    <Fact>
    Sub HistoricPairingKeepsBooksTogetherWithTheOlderArmyFirst()
        Dim form = Start()
        Dim t = NewTournament(form, "Historisch")
        TypePlayers(form,
            {"Meier", "Hans", "Carthaginian", "200", True},
            {"Schulz", "Eva", "Norman", "1066"},
            {"Weber", "Udo", "Early Republican Roman", "300", True},
            {"Koch", "Ina", "Byzantine", "1000"})
        form.HistorischToolStripMenuItem.PerformClick()
        Assert.Equal({"Koch-Schulz", "Weber-Meier"}, RoundTests.Pairs(t, 1).OrderBy(Function(p) p))
        Quit(form)
    End Sub
End Class
