' Plain stand-in for the web-services server, which can't be had here. It listens on 127.0.0.1
' (the port on the command line), keeps its accounts and tokens in memory and answers from them:
' the services list (services.json beside it), login, the account of a licence, the transfer of a
' demo account, and the registration and password reset pages.
Imports System.Net
Imports System.Text
Imports System.Web
Imports Newtonsoft.Json

Public Class WebServicesServer
    Private ReadOnly m_listener As New HttpListener()
    Private ReadOnly m_passwords As New Dictionary(Of String, String)
    Private ReadOnly m_licences As New Dictionary(Of String, String)
    Private ReadOnly m_tokens As New Dictionary(Of String, String)

    Public ReadOnly Property Url As String

    Public Shared Sub Main(ByVal args As String())
        Dim server As New WebServicesServer(CInt(args(0)))
        Console.WriteLine("Web-services stand-in listening on " & server.Url)
        Threading.Thread.Sleep(Threading.Timeout.Infinite)
    End Sub

    Public Sub New(ByVal port As Integer)
        Url = "http://127.0.0.1:" & port
        m_listener.Prefixes.Add(Url & "/")
        m_listener.Start()
        m_listener.BeginGetContext(AddressOf Listen, Nothing)
    End Sub

    Public Sub [Stop]()
        m_listener.Close()
    End Sub

    ' Takes one request and waits for the next without holding a thread.
    Private Sub Listen(ByVal pending As IAsyncResult)
        Dim context As HttpListenerContext
        Try
            context = m_listener.EndGetContext(pending)
            m_listener.BeginGetContext(AddressOf Listen, Nothing)
        Catch ex As Exception
            Return
        End Try
        Try
            Answer(context)
        Catch ex As Exception
            Reply(context, 500, "text/plain", ex.Message)
        End Try
    End Sub

    Private Sub Answer(ByVal context As HttpListenerContext)
        Dim request = context.Request
        Dim parts = request.Url.AbsolutePath.Trim("/"c).Split("/"c).Select(Function(p) HttpUtility.UrlDecode(p)).ToArray()
        Dim route = String.Join("/", parts.Take(3))
        Dim form = If(request.HttpMethod = "POST", ReadForm(request), New Specialized.NameValueCollection())
        SyncLock m_passwords
            If request.HttpMethod = "GET" AndAlso parts.Length = 3 AndAlso route.StartsWith("api/services/") Then
                Dim services = JsonConvert.DeserializeObject(Of List(Of Dictionary(Of String, String)))(IO.File.ReadAllText(IO.Path.Combine(IO.Path.GetDirectoryName(GetType(WebServicesServer).Assembly.Location), "services.json")))
                For Each service In services
                    service("url") = Url & service("url").Replace("{lang}", parts(2))
                Next
                ReplyJson(context, services)
            ElseIf request.HttpMethod = "POST" AndAlso route = "api/account/authenticate" Then
                Dim password As String = Nothing
                If m_passwords.TryGetValue(form("email"), password) AndAlso password = form("password") Then
                    ReplyJson(context, New Dictionary(Of String, Object) From {{"success", True}, {"accessToken", NewToken(form("email"))}})
                Else
                    ReplyJson(context, New Dictionary(Of String, Object) From {{"success", False}, {"message", "Invalid email or password."}})
                End If
            ElseIf request.HttpMethod = "GET" AndAlso parts.Length = 5 AndAlso route = "api/account/reg" Then
                Dim email As String = Nothing
                Dim answer As New Dictionary(Of String, String)
                If m_licences.TryGetValue(parts(3) & "/" & parts(4), email) Then answer("email") = email
                ReplyJson(context, answer)
            ElseIf request.HttpMethod = "GET" AndAlso parts.Length = 6 AndAlso route = "api/account/transfer" Then
                Dim email As String = Nothing
                Dim answer As New Dictionary(Of String, String)
                If m_licences.TryGetValue(parts(3) & "/" & parts(4), email) AndAlso m_tokens.ContainsKey(parts(5)) Then
                    answer("accessToken") = NewToken(email)
                End If
                ReplyJson(context, answer)
            ElseIf route = "register/webcreator" AndAlso request.HttpMethod = "GET" Then
                Dim query = request.QueryString
                Reply(context, 200, "text/html", "<html><body><h1>Create your account</h1><form method=""post"">" &
                      "<input type=""hidden"" name=""serialNumber"" value=""" & HttpUtility.HtmlAttributeEncode(query("serialNumber")) & """>" &
                      "<input type=""hidden"" name=""activationKey"" value=""" & HttpUtility.HtmlAttributeEncode(query("activationKey")) & """>" &
                      "<p>Email <input name=""email""></p><p>Password <input name=""password"" type=""password""></p>" &
                      "<p><input type=""submit"" value=""Register""></p></form></body></html>")
            ElseIf route = "register/webcreator" AndAlso request.HttpMethod = "POST" Then
                If String.IsNullOrEmpty(form("email")) OrElse String.IsNullOrEmpty(form("password")) OrElse m_passwords.ContainsKey(form("email")) Then
                    Reply(context, 400, "text/html", "<html><body><p>This account can't be created.</p></body></html>")
                Else
                    m_passwords(form("email")) = form("password")
                    If Not String.IsNullOrEmpty(form("serialNumber")) Then
                        m_licences(form("serialNumber") & "/" & form("activationKey")) = form("email")
                    End If
                    Reply(context, 200, "text/html", "<html><body><p>Your account is created.</p></body></html>")
                End If
            ElseIf route = "resetting/request" Then
                Reply(context, 200, "text/html", "<html><body><h1>Reset your password</h1><form method=""post""><p>Email <input name=""email""></p></form></body></html>")
            Else
                Reply(context, 404, "text/plain", "Not found")
            End If
        End SyncLock
    End Sub

    Private Function NewToken(ByVal email As String) As String
        Dim token As String = Guid.NewGuid().ToString("N")
        m_tokens(token) = email
        Return token
    End Function

    Private Function ReadForm(ByVal request As HttpListenerRequest) As Specialized.NameValueCollection
        Using reader As New IO.StreamReader(request.InputStream, Encoding.UTF8)
            Return HttpUtility.ParseQueryString(reader.ReadToEnd())
        End Using
    End Function

    Private Sub ReplyJson(ByVal context As HttpListenerContext, ByVal value As Object)
        Reply(context, 200, "application/json", JsonConvert.SerializeObject(value))
    End Sub

    Private Sub Reply(ByVal context As HttpListenerContext, ByVal status As Integer, ByVal contentType As String, ByVal body As String)
        Dim bytes = Encoding.UTF8.GetBytes(body)
        context.Response.StatusCode = status
        context.Response.ContentType = contentType & "; charset=utf-8"
        context.Response.ContentLength64 = bytes.Length
        context.Response.OutputStream.Write(bytes, 0, bytes.Length)
        context.Response.Close()
    End Sub
End Class
