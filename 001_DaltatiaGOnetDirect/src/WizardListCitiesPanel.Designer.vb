<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class WizardListCitiesPanel
    Inherits System.Windows.Forms.UserControl

    'UserControl remplace la méthode Dispose pour nettoyer la liste des composants.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Requise par le Concepteur Windows Form
    Private components As System.ComponentModel.IContainer

    'REMARQUE : la procédure suivante est requise par le Concepteur Windows Form
    'Elle peut être modifiée à l'aide du Concepteur Windows Form.  
    'Ne la modifiez pas à l'aide de l'éditeur de code.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.CityLabel = New System.Windows.Forms.Label()
        Me.CitiesListBox = New System.Windows.Forms.ListBox()
        Me.SuspendLayout()
        '
        'CityLabel
        '
        Me.CityLabel.Location = New System.Drawing.Point(22, 8)
        Me.CityLabel.Name = "CityLabel"
        Me.CityLabel.Size = New System.Drawing.Size(259, 37)
        Me.CityLabel.TabIndex = 0
        Me.CityLabel.Text = "L’assistant de GOnet Direct a déterminé que vous aviez accès aux municipalités sui" & _
    "vantes :"
        '
        'CitiesListBox
        '
        Me.CitiesListBox.FormattingEnabled = True
        Me.CitiesListBox.Location = New System.Drawing.Point(25, 48)
        Me.CitiesListBox.Name = "CitiesListBox"
        Me.CitiesListBox.Size = New System.Drawing.Size(256, 264)
        Me.CitiesListBox.Sorted = True
        Me.CitiesListBox.TabIndex = 1
        '
        'WizardListCitiesPanel
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.CitiesListBox)
        Me.Controls.Add(Me.CityLabel)
        Me.Name = "WizardListCitiesPanel"
        Me.Size = New System.Drawing.Size(284, 322)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents CityLabel As Label
    Friend WithEvents CitiesListBox As ListBox
End Class
