' Stand-in for Windows Script Host's shortcut maker, CreateObject("WScript.Shell"): its
' CreateShortcut(path) object writes the shortcut's TargetPath and Arguments to that file on Save.
Imports System.IO
Imports System.Runtime.InteropServices

<ProgId("WScript.Shell"), ComVisible(True)>
Public Class WshShell

    Public Function CreateShortcut(path As String) As WshShortcut
        Return New WshShortcut(path)
    End Function

End Class

<ComVisible(True)>
Public Class WshShortcut

    Private ReadOnly _path As String

    Public Property TargetPath As String
    Public Property Arguments As String

    Public Sub New(path As String)
        _path = path
    End Sub

    Public Sub Save()
        Directory.CreateDirectory(Path.GetDirectoryName(_path))
        File.WriteAllLines(_path, {"TargetPath=" & TargetPath, "Arguments=" & Arguments})
    End Sub

End Class
