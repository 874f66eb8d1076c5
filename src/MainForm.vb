' Declares the main window as a designer-generated partial form, together with the state its code
' shares: loaded settings, translator, print handler, army list objects, the current tournament
' and the tournament list, a random generator, and flags for loading and round editing. Constants
' fix the translation and army list file names and a document version number. The WithEvents
' fields hold the form's menus, grids, grid columns, split containers and input controls, so
' handlers can attach to them with Handles clauses. Dispose releases the designer's component
' container before the base form cleans up.
Imports System.Drawing.Printing

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class MainForm
    Inherits System.Windows.Forms.Form
    ' windows form designer internals
    Dim components As System.ComponentModel.IContainer
    Dim _appSettings As clAppSettingContainer
    ' global constants
    Const translationFile As String = "translation.fml"
    Const armyListFile As String = "armylist.fml"
    Const docVersion As Integer = 2
    ''' <summary>
    ''' Starts True, so code that checks this flag sees the form as still loading until something
    ''' sets it to False.
    ''' </summary>
    Dim _loading As Boolean = True
    Dim _path As String = ""

    Dim _roundEditable As Boolean = False

    Dim _printHandler As clPrintHandler
    Dim _translator As clTranslator
    Dim _armyListBookContainer As clArmyListBookContainer
    Dim _armyListSelector As clArmyListSelector

    ''' <summary>
    ''' A single generator is kept for the form's lifetime, so successive draws continue one
    ''' pseudo-random sequence instead of reseeding a new instance each time.
    ''' </summary>
    Dim _dice As New Random
    Dim _editRound As Int32

    ''' <summary>
    ''' _actTournament stays Nothing until a tournament is assigned, while _tournamentList is
    ''' created empty with the form and can be enumerated or added to at once.
    ''' </summary>
    Dim _actTournament As clTournament
    Dim _tournamentList As New List(Of clTournament)

    ''' <summary>
    ''' Starts at -1, outside the range of valid list indices, so no player counts as being dragged
    ''' until a real index is stored.
    ''' </summary>
    Dim _draggedPlayerIndex As Int32 = -1

    Public Sub New()
        InitializeComponent()
    End Sub

    'Das Formular überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' components is Nothing when no container-owned components were created. When disposing is
        ' False, the call comes from finalization and managed objects must not be touched, so both
        ' conditions are checked.
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        ' Runs on both paths, so the base form releases its window handle and remaining resources
        ' even when there was no component container.
        MyBase.Dispose(disposing)
    End Sub

    ''' <summary>
    ''' WithEvents lets Handles clauses bind to these controls, and assigning a new control to such
    ''' a field moves those handlers from the old instance to the new one.
    ''' </summary>
    Friend WithEvents SpielerImPool As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents SpielerdatenImportierenToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents RundeFüllenToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents FuellenZufaelligToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents FuellenZufaelligMitPoolToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents FuellenSchweizerSystemToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents FuellenSchweizerSystemMitPoolToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents btnShowArmySelector As System.Windows.Forms.Button
    Friend WithEvents cBxBritishSystem As System.Windows.Forms.CheckBox
    Friend WithEvents lblMaxAltDistance As System.Windows.Forms.Label
    Friend WithEvents nudMaxAltDistance As System.Windows.Forms.NumericUpDown
    Friend WithEvents HistorischToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents HistorischMitPoolToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents FuellenHistorischToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents FuellenHistorischMitPoolToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents txtShowRoundName As System.Windows.Forms.TextBox
    Friend WithEvents TurnierToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SchließenToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SplitContainer7 As System.Windows.Forms.SplitContainer
    Friend WithEvents lblTournamentName As System.Windows.Forms.Label
    Friend WithEvents player1 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents player2 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents BGplayer1 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents BGplayer2 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents APplayer1 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents APplayer2 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents scorePlayer1 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents scorePlayer2 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Tisch As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents PlayerName As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents PlayerFirstName As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents PlayerArmy As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents PlayerArmyYear As System.Windows.Forms.DataGridViewTextBoxColumn
    ''' <summary>
    ''' Its cells hold Boolean check states rather than the text held by the neighbouring columns.
    ''' </summary>
    Friend WithEvents BC As System.Windows.Forms.DataGridViewCheckBoxColumn
    Friend WithEvents Epoche As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents PlayerBGNumber As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents playerBonusMalus As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents TabPageTeamVerwaltung As System.Windows.Forms.TabPage
    Friend WithEvents SplitContainerTeamPageMain As System.Windows.Forms.SplitContainer
    Friend WithEvents lblTeamVerwaltung As System.Windows.Forms.Label
    Friend WithEvents SplitContainer8 As System.Windows.Forms.SplitContainer
    Friend WithEvents SplitContainer9 As System.Windows.Forms.SplitContainer
    Friend WithEvents lblVerfuegbareSpieler As System.Windows.Forms.Label
    Friend WithEvents dgvSpielerOhneTeam As System.Windows.Forms.DataGridView
    Friend WithEvents SplitContainer10 As System.Windows.Forms.SplitContainer
    Friend WithEvents lblTeams As System.Windows.Forms.Label
    Friend WithEvents dgvTeams As System.Windows.Forms.DataGridView
    Friend WithEvents SplitContainer11 As System.Windows.Forms.SplitContainer
    Friend WithEvents SplitContainer12 As System.Windows.Forms.SplitContainer
    Friend WithEvents lblPeriodenNamen As System.Windows.Forms.Label
    Friend WithEvents dgvPeriodNames As System.Windows.Forms.DataGridView
    Friend WithEvents cBxSelectPeriod As System.Windows.Forms.ComboBox
    Friend WithEvents dgvColumnPeriodNumber As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents dgvColumnPeriodName As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents SpielerOhneTeam As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents TeamName As System.Windows.Forms.DataGridViewTextBoxColumn
End Class
