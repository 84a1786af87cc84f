''' <summary>
''' Downloads one URL by HTTP GET into OutputPath\OutputFilename and reports through the Status and
''' ProgressChanged events. The caller sets URL, the output path and name, and optionally Proxy,
''' then must set Active to True before calling Download, because the read loop cancels as soon as
''' Active is False. Download replaces any existing file, copies the response in 4096-byte chunks
''' and deletes the partial file on cancel. Errors inside the request raise FAILED, and web errors
''' also show a message box.
''' </summary>
Public Class FileDownload
    Implements IDisposable
    Public Property UserAgent As String = "Mozilla/5.0 (Windows NT 6.1; rv:26.0) Gecko/20100101 Firefox/26.0"
    Public Property Accept As String = "*/*"
    Public Property Referer As String = String.Empty
    Public Property OutputPath As String
    Public Property OutputFilename As String
    Public Property URL As String = String.Empty
    Public Property Proxy As String = String.Empty
    Public Property Pause As Boolean
    Public Property Active As Boolean
    Public ReadOnly Property Index As Integer
    ''' <summary>
    ''' A fresh container is made at each Download, so cookies are kept across redirects within one
    ''' download but never carried to the next.
    ''' </summary>
    Dim Cookies As New System.Net.CookieContainer

    Public Delegate Sub ProgressChangedEventHandler(ByVal Sender As FileDownload, ByVal Value As Integer) 'store event
    Public Event ProgressChanged As ProgressChangedEventHandler 'define event
    Public Delegate Sub StatusEventHandler(ByVal Sender As FileDownload, ByVal Id As StatusID)
    Public Event Status As StatusEventHandler

    ''' <summary>
    ''' Index is fixed here, so handlers can tell instances apart through Sender.Index.
    ''' </summary>
    Public Sub New(ByVal i As Integer)
        _Index = i
    End Sub

    Public Sub Download()
        ' The request is built before the Try, so an empty or malformed URL throws to the caller
        ' instead of raising FAILED.
        Dim r As System.Net.HttpWebRequest = System.Net.WebRequest.Create(URL)
        Cookies = New System.Net.CookieContainer
        With r
            .UserAgent = UserAgent : .Accept = Accept
            ' Proxy is cleared first, so no default proxy is used unless the Proxy string is set.
            .KeepAlive = False : .Proxy = Nothing
            If Not String.IsNullOrEmpty(Proxy) Then : .Proxy = New System.Net.WebProxy(Proxy) : End If
            ' A Timeout of -1 means infinite, so GetResponse waits for the server indefinitely.
            .Method = "GET" : .Timeout = -1
            .CookieContainer = Cookies
            .AllowAutoRedirect = True
            .AllowWriteStreamBuffering = True
        End With
        Try

            Using w As System.Net.HttpWebResponse = r.GetResponse
                Dim s As IO.Stream = w.GetResponseStream(), intSize As Integer = 0

                If IsNothing(w) Then : RaiseEvent Status(Me, StatusID.FAILED) : Return : End If
                ' Any earlier file at the target path is removed before the new one is created.
                Me.DeleteOriginalFile()

                ' The path is built the same way as in DeleteOriginalFile, so both refer to the
                ' same file.
                Using f As New IO.FileStream(String.Format("{0}\{1}", OutputPath, OutputFilename), IO.FileMode.Create)
                    ' In VB, b2(length) gives 4097 elements, but every Read and Write uses only
                    ' the first 4096; size is -1 when the server sends no length.
                    Dim size As Long = w.ContentLength, length As Integer = 4096, b2(length) As Byte,
                        totalSize As Long,
                        bAborted As Boolean = False
                    RaiseEvent Status(Me, StatusID.DOWNLOADING)
                    ' The first chunk is read before the loop, and the loop ends when Read returns
                    ' 0 at end of stream.
                    intSize = s.Read(b2, 0, length)
                    While intSize > 0
                        ' Active is checked before each write, so clearing it from another thread
                        ' stops the copy at the next chunk, resets progress to 0 and jumps past
                        ' the loop.
                        If Not Active Then : RaiseEvent ProgressChanged(Me, 0) : RaiseEvent Status(Me, StatusID.CANCELED) : bAborted = True : GoTo Finish
                        Else : f.Write(b2, 0, intSize) : End If
                        totalSize += intSize
                        intSize = s.Read(b2, 0, length)
                        ' The percentage is the byte count over ContentLength, e.g. 1000 of 3000
                        ' bytes gives 33; with no ContentLength (-1) no progress is reported.
                        If size > 0 Then RaiseEvent ProgressChanged(Me, totalSize / size * 100)
                    End While
Finish:
                    ' The file and response are closed before the final status, so handlers see
                    ' the finished file.
                    f.Close() : w.Close()
                    ' COMPLETED is raised only when the bytes read reach ContentLength, and never after a cancel.
                    If totalSize >= size AndAlso Not bAborted Then RaiseEvent Status(Me, StatusID.COMPLETED)
                    ' The partial file is deleted only after the stream is closed.
                    If bAborted Then Me.DeleteOriginalFile()
                End Using
                s.Close() : s.Dispose()
            End Using

        Catch ex As System.Net.WebException
            ' FAILED is raised here and for other errors, which also go to debug output.
            System.Windows.Forms.MessageBox.Show(ex.Message, "Server Error", Windows.Forms.MessageBoxButtons.OK, Windows.Forms.MessageBoxIcon.Error)
            RaiseEvent Status(Me, StatusID.FAILED)
        Catch ex As System.Exception
            Debug.Print(ex.Message)
            RaiseEvent Status(Me, StatusID.FAILED)
        End Try
    End Sub

    ''' <summary>
    ''' A missing file is not an error; Download calls this before writing and after a cancel.
    ''' </summary>
    Public Sub DeleteOriginalFile()
        Dim strPath As String = String.Format("{0}\{1}", OutputPath, OutputFilename)
        If IO.File.Exists(strPath) Then : IO.File.Delete(strPath) : End If
    End Sub

    ''' <summary>
    ''' In one download, DOWNLOADING comes before CANCELED or COMPLETED, while FAILED can be raised
    ''' alone.
    ''' </summary>
    Public Enum StatusID
        FAILED
        COMPLETED
        DOWNLOADING
        CANCELED
    End Enum

#Region "IDisposable Support"
    Private disposedValue As Boolean ' To detect redundant calls

    ' IDisposable
    Protected Overridable Sub Dispose(disposing As Boolean)
        ' No resources are held between calls, so only the flag changes here.
        If Not Me.disposedValue Then
            If disposing Then
            End If
        End If
        Me.disposedValue = True
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        ' Do not change this code.  Put cleanup code in Dispose(disposing As Boolean) above.
        Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub
#End Region

End Class
