' Holds a URL, keyword, page limit and rank, kept in the shared Program.VideoList and saved to its
' own XML file. Create adds it to the list, Remove takes it out and deletes its file, and
' Serialize writes its public properties under VideosPath.
Imports System.Xml
Public Class Video
    Public ReadOnly VideosPath As String = String.Format("{0}\{1}", Application.StartupPath, "Videos")
    Public ReadOnly Property Index As Integer
    Public Property URL As String
    Public Property Keyword As String
    Public Property MaxPages As Integer
    Public Property Rank As Integer
    Public Property Filename As String

    Public Sub Create() 'create a new video
        ' Index is the list count before Add, e.g. the third video added gets 2, so later removals
        ' can leave it out of step with the position.
        _Index = Program.VideoList.Count
        ' A random name is given only when Filename is empty, so a name already set is kept.
        If String.IsNullOrEmpty(Filename) Then : Filename = RandomString(5) : End If
        Program.VideoList.Add(Me)
    End Sub

    Public Sub Remove() 'delete a video
        Program.VideoList.Remove(Me) 'remove from memory
        RemoveFromFile()
    End Sub

    Private Sub RemoveFromFile() 'delete a video xml file
        ' This path uses Program.VideoPath, not the VideosPath field that Serialize writes to.
        Dim filepath As String = String.Format("{0}\{1}.xml", Program.VideoPath, Me.Filename)
        If System.IO.File.Exists(filepath) Then : System.IO.File.Delete(filepath) : End If
    End Sub

    Public Sub Serialize()
        Dim strPath As String = String.Format("{0}\{1}.xml", VideosPath, Filename)
        Try
            Dim xs As New System.Xml.Serialization.XmlSerializer(GetType(Video))
            ' An existing file with the same Filename is overwritten.
            Using wr As New IO.StreamWriter(strPath)
                xs.Serialize(wr, Me) : wr.Close()
            End Using : xs = Nothing
        Catch ex As Exception
            ' Errors are shown to the user and not rethrown.
            MessageBox.Show(ex.Message, "Save Failed", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
End Class
