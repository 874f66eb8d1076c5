''' <summary>
''' Types four partly filled rows into the player grid, leaving cells empty or holding text that is
''' not a number. It then checks the stored clPlayer fields and their defaults, the army cell colour
''' and epoch, and that a player without games can be deleted.
''' </summary>
Public Class PlayerTests
    <Fact>
    Sub PlayersTypedCellByCellGetTheDefaults()
        Dim form = Start()
        Dim t = NewTournament(form, "Cup", Sub(d) d.cBxBattleGroupsFixed.Checked = True)
        TypePlayers(form,
            {"Meier", "Hans", "Carthaginian"},
            {"Schulz", Nothing, "Unbekannt", "Hundert"},
            {"Nurname"},
            {Nothing, "Eva", Nothing, "216", True, Nothing, "12", "2,5"})
        ' The row that has no surname still counts as a player, which makes four.
        Assert.Equal(4, t.playerlist.Count)
        Assert.Equal("Nurname", CType(t.playerlist(2), clPlayer).name)
        Dim meier = CType(t.playerlist(0), clPlayer)
        Dim schulz = CType(t.playerlist(1), clPlayer)
        Dim eva = CType(t.playerlist(3), clPlayer)
        Assert.Equal({"Meier", "Hans", "Carthaginian", "0", "0", "0"},
                     {meier.name, meier.firstname, meier.army, CStr(meier.armyYear), CStr(meier.bg_number), CStr(meier.bonusMalus)})
        Assert.False(meier.armyBC)
        ' "Hundert" is not a number, so Schulz's army year keeps its default of 0.
        Assert.Equal(0, schulz.armyYear)
        ' In Eva's row the fifth cell sets armyBC and the seventh sets bg_number. The sixth cell
        ' is left empty.
        Assert.Equal(Tuple.Create(216, True, 12), Tuple.Create(eva.armyYear, eva.armyBC, eva.bg_number))
        ' a known army gets its epoch and a white cell, an unknown one stays yellow
        Dim rows = form.dgvSpielerListe.Rows
        Assert.Equal("AM", rows(0).Cells(5).Value)
        Assert.Equal(Drawing.Color.White, rows(0).Cells(2).Style.BackColor)
        Assert.Equal(Drawing.Color.Yellow, rows(1).Cells(2).Style.BackColor)
        ' a player without games can be deleted
        DeleteRow(form.dgvSpielerListe, 1)
        Assert.False(t.playerlist.Contains(schulz))
        Assert.Equal(3, t.playerlist.Count)
        Quit(form)
    End Sub
End Class
