' Reads, writes and migrates the GonetDirect configuration through one XmlUtilitaire instance,
' which turns GonetDirectConfig objects into XML files and back. Each public method catches any
' exception and reports its message through MessageErreur instead of throwing. Errors raised by
' XmlUtilitaire itself are passed on through the same event, so callers must subscribe to it to
' learn of failures. CreationXmlFromUserConfig builds a new configuration from an older settings
' XML file, and CreationXmlUserConfigVide writes an empty one with version "4".
Imports System.Xml
Imports System.Xml.Linq
Imports Daltatia.GOnetDirect.Settings
Imports System.Configuration
Imports Daltatia.Common.IO

''' <summary>
''' Classe de service pour la gestion des fichiers de configuration GonetDirect
''' </summary>
Public Class UserConfig

#Region "Evènements"

    Public Event MessageErreur(ByVal mess As String)

#End Region

    ''' <summary>
    ''' WithEvents lets xmlErreur handle this instance's MessageErreur, and every method of the
    ''' class shares this one instance.
    ''' </summary>
    Private WithEvents _xmlutilitaire As New XmlUtilitaire


    ''' <summary>
    ''' Gère l'évènement d'erreur déclanché par XmlUtilitaire, puis le relance vers le Form principal
    ''' </summary>
    ''' <param name="mess">Message d'erreur</param>
    Private Sub xmlErreur(ByVal mess As String) Handles _xmlutilitaire.MessageErreur
        RaiseEvent MessageErreur(mess)
    End Sub

#Region "Viewer Xml"

    ''' <summary>
    ''' Retourne le Xml de configuration GonetDirect
    ''' </summary>
    Public Function LoadGonetDirectConfig(gonetdirectxmlpath As String) As GonetDirectConfig
        Try
            Return _xmlutilitaire.LoadXml(Of GonetDirectConfig)(gonetdirectxmlpath)
        Catch ex As Exception
            RaiseEvent MessageErreur(ex.Message)
        End Try
        ' Reached only when loading failed, so callers get Nothing and must check for it.
        Return Nothing
    End Function

#End Region

    ''' <summary>
    ''' Save errors are reported through MessageErreur, so the caller gets no exception and no sign
    ''' of failure other than the event.
    ''' </summary>
    Public Sub UpdateConfigxml(gonetdirectxmlpath As String, data As GonetDirectConfig)
        Try
            _xmlutilitaire.Save(gonetdirectxmlpath, data)
        Catch ex As Exception
            RaiseEvent MessageErreur(ex.Message)
        End Try

    End Sub
    ''' <summary>
    ''' Sauvegarde du Xml de configuration " User.config"
    ''' </summary>
    ''' <param name="xmlFilePath">Ancien Xml de configuration "User.config"</param>
    Public Sub CreationXmlFromUserConfig(xmlFilePath As String, newconfigPath As String)
        Try
            Dim _gonetDirectConfig As New GonetDirectConfig

            ''Nouveaux settings créés à partir du vieux Xml
            Dim userSettings As New AzUsers
            Dim citiesSettings As New AzCitiesSettings

            Dim xmlDoc As XDocument = XDocument.Load(xmlFilePath)

            ''User config
            Dim listUsers = From elem In xmlDoc.Descendants("AzUsers")
            ' If there are several AzUsers elements, each one is deserialized in turn and the last
            ' one wins; if there are none, the empty AzUsers created above is kept.
            For Each elem In listUsers
                userSettings = _xmlutilitaire.DeserializeFromXElement(Of AzUsers)(elem)
            Next

            ''Cities Settings
            Dim listCities = From elem In xmlDoc.Descendants("AzCitiesSettings")
            For Each elem In listCities
                citiesSettings = _xmlutilitaire.DeserializeFromXElement(Of AzCitiesSettings)(elem)
            Next


            ''Version du Xml
            Dim listApplicationSettings = From elem In xmlDoc.Descendants("Daltatia.GOnetDirect.My.MySettings")

            ' Both values are read through GetXmlValue from the Daltatia.GOnetDirect.My.MySettings
            ' elements selected just above.
            Dim versionConfig As String = _xmlutilitaire.GetXmlValue(listApplicationSettings, "VersionConfig")
            Dim appKey As String = _xmlutilitaire.GetXmlValue(listApplicationSettings, "AppKey")


            _gonetDirectConfig.AzUsers = userSettings
            _gonetDirectConfig.AzCitiesSettings = citiesSettings
            _gonetDirectConfig.AppKey = appKey
            _gonetDirectConfig.VersionConfig = versionConfig

            If _gonetDirectConfig IsNot Nothing Then _xmlutilitaire.Save(newconfigPath, _gonetDirectConfig)

        Catch ex As Exception
            RaiseEvent MessageErreur(ex.Message)
        End Try
    End Sub

    Public Sub CreationXmlUserConfigVide(newconfigPath As String)
        Try
            Dim _gonetDirectConfig As New GonetDirectConfig

            Dim userSettings As New AzUsers
            Dim citiesSettings As New AzCitiesSettings

            _gonetDirectConfig.AzUsers = userSettings
            _gonetDirectConfig.AzCitiesSettings = citiesSettings
            ' Unlike the migration, no AppKey is set here, and the version is a fixed value rather
            ' than one read from a file.
            _gonetDirectConfig.VersionConfig = "4"

            If _gonetDirectConfig IsNot Nothing Then _xmlutilitaire.Save(newconfigPath, _gonetDirectConfig)

        Catch ex As Exception
            RaiseEvent MessageErreur(ex.Message)
        End Try

    End Sub

End Class
