''' <summary>Start-up and polling: header, Status and Info tabs, Log tab and log files.</summary>
Public Class StartTests
    <Fact>
    Public Sub StartShowsTheDefaultServerOnEveryTab()
        ' The fixed port 29070 lets the shipped list be used unchanged; every other test swaps
        ' 29070 for a port of its own.
        Using server As New StandIn(iPort:=29070), f As RCONMaster.Main = Start(29070, File.ReadAllText(Path.Combine(Output, "Serverlist.xml")))
            Assert.Equal("RCONMaster - Stand-in Game Server", f.Text)
            Assert.Equal("Stand-in Game Server", f.txtConfigName.Text)
            Dim status() As DataRow = Rows(f.grdStatus)
            ' Only a human row has an address and ports; a bot, such as row 1, shows "-" for both.
            Assert.Equal({"0", "12", "48", "^2Padawan", "0", "127.0.0.1", "29071", "29071", "25000"}, status(0).ItemArray.Select(Function(o) o.ToString))
            Assert.Equal({"-", "-"}, {status(1)("ipaddress"), status(1)("iport")})
            Assert.Equal(3, status.Length)
            Assert.Equal("mp/ffa1", Rows(f.grdServerInfo).Single(Function(r) r("cvar") = "mapname")("value"))
            ' A window handle is forced, as in SelectRow, before VisibleRowCount is read.
            f.grdServerInfo.Handle.ToString()
            Assert.Equal(15, f.grdServerInfo.VisibleRowCount)
            Assert.Equal({"1", "12", "48", "^2Padawan"}, Rows(f.grdPlayerInfo)(0).ItemArray.Select(Function(o) o.ToString))
            Assert.Equal({"^1Stand-in ^7Server", "basejka", "JAmp: v1.0.1.0 linux-i386", "26", "Free For All", "mp/ffa1", "Players: 3/16", "20 Frags", "1 Minute", "0 Captures"},
                         {f.txtHostName.Text, f.txtGameName.Text, f.txtVersion.Text, f.txtProtocol.Text, f.txtGameType.Text, f.txtMapName.Text, f.txtPlayerCount.Text, f.txtFragLimit.Text, f.txtTimeLimit.Text, f.txtCaptureLimit.Text})
            Assert.Matches("^Pinging at \d+ ms\.$", f.txtPing.Text)
            ' A local ping is expected to fall in the lowest bucket; below, 100 ms maps to 0.
            Assert.Equal(0, f.barLagMeter.Value)
            Assert.Same(f.tabStatus, f.tabMain.SelectedTab)
            Assert.True(f.MainTimer.Enabled)
            Finish(f)
            Dim sLog As String = LogFile("_system.log")
            Assert.Contains("RCONMaster Version 1.0.0.0", sLog)
            Assert.Contains("Server: Stand-in Game Server (127.0.0.1:29070)", sLog)
            ' Poll 0 is the ControlLoop run by Start, and each Tick adds one, so the first Tick
            ' logs "Poll 1".
            Assert.Matches("Poll 0: 3 players, ping \d+ ms\.", sLog)
            Assert.Contains("Poll 0: 3 players", f.txtLog.Text)
        End Using
    End Sub

    <Fact>
    Public Sub TickPollsTheServerAgain()
        Using server As New StandIn, f As RCONMaster.Main = Start(server.Port)
            ' Rcon changes the server from outside without the form knowing, so only the next Tick
            ' can show the new map and player count.
            server.Rcon("vstr nextmap")
            server.Rcon("kick allbots")
            Tick(f)
            Assert.Equal("mp/ffa3", f.txtMapName.Text)
            Assert.Equal("Players: 2/16", f.txtPlayerCount.Text)
            ' Removing the bot in slot 1 leaves slots 0 and 2; the remaining players keep their
            ' numbers.
            Assert.Equal({"0", "2"}, Rows(f.grdStatus).Select(Function(r) r("slot").ToString))
            Assert.Equal(2, Rows(f.grdPlayerInfo).Length)
            Assert.Contains("Poll 1: 2 players", f.txtLog.Text)
            Assert.True(f.MainTimer.Enabled)
        End Using
    End Sub

    ''' <summary>
    ''' There is one row for each way the start can fail: no file, no default entry, an address
    ''' without a colon and port, and a default that does not answer.
    ''' </summary>
    <Theory>
    <InlineData("", "Server list not found: Serverlist.xml")>
    <InlineData("<l><serverlist><address>127.0.0.1:1</address><name>a</name><password>x</password><default>no</default></serverlist></l>", "No server in Serverlist.xml is the default.")>
    <InlineData("<l><serverlist><address>127.0.0.1</address><name>a</name><password>x</password><default>yes</default></serverlist></l>", "CheckMask02 failed.")>
    <InlineData("<l><serverlist><address>127.0.0.1:1</address><name>a</name><password>x</password><default>yes</default></serverlist></l>", "No response from 127.0.0.1:1. (error 3)")>
    Public Sub FailedStartShowsWhyAndDisablesSetServer(ByVal sList As String, ByVal sReason As String)
        ' Port 0 is never used: each list is given whole, and the empty one means no
        ' Serverlist.xml is written at all.
        Using f As RCONMaster.Main = Start(0, sList)
            Assert.Contains(sReason, f.txtLog.Text)
            Assert.False(f.cmdSetServer.Enabled)
            Assert.Equal("tabLog", f.tabMain.SelectedTab.Name)
        End Using
    End Sub

    <Theory>
    <InlineData("127.0.0.1:29070", "ProcessAddress passed.")>
    <InlineData("1.2.3.4:65535", "ProcessAddress passed.")>
    <InlineData("1.2.3:80", "CheckMask01 failed.")>
    <InlineData("1.2.3.4:80:1", "CheckMask02 failed.")>
    <InlineData("1.2.x.4:80", "CheckNumberic failed.")>
    <InlineData("1.2.3.4:http", "CheckNumberic failed.")>
    <InlineData("1.2.3.256:80", "CheckIPNumberRange failed.")>
    <InlineData("10.0.0.1:80", "ProcessAddress passed.")>
    <InlineData("1.2.3.4:0", "CheckPortNumberRange failed.")>
    Public Sub ProcessAddressChecksDotsColonNumbersAndRanges(ByVal sAddress As String, ByVal sMessage As String)
        Using f As New RCONMaster.Main
            Dim args() As Object = {sAddress, "", 0, ""}
            ' Index 3 is ByRef and receives the check's message, and the result is True only for
            ' "ProcessAddress passed.".
            Assert.Equal(sMessage = "ProcessAddress passed.", Run(f, "ProcessAddress", args))
            Assert.Equal(sMessage, args(3))
        End Using
    End Sub

    <Fact>
    Public Sub HeaderNamesGameTypeAndUnitsAndBucketsThePing()
        ' The added lines override the game type and the three limits, so the header text can be
        ' checked at the count 1 and at 0.
        Using server As New StandIn("set g_gametype 8" & vbLf & "set fraglimit 1" & vbLf & "set timelimit 0" & vbLf & "set capturelimit 1" & vbLf),
              f As RCONMaster.Main = Start(server.Port)
            ' A count of 1 takes the singular unit and 0 the plural, e.g. "1 Frag" but "0
            ' Minutes".
            Assert.Equal({"Capture the Flag", "1 Frag", "0 Minutes", "1 Capture"}, {f.txtGameType.Text, f.txtFragLimit.Text, f.txtTimeLimit.Text, f.txtCaptureLimit.Text})
            ' Pings map to buckets: 100 gives 0, 101 gives 10, 300 gives 20, 450 gives 40, 1000
            ' gives 90, and 1001 or -1 gives 100.
            Assert.Equal({0, 10, 20, 40, 90, 100, 100}, {100, 101, 300, 450, 1000, 1001, -1}.Select(Function(i) f.LagMeterValue(i)))
            ' A game type number the form does not name gives "ERROR".
            Assert.Equal({"Power Duel", "ERROR"}, {f.GameName("4"), f.GameName("5")})
        End Using
    End Sub

    <Fact>
    Public Sub SilentServerCountsMissesEmptiesGridsAtTheThirdAndAGoodPollStartsAgain()
        ' The port is kept outside the first server's Using, so a new StandIn can reopen the same
        ' port.
        Dim iPort As Integer
        Using server As New StandIn, f As RCONMaster.Main = Start(server.Port)
            iPort = server.Port
            server.Rcon("quit")
            server.Proc.WaitForExit()
            Tick(f)
            Assert.Equal("No Response (1)", f.txtPing.Text)
            Tick(f)
            Assert.Equal("No Response (2)", f.txtPing.Text)
            ' After two misses the grids still hold the last rows; only the third miss empties
            ' them and logs the failure.
            Assert.Equal(3, Rows(f.grdStatus).Length)
            Tick(f)
            Assert.Equal("No Response (3)", f.txtPing.Text)
            Assert.Empty(Rows(f.grdStatus))
            Assert.Empty(Rows(f.grdPlayerInfo))
            Assert.Contains("Poll 3 failed: No response from 127.0.0.1:" & iPort & ". (error 3)", f.txtLog.Text)
            ' A new server on the same port answers the next Tick and fills the grid again; after
            ' killserver the count restarts at 1, which shows that the good poll reset it.
            Using again As New StandIn(iPort:=iPort)
                Tick(f)
                Assert.Equal(3, Rows(f.grdStatus).Length)
                again.Rcon("killserver")
            End Using
            Tick(f)
            Assert.Equal("No Response (1)", f.txtPing.Text)
        End Using
    End Sub

    <Fact>
    Public Sub WrongRconPasswordDisablesCommandsUntilARightOne()
        Using server As New StandIn, f As RCONMaster.Main = Start(server.Port)
            ' Only the password changes, so the grids stay empty and commands and the menu are
            ' disabled, while the header still shows "Players: 3/16".
            Rows(f.grdServerList)(0)("password") = "wrong"
            Click(f.cmdSetServer)
            Assert.False(f.cmdSendCommand.Enabled)
            Assert.False(f.MenuStrip1.Enabled)
            Assert.Empty(Rows(f.grdStatus))
            Assert.Equal("Players: 3/16", f.txtPlayerCount.Text)
            Rows(f.grdServerList)(0)("password") = "secret"
            Click(f.cmdSetServer)
            Assert.True(f.cmdSendCommand.Enabled)
            Assert.True(f.MenuStrip1.Enabled)
            Assert.Equal(3, Rows(f.grdStatus).Length)
        End Using
    End Sub
End Class
