Public Class DownloadTests
    Private Function StartWithTileServer(Optional Pause As Integer = 0, Optional Every As Integer = 0) As Form1
        ' Pause and Every go into the single server entry Local, and TileFiles("Local") then lists
        ' what was written for it.
        Reset(Server("Local", TileServerAddress, Pause, Every))
        Dim Main As Form1 = StartForm1()
        Main.DirectoryTB.Text = Home & "/tiles"
        Return Main
    End Function

    <Fact>
    Sub XYDownloadFetchesTheRangeThenSkipsTilesRenderedBeforeTheLocalCopy()
        Run(Sub()
                Dim Main As Form1 = StartWithTileServer()
                ' Columns 3 to 4 and rows 7 to 8, at the zoom the files show (5), give 2 x 2 = 4
                ' tiles.
                EnterRange(Main, 3, 4, 7, 8)
                Assert.Equal("4 tiles to download", Main.TileCountL.Text)
                RunJob(Main.DownloadB)
                Assert.Equal({"5/3/7.png", "5/3/8.png", "5/4/7.png", "5/4/8.png"}, TileFiles("Local"))
                Assert.EndsWith("Download complete. 4 tiles updated, 0 tiles skipped." & vbCrLf, Main.FeedbackTB.Text)
                Assert.Equal({0, 0}, Totals(Main))
                ' Each local copy was written after the server first drew its tile, and the server
                ' keeps that first time, so this second run skips all four.
                RunJob(Main.DownloadB)
                Assert.EndsWith("Download complete. 0 tiles updated, 4 tiles skipped." & vbCrLf, Main.FeedbackTB.Text)
            End Sub)
    End Sub

    <Fact>
    Sub ATileOutsideTheServersRangeLandsInTheErrorsList()
        Run(Sub()
                Dim Main As Form1 = StartWithTileServer()
                ' At zoom 5 the server only takes x below 2^5 = 32, so 5/31/0.png is fetched while
                ' 5/32/0.png gets 404.
                EnterRange(Main, 31, 32, 0, 0)
                RunJob(Main.DownloadB)
                Assert.Equal({"5/31/0.png"}, TileFiles("Local"))
                Dim Entry As ListViewItem = Main.ErrorsListView.Items.Cast(Of ListViewItem).Single
                Assert.Equal(TileServerAddress & "5/32/0.png", Entry.Text)
                Assert.Contains("404", Entry.SubItems(1).Text)
                ' A new error entry comes in ticked, ready for Retry.
                Assert.True(Entry.Checked)
            End Sub)
    End Sub

    <Fact>
    Sub PausesComeAsTheEveryRuleSays()
        Run(Sub()
                Dim Main As Form1 = StartWithTileServer(Pause:=1, Every:=1)
                ' Columns 10 to 12 of row 0 are three tiles, so the progress bar stands at 0, 1
                ' and 2 as each tile begins, and pauses are seen only at 1 and 2.
                EnterRange(Main, 10, 12, 0, 0)
                Dim PausedAtStep As New List(Of Integer)
                Dim Job As DownloadingForm = RunJob(Main.DownloadB, Sub(Shown) AddHandler Shown.PauseL.VisibleChanged, Sub() If Shown.PauseL.Visible Then PausedAtStep.Add(Shown.ProgressBar1.Value))
                'Every 1: the first tile goes straight on, then each later tile pauses before its step
                Assert.Equal({1, 2}, PausedAtStep)
                Assert.Equal("Pause for 1 seconds", Job.PauseL.Text)
            End Sub)
    End Sub

    <Fact>
    Sub LatLonDownloadFetchesTheBoxDrawnOnTheMap()
        Run(Sub()
                Dim Main As Form1 = StartWithTileServer()
                'What the page script writes on window.external for a shift-drag box
                Main.MinLon = -Main.MaxExtent / 2 + 1000
                ' The box runs 1000 to 1500000 past -MaxExtent / 2 in lon and 1000 to 1000000 in
                ' lat; the asserted files show it falls in row 15, columns 8 and 9.
                Main.MaxLon = -Main.MaxExtent / 2 + 1500000
                Main.MinLat = 1000
                Main.MaxLat = 1000000
                Main.ZoomLevelsCLB.SetItemChecked(0, True)
                Main.UpdateTileCountSlippy()
                Assert.Equal("2 tiles to download", Main.NoOfTilesL.Text)
                Assert.True(Main.DownloadSlippyB.Enabled)
                RunJob(Main.DownloadSlippyB)
                Assert.Equal({"5/8/15.png", "5/9/15.png"}, TileFiles("Local"))
                Assert.EndsWith("Download complete. 2 tiles updated, 0 tiles skipped." & vbCrLf, Main.FeedbackTB.Text)
            End Sub)
    End Sub

    <Fact>
    Sub UpdateAllSkipsNewerLocalCopiesAndFetchesOlderOnes()
        Run(Sub()
                Dim Main As Form1 = StartWithTileServer()
                Main.DirectoryTB.Text = ""
                ' With an empty folder name the click only raises an Error message, and no
                ' DownloadingForm opens.
                Answer(("Error", "OK", Nothing))
                Click(Main.UpdateB)
                Assert.Empty(Application.OpenForms.OfType(Of DownloadingForm))
                'Nothing downloaded yet: the folder does not exist, so there is nothing to update
                Main.DirectoryTB.Text = Home & "/tiles"
                RunJob(Main.UpdateB)
                Assert.EndsWith("Update complete. 0 tiles updated, 0 tiles skipped." & vbCrLf, Main.FeedbackTB.Text)

                EnterRange(Main, 20, 20, 20, 21)
                RunJob(Main.DownloadB)
                Dim OldCopy As String = Home & "/tiles/Local/5/20/21.png"
                ' Backdating one copy by an hour makes it older than the server's first draw of
                ' that tile, so Update All fetches it and skips the newer copy.
                File.SetLastWriteTimeUtc(OldCopy, Date.UtcNow.AddHours(-1))
                Main.TileServerList(0).Pause = 1
                Main.TileServerList(0).Every = 1
                Dim Paused As Boolean = False
                RunJob(Main.UpdateB, Sub(Job) AddHandler Job.PauseL.VisibleChanged, Sub() Paused = Paused Or Job.PauseL.Visible)
                Assert.EndsWith("Update complete. 1 tile updated, 1 tile skipped." & vbCrLf, Main.FeedbackTB.Text)
                Assert.True(File.GetLastWriteTimeUtc(OldCopy) > Date.UtcNow.AddMinutes(-1))
                'Every 1: the first fetched tile does not pause
                Assert.False(Paused)
            End Sub)
    End Sub

    <Fact>
    Sub CancelStopsTheJobAndHandsTheUndoneTilesToTheTaskbarTotal()
        Run(Sub()
                Dim Main As Form1 = StartWithTileServer(Pause:=1)
                EnterRange(Main, 24, 25, 24, 25)
                ' The job is started with PerformClick and then found among the open forms, so the
                ' test keeps control while the job runs.
                Main.DownloadB.PerformClick()
                Dim Job As DownloadingForm = Application.OpenForms.OfType(Of DownloadingForm).Single
                ' The cancel comes once at least one tile is done, before all four tiles of the 2
                ' x 2 range are in.
                Pump(Function() Job.TilesDone >= 1)
                Job.CancelB.PerformClick()
                Assert.True(Job.IsDisposed)
                Assert.EndsWith("Downloading Cancelled" & vbCrLf, Main.FeedbackTB.Text)
                Assert.Equal({0, 0}, Totals(Main))
                Dim Fetched As Integer = TileFiles("Local").Length
                ' A file count that stays the same over 1.5 more seconds shows no tile is written
                ' after the cancel, and 1 to 3 files shows the job stopped early.
                Dim Later As Date = Now.AddSeconds(1.5)
                Pump(Function() Now > Later)
                Assert.Equal(Fetched, TileFiles("Local").Length)
                Assert.InRange(Fetched, 1, 3)
            End Sub)
    End Sub

    <Fact>
    Sub AfterUpdateAllTheXYDownloadCountsItsRange()
        Run(Sub()
                Dim Main As Form1 = StartWithTileServer()
                EnterRange(Main, 28, 28, 28, 28)
                RunJob(Main.DownloadB)
                Assert.Equal({"5/28/28.png"}, TileFiles("Local"))
                ' The range grows to columns 28 to 29 of row 28, two tiles, while only 5/28/28.png
                ' is on disk.
                EnterRange(Main, 28, 29, 28, 28)
                RunJob(Main.UpdateB)
                Assert.Equal({0, 0}, Totals(Main))
                Dim Shown As String = ""
                ' These are read while the download runs, so the label, the bar maximum and the
                ' first total must all show this range's 2.
                RunJob(Main.DownloadB, Sub(Job) Shown = Job.DownloadingL.Text & " " & Job.ProgressBar1.Maximum & " " & Totals(Main)(0))
                Assert.Equal("Downloading 2 tiles. 2 2", Shown)
                Assert.Equal({0, 0}, Totals(Main))
            End Sub)
    End Sub

    <Fact>
    Sub RetryFetchesTheTickedTilesAndGoesOnPastOneThatFails()
        Run(Sub()
                Dim Main As Form1 = StartWithTileServer()
                'A file where the first tile's folder must go makes that tile fail
                Directory.CreateDirectory(Home & "/tiles/Local/5")
                ' Tile 5/1/1.png needs a folder Local/5/1, which this empty file blocks, so that
                ' tile fails while 5/2/2.png is written.
                File.WriteAllText(Home & "/tiles/Local/5/1", "")
                Main.Invoke(Main.ErrorListViewUpdater, {TileServerAddress & "5/1/1.png", "Failed before"})
                Main.Invoke(Main.ErrorListViewUpdater, {TileServerAddress & "5/2/2.png", "Failed before"})
                RunJob(Main.RetryButton)
                ' Only the failed tile stays in the list, and the fetched one is taken out.
                Assert.Equal({TileServerAddress & "5/1/1.png"}, ItemTexts(Main.ErrorsListView))
                Assert.Equal({"5/1", "5/2/2.png"}, TileFiles("Local"))
                Assert.EndsWith("Download complete. 1 tile updated." & vbCrLf, Main.FeedbackTB.Text)
            End Sub)
    End Sub
End Class
