' Runs a master/slave exchange over a lower-level communication controller, using a protocol
' object to build outgoing messages and interpret replies. A caller's Write turns a command into
' one or more transmissions, marks the channel busy, and starts a reply timer when the protocol
' expects an answer. Replies arrive through the controller's OnComm event and are accumulated in
' pr_rxObject. The protocol then checks and parses them, and each parsed element is pushed into a
' circular buffer that callers drain with Read after this class raises OnComm. One mutex guards
' the busy flag, current command, expected reply status, buffer and timer. Timer expiry or parse
' errors go to CommError, which retransmits up to the protocol's limit or queues a reset-error
' message; Open must succeed before Write is accepted.
Option Strict Off
Option Explicit On
Imports System.Threading
Imports System.Timers
Imports TeltaVan.Interfaces
Imports TeltaVan.Threading
Imports TeltaVan.Utilities
Namespace Controllers
Public Class daMasterSlaveDevComm
    Implements daStdCommInterface
    Protected pr_func As New TeltaVan.Utilities.daFunctions
    Protected pr_commPort As String = ""
    Protected pr_devController As daStdCommInterface
    Protected pr_devProtocol As daStdProtocolInterface
    ''' <summary>
    ''' Becomes True only in Open, once the controller reports itself opened; Write, BusyON,
    ''' WaitBusyON and CommError all test it.
    ''' </summary>
    Protected pr_opened As Boolean
    ''' <summary>
    ''' True from a transmission that awaits a reply until that reply completes, CommError gives up,
    ''' CommReset runs or Close runs; BusyON and BusyOFF change it under the mutex.
    ''' </summary>
    Protected pr_busy As Boolean
    ''' <summary>
    ''' Set by Close and not cleared anywhere in this class, so both Write overloads return without
    ''' doing anything once Close has run.
    ''' </summary>
    Protected pr_closing As Boolean = False
    ''' <summary>
    ''' Reply timeout in milliseconds; the timer's Interval is reloaded from this before each Start,
    ''' so a new TXTIMEOUT applies from the next transmission.
    ''' </summary>
    Protected pr_timeout As Integer = 20000
    Protected pr_timer As New System.Timers.Timer(pr_timeout)
    ''' <summary>
    ''' Created unowned in the constructor; each WaitOne must be matched by a ReleaseMutex on the
    ''' same thread, which is why every Catch releases it before rethrowing.
    ''' </summary>
    Protected pr_mutex As Mutex
    ''' <summary>
    ''' Allocated in Open with the protocol's MaxRxBufferCount and replaced on each Open; it stays
    ''' Nothing before the first Open, which Read checks.
    ''' </summary>
    Protected pr_rxBuffer As daCircularBuffer
    ''' <summary>
    ''' Reply type the protocol expects for the current command; empty means no reply is awaited,
    ''' and "binary" from GetTxMsg means the payload must be built with GetTxBinary.
    ''' </summary>
    Protected pr_rxStatus As String
    ''' <summary>
    ''' Holds reply fragments across successive controller OnComm events until the protocol accepts
    ''' them as a complete message.
    ''' </summary>
    Protected pr_rxObject As Object
    Protected pr_protocolData As daStdDataCommInterface
    ''' <summary>
    ''' Last command sent; CommError retransmits it and the reply checks and parsing receive it.
    ''' </summary>
    Protected pr_txCommand As String
    ''' <summary>
    ''' CommError retries while this count, after being incremented, stays below pr_maxTxOnError.
    ''' With a maximum of 3, the first and second errors retransmit, and the third clears the
    ''' exchange and queues the reset-error message.
    ''' </summary>
    Protected pr_errorsCounter As Integer
    Protected pr_maxTxOnError As Integer
    ''' <summary>
    ''' Trace level read by IsTraceEnabled, normally 0 to 4.
    ''' </summary>
    Protected pr_trace As Integer
    Protected pr_tracePath As String
    Public Event OnCommRemoteClose(ByRef poutThrow As Boolean, ByRef poutCommReset As Boolean, ByRef poutCommClose As Boolean) Implements daStdCommInterface.OnCommRemoteClose


    ''' <summary>
    ''' Setting the level also pushes it to the controller and protocol when they exist, so all
    ''' three log at the same level.
    ''' </summary>
    Public Property Trace() As Integer Implements daStdCommInterface.Trace
        Get
            Return pr_trace
        End Get
        Set(ByVal Value As Integer)
            pr_trace = Value
            If pr_devController IsNot Nothing Then
                pr_devController.Trace = Value
            End If
            If pr_devProtocol IsNot Nothing Then
                pr_devProtocol.Trace = Value
            End If
        End Set
    End Property


    ''' <summary>
    ''' "EXCEPTION" is matched case-sensitively and always logs. Other categories are compared in
    ''' lower case: level 0 logs nothing else, 1 blocks debug/warning/info/comm, 2 also lets warning
    ''' through, 3 lets info through, and 4 blocks only debug. Any other level leaves b True and
    ''' logs everything. For example, at level 2 "Warning" is logged and "INFO" is not.
    ''' </summary>
    Protected Function IsTraceEnabled(ByVal pTrace As String) As Boolean
        Dim b As Boolean
        If pTrace = "EXCEPTION" Then
            Return True
            'throw exep always enabled
        End If
        b = True
        Select Case pr_trace
            Case 0
                b = False
            Case 1
                If LCase(pTrace) = "debug" _
                               OrElse LCase(pTrace) = "warning" _
                               OrElse LCase(pTrace) = "info" _
                               OrElse LCase(pTrace) = "comm" Then
                    b = False
                Else
                    b = True
                End If
            Case 2
                If LCase(pTrace) = "debug" _
                            OrElse LCase(pTrace) = "info" _
                            OrElse LCase(pTrace) = "comm" Then
                    b = False
                Else
                    b = True
                End If
            Case 3
                If LCase(pTrace) = "debug" _
                OrElse LCase(pTrace) = "comm" Then
                    b = False
                Else
                    b = True
                End If
            Case 4
                If LCase(pTrace) = "debug" Then
                    b = False
                Else
                    b = True
                End If
        End Select
        Return b
    End Function
    ''' <summary>
    ''' A new listener is opened and closed for every entry, writing to a file named from the
    ''' current date and hour. Entries from the same hour append to the same file, and closing
    ''' flushes each entry immediately. The header line carries the time and pr_commPort, which is
    ''' set through the HOST parameter.
    ''' </summary>
    Protected Sub WriteLog(ByVal pTrace As String, ByVal pSubject As String, ByVal pInfo As String)
        Dim traceListener As TextWriterTraceListener
        If IsTraceEnabled(pTrace) = False Then Exit Sub
        traceListener = New TextWriterTraceListener(pr_tracePath & "\trace" & Format(Now, "yyyyMMdd.HH") & ".txt")
        traceListener.WriteLine(Format(Now, "yyyy-MM-dd HH:mm:ss") & " " & pr_commPort, pTrace)
        traceListener.WriteLine(vbTab & pSubject, pTrace)
        traceListener.WriteLine(vbTab & vbTab & pInfo, pTrace)
        traceListener.WriteLine("")
        traceListener.Close()
    End Sub

    ''' <summary>
    ''' Like Trace, the path is propagated to the controller and protocol so their logs go to the
    ''' same folder.
    ''' </summary>
    Public Property TracePath() As String Implements daStdCommInterface.TracePath
        Get
            Return pr_tracePath
        End Get
        Set(ByVal Value As String)
            pr_tracePath = Value
            If pr_devController IsNot Nothing Then
                pr_devController.TracePath = Value
            End If
            If pr_devProtocol IsNot Nothing Then
                pr_devProtocol.TracePath = Value
            End If
        End Set
    End Property


    ''' <summary>
    ''' First waits up to about ten seconds to claim the busy flag so an exchange in progress can
    ''' finish. It goes on even if the claim fails, and returns at once if the channel is not
    ''' opened. Under the mutex it then marks the channel closed, stops the timer and clears the
    ''' exchange state. Errors from the controller's Close are logged and swallowed.
    ''' </summary>
    Public Sub Close() Implements daStdCommInterface.Close
        WriteLog("DEBUG", "daMasterSlaveDevComm.Close start", "")
        WaitBusyON(10)
        WriteLog("DEBUG", "daMasterSlaveDevComm.Close waited busy on", "")
        pr_mutex.WaitOne()
        WriteLog("DEBUG", "daMasterSlaveDevComm.Close mutex on", "")

        pr_closing = True
        pr_opened = False
        If pr_timer.Enabled = True Then
            pr_timer.Stop()
        End If
        pr_busy = False
        pr_txCommand = ""
        pr_errorsCounter = 0
        pr_maxTxOnError = 1
        WriteLog("DEBUG", "daMasterSlaveDevComm.Close closing comm", "")
        Try
            pr_devController.Close()
        Catch ex As Exception
            WriteLog("DEBUG", "daMasterSlaveDevComm.Close closing error", ex.Message)
        End Try
        WriteLog("DEBUG", "daMasterSlaveDevComm.Close comm closed", "")

        pr_mutex.ReleaseMutex()
        WriteLog("DEBUG", "daMasterSlaveDevComm.Close end", "")
    End Sub

    ''' <summary>
    ''' Called when the reply timer expires while the controller is open, or when reply parsing
    ''' reports an error while a reply is awaited. Nothing happens unless the channel is opened.
    ''' Only a busy exchange is counted against the retry limit; an error arriving while not busy
    ''' goes straight to the failure path.
    ''' </summary>
    Public Sub CommError() Implements daStdCommInterface.CommError
        Dim throwError As Boolean = False
        Dim lstData As Object
        Dim success As Boolean = False
        Dim txCommand As Object
        WriteLog("WARNING", "daMasterSlaveDevComm.CommError", "")
        pr_mutex.WaitOne()

        If pr_opened = True Then
            If pr_timer.Enabled = True Then
                pr_timer.Stop()
            End If

            If pr_busy = True Then
                pr_errorsCounter = pr_errorsCounter + 1
                If pr_errorsCounter < pr_maxTxOnError Then
                    success = True
                End If
            End If
            ' The mutex is released before resetting the controller and rewriting, because
            ' prf_write takes it itself and the controller may raise events meanwhile.
            ' SendAgainOnError lets the protocol adjust the command and expected status before the
            ' resend.
            If success = True Then
                pr_mutex.ReleaseMutex()
                pr_devController.CommReset()
                If pr_devController.IsOpened Then
                    WriteLog("COMM", "daMasterSlaveDevComm.CommError", pr_txCommand)
                    pr_devProtocol.SendAgainOnError(pr_txCommand, pr_rxStatus)
                    success = prf_write(pr_txCommand)
                Else
                    success = False
                End If
                pr_mutex.WaitOne()
                ' A resend counts as failed if the controller did not reopen, the write failed, or
                ' no reply is expected any more.
                If success = True Then
                    If pr_rxStatus = "" Then
                        throwError = True
                    End If
                Else
                    throwError = True
                End If
            Else
                throwError = True
            End If

            ' On failure, the exchange is cleared and the protocol's reset-error message is queued
            ' so that readers see the failure. If the buffer write is refused, one entry is read
            ' and dropped and the write is tried once more.
            If throwError = True Then
                pr_txCommand = ""
                pr_errorsCounter = 0
                pr_busy = False

                lstData = pr_devProtocol.GetResetErrorMsg()
                If pr_rxBuffer.Write(lstData) = False Then
                    WriteLog("WARNING", "daMasterSlaveDevComm.CommError", " circular buffer write fail")
                    txCommand = pr_rxBuffer.Read
                    WriteLog("WARNING", "daMasterSlaveDevComm.CommError", " circular buffer discard")

                    pr_rxBuffer.Write(lstData)
                End If
            End If
        End If

        ' OnComm is raised only after the mutex is released, so handlers that call Read or Write
        ' do not run inside the lock.
        pr_mutex.ReleaseMutex()
        If throwError = True Then
            WriteLog("WARNING", "daMasterSlaveDevComm.CommError", "OnComm")
            RaiseEvent OnComm()
        End If
        WriteLog("DEBUG", "daMasterSlaveDevComm.CommError end", "")


    End Sub

 
    ''' <summary>
    ''' Clears a pending exchange without queuing anything or raising OnComm. The protocol's own
    ''' reset runs outside the mutex and runs even when the channel is not opened.
    ''' </summary>
    Public Sub CommReset() Implements daStdCommInterface.CommReset
        WriteLog("WARNING", "daMasterSlaveDevComm.CommReset", "")
        pr_mutex.WaitOne()
        If pr_opened = True Then
            If pr_timer.Enabled = True Then
                pr_timer.Stop()
            End If
            pr_txCommand = ""
            pr_errorsCounter = 0
            pr_busy = False
        End If
        pr_mutex.ReleaseMutex()
        WriteLog("DEBUG", "daMasterSlaveDevComm.CommReset end", "")
        pr_devProtocol.CommReset()
    End Sub

    Public Event OnComm() Implements daStdCommInterface.OnComm
    ''' <summary>
    ''' Has no effect if already opened. A new circular buffer replaces any previous one, so unread
    ''' entries are lost. The controller's IsOpened is polled up to 10 times at 200 ms, about two
    ''' seconds. If it never reports open, the method returns without error and pr_opened stays
    ''' False, so callers should check IsOpened. Exceptions release the mutex before being wrapped
    ''' and rethrown.
    ''' </summary>
    Public Sub Open() Implements daStdCommInterface.Open
        Dim count As Integer
        WriteLog("DEBUG", "daMasterSlaveDevComm.Open start", "")
        pr_mutex.WaitOne()
        If pr_opened = False Then
            Try
                pr_devController.Open()
                pr_busy = False
                pr_errorsCounter = 0
                pr_rxBuffer = New daCircularBuffer(pr_devProtocol.MaxRxBufferCount)
                count = 0
                While pr_devController.IsOpened = False And count < 10
                    count += 1
                    Thread.Sleep(200)
                End While
                If pr_devController.IsOpened Then
                    pr_opened = True
                End If
            Catch ex As Exception
                pr_mutex.ReleaseMutex()
                WriteLog("EXCEPTION", "daMasterSlaveDevComm.Open exception", pr_func.GetErrorMessage(ex))
                Throw New ApplicationException(DevCommType & "::: Open ::: Catched Error :::", ex)
            End Try

        End If
        pr_mutex.ReleaseMutex()
        WriteLog("DEBUG", "daMasterSlaveDevComm.Open end", "")
    End Sub

    ''' <summary>
    ''' Takes one entry from the circular buffer under the mutex; it returns Nothing when Open has
    ''' never run.
    ''' </summary>
    Public Function Read() As Object Implements daStdCommInterface.Read
        Dim lstData As Object
        WriteLog("DEBUG", "daMasterSlaveDevComm.Read start", "")
        pr_mutex.WaitOne()
        lstData = Nothing
        If pr_rxBuffer IsNot Nothing Then
            lstData = pr_rxBuffer.Read
        End If
        pr_mutex.ReleaseMutex()
        WriteLog("DEBUG", "daMasterSlaveDevComm.Read end", "")
        Return lstData
    End Function

    Public ReadOnly Property ReadType() As String Implements daStdCommInterface.ReadType
        Get
            Return pr_devProtocol.ReadType()
        End Get
    End Property

    ''' <summary>
    ''' Reads the flag under the mutex; IsBusy reads it without locking and also asks the
    ''' controller.
    ''' </summary>
    Public ReadOnly Property Busy() As Boolean
        Get
            Dim lbusy As Boolean
            pr_mutex.WaitOne()
            lbusy = pr_busy
            pr_mutex.ReleaseMutex()
            Busy = lbusy
        End Get
    End Property
    ''' <summary>
    ''' Tries to claim busy at once, then retries once per second up to pTimeout times, so pTimeout
    ''' counts seconds. It stops early if the channel closes and returns True only when this call
    ''' claimed the flag.
    ''' </summary>
    Protected Function WaitBusyON(ByVal pTimeout As Integer) As Boolean
        Dim i As Integer
        i = 0
        WaitBusyON = BusyON()
        While pr_opened = True AndAlso WaitBusyON = False AndAlso i < pTimeout
            Thread.Sleep(1000)
            WaitBusyON = BusyON()
            i = i + 1
        End While

    End Function
    ''' <summary>
    ''' Test-and-set under the mutex; it fails when the channel is closed or another exchange
    ''' already holds busy.
    ''' </summary>
    Protected Function BusyON() As Boolean
        Dim out As Boolean
        pr_mutex.WaitOne()
        out = False
        If pr_opened = True Then
            If pr_busy = False Then
                pr_busy = True
                out = True
            End If
        End If
        pr_mutex.ReleaseMutex()
        BusyON = out

    End Function
    Protected Sub BusyOFF()
        pr_mutex.WaitOne()
        pr_busy = False
        pr_mutex.ReleaseMutex()
    End Sub

    ''' <summary>
    ''' Sends one command through the protocol while holding the mutex for the whole transmission,
    ''' and sets the retry limit for this command. GetTxMsg fills data with the text to send,
    ''' returns the expected reply status, and can write a remaining command back into lTxCommand.
    ''' While no reply is expected and a remainder exists, the next piece is sent in the same call.
    ''' A failed piece sets success False, but the loop still follows pr_rxStatus and lTxCommand.
    ''' </summary>
    Protected Function prf_write(ByVal pTxCommand As String) As Boolean
        Dim success As Boolean
        Dim txBin As Byte()
        Dim data As String
        Dim lTxCommand As String
        WriteLog("DEBUG", "daMasterSlaveDevComm.prf_write start", pTxCommand)

        pr_mutex.WaitOne()
        Try
        lTxCommand = pTxCommand
        pr_maxTxOnError = pr_devProtocol.MaxTxOnError(lTxCommand)
        success = True
        Do
            data = ""
            pr_rxStatus = pr_devProtocol.GetTxMsg(lTxCommand, Me, data, lTxCommand)
            If pr_rxStatus = "binary" Then
                txBin = pr_devProtocol.GetTxBinary(data, Me, pr_rxStatus)
                If txBin IsNot Nothing AndAlso txBin.Length > 0 Then
                    Try
                        WriteLog("COMM", "daMasterSlaveDevComm.prf_write binary", "")
                        pr_devController.Write(txBin)

                    Catch ex As Exception
                        WriteLog("WARNING", "daMasterSlaveDevComm.prf_write binary exception", pr_func.GetErrorMessage(ex))
                        success = False
                    End Try
                Else
                    success = False
                End If
            Else
                ' VB string comparison treats Nothing as empty, so this is true for any non-empty
                ' data.
                If data > "" Then
                    Try
                        WriteLog("COMM", "daMasterSlaveDevComm.prf_write", data)
                        pr_devController.Write(data)
                    Catch ex As Exception
                        WriteLog("WARNING", "daMasterSlaveDevComm.prf_write exception", pr_func.GetErrorMessage(ex))
                        success = False
                    End Try
                Else
                    success = False
                End If
            End If
        Loop While pr_rxStatus = "" And lTxCommand > ""
        Catch ex As Exception
            WriteLog("WARNING", "daMasterSlaveDevComm.prf_write exception", pr_func.GetErrorMessage(ex))
            success = False
        End Try
        ' The reply timer starts only if every piece was written and a reply is expected; its
        ' Elapsed handler is what leads to CommError.
        If success = True AndAlso pr_rxStatus > "" Then
            pr_timer.Interval = pr_timeout
            pr_timer.Start()
        End If

        pr_mutex.ReleaseMutex()
        WriteLog("DEBUG", "daMasterSlaveDevComm.prf_write end", success)

        prf_write = success
    End Function

    ''' <summary>
    ''' Silently ignored after Close. It throws if the channel is not opened or if busy cannot be
    ''' claimed within about ten seconds. Busy stays set only when a reply is awaited; the reply
    ''' handler, CommError or CommReset later clears it.
    ''' </summary>
    Public Sub Write(ByVal pTxCommand As String) Implements daStdCommInterface.Write
        If pr_closing Then
            Exit Sub
        End If
        Dim lisWrite As Boolean
        WriteLog("DEBUG", "daMasterSlaveDevComm.Write start", pTxCommand)
        If pr_opened = False Then
            WriteLog("EXCEPTION", "daMasterSlaveDevComm.Write", DevCommType & "::: Write ::: Not Opened ::: pTxCommand:" & pTxCommand)
            Throw New ApplicationException(DevCommType & "::: Write ::: Not Opened ::: pTxCommand:" & pTxCommand)
        End If

        lisWrite = WaitBusyON(10)
        If lisWrite = False Then
            WriteLog("EXCEPTION", "daMasterSlaveDevComm.Write", DevCommType & "::: Write ::: Busy timeout ::: pTxCommand:" & pTxCommand)
            Throw New ApplicationException(DevCommType & "::: Write ::: Busy timeout ::: pTxCommand:" & pTxCommand)
        End If

        pr_txCommand = pTxCommand
        If prf_write(pr_txCommand) Then
            If pr_rxStatus = "" Then
                BusyOFF()
            End If
        Else
            BusyOFF()
        End If
        WriteLog("DEBUG", "daMasterSlaveDevComm.Write end", "")
    End Sub

    ''' <summary>
    ''' Sends raw bytes straight to the controller, bypassing the protocol and leaving pr_txCommand
    ''' unchanged. Whether to wait for a reply is decided by the pr_rxStatus still held from the
    ''' last protocol exchange. An empty or Nothing array just releases busy.
    ''' </summary>
    Public Sub Write(ByVal pTx() As Byte) Implements daStdCommInterface.Write
        Dim lisWrite As Boolean
        If pr_closing Then
            Exit Sub
        End If
        WriteLog("DEBUG", "daMasterSlaveDevComm.Write binary start", "")
        If pr_opened = False Then
            WriteLog("EXCEPTION", "daMasterSlaveDevComm.Write", DevCommType & "::: Write ::: Not Opened")
            Throw New ApplicationException(DevCommType & "::: Write ::: Not Opened")
        End If
        lisWrite = WaitBusyON(10)
        If lisWrite = False Then
            WriteLog("EXCEPTION", "daMasterSlaveDevComm.Write", DevCommType & "::: Write ::: Busy timeout")
            Throw New ApplicationException(DevCommType & "::: Write ::: Busy timeout")
        End If
        If pTx IsNot Nothing AndAlso pTx.Length > 0 Then
            Try

                pr_devController.Write(pTx)
                If pr_rxStatus = "" Then
                    BusyOFF()
                Else
                    pr_timer.Interval = pr_timeout
                    pr_timer.Start()
                End If
            Catch ex As Exception
                WriteLog("WARNING", "daMasterSlaveDevComm.write binary exception", pr_func.GetErrorMessage(ex))
                BusyOFF()

            End Try
        Else
            BusyOFF()
        End If
        WriteLog("DEBUG", "daMasterSlaveDevComm.Write binary end", "")

    End Sub

    ''' <summary>
    ''' Here TXTIMEOUT is taken without SetParameter's lower bound. Protocol settings are copied
    ''' only while the channel is closed, and everything is always forwarded to the controller.
    ''' </summary>
    Public Sub Copy(ByVal pStdDataComm As daStdDataCommInterface) Implements daStdCommInterface.Copy
        pr_mutex.WaitOne()
        Try
            If pStdDataComm.IsParameter("TXTIMEOUT") Then
                pr_timeout = CInt(pStdDataComm.GetParameter("TXTIMEOUT", False))
            End If
            If pr_opened = False Then
                pr_protocolData.Copy(pStdDataComm)
            End If

            pr_devController.Copy(pStdDataComm)
        Catch ex As Exception
            pr_mutex.ReleaseMutex()
            WriteLog("EXCEPTION", "daMasterSlaveDevComm.Copy exception", pr_func.GetErrorMessage(ex))
            Throw New ApplicationException(DevCommType & "::: Copy ::: Catched Error :::", ex)
        End Try
        pr_mutex.ReleaseMutex()
    End Sub

    Public ReadOnly Property DevCommType() As String Implements daStdDataCommInterface.DevCommType
        Get
            Return "MASTERSLAVEDEVCOMM"
        End Get
    End Property
    ''' <summary>
    ''' Waits at most one second for the mutex and continues without it if that fails, releasing
    ''' only what it obtained. TXTIMEOUT is answered from this object. Any other name goes to the
    ''' protocol data when it knows the name, otherwise to the controller.
    ''' </summary>
    Public Function GetParameter(ByVal pParameter As String, ByVal pTxRequest As Boolean) As Object Implements daStdDataCommInterface.GetParameter
        Dim out As Object
        Dim locked As Boolean
        out = Nothing
        locked = pr_mutex.WaitOne(1000)
        Try
            Select Case pParameter
                Case "TXTIMEOUT"
                    If locked Then
                        pr_mutex.ReleaseMutex()
                    End If
                    Return pr_timeout
                Case Else
            End Select
            If pr_protocolData.IsParameter(pParameter) Then
                out = pr_protocolData.GetParameter(pParameter, pTxRequest)
            Else
                out = pr_devController.GetParameter(pParameter, pTxRequest)
            End If

        Catch ex As Exception
            If locked Then
                pr_mutex.ReleaseMutex()
            End If
            WriteLog("EXCEPTION", "daMasterSlaveDevComm.GetParameter exception", pr_func.GetErrorMessage(ex))
            Throw New ApplicationException(DevCommType & "::: GetParameter ::: Catched Error ::: pParameter:" & pParameter, ex)
        End Try

        If locked Then
            pr_mutex.ReleaseMutex()
        End If
        Return out
    End Function
    ''' <summary>
    ''' Uses the same routing as GetParameter but takes no lock.
    ''' </summary>
    Public Function IsParameter(ByVal pParameter As String) As Boolean Implements daStdDataCommInterface.IsParameter
        Select Case pParameter
            Case "TXTIMEOUT"
                Return True
            Case Else
        End Select
        If pr_protocolData.IsParameter(pParameter) Then
            Return True
        Else
            Return pr_devController.IsParameter(pParameter)
        End If
    End Function

    ''' <summary>
    ''' Builds a new instance with fresh controller and protocol objects but copies no settings;
    ''' NewComm below also copies this object's parameters.
    ''' </summary>
    Public Function NewDataComm() As daStdDataCommInterface Implements daStdDataCommInterface.NewDataComm
        Dim n_devController As daStdCommInterface
        Dim n_devProtocol As daStdProtocolInterface
        Dim n_devComm As daMasterSlaveDevComm
        n_devController = pr_devController.NewComm()
        n_devProtocol = pr_devProtocol.NewStdProtocol()
        n_devComm = New daMasterSlaveDevComm(n_devController, n_devProtocol)
        NewDataComm = n_devComm
    End Function
    Public Function NewComm() As daStdCommInterface Implements daStdCommInterface.NewComm
        Dim n_devController As daStdCommInterface
        Dim n_devProtocol As daStdProtocolInterface
        Dim n_devComm As daMasterSlaveDevComm
        n_devController = pr_devController.NewComm()
        n_devProtocol = pr_devProtocol.NewStdProtocol()
        n_devComm = New daMasterSlaveDevComm(n_devController, n_devProtocol)
        ' Copy reads back through this object's IsParameter and GetParameter, so the timeout,
        ' protocol data and controller settings carry over.
        n_devComm.Copy(Me)
        NewComm = n_devComm
    End Function
    ''' <summary>
    ''' TXTIMEOUT is accepted only when numeric and above 2000 ms: 1500 is ignored and 5000 is
    ''' stored. Exit Try keeps it from being forwarded. HOST is stored for log headers and still
    ''' falls through to be forwarded like any other parameter.
    ''' </summary>
    Public Sub SetParameter(ByVal pParameter As String, ByVal pData As Object, ByVal pTxRequest As Boolean) Implements daStdDataCommInterface.SetParameter
        pr_mutex.WaitOne()
        Try
            Select Case pParameter
                Case "TXTIMEOUT"
                    If IsNumeric(pData) Then
                        If pData > 2000 Then
                            pr_timeout = pData
                        End If
                    End If
                    Exit Try
                Case "HOST"
                    pr_commPort = pData
                Case Else
            End Select
            If pr_protocolData.IsParameter(pParameter) Then
                pr_protocolData.SetParameter(pParameter, pData, pTxRequest)
            Else
                pr_devController.SetParameter(pParameter, pData, pTxRequest)
            End If
        Catch ex As Exception
            pr_mutex.ReleaseMutex()
            WriteLog("EXCEPTION", "daMasterSlaveDevComm.SetParameter exception", pr_func.GetErrorMessage(ex))
            Throw New ApplicationException(DevCommType & "::: SetParameter ::: Catched Error ::: pParameter:" & pParameter, ex)
        End Try

        pr_mutex.ReleaseMutex()
    End Sub
    ''' <summary>
    ''' If the controller is still open, a timeout counts as a communication error. Otherwise
    ''' subscribers choose the outcome through the ByRef flags, checked in this priority: reset both
    ''' layers, close, CommError, or reset. Because poutThrow starts True, having no subscriber
    ''' leads to CommError.
    ''' </summary>
    Protected Sub pr_timer_Elapsed(ByVal source As Object, ByVal e As System.Timers.ElapsedEventArgs)
        WriteLog("WARNING", "daMasterSlaveDevComm.pr_timer_Elapsed", "")
        If pr_devController.IsOpened Then
            CommError()
        Else
            Dim poutThrow As Boolean = True
            Dim poutCommReset As Boolean = False
            Dim poutCommClose As Boolean = False
            RaiseEvent OnCommRemoteClose(poutThrow, poutCommReset, poutCommClose)
            If poutCommReset Then
                pr_devController.CommReset()
                CommReset()
            ElseIf poutCommClose Then
                Close()
            ElseIf poutThrow Then
                CommError()
            Else
                CommReset()
            End If

        End If

    End Sub

    ''' <summary>
    ''' Relays the controller's remote-close notice to this object's subscribers with the same
    ''' defaults, then carries out a requested reset or close itself. The reset and close flags are
    ''' cleared so the controller does not repeat them, while poutThrow goes back as the subscriber
    ''' left it.
    ''' </summary>
    Protected Sub pr_devController_OnCommRemoteClose(ByRef poutThrow As Boolean, ByRef poutCommReset As Boolean, ByRef poutCommClose As Boolean)
        poutThrow = True
        poutCommReset = False
        poutCommClose = False
        RaiseEvent OnCommRemoteClose(poutThrow, poutCommReset, poutCommClose)
        If poutCommReset Then
            poutCommReset = False
            pr_devController.CommReset()
            CommReset()
        ElseIf poutCommClose Then
            poutCommClose = False
            Close()
        End If
    End Sub
    ''' <summary>
    ''' Handles each arrival from the controller. Input is classified as TEXT, BYTES, DATA or NULL,
    ''' then either stored directly or added to pr_rxObject. The protocol then checks whether a
    ''' complete reply is present and parses it into buffered elements. Finally the handler decides
    ''' whether to keep waiting, send a follow-up command, or end the exchange.
    ''' </summary>
    Protected Sub pr_devController_OnComm()
        Dim count As Integer
        Dim txStatus As String
        Dim txData As Object
        Dim rxStatus As String
        Dim txBin As Byte()
        Dim rxBin As Object
        Dim rxDataComm As daStdDataCommInterface
        Dim rxMsgId As String
        Dim rxValidOrSave As Boolean
        Dim rx As Object
        Dim element As Object
        Dim error1 As String
        Dim nextTx As String
        Dim readAgain As Boolean
        Dim msgLen As Integer
        Dim msgTemp() As Byte

        Dim waitNext As Integer
        rxDataComm = Nothing
        Dim daFunctions As New daFunctions
        WriteLog("DEBUG", "daMasterSlaveDevComm.pr_devController_OnComm start", "")
        pr_mutex.WaitOne()
        rx = pr_devController.Read()
        rxStatus = pr_devController.ReadType
        txData = Nothing
        txBin = Nothing
        Dim valid As Boolean = False
        rxValidOrSave = False
        ' A Nothing read counts as an empty reply only when the protocol allows null replies.
        If pr_opened AndAlso rx Is Nothing AndAlso pr_devProtocol.IsNullRxEnabled Then
            valid = True
            rxStatus = "NULL"
        ElseIf pr_opened AndAlso rx IsNot Nothing Then
            ' TEXT_DATA can carry either kind, so the runtime type of rx decides between the TEXT
            ' and DATA branches.
            If (rxStatus = "TEXT_DATA" Or rxStatus = "TEXT") AndAlso rx.GetType Is GetType(String) Then
                If rx > "" Then
                    valid = True
                    rxStatus = "TEXT"
                ElseIf pr_devProtocol.IsNullRxEnabled Then
                    valid = True
                    rxStatus = "NULL"
                End If
            ElseIf rxStatus = "BYTES" Then
                If rx IsNot Nothing Then
                    txBin = rx
                    If txBin.Length > 0 Then
                        valid = True
                    ElseIf pr_devProtocol.IsNullRxEnabled Then
                        valid = True
                        rxStatus = "NULL"
                    End If

                ElseIf pr_devProtocol.IsNullRxEnabled Then
                    valid = True
                    rxStatus = "NULL"

                End If
            ElseIf (rxStatus = "TEXT_DATA" Or rxStatus = "DATA") AndAlso rx.GetType IsNot GetType(String) Then
                ' A data object with RXDATA_MSGID is offered to the protocol; if IsRxToSave
                ' accepts it, its RXDATA_MSG payload is queued directly, skipping reply parsing.
                ' Failures while reading these fields are logged, and the input stays valid but
                ' unsaved.
                valid = True
                rxStatus = "DATA"
                rxDataComm = rx
                If rxDataComm.IsParameter("RXDATA_MSGID") Then
                    Try
                        rxMsgId = rxDataComm.GetParameter("RXDATA_MSGID", False)
                        txData = rxDataComm.GetParameter("RXDATA_MSG", False)
                        If pr_devProtocol.IsRxToSave(rxMsgId) Then

                            rxValidOrSave = True
                        End If
                    Catch ex As Exception
                        WriteLog("WARNING", "daMasterSlaveDevComm.pr_devController_OnComm exception", pr_func.GetErrorMessage(ex))
                    End Try
                End If
            End If
        End If
        ' Any valid input stops the reply timer; it is restarted below if the reply is incomplete
        ' while busy.
        If valid = True AndAlso pr_timer.Enabled = True Then
            pr_timer.Stop()
        End If
        WriteLog("COMM", "daMasterSlaveDevComm.pr_devController_OnComm", "valido: " & valid & " save:" & rxValidOrSave)
        ' A saved message ends a busy exchange and queues the payload, dropping one old entry if
        ' the buffer refuses it. OnComm is raised after the mutex is released.
        If rxValidOrSave Then
            If pr_busy = True Then
                pr_busy = False
                pr_errorsCounter = 0
            End If
            If pr_rxBuffer.Write(txData) = False Then
                WriteLog("WARNING", "daMasterSlaveDevComm.pr_devController_OnComm", " circular buffer write fail")
                rx = pr_rxBuffer.Read
                WriteLog("WARNING", "daMasterSlaveDevComm.pr_devController_OnComm", " circular buffer discard")
                pr_rxBuffer.Write(txData)
            End If
            pr_mutex.ReleaseMutex()
            WriteLog("COMM", "daMasterSlaveDevComm.pr_devController_OnComm", "OnComm")
            RaiseEvent OnComm()
        ElseIf valid Then
            ' A text fragment is appended to an accumulated string. Bytes go to AppendBuffer with
            ' the accumulated array and its current length. A NULL input leaves an existing string
            ' unchanged. In every other case, including the first fragment, rx replaces the
            ' accumulator.
            If rxStatus = "TEXT" AndAlso _
                pr_rxObject IsNot Nothing AndAlso _
                pr_rxObject.GetType Is GetType(String) Then
                pr_rxObject = pr_rxObject + rx
            ElseIf rxStatus = "BYTES" AndAlso pr_rxObject IsNot Nothing Then
                msgTemp = pr_rxObject
                msgLen = msgTemp.Length
                daFunctions.AppendBuffer(txBin, txBin.Length, pr_rxObject, msgLen)
            ElseIf rxStatus = "NULL" AndAlso _
             pr_rxObject IsNot Nothing AndAlso _
             pr_rxObject.GetType Is GetType(String) Then

            Else
                pr_rxObject = rx
            End If

            rxBin = Nothing
            txStatus = ""
            nextTx = ""
            ' The mutex is released before the protocol checks, because the loop below raises
            ' events, may call CommError and takes the mutex again for each buffer write.
            pr_mutex.ReleaseMutex()

            Do
                If pr_timer.Enabled = True Then
                    pr_timer.Stop()
                End If
                readAgain = False

                ' IsRxMsgOk may hand back leftover input in rxBin. For text, the leftover becomes
                ' the new accumulator and the outer loop runs again to handle a second message
                ' from the same input. For bytes, the leftover is passed to AppendBuffer with a
                ' length of 0. Otherwise the accumulator is cleared.
                If pr_devProtocol.IsRxMsgOk(pr_txCommand, pr_rxStatus, pr_rxObject, txData, rxBin) Then
                    WriteLog("COMM", "daMasterSlaveDevComm.pr_devController_OnComm", "IsRxMsgOK")
                    If rxStatus = "TEXT" AndAlso rxBin > "" Then
                        pr_rxObject = rxBin
                        readAgain = True
                    ElseIf rxStatus = "BYTES" AndAlso rxBin IsNot Nothing Then
                        msgLen = 0
                        txBin = rxBin

                        daFunctions.AppendBuffer(rxBin, txBin.Length, pr_rxObject, msgLen)

                    Else
                        pr_rxObject = Nothing
                    End If
                    count = 0
                    rxMsgId = 0
                    element = Nothing
                    Do
                        error1 = ""
                        ' ParseRxMsg is called repeatedly while it leaves count above zero. Each
                        ' success yields one element, which is buffered before OnComm is raised
                        ' for it.
                        If pr_devProtocol.ParseRxMsg(pr_txCommand, pr_rxStatus, txData, rxMsgId, element, count, txStatus, nextTx, waitNext, error1) Then
                            WriteLog("COMM", "daMasterSlaveDevComm.pr_devController_OnComm", "ParseRxMsg " & rxMsgId)
                            pr_mutex.WaitOne()
                            If pr_rxBuffer.Write(element) = False Then
                                WriteLog("WARNING", "daMasterSlaveDevComm.pr_devController_OnComm", " circular buffer write fail")
                                rx = pr_rxBuffer.Read
                                WriteLog("WARNING", "daMasterSlaveDevComm.pr_devController_OnComm", " circular buffer discard")
                                pr_rxBuffer.Write(element)
                            End If
                            pr_mutex.ReleaseMutex()
                            RaiseEvent OnComm()
                        Else
                            ' A parse error while a reply is expected goes to CommError and ends
                            ' the handler. The mutex is not held here, as CommError requires.
                            ' Without an expected reply, the error is only logged.
                            If error1 > "" And pr_rxStatus > "" Then
                                WriteLog("WARNING", "daMasterSlaveDevComm.pr_devController_OnComm error", error1 & " Status:" & pr_rxStatus)
                                CommError()
                                Exit Sub
                            ElseIf error1 > "" Then
                                WriteLog("WARNING", "daMasterSlaveDevComm.pr_devController_OnComm error", error1)
                            ElseIf txStatus = "" And count = 0 Then
                                WriteLog("WARNING", "daMasterSlaveDevComm.pr_devController_OnComm discard message", "")
                            End If

                        End If
                    Loop While count > 0
                    ' After parsing, the protocol decides the next step. txStatus asks for a
                    ' further reply, so busy stays set with a new expected status and a full
                    ' timeout. nextTx sends a follow-up command after an optional delay of
                    ' waitNext milliseconds. Otherwise the exchange is complete and busy is
                    ' cleared.
                    If txStatus > "" Then
                        pr_mutex.WaitOne()
                        pr_busy = True
                        pr_rxStatus = txStatus
                        pr_timer.Interval = pr_timeout
                        pr_timer.Start()

                        pr_mutex.ReleaseMutex()
                    ElseIf nextTx > "" Then
                        If waitNext > 0 Then
                            Thread.Sleep(waitNext)
                        End If
                        pr_txCommand = nextTx
                        If prf_write(pr_txCommand) Then
                            If pr_rxStatus = "" Then
                                BusyOFF()
                            End If
                        Else
                            pr_rxStatus = ""
                            BusyOFF()
                        End If
                    Else
                        pr_rxStatus = ""
                        pr_errorsCounter = 0
                        BusyOFF()
                    End If

                Else
                    ' An incomplete reply during a busy exchange restarts the full timeout. With
                    ' 20000 ms, fragments arriving every 15 seconds keep the exchange alive
                    ' indefinitely.
                    If pr_busy Then
                        pr_timer.Interval = pr_timeout
                        pr_timer.Start()
                    End If
                End If
                WriteLog("DEBUG", "daMasterSlaveDevComm.pr_devController_OnComm more", readAgain)
            Loop While readAgain

        Else
            pr_mutex.ReleaseMutex()
        End If
        WriteLog("DEBUG", "daMasterSlaveDevComm.pr_devController_OnComm end", "")

    End Sub
    ''' <summary>
    ''' Controller and protocol are used at once, so neither can be Nothing. The timer, built with
    ''' the 20000 ms default, starts disabled, and its Elapsed and the controller's two events are
    ''' wired to this instance's handlers.
    ''' </summary>
    Public Sub New(ByRef pController As daStdCommInterface, ByRef pProtocol As daStdProtocolInterface)
        pr_timer.Enabled = False
        AddHandler pr_timer.Elapsed, AddressOf Me.pr_timer_Elapsed
        pr_devController = pController
        pr_devProtocol = pProtocol

        AddHandler pr_devController.OnComm, AddressOf Me.pr_devController_OnComm
        AddHandler pr_devController.OnCommRemoteClose, AddressOf Me.pr_devController_OnCommRemoteClose
        pr_opened = False
        pr_mutex = New Mutex(False)
        pr_protocolData = pr_devProtocol.ProtocolData
    End Sub

    ''' <summary>
    ''' Reads the flag without taking the mutex.
    ''' </summary>
    Public Function IsOpened() As Boolean Implements daStdCommInterface.IsOpened
        Return pr_opened
    End Function



    Public Function GetProtocol() As daStdProtocolInterface Implements daStdCommInterface.GetProtocol
        Return pr_devProtocol
    End Function


    ''' <summary>
    ''' Reads this object's busy flag without the mutex; when it is clear, the controller's own busy
    ''' state is returned instead.
    ''' </summary>
    Public Function IsBusy() As Boolean Implements daStdCommInterface.IsBusy
        Dim lbusy As Boolean
        lbusy = pr_busy

        If lbusy = False Then
            Return pr_devController.IsBusy()
        End If
        Return lbusy
    End Function

End Class
End Namespace
