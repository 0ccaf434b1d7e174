''' <summary>
''' Parses one comma-separated setting line into a name, an executable and a clipboard limit, then
''' tells whether a browser path ends with that executable.
''' </summary>
Public Class BrowserDefinition
    Public Property Name As String
    Public Property Exe As String
    Public Property ClipboardLimit As Integer
    Public Sub New(settingLine As String)
        Dim fields() As String = settingLine.Split(",")
        If fields.Count = 0 Then Exit Sub
        If fields.Count > 0 Then Name = fields(0)
        If fields.Count > 1 Then Exe = fields(1)
        ' The third field is converted to Integer, so "Chrome,chrome.exe,2000" gives 2000.
        If fields.Count > 2 Then ClipboardLimit = fields(2)
    End Sub
    Public Shared Function IsComment(settingLine As String) As Boolean
        Return settingLine.StartsWith("'")
    End Function
    Public Function IsBrowserExe(browserExe As String) As Boolean
        ' An empty Exe would match any path, so it matches none.
        If Exe = "" Then Return False
        Return browserExe.Replace("""", "").EndsWith(Exe)
    End Function
    Public Function IsDefault() As Boolean
        Return Name = "Defaut"
    End Function
End Class
