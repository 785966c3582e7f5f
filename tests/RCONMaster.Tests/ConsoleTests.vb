''' <summary>Console tab, the Commands menu, File > Exit and Help > About.</summary>
Public Class ConsoleTests
    ''' <summary>
    ''' Gives the captions of a menu's drop-down items in order, so the five per-player submenus can
    ''' be compared entry by entry with Kick Single Player.
    ''' </summary>
    Private Shared Function Texts(ByVal menu As ToolStripMenuItem) As String()
        Return menu.DropDownItems.Cast(Of ToolStripItem).Select(Function(i) i.Text).ToArray
    End Function

    ''' <summary>
    ''' Gives the frags column of every Status row as strings, so scores can be checked after a poll
    ''' whatever the column's type.
    ''' </summary>
    Private Shared Function Frags(ByVal f As RCONMaster.Main) As String()
        Return Rows(f.grdStatus).Select(Function(r) r("frags").ToString).ToArray
    End Function

    <Fact>
    Public Sub SendCommandShowsTheReplyOnTheConsoleAndInItsLog()
        Using server As New StandIn, f As RCONMaster.Main = Start(server.Port)
            ' The first click, with an empty input, is expected to send nothing visible and leave
            ' the console empty.
            Click(f.cmdSendCommand)
            Assert.Equal("", f.txtConsole.Text)
            ' The colour code "^1" goes to the server as typed, but the echo after ":>" and the
            ' reply line are both expected without it.
            f.txtCommandInput.Text = "svsay ^1hello"
            Click(f.cmdSendCommand)
            Assert.True(server.Got("RCON secret svsay ^1hello"))
            Assert.Contains(":> svsay hello" & vbCrLf & "=", f.txtConsole.Text)
            Assert.Contains(vbCrLf & "Server: hello" & vbCrLf, f.txtConsole.Text)
            Finish(f)
            ' Finish writes the closing line and closes the console log first, so LogFile reads
            ' the file after its last write.
            Assert.Contains("Server: hello", LogFile("_console.log"))
        End Using
    End Sub

    <Fact>
    Public Sub KickAllPlayersKicksTheHumans()
        Using server As New StandIn, f As RCONMaster.Main = Start(server.Port)
            f.mnuKickAllPlayers.PerformClick()
            Assert.True(server.Got("RCON secret kick all"))
            ' ParseReturnData, as the last test shows, drops the "Player all is not on the server"
            ' line, so only one "was kicked" line per human should reach the console.
            Assert.Contains("Padawan was kicked" & vbCrLf & "KyleKatarn was kicked", f.txtConsole.Text)
            Assert.DoesNotContain("is not on the server", f.txtConsole.Text)
        End Using
    End Sub

    <Fact>
    Public Sub KickAllBotsKicksTheBots()
        Using server As New StandIn, f As RCONMaster.Main = Start(server.Port)
            f.mnuKickAllBots.PerformClick()
            Assert.True(server.Got("RCON secret kick allbots"))
            Assert.Contains("Reborn was kicked", f.txtConsole.Text)
            Assert.DoesNotContain("is not on the server", f.txtConsole.Text)
        End Using
    End Sub

    <Fact>
    Public Sub CommandsMenuListsThePlayersBySlotForEachPlayerCommand()
        ' Eight bots, Bot3 to Bot10, fill slots up to 10, so the captions must pad single-digit
        ' slots to two characters: " 3" but "10".
        Dim sBots As String = String.Concat(Enumerable.Range(3, 8).Select(Function(i) "player 0 0 bot Bot" & i & vbLf))
        Using server As New StandIn(sBots), f As RCONMaster.Main = Start(server.Port)
            f.mnuRCONCommands.PerformClick()
            Dim entries() As String = Texts(f.mnuKickSinglePlayer)
            ' Captions keep each name raw with its colour codes, e.g. " 2 = Kyle^7Katarn".
            Assert.Equal({" 0 = ^2Padawan", " 1 = ^1Reborn", " 2 = Kyle^7Katarn", " 3 = Bot3"}, entries.Take(4))
            Assert.Equal({" 9 = Bot9", "10 = Bot10"}, entries.Skip(9))
            For Each menu In {f.mnuSayToPlayer, f.mnuToPlay, f.mnuToSpec, f.mnuToRed, f.mnuToBlue}
                Assert.Equal(entries, Texts(menu))
            Next
            ' The item index is the slot number: To Play sends no team word, while the others
            ' append spectator, red or blue, so item 10 of To Blue gives "forceteam 10 blue".
            f.mnuToPlay.DropDownItems(0).PerformClick()
            f.mnuToSpec.DropDownItems(0).PerformClick()
            f.mnuToRed.DropDownItems(2).PerformClick()
            f.mnuToBlue.DropDownItems(10).PerformClick()
            ' Answer is started before the click, because the input box that the click opens holds
            ' the call until Answer's timer types "hi" and presses OK.
            Answer("hi")
            f.mnuSayToPlayer.DropDownItems(2).PerformClick()
            f.mnuKickSinglePlayer.DropDownItems(1).PerformClick()
            ' The player message is quoted whole: "To ", the raw name, "^7", a space, ";" and then
            ' the typed text.
            For Each sCommand In {"forceteam 0", "forceteam 0 spectator", "forceteam 2 red", "forceteam 10 blue", "svsay ""To Kyle^7Katarn^7 ;hi""", "clientkick 1"}
                Assert.True(server.Got("RCON secret " & sCommand), sCommand)
            Next
            Assert.True(server.Got("Server: To Kyle^7Katarn^7 ;hi"))
            Assert.Contains("Reborn was kicked", f.txtConsole.Text)
        End Using
    End Sub

    <Fact>
    Public Sub SayToAllSaysTheTextTyped()
        Using server As New StandIn, f As RCONMaster.Main = Start(server.Port)
            ' The typed text holds a semicolon; the command and the server's "Server:" line show
            ' that it stays inside the quotes as one message.
            Answer("hello all; gg")
            f.mnuSayToAll.PerformClick()
            Assert.True(server.Got("RCON secret svsay ""hello all; gg"""))
            Assert.True(server.Got("Server: hello all; gg"))
            Assert.Contains("Server Say To All", Dialogs)
            ' A say gets no printable reply, and the console is expected to say so.
            Assert.Contains("Return Data Not Expected", f.txtConsole.Text)
        End Using
    End Sub

    <Fact>
    Public Sub MapRestartResetsTheScoresAndKeepsTheMap()
        Using server As New StandIn, f As RCONMaster.Main = Start(server.Port)
            f.mnuMapRestart.PerformClick()
            Assert.True(server.Got("RCON secret map_restart"))
            ' The new scores show only after a Tick polls again; map_restart zeroes every frag and
            ' keeps mp/ffa1.
            Tick(f)
            Assert.Equal({"0", "0", "0"}, Frags(f))
            Assert.Equal("mp/ffa1", f.txtMapName.Text)
        End Using
    End Sub

    <Fact>
    Public Sub NextMapChangesTheMapAndKeepsTheScores()
        Using server As New StandIn, f As RCONMaster.Main = Start(server.Port)
            f.mnuNextMap.PerformClick()
            Assert.True(server.Got("RCON secret vstr nextmap"))
            ' After the poll the map is mp/ffa3 and the frags from start-up (12, 3, 7) are
            ' unchanged.
            Tick(f)
            Assert.Equal("mp/ffa3", f.txtMapName.Text)
            Assert.Equal({"12", "3", "7"}, Frags(f))
        End Using
    End Sub

    <Fact>
    Public Sub KillServerLeavesTheNextPollUnanswered()
        Using server As New StandIn, f As RCONMaster.Main = Start(server.Port)
            f.mnuKillServer.PerformClick()
            Assert.True(server.Got("RCON secret killserver"))
            Tick(f)
            ' The killed server leaves the poll unanswered, so the miss count shown in the ping
            ' box starts at 1.
            Assert.Equal("No Response (1)", f.txtPing.Text)
        End Using
    End Sub

    <Fact>
    Public Sub QuitServerEndsTheServer()
        Using server As New StandIn, f As RCONMaster.Main = Start(server.Port)
            f.mnuQuitServer.PerformClick()
            ' quit ends the StandIn process itself; WaitForExit is True only if the process stops
            ' within 5 s.
            Assert.True(server.Proc.WaitForExit(5000))
        End Using
    End Sub

    <Fact>
    Public Sub ExitClosesTheWindow()
        Using server As New StandIn, f As RCONMaster.Main = Start(server.Port)
            f.mnuExit.PerformClick()
            Assert.True(f.IsDisposed)
        End Using
    End Sub

    <Fact>
    Public Sub AboutShowsTheAssemblyInfoUntilOK()
        ' Needs no server or Start: the About box reads only the assembly's own attributes.
        Using f As New RCONMaster.Main
            f.mnuAbout.PerformClick()
            Dim about As RCONMaster.AboutBox = Application.OpenForms.OfType(Of RCONMaster.AboutBox).Single
            Assert.Equal("About RCONMaster", about.Text)
            Assert.Equal("RCONMaster" & vbCrLf & "Version 1.0.0.0" & vbCrLf & "Copyright © RCONMaster 2007" & vbCrLf & "RCONMaster" & vbCrLf & vbCrLf &
                         "Remote console for Quake III-engine game servers: server status over getstatus and rcon commands.", about.lblInfo.Text)
            about.cmdOK.PerformClick()
            Assert.True(about.IsDisposed)
        End Using
    End Sub

    <Fact>
    Public Sub RepliesLoseHeadersQuotesEchoesAndColourCodes()
        Using f As New RCONMaster.Main
            ' The raw reply starts with four ChrW(255) characters and a "print" line, and it
            ' carries a "not on the server" line, a quoted broadcast with colour codes and
            ' @@@WAS_KICKED\n, and a ClientDisconnect line.
            Dim sRaw As String = New String(ChrW(255), 4) & "print" & vbLf & "Player all is not on the server" & vbLf &
                                 "broadcast: print ""^1Bad^7Guy^7 @@@WAS_KICKED\n""" & vbLf & "ClientDisconnect: 3" & vbLf
            ' Expected: the header and the print line are removed, the "not on the server" line is
            ' dropped, the broadcast becomes "BadGuy was kicked", and "ClientDisconnect:" is split
            ' into two words, with each line ending in CrLf.
            Assert.Equal("BadGuy was kicked" & vbCrLf & "Client Disconnect: 3" & vbCrLf, Run(f, "ParseReturnData", sRaw))
            Assert.Equal("No Data Returned", Run(f, "ParseReturnData", ""))
            ' A trailing "^" with nothing after it is kept, while "^1" and "^7" are removed.
            Assert.Equal("RedName^", f.RemoveCodes("^1Red^7Name^"))
        End Using
    End Sub
End Class
