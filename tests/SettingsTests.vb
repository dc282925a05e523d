''' <summary>
''' Drives the server list on the Settings tab, where the list view, Form1.TileServerList and the
''' server combo box must stay in step. It also covers the close prompt, the update check, the about
''' link and the updater download. For each dialog a click raises, Answer is given a tuple of its
''' title, a button and, for the server dialog, an action from Fill. Rows and Names print a list
''' view and a server list in one layout, so the two compare directly. SavedNames reads the written
''' TileServers.xml back in that same layout.
''' </summary>
Public Class SettingsTests
    ''' <summary>
    ''' Returns an action that casts the shown dialog to AddEditServer and sets all four of its
    ''' fields. Pause and Every default to 0, which matches the 0 0 of servers entered without them.
    ''' </summary>
    Private Function Fill(Name As String, Address As String, Optional Pause As Integer = 0, Optional Every As Integer = 0) As Action(Of Form)
        Return Sub(Dialog)
                   With CType(Dialog, AddEditServer)
                       .NameTB.Text = Name
                       .AddressTB.Text = Address
                       .PauseNUD.Value = Pause
                       .EveryNUD.Value = Every
                   End With
               End Sub
    End Function

    Private Function Rows(Main As Form1) As String()
        ' Gives one string per row: its subitem texts (name, address, pause and every) joined by
        ' spaces.
        Return Main.ServersLV.Items.Cast(Of ListViewItem).Select(Function(Item) String.Join(" ", Item.SubItems.Cast(Of ListViewItem.ListViewSubItem).Select(Function(SubItem) SubItem.Text))).ToArray
    End Function

    Private Function Names(Servers As List(Of TileServerClass)) As String()
        ' Uses the same layout as Rows, in list order, so the two results can be compared with
        ' Assert.Equal.
        Return Servers.Select(Function(Listed) Listed.Name & " " & Listed.Address & " " & Listed.Pause & " " & Listed.Every).ToArray
    End Function

    ''' <summary>The servers in the saved TileServers.xml, as Names gives them.</summary>
    Private Function SavedNames() As String()
        ' Opens the file on disk, so the result is the order and the values that were written, not
        ' the in-memory list.
        Using Stream As New FileStream(SettingsDir & "TileServers.xml", FileMode.Open)
            Return Names(New Xml.Serialization.XmlSerializer(GetType(List(Of TileServerClass))).Deserialize(Stream))
        End Using
    End Function

    Private Sub SelectServer(Main As Form1, Name As String)
        Main.TabControl1.SelectedTab = Main.SettingsTab
        ' Single throws unless exactly one row has this name, compared with case kept.
        Main.ServersLV.Items.Cast(Of ListViewItem).Single(Function(Item) Item.Text = Name).Selected = True
    End Sub

    <Fact>
    Sub AddServerRefusesABadEntryThenAddsAGoodOneInNameOrder()
        Run(Sub()
                Reset(Server("Beta", "http://beta.test/"))
                Dim Main As Form1 = StartForm1()
                ' Within the one click below, an empty name and then an address without a scheme
                ' each bring an Error, and only the third, complete entry is taken.
                Answer(("Add a new tile server", "OK", Fill("", "http://alpha.test")), ("Error", "OK", Nothing),
                       ("Add a new tile server", "OK", Fill("Alpha", "alpha.test")), ("Error", "OK", Nothing),
                       ("Add a new tile server", "OK", Fill("Alpha", "http://alpha.test", 2, 3)))
                Click(Main.AddServerB)
                ' Alpha goes in before Beta, and the address gains a trailing slash.
                Assert.Equal({"Alpha http://alpha.test/ 2 3", "Beta http://beta.test/ 0 0"}, Rows(Main))
                Assert.Equal(Rows(Main), Names(Main.TileServerList))
                Assert.Equal({"Alpha", "Beta"}, Main.ServerCB.Items.Cast(Of String))
                ' The asterisk marks a list that has not been saved.
                Assert.Equal("Settings*", Main.SettingsTab.Text)
            End Sub)
    End Sub

    <Fact>
    Sub EditAndDeleteKeepTheListsInStepAndSaveListIsLoadedOnTheNextStart()
        Run(Sub()
                Reset(Server("Alpha", "http://alpha.test/"), Server("Beta", "http://beta.test/"), Server("Gamma", "http://gamma.test/"))
                Dim Main As Form1 = StartForm1()
                Main.TabControl1.SelectedTab = Main.SettingsTab
                Main.ServersLV.Items(0).Selected = True
                Answer(("Edit the tile server details", "OK", Fill("Delta", "http://delta.test", 4, 5)))
                Click(Main.EditServerB)
                ' Renaming Alpha to Delta moves it between Beta and Gamma, in the list view, the
                ' server list and the combo box alike.
                Assert.Equal({"Beta http://beta.test/ 0 0", "Delta http://delta.test/ 4 5", "Gamma http://gamma.test/ 0 0"}, Rows(Main))
                Assert.Equal(Rows(Main), Names(Main.TileServerList))
                Assert.Equal({"Beta", "Delta", "Gamma"}, Main.ServerCB.Items.Cast(Of String))

                ' Row 0 is now Beta, so Beta is the server deleted.
                Main.ServersLV.Items(0).Selected = True
                Answer(("Delete server", "OK", Nothing))
                Click(Main.DeleteServerB)
                Assert.Equal({"Delta http://delta.test/ 4 5", "Gamma http://gamma.test/ 0 0"}, Rows(Main))
                Assert.Equal(Rows(Main), Names(Main.TileServerList))
                Assert.Equal({"Delta", "Gamma"}, Main.ServerCB.Items.Cast(Of String))
                Assert.Equal("Settings*", Main.SettingsTab.Text)

                Click(Main.SaveB)
                ' Saving clears the asterisk, and the next start shows the two saved servers with
                ' the tab unmarked.
                Assert.Equal("Settings", Main.SettingsTab.Text)
                Main.Close()
                Dim Second As Form1 = StartForm1()
                Assert.Equal({"Delta http://delta.test/ 4 5", "Gamma http://gamma.test/ 0 0"}, Rows(Second))
                Assert.Equal("Settings", Second.SettingsTab.Text)
            End Sub)
    End Sub

    <Fact>
    Sub EditAndDeleteChangeTheChosenServerWhenNamesDifferInCase()
        Run(Sub()
                'The order that an ordinal sort saved: capitals before small letters
                Reset(Server("OSM mirror", "http://mirror.test/"), Server("OpenStreetMap", "http://osm.test/", 1))
                Dim Main As Form1 = StartForm1()
                SelectServer(Main, "OpenStreetMap")
                Answer(("Edit the tile server details", "OK", Fill("OpenStreetMap", "http://osm.test/", 3)))
                Click(Main.EditServerB)
                Click(Main.SaveB)
                ' Ordered ignoring case, OpenStreetMap comes before OSM mirror since p sorts
                ' before s. The edit reached the server selected by name, which now has pause 3.
                Assert.Equal({"OpenStreetMap http://osm.test/ 3 0", "OSM mirror http://mirror.test/ 0 0"}, SavedNames())

                SelectServer(Main, "OSM mirror")
                Answer(("Delete server", "OK", Nothing))
                Click(Main.DeleteServerB)
                Click(Main.SaveB)
                ' Deleting OSM mirror leaves only OpenStreetMap, still with its edited pause of 3.
                Assert.Equal({"OpenStreetMap http://osm.test/ 3 0"}, SavedNames())
            End Sub)
    End Sub

    <Fact>
    Sub TheLastServerCannotBeDeleted()
        Run(Sub()
                Reset()
                Dim Main As Form1 = StartForm1()
                Main.TabControl1.SelectedTab = Main.SettingsTab
                Main.ServersLV.Items(0).Selected = True
                Answer(("Error", "OK", Nothing))
                Click(Main.DeleteServerB)
                ' As asserted, the list then holds only OpenStreetMap, and deleting it is refused
                ' with an Error.
                Assert.Equal({"OpenStreetMap"}, ItemTexts(Main.ServersLV))
                ' The refused delete leaves the tab unmarked.
                Assert.Equal("Settings", Main.SettingsTab.Text)
            End Sub)
    End Sub

    <Fact>
    Sub ClosingWithAnUnsavedListAsks()
        Run(Sub()
                Reset(Server("Alpha", "http://alpha.test/"), Server("Beta", "http://beta.test/"))
                Dim Saved As String = File.ReadAllText(SettingsDir & "TileServers.xml")
                Dim Main As Form1 = StartForm1()
                Main.TabControl1.SelectedTab = Main.SettingsTab
                Main.ServersLV.Items(1).Selected = True
                Answer(("Delete server", "OK", Nothing))
                Click(Main.DeleteServerB)

                Answer(("Save details", "Cancel", Nothing))
                Main.Close()
                ' Cancel at the prompt keeps the form open.
                Assert.False(Main.IsDisposed)

                'A folder where the list must go makes the save fail
                File.Delete(SettingsDir & "TileServers.xml")
                Directory.CreateDirectory(SettingsDir & "TileServers.xml")
                Answer(("Save details", "Yes", Nothing), ("Error", "OK", Nothing))
                Main.Close()
                ' Yes, with a save that fails, shows an Error and still keeps the form open.
                Assert.False(Main.IsDisposed)
                Directory.Delete(SettingsDir & "TileServers.xml")
                File.WriteAllText(SettingsDir & "TileServers.xml", Saved)

                Answer(("Save details", "No", Nothing))
                Main.Close()
                Assert.True(Main.IsDisposed)
                ' No closes the form without writing, so the file still holds the list from before
                ' the delete.
                Assert.Equal(Saved, File.ReadAllText(SettingsDir & "TileServers.xml"))
            End Sub)
    End Sub

    <Fact>
    Sub CheckNowWithoutANetworkSaysSoAndWaitsForTheCheckToEnd()
        Run(Sub()
                Reset()
                Dim Main As Form1 = StartForm1()
                Click(Main.CheckNowButton)
                Assert.False(Main.CheckNowButton.Enabled)
                Assert.Equal("Checking..", Main.LatestVersionLabel.Text)
                ' While the check runs the button is off and the label reads Checking.., and the
                ' button coming back on marks the end of the check.
                Pump(Function() Main.CheckNowButton.Enabled)
                Assert.Contains("Unable to check for updates.", Main.FeedbackTB.Text)
                Assert.Equal("Unable to retrieve information", Main.LatestVersionLabel.Text)
            End Sub)
    End Sub

    <Fact>
    Sub TheAboutLinkIsHandedToTheBrowser()
        Run(Sub()
                Reset()
                Dim Opened As String = Home & "/opened.txt"
                ' The script writes its arguments to a .part file and then renames it, so the file
                ' appears only once it is fully written and Pump can wait for it to exist.
                File.WriteAllText(Home & "/browser.sh", "printf %s ""$*"" > " & Opened & ".part && mv " & Opened & ".part " & Opened & vbLf)
                Environment.SetEnvironmentVariable("BROWSER", "sh " & Home & "/browser.sh")
                Dim Main As Form1 = StartForm1()
                Dim Link As String = Text.RegularExpressions.Regex.Match(Main.AboutRichTextBox.Text, "https?://\S+").Value
                ' OnLinkClicked is protected, so it is called through reflection, with the link
                ' text found in the about box.
                GetType(RichTextBox).GetMethod("OnLinkClicked", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(Main.AboutRichTextBox, {New LinkClickedEventArgs(Link)})
                Pump(Function() File.Exists(Opened))
                Assert.Equal(Link, File.ReadAllText(Opened))
                Environment.SetEnvironmentVariable("BROWSER", Nothing)
            End Sub)
    End Sub

    ''' <summary>Counts the requests for the updater, and fails each as a host that cannot be reached.</summary>
    Private Class UpdaterRequests
        Implements Net.IWebRequestCreate
        ''' <summary>
        ''' Shared by all instances and raised with Interlocked, so it counts the requests made by
        ''' every dialog in the test.
        ''' </summary>
        Friend Shared Count As Integer

        Public Function Create(Address As Uri) As Net.WebRequest Implements Net.IWebRequestCreate.Create
            Threading.Interlocked.Increment(Count)
            Throw New Net.WebException("The host cannot be reached")
        End Function
    End Class

    <Fact>
    Sub UpdateNowReportsAFailedDownloadOfTheUpdater()
        Run(Sub()
                ' RegisterPrefix sends requests for the updater's address to UpdaterRequests,
                ' which fails each one without touching the network.
                Net.WebRequest.RegisterPrefix("https://sourceforge.net/projects/tiledownloader/files/LatestVersion/TileDownloaderUpdater.exe", New UpdaterRequests)
                Dim Updater As String = Path.GetTempPath() & "TileDownloaderUpdater.exe"
                Dim Dialog As New UpdateDialog
                Dialog.Show()
                Answer(("Update Failed", "OK", Nothing))
                Dialog.UpdateNow_Button.PerformClick()
                Pump(Function() Dialog.IsDisposed)
                Assert.False(File.Exists(Updater))
                ' The failed download leaves no updater file behind, and exactly one request was
                ' made.
                Assert.Equal(1, UpdaterRequests.Count)

                'A folder where the updater must go: that is reported, and nothing is downloaded
                Directory.CreateDirectory(Updater)
                Try
                    Dialog = New UpdateDialog
                    Dialog.Show()
                    Answer(("Update Failed", "OK", Nothing))
                    Dialog.UpdateNow_Button.PerformClick()
                    ' This time the dialog is gone as soon as the click returns.
                    Assert.True(Dialog.IsDisposed)
                    Dim Later As Date = Now.AddSeconds(1)
                    Pump(Function() Now > Later)
                    ' The count is still 1 after waiting a second, so the failure came before any
                    ' request was made.
                    Assert.Equal(1, UpdaterRequests.Count)
                Finally
                    ' The folder is removed even when an assert fails, so the temp path is left
                    ' free for later runs.
                    Directory.Delete(Updater)
                End Try
            End Sub)
    End Sub
End Class
