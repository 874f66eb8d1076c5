''' <summary>
''' Exercises manual round editing on the main form: adding and deleting games, closing a round, the
''' pairing warnings, result entry and deleting rounds. Edit mode is opened from the manual menu
''' item and closed with btnAllowEditRound, whose ImageIndex shows the state. Closing fills every
''' unpaired player, or team, with a dummy game. Dialogs answers or records message boxes and
''' dialogs while it is in scope.
''' </summary>
Public Class EditRoundTests
    <Fact>
    Sub EditingARoundAddsAndRemovesGamesAndClosingGivesDummyGames()
        Dim form = Start()
        ' The first table number is set to 5 so the table given to the first real game can be
        ' checked later.
        Dim t = RoundTests.FivePlayers(form, Sub(d) d.txtFirstTableNumber.Text = "5")
        form.ManuellToolStripMenuItem.PerformClick()
        Assert.Equal(1, form.btnAllowEditRound.ImageIndex)
        ' Only the second box offers the dummy opponent, and it offers it first.
        Assert.IsType(Of clDummyPlayer)(form.cmbAddPlayer2.Items(0))
        Assert.DoesNotContain(form.cmbAddPlayer1.Items.Cast(Of Object), Function(i) TypeOf i Is clDummyPlayer)
        Using box As New Dialogs()
            AddGame(form, "Meier", "Meier")
            Assert.Equal({"Ein Spieler kann nicht gegen sich selbst spielen!"}, box.Messages)
        End Using
        AddGame(form, "Meier", "Weber")
        AddGame(form, "Koch", "Wolf")
        ' Four of the five players are paired, so the second box holds only the dummy and Schulz.
        Assert.Equal(2, form.cmbAddPlayer2.Items.Count)
        ' deleting a game row returns its players to the boxes
        DeleteRow(form.dgvShowRound, RoundRow(form, "Koch"))
        Assert.Equal(1, RoundTests.Games(t, 1).Count)
        ' Deleting Koch's game returns Koch and Wolf to the first box, listed next to Schulz as
        ' "name, firstname".
        Assert.Equal({"Koch, Ina", "Schulz, Eva", "Wolf, Tom"}, form.cmbAddPlayer1.Items.Cast(Of Object).Select(Function(i) i.ToString()))
        form.btnAllowEditRound.PerformClick()
        Assert.Equal(0, form.btnAllowEditRound.ImageIndex)
        Assert.False(form.btnAddGame.Enabled)
        Dim games = RoundTests.Games(t, 1)
        Assert.Equal(4, games.Count)
        Assert.Equal(3, games.OfType(Of clDummyGame).Count)
        ' After closing, one real game plus dummy games for Koch, Schulz and Wolf make 4. Meier's
        ' game gets table 5.
        Assert.Equal(5, CType(games.First(Function(g) g.player1.name = "Meier" OrElse g.player2.name = "Meier"), clGame).tableNumber)

        ' a pairing that was played before turns both boxes red
        form.ManuellToolStripMenuItem.PerformClick()
        form.cmbAddPlayer1.SelectedItem = Item(form.cmbAddPlayer1, "Meier")
        form.cmbAddPlayer2.SelectedItem = Item(form.cmbAddPlayer2, "Weber")
        ' Meier against Weber was played in round 1, so both boxes turn red. Choosing Koch instead
        ' turns them white again.
        Assert.Equal(Drawing.Color.Red, form.cmbAddPlayer1.BackColor)
        Assert.Equal(Drawing.Color.Red, form.cmbAddPlayer2.BackColor)
        form.cmbAddPlayer2.SelectedItem = Item(form.cmbAddPlayer2, "Koch")
        Assert.Equal(Drawing.Color.White, form.cmbAddPlayer1.BackColor)
        Quit(form)
    End Sub

    Private Shared Function RoundRow(form As MainForm, first As String) As Integer
        Return GameRow(form, first)
    End Function

    <Fact>
    Sub InATeamEventASinglePlayerGetsNoByeAndClosingGivesTheTeamsTheirs()
        Dim form = Start()
        Dim t = BuildTeamEvent(form)
        TypePlayers(form, {"Wolf", "Tom"})
        form.ManuellToolStripMenuItem.PerformClick()
        ' "*" picks the dummy opponent, but a single player in a team event gets no game from it.
        AddGame(form, "Wolf", "*")
        Assert.Equal(0, t.roundlist.getRound(2).gameCount)
        form.btnAllowEditRound.PerformClick()
        Assert.Equal({"Rot", "Blau"}, RoundTests.Games(t, 2).OfType(Of clDummyTeamGame).Select(Function(g) g.player1.name))
        Quit(form)
    End Sub

    <Fact>
    Sub ResultsRecomputeScoresAndKeepScoresTypedByHand()
        Dim form = Start()
        Dim t = NewTournament(form, "Ergebnis", Sub(d)
                                                    d.cBxBattleGroupsFixed.Checked = False
                                                    d.cbxUseDigit.Checked = False
                                                    d.rbScoringTen.Checked = True
                                                End Sub)
        TypePlayers(form, {"Meier", "Hans"}, {"Schulz", "Eva"}, {"Weber", "Udo"})
        form.tabConMain.SelectedTab = form.TabPageRundenVerwaltung
        form.ManuellToolStripMenuItem.PerformClick()
        AddGame(form, "Meier", "Schulz")
        form.btnAllowEditRound.PerformClick()
        Dim grid = form.dgvShowRound
        Dim row = GameRow(form, "Meier")
        ' Columns 2 to 5 take 10, 8, 4 and 8, and the grid then shows 21 and 4 in columns 6 and 7.
        TypeCell(grid, row, 2, "10")
        TypeCell(grid, row, 3, "8")
        TypeCell(grid, row, 4, "4")
        TypeCell(grid, row, 5, "8")
        Assert.Equal({"21", "4"}, {grid.Rows(row).Cells(6).Value, grid.Rows(row).Cells(7).Value})
        Assert.Equal(21.0, CType(t.playerlist(0), clPlayer).getTotalScore(1, False))
        ' the dummy game scores ten
        Assert.Equal("10", grid.Rows(GameRow(form, "Weber")).Cells(6).Value)
        ' a score typed by hand is kept and marked
        TypeCell(grid, row, 6, "15")
        Assert.Equal(15.0, CType(t.playerlist(0), clPlayer).getTotalScore(False))
        Assert.Equal(Drawing.Color.Yellow, grid.Rows(row).Cells(6).Style.BackColor)
        Using box As New Dialogs()
            ' Column 7 accepts only integers, so "viel" brings the message instead.
            TypeCell(grid, row, 7, "viel")
            Assert.Equal({"Bitte nur ganze Zahlen eingeben."}, box.Messages)
        End Using
        ' the round's name, and the scroll bar between rounds
        form.txtShowRoundName.Text = "Vorrunde"
        Assert.Equal("Vorrunde", t.roundlist.getRound(1).name)
        ' Opening and closing a second manual round moves the scroll bar to round 2.
        form.ManuellToolStripMenuItem.PerformClick()
        form.btnAllowEditRound.PerformClick()
        Assert.Equal(2, form.scrollBarSelectRound.Value)
        form.scrollBarSelectRound.Value = 1
        ' Setting Value does not raise Scroll, so OnScroll is called through reflection to load
        ' round 1 back into the view.
        GetType(ScrollBar).GetMethod("OnScroll", Flags).Invoke(form.scrollBarSelectRound, {New ScrollEventArgs(ScrollEventType.ThumbPosition, 1)})
        Assert.Equal("Vorrunde", form.txtShowRoundName.Text)
        ' Round 1 has two rows, Meier against Schulz and Weber's dummy game.
        Assert.Equal(2, grid.Rows.Count)
        Quit(form)
    End Sub

    <Fact>
    Sub DeletingARoundAsksAndMovesLaterRoundsDown()
        Dim form = Start()
        Dim t = RoundTests.FivePlayers(form)
        For i = 1 To 3
            form.NeuzufaelligToolStripMenuItem.PerformClick()
        Next
        Dim third = t.roundlist.getRound(3)
        Dim secondGames = RoundTests.Games(t, 2)
        form.scrollBarSelectRound.Value = 2
        ' Cancelling the confirmation leaves all three rounds in place.
        Using New Dialogs().Answer(Of DialogDeleteRound)(Sub(d) d.Cancel_Button.PerformClick())
            form.btnDeleteRound.PerformClick()
        End Using
        Assert.Equal(3, t.roundlist.roundCount)
        Dim message = ""
        Using New Dialogs().Answer(Of DialogDeleteRound)(Sub(d)
                                                              message = d.lblMessage.Text
                                                              d.OK_Button.PerformClick()
                                                          End Sub)
            form.btnDeleteRound.PerformClick()
        End Using
        Assert.StartsWith("Sicher, dass Runde 2 gelöscht", message)
        Assert.Equal(2, t.roundlist.roundCount)
        ' The object that was round 3 becomes round 2, and its games are renumbered to 2.
        Assert.Same(third, t.roundlist.getRound(2))
        Assert.All(RoundTests.Games(t, 2), Sub(g) Assert.Equal(2, g.round))
        ' The deleted round's games are also removed from their players' game lists.
        Assert.All(secondGames, Sub(g) Assert.False(g.player1.getGames().Contains(g)))
        Quit(form)
    End Sub

    ''' <summary>The ScoredRound: 13 : 7 and 12 : 12 give an average of 11 for Wolf's bye.</summary>
    <Fact>
    Sub AnAverageByeFollowsItsRoundAfterAPlayerIsEditedOrAGameDeleted()
        Dim form = Start()
        Dim t = ScoredRound(form, Sub(d) d.rbScoringAverage.Checked = True)
        Dim bye = RoundTests.Games(t, 1).OfType(Of clDummyGame).Single()
        Assert.Equal(11.0, bye.scorePlayer1)
        TypeCell(form.dgvSpielerListe, 0, 7, "2")
        TypeCell(form.dgvShowRound, GameRow(form, "Koch"), 6, "20")
        ' The average now comes from 13, 7, 20 and 12, which sum to 52 and give 13.
        Assert.Equal(13.0, bye.scorePlayer1)
        ' Edit mode is opened so the game row can be deleted.
        form.btnAllowEditRound.PerformClick()
        DeleteRow(form.dgvShowRound, GameRow(form, "Koch"))
        TypeCell(form.dgvShowRound, GameRow(form, "Schulz"), 6, "15")
        ' Only one game remains, 15 against 7, which gives (15 + 7) / 2 = 11.
        Assert.Equal(11.0, bye.scorePlayer1)
        Quit(form)
    End Sub
End Class
