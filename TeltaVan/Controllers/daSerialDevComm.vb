Imports TeltaVan.Interfaces
Imports TeltaVan.Utilities

Imports System.IO.Ports
Imports System.Text
Imports System.Threading

Namespace Controllers

    ''' <summary>
    ''' Serial link for the daStdCommInterface family, the counterpart of daClientSocket over
    ''' System.IO.Ports.SerialPort. A reader thread collects received bytes under pr_rxSem until
    ''' Read drains them. In TEXT mode OnComm is raised once the collected data holds the
    ''' RXENDCHARS sequence (or on every receive when RXENDCHARS is empty); in BYTES mode on every
    ''' receive.
    ''' </summary>
    Public Class daSerialDevComm
        Implements TeltaVan.Interfaces.daStdCommInterface

        ''' <summary>
        ''' Read asks for at most this many bytes per call; pr_RXBuffer is declared with this as its
        ''' upper bound, so it has 257 elements and only the first 256 are ever filled.
        ''' </summary>
        Protected Const CO_BUFFERSIZE As Integer = 256

        Protected pr_func As New daFunctions
        Protected pr_serialPort As SerialPort
        Protected pr_portName As String
        Protected pr_baud As Integer
        Protected pr_parity As Parity
        Protected pr_size As Integer
        Protected pr_stopBits As StopBits
        Protected pr_rxEndChars As String
        Protected pr_rxType As String
        Protected pr_utf8enabled As Boolean
        ''' <summary>
        ''' Set by Close and cleared again by Open; the reader loop polls it without taking the
        ''' mutex, so after a Close the reader stops within about one ReadTimeout.
        ''' </summary>
        Protected pr_closing As Boolean = False
        Protected pr_rxThread As Thread
        ''' <summary>
        ''' Guards pr_received and pr_receivedCount, which the reader thread fills while Read and
        ''' CommReset empty them from other threads; it is created once in New and kept across every
        ''' Open and Close.
        ''' </summary>
        Protected pr_rxSem As Mutex
        ''' <summary>
        ''' Number of valid bytes at the front of pr_received; zero together with a Nothing buffer
        ''' means nothing is pending.
        ''' </summary>
        Protected pr_receivedCount As Integer
        Protected pr_received() As Byte
        ''' <summary>
        ''' Scratch buffer owned by the reader thread; its bytes are handed on to pr_received while
        ''' the mutex is held.
        ''' </summary>
        Protected pr_RXBuffer(CO_BUFFERSIZE) As Byte

        ''' <summary>
        ''' Read by IsTraceEnabled: 0 logs only exceptions and 4 logs everything except debug, while
        ''' a level such as 5 or -1 also lets debug through.
        ''' </summary>
        Protected pr_trace As Integer
        Protected pr_tracePath As String

        Public Property Trace() As Integer Implements TeltaVan.Interfaces.daStdCommInterface.Trace
            Get
                Return pr_trace
            End Get
            Set(ByVal value As Integer)
                pr_trace = value
            End Set
        End Property

        Public Property TracePath() As String Implements TeltaVan.Interfaces.daStdCommInterface.TracePath
            Get
                Return pr_tracePath
            End Get
            Set(ByVal value As String)
                pr_tracePath = value
            End Set
        End Property

        ''' <summary>
        ''' Same levels as daClientSocket: EXCEPTION always, 0 nothing else, 1 to 4 let warning,
        ''' info and comm through in turn, any other level everything.
        ''' </summary>
        Protected Function IsTraceEnabled(ByVal pTrace As String) As Boolean
            ' Exceptions are logged at every level, including 0, before the level switch is
            ' consulted.
            If pTrace = "EXCEPTION" Then Return True
            Select Case pr_trace
                Case 0
                    Return False
                Case 1
                    ' The category is lower-cased, so "COMM" and "comm" are filtered alike. At
                    ' level 1, for example, WriteLog("WARNING", ...) returns here without writing.
                    Select Case LCase(pTrace)
                        Case "debug", "warning", "info", "comm"
                            Return False
                    End Select
                Case 2
                    Select Case LCase(pTrace)
                        Case "debug", "info", "comm"
                            Return False
                    End Select
                Case 3
                    Select Case LCase(pTrace)
                        Case "debug", "comm"
                            Return False
                    End Select
                Case 4
                    Select Case LCase(pTrace)
                        Case "debug"
                            Return False
                    End Select
            End Select
            ' Any category not filtered above, or any level outside 0 to 4, is written; at level
            ' 3, for example, "INFO" reaches this line.
            Return True
        End Function

        Protected Sub WriteLog(ByVal pTrace As String, ByVal pSubject As String, ByVal pInfo As String)
            Dim lListener As System.Diagnostics.TextWriterTraceListener

            If Not IsTraceEnabled(pTrace) Then Exit Sub

            ' Opens a listener per entry on a file named after the current hour, so entries go
            ' into a new file each hour and the file is closed again after this call.
            lListener = New System.Diagnostics.TextWriterTraceListener(pr_tracePath & "\trace" & Format(Now(), "yyyyMMdd.HH") & ".txt")
            With lListener
                ' Each line is written with pTrace as its listener category, so the level tag
                ' shows beside the timestamp, subject and info.
                .WriteLine(Format(Now(), "yyyy-MM-dd HH:mm:ss") & " Port:" & pr_portName, pTrace)
                .WriteLine(vbTab & pSubject, pTrace)
                .WriteLine(vbTab & vbTab & pInfo, pTrace)
                .WriteLine("")
                .Close()
            End With
        End Sub

        Public Function IsOpened() As Boolean Implements TeltaVan.Interfaces.daStdCommInterface.IsOpened
            ' The field is cleared on a failed Open and at the start of Close, so a Nothing field
            ' reads as closed.
            Return Not pr_serialPort Is Nothing AndAlso pr_serialPort.IsOpen
        End Function

        Public Function IsBusy() As Boolean Implements daStdCommInterface.IsBusy
            Return False
        End Function

        Public Event OnComm As daStdCommInterface.OnCommEventHandler Implements daStdCommInterface.OnComm
        Public Event OnCommRemoteClose As daStdCommInterface.OnCommRemoteCloseEventHandler Implements daStdCommInterface.OnCommRemoteClose

        ''' <summary>
        ''' Opens the port with the stored settings and starts the reader thread. A port that
        ''' cannot be opened throws, as daMasterSlaveDevComm.Open expects.
        ''' </summary>
        Public Sub Open() Implements daStdCommInterface.Open
            WriteLog("DEBUG", "daSerialDevComm.Open start", pr_portName)
            ' Stops any earlier port and reader thread first. That Close sets pr_closing, so the
            ' flag must be cleared again before the new reader starts.
            Close()
            pr_closing = False

            pr_serialPort = New SerialPort(pr_portName, pr_baud, pr_parity, pr_size, pr_stopBits)
            ' A 200 ms read timeout lets the reader thread wake regularly to see pr_closing or a
            ' replaced port; the 5 s write timeout bounds how long Write can block.
            pr_serialPort.ReadTimeout = 200
            pr_serialPort.WriteTimeout = 5000
            Try
                pr_serialPort.Open()
            Catch ex As Exception
                pr_serialPort = Nothing
                WriteLog("EXCEPTION", "daSerialDevComm.Open", pr_func.GetErrorMessage(ex))
                ' After the failure pr_serialPort is Nothing, so IsOpened is False. CommReset
                ' relies on this after it catches the exception.
                Throw New ApplicationException(DevCommType + "::: Open ::: Port: " & pr_portName, ex)
            End Try

            pr_rxThread = New Thread(AddressOf prs_receive)
            pr_rxThread.IsBackground = True
            ' The port object is passed to the thread so the loop can compare it with
            ' pr_serialPort and end once Open or Close has replaced or cleared the field.
            pr_rxThread.Start(pr_serialPort)
            WriteLog("DEBUG", "daSerialDevComm.Open end", "")
        End Sub

        Public Sub Close() Implements daStdCommInterface.Close
            pr_closing = True
            ' The field is cleared before the port is closed, so a reader blocked in Read that
            ' fails because of this close finds lPort no longer current and leaves quietly.
            Dim lPort As SerialPort = pr_serialPort
            pr_serialPort = Nothing
            Try
                If Not lPort Is Nothing AndAlso lPort.IsOpen Then
                    lPort.Close()
                    WriteLog("DEBUG", "daSerialDevComm.Close", "")
                End If
            Catch ex As Exception
                WriteLog("WARNING", "daSerialDevComm.Close exception", pr_func.GetErrorMessage(ex))
            End Try
            ' When Close runs on the reader thread itself, as it does from a handler or CommReset
            ' called there, joining would wait on its own thread, so the join is skipped;
            ' otherwise it waits at most one second.
            If Not pr_rxThread Is Nothing AndAlso Not pr_rxThread Is Thread.CurrentThread Then
                pr_rxThread.Join(1000)
            End If
            pr_rxThread = Nothing
        End Sub

        ''' <summary>
        ''' Reader thread: blocks on the port with a short timeout and appends what arrives. When
        ''' the port fails while not closing, the owner chooses through OnCommRemoteClose.
        ''' </summary>
        Protected Sub prs_receive(ByVal pPort As Object)
            Dim lPort As SerialPort = pPort
            Dim lCount As Integer
            Dim lRaise As Boolean
            Dim lexit As Boolean = True
            Dim ltryReset As Boolean = False
            Dim ltryClose As Boolean = False

            ' The loop runs only while this port is still the current one; a reset that opens a
            ' new port starts a new reader, and this one ends.
            While Not pr_closing AndAlso lPort Is pr_serialPort
                Try
                    lCount = lPort.Read(pr_RXBuffer, 0, CO_BUFFERSIZE)
                    ' Nothing read without a timeout: the line hung up (the other end closed).
                    If lCount = 0 Then Throw New System.IO.IOException(DevCommType + "::: Read ::: Port hung up")
                Catch ex As TimeoutException
                    ' A timeout only means no data arrived within 200 ms; lCount stays zero and
                    ' the loop checks its condition again.
                    lCount = 0
                Catch ex As Exception
                    ' An error caused by our own Close or by a replaced port is not a remote
                    ' failure, so the loop ends without raising OnCommRemoteClose.
                    If pr_closing OrElse Not lPort Is pr_serialPort Then Exit While
                    WriteLog("WARNING", "daSerialDevComm.Received exception", pr_func.GetErrorMessage(ex))
                    ' The three flags start as exit True, reset False and close False and are read
                    ' back after the event; a handler that sets the reset flag gets a reopen, one
                    ' that sets the close flag gets a close, and with neither the port stays as it
                    ' is.
                    RaiseEvent OnCommRemoteClose(lexit, ltryReset, ltryClose)
                    If ltryReset Then
                        CommReset()
                    ElseIf ltryClose Then
                        Close()
                    End If
                    ' The loop ends in every case, because a successful CommReset has already
                    ' started its own reader thread for the new port.
                    Exit While
                End Try

                If lCount > 0 Then
                    ' The append, the end check and the trace all use the shared buffer, so they
                    ' happen under one hold of the mutex.
                    pr_rxSem.WaitOne()
                    pr_func.AppendBuffer(pr_RXBuffer, lCount, pr_received, pr_receivedCount)
                    lRaise = True
                    ' The whole collected text is decoded on each receive. With RXENDCHARS vbCr,
                    ' receiving "12" and then "3" & vbCr raises nothing the first time and raises
                    ' the second time, and Read then returns "123" & vbCr. Any RXTYPE other than
                    ' exactly "TEXT" raises on every receive.
                    If pr_rxType = "TEXT" AndAlso pr_rxEndChars > "" Then
                        lRaise = prf_decode(pr_received, pr_receivedCount).Contains(pr_rxEndChars)
                    End If
                    If IsTraceEnabled("COMM") Then
                        WriteLog("COMM", "daSerialDevComm.Received", prf_decode(pr_received, pr_receivedCount))
                    End If
                    ' Released before OnComm is raised, so a handler's Read, or another thread's
                    ' Read or CommReset, is not held up by the reader.
                    pr_rxSem.ReleaseMutex()

                    If lRaise Then RaiseEvent OnComm()
                End If
            End While
        End Sub

        Protected Function prf_decode(ByVal pBytes() As Byte, ByVal pCount As Integer) As String
            ' An empty or Nothing buffer decodes to "", so a TEXT Read with nothing pending
            ' returns an empty string.
            If pCount <= 0 OrElse pBytes Is Nothing Then Return ""
            If pr_utf8enabled Then
                Return Encoding.UTF8.GetString(pBytes, 0, pCount)
            End If
            ' Bytes above 127 come back as "?" from the ASCII decoder; with UTF8 enabled, a
            ' character split across two receives still decodes, because the whole buffer is
            ' decoded each time.
            Return Encoding.ASCII.GetString(pBytes, 0, pCount)
        End Function

        Public Function Read() As Object Implements daStdCommInterface.Read
            Dim lTx() As Byte = Nothing
            Dim lposition As Integer = 0
            Dim lTxMessage As String

            ' Read takes and clears everything collected so far, so each received byte is returned
            ' by exactly one Read.
            pr_rxSem.WaitOne()
            If pr_rxType = "TEXT" Then
                lTxMessage = prf_decode(pr_received, pr_receivedCount)
                pr_received = Nothing
                pr_receivedCount = 0
                pr_rxSem.ReleaseMutex()
                Return lTxMessage
            End If

            ' In BYTES mode the pending data is handed to AppendBuffer with a fresh Nothing array
            ' at position 0, and that array is what Read returns, so the caller gets a different
            ' array from the one the reader keeps appending to.
            pr_func.AppendBuffer(pr_received, pr_receivedCount, lTx, lposition)
            pr_received = Nothing
            pr_receivedCount = 0
            pr_rxSem.ReleaseMutex()
            Return lTx
        End Function

        Public ReadOnly Property ReadType() As String Implements daStdCommInterface.ReadType
            Get
                ' Matches exactly the test used by prs_receive and Read, so ReadType reports the
                ' same mode they act on.
                If pr_rxType = "TEXT" Then
                    Return "TEXT"
                End If
                Return "BYTES"
            End Get
        End Property

        Public Sub Write(ByVal pTxCommand As String) Implements daStdCommInterface.Write
            Dim lTx As Byte()
            ' The encoding has to match prf_decode on the peer's side. ASCII turns each non-ASCII
            ' character into "?".
            If pr_utf8enabled Then
                lTx = Encoding.UTF8.GetBytes(pTxCommand)
            Else
                lTx = Encoding.ASCII.GetBytes(pTxCommand)
            End If
            ' The text is logged before sending, so it appears in the trace even when prs_send
            ' throws.
            WriteLog("COMM", "daSerialDevComm.Write", pTxCommand)
            prs_send(lTx)
        End Sub

        Public Sub Write(ByVal pTx() As Byte) Implements daStdCommInterface.Write
            WriteLog("COMM", "daSerialDevComm.Write binary", "")
            prs_send(pTx)
        End Sub

        ''' <summary>
        ''' A closed port gets one reset; if it is still closed the owner is asked through
        ''' OnCommRemoteClose and, unless it clears the exit flag, the write throws.
        ''' </summary>
        Protected Sub prs_send(ByVal pTx() As Byte)
            Dim lexit As Boolean = True
            Dim ltryReset As Boolean = False
            Dim ltryClose As Boolean = False

            ' A closed port gets one CommReset. Only if that also fails is the owner asked, and
            ' the write goes ahead only when the port is open and the handler cleared the exit
            ' flag.
            If Not IsOpened() Then
                WriteLog("EXCEPTION", "daSerialDevComm.Write", DevCommType + "::: Write ::: Port not open")
                CommReset()
                If Not IsOpened() Then
                    RaiseEvent OnCommRemoteClose(lexit, ltryReset, ltryClose)
                    If ltryReset Then
                        CommReset()
                    ElseIf ltryClose Then
                        Close()
                    End If
                    If lexit OrElse Not IsOpened() Then
                        Throw New ApplicationException(DevCommType + "::: Write ::: Port not open")
                    End If
                End If
            End If
            ' Reached only with an open port; a write that does not finish within WriteTimeout
            ' throws from here to the caller.
            pr_serialPort.Write(pTx, 0, pTx.Length)
        End Sub

        Public Sub CommError() Implements daStdCommInterface.CommError
            WriteLog("WARNING", "daSerialDevComm.CommError", "")
        End Sub

        ''' <summary>
        ''' Reopens the port, dropping anything received and not yet read.
        ''' </summary>
        Public Sub CommReset() Implements daStdCommInterface.CommReset
            WriteLog("WARNING", "daSerialDevComm.CommReset", "")
            ' The pending data is dropped under the mutex so it cannot mix with data from the
            ' reopened port.
            pr_rxSem.WaitOne()
            pr_received = Nothing
            pr_receivedCount = 0
            pr_rxSem.ReleaseMutex()
            ' Open's exception is only logged, so callers must check IsOpened afterwards, as
            ' prs_send does.
            Try
                Open()
            Catch ex As Exception
                WriteLog("WARNING", "daSerialDevComm.CommReset exception", pr_func.GetErrorMessage(ex))
            End Try
        End Sub

        Public Function NewComm() As daStdCommInterface Implements daStdCommInterface.NewComm
            Dim lNew As New daSerialDevComm
            ' The clone takes its settings through Copy, which does not carry UTF8, so a clone
            ' always starts with ASCII encoding.
            lNew.Copy(Me)
            Return lNew
        End Function

        Public Function GetProtocol() As TeltaVan.Interfaces.daStdProtocolInterface Implements TeltaVan.Interfaces.daStdCommInterface.GetProtocol
            Return Nothing
        End Function

        Public ReadOnly Property DevCommType() As String Implements TeltaVan.Interfaces.daStdDataCommInterface.DevCommType
            Get
                Return "SERIALDEVCOMM"
            End Get
        End Property

        Public Function IsParameter(ByVal pParameter As String) As Boolean Implements TeltaVan.Interfaces.daStdDataCommInterface.IsParameter
            Select Case pParameter
                ' The same eight names that GetParameter and SetParameter accept; any other name
                ' makes those two throw.
                Case "PORT", "BAUD", "PARITY", "SIZE", "STOPBITS", "RXENDCHARS", "RXTYPE", "UTF8"
                    Return True
            End Select
            Return False
        End Function

        Public Function GetParameter(ByVal pParameter As String, ByVal pTxRequest As Boolean) As Object Implements TeltaVan.Interfaces.daStdDataCommInterface.GetParameter
            Select Case pParameter
                Case "PORT" : Return pr_portName
                Case "BAUD" : Return pr_baud
                Case "PARITY" : Return pr_parity
                Case "SIZE" : Return pr_size
                Case "STOPBITS" : Return pr_stopBits
                Case "RXENDCHARS" : Return pr_rxEndChars
                Case "RXTYPE" : Return pr_rxType
                Case "UTF8" : Return pr_utf8enabled
                Case Else
                    WriteLog("EXCEPTION", "daSerialDevComm.GetParameter", DevCommType + "::: GetParameter ::: Invalid Parameter: " & pParameter)
                    Throw New ApplicationException(DevCommType + "::: GetParameter ::: Invalid Parameter: " & pParameter)
            End Select
        End Function

        ''' <summary>
        ''' The port settings are refused while the port is open; RXENDCHARS, RXTYPE and UTF8 can
        ''' change at any time.
        ''' </summary>
        Public Sub SetParameter(ByVal pParameter As String, ByVal pData As Object, ByVal pTxRequest As Boolean) Implements TeltaVan.Interfaces.daStdDataCommInterface.SetParameter
            Select Case pParameter
                Case "PORT", "BAUD", "PARITY", "SIZE", "STOPBITS"
                    ' Changing these settings would only take effect at the next Open, so they are
                    ' refused while a port is open and must be set before Open or after Close.
                    If IsOpened() Then
                        WriteLog("EXCEPTION", "daSerialDevComm.SetParameter", DevCommType + "::: SetParameter ::: Port is open - Parameter: " & pParameter)
                        Throw New ApplicationException(DevCommType + "::: SetParameter ::: Port is open - Parameter: " & pParameter)
                    End If
                    Select Case pParameter
                        ' pData is converted at run time to the field's type, so a value that
                        ' cannot convert throws here rather than at Open.
                        Case "PORT" : pr_portName = pData
                        Case "BAUD" : pr_baud = pData
                        Case "PARITY" : pr_parity = pData
                        Case "SIZE" : pr_size = pData
                        Case "STOPBITS" : pr_stopBits = pData
                    End Select
                ' These three are read on every receive, Read and Write, so changing them takes
                ' effect at once, even while the port is open.
                Case "RXENDCHARS" : pr_rxEndChars = pData
                Case "RXTYPE" : pr_rxType = pData
                Case "UTF8" : pr_utf8enabled = pData
                Case Else
                    WriteLog("EXCEPTION", "daSerialDevComm.SetParameter", DevCommType + "::: SetParameter ::: Invalid Parameter: " & pParameter)
                    Throw New ApplicationException(DevCommType + "::: SetParameter ::: Invalid Parameter: " & pParameter)
            End Select
        End Sub

        ''' <summary>
        ''' Copies the port settings while the port is closed; UTF8 keeps this instance's value.
        ''' </summary>
        Public Sub Copy(ByVal pStdDataComm As TeltaVan.Interfaces.daStdDataCommInterface) Implements TeltaVan.Interfaces.daStdDataCommInterface.Copy
            If Not IsOpened() Then
                ' On an open port Copy changes nothing and raises no error. A daSerialDevComm
                ' source returns its stored fields, so its settings are copied as they are.
                pr_portName = pStdDataComm.GetParameter("PORT", False)
                pr_baud = pStdDataComm.GetParameter("BAUD", False)
                pr_parity = pStdDataComm.GetParameter("PARITY", False)
                pr_size = pStdDataComm.GetParameter("SIZE", False)
                pr_stopBits = pStdDataComm.GetParameter("STOPBITS", False)
                pr_rxEndChars = pStdDataComm.GetParameter("RXENDCHARS", False)
                pr_rxType = pStdDataComm.GetParameter("RXTYPE", False)
            End If
        End Sub

        Public Function NewDataComm() As daStdDataCommInterface Implements daStdDataCommInterface.NewDataComm
            Return New daSerialDevComm
        End Function

        ''' <summary>
        ''' Defaults are 9600 baud, 8 data bits, no parity, one stop bit, TEXT in ASCII, messages
        ''' ending at a carriage return, and no port name.
        ''' </summary>
        Public Sub New()
            ' With an empty name, Open fails until PORT is set through SetParameter or Copy.
            pr_portName = ""
            pr_baud = 9600
            pr_parity = Parity.None
            pr_size = 8
            pr_stopBits = StopBits.One
            pr_rxEndChars = vbCr
            pr_rxType = "TEXT"
            pr_utf8enabled = False
            ' The mutex exists from construction, so Read and CommReset can be called even before
            ' the first Open.
            pr_rxSem = New Mutex
        End Sub

    End Class
End Namespace
