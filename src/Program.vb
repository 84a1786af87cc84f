Imports System.IO

Module Program
    Public Active As Boolean                             ' Used to start and stop the program
    Public ReadOnly Version As String = "1.0.1"          ' Get the current version number
    Public ReadOnly AppPath As String = String.Format("{0}\", _
                                                            Application.StartupPath) ' Our main app path. root.
    Public ReadOnly ConfigPath As String = String.Format("{0}\{1}", _
                                                            Application.StartupPath, "Config.xml")
    Public ReadOnly VideoPath As String = String.Format("{0}\{1}", _
                                                            Application.StartupPath, "Videos")
    Public ReadOnly LogPath As String = String.Format("{0}\{1}", _
                                                            Application.StartupPath, "ErrorLog.txt")
    Public VideoList As New List(Of Video)               ' Our video search terms.
    Public ThreadList As New List(Of RankWorker)         ' Our thread worker params.
    Public ThreadCount As Integer = 5                    ' Our default thread count
    Public ConnectionTimeout As Integer = 30             ' This sets the web request timeout
    Public VideoIndex As Integer = -1

    Public Function validUrl(ByVal Url As String) As Boolean
        Return Url.Contains("youtube.com/")
    End Function

End Module
