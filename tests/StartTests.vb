''' <summary>
''' Starts the program in a fresh folder whose stored settings name English, and checks that the
''' window opens with no message box and shows English menu and tab texts.
''' </summary>
Public Class StartTests
    <Fact>
    Sub MainWindowOpensInTheStoredLanguage()
        Dim form As MainForm = Nothing
        Using box As New Dialogs()
            form = Start("English")
            Assert.Empty(box.Messages)
        End Using
        Assert.True(form.Visible)
        Assert.Equal("File", form.ToolStripMenuItemDatei.Text)
        Assert.Equal("Players", form.TabPageSpieler.Text)
        Quit(form)
    End Sub
End Class
