' Adds to the main tournament form: a player import from a delimited text file, a switch for the
' pool manager's alternative-distance limit, "historic" round generation, and team editing by drag
' and drop between two grids. The historic menu handlers call createRoundHistoric. It splits
' players into book groups, calls createRoundHistoricInBook for each group, and that method runs
' the backtracking nextStepHistoricPooling twice and keeps the better game list. Players left over
' from all books are paired across books, and at most one of them may get a dummy game. Many
' handlers share the _loading flag: code sets it while it fills grids, so change handlers skip
' writing back into _actTournament. Most user edits set _actTournament.dirty.
Imports System.IO
Imports System.Text.RegularExpressions

Partial Public Class MainForm
    Inherits System.Windows.Forms.Form

    ' -------------------------------------- Import von Spielerdaten ------------------------------------------------
    Private Sub importPlayerData()
        Dim res As DialogResult
        Dim ofd As New OpenFileDialog
        Dim filestr As String
        Dim sr As StreamReader
        Dim line As String
        Dim attributes() As String
        Dim p As clPlayer

        ' Each line is one player, with the columns name, first name, army, signed army year, bg
        ' number and bonus/malus. Only the first two are required.
        ofd.Filter = "XML-Dateien (*.csv)|*.csv|Alle Dateien (*.*)|*.*"
        res = ofd.ShowDialog
        filestr = ofd.FileName
        If res = Windows.Forms.DialogResult.OK Then
            ' _loading stays True for the whole import, so grid events raised while players are
            ' added and shown are ignored. The early return below resets it too.
            _loading = True
            Try
                ' If the file cannot be opened, the import ends without a message and no players
                ' are added.
                sr = New StreamReader(filestr, System.Text.Encoding.Default)
            Catch ex As Exception
                sr = Nothing
                _loading = False
                Return
            End Try
            dgvSpielerListe.SuspendLayout()
            While Not sr.EndOfStream
                ' A fresh player is created for every line, including blank ones. A line that
                ' fails to parse is dropped by the catch at the end of the loop body.
                p = New clPlayer(_armyListBookContainer)
                Try
                    line = sr.ReadLine()
                    ' The character class removes every double quote, single quote and pipe.
                    ' Semicolons then become commas, so both separators work. Example:
                    ' "Smith";"Ann";Rome;1200 becomes Smith,Ann,Rome,1200, which gives name Smith,
                    ' first name Ann, army Rome and year 1200.
                    line = Regex.Replace(line, "[""|']", "")
                    line = Regex.Replace(line, ";", ",")
                    attributes = Regex.Split(line, ",")
                    ' The ID is taken before any column is read, so a line that fails afterwards
                    ' has still called getNextID.
                    p.id = getNextID()
                    p.name = attributes(0)
                    ' A line without a separator, such as a blank line, yields a single element.
                    ' Indexing element 1 then throws, and the catch drops the player.
                    p.firstname = attributes(1)
                    If attributes.Length > 2 Then p.army = attributes(2)
                    If attributes.Length > 3 Then
                        Try
                            ' A non-numeric year does not reject the line; it falls back to 0.
                            p.signedArmyYear = CInt(attributes(3))
                        Catch ex As Exception
                            p.signedArmyYear = 0
                        End Try
                    End If
                    ' The bg number column is read only when the tournament uses fixed bg numbers;
                    ' otherwise it is ignored. Both operands of And are evaluated.
                    If attributes.Length > 4 And _actTournament.settings.bgNumberFixed Then
                        Try
                            p.bg_number = CInt(attributes(4))
                        Catch ex As Exception
                            p.bg_number = 0
                        End Try
                    End If
                    If attributes.Length > 5 Then
                        Try
                            ' Commas were already turned into separators, so a value written as
                            ' 1,5 arrives as two columns, "1" and "5", and bonusMalus becomes 1.
                            p.bonusMalus = CDbl(attributes(5))
                        Catch ex As Exception
                            p.bonusMalus = 0
                        End Try
                    End If
                    ' The player enters the player list and the pool manager only after all
                    ' columns parsed. If either call throws, the catch removes the player from
                    ' both.
                    _actTournament.playerlist.Add(p)
                    _actTournament.poolManager.addPlayer(p)
                Catch ex As Exception
                    _actTournament.playerlist.Remove(p)
                    _actTournament.poolManager.deletePlayer(p)
                    p = Nothing
                End Try
            End While
            sr.Close()
            ' showTournament runs while _loading is still True, so filling the grids does not feed
            ' back into the data.
            showTournament()
            _loading = False
            dgvSpielerListe.ResumeLayout()
        End If
    End Sub

    Private Sub SpielerdatenImportierenToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SpielerdatenImportierenToolStripMenuItem.Click
        importPlayerData()
    End Sub

    Private Sub btnShowArmySelector_Click(sender As Object, e As System.EventArgs) Handles btnShowArmySelector.Click
        ' The selector window is created on first use and then reused. The button's flat style
        ' shows whether it is currently visible.
        If _armyListSelector Is Nothing Then _armyListSelector = New clArmyListSelector(_armyListBookContainer, Me, _translator)
        If _armyListSelector.Visible Then
            _armyListSelector.Visible = False
            btnShowArmySelector.FlatStyle = FlatStyle.Standard
        Else
            Dim p As Point
            ' The selector is placed against the form's right edge, with the same top and height
            ' as the form. When the form is maximized its right edge is the screen edge, so the
            ' selector is shifted left by its own width to stay visible.
            p.X = Me.Location.X + Me.Width
            If Me.WindowState = FormWindowState.Maximized Then p.X = p.X - _armyListSelector.Width
            p.Y = Me.Location.Y
            _armyListSelector.Location = p
            _armyListSelector.Height = Me.Height
            _armyListSelector.Show()
            _armyListSelector.Focus()
            btnShowArmySelector.FlatStyle = FlatStyle.Flat
        End If
    End Sub

    '------------------------------------ Büchermanagement ----------------------------------------
    Private Sub cBxBritishSystem_CheckedChanged(sender As Object, e As System.EventArgs) Handles cBxBritishSystem.CheckedChanged
        ' Changes made by code while loading are ignored, so only user clicks update the pool
        ' manager and mark the tournament dirty.
        If Not _loading Then
            If cBxBritishSystem.Checked Then
                nudMaxAltDistance.Enabled = True
                lblMaxAltDistance.Enabled = True
                _actTournament.poolManager.maxAltDistance = CInt(nudMaxAltDistance.Value)
            Else
                nudMaxAltDistance.Enabled = False
                lblMaxAltDistance.Enabled = False
                ' Setting Value raises nudMaxAltDistance_ValueChanged, which writes 1 into
                ' maxAltDistance. The next statement runs after that, so -1 is the value that
                ' stays when the box is unchecked.
                nudMaxAltDistance.Value = 1
                _actTournament.poolManager.maxAltDistance = -1
            End If
            _actTournament.dirty = True
        End If
    End Sub

    Private Sub nudMaxAltDistance_ValueChanged(sender As Object, e As System.EventArgs) Handles nudMaxAltDistance.ValueChanged
        If Not _loading Then
            _actTournament.poolManager.maxAltDistance = CInt(nudMaxAltDistance.Value)
            _actTournament.dirty = True
        End If
    End Sub

    '-------------------------------------- historisches Pairing -------------------------------------------
    Private Function nextStepHistoricPooling(ByVal playerList As ArrayList, _
                                             ByVal gamelist As ArrayList, ByVal pooled As Boolean) As Boolean
        Dim p1, p2, p As clPlayer
        Dim i As Integer
        Dim legal, result As Boolean

        ' Backtracking search: the first player is taken out and each remaining player is tried in
        ' order as a partner. After a match the rest is solved recursively, and if that fails the
        ' partner is put back at its old index and the next one is tried. With 0 or 1 players the
        ' call returns True and adds no game, so an odd count leaves one player in the list. A
        ' False return adds no games and leaves playerList in its original order. A True return
        ' removes the paired players.
        legal = True
        p2 = Nothing
        p = Nothing

        i = 0
        If playerList.Count > 1 Then
            p1 = playerList(0)
            playerList.Remove(p1)
            ' The loop stops at the first partner for which the rest of the list can also be
            ' paired, so earlier list positions are preferred.
            While i < playerList.Count And p2 Is Nothing
                p = playerList(i)
                ' A partner must not have played p1 and must have a different army list number. In
                ' pooled mode the pools must also differ, unless p1 has pool 0.
                If Not p1.playedAgainst(p) And Not p1.armyListNumber = p.armyListNumber AndAlso _
                    (Not pooled Or p1.pool = 0 Or Not p1.pool = p.pool) Then
                    p2 = p
                    playerList.Remove(p2)
                    result = nextStepHistoricPooling(playerList, gamelist, pooled)
                    If Not result Then
                        ' Putting the partner back at index i restores the original order, and i
                        ' then moves on to the next candidate.
                        playerList.Insert(i, p2)
                        p2 = Nothing
                    End If
                End If
                i = i + 1
            End While
            If p2 Is Nothing Then
                playerList.Insert(0, p1)
                legal = False
            Else
                Dim g As clGameBase
                ' The player with the earlier signedArmyYear becomes player1; on equal years p2 goes
                ' first. Games are appended on the way back out of the recursion, so the last pair
                ' found comes first in gamelist.
                If p1.signedArmyYear < p2.signedArmyYear Then
                    g = creategame(p1, p2, 0)
                Else
                    g = creategame(p2, p1, 0)
                End If
                gamelist.Add(g)
            End If
        End If
        Return legal
    End Function

    Private Function createRoundHistoric(ByVal playerlist As ArrayList, _
                                         ByVal round As clRoundGameContainer, _
                                         ByVal pooled As Boolean) As Boolean
        Dim poolGames As ArrayList
        Dim g As clGame
        Dim gamelist As ArrayList
        Dim bookList As List(Of ArrayList)
        Dim actBook As ArrayList
        Dim actBookNumber As Integer
        Dim p As clPlayer
        Dim legal As Boolean
        Dim pList As ArrayList

        ' The caller's list is cloned, so sorting and removing players here leaves it untouched.
        pList = playerlist.Clone
        bookList = New List(Of ArrayList)
        actBook = New ArrayList
        poolGames = New ArrayList
        gamelist = New ArrayList
        actBookNumber = -1
        legal = True
        Dim message As String = ""
        ' The grouping loop below starts a new group whenever histBookNumber differs from the
        ' current one. It relies on this sort to place equal book numbers next to each other;
        ' otherwise one book would split into several groups.
        pList.Sort(New clPlayerComparerHistory(False))
        ' teile die Spieler in Listen nach Books auf
        While pList.Count > 0
            p = pList(0)
            If Not actBookNumber = p.histBookNumber Then
                actBookNumber = p.histBookNumber
                actBook = New ArrayList
                bookList.Add(actBook)
            End If
            actBook.Add(p)
            pList.Remove(p)
        End While
        'ordne die Gamelisten nach Büchern
        For Each actBook In bookList
            gamelist = New ArrayList
            ' createRoundHistoricInBook removes paired players from actBook, so only that book's
            ' unpaired players are collected into pList.
            createRoundHistoricInBook(actBook, gamelist, pooled)
            pList.AddRange(actBook)
            poolGames.AddRange(gamelist)
        Next
        ' Partie zwischen den Büchern (Spieler an Tisch 1 )
        pList.Sort(New clPlayerComparerHistory(True))
        gamelist = New ArrayList
        createRoundHistoricInBook(pList, gamelist, pooled)
        poolGames.AddRange(gamelist)

        'OP's füllen dass es passt
        legal = pList.Count <= 1
        If legal Then
            For Each p In pList
                ' The single leftover player, if any, gets a game against the tournament's dummy
                ' player.
                poolGames.Add(New clDummyGame(p, _actTournament.dummyPlayer, _actTournament.settings))
            Next
        End If

        If legal Then
            For Each g In poolGames
                g.round = round.roundNumber
                round.addGame(g)
            Next
            _actTournament.dirty = True

            'Transfer der Spiele in den Gamecontainer
            'Sortierung der Spiele nach Tabellennummern, 
            '      Notwendigkeit für einfacheres Drucken und Hinzufügen der Spiele über das GUI
            round.sortGames()
            round.asignTableNumbers(_actTournament.settings.firstTableNumber)


        Else
            ' If there is no translator, or the translation comes back empty, a built-in fixed
            ' message is shown instead.
            If _translator IsNot Nothing Then
                message = _translator.getTranslation(userStrings.messageNewRoundNoLegalConstellation)
            End If
            If message = "" Then
                MsgBox("Es kann keine neue Runde generiert werden.")
            Else
                MsgBox(message)
            End If
        End If

        ' On False nothing was added to the round, and the caller decides whether to delete it.
        Return legal
    End Function

    Private Function calcTimeDiff4historicPool(ByVal gamelist As ArrayList) As Integer
        Dim timeDiff As Integer
        Dim g As clGame

        ' Sums the absolute signed-year gap over all games. Example: games of 1200 against 1250
        ' and 1300 against 1290 give 50 + 10 = 60. A game whose players cannot be cast shows a
        ' message and is left out of the sum.
        timeDiff = 0
        For Each g In gamelist
            Try
                timeDiff = timeDiff + Math.Abs(DirectCast(g.player2, clPlayer).signedArmyYear - _
                                               DirectCast(g.player1, clPlayer).signedArmyYear)
            Catch ex As Exception
                MsgBox("Konvertierungsfehler in MainForm.calcTimeDiff4historicPool")
            End Try
        Next
        Return timeDiff

    End Function

    Private Function createRoundHistoricInBook(ByVal bookPool As ArrayList, _
                                               ByRef gamelist As ArrayList, _
                                               ByVal pooled As Boolean) As Boolean
        Dim g As clGame
        Dim legal1, legal2, legal As Boolean
        Dim gamelist1, gamelist2 As ArrayList
        Dim bookPool2 As ArrayList
        Dim NextPrev As Boolean

        gamelist1 = New ArrayList
        legal = False
        Try
            ' Both searches work on their own copies, one in the original order and one reversed.
            ' Because each starts from a different first player, the pairings can differ.
            bookPool2 = bookPool.Clone
            'Notwendig, wenn ein Buch komplett ausscheidet (die Elo-Zahlen meistens unterschiedlich und nicht sortiert sind)
            Dim reversedPool As ArrayList = bookPool.Clone
            reversedPool.Reverse()
            gamelist2 = New ArrayList

            legal1 = nextStepHistoricPooling(bookPool2, gamelist1, pooled)
            If Not legal1 Then gamelist1 = New ArrayList
            legal2 = nextStepHistoricPooling(reversedPool, gamelist2, pooled)
            If Not legal2 Then gamelist2 = New ArrayList
            ' The list with more games wins. On equal counts the smaller total year gap wins, and
            ' an exact tie goes to the reversed search.
            If gamelist1.Count > gamelist2.Count Then
                NextPrev = True
            ElseIf gamelist1.Count < gamelist2.Count Then
                NextPrev = False
            Else
                If calcTimeDiff4historicPool(gamelist1) < calcTimeDiff4historicPool(gamelist2) Then
                    NextPrev = True
                Else
                    NextPrev = False
                End If
            End If
            ' The games of the losing list are disposed, since only the chosen list is handed back
            ' through the ByRef parameter.
            If NextPrev Then
                gamelist = gamelist1
                For Each g In gamelist2
                    g.dispose()
                Next
            Else
                gamelist = gamelist2
                For Each g In gamelist1
                    g.dispose()
                Next
            End If


            ' Paired players are removed from the caller's bookPool, so afterwards it holds only
            ' this book's unpaired players.
            For Each g In gamelist
                bookPool.Remove(g.player1)
                bookPool.Remove(g.player2)
            Next
            ' The result counts as legal if either search succeeded. If both failed, both lists
            ' are empty and the whole book stays in bookPool.
            legal = legal1 Or legal2

        Catch e As Exception
            legal = False
        End Try

        Return legal
    End Function

    Private Sub HistorischToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles HistorischToolStripMenuItem.Click
        Dim round As clRoundGameContainer

        ' The round is created before pairing. If no legal constellation exists, it is deleted
        ' again by its number.
        round = _actTournament.roundlist.createNewRound

        If createRoundHistoric(_actTournament.playerlist, round, False) Then
            addRound()
        Else
            _actTournament.roundlist.deleteRound(round.roundNumber)
        End If

    End Sub

    Private Sub HistorischMitPoolToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles HistorischMitPoolToolStripMenuItem.Click
        Dim round As clRoundGameContainer

        round = _actTournament.roundlist.createNewRound
        If createRoundHistoric(_actTournament.playerlist, round, True) Then
            addRound()
        Else
            _actTournament.roundlist.deleteRound(round.roundNumber)
        End If

    End Sub

    Private Sub FuellenHistorischToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles FuellenHistorischToolStripMenuItem.Click
        Dim round As clRoundGameContainer
        Dim actPool As ArrayList
        ' The fill handlers work on the round shown by the scroll bar, using only players not yet
        ' in it. On failure that round is kept unchanged.
        round = _actTournament.roundlist.getRound(scrollBarSelectRound.Value)
        actPool = createPlayerListNotPlayedInRound(round.roundNumber)

        If createRoundHistoric(actPool, round, False) Then
            addRound()
        End If
        ' Called with the same arguments whether or not games were added.
        allowEditRound(False, True)
    End Sub

    Private Sub FuellenHistorischMitPoolToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles FuellenHistorischMitPoolToolStripMenuItem.Click
        Dim round As clRoundGameContainer
        Dim actPool As ArrayList

        round = _actTournament.roundlist.getRound(scrollBarSelectRound.Value)
        actPool = createPlayerListNotPlayedInRound(round.roundNumber)
        If createRoundHistoric(actPool, round, True) Then
            addRound()
        End If
        allowEditRound(False, True)
    End Sub


    '-------------------------------- Anpassung der RundenNamen ---------------------------------
    Private Sub txtShowRoundName_TextChanged(sender As System.Object, e As System.EventArgs) Handles txtShowRoundName.TextChanged
        Dim actRound As clRoundGameContainer
        If Not _loading Then
            ' The name goes to the round currently selected by the scroll bar; edits made while
            ' loading are ignored.
            actRound = _actTournament.roundlist.getRound(scrollBarSelectRound.Value)
            actRound.name = txtShowRoundName.Text
        End If
    End Sub

    '----------------------------------------- Tournament Management -------------------------------------
    Private Sub TurnierToolStripMenuItem_DropDownItemClicked(sender As System.Object, e As System.Windows.Forms.ToolStripItemClickedEventArgs) Handles TurnierToolStripMenuItem.DropDownItemClicked
        ' Only menu entries whose Tag holds a tournament switch the active tournament; other
        ' entries are ignored.
        If TypeOf e.ClickedItem.Tag Is clTournament Then
            _actTournament = DirectCast(e.ClickedItem.Tag, clTournament)
            _printHandler.tournamentName = _actTournament.tournamentName
            showTournament()
        End If
    End Sub

    Private Sub SchließenToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles SchließenToolStripMenuItem.Click
        Dim proceed As Boolean
        proceed = True
        If _actTournament IsNot Nothing Then
            ' Only a dirty tournament triggers the save question, and any result other than OK
            ' cancels closing.
            If _actTournament.dirty = True Then
                Dim diaQSave As New DialogSaveQuestion(_translator)
                diaQSave.ShowDialog()
                If Not diaQSave.DialogResult = DialogResult.OK Then
                    proceed = False
                End If
            End If
        End If
        If proceed Then
            _tournamentList.Remove(_actTournament)
            anounceTournamentNameChange()
            ' After removal the first remaining tournament becomes active; with none left, the GUI
            ' is disabled.
            If _tournamentList.Count > 0 Then
                _actTournament = _tournamentList(0)
                showTournament()
            Else
                disableGui()
            End If
        End If

    End Sub

    '------------------------------------------------------ edit of teams -------------------------------------------------------
    Private Sub dgvTeams_CellValueChanged(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgvTeams.CellValueChanged
        If Not _loading Then
            Dim team As clTeam
            Dim i, rowNumber As Integer

            ' Header rows carry their clTeam in Tag. A name typed into a row without a Tag creates
            ' a new team.
            team = DirectCast(dgvTeams.Rows(e.RowIndex).Tag, clTeam)
            If team Is Nothing Then
                'neues Team anlegen
                team = New clTeam(_actTournament.settings.teamSize)
                _actTournament.teamList.Add(team)
                _actTournament.poolManager.addPlayer(team)
                dgvTeams.Rows(e.RowIndex).Tag = team

                team.id = getNextID()

                ' und Leerzeilen einfügen
                ' Mono commits the typed row only after this handler returns, so the slot rows
                ' are inserted, and the name is read, once the edit is done.
                BeginInvoke(New MethodInvoker(Sub()
                ' _loading is set while the slot rows are inserted, so the cell changes they cause
                ' do not re-enter this handler and create more teams.
                _loading = True
                For i = 1 To _actTournament.settings.teamSize
                    rowNumber = e.RowIndex + i
                    dgvTeams.Rows.Insert(rowNumber)
                    dgvTeams.Rows(rowNumber).ReadOnly = True
                    dgvTeams.Rows(rowNumber).Cells(0).Value = "(" + i.ToString + ")"
                    dgvTeams.Rows(rowNumber).Cells(0).Style.BackColor = Color.LightGray
                Next
                _loading = False
                ' Re-running the handler reads the committed name. The row now has its Tag, so no
                ' second team is created.
                dgvTeams_CellValueChanged(sender, e)
                End Sub))
            End If
            Try
                ' An empty cell has no Value, so ToString throws and the name becomes an empty
                ' string.
                team.name = dgvTeams.Rows(e.RowIndex).Cells(0).Value.ToString
            Catch ex As Exception
                team.name = ""
            End Try
            _actTournament.dirty = True
        End If
    End Sub

    Private Sub dgvSpielerOhneTeam_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles dgvSpielerOhneTeam.MouseDown
        Dim ypos, rowHeight, actRow As Integer

        ' Finds the row under the cursor by walking the rows until a row's bottom reaches e.Y,
        ' stopping at the last row. With no rows the final check fails and no drag starts.
        actRow = 0
        ypos = dgvSpielerOhneTeam.GetRowDisplayRectangle(actRow, True).Location.Y
        rowHeight = dgvSpielerOhneTeam.GetRowDisplayRectangle(actRow, True).Height
        Dim maxYPos As Integer
        maxYPos = ypos + rowHeight

        actRow = 0
        While maxYPos < e.Y And actRow < dgvSpielerOhneTeam.Rows.Count - 1
            actRow = actRow + 1
            ypos = dgvSpielerOhneTeam.GetRowDisplayRectangle(actRow, True).Location.Y
            rowHeight = dgvSpielerOhneTeam.GetRowDisplayRectangle(actRow, True).Height
            maxYPos = ypos + rowHeight
        End While
        If actRow < dgvSpielerOhneTeam.Rows.Count Then
            ' The source row index is remembered so the drop handler can remove exactly that row.
            ' The row's Tag, the player, is the drag data.
            _draggedPlayerIndex = actRow
            dgvSpielerOhneTeam.DoDragDrop(dgvSpielerOhneTeam.Rows(actRow).Tag, DragDropEffects.Copy)
        End If
    End Sub

    Private Sub dgvTeams_DragDrop(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles dgvTeams.DragDrop
        Dim actRow, ypos, rowHeight, maxYPos, gridTop As Integer
        Dim team As clTeam
        Dim posInTeam As Integer
        Dim [dO] As Object
        Dim draggedPlayer As clPlayer
        Dim droppedPlayer As clPlayer

        droppedPlayer = Nothing

        actRow = 0
        ypos = dgvTeams.GetRowDisplayRectangle(actRow, True).Location.Y
        rowHeight = dgvTeams.GetRowDisplayRectangle(actRow, True).Height
        maxYPos = ypos + rowHeight

        ' The grid's top on the screen. Subtracting it from e.Y, which is in screen coordinates,
        ' gives the position inside the grid, as GetRowDisplayRectangle gives the rows (header
        ' included).
        gridTop = dgvTeams.PointToScreen(Point.Empty).Y

        team = Nothing
        posInTeam = 0

        ' Only clPlayer data is handled; any other dropped data is ignored.
        [dO] = e.Data.GetData(GetType(clPlayer))

        If TypeOf [dO] Is clPlayer Then
            draggedPlayer = DirectCast([dO], clPlayer)
            actRow = 0
            ' Walks down the rows to the row under the cursor. team remembers the last team header
            ' passed, and posInTeam counts slot rows below it. Example: a header at row 4 and a
            ' drop on row 6 give posInTeam 2, which is slot index 1. A drop below the last row
            ' stops there.
            While maxYPos < e.Y - gridTop And actRow < dgvTeams.Rows.Count
                ypos = dgvTeams.GetRowDisplayRectangle(actRow, True).Location.Y
                rowHeight = dgvTeams.GetRowDisplayRectangle(actRow, True).Height
                maxYPos = ypos + rowHeight
                If Not dgvTeams.Rows(actRow).Tag Is Nothing And TypeOf dgvTeams.Rows(actRow).Tag Is clTeam Then
                    team = DirectCast(dgvTeams.Rows(actRow).Tag, clTeam)
                    posInTeam = 0
                Else
                    posInTeam = posInTeam + 1
                End If
                actRow = actRow + 1
            End While
            ' A drop on a team header (posInTeam 0), above the first team or past the last slot
            ' (the new-row line) does nothing.
            If Not team Is Nothing AndAlso posInTeam > 0 AndAlso posInTeam <= team.playerList.Count Then
                ' _loading stops the cell writes below from triggering team creation in
                ' dgvTeams_CellValueChanged.
                _loading = True
                ' The slot's current occupant, which may be Nothing, is remembered so it can go
                ' back to the list of players without a team.
                droppedPlayer = team.playerList(posInTeam - 1)
                team.addPlayer(draggedPlayer, posInTeam - 1)
                ' The walk incremented actRow once past the row under the cursor, so actRow - 1 is
                ' the target slot row.
                dgvTeams.Rows(actRow - 1).Cells(0).Value = draggedPlayer
                dgvTeams.Rows(actRow - 1).Tag = draggedPlayer
                dgvSpielerOhneTeam.Rows.RemoveAt(_draggedPlayerIndex)
                If Not droppedPlayer Is Nothing Then
                    insertPlayerIntoPlayerWithoutPool(droppedPlayer)
                End If
                _loading = False
            End If
        End If
    End Sub

    Private Sub dgvTeams_DragEnter(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles dgvTeams.DragEnter
        ' Any data gets the Copy effect on entry; dgvTeams_DragDrop does the filtering.
        e.Effect = DragDropEffects.Copy
    End Sub

    Private Sub insertPlayerIntoPlayerWithoutPool(ByVal player As clPlayer)
        Dim actRow As Integer
        actRow = 0
        ' Keeps the list sorted by compName. The walk stops at the first row whose compName is not
        ' smaller than the player's, or at the last row. Example: for rows Adams, Klein, Zorn and
        ' player Meyer, it stops at index 2 and inserts before Zorn. A name greater than Zorn is
        ' appended instead.
        If dgvSpielerOhneTeam.RowCount > 0 Then
            While actRow < dgvSpielerOhneTeam.RowCount - 1 And DirectCast(dgvSpielerOhneTeam.Rows(actRow).Tag, clPlayer).compName < player.compName
                actRow = actRow + 1
            End While
            If DirectCast(dgvSpielerOhneTeam.Rows(dgvSpielerOhneTeam.RowCount - 1).Tag, clPlayer).compName > player.compName Then
                dgvSpielerOhneTeam.Rows.Insert(actRow)
            Else
                actRow = dgvSpielerOhneTeam.Rows.Add
            End If


        Else
            actRow = dgvSpielerOhneTeam.Rows.Add
        End If

        ' Rows show the player text followed by the army in parentheses, and Tag keeps the player
        ' for later drags.
        dgvSpielerOhneTeam.Rows(actRow).Cells(0).Value = player.ToString + " (" + player.army + ")"
        dgvSpielerOhneTeam.Rows(actRow).Tag = player
    End Sub

    Private Sub dgvTeams_UserDeletingRow(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewRowCancelEventArgs) Handles dgvTeams.UserDeletingRow
        Dim i, position As Integer
        Dim player As clPlayer
        i = 0
        _loading = True
        ' Deleting a player slot is cancelled. The player goes back to the players-without-team
        ' list, and the slot gets its "(n)" label again and an empty Tag.
        If TypeOf e.Row.Tag Is clPlayer Then
            player = DirectCast(e.Row.Tag, clPlayer)
            position = player.team.getPos4Player(player)
            player.team.removePlayer(player)
            insertPlayerIntoPlayerWithoutPool(player)
            e.Row.Cells(0).Value = "(" & position & ")"
            e.Row.Tag = Nothing
            e.Cancel = True
            ' e.Row.Index hat sich geändert, da neue Zeile eingefügt
        ElseIf TypeOf e.Row.Tag Is clTeam Then
            Dim team As clTeam
            team = DirectCast(e.Row.Tag, clTeam)
            While i < team.playerList.Count
                player = team.playerList.Item(i)
                If Not player Is Nothing Then
                    player.team.removePlayer(player)
                    insertPlayerIntoPlayerWithoutPool(player)
                End If
                ' Each removal shifts the next slot row up into Index + 1, so the same index is
                ' removed on every pass.
                dgvTeams.Rows.RemoveAt(e.Row.Index + 1)
                i = i + 1
            End While
            _actTournament.teamList.Remove(team)
        End If
        _loading = False
    End Sub

    '--------------------------------------- eingabe von rundenbennenungen --------------------------------
    Private Sub dgvPeriodNames_CellValueChanged(ByVal sender As Object, _
                                                ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) _
                                    Handles dgvPeriodNames.CellValueChanged
        If Not _loading Then
            ' The row index is used directly as the period index, and the period combo box is
            ' rebuilt so it shows the new name.
            _actTournament.settings.periodNames(e.RowIndex) = dgvPeriodNames.Rows(e.RowIndex).Cells(e.ColumnIndex).Value.ToString
            initCbxSelectPeriod()
            _actTournament.dirty = True
        End If

    End Sub

    Private Sub cBxSelectPeriod_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cBxSelectPeriod.SelectedIndexChanged
        ' The result view for the round chosen in ScrollBarSelectResultRound is rebuilt after the
        ' period selection changes.
        showResultRound(ScrollBarSelectResultRound.Value)
    End Sub

End Class
