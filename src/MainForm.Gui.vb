' Keeps the main window in step with the current tournament. It rebuilds the tournament menu from
' _tournamentList and switches the main menu items and tab control on or off. It also adapts grid
' columns, the team tab, headers and menu entries to the active tournament's settings. The members
' share _actTournament, _tournamentList, _translator and _armyListSelector. tournamentName and
' adoptGui2Settings read _actTournament without a Nothing check, so a tournament must be loaded
' before either is used.
Imports System


Partial Public Class MainForm
    Inherits System.Windows.Forms.Form

    ReadOnly Property tournamentName() As String
        Get
            Return _actTournament.tournamentName
        End Get
    End Property

    '-------------------------------------------------------------------------------------------------------
    '
    '                                               Form-Handling
    '
    '-------------------------------------------------------------------------------------------------------

    Sub anounceTournamentNameChange()
        ' The new entries are built in a separate list first, so the drop-down is cleared only
        ' once every replacement item exists.
        Dim tournamentMenuItems As New List(Of ToolStripMenuItem)
        Dim newMenuItem As ToolStripMenuItem

        'liste aktualisieren
        For Each tournament As clTournament In _tournamentList
            newMenuItem = New ToolStripMenuItem(tournament.ToString)
            ' Tag carries the tournament object itself, tying each entry to its tournament rather
            ' than to its label text.
            newMenuItem.Tag = tournament
            tournamentMenuItems.Add(newMenuItem)
        Next

        'menu löschen
        Me.TurnierToolStripMenuItem.DropDownItems.Clear()

        'submenu einsetzen
        For Each newMenuItem In tournamentMenuItems
            Me.TurnierToolStripMenuItem.DropDownItems.Add(newMenuItem)
        Next


        'beim ersten start den ArmyListSelector erzeugen
        If _armyListSelector Is Nothing Then
            ' Created only on the first call; later calls reuse the same selector and only refresh
            ' its settings below.
            _armyListSelector = New clArmyListSelector(_armyListBookContainer, Me, _translator)

        End If

        ' With no active tournament, the selector keeps whatever settings it had before.
        If Me._actTournament IsNot Nothing Then
            _armyListSelector.tournamentSettings = Me._actTournament.settings
        End If


    End Sub
    Private Sub enableGui()
        ' Enables the same eight controls that disableGui switches off.
        Me.RundeToolStripMenuItem.Enabled = True
        Me.tabConMain.Enabled = True
        Me.SpeichernToolStripMenuItem.Enabled = True
        Me.SpeichernUnterToolStripMenuItem.Enabled = True
        Me.ExportierenToolStripMenuItem.Enabled = True
        Me.SpielerdatenImportierenToolStripMenuItem.Enabled = True
        Me.SchließenToolStripMenuItem.Enabled = True
        Me.DruckenToolStripMenuItem.Enabled = True

    End Sub

    '-------------------------------------------------------------------------------------------------------

    Private Sub disableGui()
        Me.RundeToolStripMenuItem.Enabled = False
        Me.tabConMain.Enabled = False
        Me.SpeichernToolStripMenuItem.Enabled = False
        Me.SpeichernUnterToolStripMenuItem.Enabled = False
        Me.ExportierenToolStripMenuItem.Enabled = False
        Me.SpielerdatenImportierenToolStripMenuItem.Enabled = False
        Me.SchließenToolStripMenuItem.Enabled = False
        Me.DruckenToolStripMenuItem.Enabled = False

        'clear gui
        dgvSpielerListe.Rows.Clear()

        ' Besides disabling, the form clears the player grid and the name label and returns to the
        ' player tab, so no data from a closed tournament stays visible.
        Me.lblTournamentName.Text = ""

        Me.tabConMain.SelectedTab = TabPageSpieler
    End Sub

    '-------------------------------------------------------------------------------------------------------

    Private Sub adoptGui2Settings()
        Dim teamString As String = ""

        ''''ändern, falls geändert
        Me.dgvSpielerListe.Columns(playerListColumn.bgnumber).Visible = Me._actTournament.settings.bgNumberFixed
        ' With bgNumberFixed set, the bgnumber column shows in the player list; otherwise the two
        ' bgnumber columns of the round grid show instead, so only one place shows them.
        Me.dgvShowRound.Columns(showRoundColumn.bgnumber1).Visible = Not Me._actTournament.settings.bgNumberFixed
        Me.dgvShowRound.Columns(showRoundColumn.bgnumber2).Visible = Not Me._actTournament.settings.bgNumberFixed

        If Me._actTournament.settings.teamEvent Then
            ' The tab is inserted at index 1 only when it is absent, so repeated calls never add
            ' it twice; removal below likewise checks first.
            If Me.tabConMain.TabPages.IndexOf(Me.TabPageTeamVerwaltung) = -1 Then
                Me.tabConMain.TabPages.Insert(1, Me.TabPageTeamVerwaltung)

                If _translator IsNot Nothing Then
                    teamString = _translator.getTranslation(userStrings.team)

                    ' Headers change only when the tab is actually added or removed, and an empty
                    ' translation leaves the old header in place.
                    If teamString <> "" Then Me.dgvSpielerOhnePool.Columns(showPoolsColumn.player).HeaderText = teamString
                    If teamString <> "" Then Me.dgvSpielerImPool.Columns(showPoolsColumn.player).HeaderText = teamString
                End If

            End If
        Else
            If Me.tabConMain.TabPages.IndexOf(Me.TabPageTeamVerwaltung) <> -1 Then
                Me.tabConMain.TabPages.Remove(Me.TabPageTeamVerwaltung)

                If _translator IsNot Nothing Then
                    teamString = _translator.getTranslation(userStrings.gridViewPoolsSpalteSpieler)

                    If teamString <> "" Then Me.dgvSpielerOhnePool.Columns(showPoolsColumn.player).HeaderText = teamString
                    If teamString <> "" Then Me.dgvSpielerImPool.Columns(showPoolsColumn.player).HeaderText = teamString
                End If

            End If
        End If

        ' The four Historisch menu entries are enabled only for events that are not team events.
        Me.HistorischToolStripMenuItem.Enabled = Not Me._actTournament.settings.teamEvent
        Me.HistorischMitPoolToolStripMenuItem.Enabled = Not Me._actTournament.settings.teamEvent

        Me.FuellenHistorischToolStripMenuItem.Enabled = Not Me._actTournament.settings.teamEvent
        Me.FuellenHistorischMitPoolToolStripMenuItem.Enabled = Not Me._actTournament.settings.teamEvent
        Me.initCbxSelectPeriod()
    End Sub

End Class
