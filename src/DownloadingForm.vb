''' <summary>
''' Shows progress for a tile download that runs on a background thread. When the form is shown, it
''' copies its public settings into a DownloaderContainer and starts one of that container's four
''' methods on a named thread, chosen by DownloadUpdate. The public delegates let other threads
''' update this form. They step the progress bar and tile count, load a tile preview, show a pause
''' countdown, and close the form. Each one touches controls, so a caller on another thread has to
''' run it through Invoke. Cancel aborts the thread and reports the uncounted tiles to the parent
''' form.
''' </summary>
Public Class DownloadingForm
    Public MinX As Integer
    Public MinY As Integer
    Public MaxX As Integer
    Public MaxY As Integer
    Public Zoom As Integer
    Public TileCount As Integer
    ''' <summary>
    ''' Raised only by StepProgressBar and used by Cancel to work out how many tiles were never
    ''' counted.
    ''' </summary>
    Public TilesDone As Integer
    Public MinLon As Double
    Public MaxLon As Double
    Public MinLat As Double
    Public MaxLat As Double
    Public MaxExtent As Double
    Public TileServer As String
    Public LocalDirectory As String
    Public ZoomLevels As List(Of Integer)
    Public Pause As Integer
    Public Every As Integer
    ''' <summary>
    ''' When True, each progress step also adds 1 to the parent's running tile total.
    ''' </summary>
    Public Windows7 As Boolean
    Public MyParent As Form1
    Public Enum Mode
        Downloading
        DownloadingSlippy
        Updating
        Errors
    End Enum
    Public DownloadUpdate As Mode
    Private TimeStamp As String
    Private SecondThread As System.Threading.Thread
    Public ProgressBarPerformStepDelegate As New ParameterlessUpdater(AddressOf StepProgressBar)
    Public CallDownloadingCompleteDelegate As New ParameterlessUpdater(AddressOf DownloadingComplete)
    Public PictureBox1LoadDelegate As New StringUpdater(AddressOf PictureBox1Load)
    Public PauseLabelUpdateDelegate As New IntegerUpdater(AddressOf PauseLabelUpdate)

    Public Sub New()
        InitializeComponent()
        ZoomLevels = New List(Of Integer)
    End Sub

    Private Sub DownloadingForm_Shown(sender As Object, e As EventArgs) Handles MyBase.Shown
        Dim MyDownloaderContainer As New DownloaderContainer(Me, MyParent)
        TimeStamp = Date.Now.ToString
        With MyDownloaderContainer
            ' Errors mode copies only the server, directory and pause settings, so the container
            ' keeps its own bounds and zoom values.
            If DownloadUpdate <> DownloadingForm.Mode.Errors Then
                .MinX = MinX
                .MaxX = MaxX
                .MinY = MinY
                .MaxY = MaxY
                .MinLon = MinLon
                .MinLat = MinLat
                .MaxLon = MaxLon
                .MaxLat = MaxLat
                .MaxExtent = MaxExtent
                .Zoom = Zoom
                .ZoomLevels = ZoomLevels
            End If
            .TileServer = TileServer
            .LocalDirectory = LocalDirectory
            .Pause = Pause
            .Every = Every
        End With
        Select Case DownloadUpdate
            Case DownloadingForm.Mode.Downloading
                SecondThread = New System.Threading.Thread(AddressOf MyDownloaderContainer.Download)
            Case DownloadingForm.Mode.Updating
                SecondThread = New System.Threading.Thread(AddressOf MyDownloaderContainer.Update)
            Case DownloadingForm.Mode.DownloadingSlippy
                SecondThread = New System.Threading.Thread(AddressOf MyDownloaderContainer.DownloadSlippy)
            Case DownloadingForm.Mode.Errors
                SecondThread = New System.Threading.Thread(AddressOf MyDownloaderContainer.DownloadErrors)
        End Select
        ' The timestamp gives each run's thread a distinct name.
        SecondThread.Name = "Download" & TimeStamp
        SecondThread.Start()
    End Sub

    Private Sub StepProgressBar()
        ProgressBar1.PerformStep()
        If Windows7 = True Then
            MyParent.Invoke(MyParent.TotalTileDownloadedUpdater, 1)
        End If
        TilesDone = TilesDone + 1
    End Sub

    Private Sub PictureBox1Load(FilePath As String)
        If ShowTileCB.Checked = True Then
            PictureBox1.Load(FilePath)
        End If
    End Sub

    Private Sub PauseLabelUpdate(PauseLeft As Integer)
        ' A countdown of zero hides the label instead of showing "Pause for 0 seconds".
        If PauseLeft = 0 Then
            PauseL.Visible = False
        Else
            PauseL.Visible = True
            PauseL.Text = "Pause for " & PauseLeft.ToString & " seconds"
        End If
    End Sub

    Private Sub CancelB_Click(sender As Object, e As EventArgs) Handles CancelB.Click
        SecondThread.Abort()
        MyParent.Invoke(MyParent.TextBoxUpdaterDelegate, "Downloading Cancelled" & vbCrLf)
        ' Credits the parent with the unfinished remainder, for example 100 tiles with 40 done
        ' adds 60.
        MyParent.Invoke(MyParent.TotalTileDownloadedUpdater, TileCount - TilesDone)
        Me.Close()
    End Sub

    ''' <summary>
    ''' Runs through CallDownloadingCompleteDelegate when the worker finishes.
    ''' </summary>
    Private Sub DownloadingComplete()
        Me.Close()
    End Sub

    Public Delegate Sub ParameterlessUpdater()
    Public Delegate Sub StringUpdater(StringToPass As String)
    Public Delegate Sub IntegerUpdater(IntegerToPass As Integer)
End Class
