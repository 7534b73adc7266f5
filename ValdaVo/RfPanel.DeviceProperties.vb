' Partial class RfPanel queries a temperature certification service, signals the end of an
' analysis once its emails are done, mirrors device layout values into the DAQ device and streams
' test records to a remote receiver over TCP. Both temperature functions build a net.tcp address
' from tempservice.txt, open a daTemp70Client session, query it and then end the session.
' EmailError and EmailSent count down the shared pr_sentEmails. prs_sendTestData buffers records
' in pr_dataToSend and keeps socket and retry state in fields between calls, flushing at most once
' per ten seconds.
Imports TeltaVan
Imports TeltaVan.Devices.Controls
Imports TeltaVan.Devices.Controllers
Imports TeltaVan.Interfaces
Imports DA.Utility
Imports daControls.daMdiInterface
Imports DA.Services
Imports DA.Services.Interfaces
Imports Telerik.WinControls.UI
Imports DA.Devices.Controls
Imports System.Net.Sockets
Imports System.Net

Partial Public Class RfPanel
    Inherits Telerik.WinControls.UI.RadForm


    ''' <summary>
    ''' Supplies the SERIAL, BEEPCOUNT and DEVICEMODEL parameters and receives the layout
    ''' properties. The property setters check it for Nothing, but prf_isAutomaticCalibration,
    ''' EmailError and EmailSent use it directly, so it must be assigned before those run.
    ''' </summary>
    Private WithEvents pr_daqDevice As daDAQDevice

    ''' <summary>
    ''' Returns whether the "certcal" module is licensed. RabInfo.IsModuleEnabled fills the data,
    ''' source, file, drive and attached outputs. poutPrimaryEnabled reports whether the certified
    ''' thermometer is connected through the service. If the licence check fails, poutPrimaryEnabled
    ''' is left untouched.
    ''' </summary>
    Private Function prf_isAutomaticCalibration(ByRef poutShared As Boolean, ByRef poutSourceData As String(), ByRef poutData As String(), ByRef poutFile As String, ByRef poutDrive As String, ByRef poutAttached() As String, ByRef poutPrimaryEnabled As Boolean, Optional ByVal pPrimary As Boolean = True) As Boolean
        Dim lErrorMsg As String
        Dim lC3MeasureConnected As Boolean
        Dim lLic As Boolean
        Dim lRes As Boolean
        Dim lC3MeasureID As Short
        Dim lC3M_Client As daTemp70Client
        Dim lSessionStarted As Boolean
        Dim lConfigFile As String
        Dim lConfig As String
        Dim lCheck As Boolean
        Dim lCheckMsg As String
        Dim lChipSerial As String
        Dim L_StartupPath As String

        ' CommonAppDataPath ends in a product-version folder, so taking its parent lets
        ' tempservice.txt be shared across versions.
        L_StartupPath = System.IO.Path.GetDirectoryName(Application.CommonAppDataPath)
        lConfigFile = System.IO.Path.Combine(L_StartupPath, "tempservice.txt")
        poutShared = False
        lChipSerial = pr_daqDevice.GetParameter("SERIAL", False)

        poutFile = ""
        lLic = RabInfo.IsModuleEnabled("certcal", lC3MeasureID, lChipSerial, poutData, poutSourceData, poutFile, poutDrive, poutAttached, lCheck, lCheckMsg)

        If lLic = False Then
            labAbilitazioni.Text = "Temperature certification disabled"
            Return False
        Else
            lErrorMsg = ""
            ' With pPrimary False the licence result is enough and the service is never contacted.
            If pPrimary = False Then
                poutPrimaryEnabled = False
                Return True
            End If
            lConfig = ""
            If System.IO.File.Exists(lConfigFile) Then
                lConfig = System.IO.File.ReadAllText(lConfigFile)
                lConfig = lConfig.Trim
            End If
            If lConfig > "" Then
                lConfig = "net.tcp://" & lConfig & "/daTemp70Service"
            Else
                lConfig = "net.tcp://localhost:8268/daTemp70Service"
            End If
            lSessionStarted = False
            Try
                ' A constructor exception, a StartSession exception or StartSession returning
                ' False all leave lSessionStarted False.
                lC3M_Client = New daTemp70Client("", lConfig)
                lRes = lC3M_Client.StartSession
                If lRes Then
                    lSessionStarted = True
                End If

            Catch lEx As Exception
                lC3M_Client = Nothing
                lSessionStarted = False
            End Try


            If lSessionStarted Then
                Try
                    lC3MeasureConnected = lC3M_Client.IsDeviceConnected(lErrorMsg)
                    If lC3MeasureConnected Then
                        poutShared = lC3M_Client.IsDeviceShared(lErrorMsg)
                        If poutShared Then
                            labAbilitazioni.Text = "Temperature certification enabled." & vbCrLf & "Certified termometer connected shared"
                        Else
                            labAbilitazioni.Text = "Temperature certification enabled." & vbCrLf & "Certified termometer connected exclusivity"
                        End If
                    Else
                        labAbilitazioni.Text = "Temperature certification enabled." & vbCrLf & "Connect the certified termometer or check the termometer configuration or wait a few time and retry if already done"
                    End If
                Catch lEx As Exception
                    ' The client is cleared here, so the EndSession call below raises and is
                    ' swallowed by its empty Catch. lC3MeasureConnected keeps whatever value it
                    ' had before the exception.
                    lC3M_Client = Nothing
                End Try
                Try
                    lC3M_Client.EndSession()
                Catch lEx As Exception

                End Try
                lC3M_Client = Nothing
            Else
                labAbilitazioni.Text = "Temperature certification enabled." & vbCrLf & "Insert the certified termometer key and connect the termometer or wait a few time and retry if already done"
            End If
            ' Stays False when the session did not start, because the Boolean local defaults to
            ' False.
            poutPrimaryEnabled = lC3MeasureConnected
            Return True
        End If

    End Function

    ''' <summary>
    ''' Always returns a point and never Nothing. UnreadableSample is True when no session could be
    ''' opened or the query threw. If the device is simply not connected, no reading is taken, so
    ''' the point is neither valid nor unreadable.
    ''' </summary>
    Private Function prf_getPrimaryTemperature(ByRef poutErrorMsg As String) As TemperaturePoint
        Dim lConfigFile As String
        Dim lConfig As String
        Dim lSessionStarted As Boolean
        Dim lRes As Boolean
        Dim lC3M_Client As daTemp70Client
        Dim lTemp70 As daTemperature
        Dim lPt As New TemperaturePoint
        Dim L_StartupPath As String

        L_StartupPath = System.IO.Path.GetDirectoryName(Application.CommonAppDataPath)
        lConfigFile = System.IO.Path.Combine(L_StartupPath, "tempservice.txt")

        poutErrorMsg = ""
        lConfig = ""
        If System.IO.File.Exists(lConfigFile) Then
            lConfig = System.IO.File.ReadAllText(lConfigFile)
            lConfig = lConfig.Trim
        End If
        If lConfig > "" Then
            lConfig = "net.tcp://" & lConfig & "/daTemp70Service"
        Else
            lConfig = "net.tcp://localhost:8268/daTemp70Service"
        End If
        lSessionStarted = False
        Try
            lC3M_Client = New daTemp70Client("", lConfig)
            lRes = lC3M_Client.StartSession
            If lRes Then
                lSessionStarted = True
            End If
        Catch lEx As Exception
            poutErrorMsg = lEx.Message
            lC3M_Client = Nothing
            lSessionStarted = False
        End Try
        ' These are defaults. A successful reading replaces TimeSample with the service's read
        ' time.
        lPt.TimeSample = Now
        lPt.ValidSample = False
        lPt.UnreadableSample = Not lSessionStarted
        lPt.TermType = ""
        If lSessionStarted Then
            Try
                lTemp70 = Nothing
                If lC3M_Client.IsDeviceConnected(poutErrorMsg) Then
                    lTemp70 = lC3M_Client.GetLastTemperature(poutErrorMsg)
                End If
                ' Both conditions are needed: an error message or a missing reading leaves
                ' ValidSample False.
                If poutErrorMsg = "" AndAlso lTemp70 IsNot Nothing Then
                    lPt.TermType = lTemp70.TermType
                    lPt.TimeSample = lTemp70.ReadTime
                    lPt.Temperature = lTemp70.Temperature
                    ' This is a string comparison. "3" passes and takes Stable from the service,
                    ' while "1" is treated as stable. "10" compares below "2" because the
                    ' comparison goes character by character.
                    If lTemp70.TermType >= "2" Then
                        lPt.StableSample = lTemp70.Stable
                    Else
                        lPt.StableSample = True
                    End If
                    lPt.ValidSample = True
                    ' Every valid sample gets the same fixed Incertezza.
                    lPt.Incertezza = 0.1D
                End If
            Catch lEx As Exception
                poutErrorMsg = lEx.Message
                lPt.UnreadableSample = True
                lC3M_Client = Nothing
            End Try
            Try
                lC3M_Client.EndSession()
            Catch lEx As Exception

            End Try
            lC3M_Client = Nothing
        End If
        Return lPt

    End Function

    ''' <summary>
    ''' Runs once per failed email and counts down the same pr_sentEmails as EmailSent, so a failure
    ''' releases the alert just like a success. With three emails pending, two sent and one failed
    ''' bring the counter to 0. The alert is then shown, the device is unlocked and the beep plays,
    ''' but only if pr_endAnalysisSentEmails is set.
    ''' </summary>
    Public Sub EmailError(pSubject As String, pToEmail As String, pError As String)
        pr_sentEmails -= 1
        If pr_sentEmails <= 0 AndAlso pr_endAnalysisSentEmails Then
            daqAlertEndAnalysis.SendingEmail = False
            daqAlertEndAnalysis.AlertEnabled = True
            daqAlertEndAnalysis.BeepCount = pr_daqDevice.GetParameter("BEEPCOUNT", False)
            Me.prs_showDialog(daqAlertEndAnalysis)
            Dim lModel As String
            lModel = pr_daqDevice.GetParameter("DEVICEMODEL", False)
            Me.prs_sendControlCommand(lModel, "UNLOCK", 11, 0)
            daqAlertEndAnalysis.PlayBeep()
        End If

    End Sub
    ''' <summary>
    ''' Has the same body as EmailError. Whichever callback brings the counter to zero or below
    ''' fires the alert.
    ''' </summary>
    Public Sub EmailSent(pSubject As String, pToEmail As String)
        pr_sentEmails -= 1
        If pr_sentEmails <= 0 AndAlso pr_endAnalysisSentEmails Then
            daqAlertEndAnalysis.SendingEmail = False
            daqAlertEndAnalysis.AlertEnabled = True
            daqAlertEndAnalysis.BeepCount = pr_daqDevice.GetParameter("BEEPCOUNT", False)
            Me.prs_showDialog(daqAlertEndAnalysis)
            Dim lModel As String
            lModel = pr_daqDevice.GetParameter("DEVICEMODEL", False)
            Me.prs_sendControlCommand(lModel, "UNLOCK", 11, 0)
            daqAlertEndAnalysis.PlayBeep()
        End If
    End Sub


    ''' <summary>
    ''' Only stored locally. Unlike the properties below, it is not pushed to the device.
    ''' </summary>
    Public Property DeviceTest As Boolean
        Get
            Return pr_deviceTest
        End Get
        Set(value As Boolean)
            pr_deviceTest = value
        End Set
    End Property
    ''' <summary>
    ''' The field is always updated. The device parameter changes only when a device is assigned and
    ''' declares DEVICENAME, so a value set before that stays local.
    ''' </summary>
    Public Property DeviceName As String
        Get
            Return pr_deviceName
        End Get
        Set(value As String)
            pr_deviceName = value
            If pr_daqDevice Is Nothing = False AndAlso pr_daqDevice.IsParameter("DEVICENAME") Then
                pr_daqDevice.SetParameter("DEVICENAME", value, False)
            End If
        End Set
    End Property
    ''' <summary>
    ''' Follows the DeviceName pattern, using the DEVICETOP parameter.
    ''' </summary>
    Public Property DeviceTop As Decimal
        Get
            Return pr_deviceTop
        End Get
        Set(value As Decimal)
            pr_deviceTop = value
            If pr_daqDevice Is Nothing = False AndAlso pr_daqDevice.IsParameter("DEVICETOP") Then
                pr_daqDevice.SetParameter("DEVICETOP", value, False)
            End If
        End Set
    End Property
    ''' <summary>
    ''' Follows the DeviceName pattern, using the DEVICELEFT parameter.
    ''' </summary>
    Public Property DeviceLeft As Decimal
        Get
            Return pr_deviceLeft
        End Get
        Set(value As Decimal)
            pr_deviceLeft = value
            If pr_daqDevice Is Nothing = False AndAlso pr_daqDevice.IsParameter("DEVICELEFT") Then
                pr_daqDevice.SetParameter("DEVICELEFT", value, False)
            End If
        End Set
    End Property

    ''' <summary>
    ''' Every call also resets pr_panelAutomaticStartErrors to zero.
    ''' </summary>
    Public Sub SetShowingData(pIp As String, pName As String, pMAC As String, pTrace As Integer, pAutomaticStart As Boolean)
        pr_panelMAC = pMAC
        pr_panelIp = pIp
        pr_panelName = pName
        pr_panelTrace = pTrace
        pr_panelAutomaticStart = pAutomaticStart
        pr_panelAutomaticStartErrors = 0
    End Sub

    ''' <summary>
    ''' Each record is appended to pr_dataToSend as fields separated by "$" and ended by a carriage
    ''' return. A SampleTemperature of 25.3 is written as "0025.30".
    ''' </summary>
    Private Sub prs_sendTestData(pDevice As String, ByRef pData As SharedFunctions.TestData)
        Dim lParts() As String
        Dim lOk As Boolean
        Dim lRemoteEndpoint As Net.IPEndPoint
        Dim l_Address(3) As Byte
        Dim lRes As Boolean
        Dim lR As Integer
        Dim lPacketData() As Byte

        ' The main window's online graph gets the same record the test receiver does.
        RaiseEvent OnTestData(pDevice, "DATA", pData)
        pr_dataToSend &= pDevice & "$" &
            Format(pData.SampleTime, "yyyy-MM-dd HH:mm:ss") & "$" &
            Format(pData.SampleTemperature, "0000.00") & "$" &
            Format(pData.BathTemperature, "0000.00") & "$" &
            Format(pData.SampleMeasure, "000000.00") & "$" &
            pData.Status & vbCr
        ' Between flushes, records only accumulate. Because the early Exit Subs below skip the
        ' reset of pr_lastSend, every later call retries until a flush completes.
        If DateDiff(DateInterval.Second, pr_lastSend, Now) > 10 Then
            ' The first flush creates the socket and clears the retry state.
            If pr_testSocket Is Nothing Then
                pr_testSocket = New Socket(AddressFamily.InterNetwork, SocketType.Stream, ProtocolType.Tcp)
                pr_connectionFails = 0
                pr_connectionWaiting = False
            Else
                ' Mono sets Connected after a non-blocking connect only when the socket is polled
                ' for writing; .NET's Connected polls by itself.
                If pr_connectionWaiting Then pr_testSocket.Poll(0, SelectMode.SelectWrite)
                If pr_testSocket.Connected = False Then
                    If pr_connectionWaiting Then
                        ' Waits 1 ms for a connect error. If none appears, the connect is still
                        ' pending, so the buffer is kept and the method leaves.
                        lRes = pr_testSocket.Poll(1000, SelectMode.SelectError)
                        If lRes = False Then
                            Exit Sub
                        End If
                    End If
                    ' The socket is recreated only on every fourth failure. Counts 1, 2 and 3
                    ' exit, and count 4 closes and reopens it.
                    pr_connectionFails += 1
                    If pr_connectionFails > 0 AndAlso pr_connectionFails Mod 4 <> 0 Then
                        Exit Sub
                    End If
                    pr_testSocket.Close()
                    pr_testSocket = New Socket(AddressFamily.InterNetwork, SocketType.Stream, ProtocolType.Tcp)
                Else
                    pr_testSocket.Blocking = True
                    pr_connectionWaiting = False
                End If
            End If
            If pr_testSocket.Connected = False Then
                lRemoteEndpoint = Nothing
                lOk = False
                ' TestIP must have four dot-separated parts, each converted with CByte. The
                ' receiver listens on port 50100.
                lParts = mdiCheckstab.TestIP.Split(".")
                If lParts.Length = 4 Then
                    l_Address(0) = CByte(lParts(0))
                    l_Address(1) = CByte(lParts(1))
                    l_Address(2) = CByte(lParts(2))
                    l_Address(3) = CByte(lParts(3))
                    lRemoteEndpoint = New Net.IPEndPoint(New System.Net.IPAddress(l_Address), 50100)
                    lOk = True
                End If
                If lOk Then
                    Try
                        ' In non-blocking mode Connect returns at once. Error 10035
                        ' (WSAEWOULDBLOCK) means the connect is in progress, and later calls
                        ' resolve it through the Poll calls above.
                        pr_testSocket.Blocking = False
                        pr_testSocket.Connect(lRemoteEndpoint)   '' If in host there isn't an instance listen, this instruction return an immediate error
                        pr_testSocket.Blocking = True
                    Catch lEx As SocketException
                        lR = lEx.NativeErrorCode
                        If lR.Equals(10035) Then
                            pr_connectionWaiting = True
                        End If
                    Catch lEx As Exception
                    End Try
                End If
            End If
            ' A connected socket resets the failure count and goes back to blocking mode before
            ' sending.
            If pr_testSocket.Connected Then
                pr_connectionFails = 0
                If pr_connectionWaiting Then
                    pr_testSocket.Blocking = True
                    pr_connectionWaiting = False
                End If

                Try
                    ' ASCII encoding turns any non-ASCII character in the buffer into "?". Send
                    ' errors are ignored.
                    lPacketData = System.Text.ASCIIEncoding.ASCII.GetBytes(pr_dataToSend)
                    pr_testSocket.Send(lPacketData)
                Catch lEx As Exception

                End Try
            End If
            ' Reached after every flush attempt that does not exit early, so records gathered
            ' while the receiver is unreachable are discarded here.
            pr_lastSend = Now
            pr_dataToSend = ""
        End If
    End Sub

End Class
