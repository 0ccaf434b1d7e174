<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class WizardForm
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(WizardForm))
        Me.butSuivant = New System.Windows.Forms.Button()
        Me.butPrecedent = New System.Windows.Forms.Button()
        Me.AnnulerButton = New System.Windows.Forms.Button()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.SuspendLayout()
        '
        'butSuivant
        '
        Me.butSuivant.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(102, Byte), Integer), CType(CType(204, Byte), Integer))
        Me.butSuivant.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.butSuivant.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.butSuivant.ForeColor = System.Drawing.Color.White
        Me.butSuivant.Location = New System.Drawing.Point(141, 355)
        Me.butSuivant.Name = "butSuivant"
        Me.butSuivant.Size = New System.Drawing.Size(78, 26)
        Me.butSuivant.TabIndex = 9
        Me.butSuivant.Text = "Suivant"
        Me.butSuivant.UseVisualStyleBackColor = False
        '
        'butPrecedent
        '
        Me.butPrecedent.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(102, Byte), Integer), CType(CType(204, Byte), Integer))
        Me.butPrecedent.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.butPrecedent.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.butPrecedent.ForeColor = System.Drawing.Color.White
        Me.butPrecedent.Location = New System.Drawing.Point(57, 355)
        Me.butPrecedent.Name = "butPrecedent"
        Me.butPrecedent.Size = New System.Drawing.Size(78, 26)
        Me.butPrecedent.TabIndex = 10
        Me.butPrecedent.Text = "Précédent"
        Me.butPrecedent.UseVisualStyleBackColor = False
        '
        'AnnulerButton
        '
        Me.AnnulerButton.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(102, Byte), Integer), CType(CType(204, Byte), Integer))
        Me.AnnulerButton.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.AnnulerButton.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.AnnulerButton.ForeColor = System.Drawing.Color.White
        Me.AnnulerButton.Location = New System.Drawing.Point(225, 355)
        Me.AnnulerButton.Name = "AnnulerButton"
        Me.AnnulerButton.Size = New System.Drawing.Size(78, 26)
        Me.AnnulerButton.TabIndex = 11
        Me.AnnulerButton.Text = "Annuler"
        Me.AnnulerButton.UseVisualStyleBackColor = False
        '
        'GroupBox1
        '
        Me.GroupBox1.Location = New System.Drawing.Point(6, 7)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(300, 342)
        Me.GroupBox1.TabIndex = 12
        Me.GroupBox1.TabStop = False
        '
        'WizardForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(315, 386)
        Me.Controls.Add(Me.AnnulerButton)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.butPrecedent)
        Me.Controls.Add(Me.butSuivant)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "WizardForm"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "GOnet Direct - Assistant"
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents butSuivant As System.Windows.Forms.Button
    Friend WithEvents butPrecedent As System.Windows.Forms.Button
    Friend WithEvents AnnulerButton As System.Windows.Forms.Button
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox

End Class
