' Shows the configured cities as a list of buttons and starts GoNet for the city the user clicks.
' On Load it joins the application's city settings with the supplied cities, adds one button per
' match and centres the form on its screen. A click stores the setting's Id in a shared field and
' then passes it to StartGoNet. Escape, losing focus and a user close only hide the form.
Imports Daltatia.GOnetDirect.Settings
Imports System.Windows.Forms
Imports Daltatia.Common.Cities
Imports Daltatia.Common.Utilities
Public Class ListConfigurationsForm

    Private _configurationForm As ConfigurationForm
    Private _cities As List(Of AzCity)
    ''' <summary>
    ''' Shared, so the last choice carries over to every later instance of the form. While it is
    ''' Guid.Empty, no setting can match it.
    ''' </summary>
    Private Shared _lastCity As Guid = Guid.Empty

    Public Sub New()
        InitializeComponent()
    End Sub

    Public Sub New(ByVal configurationForm As ConfigurationForm, ByVal cities As List(Of AzCity))
        Me.New()

        _configurationForm = configurationForm
        _cities = cities

    End Sub

    ''' <summary>
    ''' A user close only hides the form so the instance and its buttons are reused. Application
    ''' exit, owner closing, Windows shutdown and Task Manager are let through, otherwise shutdown
    ''' would be blocked.
    ''' </summary>
    Private Sub ListConfigurationsForm_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        If e.CloseReason <> CloseReason.ApplicationExitCall And e.CloseReason <> CloseReason.FormOwnerClosing _
            And e.CloseReason <> CloseReason.WindowsShutDown And e.CloseReason <> CloseReason.TaskManagerClosing Then
            e.Cancel = True
            Me.Hide()
        End If
    End Sub

#Region "City List"
    Private Sub ListConfigurationsForm_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        ' The join drops any setting whose CityCode matches no supplied city. LastSelected is true
        ' only for the setting clicked last. Load runs when the form is first shown, not when it
        ' is shown again after Hide, so buttons are added once per instance.
        Dim cityItems = From setting In My.Application.GonetDirectConfig.AzCitiesSettings.Cities
                        Join city In _cities On setting.CityCode Equals city.Code
                        Order By city.Name
                        Select New With {.City = city.ToString(), .Id = setting.Id, .LastSelected = setting.Id.Equals(_lastCity)}

        For Each item In cityItems
            CityButtonsList.AddButton(item.City, item, item.LastSelected)
        Next

        Me.Focus()
        Me.BackColor = Color.White
        CityButtonsList.Display()

        ' Centred in the bounds of its own screen. For example, a screen at Top 0 with height 1080
        ' and form height 300 give Top = 390.
        Dim screen As Rectangle = GetScreen()
        Dim top As Double = screen.Top + (screen.Height - Me.Height) / 2
        Dim left As Double = screen.Left + (screen.Width - Me.Width) / 2
        Me.Top = top
        Me.Left = left

    End Sub

    Private Function GetScreen() As Rectangle
        Return Screen.FromControl(Me).Bounds
    End Function

    ''' <summary>
    ''' Clicking outside the form hides it, like Escape does.
    ''' </summary>
    Private Sub ListConfigurationsForm_Deactivate(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Deactivate
        Me.Hide()
    End Sub

    Private Sub ListConfigurationsForm_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyUp
        If e.KeyCode = Keys.Escape Then
            Me.Hide()
        End If
    End Sub
#End Region

    Private Sub CityButtonsList_ButtonClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CityButtonsList.ButtonClick
        ' Tag is read late-bound, so it must expose an Id that converts to a Guid. Storing it
        ' before the start call lets the next Load mark this city.
        _lastCity = CType(CType(sender, Button).Tag.Id, Guid)
        My.Application.StartGoNet(_lastCity)
    End Sub

    Private Sub CityButtonsList_EscapeKeyPressed() Handles CityButtonsList.EscapeKeyPressed
        Me.Hide()
    End Sub
End Class
