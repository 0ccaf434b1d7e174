' Main window of the program. On Load it fills the hot key choices and options from
' My.Application.GonetDirectConfig, binds the accounts and their cities, then registers the hot
' key through a KeyboardHook. Each option or hot key change is written at once into
' GonetDirectConfig and saved with UpdateNewGonetConfig, and a hot key change also re-registers
' the key. Pressing the hot key shows a ListConfigurationsForm that is built once and kept. Adding
' an account or cities disposes that window, so the next press builds it with the new data.
Imports Daltatia.GOnetDirect.Settings

''' <summary>
''' Fenêtre principale : comptes et municipalités, touche d'accès rapide et options
''' </summary>
Public Class ConfigurationForm

    ''' <summary>
    ''' Created in Load before the first RegisterHotKey; its KeyPressed event opens the city list
    ''' window.
    ''' </summary>
    Private WithEvents _keyboardHook As KeyboardHook

    ''' <summary>
    ''' Id that the hook's RegisterHotKey returned; 0 means no hot key is registered, so
    ''' RegisterHotKey has nothing to unregister.
    ''' </summary>
    Private _hotKeyId As Integer

    ''' <summary>
    ''' Built on the first hot key press and kept between presses; it is Nothing again after
    ''' ResetListConfigurationsForm.
    ''' </summary>
    Private _listConfigurationsForm As ListConfigurationsForm

    ''' <summary>
    ''' True while Load fills the controls, so their change events save nothing.
    ''' </summary>
    Private _loading As Boolean

    Private Sub ConfigurationForm_Load(sender As Object, e As EventArgs) Handles Me.Load
        Dim config As GonetDirectConfig = My.Application.GonetDirectConfig

        ' Setting the controls below raises their change events, which must neither save nor
        ' register while the values come from the file.
        _loading = True
        ' The 26 letters, then F1 to F12, give 38 choices.
        For key As Keys = Keys.A To Keys.Z
            KeyComboBox.Items.Add(New AzKey(key.ToString(), key))
        Next
        For key As Keys = Keys.F1 To Keys.F12
            KeyComboBox.Items.Add(New AzKey(key.ToString(), key))
        Next
        ' An AppKey that matches no item's key name, an empty one for example, leaves no key
        ' selected, so RegisterHotKey registers nothing.
        KeyComboBox.SelectedItem = KeyComboBox.Items.Cast(Of AzKey)().FirstOrDefault(Function(k) k.Key.ToString() = config.AppKey)
        CtrlCheckBox.Checked = config.AppUseCtrlKey
        AltCheckBox.Checked = config.AppUseAltKey
        ShiftCheckBox.Checked = config.AppUseShiftKey
        ShortcutNewCityCheckBox.Checked = CBool(config.CreateShortcutNewCity)
        _loading = False

        Me.LoadUsers()

        ' The hook must exist before RegisterHotKey; the _loading guard keeps the change handlers
        ' from reaching it any earlier.
        _keyboardHook = New KeyboardHook
        Me.RegisterHotKey()
    End Sub

#Region "Utilisateurs et municipalités"

    Private Sub LoadUsers()
        ' Clearing the binding first lets DisplayMember be set and the list rebind. The list box
        ' holds a copy of the list but the same AzUser objects, so an account added to the
        ' configuration shows only after the next LoadUsers.
        UsersListBox.DataSource = Nothing
        UsersListBox.DisplayMember = "UserName"
        UsersListBox.DataSource = My.Application.GonetDirectConfig.AzUsers.Users.ToList()
        ' Refreshes the cities for the account that the new binding selected; LoadCities also runs
        ' on SelectedIndexChanged.
        Me.LoadCities()
    End Sub

    Private Sub LoadCities() Handles UsersListBox.SelectedIndexChanged
        CitiesListBox.Items.Clear()
        Dim user As AzUser = TryCast(UsersListBox.SelectedItem, AzUser)
        If user Is Nothing Then Exit Sub

        ' The selected account's settings are joined on city code with the full city list, and the
        ' names keep the settings' order. A setting whose code is not in Cities.xml shows no name.
        Dim names = From setting In My.Application.GonetDirectConfig.AzCitiesSettings.Cities
                    Where setting.UserId = user.Id
                    Join city In My.Application.GetFiltredList("") On setting.CityCode Equals city.Code
                    Select city.Name
        CitiesListBox.Items.AddRange(names.ToArray())
    End Sub

    ''' <summary>
    ''' The city list window is made anew on the next hot key, with the accounts' new cities.
    ''' </summary>
    Private Sub ResetListConfigurationsForm()
        ' The next KeyboardHook_KeyPressed then finds Nothing and builds the window again.
        If _listConfigurationsForm IsNot Nothing Then _listConfigurationsForm.Dispose()
        _listConfigurationsForm = Nothing
    End Sub

    Private Sub NouvelUtilisateurButton_Click(sender As Object, e As EventArgs) Handles NouvelUtilisateurButton.Click
        Using wizard As New WizardForm
            ' Only a Yes result reloads the accounts and drops the city window.
            If wizard.ShowDialog(Me) = DialogResult.Yes Then
                Me.LoadUsers()
                Me.ResetListConfigurationsForm()
            End If
        End Using
    End Sub

    Private Sub AjouterMunicipalitesButton_Click(sender As Object, e As EventArgs) Handles AjouterMunicipalitesButton.Click
        Dim user As AzUser = TryCast(UsersListBox.SelectedItem, AzUser)
        If user Is Nothing Then Exit Sub

        Using dialog As New SelectMultipleCity With {.User = user}
            If dialog.ShowDialog(Me) = DialogResult.Yes Then
                ' The checkbox holds the same value as CreateShortcutNewCity, because its change
                ' handler saves it there.
                My.Application.SaveMultipleCities(dialog.GetSelectedCities(), user, ShortcutNewCityCheckBox.Checked)
                Me.LoadCities()
                Me.ResetListConfigurationsForm()
            End If
        End Using
    End Sub

    Private Sub ModifierMotPasseButton_Click(sender As Object, e As EventArgs) Handles ModifierMotPasseButton.Click
        Dim user As AzUser = TryCast(UsersListBox.SelectedItem, AzUser)
        If user Is Nothing Then Exit Sub

        Using dialog As New FormModificationMotPasse
            ' The dialog's result is not read; an empty NouveauMotPasse is what leaves the
            ' password unchanged.
            dialog.ShowDialog(Me)
            If dialog.NouveauMotPasse <> "" Then
                ' user is the same object as the one in GonetDirectConfig.AzUsers.Users, so saving
                ' the configuration stores its new encrypted password.
                user.Password = My.Application.EncriptPassword(dialog.NouveauMotPasse)
                My.Application.UpdateNewGonetConfig()
            End If
        End Using
    End Sub

    Private Sub ShortcutNewCityCheckBox_CheckedChanged(sender As Object, e As EventArgs) Handles ShortcutNewCityCheckBox.CheckedChanged
        If _loading Then Exit Sub
        My.Application.GonetDirectConfig.CreateShortcutNewCity = ShortcutNewCityCheckBox.Checked
        My.Application.UpdateNewGonetConfig()
    End Sub

#End Region

#Region "Touche d'accès rapide"

    Private Sub HotKey_Changed(sender As Object, e As EventArgs) Handles KeyComboBox.SelectedIndexChanged, CtrlCheckBox.CheckedChanged, AltCheckBox.CheckedChanged, ShiftCheckBox.CheckedChanged
        If _loading Then Exit Sub
        Dim config As GonetDirectConfig = My.Application.GonetDirectConfig
        Dim key As AzKey = TryCast(KeyComboBox.SelectedItem, AzKey)
        ' With no key chosen, String.Empty is stored, and Load later matches that to no item.
        config.AppKey = If(key Is Nothing, String.Empty, key.Key.ToString())
        config.AppUseCtrlKey = CtrlCheckBox.Checked
        config.AppUseAltKey = AltCheckBox.Checked
        config.AppUseShiftKey = ShiftCheckBox.Checked
        My.Application.UpdateNewGonetConfig()

        ' This runs after the save, so a combination the hook refuses is still kept in the
        ' configuration.
        Me.RegisterHotKey()
    End Sub

    ''' <summary>
    ''' Replaces the registered hot key with the chosen one; none while no key is chosen. A
    ''' combination that is already taken is reported and left unregistered.
    ''' </summary>
    Private Sub RegisterHotKey()
        If _hotKeyId <> 0 Then
            _keyboardHook.UnregisterHotKey(_hotKeyId)
            _hotKeyId = 0
        End If

        Dim key As AzKey = TryCast(KeyComboBox.SelectedItem, AzKey)
        If key Is Nothing Then Exit Sub

        Try
            ' If this throws, _hotKeyId stays 0, so the next call has nothing to unregister. Only
            ' InvalidOperationException is caught; others propagate.
            _hotKeyId = _keyboardHook.RegisterHotKey(key.Key, CtrlCheckBox.Checked, AltCheckBox.Checked, ShiftCheckBox.Checked)
        Catch ex As InvalidOperationException
            MessageBox.Show(ex.Message, String.Format(My.Resources.ErrorTitle, My.Resources.ApplicationName), MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try
    End Sub

    Private Sub KeyboardHook_KeyPressed(sender As Object, e As KeyPressedEventArgs) Handles _keyboardHook.KeyPressed
        ' The window is built with this form and all cities sorted by name. Show and Activate then
        ' bring the same window forward on every press.
        If _listConfigurationsForm Is Nothing Then
            _listConfigurationsForm = New ListConfigurationsForm(Me, My.Application.GetFiltredList(""))
        End If
        _listConfigurationsForm.Show()
        _listConfigurationsForm.Activate()
    End Sub

#End Region

End Class
