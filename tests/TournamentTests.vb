Public Class TournamentTests
    <Fact>
    Sub NewTournamentTakesTheDialogsSettings()
        Dim form = Start()
        Using box = New Dialogs().Answer(Of DialogNewTournament)(
                Sub(d)
                    d.OK_Button.PerformClick()
                    Assert.True(d.Visible)
                    d.Cancel_Button.PerformClick()
                End Sub)
            form.NeuesTurnierToolStripMenuItem.PerformClick()
            Assert.Equal({"Bitte gib einen Turniernamen an"}, box.Messages)
        End Using
        Assert.Null(Tournament(form))

        Dim t = NewTournament(form, "Herbst", Sub(d)
                                                  d.cBxBattleGroupsFixed.Checked = False
                                                  d.cbxUseDigit.Checked = False
                                                  d.rbScoringTen.Checked = True
                                                  d.rbPositionRandom.Checked = True
                                                  d.txtFirstTableNumber.Text = "5"
                                                  d.cBxTeamEvent.Checked = True
                                                  d.nudTeamSize.Value = 3
                                              End Sub)
        Dim s = t.settings
        Assert.Equal("Herbst", t.tournamentName)
        Assert.Equal({False, False, True}, {s.bgNumberFixed, s.useDigit, s.teamEvent})
        Assert.Equal(Tuple.Create(dummyGameScoring.ten, dummyGamePosition.random, 5, 3),
                     Tuple.Create(s.dummyGameScoring, s.dummyGamePosition, s.firstTableNumber, s.teamSize))
        Assert.EndsWith("Herbst", form.Text)
        Assert.False(form.dgvSpielerListe.Columns(6).Visible)
        Assert.True(form.dgvShowRound.Columns(2).Visible)
        Assert.Contains(form.TabPageTeamVerwaltung, form.tabConMain.TabPages.Cast(Of TabPage))

        NewTournament(form, "Einzel")
        Assert.DoesNotContain(form.TabPageTeamVerwaltung, form.tabConMain.TabPages.Cast(Of TabPage))
        Assert.True(form.dgvSpielerListe.Columns(6).Visible)
        Quit(form)
    End Sub

    <Fact>
    Sub TournamentMenuListsEachTournamentAndShowsTheChosenOne()
        Dim form = Start()
        Dim first = NewTournament(form, "Erstes")
        TypePlayers(form, {"Meier", "Hans"})
        NewTournament(form, "Zweites")
        Assert.Equal(0, form.dgvSpielerListe.Rows.Count - 1)
        Dim items = form.TurnierToolStripMenuItem.DropDownItems
        Assert.Equal(2, items.Count)
        items(0).PerformClick()
        Assert.Same(first, Tournament(form))
        Assert.Equal("Meier", form.dgvSpielerListe.Rows(0).Cells(0).Value)
        Assert.Equal("Erstes", form.lblTournamentName.Text)
        Quit(form)
    End Sub

    <Fact>
    Sub ClosingAChangedTournamentAsksFirst()
        Dim form = Start()
        Dim first = NewTournament(form, "Erstes")
        Dim second = NewTournament(form, "Zweites")
        Using New Dialogs().Answer(Of DialogSaveQuestion)(Sub(d) d.Cancel_Button.PerformClick())
            form.SchließenToolStripMenuItem.PerformClick()
        End Using
        Assert.Same(second, Tournament(form))
        Assert.Equal(2, form.TurnierToolStripMenuItem.DropDownItems.Count)
        Using New Dialogs().Answer(Of DialogSaveQuestion)(Sub(d) d.OK_Button.PerformClick())
            form.SchließenToolStripMenuItem.PerformClick()
        End Using
        Assert.Same(first, Tournament(form))
        Assert.Equal("Erstes", form.lblTournamentName.Text)
        Assert.Equal(1, form.TurnierToolStripMenuItem.DropDownItems.Count)
        Using New Dialogs().Answer(Of DialogSaveQuestion)(Sub(d) d.OK_Button.PerformClick())
            form.SchließenToolStripMenuItem.PerformClick()
        End Using
        Assert.False(form.tabConMain.Enabled)
        Assert.False(form.SpeichernToolStripMenuItem.Enabled)
        Quit(form)
    End Sub
End Class
