Imports System.IO
Imports System.Threading
Imports Youtube_Rank_Checker.Utility

Public Class frmUpdate
    Private Delegate Sub _OnStatusChanged(ByVal sender As FileDownload, ByVal Status As FileDownload.StatusID)
    Private Delegate Sub _OnProgressChanged(ByVal sender As FileDownload, ByVal Progress As Integer)
    Private Delegate Sub _UpdateControl(ByVal C As Object, ByVal T As String)
    Private Delegate Sub _FormCommand(ByVal Form As Form, ByVal Command As String)

    Private Sub frmUpdate_Load(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Load
        Me.Icon = frmMain.Icon

        ' Create our "look for update" thread
        Dim th As New Thread(AddressOf CheckForUpdate)
        With th
            .IsBackground = True
            .Priority = ThreadPriority.BelowNormal
            .Start()
        End With
    End Sub

    Private Sub FormCommand(Form As Form, Command As String)
        If InvokeRequired Then
            Invoke(New _FormCommand(AddressOf FormCommand), Form, Command)
            Return
        End If

        If Command = "close" Then
            Form.Close()
        ElseIf Command = "open" Then
            Form.Show()
        End If
    End Sub

    Private Sub CheckForUpdate()
        Try
            Using httpClient As New Http
                With httpClient
                    ' These settings will be used for ALL http requests.
                    .KeepAlive = False
                    .Proxy = Nothing
                    .SendCookies = True
                    .StoreCookies = True
                    .TimeOut = 30 * 1000
                    .Referer = "http://update-check.example"
                End With

                Dim httpResponse As Http.HttpResponse = httpClient.GetResponse(Http.Verb.GET, "http://appupdates.example/version.php", Nothing, Nothing)

                ' Check if we didn't get a response from the server.
                If Not IsNothing(httpResponse.Error) Then
                    MessageBox.Show("Unable connect to the update server.", "Update Check Failed", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Invoke(Sub() FormCommand(frmMain, "open"))
                    FormCommand(Me, "close")
                    Exit Sub
                End If

                ' Make sure the current update version formats in the v*.*.*::*.*.* format
                If Not httpResponse.Html.Contains("v.") Then
                    MessageBox.Show("Unable to check for a valid update.", "Update Not Found", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Invoke(Sub() FormCommand(frmMain, "open"))
                    FormCommand(Me, "close")
                    Exit Sub
                End If

                ' Retrieve the current application version this app is using.
                Dim Major_Cur As Integer = Split(Program.Version, ".")(0)
                Dim Minor_Cur As Integer = Split(Program.Version, ".")(1)
                Dim Build_Cur As Integer = Split(Program.Version, ".")(2)

                ' Retrieve the new application version from our webserver (its the first item)
                Dim Version As String = Split(httpResponse.Html, "::")(0)
                Dim Major_New As Integer = Split(Version, ".")(1)
                Dim Minor_New As Integer = Split(Version, ".")(2)
                Dim Build_New As Integer = Split(Version, ".")(3)

                ' Are we under the latest version, compared major first, then minor, then build? Start the new update process.
                If New System.Version(Major_New, Minor_New, Build_New) > New System.Version(Major_Cur, Minor_Cur, Build_Cur) Then
                    ' Make a new request to the server and retrieve the newest download file.
                    httpResponse = httpClient.GetResponse(Http.Verb.GET, "http://appupdates.example/download.txt", Nothing, Nothing)

                    ' Check if we didn't get a response from the server.
                    If Not IsNothing(httpResponse.Error) Then
                        MessageBox.Show("Unable to connect to the update server. ", "Connection Failed", MessageBoxButtons.OK, MessageBoxIcon.Error)
                        Application.Exit()
                        Exit Sub
                    End If

                    ' Check to make sure the returned response is a .exe meaning it has to be a valid update filename.
                    If Not httpResponse.Html.Contains(".exe") Then
                        MessageBox.Show("Unable to find updated file.", "Update Failed", MessageBoxButtons.OK, MessageBoxIcon.Error)
                        Application.Exit()
                        Exit Sub
                    End If

                    ' Set our text to keep the user updated of what is going on.
                    UpdateControl(lblStatus, "Downloading new update...")

                    ' Kick off the download.
                    DownloadFile(httpResponse.Html)
                Else
                    ' Make the main form visible; frmMain is read on the UI thread, whose default instance this is
                    Invoke(Sub() FormCommand(frmMain, "open"))

                    FormCommand(Me, "close")
                End If
            End Using
        Catch ex As Exception
            ' A version text that can't be read: say so and go on to the main form.
            MessageBox.Show("Unable to check for a valid update.", "Update Not Found", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Invoke(Sub() FormCommand(frmMain, "open"))
            FormCommand(Me, "close")
        End Try
    End Sub

    Private Sub OnProgressChanged(ByVal sender As FileDownload, ByVal Progress As Integer)
        If InvokeRequired Then
            Invoke(New _OnProgressChanged(AddressOf OnProgressChanged), sender, Progress)
            Return
        End If

        ' Since the download is no longer marqeue we have to reset it to the original state.
        UpdateControl(ProgressBar, "original")

        ' Update the download percentage.
        UpdateControl(ProgressBar, Progress)
    End Sub

    Private Sub OnStatusChanged(ByVal sender As FileDownload, ByVal Status As FileDownload.StatusID)
        If InvokeRequired Then
            Invoke(New _OnStatusChanged(AddressOf OnStatusChanged), sender, Status)
            Return
        End If

        Select Case Status
            Case FileDownload.StatusID.COMPLETED
                ' Remove the event handler so if our app fails to update we can try again later on.
                RemoveHandler sender.Status, AddressOf OnStatusChanged

                ' Notify the user the update was completed
                UpdateControl(lblStatus, "An update has now been downloaded.")

                ' Wait...
                Thread.Sleep(1000)

                ' Begin the update process
                Dim updateVer As String = String.Format("{0}\{1}", sender.OutputPath, sender.OutputFilename)
                UpdateApp(updateVer)

            Case FileDownload.StatusID.FAILED
                Application.Exit()
        End Select
    End Sub

    Sub UpdateApp(ByVal upVer As String)
        Try
            ' this is the path of YOUR application
            Dim curVer As String = Application.ExecutablePath

            ' paths are written into script string literals, so double any quotes
            Dim scriptUpVer As String = Replace(upVer, """", """""")
            Dim scriptCurVer As String = Replace(curVer, """", """""")

            ' this is the code of the script that we will shell
            Dim batchCode As New Text.StringBuilder

            batchCode.AppendLine("WScript.Sleep 5000") ' this waits for YOUR application to close.
            batchCode.AppendLine("Dim objFSO, objFile")
            batchCode.AppendLine("Set objFSO = CreateObject(""Scripting.FileSystemObject"")")
            batchCode.AppendLine("Set objFile = objFSO.GetFile(""" & scriptUpVer & """)")
            batchCode.AppendLine("objFSO.CopyFile objFile.Path, """ & scriptCurVer & """") ' this replace YOUR application with the updated version.
            batchCode.AppendLine("Run """ & scriptCurVer & """")
            batchCode.AppendLine("Set objFSO = CreateObject( ""Scripting.FileSystemObject"" )")
            batchCode.AppendLine("objFSO.DeleteFile WScript.ScriptFullName")
            batchCode.AppendLine("Set objFSO = CreateObject(""Scripting.FileSystemObject"")")
            batchCode.AppendLine("objFSO.DeleteFile(""" & scriptUpVer & """)")  ' this deletes the updated version used to replace YOUR application.
            batchCode.AppendLine("WScript.Quit")
            batchCode.AppendLine("Sub Run(ByVal sFile)") ' this routine will start YOUR application again
            batchCode.AppendLine("Dim shell")
            batchCode.AppendLine("    Set shell = CreateObject(""WScript.Shell"")")
            batchCode.AppendLine("    shell.Run Chr(34) + sFile + Chr(34), 1, false")
            batchCode.AppendLine("    Set shell = Nothing")
            batchCode.AppendLine("End Sub")

            IO.File.WriteAllText(Environ("appdata") & "\select.vbs", batchCode.ToString)

            Process.Start(Environ("appdata") & "\select.vbs")
            Application.Exit()
            Environment.Exit(0)
            End
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Update Failed", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub DownloadFile(ByVal url As String)
        Dim fs As New FileDownload(0)
        With fs
            AddHandler .ProgressChanged, AddressOf OnProgressChanged
            AddHandler .Status, AddressOf OnStatusChanged

            ' Remove the marquee style and acts as a reset
            UpdateControl(ProgressBar, "original")

            .Active = True
            .URL = url
            .OutputPath = Program.AppPath
            .OutputFilename = Path.GetFileName(url)
            .Download()
        End With
    End Sub

    Private Sub UpdateControl(C As Object, T As String)
        If InvokeRequired Then
            Invoke(New _UpdateControl(AddressOf UpdateControl), C, T)
            Return
        End If

        ' Update the label
        If TypeOf C Is System.Windows.Forms.Label Then
            Dim L As System.Windows.Forms.Label = CType(C, System.Windows.Forms.Label)
            L.Text = T

            ' Update the progressbar
        ElseIf TypeOf C Is System.Windows.Forms.ProgressBar Then
            Dim PB As System.Windows.Forms.ProgressBar = CType(C, System.Windows.Forms.ProgressBar)
            If T = "original" Then
                PB.Style = ProgressBarStyle.Blocks
            Else
                PB.Value = T
            End If

            ' Update the button
        ElseIf TypeOf C Is System.Windows.Forms.Button Then
            Dim B As System.Windows.Forms.Button = CType(C, System.Windows.Forms.Button)
            B.Enabled = T
        End If
    End Sub
End Class
