''' <summary>
''' The video list jobs of the main window: reload at start, add, remove, check all, settings.
''' </summary>
Public Class VideoListTests
    Public Sub New()
        Harness.Reset()
    End Sub

    <Fact>
    Public Sub TheUpdateFormOpensTheMainWindowWhichListsTheSavedVideos()
        SaveVideo("abc", "guitar") : SaveVideo("def", "pasta")
        Dim Update As New frmUpdate
        Update.Show()
        Assert.True(PumpUntil(Function() Update.IsDisposed AndAlso Application.OpenForms.OfType(Of frmMain).Any()))
        Using Main As frmMain = Application.OpenForms.OfType(Of frmMain).Single()
            Assert.Same(My.MyProject.Forms.frmMain, Main)
            Assert.Equal("YoutubeRankChecker - " & Program.Version, Main.Text)
            Assert.Equal(2, Main.lstVideos.Items.Count)
            Assert.Equal({"abc", "def"}, Program.VideoList.Select(Function(v) v.Filename).OrderBy(Function(n) n).ToArray())
            Dim Row As ListViewItem = Main.lstVideos.Items.Cast(Of ListViewItem).First(Function(r) r.SubItems(1).Text.EndsWith("abc"))
            Assert.Equal({"guitar", "3", "0"}, {Row.SubItems(2).Text, Row.SubItems(3).Text, Row.SubItems(4).Text})
            Assert.Equal("2", Main.tsslVideos.Text)
        End Using
    End Sub
End Class
