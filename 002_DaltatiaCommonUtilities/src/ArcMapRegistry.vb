Imports Microsoft.Win32

''' <summary>
''' Raised by the template-setting methods when no version can be read or the value cannot be
''' written.
''' </summary>
Public Class ArcMapRegistryException
    Inherits Exception

    Public Sub New(message As String)
        MyBase.New(message)
    End Sub

End Class

''' <summary>
''' Version and extension data is read from HKEY_LOCAL_MACHINE, while the template setting and the
''' display language come from HKEY_CURRENT_USER.
''' </summary>
Public Class ArcMapRegistry
    ''' <summary>
    ''' Chemin du registre pour les clefs Garcia
    ''' </summary>
    Private Const GARCIA_KEY_PATH_FORMAT As String = "Software\ESRI\Desktop{0}\ArcMap\Garcia"
    Private Const ESRI_ARCGIS_DISPLAY_LANG As String = "Software\ESRI"
    Private Const ESRI_ARCGIS_PATH As String = "SOFTWARE\ESRI\ArcGIS"
    Private Const ESRI_DATAINTEROP_PATH As String = "SOFTWARE\ESRI\Data Interoperability Extension"
    Private Const USE_TEMPLATES_NAME As String = "UseTemplates"
    Private Const REALVERSION_NAME As String = "RealVersion"
    Private Const INSTALL_DATE As String = "InstallDate"

    ''' <summary>
    ''' Retourne la version principale complete de installee de arcgis X.Y
    ''' </summary>
    ReadOnly Property ArcGISVersion() As String
        Get
            ' Keeps the first two dot-separated parts, so 10.8.1.14362 gives 10.8, and a value
            ' with no dot is returned whole.
            Dim realversion As String = ArcGISFullVersion
            If realversion = "" Then Return ""
            Dim versionParts = realversion.Split("."c)
            If versionParts.Count < 2 Then
                Return versionParts(0)
            Else
                Return String.Format("{0}.{1}", versionParts(0), versionParts(1))
            End If
        End Get
    End Property

    ''' <summary>
    ''' Retourne la version réelle du produit type X.AAAA.BBBB.CCCC
    ''' </summary>
    ReadOnly Property ArcGISFullVersion() As String
        Get
            Try
                ' If the key is missing, arcgisKey is Nothing, so the next call throws and the
                ' Catch returns an empty string.
                Using arcgisKey As RegistryKey = Registry.LocalMachine.OpenSubKey(ESRI_ARCGIS_PATH)
                    Dim arcgisValues = arcgisKey.GetValueNames

                    If arcgisValues.Any(Function(s) s = REALVERSION_NAME) Then
                        Return CStr(arcgisKey.GetValue(REALVERSION_NAME))
                    End If

                    Return ""
                End Using
            Catch

                Return ""

            End Try
        End Get
    End Property

    ReadOnly Property GarciaKeyPath() As String
        Get
            Try
                Dim version As String = ArcGISVersion
                If version = "" Then Return ""

                ' Version 10.8, for example, gives Software\ESRI\Desktop10.8\ArcMap\Garcia, which
                ' the methods below open under the current user hive.
                Return String.Format(GARCIA_KEY_PATH_FORMAT, version)

            Catch
                Return ""
            End Try
        End Get
    End Property

    ''' <summary>
    ''' Returns the current user's UseTemplates value and defaults to 1 when the key or the value is
    ''' absent; throws ArcMapRegistryException when no version can be read.
    ''' </summary>
    Function GetUseTemplateNameValue() As Integer
        If GarciaKeyPath = "" Then
            Throw New ArcMapRegistryException("La version de ArcGIS n'a pas pu être déterminée.")
        End If

        Using garciaKey As RegistryKey = Registry.CurrentUser.OpenSubKey(GarciaKeyPath, True)

            If garciaKey Is Nothing Then Return 1

            Dim garciaValues = garciaKey.GetValueNames

            If garciaValues.Any(Function(s) s = USE_TEMPLATES_NAME) Then
                Return CInt(garciaKey.GetValue(USE_TEMPLATES_NAME))
            End If

            Return 1 'Default est setup to true
        End Using
    End Function

    Sub SetUseTemplateNameValue(newValue As Integer)
        If GarciaKeyPath = "" Then
            Throw New ArcMapRegistryException("La version de ArcGIS n'a pas pu être déterminée.")
        End If

        Try
            ' When the key is missing, CreateSubKey builds the whole key path and returns it
            ' writable, so SetValue can store newValue as a DWORD.
            Dim garciaKey As RegistryKey = Registry.CurrentUser.OpenSubKey(GarciaKeyPath, True)

            If garciaKey Is Nothing Then
                garciaKey = Registry.CurrentUser.CreateSubKey(GarciaKeyPath)
            End If

            Using garciaKey
                garciaKey.SetValue(USE_TEMPLATES_NAME, newValue)
            End Using
        Catch ex As Exception
            ' The inner error message is dropped, so only this fixed message reaches the caller.
            Throw New ArcMapRegistryException("Impossible de changer la valeur du mode template de ArcMAP.")
        End Try
    End Sub

    ''' <summary>
    ''' Returns False only when UILANGID equals 12; a missing key gives True, and a missing value
    ''' converts to 0 and also gives True.
    ''' </summary>
    Function GetUseDisplayLanguage() As Boolean
        Using esriKey As RegistryKey = Registry.CurrentUser.OpenSubKey(ESRI_ARCGIS_DISPLAY_LANG)

            If esriKey Is Nothing Then Return True

            Dim value As Integer = CInt(esriKey.GetValue("UILANGID"))

            If value = 12 Then Return False 'French

            Return True
        End Using
    End Function

    ReadOnly Property DataInteropInstalled() As Boolean
        Get
            Try
                ' The extension counts as installed when the InstallDate value exists and is
                ' non-empty; a missing key throws on GetValueNames and is caught as False.
                Using dataInteropKey As RegistryKey = Registry.LocalMachine.OpenSubKey(ESRI_DATAINTEROP_PATH)
                    Dim diValues = dataInteropKey.GetValueNames

                    If diValues.Any(Function(s) s = INSTALL_DATE) Then
                        Dim installDate = CStr(dataInteropKey.GetValue(INSTALL_DATE))
                        If installDate <> "" Then Return True
                        Return False
                    End If

                    Return False
                End Using
            Catch

                Return False

            End Try
        End Get
    End Property

End Class
