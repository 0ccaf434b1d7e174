<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class SelectMultipleCity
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
        Me.CitiesCheckedListBox = New System.Windows.Forms.CheckedListBox()
        Me.AnnulerButton = New System.Windows.Forms.Button()
        Me.AjouterButton = New System.Windows.Forms.Button()
        Me.SearchLabel = New System.Windows.Forms.Label()
        Me.FilterTextBox = New System.Windows.Forms.TextBox()
        Me.SelectAllButton1 = New Daltatia.Common.Utilities.SelectAllButton()
        Me.SuspendLayout()
        '
        'CitiesCheckedListBox
        '
        Me.CitiesCheckedListBox.CheckOnClick = True
        Me.CitiesCheckedListBox.FormattingEnabled = True
        Me.CitiesCheckedListBox.Location = New System.Drawing.Point(12, 12)
        Me.CitiesCheckedListBox.Name = "CitiesCheckedListBox"
        Me.CitiesCheckedListBox.Size = New System.Drawing.Size(349, 259)
        Me.CitiesCheckedListBox.TabIndex = 0
        '
        'AnnulerButton
        '
        Me.AnnulerButton.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.AnnulerButton.Location = New System.Drawing.Point(286, 277)
        Me.AnnulerButton.Name = "AnnulerButton"
        Me.AnnulerButton.Size = New System.Drawing.Size(75, 23)
        Me.AnnulerButton.TabIndex = 1
        Me.AnnulerButton.Text = "Annuler"
        Me.AnnulerButton.UseVisualStyleBackColor = True
        '
        'AjouterButton
        '
        Me.AjouterButton.Location = New System.Drawing.Point(205, 276)
        Me.AjouterButton.Name = "AjouterButton"
        Me.AjouterButton.Size = New System.Drawing.Size(75, 23)
        Me.AjouterButton.TabIndex = 2
        Me.AjouterButton.Text = "Ajouter"
        Me.AjouterButton.UseVisualStyleBackColor = True
        '
        'SearchLabel
        '
        Me.SearchLabel.AutoSize = True
        Me.SearchLabel.Location = New System.Drawing.Point(12, 280)
        Me.SearchLabel.Name = "SearchLabel"
        Me.SearchLabel.Size = New System.Drawing.Size(35, 13)
        Me.SearchLabel.TabIndex = 3
        Me.SearchLabel.Text = "Filtre :"
        '
        'FilterTextBox
        '
        Me.FilterTextBox.Location = New System.Drawing.Point(53, 277)
        Me.FilterTextBox.Name = "FilterTextBox"
        Me.FilterTextBox.Size = New System.Drawing.Size(107, 20)
        Me.FilterTextBox.TabIndex = 4
        '
        'SelectAllButton1
        '
        Me.SelectAllButton1.Location = New System.Drawing.Point(163, 276)
        Me.SelectAllButton1.Margin = New System.Windows.Forms.Padding(0)
        Me.SelectAllButton1.Name = "SelectAllButton1"
        Me.SelectAllButton1.Size = New System.Drawing.Size(23, 23)
        Me.SelectAllButton1.TabIndex = 5
        '
        'SelectMultipleCity
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.AnnulerButton
        Me.ClientSize = New System.Drawing.Size(370, 308)
        Me.Controls.Add(Me.SelectAllButton1)
        Me.Controls.Add(Me.FilterTextBox)
        Me.Controls.Add(Me.SearchLabel)
        Me.Controls.Add(Me.AjouterButton)
        Me.Controls.Add(Me.AnnulerButton)
        Me.Controls.Add(Me.CitiesCheckedListBox)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "SelectMultipleCity"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "GOnet Direct - Sélection de municipalités"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Private WithEvents CitiesCheckedListBox As CheckedListBox
    Private WithEvents AnnulerButton As Button
    Private WithEvents AjouterButton As Button
    Private WithEvents SearchLabel As Label
    Private WithEvents FilterTextBox As TextBox
    Friend WithEvents SelectAllButton1 As Common.Utilities.SelectAllButton
End Class
