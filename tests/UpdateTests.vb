''' <summary>
''' The update download that frmUpdate starts, fetched from the stand-in update server.
''' </summary>
Public Class UpdateTests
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
        Dim Statuses As New List(Of FileDownload.StatusID), Progress As Integer
        Using Download As FileDownload = NewDownload()
            AddHandler Download.Status, Sub(s, id) Statuses.Add(id)
            AddHandler Download.ProgressChanged, Sub(s, v) Progress = v
            Download.Download()
        End Using
        Assert.Equal(New FileDownload.StatusID() {FileDownload.StatusID.DOWNLOADING, FileDownload.StatusID.COMPLETED}, Statuses.ToArray())
        Assert.Equal(100, Progress)
        Assert.Equal(File.ReadAllBytes(ReleaseFile), File.ReadAllBytes(Path.Combine(Folder, "update.exe")))
    End Sub

    <Fact>
    Public Sub ClearingActiveCancelsAndLeavesNoFile()
        Dim Statuses As New List(Of FileDownload.StatusID)
        Using Download As FileDownload = NewDownload()
            AddHandler Download.Status, Sub(s, id) Statuses.Add(id)
            AddHandler Download.ProgressChanged, Sub(s, v) s.Active = False
            Download.Download()
        End Using
        Assert.Equal(FileDownload.StatusID.CANCELED, Statuses.Last())
        Assert.DoesNotContain(FileDownload.StatusID.COMPLETED, Statuses)
        Assert.False(File.Exists(Path.Combine(Folder, "update.exe")))
    End Sub
End Class
