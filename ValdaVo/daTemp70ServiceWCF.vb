' Runs a WCF service that polls a serial thermometer, corrects its readings with a calibration fit
' and reports the latest value and whether it is stable. The constructor reads temp70conf.xml,
' tries the configured port and starts a one-shot two-second timer. Each tick either scans the COM
' ports for a device that answers the probe, or sends the next measurement request and refreshes
' the status label on mdiCheckstab. Replies arrive through the DataReceived handler, which first
' detects the device type and then parses text frames (type 1) or 23-byte binary frames (type 2)
' into a 16-slot ring buffer. Timer ticks, serial events and service calls run on different
' threads and share state through pr_serialmutex.
Imports System.IO.Ports
Imports TeltaVan.Maths
Imports TeltaVan.Utilities
Imports DA.Services.Interfaces
Imports DA.Services.Base
Imports System.Xml
Imports System.IO
Imports System.Threading
Imports System.ServiceModel

''' <summary>
''' Single instance with Multiple concurrency means every client call reaches this one object
''' concurrently, so the shared reading and port state is guarded by pr_serialmutex.
''' </summary>
<ServiceBehavior(InstanceContextMode:=InstanceContextMode.Single, ConcurrencyMode:=ConcurrencyMode.Multiple)> _
Public Class daTemp70ServiceWcf
    Inherits DA.Services.Base.daBaseService
    Implements ITemp70Service

    ''' <summary>
    ''' Highest index of the reading ring buffer: the array holds 16 slots (0 to 15), and the
    ''' stability mean divides by CO_MAX_TEMPS + 1.
    ''' </summary>
    Private Const CO_MAX_TEMPS As Integer = 15 'temperatura media di 16!!!

    ''' <summary>
    ''' Shared, so the logtemp setting read by any instance's constructor switches per-reading
    ''' logging for all instances.
    ''' </summary>
    Private Shared pr_log As Boolean = False
    Private pr_serialmutex As System.Threading.Mutex
    ''' <summary>
    ''' Holds "opened", "closed" or "exception", and is Nothing until the first connect or
    ''' disconnect; prf_connetti and IsTemp70Connected compare it against "opened".
    ''' </summary>
    Private pr_serialstatus As String
    ''' <summary>
    ''' WithEvents lets pr_serial_DataReceived be wired through Handles; one SerialPort object is
    ''' reused across port attempts and only its PortName changes.
    ''' </summary>
    Private WithEvents pr_serial As SerialPort
    ''' <summary>
    ''' Always armed as one-shot (period Infinite) and re-armed at the end of each tick, so ticks do
    ''' not overlap.
    ''' </summary>
    Private pr_serialtimer As System.Threading.Timer
    ''' <summary>
    ''' Tail of a type-1 text frame that is still waiting for its closing '&gt;' across DataReceived
    ''' events.
    ''' </summary>
    Private pr_received As String
    ''' <summary>
    ''' Latest corrected reading returned to clients; a Temperature of -200 marks that nothing has
    ''' been read yet.
    ''' </summary>
    Private pr_lastTemperature As daTemperature
    Private pr_lastTemperatures() As daTemperature = New daTemperature(CO_MAX_TEMPS) {}
    ''' <summary>
    ''' Slot to write next in pr_lastTemperatures, cycling 0 to CO_MAX_TEMPS; right after a write it
    ''' points at the oldest reading.
    ''' </summary>
    Private pr_lastIndex As Int16
    ''' <summary>
    ''' Number of readings taken, which stops growing at CO_MAX_TEMPS + 1; stability is only
    ''' evaluated once it passes CO_MAX_TEMPS.
    ''' </summary>
    Private pr_lastCount As Int16
    ''' <summary>
    ''' Maximum distance in °C that each buffered reading may have from the buffer mean for the
    ''' temperature to count as stable.
    ''' </summary>
    Private pr_variazionePermessa As Decimal
    ''' <summary>
    ''' Slope and intercept of the calibration line fitted in prf_isEnabled; 1 and 0 leave readings
    ''' unchanged.
    ''' </summary>
    Private pr_correctionCoefficient As Decimal
    Private pr_correctionOffset As Decimal
    Private pr_linear As New daLinearRegression
    Private pr_samples As New daSamples
    ''' <summary>
    ''' Mean raw reading (MediaX) of the calibration points, used as the pivot in the error
    ''' estimate.
    ''' </summary>
    Private pr_mediaReadTemperatures As Decimal
    ''' <summary>
    ''' One value per calibration point, paired by index with pr_correctionError in
    ''' prf_getCorrectTemperature.
    ''' </summary>
    Private pr_correctionCoefficientDerivate(2) As Decimal
    Private pr_correctionError(2) As Decimal

    ''' <summary>
    ''' Only stored and returned by the sharing methods; no other code here reads it.
    ''' </summary>
    Private pr_shared As Boolean
    ''' <summary>
    ''' Counts timer ticks between licence rechecks in prs_serialTimerEvent.
    ''' </summary>
    Private pr_checkLicense As Int16

    ''' <summary>
    ''' True while the device type is unknown: the next reply is used only to detect the type, not
    ''' as a measurement.
    ''' </summary>
    Private pr_testTipo As Boolean
    ''' <summary>
    ''' Device protocol: "" unknown, "1" text frames, "2" binary frames; it is copied into each
    ''' reading's TermType.
    ''' </summary>
    Private pr_tipo As String
    ''' <summary>
    ''' Creates the mutex and a stopped timer, resets the reading state to the -200 placeholder and
    ''' sets the stability tolerance to 0.05 °C. ReadTime is set to Now, so replies within the first
    ''' second are dropped by the one-second rate limit. prf_isEnabled also loads the calibration as
    ''' a side effect, so the correction is ready before any reading arrives.
    ''' </summary>
    Private Sub prs_init()
        pr_serialmutex = New System.Threading.Mutex
        Dim TimerDelegate As System.Threading.TimerCallback = AddressOf prs_serialTimerEvent

        pr_testTipo = True
        pr_tipo = ""
        ' Due time and period -1 create the timer stopped; the constructor starts it after the
        ' configured port has been tried.
        pr_serialtimer = New System.Threading.Timer(TimerDelegate, Nothing, -1, -1)
        pr_lastTemperature = New daTemperature
        pr_lastTemperature.TermType = pr_tipo 'non conosciuto
        pr_lastTemperature.ReadTime = Now
        pr_lastTemperature.Stable = False
        pr_lastTemperature.Temperature = -200
        pr_lastTemperature.CalculatedError = 0
        pr_lastTemperature.ReadTemperature = -200
        pr_lastIndex = 0
        pr_lastCount = 0
        pr_checkLicense = 0
        pr_variazionePermessa = 0.05
        ' When the module check fails, the label is left as it is.
        If prf_isEnabled() = True Then
            mdiCheckstab.TermometerItem.Visibility = Telerik.WinControls.ElementVisibility.Visible
            mdiCheckstab.TermometerSep.Visibility = Telerik.WinControls.ElementVisibility.Visible
            mdiCheckstab.TermometerItem.Text = "ENABLED"
        End If
    End Sub

    ''' <summary>
    ''' Opens the given port at 19200 8N1 and writes the probe "&amp;A#". It returns "opened" on
    ''' success, "used" if the status is already "opened", and "exception" when creating, opening or
    ''' writing fails. Every return path releases pr_serialmutex, which it takes on entry.
    ''' pr_testTipo is set so that the next reply detects the type rather than being parsed; the
    ''' reply itself arrives later in pr_serial_DataReceived.
    ''' </summary>
    Private Function prf_connetti(ByVal pSerialPortName As String) As String
        daSharedUtility.AddLog("prf_connetti", "STEP", "start", pr_applicationPath)
        Me.pr_serialmutex.WaitOne()
        daSharedUtility.AddLog("prf_connetti", "STEP", "mutex on", pr_applicationPath)
        If Me.pr_serialstatus = "opened" Then
            Me.pr_serialmutex.ReleaseMutex()
            daSharedUtility.AddLog("prf_connetti", "FAILURE", "Seriale già aperta", pr_applicationPath)
            Return "used"
        End If

        daSharedUtility.AddLog("prf_connetti", "STEP", "Creazione porta", pr_applicationPath)
        Try
            ' The SerialPort is created once and then reused; later calls only change PortName,
            ' which the port must be closed to accept.
            If pr_serial Is Nothing Then
                pr_serial = New SerialPort(pSerialPortName, 19200, Parity.None, 8, StopBits.One)
            End If
            pr_serial.PortName = pSerialPortName
        Catch ex As Exception
            pr_serialstatus = "exception"
            Me.pr_serialmutex.ReleaseMutex()
            daSharedUtility.AddLog("prf_connetti", "EXCEPTION", ex.Message, pr_applicationPath)
            Return "exception"
        End Try
        daSharedUtility.AddLog("prf_connetti", "STEP", "Apertura porta", pr_applicationPath)
        Try
            pr_serial.Open()
        Catch ex As Exception
            pr_serialstatus = "exception"
            Me.pr_serialmutex.ReleaseMutex()
            daSharedUtility.AddLog("prf_connetti", "EXCEPTION", ex.Message, pr_applicationPath)
            Return "exception"
        End Try

        daSharedUtility.AddLog("prf_connetti", "STEP", "Invio comando", pr_applicationPath)
        ' The status is set before the write, so a failing write turns it into "exception" and
        ' closes the port again.
        pr_serialstatus = "opened"
        Try
            pr_testTipo = True
            ' A one-second write timeout keeps a dead port from blocking the caller while it holds
            ' the mutex.
            pr_serial.WriteTimeout = 1000
            Me.pr_serial.Write("&A#") 'potrebbe non essere il comando
        Catch ex As Exception
            pr_serialstatus = "exception"
            Me.pr_serialmutex.ReleaseMutex()
            daSharedUtility.AddLog("prf_connetti", "EXCEPTION", ex.Message, pr_applicationPath)
            pr_serial.Close()
            Return "exception"
        End Try

        Me.pr_serialmutex.ReleaseMutex()
        daSharedUtility.AddLog("prf_connetti", "STEP", "mutex off - stop", pr_applicationPath)
        Return "opened"
    End Function

    ''' <summary>
    ''' Stops the timer and closes the port under the mutex; a call on an already "closed" status
    ''' returns at once. A Close failure is only logged, and the status still becomes "closed".
    ''' Callers that need polling to continue must re-arm the timer themselves, as
    ''' prs_serialTimerEvent does.
    ''' </summary>
    Private Sub prs_disconnetti()
        Me.pr_serialmutex.WaitOne()

        If Me.pr_serialstatus = "closed" Then
            Me.pr_serialmutex.ReleaseMutex()
            Exit Sub
        End If

        Me.pr_serialtimer.Change(Timeout.Infinite, Timeout.Infinite)
        Try
            pr_serial.Close()
        Catch ex As Exception
            daSharedUtility.AddLog("prs_disconnetti", "EXCEPTION", ex.Message, pr_applicationPath)
        End Try

        Me.pr_serialstatus = "closed"
        Me.pr_serialmutex.ReleaseMutex()
    End Sub


    ''' <summary>
    ''' Port last configured or tried; it is also the point where the port scan resumes.
    ''' </summary>
    Private pr_serialport As String = ""
    ''' <summary>
    ''' Starts True so the first tick scans ports. Only pr_serial_DataReceived clears it, once a
    ''' device has answered with a recognised type, and a failed poll write sets it again.
    ''' </summary>
    Private pr_searchSerial As Boolean = True
    ''' <summary>
    ''' Timer callback with two modes. While searching, it closes the port, tries ports in turn and
    ''' re-arms after 2 s; success is known only when a reply clears pr_searchSerial. Otherwise it
    ''' refreshes the status label, rechecks the licence every fifth tick, sends the poll command
    ''' for the detected type and re-arms.
    ''' </summary>
    Private Sub prs_serialTimerEvent()
        'chiamato sempre da thread differenti???
        Dim bMedDev As Boolean
        Dim ports() As String
        Dim detectPort As Boolean

        ' Returns without touching the mutex or re-arming the timer once StopService has begun.
        If Me.pr_closing = True Then
            Exit Sub 'esco subito senza andare in lock
        End If

        If pr_searchSerial = True Then
            ' Closes whatever port was open so that prf_connetti below does not return "used".
            prs_disconnetti()
            detectPort = False
            ports = SerialPort.GetPortNames()

            Dim portList As String = ""
            For Each s As String In ports
                portList = portList + s + ";"
            Next
            daSharedUtility.AddLog("prs_serialTimerEvent", "SEARCHING PORT LIST", portList, pr_applicationPath)

            ' The scan resumes after the last port tried: ports are skipped until the one matching
            ' pr_serialport is met and cleared, and testing starts with the next one. For example,
            ' with pr_serialport "COM3" and ports COM1, COM3, COM4, COM1 is skipped, COM3 is
            ' skipped and clears the name, and COM4 is tested. If the matching port is last,
            ' nothing is tested this tick, but the name is now empty, so the next tick starts at
            ' the first port.
            For Each s As String In ports
                If pr_serialport = "" Then
                    detectPort = True
                End If

                If detectPort = True Then
                    daSharedUtility.AddLog("prs_serialTimerEvent", "TESTING PORT", s, pr_applicationPath)
                    ' Normalises the reported name before use. Names longer than five characters
                    ' that start with COM are cut to five characters. Five-character names are
                    ' kept only if the last character is a digit (COM10 stays); otherwise the
                    ' first four characters are used. Any other name is used as is.
                    If s.Length > 5 AndAlso s.StartsWith("COM") Then
                        pr_serialport = s.Substring(0, 5)
                    ElseIf s.Length = 5 Then
                        If s.Substring(4, 1) >= "0" AndAlso s.Substring(4, 1) <= "9" Then
                            pr_serialport = s
                        Else
                            pr_serialport = s.Substring(0, 4)
                        End If
                    Else
                        pr_serialport = s
                    End If

                    'controllo se posso connettermi
                    If Me.prf_connetti(pr_serialport) = "opened" Then
                        ' A successful open only means the probe was sent; the scan stops here,
                        ' and the reply decides whether the search ends.
                        daSharedUtility.AddLog("prs_serialTimerEvent", "CONNECTING PORT", pr_serialport, pr_applicationPath)
                        Exit For
                    Else
                        daSharedUtility.AddLog("prs_serialTimerEvent", "CONNECTING FAIL PORT", pr_serialport, pr_applicationPath)
                    End If
                Else
                    ' Uses the same normalisation as above, so the stored name can be matched and
                    ' cleared.
                    daSharedUtility.AddLog("prs_serialTimerEvent", "SKIPPING PORT", s, pr_applicationPath)
                    'così tolgo la porta precedentemente testata
                    If s.Length > 5 AndAlso s.StartsWith("COM") Then
                        If pr_serialport = s.Substring(0, 5) Then
                            pr_serialport = ""
                        End If
                    ElseIf s.Length = 5 Then
                        If s.Substring(4, 1) >= "0" AndAlso s.Substring(4, 1) <= "9" Then
                            If pr_serialport = s Then
                                pr_serialport = ""
                            End If
                        Else
                            If pr_serialport = s.Substring(0, 4) Then
                                pr_serialport = ""
                            End If
                        End If
                    Else
                        If pr_serialport = s Then
                            pr_serialport = ""
                        End If
                    End If
                End If
            Next

            ' Retries after 2 s whether or not a port opened, since the device reply may clear
            ' pr_searchSerial in between.
            Me.pr_serialmutex.WaitOne()
            Me.pr_serialtimer.Change(2000, Timeout.Infinite)
            Me.pr_serialmutex.ReleaseMutex()

            mdiCheckstab.TermometerItem.ForeColor = Color.DarkBlue
            mdiCheckstab.TermometerItem.Text = "SEARCHING"
        Else
            Try
                ' Green for a stable reading, red for a changing one, and WAITING while only the
                ' -200 placeholder is present.
                If pr_lastTemperature.Temperature > -200 Then
                    If pr_lastTemperature.Stable = True Then
                        mdiCheckstab.TermometerItem.ForeColor = Color.DarkGreen
                    Else
                        mdiCheckstab.TermometerItem.ForeColor = Color.Red
                    End If
                    mdiCheckstab.TermometerItem.Text = Format(pr_lastTemperature.Temperature, "00.00") & " °C"
                Else
                    mdiCheckstab.TermometerItem.ForeColor = Color.DarkBlue
                    mdiCheckstab.TermometerItem.Text = "WAITING"
                End If
            Catch ex As Exception
                daSharedUtility.AddLog("prs_serialTimerEvent", "EXCEPTION", ex.Message, pr_applicationPath)
            End Try
            'controllo di avvenuta prova di connessione e verifica di funzionamento porta
            Me.pr_serialmutex.WaitOne()
            ' pr_checkLicense counts ticks. A check runs once it has reached 5; the counter is
            ' then reset to 0 and incremented below. The first check therefore comes on the sixth
            ' tick and later ones every fifth tick, about 10 s at the 2 s period. prf_isEnabled
            ' also reloads the calibration each time.
            If pr_checkLicense >= 5 Then
                bMedDev = Me.prf_isEnabled()
                If bMedDev = False Then
                    ' When the module is no longer enabled, the timer is stopped and the mutex
                    ' released before prs_disconnetti takes it again. Then the label is hidden and
                    ' the service is stopped through mdiCheckstab.Temp70Service.
                    Me.pr_serialtimer.Change(Timeout.Infinite, Timeout.Infinite)
                    Me.pr_serialmutex.ReleaseMutex()
                    Me.prs_disconnetti()
                    mdiCheckstab.TermometerItem.Visibility = Telerik.WinControls.ElementVisibility.Hidden
                    mdiCheckstab.TermometerSep.Visibility = Telerik.WinControls.ElementVisibility.Hidden
                    mdiCheckstab.Temp70Service.StopService()
                    Exit Sub
                Else
                    pr_checkLicense = 0
                End If
            End If

            pr_checkLicense = pr_checkLicense + 1
            Try
                ' Sends "&A#" while the type is unknown or for type 1, and a 4-byte binary request
                ' for type 2.
                If pr_testTipo = True Then
                    pr_serial.Write("&A#") 'potrebbe non essere il comando
                ElseIf pr_tipo = "1" Then
                    pr_serial.Write("&A#")
                ElseIf pr_tipo = "2" Then
                    Dim vBuff(3) As Byte
                    ' Indirizzo modulo Canbus
                    vBuff(0) = Convert.ToByte("26", 16)
                    ' Comando richiesta aggiornamento misure dal termometro
                    vBuff(1) = Convert.ToByte("4", 16)
                    ' Indirizzo termometro canbus
                    vBuff(2) = Convert.ToByte("1", 16)
                    ' CRC1
                    vBuff(3) = Convert.ToByte("D4", 16)
                    pr_serial.Write(vBuff, 0, 4)
                End If
            Catch ex As Exception
                ' A failed write puts the next tick into port search.
                pr_searchSerial = True
            End Try
            ' Re-armed on every path that reaches here, keeping one poll every 2 s.
            Me.pr_serialtimer.Change(2000, Timeout.Infinite)
            Me.pr_serialmutex.ReleaseMutex()
        End If
    End Sub

    ''' <summary>
    ''' Asks RabInfo whether the temp70 module is enabled and, if it is, builds the calibration from
    ''' the returned CosValue array. Entries 3 to 5 are raw readings (X) paired with reference
    ''' values 0 to 2 (Y), and entries 6 to 8 are per-point errors. A successful linear fit sets
    ''' slope, offset, mean raw reading and per-point derivatives. A failed fit or a disabled module
    ''' falls back to slope 1 and offset 0, so readings pass through unchanged. Any exception also
    ''' yields slope 1, offset 0 and False.
    ''' </summary>
    Private Function prf_isEnabled() As Boolean
        Dim bMedDev As Boolean
        Dim iLim As Int16
        Dim bEco As Boolean
        Dim sCosto As String
        Dim sData() As String
        Dim IstName() As String
        Dim CosValue() As String
        Dim sPrefix As String
        Dim bMultiCdC As Boolean

        Try
            bMedDev = RabInfo.IsModuleEnabled("temp70", iLim, "", _
                                                CosValue, IstName, sCosto, sPrefix, _
                                                sData, bMultiCdC, sPrefix)

            If bMedDev = True Then
                Dim myFunc As New daFunctions
                pr_samples.Clear()
                pr_samples.AddPoint(myFunc.GetCDec(CosValue(3)), myFunc.GetCDec(CosValue(0)))
                pr_samples.AddPoint(myFunc.GetCDec(CosValue(4)), myFunc.GetCDec(CosValue(1)))
                pr_samples.AddPoint(myFunc.GetCDec(CosValue(5)), myFunc.GetCDec(CosValue(2)))

                pr_correctionError(0) = myFunc.GetCDec(CosValue(6))
                pr_correctionError(1) = myFunc.GetCDec(CosValue(7))
                pr_correctionError(2) = myFunc.GetCDec(CosValue(8))
                ' Fits over samples 1 to Count, so daSamples is indexed from 1, matching the
                ' SampleX(1) to SampleX(3) calls below.
                If Me.pr_linear.Calculate(pr_samples, 1, pr_samples.Count) = True Then
                    pr_correctionCoefficient = Me.pr_linear.Coefficient
                    pr_correctionOffset = Me.pr_linear.Offset
                    pr_mediaReadTemperatures = Me.pr_linear.MediaX
                    pr_correctionCoefficientDerivate(0) = Me.prf_getCorrectionCoefficientDerivate(pr_samples.SampleX(1), pr_samples.SampleY(1))
                    pr_correctionCoefficientDerivate(1) = Me.prf_getCorrectionCoefficientDerivate(pr_samples.SampleX(2), pr_samples.SampleY(2))
                    pr_correctionCoefficientDerivate(2) = Me.prf_getCorrectionCoefficientDerivate(pr_samples.SampleX(3), pr_samples.SampleY(3))
                Else
                    pr_correctionCoefficient = 1
                    pr_correctionOffset = 0
                    pr_mediaReadTemperatures = 0
                    pr_correctionCoefficientDerivate(0) = 0
                    pr_correctionCoefficientDerivate(1) = 0
                    pr_correctionCoefficientDerivate(2) = 0
                End If
            Else
                pr_correctionCoefficient = 1
                pr_correctionOffset = 0
                pr_mediaReadTemperatures = 0
                pr_correctionCoefficientDerivate(0) = 0
                pr_correctionCoefficientDerivate(1) = 0
                pr_correctionCoefficientDerivate(2) = 0
            End If
        Catch ex As Exception
            pr_correctionCoefficient = 1
            pr_correctionOffset = 0
            bMedDev = False
            daSharedUtility.AddLog("prf_isEnabled", "EXCEPTION LIC", ex.Message, pr_applicationPath)
        End Try

        Return bMedDev
    End Function

    ''' <summary>
    ''' For one calibration point (pX, pY), computes ((pY - MediaY - mean deviation Y) * sumXX - 2 *
    ''' sumXY * (pX - MediaX - mean deviation X)) / sumXX², with the sums taken over
    ''' pr_linear.Deviations from index 1 to Count. It reads the fit just computed, so it must run
    ''' after a successful Calculate. With an empty Deviations set, the Decimal division by Count
    ''' throws, and prf_isEnabled's handler turns that into the uncorrected fallback.
    ''' </summary>
    Private Function prf_getCorrectionCoefficientDerivate(ByVal pX As Decimal, ByVal pY As Decimal) As Decimal
        Dim result As Decimal
        Dim sumX As Decimal
        Dim sumY As Decimal
        Dim sumXY As Decimal
        Dim sumXX As Decimal
        sumX = 0
        sumY = 0
        sumXY = 0
        sumXX = 0

        For i As Int32 = 1 To pr_linear.Deviations.Count
            sumX += pr_linear.Deviations.SampleX(i)
            sumY += pr_linear.Deviations.SampleY(i)
            sumXX += pr_linear.Deviations.SampleX(i) * pr_linear.Deviations.SampleX(i)
            sumXY += pr_linear.Deviations.SampleX(i) * pr_linear.Deviations.SampleY(i)
        Next


        result = (pY - pr_linear.MediaY - sumY / pr_linear.Deviations.Count) * _
                        (sumXX)
        result -= 2 * sumXY * (pX - pr_linear.MediaX - sumX / pr_linear.Deviations.Count)
        result = result / sumXX ^ 2

        Return result
    End Function

    ''' <summary>
    ''' Applies the calibration line as offset + slope × reading; for example, slope 1.02 and offset
    ''' -0.3 turn 20.00 into 20.10. The error returned through poutError is the square root of the
    ''' sum, over the deviation points, of (error_i × derivative_i × (reading - mean raw reading) -
    ''' slope / point count)². On any exception, the raw reading is returned with an error of 0.1.
    ''' </summary>
    Private Function prf_getCorrectTemperature(ByVal pTemperature As Decimal, ByRef poutError As Decimal) As Decimal
        Dim result As Decimal

        Try
            result = pr_correctionOffset + (pr_correctionCoefficient * pTemperature)
            poutError = 0
            For i As Int32 = 0 To pr_linear.Deviations.Count - 1
                poutError += ((((pr_correctionError(i) * Me.pr_correctionCoefficientDerivate(i)) * _
                            (pTemperature - pr_mediaReadTemperatures)) - (pr_correctionCoefficient / pr_linear.Deviations.Count)) ^ 2)
            Next
            poutError = Math.Sqrt(poutError)
        Catch ex As Exception
            result = pTemperature
            poutError = 0.1
        End Try

        Return result
    End Function

    ''' <summary>
    ''' Parses one complete type-1 text frame. Frames starting "&lt;P" or "&lt;N" are only logged.
    ''' Any other frame is taken as a measurement if at least one second has passed since the last
    ''' one, and its value is decoded from the four hex digits before the final character as (value
    ''' - 10000) / 100. For example, hex 2A94 is 10900, giving 9.00 °C. The corrected reading is
    ''' written to the ring buffer and copied to pr_lastTemperature, then stability is re-evaluated.
    ''' </summary>
    Private Sub prs_elaboraTipo1(ByVal pRicevuto As String)
        Dim aStr As String
        Dim sTemp As String
        Dim permanent As Boolean
        Dim nowDate As Date
        Dim currIndex As Int16
        nowDate = Now

        permanent = False
        If (pRicevuto.StartsWith("<P") = True) OrElse (pRicevuto.StartsWith("<N") = True) Then
            permanent = True
        End If

        If permanent = True Then
            If pr_log = True Then
                daSharedUtility.AddLog("prs_elabora", "received", pRicevuto, pr_applicationPath)
            End If
        Else
            ' Rate limit: replies arriving less than a second, by DateDiff, after the last
            ' accepted one are dropped.
            If DateDiff(DateInterval.Second, pr_lastTemperature.ReadTime, nowDate) >= 1 Then
                ' Used only for the log line; the same value is decoded again below for storage.
                sTemp = Format(((Convert.ToInt32(pRicevuto.Substring(pRicevuto.Length - 5, 4), 16) - 10000) / 100), "00.00")
                aStr = pRicevuto & " " & Format(nowDate, "HH:mm:ss") & " " & "°C " & sTemp

                If pr_log = True Then
                    daSharedUtility.AddLog("prs_elabora", "received", aStr, pr_applicationPath)
                End If

                currIndex = pr_lastIndex
                ' Slots are created on first use and reused on later wraps.
                If pr_lastTemperatures(currIndex) Is Nothing Then
                    pr_lastTemperatures(currIndex) = New daTemperature
                End If

                pr_lastTemperatures(currIndex).TermType = pr_tipo
                pr_lastTemperatures(currIndex).ReadTime = nowDate
                pr_lastTemperatures(currIndex).ReadTemperature = (Convert.ToInt32(pRicevuto.Substring(pRicevuto.Length - 5, 4), 16) - 10000) / 100
                ' CalculatedError is passed ByRef, so the error computed for the reading is
                ' written back into the slot.
                pr_lastTemperatures(currIndex).Temperature = Me.prf_getCorrectTemperature(pr_lastTemperatures(currIndex).ReadTemperature, pr_lastTemperatures(currIndex).CalculatedError)

                pr_lastTemperature.TermType = pr_tipo
                pr_lastTemperature.ReadTime = nowDate
                pr_lastTemperature.ReadTemperature = pr_lastTemperatures(currIndex).ReadTemperature
                pr_lastTemperature.Temperature = pr_lastTemperatures(currIndex).Temperature
                pr_lastTemperature.CalculatedError = pr_lastTemperatures(currIndex).CalculatedError

                ' After advancing, pr_lastIndex points at the oldest reading in the buffer, which
                ' the age check below uses.
                If pr_lastIndex >= CO_MAX_TEMPS Then
                    pr_lastIndex = 0
                Else
                    pr_lastIndex = pr_lastIndex + 1
                End If

                ' Stability needs a full buffer, so the first 16 readings only count up and report
                ' not stable. After that, the oldest reading must be under 30 s old, and each of
                ' the 16 corrected values must lie within pr_variazionePermessa of their mean. For
                ' example, fifteen readings of 23.00 and one of 23.08 give a mean of 23.005; 23.08
                ' is 0.075 away, over 0.05, so the temperature is not stable.
                If pr_lastCount > CO_MAX_TEMPS Then
                    If DateDiff(DateInterval.Second, pr_lastTemperatures(pr_lastIndex).ReadTime, nowDate) < 30 Then
                        Dim cMediaTemp As Decimal
                        cMediaTemp = 0
                        For i As Int32 = 0 To CO_MAX_TEMPS
                            cMediaTemp += pr_lastTemperatures(i).Temperature
                        Next
                        cMediaTemp /= CO_MAX_TEMPS + 1

                        pr_lastTemperature.Stable = True
                        For i As Int32 = 0 To CO_MAX_TEMPS
                            If Math.Abs(pr_lastTemperatures(i).Temperature - cMediaTemp) > pr_variazionePermessa Then
                                pr_lastTemperature.Stable = False
                                Exit For
                            End If
                        Next
                    Else
                        pr_lastTemperature.Stable = False
                    End If
                Else
                    pr_lastCount += 1
                    pr_lastTemperature.Stable = False
                End If

                If pr_log = True Then
                    daSharedUtility.AddLog("prs_elabora", "stable", pr_lastTemperature.Stable, pr_applicationPath)
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Reads bytes 18 to 21 of a type-2 frame as a little-endian 32-bit value and divides it by
    ''' 100. The hex string is built from byte 21 down to byte 18, with each byte padded to two
    ''' digits. For example, bytes 18 = 2C, 19 = 09, 20 = 00, 21 = 00 give 0000092C = 2348, i.e.
    ''' 23.48 °C. Convert.ToInt32 reads a leading hex digit of 8 or above as a negative
    ''' two's-complement value.
    ''' </summary>
    Private Function prf_getTempValue(ByRef pRx() As Byte) As Decimal
        Dim strTmp As String
        Dim strByte As String
        strTmp = ""
        strByte = Hex(pRx(21))
        If strByte.Length < 2 Then
            strByte = "0" & strByte
        End If
        strTmp = strTmp & strByte
        strByte = Hex(pRx(20))
        If strByte.Length < 2 Then
            strByte = "0" & strByte
        End If
        strTmp = strTmp & strByte
        strByte = Hex(pRx(19))
        If strByte.Length < 2 Then
            strByte = "0" & strByte
        End If
        strTmp = strTmp & strByte
        strByte = Hex(pRx(18))
        If strByte.Length < 2 Then
            strByte = "0" & strByte
        End If
        strTmp = strTmp & strByte
        Return Convert.ToInt32(strTmp, 16) / 100
    End Function

    ''' <summary>
    ''' Applies the same rate limit, ring-buffer update and stability test as prs_elaboraTipo1, but
    ''' to a binary frame. The oldest reading may be up to 35 s old instead of 30, and there are no
    ''' log-only frames.
    ''' </summary>
    Private Sub prs_elaboraTipo2(ByRef pRx() As Byte)
        Dim aStr As String
        Dim sTemp As String
        Dim nowDate As Date
        Dim currIndex As Int16
        nowDate = Now

        If DateDiff(DateInterval.Second, pr_lastTemperature.ReadTime, nowDate) >= 1 Then

            sTemp = Format(Me.prf_getTempValue(pRx), "00.00")
            aStr = Format(nowDate, "HH:mm:ss") & " " & "°C " & sTemp

            If pr_log = True Then
                daSharedUtility.AddLog("prs_elabora", "received", aStr, pr_applicationPath)
            End If

            currIndex = pr_lastIndex
            If pr_lastTemperatures(currIndex) Is Nothing Then
                pr_lastTemperatures(currIndex) = New daTemperature
            End If

            pr_lastTemperatures(currIndex).TermType = pr_tipo
            pr_lastTemperatures(currIndex).ReadTime = nowDate
            ' Decoded a second time; the first decode only fed the log text.
            pr_lastTemperatures(currIndex).ReadTemperature = Me.prf_getTempValue(pRx)
            pr_lastTemperatures(currIndex).Temperature = Me.prf_getCorrectTemperature(pr_lastTemperatures(currIndex).ReadTemperature, pr_lastTemperatures(currIndex).CalculatedError)

            pr_lastTemperature.TermType = pr_tipo
            pr_lastTemperature.ReadTime = nowDate
            pr_lastTemperature.ReadTemperature = pr_lastTemperatures(currIndex).ReadTemperature
            pr_lastTemperature.Temperature = pr_lastTemperatures(currIndex).Temperature
            pr_lastTemperature.CalculatedError = pr_lastTemperatures(currIndex).CalculatedError

            If pr_lastIndex >= CO_MAX_TEMPS Then
                pr_lastIndex = 0
            Else
                pr_lastIndex = pr_lastIndex + 1
            End If

            If pr_lastCount > CO_MAX_TEMPS Then
                If DateDiff(DateInterval.Second, pr_lastTemperatures(pr_lastIndex).ReadTime, nowDate) < 35 Then
                    Dim cMediaTemp As Decimal
                    cMediaTemp = 0
                    For i As Int32 = 0 To CO_MAX_TEMPS
                        cMediaTemp += pr_lastTemperatures(i).Temperature
                    Next

                    cMediaTemp /= CO_MAX_TEMPS + 1

                    pr_lastTemperature.Stable = True
                    For i As Int32 = 0 To CO_MAX_TEMPS
                        If Math.Abs(pr_lastTemperatures(i).Temperature - cMediaTemp) > pr_variazionePermessa Then
                            pr_lastTemperature.Stable = False
                            Exit For
                        End If
                    Next
                Else
                    pr_lastTemperature.Stable = False
                End If
            Else
                pr_lastCount += 1
                pr_lastTemperature.Stable = False
            End If

            If pr_log = True Then
                daSharedUtility.AddLog("prs_elaboraTipo2", "stable", pr_lastTemperature.Stable, pr_applicationPath)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Runs on the SerialPort event thread and holds pr_serialmutex for the whole handler. While
    ''' pr_testTipo is set, the reply only decides the type: a reply starting "&lt;P" means type 1
    ''' and one containing "T70" means type 2. Anything else is ignored, and detection stays
    ''' pending. Once a type is known, type-1 text is split into '&gt;'-terminated frames and type-2
    ''' reads are handled as fixed-size frames. Exceptions are swallowed, so the mutex is still
    ''' released.
    ''' </summary>
    Private Sub pr_serial_DataReceived(ByVal sender As Object, ByVal e As SerialDataReceivedEventArgs) Handles pr_serial.DataReceived
        Dim vRx(50) As Byte
        Dim rxLen As Int16
        Dim ricevuto As String
        Dim pos As Int32
        Dim stringa As String
        If Me.pr_closing = True Then
            Exit Sub
        End If

        Me.pr_serialmutex.WaitOne()

        Try
            If pr_testTipo Then
                ricevuto = Me.pr_serial.ReadExisting()
                ' Drops any remaining input so parsing starts fresh after detection.
                Me.pr_serial.DiscardInBuffer()
                If ricevuto.StartsWith("<P") Then
                    pr_tipo = "1"
                ElseIf ricevuto.IndexOf("T70") >= 0 Then
                    pr_tipo = "2"
                Else
                    Me.pr_serialmutex.ReleaseMutex()
                    Exit Sub
                End If
                pr_testTipo = False

                ' A recognised reply ends the port search, and the timer's next tick switches to
                ' polling.
                If pr_searchSerial Then
                    daSharedUtility.AddLog("daTemp70ServiceWcf", "pr_serial_DataReceived", "Configurato su seriale: " + pr_serialport, pr_applicationPath)
                    pr_searchSerial = False
                End If
                Me.pr_serialmutex.ReleaseMutex()
                Exit Sub
            End If
            If pr_tipo = "1" Then
                ricevuto = Me.pr_serial.ReadExisting()

                'gestione pulita
                pos = ricevuto.IndexOf(">")
                ' Each '>' closes a frame: the buffered tail plus the text up to the '>' is
                ' parsed, and the rest is scanned again. For example, chunks "ab" then "c>de"
                ' parse "abc>" and leave "de" in pr_received for the next event.
                While pos >= 0
                    pr_received += ricevuto.Substring(0, pos + 1)
                    stringa = pr_received
                    pr_received = ""
                    Me.prs_elaboraTipo1(stringa)
                    If ricevuto.Length > pos + 1 Then
                        ricevuto = ricevuto.Substring(pos + 1)
                    Else
                        ricevuto = ""
                    End If
                    pos = ricevuto.IndexOf(">")
                End While
                pr_received += ricevuto
            ElseIf pr_tipo = "2" Then
                If pr_serial.BytesToRead > 0 Then
                    ' A frame is accepted only if a single read returns exactly 23 bytes; any
                    ' other length discards the whole input buffer.
                    rxLen = pr_serial.Read(vRx, 0, 50)
                    If rxLen = 23 Then
                        Me.prs_elaboraTipo2(vRx)
                    Else
                        pr_serial.DiscardInBuffer()
                    End If
                End If
            End If
        Catch ex As Exception
        End Try

        Me.pr_serialmutex.ReleaseMutex()
    End Sub

    ''' <summary>
    ''' Returns a copy of the latest reading taken under the mutex, so callers do not see a
    ''' half-written update; it returns Nothing once closing. Before any reading, the copy holds
    ''' Temperature -200.
    ''' </summary>
    Public Function GetLastTemperature() As daTemperature Implements ITemp70Service.GetLastTemperature
        Dim result As New daTemperature

        If Me.pr_closing = True Then
            Return Nothing
        End If

        Me.pr_serialmutex.WaitOne()
        result.TermType = pr_lastTemperature.TermType
        result.ReadTime = pr_lastTemperature.ReadTime
        result.Stable = pr_lastTemperature.Stable
        result.ReadTemperature = pr_lastTemperature.ReadTemperature
        result.Temperature = pr_lastTemperature.Temperature
        result.CalculatedError = pr_lastTemperature.CalculatedError
        Me.pr_serialmutex.ReleaseMutex()

        Return result
    End Function

    ''' <summary>
    ''' Connected means the port status is "opened", a real reading exists (not -200), and the last
    ''' accepted reading is at most 70 s old.
    ''' </summary>
    Public Function IsTemp70Connected() As Boolean Implements ITemp70Service.IsTemp70Connected
        Dim result As Boolean = False
        Dim tempDiff As Int32
        If Me.pr_closing = True Then
            Return False
        End If

        Me.pr_serialmutex.WaitOne()
        tempDiff = DateDiff(DateInterval.Second, pr_lastTemperature.ReadTime, Now)
        If Me.pr_serialstatus = "opened" AndAlso Me.pr_lastTemperature.Temperature > -200 _
            AndAlso tempDiff <= 70 Then
            result = True
        End If
        Me.pr_serialmutex.ReleaseMutex()

        Return result
    End Function

    Public Function IsTemp70Shared() As Boolean Implements ITemp70Service.IsTemp70Shared
        Return Me.pr_shared
    End Function

    Public Sub SetTemp70Sharing(ByVal pShared As Boolean) Implements ITemp70Service.SetTemp70Sharing
        Me.pr_shared = pShared
    End Sub
#Region "Costruttore e controllo di congruenza"
    ''' <summary>
    ''' Sets the log folder to ValdaVo on the Desktop and reads temp70conf.xml from it. Attributes
    ''' of the root's "settings" children give the port name (serialport, ignored when empty) and
    ''' per-reading logging (logtemp, on only for "true" in any case). A settings error is logged
    ''' and the defaults are kept. It then initialises the state, tries the configured port, clears
    ''' the name if the open fails, and starts the timer with a first tick after 2 s.
    ''' </summary>
    Sub New()
        pr_applicationPath = Path.Combine(My.Computer.FileSystem.SpecialDirectories.Desktop, "ValdaVo")
        daSharedUtility.AddLog("daTemp70ServiceWcf", "Start in corso", "Inizializzazioni", pr_applicationPath)

        Try
            If File.Exists(Me.pr_applicationPath + "\temp70conf.xml") Then
                Dim settings As XmlDocument
                settings = New XmlDocument
                settings.Load(Me.pr_applicationPath + "\temp70conf.xml")
                Dim nodeList As XmlNode
                Dim root As XmlNode
                root = settings.DocumentElement
                If Not root Is Nothing Then
                    For Each nodeList In root.ChildNodes
                        Select Case nodeList.Name
                            Case "settings"
                                For Each atr As XmlAttribute In nodeList.Attributes
                                    Select Case atr.Name
                                        Case "serialport"
                                            ' The string comparison with "" is True for any
                                            ' non-empty value.
                                            If atr.Value > "" Then
                                                Me.pr_serialport = atr.Value
                                            End If
                                        Case "logtemp"
                                            pr_log = False
                                            If atr.Value.ToLower = "true" Then
                                                pr_log = True
                                            End If
                                    End Select
                                Next
                        End Select
                    Next nodeList
                End If
            End If
        Catch ex As Exception
            daSharedUtility.AddLog("daTemp70ServiceWcf", "EXCEPTION CHECKING SETTINGS", ex.Message, pr_applicationPath)
        End Try

        prs_init()
        Dim connect As String
        ' Opening here only sends the probe; if the device answers before the first tick,
        ' pr_serial_DataReceived clears pr_searchSerial and the tick polls instead of scanning.
        If Me.pr_serialport > "" Then
            connect = Me.prf_connetti(Me.pr_serialport)
            If connect <> "opened" Then
                Me.pr_serialport = ""
            End If
        End If

        If Me.pr_serialport = "" Then
            Me.pr_searchSerial = True
        End If

        Me.pr_serialtimer.Change(2000, Timeout.Infinite)
        daSharedUtility.AddLog("daTemp70ServiceWcf", "Started", "Configurato", pr_applicationPath)
    End Sub

    ''' <summary>
    ''' Setting pr_closing first makes the timer callback, the serial handler and the client methods
    ''' return early; then the port is closed and the timer disposed.
    ''' </summary>
    Public Sub StopService()
        pr_closing = True
        prs_disconnetti()
        Me.pr_serialtimer.Dispose()
    End Sub
#End Region

#Region "Gestione Errori"
    Private pr_lastErrorTime As DateTime = Now
    Private pr_lastErrorSource As String = ""
    Private pr_lastErrorMessage As String = ""
    ''' <summary>
    ''' Set by StopService and not reset anywhere; checked without the mutex at the start of each
    ''' entry point.
    ''' </summary>
    Private pr_closing As Boolean = False
    ''' <summary>
    ''' Separate from pr_serialmutex, so recording an error does not wait on serial work.
    ''' </summary>
    Private pr_infoMutex As New System.Threading.Mutex
    ''' <summary>
    ''' Stores the time, source and text of the latest error under pr_infoMutex, then logs it
    ''' outside the lock.
    ''' </summary>
    Private Sub prs_setErrorMessage(ByVal pSource As String, ByVal pErrorMessage As String)
        Me.pr_infoMutex.WaitOne()
        pr_lastErrorTime = Now
        pr_lastErrorSource = pSource
        pr_lastErrorMessage = pErrorMessage
        Me.pr_infoMutex.ReleaseMutex()
        daSharedUtility.AddLog(pSource, "EXCEPTION", pErrorMessage, pr_applicationPath)
    End Sub
#End Region
End Class
