''' <summary>
''' Runs the stand-in game server (stubs/GameServer) as a process on a port of its own, from the
''' shipped server.cfg and any lines added, and keeps each packet it prints.
''' </summary>
Public Class StandIn
    Implements IDisposable
    Private Shared LastPort As Integer = 29100
    Public ReadOnly Port As Integer
    Public ReadOnly Proc As Process
    Private ReadOnly Printed As New List(Of String)

    Public Sub New(Optional ByVal sAdded As String = "", Optional ByVal iPort As Integer = 0)
        Port = If(iPort = 0, Threading.Interlocked.Increment(LastPort), iPort)
        Dim sConfig As String = Path.Combine(Output, "server" & Port & ".cfg")
        File.WriteAllText(sConfig, File.ReadAllText(Path.Combine(Output, "server.cfg")).Replace("29070", Port.ToString) & sAdded)
        Proc = Process.Start(New ProcessStartInfo("mono", """" & Path.Combine(Output, "GameServer.exe") & """ """ & sConfig & """") _
                             With {.UseShellExecute = False, .RedirectStandardOutput = True})
        AddHandler Proc.OutputDataReceived, Sub(s, e)
                                                SyncLock Printed
                                                    Printed.Add(e.Data)
                                                End SyncLock
                                            End Sub
        Proc.BeginOutputReadLine()
        Assert.True(Got("Listening on 127.0.0.1:" & Port))
    End Sub

    ''' <summary>True once the server has printed this line; it waits for it up to 5 s.</summary>
    Public Function Got(ByVal sLine As String) As Boolean
        Dim until As Date = Now.AddSeconds(5)
        Do
            SyncLock Printed
                If Printed.Contains(sLine) Then Return True
            End SyncLock
            If Now > until Then Return False
            Threading.Thread.Sleep(20)
        Loop
    End Function

    ''' <summary>An rcon command from outside the program, as another admin would send it.</summary>
    Public Sub Rcon(ByVal sCommand As String)
        Dim reply As New RCONMaster.UDPSocket("127.0.0.1", Port, "rcon secret " & sCommand, True)
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        If Not Proc.HasExited Then Proc.Kill()
        Proc.WaitForExit()
    End Sub
End Class
