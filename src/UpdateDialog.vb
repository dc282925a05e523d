Imports System.Threading

''' <summary>
''' Downloads the updater executable to the temp folder on a worker thread. When the download
''' succeeds it starts that updater, passing this application's folder, and then ends the whole
''' application.
''' </summary>
Public Class UpdateDialog
    Public Delegate Sub StringUpdater(ByVal TheString As String)

    Public Delegate Sub IntegerUpdater(ByVal TheInteger As Integer)

    ''' <summary>
    ''' These public delegate instances point at the private progress and completion handlers, so
    ''' code outside the form can reach them through Invoke on the UI thread.
    ''' </summary>
    Public ProgressBarMaximumUpdater As New IntegerUpdater(AddressOf SetDownloadProgressBarMaximum)
    Public ProgressBarIncrementer As New IntegerUpdater(AddressOf IncrementDownloadProgressBar)
    Public DownloadThreadFinishedInvoker As New StringUpdater(AddressOf DownloadThreadFinished)

    Private ExecutablePath As String

    Private SecondThread As Thread
    Private FS As IO.FileStream

    Private Sub UpdateNow_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles UpdateNow_Button.Click
        DownloadingLabel.Visible = True
        DownloadingLabel.Refresh()
        UpdateNow_Button.Enabled = False
        NextTime_Button.Text = "Cancel"
        ' Turns the second button from closing the dialog into cancelling the download. Its
        ' DialogResult and the form's CancelButton are cleared, so a click or Esc no longer closes
        ' the form directly.
        RemoveHandler NextTime_Button.Click, AddressOf NextTime_Button_Click
        AddHandler NextTime_Button.Click, AddressOf Cancel_Button_Click
        NextTime_Button.DialogResult = Windows.Forms.DialogResult.None
        Me.CancelButton = Nothing

        ExecutablePath = Application.ExecutablePath
        ' Removes everything from the last separator to the end, leaving the executable's folder.
        ' For example, C:\App\Tool.exe has its last separator at index 6, so 9 characters are
        ' removed and C:\App remains.
        ExecutablePath = ExecutablePath.Remove(ExecutablePath.LastIndexOf(IO.Path.DirectorySeparatorChar), ExecutablePath.Count - ExecutablePath.LastIndexOf(IO.Path.DirectorySeparatorChar))
        Try
            ' FileMode.Create truncates any earlier copy. The stream stays open until
            ' DownloadThreadFinished, Cancel_Button_Click or FormClosed closes it.
            FS = New IO.FileStream(My.Computer.FileSystem.SpecialDirectories.Temp & "\TileDownloaderUpdater.exe", IO.FileMode.Create)
        Catch ex As Exception
            MsgBox("The following error occured whilst trying to download the updater:" & vbNewLine & vbNewLine & ex.Message & vbNewLine & vbNewLine & "You can restart TileDownloader to try again, but if this keeps happening, please let me know.", MsgBoxStyle.Exclamation, "Update Failed")
            Me.Close()
            Exit Sub
        End Try
        
        Dim TheDownloader As New UpdateDownloadContainer(Me)
        TheDownloader.UpdaterFileLocation = "https://sourceforge.net/projects/tiledownloader/files/LatestVersion/TileDownloaderUpdater.exe"
        ' The worker writes into this form's stream, and the form is the one that closes it.
        TheDownloader.FS = FS

        ' The download runs off the UI thread, so the dialog stays responsive and Cancel can abort
        ' the thread.
        SecondThread = New Thread(AddressOf TheDownloader.DownloadUpdate)
        SecondThread.Name = "DownloadThread"
        SecondThread.Start()
    End Sub

    Private Sub NextTime_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NextTime_Button.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub SetDownloadProgressBarMaximum(ByVal MaximumValue As Integer)
        DownloadProgressBar.Maximum = MaximumValue
    End Sub

    Private Sub IncrementDownloadProgressBar(ByVal IncrementAmount As Integer)
        DownloadProgressBar.Increment(IncrementAmount)
    End Sub

    ''' <summary>
    ''' The stream is closed first in both branches. An empty Message takes the launch path, and any
    ''' other text is treated as the download error.
    ''' </summary>
    Public Sub DownloadThreadFinished(ByVal Message As String)
        FS.Close()
        If Message = "" Then
                Dim ProcessInfo As New System.Diagnostics.ProcessStartInfo

            ' The End statement after this Try runs whether Process.Start succeeds or fails, so
            ' the whole application always terminates here.
            Try
                ProcessInfo.FileName = My.Computer.FileSystem.SpecialDirectories.Temp & "\TileDownloaderUpdater.exe"

                If Environment.OSVersion.Version.Major >= 6 Then          ' Windows Vista or higher
                    ' The runas verb asks the shell to start the updater elevated. It only takes
                    ' effect because UseShellExecute is True.
                    ProcessInfo.Verb = "runas"
                End If

                ' The folder is quoted so that a path containing spaces reaches the updater as a
                ' single argument.
                ProcessInfo.Arguments = """" & ExecutablePath & """"
                ProcessInfo.WindowStyle = ProcessWindowStyle.Normal
                ProcessInfo.UseShellExecute = True

                    Process.Start(ProcessInfo)

            Catch ex As Exception
                    MsgBox("Unable to launch TileDownLoaderUpdater.exe!" & vbNewLine & "The file should be in " & My.Computer.FileSystem.SpecialDirectories.Temp & vbNewLine & "You can either try moving that file to the install folder and manually running it, or restarting TileDownloader and trying again." & vbNewLine & vbNewLine & ex.Message, MsgBoxStyle.Exclamation, "Update Failed")
                    Me.Close()
                End Try
                    End
        Else
            Dim Message2 As String = "The following error occured whilst trying to download the updater:" & vbNewLine & vbNewLine & Message & vbNewLine & vbNewLine & "You can restart the BackMeUp to try again, but if this keeps happening, please let me know."
            Try
                ' The partial file is removed. If the delete fails, that error is appended to the
                ' same message box instead of being shown separately.
                My.Computer.FileSystem.DeleteFile(My.Computer.FileSystem.SpecialDirectories.Temp & "\TileDownloaderUpdater.exe")
            Catch ex As Exception
                Message2 = Message2 & vbNewLine & vbNewLine & "In addition, the following error occured whilst trying to delete the partially downloaded file: " & vbNewLine & vbNewLine & ex.Message & vbNewLine
            End Try
            MsgBox(Message2, MsgBoxStyle.Exclamation, "Update Failed")
            Me.Close()
        End If
    End Sub

    ''' <summary>
    ''' Declared without parameters because it is attached with AddHandler at runtime rather than
    ''' through Handles. The thread is aborted before the stream is closed, so nothing is still
    ''' writing to it.
    ''' </summary>
    Public Sub Cancel_Button_Click()
        SecondThread.Abort()
        FS.Close()
        Try
            My.Computer.FileSystem.DeleteFile(My.Computer.FileSystem.SpecialDirectories.Temp & "\TileDownloaderUpdater.exe")
        Catch ex As Exception
            MsgBox("Downloading cancelled.  However, the partially downloaded file could not be deleted." & vbNewLine & vbNewLine & ex.Message, MsgBoxStyle.Exclamation, "Cancelled")
        End Try
        Me.Close()
    End Sub

    Private Sub UpdateDialog_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        'The updater file is still open only when the window is closed by its close box during the download; stop the download and release the file:
        If FS IsNot Nothing AndAlso FS.CanWrite Then
            SecondThread.Abort()
            FS.Close()
        End If
    End Sub
End Class
