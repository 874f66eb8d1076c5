''' <summary>
''' Runs player import and standings export through the form's menu items, with files written to and
''' read from the current directory. Each fact uses the WithFile helper and expects an empty
''' collection back from it.
''' </summary>
Public Class CsvTests
    <Fact>
    Sub ImportReadsPlayersFromSemicolonAndCommaLines()
        Dim form = Start()
        Dim dir = Environment.CurrentDirectory
        Dim t = NewTournament(form, "Import")
        Dim csv = Path.Combine(dir, "players.csv")
        ' Four cases are covered: a quoted, semicolon-separated full record, a comma record with
        ' non-numeric year, group and bonus, a line with one field, and a line with only a name
        ' and first name.
        File.WriteAllLines(csv, {"""Meier"";""Hans"";""Carthaginian"";""-200"";""10"";""1.5""",
                                 "Schulz,Eva,Norman,abc,x,y",
                                 "Einzeln",
                                 "Weber,Udo"})
        Assert.Empty(WithFile(form.SpielerdatenImportierenToolStripMenuItem, csv))
        Assert.Equal({"Meier", "Schulz", "Weber"}, t.playerlist.Cast(Of clPlayer).Select(Function(p) p.name))
        Dim meier = CType(t.playerlist(0), clPlayer), schulz = CType(t.playerlist(1), clPlayer)
        ' "-200" becomes armyYear 200 with armyBC True, and "1.5" becomes bonusMalus 1.5.
        Assert.Equal(Tuple.Create("Hans", "Carthaginian", 200, True, 10, 1.5),
                     Tuple.Create(meier.firstname, meier.army, meier.armyYear, meier.armyBC, meier.bg_number, meier.bonusMalus))
        ' The values abc, x and y each fall back to 0.
        Assert.Equal(Tuple.Create(0, 0, 0.0), Tuple.Create(schulz.armyYear, schulz.bg_number, schulz.bonusMalus))
        ' The minus one leaves out the grid's new-row line.
        Assert.Equal(3, form.dgvSpielerListe.Rows.Count - 1)
        ' the line with one field leaves no player in the pools either
        form.tabConMain.SelectedTab = form.TabPagePools
        Assert.Equal(3, form.dgvSpielerOhnePool.Rows.Count)
        Quit(form)
    End Sub

    <Fact>
    Sub BgNumberIsImportedOnlyWhenFixed()
        Dim form = Start()
        Dim dir = Environment.CurrentDirectory
        ' Unticking fixed battle groups should make the import ignore the fifth field.
        Dim t = NewTournament(form, "Import", Sub(d) d.cBxBattleGroupsFixed.Checked = False)
        Dim csv = Path.Combine(dir, "players.csv")
        File.WriteAllLines(csv, {"Meier,Hans,Carthaginian,200,10,1"})
        WithFile(form.SpielerdatenImportierenToolStripMenuItem, csv)
        ' The fifth field carries 10, yet the player's group number stays 0.
        Assert.Equal(0, CType(t.playerlist(0), clPlayer).bg_number)
        Quit(form)
    End Sub

    <Fact>
    Sub ExportWritesStandingsWithSharedRanks()
        Dim form = Start()
        Dim dir = Environment.CurrentDirectory
        ScoredRound(form)
        Dim csv = Path.Combine(dir, "results.csv")
        Assert.Empty(WithFile(form.ExportierenToolStripMenuItem, csv))
        Dim lines = File.ReadAllLines(csv)
        Assert.Equal(6, lines.Length)
        Assert.Equal("Rank, ID, Name, Army, Opponent 1, Score 1, Total Score", lines(0))
        Assert.Equal("1, 2, Eva Schulz, Norman, 1, 13.0, 14.0", lines(1))
        ' Weber and Koch tie on 12.0 and both get rank 2, so the next rank is 4. Their order is
        ' not fixed, so the lines are sorted before comparing.
        Assert.Equal({"2, 3, Udo Weber, Swiss, 4, 12.0, 12.0", "2, 4, Ina Koch, Gallic, 3, 12.0, 12.0"}, lines.Skip(2).Take(2).OrderBy(Function(l) l))
        Assert.Equal("4, 1, Hans Meier, Carthaginian, 2, 7.0, 7.0", lines(4))
        ' Wolf has no army, leaving an empty field. His opponent column is not checked, only that
        ' both scores are 0.0.
        Assert.StartsWith("5, 5, Tom Wolf, , ", lines(5))
        Assert.EndsWith(", 0.0, 0.0", lines(5))
        Quit(form)
    End Sub
End Class
