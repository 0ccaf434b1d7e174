Imports System.Collections.ObjectModel
Imports System.Configuration
Imports System.IO
Imports System.Security.Cryptography
Imports System.Text
Imports Daltatia.Common.Cities
Imports Daltatia.Common.IO
Imports Daltatia.GOnetDirect.Settings
Imports Microsoft.Win32

Namespace My

    ''' <summary>
    ''' Démarrage du programme, configuration chargée et actions demandées par les formulaires
    ''' </summary>
    Partial Friend Class MyApplication

        Private WithEvents _userConfig As New UserConfig

        Private _configPath As String

        Private _cities As List(Of AzCity)

        Public Property GonetDirectConfig As GonetDirectConfig

        ''' <summary>
        ''' Loads the configuration; with a city setting's Id as argument (a desktop shortcut), opens
        ''' that portal and ends without a window.
        ''' </summary>
        Protected Overrides Function OnInitialize(commandLineArgs As ReadOnlyCollection(Of String)) As Boolean
            Dim configPath As String = Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData), "Daltatia", "GOnetDirect", "GonetDirectConfig.xml")
            Me.LoadConfiguration(configPath, ConfigurationManager.OpenExeConfiguration(ConfigurationUserLevel.PerUserRoamingAndLocal).FilePath)

            If commandLineArgs.Count > 0 Then
                Me.StartGoNet(New Guid(commandLineArgs(0)))
                Return False
            End If

            Return MyBase.OnInitialize(commandLineArgs)
        End Function

        ''' <summary>
        ''' First use: the wizard runs before the configuration window.
        ''' </summary>
        Private Sub MyApplication_Startup(sender As Object, e As ApplicationServices.StartupEventArgs) Handles Me.Startup
            If Me.GonetDirectConfig.AzUsers.Users.Count = 0 Then
                Using wizard As New WizardForm
                    wizard.ShowDialog()
                End Using
            End If
        End Sub

        ''' <summary>
        ''' Reads the configuration file, creating it first from the old user.config or empty.
        ''' </summary>
        Friend Sub LoadConfiguration(configPath As String, oldUserConfigPath As String)
            _configPath = configPath

            If Not File.Exists(configPath) Then
                If File.Exists(oldUserConfigPath) Then
                    _userConfig.CreationXmlFromUserConfig(oldUserConfigPath, configPath)
                Else
                    _userConfig.CreationXmlUserConfigVide(configPath)
                End If
            End If

            Me.GonetDirectConfig = If(_userConfig.LoadGonetDirectConfig(configPath), New GonetDirectConfig)
        End Sub

        Private Sub UserConfig_MessageErreur(mess As String) Handles _userConfig.MessageErreur
            MessageBox.Show(mess, String.Format(My.Resources.ErrorTitle, My.Resources.ApplicationName), MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Sub

        Public Sub UpdateNewGonetConfig()
            _userConfig.UpdateConfigxml(_configPath, Me.GonetDirectConfig)
        End Sub

#Region "Mots de passe"

        ''' <summary>
        ''' Stored form of a password: the same text always gives the same form, and StartGoNet
        ''' reads it back.
        ''' </summary>
        Public Function EncriptPassword(password As String) As String
            Using cipher As Aes = CreatePasswordCipher(), encryptor As ICryptoTransform = cipher.CreateEncryptor()
                Dim bytes As Byte() = Encoding.UTF8.GetBytes(password)
                Return Convert.ToBase64String(encryptor.TransformFinalBlock(bytes, 0, bytes.Length))
            End Using
        End Function

        Private Function DecryptPassword(password As String) As String
            Using cipher As Aes = CreatePasswordCipher(), decryptor As ICryptoTransform = cipher.CreateDecryptor()
                Dim bytes As Byte() = Convert.FromBase64String(password)
                Return Encoding.UTF8.GetString(decryptor.TransformFinalBlock(bytes, 0, bytes.Length))
            End Using
        End Function

        Private Shared Function CreatePasswordCipher() As Aes
            Dim cipher As Aes = Aes.Create()
            Using derived As New Rfc2898DeriveBytes("Daltatia.GOnetDirect", Encoding.UTF8.GetBytes("GOnet Direct"), 1000)
                cipher.Key = derived.GetBytes(32)
                cipher.IV = derived.GetBytes(16)
            End Using
            Return cipher
        End Function

#End Region

#Region "Municipalités"

        ''' <summary>
        ''' The program's city list, read from Cities.xml beside the exe.
        ''' </summary>
        Private ReadOnly Property Cities As List(Of AzCity)
            Get
                If _cities Is Nothing Then
                    _cities = New XmlUtilitaire().LoadXml(Of List(Of AzCity))(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "Cities.xml"))
                End If
                Return _cities
            End Get
        End Property

        ''' <summary>
        ''' Cities whose name contains filter, whatever the case; all of them for an empty filter.
        ''' </summary>
        Public Function GetFiltredList(filter As String) As List(Of AzCity)
            Return (From city In Me.Cities
                    Where city.Name.IndexOf(filter, StringComparison.CurrentCultureIgnoreCase) >= 0
                    Order By city.Name).ToList()
        End Function

        ''' <summary>
        ''' Adds to user each city it doesn't hold yet, saves, and puts a desktop shortcut for each
        ''' city added when createShortcut is True.
        ''' </summary>
        Public Sub SaveMultipleCities(cities As List(Of AzCity), user As AzUser, createShortcut As Boolean)
            Dim settings As List(Of AzCitySetting) = Me.GonetDirectConfig.AzCitiesSettings.Cities
            Dim added As New Dictionary(Of AzCitySetting, AzCity)

            For Each city As AzCity In cities
                If settings.Any(Function(s) s.UserId = user.Id AndAlso s.CityCode = city.Code) Then Continue For
                Dim setting As New AzCitySetting With {.Id = Guid.NewGuid(), .CityCode = city.Code, .UserId = user.Id}
                settings.Add(setting)
                added.Add(setting, city)
            Next

            Me.UpdateNewGonetConfig()

            If createShortcut Then
                Dim desktop As String = Environment.GetFolderPath(Environment.SpecialFolder.DesktopDirectory)
                For Each pair In added
                    Dim shell As Object = CreateObject("WScript.Shell")
                    Dim shortcut As Object = shell.CreateShortcut(Path.Combine(desktop, String.Format("GOnet {0} ({1}).lnk", pair.Value.Name, user.UserName)))
                    shortcut.TargetPath = Windows.Forms.Application.ExecutablePath
                    shortcut.Arguments = pair.Key.Id.ToString()
                    shortcut.Save()
                Next
            End If
        End Sub

#End Region

#Region "Portail"

        ''' <summary>
        ''' Opens the portal of that city setting, logged in with its account, in the browser that
        ''' the http handler names; an unknown browser gives way to the Defaut line of Browsers.
        ''' </summary>
        Public Sub StartGoNet(settingId As Guid)
            Dim setting As AzCitySetting = Me.GonetDirectConfig.AzCitiesSettings.Cities.FirstOrDefault(Function(s) s.Id = settingId)
            If setting Is Nothing Then Return
            Dim user As AzUser = Me.GonetDirectConfig.AzUsers.Users.FirstOrDefault(Function(u) u.Id = setting.UserId)
            If user Is Nothing Then Return

            Dim address As String = String.Format(My.Settings.GOnetUrl, Uri.EscapeDataString(setting.CityCode),
                                                  Uri.EscapeDataString(user.UserName), Uri.EscapeDataString(DecryptPassword(user.Password)))

            Dim browserExe As String = GetHttpHandler()
            If browserExe = "" Then
                Process.Start(address)
                Return
            End If

            Dim browsers = (From line In My.Settings.Browsers.Cast(Of String)()
                            Where Not BrowserDefinition.IsComment(line)
                            Select New BrowserDefinition(line)).ToList()
            If Not browsers.Any(Function(b) b.IsBrowserExe(browserExe)) Then
                browserExe = browsers.First(Function(b) b.IsDefault()).Exe
            End If

            Process.Start(browserExe, """" & address & """")
        End Sub

        ''' <summary>
        ''' First token of HKEY_CLASSES_ROOT\http\shell\open\command; "" when there is none.
        ''' </summary>
        Private Shared Function GetHttpHandler() As String
            Using key As RegistryKey = Registry.ClassesRoot.OpenSubKey("http\shell\open\command")
                If key Is Nothing Then Return ""
                Dim command As String = CStr(key.GetValue("", "")).Trim()
                If command.StartsWith("""") AndAlso command.IndexOf(""""c, 1) > 0 Then
                    Return command.Substring(1, command.IndexOf(""""c, 1) - 1)
                End If
                Return command.Split(" "c)(0)
            End Using
        End Function

#End Region

    End Class

End Namespace
