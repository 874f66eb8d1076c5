''' <summary>
''' Asks the user whether to go on with an unsaved tournament, and reports the answer as OK or
''' Cancel through DialogResult. The constructor builds the designer controls first because
''' translate writes into the title, the message label and both button captions. Each text is
''' replaced only when a translator exists and returns a non-empty string, so the designer texts
''' stay as fallback.
''' </summary>
Public Class DialogSaveQuestion

    Private _translator As clTranslator

    Public Sub New(translator As clTranslator)

        ' Dieser Aufruf ist für den Designer erforderlich.
        InitializeComponent()
        _translator = translator
        translate()
    End Sub

    Private Sub translate()
        If Not _translator Is Nothing Then
            Dim s As String

            ' An empty translation means the key is unknown, so the current text is kept.
            s = _translator.getTranslation(userStrings.dialogUnsafedTournamentTitel)
            If s <> "" Then
                Me.Text = s
            End If

            s = _translator.getTranslation(userStrings.dialogUnsafedTournamentMessage)
            If s <> "" Then
                lblMessage.Text = s
            End If

            s = _translator.getTranslation(userStrings.dialogUnsafedTournamentOKButton)
            If s <> "" Then
                OK_Button.Text = s
            End If

            s = _translator.getTranslation(userStrings.dialogUnsafedTournamentAbortButton)
            If s <> "" Then
                Cancel_Button.Text = s
            End If
        End If
    End Sub

    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click
        ' The caller of ShowDialog reads this value after Close.
        Me.DialogResult = DialogResult.OK
        Me.Close()
    End Sub

    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel_Button.Click
        Me.DialogResult = DialogResult.Cancel
        Me.Close()
    End Sub

End Class
