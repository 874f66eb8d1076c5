''' <summary>
''' Holds shared fixtures used by the other test classes, and tests of the new-round and fill-round
''' menu items across all six pairing modes. FivePlayers builds an odd field, so every complete
''' round needs exactly one dummy game. Games and Pairs read a round back from the tournament, and
''' Menu finds a menu item by its property name so that theory data can name items as strings. The
''' tests cover complete rounds, the failure message when no pairing is possible, and which rounds
''' and games remain after a failed new round or fill.
''' </summary>
Public Class RoundTests
    ''' <summary>Five players with armies of distinct list numbers; Meier and Schulz share a
    ''' pool.</summary>
    Friend Shared Function FivePlayers(form As MainForm, Optional setup As Action(Of DialogNewTournament) = Nothing) As clTournament
        Dim t = NewTournament(form, "Runden", setup)
        TypePlayers(form,
            {"Meier", "Hans", "Carthaginian", "200", True, Nothing, "10"},
            {"Schulz", "Eva", "Norman", "1066", Nothing, Nothing, "8"},
            {"Weber", "Udo", "Early Republican Roman", "300", True, Nothing, "12"},
            {"Koch", "Ina", "Gallic", "100", True, Nothing, "9"},
            {"Wolf", "Tom", Nothing, Nothing, Nothing, Nothing, "10"})
        NewPool(form, "Nord", "Meier", "Schulz")
        form.tabConMain.SelectedTab = form.TabPageRundenVerwaltung
        Return t
    End Function

    Friend Shared Function Games(t As clTournament, round As Integer) As List(Of clGameBase)
        ' Rounds are addressed by 1-based number. The cast to clGameBase lets plain and dummy
        ' games be read through player1 and player2 alike.
        Return t.roundlist.getRound(round).gameList.Cast(Of clGameBase).ToList()
    End Function

    Friend Shared Function Pairs(t As clTournament, round As Integer) As List(Of String)
        ' Gives "surname1-surname2" in stored order. Callers sort the result or test both orders
        ' themselves.
        Return Games(t, round).Select(Function(g) g.player1.name & "-" & g.player2.name).ToList()
    End Function

    Private Shared Function Menu(form As MainForm, name As String) As ToolStripMenuItem
        ' GetProperty returns Nothing for an unknown name, so a misspelled item name fails here
        ' with a NullReferenceException.
        Return CType(GetType(MainForm).GetProperty(name, Flags).GetValue(form), ToolStripMenuItem)
    End Function

    <Theory>
    <InlineData("NeuzufaelligToolStripMenuItem", False)>
    <InlineData("ZufaelligMitPoolToolStripMenuItem", True)>
    <InlineData("NeuSchweizerSystemToolStripMenuItem", False)>
    <InlineData("SchweizerSystemMitPoolToolStripMenuItem", True)>
    <InlineData("HistorischToolStripMenuItem", False)>
    <InlineData("HistorischMitPoolToolStripMenuItem", True)>
    Sub NewRoundPairsEveryPlayerOnceWithOneDummyGame(item As String, pooled As Boolean)
        Dim form = Start()
        Dim t = FivePlayers(form)
        Using box As New Dialogs()
            Menu(form, item).PerformClick()
            Assert.Empty(box.Messages)
        End Using
        Assert.Equal(1, t.roundlist.roundCount)
        Dim games = RoundTests.Games(t, 1)
        ' Five players make two real games plus one dummy game, three in all.
        Assert.Equal(3, games.Count)
        Assert.Single(games.OfType(Of clDummyGame))
        ' Each real player must appear exactly once across the round's games, after the dummy
        ' player is filtered out.
        Assert.Equal({"Koch", "Meier", "Schulz", "Weber", "Wolf"}, games.SelectMany(Function(g) {g.player1, g.player2}).Where(Function(p) Not TypeOf p Is clDummyPlayer).Select(Function(p) p.name).OrderBy(Function(n) n))
        ' Meier and Schulz share pool "Nord". Reversing each pair checks that they meet in neither
        ' order.
        If pooled Then Assert.DoesNotContain("Meier-Schulz", Pairs(t, 1).Concat(Pairs(t, 1).Select(Function(p) String.Join("-", p.Split("-"c).Reverse()))))
        Assert.Equal(3, form.dgvShowRound.Rows.Count)
        Quit(form)
    End Sub

    <Fact>
    Sub NoLegalPairingShowsTheMessageAndLeavesNoRound()
        Dim form = Start()
        Dim t = NewTournament(form, "Zwei")
        TypePlayers(form, {"Meier", "Hans"}, {"Schulz", "Eva"})
        ' The first Swiss round pairs the only two players. A further round could only repeat that
        ' pair, so it is refused and the round count stays at 1.
        form.NeuSchweizerSystemToolStripMenuItem.PerformClick()
        Using box As New Dialogs()
            form.NeuzufaelligToolStripMenuItem.PerformClick()
            Assert.Equal({"Es kann keine neue Runde generiert werden."}, box.Messages)
        End Using
        Assert.Equal(1, t.roundlist.roundCount)
        Quit(form)
    End Sub

    <Theory>
    <InlineData("FuellenZufaelligToolStripMenuItem")>
    <InlineData("FuellenZufaelligMitPoolToolStripMenuItem")>
    <InlineData("FuellenSchweizerSystemToolStripMenuItem")>
    <InlineData("FuellenSchweizerSystemMitPoolToolStripMenuItem")>
    <InlineData("FuellenHistorischToolStripMenuItem")>
    <InlineData("FuellenHistorischMitPoolToolStripMenuItem")>
    Sub FillRoundPairsOnlyThePlayersWithoutAGame(item As String)
        Dim form = Start()
        Dim t = FivePlayers(form)
        form.ManuellToolStripMenuItem.PerformClick()
        ' Meier-Weber leaves Schulz, Koch and Wolf. Filling adds one game and one dummy game,
        ' making three.
        AddGame(form, "Meier", "Weber")
        Using box As New Dialogs()
            Menu(form, item).PerformClick()
            Assert.Empty(box.Messages)
        End Using
        Assert.Equal(1, t.roundlist.roundCount)
        Assert.Equal(3, Games(t, 1).Count)
        Assert.Contains("Meier-Weber", Pairs(t, 1))
        Assert.Single(Games(t, 1).OfType(Of clDummyGame))
        Quit(form)
    End Sub

    ''' <summary>Round 2 by hand pairs the players of two first-round games crosswise, so the two
    ''' players left have met already.</summary>
    <Theory>
    <InlineData("FuellenZufaelligToolStripMenuItem")>
    <InlineData("FuellenZufaelligMitPoolToolStripMenuItem")>
    <InlineData("FuellenHistorischToolStripMenuItem")>
    <InlineData("FuellenHistorischMitPoolToolStripMenuItem")>
    Sub FillWithNoLegalPairingKeepsTheRoundAndItsGames(item As String)
        Dim form = Start()
        Dim t = NewTournament(form, "Sechs")
        TypePlayers(form, {"Meier", "Hans"}, {"Schulz", "Eva"}, {"Weber", "Udo"}, {"Koch", "Ina"}, {"Wolf", "Tom"}, {"Roth", "Max"})
        form.tabConMain.SelectedTab = form.TabPageRundenVerwaltung
        form.NeuzufaelligToolStripMenuItem.PerformClick()
        Dim first = Games(t, 1)
        form.ManuellToolStripMenuItem.PerformClick()
        ' Round 1 pairs six players in three games. Crossing the first two games gives new
        ' opponents, and the third game's two players are left over.
        AddGame(form, first(0).player1.name, first(1).player1.name)
        AddGame(form, first(0).player2.name, first(1).player2.name)
        Using box As New Dialogs()
            Menu(form, item).PerformClick()
            Assert.Equal({"Es kann keine neue Runde generiert werden."}, box.Messages)
        End Using
        ' The Swiss fill items are not part of this data. For the other fill items, round 2 must
        ' survive the failure with its two games entered by hand.
        Assert.Equal(2, t.roundlist.roundCount)
        Assert.Equal(2, Games(t, 2).Where(Function(g) Not TypeOf g Is clDummyGame).Count())
        form.ScrollBarSelectResultRound.Value = 2
        form.tabConMain.SelectedTab = form.TabPageErgebnisse
        ' The results grid for round 2 shows six rows, one for each of the six players.
        Assert.Equal(6, form.dgvShowResults.Rows.Count)
        Quit(form)
    End Sub
End Class
