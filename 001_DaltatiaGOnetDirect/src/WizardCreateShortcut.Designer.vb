<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class WizardCreateShortcut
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(WizardCreateShortcut))
        Me.Label1 = New System.Windows.Forms.Label()
        Me.CreateShortCutCheckBox = New System.Windows.Forms.CheckBox()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(22, 8)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(259, 152)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = resources.GetString("Label1.Text")
        '
        'CreateShortCutCheckBox
        '
        Me.CreateShortCutCheckBox.Location = New System.Drawing.Point(25, 164)
        Me.CreateShortCutCheckBox.Name = "CreateShortCutCheckBox"
        Me.CreateShortCutCheckBox.Size = New System.Drawing.Size(256, 31)
        Me.CreateShortCutCheckBox.TabIndex = 1
        Me.CreateShortCutCheckBox.Text = "Créer un raccourci sur le bureau pour chacune des villes."
        Me.CreateShortCutCheckBox.UseVisualStyleBackColor = True
        '
        'WizardCreateShortcut
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.CreateShortCutCheckBox)
        Me.Controls.Add(Me.Label1)
        Me.Name = "WizardCreateShortcut"
        Me.Size = New System.Drawing.Size(284, 303)
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents Label1 As Label
    Friend WithEvents CreateShortCutCheckBox As CheckBox
End Class
