''' <summary>
''' Drives the main window the way a user would: it clicks menu items, types into grid cells and
''' answers each modal dialog through a Dialogs timer whose handlers are queued in order. The active
''' tournament is read from the form's private _actTournament field. Each test starts through Start,
''' which makes a fresh folder the current directory so that file checks see only that test's files,
''' and ends with Quit. BuildTournament and the team event helper build whole tournaments. The save
''' and load tests write them, reload them and write them again, then compare the two files as text,
''' so that any value lost on the way shows up.
''' </summary>
Public Class TournamentTests
    <Fact>
    Sub NewTournamentTakesTheDialogsSettings()
        Dim form = Start()
        ' The handler runs from the dialog's own message loop, so the warning box that OK raises
        ' for the empty name is closed by the same timer and its text is kept. The dialog is still
        ' visible afterwards, and Cancel then leaves with no tournament made.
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

        ' The setup runs after NewTournament has typed the name and before it clicks OK, so it can
        ' change every other control of the dialog.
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
        ' The text "5" typed into the table number box arrives parsed as the integer 5 in
        ' firstTableNumber.
        Assert.Equal(Tuple.Create(dummyGameScoring.ten, dummyGamePosition.random, 5, 3),
                     Tuple.Create(s.dummyGameScoring, s.dummyGamePosition, s.firstTableNumber, s.teamSize))
        Assert.EndsWith("Herbst", form.Text)
        ' In the team event, column 6 of the player grid is hidden and column 2 of the round grid
        ' is shown. The single event below shows the player column again.
        Assert.False(form.dgvSpielerListe.Columns(6).Visible)
        Assert.True(form.dgvShowRound.Columns(2).Visible)
        Assert.Contains(form.TabPageTeamVerwaltung, form.tabConMain.TabPages.Cast(Of TabPage))

        ' With no setup the dialog keeps its defaults, and the asserts show these give an event
        ' without the Teams tab.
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
        ' Rows.Count counts the empty new row for typing that TypePlayers fills, so one less gives
        ' the players. The second tournament starts with none.
        Assert.Equal(0, form.dgvSpielerListe.Rows.Count - 1)
        ' The Turnier menu holds one item per open tournament, and item 0 leads back to the first
        ' one made. Clicking it makes that tournament active again and refills the grid and the
        ' name label.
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
        ' Cancel in the save question stops the close: the second tournament stays active and both
        ' stay listed.
        Using New Dialogs().Answer(Of DialogSaveQuestion)(Sub(d) d.Cancel_Button.PerformClick())
            form.SchließenToolStripMenuItem.PerformClick()
        End Using
        Assert.Same(second, Tournament(form))
        Assert.Equal(2, form.TurnierToolStripMenuItem.DropDownItems.Count)
        ' OK lets the close go ahead: the second tournament leaves the menu, and the first becomes
        ' active and is shown.
        Using New Dialogs().Answer(Of DialogSaveQuestion)(Sub(d) d.OK_Button.PerformClick())
            form.SchließenToolStripMenuItem.PerformClick()
        End Using
        Assert.Same(first, Tournament(form))
        Assert.Equal("Erstes", form.lblTournamentName.Text)
        Assert.Equal(1, form.TurnierToolStripMenuItem.DropDownItems.Count)
        Using New Dialogs().Answer(Of DialogSaveQuestion)(Sub(d) d.OK_Button.PerformClick())
            form.SchließenToolStripMenuItem.PerformClick()
        End Using
        ' With no tournament left open, the tab control and the Save item are disabled.
        Assert.False(form.tabConMain.Enabled)
        Assert.False(form.SpeichernToolStripMenuItem.Enabled)
        Quit(form)
    End Sub
End Class

Public Class SaveLoadTests
    ''' <summary>A tournament as a user builds it: five players, a pool, the British system and
    ''' a Swiss round with its dummy game and entered attrition.</summary>
    Friend Shared Function BuildTournament(form As MainForm) As clTournament
        Dim t = NewTournament(form, "Frühling")
        ' Each array gives one row's cells from column 0 on. Nothing leaves a cell untouched, and
        ' the Boolean True is stored straight into the cell value, because TypeCell types only
        ' strings.
        TypePlayers(form,
            {"Meier", "Hans", "Carthaginian", "200", True, Nothing, "10"},
            {"Schulz", "Eva", "Norman", "1066", Nothing, Nothing, "8", "1"},
            {"Weber", "Udo", "Swiss", Nothing, Nothing, Nothing, "12"},
            {"Koch", "Ina", "Gallic", Nothing, Nothing, Nothing, "9"},
            {"Wolf", "Tom", Nothing, Nothing, Nothing, Nothing, "10"})
        NewPool(form, "Nord", "Meier", "Schulz")
        form.cBxBritishSystem.Checked = True
        form.nudMaxAltDistance.Value = 3
        form.tabConMain.SelectedTab = form.TabPageRundenVerwaltung
        form.NeuSchweizerSystemToolStripMenuItem.PerformClick()
        ' The typed cells of rows 0 and 1 of the round grid are the entered attrition of the Swiss
        ' round.
        TypeCell(form.dgvShowRound, 0, 4, "4")
        TypeCell(form.dgvShowRound, 0, 5, "8")
        TypeCell(form.dgvShowRound, 1, 4, "2")
        Return t
    End Function

    Private Shared Sub Cancelled(item As ToolStripMenuItem)
        ' The file dialog keeps its buttons on the object in its "owner" field. Field looks each
        ' one up through the type and its base types.
        Using New Dialogs().AnswerCommon(Sub(d) CType(Field(Field(d, "owner"), "cancelButton"), Button).PerformClick())
            item.PerformClick()
        End Using
    End Sub

    <Fact>
    Sub SavedTournamentComesBackEqual()
        Dim form = Start()
        Dim dir = Environment.CurrentDirectory
        BuildTournament(form)
        Dim first = Path.Combine(dir, "first.xml"), second = Path.Combine(dir, "second.xml")
        ' a cancelled file dialog saves nothing
        Cancelled(form.SpeichernToolStripMenuItem)
        ' The cancelled Save left the fresh folder without any XML file.
        Assert.Empty(Directory.GetFiles(dir, "*.xml"))
        ' SaveAs returns the texts of any message boxes, so an empty list means the save raised
        ' none. It also clears the dirty flag.
        Assert.Empty(SaveAs(form, first))
        Assert.False(Tournament(form).dirty)
        ' A change after saving sets dirty again, and the cancelled Save As leaves first.xml as
        ' the only file.
        TypeCell(form.dgvSpielerListe, 0, 7, "2")
        Cancelled(form.SpeichernUnterToolStripMenuItem)
        Assert.Equal({first}, Directory.GetFiles(dir, "*.xml"))
        Assert.True(Tournament(form).dirty)
        ' Loading adds the file's tournament beside the still open, changed one, so the menu lists
        ' two and the loaded one becomes active.
        Assert.Empty(Load(form, first))
        Dim loaded = Tournament(form)
        Assert.Equal(first, loaded.fileName)
        Assert.Equal(5, loaded.playerlist.Count)
        Assert.Equal(3, loaded.poolManager.maxAltDistance)
        Assert.Equal(2, form.TurnierToolStripMenuItem.DropDownItems.Count)
        Assert.Empty(SaveAs(form, second))
        Assert.Equal(File.ReadAllText(first), File.ReadAllText(second))
        Quit(form)
    End Sub
End Class

Public Class MoreSaveLoadTests
    <Fact>
    Sub SavedTeamEventComesBackEqual()
        Dim form = Start()
        Dim dir = Environment.CurrentDirectory
        Dim t = BuildTeamEvent(form)
        ' BuildTeamEvent drops row 0 of the alphabetical free list twice into the first team,
        ' which gives Koch and then Meier.
        Assert.Equal({"Koch, Ina (1)", "Meier, Hans (2)"}, CType(t.teamList(0), clTeam).playerList.Cast(Of clPlayer).Select(Function(p) p.ToString()))
        Dim first = Path.Combine(dir, "first.xml"), second = Path.Combine(dir, "second.xml")
        Assert.Empty(SaveAs(form, first))
        Assert.Empty(Load(form, first))
        Dim loaded = Tournament(form)
        Assert.Equal(2, loaded.teamList.Count)
        Assert.Equal("Vormittag", loaded.settings.periodNames(0))
        Assert.Empty(SaveAs(form, second))
        Assert.Equal(File.ReadAllText(first), File.ReadAllText(second))
        Quit(form)
    End Sub

    Private Shared Function TeamStandings(form As MainForm) As List(Of String)
        form.tabConMain.SelectedTab = form.TabPageErgebnisse
        form.cBxSelectPeriod.SelectedIndex = 0
        form.ScrollBarSelectResultRound.Value = 2
        ' Setting Value alone raises no Scroll event, so OnScroll is invoked through reflection to
        ' let the form show round 2.
        GetType(ScrollBar).GetMethod("OnScroll", Flags).Invoke(form.ScrollBarSelectResultRound, {New ScrollEventArgs(ScrollEventType.ThumbPosition, 2)})
        Return StandingsPoolsTeamsTests.Shown(form.dgvShowResults, 0, 1, 3)
    End Function

    ''' <summary>A third team joins the team event; round 2, paired by hand, gives Blau the bye, which
    ''' is scored by hand.</summary>
    <Fact>
    Sub SavedTeamByeComesBackWithItsScore()
        Dim form = Start()
        Dim dir = Environment.CurrentDirectory
        BuildTeamEvent(form)
        ' Roth sorts before Wolf, so row 0 of the free list holds each in turn when both are
        ' dropped onto rows 7 and 8 of the Teams grid after the new team Grün.
        TypePlayers(form, {"Wolf", "Tom"}, {"Roth", "Max"})
        form.tabConMain.SelectedTab = form.TabPageTeamVerwaltung
        TypeTeam(form, "Grün")
        DropPlayer(form, 0, 7)
        DropPlayer(form, 0, 8)
        form.tabConMain.SelectedTab = form.TabPageRundenVerwaltung
        form.ManuellToolStripMenuItem.PerformClick()
        ' Only Rot against Grün is paired, which leaves Blau with the bye row that Single finds by
        ' its clDummyTeamGame tag. Single fails unless exactly one such row exists.
        AddGame(form, "Rot", "Grün")
        form.btnAllowEditRound.PerformClick()
        Dim byeRow = form.dgvShowRound.Rows.Cast(Of DataGridViewRow).Single(Function(r) TypeOf r.Tag Is clDummyTeamGame)
        TypeCell(form.dgvShowRound, byeRow.Index, 6, "15")
        ' The standings are taken before saving, so the comparison after loading shows that the
        ' hand-typed 15 still counts the same.
        Dim before = TeamStandings(form)
        Dim saved = Path.Combine(dir, "saved.xml")
        Assert.Empty(SaveAs(form, saved))
        Assert.Empty(Load(form, saved))
        Dim bye = RoundTests.Games(Tournament(form), 2).OfType(Of clDummyTeamGame).Single()
        Assert.Equal(Tuple.Create("Blau", 15.0), Tuple.Create(bye.player1.name, bye.scorePlayer1))
        Assert.Equal(before, TeamStandings(form))
        Quit(form)
    End Sub

    <Fact>
    Sub VersionZeroFileLoadsAndAFileThatIsNoTournamentChangesNothing()
        Dim form = Start()
        Dim dir = Environment.CurrentDirectory
        SaveLoadTests.BuildTournament(form)
        ' The value 1.5 becomes Meier's bonusMalus and gives the file a decimal text to rewrite.
        TypeCell(form.dgvSpielerListe, 0, 7, "1.5")
        Dim saved = Path.Combine(dir, "saved.xml")
        SaveAs(form, saved)
        ' The saved file is turned into the older form: the Version attribute is dropped, booleans
        ' are written as Wahr and Falsch, and the decimal uses a comma. The loaded values must
        ' still read 1.5 and true.
        Dim old = File.ReadAllText(saved).Replace(" Version=""2""", "").Replace("true", "Wahr").Replace("false", "Falsch").Replace("1.5", "1,5")
        File.WriteAllText(Path.Combine(dir, "old.xml"), old)
        Assert.Empty(Load(form, Path.Combine(dir, "old.xml")))
        Dim loaded = Tournament(form)
        Dim meier = CType(loaded.playerlist(0), clPlayer)
        Assert.Equal(1.5, meier.bonusMalus)
        Assert.True(meier.armyBC)
        Assert.True(loaded.settings.bgNumberFixed)
        Assert.Equal(1, loaded.roundlist.roundCount)

        ' A well-formed XML file with another root changes nothing: the same tournament stays
        ' active, with the same menu and grid.
        File.WriteAllText(Path.Combine(dir, "other.xml"), "<Einkaufsliste><Brot/></Einkaufsliste>")
        Load(form, Path.Combine(dir, "other.xml"))
        Assert.Same(loaded, Tournament(form))
        Assert.Equal(2, form.TurnierToolStripMenuItem.DropDownItems.Count)
        Assert.Equal("Meier", form.dgvSpielerListe.Rows(0).Cells(0).Value)

        ' a file with no settings loads with the defaults and saves again
        File.WriteAllText(Path.Combine(dir, "beta.xml"), Text.RegularExpressions.Regex.Replace(File.ReadAllText(saved), "<Einstellungen>.*</Einstellungen>", "", Text.RegularExpressions.RegexOptions.Singleline))
        Assert.Empty(Load(form, Path.Combine(dir, "beta.xml")))
        Assert.Empty(SaveAs(form, Path.Combine(dir, "again.xml")))
        Assert.Contains("<TeamGroesse>0</TeamGroesse>", File.ReadAllText(Path.Combine(dir, "again.xml")))
        Quit(form)
    End Sub

    <Fact>
    Sub NextStartReopensTheOpenTournaments()
        Dim form = Start()
        Dim dir = Environment.CurrentDirectory
        SaveLoadTests.BuildTournament(form)
        Dim saved = Path.Combine(dir, "saved.xml")
        SaveAs(form, saved)
        NewTournament(form, "Ungespeichert")
        ' Only the unsaved tournament asks when the window closes, so asked must end at 1.
        Dim asked = 0
        Using New Dialogs().Answer(Of DialogSaveQuestion)(Sub(d)
                                                               asked += 1
                                                               d.OK_Button.PerformClick()
                                                           End Sub)
            form.Close()
        End Using
        form.Dispose()
        Assert.Equal(1, asked)
        Dim settings = File.ReadAllText(Path.Combine(dir, "appSettings.fml"))
        ' Closing wrote the list of open files into appSettings.fml. A path that no longer exists
        ' is added to that list here.
        File.WriteAllText(Path.Combine(dir, "appSettings.fml"), settings.Replace("<Dateiliste>", "<Dateiliste><Datei>" & Path.Combine(dir, "gone.xml") & "</Datei>"))

        Using box As New Dialogs()
            ' The restart reads the same settings. It opens only the saved file, skipping the
            ' missing one without a message box, and does not bring back the unsaved tournament.
            form = StartIn(dir)
            Assert.Empty(box.Messages)
        End Using
        Assert.Equal(saved, Tournament(form).fileName)
        Assert.Equal(1, form.TurnierToolStripMenuItem.DropDownItems.Count)
        Assert.Equal(5, form.dgvSpielerListe.Rows.Count - 1)
        Quit(form)
    End Sub
End Class
