''' <summary>
''' Checks the errors list on Form1: ticking, toggling, clearing, saving and loading it, and the
''' exchanger through which a retry takes its tiles. StartWithErrors builds a fresh form and fills
''' the list, with each entry made of the server address plus a tile name and the message Timed out.
''' Ticks reads back each entry's tick in list order.
''' </summary>
Public Class ErrorsTests
    Private Function StartWithErrors(ParamArray Tiles As String()) As Form1
        Reset(Server("Local", TileServerAddress))
        Dim Main As Form1 = StartForm1()
        Main.DirectoryTB.Text = Home & "/tiles"
        For Each Tile As String In Tiles
            ' The updater is run through Invoke, on the form's own thread.
            Main.Invoke(Main.ErrorListViewUpdater, {TileServerAddress & Tile, "Timed out"})
        Next
        Return Main
    End Function

    Private Function Ticks(Main As Form1) As Boolean()
        Return Main.ErrorsListView.Items.Cast(Of ListViewItem).Select(Function(Item) Item.Checked).ToArray
    End Function

    <Fact>
    Sub TickAllToggleAndClearAndRetryCountsTheTickedOnly()
        Run(Sub()
                Dim Main As Form1 = StartWithErrors("5/1/1.png", "5/1/2.png", "5/1/3.png")
                Main.UnTickAllCheckBox.Checked = False
                Assert.Equal({False, False, False}, Ticks(Main))
                Main.UnTickAllCheckBox.Checked = True
                Assert.Equal({True, True, True}, Ticks(Main))
                Main.ErrorsListView.Items(0).Checked = False
                ' Toggle flips each tick, so False, True, True becomes True, False, False.
                Click(Main.ToggleButton)
                Assert.Equal({True, False, False}, Ticks(Main))
                Dim Retrying As String = ""
                ' Only the one ticked entry is retried, and only its tile is written.
                RunJob(Main.RetryButton, Sub(Job) Retrying = Job.DownloadingL.Text)
                Assert.Equal("Retrying 1 tile.", Retrying)
                Assert.Equal({"5/1/1.png"}, TileFiles("Local"))
                Click(Main.ClearButton)
                Assert.Empty(Main.ErrorsListView.Items)
            End Sub)
    End Sub

    <Fact>
    Sub SavedErrorsLoadBackTicked()
        Run(Sub()
                Dim Main As Form1 = StartWithErrors("5/1/1.png", "5/1/2.png")
                Main.ErrorsListView.Items(1).Checked = False
                Click(Main.SaveErrorsButton)
                ' The file holds every entry, ticked or not, each as its address, a tab and its
                ' message.
                Assert.Equal({TileServerAddress & "5/1/1.png" & vbTab & "Timed out", TileServerAddress & "5/1/2.png" & vbTab & "Timed out"}, File.ReadAllLines(Main.SettingsDir & "ErrorsList.txt"))
                Click(Main.ClearButton)
                Click(Main.LoadErrorsButton)
                Assert.Equal({TileServerAddress & "5/1/1.png", TileServerAddress & "5/1/2.png"}, ItemTexts(Main.ErrorsListView))
                Assert.Equal("Timed out", Main.ErrorsListView.Items(1).SubItems(1).Text)
                ' Loading brings both entries back ticked, even though the second one was unticked
                ' when it was saved.
                Assert.Equal({True, True}, Ticks(Main))
            End Sub)
    End Sub

    <Fact>
    Sub LoadingWithoutASavedListSaysSoAndKeepsTheList()
        Run(Sub()
                Dim Main As Form1 = StartWithErrors("5/1/1.png")
                Click(Main.LoadErrorsButton)
                Assert.EndsWith("Can't load errors - file not found" & vbCrLf, Main.FeedbackTB.Text)
                Assert.Equal({TileServerAddress & "5/1/1.png"}, ItemTexts(Main.ErrorsListView))
            End Sub)
    End Sub

    <Fact>
    Sub TheRetryHandOffGivesTheTickedEntriesInTurn()
        Run(Sub()
                Dim Main As Form1 = StartWithErrors("A", "B", "C", "D")
                Main.ErrorsListView.Items(1).Checked = False
                Dim Exchange As Form1.StringPasser = Main.ErrorTileFilenamesExchanger
                ' First hands over the first ticked entry, A.
                Assert.Equal(TileServerAddress & "A", Exchange("First", ""))
                ' Success with A drops A from the list and hands over the next ticked entry, C,
                ' passing over the unticked B.
                Assert.Equal(TileServerAddress & "C", Exchange("Success", TileServerAddress & "A"))
                Assert.Equal({"B", "C", "D"}, ItemTexts(Main.ErrorsListView).Select(Function(Text) Text.Last.ToString))
                ' Failed with C keeps C and moves on to D; after D, Failed gets an empty string,
                ' and B, C and D remain.
                Assert.Equal(TileServerAddress & "D", Exchange("Failed", TileServerAddress & "C"))
                Assert.Equal("", Exchange("Failed", TileServerAddress & "D"))
                Assert.Equal(3, Main.ErrorsListView.Items.Count)
            End Sub)
    End Sub
End Class
