' Sends one UDP datagram and reads the reply, all within the constructor, so callers read Success,
' ReturnData, Ping and ErrorCode once it returns. The constructor builds the socket and endpoints,
' then runs SendData and ReceiveData in that order. It times Ping from before the send to after
' the receive. Each step catches its own exceptions and records an error code.
Imports System.Net, System.Net.Sockets, System.Text
Public Class UDPSocket
    Dim sock As Socket
    Dim Host As IPEndPoint
    Dim Listen As EndPoint
    ''' <summary>
    ''' Prepended to every outgoing command in the constructor.
    ''' </summary>
    Dim Prefix As String = ChrW(255) & ChrW(255) & ChrW(255) & ChrW(255)
    Dim SPing, EPing As Integer
    Dim sIPAddress As String
    Dim iIPort As Integer
    Dim sCommandToSend As String
    Dim NetIP As IPAddress
    Dim bMultiPacket As Boolean
    Private _Success As Boolean
    ReadOnly Property Success As Boolean
        Get
            Success = _Success
        End Get
    End Property
    Private _ReturnData As String
    ReadOnly Property ReturnData As String
        Get
            ReturnData = _ReturnData
        End Get
    End Property
    Private _Ping As Integer
    ReadOnly Property Ping As String
        Get
            Ping = _Ping
        End Get
    End Property
    'ErrorCodes:
    '1 - Function Error
    '2 - Send Error
    '3 - Data Error
    Private _ErrorCode As Integer
    ReadOnly Property ErrorCode As String
        Get
            ErrorCode = _ErrorCode
        End Get
    End Property

    Sub New(ByVal IPAddress As String, ByVal IPort As Integer, ByVal CommandToSend As String, Optional ByVal MultiPacket As Boolean = False)
        Try
            sIPAddress = IPAddress
            iIPort = IPort
            sCommandToSend = Prefix & CommandToSend
            bMultiPacket = MultiPacket
            NetIP = System.Net.IPAddress.Parse(IPAddress)
            sock = New Socket(AddressFamily.InterNetwork, SocketType.Dgram, ProtocolType.Udp)
            Host = New IPEndPoint(NetIP, iIPort)
            ' A receive waits at most 1500 ms; a timeout throws inside ReceiveData and yields
            ' error code 3.
            sock.SetSocketOption(SocketOptionLevel.Socket, SocketOptionName.ReceiveTimeout, 1500)
            Listen = New IPEndPoint(NetIP, 0)
            SPing = Environment.TickCount
            If Not SendData() Then
                CloseIt()
                Exit Sub
            End If
            If Not ReceiveData() Then
                CloseIt()
                Exit Sub
            End If
            ' Reached only when both steps succeed, so Ping stays 0 on failure.
            _Ping = Environment.TickCount - SPing
            CloseIt()
        Catch ex As Exception
            _Success = False
            _ErrorCode = 1
        End Try
    End Sub

    Private Function SendData() As Boolean
        Try
            sock.Connect(Host)
            Dim sendbuf As Byte() = System.Text.Encoding.Default.GetBytes(sCommandToSend)
            sock.Send(sendbuf)
            _Success = True
            Return True
        Catch ex As Exception
            _Success = False
            _ErrorCode = 2
            Return False
        End Try
    End Function

    Private Function ReceiveData() As Boolean
        Try
            Dim RECVBuffer As Byte() = System.Text.Encoding.Default.GetBytes("0")
            ' RECVBuffer never changes, so this stays true; the loop ends only by Return, Exit
            ' While or an exception.
            While RECVBuffer.Length <> 0
                Dim Buffer(4096) As Byte
                ' ReceiveFrom overwrites Listen with the sender's endpoint; Buffer holds 4097
                ' bytes because VB array bounds are inclusive.
                Dim SizeI As Integer = sock.ReceiveFrom(Buffer, 0, Buffer.Length, SocketFlags.None, Listen)
                ReDim Preserve Buffer(SizeI - 1)
                If Not bMultiPacket Then
                    _ReturnData = System.Text.Encoding.Default.GetString(Buffer)
                    _Success = True
                    Return True
                End If
                ' In multi-packet mode a packet of 10 bytes or fewer ends reading and is not
                ' appended; packets of 1400, 1400 and 8 bytes keep only the first 2800 bytes.
                If SizeI <= 10 Then Exit While
                _ReturnData = _ReturnData & System.Text.Encoding.Default.GetString(Buffer)
            End While
            _Success = True
            Return True
        Catch ex As Exception
            _Success = False
            _ErrorCode = 3
            Return False
        End Try
    End Function
    Private Sub CloseIt()
        sock.Close()
    End Sub
End Class
