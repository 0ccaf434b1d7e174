' Tests of MyApplication, each run in a new folder. They check how LoadConfiguration creates,
' migrates or keeps GonetDirectConfig.xml, how GetFiltredList filters and sorts Cities.xml, how
' SaveMultipleCities adds settings and shortcuts, and which address StartGoNet opens. Some tests
' use StartApplication; others call LoadConfiguration on the shared My.MyProject.Application.
' Browser tests compare the text WaitForText reads from output with the expected portal address,
' built from GOnetUrl with escaped values. Settings changed on the shared My.Settings are put back
' in Finally.
Imports System.Collections.Specialized
Imports Daltatia.GOnetDirect
Imports Daltatia.GOnetDirect.Settings

Public Class ApplicationTests
    Implements IDisposable

    ''' <summary>
    ''' xUnit disposes each test-class instance, so ForgetBrowser runs after every test.
    ''' </summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        ForgetBrowser()
    End Sub

    <Fact>
    Public Sub StartCreatesAnEmptyConfigurationWhenThereIsNone()
        Dim folder As String = NewFolder()

        Dim application = StartApplication(folder)

        Assert.True(File.Exists(Path.Combine(folder, "GonetDirectConfig.xml")))
        Assert.Empty(application.GonetDirectConfig.AzUsers.Users)
        ' An empty configuration is expected to carry VersionConfig "4", unlike a migrated one
        ' (see the test below).
        Assert.Equal("4", application.GonetDirectConfig.VersionConfig)
    End Sub

    ''' <summary>
    ''' An older version's user.config, where the start looks for it under Mono, is migrated by the
    ''' start, which then opens the portal of the city setting that a desktop shortcut names.
    ''' </summary>
    <Fact>
    Public Sub StartMigratesAnOldUserConfig()
        Dim folder As String = NewFolder()
        Dim application = Daltatia.GOnetDirect.My.MyProject.Application
        Dim userId As Guid = Guid.NewGuid()
        Dim settingId As Guid = Guid.NewGuid()
        Dim oldUserConfig As String = Path.Combine(folder, "data", "GOnet Direct_evidencehere", "1.0.0.0", "user.config")
        Directory.CreateDirectory(Path.GetDirectoryName(oldUserConfig))
        ' The Password is made with EncriptPassword, and the same text always gives the same form.
        ' StartGoNet's DecryptPassword therefore gets back the plain password that the expected
        ' address holds.
        File.WriteAllText(oldUserConfig,
            "<configuration><userSettings><Daltatia.GOnetDirect.My.MySettings>" &
            "<setting name=""AppKey"" serializeAs=""String""><value>G</value></setting>" &
            "<setting name=""VersionConfig"" serializeAs=""String""><value>5.0.1.50</value></setting>" &
            "<setting name=""AzUsers"" serializeAs=""Xml""><value><AzUsers><Users><AzUser><Id>" & userId.ToString() &
            "</Id><UserName>jtremblay</UserName><Password>" & application.EncriptPassword("Montreal2015") & "</Password></AzUser></Users></AzUsers></value></setting>" &
            "<setting name=""AzCitiesSettings"" serializeAs=""Xml""><value><AzCitiesSettings><Cities><AzCitySetting><Id>" & settingId.ToString() &
            "</Id><CityCode>65005</CityCode><UserId>" & userId.ToString() & "</UserId></AzCitySetting></Cities></AzCitiesSettings></value></setting>" &
            "</Daltatia.GOnetDirect.My.MySettings></userSettings></configuration>")
        Dim browser As String = Path.Combine(folder, "firefox.exe")
        Dim output As String = UseBrowser(browser, browser)

        Assert.True(RunProgram(folder, settingId))

        Assert.Equal("http://localhost:8765/GOnet?city=65005&userName=jtremblay&password=Montreal2015", WaitForText(output).Trim())
        ' The file now exists, so LoadConfiguration only reads it back, and the empty old path is
        ' never looked at.
        application.LoadConfiguration(Path.Combine(folder, "Daltatia", "GOnetDirect", "GonetDirectConfig.xml"), "")
        Dim config As GonetDirectConfig = application.GonetDirectConfig
        Assert.Equal("jtremblay", config.AzUsers.Users.Single().UserName)
        Assert.Equal(userId, config.AzCitiesSettings.Cities.Single().UserId)
        Assert.Equal("G", config.AppKey)
        Assert.Equal("5.0.1.50", config.VersionConfig)
    End Sub

    <Fact>
    Public Sub StartLoadsTheExistingConfigurationAndLeavesTheOldUserConfigAlone()
        Dim folder As String = NewFolder()
        Dim application = StartApplication(folder)
        application.GonetDirectConfig.AzUsers.Users.Add(New AzUser With {.Id = Guid.NewGuid(), .UserName = "mgagnon"})
        application.GonetDirectConfig.CreateShortcutNewCity = True
        application.UpdateNewGonetConfig()
        Dim oldUserConfig As String = Path.Combine(folder, "user.config")
        File.WriteAllText(oldUserConfig, "<configuration />")

        ' The same path StartApplication(folder) created. Because it exists, the old user.config
        ' beside it is not used, and the saved account and option remain.
        application.LoadConfiguration(Path.Combine(folder, "GonetDirectConfig.xml"), oldUserConfig)

        Assert.Equal("mgagnon", application.GonetDirectConfig.AzUsers.Users.Single().UserName)
        Assert.Equal(True, application.GonetDirectConfig.CreateShortcutNewCity)
    End Sub

    <Fact>
    Public Sub GetFiltredListGivesTheCitiesWhoseNameHoldsTheFilterByName()
        Dim application = StartApplication()

        Dim all = application.GetFiltredList("")

        Assert.Equal(12, all.Count)
        ' Sorted by the default string comparer, the same order that GetFiltredList's Order By
        ' gives.
        Assert.Equal(all.Select(Function(c) c.Name).OrderBy(Function(n) n), all.Select(Function(c) c.Name))
        ' "SAINT" matches both names whatever the case. The ordinal sort puts "Saint-Jérôme"
        ' first, because '-' comes before 'e' at the sixth character, so the check doesn't rest on
        ' culture order.
        Assert.Equal({"Saint-Jérôme", "Sainte-Adèle"}, application.GetFiltredList("SAINT").Select(Function(c) c.Name).OrderBy(Function(n) n, StringComparer.Ordinal))
    End Sub

    <Fact>
    Public Sub SaveMultipleCitiesAddsACityOncePerAccountWithItsShortcut()
        Dim application = StartApplication()
        Dim user As New AzUser With {.Id = Guid.NewGuid(), .UserName = "mgagnon"}
        Dim other As New AzUser With {.Id = Guid.NewGuid(), .UserName = "jtremblay"}
        Dim quebec = application.GetFiltredList("Québec")

        ' The second call adds nothing, since this account already holds that city code. The third
        ' call adds one for the other account, so with one city matching "Québec" there are 2
        ' settings.
        application.SaveMultipleCities(quebec, user, True)
        application.SaveMultipleCities(quebec, user, False)
        application.SaveMultipleCities(quebec, other, False)

        Dim settings = application.GonetDirectConfig.AzCitiesSettings.Cities
        Assert.Equal(2, settings.Count)
        ' The name follows SaveMultipleCities' format: "GOnet " + city name + " (" + account name
        ' + ").lnk".
        Dim shortcut As String = Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.DesktopDirectory), "GOnet Québec (mgagnon).lnk")
        ' The shortcut is read as the TargetPath= and Arguments= lines that WshShortcut.Save
        ' writes.
        Dim lines As String() = File.ReadAllLines(shortcut)
        ' Deleted before the asserts, so a failing check still leaves nothing on the desktop.
        File.Delete(shortcut)
        Assert.Contains("Arguments=" & settings.Single(Function(s) s.UserId = user.Id).Id.ToString(), lines)
        Assert.Contains("TargetPath=" & Windows.Forms.Application.ExecutablePath, lines)
    End Sub

    ''' <summary>
    ''' The desktop shortcut's start: the program with a setting's Id opens that portal in the
    ''' browser that the http handler names, logged in with the account's password.
    ''' </summary>
    <Fact>
    Public Sub ProgramStartedWithASettingIdOpensThatPortalInTheHandlersBrowser()
        Dim folder As String = NewFolder()
        Dim application = Daltatia.GOnetDirect.My.MyProject.Application
        ' The same relative path that OnInitialize builds,
        ' Daltatia\GOnetDirect\GonetDirectConfig.xml, here under folder; the empty old path makes
        ' an empty configuration.
        application.LoadConfiguration(Path.Combine(folder, "Daltatia", "GOnetDirect", "GonetDirectConfig.xml"), "")
        AddAccount(application, "jtremblay", "Montreal 2015&", "Laval")
        Dim browser As String = Path.Combine(folder, "firefox.exe")
        Dim output As String = UseBrowser(browser, browser)

        Assert.True(RunProgram(folder, application.GonetDirectConfig.AzCitiesSettings.Cities.Single().Id))

        ' Uri.EscapeDataString turns the space into %20 and the & into %26, so the password cannot
        ' split the query.
        Assert.Equal("http://localhost:8765/GOnet?city=65005&userName=jtremblay&password=Montreal%202015%26", WaitForText(output).Trim())
    End Sub

    <Fact>
    Public Sub StartGoNetStartsTheDefautBrowserWhenTheHandlerIsNoKnownBrowser()
        Dim folder As String = NewFolder()
        Dim application = StartApplication(folder)
        AddAccount(application, "mgagnon", "Quebec2015", "Québec")
        Dim browser As String = Path.Combine(folder, "defaut-browser")
        ' With a handler that no line of the replaced Browsers list names, StartGoNet falls back
        ' to the Defaut line, whose exe is browser.
        Dim output As String = UseBrowser("/usr/bin/inconnu", browser)
        ' My.Settings.Default is shared by the whole test run, so the original Browsers list is
        ' kept here and put back in Finally.
        Dim settings = Daltatia.GOnetDirect.My.MySettings.Default
        Dim browsers As StringCollection = settings.Browsers
        settings("Browsers") = New StringCollection From {"'Nom,Exécutable,Limite", "Chrome,chrome.exe,2097152", "Defaut," & browser & ",2083"}
        Try
            application.StartGoNet(application.GonetDirectConfig.AzCitiesSettings.Cities.Single().Id)

            Assert.Contains("city=23027&userName=mgagnon&password=Quebec2015", WaitForText(output))
        Finally
            settings("Browsers") = browsers
        End Try
    End Sub

End Class
