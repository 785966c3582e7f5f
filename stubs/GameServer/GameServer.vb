' Stand-in for a Quake III-engine game server, which can't be had here. It keeps the cvars and
' players of a plain text file (`set <cvar> <value>`, `player <score> <ping> <address or bot> <name>`),
' answers the out-of-band getstatus and rcon packets that RCONMaster sends, from that state, on
' 127.0.0.1 only, and prints each packet it gets and each chat line it says.
' Start: mono GameServer.exe <file>
Public Module GameServer
    Private ReadOnly Latin1 As Encoding = Encoding.GetEncoding(28591)
    Private ReadOnly Prefix As New String(ChrW(255), 4)
    Private ReadOnly Cvars As New Dictionary(Of String, String)
    Private ReadOnly Players As New List(Of Player)
    Private bKilled, bQuit As Boolean

    Private Class Player
        Public Slot, Score, Ping As Integer
        Public Address, Name, Team As String
    End Class

    Sub Main(ByVal args() As String)
        For Each sLine As String In IO.File.ReadAllLines(args(0))
            Dim sParts() As String = sLine.Split(New Char() {" "c}, 3)
            If sParts(0) = "set" Then
                Cvars(sParts(1)) = If(sParts.Length > 2, sParts(2), "")
            ElseIf sParts(0) = "player" Then
                Dim sRest() As String = sParts(2).Split(New Char() {" "c}, 3)
                Players.Add(New Player With {.Slot = Players.Count, .Score = CInt(sParts(1)), .Ping = CInt(sRest(0)),
                                             .Address = sRest(1), .Name = sRest(2), .Team = "free"})
            End If
        Next
        Dim udp As New UdpClient(New IPEndPoint(IPAddress.Loopback, CInt(Cvars("net_port"))))
        Console.WriteLine("Listening on 127.0.0.1:" & Cvars("net_port"))
        Do Until bQuit
            Dim remote As New IPEndPoint(IPAddress.Any, 0)
            Dim sPacket As String = Latin1.GetString(udp.Receive(remote))
            If Not sPacket.StartsWith(Prefix) Then Continue Do
            sPacket = sPacket.Substring(4)
            Console.WriteLine(sPacket)
            Dim sWords() As String = sPacket.Split(New Char() {" "c}, 3)
            If sPacket = "getstatus" Then
                If Not bKilled Then Send(udp, remote, "statusResponse" & vbLf & StatusResponse())
            ElseIf sWords(0).ToLower = "rcon" AndAlso sWords.Length > 1 Then
                If sWords(1) <> Cvars("rconpassword") Then
                    Send(udp, remote, "print" & vbLf & "Bad rconpassword." & vbLf)
                    Continue Do
                End If
                ' As in the engine's command buffer, a ";" outside quotes ends one command and
                ' the text after it runs as the next.
                Dim sOutput As String = ""
                For Each sPart As String In Regex.Split(If(sWords.Length > 2, sWords(2), ""), ";(?=(?:[^""]*""[^""]*"")*[^""]*$)")
                    sOutput &= Execute(sPart.Trim)
                Next
                For i As Integer = 0 To sOutput.Length - 1 Step 1000
                    Send(udp, remote, "print" & vbLf & Mid(sOutput, i + 1, 1000))
                Next
                ' A bare 10-byte print packet ends the reply.
                Send(udp, remote, "print" & vbLf)
            End If
        Loop
    End Sub

    Private Sub Send(ByVal udp As UdpClient, ByVal remote As IPEndPoint, ByVal sText As String)
        Dim bytes() As Byte = Latin1.GetBytes(Prefix & sText)
        udp.Send(bytes, bytes.Length, remote)
    End Sub

    Private Function StatusResponse() As String
        Dim sb As New StringBuilder
        For Each kv In Cvars.Where(Function(c) c.Key <> "rconpassword")
            sb.Append("\" & kv.Key & "\" & kv.Value)
        Next
        sb.Append(vbLf)
        For Each p In Players
            sb.Append(p.Score & " " & p.Ping & " """ & p.Name & """" & vbLf)
        Next
        Return sb.ToString
    End Function

    Private Function StatusTable() As String
        Dim sb As New StringBuilder("map: " & Cvars("mapname") & vbLf)
        sb.Append("num score ping name            lastmsg address               qport rate" & vbLf)
        sb.Append("--- ----- ---- --------------- ------- --------------------- ----- -----" & vbLf)
        For Each p In Players
            Dim sPort As String = If(p.Address = "bot", "0", p.Address.Split(":"c)(1))
            ' The lastmsg and rate columns are fixed at 0 and 25000, and qport is taken from the
            ' port of the player's address, whereas the engine's status prints each client's real
            ' last-message time, rate and netchan qport.
            sb.AppendFormat("{0,3} {1,5} {2,4} {3,-15} {4,7} {5,-21} {6,5} {7,5}", p.Slot, p.Score, p.Ping,
                            Left(p.Name, 15), 0, p.Address, sPort, 25000).Append(vbLf)
        Next
        Return sb.Append(vbLf).ToString
    End Function

    Private Function Kick(ByVal kicked As List(Of Player)) As String
        Dim sb As New StringBuilder
        For Each p In kicked
            Players.Remove(p)
            sb.Append("broadcast: print """ & p.Name & "^7 @@@WAS_KICKED\n""" & vbLf)
        Next
        Return sb.ToString
    End Function

    Private Function Execute(ByVal sCommand As String) As String
        Dim sArgs() As String = sCommand.Split(New Char() {" "c}, 2)
        Dim sRest As String = If(sArgs.Length > 1, sArgs(1), "")
        Dim target As Player = Players.Find(Function(p) p.Slot.ToString = sRest.Split(" "c)(0))
        Select Case sArgs(0).ToLower
            Case "status"
                Return StatusTable()
            Case "kick"
                Dim sNotOn As String = "Player " & sRest & " is not on the server" & vbLf
                If sRest = "all" Then Return sNotOn & Kick(Players.FindAll(Function(p) p.Address <> "bot"))
                If sRest = "allbots" Then Return sNotOn & Kick(Players.FindAll(Function(p) p.Address = "bot"))
                Return sNotOn
            Case "clientkick", "forceteam"
                If target Is Nothing Then Return "Bad client slot: " & sRest & vbLf
                If sArgs(0).ToLower = "clientkick" Then Return Kick(New List(Of Player) From {target})
                target.Team = If(sRest.Contains(" "), sRest.Split(" "c)(1), "free")
                Return "broadcast: print """ & target.Name & "^7 joined the " & target.Team & " team.\n""" & vbLf
            Case "svsay"
                ' The quotes around the text are dropped, and the chat line is printed here too.
                Dim sChat As String = "Server: " & sRest.Trim(""""c)
                Console.WriteLine(sChat)
                Return "broadcast: print """ & sChat & "\n""" & vbLf
            Case "map_restart"
                Players.ForEach(Sub(p) p.Score = 0)
            Case "vstr"
                ' Only the argument nextmap is handled, and it just swaps the mapname and nextmap
                ' cvar values; the engine's vstr instead runs the text stored in the named cvar as
                ' commands, for any cvar.
                If sRest = "nextmap" Then
                    Dim sMap As String = Cvars("mapname")
                    Cvars("mapname") = Cvars("nextmap")
                    Cvars("nextmap") = sMap
                End If
            Case "addip"
                Cvars("g_banIPs") = Trim(Cvars("g_banIPs") & " " & sRest)
            Case "removeip"
                Dim bans As List(Of String) = Cvars("g_banIPs").Split(" "c).ToList
                If Not bans.Remove(sRest) Then Return "Didn't find " & sRest & "." & vbLf
                Cvars("g_banIPs") = String.Join(" ", bans)
            Case "killserver"
                bKilled = True
            Case "quit"
                bQuit = True
            Case Else
                Return "Unknown command """ & sArgs(0) & """" & vbLf
        End Select
        Return ""
    End Function
End Module
