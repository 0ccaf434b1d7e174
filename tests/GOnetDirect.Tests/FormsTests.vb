' Drives the program's forms as a user would and checks what they leave behind: global hot keys,
' the city button list that opens the portal in the browser, the account wizard, the user-name
' suggestions and the main configuration window. Most tests load a fresh configuration through
' StartApplication and act through controls or simulated key presses. Several then reload the
' configuration file from disk to see what was saved. Modal dialogs are handled by OnDialog or
' CloseNextMessageBox, which must be armed before the click that opens them. Dispose runs after
' each test and removes the http handler key that UseBrowser writes.
Imports System.Reflection
Imports Daltatia.Common.Cities
Imports Daltatia.GOnetDirect
Imports Daltatia.GOnetDirect.Settings

Public Class FormsTests
    Implements IDisposable

    Public Sub Dispose() Implements IDisposable.Dispose
        ForgetBrowser()
    End Sub

    <Fact>
    Public Sub PressedHotKeyRaisesKeyPressedAndATakenCombinationIsRefused()
        Dim hook As New KeyboardHook
        Dim received As KeyPressedEventArgs = Nothing
        AddHandler hook.KeyPressed, Sub(sender, e) received = e
        ' True, True, False asks for Control and Alt without Shift, which the event later reports
        ' as combined ModifierKeys flags.
        Dim id As Integer = hook.RegisterHotKey(Keys.G, True, True, False)
        Try
            ' The key press is sent from outside the process, so the event arrives through the
            ' message loop that WaitUntil pumps.
            Process.Start("xdotool", "key ctrl+alt+g").WaitForExit()
            WaitUntil(Function() received IsNot Nothing)

            Assert.NotNull(received)
            Assert.Equal(Keys.G, received.Key)
            Assert.Equal(KeyPressedEventArgs.ModifierKeys.Control Or KeyPressedEventArgs.ModifierKeys.Alt, received.Modifier)
            ' Registering a combination that is already held raises InvalidOperationException
            ' carrying the ErrorRegisterHotKey resource text.
            Dim refused = Assert.Throws(Of InvalidOperationException)(Function() hook.RegisterHotKey(Keys.G, True, True, False))
            Assert.Equal(Daltatia.GOnetDirect.My.Resources.ErrorRegisterHotKey, refused.Message)
        Finally
            ' Unregistering in Finally frees Ctrl+Alt+G for later tests even when an assertion
            ' fails.
            hook.UnregisterHotKey(id)
        End Try
    End Sub

    <Fact>
    Public Sub CityListShowsTheKnownCitiesByNameFiltersWithoutAccentsAndOpensThePortal()
        Dim folder As String = NewFolder()
        Dim application = StartApplication(folder)
        Dim user As AzUser = AddAccount(application, "jtremblay", "Montreal2015", "Montréal", "Lévis", "Laval")
        application.GonetDirectConfig.AzCitiesSettings.Cities.Add(New AzCitySetting With {.Id = Guid.NewGuid(), .CityCode = "00000", .UserId = user.Id})
        Dim browser As String = Path.Combine(folder, "chrome.exe")
        ' The handler and the browser are the same script, so clicking a city writes the URL the
        ' program opens into the output file.
        Dim output As String = UseBrowser(browser, browser)

        Using list As New ListConfigurationsForm(Nothing, application.GetFiltredList(""))
            list.Show()
            ' Buttons are ordered by city name, not by code or by the order in which the cities
            ' were saved.
            Assert.Equal({"Laval", "Lévis", "Montréal"}, list.CityButtonsList.Buttons.Select(Function(b) b.Text))
            Dim search As TextBox = list.CityButtonsList.Controls.OfType(Of TextBox)().Single()
            Dim shown As Panel = list.CityButtonsList.Controls.OfType(Of Panel)().Single()

            ' The search ignores case and accents, so MONTREAL matches Montréal.
            search.Text = "MONTREAL"
            Assert.Equal({"Montréal"}, shown.Controls.Cast(Of Button)().Select(Function(b) b.Text))
            CType(shown.Controls(0), Button).PerformClick()

            ' The portal URL carries the city code, the account name and the password in plain
            ' form, although the account stores its password through EncriptPassword.
            Assert.Contains("city=66023&userName=jtremblay&password=Montreal2015", WaitForText(output))
        End Using
        Using list As New ListConfigurationsForm(Nothing, application.GetFiltredList(""))
            list.Show()
            ' The private _selectButton field is read by reflection, and it shows that a fresh
            ' list form marks the city clicked in the previous one.
            Dim selected = list.CityButtonsList.GetType().GetField("_selectButton", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(list.CityButtonsList)
            Assert.Equal("Montréal", CType(selected, Button).Text)

            ' A user's close only hides the list; a Windows shutdown or Task Manager close goes through.
            Dim onFormClosing As MethodInfo = GetType(Form).GetMethod("OnFormClosing", BindingFlags.NonPublic Or BindingFlags.Instance)
            ' Each reason gets fresh event args with Cancel set to False, so Cancel afterwards
            ' shows exactly what the form decided.
            For Each reason As CloseReason In {CloseReason.UserClosing, CloseReason.WindowsShutDown, CloseReason.TaskManagerClosing}
                Dim closing As New FormClosingEventArgs(reason, False)
                onFormClosing.Invoke(list, {closing})
                Assert.Equal(reason = CloseReason.UserClosing, closing.Cancel)
            Next
        End Using
    End Sub

    <Fact>
    Public Sub WizardChecksTheAccountListsItsCitiesAndSavesItOnce()
        UseCityWebService()
        Dim folder As String = NewFolder()
        Dim application = StartApplication(folder)

        ' The same account goes through the wizard twice to show that the second run updates
        ' rather than adds: NewUser is True only on the first run, and the reloaded file holds one
        ' account.
        For attempt As Integer = 1 To 2
            Using wizard As New WizardForm
                wizard.Show()
                wizard.butSuivant.PerformClick()
                Dim userPanel As WizardUserPanel = wizard.GroupBox1.Controls.OfType(Of WizardUserPanel)().Single()
                userPanel.UserNameTextBox.Text = "jtremblay"
                ' A wrong password leaves the wizard on the same user panel after it shows the
                ' InvalidGOnetUser message.
                userPanel.PasswordTextBox.Text = "faux"
                Dim errors = CloseNextMessageBox()
                wizard.butSuivant.PerformClick()
                Assert.Equal({Daltatia.GOnetDirect.My.Resources.InvalidGOnetUser}, errors)
                Assert.Same(userPanel, wizard.GroupBox1.Controls(0))

                userPanel.PasswordTextBox.Text = "Montreal2015"
                wizard.butSuivant.PerformClick()
                Dim citiesPanel As WizardListCitiesPanel = wizard.GroupBox1.Controls.OfType(Of WizardListCitiesPanel)().Single()
                Assert.Equal({"Laval", "Lévis", "Montréal"}, citiesPanel.CitiesListBox.Items.Cast(Of AzCity)().Select(Function(c) c.Name).OrderBy(Function(n) n))
                ' Two more Next clicks reach the last step, where the button reads Button_Finish;
                ' clicking it then closes the wizard with DialogResult.Yes.
                wizard.butSuivant.PerformClick()
                wizard.butSuivant.PerformClick()
                Assert.Equal(Daltatia.GOnetDirect.My.Resources.Button_Finish, wizard.butSuivant.Text)
                wizard.butSuivant.PerformClick()
                Assert.Equal(DialogResult.Yes, wizard.DialogResult)
                Assert.Equal(attempt = 1, wizard.NewUser)
            End Using
        Next

        ' Reloading from the file shows what the wizard wrote to disk, not what stays in memory.
        application.LoadConfiguration(Path.Combine(folder, "GonetDirectConfig.xml"), "")
        Dim saved As AzUser = application.GonetDirectConfig.AzUsers.Users.Single()
        ' The stored password equals EncriptPassword of the plain one and differs from the plain
        ' text, and the account's three cities are saved once despite two runs.
        Assert.Equal(application.EncriptPassword("Montreal2015"), saved.Password)
        Assert.NotEqual("Montreal2015", saved.Password)
        Assert.Equal(3, application.GonetDirectConfig.AzCitiesSettings.Cities.Where(Function(s) s.UserId = saved.Id).Count())
    End Sub

    <Fact>
    Public Sub UserNameFieldSuggestsTheSavedAccounts()
        Dim application = StartApplication()
        application.GonetDirectConfig.AzUsers.Users.Add(New AzUser With {.UserName = "jtremblay"})
        application.GonetDirectConfig.AzUsers.Users.Add(New AzUser With {.UserName = "mgagnon"})
        ' OnPreviewKeyDown is protected, so key presses reach the box by reflection, without a
        ' real keyboard.
        Dim previewKeyDown As MethodInfo = GetType(Control).GetMethod("OnPreviewKeyDown", BindingFlags.NonPublic Or BindingFlags.Instance)

        Using form As New Form, panel As New WizardUserPanel
            form.Controls.Add(panel)
            form.Show()
            Dim box As CustomAutoCompleteTextBox = panel.UserNameTextBox
            Dim suggestions As ListBox = panel.Panel11.Controls.OfType(Of ListBox)().Single()
            box.Focus()
            WaitUntil(Function() box.Focused)

            ' Suggestions come from the saved accounts: typing a first letter shows the list, and
            ' arrow keys with Enter copy the chosen name into the box and hide the list.
            box.Text = "m"
            Assert.True(suggestions.Visible)
            For Each key As Keys In {Keys.Down, Keys.Down, Keys.Enter}
                previewKeyDown.Invoke(box, {New PreviewKeyDownEventArgs(key)})
            Next
            Assert.Equal("mgagnon", box.Text)
            Assert.False(suggestions.Visible)

            box.Text = "j"
            Assert.True(suggestions.Visible)
            ' Escape hides the suggestion list.
            previewKeyDown.Invoke(box, {New PreviewKeyDownEventArgs(Keys.Escape)})
            Assert.False(suggestions.Visible)
        End Using
    End Sub

    ''' <summary>
    ''' The main window: a chosen hot key is saved and brings up the city list; a password change
    ''' needs two matching entries; cities added through SelectMultipleCity are listed.
    ''' </summary>
    <Fact>
    Public Sub ConfigurationFormSavesHotKeyPasswordAndCitiesOfTheAccount()
        Dim folder As String = NewFolder()
        Dim application = StartApplication(folder)
        Dim user As AzUser = AddAccount(application, "mgagnon", "Quebec2015", "Québec")

        Using form As New ConfigurationForm
            form.Show()
            Assert.Equal({"Québec"}, form.CitiesListBox.Items.Cast(Of String)())

            ' Choosing K in the combo box registers Ctrl+Alt+K as the program's hot key, which
            ' brings up the city list form.
            form.KeyComboBox.SelectedItem = form.KeyComboBox.Items.Cast(Of AzKey)().Single(Function(k) k.Key = Keys.K)
            Process.Start("xdotool", "key ctrl+alt+k").WaitForExit()
            WaitUntil(Function() Application.OpenForms.OfType(Of ListConfigurationsForm)().Any(Function(f) f.Visible))
            Assert.True(Application.OpenForms.OfType(Of ListConfigurationsForm)().Single().Visible)

            Dim mismatch As List(Of String) = Nothing
            ' The password dialog is modal, so its handler is armed before the button opens it;
            ' the first click with different entries shows one message, and the second with
            ' matching entries is accepted.
            OnDialog("FormModificationMotPasse", Sub(dialog)
                                                     Dim entries = CType(dialog, FormModificationMotPasse)
                                                     entries.NouvMotPasseTxtBox.Text = "Nouveau2016"
                                                     entries.ConfirmeMotPasseTxtBox.Text = "Nouveau2017"
                                                     mismatch = CloseNextMessageBox()
                                                     entries.ActualiserBtn.PerformClick()
                                                     entries.ConfirmeMotPasseTxtBox.Text = "Nouveau2016"
                                                     entries.ActualiserBtn.PerformClick()
                                                 End Sub)
            form.ModifierMotPasseButton.PerformClick()
            Assert.Single(mismatch)

            OnDialog("SelectMultipleCity", Sub(dialog)
                                               Dim list As CheckedListBox = dialog.Controls.OfType(Of CheckedListBox)().Single()
                                               ' IndexOf finds the city from a new AzCity that
                                               ' holds only the code, so cities compare equal by
                                               ' code.
                                               list.SetItemChecked(list.Items.IndexOf(New AzCity With {.Code = "25213"}), True)
                                               dialog.Controls.OfType(Of Button)().Single(Function(b) b.Text = "Ajouter").PerformClick()
                                           End Sub)
            form.AjouterMunicipalitesButton.PerformClick()
            Assert.Equal({"Lévis", "Québec"}, form.CitiesListBox.Items.Cast(Of String)())
        End Using

        ' The reloaded file holds the K key, the new password in stored form and the account's two
        ' city settings.
        application.LoadConfiguration(Path.Combine(folder, "GonetDirectConfig.xml"), "")
        Assert.Equal("K", application.GonetDirectConfig.AppKey)
        Assert.Equal(application.EncriptPassword("Nouveau2016"), application.GonetDirectConfig.AzUsers.Users.Single().Password)
        Assert.Equal(2, application.GonetDirectConfig.AzCitiesSettings.Cities.Count)
    End Sub

End Class
