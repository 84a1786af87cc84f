' Keeps a list of videos, each with a URL, keyword, page limit and rank, and runs RankWorker
' threads over them. At startup, videos are loaded from .xml files in Program.VideoPath. More can
' be imported from a text file or added through another form, and each one appears as a row whose
' Tag is the Video. Start creates one activity row and one background worker per thread, up to the
' number of videos. Workers report through events that are marshalled onto the UI thread and
' written into those rows. Settings are read from Program.ConfigPath on load and saved on close,
' after the workers are stopped.
Imports System.IO, System.Xml.Serialization, System.Threading, System.Text

Public Class frmMain

#Region "Delegates"

    ''' <summary>
    ''' These delegate types let each worker callback re-invoke itself on the UI thread.
    ''' Control.Invoke is synchronous, so the calling worker waits until the row is updated.
    ''' </summary>
    Private Delegate Sub _IncomingURL(ByVal Sender As RankWorker, ByVal Text As String)
    Private Delegate Sub _IncomingStatus(ByVal Sender As RankWorker, ByVal Text As String)
    Private Delegate Sub _IncomingRank(ByVal Sender As RankWorker, ByVal Rank As Integer)
    Private Delegate Sub _IncomingProgramStatus(ByVal Sender As RankWorker, ByVal STATUS As RankWorker.ProgramSTATUS)


#End Region

#Region "Global Variables"

    ''' <summary>
    ''' This stays Nothing until frmMain_Load either reads the config file or falls back to a new
    ''' Settings, so every handler after load can use it.
    ''' </summary>
    Private Settings As Settings = Nothing

#End Region

#Region "Modules"
    ''' <summary>
    ''' Gives a list view the Explorer visual style. The HandleCreated handlers call it, so the
    ''' style is reapplied whenever a list's handle is created.
    ''' </summary>
    <System.Runtime.InteropServices.DllImport("uxtheme", EntryPoint:="SetWindowTheme", CharSet:=System.Runtime.InteropServices.CharSet.Unicode)> _
    Public Shared Function SetWindowTheme(ByVal hWnd As IntPtr, ByVal textSubAppName As String, ByVal textSubIdList As String) As Integer
    End Function
#End Region

    ''' <summary>
    ''' Any read or parse failure is swallowed, which leaves Settings unchanged. At load that means
    ''' it stays Nothing.
    ''' </summary>
    Public Sub Deserialize()
        Try
            Dim X As New XmlSerializer(GetType(Settings))
            Using Reader As New StreamReader(Program.ConfigPath)
                Me.Settings = X.Deserialize(Reader)
                Reader.Close()
            End Using
            X = Nothing
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Overwrites the config file with the current Settings. Write failures are ignored, so closing
    ''' the form is never blocked.
    ''' </summary>
    Public Sub Serialize()
        Try
            Dim X As New XmlSerializer(GetType(Settings))
            Using Writer As New StreamWriter(Program.ConfigPath)
                X.Serialize(Writer, Me.Settings)
                Writer.Close()
            End Using
            X = Nothing
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' The two menu captions show the current values, for example "Set simultaneous threads
    ''' (5)...". This method is called after every change so the captions stay current.
    ''' </summary>
    Private Sub GetSettings()
        With Me.Settings
            SetSimultaneousThreads5ToolStripMenuItem.Text = String.Format("Set simultaneous threads ({0})...", .ThreadCount)
            SetConnectionTimeout30ToolStripMenuItem.Text = String.Format("Set connection timeout ({0})...", .ConnectionTimeout)
        End With
    End Sub

    ''' <summary>
    ''' Rebuilds the video view from disk. Only files ending in ".xml" are tried, and any file that
    ''' fails to deserialize returns Nothing and is skipped.
    ''' </summary>
    Private Sub DeserializeVideos()
        Program.VideoList = Nothing
        Program.VideoList = New List(Of Video)
        lstVideos.Items.Clear()

        For Each Path As String In IO.Directory.GetFiles(Program.VideoPath)
            If (Path.EndsWith(".xml")) Then
                Dim T As Video = DeserializeVideo(Path)
                If Not IsNothing(T) Then AddVideoToList(T)
            End If
        Next
    End Sub

    ''' <summary>
    ''' Returns Nothing for a missing or unreadable file, because exceptions are swallowed here.
    ''' Create is called on each video that deserializes before it is handed back.
    ''' </summary>
    Private Function DeserializeVideo(ByVal Path As String) As Video
        Dim Result As Video = Nothing

        Try
            If (IO.File.Exists(Path)) Then
                Dim X As New XmlSerializer(GetType(Video))

                Using Reader As New StreamReader(Path)
                    Result = X.Deserialize(Reader)
                    Result.Create()
                    Reader.Close()
                End Using

                X = Nothing
            End If
        Catch ex As Exception
        End Try

        Return Result
    End Function

    ''' <summary>
    ''' The row's Tag holds its video, for tsbRemove_Click and IncomingRank. The total shown comes
    ''' from Program.VideoList, not from the rows.
    ''' </summary>
    Public Sub AddVideoToList(ByVal Video As Video)
        ' The first column is a running number taken from the current row count, so a view that
        ' already has 3 rows labels the new one "4".
        Dim Item As New ListViewItem(CStr(lstVideos.Items.Count + 1))
        With Item
            ' Without this setting, the ListView would ignore the colour and underline given to
            ' the URL sub-item below.
            .UseItemStyleForSubItems = False
            .Tag = Video

            'Url.
            .SubItems.Add(Video.URL).ForeColor = Color.DarkBlue
            .SubItems(1).Font = New Font(Item.Font, FontStyle.Underline)

            'Other.
            .SubItems.Add(Video.Keyword)
            .SubItems.Add(CStr(Video.MaxPages))
            .SubItems.Add(CStr(Video.Rank))
        End With

        lstVideos.Items.Add(Item)

        tsslVideos.Text = CStr(Program.VideoList.Count)
    End Sub

    ''' <summary>
    ''' Writes a worker's current URL into column 1 of its activity row. Sender.Index is the row
    ''' number, and that row exists because tsbStart_Click adds it before it builds the worker.
    ''' </summary>
    Private Sub IncomingURL(ByVal Sender As RankWorker, ByVal Text As String)
        If (Me.InvokeRequired) Then
            Me.Invoke(New _IncomingURL(AddressOf IncomingURL), Sender, Text)
        Else
            lstActivity.Items(Sender.Index).SubItems(1).Text = Text
        End If
    End Sub

    Private Sub IncomingStatus(ByVal Sender As RankWorker, ByVal Text As String)
        If (Me.InvokeRequired) Then
            Me.Invoke(New _IncomingStatus(AddressOf IncomingStatus), Sender, Text)
        Else
            Dim ImageIndex As Int32 = 0
            ' The icon is chosen by exact status text. "Inactive." and "Video has been ranked."
            ' give image 0, "Paused." gives 1, and any other text gives 2. Changing a message in
            ' RankWorker therefore changes its icon.
            Select Case Text
                Case "Inactive."
                    ImageIndex = 0
                Case "Video has been ranked."
                    ImageIndex = 0
                Case "Paused."
                    ImageIndex = 1
                Case Else
                    ImageIndex = 2
            End Select
            lstActivity.Items(Sender.Index).ImageIndex = ImageIndex
            lstActivity.Items(Sender.Index).SubItems(2).Text = Text
        End If
    End Sub

    ''' <summary>
    ''' Finds the video's row by reference instead of by position. The row numbers and the order of
    ''' VideoList can drift apart after removals and runs.
    ''' </summary>
    Private Sub IncomingRank(ByVal Sender As RankWorker, ByVal Rank As Int32)
        If (Me.InvokeRequired) Then
            Me.Invoke(New _IncomingRank(AddressOf IncomingRank), Sender, Rank)
        Else
            ' Column 4 is "Rank Position", on the row whose Tag holds the worker's video.
            For Each Row As ListViewItem In lstVideos.Items
                If (Row.Tag Is Sender.Video) Then Row.SubItems(4).Text = CStr(Rank)
            Next
        End If
    End Sub

    Private Sub IncomingProgramStatus(ByVal Sender As RankWorker, ByVal STATUS As RankWorker.ProgramSTATUS)
        If (Me.InvokeRequired) Then
            Me.Invoke(New _IncomingProgramStatus(AddressOf IncomingProgramStatus), Sender, STATUS)
        Else
            ' FINISHED puts the window back into the same idle state as tsbStop_Click: the button
            ' reads Start again, Stop is disabled, VideoIndex is -1 and Active is False.
            Select Case (STATUS)
                Case RankWorker.ProgramSTATUS.ACTIVE
                    tsslStatus.Text = "All threads are active."
                Case RankWorker.ProgramSTATUS.INACTIVE
                    tsslStatus.Text = "All threads are now inactive."
                Case RankWorker.ProgramSTATUS.FINISHED
                    tsslStatus.Text = "Finished."
                    tsbStart.Text = "Start"
                    tsbStart.Image = My.Resources.control
                    tsbStop.Enabled = False

                    Program.VideoIndex = -1
                    Program.Active = False
            End Select
        End If
    End Sub

    Private Sub tsbRemove_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbRemove.Click
        ' Removing while workers run is refused, because workers hold Video objects and report
        ' into rows by their Tag.
        If (Program.Active = True) Then
            MessageBox.Show("Please stop the checking process before trying to remove any videos.", "Program Active", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End If

        ' With nothing checked, the button acts as "Remove All" and empties the view, VideoList
        ' and Videos/.
        If (lstVideos.CheckedItems.Count = 0) Then
            lstVideos.Items.Clear()
            For Each Video As Video In Program.VideoList.ToArray() : Video.Remove() : Next
        Else
            ' Goes from the last checked item to the first, because removing an item shrinks
            ' CheckedItems while the loop runs.
            For I As Int32 = lstVideos.CheckedItems.Count - 1 To 0 Step -1
                Dim Item As ListViewItem = lstVideos.CheckedItems(I)
                ' The row's own video: a run reorders VideoList, as workers take videos round-robin.
                Dim Video As Video = Item.Tag

                Video.Remove()
                Item.Remove()
            Next
        End If

        ' The counter is refreshed from VideoList, which Video.Remove is relied on to update.
        tsslVideos.Text = CStr(Program.VideoList.Count)

        'Reset text.
        tsbRemove.Text = "Remove"
        tsbCheckAll.Text = "Check All"
        tsbCheckAll.Image = My.Resources.checkbox2
    End Sub

    Private Sub LogError(ByVal Sender As VideoRank, ByVal Value As String)
        ' Each entry is prefixed with the local long time, for example "[10:15:02 AM] message".
        ' The file is opened in append mode, so earlier entries are kept.
        Dim Result As String = String.Format("[{0}] {1}", Now.ToLongTimeString, Value)

        Try
            Using Logger As New StreamWriter(Program.LogPath, True)
                SyncLock Logger
                    Logger.WriteLine(Result)
                    Logger.Close()
                End SyncLock
            End Using
        Catch ex As Exception
        End Try
    End Sub

    Private Sub frmMain_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Text = String.Format("{0} - {1}", Me.ProductName, Program.Version)

        ' The video folder has to exist before DeserializeVideos lists its files.
        CreateDirectory(Program.VideoPath)

        If File.Exists(Program.ConfigPath) Then
            Deserialize()
            If Not IsNothing(Me.Settings) Then GetSettings()
        End If

        DeserializeVideos()

        ' Runs after GetSettings, so the menu captions keep their designer defaults when no config
        ' file was loaded or it could not be read.
        If (IsNothing(Me.Settings)) Then Me.Settings = New Settings
    End Sub

    Private Sub frmMain_FormClosing(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' Workers are stopped before Settings are written, so saving happens after all threads
        ' have been told to end.
        DisposeThreads()
        Serialize()
    End Sub

    Private Sub SetConnectionTimeout30ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SetConnectionTimeout30ToolStripMenuItem.Click
        ' The current value is offered as the default. Input that is not numeric leaves the
        ' setting unchanged, and numeric text is converted when it is assigned.
        Dim Timeout As String = InputBox("Please enter a number of seconds to wait on youtube connections to respond. ", "Set Connection Timeout", Me.Settings.ConnectionTimeout)

        If (IsNumeric(Timeout)) Then
            Me.Settings.ConnectionTimeout = Timeout
            GetSettings()
        End If
    End Sub

    Private Sub SetSimultaneousThreads5ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SetSimultaneousThreads5ToolStripMenuItem.Click
        ' Works the same way as the timeout prompt. The new count only affects the next Start,
        ' because running workers are not touched.
        Dim Count As String = InputBox("Please enter a number of simultaneous threads you wish to use.", "Set Threads", Me.Settings.ThreadCount)

        If (IsNumeric(Count)) Then
            Me.Settings.ThreadCount = Count
            GetSettings()
        End If
    End Sub

    ''' <summary>
    ''' Walks the list from the end. Each worker's Active flag is cleared before Dispose, so its
    ''' loop can see that it should stop.
    ''' </summary>
    Private Sub DisposeThreads()
        For I As Int32 = Program.ThreadList.Count - 1 To 0 Step -1
            Dim Thread As RankWorker = Program.ThreadList(I)

            Thread.Active = False
            Thread.Dispose()
        Next
    End Sub

    Private Sub tsbStart_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbStart.Click
        ' The button caption acts as the run state. Start leads to Pause, Pause to Resume, and
        ' Resume back to Pause. Stop and FINISHED set it back to Start.
        Select Case (tsbStart.Text)
            Case "Start"
                If (Program.VideoList.Count = 0) Then
                    MessageBox.Show("Please provide a list of YouTube videos.", "No videos.", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Exit Sub
                End If

                ' Clears out any workers and activity rows left from a previous run before new
                ' ones are made. The timeout is copied into Program so the new workers can read
                ' it.
                DisposeThreads()
                lstActivity.Items.Clear()
                Program.ConnectionTimeout = Me.Settings.ConnectionTimeout

                'Start.
                For I As Int32 = 0 To Me.Settings.ThreadCount - 1
                    ' No more workers are made than there are videos. With ThreadCount 5 and 3
                    ' videos, this loop creates 3 rows and 3 workers.
                    If (I >= Program.VideoList.Count) Then Exit For

                    Dim Item As New ListViewItem(CStr(I + 1))
                    With Item
                        .SubItems.Add(String.Empty)
                        .SubItems.Add(String.Empty)
                    End With
                    lstActivity.Items.Add(Item)

                    Dim Rank As New RankWorker(I)
                    AddHandler Rank.IncomingURL, AddressOf Me.IncomingURL
                    AddHandler Rank.IncomingStatus, AddressOf Me.IncomingStatus
                    AddHandler Rank.IncomingRank, AddressOf Me.IncomingRank
                    AddHandler Rank.IncomingProgramStatus, AddressOf Me.IncomingProgramStatus

                    Program.ThreadList.Add(Rank)

                    ' Each worker runs Begin on its own background thread at below-normal
                    ' priority. Because the threads are background threads, they do not keep the
                    ' process alive after the form closes.
                    Dim T As New Thread(AddressOf Rank.Begin)
                    With T
                        .IsBackground = True
                        .Priority = ThreadPriority.BelowNormal
                        .Start()
                    End With
                Next

                Program.Active = True

                tsbStop.Enabled = True
                tsbStart.Text = "Pause"
                tsbStart.Image = My.Resources.control_pause
            ' Pausing only sets a flag on each worker. The threads keep running and are expected
            ' to check Paused themselves.
            Case "Pause"
                For Each Rank As RankWorker In Program.ThreadList
                    Rank.Paused = True
                Next

                tsslStatus.Text = "Paused all threads."
                tsbStart.Text = "Resume"
                tsbStart.Image = My.Resources.control
            Case "Resume"
                For Each Rank As RankWorker In Program.ThreadList
                    Rank.Paused = False
                Next

                tsslStatus.Text = "Resumed all threads."

                tsbStart.Text = "Pause"
                tsbStart.Image = My.Resources.control_pause
        End Select
    End Sub

    Private Sub tsbStop_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbStop.Click
        ' Setting VideoIndex to -1 puts the shared video position back to the start, so the next
        ' run begins from the first video.
        Program.VideoIndex = -1

        tsbStart.Text = "Start"
        tsbStart.Image = My.Resources.control
        tsbStart.Enabled = True
        tsbStop.Enabled = False

        tsslStatus.Text = "All threads are now inactive."

        DisposeThreads()

        Program.Active = False
    End Sub

    Private Sub lstVideos_HandleCreated(ByVal sender As Object, ByVal e As System.EventArgs) Handles lstVideos.HandleCreated
        SetWindowTheme(lstVideos.Handle, "Explorer", Nothing)
    End Sub

    Private Sub lstActivity_HandleCreated(ByVal sender As Object, ByVal e As System.EventArgs) Handles lstActivity.HandleCreated
        SetWindowTheme(lstActivity.Handle, "Explorer", Nothing)
    End Sub

    Private Sub tsbImport_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbImport.Click
        Try
            Using Dialog As New OpenFileDialog
                With Dialog
                    .Title = "Select your video list."
                    .Filter = "Text files|*.txt"
                    .CheckFileExists = True
                    .CheckPathExists = True
                    .DefaultExt = ".txt"
                    If (.ShowDialog = Windows.Forms.DialogResult.OK) Then
                        If (Not String.IsNullOrEmpty(.FileName)) Then
                            Dim LineContent As String = String.Empty
                            Using Reader As New StreamReader(.FileName)
                                While (Not Reader.EndOfStream)
                                    LineContent = Reader.ReadLine
                                    If (Not LineContent.Contains(" - ")) Then Continue While

                                    Dim Url As String = Split(LineContent, " - ")(0)
                                    Dim Keyword As String = Split(LineContent, " - ")(1)
                                    Dim MaxPages As Int32 = CInt(Split(LineContent, " - ")(2))
                                    Dim Video As Video = New Video

                                    With Video
                                        .URL = Url
                                        .Keyword = Keyword
                                        .MaxPages = MaxPages
                                        ' Each imported video is given Create and Serialize before
                                        ' it is shown, so it is saved to disk and loaded again on
                                        ' the next start.
                                        .Create()
                                        .Serialize()
                                    End With

                                    AddVideoToList(Video)
                                End While
                            End Using
                        End If
                    End If
                End With
            End Using
        Catch ex As Exception
        End Try
    End Sub

    Private Sub tsbAddVideo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbAddVideo.Click
        Dim Add As frmAddVideo = New frmAddVideo
        With Add
            ' The add form is given this window, so it can call AddVideoToList when a video is
            ' entered.
            .FormSender = Me
            .Show()
        End With
    End Sub

    Private Sub lstVideos_ItemActivate(ByVal sender As Object, ByVal e As System.EventArgs) Handles lstVideos.ItemActivate
    End Sub

    Private Sub lstVideos_ItemChecked(ByVal sender As Object, ByVal e As System.Windows.Forms.ItemCheckedEventArgs) Handles lstVideos.ItemChecked
        ' The Remove caption shows the checked count, for example "Remove (2)". With nothing
        ' checked it reads "Remove All", which matches how tsbRemove_Click behaves.
        If (lstVideos.CheckedItems.Count > 0) Then
            tsbRemove.Text = String.Format("Remove ({0})", lstVideos.CheckedItems.Count)
        Else
            tsbRemove.Text = "Remove All"
        End If
    End Sub

    Private Sub lstVideos_ItemSelectionChanged(ByVal sender As Object, ByVal e As System.Windows.Forms.ListViewItemSelectionChangedEventArgs) Handles lstVideos.ItemSelectionChanged
        If (Not IsNothing(e.Item)) Then
            If (e.IsSelected = True) Then
                ' Selecting a row opens its URL from column 1 in the default browser. Only
                ' absolute http or https addresses are opened, and other text is ignored.
                Dim Page As String = e.Item.SubItems(1).Text
                Dim Target As Uri = Nothing
                If (Uri.TryCreate(Page, UriKind.Absolute, Target) AndAlso (Target.Scheme = Uri.UriSchemeHttp OrElse Target.Scheme = Uri.UriSchemeHttps)) Then
                    System.Diagnostics.Process.Start(Target.AbsoluteUri)
                End If
            End If
        End If
    End Sub

    Private Sub lstVideos_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles lstVideos.MouseMove
    End Sub

    Private Sub CheckItem(ByVal State As Boolean)
        ' BeginUpdate suppresses redrawing while every row is changed. Each change still raises
        ' ItemChecked, which keeps the Remove caption in step.
        lstVideos.BeginUpdate()
        For Each Item As ListViewItem In lstVideos.Items
            Item.Checked = State
        Next
        lstVideos.EndUpdate()
    End Sub

    Private Sub tsbCheckAll_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbCheckAll.Click
        ' Works as a toggle driven by the button caption, and the icon is switched to match.
        Select Case (tsbCheckAll.Text)
            Case "Check All"
                CheckItem(True)
                tsbCheckAll.Text = "Uncheck All"
                tsbCheckAll.Image = My.Resources.checkbox_no
            Case "Uncheck All"
                CheckItem(False)
                tsbCheckAll.Text = "Check All"
                tsbCheckAll.Image = My.Resources.checkbox2
        End Select
    End Sub

    Private Sub tsbExport_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbExport.Click
        Try
            Using Dialog As New SaveFileDialog
                With Dialog
                    .Title = "Export Results"
                    .Filter = "Text files|*.txt"
                    .CheckPathExists = True
                    .DefaultExt = ".txt"
                    If (.ShowDialog = Windows.Forms.DialogResult.OK) Then
                        If (Not String.IsNullOrEmpty(.FileName)) Then
                            Using Writer As New StreamWriter(.FileName)
                                ' Writes one line per video in VideoList order, as "URL - Rank".
                                ' Unlike the other handlers, a failure here is shown to the user.
                                For Each Video As Video In Program.VideoList
                                    Writer.WriteLine(String.Format("{0} - {1}", Video.URL, Video.Rank))
                                Next
                                Writer.Close()
                            End Using
                        End If
                    End If
                End With
            End Using
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Export Failed", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub lstVideos_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles lstVideos.SelectedIndexChanged

    End Sub
End Class
