''' <summary>
''' Checks the pairing rules by clicking the main form's round menu items and reading the rounds
''' through RoundTests.Games and RoundTests.Pairs. The cases are: no opponent is met twice, who
''' receives the dummy game under the bottom and random position settings, the British pool system
''' with its maximum distance, and historic pairing by army and year. BritishRound2 enters round 1
''' by hand with typed scores, puts Meier and Schulz in pool "Nord", turns the British system on and
''' returns the sorted pairs of the Swiss pool round 2.
''' </summary>
Public Class PairingRuleTests
    <Fact>
    Sub PairingNeverRepeatsAnOpponent()
        Dim form = Start()
        Dim t = NewTournament(form, "Vier")
        TypePlayers(form, {"Meier", "Hans"}, {"Schulz", "Eva"}, {"Weber", "Udo"}, {"Koch", "Ina"})
        form.NeuSchweizerSystemToolStripMenuItem.PerformClick()
        form.NeuzufaelligToolStripMenuItem.PerformClick()
        form.NeuSchweizerSystemToolStripMenuItem.PerformClick()
        ' Each pair is keyed by its two names in sorted order, so Meier-Schulz and Schulz-Meier
        ' are one key. Four players allow 4·3/2 = 6 pairs, and three rounds of two games must use
        ' all six.
        Dim pairs = Enumerable.Range(1, 3).SelectMany(Function(r) RoundTests.Games(t, r)).Select(Function(g) String.Join("-", {g.player1.name, g.player2.name}.OrderBy(Function(n) n))).ToList()
        Assert.Equal(6, pairs.Distinct().Count())
        ' With all six pairs used, a fourth Swiss round has nothing legal left. Exactly one
        ' message is expected, and the round count stays at 3.
        Using box As New Dialogs()
            form.NeuSchweizerSystemToolStripMenuItem.PerformClick()
            Assert.Single(box.Messages)
        End Using
        Assert.Equal(3, t.roundlist.roundCount)
        Quit(form)
    End Sub

    Private Shared Function ByePlayer(t As clTournament, round As Integer) As String
        ' Single() fails unless the round holds exactly one dummy game. The real player is that
        ' game's player1.
        Return RoundTests.Games(t, round).OfType(Of clDummyGame).Single().player1.name
    End Function

    <Fact>
    Sub AtTheBottomTheDummyGoesToTheLowestPlayerWhoHasNotHadIt()
        Dim form = Start()
        Dim t = ScoredRound(form, Sub(d) d.rbPositionBottom.Checked = True)
        Assert.Equal("Wolf", ByePlayer(t, 1))
        form.NeuSchweizerSystemToolStripMenuItem.PerformClick()
        ' Wolf already had the dummy game in round 1. In the standings of this scored round Meier
        ' is next lowest with 7.0, above Wolf's 0.0.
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
        ' Each of the three rounds has one dummy game. A distinct count of 3 means no player
        ' received it twice.
        Assert.Equal(3, {ByePlayer(t, 1), ByePlayer(t, 2), ByePlayer(t, 3)}.Distinct().Count())
        Quit(form)
    End Sub

    ''' <summary>Round 1 by hand, each game as its two players and their scores; Meier and
    ''' Schulz share a pool. Returns the pairs of the British round 2, sorted.</summary>
    Private Shared Function BritishRound2(distance As Integer, ParamArray games()() As String) As List(Of String)
        Dim form = Start()
        Dim t = NewTournament(form, "Britisch")
        ' Each name of each game becomes a player row holding only the surname, in game order.
        TypePlayers(form, games.SelectMany(Function(g) g.Take(2)).Select(Function(n) New Object() {n}).ToArray())
        form.tabConMain.SelectedTab = form.TabPageRundenVerwaltung
        form.ManuellToolStripMenuItem.PerformClick()
        For Each g In games
            AddGame(form, g(0), g(1))
        Next
        ' Only after editing is allowed can the score cells, columns 6 and 7 of the row found by
        ' the game's first player, be typed.
        form.btnAllowEditRound.PerformClick()
        For Each g In games
            TypeCell(form.dgvShowRound, GameRow(form, g(0)), 6, g(2))
            TypeCell(form.dgvShowRound, GameRow(form, g(0)), 7, g(3))
        Next
        NewPool(form, "Nord", "Meier", "Schulz")
        form.cBxBritishSystem.Checked = True
        form.nudMaxAltDistance.Value = distance
        form.SchweizerSystemMitPoolToolStripMenuItem.PerformClick()
        ' Sorted so the theories compare pairs independent of game order.
        Dim pairs = RoundTests.Pairs(t, 2).OrderBy(Function(p) p).ToList()
        Quit(form)
        Return pairs
    End Function

    ''' <summary>Meier 20 : 0 Koch, Schulz 10 : 8 Weber: the British system pairs Meier with
    ''' another pool's player only within the distance.</summary>
    <Theory>
    <InlineData(1, "Meier-Schulz")>
    <InlineData(2, "Meier-Weber")>
    Sub BritishSystemTakesAnotherPoolsPlayerWithinTheDistance(distance As Integer, expected As String)
        ' Ranked by the typed scores the order is Meier 20, Schulz 10, Weber 8, Koch 0. Weber,
        ' from another pool, is two places below Meier, so only distance 2 reaches him, and
        ' distance 1 leaves Meier with Schulz.
        Assert.Contains(expected, BritishRound2(distance, {"Meier", "Koch", "20", "0"}, {"Schulz", "Weber", "10", "8"}))
    End Sub

    ''' <summary>Meier 13 : 10 Koch, Schulz 12 : 5 Roth, Weber 9 : 6 Wolf: Koch, the first
    ''' other-pool player within the distance, has met Meier already.</summary>
    <Theory>
    <InlineData(2, "Koch-Weber Meier-Schulz Wolf-Roth")>
    <InlineData(3, "Meier-Weber Schulz-Koch Wolf-Roth")>
    Sub BritishSystemNeverTakesAnOpponentMetBefore(distance As Integer, expected As String)
        ' The scores rank Meier, Schulz, Koch, Weber, Wolf, Roth. Distance 2 reaches only Koch,
        ' Meier's round 1 opponent, so Meier falls back to Schulz. Distance 3 also reaches Weber.
        Dim pairs = BritishRound2(distance, {"Meier", "Koch", "13", "10"}, {"Schulz", "Roth", "12", "5"}, {"Weber", "Wolf", "9", "6"})
        Assert.Equal(expected, String.Join(" ", pairs))
    End Sub

    <Fact>
    Sub HistoricPairingKeepsBooksTogetherWithTheOlderArmyFirst()
        Dim form = Start()
        Dim t = NewTournament(form, "Historisch")
        ' The expected pairs put the older army first: Byzantine 1000 before Norman 1066, and
        ' Weber's 300 before Meier's 200, both flagged BC.
        TypePlayers(form,
            {"Meier", "Hans", "Carthaginian", "200", True},
            {"Schulz", "Eva", "Norman", "1066"},
            {"Weber", "Udo", "Early Republican Roman", "300", True},
            {"Koch", "Ina", "Byzantine", "1000"})
        form.HistorischToolStripMenuItem.PerformClick()
        Assert.Equal({"Koch-Schulz", "Weber-Meier"}, RoundTests.Pairs(t, 1).OrderBy(Function(p) p))
        Quit(form)
    End Sub

    <Fact>
    Sub HistoricRoundPairsArmiesFromDifferentBooks()
        Dim form = Start()
        Dim t = NewTournament(form, "Zwei Bücher")
        TypePlayers(form, {"Meier", "Hans", "Carthaginian", "200", True}, {"Koch", "Ina", "Byzantine", "1000"})
        ' With only two players whose armies differ, historic pairing must still make the one game
        ' without any message.
        Using box As New Dialogs()
            form.HistorischToolStripMenuItem.PerformClick()
            Assert.Empty(box.Messages)
        End Using
        Assert.Equal({"Meier-Koch"}, RoundTests.Pairs(t, 1))
        Quit(form)
    End Sub
End Class
