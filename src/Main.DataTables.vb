' Builds the DataTables behind the status grid, the server-info and player grids and the header
' controls, then fills them from text the game server sends back over UDP. SetBindings must run
' first, since every parse method writes into tables it creates. PreParseStatus strips the reply
' header and flags a rejected rcon password before ParseStatus cuts the fixed-width status lines
' into rows. Add_dtPlayers loads player lines, and Add_dtInfo reads cvars from the server-info
' table by key to build one formatted header row. The remaining functions format paths, names,
' game types, lag steps and date and time text.
Imports System.Text
Partial Public Class Main
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Keyed on cvar in SetBindings, so Add_dtInfo can fetch each header value with Rows.Find.
    ''' </summary>
    Private WithEvents _dtServerInfo As DataTable


#Region "Data Table"

    ''' <summary>
    ''' Makes the tables behind the grids and the header. Each is named as its grid style's
    ''' MappingName, and its columns lie in the order the code loads them.
    ''' </summary>
    Private Sub SetBindings()
        _dtStatus = NewTable("status", "slot", "frags", "ping", "name", "message", "ipaddress", "iport", "qport", "rate")
        _dtServerInfo = NewTable("serverinfo", "cvar", "value")
        ' The first slot of pk is reused for each key before it is assigned. With index as the
        ' player key, LoadDataRow overwrites an existing player row instead of adding a duplicate.
        pk(0) = _dtServerInfo.Columns("cvar")
        _dtServerInfo.PrimaryKey = pk
        _dtPlayerInfo = NewTable("playerinfo", "index", "frags", "ping", "name")
        pk(0) = _dtPlayerInfo.Columns("index")
        _dtPlayerInfo.PrimaryKey = pk
        _dtInfo = NewTable("info", "sv_hostname", "gamename", "version", "protocol", "g_gametype", "mapname", _
                           "sv_maxclients", "fraglimit", "timelimit", "capturelimit", "ping", "rawping")
        grdStatus.DataSource = _dtStatus
        grdServerInfo.DataSource = _dtServerInfo
        grdPlayerInfo.DataSource = _dtPlayerInfo
        ' Simple bindings show the current row of _dtInfo, and Add_dtInfo keeps that table at one
        ' row.
        txtHostName.DataBindings.Add("Text", _dtInfo, "sv_hostname")
        txtGameName.DataBindings.Add("Text", _dtInfo, "gamename")
        txtVersion.DataBindings.Add("Text", _dtInfo, "version")
        txtProtocol.DataBindings.Add("Text", _dtInfo, "protocol")
        txtGameType.DataBindings.Add("Text", _dtInfo, "g_gametype")
        txtMapName.DataBindings.Add("Text", _dtInfo, "mapname")
        txtPlayerCount.DataBindings.Add("Text", _dtInfo, "sv_maxclients")
        txtFragLimit.DataBindings.Add("Text", _dtInfo, "fraglimit")
        txtTimeLimit.DataBindings.Add("Text", _dtInfo, "timelimit")
        txtCaptureLimit.DataBindings.Add("Text", _dtInfo, "capturelimit")
        txtPing.DataBindings.Add("Text", _dtInfo, "ping")
        ' The bar's Value comes from rawping, which Add_dtInfo has already turned into a 0 to 100
        ' step with LagMeterValue.
        barLagMeter.DataBindings.Add("Value", _dtInfo, "rawping")
        ' Reached only once every table and binding exists, so an exception earlier leaves the
        ' flag unchanged.
        bBadStart = False
    End Sub

    ''' <summary>
    ''' Columns added by name alone are of type String, so integers loaded later, such as frags, are
    ''' stored as text.
    ''' </summary>
    Private Function NewTable(ByVal sName As String, ByVal ParamArray sColumns() As String) As DataTable
        NewTable = New DataTable(sName)
        For Each sColumn As String In sColumns
            NewTable.Columns.Add(sColumn)
        Next
    End Function

    ' After a failed start there are no tables yet.
    Private Sub ClearDataTable(ByVal dtTable As DataTable)
        If dtTable IsNot Nothing Then dtTable.Clear()
    End Sub

    'Holds player information such as score, ping and name
    Private Function Add_dtPlayers(ByVal ServerResponse As String) As Boolean
        Try
            ' Exit Function here returns the default, False.
            If Len(ServerResponse) = 0 Then Exit Function
            'Loads the delimited string and parses the data
            Dim sValue As StringBuilder
            Dim Row() As String
            Dim icount As Int32
            Dim Line As New StringBuilder(ServerResponse)
            ' Drops the first line up to its line feed. With no line feed, IndexOf gives -1 and
            ' nothing is removed.
            Line = Line.Remove(0, Line.ToString.IndexOf(ControlChars.Lf) + 1)
            Row = Split(Line.ToString, ControlChars.Lf)
            Dim ival1, ival2 As Integer
            Dim objitemarray(3) As Object
            Dim sVal As String
            icount = _dtPlayerInfo.Rows.Count
            ' Rows are updated in place by key, so the table is cleared only once it holds more
            ' rows than iPCount.
            If icount > iPCount Then _dtPlayerInfo.Clear()
            ' Skips Row(0) and the text after the last line feed. For "h1\nh2\n3 50 "Bob"\n", Row
            ' is {"h2", "3 50 "Bob"", ""}, and only i = 1 loads, as index 1, frags 3, ping 50,
            ' name Bob.
            For i As Int32 = 1 To UBound(Row) - 1
                sValue = New StringBuilder(Row(i))
                ' Each line needs two space-separated integers. A line without them throws, and
                ' the method returns False while keeping the rows already loaded.
                ival1 = CInt(sValue.ToString.Substring(0, sValue.ToString.IndexOf(" ")))
                sValue = sValue.Remove(0, sValue.ToString.IndexOf(" ") + 1)
                ival2 = CInt(sValue.ToString.Substring(0, sValue.ToString.IndexOf(" ")))
                sValue = sValue.Remove(0, sValue.ToString.IndexOf(" ") + 1)
                sVal = sValue.ToString
                objitemarray(0) = i
                objitemarray(1) = ival1
                objitemarray(2) = ival2
                objitemarray(3) = sVal.Replace(ControlChars.Quote, "")

                _dtPlayerInfo.BeginLoadData()
                ' With True, the row is accepted at once. An existing row with the same index is
                ' overwritten, and otherwise a row is added.
                dr = _dtPlayerInfo.LoadDataRow(objitemarray, True)
                _dtPlayerInfo.EndLoadData()
            Next

            Add_dtPlayers = True
        Catch ex As Exception
            Console.WriteLine(ex.ToString)
            Add_dtPlayers = False
        End Try
    End Function

    'Populates the UI's data table with game info
    Private Function Add_dtInfo() As Boolean
        Dim sKey As String
        Dim dcDataCol As DataColumn
        Dim sValue As String
        Try
            ' Rebuilt from scratch on each call, so the bound controls always see exactly one row.
            _dtInfo.Rows.Clear()
            dr = _dtInfo.NewRow
            For Each dcDataCol In _dtInfo.Columns
                sKey = dcDataCol.ToString
                ' A missing cvar makes Find return Nothing, and indexing it throws. The method
                ' then returns False with _dtInfo left empty.
                sValue = Me.dtServerInfo.Rows.Find(dcDataCol)("value")
                Select Case sKey
                    Case "g_gametype"
                        sValue = GameName(sValue)
                    Case "fraglimit"
                        ' Only exactly 1 takes the singular, so "1" gives "1 Frag" and "20" gives
                        ' "20 Frags". Non-numeric text throws.
                        If CDbl(sValue) <> 1 Then
                            sValue = sValue & " Frags"
                        Else
                            sValue = sValue & " Frag"
                        End If
                    Case "timelimit"
                        If CDbl(sValue) <> 1 Then
                            sValue = sValue & " Minutes"
                        Else
                            sValue = sValue & " Minute"
                        End If
                    Case "capturelimit"
                        If CDbl(sValue) <> 1 Then
                            sValue = sValue & " Captures"
                        Else
                            sValue = sValue & " Capture"
                        End If
                    Case "sv_maxclients"
                        ' With iPCount 5 and sv_maxclients "16", this gives "Players: 5/16".
                        sValue = "Players: " & iPCount & "/" & sValue
                    Case "ping"
                        sValue = "Pinging at " & sValue & " ms."
                    ' A raw ping of 250 is stored as bar step 20.
                    Case "rawping" : sValue = LagMeterValue(CInt(sValue))
                End Select
                dr(dcDataCol) = sValue

            Next
            _dtInfo.Rows.Add(dr)
            _dtInfo.AcceptChanges()

            Add_dtInfo = True
        Catch ex As Exception
            Console.WriteLine(ex.ToString)
            Add_dtInfo = False
        End Try
    End Function
#End Region

#Region "Functions"
    Public Function FileExists(ByVal strPath As String) As Boolean
        ' Dir returns an empty string when nothing matches the path.
        Return Dir(strPath) <> ""
    End Function

    Public Function CheckPath(ByVal Path As String) As String
        ' Adds a backslash only to a non-empty path that lacks one, so "C:\a" becomes "C:\a\" and
        ' an empty path stays empty.
        If Path <> "" AndAlso Path(Path.Length - 1) <> "\" Then
            Path = Path & "\"
        End If
        Return Path
    End Function
    ''' <summary>
    ''' Removes caret-digit colour codes, so "^1Red^7Bob" becomes "RedBob".
    ''' </summary>
    Public Function RemoveCodes(ByVal sValue As String) As String
        For i As Int32 = 0 To 9
            sValue = Replace(sValue, "^" & i, "")
        Next
        Return sValue
    End Function
    Public Function GameName(ByVal sValue As String) As String
        ' Each case compares the string as a number, so non-numeric text throws. Numbers without a
        ' case return "ERROR".
        Select Case sValue
            Case 0 : Return "Free For All"
            Case 1 : Return "HFFA"
            Case 2 : Return "Jedi Master"
            Case 3 : Return "Duel"
            Case 4 : Return "Power Duel"
            Case 6 : Return "Team Free For All"
            Case 7 : Return "Siege"
            Case 8 : Return "Capture the Flag"
            Case Else : Return "ERROR"

        End Select
    End Function

    Public Function LagMeterValue(ByVal iValue As Integer) As Integer
        ' Buckets of 100 ms: 0 to 100 gives 0, 350 gives 30, and anything above 1000 or below 0
        ' gives 100.
        Select Case iValue
            Case 0 To 100
                Return 0
            Case 101 To 200
                Return 10
            Case 201 To 300
                Return 20
            Case 301 To 400
                Return 30
            Case 401 To 500
                Return 40
            Case 501 To 600
                Return 50
            Case 601 To 700
                Return 60
            Case 701 To 800
                Return 70
            Case 801 To 900
                Return 80
            Case 901 To 1000
                Return 90
            Case Else
                Return 100
        End Select

    End Function

    Public Function DateStamp(ByVal sValue As String) As String
        'Precondition:6/18/2006 12:00:00 AM
        'Postcondition:2006 06 18

        Dim sTime As String
        ' Expects month/day/year text. It pads month and day to two digits, so month 6 becomes 06,
        ' and returns year, month and day joined by spaces.
        sTime = Replace(sValue, "12:00:00 AM", "")
        Dim sDate() As String = sTime.Split("/")
        If Len(sDate(0)) = 1 Then
            sDate(0) = ("0" & sDate(0))
        End If
        If Len(sDate(1)) = 1 Then
            sDate(1) = ("0" & sDate(1))
        End If

        Return Trim(sDate(2)) & " " & Trim(sDate(0)) & " " & Trim(sDate(1))
    End Function

    Public Function TimeStamp(ByVal sValue As String) As String
        ' Expects h:m:s with an optional fraction, which is dropped. "9:5:3.25" becomes "09 05
        ' 03".
        Dim sTime() As String = sValue.Split(":")
        If Len(sTime(0)) = 1 Then
            sTime(0) = ("0" & sTime(0))
        End If
        If Len(sTime(1)) = 1 Then
            sTime(1) = ("0" & sTime(1))
        End If
        Dim temp() As String = sTime(2).Split(".")
        sTime(2) = temp(0)

        If Len(sTime(2)) = 1 Then
            sTime(2) = ("0" & sTime(2))
        End If

        Return Trim(sTime(0)) & " " & Trim(sTime(1)) & " " & Trim(sTime(2))
    End Function

    ' Parses raw UDP return data into human readable format
    Private Function PreParseStatus(ByVal DataString As String, ByRef ReturnDataString As String) As Boolean
        Try
            ' Strips the four-character header and "print" with its line feed that prefix the
            ' reply.
            DataString = Replace(DataString, ChrW(&HFF) & ChrW(&HFF) & ChrW(&HFF) & ChrW(&HFF) & "print" & ControlChars.Lf, "")
            ' A reply that was only the header returns False.
            If DataString = "" Then Return False
            ' On a rejected password the flag is set and the status table is emptied.
            If DataString = "Bad rconpassword." & ControlChars.Lf Then
                bRCONFailed = True
                _dtStatus.Clear()
                Return False
            End If
            ' The raw text is kept in sUDPReturnData with bare line feeds. The copy returned to
            ' the caller has them turned into CR LF.
            sUDPReturnData = DataString
            ReturnDataString = DataString
            ReturnDataString = Replace(ReturnDataString, ControlChars.Lf, ControlChars.CrLf)
            Return True
        Catch ex As Exception
            Console.WriteLine(ex.ToString)
            Return False
        End Try
    End Function

    'Parsed data from the UDP Data in RCON Status
    Private Function ParseStatus(ByVal DataString As String) As Boolean
        Try
            Dim sStatus() As String = DataString.Split(ControlChars.Lf)
            Dim _scode As String
            Dim playersLine As New ArrayList
            Dim _itemArray(8) As Object
            Dim _ipArray(1) As String

            For i As Integer = 0 To sStatus.Length - 1
                ' The first three characters sort each line. Blank lines and lines starting "map",
                ' "num" or "---" are skipped, and every other line is taken as a player line.
                _scode = Mid(sStatus(i), 1, 3)
                If _scode = "" Then
                ElseIf _scode = "map" Then
                ElseIf _scode = "num" Then
                ElseIf _scode = "---" Then
                Else
                    playersLine.Add(sStatus(i))
                End If
            Next
            ' Under Mono a read-only grid whose table is cleared and refilled stops taking a new
            ' current row, so the grid lets go of the table until the refill is done.
            grdStatus.DataSource = Nothing
            dtStatus.Rows.Clear()
            For i As Integer = 0 To playersLine.Count - 1
                ' Characters 40 to 60 hold the address. Bots get dashes for both IP and port.
                If Trim(Mid(CStr(playersLine(i)), 40, 21)) = "bot" Then
                    _ipArray(0) = "-"
                    _ipArray(1) = "-"
                Else
                    ' The address is split at its colon. Without one the array has a single
                    ' element, reading _ipArray(1) throws, and the method returns False.
                    _ipArray = Split(Trim(Mid(CStr(playersLine(i)), 40, 21)), ":")
                End If
                ' Fixed-width fields are read by position (1 to 3, 5 to 9, 11 to 14, 16 to 30, 32
                ' to 38, 62 to 66, 68 to 72) and loaded in the table's column order.
                _itemArray(0) = CInt(Trim(Mid(CStr(playersLine(i)), 1, 3)))
                _itemArray(1) = CInt(Trim(Mid(CStr(playersLine(i)), 5, 5)))
                _itemArray(2) = Trim(Mid(CStr(playersLine(i)), 11, 4))
                _itemArray(3) = Trim(Mid(CStr(playersLine(i)), 16, 15))
                _itemArray(4) = Trim(Mid(CStr(playersLine(i)), 32, 7))
                _itemArray(5) = _ipArray(0)
                _itemArray(6) = _ipArray(1)
                _itemArray(7) = Trim(Mid(CStr(playersLine(i)), 62, 5))
                _itemArray(8) = Trim(Mid(CStr(playersLine(i)), 68, 5))
                If bFilterNames Then
                    _itemArray(3) = RemoveCodes(CStr(_itemArray(3)))
                End If
                _dtStatus.BeginLoadData()
                ' _dtStatus has no primary key, so each line appends a row. The Rows.Clear above
                ' keeps one row per player line.
                _dtStatus.LoadDataRow(_itemArray, True)
                _dtStatus.EndLoadData()
            Next

            ParseStatus = True
        Catch ex As Exception
            Console.WriteLine(ex.ToString)
            ParseStatus = False
        End Try
        ' Runs even after a caught exception, so the grid always gets its table back.
        grdStatus.DataSource = _dtStatus
    End Function
#End Region

#Region "Menu Items"
    Private Sub mnuAbout_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuAbout.Click
        Dim frmDisplay As New AboutBox()
        ' Shown without blocking, so the main form stays usable.
        frmDisplay.Show()
    End Sub
    Private Sub mnuExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuExit.Click
        Me.Close()
    End Sub
#End Region

    Private Function TimesUp() As Boolean
        ' The string is converted to a Date under the current culture. When the test is false, the
        ' function falls through and returns False.
        If Now.Date >= "3/1/08" Then Return True
    End Function
End Class
