Public NotInheritable Class frmAbout

    Private Sub frmAbout_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        'Fill the box from the assembly information
        With My.Application.Info
            Me.Text = "About " + .Title
            lblTitle.Text = .Title
            lblVersion.Text = "Version " + .Version.ToString
            lblCopyright.Text = .Copyright
            txtDescription.Text = .Description
        End With
    End Sub

End Class
