Imports System.Net
Imports Youtube_Rank_Checker.Utility

Public Class HttpTests
    Public Sub New()
        Harness.Reset()
    End Sub

    <Fact>
    Public Sub ACookieSetByOneResponseIsSentWithTheNext()
        Dim Listener As New HttpListener
        Listener.Prefixes.Add("http://127.0.0.1:18766/")
        Listener.Start()
        Dim Received As New List(Of String)
        ' The server thread serves exactly two requests and records the Cookie header of each.
        ' Only the first response sets a cookie, so the second request can only carry one that the
        ' client stored.
        Dim Server As New Threading.Thread(Sub()
                                               For I As Integer = 1 To 2
                                                   Dim Context As HttpListenerContext = Listener.GetContext()
                                                   Received.Add(If(Context.Request.Headers("Cookie"), "(none)"))
                                                   If I = 1 Then Context.Response.AddHeader("Set-Cookie", "session=abc; path=/")
                                                   Context.Response.Close()
                                               Next
                                           End Sub)
        Server.Start()
        Using Client As New Http With {.StoreCookies = True, .SendCookies = True}
            WebRequest.DefaultWebProxy = Nothing
            Try
                Assert.Null(Client.GetResponse(Http.Verb.GET, "http://127.0.0.1:18766/a", Nothing, Nothing).Error)
                Assert.Null(Client.GetResponse(Http.Verb.GET, "http://127.0.0.1:18766/b", Nothing, Nothing).Error)
            Finally
                Listener.Close()
            End Try
        End Using
        ' "(none)" comes first because GetResponse adds no Cookie header while its list is still
        ' empty.
        Assert.Equal({"(none)", "session=abc"}, Received)
    End Sub

    <Fact>
    Public Sub ADomainCookieIsSentToItsDomainAndSubdomainsOnly()
        Dim Cookies As New List(Of Cookie) From {New Cookie("session", "abc", "/", ".example.com")}
        Assert.Equal("session=abc", GetCookieString(Cookies, "http://example.com/"))
        Assert.Equal("session=abc", GetCookieString(Cookies, "http://www.example.com/"))
        Assert.Equal(String.Empty, GetCookieString(Cookies, "http://other.net/"))
        ' "ample.com" is a textual ending of "example.com", so this case shows that a plain suffix
        ' match is not enough.
        Assert.Equal(String.Empty, GetCookieString(Cookies, "http://ample.com/"))
    End Sub
End Class
