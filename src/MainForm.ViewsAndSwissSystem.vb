' Fills the form's grids for team management, pools, rounds and results from the current
' tournament object, and builds new rounds with backtracking pairing. It also handles the scroll
' bars, menu items, tab switches and cell edits that drive those views. The display methods share
' the _loading flag: they set it while writing cells so that dgvShowRound_CellValueChanged ignores
' those writes and only user edits reach the game objects. A round is shown through showRound and
' showGame, and showGame recurses so that each team game's member games appear directly below the
' team row; refreshTeamGameInGrid depends on that layout. Round creation runs from a menu item
' into createRoundSwissSystem, which tries nextStepBritishSystem when pooled with a non-negative
' distance, falls back to nextStepSwissSystem, and then hands the games to the round.
Partial Public Class MainForm
    Inherits System.Windows.Forms.Form

#Region "Teamverwaltung"

    ''' <summary>
    ''' Acts only for team events. It rebuilds three grids: period names numbered from 1, players
    ''' without a team sorted alphabetically, and each team followed by exactly teamSize slot rows.
    ''' Row Tags carry the clPlayer or clTeam object, so later handlers work with the object rather
    ''' than the displayed text.
    ''' </summary>
    Private Sub showTeamVerwaltung()
        ' Both lists are shallow ArrayList clones, so the alphabetical sort below does not reorder
        ' the tournament's own lists.
        Dim playerList As ArrayList = _actTournament.playerlist.Clone
        Dim teamList As ArrayList = _actTournament.teamList.Clone
        If _actTournament.settings.teamEvent Then
            ' _loading stays True while the grids are refilled, so handlers that check it skip
            ' these programmatic writes.
            _loading = True
            dgvPeriodNames.SuspendLayout()
            dgvPeriodNames.Rows.Clear()
            For Each s As String In _actTournament.settings.periodNames
                Dim row As Integer = dgvPeriodNames.Rows.Add
                ' Column 0 shows the 1-based period number; for example, the third name gets 3.
                dgvPeriodNames.Rows(row).Cells(0).Value = row + 1
                dgvPeriodNames.Rows(row).Cells(1).Value = s
            Next
            dgvPeriodNames.ResumeLayout()
            dgvSpielerOhneTeam.SuspendLayout()
            dgvTeams.SuspendLayout()
            dgvSpielerOhneTeam.Rows.Clear()
            dgvTeams.Rows.Clear()
            playerList.Sort(New clPlayerComparerAlpha)
            For Each playerAct As clPlayer In playerList
                ' Only players whose team is Nothing go into the unassigned list.
                If playerAct.team Is Nothing Then
                    Dim row As Integer = dgvSpielerOhneTeam.Rows.Add(playerAct.ToString & " (" & playerAct.army & ")")
                    dgvSpielerOhneTeam.Rows(row).Tag = playerAct
                End If
            Next
            For Each teamAct As clTeam In teamList
                ' This is the team's header row; its slot rows are added directly beneath it.
                Dim row As Integer = dgvTeams.Rows.Add(teamAct)
                dgvTeams.Rows(row).Tag = teamAct
                For i As Integer = 0 To _actTournament.settings.teamSize - 1
                    ' teamAct.playerList must have at least teamSize entries, and an empty slot is
                    ' held as Nothing.
                    Dim playerAct As clPlayer = teamAct.playerList(i)
                    row = dgvTeams.Rows.Add()
                    If Not playerAct Is Nothing Then
                        dgvTeams.Rows(row).Tag = playerAct
                        dgvTeams.Rows(row).Cells(0).Value = playerAct

                    Else
                        ' An empty slot shows its 1-based position (slot index 1 appears as (2))
                        ' and gets no Tag.
                        dgvTeams.Rows(row).Cells(0).Value = "(" & CStr(i + 1) & ")"
                    End If
                    ' Slot rows are grey and read-only, so in this grid only team header rows stay
                    ' editable.
                    dgvTeams.Rows(row).Cells(0).Style.BackColor = Color.LightGray
                    dgvTeams.Rows(row).Cells(0).ReadOnly = True
                Next

            Next
            dgvSpielerOhneTeam.ResumeLayout()
            dgvTeams.ResumeLayout()
            _loading = False
        End If
    End Sub


#End Region


#Region "Pools"
    ''' <summary>
    ''' The left grid is always filled from pool 0, whatever poolNumber is, and the right grid shows
    ''' the requested pool. When the tournament has no pool manager, the left grid is only cleared
    ''' and the British-system controls are left as they were.
    ''' </summary>
    Private Sub showPool(ByVal poolNumber As Integer)
        Dim rowAct As Integer
        dgvSpielerOhnePool.SuspendLayout()
        dgvSpielerOhnePool.Rows.Clear()

        If Not _actTournament.poolManager Is Nothing Then
            Dim poolAct As ArrayList = _actTournament.poolManager.getPoolByNumber(0)
            For Each player As clPlayerBase In poolAct
                rowAct = dgvSpielerOhnePool.Rows.Add(player)
                dgvSpielerOhnePool.Rows(rowAct).Tag = player
            Next
            ' The right grid and label are filled before the pool settings are copied into the
            ' controls.
            showPoolRightGrid(poolNumber)
            'Richtige Pooleinstellungen setzen
            If _actTournament.poolManager.maxAltDistance < 0 Then
                ' A negative maxAltDistance means the British system is off. The checkbox is
                ' cleared, and the spin box is disabled and reset to 1.
                cBxBritishSystem.Checked = False
                nudMaxAltDistance.Enabled = False
                nudMaxAltDistance.Value = 1
            Else
                cBxBritishSystem.Checked = True
                nudMaxAltDistance.Enabled = True
                ' The stored distance must lie within nudMaxAltDistance's Minimum and Maximum,
                ' because NumericUpDown throws on an out-of-range Value.
                nudMaxAltDistance.Value = _actTournament.poolManager.maxAltDistance
            End If
        End If
        dgvSpielerOhnePool.ResumeLayout()
    End Sub

    ''' <summary>
    ''' Fills the right grid, the heading label and the name box for one pool. Only numbers from 1
    ''' to poolCount-1 are shown; for example, with poolCount 4, pools 1 to 3 display. Pool 0 or an
    ''' out-of-range number leaves the grid empty and the label and name unchanged. poolManager must
    ''' not be Nothing.
    ''' </summary>
    Private Sub showPoolRightGrid(ByVal poolNumber As Integer)
        Dim rowAct As Integer
        dgvSpielerImPool.SuspendLayout()
        dgvSpielerImPool.Rows.Clear()
        If poolNumber > 0 And poolNumber < _actTournament.poolManager.poolCount Then
            Dim poolAct As ArrayList = _actTournament.poolManager.getPoolByNumber(poolNumber)
            For Each player As clPlayerBase In poolAct
                rowAct = dgvSpielerImPool.Rows.Add(player)
                dgvSpielerImPool.Rows(rowAct).Tag = player
            Next
            If Not _translator Is Nothing Then
                ' If a translator exists but returns no text for the key, the label keeps its
                ' previous text.
                If _translator.getTranslation(userStrings.gridViewPoolsPool) <> "" Then
                    'gridViewPoolsPool="Pool"
                    lblShowSelectedPool.Text = _translator.getTranslation(userStrings.gridViewPoolsPool) & " " & CStr(poolNumber)
                End If
            Else
                ' Without a translator, the heading is built from a fixed word and the pool
                ' number.
                lblShowSelectedPool.Text = "Pool " & CStr(poolNumber)
            End If

            txtPoolName.Text = _actTournament.poolManager.getPoolNameByNumber(poolNumber)
        End If
        dgvSpielerImPool.ResumeLayout()
    End Sub

#End Region


#Region "Runden"

    ''' <summary>
    ''' Appends one row for a game and decides which cells stay editable by checking the game's
    ''' runtime type. For a team game it then appends each non-Nothing member game by recursion, so
    ''' the members sit directly under their team row. Scores are formatted with
    ''' settings.resultFormat, and a yellow background marks games whose scoreChanged is set.
    ''' </summary>
    Private Sub showGame(ByVal gameBase As clGameBase)
        ' This light grey marks the cells locked further down.
        Dim backColorSpecial As Color = Color.FromArgb(224, 224, 224)
        Dim game As clGame
        Dim rowAdded As Integer = dgvShowRound.Rows.Add
        dgvShowRound.Rows(rowAdded).Cells(showRoundColumn.player1).Value = gameBase.player1.compName
        dgvShowRound.Rows(rowAdded).Cells(showRoundColumn.player2).Value = gameBase.player2.compName
        dgvShowRound.Rows(rowAdded).Cells(showRoundColumn.score1).Value = Format(gameBase.scorePlayer1, _actTournament.settings.resultFormat)
        dgvShowRound.Rows(rowAdded).Cells(showRoundColumn.score2).Value = Format(gameBase.scorePlayer2, _actTournament.settings.resultFormat)
        ' Board numbers, attrition and table number are filled only for clGame rows. A table
        ' number of 0 or less leaves the table cell blank.
        If TypeOf gameBase Is clGame Then
            game = gameBase
            ' When board numbers are fixed, the bgnumber cells are neither filled nor locked
            ' anywhere in this method.
            If Not _actTournament.settings.bgNumberFixed Then
                dgvShowRound.Rows(rowAdded).Cells(showRoundColumn.bgnumber1).Value = game.bg_number1
                dgvShowRound.Rows(rowAdded).Cells(showRoundColumn.bgnumber2).Value = game.bg_number2
            End If
            dgvShowRound.Rows(rowAdded).Cells(showRoundColumn.attrition1).Value = game.ATplayer1
            dgvShowRound.Rows(rowAdded).Cells(showRoundColumn.attrition2).Value = game.ATplayer2
            If game.tableNumber > 0 Then
                dgvShowRound.Rows(rowAdded).Cells(showRoundColumn.table).Value = game.tableNumber
            End If
        End If
        If gameBase.scoreChanged Then
            dgvShowRound.Rows(rowAdded).Cells(showRoundColumn.score1).Style.BackColor = Color.Yellow
            dgvShowRound.Rows(rowAdded).Cells(showRoundColumn.score2).Style.BackColor = Color.Yellow
        Else
            dgvShowRound.Rows(rowAdded).Cells(showRoundColumn.score1).Style.BackColor = Color.White
            dgvShowRound.Rows(rowAdded).Cells(showRoundColumn.score2).Style.BackColor = Color.White
        End If
        dgvShowRound.Rows(rowAdded).Tag = gameBase
        ' For a dummy game, score1 is the only score cell left editable; attrition, score2 and
        ' (unless fixed) the board numbers are locked in grey.
        If TypeOf gameBase Is clDummyGame Then 'Auftrieb immer sperren
            dgvShowRound.Rows(rowAdded).Cells(showRoundColumn.attrition1).ReadOnly = True
            dgvShowRound.Rows(rowAdded).Cells(showRoundColumn.attrition2).ReadOnly = True
            dgvShowRound.Rows(rowAdded).Cells(showRoundColumn.attrition1).Style.BackColor = backColorSpecial
            dgvShowRound.Rows(rowAdded).Cells(showRoundColumn.attrition2).Style.BackColor = backColorSpecial
            If Not _actTournament.settings.bgNumberFixed Then
                dgvShowRound.Rows(rowAdded).Cells(showRoundColumn.bgnumber1).ReadOnly = True
                dgvShowRound.Rows(rowAdded).Cells(showRoundColumn.bgnumber2).ReadOnly = True
                dgvShowRound.Rows(rowAdded).Cells(showRoundColumn.bgnumber1).Style.BackColor = backColorSpecial
                dgvShowRound.Rows(rowAdded).Cells(showRoundColumn.bgnumber2).Style.BackColor = backColorSpecial
            End If
            dgvShowRound.Rows(rowAdded).Cells(showRoundColumn.score2).ReadOnly = True
            dgvShowRound.Rows(rowAdded).Cells(showRoundColumn.score2).Style.BackColor = backColorSpecial
        End If
        ' A real team game has its scores and attrition locked, because its totals are rewritten
        ' from member edits by refreshTeamGameInGrid. Dummy team games are excluded here and
        ' handled below.
        If TypeOf gameBase Is clTeamGame And Not TypeOf gameBase Is clDummyTeamGame Then
            Dim teamGame As clTeamGame
            teamGame = gameBase
            dgvShowRound.Rows(rowAdded).Cells(showRoundColumn.attrition1).ReadOnly = True
            dgvShowRound.Rows(rowAdded).Cells(showRoundColumn.attrition2).ReadOnly = True
            dgvShowRound.Rows(rowAdded).Cells(showRoundColumn.attrition1).Style.BackColor = backColorSpecial
            dgvShowRound.Rows(rowAdded).Cells(showRoundColumn.attrition2).Style.BackColor = backColorSpecial
            dgvShowRound.Rows(rowAdded).Cells(showRoundColumn.score1).ReadOnly = True
            dgvShowRound.Rows(rowAdded).Cells(showRoundColumn.score2).ReadOnly = True
            dgvShowRound.Rows(rowAdded).Cells(showRoundColumn.score1).Style.BackColor = backColorSpecial
            dgvShowRound.Rows(rowAdded).Cells(showRoundColumn.score2).Style.BackColor = backColorSpecial
            ' The variable game is reused as the loop variable. Each member row is added right
            ' after this team row and after the rows of earlier members.
            For Each game In teamGame.gameList

                If Not game Is Nothing Then
                    showGame(game)
                End If
            Next
        End If
        ' Dummy team games get the same locks as single dummy games.
        If TypeOf gameBase Is clDummyTeamGame Then 'Auftrieb immer sperren
            dgvShowRound.Rows(rowAdded).Cells(showRoundColumn.attrition1).ReadOnly = True
            dgvShowRound.Rows(rowAdded).Cells(showRoundColumn.attrition2).ReadOnly = True
            dgvShowRound.Rows(rowAdded).Cells(showRoundColumn.attrition1).Style.BackColor = backColorSpecial
            dgvShowRound.Rows(rowAdded).Cells(showRoundColumn.attrition2).Style.BackColor = backColorSpecial
            If Not _actTournament.settings.bgNumberFixed Then
                dgvShowRound.Rows(rowAdded).Cells(showRoundColumn.bgnumber1).ReadOnly = True
                dgvShowRound.Rows(rowAdded).Cells(showRoundColumn.bgnumber2).ReadOnly = True
                dgvShowRound.Rows(rowAdded).Cells(showRoundColumn.bgnumber1).Style.BackColor = backColorSpecial
                dgvShowRound.Rows(rowAdded).Cells(showRoundColumn.bgnumber2).Style.BackColor = backColorSpecial
            End If
            dgvShowRound.Rows(rowAdded).Cells(showRoundColumn.score2).ReadOnly = True
            dgvShowRound.Rows(rowAdded).Cells(showRoundColumn.score2).Style.BackColor = backColorSpecial
        End If
    End Sub


    ''' <summary>
    ''' Rebuilds dgvShowRound for one round. Values up to roundCount are accepted: with 3 rounds,
    ''' round 3 is shown and round 4 leaves the grid empty. The round-name box is cleared and
    ''' disabled only when no rounds exist at all.
    ''' </summary>
    Private Sub showRound(ByVal round As Integer)
        'Zeigt die Paarungen für eine Runde in der Girdview an
        Dim roundAct As clRoundGameContainer
        Dim game As clGameBase
        dgvShowRound.SuspendLayout()
        ' Setting _loading keeps dgvShowRound_CellValueChanged from treating the row filling as
        ' user edits.
        _loading = True
        dgvShowRound.Rows.Clear()
        If _actTournament.roundlist.roundCount > 0 And round < _actTournament.roundlist.roundCount + 1 Then
            roundAct = _actTournament.roundlist.getRound(round)
            txtShowRoundName.Text = roundAct.name

            For Each game In roundAct.gameList
                showGame(game)
            Next
        End If
        If _actTournament.roundlist.roundCount = 0 Then
            txtShowRoundName.Text = ""
            txtShowRoundName.Enabled = False
        Else
            txtShowRoundName.Enabled = True
        End If
        _loading = False
        dgvShowRound.ResumeLayout()
    End Sub

    ''' <summary>
    ''' Builds the period selector for team events. Index 0 is the team list, index 1 is all
    ''' players, and index 2 onward is one entry per period name, with a blank name shown as its
    ''' 1-based number. The previous selection is kept if it still exists; otherwise index 0 is
    ''' selected. The selector is hidden for other events, and nothing happens when the tournament
    ''' or its settings are Nothing.
    ''' </summary>
    Private Sub initCbxSelectPeriod()
        If Not _actTournament Is Nothing Then
            If Not _actTournament.settings Is Nothing Then
                If _actTournament.settings.teamEvent Then
                    Dim selIndex As Integer = 0
                    Dim selString As String = ""
                    ' The index is read before Items.Clear, because clearing a ComboBox resets
                    ' SelectedIndex to -1.
                    selIndex = cBxSelectPeriod.SelectedIndex
                    cBxSelectPeriod.Items.Clear()
                    selString = _translator.getTranslation(userStrings.teams)
                    If selString = "" Then
                        selString = "Teams"
                    End If
                    cBxSelectPeriod.Items.Add(selString)
                    selString = _translator.getTranslation(userStrings.teamAllPlayers)
                    If selString = "" Then
                        selString = "Alle Spieler"
                    End If
                    'teamAllPlayers="Alle Spieler"

                    cBxSelectPeriod.Items.Add(selString)
                    For i As Integer = 0 To _actTournament.settings.periodNames.Count - 1
                        Dim pName As String = _actTournament.settings.periodNames(i)
                        If pName = "" Then
                            cBxSelectPeriod.Items.Add("(" & CStr(i + 1) & ")")
                        Else
                            cBxSelectPeriod.Items.Add(pName)
                        End If
                    Next
                    ' Example: if index 4 was selected and only two periods remain, there are 4
                    ' items, so the selection falls back to 0.
                    If selIndex >= 0 And selIndex < cBxSelectPeriod.Items.Count Then
                        cBxSelectPeriod.SelectedIndex = selIndex
                    Else
                        cBxSelectPeriod.SelectedIndex = 0
                    End If
                    cBxSelectPeriod.Visible = True
                Else
                    cBxSelectPeriod.Visible = False
                End If
            End If
        End If

    End Sub

    ''' <summary>
    ''' Maps the selector index to a player list. An index k of 2 or more gives the players of
    ''' period k-2, index 1 gives the full player list, and anything else (index 0, -1 or a non-team
    ''' event) gives generalPlayerList. A clone is returned so the caller can sort it freely.
    ''' </summary>
    Private Function generateResultRoundList() As ArrayList
        Dim result As ArrayList = Nothing
        If _actTournament.settings.teamEvent And cBxSelectPeriod.SelectedIndex > 1 Then
            result = _actTournament.playerListByPeriod(cBxSelectPeriod.SelectedIndex - 2).Clone
        ElseIf _actTournament.settings.teamEvent And cBxSelectPeriod.SelectedIndex = 1 Then
            result = _actTournament.playerlist.Clone

        Else
            result = _actTournament.generalPlayerList.Clone
        End If
        Return result
    End Function

    ''' <summary>
    ''' Sorts the chosen list with clPlayerComparerSpecificRound and writes the standings. Equal
    ''' totals share a position, and the next different total takes its own row number: scores 10,
    ''' 8, 8, 5 give positions 1, 2, 2, 4. Because lastPoints starts at 0, a leading total of 0
    ''' keeps position 1.
    ''' </summary>
    Private Sub showResultRound(ByVal round As Integer)
        Dim rowAct, platz As Integer
        Dim lastPoints As Double
        Dim c As IComparer = New clPlayerComparerSpecificRound(round)
        Dim player As clPlayerBase
        Dim result_list As ArrayList
        dgvShowResults.SuspendLayout()
        dgvShowResults.Rows.Clear()
        result_list = generateResultRoundList()
        ' With no rounds the grid stays empty and the round label is not touched.
        If _actTournament.roundlist.roundCount > 0 Then
            result_list.Sort(c)
            platz = 1 : lastPoints = 0
            For Each player In result_list
                rowAct = dgvShowResults.Rows.Add()

                dgvShowResults.Rows(rowAct).Cells(showResultsColumn.player).Value = player.compName
                dgvShowResults.Rows(rowAct).Cells(showResultsColumn.army).Value = player.army
                ' The total is taken up to the given round; the True argument is used the same way
                ' in all three calls below.
                dgvShowResults.Rows(rowAct).Cells(showResultsColumn.score).Value = Format(player.getTotalScore(round, True), _actTournament.settings.resultFormat)
                If player.getTotalScore(round, True) <> lastPoints Then
                    platz = rowAct + 1
                    lastPoints = player.getTotalScore(round, True)
                End If
                dgvShowResults.Rows(rowAct).Cells(showResultsColumn.position).Value = CStr(platz)
            Next
            lblShowResultRound.Text = _actTournament.roundlist.getRound(round).name

        End If
        dgvShowResults.ResumeLayout()
    End Sub
#End Region


#Region "Eventhandler"

    ''' <summary>
    ''' Edit mode is switched off through allowEditRound first. Then the chosen round is stored on
    ''' the tournament and redrawn.
    ''' </summary>
    Private Sub scrollBarSelectRound_Scroll(ByVal sender As Object, ByVal e As System.Windows.Forms.ScrollEventArgs) Handles scrollBarSelectRound.Scroll
        'EventHandler wird zum Partial Form hinzugefügt
        allowEditRound(False, False)
        _actTournament.shownRound = scrollBarSelectRound.Value
        showRound(scrollBarSelectRound.Value)
    End Sub

    ''' <summary>
    ''' The chosen result round is stored on the tournament before the standings are redrawn.
    ''' </summary>
    Private Sub ScrollBarSelectResultRound_Scroll(ByVal sender As Object, ByVal e As System.Windows.Forms.ScrollEventArgs) Handles ScrollBarSelectResultRound.Scroll
        'EventHandler wird zum Partial Form hinzugefügt
        _actTournament.shownResultRound = ScrollBarSelectResultRound.Value
        showResultRound(ScrollBarSelectResultRound.Value)
    End Sub

    ''' <summary>
    ''' Collects players from generalPlayerList whose playedInRound(round) is false, in their
    ''' existing order, so that a partly filled round can be topped up.
    ''' </summary>
    Private Function createPlayerListNotPlayedInRound(round As Integer) As ArrayList
        Dim result As New ArrayList
        For Each player As clPlayerBase In _actTournament.generalPlayerList
            If Not player.playedInRound(round) Then
                result.Add(player)
            End If
        Next

        Return result
    End Function

    ''' <summary>
    ''' An empty round is created first because createRoundRandom fills the container it is given.
    ''' If pairing fails, that round is deleted again.
    ''' </summary>
    Private Sub NeuzufaelligToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles NeuzufaelligToolStripMenuItem.Click
        'EventHandler wird zum Partial Form hinzugefügt
        Dim roundact As clRoundGameContainer = _actTournament.roundlist.createNewRound
        If createRoundRandom(_actTournament.generalPlayerList, roundact, False) Then
            addRound()
        Else
            _actTournament.roundlist.deleteRound(roundact.roundNumber)
        End If
    End Sub

    ''' <summary>
    ''' Random pairings are added only for players not yet in the round selected by the scroll bar.
    ''' The round is kept whether or not pairing succeeds, and allowEditRound(False, True) runs
    ''' either way.
    ''' </summary>
    Private Sub FuellenZufaelligToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles FuellenZufaelligToolStripMenuItem.Click
        'EventHandler wird zum Partial Form hinzugefügt
        Dim roundact As clRoundGameContainer = _actTournament.roundlist.getRound(scrollBarSelectRound.Value)
        Dim playerList As ArrayList
        playerList = createPlayerListNotPlayedInRound(roundact.roundNumber)
        If createRoundRandom(playerList, roundact, False) Then
            addRound()
        End If
        allowEditRound(False, True)
    End Sub


    ''' <summary>
    ''' Writes a user edit back into the game stored in the row's Tag and does nothing while
    ''' _loading is set. Dummy rows take only score1 from the grid. For clGame rows it copies board
    ''' numbers when they are not fixed, copies attrition and redisplays the resulting scores when
    ''' an attrition column changed, and copies both scores when a score column changed. Afterwards
    ''' the dummy rows and the owning team row are refreshed and the tournament is marked dirty. A
    ''' failed conversion ends in the Catch with a numbers-only message.
    ''' </summary>
    Private Sub dgvShowRound_CellValueChanged(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgvShowRound.CellValueChanged
        'EventHandler wird zum Partial Form hinzugefügt
        Dim gamebase As clGameBase = Nothing
        Dim game As clGame = Nothing
        Dim translation As String = ""
        Try
            If Not _loading Then
                If TypeOf dgvShowRound.Rows(e.RowIndex).Tag Is clDummyGame Then
                    gamebase = dgvShowRound.Rows(e.RowIndex).Tag
                    'Nur wenn ein Spielstand geändert wurde sieht die Zelle anders aus. Deshalb muss die Zelle auf 0 stehen.
                    gamebase.scorePlayer1 = dgvShowRound.Rows(e.RowIndex).Cells(showRoundColumn.score1).Value
                ElseIf TypeOf dgvShowRound.Rows(e.RowIndex).Tag Is clDummyTeamGame Then
                    gamebase = dgvShowRound.Rows(e.RowIndex).Tag
                    'Nur wenn ein Spielstand geändert wurde sieht die Zelle anders aus. Deshalb muss die Zelle auf 0 stehen.
                    gamebase.scorePlayer1 = dgvShowRound.Rows(e.RowIndex).Cells(showRoundColumn.score1).Value
                ElseIf TypeOf dgvShowRound.Rows(e.RowIndex).Tag Is clGame Then
                    gamebase = dgvShowRound.Rows(e.RowIndex).Tag
                    ' Board numbers are copied on any cell change in the row, not only when a
                    ' board-number column was edited.
                    If Not _actTournament.settings.bgNumberFixed And TypeOf gamebase Is clGame Then
                        CType(gamebase, clGame).bg_number1 = dgvShowRound.Rows(e.RowIndex).Cells(showRoundColumn.bgnumber1).Value
                        CType(gamebase, clGame).bg_number2 = dgvShowRound.Rows(e.RowIndex).Cells(showRoundColumn.bgnumber2).Value
                    End If
                    If e.ColumnIndex = showRoundColumn.attrition1 Or e.ColumnIndex = showRoundColumn.attrition2 Then
                        ' Writing the score cells below raises this event again; with _loading
                        ' set, that nested call returns at once.
                        _loading = True
                        gamebase.ATplayer1 = dgvShowRound.Rows(e.RowIndex).Cells(showRoundColumn.attrition1).Value
                        gamebase.ATplayer2 = dgvShowRound.Rows(e.RowIndex).Cells(showRoundColumn.attrition2).Value
                        ' The score cells are reread from the game right after attrition is
                        ' assigned, so the grid shows the scores the game now reports.
                        dgvShowRound.Rows(e.RowIndex).Cells(showRoundColumn.score1).Value = Format(gamebase.scorePlayer1, _actTournament.settings.resultFormat)
                        dgvShowRound.Rows(e.RowIndex).Cells(showRoundColumn.score2).Value = Format(gamebase.scorePlayer2, _actTournament.settings.resultFormat)
                        _loading = False

                    End If
                    If e.ColumnIndex = showRoundColumn.score1 Or e.ColumnIndex = showRoundColumn.score2 Then
                        ' CInt throws on text that is not a number, and the Catch turns that into
                        ' a message.
                        gamebase.scorePlayer1 = CInt(dgvShowRound.Rows(e.RowIndex).Cells(showRoundColumn.score1).Value)
                        gamebase.scorePlayer2 = CInt(dgvShowRound.Rows(e.RowIndex).Cells(showRoundColumn.score2).Value)
                    End If
                    If gamebase.scoreChanged Then
                        dgvShowRound.Rows(e.RowIndex).Cells(showRoundColumn.score1).Style.BackColor = Color.Yellow
                        dgvShowRound.Rows(e.RowIndex).Cells(showRoundColumn.score2).Style.BackColor = Color.Yellow
                    Else
                        dgvShowRound.Rows(e.RowIndex).Cells(showRoundColumn.score1).Style.BackColor = Color.White
                        dgvShowRound.Rows(e.RowIndex).Cells(showRoundColumn.score2).Style.BackColor = Color.White
                    End If
                    ' This is called on the round picked by scrollBarSelectRound, which is the
                    ' round the grid shows.
                    _actTournament.roundlist.getRound(scrollBarSelectRound.Value).announceChangeToGames()
                End If
                ' The refresh methods write cells, so _loading is set to keep those writes from
                ' re-entering this handler.
                _loading = True
                refreshDummyGamesInGrid()
                If TypeOf gamebase Is clGame Then
                    game = gamebase
                    refreshTeamGameInGrid(game.teamGame, e.RowIndex)
                End If
                _loading = False

                ' The tournament is marked dirty only after the write-back and refresh have
                ' succeeded.
                _actTournament.dirty = True
            End If

        Catch ex As Exception
            ' The handler may have set _loading before the value failed to convert.
            _loading = False
            ' The translated message is used when there is one; otherwise a fixed text is shown.
            If Not _translator Is Nothing Then
                translation = _translator.getTranslation(userStrings.messageOnlyEnterNumbers)
            End If
            If translation = "" Then
                MsgBox("Bitte nur ganze Zahlen eingeben.")
            Else
                MsgBox(translation)
            End If
        End Try



    End Sub

    ''' <summary>
    ''' Rewrites only the score cells of rows whose Tag is clDummyGame, formatted with resultFormat.
    ''' </summary>
    Private Sub refreshDummyGamesInGrid()
        'Nur die Dummyspiele werden aktualisiert. Dies muss aber für alle Spiele der Runde geschehen, da ein Spielergebnis
        'die Dummyspiele anderer Spieler beeinflüsst
        Dim gamebase As clGame
        For Each rowAct As DataGridViewRow In dgvShowRound.Rows
            If TypeOf rowAct.Tag Is clDummyGame Then
                gamebase = rowAct.Tag
                rowAct.Cells(showRoundColumn.score1).Value = Format(gamebase.scorePlayer1, _actTournament.settings.resultFormat)
                rowAct.Cells(showRoundColumn.score2).Value = Format(gamebase.scorePlayer2, _actTournament.settings.resultFormat)
            End If
        Next
    End Sub
    ''' <summary>
    ''' Walks upward from the edited row to the row tagged with the team game, relying on showGame
    ''' having placed members below their team row. For example, an edit in row 7 with the team at
    ''' row 4 checks rows 7, 6, 5 and 4. If row 0 is reached without a match, nothing is written.
    ''' </summary>
    Private Sub refreshTeamGameInGrid(ByVal game As clTeamGame, ByVal pos As Integer)

        While dgvShowRound.Rows(pos).Tag IsNot game And pos > 0
            pos -= 1
        End While
        If dgvShowRound.Rows(pos).Tag Is game Then
            dgvShowRound.Rows(pos).Cells(showRoundColumn.score1).Value = Format(game.scorePlayer1, _actTournament.settings.resultFormat)
            dgvShowRound.Rows(pos).Cells(showRoundColumn.score2).Value = Format(game.scorePlayer2, _actTournament.settings.resultFormat)
        End If

    End Sub

    ''' <summary>
    ''' Each tab refreshes its own view when it is selected, and the pairings-only print item is
    ''' enabled only on the rounds tab. The pools tab shows the scroll bar's pool when there is more
    ''' than one pool. Otherwise it shows pool 0, which fills only the left grid.
    ''' </summary>
    Private Sub tabConMain_SelectedIndexChanged(sender As Object, e As EventArgs) Handles tabConMain.SelectedIndexChanged
        'EventHandler wird zum Partial Form hinzugefügt
        If tabConMain.SelectedTab Is TabPageTeamVerwaltung Then showTeamVerwaltung()
        If tabConMain.SelectedTab Is TabPageRundenVerwaltung Then
            showRound(scrollBarSelectRound.Value)
            NurPaarungenDruckenToolStripMenuItem.Enabled = True
        Else
            NurPaarungenDruckenToolStripMenuItem.Enabled = False
        End If

        If tabConMain.SelectedTab Is TabPageErgebnisse Then showResultRound(ScrollBarSelectResultRound.Value)
        If tabConMain.SelectedTab Is TabPagePools Then
            If _actTournament.poolManager.poolCount > 1 Then
                showPool(ScrollBarSelectPool.Value)
            Else
                showPool(0)
            End If
        End If

    End Sub

#End Region

#Region "Runden generieren"

    ''' <summary>
    ''' Backtracking pairing: it takes the first player, tries each later player in list order as
    ''' opponent, and recurses on what remains, keeping the first opponent for which the rest can
    ''' also be paired. Games are appended after the recursive call returns, so the deepest pair is
    ''' added first. On failure the list is restored and False is returned. With 0 or 1 players it
    ''' returns True and adds no game, so a single leftover player stays unpaired.
    ''' </summary>
    Private Function nextStepSwissSystem(playerList As ArrayList, gamelist As ArrayList, pooled As Boolean) As Boolean
        Dim game As clGameBase
        Dim i As Integer = 0
        Dim playerAct As clPlayerBase
        Dim playerPaired As clPlayerBase = Nothing
        Dim playerToPair As clPlayerBase = Nothing
        Dim creationPossible As Boolean = True
        i = 0 'nach Auftrieb sortiert 
        If playerList.Count > 1 Then
            ' playerList must already be in the wanted order, because that order decides who is
            ' tried first.
            playerAct = playerList(0)
            'der erste Spiler aus der Liste wird dem aktuellen Spiel zugeordnet
            playerList.Remove(playerAct)
            'Der erste Spieler wird aus der Liste gelöscht
            While i < playerList.Count And playerPaired Is Nothing
                ' A candidate is allowed when the two have not met and, if pooled, do not share a
                ' non-zero pool. Pool 0 counts as no pool, so two players in pool 2 cannot meet,
                ' but a pool-0 player may meet anyone.
                playerToPair = playerList(i)
                'Der nächste Spieler in der Liste wird als Gegner ausprobiert
                If Not playerAct.playedAgainst(playerToPair) AndAlso (Not pooled Or playerAct.pool = 0 Or playerAct.pool <> playerToPair.pool) Then
                    'Die Spieler dürfen nicht schon gegeneinander gespielt haben
                    'nur relevant bei Poolkonstellation
                    playerPaired = playerToPair : playerList.Remove(playerPaired) 'den Spieler löschen, der als Gegner ausprobiert wurde
                    ' The candidate was removed before recursing so that deeper levels cannot
                    ' reuse it. If the rest cannot be paired, it goes back at index i, its old
                    ' position, and the next candidate is tried.
                    If Not nextStepSwissSystem(playerList, gamelist, pooled) Then
                        '(rekursiv) nextStepSwissSystem ausführen mit modifizierten Parametern
                        'Wenn kein legaler Spielaufbau zustandekommt -> Spieler wieder einfügen, Rohgame wieder löschen
                        playerList.Insert(i, playerPaired) : playerPaired = Nothing
                    End If

                End If
                ' After a successful recursion playerPaired is set, so the loop stops after this
                ' increment.
                i += 1
            End While
            If playerPaired Is Nothing Then
                ' Putting playerAct back at the front returns the list to exactly the state the
                ' caller passed in.
                playerList.Insert(0, playerAct)
                creationPossible = False
            Else
                ' The game is created only after the rest of the list has been paired, which is
                ' why gamelist fills from the bottom up.
                game = creategame(playerAct, playerPaired, 0)
                gamelist.Add(game)
            End If
        End If
        Return creationPossible
    End Function


    ''' <summary>
    ''' Uses the same backtracking as nextStepSwissSystem, but takes candidates from a clone, so the
    ''' search order can change without touching playerList. A shared pool does not rule a player
    ''' out here. When the candidate shares playerAct's non-zero pool, the method looks further down
    ''' for a substitute from another pool who has not met playerAct and whose total plus
    ''' maxAltDistance is not below the candidate's total; if one is found, it is paired instead.
    ''' </summary>
    Private Function nextStepBritishSystem(playerList As ArrayList, gamelist As ArrayList, maxAltDistance As Integer) As Boolean
        Dim game As clGameBase
        Dim i_playerList As Integer = 0
        Dim i_playedList As Integer = 0
        Dim playedList As ArrayList
        Dim playerAct As clPlayer
        Dim playerPaired As clPlayer = Nothing
        Dim playerInSameBracket As clPlayer = Nothing
        Dim playerToPair As clPlayer = Nothing
        Dim creationPossible As Boolean = True
        i_playerList = 0 : i_playedList = 0
        ' Both lists drop playerAct next and start in the same order; only playedList is reordered
        ' when a substitute is found.
        playedList = playerList.Clone

        If playedList.Count > 1 Then
            playerAct = playedList(0)
            playedList.Remove(playerAct)
            'der erste Spieler aus der Liste wird dem aktuellen Spiel zugeordnet
            playerList.Remove(playerAct)
            'Der erste Spieler wird aus der Liste gelöscht
            While i_playedList < playedList.Count And playerPaired Is Nothing
                playerToPair = playedList(i_playedList)
                'Der nächste Spieler in der Liste wird als Gegner ausprobiert
                If Not playerAct.playedAgainst(playerToPair) Then
                    'Die Spieler dürfen nicht schon gegeneinander gespielt haben
                    'nur relevant bei Poolkonstellation
                    If playerAct.pool <> 0 And playerAct.pool = playerToPair.pool Then
                        'Pairung geht gegen BR
                        i_playerList = i_playedList + 1
                        ' The scan starts just after the candidate, and each rejected player is
                        ' reset to Nothing so the loop goes on.
                        playerInSameBracket = Nothing
                        While i_playerList < playedList.Count And playerInSameBracket Is Nothing
                            playerInSameBracket = playedList(i_playerList)
                            'Test, ob es einen Gegner gibt, gegen den ein neues Spiel möglich wäre
                            If playerInSameBracket.pool = playerAct.pool Then
                                'wenn ein neues Spiel möglich ist, müssen für die Prüfung die Spieler aus der BR rausgenommen werden
                                playerInSameBracket = Nothing
                            ElseIf playerInSameBracket.getTotalScore(False) + maxAltDistance < playerToPair.getTotalScore(False) Then
                                ' Distance rule, for example with maxAltDistance 2 and a candidate
                                ' total of 10: a player with 8 qualifies, since 8 + 2 is not below
                                ' 10, while one with 7 does not.
                                playerInSameBracket = Nothing
                            ElseIf playerAct.playedAgainst(playerInSameBracket) Then
                                playerInSameBracket = Nothing
                            End If
                            i_playerList += 1

                        End While
                        ' If the scan ends on a rejected player or finds none, playerInSameBracket
                        ' is Nothing and the same-pool candidate is paired anyway.
                        If Not playerInSameBracket Is Nothing Then
                            playedList.Remove(playerInSameBracket)
                            ' The substitute moves into the candidate's slot, and the original
                            ' candidate shifts one place down, so it is still tried in the next
                            ' iteration if this pairing fails.
                            playedList.Insert(i_playedList, playerInSameBracket)
                            playerToPair = playerInSameBracket
                        End If
                    End If
                    playerPaired = playerToPair : playerList.Remove(playerPaired) 'den Spieler löschen, der als Gegner ausprobiert wurde
                    ' Each deeper call clones the shortened playerList afresh, so every level
                    ' searches in playerList's current order.
                    If Not nextStepBritishSystem(playerList, gamelist, maxAltDistance) Then
                        '(rekursiv) nextStepBrithSystem ausführen mit modifizierten Parametern
                        'Wenn kein legaler Spielaufbau zustandekommt -> Spieler wieder einfügen, Rohgame wieder löschen
                        playerList.Insert(i_playedList, playerPaired) : playerPaired = Nothing

                    End If

                End If
                i_playedList += 1
            End While
            If playerPaired Is Nothing Then

                ' On failure playerAct goes back to the front of playerList, where it was removed
                ' from.
                playerList.Insert(0, playerAct)

                creationPossible = False

            Else
                ' As in the Swiss version, games are appended after the recursion, deepest pair
                ' first.
                game = creategame(playerAct, playerPaired, 0)

                gamelist.Add(game)
            End If

        End If

        Return creationPossible

    End Function

    ''' <summary>
    ''' Builds one round from a copy of playerList. An odd count is handled with the tournament's
    ''' general dummy, the copy is sorted descending and paired (British first when pooled and
    ''' maxAltDistance is non-negative, then Swiss), and the games are added to the round, sorted
    ''' and given tables from firstTableNumber. On failure any pre-made dummy game is disposed and a
    ''' message is shown; the round container stays for the caller to handle. The wait cursor is
    ''' restored on both paths.
    ''' </summary>
    Private Function createRoundSwissSystem(playerList As ArrayList, round As clRoundGameContainer, pooled As Boolean, maxAltDistance As Integer) As Boolean
        Dim returnedList As New ArrayList
        Dim creationPossible As Boolean = False
        Dim playerList_OrderedbyRank As ArrayList
        Dim dummyPlayerList As ArrayList
        Dim game As clGameBase
        Dim preOccupiedPlayer As clGameBase = Nothing
        Dim translation As String = ""
        Dim dummyParrent As clPlayerBase = Nothing
        Dim c As System.Windows.Forms.Cursor = Cursor.Current
        Cursor.Current = Cursors.WaitCursor
        playerList_OrderedbyRank = playerList.Clone

        ' With an odd count and bottom placement, the dummy joins the list and is sorted and
        ' paired like any other entry.
        If playerList_OrderedbyRank.Count Mod 2 = 1 Then
            If _actTournament.settings.dummyGamePosition = tournamentFunction.dummyGamePosition.bottom Then
                playerList_OrderedbyRank.Add(_actTournament.generalDummy)
            End If
            ' Random placement requires the tournament's playerlist to be non-empty. Players are
            ' drawn at random until one has not yet played the dummy; that player gets a pre-made
            ' dummy game and is removed from the pairing list. If every player has met the dummy,
            ' no game is pre-made and the pairing step runs on the odd-sized list.
            If _actTournament.settings.dummyGamePosition = tournamentFunction.dummyGamePosition.random And _actTournament.playerlist.Count > 0 Then
                dummyPlayerList = playerList_OrderedbyRank.Clone
                'Der erste Spieler, der keinen Dummy hatte wird später Parent dieses Dummys
                'sorge dafür, dass das dummyParrent ein Spiel hat in dem kein Dummy stattfindet
                'Nur solange bis ein Spieler ohne Dummy gefunden wird, oder alle Spieler einen Dummy gehabt haben
                Do
                    ' _dice.Next(n) returns 0 to n-1, so any remaining player can be drawn, and
                    ' removing each drawn player makes the loop end.
                    dummyParrent = dummyPlayerList(_dice.Next(dummyPlayerList.Count))
                    dummyPlayerList.Remove(dummyParrent)
                Loop Until dummyParrent.playedAgainst(_actTournament.generalDummy) = False Or dummyPlayerList.Count = 0
                If dummyParrent.playedAgainst(_actTournament.generalDummy) = False Then
                    preOccupiedPlayer = creategame(dummyParrent, _actTournament.generalDummy, 0) : playerList_OrderedbyRank.Remove(dummyParrent)
                End If

            End If

        End If
        ' Sort uses the players' own comparison, and Reverse turns the ascending order into
        ' descending so that the top players are paired first.
        playerList_OrderedbyRank.Sort() : playerList_OrderedbyRank.Reverse()
        'sortiert die Liste nach Rang in absteigender Reihenfolge um zu erst die höherressigen Spieler zu pairen
        If pooled And maxAltDistance >= 0 Then
            ' British pairing runs on a copy, so a failed attempt leaves playerList_OrderedbyRank
            ' intact for the Swiss fallback.
            dummyPlayerList = playerList_OrderedbyRank.Clone
            creationPossible = nextStepBritishSystem(dummyPlayerList, returnedList, maxAltDistance)
        End If
        If Not creationPossible Then
            ' The Swiss attempt starts from an empty game list.
            returnedList.Clear()
            creationPossible = nextStepSwissSystem(playerList_OrderedbyRank, returnedList, pooled)
        End If
        'nextStep verändert die Reihenfolge der Spiele. Es wird von unten aufgebaut
        If creationPossible Then
            ' Games were appended deepest pair first, so reversing puts the first pairing (the
            ' highest-ranked players) at the top; the pre-made dummy game is added last.
            returnedList.Reverse()
            If Not preOccupiedPlayer Is Nothing Then
                'Fall die runden Rundenspiel hat
                returnedList.Add(preOccupiedPlayer)
            End If
            For Each game In returnedList
                ' Each game is stamped with the round's number before it joins the round.
                game.round = round.roundNumber : round.addGame(game)
            Next
            _actTournament.dirty = True
            round.sortGames()
            ' Tables are numbered only after sortGames, so the numbering follows the sorted order.
            round.asignTableNumbers(_actTournament.settings.firstTableNumber)
        Else

            If Not preOccupiedPlayer Is Nothing Then
                ' The pre-made dummy game never joined the round, so it is disposed here.
                preOccupiedPlayer.dispose()
            End If

            If Not _translator Is Nothing Then
                translation = _translator.getTranslation(userStrings.messageNewRoundNoLegalConstellation)
            End If
            If translation = "" Then
                MsgBox("Es kann keine neue Runde generiert werden.")
            Else
                MsgBox(translation)
            End If
        End If
        ' The cursor saved at entry is restored on both the success and failure paths.
        Cursor.Current = c
        Return creationPossible
    End Function

    ''' <summary>
    ''' Pairs all general players in a new round without pools, and the -1 distance turns British
    ''' pairing off. If pairing fails, the new empty round is deleted again.
    ''' </summary>
    Private Sub NeuSchweizerSystemToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles NeuSchweizerSystemToolStripMenuItem.Click
        'EventHandler wird zum Partial Form hinzugefügt
        Dim roundact As clRoundGameContainer = _actTournament.roundlist.createNewRound
        If createRoundSwissSystem(_actTournament.generalPlayerList, roundact, False, -1) Then
            addRound()
        Else
            _actTournament.roundlist.deleteRound(roundact.roundNumber)
        End If
    End Sub

#End Region
End Class
