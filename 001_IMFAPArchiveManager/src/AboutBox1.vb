''' <summary>
''' Fills the About dialog's window title and labels from the application's assembly information
''' when the dialog loads, and closes it on OK. The two handlers share no state.
''' </summary>
Public NotInheritable Class AboutBox1

    Private Sub AboutBox1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' The texts come from the assembly's attributes.
        With My.Application.Info
            Me.Text = "About " & .Title
            LabelTitle.Text = .Title
            LabelVersion.Text = "Version " & .Version.ToString
            LabelCopyright.Text = .Copyright
            LabelDescription.Text = .Description
        End With
    End Sub

    Private Sub OKButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OKButton.Click
        Me.Close()
    End Sub

End Class
