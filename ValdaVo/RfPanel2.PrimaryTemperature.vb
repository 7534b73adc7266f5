' Checks for and reads a reference thermometer through a temperature service reached over net.tcp,
' and forwards test samples to a remote TCP listener. Both service functions build the same
' endpoint from an optional tempservice.txt in the common application data folder, open a session,
' query the device, and then end the session if one was started. The e-mail callbacks count down
' pr_sentEmails and, once none remain after the end of analysis, show the end-of-analysis alert
' and send an unlock command. The device properties copy their values into pr_daqDevice parameters
' when that device exists. prs_sendTestData buffers records and flushes them at most every ten
' seconds over a socket that it reconnects when needed.
Imports System.Net
Imports System.Net.Sockets
Imports System.Management
Imports System.IO
Imports DA.Devices.Controls
Imports TeltaVan.Devices.Controllers
Imports DA.Services
Imports DA.Services.Interfaces
Partial Public Class RfPanel2
    Inherits Telerik.WinControls.UI.RadForm

    ''' <summary>
    ''' Supplies the SERIAL, BEEPCOUNT and DEVICEMODEL parameters and receives the values set
    ''' through the device properties; it is declared WithEvents so its events can be handled in
    ''' this class.
    ''' </summary>
    Private WithEvents pr_daqDevice As daDAQDevice
    '--------------------------------------------------------------------

    '-----------------------------------------------------------------

    'Verifica se lo strumento di riferimento è disponibile
    Private Function prf_isAutomaticCalibration(ByRef poutShared As Boolean,
                                                ByRef poutSourceData As String(),
                                                ByRef poutData As String(),
                                                ByRef poutFile As String,
                                                ByRef poutDrive As String,
                                                ByRef poutAttached As String(),
                                                ByRef poutPrimaryEnabled As Boolean,
                                    Optional ByVal pPrimary As Boolean = True) As Boolean
        ' Returns False only when the certcal module is not enabled; otherwise it returns True,
        ' and poutPrimaryEnabled tells whether the reference thermometer was reached and found
        ' connected.
        Dim serviceFile As String = Path.Combine(Path.GetDirectoryName(Application.CommonAppDataPath), "tempservice.txt")
        'Verifico certificazione laboratorio
        Dim serialNumber As String
        Dim enabled As Short
        Dim temperatureService As daTemp70Client
        Dim serviceStarted As Boolean
        Dim statusString As String
        Dim usageEnabled As Boolean
        Dim usageMessage As String
        Dim serviceAddress As String

        ' Reset first so poutShared stays False on every path that never reaches IsDeviceShared.
        poutShared = False
        '-----------------------------------------------------------------
        'Verifica il numero seriale e l'abilitazione della certificazione
        '-----------------------------------------------------------------
        serialNumber = Me.pr_daqDevice.GetParameter("SERIAL", False)
        ' Cleared before RabInfo.IsModuleEnabled fills it by reference, together with the other
        ' output arrays and strings.
        poutFile = ""
        ' On failure the function returns before contacting the service, and poutPrimaryEnabled is
        ' left as the caller passed it.
        If Not RabInfo.IsModuleEnabled("certcal", enabled, serialNumber,
                                   poutData, poutSourceData, poutFile, poutDrive, poutAttached, usageEnabled, usageMessage) Then
            labAbilitazioni.Text = "Temperature certification disabled"
            Return False
        End If
        statusString = ""
        'Verifico la disponibilità del servizio
        If Not pPrimary Then
            ' With pPrimary False only the license check runs: the result is success, with the
            ' reference thermometer reported as disabled and no service contacted.
            poutPrimaryEnabled = False
            Return True
        End If
        serviceAddress = ""
        If File.Exists(serviceFile) Then
            serviceAddress = File.ReadAllText(serviceFile)
            'Elimina caratteri di fine e inizio stringa
            serviceAddress = serviceAddress.Trim
        End If
        ' The text comparison is true for any non-empty string, so a missing, empty or
        ' whitespace-only file falls back to the localhost endpoint.
        If serviceAddress > "" Then
            serviceAddress = "net.tcp://" & serviceAddress & "/daTemp70Service"
        Else
            serviceAddress = "net.tcp://localhost:8268/daTemp70Service"
        End If
        serviceStarted = False

        Try
            ' A failure in the constructor or in StartSession is caught and treated as an
            ' unreachable service, which leads to the key-and-connect message below.
            temperatureService = New daTemp70Client("", serviceAddress)
            If temperatureService.StartSession Then
                serviceStarted = True
            End If
        Catch ex As Exception
            temperatureService = Nothing
            serviceStarted = False
        End Try
        If serviceStarted Then
            Try
                ' serviceStarted is reused here to mean that the device is connected, so the final
                ' poutPrimaryEnabled reflects the connection and not just the session; an
                ' exception during these queries also clears it.
                serviceStarted = temperatureService.IsDeviceConnected(statusString)
                If serviceStarted Then
                    'Dispositivo connesso, verifica se condiviso
                    poutShared = temperatureService.IsDeviceShared(statusString)
                    If poutShared Then
                        labAbilitazioni.Text = "Temperature certification enabled." & vbCrLf & "Certified termometer connected shared"
                    Else
                        labAbilitazioni.Text = "Temperature certification enabled." & vbCrLf & "Certified termometer connected exclusivity"
                    End If
                Else
                    labAbilitazioni.Text = "Temperature certification enabled." & vbCrLf & "Connect the certified termometer or check the termometer configuration or wait a few time and retry if already done"
                End If
            Catch ex As Exception
                serviceStarted = False
            End Try
            ' EndSession is attempted even when a query threw, and its own errors are ignored so
            ' the function still returns its result.
            Try
                temperatureService.EndSession()
            Catch ex As Exception

            End Try
            temperatureService = Nothing
        Else
            'Servizio non raggiungibile
            labAbilitazioni.Text = "Temperature certification enabled." & vbCrLf &
                "Insert the certified termometer key and connect the termometer or wait a few time and retry if already done"

        End If
        poutPrimaryEnabled = serviceStarted
        Return True

    End Function

    '-----------------------------------------------------------------------------------------
    'Legge l'ultima temperatura primaria memorizzata per il confronto con quella dell'oggetto
    '-----------------------------------------------------------------------------------------
    Private Function prf_getPrimaryTemperature(ByRef poutErrorMsg As String) As TemperaturePoint
        ' Always returns a TemperaturePoint. ValidSample is True only when the device is connected
        ' and GetLastTemperature returns a value while the error text stays empty. poutErrorMsg
        ' carries the constructor or session exception, any status text set by the service, or a
        ' query exception.
        Dim serviceFile As String = Path.Combine(Path.GetDirectoryName(Application.CommonAppDataPath), "tempservice.txt")
        Dim temperatureService As daTemp70Client
        Dim primaryTemperature As daTemperature
        Dim serviceAddress As String
        Dim serviceStarted As Boolean
        Dim ritorno As New TemperaturePoint

        poutErrorMsg = ""
        serviceAddress = ""
        If File.Exists(serviceFile) Then
            serviceAddress = File.ReadAllText(serviceFile)
            'Elimina caratteri di fine e inizio stringa
            serviceAddress = serviceAddress.Trim
        End If
        If serviceAddress > "" Then
            serviceAddress = "net.tcp://" & serviceAddress & "/daTemp70Service"
        Else
            serviceAddress = "net.tcp://localhost:8268/daTemp70Service"
        End If
        serviceStarted = False
        Try
            temperatureService = New daTemp70Client("", serviceAddress)
            If temperatureService.StartSession Then
                serviceStarted = True
            End If
        Catch ex As Exception
            poutErrorMsg = ex.Message
            temperatureService = Nothing
            serviceStarted = False
        End Try
        ' These defaults describe a failed read: the time is now, the sample is invalid, and it is
        ' unreadable when no session was opened. They are overwritten below only on success.
        ritorno.TimeSample = Now
        ritorno.ValidSample = False
        ritorno.UnreadableSample = Not serviceStarted
        ritorno.TermType = ""
        If serviceStarted Then
            Try
                primaryTemperature = Nothing
                ' poutErrorMsg is passed by reference to the service, so any text it leaves there
                ' invalidates the sample even when a temperature came back. If the device is not
                ' connected, primaryTemperature stays Nothing and UnreadableSample stays False.
                If temperatureService.IsDeviceConnected(poutErrorMsg) Then
                    primaryTemperature = temperatureService.GetLastTemperature(poutErrorMsg)
                End If
                If poutErrorMsg = "" AndAlso Not primaryTemperature Is Nothing Then
                    ritorno.TermType = primaryTemperature.TermType
                    ritorno.TimeSample = primaryTemperature.ReadTime
                    ritorno.Temperature = primaryTemperature.Temperature
                    ' TermType is compared as text: "2" or "3" take the service's Stable flag,
                    ' while "1" is always treated as stable.
                    If primaryTemperature.TermType >= "2" Then
                        ritorno.StableSample = primaryTemperature.Stable
                    Else
                        ritorno.StableSample = True
                    End If
                    ritorno.ValidSample = True
                    ' Every valid reading gets the same fixed uncertainty of 0.1.
                    ritorno.Incertezza = 0.1D
                End If
            Catch ex As Exception
                poutErrorMsg = ex.Message
                ' An exception during the query marks the sample unreadable even though the
                ' session had started.
                ritorno.UnreadableSample = True
            End Try
            Try
                temperatureService.EndSession()
            Catch ex As Exception

            End Try
            temperatureService = Nothing
        End If
        Return ritorno
    End Function
    'Handler eventi inviati
    '------------------------------------------------------
    Public Sub EmailError(ByVal pSubject As String, ByVal pToEmail As String, ByVal pError As String)
        ' Each reply about a failed or sent e-mail decrements the pending count, and the alert
        ' appears only when none remain and pr_endAnalysisSentEmails is set. For example, with two
        ' pending, the first reply leaves 1 and does nothing, and the second reaches 0 and shows
        ' the alert. Using <= also covers a count that has gone below zero.
        pr_sentEmails = pr_sentEmails - 1
        If pr_sentEmails <= 0 AndAlso pr_endAnalysisSentEmails Then
            daqAlertEndAnalysis.SendingEmail = False
            daqAlertEndAnalysis.AlertEnabled = True
            daqAlertEndAnalysis.BeepCount = pr_daqDevice.GetParameter("BEEPCOUNT", False)
            prs_showDialog(daqAlertEndAnalysis)
            ' Order here: the dialog is shown, then the UNLOCK command is sent to the device
            ' model, then the beep plays.
            prs_sendControlCommand(pr_daqDevice.GetParameter("DEVICEMODEL", False), "UNLOCK", 11, 0)
            daqAlertEndAnalysis.PlayBeep()
        End If
    End Sub

    ''' <summary>
    ''' Uses the same logic as EmailError, so a successful send releases the end-of-analysis alert
    ''' exactly as a failed one does.
    ''' </summary>
    Public Sub EmailSent(ByVal pSubject As String, ByVal pToEmail As String)
        pr_sentEmails = pr_sentEmails - 1
        If pr_sentEmails <= 0 AndAlso pr_endAnalysisSentEmails Then
            daqAlertEndAnalysis.SendingEmail = False
            daqAlertEndAnalysis.AlertEnabled = True
            daqAlertEndAnalysis.BeepCount = pr_daqDevice.GetParameter("BEEPCOUNT", False)
            prs_showDialog(daqAlertEndAnalysis)
            prs_sendControlCommand(pr_daqDevice.GetParameter("DEVICEMODEL", False), "UNLOCK", 11, 0)
            daqAlertEndAnalysis.PlayBeep()
        End If
    End Sub

    Public Property DeviceTest() As Boolean
        Get
            Return pr_deviceTest
        End Get
        Set(ByVal Value As Boolean)
            pr_deviceTest = Value
        End Set
    End Property
    Public Property DeviceName() As String
        Get
            Return pr_deviceName
        End Get
        Set(ByVal Value As String)
            ' The value is always stored locally, but it reaches the device only when pr_daqDevice
            ' exists and exposes a DEVICENAME parameter.
            pr_deviceName = Value
            If Not pr_daqDevice Is Nothing AndAlso
                pr_daqDevice.IsParameter("DEVICENAME") Then
                pr_daqDevice.SetParameter("DEVICENAME", Value, False)
            End If
        End Set
    End Property

    Public Property DeviceTop() As Decimal
        Get
            Return pr_deviceTop
        End Get
        Set(ByVal Value As Decimal)
            ' Works the same as DeviceName, using the DEVICETOP parameter.
            pr_deviceTop = Value
            If Not pr_daqDevice Is Nothing AndAlso
                pr_daqDevice.IsParameter("DEVICETOP") Then
                pr_daqDevice.SetParameter("DEVICETOP", Value, False)
            End If
        End Set
    End Property
    Public Property DeviceLeft() As Decimal
        Get
            Return pr_deviceLeft
        End Get
        Set(ByVal Value As Decimal)
            ' Works the same as DeviceName, using the DEVICELEFT parameter.
            pr_deviceLeft = Value
            If Not pr_daqDevice Is Nothing AndAlso
                pr_daqDevice.IsParameter("DEVICELEFT") Then
                pr_daqDevice.SetParameter("DEVICELEFT", Value, False)
            End If
        End Set
    End Property
    Public Sub SetShowingData(ByVal pIp As String, ByVal pName As String, ByVal pMAC As String, ByVal pTrace As Integer, ByVal pAutomaticStart As Boolean)
        pr_panelMAC = pMAC
        pr_panelIp = pIp
        pr_panelName = pName
        pr_panelTrace = pTrace
        pr_panelAutomaticStart = pAutomaticStart
        ' The automatic-start error count restarts at zero each time new panel data is set.
        pr_panelAutomaticStartErrors = 0
    End Sub

    ''' <summary>
    ''' Appends one record per call and sends the whole buffer to port 50100 of mdiCheckstab.TestIP
    ''' at most once every ten seconds; between sends, records accumulate in pr_dataToSend.
    ''' </summary>
    Private Sub prs_sendTestData(ByVal pDevice As String, ByRef pData As SharedFunctions.TestData)
        Dim connectable As Boolean
        Dim ipBytes(3) As Byte
        Dim ipParts As String()
        Dim pollResult As Boolean
        Dim endPoint As IPEndPoint
        Dim sendBytes As Byte()
        Dim errorCode As Integer

        ' Each record has $-separated fields and ends with a CR. For example, a sample temperature
        ' of 25.5 is written as 0025.50, and a measure of 12.3 as 000012.30.
        pr_dataToSend &= pDevice & "$" & Format(pData.SampleTime, "yyyy-MM-dd HH:mm:ss") &
            "$" & Format(pData.SampleTemperature, "0000.00") &
            "$" & Format(pData.BathTemperature, "0000.00") &
            "$" & Format(pData.SampleMeasure, "000000.00") &
            "$" & pData.Status & vbCr
        ' Within ten seconds of the last flush the record is only buffered.
        If DateDiff(DateInterval.Second, pr_lastSend, Now) > 10 Then
            If pr_testSocket Is Nothing Then
                pr_testSocket = New Socket(AddressFamily.InterNetwork, SocketType.Stream, ProtocolType.Tcp)
                pr_connectionFails = 0
                pr_connectionWaiting = False
            ElseIf Not pr_testSocket.Connected Then
                If pr_connectionWaiting Then
                    ' While a non-blocking connect is pending, the socket is polled for errors for
                    ' 1000 microseconds. If none is reported, the method exits with the buffer and
                    ' pr_lastSend kept, so the next call checks again.
                    pollResult = pr_testSocket.Poll(1000, SelectMode.SelectError)
                    If Not pollResult Then
                        Exit Sub
                    End If
                End If
                ' Reconnection is throttled: with fail counts of 1, 2 and 3 the method exits, and
                ' at 4 the socket is recreated. Each early exit keeps pr_lastSend, so the next
                ' call re-evaluates at once.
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
            If Not pr_testSocket.Connected Then
                endPoint = Nothing
                connectable = False
                ' The address is parsed by hand into four bytes. A wrong part count, a non-numeric
                ' part, or a value above 255 (which CByte rejects) leaves connectable False, and
                ' no connect is attempted.
                ipParts = mdiCheckstab.TestIP.Split("."c)
                If ipParts.Length = 4 Then
                    Try
                        ipBytes(0) = CByte(ipParts(0))
                        ipBytes(1) = CByte(ipParts(1))
                        ipBytes(2) = CByte(ipParts(2))
                        ipBytes(3) = CByte(ipParts(3))
                        endPoint = New IPEndPoint(New IPAddress(ipBytes), 50100)
                        connectable = True
                    Catch ex As InvalidCastException

                    Catch ex As OverflowException

                    End Try
                End If
                If connectable Then
                    Try
                        ' Connects in non-blocking mode; native error 10035 sets
                        ' pr_connectionWaiting, so later calls poll this socket instead of
                        ' recreating it.
                        pr_testSocket.Blocking = False
                        pr_testSocket.Connect(endPoint)
                        pr_testSocket.Blocking = True
                    Catch ex As SocketException
                        errorCode = ex.NativeErrorCode
                        If errorCode.Equals(10035) Then
                            pr_connectionWaiting = True
                        End If
                    Catch ex As Exception

                    End Try
                End If
            End If
            ' Also covers a pending connect that has since completed: the fail count is reset and
            ' blocking mode restored. Send errors are ignored.
            If pr_testSocket.Connected Then
                pr_connectionFails = 0
                If pr_connectionWaiting Then
                    pr_testSocket.Blocking = True
                    pr_connectionWaiting = False
                End If
                Try
                    sendBytes = System.Text.Encoding.ASCII.GetBytes(pr_dataToSend)
                    pr_testSocket.Send(sendBytes)
                Catch ex As Exception

                End Try
            End If
            ' The buffer is cleared after every flush attempt that reaches this point, whether or
            ' not the data was sent.
            pr_lastSend = Now
            pr_dataToSend = ""
        End If
    End Sub

End Class
