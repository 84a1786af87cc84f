''' <summary>
''' The video list jobs of the main window: reload at start, add, remove, check all, settings.
''' </summary>
Public Class VideoListTests
    Public Sub New()
        Harness.Reset()
    End Sub

    <Fact>
    Public Sub TheUpdateFormOpensTheMainWindowWhichListsTheSavedVideos()
        ' Two valid saved videos, plus a cut-off video file and a cut-off settings file. The bad
        ' video is expected to be skipped, giving two rows. The timeout menu is expected to show
        ' 30 even though the file starts a ThreadCount.
        SaveVideo("abc", "guitar") : SaveVideo("def", "pasta")
        File.WriteAllText(Path.Combine(Program.VideoPath, "bad.xml"), "<Video><URL>")
        File.WriteAllText(Program.ConfigPath, "<Settings><ThreadCount>2")
        Dim Update As New frmUpdate
        Update.Show()
        Assert.True(PumpUntil(Function() Update.IsDisposed AndAlso Application.OpenForms.OfType(Of frmMain).Any()))
        Using Main As frmMain = Application.OpenForms.OfType(Of frmMain).Single()
            ' The window that frmUpdate opens must be the project's default frmMain instance.
            Assert.Same(My.MyProject.Forms.frmMain, Main)
            Assert.Equal("YoutubeRankChecker - " & Program.Version, Main.Text)
            Assert.Equal(2, Main.lstVideos.Items.Count)
            Assert.Equal({"abc", "def"}, Program.VideoList.Select(Function(v) v.Filename).OrderBy(Function(n) n).ToArray())
            ' Rows are found through their URL column. SaveVideo gives MaxPages 3, and a video
            ' that has never been run shows rank 0.
            Dim Row As ListViewItem = Main.lstVideos.Items.Cast(Of ListViewItem).First(Function(r) r.SubItems(1).Text.EndsWith("abc"))
            Assert.Equal({"guitar", "3", "0"}, {Row.SubItems(2).Text, Row.SubItems(3).Text, Row.SubItems(4).Text})
            ' The status strip shows how many videos are listed.
            Assert.Equal("2", Main.tsslVideos.Text)
            Assert.Equal("Set connection timeout (30)...", Main.SetConnectionTimeout30ToolStripMenuItem.Text)
        End Using
    End Sub

    <Fact>
    Public Sub AddCreatesTheVideoItsFileAndARow()
        Using Main As frmMain = ShowMain()
            ' FormSender tells the add form which main window receives the new video and its row.
            Dim Add As New frmAddVideo With {.FormSender = Main}
            Add.Show()
            Add.txtURL.Text = "https://www.youtube.com/watch?v=xyz" : Add.txtKeyword.Text = "guitar lesson" : Add.txtMaxPages.Text = "4"
            Add.btnOK.PerformClick()
            ' A valid entry closes and disposes the add form when OK is clicked.
            Assert.True(Add.IsDisposed)
            Dim V As Video = Program.VideoList.Single()
            Assert.True(File.Exists(Path.Combine(Program.VideoPath, V.Filename & ".xml")))
            Assert.Equal("guitar lesson", Main.lstVideos.Items(0).SubItems(2).Text)
            Assert.Equal("1", Main.tsslVideos.Text)
        End Using
        ' A second window loads the list from disk again, so MaxPages 4 shows that the value typed
        ' in was saved. Deleting the video folder afterwards makes the next save fail.
        Using Again As frmMain = ShowMain()
            Assert.Equal(4, Program.VideoList.Single().MaxPages)
            Directory.Delete(Program.VideoPath, True)
            Dim Add As New frmAddVideo With {.FormSender = Again}
            Add.Show()
            Add.txtURL.Text = "https://www.youtube.com/watch?v=uvw" : Add.txtKeyword.Text = "guitar" : Add.txtMaxPages.Text = "2"
            Add.btnOK.PerformClick()
            ' The failed save must show exactly one message box, captioned "Save Failed".
            Assert.Equal({"Save Failed"}, Captions)
        End Using
    End Sub

    <Fact>
    Public Sub RemoveAfterARunDeletesTheCheckedVideosOrAllWhenNoneIsChecked()
        ' One thread, three videos. The run is allowed to finish before anything is removed.
        SaveSettings(1, 5)
        For Each Id As String In Matches("pasta").Take(3)
            SaveVideo(Id, "pasta")
        Next
        Using Main As frmMain = ShowMain()
            Main.tsbStart.PerformClick()
            Assert.True(PumpUntil(Function() Main.tsslStatus.Text = "Finished."))
            Main.lstVideos.Items(1).Checked = True
            ' The removed id is taken from the row's URL, after "?v=".
            Dim Removed As String = Split(Main.lstVideos.Items(1).SubItems(1).Text, "?v=")(1)
            ' With one row checked, the button shows the number of checked rows.
            Assert.Equal("Remove (1)", Main.tsbRemove.Text)
            Main.tsbRemove.PerformClick()
            Assert.Equal(2, Main.lstVideos.Items.Count)
            Assert.DoesNotContain(Removed, Program.VideoList.Select(Function(v) v.Filename))
            Assert.False(File.Exists(Path.Combine(Program.VideoPath, Removed & ".xml")))
            ' Only the two remaining video files are left in the folder.
            Assert.Equal(2, Directory.GetFiles(Program.VideoPath).Length)
            Assert.Equal("2", Main.tsslVideos.Text)
            ' Now no row is checked, so Remove deletes every video, its row and its file.
            Main.tsbRemove.PerformClick()
            Assert.Empty(Program.VideoList)
            Assert.Equal(0, Main.lstVideos.Items.Count)
            Assert.Empty(Directory.GetFiles(Program.VideoPath, "*.xml"))
            Assert.Equal("0", Main.tsslVideos.Text)
        End Using
    End Sub

    <Fact>
    Public Sub StartAfterARemoveRanksEachRowLeft()
        ' Two threads rank the four videos. Row 0 is removed before Start, so each remaining row
        ' must still be matched to its own video after the list has shrunk.
        SaveSettings(2, 5)
        Dim Found As List(Of String) = Matches("guitar")
        For Each Id As String In {Found(0), Found(4), Found(26), Found(7)}
            SaveVideo(Id, "guitar")
        Next
        Using Main As frmMain = ShowMain()
            Main.lstVideos.Items(0).Checked = True
            Main.tsbRemove.PerformClick()
            Main.tsbStart.PerformClick()
            Assert.True(PumpUntil(Function() RunEnded(Main)))
            For Each Row As ListViewItem In Main.lstVideos.Items
                ' The expected rank is the id's position in Found plus one, for example Found(26)
                ' gives "27".
                Assert.Equal(CStr(Found.IndexOf(Split(Row.SubItems(1).Text, "?v=")(1)) + 1), Row.SubItems(4).Text)
            Next
        End Using
    End Sub

    <Fact>
    Public Sub CheckAllChecksEveryRowAndUncheckAllClearsThem()
        SaveVideo("aaa", "one") : SaveVideo("bbb", "two")
        Using Main As frmMain = ShowMain()
            ' One button toggles between checking and unchecking every row, and its text shows the
            ' next action.
            Main.tsbCheckAll.PerformClick()
            Assert.Equal(2, Main.lstVideos.CheckedItems.Count)
            Assert.Equal("Uncheck All", Main.tsbCheckAll.Text)
            Main.tsbCheckAll.PerformClick()
            Assert.Equal(0, Main.lstVideos.CheckedItems.Count)
            Assert.Equal("Check All", Main.tsbCheckAll.Text)
        End Using
    End Sub

    <Fact>
    Public Sub SettingsShowInTheMenuAndAreSavedOnClose()
        ' The menu items show the current settings, whatever numbers their names carry.
        SaveSettings(2, 7)
        Using Main As frmMain = ShowMain()
            Assert.Equal("Set simultaneous threads (2)...", Main.SetSimultaneousThreads5ToolStripMenuItem.Text)
            Assert.Equal("Set connection timeout (7)...", Main.SetConnectionTimeout30ToolStripMenuItem.Text)
            ' The settings file is deleted before Close, so finding it again afterwards shows that
            ' closing the window wrote it back with the timeout of 7.
            File.Delete(Program.ConfigPath)
            Main.Close()
        End Using
        Assert.Contains("<ConnectionTimeout>7</ConnectionTimeout>", File.ReadAllText(Program.ConfigPath))
    End Sub
End Class
