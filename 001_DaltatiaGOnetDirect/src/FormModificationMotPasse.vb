''' <summary>
''' A dialog that takes a new password twice. Actualiser compares the trimmed entries; on a match it
''' stores the trimmed value and closes, and otherwise it shows a message and stays open.
''' NouveauMotPasse stays empty after Fermer, so callers can test for an empty string.
''' </summary>
Public Class FormModificationMotPasse

    Private _nouvmotpasse As String = String.Empty

    Private Sub FermerBtn_Click(sender As Object, e As EventArgs) Handles FermerBtn.Click
        Me.Close()
    End Sub

    Private Sub ActualiserBtn_Click(sender As Object, e As EventArgs) Handles ActualiserBtn.Click
        If NouvMotPasseTxtBox.Text.Trim.Equals(ConfirmeMotPasseTxtBox.Text.Trim) Then
            Me._nouvmotpasse = NouvMotPasseTxtBox.Text.Trim()
            Me.Close()
        Else
            MessageBox.Show("Les mots de passe saisis ne sont pas identiques.", "GOnet Direct - Panneau de modification de mot de passe")
        End If
    End Sub


    Public ReadOnly Property NouveauMotPasse As String
        Get
            Return Me._nouvmotpasse
        End Get
    End Property

    Public Sub New()

        ' Cet appel est requis par le concepteur.
        InitializeComponent()

        ' Ajoutez une initialisation quelconque après l'appel InitializeComponent().

    End Sub
End Class
