' Drives the main window's language, startup, shutdown, pool tab and standings export.
' MainForm_Load reads the settings, the translation XML and the army list XML in that order, then
' reopens the recent tournaments; translateGui copies translated strings onto menus, tabs, labels
' and grid headers, and chooseLanguage runs it again after a new language is picked. The pool
' handlers keep ScrollBarSelectPool's range tied to poolManager.poolCount and move grid rows
' between the two pool grids, with index 0 as the target for rows sent back to the left grid. The
' export sorts a copy of the player list and writes one CSV line per player, with a column for
' each round. All of it shares _actTournament, _translator, _appSettings and the _loading flag.
Imports System.IO
Imports System.Xml



Partial Public Class MainForm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Looks up each visible caption in the current language and writes it onto its control. Each
    ''' lookup is applied only when it is non-empty, so a control with no translation keeps the text
    ''' it already had. Called from MainForm_Load at startup and from chooseLanguage after each
    ''' language change.
    ''' </summary>
    Private Sub translateGui()
        ' _loading stays True while the controls are rewritten and is set back to False at the end
        ' of the translated branch.
        _loading = True

        ' _translator is Nothing when the translation file failed to load in MainForm_Load, and
        ' then no caption is touched.
        If Not _translator Is Nothing Then
            Dim strTranslation As String
            Dim nRoundNo As Integer
            Dim nScroll As Integer

            'hauptmeny
            strTranslation = _translator.getTranslation(userStrings.appTitel)

            ' The tournament name is appended before the emptiness check below. With an empty
            ' title lookup and an open tournament named "Cup", the string is " Cup", so the title
            ' is still replaced.
            If Not _actTournament Is Nothing Then
                strTranslation &= " " & _actTournament.tournamentName
            End If

            If strTranslation <> "" Then Me.Text = strTranslation

            'menu datei
            strTranslation = _translator.getTranslation(userStrings.menueDatei)
            ' The same lookup-then-assign pattern repeats for every menu item below, and each
            ' assignment depends only on its own lookup.
            If strTranslation <> "" Then
                Me.ToolStripMenuItemDatei.Text = strTranslation
            End If

            'menu neues Turnier
            strTranslation = _translator.getTranslation(userStrings.menueTurnierNeu)
            If strTranslation <> "" Then
                Me.NeuesTurnierToolStripMenuItem.Text = strTranslation
            End If

            'menu turnier laden
            strTranslation = _translator.getTranslation(userStrings.menueTurnierLaden)
            If strTranslation <> "" Then
                Me.TurnierLadenToolStripMenuItem.Text = strTranslation
            End If

            'menu turnier speichern
            strTranslation = _translator.getTranslation(userStrings.menueTurnierSpeichern)
            If strTranslation <> "" Then
                Me.SpeichernToolStripMenuItem.Text = strTranslation
            End If

            'menu turnier speichern unter
            strTranslation = _translator.getTranslation(userStrings.menueTurnierSpeichernUnter)
            If strTranslation <> "" Then
                Me.SpeichernUnterToolStripMenuItem.Text = strTranslation
            End If

            'menu turnier exportieren
            strTranslation = _translator.getTranslation(userStrings.menueTurnierExportieren)
            If strTranslation <> "" Then
                Me.ExportierenToolStripMenuItem.Text = strTranslation
            End If

            'menu turnier spielerdaten importieren
            strTranslation = _translator.getTranslation(userStrings.menueTurnierSpielerdatenImportieren)
            If strTranslation <> "" Then
                Me.SpielerdatenImportierenToolStripMenuItem.Text = strTranslation
            End If

            'untemenü Runde erzeugen
            strTranslation = _translator.getTranslation(userStrings.menueRundeerzeugen)
            If strTranslation <> "" Then
                ' Heading of the submenu whose entries create a new round. The "Runde füllen"
                ' submenu further down has a parallel set of entries.
                Me.RundeToolStripMenuItem.Text = strTranslation
            End If


            'menu_runde Zufällig
            strTranslation = _translator.getTranslation(userStrings.menueRundeerzeugenZufaellig)
            If strTranslation <> "" Then
                Me.NeuzufaelligToolStripMenuItem.Text = strTranslation
            End If

            'menu_runde Zufällig mit Pool
            strTranslation = _translator.getTranslation(userStrings.menueRundeerzeugenZufaelligPool)
            If strTranslation <> "" Then
                Me.ZufaelligMitPoolToolStripMenuItem.Text = strTranslation
            End If


            'menü runde Schweizer System
            strTranslation = _translator.getTranslation(userStrings.menueRundeerzeugenSchweizersystem)
            If strTranslation <> "" Then
                Me.NeuSchweizerSystemToolStripMenuItem.Text = strTranslation
            End If

            'menü runde Schweizer System mit pool
            strTranslation = _translator.getTranslation(userStrings.menueRundeerzeugenSchweizersystemPool)
            If strTranslation <> "" Then
                Me.SchweizerSystemMitPoolToolStripMenuItem.Text = strTranslation
            End If


            'menu_runde Historisch
            strTranslation = _translator.getTranslation(userStrings.menueRundeerzeugenHistorisch)
            If strTranslation <> "" Then
                Me.HistorischToolStripMenuItem.Text = strTranslation
            End If

            'menu_runde Historisch mit Pool
            strTranslation = _translator.getTranslation(userStrings.menueRundeerzeugenHistorischPool)
            If strTranslation <> "" Then
                Me.HistorischMitPoolToolStripMenuItem.Text = strTranslation
            End If

            'menü turnier
            strTranslation = _translator.getTranslation(userStrings.menueTurnier)
            If strTranslation <> "" Then
                Me.TurnierToolStripMenuItem.Text = strTranslation
            End If

            'menü turnier schließen
            strTranslation = _translator.getTranslation(userStrings.menueSchließen)
            If strTranslation <> "" Then
                Me.SchließenToolStripMenuItem.Text = strTranslation
            End If

            'untemenü Runde füllen
            strTranslation = _translator.getTranslation(userStrings.menueRundefüllen)
            If strTranslation <> "" Then
                Me.RundeFüllenToolStripMenuItem.Text = strTranslation
            End If

            'menu_runde füllen
            'menu_runde Zufällig
            strTranslation = _translator.getTranslation(userStrings.menueRundeerzeugenZufaellig)
            If strTranslation <> "" Then
                Me.FuellenZufaelligToolStripMenuItem.Text = strTranslation
            End If

            'menu_runde Zufällig mit Pool
            strTranslation = _translator.getTranslation(userStrings.menueRundeerzeugenZufaelligPool)
            If strTranslation <> "" Then
                Me.FuellenZufaelligMitPoolToolStripMenuItem.Text = strTranslation
            End If


            'menü runde Schweizer System
            strTranslation = _translator.getTranslation(userStrings.menueRundeerzeugenSchweizersystem)
            If strTranslation <> "" Then
                Me.FuellenSchweizerSystemToolStripMenuItem.Text = strTranslation
            End If

            'menü runde Schweizer System mit pool
            strTranslation = _translator.getTranslation(userStrings.menueRundeerzeugenSchweizersystemPool)
            If strTranslation <> "" Then
                Me.FuellenSchweizerSystemMitPoolToolStripMenuItem.Text = strTranslation
            End If


            'menu_runde Historisch
            strTranslation = _translator.getTranslation(userStrings.menueRundeerzeugenHistorisch)
            If strTranslation <> "" Then
                Me.FuellenHistorischToolStripMenuItem.Text = strTranslation
            End If

            'menu_runde Historisch mit Pool
            strTranslation = _translator.getTranslation(userStrings.menueRundeerzeugenHistorischPool)
            If strTranslation <> "" Then
                Me.FuellenHistorischMitPoolToolStripMenuItem.Text = strTranslation
            End If


            'menu_runde manuell
            strTranslation = _translator.getTranslation(userStrings.menueRundeerzeugenManuell)
            ' Caption for the manual entry of the fill submenu.
            If strTranslation <> "" Then
                Me.ManuellToolStripMenuItem.Text = strTranslation
            End If

            'menü drucken
            strTranslation = _translator.getTranslation(userStrings.menueDrucken)
            If strTranslation <> "" Then
                Me.DruckenToolStripMenuItem.Text = strTranslation
            End If

            'menü drucken aktuelle Seite
            strTranslation = _translator.getTranslation(userStrings.menueDruckenAktuelleSeite)
            If strTranslation <> "" Then
                Me.AktuelleSeiteDruckenToolStripMenuItem.Text = strTranslation
            End If

            'menü drucken nur paarungen
            strTranslation = _translator.getTranslation(userStrings.menueDruckenNurPaarungen)
            If strTranslation <> "" Then
                Me.NurPaarungenDruckenToolStripMenuItem.Text = strTranslation
            End If

            'menü drucken einstellungen
            strTranslation = _translator.getTranslation(userStrings.menueDruckenEinstellungen)
            If strTranslation <> "" Then
                Me.DruckereinstellungenToolStripMenuItem.Text = strTranslation
            End If


            'menü sprache
            strTranslation = _translator.getTranslation(userStrings.menueSprache)
            If strTranslation <> "" Then
                Me.SpracheToolStripMenuItem.Text = strTranslation
            End If

            'menü sprache - sprache auswählen
            strTranslation = _translator.getTranslation(userStrings.menueSpracheSpracheAuswaehlen)
            If strTranslation <> "" Then
                Me.SpracheAuswaehlenToolStripMenuItem.Text = strTranslation
            End If

            'menü info
            strTranslation = _translator.getTranslation(userStrings.menueInfo)
            If strTranslation <> "" Then
                Me.InfoToolStripMenuItem.Text = strTranslation
            End If

            'menü info - info
            strTranslation = _translator.getTranslation(userStrings.menueInfoInfo)
            If strTranslation <> "" Then
                Me.InfoToolStripMenuItem1.Text = strTranslation
            End If


            'tab spieler
            strTranslation = _translator.getTranslation(userStrings.gridViewPlayerTabTitel)
            If strTranslation <> "" Then
                ' Tab captions are set on the TabPage itself, and the grids inside it get their
                ' headers separately.
                Me.TabPageSpieler.Text = strTranslation
            End If

            'tab spieler - spielerliste
            strTranslation = _translator.getTranslation(userStrings.gridViewPlayerTitel)
            If strTranslation <> "" Then
                Me.lblPlayerlistTitle.Text = strTranslation
            End If

            'tab spieler - spielerliste - spalte name
            strTranslation = _translator.getTranslation(userStrings.gridViewPlayerSpalteName)
            ' The epoch column keeps its designer header.
            If strTranslation <> "" Then
                ' playerListColumn values convert to Integer, so Columns(...) picks the column by
                ' position, not by name. Reordering the designer columns would shift which header
                ' gets which text.
                Me.dgvSpielerListe.Columns(playerListColumn.name).HeaderText = strTranslation
            End If

            'tab spieler - spielerliste - spalte vorname
            strTranslation = _translator.getTranslation(userStrings.gridViewPlayerSpalteVorname)
            If strTranslation <> "" Then
                Me.dgvSpielerListe.Columns(playerListColumn.firstName).HeaderText = strTranslation
            End If

            'tab spieler - spielerliste - spalte armee
            strTranslation = _translator.getTranslation(userStrings.gridViewPlayerSpalteArmee)
            If strTranslation <> "" Then
                Me.dgvSpielerListe.Columns(playerListColumn.army).HeaderText = strTranslation
            End If

            'tab spieler - spielerliste - spalte brigaden
            strTranslation = _translator.getTranslation(userStrings.gridViewPlayerSpalteBGAnzahl)
            If strTranslation <> "" Then
                Me.dgvSpielerListe.Columns(playerListColumn.bgnumber).HeaderText = strTranslation
            End If

            'tab spieler - spielerliste - spalte jahr
            strTranslation = _translator.getTranslation(userStrings.gridViewPlayerSpalteJahr)
            If strTranslation <> "" Then
                Me.dgvSpielerListe.Columns(playerListColumn.year).HeaderText = strTranslation
            End If


            'tab spieler - spielerliste - spalte vchr
            strTranslation = _translator.getTranslation(userStrings.gridViewPlayerSpalteVChr)
            If strTranslation <> "" Then
                Me.dgvSpielerListe.Columns(playerListColumn.bc).HeaderText = strTranslation
            End If


            'runde tab
            strTranslation = _translator.getTranslation(userStrings.gridViewRundeTabTitel)
            If strTranslation <> "" Then
                Me.TabPageRundenVerwaltung.Text = strTranslation
            End If

            'runden tab - textfeld runde xy
            strTranslation = _translator.getTranslation(userStrings.gridViewRundeTitel)

            ' The label combines the translated word with the round currently selected on the
            ' scroll bar. For example, "Runde" and a value of 3 give "Runde 3".
            nRoundNo = Me.scrollBarSelectRound.Value
            If strTranslation <> "" Then
                Me.txtShowRoundName.Text = strTranslation & " " & nRoundNo
            End If

            'runden tab - liste - spalte 1 spieler
            strTranslation = _translator.getTranslation(userStrings.gridViewRundeSpalteSpieler) & " 1"
            ' The " 1" or " 2" suffix is added before the check, so these headers are always set.
            ' An empty lookup gives a header of just " 1".
            If strTranslation <> "" Then
                Me.dgvShowRound.Columns(showRoundColumn.player1).HeaderText = strTranslation
            End If

            'runden tab - liste - spalte 2 spieler
            strTranslation = _translator.getTranslation(userStrings.gridViewRundeSpalteSpieler) & " 2"
            If strTranslation <> "" Then
                Me.dgvShowRound.Columns(showRoundColumn.player2).HeaderText = strTranslation
            End If

            'runden tab - liste - brigaden 1
            strTranslation = _translator.getTranslation(userStrings.gridViewRundeBGAnzahl) & " 1"
            If strTranslation <> "" Then
                Me.dgvShowRound.Columns(showRoundColumn.bgnumber1).HeaderText = strTranslation
            End If

            'runden tab - liste - brigaden 2
            strTranslation = _translator.getTranslation(userStrings.gridViewRundeBGAnzahl) & " 2"
            If strTranslation <> "" Then
                Me.dgvShowRound.Columns(showRoundColumn.bgnumber2).HeaderText = strTranslation
            End If

            'runden tab - liste - attrition 1
            strTranslation = _translator.getTranslation(userStrings.gridViewRundeAttrition) & " 1"
            If strTranslation <> "" Then
                Me.dgvShowRound.Columns(showRoundColumn.attrition1).HeaderText = strTranslation
            End If

            'runden tab - liste - attrition 2
            strTranslation = _translator.getTranslation(userStrings.gridViewRundeAttrition) & " 2"
            If strTranslation <> "" Then
                Me.dgvShowRound.Columns(showRoundColumn.attrition2).HeaderText = strTranslation
            End If

            'runden tab - liste - Punkte 1
            strTranslation = _translator.getTranslation(userStrings.gridViewRundePunkte) & " 1"
            If strTranslation <> "" Then
                Me.dgvShowRound.Columns(showRoundColumn.score1).HeaderText = strTranslation
            End If

            'runden tab - liste - Punkte 2
            strTranslation = _translator.getTranslation(userStrings.gridViewRundePunkte) & " 2"
            If strTranslation <> "" Then
                Me.dgvShowRound.Columns(showRoundColumn.score2).HeaderText = strTranslation
            End If

            'runden tab - button runde Löschen
            strTranslation = _translator.getTranslation(userStrings.gridViewRundeLoeschenButton)
            If strTranslation <> "" Then
                Me.btnDeleteRound.Text = strTranslation
            End If

            'runden tab - button Paarung zufügen
            strTranslation = _translator.getTranslation(userStrings.gridViewRundeZufuegenButton)
            If strTranslation <> "" Then
                Me.btnAddGame.Text = strTranslation
            End If

            'runden tab - liste - Tisch
            strTranslation = _translator.getTranslation(userStrings.gridViewRundeTisch)
            If strTranslation <> "" Then
                Me.dgvShowRound.Columns(showRoundColumn.table).HeaderText = strTranslation
            End If


            'Ergebnis-Tab
            strTranslation = _translator.getTranslation(userStrings.gridViewErgebnisseTabTitel)
            If strTranslation <> "" Then
                Me.TabPageErgebnisse.Text = strTranslation
            End If

            'ergebnisse tab - textfeld runde xy
            strTranslation = _translator.getTranslation(userStrings.gridViewErgebnisseTitel)

            ' Same pattern as the round tab: the label shows the translated word followed by the
            ' round chosen on the results scroll bar.
            nRoundNo = Me.ScrollBarSelectResultRound.Value
            If strTranslation <> "" Then
                Me.lblShowResultRound.Text = strTranslation & " " & nRoundNo
            End If

            'ergebnisse tab - liste - spalte Platz
            strTranslation = _translator.getTranslation(userStrings.gridViewErgebnisseSpaltePlatz)
            If strTranslation <> "" Then
                Me.dgvShowResults.Columns(showResultsColumn.position).HeaderText = strTranslation
            End If

            'ergebnisse tab - liste - spalte Spieler
            strTranslation = _translator.getTranslation(userStrings.gridViewErgebnisseSpalteSpieler)
            If strTranslation <> "" Then
                Me.dgvShowResults.Columns(showResultsColumn.player).HeaderText = strTranslation
            End If

            'ergebnisse tab - liste - spalte Armee
            strTranslation = _translator.getTranslation(userStrings.gridViewErgebnisseSpalteArmee)
            If strTranslation <> "" Then
                Me.dgvShowResults.Columns(showResultsColumn.army).HeaderText = strTranslation
            End If

            'ergebnisse tab - liste - spalte punkte
            strTranslation = _translator.getTranslation(userStrings.gridViewErgebnisseSpaltePunkte)
            If strTranslation <> "" Then
                Me.dgvShowResults.Columns(showResultsColumn.score).HeaderText = strTranslation
            End If

            'pools tab
            strTranslation = _translator.getTranslation(userStrings.gridViewPoolsTabTitel)
            If strTranslation <> "" Then
                Me.TabPagePools.Text = strTranslation
            End If

            'pool tab - textfeld pool xy
            strTranslation = _translator.getTranslation(userStrings.gridViewPoolsPool)
            ' The number shown is the scroll bar value, which is the pool index used by the pool
            ' handlers below.
            nScroll = Me.ScrollBarSelectPool.Value
            If strTranslation <> "" Then
                Me.lblShowSelectedPool.Text = strTranslation & " " & nScroll
            End If

            'pool tab - liste links - spalte Spieler
            strTranslation = _translator.getTranslation(userStrings.gridViewPoolsSpalteSpieler)
            ' In a team event the left pool grid lists teams, so the team caption replaces the
            ' player caption. All three conditions are needed because either the tournament or its
            ' settings may be Nothing.
            If Not _actTournament Is Nothing AndAlso Not _actTournament.settings Is Nothing AndAlso _actTournament.settings.teamEvent = True Then
                strTranslation = _translator.getTranslation(userStrings.team)
            End If
            If strTranslation <> "" Then
                Me.dgvSpielerOhnePool.Columns(showPoolsColumn.player).HeaderText = strTranslation
            End If

            '-- pool tab - liste rechts - spalte Spieler
            If strTranslation <> "" Then
                ' The right grid reuses the left grid's caption without a new lookup, so both
                ' grids show the same player or team header.
                Me.dgvSpielerImPool.Columns(showPoolsColumn.player).HeaderText = strTranslation
            End If


            'pool tab - label ohne pool
            strTranslation = _translator.getTranslation(userStrings.gridViewPoolsOhnePool)
            If strTranslation <> "" Then
                Me.lblWithOutPool.Text = strTranslation
            End If

            ' Einstellung: British System verwenden
            strTranslation = _translator.getTranslation(userStrings.checkInfoBritishSystem)
            If strTranslation <> "" Then
                Me.cBxBritishSystem.Text = strTranslation
            End If

            ' Einstellung: maximale Alterdifferenz
            strTranslation = _translator.getTranslation(userStrings.infoMaxAltDistance)
            If strTranslation <> "" Then
                Me.lblMaxAltDistance.Text = strTranslation
            End If


            ' teamverwaltung
            strTranslation = _translator.getTranslation(userStrings.teams)
            If strTranslation <> "" Then
                Me.TabPageTeamVerwaltung.Text = strTranslation
            End If

            ' teamverwaltung - überschrift 
            strTranslation = _translator.getTranslation(userStrings.teamPageHeadline)
            If strTranslation <> "" Then
                Me.lblTeamVerwaltung.Text = strTranslation
            End If

            ' teamverwaltung - periodenname 
            strTranslation = _translator.getTranslation(userStrings.teamPeriodName)
            If strTranslation <> "" Then
                Me.lblPeriodenNamen.Text = strTranslation
            End If

            ' teamverwaltung - verfügbare Spieler
            strTranslation = _translator.getTranslation(userStrings.teamAvailablePlayers)
            If strTranslation <> "" Then
                Me.lblVerfuegbareSpieler.Text = strTranslation
            End If

            ' teamverwaltung - verfügbare teams
            strTranslation = _translator.getTranslation(userStrings.teamColumnHeadline)
            If strTranslation <> "" Then
                Me.lblTeams.Text = strTranslation
            End If

            ' initCbxSelectPeriod runs on every translation pass, including the first call from
            ' MainForm_Load.
            Me.initCbxSelectPeriod()

            ' On the first call from MainForm_Load the selector does not exist yet. It also stays
            ' Nothing when the army list file failed to load.
            If Not Me._armyListSelector Is Nothing Then
                _armyListSelector.translate()
            End If

            ' Only this branch clears _loading. MainForm_Load also clears it after all its loading
            ' steps.
            _loading = False
        End If
    End Sub

    ''' <summary>
    ''' Runs before the window closes. It asks about unsaved changes and then records the window
    ''' state, size and position in the application settings.
    ''' </summary>
    Private Sub MainForm_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Dim formState As Integer
        If Not Me._actTournament Is Nothing Then
            If Me._actTournament.dirty = True Then
                ' Shown only when the open tournament is marked dirty. Any dialog result other
                ' than OK sets e.Cancel and keeps the window open.
                Dim ds As DialogSaveQuestion = New DialogSaveQuestion(_translator)
                ds.ShowDialog()
                If ds.DialogResult <> System.Windows.Forms.DialogResult.OK Then
                    e.Cancel = True
                End If
            End If
        End If

        ' Only 0 (normal) and 2 (maximized) are written. A minimized window is stored as 0,
        ' although MainForm_Load also reads 1 as minimized.
        formState = FormWindowState.Normal
        ' The variable starts at Normal and changes only for Maximized, so a minimized window is
        ' stored as Normal.
        If Me.WindowState = FormWindowState.Maximized Then
            formState = FormWindowState.Maximized
        End If

        ' These settings are saved even when closing was cancelled above. Size and location are
        ' taken as they are in the current window state; a minimized window gives the size and
        ' place it had before.
        Dim bounds As Rectangle = If(Me.WindowState = FormWindowState.Minimized, Me.RestoreBounds, Me.Bounds)
        ' The settings are written together with _tournamentList on every close attempt, so the
        ' next MainForm_Load sees the latest window geometry.
        Me._appSettings.windowState = formState
        Me._appSettings.windowHeight = bounds.Height
        Me._appSettings.windowWidth = bounds.Width
        Me._appSettings.windowLocation = bounds.Location
        Me._appSettings.save(Me._tournamentList)

    End Sub


    ''' <summary>
    ''' eventhandler für click menüauswahl Sprache
    ''' </summary>
    Private Sub SpracheAuswaehlenToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SpracheAuswaehlenToolStripMenuItem.Click
        Me.chooseLanguage()
    End Sub

    ''' <summary>
    ''' Reached only from the language menu item. MainForm_Load disables that item when the
    ''' translator fails to load, so _translator is set whenever this runs.
    ''' </summary>
    Private Sub chooseLanguage()
        _translator.chooseLanguage(False)
        ' Storing the language lets MainForm_Load skip the language chooser on the next start.
        _appSettings.language = _translator.language
        ' Rewrites every caption at once in the language just selected.
        Me.translateGui()
    End Sub

    ''' <summary>
    ''' Creates an empty round in the round list first, then asks createRoundSwissSystem to fill it
    ''' from the general player list. The call passes True and the pool manager's maxAltDistance.
    ''' </summary>
    Private Sub SchweizerSystemMitPoolToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles SchweizerSystemMitPoolToolStripMenuItem.Click
        Dim newRound As clRoundGameContainer = Me._actTournament.roundlist.createNewRound()

        ' A True result keeps the round and hands it to addRound.
        If createRoundSwissSystem(Me._actTournament.generalPlayerList, newRound, True, Me._actTournament.poolManager.maxAltDistance) Then
            Me.addRound()
        Else
            ' On failure the new round is removed by its own number, so the round list does not
            ' keep an empty round.
            Me._actTournament.roundlist.deleteRound(newRound.roundNumber)
        End If
    End Sub

    ''' <summary>
    ''' Startup sequence. The settings come first because the window geometry, the language and the
    ''' recent file list all come from them. The translator comes before the army list so that the
    ''' army list selector receives it.
    ''' </summary>
    Private Sub MainForm_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Dim curFile As String

        ' All data files are resolved against the process's current working directory, with a
        ' trailing backslash so names can be appended directly.
        _path = System.Environment.CurrentDirectory & "\"

        '=== load app setting file ============================================
        _appSettings = New Turnierverwaltung_OBREREX.clAppSettingContainer(_path)

        '=== set window size and position  ====================================
        If _appSettings.windowState = FormWindowState.Normal Then
            ' Only the normal state restores size and position. A minimized or maximized window
            ' keeps the designer size until it is restored.
            Me.WindowState = FormWindowState.Normal
            Me.Width = _appSettings.windowWidth
            Me.Height = _appSettings.windowHeight
            Me.Location = _appSettings.windowLocation
        ElseIf _appSettings.windowState = FormWindowState.Minimized Then
            Me.WindowState = FormWindowState.Minimized
        ElseIf _appSettings.windowState = FormWindowState.Maximized Then
            Me.WindowState = FormWindowState.Maximized
        End If

        '=== load translation container =======================================
        Try
            Dim xdoc As New XmlDocument
            xdoc.Load(_path & translationFile)
            ' The translator is built from the whole loaded XML document. A missing or malformed
            ' file throws here and is handled by the Catch below.
            _translator = New clTranslator(xdoc)

            ' An empty stored language means no language has been picked yet, so the chooser is
            ' shown and its choice is saved. Otherwise the saved language is applied without
            ' asking.
            If _appSettings.language = "" Then
                _translator.chooseLanguage(True)
                _appSettings.language = _translator.language
            Else
                _translator.language = _appSettings.language
            End If

            ' On this first call _armyListSelector is still Nothing, so translateGui skips the
            ' selector's own translation.
            Me.translateGui()
        Catch ex As Exception
            MsgBox(ex.Message)
            ' Clearing _translator makes translateGui do nothing, and disabling the language menu
            ' keeps chooseLanguage from running without a translator.
            _translator = Nothing
            Me.SpracheToolStripMenuItem.Enabled = False
        End Try


        '=== load army list container =========================================
        Try
            Dim xdoc As New XmlDocument
            xdoc.Load(_path & armyListFile)
            _armyListBookContainer = New clArmyListBookContainer(xdoc)
            ' The selector receives _translator even when the translation load failed, in which
            ' case it is Nothing.
            _armyListSelector = New clArmyListSelector(_armyListBookContainer, Me, _translator)
        Catch ex As Exception
            MsgBox(ex.Message)
            ' After a failed load the button that opens the selector is disabled and
            ' _armyListSelector stays Nothing.
            _armyListBookContainer = Nothing
            Me.btnShowArmySelector.Enabled = False
        End Try

        '=== load recent tournaments   ========================================
        For Each curFile In New List(Of String)(_appSettings.fileList)
            ' Files that no longer exist are skipped but stay in the list. Only files that throw
            ' while loading are removed.
            If File.Exists(curFile) Then
                Try
                    Me.loadTournament(curFile)
                Catch ex As Exception
                    _appSettings.fileList.Remove(curFile)
                End Try
            End If
        Next

        ' _loading is cleared only after every tournament has been loaded, and then the
        ' name-change announcement runs once.
        Me._loading = False
        Me.anounceTournamentNameChange()
    End Sub

    ''' <summary>
    ''' Renames the pool selected on the scroll bar on every text change. This also fires when
    ''' disablePoolSelection clears the box, which passes an empty name for the current scroll bar
    ''' value.
    ''' </summary>
    Private Sub txtPoolName_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtPoolName.TextChanged

        Me._actTournament.poolManager.changePoolName(Me.txtPoolName.Text, Me.ScrollBarSelectPool.Value)

    End Sub

    ''' <summary>
    ''' Marks the tournament dirty, adds an unnamed pool and selects it. createPool returns the new
    ''' pool's index.
    ''' </summary>
    Private Sub btnCreateNewPool_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCreateNewPool.Click
        Dim objPool As Integer

        Me._actTournament.dirty = True
        objPool = Me._actTournament.poolManager.createPool("")

        ' Index 0 is where rows go when moved back to the left grid, so the scroll bar runs from 1
        ' to poolCount - 1. Maximum is set before Value so the new index is within range; with
        ' three pools plus index 0, poolCount is 4 and both become 3.
        Me.ScrollBarSelectPool.Minimum = 1
        Me.ScrollBarSelectPool.Maximum = (Me._actTournament.poolManager.poolCount - 1)
        Me.ScrollBarSelectPool.Value = objPool
        ' The label uses the fixed word "Pool " here. The translated word from gridViewPoolsPool
        ' returns on the next translateGui.
        Me.lblShowSelectedPool.Text = "Pool " & objPool
        Me.showPoolRightGrid(objPool)

        ' Turns on the pool name box, the scroll bar and the move buttons now that at least one
        ' pool exists.
        Me.enablePoolSelection()
    End Sub


    Private Sub enablePoolSelection()
        Me.txtPoolName.Enabled = True
        Me.ScrollBarSelectPool.Enabled = True
        ' Recomputes the range from poolCount in case pools changed since the last update.
        Me.ScrollBarSelectPool.Maximum = (Me._actTournament.poolManager.poolCount - 1)
        Me.btnAddToPool.Enabled = True
        Me.btnRemoveFromPool.Enabled = True
    End Sub

    ''' <summary>
    ''' Locks the pool controls when no pool is left to select. The right grid is always emptied,
    ''' and the left grid is emptied only when the tournament has no players at all.
    ''' </summary>
    Private Sub disablePoolSelection()
        Me.txtPoolName.Enabled = False
        ' Clearing the text raises txtPoolName_TextChanged, which sends the empty name to
        ' changePoolName for the current scroll bar value.
        Me.txtPoolName.Text = ""
        Me.ScrollBarSelectPool.Enabled = False
        Me.ScrollBarSelectPool.Maximum = (Me._actTournament.poolManager.poolCount - 1)
        Me.btnAddToPool.Enabled = False
        Me.btnRemoveFromPool.Enabled = False

        Me.dgvSpielerImPool.Rows.Clear()

        If (Me._actTournament.playerlist.Count = 0) Then
            Me.dgvSpielerOhnePool.Rows.Clear()
        End If
    End Sub

    ''' <summary>
    ''' Moves each selected row of the left grid into the pool shown on the scroll bar. The row's
    ''' Tag is the object passed to the pool manager.
    ''' </summary>
    Private Sub btnAddToPool_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAddToPool.Click
        Dim curRow As DataGridViewRow

        Me._actTournament.dirty = True

        ' Each row is removed from the left grid before it is added to the right one, because a
        ' DataGridViewRow that still belongs to a grid cannot be added to another.
        For Each curRow In Me.dgvSpielerOhnePool.SelectedRows
            Me._actTournament.poolManager.moveToPool(curRow.Tag, Me.ScrollBarSelectPool.Value)
            Me.dgvSpielerOhnePool.Rows.Remove(curRow)
            Me.dgvSpielerImPool.Rows.Add(curRow)
        Next

    End Sub

    ''' <summary>
    ''' Remembers the shown pool in the tournament and refreshes the right grid for it. The scroll
    ''' bar value is the pool index.
    ''' </summary>
    Private Sub ScrollBarSelectPool_Scroll(ByVal sender As System.Object, ByVal e As System.Windows.Forms.ScrollEventArgs) Handles ScrollBarSelectPool.Scroll
        Me._actTournament.shownPool = ScrollBarSelectPool.Value
        Me.showPoolRightGrid(ScrollBarSelectPool.Value)
    End Sub

    ''' <summary>
    ''' Deletes the pool shown on the scroll bar. Value 0 never names a deletable pool, so nothing
    ''' happens then.
    ''' </summary>
    Private Sub btnDeletePool_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDeletePool.Click

        If Me.ScrollBarSelectPool.Value > 0 Then
            Me._actTournament.dirty = True
            Me._actTournament.poolManager.deletePool(Me.ScrollBarSelectPool.Value)

            ' The selection steps back one place before the range shrinks. For example, deleting
            ' pool 3 of 3 leaves Value 2, Maximum 2, and pool 2 is shown.
            If (Me.ScrollBarSelectPool.Value > 1) Then
                Me.ScrollBarSelectPool.Value -= 1
            End If


            ' When the last pool is deleted, Maximum is already 1 and is not lowered. The pool
            ' controls are disabled instead and showPool(0) is called.
            If (Me.ScrollBarSelectPool.Maximum > 1) Then
                Me.ScrollBarSelectPool.Maximum -= 1
                showPool(Me.ScrollBarSelectPool.Value)
            Else
                Me.disablePoolSelection()
                showPool(0)
            End If

        End If

    End Sub


    ''' <summary>
    ''' The reverse of btnAddToPool_Click: each selected row of the right grid goes back to index 0
    ''' and into the left grid, removed before it is added for the same reason.
    ''' </summary>
    Private Sub btnRemoveFromPool_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRemoveFromPool.Click
        Dim curRow As DataGridViewRow
        Me._actTournament.dirty = True

        For Each curRow In Me.dgvSpielerImPool.SelectedRows
            Me._actTournament.poolManager.moveToPool(curRow.Tag, 0)
            Me.dgvSpielerImPool.Rows.Remove(curRow)
            Me.dgvSpielerOhnePool.Rows.Add(curRow)
        Next
    End Sub


    ''' <summary>
    ''' Writes the standings after the last round as a CSV file. The columns are rank, ID, name,
    ''' army, one opponent column and one score column per round, and the total score.
    ''' </summary>
    Private Sub ExportierenToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ExportierenToolStripMenuItem.Click
        Dim sfd As New SaveFileDialog()
        Dim dr As DialogResult

        Dim csvFile As StreamWriter
        Dim gl As clGame
        Dim games As ArrayList
        Dim curPlayer As clPlayer
        Dim lastScore As Double
        Dim comparer As IComparer

        Dim tmpList As ArrayList
        Dim nRound As Integer
        Dim nRank As Integer
        Dim nTmpRank As Integer

        ' The comparer is built for the last round number, and the rank logic below compares
        ' totals taken up to that same round.
        comparer = New clPlayerComparerSpecificRound(Me._actTournament.roundlist.roundCount)
        tmpList = New ArrayList
        ' Fields are joined by a comma and a space, and the header texts are fixed English words,
        ' not translated.
        Dim sep As String = ", "

        ' set dialog
        sfd.Filter = "CSV-Dateien (*.csv)|*.csv|Alle Dateien (*.*)|*.*"
        dr = sfd.ShowDialog()

        ' Nothing is written when the dialog is cancelled. File.CreateText creates the file or
        ' overwrites an existing one.
        If (dr = DialogResult.OK) Then
            ' set writer
            csvFile = System.IO.File.CreateText(sfd.FileName)

            ' copy and sort list
            tmpList = CType(Me._actTournament.playerlist.Clone(), ArrayList)
            ' Sorting the clone reorders only the copy, so the tournament's own player list keeps
            ' its order. The player objects are shared.
            tmpList.Sort(comparer)

            ' write header
            csvFile.Write("Rank" & sep)
            ' The header columns must follow the same order as the value fields written for each
            ' player further down.
            csvFile.Write("ID" & sep)
            csvFile.Write("Name" & sep)
            csvFile.Write("Army" & sep)

            ' opponent list
            For nRound = 1 To Me._actTournament.roundlist.roundCount
                csvFile.Write("Opponent " & nRound & sep)
            Next

            ' result list
            For nRound = 1 To Me._actTournament.roundlist.roundCount
                ' One score column per round, matching the opponent columns above it.
                csvFile.Write("Score " & nRound & sep)
            Next

            ' total score
            csvFile.WriteLine("Total Score")

            ' write values
            lastScore = -1
            ' lastScore starts at -1 so the first player always opens a new rank. nRank is the
            ' rank being printed, and nTmpRank is the player's position in the sorted list.
            nRank = 1
            nTmpRank = 1

            For Each curPlayer In tmpList
                ' A new rank starts only when the total differs from the previous player's, giving
                ' standard competition ranking. Totals of 10, 8, 8 and 5 print ranks 1, 2, 2 and
                ' 4.
                If curPlayer.getTotalScore(Me._actTournament.roundlist.roundCount, True) <> lastScore Then
                    nRank = nTmpRank
                    lastScore = curPlayer.getTotalScore(Me._actTournament.roundlist.roundCount, True)
                End If

                ' The full name is written as first name, a space, then last name.
                csvFile.Write(nRank & sep)
                csvFile.Write(curPlayer.id & sep)
                csvFile.Write(curPlayer.firstname & " " & curPlayer.name & sep)
                csvFile.Write(curPlayer.army & sep)

                games = curPlayer.getGames()
                ' ArrayList.Sort without a comparer uses clGame's own IComparable order. Both
                ' loops below walk this same sorted list, so opponent n and score n come from the
                ' same game. A round without a game holds Nothing and writes an empty field, so
                ' each field stays under its round's header.
                games.Sort()
                For nRound = 1 To Me._actTournament.roundlist.roundCount
                    ' Checking rounds in ascending order keeps each Nothing at its round's
                    ' position. For example, a player who skipped round 2 of 3 gets games in
                    ' rounds 1 and 3, and Nothing goes in at index 1.
                    If Not curPlayer.playedInRound(nRound) Then games.Insert(nRound - 1, Nothing)
                Next

                ' write opponents
                For Each gl In games
                    ' The opponent column holds the ID of whichever side of the game is not the
                    ' current player.
                    If gl Is Nothing Then
                        csvFile.Write(sep)
                    ElseIf gl.player1 Is curPlayer Then
                        csvFile.Write(gl.player2.id & sep)
                    Else
                        csvFile.Write(gl.player1.id & sep)
                    End If
                Next

                ' write results
                For Each gl In games
                    If gl Is Nothing Then
                        csvFile.Write(sep)
                    ElseIf gl.player1 Is curPlayer Then
                        ' Scores are formatted with the tournament's resultFormat, and any comma
                        ' becomes a dot so a decimal comma cannot split the field. "12,5" is
                        ' written as "12.5".
                        csvFile.Write(Replace(Format(gl.scorePlayer1, Me._actTournament.settings.resultFormat), ",", ".") & sep)
                    Else
                        csvFile.Write(Replace(Format(gl.scorePlayer2, Me._actTournament.settings.resultFormat), ",", ".") & sep)
                    End If
                Next

                ' write total score
                csvFile.WriteLine(Replace(Format(curPlayer.getTotalScore(True), Me._actTournament.settings.resultFormat), ",", "."))
                ' The position counter grows for every player, tied or not, which makes the rank
                ' after a tie skip numbers.
                nTmpRank += 1
            Next

            ' Closing the writer flushes the buffered text to the file.
            csvFile.Close()

        End If

    End Sub

End Class
