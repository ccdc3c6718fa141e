''' <summary>
''' Runs WebRequestHelper's GET, async GET and POST calls against a local WebServicesServer and
''' checks both the body returned and how each call handles a missing path. The server is created
''' with the test instance on a port from FreePort and stopped in Dispose, so under xUnit each test
''' gets its own server.
''' </summary>
Public Class WebRequestHelperTests
    Implements IDisposable

    Private ReadOnly m_server As New WebServicesServer(FreePort())

    ''' <summary>
    ''' Binds to port zero on loopback so the system picks a free port, then releases it so the
    ''' server can take that port.
    ''' </summary>
    Public Shared Function FreePort() As Integer
        Dim probe As New Net.Sockets.TcpListener(Net.IPAddress.Loopback, 0)
        probe.Start()
        Dim port As Integer = CType(probe.LocalEndpoint, Net.IPEndPoint).Port
        probe.Stop()
        Return port
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
        m_server.Stop()
    End Sub

    <Fact>
    Public Sub GetRequestReturnsTheBodyAndEmptyTextOnFailure()
        Assert.Contains("""name"":""forms""", WebRequestHelper.GetRequest(m_server.Url & "/api/services/en"))
        Assert.Equal("", WebRequestHelper.GetRequest(m_server.Url & "/missing"))
    End Sub

    <Fact>
    Public Sub GetRequestAsyncReturnsTheBodyAndEmptyTextOnFailure()
        ' Result blocks until the task ends, so the assertions see the finished text.
        Assert.Contains("/services/fr/forms", WebRequestHelper.GetRequestAsync(m_server.Url & "/api/services/fr").Result)
        Assert.Equal("", WebRequestHelper.GetRequestAsync(m_server.Url & "/missing").Result)
    End Sub

    <Fact>
    Public Sub PostRequestReturnsTheBodyAndLetsAFailureThrough()
        Dim credentials As New Dictionary(Of String, Object) From {{"email", "ann@example.com"}, {"password", "secret"}}
        Assert.Contains("""success"":false", WebRequestHelper.PostRequest(m_server.Url & "/api/account/authenticate", credentials))
        ' Unlike the GETs, a failing POST is not turned into empty text, so the WebException
        ' reaches the caller.
        Assert.Throws(Of Net.WebException)(Sub() WebRequestHelper.PostRequest(m_server.Url & "/missing", credentials))
    End Sub
End Class
