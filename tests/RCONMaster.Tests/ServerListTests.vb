''' <summary>Server List tab: Reload, Save, Set Server and Serverlist.xml.</summary>
Public Class ServerListTests
    ''' <summary>
    ''' Adds an entry with password "secret" and default "no" to the bound table, then selects it;
    ''' row 1 assumes the list held exactly one entry before.
    ''' </summary>
    Private Shared Sub AddEntry(ByVal f As RCONMaster.Main, ByVal sAddress As String, ByVal sName As String)
        CType(f.grdServerList.DataSource, DataTable).Rows.Add(sAddress, sName, "secret", "no")
        SelectRow(f.grdServerList, 1)
    End Sub

    <Fact>
    Public Sub ReloadReadsTheFileAgain()
        Using server As New StandIn, f As RCONMaster.Main = Start(server.Port)
            ' The file is changed on disk, not in the grid, so only a Reload can show "Renamed".
            File.WriteAllText("Serverlist.xml", File.ReadAllText("Serverlist.xml").Replace("Stand-in Game Server", "Renamed"))
            ' Set Server is disabled first, so the assertion below shows that Reload enables it
            ' again.
            f.cmdSetServer.Enabled = False
            Click(f.cmdReloadServerList)
            Assert.Equal("Renamed", Rows(f.grdServerList)(0)("name"))
            Assert.True(f.cmdSetServer.Enabled)
            ' With the file gone, Reload is expected to log the reason rather than throw.
            File.Delete("Serverlist.xml")
            Click(f.cmdReloadServerList)
            Assert.Contains("Server list not found: Serverlist.xml", f.txtLog.Text)
        End Using
    End Sub

    <Fact>
    Public Sub SaveWritesTheEditsForReloadAndTheNextStart()
        Using server As New StandIn, f As RCONMaster.Main = Start(server.Port)
            Rows(f.grdServerList)(0)("name") = "Edited"
            AddEntry(f, "127.0.0.1:29999", "Second")
            Click(f.cmdWriteServerList)
            Click(f.cmdReloadServerList)
            Assert.Equal({"Edited", "Second"}, Rows(f.grdServerList).Select(Function(r) r("name")))
            Using again As New RCONMaster.Main
                ' FireItUp's ByRef outputs are written back into args by reflection, and index 3
                ' receives the default server's name from the saved file.
                Dim args() As Object = {"", 0, "", "", "", 0}
                Assert.True(Run(again, "FireItUp", args))
                Assert.Equal("Edited", args(3))
            End Using
        End Using
    End Sub

    <Fact>
    Public Sub SetServerSwitchesHeaderGridsAndTitle()
        ' The second server gets its own host name and one more player, the bot Lone, so its
        ' header reads 4/16 and Lone sits in row 3.
        Using server As New StandIn, second As New StandIn("set sv_hostname Second Host" & vbLf & "player 1 5 bot Lone"),
              f As RCONMaster.Main = Start(server.Port)
            AddEntry(f, "127.0.0.1:" & second.Port, "Second")
            f.tabMain.SelectTab("tabServerList")
            Click(f.cmdSetServer)
            Assert.Equal("RCONMaster - Second", f.Text)
            Assert.Equal("Second Host", f.txtHostName.Text)
            Assert.Equal("Players: 4/16", f.txtPlayerCount.Text)
            Assert.Equal("Lone", Rows(f.grdStatus)(3)("name"))
            Assert.Same(f.tabStatus, f.tabMain.SelectedTab)
            Assert.True(f.MainTimer.Enabled)
            ' The next Tick polls the second server, so the timer follows the new address.
            Tick(f)
            Assert.True(second.Got("RCON secret status"))
        End Using
    End Sub

    <Fact>
    Public Sub SetServerOnAMalformedAddressShowsWhyAndStopsPolling()
        Using server As New StandIn, f As RCONMaster.Main = Start(server.Port)
            ' "port" fails the numeric check, so Set Server resets the caption, logs the reason,
            ' stops the timer and empties the Info grid.
            AddEntry(f, "127.0.0.1:port", "Broken")
            Click(f.cmdSetServer)
            Assert.Equal("RCONMaster - No Connection Detected", f.Text)
            Assert.Contains("No server set: CheckNumberic failed.", f.txtLog.Text)
            Assert.Equal("tabLog", f.tabMain.SelectedTab.Name)
            Assert.False(f.MainTimer.Enabled)
            Assert.Empty(Rows(f.grdServerInfo))
        End Using
    End Sub

    <Fact>
    Public Sub SetServerAfterAFailedStartBindsTheGrids()
        ' Port 1 does not answer, so Start takes the failed branch and never calls SetBindings;
        ' Set Server must then bind the grids itself.
        Using server As New StandIn, f As RCONMaster.Main = Start(1)
            ' The failed start disabled Set Server, and as the first test shows, Reload enables it
            ' again.
            Click(f.cmdReloadServerList)
            AddEntry(f, "127.0.0.1:" & server.Port, "Found")
            Click(f.cmdSetServer)
            Assert.Equal("RCONMaster - Found", f.Text)
            Assert.Equal(3, Rows(f.grdStatus).Length)
            Assert.Equal("mp/ffa1", f.txtMapName.Text)
        End Using
    End Sub
End Class
