Imports System.Reflection
Imports Microsoft.Win32
Imports Stubs
Imports App = Daltatia.GOnetDirect.My.MyApplication

' Forms, the registry's http handler and My.Application are shared: tests run one at a time.
<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

Friend Module TestSupport

    Private Const ServicePort As Integer = 8766
    Private _service As CityWebService

    ''' <summary>
    ''' Starts the city web service stand-in once, and points the program's settings at it.
    ''' </summary>
    Friend Sub UseCityWebService()
        If _service Is Nothing Then
            _service = New CityWebService(ServicePort, Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "accounts.xml"))
            _service.Start()
        End If
        Daltatia.GOnetDirect.My.MySettings.Default("UserCitiesUrl") = String.Format("http://localhost:{0}/GetUserCities", ServicePort)
    End Sub

    Friend Function NewFolder() As String
        Dim folder As String = Path.Combine(Path.GetTempPath(), "gonet-tests", Guid.NewGuid().ToString("N"))
        Directory.CreateDirectory(folder)
        Return folder
    End Function

    ''' <summary>
    ''' The program's My.Application, started on the configuration file of folder (a new one by
    ''' default).
    ''' </summary>
    Friend Function StartApplication(Optional folder As String = Nothing) As App
        Dim application As App = Daltatia.GOnetDirect.My.MyProject.Application
        application.LoadConfiguration(Path.Combine(If(folder, NewFolder()), "GonetDirectConfig.xml"), "")
        Return application
    End Function

    ''' <summary>
    ''' Saves an account, its password in the stored form, with the named cities of the city list.
    ''' </summary>
    Friend Function AddAccount(application As App, userName As String, password As String, ParamArray cityNames As String()) As Daltatia.GOnetDirect.Settings.AzUser
        Dim user As New Daltatia.GOnetDirect.Settings.AzUser With {.Id = Guid.NewGuid(), .UserName = userName, .Password = application.EncriptPassword(password)}
        application.GonetDirectConfig.AzUsers.Users.Add(user)
        application.SaveMultipleCities(application.GetFiltredList("").Where(Function(c) cityNames.Contains(c.Name)).ToList(), user, False)
        Return user
    End Function

    ''' <summary>
    ''' Points the registry's http handler at handler, and writes at browserPath a browser that
    ''' records its arguments in the returned file.
    ''' </summary>
    Friend Function UseBrowser(handler As String, browserPath As String) As String
        Dim output As String = browserPath & ".txt"
        File.WriteAllText(browserPath, "#!/bin/sh" & vbLf & "echo ""$@"" > """ & output & """" & vbLf)
        Process.Start("chmod", "+x """ & browserPath & """").WaitForExit()
        Using key As RegistryKey = Registry.ClassesRoot.CreateSubKey("http\shell\open\command")
            key.SetValue("", """" & handler & """ -- ""%1""")
        End Using
        Return output
    End Function

    ''' <summary>
    ''' Starts the program as a desktop shortcut does, with its settings under folder (the
    ''' configuration file's and, in folder\data, user.config's); True once it has ended.
    ''' </summary>
    Friend Function RunProgram(folder As String, settingId As Guid) As Boolean
        Dim start As New ProcessStartInfo("mono", """" & Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "Daltatia.GOnetDirect.exe") & """ " & settingId.ToString()) With {.UseShellExecute = False}
        start.EnvironmentVariables("XDG_CONFIG_HOME") = folder
        start.EnvironmentVariables("XDG_DATA_HOME") = Path.Combine(folder, "data")
        Using program As Process = Process.Start(start)
            Return program.WaitForExit(60000)
        End Using
    End Function

    Friend Sub ForgetBrowser()
        Registry.ClassesRoot.DeleteSubKeyTree("http", False)
    End Sub

    Friend Function WaitForText(path As String) As String
        Dim deadline As Date = Date.Now.AddSeconds(20)
        While Not (File.Exists(path) AndAlso New FileInfo(path).Length > 0) AndAlso Date.Now < deadline
            Application.DoEvents()
            Threading.Thread.Sleep(50)
        End While
        Return File.ReadAllText(path)
    End Function

    Friend Sub WaitUntil(condition As Func(Of Boolean))
        Dim deadline As Date = Date.Now.AddSeconds(10)
        While Not condition() AndAlso Date.Now < deadline
            Application.DoEvents()
            Threading.Thread.Sleep(20)
        End While
    End Sub

    ''' <summary>
    ''' Runs handle on the next visible form whose class is named typeName: a modal dialog, reached
    ''' from a timer that ticks inside its message loop.
    ''' </summary>
    Friend Sub OnDialog(typeName As String, handle As Action(Of Form))
        Dim timer As New Timer With {.Interval = 100}
        AddHandler timer.Tick, Sub()
                                   Dim dialog As Form = Application.OpenForms.Cast(Of Form)().FirstOrDefault(Function(f) f.GetType().Name = typeName AndAlso f.Visible)
                                   If dialog Is Nothing Then Return
                                   timer.Dispose()
                                   handle(dialog)
                               End Sub
        timer.Start()
    End Sub

    ''' <summary>
    ''' Closes the next message box and returns, once it is shown, a list holding its text.
    ''' </summary>
    Friend Function CloseNextMessageBox() As List(Of String)
        Dim texts As New List(Of String)
        OnDialog("MessageBoxForm", Sub(box)
                                       texts.Add(CStr(box.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(box)))
                                       box.Close()
                                   End Sub)
        Return texts
    End Function

End Module
