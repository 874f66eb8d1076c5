Imports System.Text.RegularExpressions

Public Class PrintTests
    ''' <summary>
    ''' Splits printed text at line feeds and form feeds, trims each line and collapses whitespace
    ''' runs to one space, then drops empty lines. A column layout such as "Koch,  Ina   Gallic"
    ''' becomes "Koch, Ina Gallic" for exact comparison.
    ''' </summary>
    Private Shared Function Lines(text As String) As List(Of String)
        Return text.Split({vbLf, vbFormFeed}, StringSplitOptions.RemoveEmptyEntries).Select(Function(l) Regex.Replace(l.Trim(), "\s+", " ")).Where(Function(l) l <> "").ToList()
    End Function

    <Fact>
    Sub PlayerListPrintsAlphabeticallyWithArmies()
        Dim form = Start()
        RoundTests.FivePlayers(form)
        form.tabConMain.SelectedTab = form.TabPageSpieler
        Dim printed = Lines(Print(form.AktuelleSeiteDruckenToolStripMenuItem))
        ' Expected order: the title "tournament - page", the players sorted by surname with their
        ' army (Wolf has none), then the page number 1.
        Assert.Equal({"Runden - Spielerliste", "Koch, Ina Gallic", "Meier, Hans Carthaginian", "Schulz, Eva Norman", "Weber, Udo Early Republican Roman", "Wolf, Tom", "1"}, printed)
        Quit(form)
    End Sub

    ''' <summary>A tournament "Lang" with the players Spieler10 to Spieler69, imported.</summary>
    Private Shared Sub SixtyPlayers(form As MainForm)
        NewTournament(form, "Lang")
        Dim csv = Path.Combine(Environment.CurrentDirectory, "players.csv")
        ' Range(10, 60) yields 10 to 69. All are two digits, so alphabetical order matches numeric
        ' order and Spieler69 prints last.
        File.WriteAllLines(csv, Enumerable.Range(10, 60).Select(Function(i) "Spieler" & i & ",Vorname"))
        WithFile(form.SpielerdatenImportierenToolStripMenuItem, csv)
    End Sub

    <Fact>
    Sub ALongListContinuesOnANumberedPage()
        Dim form = Start()
        SixtyPlayers(form)
        form.tabConMain.SelectedTab = form.TabPageSpieler
        ' Splitting on form feeds before Lines gives one list of lines per page, and pages with no
        ' text are dropped.
        Dim pages = Print(form.AktuelleSeiteDruckenToolStripMenuItem).Split({vbFormFeed}, StringSplitOptions.RemoveEmptyEntries).Select(AddressOf Lines).Where(Function(p) p.Count > 0).ToList()
        Assert.True(pages.Count > 1)
        For i = 0 To pages.Count - 1
            ' Every page must open with the title and close with its 1-based page number.
            Assert.Equal({"Lang - Spielerliste", CStr(i + 1)}, {pages(i).First(), pages(i).Last()})
        Next
        ' Removing the title and number lines of each page must leave exactly the 60 player lines.
        Assert.Equal(60, pages.Sum(Function(p) p.Count - 2))
        Assert.Equal("Spieler69, Vorname", pages.Last()(pages.Last().Count - 2))
        Quit(form)
    End Sub

    <Fact>
    Sub APoolLongerThanAPageGoesOnOnTheNextPage()
        Dim form = Start()
        SixtyPlayers(form)
        NewPool(form, "Nord", "Spieler1", "Spieler2", "Spieler3", "Spieler4")
        NewPool(form, "Süd", "Spieler5", "Spieler6")
        Dim printed = Lines(Print(form.AktuelleSeiteDruckenToolStripMenuItem))
        ' The pool headers do not start with "Spieler", so this counts only player lines: 60
        ' across all pools and page breaks.
        Assert.Equal(60, printed.Where(Function(l) l.StartsWith("Spieler")).Count())
        Assert.Equal("Pool 2: Süd", printed(printed.IndexOf("Spieler10, Vorname") + 1))
        Quit(form)
    End Sub

    <Fact>
    Sub RoundPairingsStandingsAndPoolsPrintWhatTheScreenShows()
        Dim form = Start()
        ScoredRound(form)
        form.tabConMain.SelectedTab = form.TabPageRundenVerwaltung
        ' The round page prints one decimal per score. The dummy game row shows Wolf with "* kein
        ' Spiel" in place of an opponent.
        Assert.Equal({"Wertung - Spielergebnisse Runde 1", "Spieler 1 Attrition Punkte Spieler 2 Attrition Punkte",
                      "Schulz, Eva 4 13.0 Meier, Hans 8 7.0", "Koch, Ina 0 12.0 Weber, Udo 0 12.0",
                      "Wolf, Tom 0.0 * kein Spiel", "1"}, Lines(Print(form.AktuelleSeiteDruckenToolStripMenuItem)))
        ' The pairings-only print adds each army in parentheses and a table number. Wolf's missing
        ' army prints as "()".
        Assert.Equal({"Wertung - Paarungen Runde 1", "Spieler 1 Spieler 2 Tisch",
                      "Schulz, Eva (Norman) Meier, Hans (Carthaginian) 1", "Koch, Ina (Gallic) Weber, Udo (Swiss) 2",
                      "Wolf, Tom () * kein Spiel", "1"}, Lines(Print(form.NurPaarungenDruckenToolStripMenuItem)))
        form.tabConMain.SelectedTab = form.TabPageErgebnisse
        Dim table = Lines(Print(form.AktuelleSeiteDruckenToolStripMenuItem))
        Assert.Equal({"Wertung - Tabelle Runde 1", "Platz Spieler Punkte", "1 Schulz, Eva 14.0"}, table.Take(3))
        ' Koch and Weber tie at 12.0 and share place 2. They are sorted here because their order
        ' is not fixed, and the next place is 4.
        Assert.Equal({"2 Koch, Ina 12.0", "2 Weber, Udo 12.0"}, table.Skip(3).Take(2).OrderBy(Function(l) l))
        Assert.Equal({"4 Meier, Hans 7.0", "5 Wolf, Tom 0.0", "1"}, table.Skip(5))
        NewPool(form, "Nord", "Meier")
        Assert.Equal({"Wertung - Pools", "Pool 1: Nord", "Meier, Hans", "1"}, Lines(Print(form.AktuelleSeiteDruckenToolStripMenuItem)))
        Quit(form)
    End Sub

    <Fact>
    Sub ATableWhoseLeaderHasNoPointsStartsAtPlaceOne()
        Dim form = Start()
        NewTournament(form, "Null")
        TypePlayers(form, {"Meier", "Hans"}, {"Schulz", "Eva"})
        form.tabConMain.SelectedTab = form.TabPageRundenVerwaltung
        ' before the first round the round and results pages print nothing
        Using box As New Dialogs()
            form.NurPaarungenDruckenToolStripMenuItem.PerformClick()
            form.AktuelleSeiteDruckenToolStripMenuItem.PerformClick()
            form.tabConMain.SelectedTab = form.TabPageErgebnisse
            form.AktuelleSeiteDruckenToolStripMenuItem.PerformClick()
            Assert.Empty(box.Messages)
        End Using
        form.tabConMain.SelectedTab = form.TabPageRundenVerwaltung
        form.ManuellToolStripMenuItem.PerformClick()
        AddGame(form, "Meier", "Schulz")
        form.btnAllowEditRound.PerformClick()
        TypeCell(form.dgvShowRound, 0, 6, "0")
        TypeCell(form.dgvShowRound, 0, 7, "0")
        form.tabConMain.SelectedTab = form.TabPageErgebnisse
        ' Skip(2) drops the title and header. With both totals 0.0, both players must be on place
        ' 1, not 0 or 2.
        Assert.Equal({"1 Meier, Hans 0.0", "1 Schulz, Eva 0.0"}, Lines(Print(form.AktuelleSeiteDruckenToolStripMenuItem)).Skip(2).Take(2).OrderBy(Function(l) l))
        Quit(form)
    End Sub

    <Fact>
    Sub TeamListAndTeamStandingsPrintTheChosenPeriod()
        Dim form = Start()
        BuildTeamEvent(form)
        form.tabConMain.SelectedTab = form.TabPageTeamVerwaltung
        Assert.Equal({"Mannschaft - Teamliste", "Rot", "Koch, Ina", "Meier, Hans", "Blau", "Schulz, Eva", "Weber, Udo", "1"}, Lines(Print(form.AktuelleSeiteDruckenToolStripMenuItem)))
        form.tabConMain.SelectedTab = form.TabPageErgebnisse
        Assert.Equal({"Mannschaft - Tabelle Runde 1 - Teams", "Platz Team Punkte", "1 Rot 20.0", "1 Blau 20.0", "1"}, Lines(Print(form.AktuelleSeiteDruckenToolStripMenuItem)))
        ' Index 2 of the period box is "Vormittag", the named period that the teams test sees in
        ' the same box.
        form.cBxSelectPeriod.SelectedIndex = 2
        Dim period = Lines(Print(form.AktuelleSeiteDruckenToolStripMenuItem))
        Assert.Equal("Mannschaft - Tabelle Runde 1 - Vormittag", period(0))
        ' Five lines: the title, the header, the two rows the screen shows for this period, and
        ' the page number.
        Assert.Equal(5, period.Count)
        Quit(form)
    End Sub

    <Fact>
    Sub PrinterChosenInTheSettingsIsUsedWithoutAskingAgain()
        Dim form = Start()
        RoundTests.FivePlayers(form)
        form.tabConMain.SelectedTab = form.TabPageSpieler
        ' a cancelled first print dialog prints nothing, and the next job asks again
        Assert.Equal("", Print(form.AktuelleSeiteDruckenToolStripMenuItem, Sub(d) CType(Field(Field(d, "owner"), "cancel_button"), Button).PerformClick()))
        Dim printer = ""
        ' Answers the printer settings dialog, recording the printer combo's text before
        ' accepting.
        Using New Dialogs().AnswerCommon(Sub(d)
                                             printer = CType(Field(Field(d, "owner"), "printer_combo"), ComboBox).Text
                                             AcceptPrintDialog(d)
                                         End Sub)
            form.DruckereinstellungenToolStripMenuItem.PerformClick()
        End Using
        Assert.Equal("PDF", printer)
        Dim asked = False
        ' The callback would set asked if a print dialog were shown. It must stay false because
        ' the printer from the settings is reused.
        Assert.Contains("Runden - Spielerliste", Print(form.AktuelleSeiteDruckenToolStripMenuItem, Sub(d) asked = True))
        Assert.False(asked)
        Quit(form)
    End Sub
End Class
