<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ListConfigurationsForm
    Inherits System.Windows.Forms.Form

    'Form remplace la méthode Dispose pour nettoyer la liste des composants.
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ListConfigurationsForm))
        Me.CityButtonsList = New Daltatia.GOnetDirect.ButtonsListControl()
        Me.SuspendLayout()
        '
        'CityButtonsList
        '
        Me.CityButtonsList.Dock = System.Windows.Forms.DockStyle.Fill
        Me.CityButtonsList.DockInParent = True
        Me.CityButtonsList.Location = New System.Drawing.Point(0, 0)
        Me.CityButtonsList.MaximumDisplayButtons = 15
        Me.CityButtonsList.Name = "CityButtonsList"
        Me.CityButtonsList.Size = New System.Drawing.Size(232, 268)
        Me.CityButtonsList.TabIndex = 0
        '
        'ListConfigurationsForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(232, 268)
        Me.Controls.Add(Me.CityButtonsList)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "ListConfigurationsForm"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "GOnet Direct - Municipalités"
        Me.TopMost = True
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents CityButtonsList As Daltatia.GOnetDirect.ButtonsListControl
End Class
