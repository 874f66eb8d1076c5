''' <summary>
''' Lets the user pick one language from the list passed in, and the caller reads the choice through
''' the language property after OK. The constructor fills the list box and preselects the entry that
''' equals selectedLanguage. OK becomes enabled when such a match is found or when the user changes
''' the selection.
''' </summary>
Public Class DialogSelectLanguage

    Private _translator As clTranslator

    Public Sub New(translator As clTranslator, languageList As List(Of String), selectedLanguage As String)

        ' Dieser Aufruf ist für den Designer erforderlich.
        InitializeComponent()
        _translator = translator
        ' With no current language the designer texts are kept.
        If selectedLanguage <> "" Then
            translate()
        End If

        Dim n As Int32
        For Each l As String In languageList
            ' Items.Add returns the index of the new entry. If several entries match, the last one
            ' stays selected.
            n = lbLanguageSelector.Items.Add(l)
            If l = selectedLanguage Then
                ' Setting SelectedIndex also raises SelectedIndexChanged, which enables OK as
                ' well.
                lbLanguageSelector.SelectedIndex = n
                OK_Button.Enabled = True
            End If
        Next

    End Sub

    Private Sub translate()
        If Not _translator Is Nothing Then
            Dim s As String

            s = _translator.getTranslation(userStrings.dialogSelectLanguageTitel)
            If s <> "" Then
                Me.Text = s
            End If

            s = _translator.getTranslation(userStrings.dialogSelectLanguageOKButton)
            If s <> "" Then
                OK_Button.Text = s
            End If
        End If
    End Sub

    Public ReadOnly Property language As String
        Get
            ' A selected entry is required, because with none SelectedItem is Nothing and ToString
            ' throws.
            Return lbLanguageSelector.SelectedItem.ToString
        End Get
    End Property

    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click
        Me.DialogResult = DialogResult.OK
        Me.Close()
    End Sub

    Private Sub lbLanguageSelector_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lbLanguageSelector.SelectedIndexChanged
        OK_Button.Enabled = True
    End Sub

End Class
