Imports System.Net
Imports System.Xml.Serialization

Namespace Global.Daltatia.Common.Cities

    ''' <summary>
    ''' Accès au service web des municipalités
    ''' </summary>
    Public Class CitiesAccess

        ''' <summary>
        ''' Asks the service at url which cities the account may open. A refused account throws
        ''' UserException; other failures propagate.
        ''' </summary>
        Public Shared Function GetUserCities(url As String, userName As String, password As String) As List(Of AzCity)
            Dim address As String = String.Format("{0}?userName={1}&password={2}", url, Uri.EscapeDataString(userName), Uri.EscapeDataString(password))
            Try
                Using client As New WebClient()
                    Using stream = client.OpenRead(address)
                        Return CType(New XmlSerializer(GetType(List(Of AzCity))).Deserialize(stream), List(Of AzCity))
                    End Using
                End Using
            Catch ex As WebException
                Dim response As HttpWebResponse = TryCast(ex.Response, HttpWebResponse)
                If response IsNot Nothing AndAlso (response.StatusCode = HttpStatusCode.Unauthorized OrElse response.StatusCode = HttpStatusCode.Forbidden) Then
                    Throw New UserException(ex.Message)
                End If
                Throw
            End Try
        End Function

    End Class

End Namespace
