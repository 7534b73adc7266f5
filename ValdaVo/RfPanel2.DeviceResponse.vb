' Turns each response text from the device link into panel state. Device values are read from
' pr_daqDevice and drive labels, icons, the progress bar, the window title and dialogs, and the
' response text itself then picks the reaction to an event. A call that arrives off the UI thread
' is re-run on it through Invoke, so every control is touched only there. Form fields such as
' pr_probePosition, pr_fileUploading, pr_progressCount, pr_fcoCounter, pr_lastMCLCount and
' pr_deviceStatusStepOld carry state from one response to the next. Both the power-on detection
' and the upload chain depend on responses being handled one at a time, in arrival order.
Imports daBaseService2Interfaces
Imports daBaseService2Client
Imports daCommunications
Imports daControls
Imports daControls.controlHeaders
Imports DA.Devices
Imports DA.Devices.Controls
Imports DA.Temp70.Services.Interfaces
Imports DA.Temp70.Services.Client
Imports DA.Bases.Services.Interfaces
Imports Telerik.WinControls.UI.Localization
Imports Telerik.Reporting
Imports Telerik.Reporting.Processing
Imports Telerik.WinControls.UI
Imports System.IO
Imports System.Threading
Imports Telerik.ReportViewer.WinForms
Imports makShareFunctions


Partial Public Class RfPanel2
    Inherits Telerik.WinControls.UI.RadForm

#Region "Delegates Response define"
    'Questa sub viene chiamata dal devicecommunication per ogni risposta ricevuta da daq
    Private Sub SetResponse(ByVal text As String)
        'Il testo viene passato qui nella variale "text", prima di procedere verifichiamo che non ci trobiamo in ambito thread
        If rlCommandStatus.InvokeRequired Then
            'Se la chiamata è cross-thread, mando una delgate per riportarci nell ambito del thread principale
            Dim d As New SetResponseCallback(AddressOf SetResponse)
            ' Invoke runs SetResponse again, synchronously, on the UI thread with the same text,
            ' and that second pass does all the work. Any exception from Invoke is dropped, so the
            ' communication thread carries on and that response is simply not shown.
            Try
                Invoke(d, New Object() {text})
            Catch ex As Exception
            End Try
        Else
            'Questa sezione di codice verrà eseguita solo nell ambito del thread principale 
            'Risetto il delay di scaduta del servizio per evitare l'andata in timeout, significa che la comunicazione è attiva :)
            Dim iseriesver As String = ""
            ' t decides whether the sample temperature label may be coloured by the stability flag
            ' further down. It is set True while the device is WORKING, or while it is idle with
            ' the probe in a measure position; power-on texts and other probe positions leave the
            ' label black.
            Dim t As Boolean = False
            ' k is reused for one device parameter after another. It is left untyped because
            ' parameters come back as Object and are compared here sometimes as numbers, sometimes
            ' as text and sometimes as Boolean.
            Dim k As Object
            Dim scale As Object
            Dim rv As Decimal
            ' pr_setting stays True while the controls are being rewritten from device values. It
            ' is cleared near the end, before prs_refreshParameters and prs_checkCommands run.
            pr_setting = True
            Try
                ' If Touch throws, the whole response is dropped and no control is updated for
                ' this text.
                utlCommunication.Touch()
            Catch ex As Exception
                Return
            End Try

            'L'elenco dei comandi è quello utilizzato nel firmware di Daq (Stream di PRC economico)  nella sub parsecommand del modulo socket.bas 
            'Qui a seconda del tipo di comando inviato configuro l'applicazione in modo coerente
            Dim o As Object = text
            ' prs_checkService is called on every response for as long as pr_checkservice is
            ' positive.
            If pr_checkservice > 0 Then
                prs_checkService()
            End If
            Dim testdata As SharedFunctions.TestData
            ' When pr_deviceTest is on, a TestData record is built during this pass and sent
            ' through prs_sendTestData after the readings are copied into it. The 88888 fields
            ' keep that value unless a reading replaces them. When the flag is off, testdata stays
            ' Nothing and every testdata step below is skipped.
            If pr_deviceTest Then
                testdata = New SharedFunctions.TestData
                testdata.SampleTime = Now
                testdata.SampleTemperature = 88888
                testdata.SampleMeasure = 88888
                testdata.BathTemperature = 88888
                testdata.Status = "ON"
            Else
                testdata = Nothing
            End If

            ' COLOR is read as six hex digits, two per channel: FF8000 gives red 255, green 128,
            ' blue 0. An empty or missing value fails the > "" test and gives dark gray.
            Dim c As String = pr_daqDevice.GetParameter("COLOR", False)
            If c > "" Then
                rlDeviceColor.BackColor = Color.FromArgb(Convert.ToInt32(c.Substring(0, 2), 16), Convert.ToInt32(c.Substring(2, 2), 16), Convert.ToInt32(c.Substring(4, 2), 16))
            Else
                rlDeviceColor.BackColor = Color.DarkGray
            End If
            ' The previous position is compared with the fresh PROBEPOSITION, so a move out of
            ' MEASURE1 is acted on only once. On that move the parent window is restored if it was
            ' minimized and the clean alert is centred and shown.
            If pr_probePosition = "MEASURE1" Then
                pr_probePosition = pr_daqDevice.GetParameter("PROBEPOSITION", False)
                If pr_probePosition <> "MEASURE1" Then
                    If ParentForm.WindowState = FormWindowState.Minimized Then
                        ParentForm.WindowState = FormWindowState.Normal
                    End If
                    ' Centring uses half of the free space on each axis. A form 600 pixels wide
                    ' with an alert 200 wide gives Left = (600 - 200) / 2 = 200.
                    daqAlertClean.Top = (Me.Height - daqAlertClean.Height) / 2
                    daqAlertClean.Left = (Me.Width - daqAlertClean.Width) / 2
                    daqAlertClean.Visible = True
                    ' The start and lock flags are cleared both when the probe leaves MEASURE1 and
                    ' when it comes back to it. A later PROBE INSERTED can then ask again about
                    ' FCO or about starting an analysis.
                    pr_startFCOChecked = False
                    pr_startAnalysisChecked = False
                    pr_startAnalysisLocked = False
                    pr_lockProbeCalibration = False
                    pr_startFCOLocked = False
                End If
            Else
                ' When the previous position was not MEASURE1, the fresh position is still stored
                ' every time. The flags are reset only when the probe has just arrived in
                ' MEASURE1.
                pr_probePosition = pr_daqDevice.GetParameter("PROBEPOSITION", False)
                If pr_probePosition = "MEASURE1" Then
                    pr_startFCOChecked = False
                    pr_startAnalysisChecked = False
                    pr_startAnalysisLocked = False
                    pr_lockProbeCalibration = False
                    pr_startFCOLocked = False
                End If
            End If
            ' While daqAlertMessage is in progress-wait mode, UPGRADEPROGRESS drives its progress
            ' value on each response.
            If daqAlertMessage.ProgressWait Then
                daqAlertMessage.ProgressValue = pr_daqDevice.GetParameter("UPGRADEPROGRESS", False)
            End If
            ' A positive ANALYSISID enables the graphic, notes and report buttons. Without an
            ' analysis, only the graphic button may stay enabled, and only when dhcGraphic has
            ' both sample types and their parameters loaded.
            If pr_daqDevice.GetParameter("ANALYSISID", False) > 0 Then
                rbGraphicSet.Enabled = True
                rbNotes.Enabled = True
                rbReport.Enabled = True
            Else
                If dhcGraphic.SampleTypes Is Nothing OrElse dhcGraphic.SampleTypeParameters Is Nothing Then
                    rbGraphicSet.Enabled = False
                    rbNotes.Enabled = False
                    rbReport.Enabled = False
                Else
                    rbGraphicSet.Enabled = True
                    rbNotes.Enabled = False
                    rbReport.Enabled = False
                End If
            End If
            ' The testdata status starts as the probe position, with MEASURE1 shortened to M1. The
            ' step and state branches below may overwrite it with a more specific code.
            If Not testdata Is Nothing Then
                testdata.Status = pr_probePosition
                If pr_probePosition = "MEASURE1" Then
                    testdata.Status = "M1"
                End If
            End If
            ' The model is stored in pr_deviceModel for use outside this method. The upgrade
            ' button is visible only for the three i-series models listed.
            Dim m As String = pr_daqDevice.GetParameter("DEVICEMODEL", False)
            Me.pr_deviceModel = m
            Select Case m
                Case "iLIFE", "iDRY", "iBATH"
                    rbUpgrade.Visible = True
                Case Else
                    rbUpgrade.Visible = False
            End Select

            ' ip is the running procedure name. For the analysis procedures listed below, the
            ' status label appends ANALYSISDESCRIPTION to DEVICESTATUS, giving for example
            ' "WORKING - sample A".
            Dim ip As String = pr_daqDevice.GetParameter("PROCEDURENAME", False)

            Dim s1 As Object = pr_daqDevice.GetParameter("DEVICESTATUS", False)
            ' DRY models never get the standby button or the level icons. Only these models show
            ' the LIGHTFAIL icon, which follows the flag on each response.
            If m = "DRY" OrElse m = "iDRY" Then
                rbStandBy.Visible = False
                pbLevelOn.Visible = False
                pbLevelOff.Visible = False
                If pr_daqDevice.GetParameter("LIGHTFAIL", False) Then
                    pbLightFail.Visible = True
                Else
                    pbLightFail.Visible = False
                End If
            End If
            ' pr_upgrading remembers that an earlier response had procedure status SENDING
            ' UPGRADE. The first response with any other status clears the flag and sends UNLOCK
            ' once, so the unlock is not repeated on later responses.
            Dim prs As String = pr_daqDevice.GetParameter("PROCEDURESTATUS", False)
            If prs = "SENDING UPGRADE" Then
                pr_upgrading = True
            ElseIf pr_upgrading Then
                pr_upgrading = False
                prs_sendControlCommand(m, "UNLOCK", 0, 1)
            End If

            ' Uploads run as a chain driven by the end of UPLOADING. Each time the procedure
            ' status leaves UPLOADING, pr_fileUploading names the file just sent, and the next one
            ' is started after its UPLOADPATH is set: CERTXT, then CERPDF, PRYPDF and LIQPDF.
            ' Setting pr_uploading back to True lets the next end of UPLOADING move the chain on.
            ' After LIQPDF, or for any other name, the dialog is hidden, the name is cleared and
            ' UNLOCK is sent.
            If prs = "UPLOADING" Then
                pr_uploading = True
            ElseIf pr_uploading Then
                pr_uploading = False
                Select Case pr_fileUploading
                    Case "CERTXT"
                        pr_fileUploading = "CERPDF"
                        ' The certificate file name joins pr_dataTempCalDrive, a fixed prefix and
                        ' the first element of pr_dataTempCalUpdate.
                        pr_daqDevice.SetParameter("UPLOADPATH", pr_dataTempCalDrive & "Certification_N_" & pr_dataTempCalUpdate(0) & ".pdf")
                        pr_daqDevice.Write("CERPDF")
                        pr_uploading = True
                    Case "CERPDF"
                        pr_fileUploading = "PRYPDF"
                        pr_daqDevice.SetParameter("UPLOADPATH", pr_dataTempCalDrive & "termometercertification.pdf")
                        pr_daqDevice.Write("PRYPDF")
                        pr_uploading = True
                    Case "PRYPDF"
                        pr_fileUploading = "LIQPDF"
                        pr_daqDevice.SetParameter("UPLOADPATH", pr_dataTempCalDrive & "liquidcertification.pdf")
                        pr_daqDevice.Write("LIQPDF")
                        pr_uploading = True
                    Case "LIQPDF"
                        prs_hideDialog(daqAlertMessage)
                        pr_fileUploading = ""
                        prs_sendControlCommand(m, "UNLOCK", 0, 1)
                    Case Else
                        prs_hideDialog(daqAlertMessage)
                        pr_fileUploading = ""
                        prs_sendControlCommand(m, "UNLOCK", 0, 1)
                End Select
            End If

            ' Without DEVICESTATUS the status label is emptied. Otherwise a WAITING status turns
            ' the command status caption red, and every other status turns it lime.
            If Not s1 Is Nothing Then
                If ip > "" Then
                    Select Case ip
                        Case "MCL", "MCO", "SAT", "MCC", "IST", "FST", "ANALYSIS"
                            rlDeviceStatus.Text = s1 + " - " + pr_daqDevice.GetParameter("ANALYSISDESCRIPTION", False)
                        Case Else
                            rlDeviceStatus.Text = s1
                    End Select
                Else
                    rlDeviceStatus.Text = s1
                End If
                Select Case s1
                    Case "WAITING"
                        rlCommandStatusL.ForeColor = Color.Red
                    Case Else
                        rlCommandStatusL.ForeColor = Color.Lime
                End Select
            Else
                rlDeviceStatus.Text = ""
            End If
            ' DEVICESTATUSSTEP feeds the step label. MCORUNNING is worded by procedure: MCC and
            ' FST have their own texts and every other procedure gets the MCO text. testdata then
            ' gets the procedure code while the probe is in MEASURE1, and PA while it is
            ' elsewhere. Other known codes are turned into readable captions, and unknown codes
            ' are shown as received.
            Dim s As Object = pr_daqDevice.GetParameter("DEVICESTATUSSTEP", False)

            If Not s Is Nothing Then
                'Stato di ciclo acceso
                If s <> "MINICONTACT LONG ANALIZING" Then
                    If s = "MCORUNNING" Then
                        If ip = "MCC" Then
                            rlStatusStep.Text = My.Resources.PI_MCCRUNNING
                            If Not testdata Is Nothing Then
                                If pr_probePosition = "MEASURE1" Then
                                    testdata.Status = "MCC"
                                Else
                                    testdata.Status = "PA"
                                End If
                            End If
                        ElseIf ip = "FST" Then
                            rlStatusStep.Text = My.Resources.PI_WURDING
                            If Not testdata Is Nothing Then
                                If pr_probePosition = "MEASURE1" Then
                                    testdata.Status = "FST"
                                Else
                                    testdata.Status = "PA"
                                End If
                            End If
                        Else
                            rlStatusStep.Text = My.Resources.PI_MCORUNNING
                            If Not testdata Is Nothing Then
                                If pr_probePosition = "MEASURE1" Then
                                    testdata.Status = "MCO"
                                Else
                                    testdata.Status = "PA"
                                End If
                            End If
                        End If
                    Else
                        Select Case s
                            Case "MINICONTACT LONG STARTED"
                                rlStatusStep.Text = s
                            Case "MINICONTACT LONG ANALIZING"
                                rlStatusStep.Text = s
                            Case "FCORUNNING"
                                rlStatusStep.Text = "FCO RUNNING"
                            Case "FCOWAITING"
                                rlStatusStep.Text = "FCO WAITING"
                            Case "MCORUNNING"
                                rlStatusStep.Text = "MCO RUNNING"
                            Case "SATUPNOMEM"
                                rlStatusStep.Text = "SAT UP NO MEMORY"
                            Case "SATDOWNMEM"
                                rlStatusStep.Text = "SAT DOWN MEMORY"
                            Case "SATWAITING"
                                rlStatusStep.Text = "SAT WAITING"
                            Case "SATMCO"
                                rlStatusStep.Text = "SAT MCO"
                            Case "SATUPMEM"
                                rlStatusStep.Text = "SAT UP MEMORY"
                            Case "CALRUNNING"
                                rlStatusStep.Text = "CAL RUNNING"
                            Case "LAVRUNNING"
                                rlStatusStep.Text = "LAV RUNNING"
                            Case Else
                                ' An empty step leaves the label alone while it still shows the
                                ' "type: description" summary written when an analysis ends. That
                                ' summary therefore stays until the device reports a real step.
                                If s = "" AndAlso rlStatusStep.Text = pr_daqDevice.GetParameter("ANALYSISTYPE", False) + ": " + pr_daqDevice.GetParameter("ANALYSISDESCRIPTION", False) Then
                                    'se non sono in stato attivo non modifico il testo
                                Else
                                    rlStatusStep.Text = s
                                End If
                        End Select
                    End If
                End If
            Else
                'se non sono in stato attivo non modifico il testo
                If rlStatusStep.Text <> pr_daqDevice.GetParameter("ANALYSISTYPE", False) + ": " + pr_daqDevice.GetParameter("ANALYSISDESCRIPTION", False) Then
                    ' With no step value at all, the label is emptied, unless it holds that same
                    ' end-of-analysis summary.
                    rlStatusStep.Text = ""
                End If
            End If
            ' The dispenser checkbox follows DISPENSERENABLED on every response. rcbDosatore2 is
            ' copied from it and recoloured only when the two differ: lime green when enabled, red
            ' when disabled.
            rcbDispenser.IsChecked = pr_daqDevice.GetParameter("DISPENSERENABLED", False)
            If rcbDispenser.IsChecked <> rcbDosatore2.IsChecked Then
                rcbDosatore2.IsChecked = rcbDispenser.IsChecked
                If rcbDispenser.IsChecked Then
                    rcbDosatore2.ForeColor = Color.LimeGreen
                Else
                    rcbDosatore2.ForeColor = Color.Red
                End If
            End If

            ' For DRY models the temporary setpoint follows a sample that is much hotter than the
            ' working temperature. A missing TEMPORARYTEMPERATURE or WORKINGTEMPERATURE is read as
            ' 8888, so it lands in the "not set" range of the tests below.
            If m = "iDRY" Or m = "DRY" Then
                Dim temp As Decimal
                Dim work As Decimal
                Dim nottemp As Boolean
                Dim sampleTemp As Decimal

                k = pr_daqDevice.GetParameter("TEMPORARYTEMPERATURE", True)
                If k Is Nothing Then
                    temp = 8888
                Else
                    temp = CDec(k)
                End If
                ' nottemp starts True when a real temporary setpoint (100 or less) is present.
                ' True means that setpoint is cancelled at the end of this block, unless the
                ' hot-sample check clears the flag. A value above 100, including 8888, means no
                ' temporary setpoint is active.
                If temp > 100 Then
                    nottemp = False
                Else
                    nottemp = True
                End If

                k = pr_daqDevice.GetParameter("WORKINGTEMPERATURE", False)
                If k Is Nothing Then
                    work = 8888
                Else
                    work = CDec(k)
                End If
                'Verifichiamo se siamo in una condizione di parcheggio temporaneo
                If s <> "SATUPNOMEM" And s <> "SATDOWNMEM" And s <> "SATWAITING" _
                    And s <> "SATMCO" And s <> "SATUPMEM" And work <> 8888 _
                    And (pr_probePosition = "MEASURE1" Or pr_probePosition = "MEASURE2") Then

                    'Qui ci troviamo in un condizione che mi permette di controllare il parcheggio
                    'Verifichiamo se siamo in condizione di reinizializzazione dell'analisi temporanea
                    k = pr_daqDevice.GetParameter("SAMPLETEMPERATURE", False)
                    ' This check runs only outside the SAT steps, with a known working temperature
                    ' and with the probe in MEASURE1 or MEASURE2. A missing SAMPLETEMPERATURE
                    ' skips it, and nottemp keeps its value.
                    If Not k Is Nothing Then
                        sampleTemp = CDec(k)
                        ' Example with working 20 and sample 50, which is 30 above. With no
                        ' setpoint (8888), a temporary of Int(50 - 25) = 25 is written with
                        ' SET&TMP. On the next response temp is 25, and 50 - 25 = 25 is not above
                        ' 28, so nothing is rewritten, but nottemp is cleared and the setpoint
                        ' stays. At sample 45, only 25 above working, nottemp stays True and the
                        ' setpoint is cancelled.
                        If sampleTemp - work > 28 Then
                            If (Not nottemp OrElse (sampleTemp - temp) > 28) Then
                                pr_daqDevice.SetParameter("TEMPORARYTEMPERATURE", Int(sampleTemp - 25), True)
                                pr_daqDevice.Write("SET&TMP")
                            End If
                            nottemp = False
                        End If
                    End If
                End If
                ' Cancelling stores 8888 as the temporary value. When the working temperature is
                ' known it is stored again, and one SET&TMP sends both. When the working
                ' temperature is unknown, no SET&TMP is written here.
                If nottemp Then
                    pr_daqDevice.SetParameter("TEMPORARYTEMPERATURE", 8888, True)
                    If work <> 8888 Then
                        pr_daqDevice.SetParameter("WORKINGTEMPERATURE", work, True)
                        pr_daqDevice.Write("SET&TMP")
                    End If
                End If
            End If

            'Posso mantenere lo status provvisorio su on oppure su off, è stato impostato in precedenza
            If o = "PWR ON" Or o = "OFF" Or o = "PWR ON SYNCRONIZING" Then
                'Entriamo in questa sezione quando lo status è PWR ON o acceso oppure OFF è spento 
                'In questa sezione mettiamo le cose che fanno parte dell'inizializzazione dell'analisi, abbiamo stati e parametri con valori di default 
                t = False
                ' The texts PWR ON, OFF and PWR ON SYNCRONIZING reset the panel. All readings show
                ' 8888, probe life is disabled, the cooler icons and the heater-on icon are
                ' hidden, and the start-up progress bar moves on.
                rlSampleTemperature.ForeColor = Color.Black
                rpbProgress.Visible = True
                ' i-series models move the bar one step every four responses and other models
                ' every two. After 12 responses the bar reads 3 on an i-series model and 6 on the
                ' others. Counting stops once the bar reaches 9. The first full packet then sets
                ' it to 10.
                If (m = "iDRY" OrElse m = "iLIFE" OrElse m = "iBATH") Then
                    If rpbProgress.Value1 < 9 Then
                        pr_progressCount = pr_progressCount + 1
                        If pr_progressCount \ 4 < rpbProgress.Maximum Then
                            rpbProgress.Value1 = pr_progressCount \ 4
                        End If
                    End If
                Else
                    If rpbProgress.Value1 < 9 Then
                        pr_progressCount = pr_progressCount + 1
                        If pr_progressCount \ 2 < rpbProgress.Maximum Then
                            rpbProgress.Value1 = pr_progressCount \ 2
                        End If
                    End If
                End If
                ' The response text becomes the command status here. In the other branch this
                ' label is read before it is overwritten, and that is how the first packet after
                ' power-on is recognised.
                rlCommandStatus.Text = o
                rlBathTemperature.Text = "8888"
                rlSampleConductivity.Text = "8888"
                rlSampleTemperature.Text = "8888"
                rpbProbeLife.Enabled = False
                pbCoolerOff.Visible = False
                pbCoolerOn.Visible = False
                pbHeaterOn.Visible = False
                pbHeaterOff.Visible = True
                ' The empty Then branch leaves DRY models without level icons. Every other model
                ' shows the level-off icon while powering.
                If m = "DRY" OrElse m = "iDRY" Then
                Else
                    pbLevelOn.Visible = False
                    pbLevelOff.Visible = True
                End If
                If m > "" Then
                    If m = "iDRY" OrElse m = "iLIFE" OrElse m = "iBATH" Then
                        pr_daqDevice.SetParameter("APPPATH", Path.GetDirectoryName(Application.ExecutablePath))
                    End If
                    ' The title joins DeviceName, the model, the i-series version if there is one,
                    ' and the firmware version and revision, followed by " ON " and pr_title.
                    ' Firmware is included only when both parts are numeric and the version is
                    ' above zero. Version 2 with revision 7 adds "FW 2.7".
                    Dim version As Object = pr_daqDevice.GetParameter("VERSION", False)
                    Dim revision As Object = pr_daqDevice.GetParameter("REVISION", False)
                    iseriesver = pr_daqDevice.GetParameter("ISERIESVER", False)
                    If iseriesver > "" Then
                        If Not version Is Nothing AndAlso Not revision Is Nothing AndAlso IsNumeric(version) AndAlso IsNumeric(revision) AndAlso CInt(version) > 0 Then
                            Me.Text = DeviceName & " (" & m & " Ver. " & iseriesver & " FW " & version & "." & revision & ")" & " ON " & pr_title
                        Else
                            Me.Text = DeviceName & " (" & m & " Ver. " & iseriesver & ")" & " ON " & pr_title
                        End If
                        ' The upgrade alert is shown only when upgrade alerts are on and the
                        ' version is at least 4.0.0 and, without its dots ("4.3.5" becomes 435),
                        ' below the latest number from RabInfo.
                        If pr_iseriesUpgradeAlert AndAlso TeltaVan.Devices.Data.daDAQConfiguration.VersionAtLeast(iseriesver, "4.0.0") AndAlso CInt(iseriesver.Replace(".", "")) < RabInfo.GetISeries4LastVersion() Then
                            daqAlertMessage.AlertInterval = 15000
                            daqAlertMessage.AlertEnabled = True
                            daqAlertMessage.OnlyWait = False
                            daqAlertMessage.YesNo = False
                            daqAlertMessage.Message = My.Resources.MB_NeedUpgrade & " " & m
                            daqAlertMessage.Action = "UPGRADE"
                            prs_showDialog(daqAlertMessage)
                        End If
                    Else
                        If Not version Is Nothing AndAlso Not revision Is Nothing AndAlso IsNumeric(version) AndAlso IsNumeric(revision) AndAlso CInt(version) > 0 Then
                            Me.Text = DeviceName & " (" & m & " FW " & version & "." & revision & ")" & " ON " & pr_title
                        Else
                            Me.Text = DeviceName & " (" & m & ")" & " ON " & pr_title
                        End If
                    End If
                    ' "Alfa 2012 WIS" shows the battery panel instead of the bath panel. Bath and
                    ' iBATH hide every probe, sample, report, export and counter control and the
                    ' graphic. DRY models show the bath temperature under their own panel caption.
                    If m = "Alfa 2012 WIS" Then
                        rpBath.Visible = False
                        rpBattery.Visible = True
                    Else
                        rpBath.Visible = True
                        rpBattery.Visible = False
                        If m = "Bath" OrElse m = "iBATH" Then
                            rcbDispenser.Visible = False
                            rcbStabilabSimulation.Visible = False
                            rcbISTCDissolution.Visible = False
                            rpProbe.Visible = False
                            rpSample.Visible = False
                            rpReports.Visible = False
                            rbReadAnalysis.Visible = False
                            rcbCSVON.Visible = False
                            rcbExportON.Visible = False
                            rbCounterReset.Visible = False
                            rbChangeRepPar.Visible = False
                            rpProbe.Enabled = False
                            rpSample.Enabled = False
                            dagGraphic.Visible = False
                            rbGraphicPanel.Enabled = False
                            rbStartStopClean.Enabled = False
                            ' The bath panel is moved into the sample panel's place and stretched
                            ' down to the bottom of the probe panel. prs_resizeBathDevice then
                            ' gets the new size scaled by the form: a panel widened from 300 to
                            ' 450 on a 900-wide form passes 450 × 900 / 300 = 1350. The Top test
                            ' stops this from running again on later responses.
                            If rpBath.Top <> rpSample.Top Then
                                Dim w As Integer = rpBath.Width
                                Dim h As Integer = rpBath.Height

                                rpBath.Top = rpSample.Top
                                rpBath.Left = rpSample.Left
                                rpBath.Width = rpSample.Width
                                rpBath.Height = rpProbe.Top - rpSample.Top + rpProbe.Height
                                Me.prs_resizeBathDevice((rpBath.Width * Me.Width) / w, (rpBath.Height * Me.Height) / h)
                                prs_bathDeviceSetResize()
                            End If
                        ElseIf m = "DRY" OrElse m = "iDRY" Then
                            rlBathTemperature.Visible = True
                            rlBathUdm.Visible = True
                            rpBath.Text = My.Resources.DRY_rpBathText
                        End If
                    End If
                End If
            Else
                ' Any other response text means the device is running. The Bath and DRY layout is
                ' applied again here, so it holds even when this panel never received a power-on
                ' text.
                rpbProbeLife.Enabled = True
                If m = "Bath" OrElse m = "iBATH" Then
                    rcbDispenser.Visible = False
                    rcbStabilabSimulation.Visible = False
                    rcbISTCDissolution.Visible = False
                    rpProbe.Visible = False
                    rpSample.Visible = False
                    rpProbe.Enabled = False
                    rpSample.Enabled = False
                    rpReports.Visible = False
                    rbReadAnalysis.Visible = False
                    rcbCSVON.Visible = False
                    rcbExportON.Visible = False
                    rbCounterReset.Visible = False
                    rbChangeRepPar.Visible = False
                    dagGraphic.Visible = False
                    rbGraphicPanel.Enabled = False
                    rbStartStopClean.Enabled = False
                ElseIf m = "DRY" OrElse m = "iDRY" Then
                    rlBathTemperature.Visible = True
                    rlBathUdm.Visible = True
                    rpBath.Text = My.Resources.DRY_rpBathText
                End If
                'Da questo IF in poi sono tutte impostazioni di router stabili , non c è bsiogno di azzerare o inizializzare nulla simile
                'In questa sezione mettiamo le cose che riguardano lo status dell'analisi
                If s1 = "STANDBY" Or s1 = "DEFROST" Then
                    ' STANDBY and DEFROST disable the scale buttons and grey both readings. A
                    ' running calibration does the same, and it also sets pr_workTempTriggered
                    ' when a working-temperature reset is pending. The original working
                    ' temperature can then be restored once the device is idle.
                    rbScaleUp.Enabled = False
                    rbScaleDown.Enabled = False
                    rlSampleConductivity.ForeColor = Color.FromArgb(64, 64, 64)
                    rlSampleTemperature.ForeColor = Color.FromArgb(64, 64, 64)
                    If Not testdata Is Nothing Then
                        testdata.Status = "SY"
                    End If
                ElseIf (Not s Is Nothing AndAlso s = "CALRUNNING") Then
                    rbScaleUp.Enabled = False
                    rbScaleDown.Enabled = False
                    rlSampleConductivity.ForeColor = Color.FromArgb(64, 64, 64)
                    rlSampleTemperature.ForeColor = Color.FromArgb(64, 64, 64)
                    If pr_workTempReset Then
                        pr_workTempTriggered = True
                    End If
                    If Not testdata Is Nothing Then
                        testdata.Status = "CA"
                    End If
                Else
                    ' In any other state the scale buttons are enabled and conductivity turns
                    ' cyan. With the probe away from MEASURE1, testdata reports PA.
                    rbScaleUp.Enabled = True
                    rbScaleDown.Enabled = True
                    rlSampleConductivity.ForeColor = Color.Cyan
                    If Not testdata Is Nothing Then
                        If pr_probePosition <> "MEASURE1" Then
                            testdata.Status = "PA"
                        End If
                    End If
                End If

                ' rlCommandStatus still holds the previous response at this point, because it is
                ' overwritten only after this If. A previous PWR ON text therefore marks the first
                ' packet after power-on, which carries all units and values, and the one-time
                ' setup below runs on it.
                If rlCommandStatus.Text = "PWR ON" OrElse rlCommandStatus.Text = "PWR ON SYNCRONIZING" Then 'So di non essere mai stato acceso o stato energetico  forzatamente nullo
                    'Siamo all'arrivo del primo pacchetto con definite tutte le unità di misura e le variabili 
                    'e quindi sicuramente il pacchetto è completo e adesso posso rinfrescare il pannello base con le giuste coordinate 
                    daqAlertMessage.OnlyWait = False
                    prs_hideDialog(daqAlertMessage)
                    pr_alertWaiting = False
                    rlTimeWaited.Visible = False
                    ' pr_startMeasure is cleared here and in the idle branches, so a new analysis
                    ' takes its reference measure from its own samples.
                    pr_startMeasure = Nothing
                    rlPrecipitationL.Visible = False
                    rlPrecipitation.Visible = False
                    rlPrecipitation4L.Visible = False
                    rlPrecipitation4.Visible = False
                    rlPrecipitation24L.Visible = False
                    rlPrecipitation24.Visible = False
                    rlPrecipitationINFL.Visible = False
                    rlPrecipitationINF.Visible = False
                    t = False
                    rlSampleTemperature.ForeColor = Color.Black
                    ' The bar is pushed to 10, then hidden once this setup is finished.
                    rpbProgress.Value1 = 10
                    Dim serial As String
                    serial = pr_daqDevice.GetParameter("SERIAL", False)
                    Dim version As Object = pr_daqDevice.GetParameter("VERSION", False)
                    Dim revision As Object = pr_daqDevice.GetParameter("REVISION", False)
                    iseriesver = pr_daqDevice.GetParameter("ISERIESVER", False)

                    If iseriesver > "" Then
                        ' Unlike the power-on branch, firmware here needs only numeric parts, with
                        ' no above-zero test. With no i-series version and an unreadable firmware,
                        ' the title keeps its earlier text.
                        If Not version Is Nothing AndAlso Not revision Is Nothing AndAlso IsNumeric(version) AndAlso IsNumeric(revision) Then
                            Me.Text = DeviceName & " (" & m & " Ver. " & iseriesver & " FW " & version & "." & revision & ")" & " ON " & pr_title
                        Else
                            Me.Text = DeviceName & " (" & m & " Ver. " & iseriesver & ")" & " ON " & pr_title
                        End If
                    Else
                        If Not version Is Nothing AndAlso Not revision Is Nothing AndAlso IsNumeric(version) AndAlso IsNumeric(revision) Then
                            Me.Text = DeviceName & " (" & m & " FW " & version & "." & revision & ")" & " ON " & pr_title
                        End If
                    End If
                    ' info goes out with OnON. It starts with empty probe values and is filled
                    ' only for non-Bath models that report a cell serial.
                    Dim info As New DA.Services.Interfaces.daDeviceData
                    info.ProbeDate = Nothing
                    info.ProbeCalibrationValidity = False
                    info.ProbeCalibrationDate = Nothing
                    info.ProbeCalibrationEnd = Nothing
                    info.ProbeLife = 0
                    info.ProbeMCLCount = 0
                    info.ProbeMCOCount = 0
                    info.ProbeSATCount = 0
                    info.DeviceMCLCount = 0
                    info.DeviceMCOCount = 0
                    info.DeviceSATCount = 0
                    info.ProbeSerial = ""
                    ' The database is opened and closed around each call. A positive id from
                    ' CheckTruncatedAnalysis marks an analysis for this serial that was
                    ' interrupted.
                    Dim mclid As Integer = 0
                    Dim dbPath As String = SharedFunctions.GetDBPath()
                    If pr_dbFunc.OpenDB(dbPath, "", "", "", "") Then
                        mclid = pr_dbFunc.CheckTruncatedAnalysis(serial, CO_MCL_STOP_WAIT)
                        pr_dbFunc.CloseDB()
                    End If
                    ' With the probe in MEASURE1 or MEASURE2, the user is asked whether to
                    ' continue, and the id rides in the dialog action as MCLCONTINUE_<id>. With
                    ' the probe elsewhere, the interrupted analysis is reset in the database and
                    ' nothing is asked.
                    If mclid > 0 Then
                        'Procedura interrotta , deve stare in attesa 
                        If pr_daqDevice.GetParameter("PROBEPOSITION", False) = "MEASURE1" Or pr_daqDevice.GetParameter("PROBEPOSITION", False) = "MEASURE2" Then
                            daqAlertMessage.BeepCount = 3
                            daqAlertMessage.AlertInterval = 5000
                            daqAlertMessage.AlertEnabled = True
                            daqAlertMessage.OnlyWait = False
                            daqAlertMessage.YesNo = True
                            daqAlertMessage.Message = My.Resources.ALRT_MCLINTERRUPT
                            daqAlertMessage.Action = "MCLCONTINUE_" & CStr(mclid)
                            prs_showDialog(daqAlertMessage)
                            daqAlertMessage.PlayBeep()
                        Else
                            If pr_dbFunc.OpenDB(dbPath, "", "", "", "") Then
                                pr_dbFunc.ResetTruncatedAnalysis(mclid)
                                pr_dbFunc.CloseDB()
                            End If
                        End If
                    End If
                    If m <> "Bath" AndAlso m <> "iBATH" Then
                        If pr_daqDevice.GetParameter("CELLSERIAL", False) > "" Then
                            ' CELLSERIAL is parsed as hexadecimal, so "1A" gives 26.
                            info.ProbeSerial = Convert.ToInt32(CStr(pr_daqDevice.GetParameter("CELLSERIAL", False)), 16)
                            ' Probe life and dates are filled only when CELLLIFEPERC is numeric
                            ' and CELLSTARTDATETIME is a date. iLIFE and iDRY with i-series
                            ' version 4.3.5 or later report remaining life in ISERIESLIFE. Others
                            ' report a used percentage, so 30 becomes 100 - 30 = 70.
                            If IsNumeric(pr_daqDevice.GetParameter("CELLLIFEPERC", False)) AndAlso IsDate(pr_daqDevice.GetParameter("CELLSTARTDATETIME", False)) Then
                                If (pr_daqDevice.GetParameter("DEVICEMODEL", False) = "iLIFE" OrElse pr_daqDevice.GetParameter("DEVICEMODEL", False) = "iDRY") AndAlso TeltaVan.Devices.Data.daDAQConfiguration.VersionAtLeast(pr_daqDevice.GetParameter("ISERIESVER", False), "4.3.5") Then
                                    info.ProbeLife = pr_daqDevice.GetParameter("ISERIESLIFE", False)
                                Else
                                    info.ProbeLife = 100 - pr_daqDevice.GetParameter("CELLLIFEPERC", False)
                                End If
                                info.ProbeDate = pr_daqDevice.GetParameter("CELLSTARTDATETIME", False)
                                ' A missing PROBECALIBRATIONOK counts as invalid. The calibration
                                ' date is kept only when it exists and its yyyyMMdd text sorts
                                ' after the cut-off. Either GoTo skips the assignment and goes
                                ' straight on to the end-time check.
                                k = pr_daqDevice.GetParameter("PROBECALIBRATIONOK", False)
                                If k Is Nothing Then
                                    info.ProbeCalibrationValidity = False
                                Else
                                    info.ProbeCalibrationValidity = CBool(k)
                                End If
                                k = pr_daqDevice.GetParameter("PROBECALIBRATIONDATETIME", False)
                                If k Is Nothing Then
                                    GoTo SUCCESSIVO
                                End If
                                If Format(k, "yyyyMMdd") <= "20010101" Then
                                    GoTo SUCCESSIVO
                                Else
                                    info.ProbeCalibrationDate = k
                                End If
SUCCESSIVO:
                                ' The calibration end time is kept only when it exists and is
                                ' later than the fixed cut-off date in the code.
                                k = pr_daqDevice.GetParameter("PROBECALIBRATIONENDTIME", False)
                                If Not k Is Nothing AndAlso k > #01/01/2009# Then
                                    info.ProbeCalibrationEnd = k
                                End If
                            End If
                            ' Probe and device analysis counters are copied as reported. The SAT
                            ' counters are left at 0 for "Alfa 2012 WIS".
                            info.ProbeMCLCount = pr_daqDevice.GetParameter("PROBEMCLANALYSISNUMBER", False)
                            info.ProbeMCOCount = pr_daqDevice.GetParameter("PROBEMCOANALYSISNUMBER", False)
                            info.DeviceMCLCount = pr_daqDevice.GetParameter("DEVICEMCLANALYSISNUMBER", False)
                            info.DeviceMCOCount = pr_daqDevice.GetParameter("DEVICEMCOANALYSISNUMBER", False)
                            If m <> "Alfa 2012 WIS" Then
                                info.ProbeSATCount = pr_daqDevice.GetParameter("PROBESATANALYSISNUMBER", False)
                                info.DeviceSATCount = pr_daqDevice.GetParameter("DEVICESATANALYSISNUMBER", False)
                            End If
                        End If
                    End If
                    ' iLIFE and iDRY receive control code 8, as UNLOCK when pr_istcenabled is on
                    ' and as LOCKWD when it is off.
                    If m = "iLIFE" OrElse m = "iDRY" Then
                        If pr_istcenabled Then
                            prs_sendControlCommand(m, "UNLOCK", 8, 0)
                        Else
                            prs_sendControlCommand(m, "LOCKWD", 8, 0)
                        End If
                    End If
                    ' OnON hands the IP, serial, model, the title just built and the probe data to
                    ' its listeners.
                    RaiseEvent OnON(pr_ip, serial, m, Me.Text, info)
                    ' An automatic start is reported only once. The flag is cleared before the
                    ' notice goes out, and the notice shows the serial converted from hexadecimal.
                    If pr_panelAutomaticStart Then
                        pr_panelAutomaticStart = False
                        prs_sendNotify("ValdaVo device started", m & " " & Convert.ToInt32(serial, 16) & " on " & pr_ip & " started automatically")
                    End If
                    ' A temperature-certified serial gets the certification background for the
                    ' current year, chosen by the year's offset from the base year in the code.
                    ' Offsets 0 to 14 have an image. Any other offset, and any uncertified device,
                    ' gets no background.
                    If (IsTempCertified(serial)) Then
                        Dim acceptYear As Integer = (DateTime.Today.Year - 2016)

                        Select Case (acceptYear)
                            Case 0
                                rpStatus.BackgroundImage = My.Resources.sfondo_certificazione_ISO_2016
                            Case 1
                                rpStatus.BackgroundImage = My.Resources.sfondo_certificazione_ISO_2017
                            Case 2
                                rpStatus.BackgroundImage = My.Resources.sfondo_certificazione_ISO_2018
                            Case 3
                                rpStatus.BackgroundImage = My.Resources.sfondo_certificazione_ISO_2019
                            Case 4
                                rpStatus.BackgroundImage = My.Resources.sfondo_certificazione_ISO_2020
                            Case 5
                                rpStatus.BackgroundImage = My.Resources.sfondo_certificazione_ISO_2021
                            Case 6
                                rpStatus.BackgroundImage = My.Resources.sfondo_certificazione_ISO_2022
                            Case 7
                                rpStatus.BackgroundImage = My.Resources.sfondo_certificazione_ISO_2023
                            Case 8
                                rpStatus.BackgroundImage = My.Resources.sfondo_certificazione_ISO_2024
                            Case 9
                                rpStatus.BackgroundImage = My.Resources.sfondo_certificazione_ISO_2025
                            Case 10
                                rpStatus.BackgroundImage = My.Resources.sfondo_certificazione_ISO_2026
                            Case 11
                                rpStatus.BackgroundImage = My.Resources.sfondo_certificazione_ISO_2027
                            Case 12
                                rpStatus.BackgroundImage = My.Resources.sfondo_certificazione_ISO_2028
                            Case 13
                                rpStatus.BackgroundImage = My.Resources.sfondo_certificazione_ISO_2029
                            Case 14
                                rpStatus.BackgroundImage = My.Resources.sfondo_certificazione_ISO_2030
                            Case Else
                                rpStatus.BackgroundImage = Nothing
                        End Select
                    Else
                        rpStatus.BackgroundImage = Nothing
                    End If
                    rpbProgress.Visible = False
                ElseIf o = "READING DATA" Then
                    ' The seconds since pr_startProgress are stored as ELAPSEDTIME and shown as a
                    ' clock counted from midnight: 3725 seconds read 01:02:05.
                    Try
                        Dim sec As Integer
                        sec = DateDiff(DateInterval.Second, pr_startProgress, Now)
                        pr_daqDevice.SetParameter("ELAPSEDTIME", sec)
                        rlTimeWaited.Text = Format(DateAdd(DateInterval.Second, sec, Today), "HH:mm:ss")
                        rlTimeWaited.Visible = True
                    Catch ex As Exception
                        ' If the elapsed time cannot be computed, the clock shows ERR.
                        rlTimeWaited.Text = "ERR"
                        rlTimeWaited.Visible = True
                    End Try
                    pr_startMeasure = Nothing
                    rlPrecipitationL.Visible = False
                    rlPrecipitation.Visible = False
                    rlPrecipitation4L.Visible = False
                    rlPrecipitation4.Visible = False
                    rlPrecipitation24L.Visible = False
                    rlPrecipitation24.Visible = False
                    rlPrecipitationINFL.Visible = False
                    rlPrecipitationINF.Visible = False
                    rpbProgress.Visible = True
                    ' Each READING DATA response moves the bar one step, up to its Maximum.
                    If rpbProgress.Value1 < rpbProgress.Maximum Then
                        rpbProgress.Value1 = rpbProgress.Value1 + 1
                    End If
                ElseIf s1 = "WORKING" Then
                    ' WORKING marks a pending working-temperature reset as triggered, in the same
                    ' way as a calibration run does.
                    If pr_workTempReset Then
                        pr_workTempTriggered = True
                    End If
                    Try
                        Dim sec As Integer
                        sec = DateDiff(DateInterval.Second, pr_startProgress, Now)
                        pr_daqDevice.SetParameter("ELAPSEDTIME", sec)
                        rlTimeWaited.Text = Format(DateAdd(DateInterval.Second, sec, Today), "HH:mm:ss")
                        rlTimeWaited.Visible = True
                    Catch ex As Exception
                        ' After an ALREADY WORKING response, a failure to compute the elapsed time
                        ' hides the clock instead of showing ERR.
                        If pr_alreadyWorking Then
                            rlTimeWaited.Text = ""
                            rlTimeWaited.Visible = False
                        Else
                            rlTimeWaited.Text = "ERR"
                            rlTimeWaited.Visible = True
                        End If
                    End Try
                    t = True
                    k = pr_daqDevice.GetParameter("SAMPLECOUNTER", False)
                    ' A positive SAMPLECOUNTER during a SAT memory step or an MCO step refreshes
                    ' the analysis graphic with that counter. The bar is set to the counter when
                    ' it fits within Maximum. The precipitation labels belong to MCL only and are
                    ' hidden here.
                    If Not k Is Nothing AndAlso k > 0 AndAlso (s = "SATDOWNMEM" Or s = "SATMCO" Or s = "MCORUNNING" Or s = "SATUPMEM") Then
                        If Not testdata Is Nothing Then
                            If pr_probePosition = "MEASURE1" Then
                                Select Case s
                                    Case "SATDOWNMEM"
                                        testdata.Status = "DW"
                                    Case "SATMCO", "MCORUNNING"
                                        testdata.Status = "MC"
                                    Case "SATUPMEM"
                                        testdata.Status = "UP"
                                End Select
                            End If
                        End If
                        rlPrecipitationL.Visible = False
                        rlPrecipitation.Visible = False
                        rlPrecipitation4L.Visible = False
                        rlPrecipitation4.Visible = False
                        rlPrecipitation24L.Visible = False
                        rlPrecipitation24.Visible = False
                        rlPrecipitationINFL.Visible = False
                        rlPrecipitationINF.Visible = False
                        ' pr_satdowncounter keeps the counter reached during the SAT down phase.
                        If s = "SATDOWNMEM" Then
                            pr_satdowncounter = CInt(k)
                        End If
                        If s = "SATMCO" OrElse s = "SATDOWNMEM" OrElse s = "SATUPMEM" Then
                            ' Comparison with pr_deviceStatusStepOld spots the first response of a
                            ' new step. Entering SATMCO clears pr_startMeasure and entering
                            ' SATDOWNMEM clears pr_startMeasureSat, so each phase starts from a
                            ' fresh reference.
                            If s <> pr_deviceStatusStepOld Then
                                If s = "SATMCO" Then
                                    pr_startMeasure = Nothing
                                ElseIf s = "SATDOWNMEM" Then
                                    pr_startMeasureSat = Nothing
                                End If
                            End If
                            prs_refreshAnalysisGraphic(CInt(k), s)
                        ElseIf s = "MCORUNNING" Then
                            If pr_daqDevice.GetParameter("ANALYSISTYPE", False) = "IST" Then
                                ' For IST analyses, pr_startMeasure is refreshed from MEASURE
                                ' while fewer than 40 samples are counted, and only when it
                                ' already holds a positive value.
                                If k < 40 AndAlso pr_startMeasure > 0 Then
                                    pr_startMeasure = pr_daqDevice.GetParameter("MEASURE", False)
                                End If
                                prs_refreshAnalysisGraphic(CInt(k), s)
                            Else
                                prs_refreshAnalysisGraphic(CInt(k), s)
                            End If
                        End If
                        ' The step is saved after the refresh, so on the next response the
                        ' comparison above sees this response's step.
                        pr_deviceStatusStepOld = s

                        If k <= rpbProgress.Maximum Then
                            rpbProgress.Value1 = CInt(k)
                            rpbProgress.Visible = True
                        End If
                    Else
                        ' During the long MCL analysis, the precipitation captions are shown and
                        ' the bar shows how far the samples span. The span is the last SampleX
                        ' minus the first, with the list indexed from 1, so samples from 1 to 181
                        ' give 180.
                        If Not k Is Nothing AndAlso k > 0 AndAlso s = "MINICONTACT LONG ANALIZING" Then
                            If Not testdata Is Nothing Then
                                If pr_probePosition = "MEASURE1" Then
                                    testdata.Status = "MCL"
                                End If
                            End If
                            rlPrecipitationL.Visible = True
                            rlPrecipitation.Visible = True
                            rlPrecipitation4L.Visible = True
                            rlPrecipitation24L.Visible = True
                            rlPrecipitationINFL.Visible = True
                            Dim mclSamples As TeltaVan.Maths.daSamples = pr_daqDevice.GetParameter("ANALYSISMCLSAMPLES", False)
                            If mclSamples.Count > 0 Then
                                k = mclSamples.SampleX(mclSamples.Count) - mclSamples.SampleX(1)
                                If k <= rpbProgress.Maximum Then
                                    rpbProgress.Value1 = CInt(k)
                                    rpbProgress.Visible = True
                                End If
                                ' MCLDURATIONEND asks once whether to continue. pr_mclendshowed
                                ' blocks repeats and is cleared when the flag goes false. If the
                                ' alert is already visible it is only shown again, with its
                                ' current content kept.
                                If pr_daqDevice.GetParameter("MCLDURATIONEND", False) Then
                                    If Not pr_mclendshowed Then
                                        If daqAlertMessage.Visible Then
                                            prs_showDialog(daqAlertMessage)
                                        Else
                                            daqAlertMessage.BeepCount = 3
                                            daqAlertMessage.AlertInterval = 5000
                                            daqAlertMessage.AlertEnabled = True
                                            daqAlertMessage.OnlyWait = False
                                            daqAlertMessage.YesNo = True
                                            daqAlertMessage.Message = "ATTENTION! ANALYSIS FORECASTING INVALID. DO YOU WANT TO CONTINUE ?"
                                            daqAlertMessage.Action = "MCLEND"
                                            prs_showDialog(daqAlertMessage)
                                            daqAlertMessage.PlayBeep()
                                            pr_mclendshowed = True
                                        End If
                                    End If
                                Else
                                    pr_mclendshowed = False
                                End If
                            End If
                            ' With ten samples or fewer there is no forecast, so the forecast
                            ' labels are emptied. pr_lastMCLCount is set to -20 so that the first
                            ' count above ten forces a redraw: 11 - (-20) = 31, which is above 10.
                            If mclSamples.Count <= 10 Then

                                pr_stepStatus2Old = ""
                                'Resetto il contatore in modo da assicurarmi la nuova visualizzazione

                                pr_lastMCLCount = -20

                                'Qui non c è abbastanza storicizzazione dei campioni per fare le previsioni di precipitazione 
                                rv = Math.Abs(CDec(pr_daqDevice.GetParameter("ANALYSISPRECIPITATION", False)))
                                ' An absolute precipitation below 5 shows the low-precipitation
                                ' text instead of the raw step name.
                                If rv >= 0 AndAlso rv < 5 Then
                                    rlStatusStep.Text = My.Resources.PI_SystemMathAbsLowPrec

                                Else
                                    rlStatusStep.Text = s

                                End If

                                rlPrecipitation.Text = ""
                                rlPrecipitation4.Text = ""
                                rlPrecipitation24.Text = ""
                                rlPrecipitationINF.Text = ""
                            Else
                                ' A MEASURESCALE that contains a dot gives one decimal (###0.0). A
                                ' scale without a dot, or no scale at all, gives whole numbers.
                                scale = pr_daqDevice.GetParameter("MEASURESCALE", False)
                                If scale Is Nothing Then
                                    scale = "###0"
                                Else
                                    If InStr(scale, ".") > 0 Then
                                        scale = "###0.0"
                                    Else
                                        scale = "###0"
                                    End If
                                End If
                                Dim pre4 As Decimal
                                Dim pre24 As Decimal
                                Dim pre12 As Decimal
                                Dim preinf As Decimal

                                pre12 = pr_daqDevice.GetParameter("ANALYSISPRECIPITATION", False)
                                rv = Math.Abs(pre12)
                                rlStatusStep.Text = My.Resources.PI_SCount & CStr(mclSamples.Count) & " " & My.Resources.PI_Current & Format(rv, scale) & " µS"
                                Dim strpre4 As String
                                Dim strpre12 As String = ""
                                Dim strpre24 As String
                                Dim strpreinf As String
                                rlPrecipitation.Text = Format(pre12, scale) & " µS"
                                ' Below 5 in absolute value, only the current precipitation is
                                ' shown. Otherwise the 4, 24 and INF values are accepted as a
                                ' chain: each must be at least the value before it and still below
                                ' ANALYSISSTARTMEASURE. With start 900, current 100, then 150, 200
                                ' and 250, all three show in lime. If any link fails, all three
                                ' turn red and their Visible flips on every response, which makes
                                ' them blink.
                                If rv < 5 Then
                                    rlPrecipitation4.Text = ""
                                    rlPrecipitation24.Text = ""
                                    rlPrecipitationINF.Text = ""
                                    strpre12 = My.Resources.PI_SystemMathAbsLowPrec
                                    rlStatusStep.Text = strpre12
                                Else
                                    Dim start As Decimal
                                    start = pr_daqDevice.GetParameter("ANALYSISSTARTMEASURE", False)
                                    pre4 = pr_daqDevice.GetParameter("ANALYSISPRECIPITATION4", False)
                                    If rv <= pre4 And start > pre4 Then
                                        strpre4 = Format(pre4, scale) & " µS"
                                        rv = pre4
                                        pre24 = pr_daqDevice.GetParameter("ANALYSISPRECIPITATION24", False)
                                        If rv <= pre24 And start > pre24 Then
                                            strpre24 = Format(pre24, scale) & " µS"
                                            rv = pre24
                                            preinf = pr_daqDevice.GetParameter("ANALYSISPRECIPITATIONINF", False)
                                            If rv <= preinf And start > preinf Then
                                                strpreinf = Format(preinf, scale) & " µS"
                                                rlPrecipitation4.Text = strpre4
                                                rlPrecipitation24.Text = strpre24
                                                rlPrecipitationINF.Text = strpreinf
                                                rlPrecipitation4.ForeColor = Color.Lime
                                                rlPrecipitation24.ForeColor = Color.Lime
                                                rlPrecipitationINF.ForeColor = Color.Lime
                                                rlPrecipitation4.Visible = True
                                                rlPrecipitation24.Visible = True
                                                rlPrecipitationINF.Visible = True
                                            Else
                                                rlPrecipitation4.ForeColor = Color.Red
                                                rlPrecipitation24.ForeColor = Color.Red
                                                rlPrecipitationINF.ForeColor = Color.Red
                                                rlPrecipitation4.Visible = Not (rlPrecipitation4.Visible)
                                                rlPrecipitation24.Visible = Not (rlPrecipitation24.Visible)
                                                rlPrecipitationINF.Visible = Not (rlPrecipitationINF.Visible)
                                            End If
                                        Else
                                            rlPrecipitation4.ForeColor = Color.Red
                                            rlPrecipitation24.ForeColor = Color.Red
                                            rlPrecipitationINF.ForeColor = Color.Red
                                            rlPrecipitation4.Visible = Not (rlPrecipitation4.Visible)
                                            rlPrecipitation24.Visible = Not (rlPrecipitation24.Visible)
                                            rlPrecipitationINF.Visible = Not (rlPrecipitationINF.Visible)
                                        End If
                                    Else
                                        rlPrecipitation4.ForeColor = Color.Red
                                        rlPrecipitation24.ForeColor = Color.Red
                                        rlPrecipitationINF.ForeColor = Color.Red
                                        rlPrecipitation4.Visible = Not (rlPrecipitation4.Visible)
                                        rlPrecipitation24.Visible = Not (rlPrecipitation24.Visible)
                                        rlPrecipitationINF.Visible = Not (rlPrecipitationINF.Visible)
                                    End If
                                End If
                                ' The graphic is redrawn only after more than ten new samples
                                ' since the last redraw: at 11 samples, then at 22, then at 33.
                                If mclSamples.Count - pr_lastMCLCount > 10 Then
                                    pr_lastMCLCount = mclSamples.Count
                                    prs_graphic(True)
                                End If


                            End If
                        Else
                            ' Without samples, the testdata code follows the step name. Steps that
                            ' are not listed keep the code set earlier in this pass.
                            If Not testdata Is Nothing Then
                                Select Case s
                                    Case "SATDOWNMEM"
                                        testdata.Status = "DW"
                                    Case "SATMCO", "MCORUNNING"
                                        testdata.Status = "MC"
                                    Case "SATUPMEM"
                                        testdata.Status = "UP"
                                    Case "FCORUNNING"
                                        testdata.Status = "FC"
                                    Case "FCOWAITING"
                                        testdata.Status = "FCW"
                                    Case "SATUPNOMEM"
                                        testdata.Status = "UPN"
                                    Case "SATWAITING"
                                        testdata.Status = "SAW"
                                    Case "CALRUNNING"
                                        testdata.Status = "CA"
                                    Case "LAVRUNNING"
                                        testdata.Status = "LV"
                                End Select
                            End If
                        End If

                    End If
                Else
                    ' Idle responses (any state other than WORKING) hide the forecasts and the
                    ' bar. pr_startMeasure is kept only while the device is WAITING inside a SAT
                    ' analysis. t becomes True when the probe is in MEASURE1 or MEASURE2, so its
                    ' temperature is coloured by stability.
                    If Not testdata Is Nothing Then
                        Select Case s
                            Case "LAVRUNNING"
                                testdata.Status = "LV"
                        End Select
                    End If
                    If s1 <> "WAITING" OrElse pr_daqDevice.GetParameter("ANALYSISTYPE", False) <> "SAT" Then
                        pr_startMeasure = Nothing
                    End If
                    rlPrecipitationL.Visible = False
                    rlPrecipitation.Visible = False
                    rlPrecipitation4L.Visible = False
                    rlPrecipitation4.Visible = False
                    rlPrecipitation24L.Visible = False
                    rlPrecipitation24.Visible = False
                    rlPrecipitationINFL.Visible = False
                    rlPrecipitationINF.Visible = False
                    rpbProgress.Visible = False
                    If pr_daqDevice.GetParameter("PROBEPOSITION", False) = "MEASURE1" Or pr_daqDevice.GetParameter("PROBEPOSITION", False) = "MEASURE2" Then
                        t = True
                    Else
                        t = False
                        rlSampleTemperature.ForeColor = Color.Black
                    End If
                End If
                ' The command status is overwritten only now, after the first-packet test above
                ' has read the old text.
                rlCommandStatus.Text = o

                'Aggiornamento grafica status specializzato!
                k = pr_daqDevice.GetParameter("SAMPLETEMPERATURESTABILITY", False)
                ' A missing SAMPLETEMPERATURESTABILITY counts as unstable. The sample temperature
                ' turns dark red when t allows colouring, and any visible calibration pop-up is
                ' told that the sample is not stable.
                If k Is Nothing Then
                    If t Then rlSampleTemperature.ForeColor = Color.FromArgb(192, 0, 0)
                    If daqPopUpProbeCalibration.Visible Then daqPopUpProbeCalibration.SampleStability = False
                    If daqPopUpTemperatureCalibration.Visible Then daqPopUpTemperatureCalibration.SampleStability = False
                Else
                    If CBool(k) Then
                        If t Then rlSampleTemperature.ForeColor = Color.Lime
                        If daqPopUpProbeCalibration.Visible Then daqPopUpProbeCalibration.SampleStability = True
                        If daqPopUpTemperatureCalibration.Visible Then daqPopUpTemperatureCalibration.SampleStability = True
                    Else
                        If t Then rlSampleTemperature.ForeColor = Color.FromArgb(192, 0, 0)
                        If daqPopUpProbeCalibration.Visible Then daqPopUpProbeCalibration.SampleStability = False
                        If daqPopUpTemperatureCalibration.Visible Then daqPopUpTemperatureCalibration.SampleStability = False
                    End If
                End If
                If m = "Alfa 2012 WIS" Then
                    ' For "Alfa 2012 WIS", ROOMTEMPERATURE is shown divided by ten and sets the
                    ' battery gauge. At 34 or less the gauge is 0 in red; up to 35.5 it is 25, up
                    ' to 37 it is 50, up to 38 it is 75, and above that 100. A value of 36 shows
                    ' 3.60 and a 50 gauge.
                    ubBattery.Charged = pr_daqDevice.GetParameter("CHARGED", False)
                    ubBattery.Charging = pr_daqDevice.GetParameter("CHARGING", False)
                    k = pr_daqDevice.GetParameter("ROOMTEMPERATURE", False)
                    If k Is Nothing Then
                        rlBattery.Text = "8888"
                        ubBattery.BatteryValue = 0
                    Else
                        rlBattery.Text = Format(k / 10, "##0.00")
                        ' The recharge alert fires only when the value is 34 or less and the gauge
                        ' still reads above k/10. The gauge is then set to 0, so the alert does
                        ' not repeat. For example, with a gauge of 25 and k = 33, 25 > 3.3 and the
                        ' alert shows; on the next response 0 > 3.3 is false.
                        If k <= 34 AndAlso ubBattery.BatteryValue > k / 10 Then
                            If daqAlertMessage.Visible Then
                                prs_showDialog(daqAlertMessage)
                            Else
                                daqAlertMessage.BeepCount = 3
                                daqAlertMessage.AlertInterval = 15000
                                daqAlertMessage.AlertEnabled = True
                                daqAlertMessage.OnlyWait = False
                                daqAlertMessage.YesNo = False
                                daqAlertMessage.Message = "ATTENTION! RECHARGE THE PROBES BATTERY"
                                daqAlertMessage.Action = ""
                                prs_showDialog(daqAlertMessage)
                                daqAlertMessage.PlayBeep()
                            End If
                        End If
                        If k <= 34 Then
                            ubBattery.BatteryValue = 0
                            rlBattery.ForeColor = Color.Red
                        ElseIf k <= 35.5 Then
                            ubBattery.BatteryValue = 25
                            rlBattery.ForeColor = Color.Lime
                        ElseIf k <= 37 Then
                            ubBattery.BatteryValue = 50
                            rlBattery.ForeColor = Color.Lime
                        ElseIf k <= 38 Then
                            ubBattery.BatteryValue = 75
                            rlBattery.ForeColor = Color.Lime
                        Else
                            ubBattery.BatteryValue = 100
                            rlBattery.ForeColor = Color.Lime
                        End If
                    End If
                Else
                    ' All other models show BATHTEMPERATURE with one decimal, or 8888 when it is
                    ' missing, and copy it into testdata.
                    k = pr_daqDevice.GetParameter("BATHTEMPERATURE", False)
                    If k Is Nothing Then
                        rlBathTemperature.Text = "8888"
                    Else
                        rlBathTemperature.Text = Format(k, "##0.0")
                        If Not testdata Is Nothing Then
                            testdata.BathTemperature = CDec(k)
                        End If
                    End If
                End If

                scale = pr_daqDevice.GetParameter("MEASURESCALE", False)
                k = pr_daqDevice.GetParameter("MEASURE", False)
                If k Is Nothing Then
                    rlSampleConductivity.Text = "8888"
                Else
                    ' A missing MEASURESCALE formats the measure as 0000.
                    If scale Is Nothing Then scale = "0000"
                    'Verifichiamo se siamo in una procedura di TN che veniva gestita per 4 secondi 
                    If pr_daqDevice.GetParameter("TUNING", False) Then
                        If CInt(rlSampleConductivity.Text) = 0 Then
                            If scale = "0000.0" Then
                                rlSampleConductivity.Text = "8888.8"
                            Else
                                rlSampleConductivity.Text = "8888"
                            End If
                        Else
                            rlSampleConductivity.Text = Format(0, scale)
                        End If
                    Else
                        rlSampleConductivity.Text = Format(k, scale)
                        If Not testdata Is Nothing Then
                            testdata.SampleMeasure = CDec(k)
                        End If
                    End If
                End If
                k = pr_daqDevice.GetParameter("SAMPLETEMPERATURE", False)
                If k Is Nothing Then
                    rlSampleTemperature.Text = "8888"
                Else
                    rlSampleTemperature.Text = Format(k, "##0.00")
                    If Not testdata Is Nothing Then
                        testdata.SampleTemperature = CDec(k)
                    End If
                End If
                ' testdata is sent once per response, after the bath, measure and sample readings
                ' have been copied into it.
                If Not testdata Is Nothing Then
                    testdata.SampleSeconds = -1
                    prs_sendTestData(pr_deviceName, testdata)
                End If
                ' Whenever CORRECTIONFACTOR is present, its value is pushed into the
                ' correction-factor alert.
                k = pr_daqDevice.GetParameter("CORRECTIONFACTOR", False)
                If Not k Is Nothing Then
                    daqAlertCorrectionFactor.CorrectionFactor = CDec(k)
                End If

                ' CheckCalibration runs on every running response except during a calibration run.
                If s <> "CALRUNNING" Then CheckCalibration()
                k = pr_daqDevice.GetParameter("FREEZERON", False)
                ' The cooler icons are shown when FREEZERON is true or missing, and then follow
                ' COOLERON, with a missing COOLERON counted as off. When FREEZERON is false, both
                ' cooler icons are hidden.
                If Not k Is Nothing AndAlso k OrElse k Is Nothing Then
                    k = pr_daqDevice.GetParameter("COOLERON", False)
                    If k Is Nothing Then
                        pbCoolerOn.Visible = False
                        pbCoolerOff.Visible = True
                    ElseIf k Then
                        pbCoolerOff.Visible = False
                        pbCoolerOn.Visible = True
                    Else
                        pbCoolerOn.Visible = False
                        pbCoolerOff.Visible = True
                    End If
                Else
                    pbCoolerOn.Visible = False
                    pbCoolerOff.Visible = False
                End If
                ' A missing HEATERON counts as heater off.
                k = pr_daqDevice.GetParameter("HEATERON", False)
                If k Is Nothing Then
                    pbHeaterOn.Visible = False
                    pbHeaterOff.Visible = True
                ElseIf k Then
                    pbHeaterOff.Visible = False
                    pbHeaterOn.Visible = True
                Else
                    pbHeaterOn.Visible = False
                    pbHeaterOff.Visible = True
                End If
                If m = "DRY" OrElse m = "iDRY" Then
                Else
                    ' The level warning is raised only when the level icon switches from off to
                    ' on, that is, when pbLevelOff was still visible from the previous response.
                    ' While the level stays on, it is not repeated. A visible alert is only shown
                    ' again.
                    k = pr_daqDevice.GetParameter("LEVELON", False)
                    If k Is Nothing Then
                        pbLevelOn.Visible = False
                        pbLevelOff.Visible = True
                    ElseIf k Then
                        If pbLevelOff.Visible Then
                            If daqAlertMessage.Visible Then
                                prs_showDialog(daqAlertMessage)
                            Else
                                daqAlertMessage.BeepCount = 3
                                daqAlertMessage.AlertInterval = 15000
                                daqAlertMessage.AlertEnabled = True
                                daqAlertMessage.YesNo = False
                                daqAlertMessage.OnlyWait = False
                                daqAlertMessage.Message = My.Resources.PI_rlLiquidLevelLow
                                daqAlertMessage.Action = ""
                                prs_showDialog(daqAlertMessage)
                                daqAlertMessage.PlayBeep()
                            End If
                        End If
                        pbLevelOff.Visible = False
                        pbLevelOn.Visible = True
                    Else
                        pbLevelOn.Visible = False
                        pbLevelOff.Visible = True
                    End If
                End If
                ' Visible calibration pop-ups are refreshed for the model on every response.
                ' prs_runCalibrationWizard runs every time, between the two refreshes.
                If daqPopUpProbeCalibration.Visible Then
                    SetCalibrationWindow(m)
                End If
                prs_runCalibrationWizard()
                If daqPopUpTemperatureCalibration.Visible Then
                    SetTempCalibrationWindow(m)
                End If
            End If
            ' Both password buttons are locked while the device is WORKING and unlocked in every
            ' other state.
            If s1 = "WORKING" Then
                rbPasswd.Enabled = False
                rbPasswdC.Enabled = False
            Else
                rbPasswd.Enabled = True
                rbPasswdC.Enabled = True
            End If

            ' Everything below runs for every response that got past Touch. pr_setting is cleared
            ' before the parameter and command refreshes.
            pr_setting = False

            prs_refreshParameters(m)
            prs_checkCommands(m)
            ' Event texts are handled only after all the state above has been refreshed, so they
            ' read current device parameters.
            Select Case o
                Case "ALREADY WORKING"
                    ' pr_alreadyWorking changes a failed elapsed-time display from ERR to a hidden
                    ' clock. It is cleared near the end once the device leaves WORKING or has an
                    ' empty step.
                    pr_alreadyWorking = True
                Case "CALIBRATION SAVED"
                    ' If an alert is already open it is only shown again, and the calibration
                    ' outcome is not reported for this response.
                    If daqAlertMessage.Visible Then
                        prs_showDialog(daqAlertMessage)
                    Else
                        ' A missing or false PROBECALIBRATIONOK after CALIBRATION SAVED is
                        ' reported as a failed calibration. Both outcomes use the action
                        ' ENDPROBECALIBRATION.
                        k = pr_daqDevice.GetParameter("PROBECALIBRATIONOK", False)
                        If k Is Nothing OrElse k = False Then 'Indica che la calibrazione è fallita 
                            daqAlertMessage.BeepCount = 3
                            daqAlertMessage.AlertInterval = 1000
                            daqAlertMessage.AlertEnabled = True
                            daqAlertMessage.YesNo = False
                            daqAlertMessage.OnlyWait = False
                            daqAlertMessage.Message = My.Resources.PI_CalibrationFailed
                            daqAlertMessage.Action = "ENDPROBECALIBRATION"
                            prs_showDialog(daqAlertMessage)
                            daqAlertMessage.PlayBeep()
                        Else
                            daqAlertMessage.BeepCount = 3
                            daqAlertMessage.AlertInterval = 1000
                            daqAlertMessage.AlertEnabled = True
                            daqAlertMessage.YesNo = False
                            daqAlertMessage.OnlyWait = False
                            daqAlertMessage.Message = My.Resources.PI_CalibrationSaved
                            daqAlertMessage.Action = "ENDPROBECALIBRATION"
                            prs_showDialog(daqAlertMessage)
                            daqAlertMessage.PlayBeep()
                        End If
                    End If
                Case "ANALYSIS SAVED"
                    ' When an analysis ends, the step label shows "type: description". The step
                    ' logic above keeps this summary while the step is empty.
                    pr_startAnalysisLocked = False
                    rlStatusStep.Text = pr_daqDevice.GetParameter("ANALYSISTYPE", False) + ": " + pr_daqDevice.GetParameter("ANALYSISDESCRIPTION", False)
                    ' A positive pr_mclFC, pr_mccFC or pr_fstFC for the type that just finished is
                    ' written back as CORRECTIONFACTOR with SET&FCO and then zeroed, so it is sent
                    ' only once. For MCL this happens only when MCLWITHFC is false.
                    If "MCL" = pr_daqDevice.GetParameter("ANALYSISTYPE", False) AndAlso pr_daqDevice.GetParameter("MCLWITHFC", False) = False Then
                        If pr_mclFC > 0 Then
                            pr_daqDevice.SetParameter("CORRECTIONFACTOR", pr_mclFC, True)
                            pr_daqDevice.Write("SET&FCO")
                            pr_mclFC = 0
                        End If
                    ElseIf "MCC" = pr_daqDevice.GetParameter("ANALYSISTYPE", False) Then
                        If pr_mccFC > 0 Then
                            pr_daqDevice.SetParameter("CORRECTIONFACTOR", pr_mccFC, True)
                            pr_daqDevice.Write("SET&FCO")
                            pr_mccFC = 0
                        End If
                    ElseIf "FST" = pr_daqDevice.GetParameter("ANALYSISTYPE", False) Then
                        If pr_fstFC > 0 Then
                            pr_daqDevice.SetParameter("CORRECTIONFACTOR", pr_fstFC, True)
                            pr_daqDevice.Write("SET&FCO")
                            pr_fstFC = 0
                        End If
                    End If
                    ' A parameters or settings panel is switched to the graphic panel before the
                    ' final graphic is drawn.
                    If pr_panelType = RfPanel2.PanelType.ParametersPanel OrElse pr_panelType = RfPanel2.PanelType.SettingsPanel Then
                        prs_setGraphicPanel(True)
                    End If
                    prs_graphic(False)
                    ' With CSVENABLED, one line is appended for each saved analysis. It holds the
                    ' id, the description in quotes with inner quotes doubled, the type in quotes,
                    ' the start time, and the start and end measures, followed by six fields that
                    ' depend on the type. SAT and MCC fill saturation temperature and
                    ' precipitation. MCL leaves the first field empty and fills precipitation with
                    ' its 4, 12, 24 and INF values. Other types fill only precipitation.
                    If pr_daqDevice.GetParameter("CSVENABLED", False) Then
                        Dim daqValue As String
                        daqValue = pr_daqDevice.GetParameter("ANALYSISID", False) & ",""" & Replace(pr_daqDevice.GetParameter("ANALYSISDESCRIPTION", False), """", """""") & ""","
                        daqValue = daqValue + """" + pr_daqDevice.GetParameter("ANALYSISTYPE", False) + ""","
                        daqValue = daqValue & Format(pr_daqDevice.GetParameter("ANALYSISSTARTDATETIME", False), "yyyy-MM-dd HH:mm:ss") & ","
                        ' A decimal comma is turned into a dot so a comma-decimal culture does not
                        ' add columns: 12,5 is written as 12.5.
                        daqValue = daqValue & Trim(Replace(Format((pr_daqDevice.GetParameter("ANALYSISSTARTMEASURE", False)), "####0.0"), ",", ".")) & ","
                        daqValue = daqValue & Trim(Replace(Format((pr_daqDevice.GetParameter("ANALYSISENDMEASURE", False)), "####0.0"), ",", ".")) & ","
                        Select Case pr_daqDevice.GetParameter("ANALYSISTYPE", False)
                            Case "SAT"
                                daqValue = daqValue & Trim(Replace(Format(pr_daqDevice.GetParameter("SATURATIONTEMPERATURE", False), "####0.00"), ",", ".")) & ","
                                daqValue = daqValue & Trim(Replace(Format(pr_daqDevice.GetParameter("ANALYSISPRECIPITATION", False), "####0.0"), ",", ".")) & ","
                                daqValue = daqValue & ","
                                daqValue = daqValue & ","
                                daqValue = daqValue & ","
                            Case "MCL"
                                daqValue = daqValue & "," & Trim(Replace(Format(pr_daqDevice.GetParameter("ANALYSISPRECIPITATION", False), "####0.0"), ",", ".")) & ","
                                daqValue = daqValue & Trim(Replace(Format(pr_daqDevice.GetParameter("ANALYSISPRECIPITATION4", False), "####0.0"), ",", ".")) & ","
                                daqValue = daqValue & Trim(Replace(Format(pr_daqDevice.GetParameter("ANALYSISPRECIPITATION12", False), "####0.0"), ",", ".")) & ","
                                daqValue = daqValue & Trim(Replace(Format(pr_daqDevice.GetParameter("ANALYSISPRECIPITATION24", False), "####0.0"), ",", ".")) & ","
                                daqValue = daqValue & Trim(Replace(Format(pr_daqDevice.GetParameter("ANALYSISPRECIPITATIONINF", False), "####0.0"), ",", "."))
                            Case "MCC"
                                daqValue = daqValue & Trim(Replace(Format(pr_daqDevice.GetParameter("SATURATIONTEMPERATURE", False), "####0.00"), ",", ".")) & ","
                                daqValue = daqValue & Trim(Replace(Format(pr_daqDevice.GetParameter("ANALYSISPRECIPITATION", False), "####0.0"), ",", ".")) & ","
                                daqValue = daqValue & ","
                                daqValue = daqValue & ","
                                daqValue = daqValue & ","
                            Case Else
                                daqValue = daqValue & "," & Trim(Replace(Format(pr_daqDevice.GetParameter("ANALYSISPRECIPITATION", False), "####0.0"), ",", ".")) & ","
                                daqValue = daqValue & ","
                                daqValue = daqValue & ","
                                daqValue = daqValue & ","
                        End Select

                        Dim sFileName As String
                        ' The folder is the text of csvpath.txt, which sits in the parent of the
                        ' common application data folder. Without that file, the default folder in
                        ' the code is used. The folder is created when missing.
                        sFileName = Path.Combine(Path.GetDirectoryName(Application.CommonAppDataPath), "csvpath.txt")
                        If File.Exists(sFileName) Then
                            sFileName = File.ReadAllText(sFileName)
                        Else
                            sFileName = "c:\checkstab\exports"
                        End If
                        If Not Directory.Exists(sFileName) Then
                            Directory.CreateDirectory(sFileName)
                        End If
                        sFileName = sFileName & "\analysis.csv"
                        Dim sw As StreamWriter
                        ' The file is appended to, or created, with no header line, so each saved
                        ' analysis adds exactly one line.
                        If File.Exists(sFileName) Then
                            sw = File.AppendText(sFileName)
                        Else
                            sw = File.CreateText(sFileName)
                        End If
                        sw.WriteLine(daqValue)
                        sw.Flush()
                        sw.Close()
                    End If
                    ' With EXPORTENABLED, the analysis goes to prs_reportExport with its per-type
                    ' export mode (REL for types not listed), the sample type id from the database
                    ' and the five e-mail fields. pr_sentEmails is reset and
                    ' pr_endAnalysisSentEmails set first. If the database does not open, nothing
                    ' is exported.
                    If pr_daqDevice.GetParameter("EXPORTENABLED", False) Then
                        Dim mclid As New ArrayList
                        mclid.Add(pr_daqDevice.GetParameter("ANALYSISID", False))
                        Dim descr As New ArrayList
                        descr.Add(pr_daqDevice.GetParameter("ANALYSISDESCRIPTION", False))
                        Dim mode As String
                        Select Case pr_daqDevice.GetParameter("ANALYSISTYPE", False)
                            Case "MCL"
                                mode = pr_daqDevice.GetParameter("MCLEXPMODE", False)
                            Case "SAT"
                                mode = pr_daqDevice.GetParameter("SATEXPMODE", False)
                            Case "MCO"
                                mode = pr_daqDevice.GetParameter("MCOEXPMODE", False)
                            Case "IST"
                                mode = pr_daqDevice.GetParameter("ISTEXPMODE", False)
                            Case "MCC"
                                mode = pr_daqDevice.GetParameter("MCCEXPMODE", False)
                            Case "FST"
                                mode = pr_daqDevice.GetParameter("FSTEXPMODE", False)
                            Case Else
                                mode = "REL"
                        End Select
                        Dim sampletypename As String = pr_daqDevice.GetParameter("SAMPLETYPE", False)
                        Dim exporttype As String = pr_daqDevice.GetParameter("EXPORTTYPE", False)
                        Dim dbPath As String = SharedFunctions.GetDBPath()
                        If pr_dbFunc.OpenDB(dbPath, "", "", "", "") Then
                            Dim sampletypeid As Integer = pr_dbFunc.GetSampleTypeId(sampletypename)
                            pr_dbFunc.CloseDB()
                            Dim exportattach As Boolean = pr_daqDevice.GetParameter("EXPORTATTACH", False)
                            Dim exportmail1 As String = pr_daqDevice.GetParameter("EXPORTEMAIL1", False)
                            Dim exportmail2 As String = pr_daqDevice.GetParameter("EXPORTEMAIL2", False)
                            Dim exportmail3 As String = pr_daqDevice.GetParameter("EXPORTEMAIL3", False)
                            Dim exportmail4 As String = pr_daqDevice.GetParameter("EXPORTEMAIL4", False)
                            Dim exportmail5 As String = pr_daqDevice.GetParameter("EXPORTEMAIL5", False)
                            pr_sentEmails = 0
                            pr_endAnalysisSentEmails = True
                            prs_reportExport(mclid, descr, sampletypeid, mode, True, exporttype, exportattach, exportmail1, exportmail2, exportmail3, exportmail4, exportmail5)
                        End If
                    End If

                    ' If the end dialog is already open and not sending mail, a pending repeat
                    ' starts the next run, and otherwise the dialog is simply brought forward.
                    ' pr_repeatAnalysis counts the runs left: at 3 it drops to 2 and the next
                    ' description ends in N2, while at 1 no run is started.
                    If daqAlertEndAnalysis.Visible AndAlso Not daqAlertEndAnalysis.SendingEmail Then
                        If pr_repeatAnalysis > 1 Then
                            pr_repeatAnalysis = pr_repeatAnalysis - 1
                            Select Case pr_repeatType
                                Case "presetilifeanalysis"
                                    pr_daqDevice.SetParameter("ANALYSISSUBPROJECTSET", pr_repeatData6)
                                    ' Both i-series repeat types set ANALYSISSUBPROJECTSET, then
                                    ' send STARTANALYSIS with its fields joined by "|". The other
                                    ' two repeat types go through prs_startAnalisi.
                                    prs_sendControlCommand(pr_repeatData5, "STARTANALYSIS|" & pr_repeatData1 & "|" & pr_repeatData2 & "|" & pr_repeatData3 & "|" & pr_repeatData4 & "N" & pr_repeatAnalysis, 0, 0)
                                Case "startilifeanalysis"
                                    pr_daqDevice.SetParameter("ANALYSISSUBPROJECTSET", pr_repeatData6)
                                    prs_sendControlCommand(pr_repeatData5, "STARTANALYSIS|" & pr_repeatData1 & "|" & pr_repeatData2 & "|" & pr_repeatData3 & "|" & pr_repeatData4 & "N" & pr_repeatAnalysis, 0, 0)
                                Case "presetanalysis"
                                    prs_startAnalisi(pr_repeatData1, pr_repeatData2, pr_repeatData6, pr_repeatData3, pr_repeatData4 & "N" & pr_repeatAnalysis, False)
                                Case "startanalysis"
                                    prs_startAnalisi(pr_repeatData1, pr_repeatData2, pr_repeatData6, pr_repeatData3, pr_repeatData4 & "N" & pr_repeatAnalysis, False)
                                Case Else
                                    prs_showDialog(daqAlertEndAnalysis)
                            End Select
                        Else
                            prs_showDialog(daqAlertEndAnalysis)
                        End If
                    Else
                        ' bc holds an extra result message for sample types whose name contains
                        ' the text matched below. It is looked up in pr_resultdt by sample type
                        ' id, UI language and absolute precipitation, with min inclusive and max
                        ' exclusive.
                        Dim bc As String = ""

                        If pr_daqDevice.GetParameter("ANALYSISTYPE", False) <> "MCC" AndAlso Not pr_resultdt Is Nothing AndAlso pr_resultdt.Rows.Count > 0 Then
                            Dim sampletypename As String = pr_daqDevice.GetParameter("SAMPLETYPE", False)
                            If sampletypename.ToLower.IndexOf("claristar") >= 0 Then
                                Dim sampletypeid As Integer
                                Dim dbPath As String = SharedFunctions.GetDBPath()
                                If pr_dbFunc.OpenDB(dbPath, "", "", "", "") Then
                                    sampletypeid = pr_dbFunc.GetSampleTypeId(sampletypename)
                                    pr_dbFunc.CloseDB()
                                    Dim pre As Decimal
                                    pre = pr_daqDevice.GetParameter("ANALYSISPRECIPITATION", False)
                                    If pre < 0 Then pre = -pre
                                    Dim lang As String
                                    lang = System.Threading.Thread.CurrentThread.CurrentUICulture.TwoLetterISOLanguageName
                                    Dim rif() As DataRow
                                    ' The precipitation is written with a dot so the DataTable
                                    ' filter can parse it. -12,5 becomes 12.5, and the filter then
                                    ' asks for min <= 12.5 and max > 12.5.
                                    rif = pr_resultdt.Select("id = " & sampletypeid & " and min <= " & CStr(pre).Replace(",", ".") & " and max > " & CStr(pre).Replace(",", ".") & " and lang = '" & lang & "'")
                                    If Not rif Is Nothing AndAlso rif.Length > 0 Then
                                        bc = rif(0).Item("messaggio")
                                    End If
                                End If
                            End If
                        End If

                        ' Repeats are started the same way here. With no repeat left, the end
                        ' dialog shows the completion message, with bc on a new line when there is
                        ' one. It beeps BEEPCOUNT times, and UNLOCK is sent with code 11. While a
                        ' mail is being sent, only the message is updated and the dialog shown.
                        If pr_repeatAnalysis > 1 Then
                            pr_repeatAnalysis = pr_repeatAnalysis - 1
                            Select Case pr_repeatType
                                Case "presetilifeanalysis"
                                    pr_daqDevice.SetParameter("ANALYSISSUBPROJECTSET", pr_repeatData6)
                                    prs_sendControlCommand(pr_repeatData5, "STARTANALYSIS|" & pr_repeatData1 & "|" & pr_repeatData2 & "|" & pr_repeatData3 & "|" & pr_repeatData4 & "N" & pr_repeatAnalysis, 0, 0)
                                Case "startilifeanalysis"
                                    pr_daqDevice.SetParameter("ANALYSISSUBPROJECTSET", pr_repeatData6)
                                    prs_sendControlCommand(pr_repeatData5, "STARTANALYSIS|" & pr_repeatData1 & "|" & pr_repeatData2 & "|" & pr_repeatData3 & "|" & pr_repeatData4 & "N" & pr_repeatAnalysis, 0, 0)
                                Case "presetanalysis"
                                    prs_startAnalisi(pr_repeatData1, pr_repeatData2, pr_repeatData6, pr_repeatData3, pr_repeatData4 & "N" & pr_repeatAnalysis, False)
                                Case "startanalysis"
                                    prs_startAnalisi(pr_repeatData1, pr_repeatData2, pr_repeatData6, pr_repeatData3, pr_repeatData4 & "N" & pr_repeatAnalysis, False)
                                Case Else
                                    If daqAlertEndAnalysis.SendingEmail Then
                                        If bc > "" Then
                                            daqAlertEndAnalysis.Message = My.Resources.PI_AnalysisComplete & vbCrLf & bc
                                        Else
                                            daqAlertEndAnalysis.Message = My.Resources.PI_AnalysisComplete
                                        End If

                                        prs_showDialog(daqAlertEndAnalysis)
                                    Else
                                        daqAlertEndAnalysis.AlertInterval = 1000
                                        daqAlertEndAnalysis.AlertEnabled = True
                                        daqAlertEndAnalysis.BeepCount = pr_daqDevice.GetParameter("BEEPCOUNT", False)
                                        daqAlertEndAnalysis.YesNo = False
                                        If bc > "" Then
                                            daqAlertEndAnalysis.Message = My.Resources.PI_AnalysisComplete & vbCrLf & bc
                                        Else
                                            daqAlertEndAnalysis.Message = My.Resources.PI_AnalysisComplete
                                        End If
                                        daqAlertEndAnalysis.Action = ""
                                        prs_showDialog(daqAlertEndAnalysis)
                                        prs_sendControlCommand(m, "UNLOCK", 11, 0)
                                        daqAlertEndAnalysis.PlayBeep()
                                    End If
                            End Select
                        Else
                            If daqAlertEndAnalysis.SendingEmail Then
                                If bc > "" Then
                                    daqAlertEndAnalysis.Message = My.Resources.PI_AnalysisComplete & vbCrLf & bc
                                Else
                                    daqAlertEndAnalysis.Message = My.Resources.PI_AnalysisComplete
                                End If

                                prs_showDialog(daqAlertEndAnalysis)
                            Else
                                daqAlertEndAnalysis.AlertInterval = 1000
                                daqAlertEndAnalysis.AlertEnabled = True
                                daqAlertEndAnalysis.BeepCount = pr_daqDevice.GetParameter("BEEPCOUNT", False)
                                daqAlertEndAnalysis.YesNo = False
                                If bc > "" Then
                                    daqAlertEndAnalysis.Message = My.Resources.PI_AnalysisComplete & vbCrLf & bc
                                Else
                                    daqAlertEndAnalysis.Message = My.Resources.PI_AnalysisComplete
                                End If
                                daqAlertEndAnalysis.Action = ""
                                prs_showDialog(daqAlertEndAnalysis)
                                prs_sendControlCommand(m, "UNLOCK", 11, 0)
                                daqAlertEndAnalysis.PlayBeep()
                            End If
                        End If
                    End If
                ' ANALYSIS NOT SAVED repeats the summary label, the correction factor write-back
                ' and the graphic steps. It never writes CSV, exports or starts a repeat, and it
                ' always ends with the not-complete message and UNLOCK code 11.
                Case "ANALYSIS NOT SAVED"
                    pr_startAnalysisLocked = False
                    rlStatusStep.Text = pr_daqDevice.GetParameter("ANALYSISTYPE", False) + ": " + pr_daqDevice.GetParameter("ANALYSISDESCRIPTION", False)
                    If "MCL" = pr_daqDevice.GetParameter("ANALYSISTYPE", False) AndAlso pr_daqDevice.GetParameter("MCLWITHFC", False) = False Then
                        If pr_mclFC > 0 Then
                            pr_daqDevice.SetParameter("CORRECTIONFACTOR", pr_mclFC, True)
                            pr_daqDevice.Write("SET&FCO")
                            pr_mclFC = 0
                        End If
                    ElseIf "MCC" = pr_daqDevice.GetParameter("ANALYSISTYPE", False) Then
                        If pr_mccFC > 0 Then
                            pr_daqDevice.SetParameter("CORRECTIONFACTOR", pr_mccFC, True)
                            pr_daqDevice.Write("SET&FCO")
                            pr_mccFC = 0
                        End If
                    ElseIf "FST" = pr_daqDevice.GetParameter("ANALYSISTYPE", False) Then
                        If pr_fstFC > 0 Then
                            pr_daqDevice.SetParameter("CORRECTIONFACTOR", pr_fstFC, True)
                            pr_daqDevice.Write("SET&FCO")
                            pr_fstFC = 0
                        End If
                    End If
                    If pr_panelType = RfPanel2.PanelType.ParametersPanel OrElse pr_panelType = RfPanel2.PanelType.SettingsPanel Then
                        prs_setGraphicPanel(True)
                    End If
                    prs_graphic(False)


                    Dim bc As String = ""

                    If pr_daqDevice.GetParameter("ANALYSISTYPE", False) <> "MCC" AndAlso Not pr_resultdt Is Nothing AndAlso pr_resultdt.Rows.Count > 0 Then
                        Dim sampletypename As String = pr_daqDevice.GetParameter("SAMPLETYPE", False)
                        If sampletypename.ToLower.IndexOf("claristar") >= 0 Then
                            Dim sampletypeid As Integer
                            Dim dbPath As String = SharedFunctions.GetDBPath()
                            If pr_dbFunc.OpenDB(dbPath, "", "", "", "") Then
                                sampletypeid = pr_dbFunc.GetSampleTypeId(sampletypename)
                                pr_dbFunc.CloseDB()
                                Dim pre As Decimal
                                pre = pr_daqDevice.GetParameter("ANALYSISPRECIPITATION", False)
                                If pre < 0 Then pre = -pre
                                Dim lang As String
                                lang = System.Threading.Thread.CurrentThread.CurrentUICulture.TwoLetterISOLanguageName
                                Dim rif() As DataRow
                                rif = pr_resultdt.Select("id = " & sampletypeid & " and min <= " & CStr(pre).Replace(",", ".") & " and max > " & CStr(pre).Replace(",", ".") & " and lang = '" & lang & "'")
                                If Not rif Is Nothing AndAlso rif.Length > 0 Then
                                    bc = rif(0).Item("messaggio")
                                End If
                            End If
                        End If
                    End If

                    daqAlertEndAnalysis.AlertInterval = 1000
                    daqAlertEndAnalysis.AlertEnabled = True
                    daqAlertEndAnalysis.BeepCount = pr_daqDevice.GetParameter("BEEPCOUNT", False)
                    daqAlertEndAnalysis.YesNo = False
                    If bc > "" Then
                        daqAlertEndAnalysis.Message = My.Resources.PI_AnalysisNotComplete & vbCrLf & bc
                    Else
                        daqAlertEndAnalysis.Message = My.Resources.PI_AnalysisNotComplete
                    End If
                    daqAlertEndAnalysis.Action = ""
                    prs_showDialog(daqAlertEndAnalysis)
                    prs_sendControlCommand(m, "UNLOCK", 11, 0)
                    daqAlertEndAnalysis.PlayBeep()
                Case "PROBE INSERTED"
                    ' PROBE INSERTED is ignored while the question about continuing an interrupted
                    ' analysis is open. An "Alfa 2012 WIS" with the dispenser off first asks about
                    ' the missing dispenser.
                    If Not (daqAlertMessage.Visible AndAlso daqAlertMessage.Action.StartsWith("MCLCONTINUE")) Then
                        If m = "Alfa 2012 WIS" AndAlso Not rcbDosatore2.IsChecked Then
                            daqAlertMessage.AlertEnabled = False
                            daqAlertMessage.YesNo = True
                            daqAlertMessage.OnlyWait = False
                            daqAlertMessage.Message = My.Resources.PI_NoDispenser
                            daqAlertMessage.Action = "NODISPENSER"
                            prs_showDialog(daqAlertMessage)
                        Else
                            k = pr_daqDevice.GetParameter("SAMPLETEMPERATURE", False)
                            ' A sample above 10 with a working temperature below 1, and no FCO or
                            ' calibration lock, starts the FCO wait: pr_fcoCounter becomes 1 and
                            ' the start time is stored. Otherwise any waiting alert is closed, and
                            ' the start-analysis question is asked unless it was already answered
                            ' or is locked.
                            If k > 10 AndAlso pr_daqDevice.GetParameter("WORKINGTEMPERATURE") < 1 AndAlso Not pr_startFCOChecked AndAlso Not pr_lockProbeCalibration Then
                                pr_fcoCounter = 1
                                pr_startFCOCounter = Now
                            Else
                                If pr_alertWaiting Then
                                    daqAlertMessage.OnlyWait = False
                                    prs_hideDialog(daqAlertMessage)
                                End If
                                pr_alertWaiting = False
                                pr_fcoCounter = 0
                                If Not pr_startAnalysisChecked AndAlso Not pr_lockProbeCalibration Then
                                    daqAlertMessage.AlertEnabled = False
                                    daqAlertMessage.YesNo = True
                                    daqAlertMessage.OnlyWait = False
                                    daqAlertMessage.Message = My.Resources.PI_daqMessageStart
                                    daqAlertMessage.Action = "REQUESTANALYSIS"
                                    prs_showDialog(daqAlertMessage)
                                End If
                            End If
                        End If
                    End If
                Case Else
                    ' For other texts, an active FCO wait counts the seconds since
                    ' pr_startFCOCounter, and 0 is bumped to 1 so the wait stays active. Above 12
                    ' seconds the temperatures are checked again. A sample that is still warm
                    ' brings up START&FCO, and otherwise the start-analysis question is asked. The
                    ' prompt therefore appears on the first plain response that comes 13 seconds
                    ' or more after insertion.
                    If pr_fcoCounter > 12 Then
                        If pr_alertWaiting Then
                            daqAlertMessage.OnlyWait = False
                            prs_hideDialog(daqAlertMessage)
                        End If
                        pr_alertWaiting = False
                        pr_fcoCounter = 0
                        k = pr_daqDevice.GetParameter("SAMPLETEMPERATURE", False)
                        If k > 10 AndAlso pr_daqDevice.GetParameter("WORKINGTEMPERATURE") < 1 AndAlso Not pr_startFCOChecked AndAlso Not pr_lockProbeCalibration Then
                            daqAlertMessage.AlertEnabled = False
                            daqAlertMessage.YesNo = True
                            daqAlertMessage.OnlyWait = False
                            daqAlertMessage.Message = My.Resources.PI_CalculateCorrect
                            daqAlertMessage.Action = "START&FCO"
                            prs_showDialog(daqAlertMessage)
                        Else
                            If Not pr_startAnalysisChecked AndAlso Not pr_lockProbeCalibration Then
                                daqAlertMessage.AlertEnabled = False
                                daqAlertMessage.YesNo = True
                                daqAlertMessage.OnlyWait = False
                                daqAlertMessage.Message = My.Resources.PI_daqMessageStart
                                daqAlertMessage.Action = "REQUESTANALYSIS"
                                prs_showDialog(daqAlertMessage)
                            End If
                        End If
                    ElseIf pr_fcoCounter > 0 Then
                        pr_fcoCounter = DateDiff(DateInterval.Second, pr_startFCOCounter, Now)
                        If pr_fcoCounter = 0 Then pr_fcoCounter = 1
                    End If
            End Select
            ' pr_alreadyWorking survives only while the device is WORKING with a non-empty step.
            If s1 <> "WORKING" OrElse s = "" Then
                pr_alreadyWorking = False
            End If
            ' A pending working-temperature reset is applied once the device is idle with an empty
            ' step, provided a calibration run or a WORKING response triggered it. The original
            ' working temperature is sent with SET&TMP, and both flags are cleared so this happens
            ' only once.
            If pr_workTempReset AndAlso pr_workTempTriggered AndAlso s = "" AndAlso s1 <> "WORKING" Then
                pr_workTempTriggered = False
                pr_workTempReset = False
                pr_daqDevice.SetParameter("WORKINGTEMPERATURE", pr_workTempOriginal, True)
                pr_daqDevice.Write("SET&TMP")
            End If
            ' When DEVICESTATUS reads OFF and the form has been disabled, pr_closing is set, OnOFF
            ' is raised with the IP and the panel closes itself.
            If rlDeviceStatus.Text = "OFF" And Not Me.Enabled Then
                pr_closing = True
                RaiseEvent OnOFF(pr_ip)
                Me.Close()
            End If
        End If
    End Sub
#End Region


End Class
