Imports System.IO
Imports System.Xml
Imports System.Xml.Serialization
Imports System.Collections.Generic
Imports Microsoft.WindowsAPICodePack.Taskbar

''' <summary>
''' The page script writes window.external.MinLon, MaxLon, MinLat and MaxLat and calls
''' window.external.UpdateTileCountSlippy. The class is ComVisible, and those members are Public, so
''' the script can reach them by these exact names.
''' </summary>
<System.Runtime.InteropServices.ComVisible(True), System.Security.Permissions.PermissionSet(System.Security.Permissions.SecurityAction.Demand, Name:="FullTrust")> _
Public Class Form1

#Region "Variables"

    ''' <summary>
    ''' The map page is split into three strings. This one ends inside the quoted URL of the OSM
    ''' layer, so the tile URL template is inserted between SlippyMapJavascript1 and
    ''' SlippyMapJavascript2 and is closed by the quote that opens SlippyMapJavascript2.
    ''' </summary>
    Private SlippyMapJavascript1 As String = "<html><head><title>TileDownloader Slippy Map</title>" & vbCrLf & _
"<style type=""text/css"">html, body, #basicMap { width: 100%; height: 100%; margin: 0; } </style>" & vbCrLf & _
"<script src=""http://www.openlayers.org/api/OpenLayers.js""></script>" & vbCrLf & _
"<script>" & vbCrLf & _
"var mapnik" & vbCrLf & _
"function init() {" & vbCrLf & _
"//var options = {controls: []};" & vbCrLf & _
"map = new OpenLayers.Map(""basicMap"");" & vbCrLf & _
"var control = new OpenLayers.Control();" & vbCrLf & _
"OpenLayers.Util.extend(control, {" & vbCrLf & _
"draw: function () {" & vbCrLf & _
"this.box = new OpenLayers.Handler.Box( control," & vbCrLf & _
"{""done"": this.notice}," & vbCrLf & _
"{keyMask: OpenLayers.Handler.MOD_SHIFT});" & vbCrLf & _
"this.box.activate();" & vbCrLf & _
"}," & vbCrLf & _
"notice: function (bounds) {" & vbCrLf & _
"boundsarray = bounds.toArray();" & vbCrLf & _
"var bottomleft = this.map.getLonLatFromPixel(new OpenLayers.Pixel(boundsarray[0], boundsarray[1]));" & vbCrLf & _
"var topright = this.map.getLonLatFromPixel(new OpenLayers.Pixel(boundsarray[2], boundsarray[3]));" & vbCrLf & _
"rectanglebounds = new OpenLayers.Bounds(bottomleft.lon, bottomleft.lat, topright.lon, topright.lat);" & vbCrLf & _
"boxes.removeMarker(box);" & vbCrLf & _
"box = new OpenLayers.Marker.Box(new OpenLayers.Bounds(bottomleft.lon, bottomleft.lat, topright.lon, topright.lat));" & vbCrLf & _
"window.external.MinLon = bottomleft.lon;" & vbCrLf & _
"window.external.MaxLon = topright.lon;" & vbCrLf & _
"window.external.MinLat = bottomleft.lat;" & vbCrLf & _
"window.external.MaxLat = topright.lat;" & vbCrLf & _
"window.external.UpdateTileCountSlippy();" & vbCrLf & _
"boxes.addMarker(box);" & vbCrLf & _
"}" & vbCrLf & _
"});" & vbCrLf & _
"mapnik = new OpenLayers.Layer.OSM(""Slippy Map"",""" '<- Tile server string goes here 
    ''' <summary>
    ''' This string ends at "new OpenLayers.LonLat(" and SlippyMapJavascript3 opens with ");}". The
    ''' text inserted between them must therefore close the LonLat itself and supply the zoom, in
    ''' the form "lon,lat),zoom", for example "0,0),5".
    ''' </summary>
    Private SlippyMapJavascript2 As String = """);" & vbCrLf & _
"map.addLayer(mapnik);" & vbCrLf & _
"boxes  = new OpenLayers.Layer.Boxes( ""Boxes"" );" & vbCrLf & _
"map.addLayer(boxes);" & vbCrLf & _
"map.addControl(control);" & vbCrLf & _
"var panZoomBar = new OpenLayers.Control.PanZoomBar();" & vbCrLf & _
"map.addControl(panZoomBar);" & vbCrLf & _
"for (var p = 0; p < 4; p++) {" & vbCrLf & _
"panZoomBar.buttons[p].style.display = 'none';        // Don't dispaly panning buttons" & vbCrLf & _
"}" & vbCrLf & _
"panZoomBar.div.style.marginTop = ""-62px"";                // Move ZoomBar up " & vbCrLf & _
"/*map.addControl(new OpenLayers.Control.Navigation());" & vbCrLf & _
"map.addControl(new OpenLayers.Control.KeyboardDefaults());*/" & vbCrLf & _
"box = new OpenLayers.Marker.Box(new OpenLayers.Bounds(0,0,0,0));" & vbCrLf & _
"map.setCenter(new OpenLayers.LonLat("
    Private SlippyMapJavascript3 As String = ");}" & vbCrLf & _
"function centerlon() {" & vbCrLf & _
"return(map.getCenter().lon);" & vbCrLf & _
"}" & vbCrLf & _
"function centerlat() {" & vbCrLf & _
"return(map.getCenter().lat);" & vbCrLf & _
"}" & vbCrLf & _
"function centerzoom() {" & vbCrLf & _
"return(map.getZoom());" & vbCrLf & _
"}" & vbCrLf & _
"function switchmap(newmap) {" & vbCrLf & _
"map.removeLayer(mapnik);" & vbCrLf & _
"mapnik = new OpenLayers.Layer.OSM(""MapLayer"",newmap);" & vbCrLf & _
"map.addLayer(mapnik);" & vbCrLf & _
"}" & vbCrLf & _
"</script>" & vbCrLf & _
"</head>" & vbCrLf & _
"<body onload=""init();"">" & vbCrLf & _
"<div id=""basicMap""></div></body></html>"

    Private UpdaterExecutableName As String = "TileDownloaderUpdater.exe"

    Public SettingsDir As String

    Friend TileServerList As New List(Of TileServerClass)

    'Variables for the two tabs; one for x-y, one for lat-long:
    Private MinX, MaxX, MinY, MaxY, TileCount As Integer
    Private TileCountSlippy As Integer
    ''' <summary>
    ''' This is half the width of the spherical Mercator world in map units. Adding it shifts
    ''' coordinates into the range 0..2*MaxExtent.
    ''' </summary>
    Friend MaxExtent As Double = 20037508.34
    Private LeftX, RightX, TopY, BottomY As Integer

    Private OldServerDetails As TileServerClass
    Private ServerListSaved As Boolean = True

    'Definining these variable publicly so they can be read by other forms
    Public MinLon, MaxLon, MinLat, MaxLat As Double

    'Variables used for version checking:
    Private SecondThread As Threading.Thread = Nothing
    Private VersionCheck As VersionCheckContainer

    Private TaskComplete As Integer

    'Variables for adding progress to the Windows 7 taskbar:
    Private Windows7 As Boolean 'as in Windows 7 OS
    Private WindowsTaskbar As TaskbarManager = TaskbarManager.Instance
    Private TotalTileCount, TotalTileDownloaded As Integer

    'Declaring delegates so other threads can access some of Form1's sub-routines as callbacks

    Public Delegate Sub ParameterlessPasser()
    ''' <summary>
    ''' These delegates target methods that touch controls. Other threads must run them on the UI
    ''' thread through Invoke rather than calling them directly.
    ''' </summary>
    Public CheckNowButtonActivator As New ParameterlessPasser(AddressOf ActivateCheckNowButton)

    Public Delegate Sub IntegerUpdater(ByVal TheInteger As Integer)
    Public TotalTileCountUpdater As New IntegerUpdater(AddressOf UpdateTotalTileCount) 'I would've stopped doing this if I was writing in C; overloading can only instantiate so many functions.  C++ anyone?
    Public TotalTileDownloadedUpdater As New IntegerUpdater(AddressOf UpdateTotalTileDownloaded)

    Public Delegate Sub StringUpdater(ByVal TheText As String) 'for sending strings to the FeedbackTB and VersionLabel
    Public TextBoxUpdaterDelegate As New StringUpdater(AddressOf UpdateFeedbackTB)
    Public VersionLabelUpdater As New StringUpdater(AddressOf UpdateVersionLabel)

    Public Delegate Sub DoubleStringUpdater(ByVal String1 As String, ByVal String2 As String)
    Public ErrorListViewUpdater As New DoubleStringUpdater(AddressOf UpdateErrorListview)

    Public Delegate Function StringPasser(ByVal TheCommand As String, ByVal TheTextPassed As String) As String 'for requests to pass strings into the function
    Public ErrorTileFilenamesExchanger As New StringPasser(AddressOf ExchangeErrorTileFilenames)

    Public Delegate Function TileServerPasser(ByVal TheURL As String) As TileServerClass
    Public TileServerInstanceReturner As New TileServerPasser(AddressOf ReturnTileServerInstance)

#End Region

#Region "Form Opening/Closing"

    Public Sub New()
        InitializeComponent()
        AddHandler Me.Shown, AddressOf Form1_Shown
    End Sub

    Private Sub Form1_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' If the user answers Yes and saving fails, the form stays open, as it does for Cancel.
        If ServerListSaved = False Then
            Dim AnswerGiven As MsgBoxResult = MsgBox("The list of server details has not been saved.  Save now?", MsgBoxStyle.YesNoCancel, "Save details")
            If AnswerGiven = MsgBoxResult.Yes Then
                If Not SaveB_Click(Nothing, Nothing) Then
                    e.Cancel = True
                    Exit Sub
                End If
            ElseIf AnswerGiven = MsgBoxResult.Cancel Then
                e.Cancel = True
                Exit Sub
            End If
        End If
        My.Settings.Directory = DirectoryTB.Text
        ' InvokeScript returns Object values from the page. These feed the setCenter text on the
        ' next start, so the map page must have loaded by the time the form closes.
        My.Settings.MapCenterLon = MapBrowser.Document.InvokeScript("centerlon")
        My.Settings.MapCenterLat = MapBrowser.Document.InvokeScript("centerlat")
        My.Settings.MapZoom = MapBrowser.Document.InvokeScript("centerzoom")
        ' This needs a selected server. Deleting is refused for the last server so that ServerCB
        ' never becomes empty that way.
        My.Settings.Server = ServerCB.SelectedItem.ToString
        My.Settings.CheckForUpdates = CheckUpdateCB.Checked
        My.Settings.Save()

        'Get the second thread to stop checking for version changes on the server if it's active:
        If SecondThread IsNot Nothing AndAlso SecondThread.IsAlive Then
            ' This only sets a flag for the thread to notice; the thread is not waited for.
            ' VersionCheck is replaced on every manual check, so only the latest thread gets the
            ' flag.
            VersionCheck.ParentClosing = True
        End If
    End Sub

    Private Sub Form1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        'Populating all the start-up values or variable values associated with Form1
        DirectoryTB.Text = My.Settings.Directory
        AboutRichTextBox.Rtf = My.Resources.About
        ThisVersionLabel.Text = My.Application.Info.Version.ToString
        LatestVersionLabel.Text = "Checking.."
    End Sub

    Private Sub Form1_Shown(ByVal sender As Object, ByVal e As System.EventArgs)
        'The settings folder holds TileServers.xml and ErrorsList.txt; it must end with a separator
        SettingsDir = Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData) & "/TileDownloader/"
        If My.Computer.FileSystem.DirectoryExists(SettingsDir) = False Then
            My.Computer.FileSystem.CreateDirectory(SettingsDir)
        End If
        'Load the list of tile servers saved by SaveB_Click, or start with the default server:
        If My.Computer.FileSystem.FileExists(SettingsDir & "TileServers.xml") Then
            Dim TileReader As New FileStream(SettingsDir & "TileServers.xml", FileMode.Open)
            Dim ThisXMLSerializer As New XmlSerializer(TileServerList.GetType)
            TileServerList = ThisXMLSerializer.Deserialize(TileReader)
            TileReader.Close()
        Else
            Dim DefaultServer As New TileServerClass
            With DefaultServer
                .Name = "OpenStreetMap"
                .Address = "http://tile.openstreetmap.org/"
                .Pause = 1
                .Every = 0
            End With
            TileServerList.Add(DefaultServer)
        End If
        TileServerList.Sort(New TileServerClassComparer) 'ServerCB sorts itself, so ServersLV must be filled in the same order
        For Each TheServer As TileServerClass In TileServerList
            Dim NewListViewItem As New ListViewItem(TheServer.Name)
            With NewListViewItem
                .SubItems.Add(TheServer.Address)
                .SubItems.Add(TheServer.Pause)
                .SubItems.Add(TheServer.Every)
            End With
            ServersLV.Items.Add(NewListViewItem)
            ServerCB.Items.Add(TheServer.Name)
        Next
        If ServerCB.Items.Contains(My.Settings.Server) Then
            ServerCB.SelectedItem = My.Settings.Server
        Else
            ServerCB.SelectedIndex = 0
        End If
        'An empty setting means a first start, when updates are checked for:
        CheckUpdateCB.Checked = (My.Settings.CheckForUpdates <> "False")
        Windows7 = TaskbarManager.IsPlatformSupported

        'Compose the map page around the selected server, centred where the map was left:
        Dim CenterLon As String = My.Settings.MapCenterLon
        Dim CenterLat As String = My.Settings.MapCenterLat
        Dim CenterZoom As String = My.Settings.MapZoom
        If CenterLon = "" Then CenterLon = "0"
        If CenterLat = "" Then CenterLat = "0"
        If CenterZoom = "" Then CenterZoom = "2"
        MapBrowser.ObjectForScripting = Me
        MapBrowser.DocumentText = SlippyMapJavascript1 & TileServerList.Find(Function(Server) Server.Name = ServerCB.SelectedItem.ToString).Address & "${z}/${x}/${y}.png" & SlippyMapJavascript2 & CenterLon & "," & CenterLat & ")," & CenterZoom & SlippyMapJavascript3
        AddHandler ServerCB.SelectedIndexChanged, AddressOf ServerCB_SelectedIndexChanged

        If CheckUpdateCB.Checked Then
            CheckNowButton_Click(Nothing, Nothing)
        Else
            LatestVersionLabel.Text = "Not checked"
            CheckNowButton.Enabled = True
        End If
    End Sub

#End Region


#Region "Choose Directory"

    Private Sub BrowseB_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BrowseB.Click
        Dim FolderBrowser As New FolderBrowserDialog
        If DirectoryTB.Text = "" Then
            ' With no folder entered yet, browsing starts at My Computer. Otherwise it opens at
            ' the current folder.
            FolderBrowser.RootFolder = Environment.SpecialFolder.MyComputer
        Else
            FolderBrowser.SelectedPath = DirectoryTB.Text
        End If
        FolderBrowser.ShowNewFolderButton = True
        If FolderBrowser.ShowDialog = Windows.Forms.DialogResult.OK Then
            DirectoryTB.Text = FolderBrowser.SelectedPath
        End If
    End Sub

#End Region


#Region "X-Y Tab"

    Private Sub DownloadB_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DownloadB.Click

        If MinXTB.Text = "" Or MaxXTB.Text = "" Or MinYTB.Text = "" Or MaxYTB.Text = "" Then
            MsgBox("Please enter values in all co-ordinate boxes", MsgBoxStyle.Critical, "Error")
            Exit Sub
        End If

        If DirectoryTB.Text = "" Then
            MsgBox("Please specify a location to download to", MsgBoxStyle.Critical, "Error")
            DirectoryTB.Focus()
            Exit Sub
        End If

        Dim NewDownloadingForm As New DownloadingForm

        With NewDownloadingForm
            .MinX = MinX
            .MaxX = MaxX
            .MinY = MinY
            .MaxY = MaxY
            ' The designer limits ZoomNUD to 5..18.
            .Zoom = CType(ZoomNUD.Value, Integer)
            .TileCount = TileCount
            'Get the tile server details
            Dim ServerFound As TileServerClass
            For Each ServerFound In TileServerList
                ' Names are compared exactly, and the first match in the sorted list wins, so
                ' duplicate server names resolve to the earliest one.
                If ServerFound.Name = ServerCB.SelectedItem.ToString Then 'the user has selected on the ServerCB the "name" of the particular server from the list of servers.  Now go through that list to find the details of the particular server
                    .TileServer = ServerFound.Address
                    .Pause = ServerFound.Pause
                    .Every = ServerFound.Every
                    ' Each server's tiles go into their own subfolder, named after the server,
                    ' under the chosen directory.
                    .LocalDirectory = DirectoryTB.Text & "/" & ServerFound.Name
                    Exit For
                End If
            Next
            .DownloadUpdate = DownloadingForm.Mode.Downloading
            .MyParent = Me
            If TileCount = 1 Then
                .DownloadingL.Text = "Downloading 1 tile."
            Else
                .DownloadingL.Text = "Downloading " & TileCount & " tiles."
            End If
            .ProgressBar1.Maximum = TileCount
            .Windows7 = Windows7
        End With

        ' Totals from all open jobs accumulate, so several downloads running at once share one
        ' taskbar bar.
        Call UpdateTotalTileCount(TileCount)

        NewDownloadingForm.Show()

    End Sub

    Private Sub UpdateB_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles UpdateB.Click
        'This procedure handles the update of newly added servers or servers which have patchy coverage
        'so it's useful to have all the tiles from a given server available locally

        If DirectoryTB.Text = "" Then
            MsgBox("Please specify a location to download to", MsgBoxStyle.Critical, "Error")
            DirectoryTB.Focus()
            Exit Sub
        End If

        'First count up the number of tiles on the hard disk already:
        FeedbackTB.AppendText("Counting tiles.." & vbCrLf)
        ' CountFiles counts into TileCount, the field the X-Y tab uses, so the X-Y count is put
        ' back once this job has been given the file count.
        Dim XYTileCount As Integer = TileCount
        TileCount = 0
        ' Only the chosen server's folder is updated, so only its files are counted; a folder that
        ' does not exist holds none.
        If My.Computer.FileSystem.DirectoryExists(DirectoryTB.Text & "/" & ServerCB.SelectedItem.ToString) Then
            CountFiles(New DirectoryInfo(DirectoryTB.Text & "/" & ServerCB.SelectedItem.ToString))
        End If

        Dim NewUpdatingForm As New DownloadingForm

        With NewUpdatingForm
            .TileCount = TileCount
            'Get the tile server details
            Dim ServerFound As TileServerClass
            For Each ServerFound In TileServerList
                If ServerFound.Name = ServerCB.SelectedItem.ToString Then 'the user has selected on the ServerCB the "name" of the particular server from the list of servers.  Now go through that list to find the details of the particular server
                    .TileServer = ServerFound.Address
                    .Pause = ServerFound.Pause
                    .Every = ServerFound.Every
                    .LocalDirectory = DirectoryTB.Text & "/" & ServerFound.Name
                    Exit For
                End If
            Next
            .DownloadUpdate = DownloadingForm.Mode.Updating
            .MyParent = Me
            If TileCount = 1 Then
                .DownloadingL.Text = "Updating 1 tile."
            Else
                .DownloadingL.Text = "Updating " & TileCount & " tiles."
            End If
            .ProgressBar1.Maximum = TileCount
            .Windows7 = Windows7
        End With

        Call UpdateTotalTileCount(TileCount)
        TileCount = XYTileCount

        NewUpdatingForm.Show()

    End Sub

    ''' <summary>
    ''' Every file at any depth below the directory counts as one tile. The total becomes the
    ''' progress maximum for the update job.
    ''' </summary>
    Private Sub CountFiles(ByRef TheDirectory As DirectoryInfo)
        'Need this sub to recurse through a directory and its contents:
        For Each File As FileInfo In TheDirectory.GetFiles()
            TileCount = TileCount + 1
        Next
        For Each Directory As DirectoryInfo In TheDirectory.GetDirectories()
            CountFiles(Directory)
        Next
    End Sub

    Private Sub MinXTB_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles MinXTB.GotFocus
        MinXTB.SelectAll()
    End Sub

    Private Sub MinYTB_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles MinYTB.GotFocus
        MinYTB.SelectAll()
    End Sub

    Private Sub MaxXTB_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles MaxXTB.GotFocus
        MaxXTB.SelectAll()
    End Sub

    Private Sub MaxYTB_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles MaxYTB.GotFocus
        MaxYTB.SelectAll()
    End Sub

    Private Sub MinXTB_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles MinXTB.LostFocus
        If MinXTB.Text <> "" Then
            Try
                ' The text converts through Decimal into an Integer field, so fractions are
                ' rounded to even: "3.5" becomes 4 and "2.5" becomes 2. Text that is not numeric,
                ' or is too large for Integer, throws and lands in the Catch.
                MinX = CType(MinXTB.Text, Decimal)
            Catch ex As Exception
                MsgBox("Please enter a numeric value in here", MsgBoxStyle.Exclamation, "Error")
                MinXTB.Text = ""
                MinXTB.Focus()
                Exit Sub
            End Try
            ' A Min that exceeds the existing Max clears the Max box rather than swapping the
            ' values, so the user must re-enter it. The field is reset together with the text so
            ' the two never disagree.
            If MaxXTB.Text <> "" And MinX > MaxX Then
                MaxXTB.Text = ""
                MaxX = 0
                TileCountL.Text = "0 tiles to download"
            ElseIf MaxXTB.Text <> "" And MinYTB.Text <> "" And MaxYTB.Text <> "" Then
                UpdateTileCount()
            End If
        End If
    End Sub

    Private Sub MaxXTB_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles MaxXTB.LostFocus
        If MaxXTB.Text <> "" Then
            Try
                MaxX = CType(MaxXTB.Text, Decimal)
            Catch ex As Exception
                MsgBox("Please enter a numeric value in here", MsgBoxStyle.Exclamation, "Error")
                MaxXTB.Text = ""
                MaxXTB.Focus()
                Exit Sub
            End Try
            If MinXTB.Text <> "" And MinX > MaxX Then
                MinXTB.Text = ""
                MinX = 0
                TileCountL.Text = "0 tiles to download"
            ElseIf MinXTB.Text <> "" And MinYTB.Text <> "" And MaxYTB.Text <> "" Then
                UpdateTileCount()
            End If
        End If
    End Sub

    Private Sub MinYTB_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles MinYTB.LostFocus
        If MinYTB.Text <> "" Then
            Try
                MinY = CType(MinYTB.Text, Decimal)
            Catch ex As Exception
                MsgBox("Please enter a numeric value in here", MsgBoxStyle.Exclamation, "Error")
                MinYTB.Text = ""
                MinYTB.Focus()
                Exit Sub
            End Try
            If MaxYTB.Text <> "" And MinY > MaxY Then
                MaxYTB.Text = ""
                MaxY = 0
                TileCountL.Text = "0 tiles to download"
            ElseIf MaxXTB.Text <> "" And MinXTB.Text <> "" And MaxYTB.Text <> "" Then
                UpdateTileCount()
            End If
        End If
    End Sub

    Private Sub MaxYTB_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles MaxYTB.LostFocus
        If MaxYTB.Text <> "" Then
            Try
                MaxY = CType(MaxYTB.Text, Decimal)
            Catch ex As Exception
                MsgBox("Please enter a numeric value in here", MsgBoxStyle.Exclamation, "Error")
                MaxYTB.Text = ""
                MaxYTB.Focus()
                Exit Sub
            End Try
            If MinYTB.Text <> "" And MinY > MaxY Then
                MinYTB.Text = ""
                MinY = 0
                TileCountL.Text = "0 tiles to download"
            ElseIf MaxXTB.Text <> "" And MinYTB.Text <> "" And MinXTB.Text <> "" Then
                UpdateTileCount()
            End If
        End If
    End Sub

    Private Sub UpdateTileCount()
        Try
            ' The ranges are inclusive. For example, MinX 10, MaxX 12, MinY 5, MaxY 5 gives 3*1 =
            ' 3 tiles. If the product overflows Integer, the label shows 0 but TileCount keeps its
            ' previous value.
            TileCount = ((MaxY - MinY + 1) * (MaxX - MinX + 1))
        Catch ex As Exception
            TileCountL.Text = "0 tiles to download"
            Exit Sub
        End Try
        TileCountL.Text = TileCount & " tiles to download"
    End Sub

    Private Sub ClearB_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ClearB.Click
        MinXTB.Text = ""
        MinYTB.Text = ""
        MaxXTB.Text = ""
        MaxYTB.Text = ""
        MinX = 0
        MinY = 0
        MaxX = 0
        MaxY = 0
        TileCountL.Text = "0 tiles to download"
    End Sub

    Private Sub UpdateFeedbackTB(ByVal TheText As String)
        'This subroutine handles updates to the feedback textbox from other threads
        FeedbackTB.AppendText(TheText)
    End Sub

    Private Sub UpdateErrorListview(ByVal FileLocation As String, ByVal ErrorMessage As String)
        'Handles updates to the errors list from other threads
        Dim NewErrorListViewItem As New ListViewItem(FileLocation)
        NewErrorListViewItem.SubItems.Add(ErrorMessage)
        NewErrorListViewItem.Checked = True
        ErrorsListView.Items.Add(NewErrorListViewItem)
    End Sub
#End Region

#Region "Lat-Lon Tab"

    Private Sub ZoomNUD_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles ZoomNUD.GotFocus
        'Highlight the contents of the ZoomNUD when it gains focus:
        ZoomNUD.Select(0, ZoomNUD.ToString.Length)
    End Sub

    Sub UpdateTileCountSlippy() Handles ZoomLevelsCLB.SelectedIndexChanged 'This procedure is called from the javascript and updates the number of slippy tiles to be downloaded on the UI thread
        'Exit this procedure if any of the boundary values are still zero:
        If MinLon = 0 And MaxLon = 0 And MinLat = 0 And MaxLat = 0 Then 'i.e. just starting out, the coordinates haven't been updated by the javascript yet..
            Exit Sub
        End If
        TileCountSlippy = 0
        For i = 0 To ZoomLevelsCLB.Items.Count - 1
            If ZoomLevelsCLB.GetItemChecked(i) Then
                ' The bounds are in the map's projected units. Adding MaxExtent and dividing by
                ' 2*MaxExtent maps them onto 0..1 across the world, which is then scaled by the
                ' tile count per side. Example at zoom 5 (32 tiles): MinLon = -MaxExtent/2 gives
                ' LeftX = floor(0.25*32) = 8. MaxLon = 0 gives RightX = floor(0.5*32) = 16. That
                ' is 16-8+1 = 9 columns.
                Dim NoOfTiles As Integer = 2 ^ CInt(ZoomLevelsCLB.Items(i))
                RightX = Math.Floor((MaxLon + MaxExtent) / (2 * MaxExtent) * NoOfTiles)
                LeftX = Math.Floor((MinLon + MaxExtent) / (2 * MaxExtent) * NoOfTiles)
                ' This Y index counts up from the southern edge. Only the difference between
                ' BottomY and TopY is used, so the count equals the one from north-origin tile
                ' numbering. A box lying inside one tile counts 1 column by 1 row.
                TopY = Math.Floor((MinLat + MaxExtent) / (2 * MaxExtent) * NoOfTiles)
                BottomY = Math.Floor((MaxLat + MaxExtent) / (2 * MaxExtent) * NoOfTiles)
                TileCountSlippy = TileCountSlippy + ((RightX - LeftX + 1) * (BottomY - TopY + 1))
            End If
        Next
        If TileCountSlippy = 1 Then
            NoOfTilesL.Text = "1 tile to download"
        Else
            NoOfTilesL.Text = TileCountSlippy & " tiles to download"
        End If
        If TileCountSlippy = 0 Then
            DownloadSlippyB.Enabled = False
        Else
            DownloadSlippyB.Enabled = True
        End If
    End Sub

    Private Sub DownloadSlippyB_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DownloadSlippyB.Click
        If DirectoryTB.Text = "" Then
            MsgBox("Please specify a location to download to", MsgBoxStyle.Critical, "Error")
            DirectoryTB.Focus()
            Exit Sub
        End If

        Dim NewDownloadingForm As New DownloadingForm

        With NewDownloadingForm
            .MinLon = MinLon
            .MinLat = MinLat
            .MaxLon = MaxLon
            .MaxLat = MaxLat
            .MaxExtent = MaxExtent
            For i = 0 To ZoomLevelsCLB.Items.Count - 1
                If ZoomLevelsCLB.GetItemChecked(i) Then
                    ' The levels are added in list order, so the downloader gets them in ascending
                    ' order from 5 to 18.
                    .ZoomLevels.Add(CInt(ZoomLevelsCLB.Items(i)))
                End If
            Next
            .TileCount = TileCountSlippy
            'Get the tile server details:
            Dim ServerFound As TileServerClass
            For Each ServerFound In TileServerList
                If ServerFound.Name = ServerCB.SelectedItem.ToString Then 'the user has selected on the ServerCB the "name" of the particular server from the list of servers.  Now go through that list to find the details of the particular server
                    .TileServer = ServerFound.Address
                    .Pause = ServerFound.Pause
                    .Every = ServerFound.Every
                    .LocalDirectory = DirectoryTB.Text & "/" & ServerFound.Name
                    Exit For
                End If
            Next
            .DownloadUpdate = DownloadingForm.Mode.DownloadingSlippy
            .MyParent = Me
            If TileCountSlippy = 1 Then
                .DownloadingL.Text = "Downloading 1 tile."
            Else
                .DownloadingL.Text = "Downloading " & TileCountSlippy & " tiles."
            End If
            .ProgressBar1.Maximum = TileCountSlippy
            .Windows7 = Windows7
        End With

        Call UpdateTotalTileCount(TileCountSlippy)

        NewDownloadingForm.Show()
    End Sub

#End Region

#Region "Settings Tab"
    Private Sub AddServerB_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AddServerB.Click

        'Use this procedure to add a new server to the list:
        With AddEditServer ' this is a new form wherein the user enters the particulars for a new server
            ' AddEditServer is the form's default instance and keeps the values from its last use,
            ' so every field is reset before showing it.
            .Text = "Add a new tile server"
            .NameTB.Clear()
            .AddressTB.Clear()
            .PauseNUD.Value = 0
            .EveryNUD.Value = 0
            .NameTB.Select()
            'If the user clicks OK in AddEditServer, this next line will be executed.  If NOT, nothing will be executed (.ShowDialog will be false)
            Dim FormResult As Windows.Forms.DialogResult = .ShowDialog 'this will show AddEditServer and execute the code ONLY if the user clicks OK
            If FormResult = Windows.Forms.DialogResult.OK Then

                ' Only these four exact strings trigger the warning. Other spellings, such as
                ' https or a missing trailing slash, pass without it.
                If ((AddEditServer.AddressTB.Text = "http://tile.openstreetmap.org/") Or (AddEditServer.AddressTB.Text = "http://a.tile.openstreetmap.org/") Or (AddEditServer.AddressTB.Text = "http://b.tile.openstreetmap.org/") Or (AddEditServer.AddressTB.Text = "http://c.tile.openstreetmap.org/")) Then
                    If MsgBox("OpenStreetMap's term's of use specifically forbid bulk downloading from this address." & vbCrLf & "This program won't prevent you from using this address (it's open source, so you could just remove the restriction anyway) but please either use another server, or at least build in a long, regular courtesy pause.", MsgBoxStyle.OkCancel + MsgBoxStyle.Critical + MsgBoxStyle.Question, "OpenStreetMap server") = MsgBoxResult.Cancel Then
                        ' Cancelling at the warning discards the entered server entirely.
                        Exit Sub
                    End If
                End If

                Call AddServer()
            End If
        End With

    End Sub

    Private Sub EditServerB_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles EditServerB.Click
        If ServersLV.SelectedIndices.Count = 0 Then 'Means the user has clicked edit when NO server is selected in the ListView
            MsgBox("Please select a server from the list first.", MsgBoxStyle.Information, "Edit Server")
            Exit Sub
        End If
        'When the user has selected a server from the list, clicking Edit will bring up a copy of 'AddEditServer', with the
        'details of the currently selected server.  If the user clicks OK after editing (or not) the server details, we
        'basically assume all the data is different (for simplicity's sake) and replace all the current data with the new with
        'an ugly use of ListViewItems:
        Dim SelectedItem As ListViewItem = ServersLV.SelectedItems.Item(0)
        With AddEditServer ' open a new instance of AddEditServer/populate all UI items with the details from the currently selected server
            .Text = "Edit the tile server details"
            .NameTB.Text = SelectedItem.Text
            .AddressTB.Text = SelectedItem.SubItems.Item(1).Text
            .PauseNUD.Value = CType(SelectedItem.SubItems.Item(2).Text, Decimal)
            .EveryNUD.Value = CType(SelectedItem.SubItems.Item(3).Text, Decimal)
            .NameTB.Select()
            'If the user clicks OK in AddEditServer, this next line will be executed.  If NOT, nothing will be executed (.ShowDialog will be false)
            Dim FormResult As Windows.Forms.DialogResult = .ShowDialog 'this will show AddEditServer and execute the code ONLY if the user clicks OK
            If FormResult = Windows.Forms.DialogResult.OK Then 'If the user has clicked OK on the AddEditServer screen:
                'So that the server list doesn't default to the first listed, we get the name as well as the index of the current server from the comboBox,
                'Then we try to find that same server name in the comboBox items and reselect it - if that's not possible, simply set the ComboBox to 0
                'i.e. if the user has changed the name of the server:
                Dim OldServerName As String = ServerCB.SelectedItem.ToString
                Dim OldIndex As Integer = ServerCB.SelectedIndex
                ' The same ListView index is used on TileServerList, ServerCB.Items and
                ' ServersLV.Items. This only works while all three hold the servers in the same
                ' order. ServerCB is Sorted, ServersLV is re-sorted in AddServer, and
                ' TileServerList is sorted by TileServerClassComparer, so those orderings must
                ' agree. ServersLV must be trimmed last, because removing its item clears the
                ' selection that the first two lines read.
                TileServerList.RemoveAt(ServersLV.SelectedIndices.Item(0))
                ServerCB.Items.RemoveAt(ServersLV.SelectedIndices.Item(0))
                ServersLV.Items.RemoveAt(ServersLV.SelectedIndices.Item(0))
                Call AddServer()
                'Now find the original server (by name) and reselect it:
                If ServerCB.Items.Contains(OldServerName) Then
                    ServerCB.SelectedIndex = ServerCB.FindString(OldServerName)
                Else
                    ServerCB.SelectedIndex = 0
                    'Go on to run the code which this triggers to change the slippy map displayed, but only if the index hasn't naturally
                    'defaulted to zero.  Otherwise there's cause for a race condition which results in an error being thrown up
                    If OldIndex = 0 Then
                        ' Setting SelectedIndex to a value it already holds raises no change
                        ' event. When the old index was 0, the map is therefore switched by
                        ' calling the handler directly.
                        ServerCB_SelectedIndexChanged(ServerCB, Nothing)
                    End If
                End If
            End If
        End With
    End Sub

    Private Sub AddServer()
        'The code which does the work of adding a new server opon invocation from one of a few different sub-routines.
        'It's called "separate" so that the user input can be validated before code is run to process it:
        Dim NewTileServer As New TileServerClass
        With NewTileServer
            .Name = AddEditServer.NameTB.Text
            .Address = AddEditServer.AddressTB.Text
            .Pause = CType(AddEditServer.PauseNUD.Value, Integer)
            .Every = CType(AddEditServer.EveryNUD.Value, Integer)
        End With
        Dim NewListViewItem As New ListViewItem(NewTileServer.Name)
        With NewListViewItem
            .SubItems.Add(NewTileServer.Address)
            .SubItems.Add(NewTileServer.Pause)
            .SubItems.Add(NewTileServer.Every)
        End With
        ServersLV.Items.Add(NewListViewItem)
        ' Sorting is switched on only for this one sort and then set back to None. This keeps the
        ' ListView in name order, matching the other two collections, without re-sorting on every
        ' later change.
        ServersLV.Sorting = Windows.Forms.SortOrder.Ascending
        ServersLV.Sort()
        ServersLV.Sorting = Windows.Forms.SortOrder.None
        'Add the new server to the server list:
        TileServerList.Add(NewTileServer)
        TileServerList.Sort(New TileServerClassComparer) 'Sort the list of servers by name each time something is added
        ServerCB.Items.Add(NewTileServer.Name)
        ' The "*" on the tab and ServerListSaved mark unsaved changes. Only a successful save
        ' clears them, and closing the form asks about them.
        ServerListSaved = False 'This is set to false because the detail in RAM has changed but the detail saved in file hasn't changed accordingly
        TabControl1.TabPages("SettingsTab").Text = "Settings*"
    End Sub

    Private Sub DeleteServerB_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DeleteServerB.Click
        If ServersLV.Items.Count = 1 Then 'Mustn't allow the user to delete the last server
            MsgBox("You can't delete the last server. Please add another before deleting this one.", MsgBoxStyle.Exclamation, "Error")
            Exit Sub
        End If
        If ServersLV.SelectedIndices.Count = 0 Then 'Means the user has clicked edit when NO server is selected in the ListView
            MsgBox("Please select a server from the list first.", MsgBoxStyle.Information, "Edit Server")
            Exit Sub
        End If
        If MsgBox("Are you sure you want to delete this server from the list?", MsgBoxStyle.OkCancel, "Delete server") = MsgBoxResult.Ok Then
            ' As in editing, the list and the combo box are trimmed by the ListView's selected
            ' index before the ListView item goes. That removal clears the selection, so it must
            ' come last.
            TileServerList.RemoveAt(ServersLV.SelectedIndices.Item(0))
            ServerCB.Items.RemoveAt(ServersLV.SelectedIndices.Item(0))
            ServersLV.Items.RemoveAt(ServersLV.SelectedIndices.Item(0))
            ' Removing the selected combo item leaves no selection. Selecting index 0 keeps
            ' ServerCB.SelectedItem usable by the download handlers.
            If ServerCB.SelectedItem = Nothing Then
                ServerCB.SelectedIndex = 0
            End If
            ServerListSaved = False 'as above
            TabControl1.TabPages("SettingsTab").Text = "Settings*"
        End If
    End Sub

    ''' <summary>
    ''' This is a Function so FormClosing can call it and learn whether the save worked. It returns
    ''' False when any step throws.
    ''' </summary>
    Private Function SaveB_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SaveB.Click
        Dim WorkingCorrectly As Boolean = True
        Dim TileWriter As FileStream = Nothing
        Try
            ' FileMode.Create truncates an existing file before serialising. An exception part-way
            ' through leaves a truncated file on disk.
            TileWriter = New FileStream(SettingsDir & "/TileServers.xml", FileMode.Create)
            'Serialize the list of details of tile servers to file and save:
            Dim ThisXMLSerializer As New XmlSerializer(TileServerList.GetType)
            ThisXMLSerializer.Serialize(TileWriter, TileServerList)
            ServerListSaved = True
            TabControl1.TabPages("SettingsTab").Text = "Settings"
        Catch ex As Exception
            MsgBox("The following error was encountered whilst trying to save the details to disk." & vbCrLf & "The settings have NOT been saved." & vbCrLf & vbCrLf & ex.Message, MsgBoxStyle.Critical, "Error")
            WorkingCorrectly = False
        Finally
            If TileWriter IsNot Nothing Then
                TileWriter.Close()
            End If
        End Try
        Return WorkingCorrectly
    End Function

#End Region

#Region "Server Change for Map"

    Private Sub ServerCB_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        For Each TheServer As TileServerClass In TileServerList
            ' sender.text is late-bound, so sender must be the ComboBox or an object with a Text
            ' member. Names are matched exactly, and the first match wins.
            If TheServer.Name = sender.text Then
                ' The server address has the OpenLayers placeholders appended directly, so it must
                ' end in "/". For example, an address ending "/tiles/" becomes
                ' ".../tiles/${z}/${x}/${y}.png".
                MapBrowser.Document.InvokeScript("switchmap", New [Object]() {TheServer.Address & "${z}/${x}/${y}.png"}) 'Add in parameters here using the new server address
                Exit Sub
            End If
        Next
    End Sub

    Private Sub ServersLV_DoubleClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ServersLV.DoubleClick
        Call EditServerB_Click(sender, e)
    End Sub


#End Region

#Region "Windows 7 taskbar"
    Private Sub UpdateTotalTileCount(ByVal TheInteger As Integer)
        TotalTileCount = TotalTileCount + TheInteger
        WindowsTaskbar.SetProgressValue(TotalTileDownloaded, TotalTileCount)
    End Sub

    Private Sub UpdateTotalTileDownloaded(ByVal TheInteger As Integer)
        TotalTileDownloaded = TotalTileDownloaded + TheInteger
        ' Completion is detected when the downloaded total catches up with the accumulated total.
        ' Both are then reset so the next job starts from zero. SetProgressValue(0, 1) shows an
        ' empty bar.
        If TotalTileDownloaded >= TotalTileCount Then 'just to make sure we don't do anything weird if they somehow become out of sync; also impliies the job is done
            TotalTileCount = 0
            TotalTileDownloaded = 0
            WindowsTaskbar.SetProgressValue(0, 1)
        Else
            WindowsTaskbar.SetProgressValue(TotalTileDownloaded, TotalTileCount)
        End If
    End Sub
#End Region

#Region "Errors tab"
    Private Sub UnTickAllCheckBox_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles UnTickAllCheckBox.CheckedChanged
        For Each TileInformation As ListViewItem In ErrorsListView.Items
            TileInformation.Checked = UnTickAllCheckBox.Checked
        Next
    End Sub

    Private Sub ToggleButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToggleButton.Click
        For Each TileInformation As ListViewItem In ErrorsListView.Items
            TileInformation.Checked = Not TileInformation.Checked
        Next
    End Sub

    Private Sub ClearButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ClearButton.Click
        ErrorsListView.Items.Clear()
    End Sub

    ''' <summary>
    ''' This is the retry hand-off protocol. "First" returns the first ticked file. "Success"
    ''' removes the ticked entry matching TextPassedIn and returns the next ticked one after it. Any
    ''' other command leaves that entry and returns the next ticked one. An empty string means there
    ''' is nothing more to process.
    ''' </summary>
    Private Function ExchangeErrorTileFilenames(ByVal TheCommand As String, ByVal TextPassedIn As String) As String
        'Handles requests for a file to be downloaded from the disk or the deletion of an item from the list on the UI thread
        'The errors listview does all the work
        If TheCommand = "First" Then
            For i As Integer = 0 To ErrorsListView.Items.Count - 1
                If ErrorsListView.Items(i).Checked = True Then
                    Return ErrorsListView.Items(i).Text
                End If
            Next
        End If
        'i.e. otherwise a new file is passed into the function to be processed and that there's nothing on the UI thread 
        'to do with it before it's deleted (from the UI thread, but it might also be just beginning to be downloaded in 
        'the other thread)
        Dim x As Integer
        For x = 0 To ErrorsListView.Items.Count - 1
            If ErrorsListView.Items(x).Checked = True And ErrorsListView.Items(x).Text = TextPassedIn Then
                Exit For
            End If
        Next
        ' x only reaches Count when no ticked entry matches TextPassedIn. This happens when the
        ' list is empty, and also when the entry was unticked or removed in the meantime.
        If x = ErrorsListView.Items.Count Then 'the search ended without result, i.e. the list is empty
            Return ""
        ElseIf TheCommand = "Success" Then 'If the file was downloaded OK, it needs to be deleted from the UI listview
            ' Removing the item shifts the next item into index x, so the search below starts at x
            ' without incrementing it.
            ErrorsListView.Items.RemoveAt(x)
        Else 'i.e. otherwise the file being passed in encountered an error during download and we must look for the NEXT file to pass back:
            x = x + 1
        End If
        While x < ErrorsListView.Items.Count
            If ErrorsListView.Items(x).Checked = True Then
                Return ErrorsListView.Items(x).Text
            Else
                x = x + 1
            End If
        End While
        'If no more files satisfying the criteria of being ticked and having not been processed are found, return a null string:
        Return ""
    End Function

    Private Function ReturnTileServerInstance(ByVal TheURL As String) As TileServerClass
        For Each TheServer In TileServerList
            ' The address is matched exactly and the first match is returned. The result is
            ' Nothing when no server has this address.
            If TheServer.Address = TheURL Then
                Return TheServer
            End If
        Next
        Return Nothing
    End Function

    Private Sub RetryButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RetryButton.Click
        'Sort the list so that the files are passed back for re-dowload in the order they appear in the list (sort alphabetically):
        ErrorsListView.Sort()
        'Create a new downloadingform window with this parent as the parent:
        Dim NewDownloadingForm As New DownloadingForm
        With NewDownloadingForm
            ' Only ticked entries are retried, so the count and the progress maximum use
            ' CheckedItems rather than Items.
            .TileCount = ErrorsListView.CheckedItems.Count 'this form only allows for the downloading of ticked files!
            .MyParent = Me
            If ErrorsListView.CheckedItems.Count = 1 Then
                .DownloadingL.Text = "Retrying 1 tile."
            Else
                .DownloadingL.Text = "Retrying " & ErrorsListView.CheckedItems.Count & " tiles."
            End If
            .ProgressBar1.Maximum = ErrorsListView.CheckedItems.Count 'note that this sets the maximum of the progress bar to the number of ticked items only
            .Windows7 = Windows7
            .DownloadUpdate = DownloadingForm.Mode.Errors
            ' Retries get the root download folder rather than a per-server subfolder.
            .LocalDirectory = DirectoryTB.Text
        End With

        Call UpdateTotalTileCount(ErrorsListView.CheckedItems.Count)

        NewDownloadingForm.Show()
    End Sub

    Private Sub SaveErrorsButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SaveErrorsButton.Click
        If ErrorsListView.Items.Count > 0 Then
            Dim FileStream1 As FileStream = Nothing
            Dim StreamWriter1 As StreamWriter = Nothing
            Try
                ' SettingsDir is concatenated without a separator here, so it must end with one
                ' for the file to land inside it.
                FileStream1 = New FileStream(SettingsDir & "ErrorsList.txt", FileMode.Create)
                StreamWriter1 = New StreamWriter(FileStream1)
                'write the details of the items in the list to file;
                For Each TileInformation As ListViewItem In ErrorsListView.Items
                    ' The file holds one tab-separated "path<TAB>error" line per entry, ticked or
                    ' not. Tick states are not stored. An empty list writes nothing and leaves any
                    ' earlier file untouched.
                    StreamWriter1.WriteLine(TileInformation.Text & vbTab & TileInformation.SubItems(1).Text)
                Next
                FeedbackTB.AppendText("Error list saved" & vbCrLf)
            Catch ex As Exception
                MsgBox("The following error was encountered whilst trying to save the details to disk." & vbCrLf & vbCrLf & ex.Message, MsgBoxStyle.Critical, "Error")
            Finally
                If StreamWriter1 IsNot Nothing Then
                    StreamWriter1.Close()
                End If
                If FileStream1 IsNot Nothing Then
                    FileStream1.Close()
                End If
            End Try
        End If
    End Sub

    Private Sub LoadErrorsButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LoadErrorsButton.Click
        If My.Computer.FileSystem.FileExists(SettingsDir & "ErrorsList.txt") Then
            ErrorsListView.Items.Clear() ' first remove any items from the list before loading a list from file
            Dim FileStream1 As FileStream = Nothing
            Dim StreamReader1 As StreamReader = Nothing
            Try
                Dim ReadFromTextFile(2) As String
                FileStream1 = New FileStream(SettingsDir & "ErrorsList.txt", FileMode.Open)
                StreamReader1 = New StreamReader(FileStream1)
                Dim LineFromFile As String = StreamReader1.ReadLine
                'Loop through the text file until an empty line is found:
                While LineFromFile <> ""
                    ReadFromTextFile = LineFromFile.Split(vbTab)
                    Dim NewErrorsListViewItem As New ListViewItem(ReadFromTextFile(0))
                    NewErrorsListViewItem.SubItems.Add(ReadFromTextFile(1))
                    NewErrorsListViewItem.Checked = True
                    ErrorsListView.Items.Add(NewErrorsListViewItem)
                    LineFromFile = StreamReader1.ReadLine
                End While
            Catch ex As Exception
                MsgBox("There was a problem reading the text file:" & vbCrLf & vbCrLf & ex.Message, MsgBoxStyle.Exclamation, "Error")
            Finally
                If StreamReader1 IsNot Nothing Then
                    StreamReader1.Close()
                End If
                If FileStream1 IsNot Nothing Then
                    FileStream1.Close()
                End If
            End Try
        Else
            FeedbackTB.AppendText("Can't load errors - file not found" & vbCrLf)
        End If
    End Sub

#End Region

#Region "About and version-checking code"

    Private Sub UpdateVersionLabel(ByVal VersionString As String)
        'A sub-routine for receiving data from other threads:
        LatestVersionLabel.Text = VersionString
    End Sub

    Private Sub ActivateCheckNowButton()
        'This procedure is required to re-activate the check now button on the UI after disabling it as a callback
        CheckNowButton.Enabled = True
    End Sub

    Private Sub AboutRichTextBox_LinkClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.LinkClickedEventArgs) Handles AboutRichTextBox.LinkClicked
        ' This opens the link with the system's default handler for that kind of link. On Unix,
        ' where Mono hands no link to one, xdg-open is started with the link.
        If Environment.OSVersion.Platform = PlatformID.Unix Then
            System.Diagnostics.Process.Start("xdg-open", e.LinkText)
        Else
            System.Diagnostics.Process.Start(e.LinkText)
        End If
    End Sub

    Private Sub CheckNowButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckNowButton.Click
        LatestVersionLabel.Text = "Checking.."
        ' The button stays disabled until the check's thread ends and enables it again, so only
        ' one check runs at a time.
        CheckNowButton.Enabled = False
        VersionCheck = New VersionCheckContainer(Me)
        SecondThread = New Threading.Thread(AddressOf VersionCheck.CheckVersion)
        SecondThread.Name = "CheckVersionManual"
        SecondThread.Start()
    End Sub
#End Region


End Class
