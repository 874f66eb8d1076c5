' Creates, fills, edits, deletes and prints tournament rounds on the main form. Pairings are built
' either by shuffling players and passing them to nextStepSwissSystem, or through
' createRoundSwissSystem; creategame picks the game type for each pair. allowEditRound switches
' the round grid between edit and view mode. Leaving edit mode gives every unpaired player a bye
' game against the general dummy, then sorts the round and assigns table numbers. While editing,
' the two player combo boxes list only players and teams without a game in _editRound. Games added
' or deleted in the grid move players out of or back into those lists.
Partial Public Class MainForm
    Inherits System.Windows.Forms.Form

    'general objects


    Private Sub FuellenSchweizerSystemToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles FuellenSchweizerSystemToolStripMenuItem.Click
        'fuellen vom System Schweitzer System
        Dim round As clRoundGameContainer
        ' The shown round is filled only with players who have no game in it yet, so games already
        ' entered stay as they are.
        Dim playerList As ArrayList
        round = _actTournament.roundlist.getRound(scrollBarSelectRound.Value)
        playerList = createPlayerListNotPlayedInRound(scrollBarSelectRound.Value)

        ' Passing False with -1 means no pool restriction. On success, leaving edit mode gives any
        ' player still unpaired a bye game, then sorts the round and numbers the tables.
        If createRoundSwissSystem(playerList, round, False, -1) Then
            'game-creation successfull

            ' disallow editing
            allowEditRound(False, True)
        End If
    End Sub

    Private Sub FuellenSchweizerSystemMitPoolToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles FuellenSchweizerSystemMitPoolToolStripMenuItem.Click
        'fuellen vom System Schweitzer System mit Pool
        Dim round As clRoundGameContainer
        ' The same as the plain Swiss fill, except that pool constraints are switched on.
        Dim playerList As ArrayList
        round = _actTournament.roundlist.getRound(scrollBarSelectRound.Value)
        playerList = createPlayerListNotPlayedInRound(scrollBarSelectRound.Value)

        ' The pool manager's maxAltDistance is passed as the limit, so pairings respect the pool
        ' settings.
        If createRoundSwissSystem(playerList, round, True, _actTournament.poolManager.maxAltDistance) Then
            'game-creation successfull

            ' disallow editing
            allowEditRound(False, True)
        End If
    End Sub

    ''' <summary>
    ''' Returns Nothing when the pair fits none of the branches, for example a single player against
    ''' a team. Callers must check for that before adding the game.
    ''' </summary>
    Private Function creategame(ByVal player1 As clPlayerBase, ByVal player2 As clPlayerBase, ByVal round As Integer) As clGameBase
        Dim newGame As clGameBase
        newGame = Nothing
        ' Dummy checks come before the real-pair checks, and the dummy always becomes the second
        ' argument. For example, (clDummyPlayer, clPlayer) gives clDummyGame(player, dummy).
        If TypeOf player2 Is clDummyPlayer And TypeOf player1 Is clPlayer Then
            newGame = New clDummyGame(player1, player2, _actTournament.settings)
        ElseIf TypeOf player1 Is clDummyPlayer And TypeOf player2 Is clPlayer Then
            newGame = New clDummyGame(player2, player1, _actTournament.settings)
        ElseIf TypeOf player1 Is clPlayer And TypeOf player2 Is clPlayer Then
            newGame = New clGame(player1, player2, _actTournament.settings)
        ElseIf TypeOf player2 Is clDummyTeam And TypeOf player1 Is clTeam Then
            newGame = New clDummyTeamGame(player1, player2, _actTournament.settings)
        ElseIf TypeOf player1 Is clDummyTeam And TypeOf player2 Is clTeam Then
            newGame = New clDummyTeamGame(player2, player1, _actTournament.settings)
        ElseIf TypeOf player1 Is clTeam And TypeOf player2 Is clTeam Then
            newGame = New clTeamGame(player1, player2, _actTournament.settings)
        End If

        ' The round number and AT are set only when a matching game type was found.
        If Not newGame Is Nothing Then
            newGame.round = round
            newGame.ATplayer1 = 0
            newGame.ATplayer2 = 0
        End If
        Return newGame
    End Function

    Private Function createRoundRandom(ByVal playerList As ArrayList, ByVal round As clRoundGameContainer, ByVal pooled As Boolean) As Boolean
        ' Returns True only when nextStepSwissSystem finds a legal pairing. On failure nothing is
        ' added to the round and a message is shown.
        Dim playerPool As ArrayList
        Dim playerSelectedList As ArrayList
        Dim aktGame As clGameBase
        ' The wait cursor is set here and put back at the end on both the success and the failure
        ' path.
        Dim curMousePointer As Cursor
        Dim value As Object
        Dim selected As Integer
        Dim success As Boolean
        Dim gameList As ArrayList

        'init
        playerSelectedList = New ArrayList
        gameList = New ArrayList
        success = False


        Dim message As String = ""
        aktGame = Nothing
        curMousePointer = Cursor.Current
        Cursor.Current = Cursors.WaitCursor

        'take players
        playerPool = playerList.Clone
        'add dummy player if uneven
        If playerPool.Count Mod 2 = 1 Then playerPool.Add(_actTournament.generalDummy)

        ' Drawing a random index and moving that entry to playerSelectedList until the pool is
        ' empty shuffles the order. With 4 entries, draws of 2,0,1,0 take the third, then the
        ' first, then the third of the remaining two, then the last.
        While playerPool.Count > 0
            selected = _dice.Next(playerPool.Count)
            value = playerPool(selected)
            playerSelectedList.Add(value)
            playerPool.Remove(value)
        End While

        ' The shuffled order goes to the Swiss step routine, which fills gameList. The random
        ' order therefore only sets the starting sequence for that routine.
        success = nextStepSwissSystem(playerSelectedList, gameList, pooled)

        If success Then
            'generate List
            gameList.Sort()
            ' Every game gets the target round's number before it is added, because the step
            ' routine does not know which round it is filling.
            For Each aktGame In gameList
                aktGame.round = round.roundNumber
                round.addGame(aktGame)
            Next
            _actTournament.dirty = True

            'sort List
            round.sortGames()
            ' Table numbering starts at the configured first table number and follows the order
            ' set by sortGames just above.
            round.asignTableNumbers(_actTournament.settings.firstTableNumber)
        Else
            'no legal constellation
            If Not _translator Is Nothing Then message = _translator.getTranslation(userStrings.messageNewRoundNoLegalConstellation)

            If message = "" Then
                MsgBox("Es kann keine neue Runde generiert werden.")
            Else
                MsgBox(message)
            End If
        End If

        Cursor.Current = curMousePointer

        Return success
    End Function

    Private Sub ZufaelligMitPoolToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ZufaelligMitPoolToolStripMenuItem.Click
        Dim round As clRoundGameContainer
        'creation of round:

        round = _actTournament.roundlist.createNewRound

        ' The random pooled pairing draws on the whole generalPlayerList for a brand-new round.
        If createRoundRandom(_actTournament.generalPlayerList, round, True) Then
            addRound()
        Else
            ' If pairing fails, the just-created empty round is deleted again so that no round
            ' without games is left behind.
            _actTournament.roundlist.deleteRound(round.roundNumber)
        End If


    End Sub

    ''' <summary>
    ''' Fills the round currently shown with a random pooled pairing of the players it does not yet
    ''' contain.
    ''' </summary>
    Private Sub FuellenZufaelligMitPoolToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles FuellenZufaelligMitPoolToolStripMenuItem.Click
        Dim round As clRoundGameContainer
        Dim notplayedList As ArrayList
        'creation of round:

        round = _actTournament.roundlist.getRound(scrollBarSelectRound.Value)
        ' The list holds every player who has no game in the shown round yet.
        notplayedList = createPlayerListNotPlayedInRound(round.roundNumber)

        If createRoundRandom(notplayedList, round, True) Then
            addRound()
        End If

        ' Edit mode is closed whether or not the fill succeeded. Any player still unpaired in an
        ' editable round then gets a bye game.
        allowEditRound(False, True)
    End Sub

    ''' <summary>
    ''' Each game is disposed before the round is removed from the round list. Afterwards the two
    ''' round scroll bars and labels are adjusted to the new round count.
    ''' </summary>
    Private Sub deleteRound(ByVal round As Integer)
        'deletes round with all games
        Dim aktGame As clGameBase
        Dim curMousePointer As Cursor
        Dim message As String
        message = ""
        curMousePointer = Cursor.Current
        Cursor.Current = Cursors.WaitCursor
        Try
            'delete games
            For Each aktGame In _actTournament.roundlist.getRound(round).gameList
                aktGame.dispose()
            Next

            'delete round
            _actTournament.roundlist.deleteRound(round)
            'adjust scroll bar
            If _actTournament.roundlist.roundCount > 0 Then
                ' The selected values are clamped to the new count before Maximum is lowered.
                ' Otherwise a scroll bar could be left pointing past the last round.
                If scrollBarSelectRound.Value > _actTournament.roundlist.roundCount Then scrollBarSelectRound.Value = _actTournament.roundlist.roundCount
                If ScrollBarSelectResultRound.Value > _actTournament.roundlist.roundCount Then ScrollBarSelectResultRound.Value = _actTournament.roundlist.roundCount
                scrollBarSelectRound.Maximum -= 1
                ScrollBarSelectResultRound.Maximum -= 1

            Else
                ' When no round is left, the round controls are disabled and cleared. _loading is
                ' raised around these control changes, as around the other grid updates in this
                ' form.
                _loading = True
                scrollBarSelectRound.Enabled = False
                ScrollBarSelectResultRound.Enabled = False
                txtShowRoundName.Text = ""
                lblShowResultRound.Text = ""
                btnAllowEditRound.Enabled = False
                btnDeleteRound.Enabled = False
                _loading = False

            End If
            ' Both views are redrawn with whatever round the scroll bars now point to.
            showRound(scrollBarSelectRound.Value)
            showResultRound(ScrollBarSelectResultRound.Value)

            _actTournament.dirty = True

        Catch ex As Exception
            ' Any exception while deleting ends here. The user sees the translated deletion-failed
            ' message, or the German fallback.
            If Not _translator Is Nothing Then message = _translator.getTranslation(userStrings.messagePlayerDeletingFailed)

            If message = "" Then
                MsgBox("Löschen fehlgeschlagen.")
            Else
                MsgBox(message)
            End If
        End Try


        Cursor.Current = curMousePointer
    End Sub

    Private Sub btnDeleteRound_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDeleteRound.Click
        Dim dialog As DialogDeleteRound

        ' Deletion needs at least one round and a selected round number above zero, and the user
        ' must confirm it in DialogDeleteRound.
        If _actTournament.roundlist.roundCount > 0 Then
            If scrollBarSelectRound.Value > 0 Then
                dialog = New DialogDeleteRound(_translator, scrollBarSelectRound.Value)
                dialog.ShowDialog()
                If dialog.DialogResult = DialogResult.OK Then
                    deleteRound(scrollBarSelectRound.Value)
                    ' _roundEditable is cleared before allowEditRound runs. The view-mode branch
                    ' then skips adding bye games to a round that no longer exists.
                    _roundEditable = False
                    allowEditRound(False, False)
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' With editable True, it fixes _editRound to the shown round and fills both combo boxes. With
    ''' False, it finishes an open edit and empties the combo boxes. showDirectly controls whether
    ''' the finished round is redrawn.
    ''' </summary>
    Private Sub allowEditRound(ByVal editable As Boolean, ByVal showDirectly As Boolean)
        Dim player As clPlayerBase
        Dim tempGame As clGameBase
        Dim compareterAlphabetical As IComparer
        Dim curMousePointer As Cursor
        Dim list As ArrayList

        curMousePointer = Me.Cursor
        Me.Cursor = Cursors.WaitCursor

        If editable Then
            _editRound = scrollBarSelectRound.Value
            ' Both the team list and the player list are cloned before sorting, so the
            ' tournament's own lists keep their order.
            compareterAlphabetical = New clPlayerComparerAlpha
            'Icon change
            btnAllowEditRound.ImageIndex = 1
            'display comboboxes for adding games
            dgvShowRound.AllowUserToDeleteRows = True
            cmbAddPlayer1.Enabled = True
            cmbAddPlayer2.Enabled = True
            btnAddGame.Enabled = True
            RundeFüllenToolStripMenuItem.Enabled = True
            _roundEditable = True
            'delete existing items
            cmbAddPlayer1.Items.Clear()
            cmbAddPlayer2.Items.Clear()
            ' In team events, teams are added first, so they appear above the single players in
            ' the combo boxes.
            If _actTournament.settings.teamEvent Then
                list = _actTournament.teamList.Clone
                list.Sort(compareterAlphabetical)

                For Each player In list
                    If Not player.playedInRound(_editRound) Then
                        cmbAddPlayer1.Items.Add(player)
                        cmbAddPlayer2.Items.Add(player)
                    End If
                Next
            End If

            'fill player dropdown box
            list = _actTournament.playerlist.Clone
            list.Sort(compareterAlphabetical)
            For Each player In list
                If Not player.playedInRound(_editRound) Then
                    cmbAddPlayer1.Items.Add(player)
                    cmbAddPlayer2.Items.Add(player)
                End If
            Next

            ' Only the second combo box gets the dummy, inserted at position 0. This is why
            ' addPlayer2PlayerSelector inserts into cmbAddPlayer2 one place further down.
            cmbAddPlayer2.Items.Insert(0, _actTournament.dummyPlayer)
        Else
            btnAllowEditRound.ImageIndex = 0
            dgvShowRound.AllowUserToDeleteRows = False
            cmbAddPlayer1.BackColor = Color.White
            cmbAddPlayer2.BackColor = Color.White
            'remove comboboxes
            cmbAddPlayer1.Enabled = False
            cmbAddPlayer2.Enabled = False
            btnAddGame.Enabled = False
            RundeFüllenToolStripMenuItem.Enabled = False
            ' The bye-filling step runs only if the form was actually in edit mode. A second call
            ' in view mode changes nothing in the round.
            If _roundEditable Then
                'add games to list incl. persistence
                If Not _actTournament.roundlist.getRound(_editRound) Is Nothing Then
                    ' Each player left without a game in the edited round is paired with the
                    ' general dummy, so no player is missing from the round.
                    For Each player In createPlayerListNotPlayedInRound(_editRound)
                        tempGame = creategame(player, _actTournament.generalDummy, _editRound)
                        _actTournament.roundlist.getRound(_editRound).addGame(tempGame)
                    Next

                    'sort List
                    _actTournament.roundlist.getRound(_editRound).sortGames()
                    _actTournament.roundlist.getRound(_editRound).asignTableNumbers(_actTournament.settings.firstTableNumber)


                    If showDirectly Then showRound(_editRound)
                ElseIf _editRound > 0 Then
                    showRound(_editRound - 1)
                    scrollBarSelectRound.Maximum = _editRound - 1
                End If
            End If
            cmbAddPlayer1.Items.Clear()
            cmbAddPlayer2.Items.Clear()
            cmbAddPlayer1.Text = ""
            cmbAddPlayer2.Text = ""
            ' Leaving view mode always clears the flag, so the next toggle from btnAllowEditRound
            ' enters edit mode.
            _roundEditable = False
        End If

        Me.Cursor = curMousePointer
    End Sub

    Private Sub btnAllowEditRound_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAllowEditRound.Click
        ' The button toggles between edit and view mode using the current _roundEditable flag, and
        ' only when rounds exist.
        If _actTournament.roundlist.roundCount > 0 Then
            'enable or disable
            allowEditRound(Not _roundEditable, True)
        End If
    End Sub

    ''' <summary>
    ''' Puts a player freed by a deleted game back into both combo boxes, keeping the order teams
    ''' first, then players, each sorted by name. Dummies are skipped because the dummy entry stays
    ''' in cmbAddPlayer2 the whole time.
    ''' </summary>
    Private Sub addPlayer2PlayerSelector(ByVal player As clPlayerBase)
        Dim index As Integer
        Dim insertPosition As Integer
        index = 0
        insertPosition = -1
        'Find position
        If cmbAddPlayer1.Items.Count = 0 Then
            cmbAddPlayer1.Items.Add(player)
            cmbAddPlayer2.Items.Add(player)
        ElseIf (Not TypeOf player Is clDummyPlayer) And (Not TypeOf player Is clDummyTeam) Then
            ' The loop advances index until it finds the first entry the player should come
            ' before. If none is found, index ends at Count and the player is appended. Example:
            ' with [TeamA, Anna, Carl], Bert goes to index 2 in cmbAddPlayer1.
            While index < cmbAddPlayer1.Items.Count And insertPosition = -1
                If TypeOf player Is clTeam And TypeOf cmbAddPlayer1.Items(index) Is clPlayer Then       'places teams before players
                    insertPosition = index
                ElseIf TypeOf player Is clTeam And TypeOf cmbAddPlayer1.Items(index) Is clTeam And player.name < CType(cmbAddPlayer1.Items(index), clPlayerBase).name Then           'places teams before teams, sorted by name
                    insertPosition = index
                ElseIf TypeOf player Is clPlayer And TypeOf cmbAddPlayer1.Items(index) Is clPlayer And player.name < CType(cmbAddPlayer1.Items(index), clPlayerBase).name Then          'Places players before players, sorted by name
                    insertPosition = index
                Else
                    index += 1
                End If
            End While
            cmbAddPlayer1.Items.Insert(index, player)
            ' The +1 allows for the dummy at position 0 of cmbAddPlayer2, so Bert from the example
            ' goes to index 3 there.
            cmbAddPlayer2.Items.Insert(index + 1, player)
        End If
    End Sub


    ''' <summary>
    ''' Removes the game behind a deleted grid row from its round and puts its players back into the
    ''' selectors. If anything fails, the row deletion is cancelled and the user is told.
    ''' </summary>
    Private Sub dgvShowRound_UserDeletingRow(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewRowCancelEventArgs) Handles dgvShowRound.UserDeletingRow
        Dim gameToDelete As clGame
        Dim teamGame As clTeamGame
        Dim aktGame As clGame
        Dim rowIndex As Integer
        Dim message As String
        message = ""

        Try

            If TypeOf (e.Row.Tag) Is clGame Then
                gameToDelete = e.Row.Tag
                gameToDelete.dispose()
                _actTournament.roundlist.getRound(gameToDelete.round).removeGame(gameToDelete)
                addPlayer2PlayerSelector(gameToDelete.player1)
                addPlayer2PlayerSelector(gameToDelete.player2)
            ElseIf TypeOf (e.Row.Tag) Is clTeamGame Then
                teamGame = e.Row.Tag
                ' The single games of a team game sit in the rows directly below it. Removing
                ' rowIndex + 1 again and again deletes them one by one, because each removal moves
                ' the next row up.
                rowIndex = e.Row.Index
                For Each aktGame In teamGame.gameList
                    If Not aktGame Is Nothing Then
                        addPlayer2PlayerSelector(aktGame.player1)
                        addPlayer2PlayerSelector(aktGame.player2)
                        'remove from grid
                        dgvShowRound.Rows.RemoveAt(rowIndex + 1)
                    End If
                Next

                addPlayer2PlayerSelector(teamGame.player1)
                addPlayer2PlayerSelector(teamGame.player2)
                ' The team game is removed from the round using its own round number, not the
                ' round shown on the scroll bar.
                _actTournament.roundlist.getRound(teamGame.round).removeGame(teamGame)
                teamGame.dispose()
            End If

            'Change all users to dummy where the other users have played against this player

            _actTournament.roundlist.getRound(scrollBarSelectRound.Value).announceChangeToGames()
            _loading = True
            refreshDummyGamesInGrid()
            _loading = False
            _actTournament.dirty = True
        Catch ex As Exception
            e.Cancel = True
            If Not _translator Is Nothing Then message = _translator.getTranslation(userStrings.messagePlayerDeletingFailed)

            If message = "" Then
                MsgBox("Löschen fehlgeschlagen.")
            Else
                MsgBox(message)
            End If

        End Try
    End Sub


    Private Sub ManuellToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ManuellToolStripMenuItem.Click
        ' A new empty round is created and shown, then opened for editing without being redrawn
        ' first.
        _actTournament.roundlist.createNewRound()
        addRound()
        allowEditRound(True, False)
    End Sub

    ''' <summary>
    ''' Builds one game from the two combo selections for the shown round and appends it to the
    ''' grid. It then removes the chosen players, and the members of any chosen team, from the
    ''' selectors. Picking the same entry twice shows a message instead.
    ''' </summary>
    Private Sub btnAddGame_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAddGame.Click
        Dim curRound As Integer
        Dim newGame As clGameBase
        Dim colDummyCells As Color
        Dim aktRow As Integer
        Dim player1 As clPlayerBase
        Dim player2 As clPlayerBase
        Dim player As clPlayer
        Dim message As String
        curRound = scrollBarSelectRound.Value
        message = ""
        colDummyCells = Color.FromArgb(224, 224, 224)
        If Not cmbAddPlayer1.SelectedItem Is Nothing And Not cmbAddPlayer2.SelectedItem Is Nothing Then
            player1 = cmbAddPlayer1.SelectedItem
            player2 = cmbAddPlayer2.SelectedItem
            If Not player1 Is player2 Then
                If TypeOf (player2) Is clDummyPlayer Then
                    ' The dummy picked in the combo box is replaced by the general dummy, as used
                    ' for byes elsewhere.
                    newGame = creategame(player1, _actTournament.generalDummy, curRound)
                Else
                    newGame = creategame(player1, player2, curRound)
                End If
                ' No game type fits the pair, e.g. a single player against the team bye.
                If newGame Is Nothing Then Exit Sub
                'add to game list
                _actTournament.roundlist.getRound(curRound).addGame(newGame)

                'provide game visually
                _loading = True
                showGame(newGame)
                ' showGame is expected to have appended the new game as the last grid row, so that
                ' row is styled below.
                aktRow = dgvShowRound.Rows.Count - 1
                cmbAddPlayer1.SelectedIndex = -1
                ' Player one leaves both lists. When the dummy is chosen as player two, it stays
                ' in cmbAddPlayer2 so it can be picked again for further byes.
                cmbAddPlayer1.Items.Remove(player1)
                cmbAddPlayer2.Items.Remove(player1)
                cmbAddPlayer2.SelectedIndex = -1
                ' The members of a chosen team are removed from the first list here. They are
                ' removed from the second list only when player two is not the dummy.
                If TypeOf (player1) Is clTeam Then
                    For Each player In CType(player1, clTeam).playerList
                        cmbAddPlayer1.Items.Remove(player)
                    Next
                End If
                If TypeOf (player2) Is clTeam Then
                    For Each player In CType(player2, clTeam).playerList
                        cmbAddPlayer1.Items.Remove(player)
                    Next
                End If
                If Not TypeOf (player2) Is clDummyPlayer Then
                    cmbAddPlayer1.Items.Remove(player2)
                    cmbAddPlayer2.Items.Remove(player2)
                    If TypeOf (player1) Is clTeam Then
                        For Each player In CType(player1, clTeam).playerList
                            cmbAddPlayer2.Items.Remove(player)
                        Next
                    End If
                    If TypeOf (player2) Is clTeam Then
                        For Each player In CType(player2, clTeam).playerList
                            cmbAddPlayer2.Items.Remove(player)
                        Next
                    End If
                End If
                If TypeOf newGame Is clDummyGame Then
                    'if the new game is a dummy, there are grey cells, that can't be edited
                    dgvShowRound.Rows(aktRow).Cells(showRoundColumn.attrition1).ReadOnly = True
                    dgvShowRound.Rows(aktRow).Cells(showRoundColumn.attrition2).ReadOnly = True
                    dgvShowRound.Rows(aktRow).Cells(showRoundColumn.attrition1).Style.BackColor = colDummyCells
                    dgvShowRound.Rows(aktRow).Cells(showRoundColumn.attrition2).Style.BackColor = colDummyCells
                    ' The board number cells are greyed and locked only when board numbers are not
                    ' fixed in the settings.
                    If Not _actTournament.settings.bgNumberFixed Then
                        dgvShowRound.Rows(aktRow).Cells(showRoundColumn.bgnumber1).ReadOnly = True
                        dgvShowRound.Rows(aktRow).Cells(showRoundColumn.bgnumber2).ReadOnly = True
                        dgvShowRound.Rows(aktRow).Cells(showRoundColumn.bgnumber1).Style.BackColor = colDummyCells
                        dgvShowRound.Rows(aktRow).Cells(showRoundColumn.bgnumber2).Style.BackColor = colDummyCells
                    End If
                    ' Only the opponent's score is locked, so the real player's score in a bye
                    ' game can still be entered.
                    dgvShowRound.Rows(aktRow).Cells(showRoundColumn.score2).ReadOnly = True
                    dgvShowRound.Rows(aktRow).Cells(showRoundColumn.score2).Style.BackColor = colDummyCells
                End If

                _loading = False
            Else
                If Not _translator Is Nothing Then message = _translator.getTranslation(userStrings.messagePlayerNotVsHimself)

                If message = "" Then
                    MsgBox("Ein Spieler kann nicht gegen sich selbst spielen!")
                Else
                    MsgBox(message)
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Turns both combo boxes red when the same entry is picked twice or the two have already
    ''' played each other. Otherwise, or when either box is empty, both stay white.
    ''' </summary>
    Private Sub CheckForCollisionInUserGameSelection()
        Dim firstPlayer As clPlayerBase
        Dim secondPlayer As clPlayerBase

        If Not cmbAddPlayer1.SelectedItem Is Nothing And Not cmbAddPlayer2.SelectedItem Is Nothing Then
            firstPlayer = CType(cmbAddPlayer1.SelectedItem, clPlayerBase)
            secondPlayer = CType(cmbAddPlayer2.SelectedItem, clPlayerBase)
            If firstPlayer Is secondPlayer Or firstPlayer.playedAgainst(secondPlayer) Then
                cmbAddPlayer1.BackColor = Color.Red
                cmbAddPlayer2.BackColor = Color.Red
            Else
                cmbAddPlayer1.BackColor = Color.White
                cmbAddPlayer2.BackColor = Color.White
            End If
        Else
            cmbAddPlayer1.BackColor = Color.White
            cmbAddPlayer2.BackColor = Color.White
        End If
    End Sub
    ''' <summary>
    ''' Either selection change re-runs the collision check, so the colour always matches the
    ''' current pair.
    ''' </summary>
    Private Sub cmbAddPlayer1_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles cmbAddPlayer1.SelectedIndexChanged
        CheckForCollisionInUserGameSelection()
    End Sub

    Private Sub cmbAddPlayer2_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles cmbAddPlayer2.SelectedIndexChanged
        CheckForCollisionInUserGameSelection()
    End Sub

    Private Sub InfoToolStripMenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles InfoToolStripMenuItem1.Click
        My.Forms.programmInfoBox.ShowDialog()

    End Sub

    Private Sub DruckereinstellungenToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DruckereinstellungenToolStripMenuItem.Click
        _printHandler.showPrinterDialog()
    End Sub

    ''' <summary>
    ''' Prints whatever the selected tab shows. Lists are passed as shallow clones, so the print
    ''' handler works on its own ArrayList.
    ''' </summary>
    Private Sub AktuelleSeiteDruckenToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AktuelleSeiteDruckenToolStripMenuItem.Click
        Dim playerlist As ArrayList
        Dim period As String
        Dim summedupPoints As Boolean
        period = ""
        summedupPoints = False
        If tabConMain.SelectedTab Is TabPageSpieler Then
            playerlist = _actTournament.playerlist.Clone

            _printHandler.printPlayerList(playerlist)
        End If
        If tabConMain.SelectedTab Is TabPageTeamVerwaltung Then
            ' The team page prints from generalPlayerList, not from the team list.
            playerlist = _actTournament.generalPlayerList.Clone

            _printHandler.printTeamList(playerlist)
        End If
        ' The round and results pages print only once a round exists.
        If tabConMain.SelectedTab Is TabPageRundenVerwaltung And _actTournament.roundlist.roundCount > 0 Then
            playerlist = _actTournament.roundlist.getRound(scrollBarSelectRound.Value).gameList.Clone
            _printHandler.printGameResults(playerlist, scrollBarSelectRound.Value, _actTournament.roundlist.getRound(scrollBarSelectRound.Value).name)
        End If
        If tabConMain.SelectedTab Is TabPageErgebnisse And _actTournament.roundlist.roundCount > 0 Then
            If _actTournament.settings.teamEvent Then
                ' A period name is read only in team events. The sum-up flag is set only for a
                ' team event with the first period entry selected.
                period = cBxSelectPeriod.SelectedItem.ToString
            End If
            summedupPoints = _actTournament.settings.teamEvent And cBxSelectPeriod.SelectedIndex = 0
            ' The results page prints the round chosen by its own scroll bar, which can differ
            ' from the round shown on the round page.
            _printHandler.printTable(generateResultRoundList(), ScrollBarSelectResultRound.Value, _actTournament.roundlist.getRound(ScrollBarSelectResultRound.Value).name, period, summedupPoints)
        End If
        If tabConMain.SelectedTab Is TabPagePools Then
            _printHandler.printPools(_actTournament.poolManager)
        End If
    End Sub

    Private Sub NurPaarungenDruckenToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NurPaarungenDruckenToolStripMenuItem.Click
        Dim gamelist As ArrayList
        ' With no rounds there is nothing to pair, so the menu item does nothing.
        If _actTournament.roundlist.roundCount = 0 Then Exit Sub
        gamelist = _actTournament.roundlist.getRound(scrollBarSelectRound.Value).gameList.Clone
        _printHandler.printPairings(gamelist, scrollBarSelectRound.Value, _actTournament.roundlist.getRound(scrollBarSelectRound.Value).name)
    End Sub

End Class
