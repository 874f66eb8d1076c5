' Manages the active tournament in the main form: creating one from a dialog, writing it to an XML
' file, reading it back, and keeping the player, round and pool controls in step with it. The
' state shared by all of it is _actTournament, with _tournamentList holding every opened
' tournament and _printHandler following the current settings. The _loading flag is raised
' whenever the code itself fills grid cells, so that dgvSpielerListe_CellValueChanged treats those
' writes as no user edit. Loading must go in a fixed order: version conversion, settings, players
' and teams, pools, then rounds and games, because games resolve their players by id.
Imports Turnierverwaltung_OBREREX.userStrings
Imports System.IO
Imports System.Xml

Partial Public Class MainForm
    Inherits System.Windows.Forms.Form


#Region "Turnier"
    ''' <summary>
    ''' Nothing changes unless the dialog returns OK, so a cancelled dialog leaves the current
    ''' tournament and its grids untouched.
    ''' </summary>
    Private Sub newTournament()
        Dim dlg As New DialogNewTournament(_translator, New clTournamentSettingsContainer(Me))
        dlg.ShowDialog()

        If dlg.DialogResult = Windows.Forms.DialogResult.OK Then
            ' The new tournament gets fresh player, round and dummy objects; the dummy team is
            ' sized from the team size chosen in the dialog.
            _actTournament = New clTournament()
            _actTournament.playerlist = New ArrayList()
            _actTournament.roundlist = New clRoundContainer(_translator)
            _actTournament.dummyPlayer = New clDummyPlayer(_armyListBookContainer, _translator)
            _actTournament.dummyTeam = New clDummyTeam(dlg.teamSize, _translator)

            ' Just to make sure the lists are empty
            dgvSpielerListe.Rows.Clear()
            dgvShowRound.Rows.Clear()
            dgvShowResults.Rows.Clear()

            ' Settings are stored before the print handler and pool manager are built below,
            ' because both take them from the tournament.
            _actTournament.settings = dlg.tournamentSettings

            ' An empty file name makes saveTournament write nothing until getFileName has set a
            ' name.
            _actTournament.fileName = "" ' to prevent saving over the last tournament

            _printHandler = New clPrintHandler(_translator, _actTournament.settings)

            _actTournament.tournamentName = dlg.tournamentName
            If _translator IsNot Nothing Then
                Me.Text = _translator.getTranslation(userStrings.appTitel) + " " + _actTournament.tournamentName
            Else
                Me.Text = "OBREREX-Turnierverwaltung " + _actTournament.tournamentName
            End If

            If _printHandler Is Nothing Then
                _printHandler = New clPrintHandler(_translator, _actTournament.settings)
            Else
                _printHandler.settings = _actTournament.settings
            End If
            _printHandler.tournamentName = dlg.tournamentName

            ' The pool manager is given the tournament's general player list and general dummy,
            ' and it is built only after the settings it also takes.
            _actTournament.poolManager = New clPoolManager(_actTournament.generalPlayerList, _actTournament.settings, _actTournament.generalDummy)

            ' mark project as not saved
            _actTournament.dirty = True
            ' The new tournament is marked unsaved and joins _tournamentList beside the
            ' tournaments already open.
            _tournamentList.Add(_actTournament)

            ' The GUI is first adjusted to the settings and enabled, and only then filled; pool
            ' selection is switched off because a new tournament starts without extra pools.
            adoptGui2Settings()
            enableGui()
            showTournament()
            disablePoolSelection()
            anounceTournamentNameChange()
        End If
    End Sub

    Private Sub NeuesTurnierToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles NeuesTurnierToolStripMenuItem.Click
        ' create a new tournament
        newTournament()
    End Sub

    ''' <summary>
    ''' Writes the whole tournament as one UTF-8 XML document with the root OBREREX-Turnier. Inside
    ''' it come the name, the settings, the player list, the team list in team events only, the
    ''' round list and finally whatever the pool manager writes. loadTournament finds these parts by
    ''' tag name and reads the team list under the same teamEvent setting. With an empty fileName
    ''' nothing is written and dirty stays as it was.
    ''' </summary>
    Private Sub saveTournament()
        Dim player As clPlayer
        Dim playerList As ArrayList
        Dim xmlwriter As XmlTextWriter
        Dim team As clTeam
        Dim teamList As ArrayList

        ' ArrayList.Clone makes a shallow copy, so the loop below walks its own list while the
        ' player objects stay shared.
        playerList = _actTournament.playerlist.Clone()

        If _actTournament.fileName <> "" Then

            Try
                xmlwriter = New XmlTextWriter(_actTournament.fileName, System.Text.Encoding.UTF8)
            Catch ex As Exception
                ' If the writer cannot be created, for example because the path cannot be opened,
                ' the user is asked for another name and one more attempt is made.
                getFileName()
                xmlwriter = New XmlTextWriter(_actTournament.fileName, System.Text.Encoding.UTF8)
            End Try

            With xmlwriter
                ' WriteStartDocument(True) marks the document as standalone in the XML
                ' declaration.
                .WriteStartDocument(True)
                .WriteStartElement("OBREREX-Turnier")
                .WriteStartAttribute("Version")
                ' The loader converts anything below docVersion. Raising it means adding a
                ' matching conversion step in convertDocVersion.
                .WriteValue(docVersion) ' Document-Format-Version
                .WriteEndAttribute()

                .WriteStartElement("Turniername")
                .WriteValue(_actTournament.tournamentName)
                .WriteEndElement()

                .WriteStartElement("Einstellungen")
                _actTournament.settings.write2Xml(xmlwriter)
                .WriteEndElement()

                'Spielerliste speichern.
                .WriteStartElement("Spielerliste")
                For Each player In playerList
                    player.write2Xml(xmlwriter)
                Next
                .WriteEndElement()

                'Teamliste speichern.
                If _actTournament.settings.teamEvent Then
                    teamList = _actTournament.teamList.clone()
                    .WriteStartElement("Teamliste")
                    For Each team In teamList
                        team.write2Xml(xmlwriter)
                    Next
                    .WriteEndElement()
                End If

                .WriteStartElement("Rundenliste")
                _actTournament.roundlist.write2Xml(xmlwriter)
                .WriteEndElement()

                ' The pool manager writes its own elements straight under the root, with no
                ' wrapper element from this method.
                _actTournament.poolManager.write2Xml(xmlwriter)

                .WriteEndElement()
                .WriteEndDocument()
                .Close()
            End With

            ' dirty is cleared only after Close, once the document has been written out.
            _actTournament.dirty = False
        End If
    End Sub

    ''' <summary>
    ''' Asks for the file name. A cancelled dialog keeps the name the tournament had and returns
    ''' False.
    ''' </summary>
    Private Function getFileName() As Boolean
        Dim savedialog As New SaveFileDialog()
        savedialog.Filter = "XML-Dateien (*.xml)|*.xml|Alle Dateien (*.*)|*.*"
        ' Every character that is not a word character, dot, @ or hyphen is removed to suggest a
        ' name; for example "Spring Cup 2" becomes "SpringCup2.xml".
        savedialog.FileName = System.Text.RegularExpressions.Regex.Replace(_actTournament.tournamentName, "[^\w\.@-]", "") + ".xml"
        If savedialog.ShowDialog() <> DialogResult.OK Then Return False
        _actTournament.fileName = savedialog.FileName
        Return True
    End Function

    Private Sub SpeichernToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles SpeichernToolStripMenuItem.Click
        ' If the dialog is cancelled the name stays empty, and saveTournament then returns without
        ' writing anything.
        If _actTournament.fileName = "" Then getFileName()
        saveTournament()
    End Sub

    ''' <summary>
    ''' Looks an id up first in the player list and then in the team list, and returns the first
    ''' match or Nothing. For example, with players holding ids 1 to 5 and teams holding 6 to 8, id
    ''' 7 finds no player, then stops at the second team. If a player and a team shared an id, the
    ''' player would be returned.
    ''' </summary>
    Private Function getPlayerById(ByVal id As Integer) As clPlayerBase
        Dim i As Integer

        getPlayerById = Nothing

        ' search in playerlist
        i = 0
        ' The condition stops the walk as soon as the function result is set, so only the first
        ' match is kept.
        While i < _actTournament.playerlist.Count And getPlayerById Is Nothing

            If CType(_actTournament.playerlist(i), clPlayerBase).id = id Then
                getPlayerById = _actTournament.playerlist(i)
            End If
            i += 1

        End While

        If getPlayerById Is Nothing Then
            ' search in teamlist
            i = 0
            While i < _actTournament.teamList.Count And getPlayerById Is Nothing

                If CType(_actTournament.teamList(i), clPlayerBase).id = id Then
                    getPlayerById = _actTournament.teamList(i)
                End If
                i += 1

            End While
        End If
    End Function

    ''' <summary>
    ''' Fills every tab from _actTournament. _loading is held up the whole time, so the cell writes
    ''' made by showPlayers and the other fill methods are not taken as user edits.
    ''' </summary>
    Private Sub showTournament()
        ' Checking if there _actTournament is Nothing prevents Controls from being set if
        ' a different event gets loaded and _actTournament isn't filled yet.
        ' --------------------------------------------------------------------------------
        If _actTournament IsNot Nothing Then
            _loading = True
            ' Make sure the selections are disabled
            adoptGui2Settings()

            lblTournamentName.Text = _actTournament.tournamentName

            If _translator IsNot Nothing Then
                Me.Text = _translator.getTranslation(userStrings.appTitel) + " " + _actTournament.tournamentName
            Else
                Me.Text = "OBREREX-Turnierverwaltung " + _actTournament.tournamentName
            End If

            showPlayers()
            ' Both the round tab and the result tab reopen the rounds the tournament last had
            ' selected.
            showRound(_actTournament.shownRound)
            showResultRound(_actTournament.shownResultRound)
            showTeamVerwaltung()

            ' Pool selection is offered only when there are at least two pools.
            If _actTournament.poolManager.poolCount > 1 Then
                enablePoolSelection()
            Else
                disablePoolSelection()
            End If

            ' Each scroll bar maximum is at least 1, so it stays a usable range even when there
            ' are no rounds or pools yet.
            scrollBarSelectRound.Maximum = Math.Max(_actTournament.roundlist.roundCount, 1)
            scrollBarSelectRound.Value = _actTournament.shownRound
            scrollBarSelectRound.Enabled = True
            ScrollBarSelectResultRound.Maximum = Math.Max(_actTournament.roundlist.roundCount, 1)
            ScrollBarSelectResultRound.Value = _actTournament.shownResultRound
            ScrollBarSelectResultRound.Enabled = True

            ScrollBarSelectPool.Maximum = Math.Max(_actTournament.poolManager.poolCount, 1)
            ScrollBarSelectPool.Value = _actTournament.shownPool
            txtPoolName.Text = _actTournament.poolManager.getPoolNameByNumber(_actTournament.shownPool)
            ' _loading is cleared only after showPool, the last method that fills a grid.
            showPool(_actTournament.shownPool)
            _loading = False
            _armyListSelector.tournamentSettings = _actTournament.settings

        End If

    End Sub

    ''' <summary>
    ''' Shows a file dialog that starts in the current working directory, and loads the chosen file
    ''' only when the dialog returns OK.
    ''' </summary>
    Private Sub loadTournament()

        Dim opendialog As New OpenFileDialog()
        Dim dialogresult As DialogResult

        opendialog.Filter = "XML-Dateien (*.xml)|*.xml|Alle Dateien (*.*)|*.*"
        opendialog.InitialDirectory = System.Environment.CurrentDirectory
        dialogresult = opendialog.ShowDialog()

        If dialogresult = Windows.Forms.DialogResult.OK Then

            loadTournament(opendialog.FileName)

        End If
    End Sub

    ''' <summary>
    ''' Builds a new tournament from an XML file. It is added to _tournamentList at once, and any
    ''' exception anywhere in the parse takes it out again and brings back the tournament that was
    ''' active before. Games are read last because they find their players and teams through
    ''' getPlayerById, so the player and team lists must be complete first.
    ''' </summary>
    Private Sub loadTournament(ByVal fileName As String)
        Dim game As clGame
        Dim whitePlayer As clPlayer
        Dim blackPlayer As clPlayer
        Dim teamGame As clTeamGame
        Dim dummyGame As clDummyGame
        Dim playerID As Integer
        Dim teamWhite As clTeam
        Dim teamBlack As clTeam
        Dim version As Integer = 0
        Dim elemList As XmlNodeList
        Dim elem As XmlNode
        Dim errormsg As String = ""
        Dim xmldoc As XmlDocument
        ' The previous tournament is kept so the catch block can restore it.
        Dim previousTournament As clTournament = _actTournament
        Dim team As clTeam
        Dim roundGameContainer As clRoundGameContainer
        Dim node As XmlElement
        Dim roundList As XmlNodeList
        Dim roundNode As XmlNode

        ' _loading stays up through the whole load and is cleared after the Try, whether the load
        ' worked or not.
        _loading = True

        Try
            _actTournament = New clTournament()
            _tournamentList.Add(_actTournament)
            _actTournament.fileName = fileName
            _actTournament.playerlist.Clear()
            _actTournament.roundlist = New clRoundContainer(_translator)

            xmldoc = New XmlDocument
            ' With no resolver, the document loads without fetching any external DTD or entity it
            ' refers to.
            xmldoc.XmlResolver = Nothing
            xmldoc.Load(_actTournament.fileName)

            ' Get Version
            elemList = xmldoc.GetElementsByTagName("OBREREX-Turnier")
            elem = elemList.Item(0)
            elem = elem.Attributes("Version")
            ' XmlConvert.ToInt32 throws on a value that is not an integer, which ends the load
            ' through the catch block.
            If elem IsNot Nothing Then version = XmlConvert.ToInt32(elem.Value)
            ' A file without a Version attribute counts as version 0. Anything below docVersion
            ' is rewritten in memory before parsing, and the file on disk is left unchanged.
            If version < docVersion Then
                convertDocVersion(xmldoc, version)
            End If

            ' Get tournament-name.
            elemList = xmldoc.GetElementsByTagName("Turniername")
            elem = elemList.Item(0)
            ' This title is set without translation; showTournament at the end of the load sets
            ' the translated one.
            Me.Text = "OBREREX-Turnierverwaltung: " + elem.InnerText
            _actTournament.tournamentName = elem.InnerText

            ' Get the tournament-settings.
            elemList = xmldoc.GetElementsByTagName("Einstellungen")
            ' A file without Einstellungen gets default settings, built the same way as the ones
            ' newTournament hands to its dialog.
            If elemList.Count = 0 Then

                ' This only happens, if a file was loaded, that was produced by a
                ' Beta-version of this Programm. The following code is for downwards compatibility...
                ' -----------------------------------------------------------------------------------
                _actTournament.settings = New clTournamentSettingsContainer(Me)

            Else

                elem = elemList.Item(0)
                _actTournament.settings = New clTournamentSettingsContainer(elem, Me)

            End If

            _actTournament.dummyPlayer = New clDummyPlayer(_armyListBookContainer, _translator)
            ' The dummy team needs the team size, so it can only be built once the settings have
            ' been read.
            _actTournament.dummyTeam = New clDummyTeam(_actTournament.settings.teamSize, _translator)

            ' Read playerlist from file.
            dgvSpielerListe.SuspendLayout()
            dgvSpielerListe.Rows.Clear()

            elemList = xmldoc.GetElementsByTagName("Spielerliste")
            elem = elemList.Item(0)
            ' Assigning to an XmlElement variable gives access to GetElementsByTagName, which
            ' searches only inside Spielerliste.
            node = elem
            elemList = node.GetElementsByTagName("Spieler")
            For Each elem In elemList
                whitePlayer = New clPlayer(_armyListBookContainer, elem)
                _actTournament.playerlist.Add(whitePlayer)
                ' maxID is raised to the highest loaded player id, and the team loop below goes on
                ' raising it, so getNextID never gives out an id already in the file.
                If whitePlayer.id > _actTournament.maxID Then _actTournament.maxID = whitePlayer.id
            Next
            dgvSpielerListe.ResumeLayout()

            ' Teams are read only in team events, matching what saveTournament writes; each clTeam
            ' is given the tournament itself.
            If _actTournament.settings.teamEvent Then
                elemList = xmldoc.GetElementsByTagName("Teamliste")
                elem = elemList.Item(0)
                node = elem  'used to get access to GetElementsByTagName
                elemList = node.GetElementsByTagName("Team")

                For Each elem In elemList

                    team = New clTeam(elem, _actTournament)
                    If team.id > _actTournament.maxID Then _actTournament.maxID = team.id

                Next
            End If

            ' Get pools.
            _actTournament.poolManager = New clPoolManager(xmldoc, _actTournament.generalPlayerList, _actTournament.settings, _actTournament.generalDummy)
            ' The pool manager reads its pools from the whole document and works on the player
            ' list that is already loaded.
            If _actTournament.poolManager.poolCount > 1 Then
                enablePoolSelection()
            Else
                disablePoolSelection()
            End If


            ' Build RoundContainer
            roundList = xmldoc.GetElementsByTagName("Rundenspiele")

            ' Rounds written as Rundenspiele nodes are created first, so games that follow can be
            ' put into rounds that already exist.
            For Each roundNode In roundList

                roundGameContainer = _actTournament.roundlist.createNewRound(roundNode)

            Next

            'Read Teamgames from file
            elemList = xmldoc.GetElementsByTagName("TeamSpiel")
            ' Team games look up both sides by id. If the game's round number is higher than the
            ' current round count, a round is created; otherwise the existing round is fetched.
            ' For example, with two rounds a game of round 3 creates round 3, and a game of round
            ' 2 is added to round 2.
            For Each elem In elemList

                playerID = getValueFromSingleXmlNode(elem, "Spieler1ID")
                teamWhite = getPlayerById(playerID)

                playerID = getValueFromSingleXmlNode(elem, "Spieler2ID")
                teamBlack = getPlayerById(playerID)

                teamGame = New clTeamGame(elem, teamWhite, teamBlack, _actTournament.settings)

                If _actTournament.roundlist.roundCount < teamGame.round Then

                    roundGameContainer = _actTournament.roundlist.createNewRound(teamGame.round)

                Else

                    roundGameContainer = _actTournament.roundlist.getRound(teamGame.round)

                End If

                roundGameContainer.addGame(teamGame)

            Next

            'Read team bye games from file; createNewRound finds the round or makes it
            For Each elem In xmldoc.GetElementsByTagName("DummyTeamSpiel")
                playerID = getValueFromSingleXmlNode(elem, "Spieler1ID")
                teamWhite = getPlayerById(playerID)
                teamGame = New clDummyTeamGame(elem, teamWhite, _actTournament.dummyTeam, _actTournament.settings)
                _actTournament.roundlist.createNewRound(teamGame.round).addGame(teamGame)
            Next

            'Read Games from file
            elemList = xmldoc.GetElementsByTagName("Spiel")
            For Each elem In elemList

                ' Spiel elements nested in a TeamSpiel are skipped here, so they are not added to
                ' a round as games of their own.
                If elem.ParentNode.Name <> "TeamSpiel" Then

                    playerID = getValueFromSingleXmlNode(elem, "Spieler1ID")
                    whitePlayer = getPlayerById(playerID)

                    playerID = getValueFromSingleXmlNode(elem, "Spieler2ID")
                    blackPlayer = getPlayerById(playerID)

                    game = New clGame(elem, whitePlayer, blackPlayer, _actTournament.settings)

                    If _actTournament.roundlist.roundCount < game.round Then

                        roundGameContainer = _actTournament.roundlist.createNewRound(game.round)

                    Else

                        roundGameContainer = _actTournament.roundlist.getRound(game.round)

                    End If

                    roundGameContainer.addGame(game)
                End If
            Next

            'Read DummyGames from file
            elemList = xmldoc.GetElementsByTagName("DummySpiel")
            ' Bye games pair the player with the tournament's dummy player; each one also keeps a
            ' reference to the round container it was added to.
            For Each elem In elemList

                playerID = getValueFromSingleXmlNode(elem, "Spieler1ID")
                whitePlayer = getPlayerById(playerID)

                dummyGame = New clDummyGame(elem, whitePlayer, _actTournament.dummyPlayer, _actTournament.settings)

                If _actTournament.roundlist.roundCount < dummyGame.round Then

                    roundGameContainer = _actTournament.roundlist.createNewRound(dummyGame.round)

                Else

                    roundGameContainer = _actTournament.roundlist.getRound(dummyGame.round)

                End If

                roundGameContainer.addGame(dummyGame)

                dummyGame.roundGameContainer = roundGameContainer

            Next

            ' With at least one round loaded, both round scroll bars start at round 1 and the
            ' round editing controls are switched on.
            If _actTournament.roundlist.roundCount > 0 Then

                scrollBarSelectRound.Maximum = _actTournament.roundlist.roundCount
                scrollBarSelectRound.Value = 1
                scrollBarSelectRound.Enabled = True
                ScrollBarSelectResultRound.Maximum = _actTournament.roundlist.roundCount
                ScrollBarSelectResultRound.Value = 1
                ScrollBarSelectResultRound.Enabled = True

                btnDeleteRound.Enabled = True
                btnAllowEditRound.Enabled = True
                dgvShowRound.Enabled = True

            End If

            ' The print handler is kept across tournaments and only gets the new settings and
            ' name.
            If _printHandler Is Nothing Then
                _printHandler = New clPrintHandler(_translator, _actTournament.settings)
            Else
                _printHandler.settings = _actTournament.settings
            End If

            _printHandler.tournamentName = _actTournament.tournamentName

            'sets the effective altitude in pooldistance at maximum level
            If _actTournament.poolManager.maxAltDistance > 0 Then
                ' A positive maximum distance from the pool manager switches on the British-system
                ' controls and shows that value; otherwise they are switched off and reset to 1.
                nudMaxAltDistance.Value = _actTournament.poolManager.maxAltDistance
                nudMaxAltDistance.Enabled = True
                lblMaxAltDistance.Enabled = True
                cBxBritishSystem.Checked = True
            Else
                nudMaxAltDistance.Value = 1
                nudMaxAltDistance.Enabled = False
                lblMaxAltDistance.Enabled = False
                cBxBritishSystem.Checked = False
            End If

            ' With several pools, pool 1 is the one shown first.
            If _actTournament.poolManager.poolCount > 1 Then
                _actTournament.shownPool = 1
            End If

            enableGui()
            ' dirty is cleared only after the whole file has been read, even though filling the
            ' grids set values along the way.
            _actTournament.dirty = False
            showTournament()
            anounceTournamentNameChange()

        Catch ex As Exception
            ' The failed tournament leaves the list and the previous one is shown again; if the
            ' translator gives no text, a German default message is used.
            _tournamentList.Remove(_actTournament)
            _actTournament = previousTournament
            showTournament()
            If _translator IsNot Nothing Then errormsg = _translator.getTranslation(userStrings.messageErrorWhileLoading)
            If errormsg = "" Then errormsg = "Fehler beim Laden der Datei."
            MsgBox(errormsg)
        End Try
        _loading = False

    End Sub

    Private Sub TurnierLadenToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles TurnierLadenToolStripMenuItem.Click

        loadTournament()

    End Sub

    ''' <summary>
    ''' Rewrites a version 0 document in memory into the current format; other version numbers pass
    ''' through unchanged. Each assignment to InnerXml parses the whole document again.
    ''' </summary>
    Private Sub convertDocVersion(ByVal xmldoc As XmlDocument, ByVal version As Integer)

        If version = 0 Then

            ' convert text-boolean values to xml-boolean value
            ' Only whole element values are rewritten, so names keep their text and commas.
            xmldoc.InnerXml = System.Text.RegularExpressions.Regex.Replace(xmldoc.InnerXml, ">Wahr<", ">true<")
            xmldoc.InnerXml = System.Text.RegularExpressions.Regex.Replace(xmldoc.InnerXml, ">Falsch<", ">false<")

            ' A number with a decimal comma that forms a whole element value gets a decimal point,
            ' so "<x>-3,5</x>" becomes "<x>-3.5</x>"; text with any other characters around the
            ' comma is left alone.
            xmldoc.InnerXml = System.Text.RegularExpressions.Regex.Replace(xmldoc.InnerXml, ">(-?\d+),(\d+)<", ">$1.$2<")

        End If
    End Sub

    Private Sub SpeichernUnterToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles SpeichernUnterToolStripMenuItem.Click

        ' Save As writes only when a file name was chosen, and the new name then stays on the
        ' tournament.
        If getFileName() Then saveTournament()

    End Sub

#End Region
#Region "Playertab"
    ''' <summary>
    ''' Copies an edited row of the player grid into the clPlayer kept in the row's Tag. A row with
    ''' no Tag is the new-row line, so a player is created, tagged and given the next id. Each field
    ''' is read in its own Try, and a missing or unreadable value falls back to an empty string or
    ''' 0.
    ''' </summary>
    Private Sub dgvSpielerListe_CellValueChanged(sender As Object, e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgvSpielerListe.CellValueChanged

        Dim player As clPlayer
        Dim armyYear As Integer
        Dim armyBC As Boolean

        ' While _loading is up the cell was written by code, not by the user, so the handler does
        ' nothing.
        If Not _loading Then

            player = dgvSpielerListe.Rows(e.RowIndex).Tag
            If player Is Nothing Then
                'an existing player was not changed. Instead a new player was created
                'by inserting new values in the last Row of dgvSpielerListe (Playerlist-Tab)
                player = New clPlayer(_armyListBookContainer)
                ' In team events a new player is not added to the pool manager.
                _actTournament.playerlist.Add(player)
                If Not _actTournament.settings.teamEvent Then
                    _actTournament.poolManager.addPlayer(player)
                End If
                dgvSpielerListe.Rows(e.RowIndex).Tag = player
                player.id = getNextID()
                ' Mono stores the first value of a new row only after this handler, so the row
                ' is read once more when the edit is done.
                BeginInvoke(New MethodInvoker(Sub() dgvSpielerListe_CellValueChanged(sender, e)))
            End If

            Try
                player.name = dgvSpielerListe.Rows(e.RowIndex).Cells(playerListColumn.name).Value.ToString
            Catch ex As Exception
                player.name = ""
            End Try

            Try
                player.firstname = dgvSpielerListe.Rows(e.RowIndex).Cells(playerListColumn.firstName).Value.ToString
            Catch ex As Exception
                player.firstname = ""
            End Try

            Try
                player.army = dgvSpielerListe.Rows(e.RowIndex).Cells(playerListColumn.army).Value.ToString
            Catch ex As Exception
                player.army = ""
            End Try

            ' _loading is raised before the cells are written back below, so those writes do not
            ' start this handler again.
            _loading = True
            Try

                ' Year and BC are set together through setArmyYear; a year that cannot be
                ' converted to an integer sets year 0 and clears the BC cell.
                armyYear = dgvSpielerListe.Rows(e.RowIndex).Cells(playerListColumn.year).Value.ToString
                armyBC = dgvSpielerListe.Rows(e.RowIndex).Cells(playerListColumn.bc).Value
                player.setArmyYear(armyYear, armyBC)
            Catch ex As Exception
                player.setArmyYear(0, False)
                dgvSpielerListe.Rows(e.RowIndex).Cells(playerListColumn.bc).Value = False
            End Try

            Try
                player.bg_number = dgvSpielerListe.Rows(e.RowIndex).Cells(playerListColumn.bgnumber).Value.ToString
            Catch ex As Exception
                player.bg_number = 0
                dgvSpielerListe.Rows(e.RowIndex).Cells(playerListColumn.bgnumber).Value = player.bg_number
            End Try

            Try
                player.bonusMalus = dgvSpielerListe.Rows(e.RowIndex).Cells(playerListColumn.bonusMalus).Value.ToString
            Catch ex As Exception
                player.bonusMalus = 0
                dgvSpielerListe.Rows(e.RowIndex).Cells(playerListColumn.bonusMalus).Value = player.bonusMalus
            End Try

            ' The army cell is marked yellow while the player's armyListNumber is 0, the same rule
            ' showPlayers uses.
            If player.armyListNumber = 0 Then
                dgvSpielerListe.Rows(e.RowIndex).Cells(playerListColumn.army).Style.BackColor = Color.Yellow
            Else
                dgvSpielerListe.Rows(e.RowIndex).Cells(playerListColumn.army).Style.BackColor = Color.White
            End If

            ' The epoch cell is filled from the player after the army and year were set, so it
            ' matches the new values.
            dgvSpielerListe.Rows(e.RowIndex).Cells(playerListColumn.epoche).Value = player.epoche
            ' Games and the bye-game grid are refreshed so they show the edited player data.
            _actTournament.roundlist.announceChangeToGames()
            refreshDummyGamesInGrid()
            _loading = False
            _actTournament.dirty = True

        End If
    End Sub

    ''' <summary>
    ''' Raises maxID and returns it, so for example maxID 12 gives 13. Ids keep increasing and come
    ''' after every player and team id loaded from the file.
    ''' </summary>
    Private Function getNextID() As Integer

        _actTournament.maxID += 1
        Return _actTournament.maxID

    End Function
#End Region
#Region "Roundtab"
    ''' <summary>
    ''' Moves both round scroll bars to the last round and enables the round controls; the results
    ''' view switches over only when this is the first round.
    ''' </summary>
    Private Sub addRound()
        ' called when new round is created.

        scrollBarSelectRound.Maximum = _actTournament.roundlist.roundCount
        scrollBarSelectRound.Value = _actTournament.roundlist.roundCount
        scrollBarSelectRound.Enabled = True
        ScrollBarSelectResultRound.Maximum = _actTournament.roundlist.roundCount
        ScrollBarSelectResultRound.Value = _actTournament.roundlist.roundCount
        ScrollBarSelectResultRound.Enabled = True
        dgvShowRound.Enabled = True
        btnDeleteRound.Enabled = True
        btnAllowEditRound.Enabled = True

        showRound(_actTournament.roundlist.roundCount)

        If _actTournament.roundlist.roundCount = 1 Then
            ' Automatically show results, if first round was created.
            showResultRound(_actTournament.roundlist.roundCount)
        End If

    End Sub

    ''' <summary>
    ''' Works out which grid row the army list was dropped on, then writes the list into that row
    ''' and into the row's player. Any other kind of dragged data is ignored, even though DragEnter
    ''' accepts every drag.
    ''' </summary>
    Private Sub dgvSpielerListe_DragDrop(sender As Object, e As System.Windows.Forms.DragEventArgs) Handles dgvSpielerListe.DragDrop

        ' This method is connected to the dragDrop-Event of the dgvSpielerListe and pastes a armylist, if one of them is dropped on the playerlist.
        ' -----------------------------------------------------------------------------------------------------------------------------------------

        ' Variables needed to get the relative location and to find out in which row the armylist was dropped.
        Dim armylist As clArmyList
        Dim row As Integer = 0
        ' The walk starts from the bottom edge of row 0.
        Dim actBottom As Integer = dgvSpielerListe.GetRowDisplayRectangle(row, True).Location.Y
        Dim actHeight As Integer = dgvSpielerListe.GetRowDisplayRectangle(row, True).Height
        Dim dataGridBottom As Integer = actBottom + actHeight

        ' These variables are needed to calcutate the relative Location of dgvSpielerList and to keep track of actual Locations and Heights.
        ' --------------------------------------------------------------------------------------------------------------------------------------------------
        Dim yPos As Integer
        ' e.Y is in screen coordinates. Less the grid's top on the screen it is a position in the
        ' grid, as GetRowDisplayRectangle gives the rows (header included).
        yPos = dgvSpielerListe.PointToScreen(Point.Empty).Y
        ' --------------------------------------------------------------------------------------------------------------------------------------------------

        Dim obj = e.Data.GetData(GetType(clArmyList))

        If TypeOf obj Is clArmyList Then

            ' Make sure the object-type is correct
            armylist = CType(obj, clArmyList)

            ' Identify the correct row.
            ' -------------------------
            row = 0
            ' Rows are walked until the bottom of the current row lies below the drop point, which
            ' gives the row under the cursor. A drop below the last row stops at the last row.
            While dataGridBottom < e.Y - yPos And row < dgvSpielerListe.Rows.Count - 1
                ' For example, with the grid's top at screen y 200 and a drop at y 290, the drop
                ' point is 90; with rows 22 pixels high from y 23, the rows end at 45, 67, 89 and
                ' 111, so row 3 is chosen.
                row += 1
                actBottom = dgvSpielerListe.GetRowDisplayRectangle(row, True).Location.Y
                actHeight = dgvSpielerListe.GetRowDisplayRectangle(row, True).Height
                dataGridBottom = actBottom + actHeight
            End While
            ' The new-row line holds no player yet and takes no list.
            If dgvSpielerListe.Rows(row).Tag Is Nothing Then Exit Sub

            ' paste armylist in playerlist and repaint cellcolor if necessary
            _loading = True
            ' _loading keeps these cell writes from starting CellValueChanged, which would read
            ' the row again.
            dgvSpielerListe.Rows(row).Cells(playerListColumn.army).Value = armylist.ToString

            dgvSpielerListe.Rows(row).Cells(playerListColumn.epoche).Value = armylist.book.epoche

            dgvSpielerListe.Rows(row).Cells(playerListColumn.army).Style.BackColor = Color.White
            ' The player gets the list object directly, and the army cell loses its yellow mark
            ' because a list is now set.
            CType(dgvSpielerListe.Rows(row).Tag, clPlayer).armyListObject = armylist
            _loading = False
        End If
    End Sub

    ''' <summary>
    ''' Puts the selector button back to its standard style and hides the army list selector.
    ''' </summary>
    Public Sub armySelectorClosed()

        btnShowArmySelector.FlatStyle = Windows.Forms.FlatStyle.Standard
        _armyListSelector.Visible = False

    End Sub

    Private Sub dgvSpielerListe_DragEnter(sender As Object, e As System.Windows.Forms.DragEventArgs) Handles dgvSpielerListe.DragEnter

        ' Every drag is shown as a copy; DragDrop checks the type of the data.
        e.Effect = Windows.Forms.DragDropEffects.Copy

    End Sub

    ''' <summary>
    ''' Mono's DataGridView removes the selected rows on Delete without raising UserDeletingRow, so
    ''' there the grids' UserDeletingRow handlers run from KeyDown, before the rows go; a row whose
    ''' deletion they cancel is deselected and stays.
    ''' </summary>
    Private Sub dgv_KeyDown(sender As Object, e As KeyEventArgs) Handles dgvSpielerListe.KeyDown, dgvShowRound.KeyDown, dgvTeams.KeyDown
        ' The Or operators test all three conditions; the handler goes on only for the Delete key,
        ' a grid that allows row deletion, and a run under Mono.
        Dim grid As DataGridView = CType(sender, DataGridView)
        If e.KeyCode <> Keys.Delete Or Not grid.AllowUserToDeleteRows Or Type.GetType("Mono.Runtime") Is Nothing Then Exit Sub
        ' The selection is copied to a list first because deselecting rows inside the loop changes
        ' SelectedRows.
        For Each row As DataGridViewRow In grid.SelectedRows.Cast(Of DataGridViewRow).ToList()
            If row.IsNewRow Then Continue For
            Dim args As New DataGridViewRowCancelEventArgs(row)
            If grid Is dgvSpielerListe Then dgvSpielerListe_UserDeletingRow(grid, args)
            If grid Is dgvShowRound Then dgvShowRound_UserDeletingRow(grid, args)
            If grid Is dgvTeams Then dgvTeams_UserDeletingRow(grid, args)
            ' A row whose deletion was cancelled is deselected so the grid's own Delete handling
            ' leaves it in place.
            If args.Cancel Then row.Selected = False
        Next
    End Sub

    ''' <summary>
    ''' Refuses to delete a player who already has games (gameNumber above 0). Otherwise the player
    ''' is removed from both the player list and the pool manager, and the tournament is marked
    ''' unsaved. Any exception cancels the deletion and shows a failure message, with German default
    ''' texts when no translation is available.
    ''' </summary>
    Private Sub dgvSpielerListe_UserDeletingRow(sender As Object, e As System.Windows.Forms.DataGridViewRowCancelEventArgs) Handles dgvSpielerListe.UserDeletingRow

        Dim player As clPlayer
        Dim errMsg As String = ""

        Try

            player = e.Row.Tag
            If player.gameNumber > 0 Then

                If _translator IsNot Nothing Then
                    errMsg = _translator.getTranslation(userStrings.messagePlayerNotDeletable)
                End If

                If errMsg = "" Then
                    MsgBox("Dieser Spieler kann nicht gelöscht werden," + Environment.NewLine + "da für ihn bereits Spiele eingetragen wurden.")
                Else
                    MsgBox(errMsg)
                End If
                e.Cancel = True

            Else
                _actTournament.playerlist.Remove(player)
                _actTournament.poolManager.deletePlayer(player)
                _actTournament.dirty = True
            End If

        Catch ex As Exception
            e.Cancel = True

            If _translator IsNot Nothing Then
                errMsg = _translator.getTranslation(userStrings.messagePlayerDeletingFailed)
            End If

            If errMsg = "" Then
                MsgBox("Löschen fehlgeschlagen.")
            Else
                MsgBox(errMsg)
            End If

        End Try

    End Sub

    ''' <summary>
    ''' Rebuilds the player grid from the player list and sets each row's Tag to its player, the
    ''' link CellValueChanged, DragDrop and UserDeletingRow work through. The cell writes here go
    ''' through CellValueChanged, so callers must have _loading raised, as showTournament does.
    ''' </summary>
    Private Sub showPlayers()

        Dim row As Integer = 0
        Dim player As clPlayer

        If _actTournament IsNot Nothing Then
            dgvSpielerListe.SuspendLayout()
            dgvSpielerListe.Rows.Clear()
            For Each player In _actTournament.playerlist
                row = dgvSpielerListe.Rows.Add()
                dgvSpielerListe.Rows(row).Tag = player
                dgvSpielerListe.Rows(row).Cells(playerListColumn.name).Value = player.name
                dgvSpielerListe.Rows(row).Cells(playerListColumn.firstName).Value = player.firstname
                dgvSpielerListe.Rows(row).Cells(playerListColumn.army).Value = player.army
                dgvSpielerListe.Rows(row).Cells(playerListColumn.year).Value = player.armyYear
                dgvSpielerListe.Rows(row).Cells(playerListColumn.bc).Value = player.armyBC
                dgvSpielerListe.Rows(row).Cells(playerListColumn.bgnumber).Value = player.bg_number
                dgvSpielerListe.Rows(row).Cells(playerListColumn.bonusMalus).Value = player.bonusMalus

                ' The army cell is marked yellow while armyListNumber is 0 and white otherwise,
                ' the same rule the edit handler uses.
                If player.armyListNumber = 0 Then
                    dgvSpielerListe.Rows(row).Cells(playerListColumn.army).Style.BackColor = Color.Yellow
                Else
                    dgvSpielerListe.Rows(row).Cells(playerListColumn.army).Style.BackColor = Color.White
                End If

                dgvSpielerListe.Rows(row).Cells(playerListColumn.epoche).Value = player.epoche

            Next
            dgvSpielerListe.ResumeLayout()
        End If

    End Sub

#End Region

End Class
