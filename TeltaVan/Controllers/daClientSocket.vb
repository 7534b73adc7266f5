' Wraps a TCP or UDP client socket behind the daStdCommInterface contract. Parameters are set by
' name, and Open or WaitOpen then build the socket and arm an asynchronous receive. Each completed
' receive appends its bytes to a shared buffer under a mutex and raises OnComm, and the owner
' drains that buffer with Read. Write sends synchronously; if the link is down it tries one
' synchronous reopen, then asks the OnCommRemoteClose handler whether to reset, close or throw. A
' reset counter shared by Received, Write and CommReset limits automatic reopens to CO_RESETMAX in
' a row, and pr_closing keeps a deliberate Close from triggering a reopen.
Imports TeltaVan.Interfaces
Imports TeltaVan.Utilities

Imports System.Text
Imports System.Net
Imports System.Net.Sockets
Imports System.Threading

Namespace Controllers

    ''' <summary>
    ''' One instance owns at most one socket at a time: Open, WaitOpen and Close replace or discard
    ''' pr_socket, and the shared callbacks route each completion back to the instance passed as
    ''' async state.
    ''' </summary>
    Public Class daClientSocket
        Implements TeltaVan.Interfaces.daStdCommInterface

        ''' <summary>
        ''' Maximun number of auto reset
        ''' </summary>
        ''' <remarks></remarks>
        Private Const CO_RESETMAX As Integer = 1

        ''' <summary>
        ''' Cleared by Open and WaitOpen; Connected sets it before re-issuing BeginConnect, so a
        ''' failing BeginReceive leads to at most one reconnect attempt per open.
        ''' </summary>
        Protected pr_openRetry As Boolean
        ''' <summary>
        ''' Used here to format exceptions for the trace log.
        ''' </summary>
        Protected pr_func As New daFunctions

        ''' <summary>
        ''' Nothing while the link is closed; IsReady treats Nothing as not ready for both
        ''' protocols.
        ''' </summary>
        Protected pr_socket As Socket
        ''' <summary>
        ''' Set by Close and cleared by Open and WaitOpen after their own Close, so drops after a
        ''' CommReset still reach the reset path in Received.
        ''' </summary>
        Protected pr_closing As Boolean = False
        ''' <summary>
        ''' Only the exact value "TEXT" selects string handling in Read, ReadType and the COMM
        ''' trace; any other value means raw bytes.
        ''' </summary>
        Protected pr_rxType As String
        ''' <summary>
        ''' Tcp or Udp; with any other value IsReady returns False and Open and WaitOpen create no
        ''' socket.
        ''' </summary>
        Protected pr_protocol As ProtocolType
        Protected pr_mac As String
        Protected pr_server As String
        Protected pr_port As Integer
        ''' <summary>
        ''' Remote endpoint built by the last Open or WaitOpen; Connected reuses it for its retry
        ''' BeginConnect.
        ''' </summary>
        Protected pr_service As IPEndPoint
        ''' <summary>
        ''' Guards pr_received and pr_receivedCount between the receive callback thread and Read.
        ''' </summary>
        Protected pr_rxSem As Mutex                ' Semaforo para escribir en buffer de RX 
        Protected pr_receivedCount As Integer  ' Numero de bytes recibido
        ''' <summary>
        ''' Accumulates every received chunk until Read takes it and clears it together with
        ''' pr_receivedCount.
        ''' </summary>
        Protected pr_received() As Byte

        Protected Const CO_BUFFERSIZE As Integer = 256
        ''' <summary>
        ''' Declared with upper bound CO_BUFFERSIZE, so it has 257 elements, while each BeginReceive
        ''' asks for at most 256 bytes at offset 0. The same array is reused for every receive, so
        ''' data must be copied out before the next BeginReceive is issued.
        ''' </summary>
        Protected pr_RXBuffer(CO_BUFFERSIZE) As Byte ' Datos recepcionados

        Protected pr_trace As Integer

        ''' <summary>
        ''' Level read by IsTraceEnabled on every log call, so a change takes effect at once.
        ''' </summary>
        Public Property Trace() As Integer Implements TeltaVan.Interfaces.daStdCommInterface.Trace
            Get
                Return pr_trace
            End Get
            Set(ByVal value As Integer)
                pr_trace = value
            End Set
        End Property

        ''' <summary>
        ''' Category filter for WriteLog. "EXCEPTION" in exact upper case always passes; other
        ''' categories are compared lower-cased. Level 0 lets nothing else through, and level 1
        ''' blocks debug, warning, info and comm. Level 2 blocks debug, info and comm, level 3
        ''' blocks debug and comm, and level 4 blocks only debug. For example, at level 3 "WARNING"
        ''' and "INFO" pass while "COMM" is dropped.
        ''' </summary>
        Protected Function IsTraceEnabled(ByVal pTrace As String) As Boolean

            If pTrace = "EXCEPTION" Then Return True

            Select Case pr_trace
                Case 0
                    Return False
                Case 1
                    Select Case LCase(pTrace)
                        Case "debug", "warning", "info", "comm"
                            Return False
                        Case Else
                    End Select
                Case 2
                    Select Case LCase(pTrace)
                        Case "debug", "info", "comm"
                            Return False
                        Case Else
                    End Select
                Case 3
                    Select Case LCase(pTrace)
                        Case "debug", "comm"
                            Return False
                        Case Else
                    End Select
                Case 4
                    Select Case LCase(pTrace)
                        Case "debug"
                            Return False
                        Case Else
                    End Select
            End Select

            ' Reached by categories not blocked for the current level, including names no list
            ' mentions, and by every level outside 0 to 4.
            Return True

        End Function

        ''' <summary>
        ''' Opens a new listener on every call and closes it at the end, so each entry is written
        ''' out immediately. The file name changes every hour: a call at 14:05 writes to a file
        ''' ending in .14.txt under pr_tracePath. Each entry has a header with time, server and
        ''' port, then the subject and info indented by tabs, each tagged with the category.
        ''' </summary>
        Protected Sub WriteLog(ByVal pTrace As String, ByVal pSubject As String, ByVal pInfo As String)
            Dim lListener As System.Diagnostics.TextWriterTraceListener

            If Not IsTraceEnabled(pTrace) Then Exit Sub

            lListener = New System.Diagnostics.TextWriterTraceListener(pr_tracePath & "\trace" & Format(Now(), "yyyyMMdd.HH") & ".txt")

            With lListener
                .WriteLine(Format(Now(), "yyyy-MM-dd HH:mm:ss") & " Server:" & pr_server & " Port:" & pr_port, pTrace)
                .WriteLine(vbTab & pSubject, pTrace)
                .WriteLine(vbTab & vbTab & pInfo, pTrace)
                .WriteLine("")

                .Close()
            End With
        End Sub

        Protected pr_tracePath As String
        ''' <summary>
        ''' Folder for the hourly trace files, read anew on every WriteLog.
        ''' </summary>
        Public Property TracePath() As String Implements TeltaVan.Interfaces.daStdCommInterface.TracePath
            Get
                Return pr_tracePath
            End Get
            Set(ByVal value As String)
                pr_tracePath = value
            End Set
        End Property

        ''' <summary>
        ''' Sets pr_closing before disposing, so the pending receive that completes because of this
        ''' Close finds the socket Nothing and enters prs_linkDown. There it is ignored instead of
        ''' reopening the link.
        ''' </summary>
        Public Sub Close() Implements daStdCommInterface.Close

            pr_closing = True

            Try
                If Not pr_socket Is Nothing Then
                    ' Shutdown throws on a TCP socket that never connected; the Catch then still
                    ' closes the socket and drops it.
                    pr_socket.Shutdown(SocketShutdown.Both)
                    pr_socket.Close()
                    pr_socket = Nothing

                    WriteLog("DEBUG", "daClientSocket.Close", "")
                End If
            Catch ex As Exception
                If Not pr_socket Is Nothing Then pr_socket.Close()
                pr_socket = Nothing

                WriteLog("WARNING", "daClientSocket.Close exception", pr_func.GetErrorMessage(ex))

            End Try

        End Sub

        ''' <summary>
        ''' Only logs; no reset or close follows.
        ''' </summary>
        Public Sub CommError() Implements daStdCommInterface.CommError
            WriteLog("WARNING", "daClientSocket.CommError", "")

        End Sub

        Protected pr_resetcount As Int16 = 0
        ''' <summary>
        ''' Counts the attempt before reopening, so callers comparing pr_resetcount with CO_RESETMAX
        ''' allow a single automatic reset until a successful receive or text write puts the counter
        ''' back to zero. WaitOpen blocks for at least two seconds and its result is discarded, so
        ''' callers check IsReady afterwards.
        ''' </summary>
        Public Sub CommReset() Implements daStdCommInterface.CommReset
            WriteLog("WARNING", "daClientSocket.CommReset", "")

            pr_resetcount = pr_resetcount + 1

            WaitOpen()

        End Sub

        ''' <summary>
        ''' Returns a fresh instance with constructor defaults; NewComm, by contrast, copies the
        ''' connection parameters.
        ''' </summary>
        Public Function NewDataComm() As daStdDataCommInterface Implements daStdDataCommInterface.NewDataComm
            Return New daClientSocket

        End Function

        ''' <summary>
        ''' The copy receives port, host, protocol and receive type through Copy; trace settings,
        ''' MAC and the UTF8 flag keep their defaults.
        ''' </summary>
        Public Function NewComm() As daStdCommInterface Implements daStdCommInterface.NewComm
            Dim lNew As New daClientSocket

            lNew.Copy(Me)

            Return lNew

        End Function

        ''' <summary>
        ''' Raised on the receive callback thread after new bytes are in pr_received and the mutex
        ''' has been released.
        ''' </summary>
        Public Event OnComm As daStdCommInterface.OnCommEventHandler Implements daStdCommInterface.OnComm

        ''' <summary>
        ''' Shared so the AsyncCallback needs no instance; BeginConnect passes Me as the state
        ''' object, which is converted back here to reach the right instance.
        ''' </summary>
        Private Shared Sub ProcessConnection(ByVal result As IAsyncResult)
            Dim lClient As daClientSocket

            lClient = result.AsyncState

            lClient.Connected(result)

        End Sub

        ''' <summary>
        ''' Completes a connect started by Open or by the retry below, and on success arms the first
        ''' receive. If EndConnect throws, for example because the peer refused the connection, the
        ''' failure is only logged. The socket stays unconnected, IsOpened keeps returning False and
        ''' no reset is attempted.
        ''' </summary>
        Public Sub Connected(ByVal result As IAsyncResult)

            Try

                pr_socket.EndConnect(result)

                WriteLog("DEBUG", "daClientSocket.Connected EndConnect", "")

                ' For UDP this holds as soon as the socket exists; for TCP only once EndConnect
                ' has succeeded.
                If IsReady() Then

                    WriteLog("DEBUG", "daClientSocket.Connected BeginReceive", "")

                    Try
                        pr_socket.BeginReceive(pr_RXBuffer, 0, CO_BUFFERSIZE, SocketFlags.None, New AsyncCallback(AddressOf ProcessRX), Me)
                    Catch ex As Exception
                        WriteLog("WARNING", "daClientSocket.Connected BeginReceive exception", pr_func.GetErrorMessage(ex))

                        ' pr_openRetry limits this to one retry; a second BeginReceive failure
                        ' after the retried connect is only logged.
                        If Not pr_openRetry Then
                            pr_openRetry = True

                            WriteLog("DEBUG", "daClientSocket.Connected Retry BeginConnect", pr_server & " " & pr_port)

                            ' Reuses the same socket and endpoint; its completion comes back
                            ' through ProcessConnection into this method again.
                            pr_socket.BeginConnect(pr_service, New AsyncCallback(AddressOf ProcessConnection), Me)

                            WriteLog("DEBUG", "daClientSocket.Connected BeginConnect", pr_server & " " & pr_port)

                        End If
                    End Try
                End If

            Catch ex As Exception
                WriteLog("WARNING", "daClientSocket.Connected exception", pr_func.GetErrorMessage(ex))

            End Try

        End Sub

        ''' <summary>
        ''' Shared callback for BeginReceive; the instance arrives as the async state set by
        ''' whichever method armed the receive.
        ''' </summary>
        Private Shared Sub ProcessRX(ByVal result As IAsyncResult)
            Dim lClient As daClientSocket

            lClient = result.AsyncState

            lClient.Received(result)

        End Sub

        ''' <summary>
        ''' Runs on a thread-pool thread for each completed receive. It reads the byte count and
        ''' treats a zero-byte TCP read as a peer close. Otherwise it appends any data to
        ''' pr_received under the mutex, raises OnComm and re-arms the next receive into the same
        ''' pr_RXBuffer. A socket that is no longer ready, at entry or after a failed EndReceive,
        ''' goes to the reset or OnCommRemoteClose path.
        ''' </summary>
        Public Sub Received(ByVal result As IAsyncResult)
            Dim lNumberOfByteReceived As Integer
            Dim lFunc As New daFunctions

            Dim lexit As Boolean = True
            Dim ltryReset As Boolean = False
            Dim ltryClose As Boolean = False
            Dim lpeerClosed As Boolean = False

            Dim lTmp As String
            Dim k As Integer

            If IsReady() Then
                Try
                    ' Throws if the socket was closed or the connection reset while the receive
                    ' was pending.
                    lNumberOfByteReceived = pr_socket.EndReceive(result)

                    ' A zero-byte TCP read means the peer closed the connection.
                    lpeerClosed = (lNumberOfByteReceived = 0 And pr_protocol = Net.Sockets.ProtocolType.Tcp)

                    If Not lpeerClosed Then pr_resetcount = 0 ' Tots els caracters donen un reset, per tant cada lectura es succesfull returna el comptador a 0

                Catch ex As Exception
                    WriteLog("WARNING", "daClientSocket.Received EndReceive exception", pr_func.GetErrorMessage(ex))

                    ' If the socket still reports ready, the failure is treated as an empty read
                    ' and receiving is re-armed below. Otherwise the same choice as in
                    ' prs_linkDown is made: an automatic reset while under CO_RESETMAX, else
                    ' whatever the handler's ltryReset or ltryClose asks for.
                    If Not IsReady() Then
                        If pr_resetcount < CO_RESETMAX Then
                            CommReset()

                        Else
                            RaiseEvent OnCommRemoteClose(lexit, ltryReset, ltryClose)

                            If ltryReset Then
                                CommReset()

                            ElseIf ltryClose Then
                                Close()

                            End If
                        End If

                        ' Returns without re-arming here; a CommReset that succeeds has already
                        ' armed a receive on the new socket inside WaitOpen.
                        Exit Sub
                    Else
                        lNumberOfByteReceived = 0

                    End If

                End Try

                ' The peer closed the link; receive is not re-armed on this socket.
                If lpeerClosed Then
                    WriteLog("DEBUG", "daClientSocket.Received remote close", "")
                    prs_linkDown()
                    Exit Sub
                End If

                ' Zero bytes get here only for UDP or after a tolerated EndReceive failure;
                ' nothing is appended and no OnComm is raised, but receiving is still re-armed
                ' below.
                If lNumberOfByteReceived > 0 Then
                    pr_rxSem.WaitOne()

                    ' Takes exactly lNumberOfByteReceived bytes from the reusable receive buffer
                    ' onto the end of pr_received; this has to happen before the BeginReceive
                    ' below lets the buffer be overwritten.
                    lFunc.AppendBuffer(pr_RXBuffer, lNumberOfByteReceived, pr_received, pr_receivedCount)

                    ' Logs the whole accumulated buffer, not only this chunk. In byte mode each
                    ' byte is written as a decimal value followed by a space, so bytes 2 and 65
                    ' appear as "2 65 ". Text mode decodes with ASCII whatever the UTF8 flag says.
                    If IsTraceEnabled("COMM") Then

                        If pr_rxType = "TEXT" Then
                            If pr_receivedCount > 0 Then
                                lTmp = Encoding.ASCII.GetString(pr_received, 0, pr_receivedCount)
                            Else
                                lTmp = ""
                            End If
                        Else
                            lTmp = ""

                            For k = 0 To pr_receivedCount - 1
                                lTmp = lTmp & CStr(pr_received(k)) & " "
                            Next

                        End If

                        WriteLog("COMM", "daClientSocket.Received", lTmp)

                    End If

                    ' Released before OnComm is raised, so the mutex is never held while the
                    ' owner's handler runs.
                    pr_rxSem.ReleaseMutex()

                    ' If the handler does not call Read, the next OnComm sees this chunk again
                    ' together with the new one, because pr_received keeps growing until Read
                    ' clears it.
                    RaiseEvent OnComm()

                End If

                ' Receive is re-armed after every completion except a peer close; if this call throws, nothing more
                ' arrives until the next reset or Open.
                Try
                    pr_socket.BeginReceive(pr_RXBuffer, 0, CO_BUFFERSIZE, SocketFlags.None, New AsyncCallback(AddressOf ProcessRX), Me)
                Catch ex As Exception
                    WriteLog("WARNING", "daClientSocket.Received BeginReceive exception", pr_func.GetErrorMessage(ex))

                    ' Do nothing
                End Try
            Else
                ' Reached when the socket was closed or dropped before this completion, for
                ' example after Close set it to Nothing; prs_linkDown ignores the event while
                ' pr_closing is set.
                WriteLog("DEBUG", "daClientSocket.Received NOT READY", "")

                prs_linkDown()
            End If

        End Sub

        ''' <summary>
        ''' The link is down (the socket is not ready, or the peer closed it): unless it is being
        ''' closed, it is reset, or past CO_RESETMAX the OnCommRemoteClose handler decides.
        ''' </summary>
        Private Sub prs_linkDown()
            Dim lexit As Boolean = True
            Dim ltryReset As Boolean = False
            Dim ltryClose As Boolean = False

            ' The flags start as exit without reset or close; if the handler sets both ltryReset
            ' and ltryClose, the reset wins.
            If Not pr_closing Then
                If pr_resetcount < CO_RESETMAX Then
                    CommReset()

                Else
                    ' Past CO_RESETMAX the owner decides. If the handler sets neither flag, the
                    ' link simply stays down with no receive pending.
                    RaiseEvent OnCommRemoteClose(lexit, ltryReset, ltryClose)

                    If ltryReset Then
                        CommReset()

                    ElseIf ltryClose Then
                        Close()

                    End If
                End If
            End If
        End Sub

        ''' <summary>
        ''' TCP needs a socket whose Connected flag is set. That flag reflects the last operation,
        ''' so a silently dropped peer is only noticed when a send or receive fails. UDP is
        ''' connectionless and counts as ready whenever a socket exists.
        ''' </summary>
        Public Function IsReady() As Boolean
            If pr_protocol = Net.Sockets.ProtocolType.Tcp Then
                If Not pr_socket Is Nothing Then
                    If pr_socket.Connected Then
                        Return True
                    End If
                End If
            ElseIf pr_protocol = Net.Sockets.ProtocolType.Udp Then
                If Not pr_socket Is Nothing Then
                    Return True
                End If
            End If

            Return False

        End Function

        ''' <summary>
        ''' Synchronous reopen used by CommReset. It closes, waits two seconds, builds the socket
        ''' from the current parameters, connects blockingly and then arms the first receive. It
        ''' returns True only when the socket is ready and receiving; every failure leaves pr_socket
        ''' Nothing and returns False without throwing.
        ''' </summary>
        Protected Function WaitOpen() As Boolean

            Dim laddress As Byte() = New Byte(3) {}
            Dim lhost As System.Net.IPHostEntry = Nothing
            Dim lTCPToConnect As Boolean

            Dim larray() As String
            Dim lipaddress2() As Byte = New Byte(3) {}

            ' Gives Connected its single retry again for the new connection.
            pr_openRetry = False

            WriteLog("DEBUG", "daClientSocket.WaitOpen start", "")

            Close()

            WriteLog("DEBUG", "daClientSocket.WaitOpen closed", "")

            ' Em de fer un delay 
            System.Threading.Thread.Sleep(2000)

            pr_closing = False

            Try
                If pr_protocol = Net.Sockets.ProtocolType.Tcp Then
                    ' Needs a non-empty host and a positive port; otherwise no socket is made, and
                    ' the readiness check below closes and returns False.
                    If pr_server > "" And pr_port > 0 Then

                        larray = pr_server.Split(CChar("."))

                        If larray.Length = 4 Then
                            lipaddress2(0) = CByte(larray(0))
                            lipaddress2(1) = CByte(larray(1))
                            lipaddress2(2) = CByte(larray(2))
                            lipaddress2(3) = CByte(larray(3))

                            pr_service = New System.Net.IPEndPoint(New System.Net.IPAddress(lipaddress2), pr_port)
                            lTCPToConnect = True
                        End If

                        If lTCPToConnect Then
                            pr_socket = New Socket(pr_service.AddressFamily, SocketType.Stream, pr_protocol)
                            ' Blocking connect; a refused or unreachable peer throws and is caught
                            ' below.
                            pr_socket.Connect(pr_service)
                            WriteLog("DEBUG", "daClientSocket.WaitOpen Connected", pr_server & " " & pr_port)
                        End If
                    End If
                ElseIf pr_protocol = Net.Sockets.ProtocolType.Udp Then
                    If pr_server > "" And pr_port > 0 Then
                        ' Only this literal host selects broadcast; the endpoint then uses the
                        ' BROADCAST_ADDRESS environment variable when it is set, else
                        ' 255.255.255.255.
                        If pr_server = "255.255.255.255" Then
                            laddress(0) = 255
                            laddress(1) = 255
                            laddress(2) = 255
                            laddress(3) = 255

                            pr_service = New IPEndPoint(System.Net.IPAddress.Parse(If(Environment.GetEnvironmentVariable("BROADCAST_ADDRESS"), "255.255.255.255")), pr_port)

                            pr_socket = New Socket(AddressFamily.InterNetwork, SocketType.Dgram, pr_protocol)
                            ' Sending to a broadcast address is refused unless the Broadcast
                            ' option is set on the socket.
                            pr_socket.SetSocketOption(SocketOptionLevel.Socket, SocketOptionName.Broadcast, True)

                            ' On a datagram socket Connect only fixes the default remote endpoint,
                            ' so later Send calls need no address.
                            pr_socket.Connect(pr_service)

                            WriteLog("DEBUG", "daClientSocket.WaitOpen Connected broadcast", "")
                        Else
                            ' Resolves the name through DNS and uses the first returned address;
                            ' the socket is created as InterNetwork, so that first address is
                            ' expected to be IPv4.
                            lhost = Dns.GetHostEntry(pr_server)
                            If lhost.AddressList.Length > 0 Then

                                pr_service = New System.Net.IPEndPoint(lhost.AddressList(0), pr_port)

                                pr_socket = New Socket(AddressFamily.InterNetwork, SocketType.Dgram, pr_protocol)

                                pr_socket.Connect(pr_service)

                                WriteLog("DEBUG", "daClientSocket.WaitOpen Connected", "")

                            End If
                        End If

                    End If
                End If
            Catch ex As Exception
                WriteLog("WARNING", "daClientSocket.WaitOpen exception", pr_func.GetErrorMessage(ex))

                ' Any partly built socket is discarded, so IsReady reports False afterwards.
                If Not pr_socket Is Nothing Then pr_socket.Close()
                pr_socket = Nothing

                Return False

            End Try


            Try
                ' Also reached when bad parameters meant no socket was built; IsReady is then
                ' False and the method closes and returns False.
                If IsReady() Then
                    ' Begin receiving

                    WriteLog("DEBUG", "daClientSocket.WaitOpen BeginReceive", "")

                    Try
                        ' The first receive must be armed here because Connected, which does this
                        ' for Open, is not involved in a synchronous connect.
                        pr_socket.BeginReceive(pr_RXBuffer, 0, CO_BUFFERSIZE, SocketFlags.None, New AsyncCallback(AddressOf ProcessRX), Me)
                    Catch ex As Exception

                        WriteLog("WARNING", "daClientSocket.WaitOpen BeginReceive exception", pr_func.GetErrorMessage(ex))

                        Close()

                        pr_socket = Nothing

                        Return False

                    End Try
                Else
                    Close()

                    pr_socket = Nothing

                    Return False
                End If
            Catch ex As Exception
                WriteLog("WARNING", "daClientSocket.WaitOpen exception", pr_func.GetErrorMessage(ex))

                pr_socket = Nothing

                Return False

            End Try

            WriteLog("DEBUG", "daClientSocket.WaitOpen end", "")

            Return True

        End Function

        ''' <summary>
        ''' Asynchronous: it returns once BeginConnect is issued, so the link is usually not ready
        ''' yet and callers poll IsOpened. Unlike WaitOpen, it does not sleep, and it does not
        ''' touch pr_resetcount.
        ''' </summary>
        Public Sub Open() Implements daStdCommInterface.Open

            Dim laddress(3) As Byte
            Dim lhost As System.Net.IPHostEntry = Nothing
            Dim lTCPToConnect As Boolean

            Dim larray() As String
            Dim lipaddress2(3) As Byte

            pr_openRetry = False

            WriteLog("DEBUG", "daClientSocket.Open start", "")

            Close()

            WriteLog("DEBUG", "daClientSocket.Open closed", "")

            pr_closing = False

            Try

                ' Open mirrors WaitOpen's parameter rules, but connects through BeginConnect for
                ' both protocols.
                If pr_protocol = Net.Sockets.ProtocolType.Tcp Then
                    If pr_server > "" And pr_port > 0 Then
                        lTCPToConnect = False

                        larray = pr_server.Split(CChar("."))

                        If larray.Length = 4 Then
                            lipaddress2(0) = CByte(larray(0))
                            lipaddress2(1) = CByte(larray(1))
                            lipaddress2(2) = CByte(larray(2))
                            lipaddress2(3) = CByte(larray(3))

                            pr_service = New System.Net.IPEndPoint(New System.Net.IPAddress(lipaddress2), pr_port)
                            lTCPToConnect = True
                        End If

                        If lTCPToConnect Then
                            pr_socket = New Socket(pr_service.AddressFamily, SocketType.Stream, pr_protocol)
                            ' Completion runs Connected on a thread-pool thread, which arms the
                            ' first receive; until then IsReady is False for TCP.
                            pr_socket.BeginConnect(pr_service, New AsyncCallback(AddressOf ProcessConnection), Me)

                            WriteLog("DEBUG", "daClientSocket.Open BeginConnect", pr_server & " " & pr_port)
                        End If
                    End If
                ElseIf pr_protocol = Net.Sockets.ProtocolType.Udp Then
                    If pr_server > "" And pr_port > 0 Then
                        If pr_server = "255.255.255.255" Then
                            laddress(0) = 255
                            laddress(1) = 255
                            laddress(2) = 255
                            laddress(3) = 255

                            pr_service = New IPEndPoint(System.Net.IPAddress.Parse(If(Environment.GetEnvironmentVariable("BROADCAST_ADDRESS"), "255.255.255.255")), pr_port)

                            pr_socket = New Socket(AddressFamily.InterNetwork, SocketType.Dgram, pr_protocol)
                            pr_socket.SetSocketOption(SocketOptionLevel.Socket, SocketOptionName.Broadcast, True)

                            pr_socket.BeginConnect(pr_service, New AsyncCallback(AddressOf ProcessConnection), Me)

                            WriteLog("DEBUG", "daClientSocket.Open BeginConnect broadcast", "")
                        Else
                            lhost = Dns.GetHostEntry(pr_server)
                            If lhost.AddressList.Length > 0 Then

                                pr_service = New System.Net.IPEndPoint(lhost.AddressList(0), pr_port)

                                pr_socket = New Socket(AddressFamily.InterNetwork, SocketType.Dgram, pr_protocol)

                                ' As in the TCP case, the first receive is armed in Connected once
                                ' this completes.
                                pr_socket.BeginConnect(pr_service, New AsyncCallback(AddressOf ProcessConnection), Me)

                                WriteLog("DEBUG", "daClientSocket.Open BeginConnect", "")

                            End If
                        End If

                    End If
                End If
            Catch ex As Exception

                ' Failures such as an unparsable address or a DNS error are only logged; the
                ' caller gets no exception and sees IsOpened return False.
                WriteLog("WARNING", "daClientSocket.Open exception", pr_func.GetErrorMessage(ex))

                If Not pr_socket Is Nothing Then pr_socket.Close()
                pr_socket = Nothing
            End Try

            WriteLog("DEBUG", "daClientSocket.Open end", "")
        End Sub

        ''' <summary>
        ''' Drains everything received since the last Read in one go, under the mutex shared with
        ''' Received, and leaves the buffer empty. In TEXT mode the bytes are decoded as UTF-8 or
        ''' ASCII according to the UTF8 parameter and a String is returned. In any other mode a byte
        ''' array built from the buffer is returned.
        ''' </summary>
        Public Function Read() As Object Implements daStdCommInterface.Read

            Dim lFunc As New daFunctions
            Dim lposition As Integer

            Dim lTxMessage As String
            Dim lTx() As Byte

            WriteLog("DEBUG", "daClientSocket.Read start", "")

            lposition = 0

            pr_rxSem.WaitOne()

            If pr_rxType = "TEXT" Then
                If pr_receivedCount > 0 Then
                    ' ASCII decoding turns each byte above 127 into '?', so multi-byte text needs
                    ' UTF8 enabled.
                    If pr_utf8enabled Then
                        lTxMessage = Encoding.UTF8.GetString(pr_received, 0, pr_receivedCount)
                    Else
                        lTxMessage = Encoding.ASCII.GetString(pr_received, 0, pr_receivedCount)
                    End If
                Else
                    lTxMessage = ""
                End If

                ' Cleared while the mutex is still held, so bytes appended by a concurrent receive
                ' cannot fall between the copy and the clear.
                pr_received = Nothing
                pr_receivedCount = 0

                pr_rxSem.ReleaseMutex()

                WriteLog("DEBUG", "daClientSocket.Read end", lTxMessage)

                Return lTxMessage
            Else
                lTx = Nothing

                ' lTx starts as Nothing at position 0, so the returned array is built from the
                ' accumulated bytes alone.
                lFunc.AppendBuffer(pr_received, pr_receivedCount, lTx, lposition)

                pr_received = Nothing
                pr_receivedCount = 0

                pr_rxSem.ReleaseMutex()

                WriteLog("DEBUG", "daClientSocket.Read end", "BUFFER")

                Return lTx
            End If

        End Function

        ''' <summary>
        ''' Any receive type other than the exact "TEXT" reports "BYTES".
        ''' </summary>
        Public ReadOnly Property ReadType() As String Implements daStdCommInterface.ReadType
            Get
                If pr_rxType = "TEXT" Then
                    Return "TEXT"
                End If

                Return "BYTES"
            End Get
        End Property

        ''' <summary>
        ''' Sends synchronously on the current socket, and a short send throws after logging. If the
        ''' link is down and pr_resetcount is below CO_RESETMAX, one synchronous CommReset is tried
        ''' and the data is sent once more. Otherwise, or if the reset leaves the link down,
        ''' OnCommRemoteClose is raised. The write then throws unless the handler cleared lexit, in
        ''' which case it returns without sending.
        ''' </summary>
        Public Sub Write(ByVal pTx() As Byte) Implements daStdCommInterface.Write
            Dim laddress(3) As Byte

            Dim lBytesSend As Integer

            Dim lexit As Boolean
            Dim ltryReset As Boolean
            Dim ltryClose As Boolean

            WriteLog("DEBUG", "daClientSocket.Write binary start", "")

            If IsReady() Then
                If pr_protocol = Net.Sockets.ProtocolType.Udp Then
                    If pr_server = "255.255.255.255" Then
                        ' Both UDP branches send to the endpoint fixed by Connect.
                        lBytesSend = pr_socket.Send(pTx)
                    Else
                        lBytesSend = pr_socket.Send(pTx)
                    End If
                Else
                    lBytesSend = pr_socket.Send(pTx)
                End If
                WriteLog("COMM", "daClientSocket.Write binary", "")
                ' A blocking Send normally transfers all bytes; any shortfall is reported as an
                ' ApplicationException rather than retried.
                If pTx.Length <> lBytesSend Then
                    WriteLog("EXCEPTION", "daClientSocket.Write", DevCommType + "::: Write ::: Bytes to send: " & pTx.Length & " - Bytes sent: " & lBytesSend)
                    Throw New ApplicationException(DevCommType + "::: Write ::: Bytes to send: " & pTx.Length & " - Bytes sent: " & lBytesSend)
                End If
            Else
                WriteLog("EXCEPTION", "daClientSocket.Write", DevCommType + "::: Write binary ::: Socket not ready")
                ' With CO_RESETMAX at 1 this branch runs only when no reset has happened since the
                ' last successful receive or text write. CommReset raises the counter to 1, so a
                ' second failure in a row goes straight to the handler.
                If pr_resetcount < CO_RESETMAX Then
                    CommReset()

                    ' Encara no esta ready. Cas de reset fallida.
                    If IsReady() Then
                        If pr_protocol = Net.Sockets.ProtocolType.Udp Then
                            If pr_server = "255.255.255.255" Then
                                lBytesSend = pr_socket.Send(pTx)
                            Else
                                lBytesSend = pr_socket.Send(pTx)
                            End If
                        Else
                            lBytesSend = pr_socket.Send(pTx)
                        End If
                        WriteLog("COMM", "daClientSocket.Write binary", "")
                        If pTx.Length <> lBytesSend Then
                            WriteLog("EXCEPTION", "daClientSocket.Write", DevCommType + "::: Write ::: Bytes to send: " & pTx.Length & " - Bytes sent: " & lBytesSend)
                            Throw New ApplicationException(DevCommType + "::: Write ::: Bytes to send: " & pTx.Length & " - Bytes sent: " & lBytesSend)
                        Else
                            ' Si tot va bé resetejem el comptador de resets.
                            pr_resetcount = 0
                        End If
                    Else
                        lexit = True
                        ltryReset = False
                        ltryClose = False
                        ' The handler may set ltryReset to reopen, ltryClose to close, and may
                        ' clear lexit; the reset wins if both flags are set.
                        RaiseEvent OnCommRemoteClose(lexit, ltryReset, ltryClose)

                        If ltryReset Then
                            CommReset()

                        ElseIf ltryClose Then
                            Close()

                        End If

                        ' With lexit still True the caller gets an exception; a handler that
                        ' clears it makes the write return with the data unsent.
                        If lexit Then
                            Throw New ApplicationException(DevCommType + "::: Write binary ::: Socket not ready")
                        End If
                    End If
                Else
                    lexit = True
                    ltryReset = False
                    ltryClose = False
                    RaiseEvent OnCommRemoteClose(lexit, ltryReset, ltryClose)

                    If ltryReset Then
                        CommReset()

                    ElseIf ltryClose Then
                        Close()

                    End If

                    If lexit Then
                        Throw New ApplicationException(DevCommType + "::: Write binary ::: Socket not ready")
                    End If
                End If
            End If
        End Sub

        ''' <summary>
        ''' Same flow as the byte overload, after encoding the text as UTF-8 or ASCII according to
        ''' the UTF8 parameter; a successful send also resets pr_resetcount. For example, "é"
        ''' becomes two bytes in UTF-8 but a single '?' in ASCII.
        ''' </summary>
        Public Sub Write(ByVal pTxCommand As String) Implements daStdCommInterface.Write
            Dim laddress(3) As Byte

            Dim lBytesSend As Integer
            Dim lTx As Byte()

            Dim lexit As Boolean
            Dim ltryReset As Boolean
            Dim ltryClose As Boolean

            WriteLog("DEBUG", "daClientSocket.Write start", pTxCommand)

            If IsReady() Then

                If pr_utf8enabled Then
                    lTx = System.Text.Encoding.UTF8.GetBytes(pTxCommand)
                Else
                    lTx = System.Text.Encoding.ASCII.GetBytes(pTxCommand)
                End If

                If pr_protocol = Net.Sockets.ProtocolType.Udp Then
                    If pr_server = "255.255.255.255" Then
                        lBytesSend = pr_socket.Send(lTx)
                    Else
                        lBytesSend = pr_socket.Send(lTx)
                    End If
                Else
                    lBytesSend = pr_socket.Send(lTx)
                End If
                WriteLog("COMM", "daClientSocket.Write", pTxCommand)
                If lTx.Length <> lBytesSend Then
                    WriteLog("EXCEPTION", "daClientSocket.Write", DevCommType + "::: Write ::: Bytes to send: " & lTx.Length & " - Bytes sent: " & lBytesSend)
                    Throw New ApplicationException(DevCommType + "::: Write ::: Bytes to send: " & lTx.Length & " - Bytes sent: " & lBytesSend)
                Else
                    ' Si tot va bé resetejem el comptador de resets.
                    pr_resetcount = 0
                End If
            Else
                WriteLog("EXCEPTION", "daClientSocket.Write", DevCommType + "::: Write ::: Socket not ready")
                If pr_resetcount < CO_RESETMAX Then
                    CommReset()

                    ' Encara no esta ready. Cas de reset fallida.
                    If IsReady() Then
                        ' Encoded here because lTx is only assigned on the ready path above.
                        If pr_utf8enabled Then
                            lTx = System.Text.Encoding.UTF8.GetBytes(pTxCommand)
                        Else
                            lTx = System.Text.Encoding.ASCII.GetBytes(pTxCommand)
                        End If

                        If pr_protocol = Net.Sockets.ProtocolType.Udp Then
                            If pr_server = "255.255.255.255" Then
                                lBytesSend = pr_socket.Send(lTx)
                            Else
                                lBytesSend = pr_socket.Send(lTx)
                            End If
                        Else
                            lBytesSend = pr_socket.Send(lTx)
                        End If
                        WriteLog("COMM", "daClientSocket.Write", pTxCommand)
                        If lTx.Length <> lBytesSend Then
                            WriteLog("EXCEPTION", "daClientSocket.Write", DevCommType + "::: Write ::: Bytes to send: " & lTx.Length & " - Bytes sent: " & lBytesSend)
                            Throw New ApplicationException(DevCommType + "::: Write ::: Bytes to send: " & lTx.Length & " - Bytes sent: " & lBytesSend)
                        Else
                            ' Si tot va bé resetejem el comptador de resets.
                            pr_resetcount = 0
                        End If
                    Else

                        lexit = True
                        ltryReset = False
                        ltryClose = False
                        RaiseEvent OnCommRemoteClose(lexit, ltryReset, ltryClose)

                        If ltryReset Then
                            CommReset()

                        ElseIf ltryClose Then
                            Close()

                        End If

                        If lexit Then
                            Throw New ApplicationException(DevCommType + "::: Write ::: Socket not ready")
                        End If

                    End If
                Else

                    lexit = True
                    ltryReset = False
                    ltryClose = False
                    RaiseEvent OnCommRemoteClose(lexit, ltryReset, ltryClose)

                    If ltryReset Then
                        CommReset()

                    ElseIf ltryClose Then
                        Close()

                    End If

                    If lexit Then
                        Throw New ApplicationException(DevCommType + "::: Write ::: Socket not ready")
                    End If
                End If
            End If
        End Sub

        ''' <summary>
        ''' Takes port, host, protocol and receive type from another comm object by name, but only
        ''' while this socket is not ready, so a live connection is never changed under it. MAC,
        ''' UTF8 and trace settings are not copied. The source's GetParameter must accept all four
        ''' names.
        ''' </summary>
        Public Sub Copy(ByVal pStdDataComm As TeltaVan.Interfaces.daStdDataCommInterface) Implements TeltaVan.Interfaces.daStdDataCommInterface.Copy

            If Not IsReady() Then
                pr_port = pStdDataComm.GetParameter("PORT", False)
                pr_server = pStdDataComm.GetParameter("HOST", False)
                ' PROTOCOL arrives as Object and is converted to ProtocolType by late binding.
                pr_protocol = pStdDataComm.GetParameter("PROTOCOL", False)
                pr_rxType = pStdDataComm.GetParameter("RXTYPE", False)
            End If

        End Sub

        ''' <summary>
        ''' Used as the prefix of every exception message this class throws.
        ''' </summary>
        Public ReadOnly Property DevCommType() As String Implements TeltaVan.Interfaces.daStdDataCommInterface.DevCommType
            Get
                Return "CLIENTSOCKET"
            End Get
        End Property

        ''' <summary>
        ''' Names are matched case-sensitively, and an unknown name is logged and thrown, so callers
        ''' can check IsParameter first; pTxRequest plays no part.
        ''' </summary>
        Public Function GetParameter(ByVal pParameter As String, ByVal pTxRequest As Boolean) As Object Implements TeltaVan.Interfaces.daStdDataCommInterface.GetParameter

            Select Case pParameter
                Case "PORT" : Return pr_port
                Case "MAC" : Return pr_mac
                Case "HOST" : Return pr_server
                Case "PROTOCOL" : Return pr_protocol
                Case "RXTYPE" : Return pr_rxType
                Case "UTF8" : Return pr_utf8enabled

                Case Else
                    WriteLog("EXCEPTION", "daClientSocket.GetParameter", DevCommType + "::: GetParameter ::: Invalid Parameter: " & pParameter)
                    Throw New ApplicationException(DevCommType + "::: GetParameter ::: Invalid Parameter: " & pParameter)

            End Select
        End Function

        ''' <summary>
        ''' Accepts exactly the names that GetParameter and SetParameter handle, with the same
        ''' case-sensitive match.
        ''' </summary>
        Public Function IsParameter(ByVal pParameter As String) As Boolean Implements TeltaVan.Interfaces.daStdDataCommInterface.IsParameter
            Select Case pParameter
                Case "PORT", "MAC", "HOST", "PROTOCOL", "RXTYPE", "UTF8"
                    Return True

                Case Else

            End Select

            Return False

        End Function

        ''' <summary>
        ''' PORT, HOST, PROTOCOL and RXTYPE define the connection and are refused with an exception
        ''' while the socket is ready, so close first, set them, then open again. MAC and UTF8 can
        ''' change at any time, and a UTF8 change affects the next Read or Write at once. Values are
        ''' converted by late binding, so a value of the wrong type throws on assignment.
        ''' </summary>
        Public Sub SetParameter(ByVal pParameter As String, ByVal pData As Object, ByVal pTxRequest As Boolean) Implements TeltaVan.Interfaces.daStdDataCommInterface.SetParameter

            Select Case pParameter
                Case "PORT"
                    If Not IsReady() Then
                        pr_port = pData
                    Else
                        WriteLog("EXCEPTION", "daClientSocket.SetParameter", DevCommType + "::: SetParameter ::: Port is open - Parameter: " & pParameter)
                        Throw New ApplicationException(DevCommType + "::: SetParameter ::: Port is open - Parameter: " & pParameter)
                    End If
                Case "MAC" : pr_mac = pData
                Case "HOST"
                    If Not IsReady() Then
                        pr_server = pData
                    Else
                        WriteLog("EXCEPTION", "daClientSocket.SetParameter", DevCommType + "::: SetParameter ::: Port is open - Parameter: " & pParameter)
                        Throw New ApplicationException(DevCommType + "::: SetParameter ::: Port is open - Parameter: " & pParameter)
                    End If
                Case "PROTOCOL"
                    If Not IsReady() Then
                        pr_protocol = pData
                    Else
                        WriteLog("EXCEPTION", "daClientSocket.SetParameter", DevCommType + "::: SetParameter ::: Port is open - Parameter: " & pParameter)
                        Throw New ApplicationException(DevCommType + "::: SetParameter ::: Port is open - Parameter: " & pParameter)
                    End If
                Case "RXTYPE"
                    If Not IsReady() Then
                        pr_rxType = pData
                    Else
                        WriteLog("EXCEPTION", "daClientSocket.SetParameter", DevCommType + "::: SetParameter ::: Port is open - Parameter: " & pParameter)
                        Throw New ApplicationException(DevCommType + "::: SetParameter ::: Port is open - Parameter: " & pParameter)
                    End If
                Case "UTF8"
                    pr_utf8enabled = pData

                Case Else
                    WriteLog("EXCEPTION", "daClientSocket.SetParameter", DevCommType + "::: SetParameter ::: Invalid Parameter: " & pParameter)
                    Throw New ApplicationException(DevCommType + "::: SetParameter ::: Invalid Parameter: " & pParameter)
            End Select
        End Sub

        ''' <summary>
        ''' For a TCP link started with Open this stays False until Connected has run, which is why
        ''' callers poll it.
        ''' </summary>
        Public Function IsOpened() As Boolean Implements TeltaVan.Interfaces.daStdCommInterface.IsOpened

            Return IsReady()

        End Function

        ''' <summary>
        ''' No protocol object is attached to this channel; callers receive Nothing.
        ''' </summary>
        Public Function GetProtocol() As TeltaVan.Interfaces.daStdProtocolInterface Implements TeltaVan.Interfaces.daStdCommInterface.GetProtocol
            Return Nothing
        End Function

        ''' <summary>
        ''' Selects UTF-8 over ASCII for Write and for text-mode Read; the COMM trace in Received
        ''' always decodes as ASCII.
        ''' </summary>
        Protected pr_utf8enabled As Boolean

        ''' <summary>
        ''' Defaults to TCP, text mode and ASCII with no host and port 0, so Open and WaitOpen
        ''' create no socket until HOST and PORT are set. The mutex created here is the lock that
        ''' Received and Read share.
        ''' </summary>
        Public Sub New()
            pr_mac = ""
            pr_port = 0
            pr_service = Nothing
            pr_server = ""
            pr_protocol = System.Net.Sockets.ProtocolType.Tcp
            pr_rxType = "TEXT"
            pr_utf8enabled = False

            pr_rxSem = New Mutex

        End Sub

        ''' <summary>
        ''' Always reports idle: Write blocks inside Send and no outstanding operation is tracked.
        ''' </summary>
        Public Function IsBusy() As Boolean Implements daStdCommInterface.IsBusy

            Return False

        End Function


        ''' <summary>
        ''' Raised when the link is down past the automatic reset limit; Received, prs_linkDown and
        ''' Write read the flag arguments back after raising it and act on them.
        ''' </summary>
        Public Event OnCommRemoteClose As daStdCommInterface.OnCommRemoteCloseEventHandler Implements daStdCommInterface.OnCommRemoteClose

    End Class
End Namespace
