Partial Class MainForm
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(MainForm))
        Dim DataGridViewCellStyle19 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle25 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle21 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle26 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle27 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle28 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle4 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle23 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle9 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle7 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle8 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle10 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle11 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle12 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle13 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle14 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle15 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle16 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle17 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle18 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle5 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle6 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle20 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle29 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle30 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle33 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle34 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle31 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle35 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle36 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle38 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle32 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.MenuStrip1 = New System.Windows.Forms.MenuStrip()
        Me.ToolStripMenuItemDatei = New System.Windows.Forms.ToolStripMenuItem()
        Me.NeuesTurnierToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.TurnierLadenToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SpeichernToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SpeichernUnterToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SpielerdatenImportierenToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ExportierenToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SchließenToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.TurnierToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.RundeToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.NeuzufaelligToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ZufaelligMitPoolToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.HistorischToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.HistorischMitPoolToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.NeuSchweizerSystemToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SchweizerSystemMitPoolToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ManuellToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.RundeFüllenToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.FuellenZufaelligToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.FuellenZufaelligMitPoolToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.FuellenHistorischToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.FuellenHistorischMitPoolToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.FuellenSchweizerSystemToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.FuellenSchweizerSystemMitPoolToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.DruckenToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.AktuelleSeiteDruckenToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.NurPaarungenDruckenToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.DruckereinstellungenToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SpracheToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SpracheAuswaehlenToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.InfoToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.InfoToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.tabConMain = New System.Windows.Forms.TabControl()
        Me.TabPageSpieler = New System.Windows.Forms.TabPage()
        Me.SplitContainer2 = New System.Windows.Forms.SplitContainer()
        Me.btnShowArmySelector = New System.Windows.Forms.Button()
        Me.lblPlayerlistTitle = New System.Windows.Forms.Label()
        Me.dgvSpielerListe = New System.Windows.Forms.DataGridView()
        Me.PlayerName = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.PlayerFirstName = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.PlayerArmy = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.PlayerArmyYear = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.BC = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.Epoche = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.PlayerBGNumber = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.playerBonusMalus = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.TabPageTeamVerwaltung = New System.Windows.Forms.TabPage()
        Me.SplitContainerTeamPageMain = New System.Windows.Forms.SplitContainer()
        Me.lblTeamVerwaltung = New System.Windows.Forms.Label()
        Me.SplitContainer11 = New System.Windows.Forms.SplitContainer()
        Me.SplitContainer12 = New System.Windows.Forms.SplitContainer()
        Me.lblPeriodenNamen = New System.Windows.Forms.Label()
        Me.dgvPeriodNames = New System.Windows.Forms.DataGridView()
        Me.dgvColumnPeriodNumber = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.dgvColumnPeriodName = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.SplitContainer8 = New System.Windows.Forms.SplitContainer()
        Me.SplitContainer9 = New System.Windows.Forms.SplitContainer()
        Me.lblVerfuegbareSpieler = New System.Windows.Forms.Label()
        Me.dgvSpielerOhneTeam = New System.Windows.Forms.DataGridView()
        Me.SpielerOhneTeam = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.SplitContainer10 = New System.Windows.Forms.SplitContainer()
        Me.lblTeams = New System.Windows.Forms.Label()
        Me.dgvTeams = New System.Windows.Forms.DataGridView()
        Me.TeamName = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.TabPageRundenVerwaltung = New System.Windows.Forms.TabPage()
        Me.SplitContainer1 = New System.Windows.Forms.SplitContainer()
        Me.txtShowRoundName = New System.Windows.Forms.TextBox()
        Me.btnAddGame = New System.Windows.Forms.Button()
        Me.scrollBarSelectRound = New System.Windows.Forms.HScrollBar()
        Me.cmbAddPlayer2 = New System.Windows.Forms.ComboBox()
        Me.btnDeleteRound = New System.Windows.Forms.Button()
        Me.cmbAddPlayer1 = New System.Windows.Forms.ComboBox()
        Me.btnAllowEditRound = New System.Windows.Forms.Button()
        Me.imageListOpenClose = New System.Windows.Forms.ImageList(Me.components)
        Me.dgvShowRound = New System.Windows.Forms.DataGridView()
        Me.player1 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.player2 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.BGplayer1 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.BGplayer2 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.APplayer1 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.APplayer2 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.scorePlayer1 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.scorePlayer2 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Tisch = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.TabPageErgebnisse = New System.Windows.Forms.TabPage()
        Me.SplitContainer3 = New System.Windows.Forms.SplitContainer()
        Me.cBxSelectPeriod = New System.Windows.Forms.ComboBox()
        Me.ScrollBarSelectResultRound = New System.Windows.Forms.HScrollBar()
        Me.lblShowResultRound = New System.Windows.Forms.Label()
        Me.dgvShowResults = New System.Windows.Forms.DataGridView()
        Me.position = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.player = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.army = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.score = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.TabPagePools = New System.Windows.Forms.TabPage()
        Me.SplitContainer4 = New System.Windows.Forms.SplitContainer()
        Me.nudMaxAltDistance = New System.Windows.Forms.NumericUpDown()
        Me.lblMaxAltDistance = New System.Windows.Forms.Label()
        Me.cBxBritishSystem = New System.Windows.Forms.CheckBox()
        Me.lblWithOutPool = New System.Windows.Forms.Label()
        Me.btnDeletePool = New System.Windows.Forms.Button()
        Me.txtPoolName = New System.Windows.Forms.TextBox()
        Me.btnCreateNewPool = New System.Windows.Forms.Button()
        Me.ScrollBarSelectPool = New System.Windows.Forms.HScrollBar()
        Me.lblShowSelectedPool = New System.Windows.Forms.Label()
        Me.SplitContainer5 = New System.Windows.Forms.SplitContainer()
        Me.dgvSpielerOhnePool = New System.Windows.Forms.DataGridView()
        Me.Spieler = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.SplitContainer6 = New System.Windows.Forms.SplitContainer()
        Me.btnRemoveFromPool = New System.Windows.Forms.Button()
        Me.btnAddToPool = New System.Windows.Forms.Button()
        Me.dgvSpielerImPool = New System.Windows.Forms.DataGridView()
        Me.SpielerImPool = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.SplitContainer7 = New System.Windows.Forms.SplitContainer()
        Me.lblTournamentName = New System.Windows.Forms.Label()
        Me.MenuStrip1.SuspendLayout()
        Me.tabConMain.SuspendLayout()
        Me.TabPageSpieler.SuspendLayout()
        CType(Me.SplitContainer2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainer2.Panel1.SuspendLayout()
        Me.SplitContainer2.Panel2.SuspendLayout()
        Me.SplitContainer2.SuspendLayout()
        CType(Me.dgvSpielerListe, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabPageTeamVerwaltung.SuspendLayout()
        CType(Me.SplitContainerTeamPageMain, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainerTeamPageMain.Panel1.SuspendLayout()
        Me.SplitContainerTeamPageMain.Panel2.SuspendLayout()
        Me.SplitContainerTeamPageMain.SuspendLayout()
        CType(Me.SplitContainer11, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainer11.Panel1.SuspendLayout()
        Me.SplitContainer11.Panel2.SuspendLayout()
        Me.SplitContainer11.SuspendLayout()
        CType(Me.SplitContainer12, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainer12.Panel1.SuspendLayout()
        Me.SplitContainer12.Panel2.SuspendLayout()
        Me.SplitContainer12.SuspendLayout()
        CType(Me.dgvPeriodNames, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SplitContainer8, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainer8.Panel1.SuspendLayout()
        Me.SplitContainer8.Panel2.SuspendLayout()
        Me.SplitContainer8.SuspendLayout()
        CType(Me.SplitContainer9, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainer9.Panel1.SuspendLayout()
        Me.SplitContainer9.Panel2.SuspendLayout()
        Me.SplitContainer9.SuspendLayout()
        CType(Me.dgvSpielerOhneTeam, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SplitContainer10, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainer10.Panel1.SuspendLayout()
        Me.SplitContainer10.Panel2.SuspendLayout()
        Me.SplitContainer10.SuspendLayout()
        CType(Me.dgvTeams, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabPageRundenVerwaltung.SuspendLayout()
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainer1.Panel1.SuspendLayout()
        Me.SplitContainer1.Panel2.SuspendLayout()
        Me.SplitContainer1.SuspendLayout()
        CType(Me.dgvShowRound, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabPageErgebnisse.SuspendLayout()
        CType(Me.SplitContainer3, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainer3.Panel1.SuspendLayout()
        Me.SplitContainer3.Panel2.SuspendLayout()
        Me.SplitContainer3.SuspendLayout()
        CType(Me.dgvShowResults, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabPagePools.SuspendLayout()
        CType(Me.SplitContainer4, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainer4.Panel1.SuspendLayout()
        Me.SplitContainer4.Panel2.SuspendLayout()
        Me.SplitContainer4.SuspendLayout()
        CType(Me.nudMaxAltDistance, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SplitContainer5, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainer5.Panel1.SuspendLayout()
        Me.SplitContainer5.Panel2.SuspendLayout()
        Me.SplitContainer5.SuspendLayout()
        CType(Me.dgvSpielerOhnePool, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SplitContainer6, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainer6.Panel1.SuspendLayout()
        Me.SplitContainer6.Panel2.SuspendLayout()
        Me.SplitContainer6.SuspendLayout()
        CType(Me.dgvSpielerImPool, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SplitContainer7, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainer7.Panel1.SuspendLayout()
        Me.SplitContainer7.Panel2.SuspendLayout()
        Me.SplitContainer7.SuspendLayout()
        Me.SuspendLayout()
        '
        'MenuStrip1
        '
        Me.MenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripMenuItemDatei, Me.TurnierToolStripMenuItem, Me.RundeToolStripMenuItem, Me.RundeFüllenToolStripMenuItem, Me.DruckenToolStripMenuItem, Me.SpracheToolStripMenuItem, Me.InfoToolStripMenuItem})
        Me.MenuStrip1.Location = New System.Drawing.Point(0, 0)
        Me.MenuStrip1.Name = "MenuStrip1"
        Me.MenuStrip1.Size = New System.Drawing.Size(992, 24)
        Me.MenuStrip1.TabIndex = 0
        Me.MenuStrip1.Text = "MenuStrip1"
        '
        'ToolStripMenuItemDatei
        '
        Me.ToolStripMenuItemDatei.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.NeuesTurnierToolStripMenuItem, Me.TurnierLadenToolStripMenuItem, Me.SpeichernToolStripMenuItem, Me.SpeichernUnterToolStripMenuItem, Me.SpielerdatenImportierenToolStripMenuItem, Me.ExportierenToolStripMenuItem, Me.SchließenToolStripMenuItem})
        Me.ToolStripMenuItemDatei.Name = "ToolStripMenuItemDatei"
        Me.ToolStripMenuItemDatei.Size = New System.Drawing.Size(46, 20)
        Me.ToolStripMenuItemDatei.Text = "Datei"
        '
        'NeuesTurnierToolStripMenuItem
        '
        Me.NeuesTurnierToolStripMenuItem.Name = "NeuesTurnierToolStripMenuItem"
        Me.NeuesTurnierToolStripMenuItem.Size = New System.Drawing.Size(204, 22)
        Me.NeuesTurnierToolStripMenuItem.Text = "Neu"
        '
        'TurnierLadenToolStripMenuItem
        '
        Me.TurnierLadenToolStripMenuItem.Name = "TurnierLadenToolStripMenuItem"
        Me.TurnierLadenToolStripMenuItem.Size = New System.Drawing.Size(204, 22)
        Me.TurnierLadenToolStripMenuItem.Text = "Laden"
        '
        'SpeichernToolStripMenuItem
        '
        Me.SpeichernToolStripMenuItem.Enabled = False
        Me.SpeichernToolStripMenuItem.Name = "SpeichernToolStripMenuItem"
        Me.SpeichernToolStripMenuItem.Size = New System.Drawing.Size(204, 22)
        Me.SpeichernToolStripMenuItem.Text = "Speichern"
        '
        'SpeichernUnterToolStripMenuItem
        '
        Me.SpeichernUnterToolStripMenuItem.Enabled = False
        Me.SpeichernUnterToolStripMenuItem.Name = "SpeichernUnterToolStripMenuItem"
        Me.SpeichernUnterToolStripMenuItem.Size = New System.Drawing.Size(204, 22)
        Me.SpeichernUnterToolStripMenuItem.Text = "Speichern unter"
        '
        'SpielerdatenImportierenToolStripMenuItem
        '
        Me.SpielerdatenImportierenToolStripMenuItem.Enabled = False
        Me.SpielerdatenImportierenToolStripMenuItem.Name = "SpielerdatenImportierenToolStripMenuItem"
        Me.SpielerdatenImportierenToolStripMenuItem.Size = New System.Drawing.Size(204, 22)
        Me.SpielerdatenImportierenToolStripMenuItem.Text = "Spielerdaten importieren"
        '
        'ExportierenToolStripMenuItem
        '
        Me.ExportierenToolStripMenuItem.Enabled = False
        Me.ExportierenToolStripMenuItem.Name = "ExportierenToolStripMenuItem"
        Me.ExportierenToolStripMenuItem.Size = New System.Drawing.Size(204, 22)
        Me.ExportierenToolStripMenuItem.Text = "Exportieren"
        '
        'SchließenToolStripMenuItem
        '
        Me.SchließenToolStripMenuItem.Enabled = False
        Me.SchließenToolStripMenuItem.Name = "SchließenToolStripMenuItem"
        Me.SchließenToolStripMenuItem.Size = New System.Drawing.Size(204, 22)
        Me.SchließenToolStripMenuItem.Text = "Schließen"
        '
        'TurnierToolStripMenuItem
        '
        Me.TurnierToolStripMenuItem.Name = "TurnierToolStripMenuItem"
        Me.TurnierToolStripMenuItem.Size = New System.Drawing.Size(57, 20)
        Me.TurnierToolStripMenuItem.Text = "Turnier"
        '
        'RundeToolStripMenuItem
        '
        Me.RundeToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.NeuzufaelligToolStripMenuItem, Me.ZufaelligMitPoolToolStripMenuItem, Me.HistorischToolStripMenuItem, Me.HistorischMitPoolToolStripMenuItem, Me.NeuSchweizerSystemToolStripMenuItem, Me.SchweizerSystemMitPoolToolStripMenuItem, Me.ManuellToolStripMenuItem})
        Me.RundeToolStripMenuItem.Enabled = False
        Me.RundeToolStripMenuItem.Name = "RundeToolStripMenuItem"
        Me.RundeToolStripMenuItem.Size = New System.Drawing.Size(104, 20)
        Me.RundeToolStripMenuItem.Text = "Runde erzeugen"
        '
        'NeuzufaelligToolStripMenuItem
        '
        Me.NeuzufaelligToolStripMenuItem.Name = "NeuzufaelligToolStripMenuItem"
        Me.NeuzufaelligToolStripMenuItem.Size = New System.Drawing.Size(215, 22)
        Me.NeuzufaelligToolStripMenuItem.Text = "Zufällig"
        '
        'ZufaelligMitPoolToolStripMenuItem
        '
        Me.ZufaelligMitPoolToolStripMenuItem.Name = "ZufaelligMitPoolToolStripMenuItem"
        Me.ZufaelligMitPoolToolStripMenuItem.Size = New System.Drawing.Size(215, 22)
        Me.ZufaelligMitPoolToolStripMenuItem.Text = "Zufällig mit Pool"
        '
        'HistorischToolStripMenuItem
        '
        Me.HistorischToolStripMenuItem.Name = "HistorischToolStripMenuItem"
        Me.HistorischToolStripMenuItem.Size = New System.Drawing.Size(215, 22)
        Me.HistorischToolStripMenuItem.Text = "Historisch"
        '
        'HistorischMitPoolToolStripMenuItem
        '
        Me.HistorischMitPoolToolStripMenuItem.Name = "HistorischMitPoolToolStripMenuItem"
        Me.HistorischMitPoolToolStripMenuItem.Size = New System.Drawing.Size(215, 22)
        Me.HistorischMitPoolToolStripMenuItem.Text = "Historisch mit Pool"
        '
        'NeuSchweizerSystemToolStripMenuItem
        '
        Me.NeuSchweizerSystemToolStripMenuItem.Name = "NeuSchweizerSystemToolStripMenuItem"
        Me.NeuSchweizerSystemToolStripMenuItem.Size = New System.Drawing.Size(215, 22)
        Me.NeuSchweizerSystemToolStripMenuItem.Text = "Schweizer System"
        '
        'SchweizerSystemMitPoolToolStripMenuItem
        '
        Me.SchweizerSystemMitPoolToolStripMenuItem.Name = "SchweizerSystemMitPoolToolStripMenuItem"
        Me.SchweizerSystemMitPoolToolStripMenuItem.Size = New System.Drawing.Size(215, 22)
        Me.SchweizerSystemMitPoolToolStripMenuItem.Text = "Schweizer System mit Pool"
        '
        'ManuellToolStripMenuItem
        '
        Me.ManuellToolStripMenuItem.Name = "ManuellToolStripMenuItem"
        Me.ManuellToolStripMenuItem.Size = New System.Drawing.Size(215, 22)
        Me.ManuellToolStripMenuItem.Text = "Manuell"
        '
        'RundeFüllenToolStripMenuItem
        '
        Me.RundeFüllenToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.FuellenZufaelligToolStripMenuItem, Me.FuellenZufaelligMitPoolToolStripMenuItem, Me.FuellenHistorischToolStripMenuItem, Me.FuellenHistorischMitPoolToolStripMenuItem, Me.FuellenSchweizerSystemToolStripMenuItem, Me.FuellenSchweizerSystemMitPoolToolStripMenuItem})
        Me.RundeFüllenToolStripMenuItem.Enabled = False
        Me.RundeFüllenToolStripMenuItem.Name = "RundeFüllenToolStripMenuItem"
        Me.RundeFüllenToolStripMenuItem.Size = New System.Drawing.Size(86, 20)
        Me.RundeFüllenToolStripMenuItem.Text = "Runde füllen"
        '
        'FuellenZufaelligToolStripMenuItem
        '
        Me.FuellenZufaelligToolStripMenuItem.Name = "FuellenZufaelligToolStripMenuItem"
        Me.FuellenZufaelligToolStripMenuItem.Size = New System.Drawing.Size(215, 22)
        Me.FuellenZufaelligToolStripMenuItem.Text = "Zufällig"
        '
        'FuellenZufaelligMitPoolToolStripMenuItem
        '
        Me.FuellenZufaelligMitPoolToolStripMenuItem.Name = "FuellenZufaelligMitPoolToolStripMenuItem"
        Me.FuellenZufaelligMitPoolToolStripMenuItem.Size = New System.Drawing.Size(215, 22)
        Me.FuellenZufaelligMitPoolToolStripMenuItem.Text = "Zufällig mit Pool"
        '
        'FuellenHistorischToolStripMenuItem
        '
        Me.FuellenHistorischToolStripMenuItem.Name = "FuellenHistorischToolStripMenuItem"
        Me.FuellenHistorischToolStripMenuItem.Size = New System.Drawing.Size(215, 22)
        Me.FuellenHistorischToolStripMenuItem.Text = "Historisch"
        '
        'FuellenHistorischMitPoolToolStripMenuItem
        '
        Me.FuellenHistorischMitPoolToolStripMenuItem.Name = "FuellenHistorischMitPoolToolStripMenuItem"
        Me.FuellenHistorischMitPoolToolStripMenuItem.Size = New System.Drawing.Size(215, 22)
        Me.FuellenHistorischMitPoolToolStripMenuItem.Text = "Historisch mit Pool"
        '
        'FuellenSchweizerSystemToolStripMenuItem
        '
        Me.FuellenSchweizerSystemToolStripMenuItem.Name = "FuellenSchweizerSystemToolStripMenuItem"
        Me.FuellenSchweizerSystemToolStripMenuItem.Size = New System.Drawing.Size(215, 22)
        Me.FuellenSchweizerSystemToolStripMenuItem.Text = "Schweizer System"
        '
        'FuellenSchweizerSystemMitPoolToolStripMenuItem
        '
        Me.FuellenSchweizerSystemMitPoolToolStripMenuItem.Name = "FuellenSchweizerSystemMitPoolToolStripMenuItem"
        Me.FuellenSchweizerSystemMitPoolToolStripMenuItem.Size = New System.Drawing.Size(215, 22)
        Me.FuellenSchweizerSystemMitPoolToolStripMenuItem.Text = "Schweizer System mit Pool"
        '
        'DruckenToolStripMenuItem
        '
        Me.DruckenToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.AktuelleSeiteDruckenToolStripMenuItem, Me.NurPaarungenDruckenToolStripMenuItem, Me.DruckereinstellungenToolStripMenuItem})
        Me.DruckenToolStripMenuItem.Enabled = False
        Me.DruckenToolStripMenuItem.Name = "DruckenToolStripMenuItem"
        Me.DruckenToolStripMenuItem.Size = New System.Drawing.Size(63, 20)
        Me.DruckenToolStripMenuItem.Text = "Drucken"
        '
        'AktuelleSeiteDruckenToolStripMenuItem
        '
        Me.AktuelleSeiteDruckenToolStripMenuItem.Name = "AktuelleSeiteDruckenToolStripMenuItem"
        Me.AktuelleSeiteDruckenToolStripMenuItem.Size = New System.Drawing.Size(200, 22)
        Me.AktuelleSeiteDruckenToolStripMenuItem.Text = "Aktuelle Seite drucken"
        '
        'NurPaarungenDruckenToolStripMenuItem
        '
        Me.NurPaarungenDruckenToolStripMenuItem.Enabled = False
        Me.NurPaarungenDruckenToolStripMenuItem.Name = "NurPaarungenDruckenToolStripMenuItem"
        Me.NurPaarungenDruckenToolStripMenuItem.Size = New System.Drawing.Size(200, 22)
        Me.NurPaarungenDruckenToolStripMenuItem.Text = "Nur Paarungen drucken"
        '
        'DruckereinstellungenToolStripMenuItem
        '
        Me.DruckereinstellungenToolStripMenuItem.Name = "DruckereinstellungenToolStripMenuItem"
        Me.DruckereinstellungenToolStripMenuItem.Size = New System.Drawing.Size(200, 22)
        Me.DruckereinstellungenToolStripMenuItem.Text = "Druckereinstellungen"
        '
        'SpracheToolStripMenuItem
        '
        Me.SpracheToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.SpracheAuswaehlenToolStripMenuItem})
        Me.SpracheToolStripMenuItem.Name = "SpracheToolStripMenuItem"
        Me.SpracheToolStripMenuItem.Size = New System.Drawing.Size(61, 20)
        Me.SpracheToolStripMenuItem.Text = "Sprache"
        '
        'SpracheAuswaehlenToolStripMenuItem
        '
        Me.SpracheAuswaehlenToolStripMenuItem.Name = "SpracheAuswaehlenToolStripMenuItem"
        Me.SpracheAuswaehlenToolStripMenuItem.Size = New System.Drawing.Size(175, 22)
        Me.SpracheAuswaehlenToolStripMenuItem.Text = "Sprache auswählen"
        '
        'InfoToolStripMenuItem
        '
        Me.InfoToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.InfoToolStripMenuItem1})
        Me.InfoToolStripMenuItem.Name = "InfoToolStripMenuItem"
        Me.InfoToolStripMenuItem.Size = New System.Drawing.Size(40, 20)
        Me.InfoToolStripMenuItem.Text = "Info"
        '
        'InfoToolStripMenuItem1
        '
        Me.InfoToolStripMenuItem1.Name = "InfoToolStripMenuItem1"
        Me.InfoToolStripMenuItem1.Size = New System.Drawing.Size(95, 22)
        Me.InfoToolStripMenuItem1.Text = "Info"
        '
        'tabConMain
        '
        Me.tabConMain.Controls.Add(Me.TabPageSpieler)
        Me.tabConMain.Controls.Add(Me.TabPageTeamVerwaltung)
        Me.tabConMain.Controls.Add(Me.TabPageRundenVerwaltung)
        Me.tabConMain.Controls.Add(Me.TabPageErgebnisse)
        Me.tabConMain.Controls.Add(Me.TabPagePools)
        Me.tabConMain.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tabConMain.Enabled = False
        Me.tabConMain.Location = New System.Drawing.Point(0, 0)
        Me.tabConMain.Name = "tabConMain"
        Me.tabConMain.SelectedIndex = 0
        Me.tabConMain.Size = New System.Drawing.Size(992, 564)
        Me.tabConMain.SizeMode = System.Windows.Forms.TabSizeMode.FillToRight
        Me.tabConMain.TabIndex = 1
        '
        'TabPageSpieler
        '
        Me.TabPageSpieler.Controls.Add(Me.SplitContainer2)
        Me.TabPageSpieler.Location = New System.Drawing.Point(4, 22)
        Me.TabPageSpieler.Name = "TabPageSpieler"
        Me.TabPageSpieler.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPageSpieler.Size = New System.Drawing.Size(984, 538)
        Me.TabPageSpieler.TabIndex = 0
        Me.TabPageSpieler.Text = "Spieler"
        Me.TabPageSpieler.UseVisualStyleBackColor = True
        '
        'SplitContainer2
        '
        Me.SplitContainer2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainer2.FixedPanel = System.Windows.Forms.FixedPanel.Panel1
        Me.SplitContainer2.Location = New System.Drawing.Point(3, 3)
        Me.SplitContainer2.Name = "SplitContainer2"
        Me.SplitContainer2.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'SplitContainer2.Panel1
        '
        Me.SplitContainer2.Panel1.Controls.Add(Me.btnShowArmySelector)
        Me.SplitContainer2.Panel1.Controls.Add(Me.lblPlayerlistTitle)
        '
        'SplitContainer2.Panel2
        '
        Me.SplitContainer2.Panel2.Controls.Add(Me.dgvSpielerListe)
        Me.SplitContainer2.Size = New System.Drawing.Size(978, 532)
        Me.SplitContainer2.SplitterDistance = 31
        Me.SplitContainer2.TabIndex = 12
        '
        'btnShowArmySelector
        '
        Me.btnShowArmySelector.Dock = System.Windows.Forms.DockStyle.Right
        Me.btnShowArmySelector.Image = CType(resources.GetObject("btnShowArmySelector.Image"), System.Drawing.Image)
        Me.btnShowArmySelector.Location = New System.Drawing.Point(952, 0)
        Me.btnShowArmySelector.Name = "btnShowArmySelector"
        Me.btnShowArmySelector.Size = New System.Drawing.Size(26, 31)
        Me.btnShowArmySelector.TabIndex = 3
        Me.btnShowArmySelector.UseVisualStyleBackColor = True
        '
        'lblPlayerlistTitle
        '
        Me.lblPlayerlistTitle.AutoSize = True
        Me.lblPlayerlistTitle.Font = New System.Drawing.Font("Microsoft Sans Serif", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPlayerlistTitle.Location = New System.Drawing.Point(0, -3)
        Me.lblPlayerlistTitle.Name = "lblPlayerlistTitle"
        Me.lblPlayerlistTitle.Size = New System.Drawing.Size(200, 25)
        Me.lblPlayerlistTitle.TabIndex = 2
        Me.lblPlayerlistTitle.Text = "Spielerverwaltung"
        '
        'dgvSpielerListe
        '
        Me.dgvSpielerListe.AllowDrop = True
        Me.dgvSpielerListe.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.Fill
        Me.dgvSpielerListe.CausesValidation = False
        DataGridViewCellStyle19.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle19.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle19.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle19.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle19.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle19.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle19.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgvSpielerListe.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle19
        Me.dgvSpielerListe.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvSpielerListe.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.PlayerName, Me.PlayerFirstName, Me.PlayerArmy, Me.PlayerArmyYear, Me.BC, Me.Epoche, Me.PlayerBGNumber, Me.playerBonusMalus})
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle2.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle2.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle2.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle2.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle2.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.dgvSpielerListe.DefaultCellStyle = DataGridViewCellStyle2
        Me.dgvSpielerListe.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgvSpielerListe.Location = New System.Drawing.Point(0, 0)
        Me.dgvSpielerListe.Name = "dgvSpielerListe"
        DataGridViewCellStyle25.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle25.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle25.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle25.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle25.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle25.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle25.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgvSpielerListe.RowHeadersDefaultCellStyle = DataGridViewCellStyle25
        Me.dgvSpielerListe.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.dgvSpielerListe.Size = New System.Drawing.Size(978, 497)
        Me.dgvSpielerListe.TabIndex = 12
        '
        'PlayerName
        '
        Me.PlayerName.FillWeight = 77.21145!
        Me.PlayerName.HeaderText = "Name"
        Me.PlayerName.Name = "PlayerName"
        '
        'PlayerFirstName
        '
        Me.PlayerFirstName.FillWeight = 77.21145!
        Me.PlayerFirstName.HeaderText = "Vorname"
        Me.PlayerFirstName.Name = "PlayerFirstName"
        '
        'PlayerArmy
        '
        Me.PlayerArmy.FillWeight = 77.21145!
        Me.PlayerArmy.HeaderText = "Armee"
        Me.PlayerArmy.Name = "PlayerArmy"
        '
        'PlayerArmyYear
        '
        Me.PlayerArmyYear.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.ColumnHeader
        Me.PlayerArmyYear.FillWeight = 77.21145!
        Me.PlayerArmyYear.HeaderText = "Jahr"
        Me.PlayerArmyYear.Name = "PlayerArmyYear"
        Me.PlayerArmyYear.Width = 52
        '
        'BC
        '
        Me.BC.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.ColumnHeader
        Me.BC.HeaderText = "v.Chr."
        Me.BC.Name = "BC"
        Me.BC.Width = 41
        '
        'Epoche
        '
        Me.Epoche.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        DataGridViewCellStyle21.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.Epoche.DefaultCellStyle = DataGridViewCellStyle21
        Me.Epoche.HeaderText = ""
        Me.Epoche.Name = "Epoche"
        Me.Epoche.ReadOnly = True
        Me.Epoche.Width = 40
        '
        'PlayerBGNumber
        '
        Me.PlayerBGNumber.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.PlayerBGNumber.FillWeight = 61.76916!
        Me.PlayerBGNumber.HeaderText = "Anzahl BGs"
        Me.PlayerBGNumber.Name = "PlayerBGNumber"
        Me.PlayerBGNumber.Width = 87
        '
        'playerBonusMalus
        '
        Me.playerBonusMalus.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.playerBonusMalus.FillWeight = 61.76916!
        Me.playerBonusMalus.HeaderText = "Bonus / Malus"
        Me.playerBonusMalus.Name = "playerBonusMalus"
        Me.playerBonusMalus.Width = 120
        '
        'TabPageTeamVerwaltung
        '
        Me.TabPageTeamVerwaltung.Controls.Add(Me.SplitContainerTeamPageMain)
        Me.TabPageTeamVerwaltung.Location = New System.Drawing.Point(4, 22)
        Me.TabPageTeamVerwaltung.Name = "TabPageTeamVerwaltung"
        Me.TabPageTeamVerwaltung.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPageTeamVerwaltung.Size = New System.Drawing.Size(984, 538)
        Me.TabPageTeamVerwaltung.TabIndex = 4
        Me.TabPageTeamVerwaltung.Text = "Teams"
        Me.TabPageTeamVerwaltung.UseVisualStyleBackColor = True
        '
        'SplitContainerTeamPageMain
        '
        Me.SplitContainerTeamPageMain.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainerTeamPageMain.FixedPanel = System.Windows.Forms.FixedPanel.Panel1
        Me.SplitContainerTeamPageMain.IsSplitterFixed = True
        Me.SplitContainerTeamPageMain.Location = New System.Drawing.Point(3, 3)
        Me.SplitContainerTeamPageMain.Name = "SplitContainerTeamPageMain"
        Me.SplitContainerTeamPageMain.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'SplitContainerTeamPageMain.Panel1
        '
        Me.SplitContainerTeamPageMain.Panel1.Controls.Add(Me.lblTeamVerwaltung)
        '
        'SplitContainerTeamPageMain.Panel2
        '
        Me.SplitContainerTeamPageMain.Panel2.Controls.Add(Me.SplitContainer11)
        Me.SplitContainerTeamPageMain.Size = New System.Drawing.Size(978, 532)
        Me.SplitContainerTeamPageMain.SplitterDistance = 32
        Me.SplitContainerTeamPageMain.TabIndex = 0
        '
        'lblTeamVerwaltung
        '
        Me.lblTeamVerwaltung.AutoSize = True
        Me.lblTeamVerwaltung.Font = New System.Drawing.Font("Microsoft Sans Serif", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTeamVerwaltung.Location = New System.Drawing.Point(0, 0)
        Me.lblTeamVerwaltung.Name = "lblTeamVerwaltung"
        Me.lblTeamVerwaltung.Size = New System.Drawing.Size(184, 25)
        Me.lblTeamVerwaltung.TabIndex = 3
        Me.lblTeamVerwaltung.Text = "Teamverwaltung"
        '
        'SplitContainer11
        '
        Me.SplitContainer11.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainer11.Location = New System.Drawing.Point(0, 0)
        Me.SplitContainer11.Name = "SplitContainer11"
        '
        'SplitContainer11.Panel1
        '
        Me.SplitContainer11.Panel1.Controls.Add(Me.SplitContainer12)
        '
        'SplitContainer11.Panel2
        '
        Me.SplitContainer11.Panel2.Controls.Add(Me.SplitContainer8)
        Me.SplitContainer11.Size = New System.Drawing.Size(978, 496)
        Me.SplitContainer11.SplitterDistance = 250
        Me.SplitContainer11.TabIndex = 1
        '
        'SplitContainer12
        '
        Me.SplitContainer12.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainer12.IsSplitterFixed = True
        Me.SplitContainer12.Location = New System.Drawing.Point(0, 0)
        Me.SplitContainer12.Name = "SplitContainer12"
        Me.SplitContainer12.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'SplitContainer12.Panel1
        '
        Me.SplitContainer12.Panel1.Controls.Add(Me.lblPeriodenNamen)
        '
        'SplitContainer12.Panel2
        '
        Me.SplitContainer12.Panel2.Controls.Add(Me.dgvPeriodNames)
        Me.SplitContainer12.Size = New System.Drawing.Size(250, 496)
        Me.SplitContainer12.SplitterDistance = 29
        Me.SplitContainer12.TabIndex = 0
        '
        'lblPeriodenNamen
        '
        Me.lblPeriodenNamen.AutoSize = True
        Me.lblPeriodenNamen.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPeriodenNamen.Location = New System.Drawing.Point(-4, 0)
        Me.lblPeriodenNamen.Name = "lblPeriodenNamen"
        Me.lblPeriodenNamen.Size = New System.Drawing.Size(146, 24)
        Me.lblPeriodenNamen.TabIndex = 1
        Me.lblPeriodenNamen.Text = "Periodennamen"
        '
        'dgvPeriodNames
        '
        Me.dgvPeriodNames.AllowUserToAddRows = False
        Me.dgvPeriodNames.AllowUserToDeleteRows = False
        Me.dgvPeriodNames.AllowUserToResizeRows = False
        Me.dgvPeriodNames.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvPeriodNames.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.dgvColumnPeriodNumber, Me.dgvColumnPeriodName})
        Me.dgvPeriodNames.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgvPeriodNames.Location = New System.Drawing.Point(0, 0)
        Me.dgvPeriodNames.Name = "dgvPeriodNames"
        Me.dgvPeriodNames.RowHeadersVisible = False
        Me.dgvPeriodNames.Size = New System.Drawing.Size(250, 463)
        Me.dgvPeriodNames.TabIndex = 0
        '
        'dgvColumnPeriodNumber
        '
        DataGridViewCellStyle26.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.dgvColumnPeriodNumber.DefaultCellStyle = DataGridViewCellStyle26
        Me.dgvColumnPeriodNumber.FillWeight = 20.0!
        Me.dgvColumnPeriodNumber.HeaderText = "#"
        Me.dgvColumnPeriodNumber.Name = "dgvColumnPeriodNumber"
        Me.dgvColumnPeriodNumber.ReadOnly = True
        Me.dgvColumnPeriodNumber.Width = 50
        '
        'dgvColumnPeriodName
        '
        Me.dgvColumnPeriodName.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.dgvColumnPeriodName.HeaderText = ""
        Me.dgvColumnPeriodName.Name = "dgvColumnPeriodName"
        '
        'SplitContainer8
        '
        Me.SplitContainer8.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainer8.Location = New System.Drawing.Point(0, 0)
        Me.SplitContainer8.Name = "SplitContainer8"
        '
        'SplitContainer8.Panel1
        '
        Me.SplitContainer8.Panel1.Controls.Add(Me.SplitContainer9)
        '
        'SplitContainer8.Panel2
        '
        Me.SplitContainer8.Panel2.Controls.Add(Me.SplitContainer10)
        Me.SplitContainer8.Size = New System.Drawing.Size(724, 496)
        Me.SplitContainer8.SplitterDistance = 450
        Me.SplitContainer8.TabIndex = 0
        '
        'SplitContainer9
        '
        Me.SplitContainer9.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainer9.FixedPanel = System.Windows.Forms.FixedPanel.Panel1
        Me.SplitContainer9.Location = New System.Drawing.Point(0, 0)
        Me.SplitContainer9.Name = "SplitContainer9"
        Me.SplitContainer9.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'SplitContainer9.Panel1
        '
        Me.SplitContainer9.Panel1.Controls.Add(Me.lblVerfuegbareSpieler)
        '
        'SplitContainer9.Panel2
        '
        Me.SplitContainer9.Panel2.Controls.Add(Me.dgvSpielerOhneTeam)
        Me.SplitContainer9.Size = New System.Drawing.Size(450, 496)
        Me.SplitContainer9.SplitterDistance = 30
        Me.SplitContainer9.TabIndex = 0
        '
        'lblVerfuegbareSpieler
        '
        Me.lblVerfuegbareSpieler.AutoSize = True
        Me.lblVerfuegbareSpieler.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblVerfuegbareSpieler.Location = New System.Drawing.Point(1, 0)
        Me.lblVerfuegbareSpieler.Name = "lblVerfuegbareSpieler"
        Me.lblVerfuegbareSpieler.Size = New System.Drawing.Size(168, 24)
        Me.lblVerfuegbareSpieler.TabIndex = 0
        Me.lblVerfuegbareSpieler.Text = "Verfügbare Spieler"
        '
        'dgvSpielerOhneTeam
        '
        Me.dgvSpielerOhneTeam.AllowUserToAddRows = False
        Me.dgvSpielerOhneTeam.AllowUserToDeleteRows = False
        Me.dgvSpielerOhneTeam.AllowUserToResizeColumns = False
        Me.dgvSpielerOhneTeam.AllowUserToResizeRows = False
        DataGridViewCellStyle27.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.dgvSpielerOhneTeam.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle27
        DataGridViewCellStyle28.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle28.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle28.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle28.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle28.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle28.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle28.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgvSpielerOhneTeam.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle28
        Me.dgvSpielerOhneTeam.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvSpielerOhneTeam.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.SpielerOhneTeam})
        DataGridViewCellStyle4.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle4.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle4.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle4.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle4.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle4.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.dgvSpielerOhneTeam.DefaultCellStyle = DataGridViewCellStyle4
        Me.dgvSpielerOhneTeam.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgvSpielerOhneTeam.Location = New System.Drawing.Point(0, 0)
        Me.dgvSpielerOhneTeam.MultiSelect = False
        Me.dgvSpielerOhneTeam.Name = "dgvSpielerOhneTeam"
        Me.dgvSpielerOhneTeam.ReadOnly = True
        DataGridViewCellStyle9.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle9.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle9.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle9.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle9.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle9.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle9.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgvSpielerOhneTeam.RowHeadersDefaultCellStyle = DataGridViewCellStyle9
        Me.dgvSpielerOhneTeam.RowHeadersVisible = False
        Me.dgvSpielerOhneTeam.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgvSpielerOhneTeam.Size = New System.Drawing.Size(450, 462)
        Me.dgvSpielerOhneTeam.TabIndex = 2
        '
        'SpielerOhneTeam
        '
        Me.SpielerOhneTeam.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        DataGridViewCellStyle10.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.SpielerOhneTeam.DefaultCellStyle = DataGridViewCellStyle10
        Me.SpielerOhneTeam.HeaderText = ""
        Me.SpielerOhneTeam.Name = "SpielerOhneTeam"
        Me.SpielerOhneTeam.ReadOnly = True
        '
        'SplitContainer10
        '
        Me.SplitContainer10.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainer10.FixedPanel = System.Windows.Forms.FixedPanel.Panel1
        Me.SplitContainer10.Location = New System.Drawing.Point(0, 0)
        Me.SplitContainer10.Name = "SplitContainer10"
        Me.SplitContainer10.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'SplitContainer10.Panel1
        '
        Me.SplitContainer10.Panel1.Controls.Add(Me.lblTeams)
        '
        'SplitContainer10.Panel2
        '
        Me.SplitContainer10.Panel2.Controls.Add(Me.dgvTeams)
        Me.SplitContainer10.Size = New System.Drawing.Size(270, 496)
        Me.SplitContainer10.SplitterDistance = 30
        Me.SplitContainer10.TabIndex = 0
        '
        'lblTeams
        '
        Me.lblTeams.AutoSize = True
        Me.lblTeams.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTeams.Location = New System.Drawing.Point(2, 0)
        Me.lblTeams.Name = "lblTeams"
        Me.lblTeams.Size = New System.Drawing.Size(68, 24)
        Me.lblTeams.TabIndex = 1
        Me.lblTeams.Text = "Teams"
        '
        'dgvTeams
        '
        Me.dgvTeams.AllowDrop = True
        Me.dgvTeams.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvTeams.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.TeamName})
        Me.dgvTeams.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgvTeams.Location = New System.Drawing.Point(0, 0)
        Me.dgvTeams.Name = "dgvTeams"
        Me.dgvTeams.Size = New System.Drawing.Size(270, 462)
        Me.dgvTeams.TabIndex = 0
        '
        'TeamName
        '
        Me.TeamName.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.TeamName.HeaderText = ""
        Me.TeamName.Name = "TeamName"
        '
        'TabPageRundenVerwaltung
        '
        Me.TabPageRundenVerwaltung.Controls.Add(Me.SplitContainer1)
        Me.TabPageRundenVerwaltung.Location = New System.Drawing.Point(4, 22)
        Me.TabPageRundenVerwaltung.Name = "TabPageRundenVerwaltung"
        Me.TabPageRundenVerwaltung.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPageRundenVerwaltung.Size = New System.Drawing.Size(984, 538)
        Me.TabPageRundenVerwaltung.TabIndex = 1
        Me.TabPageRundenVerwaltung.Text = "Rundenverwaltung"
        Me.TabPageRundenVerwaltung.UseVisualStyleBackColor = True
        '
        'SplitContainer1
        '
        Me.SplitContainer1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainer1.FixedPanel = System.Windows.Forms.FixedPanel.Panel1
        Me.SplitContainer1.IsSplitterFixed = True
        Me.SplitContainer1.Location = New System.Drawing.Point(3, 3)
        Me.SplitContainer1.Name = "SplitContainer1"
        Me.SplitContainer1.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'SplitContainer1.Panel1
        '
        Me.SplitContainer1.Panel1.Controls.Add(Me.txtShowRoundName)
        Me.SplitContainer1.Panel1.Controls.Add(Me.btnAddGame)
        Me.SplitContainer1.Panel1.Controls.Add(Me.scrollBarSelectRound)
        Me.SplitContainer1.Panel1.Controls.Add(Me.cmbAddPlayer2)
        Me.SplitContainer1.Panel1.Controls.Add(Me.btnDeleteRound)
        Me.SplitContainer1.Panel1.Controls.Add(Me.cmbAddPlayer1)
        Me.SplitContainer1.Panel1.Controls.Add(Me.btnAllowEditRound)
        '
        'SplitContainer1.Panel2
        '
        Me.SplitContainer1.Panel2.Controls.Add(Me.dgvShowRound)
        Me.SplitContainer1.Size = New System.Drawing.Size(978, 532)
        Me.SplitContainer1.SplitterDistance = 37
        Me.SplitContainer1.TabIndex = 10
        '
        'txtShowRoundName
        '
        Me.txtShowRoundName.Location = New System.Drawing.Point(3, 10)
        Me.txtShowRoundName.Name = "txtShowRoundName"
        Me.txtShowRoundName.Size = New System.Drawing.Size(243, 20)
        Me.txtShowRoundName.TabIndex = 10
        '
        'btnAddGame
        '
        Me.btnAddGame.Enabled = False
        Me.btnAddGame.Location = New System.Drawing.Point(630, 7)
        Me.btnAddGame.Name = "btnAddGame"
        Me.btnAddGame.Size = New System.Drawing.Size(108, 26)
        Me.btnAddGame.TabIndex = 9
        Me.btnAddGame.Text = "Spiel hinzufügen"
        Me.btnAddGame.UseVisualStyleBackColor = True
        '
        'scrollBarSelectRound
        '
        Me.scrollBarSelectRound.Enabled = False
        Me.scrollBarSelectRound.LargeChange = 1
        Me.scrollBarSelectRound.Location = New System.Drawing.Point(253, 7)
        Me.scrollBarSelectRound.Maximum = 1
        Me.scrollBarSelectRound.Minimum = 1
        Me.scrollBarSelectRound.Name = "scrollBarSelectRound"
        Me.scrollBarSelectRound.Size = New System.Drawing.Size(32, 26)
        Me.scrollBarSelectRound.TabIndex = 3
        Me.scrollBarSelectRound.Value = 1
        '
        'cmbAddPlayer2
        '
        Me.cmbAddPlayer2.BackColor = System.Drawing.Color.White
        Me.cmbAddPlayer2.Enabled = False
        Me.cmbAddPlayer2.FormattingEnabled = True
        Me.cmbAddPlayer2.Location = New System.Drawing.Point(461, 10)
        Me.cmbAddPlayer2.Name = "cmbAddPlayer2"
        Me.cmbAddPlayer2.Size = New System.Drawing.Size(161, 21)
        Me.cmbAddPlayer2.TabIndex = 8
        '
        'btnDeleteRound
        '
        Me.btnDeleteRound.Enabled = False
        Me.btnDeleteRound.Location = New System.Drawing.Point(787, 8)
        Me.btnDeleteRound.Name = "btnDeleteRound"
        Me.btnDeleteRound.Size = New System.Drawing.Size(124, 26)
        Me.btnDeleteRound.TabIndex = 5
        Me.btnDeleteRound.Text = "Runde löschen"
        Me.btnDeleteRound.UseVisualStyleBackColor = True
        '
        'cmbAddPlayer1
        '
        Me.cmbAddPlayer1.BackColor = System.Drawing.Color.White
        Me.cmbAddPlayer1.Enabled = False
        Me.cmbAddPlayer1.FormattingEnabled = True
        Me.cmbAddPlayer1.Location = New System.Drawing.Point(294, 10)
        Me.cmbAddPlayer1.Name = "cmbAddPlayer1"
        Me.cmbAddPlayer1.Size = New System.Drawing.Size(161, 21)
        Me.cmbAddPlayer1.TabIndex = 7
        '
        'btnAllowEditRound
        '
        Me.btnAllowEditRound.Enabled = False
        Me.btnAllowEditRound.ImageAlign = System.Drawing.ContentAlignment.TopLeft
        Me.btnAllowEditRound.ImageIndex = 0
        Me.btnAllowEditRound.ImageList = Me.imageListOpenClose
        Me.btnAllowEditRound.Location = New System.Drawing.Point(755, 7)
        Me.btnAllowEditRound.Name = "btnAllowEditRound"
        Me.btnAllowEditRound.Size = New System.Drawing.Size(26, 26)
        Me.btnAllowEditRound.TabIndex = 6
        Me.btnAllowEditRound.UseVisualStyleBackColor = True
        '
        'imageListOpenClose
        '
        Me.imageListOpenClose.ImageStream = CType(resources.GetObject("imageListOpenClose.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.imageListOpenClose.TransparentColor = System.Drawing.Color.Transparent
        Me.imageListOpenClose.Images.SetKeyName(0, "schloss-geschlossen.png")
        Me.imageListOpenClose.Images.SetKeyName(1, "schloss-offen.png")
        '
        'dgvShowRound
        '
        Me.dgvShowRound.AllowUserToAddRows = False
        Me.dgvShowRound.AllowUserToDeleteRows = False
        Me.dgvShowRound.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.Fill
        DataGridViewCellStyle5.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle5.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle5.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle5.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle5.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle5.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle5.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgvShowRound.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle5
        Me.dgvShowRound.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvShowRound.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.player1, Me.player2, Me.BGplayer1, Me.BGplayer2, Me.APplayer1, Me.APplayer2, Me.scorePlayer1, Me.scorePlayer2, Me.Tisch})
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle1.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle1.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle1.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle1.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle1.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.dgvShowRound.DefaultCellStyle = DataGridViewCellStyle1
        Me.dgvShowRound.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgvShowRound.Enabled = False
        Me.dgvShowRound.Location = New System.Drawing.Point(0, 0)
        Me.dgvShowRound.Name = "dgvShowRound"
        DataGridViewCellStyle3.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle3.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle3.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle3.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle3.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle3.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgvShowRound.RowHeadersDefaultCellStyle = DataGridViewCellStyle3
        Me.dgvShowRound.Size = New System.Drawing.Size(978, 491)
        Me.dgvShowRound.TabIndex = 5
        '
        'player1
        '
        DataGridViewCellStyle6.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.player1.DefaultCellStyle = DataGridViewCellStyle6
        Me.player1.FillWeight = 120.0!
        Me.player1.HeaderText = "Spieler 1"
        Me.player1.Name = "player1"
        Me.player1.ReadOnly = True
        '
        'player2
        '
        DataGridViewCellStyle20.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.player2.DefaultCellStyle = DataGridViewCellStyle20
        Me.player2.FillWeight = 120.0!
        Me.player2.HeaderText = "Spieler 2"
        Me.player2.Name = "player2"
        Me.player2.ReadOnly = True
        '
        'BGplayer1
        '
        Me.BGplayer1.HeaderText = "BG-Zahl Spieler 1"
        Me.BGplayer1.Name = "BGplayer1"
        Me.BGplayer1.Visible = False
        '
        'BGplayer2
        '
        Me.BGplayer2.HeaderText = "BG-Zahl Spieler 2"
        Me.BGplayer2.Name = "BGplayer2"
        Me.BGplayer2.Visible = False
        '
        'APplayer1
        '
        Me.APplayer1.HeaderText = "Attrition Spieler 1"
        Me.APplayer1.Name = "APplayer1"
        '
        'APplayer2
        '
        Me.APplayer2.HeaderText = "Attrition Spieler 2"
        Me.APplayer2.Name = "APplayer2"
        '
        'scorePlayer1
        '
        DataGridViewCellStyle29.BackColor = System.Drawing.Color.White
        Me.scorePlayer1.DefaultCellStyle = DataGridViewCellStyle29
        Me.scorePlayer1.HeaderText = "Punkte Spieler 1"
        Me.scorePlayer1.Name = "scorePlayer1"
        '
        'scorePlayer2
        '
        DataGridViewCellStyle30.BackColor = System.Drawing.Color.White
        Me.scorePlayer2.DefaultCellStyle = DataGridViewCellStyle30
        Me.scorePlayer2.HeaderText = "Punkte Spieler 2"
        Me.scorePlayer2.Name = "scorePlayer2"
        '
        'Tisch
        '
        DataGridViewCellStyle33.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.Tisch.DefaultCellStyle = DataGridViewCellStyle33
        Me.Tisch.FillWeight = 40.0!
        Me.Tisch.HeaderText = "Tisch"
        Me.Tisch.Name = "Tisch"
        Me.Tisch.ReadOnly = True
        '
        'TabPageErgebnisse
        '
        Me.TabPageErgebnisse.Controls.Add(Me.SplitContainer3)
        Me.TabPageErgebnisse.Location = New System.Drawing.Point(4, 22)
        Me.TabPageErgebnisse.Name = "TabPageErgebnisse"
        Me.TabPageErgebnisse.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPageErgebnisse.Size = New System.Drawing.Size(984, 538)
        Me.TabPageErgebnisse.TabIndex = 2
        Me.TabPageErgebnisse.Text = "Ergebnisse"
        Me.TabPageErgebnisse.UseVisualStyleBackColor = True
        '
        'SplitContainer3
        '
        Me.SplitContainer3.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainer3.FixedPanel = System.Windows.Forms.FixedPanel.Panel1
        Me.SplitContainer3.Location = New System.Drawing.Point(3, 3)
        Me.SplitContainer3.Name = "SplitContainer3"
        Me.SplitContainer3.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'SplitContainer3.Panel1
        '
        Me.SplitContainer3.Panel1.Controls.Add(Me.cBxSelectPeriod)
        Me.SplitContainer3.Panel1.Controls.Add(Me.ScrollBarSelectResultRound)
        Me.SplitContainer3.Panel1.Controls.Add(Me.lblShowResultRound)
        '
        'SplitContainer3.Panel2
        '
        Me.SplitContainer3.Panel2.Controls.Add(Me.dgvShowResults)
        Me.SplitContainer3.Size = New System.Drawing.Size(978, 532)
        Me.SplitContainer3.SplitterDistance = 35
        Me.SplitContainer3.TabIndex = 7
        '
        'cBxSelectPeriod
        '
        Me.cBxSelectPeriod.FormattingEnabled = True
        Me.cBxSelectPeriod.Location = New System.Drawing.Point(213, 6)
        Me.cBxSelectPeriod.Name = "cBxSelectPeriod"
        Me.cBxSelectPeriod.Size = New System.Drawing.Size(403, 21)
        Me.cBxSelectPeriod.TabIndex = 8
        '
        'ScrollBarSelectResultRound
        '
        Me.ScrollBarSelectResultRound.Enabled = False
        Me.ScrollBarSelectResultRound.LargeChange = 1
        Me.ScrollBarSelectResultRound.Location = New System.Drawing.Point(152, 6)
        Me.ScrollBarSelectResultRound.Maximum = 1
        Me.ScrollBarSelectResultRound.Minimum = 1
        Me.ScrollBarSelectResultRound.Name = "ScrollBarSelectResultRound"
        Me.ScrollBarSelectResultRound.Size = New System.Drawing.Size(32, 26)
        Me.ScrollBarSelectResultRound.TabIndex = 7
        Me.ScrollBarSelectResultRound.Value = 1
        '
        'lblShowResultRound
        '
        Me.lblShowResultRound.AutoSize = True
        Me.lblShowResultRound.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblShowResultRound.Location = New System.Drawing.Point(5, 9)
        Me.lblShowResultRound.Name = "lblShowResultRound"
        Me.lblShowResultRound.Size = New System.Drawing.Size(72, 24)
        Me.lblShowResultRound.TabIndex = 6
        Me.lblShowResultRound.Text = "Runde"
        '
        'dgvShowResults
        '
        Me.dgvShowResults.AllowUserToAddRows = False
        Me.dgvShowResults.AllowUserToDeleteRows = False
        Me.dgvShowResults.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.Fill
        Me.dgvShowResults.CausesValidation = False
        DataGridViewCellStyle23.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle23.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle23.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle23.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle23.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle23.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle23.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgvShowResults.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle23
        Me.dgvShowResults.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvShowResults.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.position, Me.player, Me.army, Me.score})
        DataGridViewCellStyle7.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle7.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle7.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle7.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle7.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle7.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle7.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.dgvShowResults.DefaultCellStyle = DataGridViewCellStyle7
        Me.dgvShowResults.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgvShowResults.Location = New System.Drawing.Point(0, 0)
        Me.dgvShowResults.Name = "dgvShowResults"
        DataGridViewCellStyle8.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle8.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle8.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle8.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle8.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle8.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle8.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgvShowResults.RowHeadersDefaultCellStyle = DataGridViewCellStyle8
        Me.dgvShowResults.RowHeadersVisible = False
        Me.dgvShowResults.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgvShowResults.Size = New System.Drawing.Size(978, 493)
        Me.dgvShowResults.TabIndex = 7
        '
        'position
        '
        DataGridViewCellStyle31.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.position.DefaultCellStyle = DataGridViewCellStyle31
        Me.position.HeaderText = "Platz"
        Me.position.Name = "position"
        Me.position.ReadOnly = True
        '
        'player
        '
        DataGridViewCellStyle34.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.player.DefaultCellStyle = DataGridViewCellStyle34
        Me.player.HeaderText = "Spieler"
        Me.player.Name = "player"
        Me.player.ReadOnly = True
        '
        'army
        '
        DataGridViewCellStyle35.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.army.DefaultCellStyle = DataGridViewCellStyle35
        Me.army.HeaderText = "Armee"
        Me.army.Name = "army"
        Me.army.ReadOnly = True
        '
        'score
        '
        DataGridViewCellStyle36.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.score.DefaultCellStyle = DataGridViewCellStyle36
        Me.score.HeaderText = "Punkte"
        Me.score.Name = "score"
        Me.score.ReadOnly = True
        '
        'TabPagePools
        '
        Me.TabPagePools.Controls.Add(Me.SplitContainer4)
        Me.TabPagePools.Location = New System.Drawing.Point(4, 22)
        Me.TabPagePools.Name = "TabPagePools"
        Me.TabPagePools.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPagePools.Size = New System.Drawing.Size(984, 538)
        Me.TabPagePools.TabIndex = 3
        Me.TabPagePools.Text = "Pools"
        Me.TabPagePools.UseVisualStyleBackColor = True
        '
        'SplitContainer4
        '
        Me.SplitContainer4.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainer4.FixedPanel = System.Windows.Forms.FixedPanel.Panel1
        Me.SplitContainer4.Location = New System.Drawing.Point(3, 3)
        Me.SplitContainer4.Name = "SplitContainer4"
        Me.SplitContainer4.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'SplitContainer4.Panel1
        '
        Me.SplitContainer4.Panel1.Controls.Add(Me.nudMaxAltDistance)
        Me.SplitContainer4.Panel1.Controls.Add(Me.lblMaxAltDistance)
        Me.SplitContainer4.Panel1.Controls.Add(Me.cBxBritishSystem)
        Me.SplitContainer4.Panel1.Controls.Add(Me.lblWithOutPool)
        Me.SplitContainer4.Panel1.Controls.Add(Me.btnDeletePool)
        Me.SplitContainer4.Panel1.Controls.Add(Me.txtPoolName)
        Me.SplitContainer4.Panel1.Controls.Add(Me.btnCreateNewPool)
        Me.SplitContainer4.Panel1.Controls.Add(Me.ScrollBarSelectPool)
        Me.SplitContainer4.Panel1.Controls.Add(Me.lblShowSelectedPool)
        '
        'SplitContainer4.Panel2
        '
        Me.SplitContainer4.Panel2.Controls.Add(Me.SplitContainer5)
        Me.SplitContainer4.Size = New System.Drawing.Size(978, 532)
        Me.SplitContainer4.SplitterDistance = 51
        Me.SplitContainer4.TabIndex = 12
        '
        'nudMaxAltDistance
        '
        Me.nudMaxAltDistance.Enabled = False
        Me.nudMaxAltDistance.Location = New System.Drawing.Point(354, 5)
        Me.nudMaxAltDistance.Maximum = New Decimal(New Integer() {5, 0, 0, 0})
        Me.nudMaxAltDistance.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.nudMaxAltDistance.Name = "nudMaxAltDistance"
        Me.nudMaxAltDistance.Size = New System.Drawing.Size(43, 20)
        Me.nudMaxAltDistance.TabIndex = 21
        Me.nudMaxAltDistance.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'lblMaxAltDistance
        '
        Me.lblMaxAltDistance.AutoSize = True
        Me.lblMaxAltDistance.Enabled = False
        Me.lblMaxAltDistance.Location = New System.Drawing.Point(398, 9)
        Me.lblMaxAltDistance.Name = "lblMaxAltDistance"
        Me.lblMaxAltDistance.Size = New System.Drawing.Size(194, 13)
        Me.lblMaxAltDistance.TabIndex = 20
        Me.lblMaxAltDistance.Text = "Maximaler Punktabstand der Alternative"
        '
        'cBxBritishSystem
        '
        Me.cBxBritishSystem.AutoSize = True
        Me.cBxBritishSystem.Location = New System.Drawing.Point(3, 8)
        Me.cBxBritishSystem.Name = "cBxBritishSystem"
        Me.cBxBritishSystem.Size = New System.Drawing.Size(165, 17)
        Me.cBxBritishSystem.TabIndex = 18
        Me.cBxBritishSystem.Text = "Nur falls Alternative verfügbar"
        Me.cBxBritishSystem.UseVisualStyleBackColor = True
        '
        'lblWithOutPool
        '
        Me.lblWithOutPool.AutoSize = True
        Me.lblWithOutPool.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblWithOutPool.Location = New System.Drawing.Point(3, 26)
        Me.lblWithOutPool.Name = "lblWithOutPool"
        Me.lblWithOutPool.Size = New System.Drawing.Size(110, 24)
        Me.lblWithOutPool.TabIndex = 17
        Me.lblWithOutPool.Text = "Ohne Pool"
        '
        'btnDeletePool
        '
        Me.btnDeletePool.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnDeletePool.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.btnDeletePool.Location = New System.Drawing.Point(949, 24)
        Me.btnDeletePool.Name = "btnDeletePool"
        Me.btnDeletePool.Size = New System.Drawing.Size(25, 25)
        Me.btnDeletePool.TabIndex = 16
        Me.btnDeletePool.Text = "X"
        Me.btnDeletePool.UseVisualStyleBackColor = True
        '
        'txtPoolName
        '
        Me.txtPoolName.Enabled = False
        Me.txtPoolName.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtPoolName.Location = New System.Drawing.Point(692, 26)
        Me.txtPoolName.Name = "txtPoolName"
        Me.txtPoolName.Size = New System.Drawing.Size(174, 22)
        Me.txtPoolName.TabIndex = 15
        '
        'btnCreateNewPool
        '
        Me.btnCreateNewPool.Font = New System.Drawing.Font("Arial", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnCreateNewPool.Location = New System.Drawing.Point(923, 24)
        Me.btnCreateNewPool.Name = "btnCreateNewPool"
        Me.btnCreateNewPool.Size = New System.Drawing.Size(25, 25)
        Me.btnCreateNewPool.TabIndex = 14
        Me.btnCreateNewPool.Text = "*"
        Me.btnCreateNewPool.UseVisualStyleBackColor = True
        '
        'ScrollBarSelectPool
        '
        Me.ScrollBarSelectPool.Enabled = False
        Me.ScrollBarSelectPool.LargeChange = 1
        Me.ScrollBarSelectPool.Location = New System.Drawing.Point(887, 23)
        Me.ScrollBarSelectPool.Maximum = 1
        Me.ScrollBarSelectPool.Minimum = 1
        Me.ScrollBarSelectPool.Name = "ScrollBarSelectPool"
        Me.ScrollBarSelectPool.Size = New System.Drawing.Size(32, 26)
        Me.ScrollBarSelectPool.TabIndex = 13
        Me.ScrollBarSelectPool.Value = 1
        '
        'lblShowSelectedPool
        '
        Me.lblShowSelectedPool.AutoSize = True
        Me.lblShowSelectedPool.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblShowSelectedPool.Location = New System.Drawing.Point(586, 26)
        Me.lblShowSelectedPool.Name = "lblShowSelectedPool"
        Me.lblShowSelectedPool.Size = New System.Drawing.Size(52, 24)
        Me.lblShowSelectedPool.TabIndex = 12
        Me.lblShowSelectedPool.Text = "Pool"
        '
        'SplitContainer5
        '
        Me.SplitContainer5.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainer5.Location = New System.Drawing.Point(0, 0)
        Me.SplitContainer5.Name = "SplitContainer5"
        '
        'SplitContainer5.Panel1
        '
        Me.SplitContainer5.Panel1.Controls.Add(Me.dgvSpielerOhnePool)
        '
        'SplitContainer5.Panel2
        '
        Me.SplitContainer5.Panel2.Controls.Add(Me.SplitContainer6)
        Me.SplitContainer5.Size = New System.Drawing.Size(978, 477)
        Me.SplitContainer5.SplitterDistance = 397
        Me.SplitContainer5.TabIndex = 19
        '
        'dgvSpielerOhnePool
        '
        Me.dgvSpielerOhnePool.AllowUserToAddRows = False
        Me.dgvSpielerOhnePool.AllowUserToDeleteRows = False
        Me.dgvSpielerOhnePool.AllowUserToResizeColumns = False
        Me.dgvSpielerOhnePool.AllowUserToResizeRows = False
        DataGridViewCellStyle11.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.dgvSpielerOhnePool.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle11
        DataGridViewCellStyle12.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle12.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle12.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle12.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle12.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle12.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle12.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgvSpielerOhnePool.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle12
        Me.dgvSpielerOhnePool.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvSpielerOhnePool.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.Spieler})
        DataGridViewCellStyle13.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle13.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle13.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle13.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle13.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle13.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle13.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.dgvSpielerOhnePool.DefaultCellStyle = DataGridViewCellStyle13
        Me.dgvSpielerOhnePool.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgvSpielerOhnePool.Location = New System.Drawing.Point(0, 0)
        Me.dgvSpielerOhnePool.Name = "dgvSpielerOhnePool"
        DataGridViewCellStyle16.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle16.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle16.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle16.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle16.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle16.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle16.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgvSpielerOhnePool.RowHeadersDefaultCellStyle = DataGridViewCellStyle16
        Me.dgvSpielerOhnePool.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgvSpielerOhnePool.Size = New System.Drawing.Size(397, 477)
        Me.dgvSpielerOhnePool.TabIndex = 1
        '
        'Spieler
        '
        Me.Spieler.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        DataGridViewCellStyle32.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.Spieler.DefaultCellStyle = DataGridViewCellStyle32
        Me.Spieler.HeaderText = "Spieler"
        Me.Spieler.Name = "Spieler"
        Me.Spieler.ReadOnly = True
        '
        'SplitContainer6
        '
        Me.SplitContainer6.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainer6.Location = New System.Drawing.Point(0, 0)
        Me.SplitContainer6.Name = "SplitContainer6"
        '
        'SplitContainer6.Panel1
        '
        Me.SplitContainer6.Panel1.Controls.Add(Me.btnRemoveFromPool)
        Me.SplitContainer6.Panel1.Controls.Add(Me.btnAddToPool)
        '
        'SplitContainer6.Panel2
        '
        Me.SplitContainer6.Panel2.Controls.Add(Me.dgvSpielerImPool)
        Me.SplitContainer6.Size = New System.Drawing.Size(577, 477)
        Me.SplitContainer6.SplitterDistance = 175
        Me.SplitContainer6.TabIndex = 19
        '
        'btnRemoveFromPool
        '
        Me.btnRemoveFromPool.Enabled = False
        Me.btnRemoveFromPool.Font = New System.Drawing.Font("Arial Black", 27.75!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Italic), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnRemoveFromPool.Location = New System.Drawing.Point(48, 144)
        Me.btnRemoveFromPool.Name = "btnRemoveFromPool"
        Me.btnRemoveFromPool.Size = New System.Drawing.Size(81, 74)
        Me.btnRemoveFromPool.TabIndex = 5
        Me.btnRemoveFromPool.Text = "<<"
        Me.btnRemoveFromPool.UseVisualStyleBackColor = True
        '
        'btnAddToPool
        '
        Me.btnAddToPool.Enabled = False
        Me.btnAddToPool.Font = New System.Drawing.Font("Arial Black", 27.75!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Italic), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnAddToPool.Location = New System.Drawing.Point(48, 64)
        Me.btnAddToPool.Name = "btnAddToPool"
        Me.btnAddToPool.Size = New System.Drawing.Size(81, 74)
        Me.btnAddToPool.TabIndex = 4
        Me.btnAddToPool.Text = ">>"
        Me.btnAddToPool.UseVisualStyleBackColor = True
        '
        'dgvSpielerImPool
        '
        Me.dgvSpielerImPool.AllowUserToAddRows = False
        Me.dgvSpielerImPool.AllowUserToDeleteRows = False
        Me.dgvSpielerImPool.AllowUserToResizeColumns = False
        Me.dgvSpielerImPool.AllowUserToResizeRows = False
        DataGridViewCellStyle14.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.dgvSpielerImPool.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle14
        DataGridViewCellStyle15.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle15.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle15.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle15.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle15.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle15.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle15.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgvSpielerImPool.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle15
        Me.dgvSpielerImPool.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvSpielerImPool.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.SpielerImPool})
        DataGridViewCellStyle17.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle17.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle17.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle17.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle17.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle17.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle17.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.dgvSpielerImPool.DefaultCellStyle = DataGridViewCellStyle17
        Me.dgvSpielerImPool.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgvSpielerImPool.Location = New System.Drawing.Point(0, 0)
        Me.dgvSpielerImPool.Name = "dgvSpielerImPool"
        DataGridViewCellStyle18.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle18.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle18.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle18.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle18.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle18.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle18.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgvSpielerImPool.RowHeadersDefaultCellStyle = DataGridViewCellStyle18
        Me.dgvSpielerImPool.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgvSpielerImPool.Size = New System.Drawing.Size(398, 477)
        Me.dgvSpielerImPool.TabIndex = 2
        '
        'SpielerImPool
        '
        Me.SpielerImPool.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        DataGridViewCellStyle38.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.SpielerImPool.DefaultCellStyle = DataGridViewCellStyle38
        Me.SpielerImPool.HeaderText = "Spieler"
        Me.SpielerImPool.Name = "SpielerImPool"
        Me.SpielerImPool.ReadOnly = True
        '
        'SplitContainer7
        '
        Me.SplitContainer7.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainer7.FixedPanel = System.Windows.Forms.FixedPanel.Panel1
        Me.SplitContainer7.IsSplitterFixed = True
        Me.SplitContainer7.Location = New System.Drawing.Point(0, 24)
        Me.SplitContainer7.Name = "SplitContainer7"
        Me.SplitContainer7.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'SplitContainer7.Panel1
        '
        Me.SplitContainer7.Panel1.Controls.Add(Me.lblTournamentName)
        '
        'SplitContainer7.Panel2
        '
        Me.SplitContainer7.Panel2.Controls.Add(Me.tabConMain)
        Me.SplitContainer7.Size = New System.Drawing.Size(992, 594)
        Me.SplitContainer7.SplitterDistance = 29
        Me.SplitContainer7.SplitterWidth = 1
        Me.SplitContainer7.TabIndex = 2
        '
        'lblTournamentName
        '
        Me.lblTournamentName.AutoSize = True
        Me.lblTournamentName.Font = New System.Drawing.Font("Microsoft Sans Serif", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTournamentName.Location = New System.Drawing.Point(16, 3)
        Me.lblTournamentName.Name = "lblTournamentName"
        Me.lblTournamentName.Size = New System.Drawing.Size(0, 25)
        Me.lblTournamentName.TabIndex = 0
        '
        'MainForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(992, 618)
        Me.Controls.Add(Me.SplitContainer7)
        Me.Controls.Add(Me.MenuStrip1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MainMenuStrip = Me.MenuStrip1
        Me.Name = "MainForm"
        Me.Text = "OBREREX-Turnierverwaltung"
        Me.MenuStrip1.ResumeLayout(False)
        Me.MenuStrip1.PerformLayout()
        Me.tabConMain.ResumeLayout(False)
        Me.TabPageSpieler.ResumeLayout(False)
        Me.SplitContainer2.Panel1.ResumeLayout(False)
        Me.SplitContainer2.Panel1.PerformLayout()
        Me.SplitContainer2.Panel2.ResumeLayout(False)
        CType(Me.SplitContainer2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer2.ResumeLayout(False)
        CType(Me.dgvSpielerListe, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabPageTeamVerwaltung.ResumeLayout(False)
        Me.SplitContainerTeamPageMain.Panel1.ResumeLayout(False)
        Me.SplitContainerTeamPageMain.Panel1.PerformLayout()
        Me.SplitContainerTeamPageMain.Panel2.ResumeLayout(False)
        CType(Me.SplitContainerTeamPageMain, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainerTeamPageMain.ResumeLayout(False)
        Me.SplitContainer11.Panel1.ResumeLayout(False)
        Me.SplitContainer11.Panel2.ResumeLayout(False)
        CType(Me.SplitContainer11, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer11.ResumeLayout(False)
        Me.SplitContainer12.Panel1.ResumeLayout(False)
        Me.SplitContainer12.Panel1.PerformLayout()
        Me.SplitContainer12.Panel2.ResumeLayout(False)
        CType(Me.SplitContainer12, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer12.ResumeLayout(False)
        CType(Me.dgvPeriodNames, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer8.Panel1.ResumeLayout(False)
        Me.SplitContainer8.Panel2.ResumeLayout(False)
        CType(Me.SplitContainer8, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer8.ResumeLayout(False)
        Me.SplitContainer9.Panel1.ResumeLayout(False)
        Me.SplitContainer9.Panel1.PerformLayout()
        Me.SplitContainer9.Panel2.ResumeLayout(False)
        CType(Me.SplitContainer9, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer9.ResumeLayout(False)
        CType(Me.dgvSpielerOhneTeam, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer10.Panel1.ResumeLayout(False)
        Me.SplitContainer10.Panel1.PerformLayout()
        Me.SplitContainer10.Panel2.ResumeLayout(False)
        CType(Me.SplitContainer10, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer10.ResumeLayout(False)
        CType(Me.dgvTeams, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabPageRundenVerwaltung.ResumeLayout(False)
        Me.SplitContainer1.Panel1.ResumeLayout(False)
        Me.SplitContainer1.Panel1.PerformLayout()
        Me.SplitContainer1.Panel2.ResumeLayout(False)
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer1.ResumeLayout(False)
        CType(Me.dgvShowRound, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabPageErgebnisse.ResumeLayout(False)
        Me.SplitContainer3.Panel1.ResumeLayout(False)
        Me.SplitContainer3.Panel1.PerformLayout()
        Me.SplitContainer3.Panel2.ResumeLayout(False)
        CType(Me.SplitContainer3, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer3.ResumeLayout(False)
        CType(Me.dgvShowResults, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabPagePools.ResumeLayout(False)
        Me.SplitContainer4.Panel1.ResumeLayout(False)
        Me.SplitContainer4.Panel1.PerformLayout()
        Me.SplitContainer4.Panel2.ResumeLayout(False)
        CType(Me.SplitContainer4, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer4.ResumeLayout(False)
        CType(Me.nudMaxAltDistance, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer5.Panel1.ResumeLayout(False)
        Me.SplitContainer5.Panel2.ResumeLayout(False)
        CType(Me.SplitContainer5, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer5.ResumeLayout(False)
        CType(Me.dgvSpielerOhnePool, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer6.Panel1.ResumeLayout(False)
        Me.SplitContainer6.Panel2.ResumeLayout(False)
        CType(Me.SplitContainer6, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer6.ResumeLayout(False)
        CType(Me.dgvSpielerImPool, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer7.Panel1.ResumeLayout(False)
        Me.SplitContainer7.Panel1.PerformLayout()
        Me.SplitContainer7.Panel2.ResumeLayout(False)
        CType(Me.SplitContainer7, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer7.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
