' Stand-in for the city web service that the program reaches through its UserCitiesUrl and
' GOnetUrl settings: a small HttpListener program on localhost, answering from accounts.xml.
'   GET /GetUserCities?userName=..&password=..  -> the account's cities (XmlSerializer List(Of AzCity)), 401 when refused
'   GET /GOnet?city=..&userName=..&password=..   -> a page naming the city and the user, 403 when refused
Imports System.IO
Imports System.Net
Imports System.Text
Imports System.Threading
Imports System.Xml.Linq
Imports System.Xml.Serialization
Imports Daltatia.Common.Cities

Public Class CityWebService

    Public Const DefaultPort As Integer = 8765

    Private ReadOnly _listener As New HttpListener
    Private ReadOnly _accounts As XDocument

    Public Shared Sub Main(args As String())
        Dim port As Integer = If(args.Length > 0, CInt(args(0)), DefaultPort)
        Dim accountsPath As String = If(args.Length > 1, args(1), Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "accounts.xml"))
        Dim service As New CityWebService(port, accountsPath)
        service.Start()
        Console.WriteLine("City web service stand-in listening on http://localhost:{0}/", port)
        Thread.Sleep(Timeout.Infinite)
    End Sub

    Public Sub New(port As Integer, accountsPath As String)
        _accounts = XDocument.Load(accountsPath)
        _listener.Prefixes.Add(String.Format("http://localhost:{0}/", port))
    End Sub

    Public Sub Start()
        _listener.Start()
        Dim worker As New Thread(AddressOf Serve) With {.IsBackground = True}
        worker.Start()
    End Sub

    Public Sub [Stop]()
        _listener.Close()
    End Sub

    Private Sub Serve()
        While _listener.IsListening
            Dim context As HttpListenerContext
            Try
                context = _listener.GetContext()
            Catch ex As Exception
                Return
            End Try
            Answer(context)
        End While
    End Sub

    Private Sub Answer(context As HttpListenerContext)
        Dim query = context.Request.QueryString
        Dim account As XElement = _accounts.Root.Elements("Account").FirstOrDefault(
            Function(a) a.@userName = query("userName") AndAlso a.@password = query("password"))
        Dim cities As List(Of AzCity) = Nothing
        If account IsNot Nothing Then
            cities = (From c In account.Elements("City") Select New AzCity With {.Code = c.@code, .Name = c.@name}).ToList()
        End If

        Dim status As Integer = 200
        Dim contentType As String = "text/xml; charset=utf-8"
        Dim body As String
        Select Case context.Request.Url.AbsolutePath
            Case "/GetUserCities"
                If cities Is Nothing Then
                    status = 401
                    body = "Compte refusé"
                Else
                    Using stream As New MemoryStream()
                        Call New XmlSerializer(GetType(List(Of AzCity))).Serialize(stream, cities)
                        body = Encoding.UTF8.GetString(stream.ToArray())
                    End Using
                End If
            Case "/GOnet"
                Dim city As AzCity = If(cities Is Nothing, Nothing, cities.FirstOrDefault(Function(c) c.Code = query("city")))
                If city Is Nothing Then
                    status = 403
                    body = "Accès refusé"
                Else
                    contentType = "text/html; charset=utf-8"
                    body = String.Format("<html><body><h1>GOnet - {0}</h1><p>Utilisateur : {1}</p></body></html>",
                                         WebUtility.HtmlEncode(city.Name), WebUtility.HtmlEncode(account.@userName))
                End If
            Case Else
                status = 404
                body = "Introuvable"
        End Select

        Dim bytes As Byte() = Encoding.UTF8.GetBytes(body)
        context.Response.StatusCode = status
        context.Response.ContentType = contentType
        context.Response.ContentLength64 = bytes.Length
        context.Response.OutputStream.Write(bytes, 0, bytes.Length)
        context.Response.Close()
    End Sub

End Class
