''' <summary>
''' The update download that frmUpdate starts, fetched from the stand-in update server.
''' </summary>
Public Class UpdateTests
    ''' <summary>
    ''' A temporary download folder, deleted and recreated before each test.
    ''' </summary>
    Private ReadOnly Folder As String = Path.Combine(Path.GetTempPath(), "rank-download")

    Public Sub New()
        Harness.Reset()
        If Directory.Exists(Folder) Then Directory.Delete(Folder, True)
        Directory.CreateDirectory(Folder)
    End Sub

    Private Function NewDownload() As FileDownload
        Return New FileDownload(0) With {.Active = True, .URL = "http://127.0.0.1:" & StubPort & "/" & Path.GetFileName(ReleaseFile), .OutputPath = Folder, .OutputFilename = "update.exe"}
    End Function

    <Fact>
    Public Sub DownloadReportsCompletedWithTheSameBytes()
        ' Progress keeps only the last value reported.
        Dim Statuses As New List(Of FileDownload.StatusID), Progress As Integer
        Using Download As FileDownload = NewDownload()
            AddHandler Download.Status, Sub(s, id) Statuses.Add(id)
            AddHandler Download.ProgressChanged, Sub(s, v) Progress = v
            Download.Download()
        End Using
        ' Exactly two statuses in this order, with no FAILED or CANCELED between them.
        Assert.Equal(New FileDownload.StatusID() {FileDownload.StatusID.DOWNLOADING, FileDownload.StatusID.COMPLETED}, Statuses.ToArray())
        Assert.Equal(100, Progress)
        ' Harness wrote the release file as 50000 bytes, so this compares a multi-chunk download
        ' byte for byte.
        Assert.Equal(File.ReadAllBytes(ReleaseFile), File.ReadAllBytes(Path.Combine(Folder, "update.exe")))
    End Sub

    <Fact>
    Public Sub ClearingActiveCancelsAndLeavesNoFile()
        Dim Statuses As New List(Of FileDownload.StatusID)
        Using Download As FileDownload = NewDownload()
            AddHandler Download.Status, Sub(s, id) Statuses.Add(id)
            ' The handler clears Active on the first progress report, so the download is cancelled
            ' partway through. The partial update.exe is expected to be gone afterwards.
            AddHandler Download.ProgressChanged, Sub(s, v) s.Active = False
            Download.Download()
        End Using
        Assert.Equal(FileDownload.StatusID.CANCELED, Statuses.Last())
        Assert.DoesNotContain(FileDownload.StatusID.COMPLETED, Statuses)
        Assert.False(File.Exists(Path.Combine(Folder, "update.exe")))
    End Sub

    <Fact>
    Public Sub AFolderThatCanNotBeWrittenReportsFailed()
        Dim Statuses As New List(Of FileDownload.StatusID)
        Using Download As FileDownload = NewDownload()
            ' A subfolder that does not exist. The download should not create it, and it must
            ' report FAILED as its only status, without DOWNLOADING first.
            Download.OutputPath = Path.Combine(Folder, "missing")
            AddHandler Download.Status, Sub(s, id) Statuses.Add(id)
            Download.Download()
        End Using
        Assert.Equal(New FileDownload.StatusID() {FileDownload.StatusID.FAILED}, Statuses.ToArray())
    End Sub

    <Fact>
    Public Sub ADownloadOfUnknownLengthKeepsItsProgressWithinBoundsAndCompletes()
        Dim Listener As New Net.HttpListener
        Listener.Prefixes.Add("http://127.0.0.1:18768/")
        Listener.Start()
        Dim Server As New Threading.Thread(Sub()
                                               Dim Context As Net.HttpListenerContext = Listener.GetContext()
                                               Context.Response.SendChunked = True
                                               Context.Response.OutputStream.Write(File.ReadAllBytes(ReleaseFile), 0, CInt(New FileInfo(ReleaseFile).Length))
                                               Context.Response.Close()
                                           End Sub)
        Server.Start()
        Dim Statuses As New List(Of FileDownload.StatusID), Progress As New List(Of Integer)
        Try
            Using Download As FileDownload = NewDownload()
                Download.URL = "http://127.0.0.1:18768/update.exe"
                AddHandler Download.Status, Sub(s, id) Statuses.Add(id)
                AddHandler Download.ProgressChanged, Sub(s, v) Progress.Add(v)
                Download.Download()
            End Using
        Finally
            Listener.Close()
        End Try
        ' Every reported value must stay between 0 and 100 even though the total size was never
        ' announced.
        Assert.All(Progress, Sub(v) Assert.InRange(v, 0, 100))
        Assert.Equal(FileDownload.StatusID.COMPLETED, Statuses.Last())
        Assert.Equal(File.ReadAllBytes(ReleaseFile), File.ReadAllBytes(Path.Combine(Folder, "update.exe")))
    End Sub

    <Fact>
    Public Sub AnUnreachableUpdateServerIsReportedAndTheMainWindowStillOpens()
        ' Nothing listens on port 1, so the update check's request fails.
        Net.WebRequest.DefaultWebProxy = New Net.WebProxy("http://127.0.0.1:1")
        Dim Update As New frmUpdate
        Update.Show()
        ' Even after that failure, frmUpdate must dispose itself and open the main window.
        Assert.True(PumpUntil(Function() Update.IsDisposed AndAlso Application.OpenForms.OfType(Of frmMain).Any()))
        ' The main window is closed here because Reset does not close open forms, and a later test
        ' that expects a single frmMain would otherwise find two.
        Application.OpenForms.OfType(Of frmMain).Single().Close()
        ' Harness's closer thread records and dismisses each message box, so exactly one box with
        ' this caption is expected.
        Assert.Equal({"Update Check Failed"}, Captions)
    End Sub
End Class
