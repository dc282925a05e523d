Imports System.Runtime.ExceptionServices
Imports System.Xml.Serialization

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Runs each test's form work on a thread of its own, pumping its messages, with the user's folders
''' moved to a fresh temporary folder before the first form is made.
''' </summary>
Friend Module Ui
    Friend ReadOnly Home As String = MakeHome()
    Friend ReadOnly SettingsDir As String = Home & "/config/TileDownloader/"

    ''' <summary>The stand-in tile server, run in this process on a free loopback port.</summary>
    Friend ReadOnly TileServerAddress As String = StartTileServer()

    Private Function StartTileServer() As String
        Dim FreePort As New Net.Sockets.TcpListener(Net.IPAddress.Loopback, 0)
        FreePort.Start()
        Dim Port As String = CType(FreePort.LocalEndpoint, Net.IPEndPoint).Port
        FreePort.Stop()
        Call New Threading.Thread(Sub() TileServer.TileServerProgram.Main({Port})) With {.IsBackground = True}.Start()
        For Attempt As Integer = 1 To 100
            Try
                Using Client As New Net.Sockets.TcpClient("127.0.0.1", Port)
                    Exit For
                End Using
            Catch ex As Net.Sockets.SocketException
                Threading.Thread.Sleep(50)
            End Try
        Next
        Return "http://127.0.0.1:" & Port & "/"
    End Function

    Private Function MakeHome() As String
        Dim Folder As String = Path.Combine(Path.GetTempPath(), "TileDownloaderTests" & Guid.NewGuid.ToString("N"))
        Environment.SetEnvironmentVariable("XDG_CONFIG_HOME", Folder & "/config")
        Environment.SetEnvironmentVariable("XDG_DATA_HOME", Folder & "/data")
        Return Folder
    End Function

    Friend ReadOnly Property Settings As TileDownloader.My.MySettings
        Get
            Return TileDownloader.My.MySettings.Default
        End Get
    End Property

    ''' <summary>Runs Body on a new STA thread, closes what it left open and rethrows what it threw.</summary>
    Sub Run(Body As Action)
        Dim Failure As Exception = Nothing
        Dim Worker As New Threading.Thread(
            Sub()
                Try
                    Body()
                Catch ex As Exception
                    Failure = ex
                End Try
                For Each Leftover As Form In Application.OpenForms.Cast(Of Form).ToList
                    Leftover.Dispose()
                Next
            End Sub)
        Worker.SetApartmentState(Threading.ApartmentState.STA)
        Worker.Start()
        If Not Worker.Join(90000) Then Throw New TimeoutException("The test's thread did not end")
        If Failure IsNot Nothing Then ExceptionDispatchInfo.Capture(Failure).Throw()
    End Sub

    Sub Pump(Done As Func(Of Boolean), Optional Seconds As Integer = 30)
        Dim Deadline As Date = Now.AddSeconds(Seconds)
        While Not Done()
            If Now > Deadline Then Throw New TimeoutException("Waited " & Seconds & " s")
            Application.DoEvents()
            Threading.Thread.Sleep(10)
        End While
    End Sub

    Function Server(Name As String, Address As String, Optional Pause As Integer = 0, Optional Every As Integer = 0) As TileServerClass
        Return New TileServerClass With {.Name = Name, .Address = Address, .Pause = Pause, .Every = Every}
    End Function

    ''' <summary>Empties the settings folder and My.Settings, then writes TileServers.xml when servers are given.</summary>
    Sub Reset(ParamArray Servers As TileServerClass())
        For Each Folder As String In {SettingsDir, Home & "/tiles"}
            If Directory.Exists(Folder) Then Directory.Delete(Folder, True)
        Next
        Directory.CreateDirectory(SettingsDir)
        With Settings
            .Directory = ""
            .Server = ""
            .MapCenterLon = ""
            .MapCenterLat = ""
            .MapZoom = ""
            .CheckForUpdates = "False"
        End With
        If Servers.Length > 0 Then
            Using Stream As New FileStream(SettingsDir & "TileServers.xml", FileMode.Create)
                Call New XmlSerializer(GetType(List(Of TileServerClass))).Serialize(Stream, Servers.ToList)
            End Using
        End If
    End Sub

    ''' <summary>Shows a new Form1 as the program does, and waits for its Shown handler.</summary>
    Function StartForm1() As Form1
        Dim Main As New Form1
        Main.Show()
        Pump(Function() Main.ServerCB.SelectedIndex >= 0)
        Return Main
    End Function

    ''' <summary>Types a tile range into the X-Y tab, a box at a time, as a user would.</summary>
    Sub EnterRange(Main As Form1, MinX As Integer, MaxX As Integer, MinY As Integer, MaxY As Integer)
        Main.TabControl1.SelectedTab = Main.XYTab
        For Each Entry As Tuple(Of TextBox, Integer) In {Tuple.Create(Main.MinXTB, MinX), Tuple.Create(Main.MaxXTB, MaxX), Tuple.Create(Main.MinYTB, MinY), Tuple.Create(Main.MaxYTB, MaxY)}
            Entry.Item1.Focus()
            Entry.Item1.Text = Entry.Item2
            Application.DoEvents()
        Next
        Main.DirectoryTB.Focus()
        Application.DoEvents()
    End Sub

    ''' <summary>Clicks a button on a tab page, with that tab shown.</summary>
    Sub Click(TabButton As Button)
        Dim Tab As TabPage = TabButton.Parent
        CType(Tab.Parent, TabControl).SelectedTab = Tab
        TabButton.PerformClick()
    End Sub

    ''' <summary>Clicks a tab's button that opens a DownloadingForm, and pumps messages until that form closes.</summary>
    Function RunJob(Start As Button, Optional Watch As Action(Of DownloadingForm) = Nothing) As DownloadingForm
        Click(Start)
        Dim Job As DownloadingForm = Application.OpenForms.OfType(Of DownloadingForm).Last
        If Watch IsNot Nothing Then Watch(Job)
        Pump(Function() Job.IsDisposed, 60)
        Return Job
    End Function

    ''' <summary>The tiles under the download folder's server folder, as "z/x/y.png".</summary>
    Function TileFiles(ServerName As String) As String()
        Dim Folder As String = Home & "/tiles/" & ServerName & "/"
        If Not Directory.Exists(Folder) Then Return {}
        Return Directory.GetFiles(Folder, "*", SearchOption.AllDirectories).Select(Function(File) File.Substring(Folder.Length)).OrderBy(Function(Name) Name).ToArray
    End Function

    ''' <summary>Form1's running taskbar totals: tiles to do and tiles done.</summary>
    Function Totals(Main As Form1) As Integer()
        Return {"TotalTileCount", "TotalTileDownloaded"}.Select(Function(Name) CInt(GetType(Form1).GetField(Name, Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(Main))).ToArray
    End Function

    Function ItemTexts(List As ListView) As String()
        Return List.Items.Cast(Of ListViewItem).Select(Function(Item) Item.Text).ToArray
    End Function

    ''' <summary>
    ''' Answers modal dialogs in turn: each step waits until the newest open modal dialog has the
    ''' step's title, runs Fill on it (when given) and clicks the button with the step's text.
    ''' </summary>
    Sub Answer(ParamArray Steps As (Title As String, ButtonText As String, Fill As Action(Of Form))())
        Dim Pending As New Queue(Of (Title As String, ButtonText As String, Fill As Action(Of Form)))(Steps)
        Dim Poll As New Timer With {.Interval = 50}
        AddHandler Poll.Tick,
            Sub()
                Dim Dialog As Form = Application.OpenForms.Cast(Of Form).LastOrDefault(Function(Open) Open.Modal AndAlso Open.Visible)
                If Pending.Count = 0 OrElse Dialog Is Nothing OrElse Dialog.Text <> Pending.Peek.Title Then Exit Sub
                Dim Current = Pending.Dequeue
                If Pending.Count = 0 Then Poll.Dispose()
                If Current.Fill IsNot Nothing Then Current.Fill(Dialog)
                'Clicked after this tick, so that a dialog that the click opens gets its ticks
                Dialog.BeginInvoke(New Action(AddressOf FindButton(Dialog, Current.ButtonText).PerformClick))
            End Sub
        Poll.Start()
    End Sub

    Private Function FindButton(Parent As Control, ButtonText As String) As Button
        For Each Child As Control In Parent.Controls
            If TypeOf Child Is Button AndAlso Child.Text.Replace("&", "") = ButtonText Then Return Child
            Dim Inner As Button = FindButton(Child, ButtonText)
            If Inner IsNot Nothing Then Return Inner
        Next
        Return Nothing
    End Function
End Module
