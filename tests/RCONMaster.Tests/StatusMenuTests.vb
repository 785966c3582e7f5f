''' <summary>The Status grid's context menu, acting on the selected player.</summary>
Public Class StatusMenuTests
    ''' <summary>
    ''' Finds a context-menu item by its caption among the top items and their direct children;
    ''' Single throws if the caption is missing or appears twice.
    ''' </summary>
    Private Shared Function Item(ByVal f As RCONMaster.Main, ByVal sText As String) As MenuItem
        Dim items As IEnumerable(Of MenuItem) = f.grdStatus.ContextMenu.MenuItems.Cast(Of MenuItem)
        Return items.Concat(items.SelectMany(Function(i) i.MenuItems.Cast(Of MenuItem))).Single(Function(i) i.Text = sText)
    End Function

    <Theory>
    <InlineData("Force To Play", "forceteam 0")>
    <InlineData("Force To Spectator", "forceteam 0 spectator")>
    <InlineData("Force To Red Team", "forceteam 0 red")>
    <InlineData("Force To Blue Team", "forceteam 0 blue")>
    <InlineData("Warning 1", "svsay ""To ^2Padawan^7 ;This is warning 1.""")>
    <InlineData("Warning 2", "svsay ""To ^2Padawan^7 ;This is warning 2, you are moved to spectator.""|forceteam 0 spectator")>
    <InlineData("Warning 3", "svsay ""To ^2Padawan^7 ;This is warning 3, you are kicked.""|clientkick 0")>
    <InlineData("Warning 4", "svsay ""To ^2Padawan^7 ;This is warning 4, you are banned and kicked.""|addip 127.0.0.1|clientkick 0")>
    <InlineData("Say To All", "svsay ""hi""")>
    <InlineData("Say To Player", "svsay ""To ^2Padawan^7 ;hi""")>
    <InlineData("Kick Player", "clientkick 0")>
    <InlineData("Ban IP Address", "addip 127.0.0.1")>
    <InlineData("Ban IP Addresss and Kick Player", "addip 127.0.0.1|clientkick 0")>
    <InlineData("UnBan IP Address", "removeip 127.0.0.1")>
    Public Sub EachItemSendsItsCommandsForTheSelectedPlayer(ByVal sItem As String, ByVal sCommands As String)
        Using server As New StandIn, f As RCONMaster.Main = Start(server.Port)
            SelectRow(f.grdStatus, 0)
            ' Only the Say items open an input box; an Answer started for any other item would
            ' keep ticking until some later dialog opened.
            If sItem.StartsWith("Say") Then Answer("hi")
            Item(f, sItem).PerformClick()
            For Each sCommand In sCommands.Split("|"c)
                Assert.True(server.Got("RCON secret " & sCommand), sCommand)
                Assert.Contains(":> " & f.RemoveCodes(sCommand), f.txtConsole.Text)
                ' Substring(6) drops "svsay " and Trim removes the quotes, leaving the text the
                ' server prints after "Server: ".
                If sCommand.StartsWith("svsay") Then Assert.True(server.Got("Server: " & sCommand.Substring(6).Trim(""""c)), sCommand)
            Next
        End Using
    End Sub

    <Fact>
    Public Sub AfterAPollTheMenuActsOnThePlayerSelectedThen()
        Using server As New StandIn, f As RCONMaster.Main = Start(server.Port)
            ' Row 1 is chosen before the poll and row 2 after it; the kick is expected to use slot
            ' 2, the selection at click time.
            SelectRow(f.grdStatus, 1)
            Tick(f)
            SelectRow(f.grdStatus, 2)
            Item(f, "Kick Player").PerformClick()
            Assert.True(server.Got("RCON secret clientkick 2"))
        End Using
    End Sub

    <Fact>
    Public Sub ItemsThatNeedAnAddressRefuseABotAndSendNothing()
        Using server As New StandIn, f As RCONMaster.Main = Start(server.Port)
            ' Row 1 is the bot Reborn, whose address is "-", so each item that needs an address is
            ' expected to show a message box titled RCONMaster and send nothing.
            SelectRow(f.grdStatus, 1)
            ' Dialogs is shared by every test, so it is cleared before it is counted here.
            Dialogs.Clear()
            Dim sItems() As String = {"Warning 1", "Warning 2", "Warning 3", "Warning 4", "Say To Player", "Ban IP Address", "Ban IP Addresss and Kick Player", "UnBan IP Address"}
            For Each sItem In sItems
                ' One Answer per item, because each Answer stops after closing a single box.
                Answer()
                Item(f, sItem).PerformClick()
            Next
            Assert.Equal(Enumerable.Repeat("RCONMaster", sItems.Length), Dialogs)
            Assert.Equal("", f.txtConsole.Text)
            ' Kick Player needs only the slot, so it still acts on the bot.
            Item(f, "Kick Player").PerformClick()
            Assert.Contains("Reborn was kicked", f.txtConsole.Text)
        End Using
    End Sub
End Class
