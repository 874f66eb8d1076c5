''' <summary>
''' Confirmation dialog for deleting a round: the constructor applies translated texts and then puts
''' the round number into the message. Each button closes the form, setting DialogResult to OK or
''' Cancel for the caller to read after ShowDialog.
''' </summary>
Public Class DialogDeleteRound

    Private _translator as clTranslator

    Public Sub New(translator As clTranslator, round As Integer)

        ' Dieser Aufruf ist für den Designer erforderlich.
        InitializeComponent()

        ' Fügen Sie Initialisierungen nach dem InitializeComponent()-Aufruf hinzu.
        _translator = translator
        translate
        ' This runs after translate so the placeholder is also replaced in a translated message.
        ' Every "X" becomes the round number, e.g. round 4 turns "Delete round X?" into "Delete
        ' round 4?".
        lblMessage.Text = lblMessage.Text.Replace("X", round)

    End Sub

    Private Sub translate
        ' Without a translator, or where a lookup returns an empty string, the designer texts
        ' stay.
        If Not _translator Is Nothing Then
            Dim str as String
            str = _translator.getTranslation(userStrings.dialogDeleteRoundTitel)
            If str <> "" Then me.Text = str
            str = _translator.getTranslation(userStrings.dialogDeleteRoundMessage)
            If str <> "" Then lblMessage.Text = str
            str = _translator.getTranslation(userStrings.dialogDeleteRoundOKButton)
            If str <> "" Then OK_Button.Text = str
            str = _translator.getTranslation(userStrings.dialogDeleteRoundAbortButton)
            If str <> "" Then Cancel_Button.Text = str
        End If
    End Sub

    Private Sub OK_Button_Click(sender As Object, e As EventArgs) Handles OK_Button.Click
        Me.DialogResult = DialogResult.OK
        Me.Close()
    End Sub

    Private Sub Cancel_Button_Click(sender As Object, e As EventArgs) Handles Cancel_Button.Click
        Me.DialogResult = DialogResult.Cancel
        Me.Close()
    End Sub

End Class
