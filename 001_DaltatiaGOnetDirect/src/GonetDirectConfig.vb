' A plain configuration holder whose constructor sets the defaults: empty key, the Ctrl and Alt
' modifiers on, Shift off, and fresh city and user settings objects.
Imports Daltatia.GOnetDirect.Settings

Public Class GonetDirectConfig

    Public Sub New()
        Me.AppKey = String.Empty
        Me.UseSameBrowser = False
        Me.CreateShortcutNewCity = False
        Me.AppUseCtrlKey = True
        Me.AppUseAltKey = True
        Me.AppUseShiftKey = False
        Me.AzCitiesSettings = New AzCitiesSettings()
        Me.AzUsers = New AzUsers()
    End Sub

    Public Property AppKey As String

    ' returns String for Version < 5.0.1.51
    ' returns Boolean for Version >= 5.0.1.51
    Public Property UseSameBrowser As Object
    ''' <summary>
    ''' This is typed Object like UseSameBrowser, though the constructor stores the Boolean False.
    ''' </summary>
    Public Property CreateShortcutNewCity As Object

    Public Property AppUseCtrlKey As Boolean
    Public Property AppUseAltKey As Boolean
    Public Property AppUseShiftKey As Boolean

    ''' <summary>
    ''' The constructor leaves this unset, so it is Nothing until assigned.
    ''' </summary>
    Public Property VersionConfig As String

    Public Property AzCitiesSettings As AzCitiesSettings
    Public Property AzUsers As AzUsers


End Class
