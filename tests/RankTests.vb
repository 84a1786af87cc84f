''' <summary>
''' The rank check as the main window runs it: Start, the workers and their searches against the
''' stand-in's result pages, and Stop.
''' </summary>
Public Class RankTests
    Public Sub New()
        Harness.Reset()
    End Sub

    <Fact>
    Public Sub StartRanksEachVideoStoresTheRankAndFinishes()
        Dim Found As List(Of String) = Matches("guitar")
        ' The second URL has an extra parameter after the id, and its rank is still expected from
        ' the Filename alone.
        SaveVideo(Found(4), "guitar") : SaveVideo(Found(26), "guitar", "&feature=share")
        Using Main As frmMain = ShowMain()
            Main.tsbStart.PerformClick()
            Assert.Equal(2, Main.lstActivity.Items.Count)
            Assert.True(PumpUntil(Function() RunEnded(Main)))
            For Each V As Video In Program.VideoList
                ' The expected rank is the video's position in Found plus one, for example
                ' Found(26) gives 27. Column 4 of the video's row must show the same number.
                Dim Expected As Integer = Found.IndexOf(V.Filename) + 1
                Assert.Equal(Expected, V.Rank)
                Assert.Equal(CStr(Expected), Main.lstVideos.Items(V.Index).SubItems(4).Text)
            Next
            Assert.Equal("Start", Main.tsbStart.Text)
        End Using
    End Sub

    <Fact>
    Public Sub AWorkerWhoseListRunsOutFinishes()
        Dim Statuses As New List(Of RankWorker.ProgramSTATUS)
        ' After Reset the video list is empty, so a worker has nothing to check. Begin must return
        ' on this thread with the worker inactive, and its last status must be FINISHED.
        Using Worker As New RankWorker(0)
            AddHandler Worker.IncomingProgramStatus, Sub(s, st) Statuses.Add(st)
            Worker.Begin()
            Assert.False(Worker.Active)
        End Using
        Assert.Equal(RankWorker.ProgramSTATUS.FINISHED, Statuses.Last())
    End Sub

    <Fact>
    Public Sub StartUsesTheThreadCountSetting()
        ' One thread and two videos: only one activity row is expected, and that one worker
        ' handles both videos until the run finishes.
        SaveSettings(1, 5)
        Dim Found As List(Of String) = Matches("pasta")
        SaveVideo(Found(0), "pasta") : SaveVideo(Found(1), "pasta")
        Using Main As frmMain = ShowMain()
            Main.tsbStart.PerformClick()
            Assert.Equal(1, Main.lstActivity.Items.Count)
            Assert.True(PumpUntil(Function() Main.tsslStatus.Text = "Finished."))
        End Using
    End Sub

    <Fact>
    Public Sub SearchesGiveUpAfterTheConnectionTimeoutSet()
        ' A one-second timeout. The silent listener accepts connections but never answers, so each
        ' search can end only through the timeout, which is far shorter than Http's 100000 ms
        ' default.
        SaveSettings(1, 1) : SaveVideo("abc", "guitar")
        Dim Silent As New Net.Sockets.TcpListener(Net.IPAddress.Loopback, 18767)
        Silent.Start()
        Net.WebRequest.DefaultWebProxy = New Net.WebProxy("http://127.0.0.1:18767")
        Dim Searches As Integer = 0
        Try
            Using Main As frmMain = ShowMain()
                Main.tsbStart.PerformClick()
                ' The handler is attached after the click, so ThreadList(0) must already exist
                ' when PerformClick returns. The status comes from the worker thread, which is why
                ' the count uses Interlocked.
                AddHandler Program.ThreadList(0).IncomingStatus, Sub(s, t) If t = "Searching page (1)..." Then Threading.Interlocked.Increment(Searches)
                ' Page 1 searched twice within 10 seconds means the first request gave up at the
                ' timeout and did not hang.
                Assert.True(PumpUntil(Function() Searches >= 2, 10))
                Main.tsbStop.PerformClick()
            End Using
        Finally
            Silent.Stop()
        End Try
    End Sub

    <Fact>
    Public Sub StopEndsASearchThatFindsNothing()
        ' This id is not in the catalogue, so no page finds it. With the MaxPages of 3 that
        ' SaveVideo gives, the worker goes on until it searches page 3.
        SaveVideo("notlisted00", "guitar")
        Using Main As frmMain = ShowMain()
            Main.tsbStart.PerformClick()
            Dim Status = Function() Main.lstActivity.Items(0).SubItems(2).Text
            Assert.True(PumpUntil(Function() Status() = "Searching page (3)..."))
            Main.tsbStop.PerformClick()
            Assert.True(PumpUntil(Function() Status() = "Inactive.", 10))
            ' After the row shows "Inactive.", the status must stay unchanged for the next second
            ' as well, so a stopped worker does not start searching again.
            Threading.Thread.Sleep(300)
            Assert.False(PumpUntil(Function() Status() <> "Inactive.", 1))
        End Using
    End Sub
End Class
