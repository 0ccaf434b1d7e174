Public NotInheritable Class FormSplashScreen

    Private Sub FormSplashScreen_Load(sender As Object, e As EventArgs) Handles Me.Load
        ' Set up the dialog text at runtime according to the application's assembly information.  

        '   Description		 
        lblProductDescription.Text = My.Application.Info.Description

        ' These runtime values replace the designer placeholders, so the displayed version always
        ' follows the assembly's product version.
        Me.lblVersion.Text = Application.ProductVersion
        'Copyright info
        Me.lblCopyright.Text = My.Application.Info.Copyright

    End Sub

    Private Sub lblVersion_Click(sender As Object, e As EventArgs) Handles lblVersion.Click

    End Sub

    Private Sub lblProductDescription_Click(sender As Object, e As EventArgs) Handles lblProductDescription.Click

    End Sub
End Class
