Public Class MapTests
    <Fact>
    Sub ClosingKeepsTheMapCentreAndTheChoicesAndTheNextStartUsesThem()
        Run(Sub()
                Reset(Server("Alpha", "http://alpha.test/"), Server("Beta", "http://beta.test/"))
                Settings.MapCenterLon = "12.5"
                Settings.MapCenterLat = "-3.25"
                Settings.MapZoom = "7"
                Dim Main As Form1 = StartForm1()
                ' With these cleared after the start, the values asserted below can only come from
                ' Form1 writing them as it closes.
                Settings.MapCenterLon = ""
                Settings.MapCenterLat = ""
                Settings.MapZoom = ""
                Main.DirectoryTB.Text = Home & "/tiles"
                Main.ServerCB.SelectedItem = "Beta"
                Main.CheckUpdateCB.Checked = True
                Main.Close()
                Assert.True(Main.IsDisposed)
                Settings.Reload()
                Assert.Equal({"12.5", "-3.25", "7", Home & "/tiles", "Beta", "True"}, {Settings.MapCenterLon, Settings.MapCenterLat, Settings.MapZoom, Settings.Directory, Settings.Server, Settings.CheckForUpdates})

                Settings.CheckForUpdates = "False"
                Dim Second As Form1 = StartForm1()
                Assert.Contains("map.setCenter(new OpenLayers.LonLat(12.5,-3.25),7);}", Second.MapBrowser.DocumentText)
                Assert.Equal(Home & "/tiles", Second.DirectoryTB.Text)
            End Sub)
    End Sub

    <Fact>
    Sub ChoosingAnotherServerSwitchesTheMapLayer()
        Run(Sub()
                Reset(Server("Alpha", "http://alpha.test/"), Server("Beta", "http://beta.test/"))
                Dim Main As Form1 = StartForm1()
                Main.ServerCB.SelectedItem = "Beta"
                ' The engine's switchmap answer rewrites the URL of the OSM layer in the kept
                ' page, so the page names beta.test and keeps no alpha.test.
                Assert.Contains("OpenLayers.Layer.OSM(""Slippy Map"",""http://beta.test/${z}/${x}/${y}.png"")", Main.MapBrowser.DocumentText)
                Assert.DoesNotContain("alpha.test", Main.MapBrowser.DocumentText)
            End Sub)
    End Sub
End Class
