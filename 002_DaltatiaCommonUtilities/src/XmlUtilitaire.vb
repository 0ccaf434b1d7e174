Imports System.IO
Imports System.Xml.Linq
Imports System.Xml.Serialization

Namespace Global.Daltatia.Common.IO

    ''' <summary>
    ''' Lecture et écriture de fichiers Xml par XmlSerializer
    ''' </summary>
    Public Class XmlUtilitaire

        ''' <summary>
        ''' Raised by LoadXml and Save when they fail; they then return without throwing.
        ''' </summary>
        Public Event MessageErreur(ByVal mess As String)

        ''' <summary>
        ''' Reads what Save wrote; Nothing when the file cannot be read.
        ''' </summary>
        Public Function LoadXml(Of T)(path As String) As T
            Try
                Using reader As New StreamReader(path)
                    Return CType(New XmlSerializer(GetType(T)).Deserialize(reader), T)
                End Using
            Catch ex As Exception
                RaiseEvent MessageErreur(ex.Message)
                Return Nothing
            End Try
        End Function

        ''' <summary>
        ''' Writes data to path, creating its folder first.
        ''' </summary>
        Public Sub Save(Of T)(path As String, data As T)
            Try
                Directory.CreateDirectory(System.IO.Path.GetDirectoryName(System.IO.Path.GetFullPath(path)))
                Using writer As New StreamWriter(path)
                    Dim serializer As New XmlSerializer(GetType(T))
                    serializer.Serialize(writer, data)
                End Using
            Catch ex As Exception
                RaiseEvent MessageErreur(ex.Message)
            End Try
        End Sub

        Public Function DeserializeFromXElement(Of T)(element As XElement) As T
            Using reader = element.CreateReader()
                Return CType(New XmlSerializer(GetType(T)).Deserialize(reader), T)
            End Using
        End Function

        ''' <summary>
        ''' Text of the value of the setting named name under elements, as My.Settings writes it to
        ''' user.config; Nothing when there is none.
        ''' </summary>
        Public Function GetXmlValue(elements As IEnumerable(Of XElement), name As String) As String
            Dim value As XElement = (From setting In elements.Elements("setting")
                                     Where CStr(setting.Attribute("name")) = name
                                     Select setting.Element("value")).FirstOrDefault()
            If value Is Nothing Then Return Nothing
            Return value.Value
        End Function

    End Class

End Namespace
