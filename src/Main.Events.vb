' Runs a Windows form that polls one game server over UDP, shows its state in data tables and
' sends it remote console commands. At load, the default entry of an XML server list is checked
' and made the master target, a first poll runs, and a 5-second timer then repeats the poll. The
' timer is stopped during each poll and each console command, so a tick does not fire while an
' exchange is running. Each poll sends getstatus, then rcon status, and fills the shared tables
' that the grids and player menus read. Menu, popup and context-menu actions build command text
' from the selected player's slot, name or address and send it through SendReceiveConsole, which
' echoes the exchange to the console box and its log.
Imports System.IO
Partial Public Class Main
    Inherits Form
#Region " Data Tables "
    ''' <summary>
    ''' These are read-only views of the backing tables. Code in this file fills the tables through
    ''' the underscore fields, as ControlLoop and TimeOut do, and reads them through these
    ''' properties.
    ''' </summary>
    Private ReadOnly Property dtServerInfo() As DataTable
        Get
            Return _dtServerInfo
        End Get
    End Property
    Private ReadOnly Property dtPlayerInfo() As DataTable
        Get
            Return _dtPlayerInfo
        End Get
    End Property
    Private ReadOnly Property dtInfo() As DataTable
        Get
            Return _dtInfo
        End Get
    End Property
    Private ReadOnly Property dtStatus() As DataTable
        Get
            Return _dtStatus
        End Get
    End Property
    Private ReadOnly Property dtPing() As DataTable
        Get
            Return _dtPing
        End Get
    End Property
#End Region
#Region " Program Events "
    Private Sub ServerMonitor_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        ' Load closes the form before opening the log files when TimesUp is true. If TimesUp is
        ' still true here, the close messages are kept away from files that were never opened.
        If TimesUp() Then
            Exit Sub
        End If
        jlwSystem.WriteFile("Closing Log: " & Now.ToString)
        jlwSystem.CloseFile()
        jlwConsole.WriteFile("Closing Log: " & Now.ToString)
        jlwConsole.CloseFile()
    End Sub
    Private Sub ServerMonitor_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        If TimesUp() Then
            Me.Close()
            Exit Sub
        End If
        Dim sDate As String = ""
        Dim sTime As String = ""
        Dim sDebugHeader As String = ""
        ' The date and time stamps give each start its own pair of log names, so every run writes
        ' a fresh system log and console log.
        sDate = DateStamp(Now.Date.ToString)
        sTime = TimeStamp(Now.TimeOfDay.ToString)
        If Not My.Computer.FileSystem.DirectoryExists("logs") Then
            My.Computer.FileSystem.CreateDirectory("logs")
        End If
        jlwSystem.OpenFile(sLogFolder & sDate & "_" & sTime & "_system.log")
        jlwConsole.OpenFile(sLogFolder & sDate & "_" & sTime & "_console.log")
        ' FireItUp fills sIP, iPort, sPass and sName by reference from the default server-list
        ' entry. They become the master target only when that server answers.
        If FireItUp(sIP, iPort, sPass, sName, sErrorMessage, iErrorCode) Then
            SetMasters(sIP, iPort, sPass, sName)
            DebugLogHeader(sIP, iPort, sPass, sName, sDebugHeader)
            OutputToDebugConsole(sDebugHeader)
            SetCaption(sName)
            ' Bindings and the timer are set up only on this path. A failed start leaves both off,
            ' which bBadStart records for cmdSetServer_Click and SendReceiveConsole.
            SetBindings()
            SetMainTimer()
            ' The first poll runs at once instead of waiting 5 seconds for the timer. The timer is
            ' already running, so polling continues even if this poll fails; only the set-server
            ' button is disabled.
            If Not ControlLoop(MasterIPAddress, MasterIPPort, MasterPassword, sErrorMessage, iErrorCode, sReturnGetStatus, sReturnStatus) Then
                WriteErrors(iTickCount.ToString, sUDPPing, sErrorMessage, iErrorCode, 2)
                cmdSetServer.Enabled = False
                tabMain.SelectTab("tabLog")
            Else
                WriteErrors(iTickCount.ToString, sUDPPing, sErrorMessage, iErrorCode, 0)
                tabMain.SelectTab("tabStatus")
            End If
        Else

            DebugLogHeader(sIP, iPort, sPass, sName, sDebugHeader)
            OutputToDebugConsole(sDebugHeader)
            WriteErrors(iTickCount.ToString, sUDPPing, sErrorMessage, iErrorCode, 1)
            ' This marks that SetBindings and SetMainTimer were skipped. cmdSetServer_Click runs
            ' SetBindings when the flag is set, and SendReceiveConsole leaves the timer stopped.
            bBadStart = True
            ' The button comes back only when a list is read again, because ReLoadServerList
            ' re-enables it.
            cmdSetServer.Enabled = False
            tabMain.SelectTab("tabLog")
        End If
    End Sub
    ''' <summary>
    ''' Loads the server list and checks its default entry, whose name and password are handed
    ''' back with its address and port.
    ''' </summary>
    Private Function FireItUp(ByRef sIP As String, ByRef iPort As Integer, ByRef sPass As String, _
                              ByRef sName As String, ByRef sErrorMessage As String, _
                              ByRef iErrorCode As Integer) As Boolean
        If Not ReLoadServerList(sServerList) Then
            sErrorMessage = "No server list could be read."
            Return False
        End If
        ' Rows are scanned in list order, and the first whose default column reads yes in any
        ' letter case is used. If that server fails its checks, the function returns False without
        ' trying later rows.
        For Each dr In dtServerList.Rows
            If LCase(dr("default").ToString) = "yes" Then
                sPass = dr("password").ToString
                sName = dr("name").ToString
                Return ChangeServer(dr("address").ToString, sPass, sIP, iPort, sErrorMessage, iErrorCode)
            End If
        Next
        sErrorMessage = "No server in " & sServerList & " is the default."
        Return False
    End Function
    ''' <summary>
    ''' The address must pass ProcessAddress and the server must answer getstatus.
    ''' </summary>
    Private Function ChangeServer(ByVal sAddress As String, ByVal sPassword As String, _
                                  ByRef sIP As String, ByRef iPort As Integer, _
                                  ByRef sErrorMessage As String, ByRef iErrorCode As Integer) As Boolean
        ' ProcessAddress splits the text into sIP and iPort. Because both are ByRef, the values
        ' reach the caller, and on a format failure its error text becomes the message.
        If Not ProcessAddress(sAddress, sIP, iPort, sErrorMessage) Then Return False
        ' The probe's reply text is not used. Only its success decides the change, and its error
        ' code is handed back for the log.
        Dim usGetStatus As New UDPSocket(sIP, iPort, "getstatus")
        If Not usGetStatus.Success Then
            sErrorMessage = "No response from " & sAddress & "."
            iErrorCode = usGetStatus.ErrorCode
            Return False
        End If
        Return True
    End Function
    Private Sub SetMasters(ByVal sIP As String, ByVal iPort As Integer, ByVal sPass As String, ByVal sName As String)
        ' Every timer poll and every console command targets these four fields. They are set only
        ' after a server has answered, or blanked after a failed change.
        MasterIPAddress = sIP
        MasterIPPort = iPort
        MasterPassword = sPass
        MasterName = sName
    End Sub
    Private Sub SetCaption(ByVal sName As String)
        Me.Text = sProgramName & " - " & sName
        txtConfigName.Text = sName
    End Sub
    Private Sub DebugLogHeader(ByVal sIP As String, ByVal iPort As Integer, ByVal sPass As String, _
                               ByVal sName As String, ByRef sDebugHeader As String)
        ' The header becomes the first lines of the log box and system log, ending with the server
        ' as name (ip:port).
        sDebugHeader = sProgramName & " " & sProgramVersion & vbCrLf & "Started: " & Now.ToString & vbCrLf & _
                       "Server: " & sName & " (" & sIP & ":" & iPort & ")"
    End Sub
    ''' <summary>
    ''' One poll. getstatus fills the server info, player and header tables, then rcon status
    ''' fills the status table. Only a server that does not answer getstatus fails the poll.
    ''' </summary>
    Private Function ControlLoop(ByVal sIPAddress As String, ByVal iIPPort As Integer, ByVal sPassword As String, _
                                 ByRef sErrorMessage As String, ByRef iErrorCode As Integer, _
                                 ByRef sReturnGetStatus As String, ByRef sReturnStatus As String) As Boolean
        Try
            ' The socket is built from the parameters, not the Master fields, so
            ' cmdSetServer_Click can poll a new server with its own values. Success and ReturnData
            ' are read straight after construction, with no separate send call.
            Dim usGetStatus As New UDPSocket(sIPAddress, iIPPort, "getstatus")
            ' bUDPSuccess is shared, so this result stays visible to other code until the next
            ' poll or console command overwrites it.
            bUDPSuccess = usGetStatus.Success
            If Not bUDPSuccess Then
                sErrorMessage = "No response from " & sIPAddress & ":" & iIPPort & "."
                iErrorCode = usGetStatus.ErrorCode
                Return False
            End If
            sReturnGetStatus = usGetStatus.ReturnData
            sUDPPing = usGetStatus.Ping
            ' Line 0 is the response header and line 1 the \cvar\value pairs. One line a player
            ' follows, and the last line feed leaves an empty string.
            Dim sLines() As String = Split(sReturnGetStatus, ControlChars.Lf)
            ' A reply with fewer than two lines makes this index throw. The Catch turns that into
            ' a failed poll that carries the exception message.
            sCvarArray = sLines(1)
            ' The header, the cvar line and the trailing empty string are not players, so the
            ' count subtracts 2. For example, header, cvars, three player lines and a final line
            ' feed split into six parts; UBound is 5, giving 3 players.
            iPCount = UBound(sLines) - 2
            ' Mid drops the leading backslash so the split alternates name and value: \a\1\b\2
            ' becomes a, 1, b, 2, and the loop reads pairs at 0 and 2. With an odd count, such as
            ' a, 1, b, the loop ends at 0 and the unpaired name is skipped.
            Dim sPairs() As String = Split(Mid(sCvarArray, 2), "\")
            For i As Integer = 0 To UBound(sPairs) - 1 Step 2
                ' LoadDataRow with True updates the row whose primary key matches the first value,
                ' adds a row otherwise, and accepts the changes. If the table is keyed on the name
                ' column, each poll refreshes rows rather than adding duplicates.
                _dtServerInfo.LoadDataRow(New Object() {sPairs(i), sPairs(i + 1)}, True)
            Next
            ' Both rows get the same measured ping. They are written after the cvars, so on a
            ' keyed table they replace any cvars of the same names.
            _dtServerInfo.LoadDataRow(New Object() {"ping", sUDPPing}, True)
            _dtServerInfo.LoadDataRow(New Object() {"rawping", sUDPPing}, True)
            ' The player and header tables come from the getstatus reply, before the rcon
            ' exchange, so they are filled even when the rcon part goes wrong.
            Add_dtPlayers(sReturnGetStatus)
            Add_dtInfo()
            Dim usStatus As New UDPSocket(sIPAddress, iIPPort, "RCON " & sPassword & " status", True)
            ' The flag is cleared before the parse. ProcessRCONFailed then sets the controls from
            ' the value left after this poll, not from an earlier one.
            bRCONFailed = False
            ' ParseStatus reads the reply with its bare line feeds, which PreParseStatus keeps.
            If PreParseStatus(usStatus.ReturnData, sReturnStatus) Then ParseStatus(sUDPReturnData)
            ProcessRCONFailed()
            ' A good poll ends a run of timeouts, so TimeOut counts again from 1 at the next
            ' failure.
            iTimeOutCount = 0
            Return True
        Catch ex As Exception
            ' Any error in parsing also fails the poll. By then, the tables may already hold part
            ' of this poll's rows.
            Console.WriteLine(ex.ToString)
            sErrorMessage = ex.Message
            Return False
        End Try
    End Function
    Private Sub SetMainTimer()
        ' The interval is 5000 ms. Each tick stops the timer and restarts it after the poll, so a
        ' poll starts about 5 seconds after the previous one ended, not on a fixed beat.
        MainTimer.Interval = 5000
        MainTimer.Start()
    End Sub
    Private Sub StartMainTimer()
        MainTimer.Start()
    End Sub
    Private Sub StopMainTimer()
        MainTimer.Stop()
    End Sub
    ''' <summary>
    ''' Mode 0 logs a good poll, 1 a failed start or server change, 2 a failed poll.
    ''' </summary>
    Private Sub WriteErrors(ByVal sTick As String, ByVal sPing As String, ByVal sMessage As String, _
                            ByVal iCode As Integer, ByVal iMode As Integer)
        ' Mode 0 logs the shared iPCount and the ping. Modes 1 and 2 log the message and code
        ' instead, and any other mode writes nothing.
        Select Case iMode
            Case 0
                OutputToDebugConsole(Now.ToString & " Poll " & sTick & ": " & iPCount & " players, ping " & sPing & " ms.")
            Case 1
                OutputToDebugConsole(Now.ToString & " No server set: " & sMessage & " (error " & iCode & ")")
            Case 2
                OutputToDebugConsole(Now.ToString & " Poll " & sTick & " failed: " & sMessage & " (error " & iCode & ")")
        End Select
    End Sub
#End Region
    Private Sub ChangePingTo(ByVal sPing As String)
        txtPing.Text = sPing
    End Sub
    Private Sub TimeOut()
        ' This counts consecutive failed polls. ControlLoop resets it to 0 on success.
        iTimeOutCount = iTimeOutCount + 1

        ' For example, if iTimeOutMin were 1 and iTimeOutMax 3, failures 1 and 2 only show the
        ' count, the third also clears tables, and later ones change nothing. Counts below
        ' iTimeOutMin fall through with no effect.
        Select Case iTimeOutCount
            Case iTimeOutMin To iTimeOutMax - 1
                Call ChangePingTo("No Response (" & iTimeOutCount & ")")
                ' MainTimer_Tick logs after TimeOut, so -1 is the ping written for the failed
                ' poll.
                sUDPPing = -1
            Case iTimeOutMax
                ' The status and player tables are cleared once, exactly at iTimeOutMax failures.
                ' The server info and header tables keep their last values.
                Call ClearDataTable(Me._dtStatus)
                Call ClearDataTable(Me._dtPlayerInfo)
                sUDPPing = -1
                Call ChangePingTo("No Response (" & iTimeOutCount & ")")
            ' Past the maximum, nothing is done, so the ping box keeps showing the count reached
            ' at the maximum.
            Case Is > iTimeOutMax

        End Select
    End Sub
    Private Sub ProcessRCONFailed()
        ' Both the send button and the whole menu strip follow the rcon result, so no menu or
        ' typed command can be sent while it reports failure.
        If bRCONFailed Then
            cmdSendCommand.Enabled = False
            MenuStrip1.Enabled = False
        Else
            cmdSendCommand.Enabled = True
            MenuStrip1.Enabled = True
        End If
    End Sub
    Private Sub MainTimer_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles MainTimer.Tick
        ' Stopping first keeps ticks from firing while the blocking UDP exchanges run.
        ' StartMainTimer at the end resumes the cycle whatever the result.
        Call StopMainTimer()
        iTickCount = iTickCount + 1

        If Not ControlLoop(MasterIPAddress, MasterIPPort, MasterPassword, sErrorMessage, iErrorCode, sReturnGetStatus, sReturnStatus) Then
            ' TimeOut runs before the log line so that the -1 ping it sets is the value logged.
            TimeOut()
            WriteErrors(iTickCount.ToString, sUDPPing, sErrorMessage, iErrorCode, 2)
        Else
            WriteErrors(iTickCount.ToString, sUDPPing, sErrorMessage, iErrorCode, 0)
        End If
        ' The error text and code are cleared so that a later poll or command does not carry this
        ' poll's error.
        sErrorMessage = ""
        iErrorCode = 0
        Call StartMainTimer()

    End Sub
    Private Sub cmdSetServer_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSetServer.Click
        ' The grid's current row index is used as the row position in dtServerList. DataRow column
        ' lookup by name ignores letter case, so Password, Name and Address reach the columns
        ' FireItUp reads in lower case.
        dr = dtServerList.Rows.Item(grdServerList.CurrentRowIndex)
        sPass = CStr(dr("Password"))
        sName = CStr(dr("Name"))

        If Not ChangeServer(CStr(dr("Address")), CStr(dr("Password")), sIP, iPort, sErrorMessage, iErrorCode) Then
            ' On failure, the old server's tables and target are dropped and polling stops, so no
            ' tick polls the blanked master address.
            ClearDataTable(dtServerInfo)
            ClearDataTable(dtInfo)
            ClearDataTable(dtPlayerInfo)
            StopMainTimer()
            SetMasters("", 0, "", "")
            SetCaption("No Connection Detected")
            WriteErrors(iTickCount.ToString, sUDPPing, sErrorMessage, iErrorCode, 1)
            tabMain.SelectTab("tabLog")
            ' Moving the caret to the end scrolls the log box to the failure line just written.
            txtLog.SelectionStart = Len(txtLog.Text)
            txtLog.ScrollToCaret()
        Else
            ' SetBindings was skipped at a failed start, so it runs here, before the first poll
            ' fills the tables.
            If bBadStart Then
                SetBindings()
            End If
            SetMasters(sIP, iPort, sPass, sName)
            SetCaption(sName)
            ' Tick numbers restart for the new server. The immediate poll below is logged as tick
            ' 0 and the timer's first poll as tick 1.
            iTickCount = 0
            ' The new server is polled at once. SetMainTimer then starts the 5-second cycle
            ' whatever this poll returned.
            If Not ControlLoop(sIP, iPort, sPass, sErrorMessage, iErrorCode, sReturnGetStatus, sReturnStatus) Then
                WriteErrors(iTickCount.ToString, sUDPPing, sErrorMessage, iErrorCode, 2)
            Else
                WriteErrors(iTickCount.ToString, sUDPPing, sErrorMessage, iErrorCode, 0)
            End If
            tabMain.SelectTab("tabStatus")
            SetMainTimer()
        End If
    End Sub
    Private Sub mnuRCONCommands_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuRCONCommands.Click
        Try
            ' All six submenus are emptied and rebuilt each time the menu opens, so they list the
            ' players from the latest status parse.
            mnuKickSinglePlayer.DropDownItems.Clear()
            mnuSayToPlayer.DropDownItems.Clear()
            mnuToPlay.DropDownItems.Clear()
            mnuToSpec.DropDownItems.Clear()
            mnuToRed.DropDownItems.Clear()
            mnuToBlue.DropDownItems.Clear()
            Dim Loop1 As Integer
            Dim iloop As Integer
            Dim sEntry As String
            ' The arrays are sized from iPCount, the getstatus player count, while the rows come
            ' from dtStatus. With zero players, the bounds 0 To -1 give empty arrays and the menus
            ' stay empty. If dtStatus holds fewer rows than iPCount, Rows throws and the Catch
            ' leaves the menus partly built.
            Dim sSlot(0 To iPCount - 1) As String
            Dim sNames(0 To iPCount - 1) As String
            ReDim PopUps(0 To iPCount - 1)


            For Loop1 = 0 To iPCount - 1
                dr = dtStatus.Rows(Loop1)


                ' Slots below 10 get a leading space so that the string sort follows the numbers.
                ' For example, ' 5 = x' sorts before '12 = y' because a space sorts before any
                ' digit.
                If dr("slot") < 10 Then
                    sSlot(Loop1) = " " & dr("slot")
                Else
                    sSlot(Loop1) = dr("slot")
                End If
                sNames(Loop1) = dr("name")
                ' The item text 'slot = name' is what the popup handlers split on '=' to get the
                ' slot or the name back.
                PopUps(Loop1) = sSlot(Loop1) & " = " & sNames(Loop1)
            Next Loop1

            Array.Sort(PopUps)

            For iloop = 0 To PopUps.Length - 1
                sEntry = PopUps(iloop)
                ' Each submenu attaches its own handler, so the same entry text leads to a
                ' different command depending on which submenu it was picked from.
                mnuKickSinglePlayer.DropDownItems.Add(sEntry, FakeImage, evntKickPlayer)
                mnuSayToPlayer.DropDownItems.Add(sEntry, FakeImage, evntSayToPlayer)
                mnuToPlay.DropDownItems.Add(sEntry, FakeImage, evntTeamPlay)
                mnuToSpec.DropDownItems.Add(sEntry, FakeImage, evntTeamSpec)
                mnuToRed.DropDownItems.Add(sEntry, FakeImage, evntTeamRed)
                mnuToBlue.DropDownItems.Add(sEntry, FakeImage, evntTeamBlue)
            Next iloop

        Catch ex As Exception
            Console.WriteLine(ex.ToString)

        End Try
    End Sub
#Region " Handle Console I/O "
    Private Sub cmdSendCommand_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdSendCommand.Click
        ' An empty box sends nothing. Any other text is sent as typed, and a reply is expected.
        If txtCommandInput.Text = "" Then Exit Sub
        SendReceiveConsole(txtCommandInput.Text, True, True)
    End Sub
#End Region
#Region " Server List "
    Private Sub cmdReloadServerList_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdReloadServerList.Click
        ReLoadServerList(sServerList)
    End Sub
    Private Sub cmdWriteServerList_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdWriteServerList.Click
        Call WriteXML(dsServerList, sServerList)
    End Sub
    ''' <summary>
    ''' Reads the list anew into dsServerList and shows its "serverlist" table in grdServerList.
    ''' </summary>
    Private Function ReLoadServerList(ByVal sPath As String) As Boolean
        If Not FileExists(sPath) Then
            OutputToDebugConsole("Server list not found: " & sPath)
            Return False
        End If
        ' Reset clears both tables and schema, so the new file's structure replaces the old one
        ' instead of being merged into it.
        dsServerList.Reset()
        dsServerList.ReadXml(sPath)
        ' The file needs a serverlist table. Tables returns Nothing for a missing name, which
        ' would leave dtServerList and the grid source empty.
        dtServerList = dsServerList.Tables("serverlist")
        grdServerList.DataSource = dtServerList
        cmdSetServer.Enabled = True
        Return True
    End Function
    Private Sub WriteXML(ByVal dsData As DataSet, ByVal sPath As String)
        ' The whole data set, including edits made through the bound grid, is written back to the
        ' path the list was read from.
        dsData.WriteXml(sPath)
    End Sub
#End Region
#Region " Console Input Output "
    ''' <summary>
    ''' This stops polling so that the command's UDP exchange does not overlap a status poll. The
    ''' packet text is "RCON &lt;password&gt; &lt;command&gt;". It returns True whenever no
    ''' exception is thrown, even if the send failed; the send result goes to bUDPSuccess.
    ''' </summary>
    Private Function SendReceiveConsole(ByVal CommandToSend As String, ByVal PacketFlag As Boolean, ByVal ReturnData As Boolean) As Boolean
        Try
            StopMainTimer()
            ' The password travels in the packet, but the echo lines below write only
            ' CommandToSend, so the password does not appear in the console box or the logs from
            ' here.
            Dim usEcho As New UDPSocket(MasterIPAddress, MasterIPPort, "RCON " & MasterPassword & " " & CommandToSend, PacketFlag)
            ' The underline matches the prompt's length. For example, a time shown as 14:05:09 and
            ' the command status give '14:05:09:> status', which is 17 characters, so the line
            ' holds 17 '=' signs.
            Dim sConsoleLineEntry As String = vbCrLf & TimeOfDay & ":> " & CommandToSend & vbCrLf & New String("="c, Len(TimeOfDay & ":> " & CommandToSend))

            ' The echo goes to both boxes and both log files before the reply, so each reply
            ' appears under its own command.
            OutputToConsole(RemoveCodes(sConsoleLineEntry))
            OutputToDebugConsole(RemoveCodes(sConsoleLineEntry))
            bUDPSuccess = usEcho.Success
            If ReturnData Then
                ' The same reply is parsed twice, once for each box, and gives the same text both
                ' times.
                OutputToConsole(ParseReturnData(usEcho.ReturnData))
                OutputToDebugConsole(ParseReturnData(usEcho.ReturnData))
            Else
                ' When no reply is expected, this fixed text is shown in place of whatever came
                ' back.
                OutputToConsole("Return Data Not Expected")
                OutputToDebugConsole("Return Data Not Expected")
            End If
            ' After a failed start, the timer is left stopped.
            If Not bBadStart Then StartMainTimer()
            Return True

        Catch ex As Exception
            Console.WriteLine(ex.ToString)
            If Not bBadStart Then StartMainTimer()
            Return False

        End Try
    End Function
    Private Function InputData(ByVal sPrompt As String, ByVal sTitle As String) As String
        Return InputBox(sPrompt, sTitle)
    End Function
    ''' <summary>
    ''' Quotes the text of a say, so that a ";" typed in it or in a player's name cannot end the
    ''' command and start another. A quote in it, which would end the quoted text, becomes "'".
    ''' </summary>
    Private Function QuoteText(ByVal sText As String) As String
        ' For example, He said "go" becomes "He said 'go'", with the outer quotes added.
        Return Chr(34) & Replace(sText, Chr(34), "'") & Chr(34)
    End Function
    Private Function ParseReturnData(ByVal DataString As String) As String
        '=========================================================================================================================
        '
        'Original RCON client has these characters stripped:  ÿ (No Brackets) (255), Control characters: & (38) ; (59)
        '
        'Output from the server looks like this (Watch data for show, use non-wordwrap to see whole lines.):
        '
        '   unknowncommand: kick all12
        '
        '   broadcast: print "All Players Were Kicked\n"
        '
        '   Player All is not on the server\n
        '
        '=========================================================================================================================
        Try
            ' An empty reply is shown as a fixed notice rather than as a blank line.
            If DataString = "" Then
                DataString = "No Data Returned"
            Else
                ' The prefix of four character-255s, print and a line feed is removed first, while
                ' its line feed is still a bare Chr(10) that the later conversion would otherwise
                ' change.
                DataString = Replace(DataString, ChrW(255) & ChrW(255) & ChrW(255) & ChrW(255) & "print" & Chr(10), "")
                DataString = Replace(DataString, "broadcast: print ", "")      'was "print ", removing all occurances "broadcast: print "
                ' This matches the two characters backslash and n as text, since VB strings have
                ' no escape sequences.
                DataString = Replace(DataString, "\n", "")          '-----------------------------------------------------------------
                DataString = Replace(DataString, Chr(34), "")       'Chr(34) = "  '
                DataString = Replace(DataString, "@@@", "")         '@@@ - location in beginning of some returns, needs removed
                DataString = Replace(DataString, "WAS_KICKED", "was kicked")        'WAS_KICKED changed to was kicked
                DataString = Replace(DataString, "ClientDisconnect", "Client Disconnect")   'ClientDisconnect changed to Client Disconnect
                ' These removals must run before line feeds become vbCrLf, because their patterns
                ' end in a bare Chr(10).
                DataString = Replace(DataString, "Player all is not on the server" & Chr(10), "") 'these are to remove annoying output from echo
                DataString = Replace(DataString, "Player allbots is not on the server" & Chr(10), "")
                ' Every bare line feed left is turned into CR LF so that the multiline text box
                ' breaks the lines.
                DataString = Replace(DataString, Chr(10), vbCrLf)
                DataString = RemoveCodes(DataString)
            End If
            Return DataString
        Catch ex As Exception
            Console.WriteLine(ex.ToString)
            Return "Error in Function: ParseRetrunData"
        End Try
    End Function
    Private Sub OutputToConsole(ByVal DataString As String)
        ' Setting Text raises TextChanged, which limits the box's length and scrolls it to the
        ' end.
        txtConsole.Text = txtConsole.Text & DataString & vbCrLf
        ' The log file gets every line, even after the box has been cleared.
        jlwConsole.WriteFile(DataString)
    End Sub
    Private Sub txtConsole_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtConsole.TextChanged
        ' At 25000 characters the whole box is emptied, not trimmed. Setting Text raises this
        ' handler again, which then finds the box short and only scrolls.
        If Len(txtConsole.Text) >= 25000 Then txtConsole.Text = ""
        txtConsole.SelectionStart = Len(txtConsole.Text)
        txtConsole.ScrollToCaret()
    End Sub
    Private Sub OutputToDebugConsole(ByVal DataString As String)
        txtLog.Text = txtLog.Text & DataString & vbCrLf
        jlwSystem.WriteFile(DataString)
        ' Each debug line goes to three places: the log box, the system log file and the standard
        ' console.
        Console.WriteLine(DataString)
    End Sub
    Private Sub txtLog_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtLog.TextChanged
        ' This uses the same 25000-character limit as the console box. The system log file keeps
        ' the full history.
        If Len(txtLog.Text) >= 25000 Then txtLog.Text = ""
        txtLog.SelectionStart = Len(txtLog.Text)
        txtLog.ScrollToCaret()
    End Sub
#End Region
#Region " Handle Console Commands "
    '=========================================================================================================================
    '
    'Output from these functions should be in the form as follows:  42:42 - Entering - Player5 was kicked ((a) code for gender)
    '
    '=========================================================================================================================
#Region "Popup Menu Events"
    Private Sub KickPlayer(ByVal sender As Object, ByVal e As EventArgs)
        Dim sArr(0) As String
        ' sender is late-bound here, reading the clicked item's text. Splitting ' 5 = name' on '='
        ' gives ' 5 ' and ' name', and Trim leaves the slot 5.
        sArr = Split(sender.text.ToString, "=")
        sArr(0) = Trim(sArr(0))
        SendReceiveConsole("clientkick " & sArr(0), True, True)
    End Sub
    Private Sub SayToPlayer(ByVal sender As Object, ByVal e As EventArgs)
        Dim sArr(1) As String
        sArr = Split(sender.text.ToString, "=")
        ' Index 1 is the name part, so a name containing '=' is cut at its first '='.
        sArr(1) = Trim(sArr(1))
        ' The name, the ^7 ; text and the typed message are quoted as one svsay argument. Cancel
        ' in the input box returns an empty string, which is still sent after the name.
        SendReceiveConsole("svsay " & QuoteText("To " & sArr(1) & "^7 ;" & InputData("Type a message to send to the server", "Server Say To All")), True, False)
    End Sub
    Private Sub TeamPlay(ByVal sender As Object, ByVal e As EventArgs)
        Dim sArr(0) As String
        sArr = Split(sender.text.ToString, "=")
        sArr(0) = Trim(sArr(0))
        ' forceteam gets the slot alone here, while TeamSpec, TeamRed and TeamBlue add a team
        ' name.
        SendReceiveConsole("forceteam " & sArr(0), True, True)
    End Sub
    Private Sub TeamSpec(ByVal sender As Object, ByVal e As EventArgs)
        Dim sArr(0) As String
        sArr = Split(sender.text.ToString, "=")
        sArr(0) = Trim(sArr(0))
        SendReceiveConsole("forceteam " & sArr(0) & " spectator", True, True)
    End Sub
    Private Sub TeamRed(ByVal sender As Object, ByVal e As EventArgs)
        Dim sArr(0) As String
        sArr = Split(sender.text.ToString, "=")
        sArr(0) = Trim(sArr(0))
        SendReceiveConsole("forceteam " & sArr(0) & " red", True, True)
    End Sub
    Private Sub TeamBlue(ByVal sender As Object, ByVal e As EventArgs)
        Dim sArr(0) As String
        sArr = Split(sender.text.ToString, "=")
        sArr(0) = Trim(sArr(0))
        SendReceiveConsole("forceteam " & sArr(0) & " blue", True, True)
    End Sub
#End Region
#Region "RCON Menu"
    Private Sub mnuKickAllPlayers_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuKickAllPlayers.Click
        ' ParseReturnData strips the 'is not on the server' lines that come back for all and
        ' allbots.
        SendReceiveConsole("kick all", True, True)
    End Sub
    Private Sub mnuKickAllBots_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuKickAllBots.Click
        SendReceiveConsole("kick allbots", True, True)
    End Sub
    Private Sub mnuMapRestart_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuMapRestart.Click
        ' map_restart and vstr nextmap are sent without expecting a reply, so the console shows
        ' the fixed notice.
        SendReceiveConsole("map_restart", True, False)
    End Sub
    Private Sub mnuNextMap_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuNextMap.Click
        SendReceiveConsole("vstr nextmap", True, False)
    End Sub
    Private Sub mnuKillServer_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuKillServer.Click
        SendReceiveConsole("killserver", True, True)
    End Sub
    Private Sub mnuQuitServer_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuQuitServer.Click
        SendReceiveConsole("quit", True, True)
    End Sub
    Private Sub mnuSayToAll_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuSayToAll.Click
        SendReceiveConsole("svsay " & QuoteText(InputData("Type a message to send to the server below", "Server Say To All")), True, False)
    End Sub
#End Region
#Region "Player Status Menu"
    Private Sub cnmForceTeamPlay_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cxmnuForceToPlay.Click
        ' Each context-menu click only picks a mode string; subPlayerStatusContextMenu acts on the
        ' selected status row.
        subPlayerStatusContextMenu("play")
    End Sub
    Private Sub cnmForceTeamSpec_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cxmnuForceToSpec.Click
        subPlayerStatusContextMenu("spec")
    End Sub
    Private Sub cnmForceTeamBlue_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cxmnuForceToBlue.Click
        subPlayerStatusContextMenu("blue")
    End Sub
    Private Sub cnmForceTeamRed_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cxmnuForceToRed.Click
        subPlayerStatusContextMenu("red")
    End Sub
    Private Sub cnmVerbalWarning_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cxmnuWarning1.Click
        subPlayerStatusContextMenu("verbal")
    End Sub
    Private Sub cnmVerbalWarningSpec_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cxmnuWarning2.Click
        subPlayerStatusContextMenu("verbalspec")
    End Sub
    Private Sub cnmVerbalWarningKick_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cxmnuWarning3.Click
        subPlayerStatusContextMenu("verbalkick")
    End Sub
    Private Sub cnmVerbalWarningBanKick_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cxmnuWarning4.Click
        subPlayerStatusContextMenu("verbalbankick")
    End Sub
    Private Sub cnmSayToAll_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cxmnuSayToAll.Click
        subPlayerStatusContextMenu("svsaytoall")
    End Sub
    Private Sub cnmSayTo_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cxmnuSayToPlayer.Click
        subPlayerStatusContextMenu("svsaytoplayer")
    End Sub
    Private Sub cnmClientKick_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cxmnuKickPlayer.Click
        subPlayerStatusContextMenu("kick")
    End Sub
    Private Sub cnmBanClientKick_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cxmnuBanKick.Click
        subPlayerStatusContextMenu("bankick")
    End Sub
    Private Sub cnmBan_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cxmnuBan.Click
        subPlayerStatusContextMenu("ban")
    End Sub
    Private Sub cnmUnBan_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cxmnuUnBan.Click
        subPlayerStatusContextMenu("unban")
    End Sub
    Private Sub subPlayerStatusContextMenu(ByVal mode As String)
        Dim sAddress, sStub, sSlot, sName As String
        ' The grid is refreshed before CurrentRowIndex is read, and that index is used as the row
        ' position in dtStatus.
        grdStatus.Refresh()
        Dim dr As DataRow = dtStatus.Rows(grdStatus.CurrentRowIndex)
        Console.WriteLine(grdStatus.CurrentRowIndex)
        ' Converting through Integer leaves the slot as plain digits. A slot that is not a number
        ' throws here, outside any Try.
        Dim iPlay As Integer = CInt(dr("slot"))
        Console.WriteLine(dr("slot"))
        sSlot = CStr(iPlay)
        sName = CStr(dr("name"))
        sAddress = CStr(dr("ipaddress"))
        Select Case mode
            Case "play"
                SendReceiveConsole("forceteam " & sSlot, True, True)
            Case "spec"
                SendReceiveConsole("forceteam " & sSlot & " spectator", True, True)
            Case "red"
                SendReceiveConsole("forceteam " & sSlot & " red", True, True)
            Case "blue"
                SendReceiveConsole("forceteam " & sSlot & " blue", True, True)
            Case "verbal"
                ' Every warning, ban, unban and player say is refused for bots through
                ' BOTCommandError. The kick, forceteam and say-to-all modes have no such guard, so
                ' they also act on bots.
                If BOTCommandError(sAddress) Then Exit Sub
                SendReceiveConsole("svsay " & QuoteText("To " & sName & "^7 ;This is warning 1."), True, False)
            Case "verbalspec"
                If BOTCommandError(sAddress) Then Exit Sub
                ' The warning is sent before forceteam, so the player gets it before being moved.
                SendReceiveConsole("svsay " & QuoteText("To " & sName & "^7 ;This is warning 2, you are moved to spectator."), True, False)
                SendReceiveConsole("forceteam " & sSlot & " spectator", True, True)
            Case "verbalkick"
                If BOTCommandError(sAddress) Then Exit Sub
                SendReceiveConsole("svsay " & QuoteText("To " & sName & "^7 ;This is warning 3, you are kicked."), True, False)
                SendReceiveConsole("clientkick " & sSlot, True, True)
            Case "verbalbankick"
                If BOTCommandError(sAddress) Then Exit Sub
                SendReceiveConsole("svsay " & QuoteText("To " & sName & "^7 ;This is warning 4, you are banned and kicked."), True, False)
                ' addip is sent before clientkick, so the address is banned before the player is
                ' removed from the slot.
                SendReceiveConsole("addip " & sAddress, True, True)
                SendReceiveConsole("clientkick " & sSlot, True, True)
            Case "svsaytoall"
                ' The prompt names the player, but the text goes to everyone without the To
                ' prefix.
                sStub = InputBox("What do you want to say to " & sName & " ?")
                SendReceiveConsole("svsay " & QuoteText(sStub), True, False)
            Case "svsaytoplayer"
                If BOTCommandError(sAddress) Then Exit Sub
                sStub = InputBox("What do you want to say to " & sName & " ?")
                SendReceiveConsole("svsay " & QuoteText("To " & sName & "^7 ;" & sStub), True, False)
            Case "ban"
                If BOTCommandError(sAddress) Then Exit Sub
                SendReceiveConsole("addip " & sAddress, True, True)
            Case "kick"
                SendReceiveConsole("clientkick " & sSlot, True, True)
            Case "bankick"
                If BOTCommandError(sAddress) Then Exit Sub
                SendReceiveConsole("addip " & sAddress, True, True)
                SendReceiveConsole("clientkick " & sSlot, True, True)
            Case "unban"
                If BOTCommandError(sAddress) Then Exit Sub
                ' removeip takes the address from the status row, so an unban can only target a
                ' player who is listed in the status grid.
                SendReceiveConsole("removeip " & sAddress, True, True)
        End Select
    End Sub
    ''' <summary>
    ''' ParseStatus writes "-" as a bot's address. Commands that need an address are refused for
    ''' bots with a message, and True is returned.
    ''' </summary>
    Private Function BOTCommandError(ByVal sAddress As String) As Boolean
        If sAddress <> "-" Then Return False
        MsgBox("This command can not be used on a BOT.", MsgBoxStyle.Exclamation, sMsgTitle)
        Return True
    End Function
#End Region
#End Region
#Region " Process IP Address "
    Private Function ProcessAddress(ByVal sAddress As String, ByRef sIPAddress As String, _
                                    ByRef iPort As Integer, _
                                    ByRef sErrorMessage As String) As Boolean
        Try
            'test for valid number of '.' characters
            If Not CheckMask01(sAddress, sErrorMessage) Then
                sIPAddress = ""
                iPort = 0
                Return False
            End If
            'test for valid number of ':' characters
            If Not CheckMask02(sAddress, sErrorMessage) Then
                sIPAddress = ""
                iPort = 0
                Return False
            End If
            'find string is numeric after split.
            Dim sArr() As String = Split(sAddress, ":")
            ' Dots are removed so the four octets are tested as one run of digits. IsNumeric also
            ' accepts forms such as a sign, which the range checks then judge.
            If Not CheckNumberic(sArr(0).Replace(".", ""), sErrorMessage) Then
                Return False
            End If
            If Not CheckNumberic(sArr(1), sErrorMessage) Then
                Return False
            End If
            'check range of numbers
            If Not CheckIPNumberRange(sArr(0), sErrorMessage) Then
                Return False
            End If
            'check range of numbers
            If Not CheckPortNumberRange(sArr(1), sErrorMessage) Then
                Return False
            End If
            ' The range check has already kept the port within 1 to 65535, so CInt cannot overflow
            ' here.
            sErrorMessage = "ProcessAddress passed."
            sIPAddress = sArr(0)
            iPort = CInt(sArr(1))
            Return True
        Catch ex As Exception
            Console.WriteLine(ex.ToString)
            sErrorMessage = ex.ToString
            Return False
        End Try
    End Function
    Private Function CheckMask01(ByVal DataString As String, ByRef sErrorMessage As String) As Boolean
        Dim iCount As Integer = 0
        For i As Integer = 1 To Len(DataString)
            If Mid(DataString, i, 1) = "." Then
                iCount = iCount + 1
            End If
        Next
        ' Exactly three dots are required. Leading, trailing or adjacent dots still pass this
        ' count and are left to the later checks.
        If iCount <> 3 Then
            sErrorMessage = "CheckMask01 failed."
            Return False
        Else
            sErrorMessage = "CheckMask01 passed."""
            Return True
        End If
    End Function
    Private Function CheckMask02(ByVal DataString As String, _
                                                    ByRef sErrorMessage As String) As Boolean
        Dim iCount As Integer = 0
        For i As Integer = 1 To Len(DataString)
            If Mid(DataString, i, 1) = ":" Then
                iCount = iCount + 1
            End If
        Next
        ' With exactly one colon, the split in ProcessAddress gives exactly two parts.
        If iCount <> 1 Then
            sErrorMessage = "CheckMask02 failed."
            Return False
        Else
            Return True
        End If
    End Function
    Private Function CheckNumberic(ByVal sAddress As String, ByRef sErrorMessage As String) As Boolean
        Try
            If Not IsNumeric(sAddress) Then
                sErrorMessage = "CheckNumberic failed."
                Return False
            End If
            sErrorMessage = "CheckNumberic passed."
            Return True
        Catch ex As Exception
            Console.WriteLine(ex.ToString)
            Return False
        End Try
    End Function
    Private Function CheckIPNumberRange(ByVal DataString As String, ByRef sErrorMessage As String) As Boolean
        Dim sArr(0) As String
        Try
            ' Loopback is accepted before the loop.
            If DataString = "127.0.0.1" Then Return True
            sArr = Split(DataString, ".")
            ' The three dots checked by CheckMask01 give four parts. Each octet string is compared
            ' with numbers by late-bound conversion, so 256 fails and 255 passes. An empty or
            ' unconvertible octet throws, and the Catch returns False.
            For i As Integer = 0 To 3
                If sArr(i) < 0 Or sArr(i) > 255 Then
                    sErrorMessage = "CheckIPNumberRange failed."
                    Return False
                End If
            Next
            sErrorMessage = "CheckIPNumberRange passed."
            Return True
        Catch ex As Exception
            Console.WriteLine(ex.ToString)
            Return False
        End Try
    End Function
    Private Function CheckPortNumberRange(ByVal DataString As String, _
                                                    ByRef sErrorMessage As String) As Boolean
        Try
            ' The port string converts to a number for the comparison: 0 and 65536 fail, and 1
            ' through 65535 pass. Text that cannot convert throws, and the Catch returns False.
            If DataString < 1 Or DataString > 65535 Then
                sErrorMessage = "CheckPortNumberRange failed."
                Return False
            End If
            Return True
        Catch ex As Exception
            Console.WriteLine(ex.ToString)
            Return False
        End Try

    End Function
#End Region
End Class
