''' <summary>
''' Info dialog that, on load, fills its caption and labels from the running assembly's metadata and
''' closes when OK is clicked.
''' </summary>
Public NotInheritable Class programmInfoBox

    Private Sub programmInfoBox_Load(sender As Object, e As EventArgs) Handles Me.Load
        ' Den Formulartext als "Info über {Anwendungstitel}" einrichten.
        Dim ApplicationTitle As String
        ' If the assembly has no title, the caption uses the assembly name passed through
        ' GetFileNameWithoutExtension.
        If My.Application.Info.Title <> "" Then
            ApplicationTitle = My.Application.Info.Title
        Else
            ApplicationTitle = System.IO.Path.GetFileNameWithoutExtension(My.Application.Info.AssemblyName)
        End If
        Me.Text = String.Format("Info über {0}", ApplicationTitle)
        ' Alle Felder im Info-Dialogfeld auf die Assemblyinformationen setzen.
        Me.LabelProductName.Text = My.Application.Info.ProductName
        Me.LabelVersion.Text = String.Format("Version {0}", My.Application.Info.Version.ToString)
        Me.LabelCopyright.Text = My.Application.Info.Copyright
        Me.LabelCompanyName.Text = My.Application.Info.CompanyName
        Me.TextBoxDescription.Text = My.Application.Info.Description
    End Sub

    Private Sub OKButton_Click(sender As Object, e As EventArgs) Handles OKButton.Click
        Me.Close()
    End Sub

End Class
