<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ConfigurationForm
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
        Me.UsersLabel = New System.Windows.Forms.Label()
        Me.UsersListBox = New System.Windows.Forms.ListBox()
        Me.CitiesLabel = New System.Windows.Forms.Label()
        Me.CitiesListBox = New System.Windows.Forms.ListBox()
        Me.NouvelUtilisateurButton = New System.Windows.Forms.Button()
        Me.ModifierMotPasseButton = New System.Windows.Forms.Button()
        Me.AjouterMunicipalitesButton = New System.Windows.Forms.Button()
        Me.HotKeyLabel = New System.Windows.Forms.Label()
        Me.KeyComboBox = New System.Windows.Forms.ComboBox()
        Me.CtrlCheckBox = New System.Windows.Forms.CheckBox()
        Me.AltCheckBox = New System.Windows.Forms.CheckBox()
        Me.ShiftCheckBox = New System.Windows.Forms.CheckBox()
        Me.ShortcutNewCityCheckBox = New System.Windows.Forms.CheckBox()
        Me.SuspendLayout()
        '
        'UsersLabel
        '
        Me.UsersLabel.AutoSize = True
        Me.UsersLabel.Location = New System.Drawing.Point(12, 9)
        Me.UsersLabel.Name = "UsersLabel"
        Me.UsersLabel.TabIndex = 0
        Me.UsersLabel.Text = "Utilisateurs"
        '
        'UsersListBox
        '
        Me.UsersListBox.FormattingEnabled = True
        Me.UsersListBox.Location = New System.Drawing.Point(12, 27)
        Me.UsersListBox.Name = "UsersListBox"
        Me.UsersListBox.Size = New System.Drawing.Size(200, 160)
        Me.UsersListBox.TabIndex = 1
        '
        'CitiesLabel
        '
        Me.CitiesLabel.AutoSize = True
        Me.CitiesLabel.Location = New System.Drawing.Point(230, 9)
        Me.CitiesLabel.Name = "CitiesLabel"
        Me.CitiesLabel.TabIndex = 2
        Me.CitiesLabel.Text = "Municipalités"
        '
        'CitiesListBox
        '
        Me.CitiesListBox.FormattingEnabled = True
        Me.CitiesListBox.Location = New System.Drawing.Point(230, 27)
        Me.CitiesListBox.Name = "CitiesListBox"
        Me.CitiesListBox.Size = New System.Drawing.Size(270, 160)
        Me.CitiesListBox.Sorted = True
        Me.CitiesListBox.TabIndex = 3
        '
        'NouvelUtilisateurButton
        '
        Me.NouvelUtilisateurButton.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(102, Byte), Integer), CType(CType(204, Byte), Integer))
        Me.NouvelUtilisateurButton.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.NouvelUtilisateurButton.ForeColor = System.Drawing.Color.White
        Me.NouvelUtilisateurButton.Location = New System.Drawing.Point(12, 195)
        Me.NouvelUtilisateurButton.Name = "NouvelUtilisateurButton"
        Me.NouvelUtilisateurButton.Size = New System.Drawing.Size(200, 27)
        Me.NouvelUtilisateurButton.TabIndex = 4
        Me.NouvelUtilisateurButton.Text = "Nouvel utilisateur"
        Me.NouvelUtilisateurButton.UseVisualStyleBackColor = False
        '
        'ModifierMotPasseButton
        '
        Me.ModifierMotPasseButton.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(102, Byte), Integer), CType(CType(204, Byte), Integer))
        Me.ModifierMotPasseButton.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.ModifierMotPasseButton.ForeColor = System.Drawing.Color.White
        Me.ModifierMotPasseButton.Location = New System.Drawing.Point(12, 228)
        Me.ModifierMotPasseButton.Name = "ModifierMotPasseButton"
        Me.ModifierMotPasseButton.Size = New System.Drawing.Size(200, 27)
        Me.ModifierMotPasseButton.TabIndex = 5
        Me.ModifierMotPasseButton.Text = "Modifier le mot de passe"
        Me.ModifierMotPasseButton.UseVisualStyleBackColor = False
        '
        'AjouterMunicipalitesButton
        '
        Me.AjouterMunicipalitesButton.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(102, Byte), Integer), CType(CType(204, Byte), Integer))
        Me.AjouterMunicipalitesButton.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.AjouterMunicipalitesButton.ForeColor = System.Drawing.Color.White
        Me.AjouterMunicipalitesButton.Location = New System.Drawing.Point(230, 195)
        Me.AjouterMunicipalitesButton.Name = "AjouterMunicipalitesButton"
        Me.AjouterMunicipalitesButton.Size = New System.Drawing.Size(270, 27)
        Me.AjouterMunicipalitesButton.TabIndex = 6
        Me.AjouterMunicipalitesButton.Text = "Ajouter des municipalités"
        Me.AjouterMunicipalitesButton.UseVisualStyleBackColor = False
        '
        'HotKeyLabel
        '
        Me.HotKeyLabel.AutoSize = True
        Me.HotKeyLabel.Location = New System.Drawing.Point(12, 273)
        Me.HotKeyLabel.Name = "HotKeyLabel"
        Me.HotKeyLabel.TabIndex = 7
        Me.HotKeyLabel.Text = "Touche d'accès rapide"
        '
        'KeyComboBox
        '
        Me.KeyComboBox.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.KeyComboBox.FormattingEnabled = True
        Me.KeyComboBox.Location = New System.Drawing.Point(140, 269)
        Me.KeyComboBox.Name = "KeyComboBox"
        Me.KeyComboBox.Size = New System.Drawing.Size(72, 21)
        Me.KeyComboBox.TabIndex = 8
        '
        'CtrlCheckBox
        '
        Me.CtrlCheckBox.Location = New System.Drawing.Point(230, 268)
        Me.CtrlCheckBox.Name = "CtrlCheckBox"
        Me.CtrlCheckBox.Size = New System.Drawing.Size(55, 24)
        Me.CtrlCheckBox.TabIndex = 9
        Me.CtrlCheckBox.Text = "Ctrl"
        Me.CtrlCheckBox.UseVisualStyleBackColor = True
        '
        'AltCheckBox
        '
        Me.AltCheckBox.Location = New System.Drawing.Point(290, 268)
        Me.AltCheckBox.Name = "AltCheckBox"
        Me.AltCheckBox.Size = New System.Drawing.Size(55, 24)
        Me.AltCheckBox.TabIndex = 10
        Me.AltCheckBox.Text = "Alt"
        Me.AltCheckBox.UseVisualStyleBackColor = True
        '
        'ShiftCheckBox
        '
        Me.ShiftCheckBox.Location = New System.Drawing.Point(350, 268)
        Me.ShiftCheckBox.Name = "ShiftCheckBox"
        Me.ShiftCheckBox.Size = New System.Drawing.Size(55, 24)
        Me.ShiftCheckBox.TabIndex = 11
        Me.ShiftCheckBox.Text = "Maj"
        Me.ShiftCheckBox.UseVisualStyleBackColor = True
        '
        'ShortcutNewCityCheckBox
        '
        Me.ShortcutNewCityCheckBox.Location = New System.Drawing.Point(12, 298)
        Me.ShortcutNewCityCheckBox.Name = "ShortcutNewCityCheckBox"
        Me.ShortcutNewCityCheckBox.Size = New System.Drawing.Size(488, 24)
        Me.ShortcutNewCityCheckBox.TabIndex = 12
        Me.ShortcutNewCityCheckBox.Text = "Créer un raccourci sur le bureau pour chaque nouvelle municipalité"
        Me.ShortcutNewCityCheckBox.UseVisualStyleBackColor = True
        '
        'ConfigurationForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(512, 330)
        Me.Controls.Add(Me.ShortcutNewCityCheckBox)
        Me.Controls.Add(Me.ShiftCheckBox)
        Me.Controls.Add(Me.AltCheckBox)
        Me.Controls.Add(Me.CtrlCheckBox)
        Me.Controls.Add(Me.KeyComboBox)
        Me.Controls.Add(Me.HotKeyLabel)
        Me.Controls.Add(Me.AjouterMunicipalitesButton)
        Me.Controls.Add(Me.ModifierMotPasseButton)
        Me.Controls.Add(Me.NouvelUtilisateurButton)
        Me.Controls.Add(Me.CitiesListBox)
        Me.Controls.Add(Me.CitiesLabel)
        Me.Controls.Add(Me.UsersListBox)
        Me.Controls.Add(Me.UsersLabel)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.Name = "ConfigurationForm"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "GOnet Direct - Configuration"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents UsersLabel As System.Windows.Forms.Label
    Friend WithEvents UsersListBox As System.Windows.Forms.ListBox
    Friend WithEvents CitiesLabel As System.Windows.Forms.Label
    Friend WithEvents CitiesListBox As System.Windows.Forms.ListBox
    Friend WithEvents NouvelUtilisateurButton As System.Windows.Forms.Button
    Friend WithEvents ModifierMotPasseButton As System.Windows.Forms.Button
    Friend WithEvents AjouterMunicipalitesButton As System.Windows.Forms.Button
    Friend WithEvents HotKeyLabel As System.Windows.Forms.Label
    Friend WithEvents KeyComboBox As System.Windows.Forms.ComboBox
    Friend WithEvents CtrlCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents AltCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents ShiftCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents ShortcutNewCityCheckBox As System.Windows.Forms.CheckBox
End Class
