''' <summary>
''' Dialog that checks the URL, keyword and page-count fields, builds a Video from them and adds it
''' to the main form's list before closing itself. FormSender must be set before OK is clicked,
''' because it receives the new video.
''' </summary>
Public Class frmAddVideo

    Public Property FormSender As frmMain = Nothing

    Private Sub btnOK_Click(sender As System.Object, e As System.EventArgs) Handles btnOK.Click

        ' The checks run in order and stop at the first failure, so only one error box is shown.
        If Not validUrl(txtURL.Text) Then

            MessageBox.Show("Please enter a valid YouTube url.", "Invalid URL Format", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub

        ElseIf String.IsNullOrEmpty(txtKeyword.Text) Then

            MessageBox.Show("Please enter a valid keyword.", "Invalid Keyword Format", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub

        ElseIf Not IsNumeric(txtMaxPages.Text) Then

            MessageBox.Show("Please enter a valid maximum amount of pages to search.", "Invalid Page Format", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub

        Else

            Dim newVideo = New Video
            With newVideo
                .URL = txtURL.Text
                .Keyword = txtKeyword.Text
                .MaxPages = CInt(txtMaxPages.Text)
                .Create()
                .Serialize()
            End With

            FormSender.AddVideoToList(newVideo)
            Me.Dispose()

        End If

    End Sub

    Private Sub frmAddVideo_Load(sender As Object, e As System.EventArgs) Handles Me.Load
        Me.Icon = frmMain.Icon
    End Sub

End Class
