Imports System.Reflection

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Drives the program as a user does: the main window is made as My.Application makes it, in a
''' fresh folder that holds the shipped data files, and modal dialogs are answered by a timer.
''' </summary>
Module Ui
    Public Const Flags As BindingFlags = BindingFlags.Instance Or BindingFlags.NonPublic Or BindingFlags.Public

    ''' <summary>Makes a new working folder with the shipped data files and, if a language is
    ''' given, the settings of an earlier start in that language.</summary>
    Function NewFolder(Optional language As String = "Deutsch") As String
        Dim dir = Path.Combine(Path.GetTempPath(), "tv-" & Guid.NewGuid().ToString("N"))
        Directory.CreateDirectory(dir)
        For Each f In {"translation.fml", "armylist.fml"}
            File.Copy(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, f), Path.Combine(dir, f))
        Next
        If language <> "" Then
            File.WriteAllText(Path.Combine(dir, "appSettings.fml"), "<OBREREX-Einstellungen><Sprache>" & language & "</Sprache></OBREREX-Einstellungen>")
        End If
        Return dir
    End Function

    ''' <summary>Shows the main window in the folder, as OnCreateMainForm makes it.</summary>
    Private _last As MainForm

    Function StartIn(dir As String) As MainForm
        If _last IsNot Nothing AndAlso Not _last.IsDisposed Then Quit(_last)
        Environment.CurrentDirectory = dir
        Dim form = Turnierverwaltung_OBREREX.My.MyProject.Forms.MainForm
        _last = form
        form.Show()
        Application.DoEvents()
        Return form
    End Function

    Function Start(Optional language As String = "Deutsch") As MainForm
        Return StartIn(NewFolder(language))
    End Function

    ''' <summary>Closes the window as a user does, answering any question with OK.</summary>
    Sub Quit(form As MainForm)
        Using New Dialogs().Answer(Of DialogSaveQuestion)(Sub(d) d.OK_Button.PerformClick())
            form.Close()
        End Using
        form.Dispose()
    End Sub

    Function Field(obj As Object, name As String) As Object
        Dim t = obj.GetType()
        While t IsNot Nothing
            Dim f = t.GetField(name, Flags Or BindingFlags.DeclaredOnly)
            If f IsNot Nothing Then Return f.GetValue(obj)
            t = t.BaseType
        End While
        Throw New MissingFieldException(obj.GetType().Name, name)
    End Function

    Function Tournament(form As MainForm) As clTournament
        Return CType(Field(form, "_actTournament"), clTournament)
    End Function

    ''' <summary>Datei → Neu, the dialog filled in by setup and confirmed.</summary>
    Function NewTournament(form As MainForm, name As String, Optional setup As Action(Of DialogNewTournament) = Nothing) As clTournament
        Using New Dialogs().Answer(Of DialogNewTournament)(
            Sub(d)
                d.txtTurnierName.Text = name
                If setup IsNot Nothing Then setup(d)
                d.OK_Button.PerformClick()
            End Sub)
            form.NeuesTurnierToolStripMenuItem.PerformClick()
        End Using
        Return Tournament(form)
    End Function

    ''' <summary>Types players into the last, empty row of the player grid, cell by cell as a
    ''' user does; Nothing leaves a cell out.</summary>
    Sub TypePlayers(form As MainForm, ParamArray rows()() As Object)
        Dim grid = form.dgvSpielerListe
        For Each values In rows
            Dim r = grid.NewRowIndex
            For c = 0 To values.Length - 1
                If values(c) IsNot Nothing Then TypeCell(grid, r, c, values(c))
            Next
        Next
    End Sub

    Sub TypeCell(grid As DataGridView, row As Integer, column As Integer, value As Object)
        grid.CurrentCell = grid.Rows(row).Cells(column)
        If TypeOf value Is String Then
            grid.BeginEdit(True)
            grid.EditingControl.Text = CStr(value)
            grid.EndEdit()
        Else
            grid.Rows(row).Cells(column).Value = value
        End If
        Application.DoEvents()
    End Sub

    ''' <summary>Deletes a row as a user does: selects it and presses Delete.</summary>
    Sub DeleteRow(grid As DataGridView, row As Integer)
        grid.ClearSelection()
        grid.Rows(row).Selected = True
        GetType(DataGridView).GetMethod("OnKeyDown", Flags).Invoke(grid, {New KeyEventArgs(Keys.Delete)})
        Application.DoEvents()
    End Sub

    ''' <summary>Answers a file dialog of the program with a path.</summary>
    Sub AnswerFile(dialog As Form, fileName As String)
        Dim owner = Field(dialog, "owner")
        CType(Field(owner, "fileNameComboBox"), ComboBox).Text = fileName
        CType(Field(owner, "openSaveButton"), Button).PerformClick()
    End Sub
End Module

''' <summary>
''' While it lives, a timer answers the dialogs that the program opens modally: each handler the
''' first dialog of its type, in order; message boxes are closed and their texts kept.
''' </summary>
Class Dialogs
    Implements IDisposable

    Public ReadOnly Messages As New List(Of String)
    Private ReadOnly _handlers As New List(Of Tuple(Of Func(Of Form, Boolean), Action(Of Form)))
    Private WithEvents _timer As New Timer With {.Interval = 20}
    Private _waiting As Integer

    Sub New()
        _timer.Start()
    End Sub

    Function Answer(Of T As Form)(handler As Action(Of T)) As Dialogs
        _handlers.Add(Tuple.Create(Of Func(Of Form, Boolean), Action(Of Form))(Function(f) TypeOf f Is T, Sub(f) handler(CType(f, T))))
        Return Me
    End Function

    ''' <summary>Answers the next dialog of the common kind (file or print dialog).</summary>
    Function AnswerCommon(handler As Action(Of Form)) As Dialogs
        _handlers.Add(Tuple.Create(Of Func(Of Form, Boolean), Action(Of Form))(Function(f) f.GetType().Name = "DialogForm", handler))
        Return Me
    End Function

    Private Sub Tick(sender As Object, e As EventArgs) Handles _timer.Tick
        For Each f In Application.OpenForms.Cast(Of Form)().ToList()
            If Not f.Visible OrElse Not f.Modal Then Continue For
            _waiting += 1
            If f.GetType().Name = "MessageBoxForm" Then
                Messages.Add(CStr(Field(f, "msgbox_text")))
                f.Close()
            ElseIf _handlers.Count > 0 AndAlso _handlers(0).Item1(f) Then
                Dim handler = _handlers(0).Item2
                _handlers.RemoveAt(0)
                ' run from the dialog's message loop, so that a dialog the answer opens is
                ' answered too
                f.BeginInvoke(New Action(
                    Sub()
                        Try
                            handler(f)
                        Catch ex As Exception
                            Messages.Add("failed: " & ex.Message)
                            f.Close()
                        End Try
                    End Sub))
            ElseIf _waiting > 150 Then
                ' a dialog that nothing answers within three seconds is closed, so the test fails
                ' instead of waiting for ever
                Messages.Add("unanswered: " & f.GetType().Name)
                f.Close()
            Else
                Continue For
            End If
            _waiting = 0
            Return
        Next
    End Sub

    Sub Dispose() Implements IDisposable.Dispose
        _timer.Stop()
        _timer.Dispose()
    End Sub
End Class

Module FileUi
    ''' <summary>Runs a menu item whose file dialog is answered with the path.</summary>
    Function WithFile(item As ToolStripMenuItem, fileName As String) As List(Of String)
        Using box = New Dialogs().AnswerCommon(Sub(d) AnswerFile(d, fileName))
            item.PerformClick()
            Return box.Messages
        End Using
    End Function

    Function SaveAs(form As MainForm, fileName As String) As List(Of String)
        Return WithFile(form.SpeichernUnterToolStripMenuItem, fileName)
    End Function

    Function Load(form As MainForm, fileName As String) As List(Of String)
        Return WithFile(form.TurnierLadenToolStripMenuItem, fileName)
    End Function
End Module

Module TeamUi
    ''' <summary>Types a team name into the last, empty row of the Teams grid.</summary>
    Sub TypeTeam(form As MainForm, name As String)
        TypeCell(form.dgvTeams, form.dgvTeams.NewRowIndex, 0, name)
    End Sub

    ''' <summary>Drags the free player in the given row onto the given row of the Teams grid:
    ''' MouseDown records the dragged row, the drop lands at the middle of the target row.</summary>
    Sub DropPlayer(form As MainForm, freeRow As Integer, teamsRow As Integer)
        Dim rect = form.dgvTeams.GetRowDisplayRectangle(teamsRow, True)
        DropPlayerAt(form, freeRow, rect.Y + rect.Height \ 2)
    End Sub

    ''' <summary>Drags the free player in the given row onto the Teams grid, y points below its
    ''' top.</summary>
    Sub DropPlayerAt(form As MainForm, freeRow As Integer, y As Integer)
        GetType(MainForm).GetField("_draggedPlayerIndex", Flags).SetValue(form, freeRow)
        Dim grid = form.dgvTeams
        Dim screen = grid.PointToScreen(New Drawing.Point(5, y))
        Dim data As New DataObject(form.dgvSpielerOhneTeam.Rows(freeRow).Tag)
        Dim args As New DragEventArgs(data, 0, screen.X, screen.Y, DragDropEffects.Copy, DragDropEffects.Copy)
        GetType(Control).GetMethod("OnDragDrop", Flags).Invoke(grid, {args})
    End Sub

    ''' <summary>A team event of two teams of two, a named period and a round of team games with
    ''' one result entered.</summary>
    Function BuildTeamEvent(form As MainForm) As clTournament
        Dim t = NewTournament(form, "Mannschaft", Sub(d)
                                                      d.cBxTeamEvent.Checked = True
                                                      d.nudTeamSize.Value = 2
                                                  End Sub)
        TypePlayers(form, {"Meier", "Hans"}, {"Schulz", "Eva"}, {"Weber", "Udo"}, {"Koch", "Ina"})
        form.tabConMain.SelectedTab = form.TabPageTeamVerwaltung
        TypeTeam(form, "Rot")
        TypeTeam(form, "Blau")
        ' free players are listed alphabetically: Koch, Meier, Schulz, Weber
        DropPlayer(form, 0, 1)
        DropPlayer(form, 0, 2)
        DropPlayer(form, 0, 4)
        DropPlayer(form, 0, 5)
        TypeCell(form.dgvPeriodNames, 0, 1, "Vormittag")
        form.tabConMain.SelectedTab = form.TabPageRundenVerwaltung
        form.NeuzufaelligToolStripMenuItem.PerformClick()
        TypeCell(form.dgvShowRound, 1, 4, "3")
        Return t
    End Function
End Module

Module RoundUi
    Function Item(box As ComboBox, name As String) As Object
        Return box.Items.Cast(Of Object).First(Function(i) i.ToString().StartsWith(name))
    End Function

    ''' <summary>Picks the two entries in the boxes of an opened round and adds the game.</summary>
    Sub AddGame(form As MainForm, first As String, second As String)
        form.cmbAddPlayer1.SelectedItem = Item(form.cmbAddPlayer1, first)
        form.cmbAddPlayer2.SelectedItem = Item(form.cmbAddPlayer2, second)
        form.btnAddGame.PerformClick()
    End Sub

    ''' <summary>The row of the shown round whose first player starts with the name.</summary>
    Function GameRow(form As MainForm, first As String) As Integer
        Return form.dgvShowRound.Rows.Cast(Of DataGridViewRow).First(Function(r) CStr(r.Cells(0).Value).StartsWith(first)).Index
    End Function
End Module

Module ScoredUi
    ''' <summary>A round paired by hand and scored: Schulz (bonus 1) beats Meier 13 : 7, Koch and
    ''' Weber get 12 : 12 typed by hand, Wolf has the dummy game (zero points).</summary>
    Function ScoredRound(form As MainForm, Optional setup As Action(Of DialogNewTournament) = Nothing) As clTournament
        Dim t = NewTournament(form, "Wertung", setup)
        TypePlayers(form,
            {"Meier", "Hans", "Carthaginian", Nothing, Nothing, Nothing, "10"},
            {"Schulz", "Eva", "Norman", Nothing, Nothing, Nothing, "8", "1"},
            {"Weber", "Udo", "Swiss"}, {"Koch", "Ina", "Gallic"}, {"Wolf", "Tom"})
        form.tabConMain.SelectedTab = form.TabPageRundenVerwaltung
        form.ManuellToolStripMenuItem.PerformClick()
        AddGame(form, "Schulz", "Meier")
        AddGame(form, "Koch", "Weber")
        form.btnAllowEditRound.PerformClick()
        TypeCell(form.dgvShowRound, GameRow(form, "Schulz"), 4, "4")
        TypeCell(form.dgvShowRound, GameRow(form, "Schulz"), 5, "8")
        TypeCell(form.dgvShowRound, GameRow(form, "Koch"), 6, "12")
        TypeCell(form.dgvShowRound, GameRow(form, "Koch"), 7, "12")
        Return t
    End Function
End Module

Module PrintUi
    ''' <summary>The folder where the PDF printer (CUPS-PDF) puts the pages of this user.</summary>
    ReadOnly PdfFolder As String = Path.Combine(Environment.GetEnvironmentVariable("HOME"), "PDF")

    Sub AcceptPrintDialog(d As Form)
        CType(Field(Field(d, "owner"), "accept_button"), Button).PerformClick()
    End Sub

    ''' <summary>Clicks the print menu item, answers the print dialog with OK when it opens, and
    ''' returns the text of the PDF that the printer writes ("" when nothing is printed).</summary>
    Function Print(item As ToolStripMenuItem, Optional answer As Action(Of Form) = Nothing) As String
        Directory.CreateDirectory(PdfFolder)
        Dim before = Directory.GetFiles(PdfFolder).ToList()
        Using box = New Dialogs().AnswerCommon(If(answer, AddressOf AcceptPrintDialog))
            item.PerformClick()
            Assert.Empty(box.Messages)
        End Using
        Dim watch = Diagnostics.Stopwatch.StartNew()
        Do
            Dim found = Directory.GetFiles(PdfFolder, "*.pdf").Except(before).ToList()
            If found.Count > 0 Then
                Threading.Thread.Sleep(500)
                Dim text = Diagnostics.Process.Start(New Diagnostics.ProcessStartInfo("pdftotext", "-layout """ & found(0) & """ -") With {.UseShellExecute = False, .RedirectStandardOutput = True})
                Dim result = text.StandardOutput.ReadToEnd()
                text.WaitForExit()
                Return result
            End If
            Threading.Thread.Sleep(200)
        Loop While watch.ElapsedMilliseconds < 8000
        Return ""
    End Function
End Module

Module PoolUi
    ''' <summary>On the Pools tab: a new pool with the name, and the players whose names start
    ''' with the given texts moved into it.</summary>
    Sub NewPool(form As MainForm, name As String, ParamArray players() As String)
        form.tabConMain.SelectedTab = form.TabPagePools
        form.btnCreateNewPool.PerformClick()
        form.txtPoolName.Text = name
        form.dgvSpielerOhnePool.ClearSelection()
        For Each row As DataGridViewRow In form.dgvSpielerOhnePool.Rows
            If players.Any(Function(p) row.Cells(0).Value.ToString().StartsWith(p)) Then row.Selected = True
        Next
        form.btnAddToPool.PerformClick()
    End Sub
End Module
