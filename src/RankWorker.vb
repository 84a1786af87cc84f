''' <summary>
''' One worker: it takes videos from the shared list and searches each one's rank, reporting through
''' events.
''' </summary>
Public Class RankWorker
    Implements IDisposable
    Public ReadOnly Property Index As Integer
    Public Property Paused As Boolean
    Public Property Active As Boolean
    Public Property Video As Video

    Public Delegate Sub IncomingURLEventHandler(ByVal Sender As RankWorker, ByVal URL As String)
    Public Event IncomingURL As IncomingURLEventHandler
    Public Delegate Sub IncomingStatusEventHandler(ByVal Sender As RankWorker, ByVal Status As String)
    Public Event IncomingStatus As IncomingStatusEventHandler
    Public Delegate Sub IncomingRankEventHandler(ByVal Sender As RankWorker, ByVal Rank As Integer)
    Public Event IncomingRank As IncomingRankEventHandler
    Public Enum ProgramSTATUS
        FINISHED
        ACTIVE
        INACTIVE
    End Enum
    Public Delegate Sub IncomingProgramStatusEventHandler(ByVal Sender As RankWorker, ByVal Status As ProgramSTATUS)
    Public Event IncomingProgramStatus As IncomingProgramStatusEventHandler
    Private VideoRank As VideoRank = Nothing
    Private Taken As Integer = -1 ' the count Program.VideoIndex reached when this worker took its video
    Public Sub New(ByVal threadIndex As Integer)
        _Index = threadIndex
    End Sub
    Private Sub NextVideo()
        ' The lock stops workers that take items at the same time from interleaving.
        SyncLock Program.VideoList
            Me.Video = Program.VideoList.GetItem(True)
        End SyncLock
        If IsNothing(Me.Video) Then : Exit Sub : End If
        ' Several workers increment this, and Begin stops once the worker's own take reaches the list
        ' count: the video it took then is one already searched.
        Taken = Threading.Interlocked.Increment(Program.VideoIndex)
        RaiseEvent IncomingURL(Me, Me.Video.URL)
    End Sub

    Public Sub Begin()
        Me.Active = True : Me.Paused = False
        RaiseEvent IncomingProgramStatus(Me, ProgramSTATUS.ACTIVE)
        While Me.Active
            If Taken >= Program.VideoList.Count Then : RaiseEvent IncomingProgramStatus(Me, ProgramSTATUS.FINISHED) : Exit While
            ElseIf Me.Paused Then : RaiseEvent IncomingStatus(Me, "Paused.")
                ' Polls every 500 ms; once resumed, the loop goes on to search.
                While Me.Paused : Threading.Thread.Sleep(500) : End While
            ElseIf Not Me.Active Then
                Me.VideoRank.Active = False : RaiseEvent IncomingStatus(Me, "Inactive.") : Exit While
            End If
            If IsNothing(Me.Video) Then : NextVideo() : End If
            ' The list ran out (emptied while this worker ran): there is nothing left to search.
            If IsNothing(Me.Video) Then : RaiseEvent IncomingProgramStatus(Me, ProgramSTATUS.FINISHED) : Exit While : End If
            Search(Me.Video)
        End While
        RaiseEvent IncomingStatus(Me, "Inactive.")
        Me.Active = False : Me.Paused = False
    End Sub

    Private Sub Search(ByVal Video As Video)
        Me.VideoRank = New VideoRank
        With Me.VideoRank
            .Keyword = Video.Keyword
            ' The ID is the query's v parameter, wherever it stands, e.g. "watch?list=x&v=abc&t=5"
            ' gives "abc".
            .VideoID = System.Web.HttpUtility.ParseQueryString(Mid(Video.URL, InStr(Video.URL, "?") + 1))("v")
        End With
        ' A new handler is added for each search.
        AddHandler Me.VideoRank.Status, AddressOf HandleStatus
        Dim r As VideoRank.Result = Me.VideoRank.Search()
        ' A video is replaced only once ranked; otherwise the same video is searched again on the
        ' next pass.
        If r.Ranked Then : Video.Rank = Me.VideoRank.CurrentRank : RaiseEvent IncomingRank(Me, Me.VideoRank.CurrentRank) : NextVideo() : End If
    End Sub

    Private Sub HandleStatus(ByVal Sender As VideoRank, ByVal Status As String)
        RaiseEvent IncomingStatus(Me, Status)
    End Sub
    Private Sub HandleURL(ByVal Sender As VideoRank, ByVal URL As String)
        RaiseEvent IncomingURL(Me, URL)
    End Sub
    Private Sub HandleRank(ByVal Sender As VideoRank, ByVal Rank As Integer)
        RaiseEvent IncomingRank(Me, Rank) : Sender.Active = False
        RemoveHandler Sender.Status, AddressOf HandleStatus
    End Sub
#Region "IDisposable Support"
    Private disposedValue As Boolean ' To detect redundant calls

    ' IDisposable
    Protected Overridable Sub Dispose(disposing As Boolean)
        If Not Me.disposedValue Then
            If disposing Then
                ' Disposing takes the worker out of the shared thread list and stops its search.
                Program.ThreadList.Remove(Me)
                If Not IsNothing(Me.VideoRank) Then Me.VideoRank.Active = False
            End If
        End If
        Me.disposedValue = True
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub
#End Region

End Class
