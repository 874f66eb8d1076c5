''' <summary>
''' Checks the choice of interface language. On a first start in an empty folder the language dialog
''' is answered with English through ChooseEnglish, and menu, tab and grid column texts must then be
''' English. A second start in the same folder with no dialog answer must still show English. The
''' menu test starts in German, answers the same dialog from the language menu item, and expects
''' menus and grid headers to switch.
''' </summary>
Public Class LanguageTests
    ''' <summary>
    ''' Used as the dialog's answer callback: it selects the "English" list entry and confirms with
    ''' OK.
    ''' </summary>
    Private Sub ChooseEnglish(d As DialogSelectLanguage)
        d.lbLanguageSelector.SelectedItem = "English"
        d.OK_Button.PerformClick()
    End Sub

    <Fact>
    Sub FirstStartAsksForTheLanguageAndTheNextStartKeepsIt()
        Dim dir = NewFolder("")
        Dim form As MainForm
        Using box = New Dialogs().Answer(Of DialogSelectLanguage)(AddressOf ChooseEnglish)
            form = StartIn(dir)
            Assert.Empty(box.Messages)
        End Using
        Assert.Equal("Create round", form.RundeToolStripMenuItem.Text)
        Assert.Equal("Results", form.TabPageErgebnisse.Text)
        Assert.Equal("Attrition player 1", form.dgvShowRound.Columns(4).HeaderText)
        Quit(form)

        ' No answer is registered for this start, so the English "File" text can only come from
        ' the choice stored in dir by the first start.
        Using box As New Dialogs()
            form = StartIn(dir)
            Assert.Empty(box.Messages)
        End Using
        Assert.Equal("File", form.ToolStripMenuItemDatei.Text)
        Quit(form)
    End Sub

    <Fact>
    Sub LanguageMenuSwitchesTheWholeScreen()
        Dim form = Start("Deutsch")
        Assert.Equal("Runde erzeugen", form.RundeToolStripMenuItem.Text)
        Using New Dialogs().Answer(Of DialogSelectLanguage)(AddressOf ChooseEnglish)
            form.SpracheAuswaehlenToolStripMenuItem.PerformClick()
        End Using
        Assert.Equal("Create round", form.RundeToolStripMenuItem.Text)
        Assert.Equal("Print current page", form.AktuelleSeiteDruckenToolStripMenuItem.Text)
        Assert.Equal("First name", form.dgvSpielerListe.Columns(1).HeaderText)
        Quit(form)
    End Sub
End Class
