' Finds where one video ranks in YouTube search results for a keyword by fetching result pages one
' after another. Search makes a new Http client and loops. On each pass it cuts the page HTML
' after the result-list marker, splits it on data-context-item-id and compares each ID with
' VideoID. On a match it sets CurrentRank and stops; otherwise it moves on to the next Page.
' Status is raised once for each page fetched.
Imports System.Threading
Imports System.Web

Public Class VideoRank
    Implements IDisposable

    ''' <summary>
    ''' Outcome of one Search: Message holds the error text, ConnectionError marks a failed request,
    ''' and Ranked marks that the video was found.
    ''' </summary>
    Public Structure Result
        Dim Message As String
        Dim ConnectionError As Boolean
        Dim Ranked As Boolean
    End Structure
    ''' <summary>
    ''' Next results page to fetch; it starts at 1 and Search does not reset it.
    ''' </summary>
    Private Property Page As Integer = 1
    Private Property PageIndex As Integer
    Public Property VideoID As String = String.Empty
    Public Property Keyword As String = String.Empty
    Public Property CurrentRank As Integer = 0 'Returns the current rank of the video.
    Public Property Active As Boolean 'Returns true if the object is checking for the rank.
    Public Event Status(Sender As VideoRank, Value As String)

    Dim Http As Utility.Http = Nothing
    Private disposedValue As Boolean

    Public Function Search() As Result

        Dim r As New Result
        Dim count As Integer = 0

        Try

            Http = New Utility.Http
            With Http
                .ClearCookies()
                .KeepAlive = False
                .Proxy = Nothing
                .SendCookies = True
                .StoreCookies = True
                .TimeOut = Program.ConnectionTimeout * 1000
            End With

            Active = True

            ' Runs until a rank is set or Active is cleared, so another thread can stop the search
            ' between pages.
            Do Until CurrentRank <> 0 Or Active = False

                RaiseEvent Status(Me, String.Format("Searching page ({0})...", Page))
                Dim url As String = String.Format("http://www.youtube.com/results?search_query={0}&page={1}", HttpUtility.UrlEncode(Keyword), Page)

                Dim response As Utility.Http.HttpResponse = Http.GetResponse(Utility.Http.Verb.GET, url, Nothing, Nothing)
                If Not IsNothing(response.Error) Then
                    r.Message = response.Error.Message
                    r.ConnectionError = True
                    ' Leaves both the loop and the Try at once; Finally still clears Active.
                    Exit Try
                End If

                ' Index 1 throws when the marker is missing, and the Catch then puts that
                ' exception's message in the result.
                Dim ql As String = Split(response.Html, "class=""result-list context-data-container"">")(1)
                Dim rs() As String = Split(ql, "data-context-item-id=""")
                Dim receivedVideoID As String = String.Empty
                Dim foundAt As Integer = 0
                Dim foundtheVideo As Boolean = False
                ' Number of results on this page, because element 0 of rs is the HTML before the
                ' first ID.
                count = UBound(rs)
                For results = 1 To UBound(rs)
                    receivedVideoID = Split(rs(results), """")(0)
                    If receivedVideoID = VideoID Then
                        foundtheVideo = True
                        foundAt = results
                        Exit For
                    End If
                Next

                If foundtheVideo Then
                    If Page = 1 Then
                        Me.CurrentRank = foundAt
                    Else
                        ' Treats every earlier page as holding as many results as this one: page 3
                        ' with 20 results and a match at position 5 gives 2 * 20 + 5 = 45.
                        Me.CurrentRank = ((Page - 1) * count) + foundAt
                    End If
                    r.Ranked = True
                    Exit Do
                End If

                Interlocked.Increment(Page)
            Loop
            Active = False

        Catch ex As Exception
            r.Message = ex.Message
        Finally
            ' Also after a connection error or a page that can't be read.
            Active = False
        End Try

        Return r

    End Function

    ''' <summary>
    ''' Disposes the object
    ''' </summary>
    ''' <param name="disposing">bollean disposing</param>
    Protected Overridable Sub Dispose(ByVal disposing As Boolean)
        If Not Me.disposedValue Then
            If disposing Then
                ' Disposes the client made by the most recent Search call.
                If Http IsNot Nothing Then Http.Dispose()
            End If
        End If
        Me.disposedValue = True
    End Sub


    ''' <summary>
    ''' Disposes the object
    ''' </summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub

End Class
