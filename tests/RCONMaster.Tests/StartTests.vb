''' <summary>Start-up and polling: header, Status and Info tabs, Log tab and log files.</summary>
Public Class StartTests
    Private Shared Function Rows(ByVal grid As DataGrid) As DataRow()
        Return CType(grid.DataSource, DataTable).Rows.Cast(Of DataRow).ToArray
    End Function

    <Fact>
    Public Sub StartShowsTheDefaultServerOnEveryTab()
        Using server As New StandIn(iPort:=29070), f As RCONMaster.Main = Start(29070, File.ReadAllText(Path.Combine(Output, "Serverlist.xml")))
            Assert.Equal("RCONMaster - Stand-in Game Server", f.Text)
            Assert.Equal("Stand-in Game Server", f.txtConfigName.Text)
            Dim status() As DataRow = Rows(f.grdStatus)
            Assert.Equal({"0", "12", "48", "^2Padawan", "0", "127.0.0.1", "29071", "29071", "25000"}, status(0).ItemArray.Select(Function(o) o.ToString))
            Assert.Equal({"-", "-"}, {status(1)("ipaddress"), status(1)("iport")})
            Assert.Equal(3, status.Length)
            Assert.Equal("mp/ffa1", Rows(f.grdServerInfo).Single(Function(r) r("cvar") = "mapname")("value"))
            Assert.Equal({"1", "12", "48", "^2Padawan"}, Rows(f.grdPlayerInfo)(0).ItemArray.Select(Function(o) o.ToString))
            Assert.Equal({"^1Stand-in ^7Server", "basejka", "JAmp: v1.0.1.0 linux-i386", "26", "Free For All", "mp/ffa1", "Players: 3/16", "20 Frags", "1 Minute", "0 Captures"},
                         {f.txtHostName.Text, f.txtGameName.Text, f.txtVersion.Text, f.txtProtocol.Text, f.txtGameType.Text, f.txtMapName.Text, f.txtPlayerCount.Text, f.txtFragLimit.Text, f.txtTimeLimit.Text, f.txtCaptureLimit.Text})
            Assert.Matches("^Pinging at \d+ ms\.$", f.txtPing.Text)
            Assert.Equal(0, f.barLagMeter.Value)
            Assert.Same(f.tabStatus, f.tabMain.SelectedTab)
            Assert.True(f.MainTimer.Enabled)
            Finish(f)
            Dim sLog As String = LogFile("_system.log")
            Assert.Contains("RCONMaster Version 1.0.0.0", sLog)
            Assert.Contains("Server: Stand-in Game Server (127.0.0.1:29070)", sLog)
            Assert.Matches("Poll 0: 3 players, ping \d+ ms\.", sLog)
            Assert.Contains("Poll 0: 3 players", f.txtLog.Text)
        End Using
    End Sub

    <Fact>
    Public Sub TickPollsTheServerAgain()
        Using server As New StandIn, f As RCONMaster.Main = Start(server.Port)
            server.Rcon("vstr nextmap")
            server.Rcon("kick allbots")
            Tick(f)
            Assert.Equal("mp/ffa3", f.txtMapName.Text)
            Assert.Equal("Players: 2/16", f.txtPlayerCount.Text)
            Assert.Equal({"0", "2"}, Rows(f.grdStatus).Select(Function(r) r("slot").ToString))
            Assert.Equal(2, Rows(f.grdPlayerInfo).Length)
            Assert.Contains("Poll 1: 2 players", f.txtLog.Text)
            Assert.True(f.MainTimer.Enabled)
        End Using
    End Sub
End Class
