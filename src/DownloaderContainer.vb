' Downloads map tiles from a tile server into a local Zoom/x/y.png folder tree and reports
' progress to two forms through Invoke. Download fetches one rectangle at the current Zoom;
' DownloadSlippy derives a rectangle for each entry in ZoomLevels and hands each one to
' DownloadGeneric; Update rechecks files already stored on disk; DownloadErrors retries failed
' tile URLs that FrontForm hands out one at a time. The public entry points share TilesUpdated,
' TilesSkipped, EveryCounter and the Every/Pause throttle, and each one resets its counters first.
' Each entry except DownloadGeneric finishes by logging a summary to FrontForm and invoking
' CallDownloadingCompleteDelegate on ParentForm.
Imports System.Net

Class DownloaderContainer
    ''' <summary>
    ''' Receives the form that gets picture, pause-label and progress-bar updates, plus the
    ''' completion callback.
    ''' </summary>
    Public ParentForm As DownloadingForm
    ''' <summary>
    ''' Receives the form that gets the text log, the error list, tile-server lookups and the queue
    ''' of failed tiles.
    ''' </summary>
    Private FrontForm As Form1
    ''' <summary>
    ''' Tile index bounds, inclusive at both ends. DownloadGeneric reads them, and DownloadSlippy
    ''' overwrites them for each zoom.
    ''' </summary>
    Public MinX As Integer
    Public MinY As Integer
    Public MaxX As Integer
    Public MaxY As Integer
    Public Zoom As Integer
    ''' <summary>
    ''' Geographic bounds used only by DownloadSlippy. They must be in the same units as MaxExtent.
    ''' </summary>
    Public MinLon As Double
    Public MaxLon As Double
    Public MinLat As Double
    Public MaxLat As Double
    Public MaxExtent As Double
    ''' <summary>
    ''' URLs are built as TileServer &amp; Zoom &amp; "/..." with no separator added, so this value
    ''' needs its own trailing slash.
    ''' </summary>
    Public TileServer As String
    Public LocalDirectory As String
    ''' <summary>
    ''' Pause is the number of seconds to sleep. Every controls how many downloads happen between
    ''' pauses, as traced in DownloadGeneric.
    ''' </summary>
    Public Pause As Integer
    Public Every As Integer
    Public ZoomLevels As List(Of Integer)
    Private TilesUpdated As Integer
    Private TilesSkipped As Integer
    Private EveryCounter As Integer
    ''' <summary>
    ''' The first argument becomes ParentForm and the second becomes FrontForm, so the parameter
    ''' names run opposite to the fields. Both arguments arrive typed as Form and are converted on
    ''' assignment, so a form of the wrong type fails here.
    ''' </summary>
    Public Sub New(TheForm As Form, TheParentForm As Form)
        ParentForm = TheForm
        FrontForm = TheParentForm
        ZoomLevels = New List(Of Integer)
    End Sub
    ''' <summary>
    ''' The caller must set Zoom, the X/Y bounds, TileServer, LocalDirectory, Pause and Every before
    ''' calling. The counters are reset here rather than in DownloadGeneric, so only one rectangle
    ''' is counted.
    ''' </summary>
    Public Sub Download()
        TilesUpdated = 0
        TilesSkipped = 0
        EveryCounter = Every
        DownloadGeneric()
        Dim UpdatedPlural As String
        Dim SkippedPlural As String
        ' A count of 1 drops the "s". A count of 0 keeps it, as in "0 tiles".
        If TilesUpdated = 1 Then
            UpdatedPlural = ""
        Else
            UpdatedPlural = "s"
        End If
        If TilesSkipped = 1 Then
            SkippedPlural = ""
        Else
            SkippedPlural = "s"
        End If
        ' Invoke runs the delegate on the form's UI thread, so this method can run on a worker
        ' thread.
        FrontForm.Invoke(FrontForm.TextBoxUpdaterDelegate, {"Download complete. " & TilesUpdated & " tile" & UpdatedPlural & " updated, " & TilesSkipped & " tile" & SkippedPlural & " skipped." & vbCrLf})
        ParentForm.Invoke(ParentForm.CallDownloadingCompleteDelegate)
    End Sub
    ''' <summary>
    ''' Fetches every tile of the current Zoom from MinX..MaxX and MinY..MaxY, both inclusive, into
    ''' LocalDirectory/Zoom/x/y.png. TileUpToDate set to True means the tile is skipped.
    ''' </summary>
    Private Sub DownloadGeneric()
        Dim Request As HttpWebRequest
        Dim Response As HttpWebResponse
        ' The UTF-8 encoding is used only to decode the status page that comes back before a tile
        ' is downloaded.
        Dim Encoder As System.Text.Encoding = System.Text.Encoding.GetEncoding("utf-8")
        Dim CharsRead As Integer
        ' The array holds 257 chars, but at most 255 are read. That covers only the start of the
        ' status page, so the marker text must appear early in it.
        Dim CharBuffer(256) As Char
        Dim MyReader As System.IO.StreamReader
        Dim MyStream As System.IO.Stream
        Dim TileUpToDate As Boolean
        Dim LastWriteTime As DateTime
        Dim LastRenderedTimeSubstring As String
        Dim LastRenderedTimeString As String
        Dim LastRendered As DateTime
        ' The flag is reset after every tile, because it is only ever set to True inside the loop.
        TileUpToDate = False
        If My.Computer.FileSystem.DirectoryExists(LocalDirectory & "/" & Zoom) = False Then
            My.Computer.FileSystem.CreateDirectory(LocalDirectory & "/" & Zoom)
        End If
        For x = MinX To MaxX
            If My.Computer.FileSystem.DirectoryExists(LocalDirectory & "/" & Zoom & "/" & x) = False Then
                My.Computer.FileSystem.CreateDirectory(LocalDirectory & "/" & Zoom & "/" & x)
            End If
            For y = MinY To MaxY
                ' The status check runs only below zoom 16 and only when a local copy already
                ' exists. Any other tile is downloaded without asking the server.
                If (Zoom < 16) And (My.Computer.FileSystem.FileExists(LocalDirectory & "/" & Zoom & "/" & x & "/" & y & ".png") = True) Then
                    Request = HttpWebRequest.Create(TileServer & Zoom & "/" & x & "/" & y & ".png/status")
                    Try
                        Response = Request.GetResponse()
                        If Response.StatusCode = HttpStatusCode.OK Then
                            MyStream = Response.GetResponseStream()
                            MyReader = New System.IO.StreamReader(MyStream, Encoder)
                            ' A single Read call can return fewer than 255 chars, and CharsRead
                            ' limits the string to what actually arrived.
                            CharsRead = MyReader.Read(CharBuffer, 0, 255)
                            MyReader.Close()
                            Response.Close()
                            LastRenderedTimeSubstring = New String(CharBuffer, 0, CharsRead)
                            ' The cut goes 21 characters past the start of the marker, which is 16
                            ' characters long. If the marker is missing, LastIndexOf returns -1
                            ' and the first 20 characters are dropped instead. A string that is
                            ' too short then makes Substring throw, and the empty Catch lets the
                            ' tile download.
                            LastRenderedTimeSubstring = LastRenderedTimeSubstring.Remove(0, LastRenderedTimeSubstring.LastIndexOf("Last rendered at") + 21)
                            LastRenderedTimeSubstring = LastRenderedTimeSubstring.Substring(0, 20)
                            ' The 8 characters at index 7 are moved to the end behind a space. The
                            ' 20-character text becomes 12 characters, then a space, then those 8.
                            LastRenderedTimeString = LastRenderedTimeSubstring.Substring(7, 8)
                            LastRenderedTimeSubstring = LastRenderedTimeSubstring.Remove(7, 8)
                            LastRenderedTimeSubstring = LastRenderedTimeSubstring & " " & LastRenderedTimeString
                            ' If parsing fails, TileUpToDate stays False and the tile is
                            ' downloaded again.
                            If DateTime.TryParse(LastRenderedTimeSubstring, LastRendered) Then
                                LastWriteTime = New System.IO.FileInfo(LocalDirectory & "/" & Zoom & "/" & x & "/" & y & ".png").LastWriteTimeUtc
                                ' The parsed time is compared with the file's UTC write time
                                ' without any conversion. A tile is skipped only when the server
                                ' rendered it strictly before the local file was written. Equal
                                ' times cause a download.
                                If LastRendered < LastWriteTime Then
                                    TilesSkipped += 1
                                    TileUpToDate = True
                                End If
                            End If
                        End If
                    Catch ex As Exception
                    End Try
                End If
                If TileUpToDate = False Then
                    Try
                        ' The arguments are empty credentials, no UI, a 2000 ms connection
                        ' timeout, and overwrite set to True, so an older local copy is replaced.
                        My.Computer.Network.DownloadFile(TileServer & Zoom & "/" & x & "/" & y & ".png", LocalDirectory & "/" & Zoom & "/" & x & "/" & y & ".png", "", "", False, 2000, True)
                        ParentForm.Invoke(ParentForm.PictureBox1LoadDelegate, {LocalDirectory & "/" & Zoom & "/" & x & "/" & y & ".png"})
                        TilesUpdated += 1
                        ' Throttle trace with Every = 2: the counter starts at 2, the first two
                        ' downloads bring it to 0, and the third download pauses and sets it to 1.
                        ' After that, a pause comes every 2 downloads. With Every = 0, every
                        ' download pauses. Skipped and failed tiles never move the counter.
                        If EveryCounter = 0 Then
                            ' When Pause is 0 or less, this loop does not run and only the zero
                            ' label is shown.
                            For i = Pause To 1 Step -1
                                ParentForm.Invoke(ParentForm.PauseLabelUpdateDelegate, {i})
                                System.Threading.Thread.Sleep(1000)
                            Next
                            ParentForm.Invoke(ParentForm.PauseLabelUpdateDelegate, {0})
                            If Every > 0 Then
                                EveryCounter = Every - 1
                            End If
                        Else
                            EveryCounter = EveryCounter - 1
                        End If
                    Catch ex As Exception
                        ' The failed URL goes to FrontForm's error list in the
                        ' TileServer/zoom/x/y.png shape that DownloadErrors later takes apart, and
                        ' it is also written to the text log.
                        FrontForm.Invoke(FrontForm.ErrorListViewUpdater, {TileServer & Zoom & "/" & x & "/" & y & ".png", ex.Message})
                        FrontForm.Invoke(FrontForm.TextBoxUpdaterDelegate, {TileServer & Zoom & "/" & x & "/" & y & ".png:  " & ex.Message & vbCrLf})
                    End Try
                End If
                ' The progress bar advances once per tile, whether the tile was skipped,
                ' downloaded or failed. A progress bar sized to the tile count therefore ends
                ' full.
                ParentForm.Invoke(ParentForm.ProgressBarPerformStepDelegate)
                TileUpToDate = False
            Next
        Next
    End Sub
    ''' <summary>
    ''' Rechecks every file already stored under zoom folders 1 to 18.
    ''' </summary>
    Public Sub Update()
        Dim Request As HttpWebRequest
        Dim Response As HttpWebResponse
        Dim Encoder As System.Text.Encoding = System.Text.Encoding.GetEncoding("utf-8")
        Dim TileZoom As String
        Dim CharsRead As Integer
        Dim CharBuffer(256) As Char
        Dim MyReader As System.IO.StreamReader
        Dim MyStream As System.IO.Stream
        Dim TileUpToDate As Boolean
        Dim LastWriteTime As DateTime
        Dim LastRenderedTimeSubstring As String
        Dim LastRenderedTimeString As String
        Dim LastRendered As DateTime
        Dim UpdatedPlural As String
        Dim SkippedPlural As String
        TileUpToDate = False
        TilesUpdated = 0
        TilesSkipped = 0
        EveryCounter = Every
        ' Only folders named 1 to 18 are scanned. Files lying directly in a zoom folder are
        ' ignored, because only its subfolders are walked.
        For i = 1 To 18
            TileZoom = i.ToString
            If My.Computer.FileSystem.DirectoryExists(LocalDirectory & "/" & TileZoom) Then
                Dim ZoomFolder As New System.IO.DirectoryInfo(LocalDirectory & "/" & TileZoom)
                For Each d In ZoomFolder.GetDirectories
                    For Each f In d.GetFiles
                        If f.Name <> "Thumbs.db" Then
                            ' Unlike DownloadGeneric, the status check here has no zoom limit and
                            ' runs for every file.
                            Request = HttpWebRequest.Create(TileServer & TileZoom & "/" & d.Name & "/" & f.Name & "/status")
                            Try
                                ' The status request and the download share one Try. If the status
                                ' request fails, the file is not downloaded at all, and only a
                                ' text-log line is written, with no entry in the error list.
                                Response = Request.GetResponse()
                                If Response.StatusCode = HttpStatusCode.OK Then
                                    MyStream = Response.GetResponseStream()
                                    MyReader = New System.IO.StreamReader(MyStream, Encoder)
                                    CharsRead = MyReader.Read(CharBuffer, 0, 255)
                                    MyReader.Close()
                                    Response.Close()
                                    LastRenderedTimeSubstring = New String(CharBuffer, 0, CharsRead)
                                    LastRenderedTimeSubstring = LastRenderedTimeSubstring.Remove(0, LastRenderedTimeSubstring.LastIndexOf("Last rendered at") + 21)
                                    ' Parsed as in DownloadGeneric: cut to 20 characters, the time
                                    ' moved to the end after a space.
                                    LastRenderedTimeSubstring = LastRenderedTimeSubstring.Substring(0, 20)
                                    ' Character-position parsing as in DownloadGeneric.
                                    LastRenderedTimeString = LastRenderedTimeSubstring.Substring(7, 8)
                                    LastRenderedTimeSubstring = LastRenderedTimeSubstring.Remove(7, 8)
                                    LastRenderedTimeSubstring = LastRenderedTimeSubstring & " " & LastRenderedTimeString
                                    If DateTime.TryParse(LastRenderedTimeSubstring, LastRendered) Then
                                        ' FileInfo's cached LastWriteTimeUtc is used here; a file
                                        ' written earlier in this loop does not affect it.
                                        LastWriteTime = f.LastWriteTimeUtc
                                        If LastRendered < LastWriteTime Then
                                            TilesSkipped += 1
                                            TileUpToDate = True
                                        End If
                                    End If
                                End If
                                If TileUpToDate = False Then
                                    ' The local path being overwritten is the same file currently
                                    ' being enumerated by this loop.
                                    My.Computer.Network.DownloadFile(TileServer & TileZoom & "/" & d.Name & "/" & f.Name, LocalDirectory & "/" & TileZoom & "/" & d.Name & "/" & f.Name, "", "", False, 2000, True)
                                    ParentForm.Invoke(ParentForm.PictureBox1LoadDelegate, {LocalDirectory & "/" & TileZoom & "/" & d.Name & "/" & f.Name})
                                    TilesUpdated += 1
                                    If EveryCounter = 0 Then
                                        For ii = Pause To 1 Step -1
                                            ParentForm.Invoke(ParentForm.PauseLabelUpdateDelegate, {ii})
                                            System.Threading.Thread.Sleep(1000)
                                        Next
                                        ParentForm.Invoke(ParentForm.PauseLabelUpdateDelegate, {0})
                                        If Every > 0 Then
                                            EveryCounter = Every - 1
                                        End If
                                    Else
                                        EveryCounter = EveryCounter - 1
                                    End If
                                End If
                            Catch ex As Exception
                                FrontForm.Invoke(FrontForm.TextBoxUpdaterDelegate, {TileServer & TileZoom & "/" & d.Name & "/" & f.Name & ":  " & ex.Message & vbCrLf})
                            End Try
                        End If
                        ' This step sits outside the Thumbs.db check, so the progress bar also
                        ' advances for those files.
                        ParentForm.Invoke(ParentForm.ProgressBarPerformStepDelegate)
                        TileUpToDate = False
                    Next
                Next
            End If
        Next
        If TilesUpdated = 1 Then
            UpdatedPlural = ""
        Else
            UpdatedPlural = "s"
        End If
        If TilesSkipped = 1 Then
            SkippedPlural = ""
        Else
            SkippedPlural = "s"
        End If
        FrontForm.Invoke(FrontForm.TextBoxUpdaterDelegate, {"Update complete. " & TilesUpdated & " tile" & UpdatedPlural & " updated, " & TilesSkipped & " tile" & SkippedPlural & " skipped." & vbCrLf})
        ParentForm.Invoke(ParentForm.CallDownloadingCompleteDelegate)
    End Sub
    ''' <summary>
    ''' ZoomLevels is processed in list order. The counters are reset only once, so the summary adds
    ''' up every zoom. An empty list downloads nothing and still reports completion.
    ''' </summary>
    Public Sub DownloadSlippy()
        Dim TwoToThePowerOfZoom As Integer
        Dim CurrentZoom As Integer
        TilesUpdated = 0
        TilesSkipped = 0
        EveryCounter = Every
        For Each CurrentZoom In ZoomLevels
            Zoom = CurrentZoom
            ' 2 ^ Zoom is computed as a Double and then stored as an Integer.
            TwoToThePowerOfZoom = 2 ^ Zoom
            ' Both axes map linearly, so the bounds must be in the units of MaxExtent, with
            ' -MaxExtent..+MaxExtent spanning the grid. Example at zoom 2 with MinLon =
            ' -MaxExtent/2 and MaxLon = 0: MinX = floor(0.25*4) = 1 and MaxX = floor(0.5*4) = 2.
            ' Nothing clamps the result, so MaxLon = +MaxExtent gives MaxX = 2^z.
            MaxX = Math.Floor((MaxLon + MaxExtent) / (2 * MaxExtent) * TwoToThePowerOfZoom)
            ' Same formula as MaxX. With MinLon = -MaxExtent, MinX is 0.
            MinX = Math.Floor((MinLon + MaxExtent) / (2 * MaxExtent) * TwoToThePowerOfZoom)
            ' Rows count down from the top edge. MaxLat therefore gives MinY, and MinLat gives
            ' MaxY.
            MinY = Math.Floor((1 - ((MaxLat + MaxExtent) / (2 * MaxExtent))) * TwoToThePowerOfZoom)
            ' Example at zoom 2 with MaxLat = MaxExtent/2 and MinLat = 0: MinY = floor((1 - 0.75)
            ' * 4) = 1 and MaxY = floor((1 - 0.5) * 4) = 2.
            MaxY = Math.Floor((1 - ((MinLat + MaxExtent) / (2 * MaxExtent))) * TwoToThePowerOfZoom)
            ' DownloadGeneric reads the Zoom and bounds fields just set, so they must be assigned
            ' before this call.
            DownloadGeneric()
        Next
        Dim UpdatedPlural As String
        Dim SkippedPlural As String
        If TilesUpdated = 1 Then
            UpdatedPlural = ""
        Else
            UpdatedPlural = "s"
        End If
        If TilesSkipped = 1 Then
            SkippedPlural = ""
        Else
            SkippedPlural = "s"
        End If
        FrontForm.Invoke(FrontForm.TextBoxUpdaterDelegate, {"Download complete. " & TilesUpdated & " tile" & UpdatedPlural & " updated, " & TilesSkipped & " tile" & SkippedPlural & " skipped." & vbCrLf})
        ParentForm.Invoke(ParentForm.CallDownloadingCompleteDelegate)
    End Sub
    ''' <summary>
    ''' The loop pulls work from FrontForm. "First" returns the first failed URL. Each later call
    ''' reports the previous URL as "Failed" or "Success" and gets the next one back. An empty
    ''' string ends the loop. TilesSkipped is neither reset nor reported here.
    ''' </summary>
    Public Sub DownloadErrors()
        Dim InstanceTileServer As TileServerClass = Nothing
        Dim TileAttributesRaw As String
        Dim TileX, TileY As Integer
        TilesUpdated = 0
        ' Invoke returns Object, and the result is converted to String on assignment.
        TileAttributesRaw = FrontForm.Invoke(FrontForm.ErrorTileFilenamesExchanger, {"First", ""})
        While TileAttributesRaw <> ""
            ' Assumes a 4-character extension. For example, h/t/3/5/7.png gives TileY 7 (the file
            ' name), TileX 5 (the folder), Zoom 3 and TileServer h/t/. A non-numeric segment makes
            ' CInt throw outside any Try, which ends the method.
            TileAttributesRaw = TileAttributesRaw.Remove(TileAttributesRaw.Count - 4, 4)
            TileY = CInt(TileAttributesRaw.Substring(TileAttributesRaw.LastIndexOf("/") + 1, TileAttributesRaw.Count - TileAttributesRaw.LastIndexOf("/") - 1))
            TileAttributesRaw = TileAttributesRaw.Remove(TileAttributesRaw.LastIndexOf("/"), TileAttributesRaw.Count - TileAttributesRaw.LastIndexOf("/"))
            TileX = CInt(TileAttributesRaw.Substring(TileAttributesRaw.LastIndexOf("/") + 1, TileAttributesRaw.Count - TileAttributesRaw.LastIndexOf("/") - 1))
            TileAttributesRaw = TileAttributesRaw.Remove(TileAttributesRaw.LastIndexOf("/"), TileAttributesRaw.Count - TileAttributesRaw.LastIndexOf("/"))
            Zoom = CInt(TileAttributesRaw.Substring(TileAttributesRaw.LastIndexOf("/") + 1, TileAttributesRaw.Count - TileAttributesRaw.LastIndexOf("/") - 1))
            TileAttributesRaw = TileAttributesRaw.Remove(TileAttributesRaw.LastIndexOf("/") + 1, TileAttributesRaw.Count - TileAttributesRaw.LastIndexOf("/") - 1)
            TileServer = TileAttributesRaw
            ' The tile-server settings are looked up only when the server prefix changes between
            ' consecutive entries, and EveryCounter restarts each time they change.
            If InstanceTileServer Is Nothing OrElse InstanceTileServer.Address <> TileServer Then
                InstanceTileServer = FrontForm.Invoke(FrontForm.TileServerInstanceReturner, {TileServer})
                If Not InstanceTileServer Is Nothing Then
                    Every = InstanceTileServer.Every
                    Pause = InstanceTileServer.Pause
                    LocalDirectory = ParentForm.LocalDirectory & "/" & InstanceTileServer.Name
                Else
                    Pause = 0
                    Every = 0
                End If
                EveryCounter = Every
            End If
            Try
                ' Local paths here use backslashes, while DownloadGeneric uses forward slashes.
                ' The picture-box path below uses forward slashes.
                If My.Computer.FileSystem.DirectoryExists(LocalDirectory & "\" & Zoom) = False Then
                    My.Computer.FileSystem.CreateDirectory(LocalDirectory & "\" & Zoom)
                End If
                If My.Computer.FileSystem.DirectoryExists(LocalDirectory & "\" & Zoom & "\" & TileX) = False Then
                    My.Computer.FileSystem.CreateDirectory(LocalDirectory & "\" & Zoom & "\" & TileX)
                End If
            Catch ex As Exception
                FrontForm.Invoke(FrontForm.TextBoxUpdaterDelegate, {TileServer & Zoom & "\" & TileX & "\" & TileY & ":  " & ex.Message & vbCrLf})
                ParentForm.Invoke(ParentForm.ProgressBarPerformStepDelegate)
                TileAttributesRaw = FrontForm.Invoke(FrontForm.ErrorTileFilenamesExchanger, {"Failed", TileServer & Zoom & "/" & TileX & "/" & TileY & ".png"})
                Continue While
            End Try
            Try
                ' The download URL is rebuilt from the parsed parts, so it matches the queued
                ' entry only if that entry ended in ".png".
                My.Computer.Network.DownloadFile(TileServer & Zoom & "/" & TileX & "/" & TileY & ".png", LocalDirectory & "\" & Zoom & "\" & TileX & "\" & TileY & ".png", "", "", False, 2000, True)
                ParentForm.Invoke(ParentForm.PictureBox1LoadDelegate, {LocalDirectory & "/" & Zoom & "/" & TileX & "/" & TileY & ".png"})
                TilesUpdated += 1
                If EveryCounter = 0 Then
                    For i = Pause To 1 Step -1
                        ParentForm.Invoke(ParentForm.PauseLabelUpdateDelegate, {i})
                        System.Threading.Thread.Sleep(1000)
                    Next
                    ParentForm.Invoke(ParentForm.PauseLabelUpdateDelegate, {0})
                    ' This is the same throttle as in DownloadGeneric, applied to the retried
                    ' tiles.
                    If Every > 0 Then
                        EveryCounter = Every - 1
                    End If
                Else
                    EveryCounter = EveryCounter - 1
                End If
            Catch ex As Exception
                FrontForm.Invoke(FrontForm.TextBoxUpdaterDelegate, {TileServer & Zoom & "/" & TileX & "/" & TileY & ".png:  " & ex.Message & vbCrLf})
                ParentForm.Invoke(ParentForm.ProgressBarPerformStepDelegate)
                TileAttributesRaw = FrontForm.Invoke(FrontForm.ErrorTileFilenamesExchanger, {"Failed", TileServer & Zoom & "/" & TileX & "/" & TileY & ".png"})
                Continue While
            End Try
            ' The progress bar steps once per entry on every path, so each queued failure counts
            ' exactly once.
            ParentForm.Invoke(ParentForm.ProgressBarPerformStepDelegate)
            TileAttributesRaw = FrontForm.Invoke(FrontForm.ErrorTileFilenamesExchanger, {"Success", TileServer & Zoom & "/" & TileX & "/" & TileY & ".png"})
        End While
        Dim UpdatedPlural As String
        If TilesUpdated = 1 Then
            UpdatedPlural = ""
        Else
            UpdatedPlural = "s"
        End If
        ' Unlike the other summaries, this one gives only the number of tiles updated.
        FrontForm.Invoke(FrontForm.TextBoxUpdaterDelegate, {"Download complete. " & TilesUpdated & " tile" & UpdatedPlural & " updated." & vbCrLf})
        ParentForm.Invoke(ParentForm.CallDownloadingCompleteDelegate)
    End Sub
End Class
