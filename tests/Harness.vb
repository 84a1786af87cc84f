Imports System.Net

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Shared state for the tests: the stand-in server, reached as the program reaches it through the
''' default proxy, and a clean Videos folder and video list before each test.
''' </summary>
Public Module Harness
    Public ReadOnly StubPort As Integer = 18765
    Public ReadOnly ReleaseFile As String = Path.Combine(Path.GetTempPath(), "rank-update.exe")
    Private Started As Boolean
    Public ReadOnly Captions As New List(Of String)

    Public Sub Reset()
        If Not Started Then
            File.WriteAllBytes(ReleaseFile, Enumerable.Range(0, 50000).Select(Function(i) CByte(i Mod 251)).ToArray())
            StubServer.Start(StubPort, "videos.txt", Program.Version, ReleaseFile)
            Dim Closer As New Threading.Thread(AddressOf CloseMessageBoxes) With {.IsBackground = True}
            Closer.Start()
            Started = True
        End If
        WebRequest.DefaultWebProxy = New WebProxy("http://127.0.0.1:" & StubPort)
        If Directory.Exists(Program.VideoPath) Then Directory.Delete(Program.VideoPath, True)
        Directory.CreateDirectory(Program.VideoPath)
        If File.Exists(Program.ConfigPath) Then File.Delete(Program.ConfigPath)
        Program.VideoList = New List(Of Video) : Program.ThreadList.Clear()
        Program.VideoIndex = -1 : Program.Active = False
        SyncLock Captions : Captions.Clear() : End SyncLock
    End Sub

    ''' <summary>
    ''' Closes each message box the program shows, on any thread, as a user's OK would, and keeps its
    ''' caption in Captions.
    ''' </summary>
    Private Sub CloseMessageBoxes()
        Dim Seen As New HashSet(Of Form)
        While True
            Try
                For Each Box As Form In Application.OpenForms.Cast(Of Form).Where(Function(f) f.GetType.Name = "MessageBoxForm" AndAlso f.Visible AndAlso Seen.Add(f)).ToArray()
                    SyncLock Captions : Captions.Add(Box.Text) : End SyncLock
                    Box.BeginInvoke(Sub() Box.Close())
                Next
            Catch ex As Exception ' the list changed while it was read
            End Try
            Threading.Thread.Sleep(50)
        End While
    End Sub

    Public Sub SaveSettings(ByVal Threads As Integer, ByVal Timeout As Integer)
        File.WriteAllText(Program.ConfigPath, String.Format("<Settings><ThreadCount>{0}</ThreadCount><ConnectionTimeout>{1}</ConnectionTimeout></Settings>", Threads, Timeout))
    End Sub

    Public Sub SaveVideo(ByVal Id As String, ByVal Keyword As String, Optional ByVal Query As String = "")
        Dim V As New Video With {.URL = "https://www.youtube.com/watch?v=" & Id & Query, .Keyword = Keyword, .MaxPages = 3, .Filename = Id}
        V.Serialize()
    End Sub

    ''' <summary>
    ''' The catalogue entries whose title holds the keyword, in the stand-in's order.
    ''' </summary>
    Public Function Matches(ByVal Keyword As String) As List(Of String)
        Return File.ReadAllLines("videos.txt").Where(Function(l) l.ToLower.Contains(Keyword)).Select(Function(l) Split(l, " - ")(0)).ToList()
    End Function

    ''' <summary>
    ''' Runs the message loop until the condition holds, as the program's own loop would.
    ''' </summary>
    Public Function PumpUntil(ByVal Condition As Func(Of Boolean), Optional ByVal Seconds As Integer = 20) As Boolean
        Dim Deadline As Date = Now.AddSeconds(Seconds)
        While Now < Deadline
            Application.DoEvents()
            If Condition() Then Return True
            Threading.Thread.Sleep(20)
        End While
        Return Condition()
    End Function

    ''' <summary>
    ''' The run has finished and every worker has ended: each activity row shows "Inactive.", a
    ''' worker's last status. A worker whose thread starts late still searches after "Finished.".
    ''' </summary>
    Public Function RunEnded(ByVal Main As frmMain) As Boolean
        Return Main.tsslStatus.Text = "Finished." AndAlso Main.lstActivity.Items.Cast(Of ListViewItem).All(Function(r) r.SubItems(2).Text = "Inactive.")
    End Function

    Public Function ShowMain() As frmMain
        Dim Main As New frmMain
        Main.Show()
        Application.DoEvents()
        Return Main
    End Function
End Module
