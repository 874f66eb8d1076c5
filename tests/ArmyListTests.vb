''' <summary>
''' Checks the army-list selector against the main form and the army lookup behind a player. The
''' first fact opens the selector, switches epoch and book, then simulates drops onto the player
''' grid. It calls the protected Control handlers through reflection with screen coordinates, as a
''' real drag would deliver them. The second fact builds a book container from armylist.fml next to
''' the test binaries. It shows that a player's epoch depends on the container's lastEpoche at the
''' moment the army is assigned.
''' </summary>
Public Class ArmyListTests
    ''' <summary>
    ''' The selector is read from the form's private field by name, so renaming that field breaks
    ''' every test that uses this helper.
    ''' </summary>
    Private Function ArmySelector(form As MainForm) As clArmyListSelector
        Return CType(Field(form, "_armyListSelector"), clArmyListSelector)
    End Function

    ''' <summary>
    ''' Gives the first-cell value of each row, which is the list name as the grid shows it.
    ''' </summary>
    Private Function Shown(selector As clArmyListSelector) As List(Of String)
        Return selector.dgvArmyLists.Rows.Cast(Of DataGridViewRow).Select(Function(r) CStr(r.Cells(0).Value)).ToList()
    End Function

    <Fact>
    Sub SelectorListsTheEpochsBooksAndADroppedListSetsTheArmy()
        Dim form = Start()
        Dim t = NewTournament(form, "Cup")
        TypePlayers(form, {"Meier", "Hans"}, {"Schulz", "Eva"})
        form.btnShowArmySelector.PerformClick()
        Dim selector = ArmySelector(form)
        Assert.True(selector.Visible)
        Assert.Equal({"Alle Bücher", "Antike Armeen", "Mittelalterliche Armeen"}, selector.cmbArmyBook.Items.Cast(Of Object).Select(Function(i) i.ToString()))
        Assert.Contains("Carthaginian", Shown(selector))
        ' Ticking the radio button alone writes "N" into the tournament settings and refills the
        ' book box.
        selector.rbEpocheSelectionN.Checked = True
        Assert.Equal("N", t.settings.epoche)
        Assert.Equal({"Alle Bücher", "Napoleonische Armeen", "Spätnapoleonische Armeen"}, selector.cmbArmyBook.Items.Cast(Of Object).Select(Function(i) i.ToString()))
        ' Index 0 is the catch-all "Alle Bücher", so index 1 narrows the grid to the first
        ' Napoleonic book's four lists.
        selector.cmbArmyBook.SelectedIndex = 1
        Assert.Equal({"Austrian", "British Peninsular", "French Imperial", "Prussian"}, Shown(selector))

        ' drop "Prussian" on the second player's row, at the middle of that row on the screen
        Dim grid = form.dgvSpielerListe
        ' DragEventArgs carries screen coordinates, so a client point 5 px in from the left and
        ' halfway down row 1 is converted with PointToScreen.
        Dim rect = grid.GetRowDisplayRectangle(1, True)
        Dim screen = grid.PointToScreen(New Drawing.Point(rect.X + 5, rect.Y + rect.Height \ 2))
        ' The payload is the row's Tag, and row 3 is "Prussian" in the four names checked above.
        Dim data As New DataObject(selector.dgvArmyLists.Rows(3).Tag)
        Dim args As New DragEventArgs(data, 0, screen.X, screen.Y, DragDropEffects.Copy, DragDropEffects.Copy)
        GetType(Control).GetMethod("OnDragDrop", Flags).Invoke(grid, {args})
        Dim schulz = CType(t.playerlist(1), clPlayer)
        ' The drop stores both the list name and the epoch chosen earlier on the player in row 1.
        Assert.Equal(Tuple.Create("Prussian", "N"), Tuple.Create(schulz.army, schulz.epoche))
        Assert.Equal("Prussian", grid.Rows(1).Cells(2).Value)
        Assert.Equal("", CType(t.playerlist(0), clPlayer).army)

        ' a drop on the new-row line makes no player, and the grid still takes edits
        rect = grid.GetRowDisplayRectangle(grid.NewRowIndex, True)
        screen = grid.PointToScreen(New Drawing.Point(rect.X + 5, rect.Y + rect.Height \ 2))
        GetType(Control).GetMethod("OnDragDrop", Flags).Invoke(grid, {New DragEventArgs(data, 0, screen.X, screen.Y, DragDropEffects.Copy, DragDropEffects.Copy)})
        TypeCell(grid, 0, 7, "2")
        ' Player count 2 shows the drop on the new-row line created nobody, and typing "2" into
        ' column 7 of row 0 still reaches bonusMalus.
        Assert.Equal(Tuple.Create(2, 2.0), Tuple.Create(t.playerlist.Count, CType(t.playerlist(0), clPlayer).bonusMalus))

        ' a press on a list without rows drags nothing
        selector.dgvArmyLists.Rows.Clear()
        ' A left press at (5,5) on an empty grid only has to return without throwing.
        GetType(Control).GetMethod("OnMouseDown", Flags).Invoke(selector.dgvArmyLists, {New MouseEventArgs(MouseButtons.Left, 1, 5, 5, 0)})
        Quit(form)
    End Sub

    <Fact>
    Sub AListNameInTwoEpochsIsTakenFromTheLastEpochUsed()
        Dim books As New Xml.XmlDocument()
        books.Load(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "armylist.fml"))
        Dim container As New clArmyListBookContainer(books)
        Dim player As New clPlayer(container)
        ' Both assignments resolve a list called swiss, in either case, and each one takes the
        ' epoch that was current on the container at that moment.
        container.lastEpoche = "R"
        player.army = "swiss"
        Assert.Equal("R", player.epoche)
        container.lastEpoche = "AM"
        player.army = "Swiss"
        Assert.Equal("AM", player.epoche)

        ' a file without books resolves no army
        Dim alone As New clPlayer(New clArmyListBookContainer(New Xml.XmlDocument()))
        alone.army = "Swiss"
        ' An XmlDocument with nothing loaded gives a container without books, so armyListNumber
        ' stays 0.
        Assert.Equal(0, alone.armyListNumber)
    End Sub
End Class
