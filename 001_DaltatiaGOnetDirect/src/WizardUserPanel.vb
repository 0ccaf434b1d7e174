''' <summary>
''' Wizard page of the GOnet account; Enter in the password goes to the next page.
''' </summary>
Public Class WizardUserPanel

    Public Property Wizard As WizardForm

    Public ReadOnly Property UserName As String
        Get
            Return UserNameTextBox.Text
        End Get
    End Property

    Public ReadOnly Property Password As String
        Get
            Return PasswordTextBox.Text
        End Get
    End Property

    Public Sub New()
        ' Cet appel est requis par le concepteur.
        InitializeComponent()

        ' The saved accounts' names are the suggestions of the name field.
        UserNameTextBox.MyAutoCompleteSource = (From user In My.Application.GonetDirectConfig.AzUsers.Users
                                                Select user.UserName).Distinct().ToList()
    End Sub

    Private Sub PasswordTextBox_KeyDown(sender As Object, e As KeyEventArgs) Handles PasswordTextBox.KeyDown
        If e.KeyCode = Keys.Enter Then
            e.SuppressKeyPress = True
            Wizard.SetNextPanel()
        End If
    End Sub

End Class
