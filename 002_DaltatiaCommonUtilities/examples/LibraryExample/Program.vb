' Example of the shared library: ArcMapRegistry on registry values that stand in for an ArcGIS
' install, and CopyDataUtility on the file given on the command line.
Imports Daltatia.Common.Utilities
Imports Microsoft.Win32

Module Program

    ''' <summary>
    ''' Writing under Registry.LocalMachine needs administrator rights on Windows, so this example
    ''' must run elevated. Both keys are written before ArcMapRegistry is created.
    ''' </summary>
    Sub Main(args As String())
        ' What an ArcGIS install would have written.
        Using arcgis As RegistryKey = Registry.LocalMachine.CreateSubKey("SOFTWARE\ESRI\ArcGIS")
            arcgis.SetValue("RealVersion", "10.8.1.14362")
        End Using
        Using dataInterop As RegistryKey = Registry.LocalMachine.CreateSubKey("SOFTWARE\ESRI\Data Interoperability Extension")
            dataInterop.SetValue("InstallDate", "20200312")
        End Using

        Dim arcMap As New ArcMapRegistry
        Console.WriteLine("ArcGISVersion          : {0}", arcMap.ArcGISVersion)
        Console.WriteLine("GarciaKeyPath          : {0}", arcMap.GarciaKeyPath)
        Console.WriteLine("UseTemplates           : {0}", arcMap.GetUseTemplateNameValue())
        ' Reading the value again after the set shows whether SetUseTemplateNameValue(0) changed
        ' it.
        arcMap.SetUseTemplateNameValue(0)
        Console.WriteLine("UseTemplates after set : {0}", arcMap.GetUseTemplateNameValue())
        Console.WriteLine("UseDisplayLanguage     : {0}", arcMap.GetUseDisplayLanguage())
        Console.WriteLine("DataInteropInstalled   : {0}", arcMap.DataInteropInstalled)

        ' Without a file argument, only the registry part runs.
        If args.Length = 0 Then
            Console.WriteLine("Give a file to copy: LibraryExample FILE")
            Return
        End If
        ' The copy sits beside the source with .copie added, so data.txt gives data.txt.copie.
        Dim target As String = args(0) & ".copie"
        Dim copy As New CopyDataUtility(args(0), target, edition:=True)
        copy.Copy()
        Console.WriteLine("Copied to {0}; writable target: {1}", target, copy.WritableTargetExists())
        ' Appending a line makes the target differ from the source before the second Copy.
        File.AppendAllText(target, "changed" & Environment.NewLine)
        copy.Copy()
        Console.WriteLine("Copied again, the changed target kept as a backup; HasChanged: {0}", copy.HasChanged())
        copy.Restore()
        ' Prints True when the restored target still ends with the line appended above.
        Console.WriteLine("Restored the backup; target ends with 'changed': {0}", File.ReadAllText(target).EndsWith("changed" & Environment.NewLine))
        copy.CleanUp()
        Console.WriteLine("Cleaned up the backup")
    End Sub

End Module
