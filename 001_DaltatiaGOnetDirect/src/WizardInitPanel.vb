''' <summary>
''' First wizard page; it only says what the wizard is about to do.
''' </summary>
Public Class WizardInitPanel

End Class
