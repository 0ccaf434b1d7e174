' Checks the registry helper and the file copy utility against the real registry and temporary
' folders. InstallArcGIS resets the registry before each case. One ArcMapRegistry object is reused
' across installs, so its properties must read the registry each time. The copy tests follow Copy,
' Restore and CleanUp: a repeated Copy keeps the previous target as a backup until Restore puts it
' back or CleanUp removes it.
Imports Daltatia.Common.Utilities
Imports Microsoft.Win32

Public Class LibraryTests

    ''' <summary>
    ''' Stands in for an ArcGIS install of that RealVersion (none for Nothing), with no UseTemplates
    ''' saved yet.
    ''' </summary>
    Private Shared Sub InstallArcGIS(realVersion As String)
        ' Both the machine key holding RealVersion and the user key holding any saved UseTemplates
        ' value are removed, so each case starts with nothing stored; False ignores a key that is
        ' missing.
        Registry.LocalMachine.DeleteSubKeyTree("SOFTWARE\ESRI\ArcGIS", False)
        Registry.CurrentUser.DeleteSubKeyTree("Software\ESRI", False)
        If realVersion Is Nothing Then Return
        Using key As RegistryKey = Registry.LocalMachine.CreateSubKey("SOFTWARE\ESRI\ArcGIS")
            key.SetValue("RealVersion", realVersion)
        End Using
    End Sub

    <Fact>
    Public Sub ArcGISVersionKeepsMajorAndMinorOfTheRealVersion()
        Dim arcMap As New ArcMapRegistry

        ' Only the first two parts of RealVersion are kept: 10.8.1.14362 gives 10.8, which also
        ' forms the Desktop10.8 part of GarciaKeyPath, while a one-part version stays as it is and
        ' no version gives an empty string.
        InstallArcGIS("10.8.1.14362")
        Assert.Equal("10.8", arcMap.ArcGISVersion)
        Assert.Equal("Software\ESRI\Desktop10.8\ArcMap\Garcia", arcMap.GarciaKeyPath)
        InstallArcGIS("10")
        Assert.Equal("10", arcMap.ArcGISVersion)
        InstallArcGIS(Nothing)
        Assert.Equal("", arcMap.ArcGISVersion)
    End Sub

    <Fact>
    Public Sub UseTemplatesDefaultsToOneKeepsWhatIsSetAndNeedsAVersion()
        Dim arcMap As New ArcMapRegistry

        InstallArcGIS("10.8.1.14362")
        ' With no value saved yet the reading defaults to 1; without a version, both reading and
        ' writing raise ArcMapRegistryException.
        Assert.Equal(1, arcMap.GetUseTemplateNameValue())
        arcMap.SetUseTemplateNameValue(0)
        Assert.Equal(0, arcMap.GetUseTemplateNameValue())

        InstallArcGIS(Nothing)
        Assert.Throws(Of ArcMapRegistryException)(Function() arcMap.GetUseTemplateNameValue())
        Assert.Throws(Of ArcMapRegistryException)(Sub() arcMap.SetUseTemplateNameValue(1))
    End Sub

    <Fact>
    Public Sub CopyOfAFileKeepsTheOldTargetUntilRestoreOrCleanUp()
        Dim folder As String = NewFolder()
        Dim source As String = Path.Combine(folder, "carte.shp")
        Dim target As String = Path.Combine(folder, "copie", "carte.shp")
        File.WriteAllText(source, "nouvelle")
        ' With edition False the copy is made read-only and no writable target is reported.
        Dim copy As New CopyDataUtility(source, target, edition:=False)

        copy.Copy()
        Assert.True(New FileInfo(target).IsReadOnly)
        Assert.False(copy.WritableTargetExists())
        File.WriteAllText(source, "plus récente")
        ' The second copy replaces the target and keeps the earlier one beside it, hence two files
        ' in the folder.
        copy.Copy()
        Assert.Equal("plus récente", File.ReadAllText(target))
        Assert.Equal(2, Directory.GetFiles(Path.GetDirectoryName(target)).Length)

        ' Restore brings back the earlier content and its read-only flag, and CleanUp after a
        ' later copy leaves only the target.
        copy.Restore()
        Assert.Equal("nouvelle", File.ReadAllText(target))
        Assert.True(New FileInfo(target).IsReadOnly)
        copy.Copy()
        copy.CleanUp()
        Assert.Equal({target}, Directory.GetFiles(Path.GetDirectoryName(target)))
    End Sub

    <Fact>
    Public Sub CopyWithCheckIfChangedLeavesAnUnchangedFileAlone()
        Dim folder As String = NewFolder()
        Dim source As String = Path.Combine(folder, "carte.shp")
        Dim target As String = Path.Combine(folder, "carte-copie.shp")
        File.WriteAllText(source, "carte")
        ' With edition True a writable target exists, and Copy with checkIfChanged skips an
        ' unchanged source without making a backup.
        Dim copy As New CopyDataUtility(source, target, edition:=True)
        copy.Copy()
        Assert.False(copy.HasChanged())

        copy.Copy(checkIfChanged:=True)

        Assert.Equal({source, target}, Directory.GetFiles(folder).OrderBy(Function(f) f))
        Assert.True(copy.WritableTargetExists())
    End Sub

    <Fact>
    Public Sub CopyOfAFileGeodatabaseBacksUpAndRestoresTheWholeFolder()
        Dim folder As String = NewFolder()
        Dim source As String = Path.Combine(folder, "base.gdb")
        Dim target As String = Path.Combine(folder, "copie", "base.gdb")
        Directory.CreateDirectory(source)
        File.WriteAllText(Path.Combine(source, "a00000001.gdbtable"), "v1")
        ' For a file geodatabase the whole folder is the unit: the second copy brings both tables,
        ' and Restore returns the folder to its single first table.
        Dim copy As New CopyDataUtility(source, target, edition:=False, isFIleGdb:=True)

        copy.Copy()
        File.WriteAllText(Path.Combine(source, "a00000001.gdbtable"), "v2")
        File.WriteAllText(Path.Combine(source, "a00000002.gdbtable"), "v2")
        copy.Copy()
        Assert.Equal(2, Directory.GetFiles(target).Length)
        Assert.False(copy.WritableTargetExists())

        copy.Restore()
        Assert.Equal("v1", File.ReadAllText(Path.Combine(target, "a00000001.gdbtable")))
        Assert.Single(Directory.GetFiles(target))
        copy.Copy()
        copy.CleanUp()
        ' CleanUp leaves only the target folder, with no backup folder beside it.
        Assert.Equal({target}, Directory.GetDirectories(Path.GetDirectoryName(target)))
    End Sub

End Class
