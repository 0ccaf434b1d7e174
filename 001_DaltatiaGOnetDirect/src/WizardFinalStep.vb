Imports Daltatia.GOnetDirect.Settings

''' <summary>
''' Last wizard page; it only shows text from the resources.
''' </summary>
Public Class WizardFinalStep

#Region "New"

    Public Sub New()
        ' Cet appel est requis par le concepteur.
        InitializeComponent()

    End Sub

#End Region

End Class
