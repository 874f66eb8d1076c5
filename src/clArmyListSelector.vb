''' <summary>
''' A window for picking army lists: a combo box holds an all-books entry followed by each army book
''' of the current epoch, and a grid shows the lists of the chosen book, or of every book of that
''' epoch, which the user drags out as clArmyList objects. The epoch comes from the tournament
''' settings, or AM when none are set, and the radio buttons, the settings and the container's
''' lastEpoche are kept in step. Assigning tournamentSettings restores the epoch button and the last
''' used book, while choosing a book stores its number back.
''' </summary>
Public Class clArmyListSelector
    Private _armyListBookContainer As clArmyListBookContainer
    Private _myMainForm As MainForm
    Private _translator As clTranslator
    Private _tournamentSettings As clTournamentSettingsContainer
    ''' <summary>
    ''' True until the constructor finishes and again while tournamentSettings applies its values;
    ''' rbEpocheSelection_CheckedChanged ignores changes while it is set.
    ''' </summary>
    Private _loading As Boolean = True

    Public Sub New(ByVal armyListBookContainer As clArmyListBookContainer, ByVal mF As MainForm, ByVal translator As clTranslator)
        InitializeComponent()
        _myMainForm = mF
        _armyListBookContainer = armyListBookContainer
        _translator = translator
        _loading = False
        showBookEntries()
    End Sub

    Private Sub showBookEntries()
        Dim book As clArmyListBook
        Dim allBookString = ""
        Dim epoche As String = "AM"
        If tournamentSettings IsNot Nothing Then epoche = tournamentSettings.epoche
        If _translator IsNot Nothing Then allBookString = _translator.getTranslation(userStrings.armyListSelectorAll)
        ' An empty translation falls back to the built-in text, here and in translate.
        If allBookString = "" Then allBookString = "Alle Bücher"
        cmbArmyBook.Items.Clear()

        ' Entry 0 is the all-books string; the selection handler tells it apart from the books
        ' because it is not a clArmyListBook, and translate overwrites it in place.
        cmbArmyBook.Items.Add(allBookString)
        For Each book In _armyListBookContainer.bookList
            If book.epoche = epoche Then cmbArmyBook.Items.Add(book)
        Next
        cmbArmyBook.SelectedIndex = 0
    End Sub

    Public Property tournamentSettings As clTournamentSettingsContainer
        Get
            Return _tournamentSettings
        End Get
        Set(value As clTournamentSettingsContainer)
            Dim lastBookNr As Integer = 0
            _tournamentSettings = value
            If _tournamentSettings IsNot Nothing Then
                ' Read before showBookEntries, because its selection of entry 0 runs the selection
                ' handler, which resets lastUsedBook to 0.
                lastBookNr = _tournamentSettings.lastUsedBook
                _armyListBookContainer.lastEpoche = _tournamentSettings.epoche
                ' Keeps the radio buttons' CheckedChanged from writing the epoch back and
                ' rebuilding the list again; an epoch other than AM, R or N leaves the buttons as
                ' they were.
                _loading = True
                If _tournamentSettings.epoche = "AM" Then rbEpocheSelectionAM.Checked = True
                If _tournamentSettings.epoche = "R" Then rbEpocheSelectionR.Checked = True
                If _tournamentSettings.epoche = "N" Then rbEpocheSelectionN.Checked = True
                showBookEntries()
                If lastBookNr = 0 Then
                    cmbArmyBook.SelectedIndex = 0
                Else
                    cmbArmyBook.SelectedItem = _armyListBookContainer.getBookById(lastBookNr)
                End If
                _loading = False
            End If

        End Set
    End Property

    Public Sub translate()
        Dim allBookString As String = ""
        If _translator IsNot Nothing Then allBookString = _translator.getTranslation(userStrings.armyListSelectorAll)
        If allBookString = "" Then allBookString = "Alle Bücher"
        ' Only entry 0 is replaced, so the books and the current selection stay.
        cmbArmyBook.Items(0) = allBookString
    End Sub

    Private Sub cmbArmyBook_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmbArmyBook.SelectedIndexChanged
        Dim armyList As clArmyList
        Dim book As clArmyListBook
        Dim epoche As String = "AM"
        If tournamentSettings IsNot Nothing Then epoche = tournamentSettings.epoche
        ' A book shows its lists sorted by name; entry 0 shows all lists of the current epoch in
        ' alphaArmyList order and records 0 as the last used book.
        If TypeOf (cmbArmyBook.SelectedItem) Is clArmyListBook Then
            book = cmbArmyBook.SelectedItem
            Dim row As Integer
            dgvArmyLists.Rows.Clear()
            For Each armyList In book.armyList
                row = dgvArmyLists.Rows.Add()
                dgvArmyLists.Rows(row).Cells(0).Value = armyList.ToString()
                dgvArmyLists.Rows(row).Tag = armyList
            Next
            dgvArmyLists.Sort(dgvArmyLists.Columns(0), System.ComponentModel.ListSortDirection.Ascending)
            If tournamentSettings IsNot Nothing Then tournamentSettings.lastUsedBook = book.bookNumber
        ElseIf cmbArmyBook.SelectedIndex = 0 Then
            dgvArmyLists.Rows.Clear()
            For Each armyList In _armyListBookContainer.alphaArmyList
                If armyList.book.epoche = epoche Then
                    Dim row As Integer
                    row = dgvArmyLists.Rows.Add()
                    dgvArmyLists.Rows(row).Cells(0).Value = armyList.ToString()
                    dgvArmyLists.Rows(row).Tag = armyList
                End If
            Next
            If tournamentSettings IsNot Nothing Then tournamentSettings.lastUsedBook = 0
        End If
    End Sub

    Private Sub dgvArmyLists_MouseDown(sender As Object, e As MouseEventArgs) Handles dgvArmyLists.MouseDown
        Dim Y, H, intThreshold As Integer
        Dim rowIndex As Integer = 0
        If dgvArmyLists.Rows.Count = 0 Then Exit Sub
        'Get the bound for the first row
        Y = dgvArmyLists.GetRowDisplayRectangle(rowIndex, True).Location.Y
        H = dgvArmyLists.GetRowDisplayRectangle(rowIndex, True).Height
        ' The loop moves down until a row's bottom edge reaches the click's Y: rows 22 px high
        ' starting at 20 give bottoms 42 and 64, so a click at 50 picks row 1; a click below the
        ' last row stops at the last row.
        intThreshold = Y + H
        'Check for the rowindex
        While intThreshold < e.Y And rowIndex < dgvArmyLists.Rows.Count - 1
            rowIndex = rowIndex + 1
            'Get the bound for rest of the rows
            Y = dgvArmyLists.GetRowDisplayRectangle(rowIndex, True).Location.Y
            H = dgvArmyLists.GetRowDisplayRectangle(rowIndex, True).Height
            intThreshold = Y + H
        End While

        'Check for last index
        If rowIndex < dgvArmyLists.Rows.Count Then
            dgvArmyLists.DoDragDrop(dgvArmyLists.Rows(rowIndex).Tag, DragDropEffects.Copy)
        End If
    End Sub

    Private Sub clArmyListSelector_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        ' The close is cancelled so this instance survives, and MainForm is told through
        ' armySelectorClosed instead.
        e.Cancel = True
        _myMainForm.armySelectorClosed()
    End Sub

    Private Sub rbEpocheSelection_CheckedChanged(sender As Object, e As EventArgs) Handles rbEpocheSelectionN.CheckedChanged, rbEpocheSelectionAM.CheckedChanged, rbEpocheSelectionR.CheckedChanged
        If Not _loading Then
            If _tournamentSettings IsNot Nothing Then
                If rbEpocheSelectionAM.Checked Then
                    _tournamentSettings.epoche = "AM"
                ElseIf rbEpocheSelectionR.Checked Then
                    _tournamentSettings.epoche = "R"
                ElseIf rbEpocheSelectionN.Checked Then
                    _tournamentSettings.epoche = "N"
                End If
                _armyListBookContainer.lastEpoche = _tournamentSettings.epoche
            End If
            showBookEntries()
        End If
    End Sub
End Class
