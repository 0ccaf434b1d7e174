' Runs a five-page setup wizard that collects a user's name and password, fetches that user's
' cities, asks whether to create a shortcut, then stores the result in the application's
' GonetDirect configuration. The pages are UserControls held in _panels and shown one at a time in
' GroupBox1; _currentPanelIndex tracks the position and SetNextPreviousButtons keeps the buttons
' in step. Leaving the user page builds _user and _listCities, which SetPanel later hands to the
' cities page, and leaving the shortcut page calls SaveData. The form closes with DialogResult.Yes
' after the last page or No on cancel, and NewUser reports whether a user was added.
Imports System.Linq
Imports Daltatia.Common.Cities
Imports Daltatia.GOnetDirect.Settings
Imports System.Collections.Generic

Public Class WizardForm

#Region "Variables"

    Private _panels As List(Of UserControl)

    Private _currentPanel As UserControl

    Private _currentPanelIndex As Integer = 0

    Private _user As AzUser

    Private _listCities As List(Of AzCity)

    Private _createShortcut As Boolean

    Private _newUser As Boolean

#End Region

#Region "New"

    Public Sub New()
        'Cet appel est requis par le Concepteur Windows Form.
        InitializeComponent()

    End Sub

#End Region

#Region "Accesseurs"

    Public ReadOnly Property NewUser As Boolean
        Get
            Return _newUser
        End Get
    End Property

#End Region

#Region "Methodes"

    Private Sub WizardForm_Load(sender As Object, e As EventArgs) Handles Me.Load

        _panels = New List(Of UserControl)

        'Création des différentes pages de Configuration
        _panels.Add(New WizardInitPanel)
        ' This order sets the flow: the user page must come before the cities page, because the
        ' cities are fetched on leaving it, and SaveData runs on leaving the shortcut page, before
        ' the final step.
        _panels.Add(New WizardUserPanel)
        _panels.Add(New WizardListCitiesPanel)
        _panels.Add(New WizardCreateShortcut)
        _panels.Add(New WizardFinalStep)

        _currentPanelIndex = 0
        Me.SetNextPreviousButtons()

        Me.SetPanel(_panels(_currentPanelIndex))
    End Sub

    ''' <summary>
    ''' Sauvegarde des données de Configurations
    ''' </summary>
    Private Sub SaveData()
        'Ajout de la nouveau config
        Dim savedUser As AzUser = My.Application.GonetDirectConfig.AzUsers.Users.FirstOrDefault(Function(u) u.UserName = _user.UserName)
        'Création d'un nouveau user, sinon mise à jour
        If savedUser Is Nothing Then
            ' No saved user has that name, so the wizard's own object is stored with a new Id.
            savedUser = _user
            savedUser.Id = Guid.NewGuid()

            My.Application.GonetDirectConfig.AzUsers.Users.Add(savedUser)
            My.Application.UpdateNewGonetConfig()
            _newUser = True
        Else
            ' For an existing name only the password is replaced; the rest of the stored user,
            ' including its Id, is kept.
            savedUser.Password = _user.Password
        End If

        My.Application.SaveMultipleCities(_listCities, savedUser, Me._createShortcut)

    End Sub

    Private Sub SetPanel(panel As UserControl)
        Me.GroupBox1.Controls.Clear()

        panel.Top = 16
        panel.Left = 10
        Me._currentPanel = panel

        If TypeOf panel Is WizardListCitiesPanel Then
            ' The cities fetched when leaving the user page are handed to this page each time it
            ' is shown.
            CType(panel, WizardListCitiesPanel).SetListCities(_listCities)
        End If

        If TypeOf panel Is WizardUserPanel Then
            ' Gives the user page a reference to this form.
            CType(panel, WizardUserPanel).Wizard = Me
        End If

        Me.GroupBox1.Controls.Add(panel)
    End Sub

    Private Sub AnnulerButton_Click(sender As Object, e As EventArgs) Handles AnnulerButton.Click
        Me.DialogResult = DialogResult.No

        Me.Close()
    End Sub

    Private Sub SetNextPreviousButtons()

        ' On the last page Next becomes Finish and both Cancel and Previous are disabled, since
        ' SaveData has already run by then. With five pages, index 4 is the last one.
        If Me._currentPanelIndex = (Me._panels.Count - 1) Then
            Me.butSuivant.Text = My.Resources.Button_Finish
            Me.AnnulerButton.Enabled = False
            Me.butPrecedent.Enabled = False
        Else
            Me.butSuivant.Text = My.Resources.Button_Next
            Me.AnnulerButton.Enabled = True
            Me.butPrecedent.Enabled = Me._currentPanelIndex > 0
        End If

    End Sub

    ''' <summary>
    ''' Itération vers la page de config suivante
    ''' </summary>
    Friend Sub SetNextPanel()
        'Stocke les différentes données de l'utilisateur
        If TypeOf _currentPanel Is WizardUserPanel Then
            'Récupèration des données d'utilisateurs
            Dim currentUserPanel As WizardUserPanel = CType(_currentPanel, WizardUserPanel)
            _user = New AzUser
            _user.UserName = currentUserPanel.UserName
            ' The stored password is encrypted, but the plain password from the panel is the one
            ' sent to fetch the cities.
            _user.Password = My.Application.EncriptPassword(currentUserPanel.Password)

            Try
                _listCities = CitiesAccess.GetUserCities(My.Settings.UserCitiesUrl, _user.UserName, currentUserPanel.Password)
            Catch exUser As UserException
                MessageBox.Show(My.Resources.InvalidGOnetUser,
                                String.Format(My.Resources.ErrorTitle, My.Resources.ApplicationName),
                                MessageBoxButtons.OK, MessageBoxIcon.Error)
                ' Leaving here keeps the wizard on the user page, so the name and password can be
                ' corrected and tried again.
                Exit Sub
            End Try
        End If

        'Sauvegarde des données
        If TypeOf _currentPanel Is WizardCreateShortcut Then
            Me._createShortcut = CType(_currentPanel, WizardCreateShortcut).CreateShortcut

            Me.SaveData()
        End If

        'Passe à la page de config suivante
        If Me._currentPanelIndex = (Me._panels.Count - 1) Then
            Me.DialogResult = DialogResult.Yes

            Me.Close()
        Else
            _currentPanelIndex += 1
            Me.SetNextPreviousButtons()

            Me.SetPanel(_panels(_currentPanelIndex))
        End If

    End Sub

    Private Sub butSuivant_Click(sender As Object, e As EventArgs) Handles butSuivant.Click
        Me.SetNextPanel()
    End Sub

    ''' <summary>
    ''' Itération vers la page de config précédente
    ''' </summary>
    Private Sub SetPreviousPanel()
        If Me._currentPanelIndex = 0 Then
            Exit Sub
        End If

        _currentPanelIndex -= 1

        Me.SetNextPreviousButtons()

        Me.SetPanel(_panels(Me._currentPanelIndex))
    End Sub

    Private Sub butPrecedent_Click(sender As Object, e As EventArgs) Handles butPrecedent.Click
        Me.SetPreviousPanel()
    End Sub

#End Region

End Class
