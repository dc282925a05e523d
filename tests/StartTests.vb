''' <summary>
''' Checks Form1's start-up state. Each test resets the settings with Reset and opens the form
''' through StartForm1, which pumps messages until a server is selected. It then asserts on the
''' controls, all inside Run's STA thread.
''' </summary>
Public Class StartTests
    <Fact>
    Sub StartLoadsTheSavedServersAndSelectsTheSavedOne()
        Run(Sub()
                Reset(Server("Alpha", "http://alpha.test/"), Server("Beta", "http://beta.test/tiles/", 2, 3))
                Settings.Server = "Beta"
                Dim Main As Form1 = StartForm1()
                Assert.Equal({"Alpha", "Beta"}, ItemTexts(Main.ServersLV))
                ' Subitems after the name hold the address, Pause and Every, so Beta's 2 and 3
                ' appear as text.
                Assert.Equal({"http://beta.test/tiles/", "2", "3"}, Main.ServersLV.Items(1).SubItems.Cast(Of ListViewItem.ListViewSubItem).Skip(1).Select(Function(SubItem) SubItem.Text))
                Assert.Equal({"Alpha", "Beta"}, Main.ServerCB.Items.Cast(Of String))
                Assert.Equal("Beta", Main.ServerCB.SelectedItem)
                ' The map page holds the selected server's address followed by the z/x/y tile
                ' template.
                Assert.Contains("http://beta.test/tiles/${z}/${x}/${y}.png", Main.MapBrowser.DocumentText)
                Assert.Equal("Not checked", Main.LatestVersionLabel.Text)
                Assert.True(Main.CheckNowButton.Enabled)
            End Sub)
    End Sub

    <Fact>
    Sub StartWithoutAServerListGivesTheDefaultServer()
        Run(Sub()
                ' With no servers given, no TileServers.xml is written, so Form1 must fall back to
                ' its default list.
                Reset()
                Dim Main As Form1 = StartForm1()
                Assert.Equal({"OpenStreetMap"}, ItemTexts(Main.ServersLV))
                Assert.Equal("http://tile.openstreetmap.org/", Main.TileServerList.Single.Address)
                Assert.Equal("OpenStreetMap", Main.ServerCB.SelectedItem)
                Assert.True(Directory.Exists(Main.SettingsDir))
            End Sub)
    End Sub
End Class
