' Stand-in for the laboratory instrument (not the maker's firmware): its links. A TCP server
' (the program's port 4883), an optional serial line (a pseudo-terminal from socat) and the UDP
' LAN search port (51024, BroadcastComm's). Each link feeds a daInstrumentSession, which cuts the
' byte stream into CR-ended requests or, after an upload was accepted, into binary blocks.

''' <summary>
''' One connection's byte stream: text requests up to CR, binary blocks (data + flag byte) while
''' an upgrade or upload runs.
''' </summary>
Public Class daInstrumentSession

    Private pr_device As daInstrument
    Private pr_send As Action(Of Byte())
    Private pr_buffer As New List(Of Byte)
    Private pr_binary As Boolean
    Private pr_binaryBytes As Long
    Private Shared ReadOnly pr_latin1 As Encoding = Encoding.GetEncoding(28591)

    Public Sub New(ByVal pDevice As daInstrument, ByVal pSend As Action(Of Byte()))
        pr_device = pDevice
        pr_send = pSend
    End Sub

    Public Sub Feed(ByVal pBytes() As Byte, ByVal pCount As Integer)
        For i As Integer = 0 To pCount - 1
            pr_buffer.Add(pBytes(i))
        Next
        prs_process()
    End Sub

    ''' <summary>
    ''' Nothing arrived for a while: a binary block is complete with what came. A block whose
    ''' last byte is no flag (0 or 1) was text after all (the upload did not start).
    ''' </summary>
    Public Sub Idle()
        If pr_binary AndAlso pr_buffer.Count > 0 Then
            Dim vFlag As Byte = pr_buffer(pr_buffer.Count - 1)
            If vFlag > 1 Then
                pr_binary = False
                prs_process()
            Else
                prs_block()
            End If
        End If
    End Sub

    Private Sub prs_block()
        Dim vFlag As Byte = pr_buffer(pr_buffer.Count - 1)
        pr_binaryBytes += pr_buffer.Count - 1
        pr_buffer.Clear()
        If vFlag = 1 Then
            pr_binary = False
            Console.WriteLine("instrument: transfer of {0} bytes received", pr_binaryBytes)
            prs_sendText("TRANSFER*END*" & vbCr)
        Else
            prs_sendText("TRANSFER*OK*" & vbCr)
        End If
    End Sub

    Private Sub prs_sendText(ByVal pText As String)
        If pText > "" Then pr_send(pr_latin1.GetBytes(pText))
    End Sub

    Private Sub prs_process()
        Do
            If pr_binary Then
                ' Blocks of 7500 or 29999 data bytes and the flag; a shorter last one ends on Idle.
                If pr_buffer.Count = 7501 OrElse pr_buffer.Count = 30000 Then prs_block()
                Return
            End If
            While pr_buffer.Count > 0 AndAlso (pr_buffer(0) = 13 OrElse pr_buffer(0) = 10)
                pr_buffer.RemoveAt(0)
            End While
            If pr_buffer.Count >= 6 AndAlso pr_latin1.GetString(pr_buffer.GetRange(0, 6).ToArray()) = "GETBIN" Then
                ' Sent bare, no CR; nothing is answered.
                pr_buffer.RemoveRange(0, 6)
                Continue Do
            End If
            Dim vEnd As Integer = pr_buffer.IndexOf(13)
            If vEnd < 0 Then Return
            Dim vLine As String = pr_latin1.GetString(pr_buffer.GetRange(0, vEnd).ToArray())
            pr_buffer.RemoveRange(0, vEnd + 1)

            Dim vCode As String = IIf(vLine.Length >= 6, vLine.Substring(0, Math.Min(6, vLine.Length)), vLine)
            Select Case vCode
                Case "GCERPD", "GCERTX", "GLIQPD", "GPRYPD"
                    pr_send(pr_device.Download(vCode))
                Case Else
                    Dim vReply As String = pr_device.Reply(vLine)
                    If vReply.Contains("*WAITING*") Then
                        pr_binary = True
                        pr_binaryBytes = 0
                    End If
                    prs_sendText(vReply)
            End Select
        Loop
    End Sub

End Class

''' <summary>
''' The instrument on this machine: TCP server, optional serial line, UDP LAN search.
''' </summary>
Public Class daInstrumentServer

    Private pr_device As daInstrument
    Private pr_address As IPAddress
    Private pr_port As Integer
    Private pr_udpPort As Integer
    Private pr_serialPath As String
    Private pr_listener As TcpListener
    Private pr_udp As UdpClient
    Private pr_serial As FileStream
    Private pr_serialOut As FileStream
    Private pr_running As Boolean
    Private pr_threads As New List(Of Thread)
    Private pr_clients As New List(Of Socket)

    Public Sub New(ByVal pDevice As daInstrument, ByVal pAddress As IPAddress, ByVal pPort As Integer, ByVal pUdpPort As Integer, ByVal pSerialPath As String)
        pr_device = pDevice
        pr_address = pAddress
        pr_port = pPort
        pr_udpPort = pUdpPort
        pr_serialPath = pSerialPath
    End Sub

    Public ReadOnly Property Device As daInstrument
        Get
            Return pr_device
        End Get
    End Property

    Public Sub Start()
        pr_running = True
        If pr_port > 0 Then
            pr_listener = New TcpListener(pr_address, pr_port)
            pr_listener.Start()
            prs_thread(AddressOf prs_acceptLoop)
            Console.WriteLine("instrument: TCP {0}:{1}", pr_address, pr_port)
        End If
        If pr_udpPort > 0 Then
            pr_udp = New UdpClient()
            pr_udp.Client.SetSocketOption(SocketOptionLevel.Socket, SocketOptionName.ReuseAddress, True)
            pr_udp.Client.Bind(New IPEndPoint(pr_address, pr_udpPort))
            prs_thread(AddressOf prs_udpLoop)
            Console.WriteLine("instrument: LAN search UDP {0}:{1}, MAC {2}", pr_address, pr_udpPort, pr_device.Mac)
        End If
        If pr_serialPath > "" Then
            ' The instrument's end of the pty pair is read as a file: Mono's SerialPort asks a
            ' pseudo-terminal for its modem lines, which Linux refuses (ENOTTY). socat sets the
            ' line raw; speed and framing are the program end's (9600 8N1).
            pr_serial = New FileStream(pr_serialPath, FileMode.Open, FileAccess.Read, FileShare.ReadWrite, 1)
            pr_serialOut = New FileStream(pr_serialPath, FileMode.Open, FileAccess.Write, FileShare.ReadWrite, 1)
            prs_thread(AddressOf prs_serialLoop)
            Console.WriteLine("instrument: serial {0}", pr_serialPath)
        End If
    End Sub

    Public Sub [Stop]()
        pr_running = False
        Try
            If pr_listener IsNot Nothing Then pr_listener.Stop()
        Catch ex As Exception
        End Try
        SyncLock pr_clients
            For Each vClient In pr_clients
                Try
                    vClient.Close()
                Catch ex As Exception
                End Try
            Next
        End SyncLock
        Try
            If pr_udp IsNot Nothing Then pr_udp.Close()
        Catch ex As Exception
        End Try
        Try
            If pr_serial IsNot Nothing Then pr_serial.Close()
            If pr_serialOut IsNot Nothing Then pr_serialOut.Close()
        Catch ex As Exception
        End Try
    End Sub

    Private Sub prs_thread(ByVal pStart As ThreadStart)
        Dim vThread As New Thread(pStart)
        vThread.IsBackground = True
        pr_threads.Add(vThread)
        vThread.Start()
    End Sub

    Private Sub prs_acceptLoop()
        While pr_running
            Try
                Dim vClient As Socket = pr_listener.AcceptSocket()
                SyncLock pr_clients
                    pr_clients.Add(vClient)
                End SyncLock
                Dim vThread As New Thread(Sub() prs_clientLoop(vClient))
                vThread.IsBackground = True
                vThread.Start()
            Catch ex As Exception
                If pr_running Then Console.WriteLine("instrument: accept: {0}", ex.Message)
                Return
            End Try
        End While
    End Sub

    Private Sub prs_clientLoop(ByVal pClient As Socket)
        Console.WriteLine("instrument: connection from {0}", pClient.RemoteEndPoint)
        Dim vSession As New daInstrumentSession(pr_device, Sub(b) pClient.Send(b))
        Dim vBuffer(4095) As Byte
        Try
            While pr_running
                If pClient.Poll(300000, SelectMode.SelectRead) Then
                    Dim vCount As Integer = pClient.Receive(vBuffer)
                    If vCount <= 0 Then Exit While
                    vSession.Feed(vBuffer, vCount)
                Else
                    vSession.Idle()
                End If
            End While
        Catch ex As Exception
            Console.WriteLine("instrument: connection: {0}", ex.Message)
        End Try
        Console.WriteLine("instrument: connection closed")
        SyncLock pr_clients
            pr_clients.Remove(pClient)
        End SyncLock
        pClient.Close()
    End Sub

    Private Sub prs_serialLoop()
        Dim vSession As New daInstrumentSession(pr_device, Sub(b)
                                                              pr_serialOut.Write(b, 0, b.Length)
                                                              pr_serialOut.Flush()
                                                          End Sub)
        Dim vBuffer(4095) As Byte
        Dim vRead As Task(Of Integer) = Nothing
        While pr_running
            Try
                If vRead Is Nothing Then vRead = pr_serial.ReadAsync(vBuffer, 0, vBuffer.Length)
                If vRead.Wait(300) Then
                    Dim vCount As Integer = vRead.Result
                    vRead = Nothing
                    If vCount > 0 Then vSession.Feed(vBuffer, vCount) Else Thread.Sleep(100)
                Else
                    vSession.Idle()
                End If
            Catch ex As Exception
                If pr_running Then Console.WriteLine("instrument: serial: {0}", ex.Message)
                vRead = Nothing
                Thread.Sleep(300)
            End Try
        End While
    End Sub

    ''' <summary>
    ''' Replies go to the sender's address on the search port, where the program listens.
    ''' </summary>
    Private Sub prs_udpLoop()
        While pr_running
            Try
                Dim vRemote As New IPEndPoint(IPAddress.Any, 0)
                Dim vBytes() As Byte = pr_udp.Receive(vRemote)
                Dim vMsg As String = Encoding.ASCII.GetString(vBytes)
                Dim vReply As String = pr_device.LanReply(vMsg)
                If vReply IsNot Nothing Then
                    Dim vOut() As Byte = Encoding.ASCII.GetBytes(vReply)
                    pr_udp.Send(vOut, vOut.Length, New IPEndPoint(vRemote.Address, pr_udpPort))
                End If
            Catch ex As Exception
                If pr_running Then Console.WriteLine("instrument: udp: {0}", ex.Message)
                Return
            End Try
        End While
    End Sub

End Class
