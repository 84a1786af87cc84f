' Stand-in for the two servers the program talks to and that can't be had here: YouTube's search
' result pages (www.youtube.com/results) and the update server (appupdates.example). It answers
' plain HTTP/1.1 GET requests on 127.0.0.1, also in proxy form, so the program reaches it through
' the http_proxy setting with its own URLs unchanged.
' Usage: StubServer <port> <catalogue file> [<release version> <release file>]
Imports System.IO
Imports System.Net
Imports System.Net.Sockets
Imports System.Text
Imports System.Threading
Imports System.Web

Public Module StubServer
    Public Const PageSize As Integer = 20
    Private Catalogue As New List(Of String())   ' (id, title) in file order
    Private ReleaseVersion As String = String.Empty
    Private ReleaseFile As String = String.Empty
    Private Port As Integer

    Public Sub Main(ByVal args As String())
        Start(CInt(args(0)), args(1), If(args.Length > 3, args(2), String.Empty), If(args.Length > 3, args(3), String.Empty))
        Console.WriteLine("Listening on 127.0.0.1:{0}", args(0))
        Thread.Sleep(Timeout.Infinite)
    End Sub

    ''' <summary>
    ''' Starts listening on a background thread and returns at once.
    ''' </summary>
    Public Sub Start(ByVal ListenPort As Integer, ByVal CatalogueFile As String, ByVal Version As String, ByVal File As String)
        Port = ListenPort : ReleaseVersion = Version : ReleaseFile = File
        Catalogue.Clear()
        For Each Line As String In IO.File.ReadAllLines(CatalogueFile)
            If Line.Contains(" - ") Then Catalogue.Add(Split(Line, " - ", 2))
        Next
        Dim Listener As New TcpListener(IPAddress.Loopback, ListenPort)
        Listener.Start()
        Dim T As New Thread(Sub()
                                While True
                                    Dim Client As TcpClient = Listener.AcceptTcpClient()
                                    Dim Worker As New Thread(Sub()
                                                                 Try
                                                                     Answer(Client)
                                                                 Catch ex As Exception ' a client that hung up
                                                                 End Try
                                                             End Sub)
                                    Worker.IsBackground = True : Worker.Start()
                                End While
                            End Sub)
        T.IsBackground = True : T.Start()
    End Sub

    Private Sub Answer(ByVal Client As TcpClient)
        Using Client
            Dim Stream As NetworkStream = Client.GetStream()
            Dim Reader As New StreamReader(Stream, Encoding.ASCII)
            Dim Parts() As String = Split(Reader.ReadLine(), " ")
            Dim Host As String = String.Empty, Line As String = Reader.ReadLine()
            While Not String.IsNullOrEmpty(Line)
                If Line.ToLower.StartsWith("host:") Then Host = Line.Substring(5).Trim.Split(":"c)(0)
                Line = Reader.ReadLine()
            End While
            Dim Target As String = Parts(1)
            If Target.StartsWith("http://") Then
                Dim U As New Uri(Target)
                Host = U.Host : Target = U.PathAndQuery
            End If
            Dim Path As String = Target.Split("?"c)(0)
            Dim Query = HttpUtility.ParseQueryString(If(Target.Contains("?"), Target.Substring(Target.IndexOf("?") + 1), String.Empty))
            Dim Body As Byte() = Nothing
            If Host = "www.youtube.com" AndAlso Path = "/results" Then
                Body = Encoding.UTF8.GetBytes(ResultPage(Query("search_query"), CInt(If(Query("page"), "1"))))
            ElseIf Host = "appupdates.example" AndAlso Path = "/version.php" Then
                Dim V As String = If(ReleaseVersion = String.Empty, "0.0.0", ReleaseVersion)
                Body = Encoding.ASCII.GetBytes(String.Format("v.{0}::{0}", V))
            ElseIf Host = "appupdates.example" AndAlso Path = "/download.txt" AndAlso ReleaseFile <> String.Empty Then
                Body = Encoding.ASCII.GetBytes(String.Format("http://127.0.0.1:{0}/{1}", Port, IO.Path.GetFileName(ReleaseFile)))
            ElseIf ReleaseFile <> String.Empty AndAlso Path = "/" & IO.Path.GetFileName(ReleaseFile) Then
                Body = IO.File.ReadAllBytes(ReleaseFile)
            End If
            Dim Status As String = If(Body Is Nothing, "404 Not Found", "200 OK")
            If Body Is Nothing Then Body = Encoding.ASCII.GetBytes(Status)
            ' Each answer closes its connection after one response whatever KeepAlive the client
            ' asked for, whereas HTTP/1.1 servers keep connections open by default, so every
            ' request the program sends here opens a new connection.
            Dim Head As Byte() = Encoding.ASCII.GetBytes("HTTP/1.1 " & Status & vbCrLf & "Content-Length: " & Body.Length & vbCrLf & "Connection: close" & vbCrLf & vbCrLf)
            Stream.Write(Head, 0, Head.Length)
            Stream.Write(Body, 0, Body.Length)
        End Using
    End Sub

    ''' <summary>
    ''' Page n (from 1) of the entries whose title holds every word of the query, case ignored.
    ''' </summary>
    Private Function ResultPage(ByVal SearchQuery As String, ByVal Page As Integer) As String
        Dim Words() As String = If(SearchQuery, String.Empty).ToLower.Split(New Char() {" "c}, StringSplitOptions.RemoveEmptyEntries)
        Dim Found = Catalogue.Where(Function(E) Words.All(Function(W) E(1).ToLower.Contains(W))).ToList()
        Dim Html As New StringBuilder("<html><body><ol id=""search-results"" class=""result-list context-data-container"">")
        For Each E As String() In Found.Skip((Page - 1) * PageSize).Take(PageSize)
            Html.AppendFormat("<li data-context-item-id=""{0}""><a href=""/watch?v={0}"">{1}</a></li>", E(0), HttpUtility.HtmlEncode(E(1)))
        Next
        Return Html.Append("</ol></body></html>").ToString
    End Function
End Module
