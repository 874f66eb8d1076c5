''' <summary>
''' Checks the results, pools and teams pages through their grids, plus a direct unit check of
''' clPoolManager. Shown turns each grid row, skipping the new-row line, into the chosen columns'
''' values joined by spaces, with an empty cell giving "". The pools test renames a pool, empties
''' it, toggles the British system and deletes the pool. The teams test checks team sums, the period
''' box, and what removing and dropping players does to slots and the free list.
''' </summary>
Public Class StandingsPoolsTeamsTests
    Friend Shared Function Shown(grid As DataGridView, ParamArray columns() As Integer) As List(Of String)
        ' For columns 0, 1 and 3 a row becomes text such as "1 Schulz, Eva 14.0".
        Return grid.Rows.Cast(Of DataGridViewRow).Where(Function(r) Not r.IsNewRow).Select(Function(r) String.Join(" ", columns.Select(Function(c) If(r.Cells(c).Value, "").ToString()))).ToList()
    End Function

    <Fact>
    Sub StandingsShowHighestFirstWithSharedPlaces()
        Dim form = Start()
        ScoredRound(form)
        form.tabConMain.SelectedTab = form.TabPageErgebnisse
        Dim rows = Shown(form.dgvShowResults, 0, 1, 3)
        Assert.Equal("1 Schulz, Eva 14.0", rows(0))
        ' The 12.0 tie shares place 2, so the next player is place 4, not 3.
        Assert.Equal({"2 Koch, Ina 12.0", "2 Weber, Udo 12.0"}, rows.Skip(1).Take(2).OrderBy(Function(r) r))
        Assert.Equal({"4 Meier, Hans 7.0", "5 Wolf, Tom 0.0"}, rows.Skip(3))
        Quit(form)
    End Sub

    <Fact>
    Sub PoolsAreCreatedNamedFilledEmptiedAndDeleted()
        Dim form = Start()
        Dim t = RoundTests.FivePlayers(form)
        form.tabConMain.SelectedTab = form.TabPagePools
        form.txtPoolName.Text = "Süd"
        ' Typing into txtPoolName renames pool 1 with no further action.
        Assert.Equal("Süd", t.poolManager.getPoolNameByNumber(1))
        Assert.Equal({"Meier, Hans", "Schulz, Eva"}, Shown(form.dgvSpielerImPool, 0).OrderBy(Function(n) n))
        form.dgvSpielerImPool.ClearSelection()
        form.dgvSpielerImPool.Rows.Cast(Of DataGridViewRow).First(Function(r) r.Cells(0).Value.ToString().StartsWith("Schulz")).Selected = True
        form.btnRemoveFromPool.PerformClick()
        ' Pool 0 means no pool. Schulz joins the three players already outside a pool, making
        ' four.
        Assert.Equal(0, CType(t.playerlist(1), clPlayer).pool)
        Assert.Equal(4, form.dgvSpielerOhnePool.Rows.Count)
        form.cBxBritishSystem.Checked = True
        form.nudMaxAltDistance.Value = 4
        Assert.Equal(4, t.poolManager.maxAltDistance)
        form.cBxBritishSystem.Checked = False
        ' maxAltDistance follows the number box while the British system is on, and becomes -1
        ' once it is off.
        Assert.Equal(-1, t.poolManager.maxAltDistance)
        form.btnDeletePool.PerformClick()
        Assert.Equal(1, t.poolManager.poolCount)
        ' Deleting the pool returns Meier to pool 0, so all five players are listed without a
        ' pool.
        Assert.Equal(0, CType(t.playerlist(0), clPlayer).pool)
        Assert.Equal(5, form.dgvSpielerOhnePool.Rows.Count)
        Assert.False(form.txtPoolName.Enabled)
        Quit(form)
    End Sub

    <Fact>
    Sub TeamsAreBuiltFromTheFreePlayersAndGiveThemBack()
        Dim form = Start()
        Dim t = BuildTeamEvent(form)
        Dim rot = CType(t.teamList(0), clTeam)
        ' the team game shows the sum of its members' games
        Dim teamGame = CType(RoundTests.Games(t, 1)(0), clTeamGame)
        ' A team game's score for side 1 is the sum of side 1 across its member games. The round
        ' grid shows it formatted with resultFormat.
        Assert.Equal(teamGame.gameList.Sum(Function(g) g.scorePlayer1), teamGame.scorePlayer1)
        Assert.Equal(CStr(form.dgvShowRound.Rows(0).Cells(6).Value), Format(teamGame.scorePlayer1, t.settings.resultFormat))
        ' the period names appear in the standings' period box
        form.tabConMain.SelectedTab = form.TabPageErgebnisse
        Assert.Equal({"Teams", "Alle Spieler", "Vormittag", "(2)"}, form.cBxSelectPeriod.Items.Cast(Of Object).Select(Function(i) i.ToString()))
        Assert.Equal(2, form.dgvShowResults.Rows.Count)
        ' Index 0, "Teams", shows two team rows. Index 1, all players, shows four. Index 2 shows
        ' the two of that period.
        form.cBxSelectPeriod.SelectedIndex = 1
        Assert.Equal(4, form.dgvShowResults.Rows.Count)
        form.cBxSelectPeriod.SelectedIndex = 2
        Assert.Equal(2, form.dgvShowResults.Rows.Count)

        form.tabConMain.SelectedTab = form.TabPageTeamVerwaltung
        ' Team rows are followed by their members, each with the slot number in parentheses.
        Assert.Equal({"Rot", "Koch, Ina (1)", "Meier, Hans (2)", "Blau", "Schulz, Eva (1)", "Weber, Udo (2)"}, Shown(form.dgvTeams, 0))
        Assert.Empty(Shown(form.dgvSpielerOhneTeam, 0))
        ' Row 2 is Meier in Rot's slot 2. Removing him leaves the slot empty and Nothing in the
        ' team's list, and he returns to the free list with "()".
        DeleteRow(form.dgvTeams, 2)
        Assert.Equal({"Rot", "Koch, Ina (1)", "(2)", "Blau"}, Shown(form.dgvTeams, 0).Take(4))
        Assert.Null(rot.playerList(1))
        Assert.Equal({"Meier, Hans ()"}, Shown(form.dgvSpielerOhneTeam, 0))
        ' a player dropped on a taken slot sends the one there back to the free list
        DropPlayer(form, 0, 1)
        Assert.Equal("Meier, Hans (1)", rot.playerList(0).ToString())
        Assert.Equal({"Koch, Ina ()"}, Shown(form.dgvSpielerOhneTeam, 0))
        ' Row 3 is team Blau. Deleting it removes the team and frees its two players, which with
        ' Koch makes three.
        DeleteRow(form.dgvTeams, 3)
        Assert.Equal({"Rot", "Meier, Hans (1)", "(2)"}, Shown(form.dgvTeams, 0))
        Assert.Equal(3, Shown(form.dgvSpielerOhneTeam, 0).Count)
        Assert.Single(t.teamList)
        ' a drop on the new-row line or below the last row places no one
        DropPlayer(form, 0, form.dgvTeams.NewRowIndex)
        DropPlayerAt(form, 0, form.dgvTeams.Height - 5)
        Assert.Equal({"Rot", "Meier, Hans (1)", "(2)"}, Shown(form.dgvTeams, 0))
        Assert.Equal(3, Shown(form.dgvSpielerOhneTeam, 0).Count)
        Quit(form)
    End Sub

    <Fact>
    Sub APoolNumberThatNamesNoPoolLeavesThePlayerWithoutAPool()
        Dim known As New clPlayer(Nothing) With {.pool = 2}
        Dim manager As New clPoolManager(New ArrayList From {known}, Nothing, Nothing)
        Dim late As New clPlayer(Nothing) With {.pool = 3}
        ' Pool numbers 2, 3 and 4 match no pool in this manager, whether they arrive through the
        ' constructor, addPlayer or moveToPool.
        manager.addPlayer(late)
        manager.moveToPool(known, 4)
        Assert.Equal({known, late}, manager.getPoolByNumber(0).Cast(Of clPlayer))
        ' Both players end in pool 0, and their pool field is reset to 0 as well.
        Assert.Equal({0, 0}, {known.pool, late.pool})
    End Sub
End Class
