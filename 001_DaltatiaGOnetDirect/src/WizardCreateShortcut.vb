''' <summary>
''' Exposes whether the wizard's create-shortcut box is checked.
''' </summary>
Public Class WizardCreateShortcut

    Public ReadOnly Property CreateShortcut() As Boolean
        Get
            Return CreateShortCutCheckBox.Checked
        End Get
    End Property
End Class
