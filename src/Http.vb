Imports System.Collections.Specialized
Imports System.IO
Imports System.Net

Namespace Utility

    ''' <summary>
    ''' A small HTTP client that keeps its own cookies between requests. GetResponse never throws for
    ''' a failed request: the exception goes into the response's Error.
    ''' </summary>
    Public Class Http
        Implements IDisposable

        Public Enum Verb
            [GET]
        End Enum

        Public Class HttpResponse
            Public Property Html As String = String.Empty
            Public Property [Error] As Exception = Nothing
        End Class

        Public Property KeepAlive As Boolean = True
        Public Property Proxy As WebProxy = Nothing ' Nothing keeps the system's default proxy
        Public Property SendCookies As Boolean
        Public Property StoreCookies As Boolean
        Public Property TimeOut As Integer = 100000 'milliseconds
        Public Property Referer As String = String.Empty
        Private Cookies As New List(Of Cookie)

        Public Sub ClearCookies()
            Cookies.Clear()
        End Sub

        ''' <summary>
        ''' Sends a request and reads the answer as text.
        ''' </summary>
        ''' <param name="Data">A query string added to the url, or Nothing</param>
        ''' <param name="Headers">Extra request headers, or Nothing</param>
        Public Function GetResponse(ByVal Method As Verb, ByVal Url As String, ByVal Data As String, ByVal Headers As NameValueCollection) As HttpResponse
            Dim Result As New HttpResponse
            Try
                If Not IsNothing(Data) Then Url &= If(Url.Contains("?"), "&", "?") & Data
                Dim r As HttpWebRequest = WebRequest.Create(Url)
                With r
                    .Method = Method.ToString : .KeepAlive = KeepAlive
                    .Timeout = TimeOut : .ReadWriteTimeout = TimeOut
                    If Not String.IsNullOrEmpty(Referer) Then .Referer = Referer
                    If Not IsNothing(Proxy) Then .Proxy = Proxy
                    If Not IsNothing(Headers) Then .Headers.Add(Headers)
                    If SendCookies AndAlso Cookies.Count > 0 Then .Headers.Add("Cookie", GetCookieString(Cookies, Url))
                End With
                Using w As HttpWebResponse = r.GetResponse
                    If StoreCookies Then
                        ProcessCookies(w, Cookies)
                        ' A cookie without a domain belongs to the host that set it.
                        For Each c As Cookie In Cookies
                            If String.IsNullOrEmpty(c.Domain) Then c.Domain = w.ResponseUri.Host
                        Next
                    End If
                    Using Reader As New StreamReader(w.GetResponseStream)
                        Result.Html = Reader.ReadToEnd
                    End Using
                End Using
            Catch ex As Exception
                Result.Error = ex
            End Try
            Return Result
        End Function

        Public Sub Dispose() Implements IDisposable.Dispose
            Cookies.Clear()
        End Sub
    End Class

End Namespace
