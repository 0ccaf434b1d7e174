<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FormModificationMotPasse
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FormModificationMotPasse))
        Me.FermerBtn = New System.Windows.Forms.Button()
        Me.ActualiserBtn = New System.Windows.Forms.Button()
        Me.Panel11 = New System.Windows.Forms.Panel()
        Me.Panel10 = New System.Windows.Forms.Panel()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.NouvMotPasseTxtBox = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.Panel3 = New System.Windows.Forms.Panel()
        Me.ConfirmeMotPasseTxtBox = New System.Windows.Forms.TextBox()
        Me.Panel11.SuspendLayout()
        Me.Panel10.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.Panel3.SuspendLayout()
        Me.SuspendLayout()
        '
        'FermerBtn
        '
        Me.FermerBtn.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(102, Byte), Integer), CType(CType(204, Byte), Integer))
        Me.FermerBtn.FlatAppearance.BorderColor = System.Drawing.Color.CadetBlue
        Me.FermerBtn.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.FermerBtn.ForeColor = System.Drawing.Color.White
        Me.FermerBtn.Location = New System.Drawing.Point(276, 72)
        Me.FermerBtn.Name = "FermerBtn"
        Me.FermerBtn.Size = New System.Drawing.Size(125, 27)
        Me.FermerBtn.TabIndex = 3
        Me.FermerBtn.Text = "Fermer"
        Me.FermerBtn.UseVisualStyleBackColor = False
        '
        'ActualiserBtn
        '
        Me.ActualiserBtn.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(102, Byte), Integer), CType(CType(204, Byte), Integer))
        Me.ActualiserBtn.FlatAppearance.BorderSize = 0
        Me.ActualiserBtn.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.ActualiserBtn.ForeColor = System.Drawing.Color.White
        Me.ActualiserBtn.Location = New System.Drawing.Point(139, 72)
        Me.ActualiserBtn.Name = "ActualiserBtn"
        Me.ActualiserBtn.Size = New System.Drawing.Size(125, 27)
        Me.ActualiserBtn.TabIndex = 2
        Me.ActualiserBtn.Text = "Actualiser"
        Me.ActualiserBtn.UseVisualStyleBackColor = False
        '
        'Panel11
        '
        Me.Panel11.BackColor = System.Drawing.Color.White
        Me.Panel11.Controls.Add(Me.ActualiserBtn)
        Me.Panel11.Controls.Add(Me.FermerBtn)
        Me.Panel11.Controls.Add(Me.Panel2)
        Me.Panel11.Controls.Add(Me.Label2)
        Me.Panel11.Controls.Add(Me.Label1)
        Me.Panel11.Controls.Add(Me.Panel10)
        Me.Panel11.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel11.Location = New System.Drawing.Point(0, 0)
        Me.Panel11.Name = "Panel11"
        Me.Panel11.Size = New System.Drawing.Size(409, 109)
        Me.Panel11.TabIndex = 24
        '
        'Panel10
        '
        Me.Panel10.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(102, Byte), Integer), CType(CType(204, Byte), Integer))
        Me.Panel10.Controls.Add(Me.Panel1)
        Me.Panel10.Location = New System.Drawing.Point(138, 11)
        Me.Panel10.Name = "Panel10"
        Me.Panel10.Padding = New System.Windows.Forms.Padding(1)
        Me.Panel10.Size = New System.Drawing.Size(264, 25)
        Me.Panel10.TabIndex = 7
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.Color.White
        Me.Panel1.Controls.Add(Me.NouvMotPasseTxtBox)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel1.Location = New System.Drawing.Point(1, 1)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(262, 23)
        Me.Panel1.TabIndex = 9
        Me.Panel1.TabStop = True
        '
        'NouvMotPasseTxtBox
        '
        Me.NouvMotPasseTxtBox.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.NouvMotPasseTxtBox.Location = New System.Drawing.Point(2, 5)
        Me.NouvMotPasseTxtBox.Name = "NouvMotPasseTxtBox"
        Me.NouvMotPasseTxtBox.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.NouvMotPasseTxtBox.Size = New System.Drawing.Size(257, 13)
        Me.NouvMotPasseTxtBox.TabIndex = 0
        Me.NouvMotPasseTxtBox.Tag = ""
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(11, 12)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(125, 18)
        Me.Label1.TabIndex = 5
        Me.Label1.Text = "Nouveau mot de passe"
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(11, 43)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(125, 35)
        Me.Label2.TabIndex = 6
        Me.Label2.Text = "Confirmation du mot de passe"
        '
        'Panel2
        '
        Me.Panel2.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(102, Byte), Integer), CType(CType(204, Byte), Integer))
        Me.Panel2.Controls.Add(Me.Panel3)
        Me.Panel2.Location = New System.Drawing.Point(139, 42)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Padding = New System.Windows.Forms.Padding(1)
        Me.Panel2.Size = New System.Drawing.Size(263, 25)
        Me.Panel2.TabIndex = 18
        '
        'Panel3
        '
        Me.Panel3.BackColor = System.Drawing.Color.White
        Me.Panel3.Controls.Add(Me.ConfirmeMotPasseTxtBox)
        Me.Panel3.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel3.Location = New System.Drawing.Point(1, 1)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(261, 23)
        Me.Panel3.TabIndex = 8
        Me.Panel3.TabStop = True
        '
        'ConfirmeMotPasseTxtBox
        '
        Me.ConfirmeMotPasseTxtBox.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.ConfirmeMotPasseTxtBox.Location = New System.Drawing.Point(3, 3)
        Me.ConfirmeMotPasseTxtBox.Name = "ConfirmeMotPasseTxtBox"
        Me.ConfirmeMotPasseTxtBox.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.ConfirmeMotPasseTxtBox.Size = New System.Drawing.Size(255, 13)
        Me.ConfirmeMotPasseTxtBox.TabIndex = 1
        Me.ConfirmeMotPasseTxtBox.Tag = "*********"
        '
        'FormModificationMotPasse
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(409, 109)
        Me.Controls.Add(Me.Panel11)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FormModificationMotPasse"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "GOnet Direct - Panneau de modification de mot de passe"
        Me.Panel11.ResumeLayout(False)
        Me.Panel10.ResumeLayout(False)
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.Panel2.ResumeLayout(False)
        Me.Panel3.ResumeLayout(False)
        Me.Panel3.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents FermerBtn As System.Windows.Forms.Button
    Friend WithEvents ActualiserBtn As System.Windows.Forms.Button
    Friend WithEvents Panel11 As System.Windows.Forms.Panel
    Friend WithEvents Panel10 As System.Windows.Forms.Panel
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents NouvMotPasseTxtBox As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents Panel3 As System.Windows.Forms.Panel
    Friend WithEvents ConfirmeMotPasseTxtBox As System.Windows.Forms.TextBox
End Class
