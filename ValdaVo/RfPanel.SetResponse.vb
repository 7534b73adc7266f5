Imports System.IO
Imports System.Math
Imports Microsoft.Win32
Imports Telerik.WinControls
Imports Telerik.WinControls.UI
Imports Telerik.WinControls.UI.Export
Imports Telerik.WinControls.Styles
Imports System.Threading
Imports DA.Devices.Controls
Imports DA.Devices.DAQGraphics
Imports TeltaVan.Maths
Imports Telerik.Reporting
Imports Telerik.Reporting.Processing
Imports System.Xml.Serialization
Imports DA.Services.ServiceObjects
Imports DA.Services.Interfaces
Imports ValdaVo.SharedFunctions

Partial Public Class RfPanel
    Inherits Telerik.WinControls.UI.RadForm

    ''' <summary>
    ''' The response text is the only argument. Everything else is read afresh from pr_daqDevice
    ''' parameters on each call, so the same text can produce different displays depending on the
    ''' device state at that moment. Field values such as pr_probePosition, pr_upgrading,
    ''' pr_uploading, pr_fcoCounter and pr_deviceStatusStepOld carry what the previous call saw, and
    ''' several branches act only when the current value differs from it. The method runs in full on
    ''' the UI thread and can call itself once through Invoke when reached from another thread.
    ''' </summary>
    Private Sub SetResponse(ByVal [text] As [String])
        ' InvokeRequired required compares the thread ID of the
        ' calling thread to the thread ID of the creating thread.
        ' If these threads are different, it returns true.
        If Me.rlCommandStatus.InvokeRequired Then
            ' Wraps this same method in a SetResponseCallback so that the Invoke below reruns it,
            ' with the same text as its only argument, on the thread that created rlCommandStatus.
            ' The rerun finds InvokeRequired false and takes the Else branch, which does all the
            ' real work.
            Dim d As New SetResponseCallback(AddressOf SetResponse)
            Try
                ' Control.Invoke waits until the UI thread has run the delegate, so the calling
                ' thread is held for the whole refresh. An exception raised inside the rerun
                ' reaches this Catch and is written to the log instead of propagating to the
                ' caller.
                Me.Invoke(d, New Object() {[text]})
            Catch ex As Exception
                ' The nested Try keeps a failure of the log write itself from escaping. That
                ' second exception is dropped, so the caller never sees either error.
                Try
                    TeltaVan.Devices.Data.daDAQDBSFunctions.WriteLog("EXCEPTION", "rfPanel", "INVOKE SetResponse " & [text] & ": " & ex.Message)
                Catch exlog As Exception
                End Try
            End Try
        Else
            ' istr receives ISERIESVER for the window title in both title-building blocks. wok
            ' starts False and is set True only on the WORKING path and the probe-in-measure path;
            ' near the end it decides whether the sample temperature label is recoloured by
            ' stability.
            Dim istr As String = ""
            Dim wok As Boolean = False
            ' pr_setting is True while the controls are filled from device data and is set back to
            ' False once the display section ends, just before prs_refreshParameters and
            ' prs_checkCommands run.
            pr_setting = True
            Try
                ' If Touch throws, the whole update for this response is abandoned and nothing on
                ' the panel changes. The next response gets a fresh attempt.
                utlCommunication.Touch()

            Catch
                Return
            End Try
            ' Holding the text in an Object makes the later comparisons such as res = "PWR ON"
            ' late-bound string comparisons. It also lets rlCommandStatus.Text be assigned from it
            ' directly.
            Dim res As Object = [text]
            ' A positive pr_checkservice makes prs_checkService run once per response, before any
            ' device parameter is read for the display.
            If pr_checkservice > 0 Then
                prs_checkService()
            End If
            Dim data As TestData
            ' In device-test mode a TestData record is prepared for this response. The numeric
            ' fields start at 88888 and are overwritten only when the device supplies the matching
            ' reading. The status starts as ON and is then replaced by whichever of the many
            ' status assignments below runs last. The record is sent only from the non-power
            ' branch, so power-on and OFF responses send no test data.
            If pr_deviceTest Then
                data = New TestData
                data.sampleTime = Now
                data.sampleTemperature = 88888
                data.sampleMeasure = 88888
                data.bathTemperature = 88888
                data.status = "ON"
            Else
                data = Nothing
            End If
            ' COLOR is read as six hex digits, two each for red, green and blue. For example
            ' "FF8000" gives 255, 128 and 0. An empty or missing value compares as not greater
            ' than "" and leaves the swatch dark gray. A value shorter than six characters does
            ' not fit the three Substring calls.
            Dim sDeviceColor As String = pr_daqDevice.GetParameter("COLOR")
            If sDeviceColor > "" Then
                rlDeviceColor.BackColor = Color.FromArgb(Convert.ToInt32(sDeviceColor.Substring(0, 2), 16), Convert.ToInt32(sDeviceColor.Substring(2, 2), 16), Convert.ToInt32(sDeviceColor.Substring(4, 2), 16))
            Else
                rlDeviceColor.BackColor = Color.DarkGray
            End If

            ' Detects movement of the probe by comparing the stored position with the freshly read
            ' PROBEPOSITION. Leaving MEASURE1 brings the parent window back from minimized and
            ' shows the centred daqAlertClean panel. Entering MEASURE1 from any other position
            ' only clears the flags. Both transitions reset the same five start and lock flags, so
            ' the FCO and analysis prompts in the PROBE INSERTED and countdown branches can be
            ' offered again.
            If pr_probePosition = "MEASURE1" Then
                pr_probePosition = pr_daqDevice.GetParameter("PROBEPOSITION")
                If pr_probePosition <> "MEASURE1" Then
                    ' Without a parent form the method stops here. pr_probePosition already holds
                    ' the new value, so on the next call the stored position is no longer MEASURE1
                    ' and this branch is not entered again for the same removal.
                    If Me.ParentForm Is Nothing Then
                        Return
                    End If
                    If Me.ParentForm.WindowState = FormWindowState.Minimized Then
                        Me.ParentForm.WindowState = FormWindowState.Normal
                    End If


                    ' Centres the alert within the panel. With a height of 600 and an alert height
                    ' of 200, Top becomes 200. The division yields a Double that is converted on
                    ' assignment, so an odd difference such as 401 gives 200.5, which rounds to
                    ' the even value 200.
                    daqAlertClean.Top = (Me.Height - daqAlertClean.Height) / 2
                    daqAlertClean.Left = (Me.Width - daqAlertClean.Width) / 2
                    daqAlertClean.Visible = True
                    pr_startFCOChecked = False
                    pr_startAnalysisChecked = False
                    pr_startAnalysisLocked = False
                    pr_lockProbeCalibration = False
                    pr_startFCOLocked = False
                End If
            Else
                pr_probePosition = pr_daqDevice.GetParameter("PROBEPOSITION")
                If pr_probePosition = "MEASURE1" Then
                    pr_startFCOChecked = False
                    pr_startAnalysisChecked = False
                    pr_startAnalysisLocked = False
                    pr_lockProbeCalibration = False
                    pr_startFCOLocked = False
                End If
            End If

            ' While the alert is in progress-wait mode, its bar follows UPGRADEPROGRESS on every
            ' response, whatever the response text.
            If daqAlertMessage.ProgressWait Then
                daqAlertMessage.ProgressValue = pr_daqDevice.GetParameter("UPGRADEPROGRESS")
            End If
            ' A positive ANALYSISID enables the graphic-set, notes and report buttons together.
            ' Without one, only the graphic-set button can be enabled, and only when udgGrafico
            ' has both its sample-type table and its parameter table loaded.
            If pr_daqDevice.GetParameter("ANALYSISID") > 0 Then
                rbGraphicSet.Enabled = True
                rbNotes.Enabled = True
                rbReport.Enabled = True
            Else
                If udgGrafico.SampleTypeDT Is Nothing OrElse udgGrafico.SampleTypeParametersDT Is Nothing Then
                    rbGraphicSet.Enabled = False
                    rbNotes.Enabled = False
                    rbReport.Enabled = False
                Else
                    rbGraphicSet.Enabled = True
                    rbNotes.Enabled = False
                    rbReport.Enabled = False

                End If
            End If

            ' Starts the test status from the probe position, shortening MEASURE1 to M1. The step,
            ' standby, calibration and working branches further down may replace it.
            If Not data Is Nothing Then
                data.status = pr_probePosition
                If pr_probePosition = "MEASURE1" Then
                    data.status = "M1"
                End If
            End If
            Dim sDeviceModel As String = pr_daqDevice.GetParameter("DEVICEMODEL")
            pr_deviceModel = sDeviceModel
            ' The upgrade button is shown only for the three i-series model names. Every other
            ' model, including an empty one, hides it.
            Select Case sDeviceModel
                Case "iLIFE", "iDRY", "iBATH"
                    rbUpgrade.Visible = True
                Case Else
                    rbUpgrade.Visible = False
            End Select

            Dim sProcedureName As String = pr_daqDevice.GetParameter("PROCEDURENAME")
            Dim sDeviceStatus = pr_daqDevice.GetParameter("DEVICESTATUS")

            ' DRY and iDRY have no standby or level indicators, so those controls are hidden here.
            ' The later level code skips these two models, so the icons stay hidden. The
            ' light-fail icon simply mirrors LIGHTFAIL.
            Select Case sDeviceModel
                Case "DRY", "iDRY"


                    rbStandBy.Visible = False
                    pbLevelOn.Visible = False
                    pbLevelOff.Visible = False

                    If pr_daqDevice.GetParameter("LIGHTFAIL") Then
                        pbLightFail.Visible = True
                    Else
                        pbLightFail.Visible = False
                    End If
            End Select


            Dim sProcedureStatus As String = pr_daqDevice.GetParameter("PROCEDURESTATUS")
            ' pr_upgrading turns the device's SENDING UPGRADE status into an edge. It is set while
            ' the upgrade is sent, and the first response with any other status clears it and
            ' sends a single UNLOCK. Later responses send nothing more.
            If sProcedureStatus = "SENDING UPGRADE" Then
                pr_upgrading = True
            Else
                If pr_upgrading Then
                    pr_upgrading = False
                    prs_sendControlCommand(sDeviceModel, "UNLOCK", 0, 1)
                End If
            End If

            ' Chains the certificate uploads. pr_uploading works like pr_upgrading and fires once
            ' when UPLOADING stops, and pr_fileUploading names the file that just finished. Each
            ' step sets UPLOADPATH, writes the next file's command and sets pr_uploading again, so
            ' the end of the next upload is also caught. This holds even if no UPLOADING status is
            ' seen in between. The order is CERTXT, CERPDF, PRYPDF, LIQPDF, after which the
            ' sequence ends.
            If sProcedureStatus = "UPLOADING" Then
                pr_uploading = True
            Else
                If pr_uploading Then
                    pr_uploading = False
                    Select Case pr_fileUploading
                        Case "CERTXT"
                            pr_fileUploading = "CERPDF"
                            ' pr_dataTempCalUpdate(0) supplies the certificate number in the file
                            ' name. A value of 12 gives Certification_N_12.pdf inside
                            ' pr_dataTempCalDrive. The same element is later passed through CInt
                            ' to SetCertification.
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
                            ' Step 7 is recorded once the last PDF has gone. Both SetCertification
                            ' calls pass it together with the database-saved and key-saved
                            ' outcomes. Each outcome is true only when its saving error flag is
                            ' clear and its saved flag is set.
                            pr_tempCertificationCompleteStep = 7
                            If pr_endTempCalSent Then
                                daqWTC_Complete.SetCertification(pr_tempCertificationCompleteStep, Not pr_temperatureCertificationPointDBSavingError AndAlso pr_temperatureCalibrationDBSaved _
                                                                 , Not pr_temperatureCertificationPointKeySavingError AndAlso pr_temperatureCalibrationKeySaved, pr_savedPDFToISOKey, pr_endTempCalSent _
                                                                 , True, True, CInt(pr_dataTempCalUpdate(0)), pr_dataTempCalDrive & pr_endTempCalFile, "Certification PDF saved: " & pr_dataTempCalDrive & pr_endTempCalFile)
                            Else
                                ' When the end-of-calibration file was not sent, the completion
                                ' text adds a request to send the file at pr_certservicepath to
                                ' support and notes that the certificate is being sent to the
                                ' device. All other arguments match the branch above.
                                daqWTC_Complete.SetCertification(pr_tempCertificationCompleteStep, Not pr_temperatureCertificationPointDBSavingError AndAlso pr_temperatureCalibrationDBSaved _
                                                                 , Not pr_temperatureCertificationPointKeySavingError AndAlso pr_temperatureCalibrationKeySaved, pr_savedPDFToISOKey, pr_endTempCalSent _
                                                                 , True, True, CInt(pr_dataTempCalUpdate(0)), pr_dataTempCalDrive & pr_endTempCalFile, "Certification PDF saved: " & pr_dataTempCalDrive & pr_endTempCalFile _
                                                                 & vbCrLf & " Please, send " & pr_certservicepath & " to support@service.example." & vbCrLf & "Sending certification to device.")
                            End If
                            ' Finishing the chain closes the progress alert, clears the file name
                            ' so a stray upload end falls into Case Else, and unlocks the device.
                            prs_hideDialog(daqAlertMessage)
                            pr_fileUploading = ""
                            prs_sendControlCommand(sDeviceModel, "UNLOCK", 0, 1)
                        ' An upload that ends with no known file name in progress just closes the
                        ' alert and unlocks, without starting another transfer.
                        Case Else
                            prs_hideDialog(daqAlertMessage)
                            pr_fileUploading = ""
                            prs_sendControlCommand(sDeviceModel, "UNLOCK", 0, 1)
                    End Select

                End If

            End If

            ' For the listed analysis procedures, the status label adds the analysis description.
            ' A status of WORKING with the description Sample A shows "WORKING - Sample A". Other
            ' procedures and an empty procedure show the bare status. A missing status clears the
            ' label and leaves the colour of rlCommandStatusL unchanged.
            If Not sDeviceStatus Is Nothing Then
                Dim analysisType As String = sProcedureName
                If sProcedureName > "" Then

                    Select Case analysisType
                        Case "DIT", "MCL", "MCO", "SAT", "MCC", "IST", "FST", "ANALYSIS"
                            rlDeviceStatus.Text = sDeviceStatus + " - " + pr_daqDevice.GetParameter("ANALYSISDESCRIPTION")

                        Case Else
                            rlDeviceStatus.Text = sDeviceStatus
                    End Select

                Else
                    rlDeviceStatus.Text = sDeviceStatus
                End If

                ' Only WAITING turns the command-status caption red. Any other reported status,
                ' including an empty one, turns it lime.
                Select Case sDeviceStatus
                    Case "WAITING"
                        rlCommandStatusL.ForeColor = Color.Red
                    Case Else
                        rlCommandStatusL.ForeColor = Color.Lime
                End Select
            Else
                rlDeviceStatus.Text = ""
            End If
            ' The step label is filled here unless the step is the MCL analyzing step. That step's
            ' text is written further down from the sample count and precipitation. For the MCO
            ' running step the label text comes from the running procedure: MCC and FST have their
            ' own resources and any other procedure uses the MCO text. The test status becomes the
            ' procedure code only while the probe is at MEASURE1, and PA otherwise.
            Dim sDeviceStatusStep = pr_daqDevice.GetParameter("DEVICESTATUSSTEP")
            If Not sDeviceStatusStep Is Nothing Then
                If sDeviceStatusStep <> "MINICONTACT LONG ANALIZING" Then
                    If sDeviceStatusStep = "MCORUNNING" Then
                        Select Case sProcedureName
                            Case "MCC"
                                rlStatusStep.Text = My.Resources.PI_MCCRUNNING
                                If Not data Is Nothing Then
                                    If pr_probePosition = "MEASURE1" Then
                                        data.status = "MCC"
                                    Else
                                        data.status = "PA"
                                    End If
                                End If
                            Case "FST"
                                rlStatusStep.Text = My.Resources.PI_WURDING
                                If Not data Is Nothing Then
                                    If pr_probePosition = "MEASURE1" Then
                                        data.status = "FST"
                                    Else
                                        data.status = "PA"
                                    End If
                                End If
                            Case Else
                                rlStatusStep.Text = My.Resources.PI_MCORUNNING
                                If Not data Is Nothing Then
                                    If pr_probePosition = "MEASURE1" Then
                                        data.status = "MCO"
                                    Else
                                        data.status = "PA"
                                    End If
                                End If
                        End Select
                    Else
                        ' Codes without a space are turned into readable text, such as SATUPNOMEM
                        ' into "SAT UP NO MEMORY". Any code not listed is shown as received.
                        Select Case sDeviceStatusStep
                            Case "MINICONTACT LONG STARTED"
                                rlStatusStep.Text = sDeviceStatusStep
                            Case "MINICONTACT LONG ANALIZING"
                                rlStatusStep.Text = sDeviceStatusStep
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
                                ' An empty step keeps the label if it still shows the "type:
                                ' description" summary written when an analysis ends. The result
                                ' therefore stays visible while the device idles, and any other
                                ' text is replaced by the empty step.
                                If sDeviceStatusStep = "" AndAlso Me.rlStatusStep.Text = pr_daqDevice.GetParameter("ANALYSISTYPE") + ": " + pr_daqDevice.GetParameter("ANALYSISDESCRIPTION") Then
                                Else
                                    rlStatusStep.Text = sDeviceStatusStep
                                End If


                        End Select
                    End If

                End If
            Else
                ' A missing step clears the label with the same exception: the end-of-analysis
                ' summary survives.
                If Me.rlStatusStep.Text <> pr_daqDevice.GetParameter("ANALYSISTYPE") + ": " + pr_daqDevice.GetParameter("ANALYSISDESCRIPTION") Then
                    rlStatusStep.Text = ""
                End If
            End If
            ' The dispenser checkbox mirrors DISPENSERENABLED on every response. The second
            ' checkbox is copied and recoloured only when the two disagree: lime green for
            ' enabled, red for disabled.
            rcbDispenser.IsChecked = pr_daqDevice.GetParameter("DISPENSERENABLED")
            If rcbDispenser.IsChecked <> rcbDosatore2.IsChecked Then
                rcbDosatore2.IsChecked = rcbDispenser.IsChecked
                If rcbDispenser.IsChecked Then
                    rcbDosatore2.ForeColor = Color.LimeGreen
                Else
                    rcbDosatore2.ForeColor = Color.Red
                End If
            End If
            ' Power-on and OFF texts take this branch. The readings show placeholders and the bar
            ' creeps forward one count per response. rlCommandStatus.Text receives the text here,
            ' and that value is what lets the first later response run the startup block in the
            ' Else branch.
            If res = "PWR ON" Or res = "OFF" Or res = "PWR ON SYNCRONIZING" Then
                wok = False
                rlSampleTemperature.ForeColor = System.Drawing.Color.Black
                rpbProgress.Visible = True
                Select Case sDeviceModel
                    Case "iDRY", "iLIFE", "iBATH"
                        ' The bar advances on a hidden counter. i-series models need four
                        ' responses per step and other models two, and the increase stops once the
                        ' bar reaches 9. For example, an i-series model reaches 9 on its 36th such
                        ' response and then stops counting. The startup block sets 10 later.
                        If rpbProgress.Value1 < 9 Then
                            pr_progressCount += 1
                            If pr_progressCount \ 4 < rpbProgress.Maximum Then
                                rpbProgress.Value1 = pr_progressCount \ 4
                            End If
                        End If
                    Case Else
                        If rpbProgress.Value1 < 9 Then
                            pr_progressCount += 1
                            If pr_progressCount \ 2 < rpbProgress.Maximum Then
                                rpbProgress.Value1 = pr_progressCount \ 2
                            End If
                        End If
                End Select
                rlCommandStatus.Text = res
                rlBathTemperature.Text = "8888"
                rlSampleConductivity.Text = "8888"
                rlSampleTemperature.Text = "8888"
                ' With no live data, the probe-life bar is disabled and the cooler icons are
                ' hidden. The heater and, except on the two DRY models, the level icons are forced
                ' to their off images.
                rpbProbeLife.Enabled = False
                pbCoolerOff.Visible = False
                pbCoolerOn.Visible = False
                pbHeaterOn.Visible = False
                pbHeaterOff.Visible = True
                If sDeviceModel <> "DRY" AndAlso sDeviceModel <> "iDRY" Then
                    pbLevelOn.Visible = False
                    pbLevelOff.Visible = True
                End If
                ' Model-specific layout and the window title need a known model name. An empty
                ' DEVICEMODEL leaves the title and panels untouched.
                If sDeviceModel > "" Then
                    Select Case sDeviceModel
                        Case "iDRY", "iLIFE", "iBATH"
                            ' i-series devices receive the folder of the running executable as
                            ' APPPATH before the title is built.
                            pr_daqDevice.SetParameter("APPPATH", System.IO.Path.GetDirectoryName(Application.ExecutablePath))
                    End Select

                    ' The title shows the firmware part only when VERSION and REVISION are both
                    ' numeric and VERSION is above 0. For example, DeviceName Lab1, model iLIFE,
                    ' ISERIESVER 4.5.0, VERSION 3, REVISION 2 and pr_title PC give "Lab1 (iLIFE
                    ' Ver. 4.5.0 FW 3.2) ON PC". Without ISERIESVER the Ver. part is dropped.
                    Dim version As Object = pr_daqDevice.GetParameter("VERSION")
                    Dim revision As Object = pr_daqDevice.GetParameter("REVISION")
                    istr = pr_daqDevice.GetParameter("ISERIESVER")
                    If istr > "" Then
                        If version IsNot Nothing AndAlso revision IsNot Nothing AndAlso IsNumeric(version) AndAlso IsNumeric(revision) AndAlso CInt(version) > 0 Then
                            Me.Text = DeviceName & " (" & sDeviceModel & " Ver. " & istr & " FW " & version & "." & revision & ") ON " & pr_title
                        Else
                            Me.Text = DeviceName & " (" & sDeviceModel & " Ver. " & istr & ") ON " & pr_title
                        End If
                        If pr_iseriesUpgradeAlert Then
                            ' The alert applies only from version 4.0.0 up and below the latest
                            ' known version, which is compared as an integer after removing the
                            ' dots ("4.3.5" becomes 435). A version holding anything other than
                            ' digits and dots makes CInt throw.
                            If TeltaVan.Devices.Data.daDAQConfiguration.VersionAtLeast(istr, "4.0.0") AndAlso CInt(istr.Replace(".", "")) < RabInfo.GetISeries4LastVersion() Then
                                ' The upgrade notice is a plain alert, neither yes/no nor
                                ' wait-only. It is tagged with the UPGRADE action and carries the
                                ' model name after the resource text. It is reconfigured and shown
                                ' again on every power-on response while the condition holds.
                                daqAlertMessage.AlertInterval = 15000
                                daqAlertMessage.AlertEnabled = True
                                daqAlertMessage.OnlyWait = False
                                daqAlertMessage.YesNo = False
                                daqAlertMessage.Message = My.Resources.MB_NeedUpgrade & " " & sDeviceModel
                                daqAlertMessage.Action = "UPGRADE"
                                prs_showDialog(daqAlertMessage)
                            End If
                        End If

                    Else
                        If version IsNot Nothing AndAlso revision IsNot Nothing AndAlso IsNumeric(version) AndAlso IsNumeric(revision) AndAlso CInt(version) > 0 Then
                            Me.Text = DeviceName & " (" & sDeviceModel & " FW " & version & "." & revision & ") ON " & pr_title
                        Else
                            Me.Text = DeviceName & " (" & sDeviceModel & ") ON " & pr_title
                        End If

                    End If

                    ' One model shows the battery panel instead of the bath panel. Every other
                    ' model name shows the bath panel and hides the battery panel.
                    If sDeviceModel = "Alfa 2012 WIS" Then
                        rpBath.Visible = False
                        rpBattery.Visible = True
                    Else
                        rpBath.Visible = True
                        rpBattery.Visible = False
                    End If

                    ' Bath-only models have no probe or sample, so every probe, sample, report,
                    ' export and graphic control is hidden or disabled.
                    If sDeviceModel = "Bath" OrElse sDeviceModel = "iBATH" Then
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
                        udgGrafico.Visible = False
                        rbGraphicPanel.Enabled = False
                        rbStartStopClean.Enabled = False
                        ' The relayout runs only while rpBath is not yet at the sample panel's
                        ' top, so it happens once. rpBath takes the sample panel's position and
                        ' width and stretches down to the bottom of the probe panel. The resize
                        ' call receives the new size scaled by the form size over the old size.
                        ' For example, a new width of 400, a form width of 800 and an old width of
                        ' 200 give 1600.
                        If Me.rpBath.Top <> Me.rpSample.Top Then
                            Dim w As Integer = rpBath.Width
                            Dim h As Integer = Me.rpBath.Height
                            rpBath.Top = rpSample.Top
                            rpBath.Left = rpSample.Left
                            rpBath.Width = rpSample.Width
                            rpBath.Height = Me.rpProbe.Top - rpSample.Top + Me.rpProbe.Height
                            prs_resizeBathDevice((rpBath.Width * Me.Width / w), rpBath.Height * Me.Height / h)
                            prs_bathDeviceSetResize()
                        End If
                    Else
                        ' Both DRY models reuse the bath panel. The bath temperature label and its
                        ' unit are made visible, and the panel caption is replaced with the DRY
                        ' resource text.
                        If sDeviceModel = "DRY" OrElse sDeviceModel = "iDRY" Then
                            rlBathTemperature.Visible = True
                            rlBathUdm.Visible = True
                            rpBath.Text = My.Resources.DRY_rpBathText
                        End If
                    End If

                End If
            Else
                ' Every response that is not a power or OFF text comes here. The bath and DRY
                ' adjustments are repeated without the one-time relayout, because that relayout
                ' only runs in the power-on branch.
                rpbProbeLife.Enabled = True
                If sDeviceModel = "Bath" OrElse sDeviceModel = "iBATH" Then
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
                    udgGrafico.Visible = False
                    rbGraphicPanel.Enabled = False
                    rbStartStopClean.Enabled = False
                Else
                    If sDeviceModel = "DRY" OrElse sDeviceModel = "iDRY" Then
                        rlBathTemperature.Visible = True
                        rlBathUdm.Visible = True
                        rpBath.Text = My.Resources.DRY_rpBathText
                    End If
                End If
                ' In standby or defrost the scale buttons are disabled and both readings are
                ' greyed. During a calibration run the same happens, and if a working-temperature
                ' reset is pending it is also marked triggered, so the original value is restored
                ' once the device is idle again. In any other state the scale buttons come back
                ' and the conductivity turns cyan.
                If sDeviceStatus = "STANDBY" Or sDeviceStatus = "DEFROST" Then

                    rbScaleUp.Enabled = False
                    rbScaleDown.Enabled = False
                    Me.rlSampleConductivity.ForeColor = Color.FromArgb(64, 64, 64)
                    Me.rlSampleTemperature.ForeColor = Color.FromArgb(64, 64, 64)
                    If Not data Is Nothing Then
                        data.status = "SY"
                    End If

                Else
                    If Not sDeviceStatusStep Is Nothing AndAlso sDeviceStatusStep = "CALRUNNING" Then
                        rbScaleUp.Enabled = False
                        rbScaleDown.Enabled = False
                        rlSampleConductivity.ForeColor = Color.FromArgb(64, 64, 64)
                        Me.rlSampleTemperature.ForeColor = Color.FromArgb(64, 64, 64)
                        If pr_workTempReset Then
                            pr_workTempTriggered = True
                        End If
                        If Not data Is Nothing Then
                            data.status = "CA"
                        End If
                    Else
                        rbScaleUp.Enabled = True
                        rbScaleDown.Enabled = True
                        rlSampleConductivity.ForeColor = Color.Cyan
                        If Not data Is Nothing Then
                            If pr_probePosition <> "MEASURE1" Then
                                data.status = "PA"
                            End If
                        End If
                    End If
                End If

                ' Protection for the two DRY models, run on each live response.
                ' TEMPORARYTEMPERATURE missing is treated as 8888. A value of 100 or less sets
                ' tPreset, meaning a temporary override is in place. That override is either kept,
                ' renewed or removed below, and every change ends with a SET&TMP write.
                If sDeviceModel = "iDRY" Or sDeviceModel = "DRY" Then
                    Dim WTprotection As Object = pr_daqDevice.GetParameter("TEMPORARYTEMPERATURE", True)

                    Dim [temporaryTemperature] As Decimal
                    Dim tPreset As Boolean
                    If WTprotection Is Nothing Then
                        temporaryTemperature = 8888
                    Else
                        temporaryTemperature = WTprotection
                    End If
                    If temporaryTemperature > 100 Then
                        tPreset = False
                    Else
                        tPreset = True
                    End If

                    WTprotection = pr_daqDevice.GetParameter("WORKINGTEMPERATURE")
                    Dim workingTemperature As Decimal
                    If WTprotection Is Nothing Then
                        workingTemperature = 8888
                    Else

                        workingTemperature = WTprotection
                    End If

                    ' The check applies only outside the SAT steps, with a working temperature
                    ' other than 8888, and with the probe at one of the two measuring positions.
                    If (sDeviceStatusStep <> "SATUPNOMEM" And sDeviceStatusStep <> "SATDOWNMEM" And sDeviceStatusStep <> "SATWAITING" And sDeviceStatusStep <> "SATMCO" And sDeviceStatusStep <> "SATUPMEM") _
                     And workingTemperature <> 8888 _
                     And (pr_probePosition = "MEASURE1" Or pr_probePosition = "MEASURE2") Then
                        WTprotection = pr_daqDevice.GetParameter("SAMPLETEMPERATURE")
                        If WTprotection IsNot Nothing Then
                            Dim sampleTemperature As Decimal = WTprotection

                            ' A sample more than 28 degrees above the working temperature gets a
                            ' temporary target 25 below the sample. For example, a working
                            ' temperature of 20 and a sample of 50 give a difference of 30, so the
                            ' target is set to 25. No rewrite happens while an override already
                            ' exists within 28 of the sample. Either way tPreset is cleared, so
                            ' the override is not removed below.
                            If sampleTemperature - workingTemperature > 28 Then
                                If Not (tPreset AndAlso sampleTemperature - temporaryTemperature <= 28) Then
                                    pr_daqDevice.SetParameter("TEMPORARYTEMPERATURE", Int(sampleTemperature - 25), True)
                                    pr_daqDevice.Write("SET&TMP")
                                End If
                                tPreset = False
                            End If
                        End If
                    End If
                    ' Reached with tPreset still True when an override exists but the sample is no
                    ' longer more than 28 above the working temperature. In the example, the
                    ' sample cooling to 45 gives a difference of 25. The override is set back to
                    ' 8888 and the working temperature is written again so the device returns to
                    ' it.
                    If tPreset Then
                        pr_daqDevice.SetParameter("TEMPORARYTEMPERATURE", 8888, True)
                        If workingTemperature <> 8888 Then
                            pr_daqDevice.SetParameter("WORKINGTEMPERATURE", workingTemperature, True)
                            pr_daqDevice.Write("SET&TMP")

                        End If

                    End If
                End If


                If rlCommandStatus.Text = "PWR ON" OrElse rlCommandStatus.Text = "PWR ON SYNCRONIZING" Then
                    daqAlertMessage.OnlyWait = False
                    prs_hideDialog(daqAlertMessage)

                    pr_alertWaiting = False
                    rlTimeWaited.Visible = False
                    pr_startMeasure = Nothing
                    rlPrecipitationL.Visible = False
                    rlPrecipitation.Visible = False
                    rlPrecipitation4L.Visible = False
                    rlPrecipitation4.Visible = False
                    rlPrecipitation24L.Visible = False
                    rlPrecipitation24.Visible = False
                    rlPrecipitationINFL.Visible = False
                    rlPrecipitationINF.Visible = False

                    wok = False


                    rlSampleTemperature.ForeColor = System.Drawing.Color.Black

                    rpbProgress.Value1 = 10
                    Dim serialKey As String = pr_daqDevice.GetParameter("SERIAL")

                    Dim version As Object = pr_daqDevice.GetParameter("VERSION")
                    Dim revision As Object = pr_daqDevice.GetParameter("REVISION")
                    istr = pr_daqDevice.GetParameter("ISERIESVER")
                    ' Unlike the power-on branch, this title requires only numeric VERSION and
                    ' REVISION, not a positive VERSION. With no ISERIESVER and no numeric
                    ' firmware, the title is left as it was.
                    If istr > "" Then
                        If version IsNot Nothing AndAlso revision IsNot Nothing AndAlso IsNumeric(version) AndAlso IsNumeric(revision) Then
                            Me.Text = DeviceName & " (" & sDeviceModel & " Ver. " & istr & " FW " & version & "." & revision & ") ON " & pr_title
                        Else
                            Me.Text = DeviceName & " (" & sDeviceModel & " Ver. " & istr & ") ON " & pr_title
                        End If
                    Else
                        If version IsNot Nothing AndAlso revision IsNot Nothing AndAlso IsNumeric(version) AndAlso IsNumeric(revision) Then
                            Me.Text = DeviceName & " (" & sDeviceModel & " FW " & version & "." & revision & ") ON " & pr_title
                        End If

                    End If
                    ' The probe data record starts blank, with no dates, no validity, zero
                    ' counters and an empty serial. Bath models and probes without a CELLSERIAL
                    ' send it to OnON in this state.
                    Dim probeData As New daDeviceData

                    probeData.ProbeDate = Nothing
                    probeData.ProbeCalibrationValidity = False
                    probeData.ProbeCalibrationDate = Nothing
                    probeData.ProbeCalibrationEnd = Nothing
                    probeData.ProbeLife = 0
                    probeData.ProbeMCLCount = 0
                    probeData.ProbeMCOCount = 0
                    probeData.ProbeSATCount = 0
                    probeData.DeviceMCLCount = 0
                    probeData.DeviceMCOCount = 0
                    probeData.DeviceSATCount = 0
                    probeData.ProbeSerial = ""
                    Dim idtr As Integer = 0
                    ' The database is opened and closed around each single query. If the open
                    ' fails, idtr stays 0 and no interruption is reported.
                    Dim path As String = GetDBPath()
                    If pr_dbFunc.OpenDB(path) Then
                        idtr = pr_dbFunc.CheckTruncatedAnalysis(serialKey, CO_MCL_STOP_WAIT)
                        pr_dbFunc.CloseDB()
                    End If
                    ' A truncated analysis found for this serial is offered for continuation only
                    ' while the probe sits at a measuring position. The action carries the
                    ' analysis id, so id 42 gives MCLCONTINUE_42, and the PROBE INSERTED branch
                    ' checks that prefix so it does not replace this dialog. With the probe
                    ' elsewhere, the truncated record is reset in the database instead.
                    If idtr > 0 Then
                        If pr_daqDevice.GetParameter("PROBEPOSITION") = "MEASURE1" Or pr_daqDevice.GetParameter("PROBEPOSITION") = "MEASURE2" Then
                            daqAlertMessage.BeepCount = 3
                            daqAlertMessage.AlertInterval = 5000
                            daqAlertMessage.AlertEnabled = True
                            daqAlertMessage.OnlyWait = False
                            daqAlertMessage.YesNo = True
                            daqAlertMessage.Message = My.Resources.ALRT_MCLINTERRUPT
                            daqAlertMessage.Action = "MCLCONTINUE" & "_" & idtr
                            prs_showDialog(daqAlertMessage)
                            daqAlertMessage.PlayBeep()
                        Else
                            If pr_dbFunc.OpenDB(path) Then
                                pr_dbFunc.ResetTruncatedAnalysis(idtr)
                                pr_dbFunc.CloseDB()
                            End If
                        End If
                    End If
                    If sDeviceModel <> "Bath" AndAlso sDeviceModel <> "iBATH" Then

                        ' CELLSERIAL is read as hexadecimal, so "1A" becomes 26. Life and dates
                        ' are filled only when CELLLIFEPERC is numeric and CELLSTARTDATETIME
                        ' parses as a date. The analysis counters are copied whenever a serial
                        ' exists.
                        If pr_daqDevice.GetParameter("CELLSERIAL") > "" Then
                            probeData.ProbeSerial = Convert.ToInt32(pr_daqDevice.GetParameter("CELLSERIAL"), 16)
                            If IsNumeric(pr_daqDevice.GetParameter("CELLLIFEPERC")) AndAlso IsDate(pr_daqDevice.GetParameter("CELLSTARTDATETIME")) Then
                                ' iLIFE and iDRY from firmware 4.3.5 report remaining life
                                ' directly in ISERIESLIFE. Other devices report a used percentage
                                ' that is subtracted from 100, so 30 gives 70.
                                If (pr_daqDevice.GetParameter("DEVICEMODEL") = "iLIFE" OrElse pr_daqDevice.GetParameter("DEVICEMODEL") = "iDRY") AndAlso TeltaVan.Devices.Data.daDAQConfiguration.VersionAtLeast(pr_daqDevice.GetParameter("ISERIESVER"), "4.3.5") Then
                                    probeData.ProbeLife = pr_daqDevice.GetParameter("ISERIESLIFE")
                                Else
                                    probeData.ProbeLife = 100 - pr_daqDevice.GetParameter("CELLLIFEPERC")
                                End If
                                probeData.ProbeDate = pr_daqDevice.GetParameter("CELLSTARTDATETIME")
                                Dim WTprotection As Object = pr_daqDevice.GetParameter("PROBECALIBRATIONOK")
                                If WTprotection Is Nothing Then
                                    probeData.ProbeCalibrationValidity = False
                                Else
                                    probeData.ProbeCalibrationValidity = WTprotection
                                End If
                                ' The calibration date is kept only when its yyyyMMdd form sorts
                                ' after the fixed cutoff string. That string comparison orders
                                ' like the dates themselves. The end time must likewise be later
                                ' than a fixed cutoff date, otherwise it stays Nothing.
                                WTprotection = pr_daqDevice.GetParameter("PROBECALIBRATIONDATETIME")
                                If WTprotection Is Nothing Then

                                ElseIf Format(WTprotection, "yyyyMMdd") <= "20010101" Then
                                Else
                                    probeData.ProbeCalibrationDate = WTprotection
                                End If
                                WTprotection = pr_daqDevice.GetParameter("PROBECALIBRATIONENDTIME")
                                If WTprotection IsNot Nothing AndAlso WTprotection > New Date(2009, 1, 1) Then
                                    probeData.ProbeCalibrationEnd = WTprotection
                                End If
                            End If
                            probeData.ProbeMCLCount = pr_daqDevice.GetParameter("PROBEMCLANALYSISNUMBER")
                            probeData.ProbeMCOCount = pr_daqDevice.GetParameter("PROBEMCOANALYSISNUMBER")
                            probeData.DeviceMCLCount = pr_daqDevice.GetParameter("DEVICEMCLANALYSISNUMBER")
                            probeData.DeviceMCOCount = pr_daqDevice.GetParameter("DEVICEMCOANALYSISNUMBER")
                            ' The battery model reports no SAT counters, so both stay at 0 for it.
                            If sDeviceModel <> "Alfa 2012 WIS" Then
                                probeData.ProbeSATCount = pr_daqDevice.GetParameter("PROBESATANALYSISNUMBER")
                                probeData.DeviceSATCount = pr_daqDevice.GetParameter("DEVICESATANALYSISNUMBER")
                            End If
                        End If
                    End If
                    ' On iLIFE and iDRY, pr_istcenabled chooses between sending UNLOCK and LOCKWD
                    ' with arguments 8 and 0. It runs once, at startup.
                    Select Case sDeviceModel
                        Case "iLIFE", "iDRY"
                            If pr_istcenabled Then
                                prs_sendControlCommand(sDeviceModel, "UNLOCK", 8, 0)
                            Else
                                prs_sendControlCommand(sDeviceModel, "LOCKWD", 8, 0)
                            End If
                    End Select

                    ' Raised after the title and probe data are final, so handlers receive the
                    ' same title the window shows.
                    RaiseEvent OnON(pr_ip, serialKey, sDeviceModel, Me.Text, probeData)

                    ' The notification for an automatic start is sent once and the flag is
                    ' cleared. The serial is read as hexadecimal, so "FF" appears as 255.
                    If pr_panelAutomaticStart Then
                        pr_panelAutomaticStart = False

                        prs_sendNotify("ValdaVo device started", sDeviceModel & " " & Convert.ToInt32(serialKey, 16).ToString & " on " & pr_ip & " started automatically")

                    End If
                    ' For a temperature-certified serial, the background comes from the resource
                    ' matching the current year, picked by its offset from the first year that has
                    ' an image. Years before the first image or after the last one get no
                    ' background.
                    If IsTempCertified(serialKey) Then
                        Select Case Year(Today) - 2016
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
                Else
                    ' The elapsed seconds since pr_startProgress go to ELAPSEDTIME and are shown
                    ' as a clock by adding them to midnight. For example, 3725 seconds shows
                    ' 01:02:05, and a run longer than a day starts again from 00:00:00. Any
                    ' failure shows ERR. The bar moves up one step per READING DATA response until
                    ' it reaches its maximum.
                    If res = "READING DATA" Then
                        Dim delta As Integer
                        Try
                            delta = DateDiff(DateInterval.Second, pr_startProgress, Now)
                            pr_daqDevice.SetParameter("ELAPSEDTIME", delta)
                            Me.rlTimeWaited.Text = Format(DateAdd(DateInterval.Second, delta, Today), "HH:mm:ss")
                            Me.rlTimeWaited.Visible = True
                        Catch ex As Exception
                            Me.rlTimeWaited.Text = "ERR"
                            Me.rlTimeWaited.Visible = True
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
                        If rpbProgress.Value1 < rpbProgress.Maximum Then
                            rpbProgress.Value1 = rpbProgress.Value1 + 1
                        End If
                    Else
                        ' The WORKING timer runs like the READING DATA one. After an ALREADY
                        ' WORKING response, a failure hides the timer instead of showing ERR. wok
                        ' is set so the sample temperature is coloured by its stability below.
                        If sDeviceStatus = "WORKING" Then
                            If pr_workTempReset Then
                                pr_workTempTriggered = True
                            End If
                            Dim delta As Integer
                            Try
                                delta = DateDiff(DateInterval.Second, pr_startProgress, Now)
                                pr_daqDevice.SetParameter("ELAPSEDTIME", delta)
                                Me.rlTimeWaited.Text = Format(DateAdd(DateInterval.Second, delta, Today), "HH:mm:ss")
                                Me.rlTimeWaited.Visible = True
                            Catch ex As Exception
                                If pr_alreadyWorking Then
                                    Me.rlTimeWaited.Text = ""
                                    Me.rlTimeWaited.Visible = False
                                Else
                                    Me.rlTimeWaited.Text = "ERR"
                                    Me.rlTimeWaited.Visible = True
                                End If
                            End Try

                            wok = True
                            ' SAMPLECOUNTER drives the graphs. During a working IST a counter of 0
                            ' or less clears the start measure. Otherwise the graphic is refreshed
                            ' with the counter and step. While the counter is 41 or less, a start
                            ' measure that is already positive is replaced with the current
                            ' MEASURE.
                            Dim temp = pr_daqDevice.GetParameter("SAMPLECOUNTER")
                            If pr_daqDevice.GetParameter("DEVICESTATUS") = "WORKING" AndAlso pr_daqDevice.GetParameter("ANALYSISTYPE") = "IST" AndAlso temp IsNot Nothing Then
                                If temp <= 0 Then
                                    pr_startMeasure = Nothing
                                Else
                                    If temp <= 41 AndAlso pr_startMeasure > 0 Then
                                        pr_startMeasure = pr_daqDevice.GetParameter("MEASURE")
                                    End If
                                    prs_refreshAnalysisGraphic(temp, sDeviceStatusStep)
                                End If
                            Else
                                ' For the SAT and MCO steps with a positive counter, the
                                ' precipitation labels are hidden and the counter is used as
                                ' progress. The bar takes the counter only while it does not
                                ' exceed the maximum. The test status codes are set only with the
                                ' probe at MEASURE1.
                                If temp IsNot Nothing AndAlso temp > 0 AndAlso (sDeviceStatusStep = "SATDOWNMEM" Or sDeviceStatusStep = "SATMCO" Or sDeviceStatusStep = "MCORUNNING" Or sDeviceStatusStep = "SATUPMEM") Then
                                    If Not data Is Nothing Then
                                        If pr_probePosition = "MEASURE1" Then
                                            Select Case sDeviceStatusStep

                                                Case "SATDOWNMEM"
                                                    data.status = "DW"
                                                Case "SATMCO"
                                                    data.status = "MC"
                                                Case "MCORUNNING"
                                                    data.status = "MC"
                                                Case "SATUPMEM"
                                                    data.status = "UP"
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

                                    ' pr_satdowncounter keeps the latest counter of the descending
                                    ' SAT phase, updated on every response in that step.
                                    If sDeviceStatusStep = "SATDOWNMEM" Then
                                        pr_satdowncounter = temp
                                    End If

                                    ' A change of step compared with pr_deviceStatusStepOld starts
                                    ' a new baseline. Entering SATMCO clears the start measure and
                                    ' entering SATDOWNMEM clears the SAT start measure. The
                                    ' graphic is refreshed after that reset, and the old step is
                                    ' recorded afterwards so the next call can detect the next
                                    ' change.
                                    If sDeviceStatusStep = "SATMCO" OrElse sDeviceStatusStep = "SATDOWNMEM" OrElse sDeviceStatusStep = "SATUPMEM" Then
                                        If sDeviceStatusStep <> pr_deviceStatusStepOld Then
                                            If sDeviceStatusStep = "SATMCO" Then
                                                pr_startMeasure = Nothing
                                            ElseIf sDeviceStatusStep = "SATDOWNMEM" Then
                                                pr_startMeasureSat = Nothing
                                            End If
                                        End If
                                        prs_refreshAnalysisGraphic(temp, sDeviceStatusStep)
                                    ElseIf sDeviceStatusStep = "MCORUNNING" Then
                                        If pr_daqDevice.GetParameter("ANALYSISTYPE") = "IST" Then
                                            ' Here an IST replaces a positive start measure only
                                            ' while the counter is below 40. The other MCO
                                            ' analyses refresh the graphic without touching it.
                                            If temp < 40 AndAlso pr_startMeasure > 0 Then
                                                pr_startMeasure = pr_daqDevice.GetParameter("MEASURE")
                                            End If
                                            prs_refreshAnalysisGraphic(temp, sDeviceStatusStep)
                                        Else
                                            prs_refreshAnalysisGraphic(temp, sDeviceStatusStep)
                                        End If
                                    End If
                                    pr_deviceStatusStepOld = sDeviceStatusStep
                                    If temp <= rpbProgress.Maximum Then
                                        rpbProgress.Value1 = temp
                                        rpbProgress.Visible = True
                                    End If
                                Else
                                    ' During the MCL or DIT analyzing steps the precipitation
                                    ' labels are shown. Progress is the span of the sample X
                                    ' values from first to last, since samples are indexed from 1.
                                    ' For example, X values from 0 to 120 put the bar at 120 if
                                    ' that does not exceed the maximum.
                                    If temp IsNot Nothing AndAlso temp > 0 AndAlso (sDeviceStatusStep = "MINICONTACT LONG ANALIZING" OrElse sDeviceStatusStep = "DIT ANALIZING") Then
                                        If Not data Is Nothing Then
                                            If pr_probePosition = "MEASURE1" Then
                                                data.status = "MCL"
                                            End If
                                        End If
                                        rlPrecipitationL.Visible = True
                                        rlPrecipitation.Visible = True
                                        rlPrecipitation4L.Visible = True
                                        rlPrecipitation24L.Visible = True
                                        rlPrecipitationINFL.Visible = True
                                        Dim samples As daSamples = pr_daqDevice.GetParameter("ANALYSISMCLSAMPLES")
                                        Dim ab As Decimal
                                        If samples.Count > 0 Then
                                            temp = samples.SampleX(samples.Count) - samples.SampleX(1)
                                            If temp <= rpbProgress.Maximum Then
                                                rpbProgress.Value1 = temp
                                                rpbProgress.Visible = True

                                            End If
                                            ' When MCLDURATIONEND is set, a yes/no alert asks
                                            ' whether to continue, tagged DITEND or MCLEND by
                                            ' step. pr_mclendshowed limits it to once per episode
                                            ' and is cleared when the flag drops. If another alert
                                            ' is already visible, that alert is shown again and
                                            ' the prompt waits for a later response.
                                            If pr_daqDevice.GetParameter("MCLDURATIONEND") Then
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
                                                        If sDeviceStatusStep = "DIT ANALIZING" Then
                                                            daqAlertMessage.Action = "DITEND"
                                                        Else
                                                            daqAlertMessage.Action = "MCLEND"
                                                        End If
                                                        prs_showDialog(daqAlertMessage)
                                                        daqAlertMessage.PlayBeep()
                                                        pr_mclendshowed = True

                                                    End If
                                                End If

                                            Else
                                                pr_mclendshowed = False
                                            End If
                                        End If

                                        ' Up to 10 samples no forecast is shown. pr_lastMCLCount
                                        ' is set to -20 so the graph redraw further down fires on
                                        ' the first response with more samples. Precipitation
                                        ' below 5 in absolute value shows the low-precipitation
                                        ' text, otherwise the step name.
                                        If samples.Count <= 10 Then
                                            pr_stepStatus2Old = ""
                                            pr_lastMCLCount = -20

                                            Dim av As Decimal = pr_daqDevice.GetParameter("ANALYSISPRECIPITATION")
                                            ab = Abs(av)
                                            If ab >= 0 AndAlso ab < 5 Then
                                                rlStatusStep.Text = My.Resources.PI_SystemMathAbsLowPrec
                                            Else
                                                rlStatusStep.Text = sDeviceStatusStep

                                            End If
                                            rlPrecipitation.Text = ""
                                            rlPrecipitation4.Text = ""
                                            rlPrecipitation24.Text = ""
                                            rlPrecipitationINF.Text = ""
                                        Else
                                            ' The display format follows MEASURESCALE. Any scale
                                            ' containing a dot gives one decimal and anything
                                            ' else, or a missing scale, gives whole numbers. For
                                            ' example, 12.34 with a scale of 0000.0 shows 12.3.
                                            Dim MeasureScale = pr_daqDevice.GetParameter("MEASURESCALE")
                                            If MeasureScale Is Nothing Then
                                                MeasureScale = "###0"
                                            ElseIf InStr(MeasureScale, ".") > 0 Then
                                                MeasureScale = "###0.0"
                                            Else
                                                MeasureScale = "###0"
                                            End If

                                            Dim av As Decimal = pr_daqDevice.GetParameter("ANALYSISPRECIPITATION")
                                            ab = Abs(av)
                                            ' The step label shows the sample count and the
                                            ' current absolute precipitation in µS. The label
                                            ' keeps the sign of the value.
                                            rlStatusStep.Text = My.Resources.PI_SCount & CStr(samples.Count) & " " & My.Resources.PI_Current & Format(ab, MeasureScale) & " µS"
                                            Dim acChar As String = ""
                                            rlPrecipitation.Text = Format(av, MeasureScale) & " µS"
                                            ' Below 5 µS the forecasts are blanked and the
                                            ' low-precipitation text replaces the count.
                                            If ab < 5 Then
                                                rlPrecipitation4.Text = ""
                                                rlPrecipitation24.Text = ""
                                                rlPrecipitationINF.Text = ""
                                                acChar = My.Resources.PI_SystemMathAbsLowPrec
                                                rlStatusStep.Text = acChar
                                            Else
                                                ' The forecasts are accepted only as a rising chain
                                                ' that stays below the start measure. The current
                                                ' value must not exceed P4, P4 not P24, and P24 not
                                                ' PINF, each below ANALYSISSTARTMEASURE. For
                                                ' example, current 10, P4 12, P24 15, PINF 18 and a
                                                ' start of 100 show all three in lime.
                                                Dim ac As Decimal = pr_daqDevice.GetParameter("ANALYSISSTARTMEASURE")
                                                av = pr_daqDevice.GetParameter("ANALYSISPRECIPITATION4")
                                                If ab <= av And ac > av Then
                                                    Dim acVal4 As String = Format(av, MeasureScale) & " µS"
                                                    ab = av
                                                    av = pr_daqDevice.GetParameter("ANALYSISPRECIPITATION24")
                                                    If ab <= av And ac > av Then
                                                        Dim acVal24 As String = Format(av, MeasureScale) & " µS"
                                                        ab = av
                                                        av = pr_daqDevice.GetParameter("ANALYSISPRECIPITATIONINF")
                                                        If ab <= av And ac > av Then
                                                            Dim acValInf As String = Format(av, MeasureScale) & " µS"
                                                            rlPrecipitation4.Text = acVal4
                                                            rlPrecipitation24.Text = acVal24
                                                            rlPrecipitationINF.Text = acValInf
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
                                                            ' A broken chain turns the forecasts red and flips
                                                            ' their visibility on each response, so they blink.
                                                            ' Their text is not updated and keeps whatever was
                                                            ' written last, while the caption labels stay
                                                            ' visible.
                                                            rlPrecipitation4.Visible = Not rlPrecipitation4.Visible
                                                            rlPrecipitation24.Visible = Not rlPrecipitation24.Visible
                                                            rlPrecipitationINF.Visible = Not rlPrecipitationINF.Visible
                                                        End If
                                                    Else
                                                        rlPrecipitation4.ForeColor = Color.Red
                                                        rlPrecipitation24.ForeColor = Color.Red
                                                        rlPrecipitationINF.ForeColor = Color.Red
                                                        rlPrecipitation4.Visible = Not rlPrecipitation4.Visible
                                                        rlPrecipitation24.Visible = Not rlPrecipitation24.Visible
                                                        rlPrecipitationINF.Visible = Not rlPrecipitationINF.Visible
                                                    End If
                                                Else
                                                    rlPrecipitation4.ForeColor = Color.Red
                                                    rlPrecipitation24.ForeColor = Color.Red
                                                    rlPrecipitationINF.ForeColor = Color.Red
                                                    rlPrecipitation4.Visible = Not rlPrecipitation4.Visible
                                                    rlPrecipitation24.Visible = Not rlPrecipitation24.Visible
                                                    rlPrecipitationINF.Visible = Not rlPrecipitationINF.Visible
                                                End If
                                            End If
                                            ' The graph is redrawn once more than 10 samples have
                                            ' arrived since the last redraw. With the last redraw
                                            ' at 20, a count of 31 redraws and stores 31, and 30
                                            ' would not.
                                            If samples.Count - pr_lastMCLCount > 10 Then
                                                pr_lastMCLCount = samples.Count
                                                prs_graphic(True)
                                            End If
                                        End If
                                    Else
                                        ' In any other working step, only the test status code is
                                        ' updated; labels and bar keep their last values.
                                        If Not data Is Nothing Then
                                            Select Case sDeviceStatusStep
                                                Case "SATDOWNMEM"
                                                    data.status = "DW"
                                                Case "SATMCO"
                                                    data.status = "MC"
                                                Case "MCORUNNING"
                                                    data.status = "MC"
                                                Case "SATUPMEM"
                                                    data.status = "UP"
                                                Case "FCORUNNING"
                                                    data.status = "FC"
                                                Case "FCOWAITING"
                                                    data.status = "FCW"
                                                Case "SATUPNOMEM"
                                                    data.status = "UPN"
                                                Case "SATWAITING"
                                                    data.status = "SAW"
                                                Case "CALRUNNING"
                                                    data.status = "CA"
                                                Case "LAVRUNNING"
                                                    data.status = "LV"
                                            End Select
                                        End If
                                    End If
                                End If
                            End If
                        Else
                            ' When not working, the start measure is cleared except while a SAT
                            ' analysis waits, so the SAT baseline survives that pause. The
                            ' precipitation labels and the bar are hidden. The temperature is
                            ' coloured by stability only with the probe at a measuring position.
                            If Not data Is Nothing Then
                                Select Case sDeviceStatusStep
                                    Case "LAVRUNNING"
                                        data.status = "LV"
                                End Select
                            End If
                            If sDeviceStatus <> "WAITING" OrElse pr_daqDevice.GetParameter("ANALYSISTYPE") <> "SAT" Then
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
                            If pr_daqDevice.GetParameter("PROBEPOSITION") = "MEASURE1" Or pr_daqDevice.GetParameter("PROBEPOSITION") = "MEASURE2" Then
                                wok = True
                            Else
                                wok = False
                                rlSampleTemperature.ForeColor = System.Drawing.Color.Black
                            End If
                        End If
                    End If
                End If
                ' Overwriting the command text here is what limits the startup block above to a
                ' single response after power-on.
                Me.rlCommandStatus.Text = res

                ' Stability colours the sample temperature only when wok is set: lime when stable,
                ' dark red when unstable or unknown. The two calibration pop-ups receive the same
                ' flag, but only while visible.
                Dim [sampleStability] = pr_daqDevice.GetParameter("SAMPLETEMPERATURESTABILITY")
                If [sampleStability] Is Nothing Then
                    If wok Then
                        rlSampleTemperature.ForeColor = System.Drawing.Color.FromArgb(192, 0, 0)
                    End If
                    If daqPopUpProbeCalibration.Visible Then
                        daqPopUpProbeCalibration.SampleStability = False
                    End If
                    If daqPopUpTemperatureCalibration.Visible Then
                        daqPopUpTemperatureCalibration.SampleStability = False
                    End If

                ElseIf [sampleStability] Then
                    If wok Then
                        rlSampleTemperature.ForeColor = System.Drawing.Color.Lime
                    End If
                    If daqPopUpProbeCalibration.Visible Then
                        daqPopUpProbeCalibration.SampleStability = True
                    End If
                    If daqPopUpTemperatureCalibration.Visible Then
                        daqPopUpTemperatureCalibration.SampleStability = True
                    End If
                Else
                    If wok Then
                        rlSampleTemperature.ForeColor = System.Drawing.Color.FromArgb(192, 0, 0)
                    End If
                    If daqPopUpProbeCalibration.Visible Then
                        daqPopUpProbeCalibration.SampleStability = False
                    End If
                    If daqPopUpTemperatureCalibration.Visible Then
                        daqPopUpTemperatureCalibration.SampleStability = False
                    End If
                End If

                ' The battery model uses ROOMTEMPERATURE as its battery reading and shows a tenth
                ' of it with two decimals. The raw value sets the gauge: up to 34 gives 0 in red,
                ' up to 35.5 gives 25, up to 37 gives 50, up to 38 gives 75 and above that 100. A
                ' missing reading shows 8888 and an empty gauge.
                If sDeviceModel = "Alfa 2012 WIS" Then
                    ubBattery.Charged = pr_daqDevice.GetParameter("CHARGED")
                    ubBattery.Charging = pr_daqDevice.GetParameter("CHARGING")
                    Dim bat As Object = pr_daqDevice.GetParameter("ROOMTEMPERATURE")
                    If bat Is Nothing Then
                        rlBattery.Text = "8888"
                        ubBattery.BatteryValue = 0
                    Else
                        rlBattery.Text = Format(bat / 10, "##0.00")

                        ' The recharge alert fires when the raw value is at most 34 while the
                        ' gauge still stands above a tenth of it. The gauge is then set to 0 just
                        ' below, so for example a gauge of 25 and a reading of 34 alert once, and
                        ' later low readings do not.
                        If bat <= 34 AndAlso ubBattery.BatteryValue > bat / 10 Then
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
                        If bat <= 34 Then
                            ubBattery.BatteryValue = 0
                            rlBattery.ForeColor = Color.Red
                        ElseIf bat <= 35.5 Then
                            ubBattery.BatteryValue = 25
                            rlBattery.ForeColor = Color.Lime
                        ElseIf bat <= 37 Then
                            ubBattery.BatteryValue = 50
                            rlBattery.ForeColor = Color.Lime
                        ElseIf bat <= 38 Then
                            ubBattery.BatteryValue = 75
                            rlBattery.ForeColor = Color.Lime
                        Else
                            ubBattery.BatteryValue = 100
                            rlBattery.ForeColor = Color.Lime
                        End If
                    End If
                Else
                    ' Every other model shows the bath temperature with one decimal, so 25.46
                    ' shows 25.5. The value goes to the test record only when present.
                    Dim bathTemp As Object = pr_daqDevice.GetParameter("BATHTEMPERATURE")
                    If bathTemp Is Nothing Then
                        rlBathTemperature.Text = "8888"
                    Else
                        rlBathTemperature.Text = Format(bathTemp, "##0.0")
                        If Not data Is Nothing Then
                            data.bathTemperature = bathTemp
                        End If
                    End If
                End If

                ' The conductivity uses MEASURESCALE as its format pattern, defaulting to 0000, so
                ' 12.34 with 0000.0 shows 0012.3. A missing MEASURE shows 8888.
                Dim acSampleUdm As Object = pr_daqDevice.GetParameter("MEASURESCALE")
                Dim [sampleMeasure] = pr_daqDevice.GetParameter("MEASURE")
                If [sampleMeasure] Is Nothing Then
                    rlSampleConductivity.Text = "8888"
                Else
                    If acSampleUdm Is Nothing Then
                        acSampleUdm = "0000"
                    End If
                    ' While TUNING is set, the label alternates on each response. Text that reads
                    ' as 0 becomes the 8888 placeholder matching the scale, and any other text
                    ' becomes a formatted 0. The measured value is neither shown nor put in the
                    ' test record during tuning.
                    If pr_daqDevice.GetParameter("TUNING") Then
                        If CInt(rlSampleConductivity.Text) = 0 Then
                            If acSampleUdm = "0000.0" Then
                                rlSampleConductivity.Text = "8888.8"
                            Else
                                rlSampleConductivity.Text = "8888"
                            End If
                        Else
                            rlSampleConductivity.Text = Format(0, acSampleUdm)
                        End If
                    Else
                        rlSampleConductivity.Text = Format(sampleMeasure, acSampleUdm)
                        If Not data Is Nothing Then
                            data.sampleMeasure = sampleMeasure
                        End If
                    End If

                End If

                ' The simulation label shows only while a DIT or IST runs with SIMSTABILAB on. On
                ' i-series models it also needs firmware 4.7.7 or later.
                If pr_daqDevice.GetParameter("SIMSTABILAB") AndAlso _
                    pr_daqDevice.GetParameter("DEVICESTATUS") = "WORKING" AndAlso (pr_daqDevice.GetParameter("PROCEDURENAME") = "DIT" OrElse pr_daqDevice.GetParameter("PROCEDURENAME") = "IST" OrElse pr_daqDevice.GetParameter("ANALYSISTYPE") = "DIT" OrElse pr_daqDevice.GetParameter("ANALYSISTYPE") = "IST") Then
                    If sDeviceModel = "iDRY" Or sDeviceModel = "iLIFE" Then
                        If TeltaVan.Devices.Data.daDAQConfiguration.VersionAtLeast(pr_daqDevice.GetParameter("ISERIESVER"), "4.7.7") Then
                            rlStabilab.Visible = True
                        Else
                            rlStabilab.Visible = False
                        End If
                    Else
                        rlStabilab.Visible = True
                    End If
                Else
                    rlStabilab.Visible = False
                End If

                ' The sample temperature is shown with two decimals, so 21.5 shows 21.50.
                Dim sampleTempLcd As Object = pr_daqDevice.GetParameter("SAMPLETEMPERATURE")
                If sampleTempLcd Is Nothing Then
                    rlSampleTemperature.Text = "8888"
                Else
                    rlSampleTemperature.Text = Format(sampleTempLcd, "##0.00")
                    If Not data Is Nothing Then
                        data.sampleTemperature = sampleTempLcd
                    End If
                End If
                ' The test record goes out once per live response, with sampleSeconds set to -1.
                If Not data Is Nothing Then
                    data.sampleSeconds = -1
                    prs_sendTestData(pr_deviceName, data)
                End If
                ' A reported correction factor is pushed into the correction-factor alert on every
                ' response. A missing one leaves the alert's value unchanged.
                Dim correctionFactorValue As Object = pr_daqDevice.GetParameter("CORRECTIONFACTOR")
                If Not correctionFactorValue Is Nothing Then
                    Me.daqAlertCorrectionFactor.CorrectionFactor = correctionFactorValue
                End If
                ' The calibration check is skipped during a calibration run and repeated on every
                ' other live response.
                If sDeviceStatusStep <> "CALRUNNING" Then
                    CheckCalibration()
                End If


                ' With the freezer running both cooler icons are hidden. Otherwise COOLERON picks
                ' the icon, and a missing value counts as off. Heater icons follow HEATERON the
                ' same way.
                Dim freezerON = pr_daqDevice.GetParameter("FREEZERON")
                If freezerON Is Nothing OrElse Not freezerON Then
                    Dim coolerON = pr_daqDevice.GetParameter("COOLERON")
                    If coolerON Is Nothing Then
                        pbCoolerOn.Visible = False
                        pbCoolerOff.Visible = True
                    ElseIf coolerON Then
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

                Dim heaterON = pr_daqDevice.GetParameter("HEATERON")
                If heaterON Is Nothing Then
                    pbHeaterOn.Visible = False
                    pbHeaterOff.Visible = True
                ElseIf heaterON Then
                    pbHeaterOff.Visible = False
                    pbHeaterOn.Visible = True
                Else
                    pbHeaterOn.Visible = False
                    pbHeaterOff.Visible = True
                End If
                ' For all but the two DRY models, a true LEVELON shows the on icon. The low-liquid
                ' alert is raised only on the response where the icon changes from off to on, or,
                ' if another alert is visible, that alert is shown again instead.
                If sDeviceModel <> "DRY" AndAlso sDeviceModel <> "iDRY" Then
                    Dim insampleLevl = pr_daqDevice.GetParameter("LEVELON")
                    If insampleLevl Is Nothing Then
                        pbLevelOn.Visible = False
                        pbLevelOff.Visible = True

                    ElseIf insampleLevl Then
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


                ' The calibration windows are refreshed only while visible. The calibration wizard
                ' step runs on every live response in between.
                If daqPopUpProbeCalibration.Visible Then
                    SetCalibrationWindow(sDeviceModel)
                End If
                prs_runCalibrationWizard()
                If daqPopUpTemperatureCalibration.Visible Then
                    SetTempCalibrationWindow(sDeviceModel)
                End If

            End If

            ' The password buttons are locked while the device status is WORKING and unlocked for
            ' any other status, including a missing one.
            If sDeviceStatus = "WORKING" Then
                rbPasswd.Enabled = False
                rbPasswdC.Enabled = False
            Else
                rbPasswd.Enabled = True
                rbPasswdC.Enabled = True
            End If
            pr_setting = False


            ' These two calls run after pr_setting has been cleared and before the
            ' response-specific actions, for every response that got past the early returns.
            prs_refreshParameters(sDeviceModel)
            prs_checkCommands(sDeviceModel)

            ' Actions tied to a single response text run last, after the display already reflects
            ' the device state.
            Select Case res
                ' pr_alreadyWorking lets the WORKING timer hide itself instead of showing ERR. It
                ' is cleared further down once the device stops working or reports an empty step.
                Case "ALREADY WORKING"
                    pr_alreadyWorking = True
                ' After a saved calibration, PROBECALIBRATIONOK chooses between the failed and
                ' saved messages, and both are tagged ENDPROBECALIBRATION. If an alert is already
                ' visible, it is shown again and the result waits for a later response.
                Case "CALIBRATION SAVED"
                    If daqAlertMessage.Visible Then
                        prs_showDialog(daqAlertMessage)
                    Else
                        Dim actualCalibration = pr_daqDevice.GetParameter("PROBECALIBRATIONOK")
                        If actualCalibration Is Nothing OrElse actualCalibration = False Then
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
                ' An analysis that has ended with a save unlocks new starts and puts the type and
                ' description in the step label, which the idle code keeps. A correction factor
                ' stored before the analysis is written back with SET&FCO and cleared. This
                ' applies to MCL or DIT without MCLWITHFC, to MCC and to FST, and only when the
                ' stored value is positive.
                Case "ANALYSIS SAVED"
                    pr_startAnalysisLocked = False
                    TeltaVan.Devices.Data.daDAQDBSFunctions.WriteLog("ANALYSIS", "rfPanel", "SetResponse " + res)
                    rlStatusStep.Text = pr_daqDevice.GetParameter("ANALYSISTYPE") + ": " + pr_daqDevice.GetParameter("ANALYSISDESCRIPTION")
                    If ("MCL" = pr_daqDevice.GetParameter("ANALYSISTYPE") OrElse "DIT" = pr_daqDevice.GetParameter("ANALYSISTYPE")) AndAlso pr_daqDevice.GetParameter("MCLWITHFC") = False Then
                        If pr_mclFC > 0 Then
                            pr_daqDevice.SetParameter("CORRECTIONFACTOR", pr_mclFC, True)
                            pr_daqDevice.Write("SET&FCO")
                            pr_mclFC = Nothing
                        End If

                    ElseIf "MCC" = pr_daqDevice.GetParameter("ANALYSISTYPE") Then
                        If pr_mccFC > 0 Then
                            pr_daqDevice.SetParameter("CORRECTIONFACTOR", pr_mccFC, True)
                            pr_daqDevice.Write("SET&FCO")
                            pr_mccFC = Nothing
                        End If

                    ElseIf "FST" = pr_daqDevice.GetParameter("ANALYSISTYPE") Then
                        If pr_fstFC > 0 Then
                            pr_daqDevice.SetParameter("CORRECTIONFACTOR", pr_fstFC, True)
                            pr_daqDevice.Write("SET&FCO")
                            pr_fstFC = Nothing
                        End If

                    End If
                    ' On the parameters or settings panel, the view switches to the graphic panel
                    ' before the final graph is drawn.
                    If pr_panelType = RfPanel.PanelType.ParametersPanel OrElse pr_panelType = RfPanel.PanelType.SettingsPanel Then
                        prs_setGraphicPanel(True)


                    End If
                    prs_graphic(False)
                    ' With CSV enabled, one line per analysis is appended. It holds the id, the
                    ' quoted description with inner quotes doubled (so Sample "A" becomes "Sample
                    ' ""A"""), the quoted type, the start time and the start and end measures.
                    ' Decimal commas are turned into dots, so 12,5 becomes 12.5.
                    If pr_daqDevice.GetParameter("CSVENABLED") Then
                        Dim iss As Boolean = RabInfo.IsModuleEnabled("iss")
                        Dim dblAreaDif As Decimal = pr_daqDevice.GetParameter("AREADIF")
                        Dim acVal As String = pr_daqDevice.GetParameter("ANALYSISID") & ",""" & Replace(pr_daqDevice.GetParameter("ANALYSISDESCRIPTION"), """", """""") & """,""" & pr_daqDevice.GetParameter("ANALYSISTYPE") & ""","
                        acVal = acVal & Format(pr_daqDevice.GetParameter("ANALYSISSTARTDATETIME"), "yyyy-MM-dd HH:mm:ss") & ","
                        acVal = acVal & Trim(Replace(Format(pr_daqDevice.GetParameter("ANALYSISSTARTMEASURE"), "####0.0"), ",", ".")) & ","
                        acVal = acVal & Trim(Replace(Format(pr_daqDevice.GetParameter("ANALYSISENDMEASURE"), "####0.0"), ",", ".")) & ","
                        ' Each type fills the same six trailing columns: saturation temperature,
                        ' precipitation and the 4, 12, 24 and INF forecasts, leaving the ones it
                        ' lacks empty. With the iss module one more column follows, which only SAT
                        ' fills with the area difference when it is positive and not 88888.
                        Select Case pr_daqDevice.GetParameter("ANALYSISTYPE")
                            Case "SAT"
                                acVal = acVal & Trim(Replace(Format(pr_daqDevice.GetParameter("SATURATIONTEMPERATURE"), "####0.00"), ",", ".")) & ","
                                acVal = acVal & Trim(Replace(Format(pr_daqDevice.GetParameter("ANALYSISPRECIPITATION"), "####0.0"), ",", ".")) & ","
                                acVal = acVal & ","
                                acVal = acVal & ","
                                acVal = acVal & ","
                                If iss Then
                                    acVal = acVal & ","

                                    If dblAreaDif > 0 AndAlso dblAreaDif <> 88888 Then
                                        acVal = acVal & Trim(Replace(Format(dblAreaDif, "#####0.00"), ",", "."))
                                    End If
                                End If
                            Case "DIT", "MCL"
                                acVal = acVal & "," & Trim(Replace(Format(pr_daqDevice.GetParameter("ANALYSISPRECIPITATION"), "####0.0"), ",", ".")) & ","
                                acVal = acVal & Trim(Replace(Format(pr_daqDevice.GetParameter("ANALYSISPRECIPITATION4"), "####0.0"), ",", ".")) & ","
                                acVal = acVal & Trim(Replace(Format(pr_daqDevice.GetParameter("ANALYSISPRECIPITATION12"), "####0.0"), ",", ".")) & ","
                                acVal = acVal & Trim(Replace(Format(pr_daqDevice.GetParameter("ANALYSISPRECIPITATION24"), "####0.0"), ",", ".")) & ","
                                acVal = acVal & Trim(Replace(Format(pr_daqDevice.GetParameter("ANALYSISPRECIPITATIONINF"), "####0.0"), ",", "."))
                                If iss Then
                                    acVal = acVal & ","
                                End If

                            Case "MCC"
                                acVal = acVal & Trim(Replace(Format(pr_daqDevice.GetParameter("SATURATIONTEMPERATURE"), "####0.00"), ",", ".")) & ","
                                acVal = acVal & Trim(Replace(Format(pr_daqDevice.GetParameter("ANALYSISPRECIPITATION"), "####0.0"), ",", ".")) & ","
                                acVal = acVal & ","
                                acVal = acVal & ","
                                acVal = acVal & ","
                                If iss Then
                                    acVal = acVal & ","

                                End If

                            Case Else
                                acVal = acVal & "," & Trim(Replace(Format(pr_daqDevice.GetParameter("ANALYSISPRECIPITATION"), "####0.0"), ",", ".")) & ","
                                acVal = acVal & ","
                                acVal = acVal & ","
                                acVal = acVal & ","
                                If iss Then
                                    acVal = acVal & ","
                                End If

                        End Select
                        ' The export folder is read from csvpath.txt in the parent of the common
                        ' application-data folder. If that file is absent, a fixed default folder
                        ' is used. The folder is created when missing, and analysis.csv inside it
                        ' is appended to or created.
                        Dim csvpath As String = System.IO.Path.Combine(System.IO.Path.GetDirectoryName(Application.CommonAppDataPath), "csvpath.txt")
                        If File.Exists(csvpath) Then
                            csvpath = File.ReadAllText(csvpath)
                        Else
                            csvpath = "c:\jalrorio\exports"
                        End If
                        If Not Directory.Exists(csvpath) Then
                            Directory.CreateDirectory(csvpath)
                        End If
                        csvpath &= "\analysis.csv"

                        Dim acCSVFile As StreamWriter
                        If File.Exists(csvpath) Then
                            acCSVFile = File.AppendText(csvpath)
                        Else
                            acCSVFile = File.CreateText(csvpath)
                        End If
                        acCSVFile.WriteLine(acVal)
                        acCSVFile.Flush()
                        acCSVFile.Close()
                    End If
                    ' For report export, the export mode comes from the parameter for the analysis
                    ' type, and unlisted types use REL. The sample type id is looked up in the
                    ' database, and export runs only if the database opens. The five address
                    ' parameters are passed as they are, after the sent-email count is reset.
                    If pr_daqDevice.GetParameter("EXPORTENABLED") Then

                        Dim lId As New ArrayList
                        Dim lDescription As New ArrayList
                        lId.Add(pr_daqDevice.GetParameter("ANALYSISID"))

                        lDescription.Add(pr_daqDevice.GetParameter("ANALYSISDESCRIPTION"))

                        Dim acARet As String


                        Select Case pr_daqDevice.GetParameter("ANALYSISTYPE")
                            Case "MCL", "DIT"
                                acARet = pr_daqDevice.GetParameter("MCLEXPMODE")
                            Case "SAT"
                                acARet = pr_daqDevice.GetParameter("SATEXPMODE")
                            Case "MCO"
                                acARet = pr_daqDevice.GetParameter("MCOEXPMODE")
                            Case "IST"
                                acARet = pr_daqDevice.GetParameter("ISTEXPMODE")
                            Case "MCC"
                                acARet = pr_daqDevice.GetParameter("MCCEXPMODE")
                            Case "FST"
                                acARet = pr_daqDevice.GetParameter("FSTEXPMODE")
                            Case Else
                                acARet = "REL"
                        End Select

                        Dim acSampleText As String = pr_daqDevice.GetParameter("SAMPLETYPE")
                        Dim acExportType As String = pr_daqDevice.GetParameter("EXPORTTYPE")
                        Dim path As String = GetDBPath()

                        If pr_dbFunc.OpenDB(path) Then
                            Dim acSampleType As Integer = pr_dbFunc.GetSampleTypeId(acSampleText)


                            pr_dbFunc.CloseDB()

                            Dim exportAttach As Boolean = pr_daqDevice.GetParameter("EXPORTATTACH")

                            Dim expemail1 As String = pr_daqDevice.GetParameter("EXPORTEMAIL1")
                            Dim expemail2 As String = pr_daqDevice.GetParameter("EXPORTEMAIL2")
                            Dim expemail3 As String = pr_daqDevice.GetParameter("EXPORTEMAIL3")
                            Dim expemail4 As String = pr_daqDevice.GetParameter("EXPORTEMAIL4")
                            Dim expemail5 As String = pr_daqDevice.GetParameter("EXPORTEMAIL5")

                            pr_sentEmails = 0
                            pr_endAnalysisSentEmails = True
                            prs_reportExport(lId, lDescription, acSampleType, acARet, True, acExportType, exportAttach, expemail1, expemail2, expemail3, expemail4, expemail5)
                        End If

                    End If
                    ' With the end-of-analysis dialog open and not sending email, a repeat count
                    ' above 1 is decremented and the same analysis is restarted. The description
                    ' gets N and the remaining count, so Test with a count of 3 becomes TestN2.
                    ' The i-series start types send a pipe-separated STARTANALYSIS command after
                    ' setting the subproject. The other start types call prs_startAnalisi, and an
                    ' unknown type just shows the dialog again.
                    If daqAlertEndAnalysis.Visible AndAlso Not daqAlertEndAnalysis.SendingEmail Then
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
                                    prs_showDialog(daqAlertEndAnalysis)
                            End Select
                        Else

                            prs_showDialog(daqAlertEndAnalysis)
                        End If
                    Else
                        Dim ReportMessage As String = ""

                        ' A result message is looked up only for non-MCC analyses, when
                        ' pr_resultdt has rows and the sample type name contains the marker text.
                        ' The matching row must have min up to the absolute precipitation, max
                        ' above it and the current UI language. For example, 12.5 with a row from
                        ' 10 to 20 in en matches, and the first match's messaggio is used.
                        If pr_daqDevice.GetParameter("ANALYSISTYPE") <> "MCC" AndAlso pr_resultdt IsNot Nothing AndAlso pr_resultdt.Rows.Count > 0 Then


                            Dim acSampleText As String = pr_daqDevice.GetParameter("SAMPLETYPE")
                            If acSampleText.ToLower.IndexOf("claristar") >= 0 Then
                                Dim path As String = GetDBPath()

                                If pr_dbFunc.OpenDB(path) Then
                                    Dim sampleTypeId As Integer = pr_dbFunc.GetSampleTypeId(acSampleText)
                                    pr_dbFunc.CloseDB()
                                    Dim ab As Decimal = pr_daqDevice.GetParameter("ANALYSISPRECIPITATION")
                                    If ab < 0 Then
                                        ab = ab * -1
                                    End If

                                    Dim langID As String = Threading.Thread.CurrentThread.CurrentUICulture.TwoLetterISOLanguageName
                                    ' The value is written with a dot decimal because the
                                    ' DataTable filter syntax expects one. A comma-culture 12,5
                                    ' becomes 12.5 in the expression.
                                    Dim sel() As DataRow = pr_resultdt.Select("id = " & sampleTypeId & " and min <= " & CStr(ab).Replace(",", ".") & " and max > " & CStr(ab).Replace(",", ".") & " and lang = '" & langID & "'")
                                    If Not sel Is Nothing AndAlso sel.Length > 0 Then
                                        ReportMessage = sel(0)("messaggio")
                                    End If
                                End If
                            End If
                        End If
                        ' Outside the open-dialog case, the repeat logic is the same. When no
                        ' repeat is left, the completion dialog shows the optional result message.
                        ' While email is being sent, only its message is updated; otherwise it is
                        ' fully configured with BEEPCOUNT beeps, the device is unlocked with 11
                        ' and 0, and the dialog beeps.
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
                                        If ReportMessage > "" Then
                                            daqAlertEndAnalysis.Message = My.Resources.PI_AnalysisComplete & vbCrLf & ReportMessage
                                        Else
                                            daqAlertEndAnalysis.Message = My.Resources.PI_AnalysisComplete
                                        End If
                                        prs_showDialog(daqAlertEndAnalysis)
                                    Else
                                        Me.daqAlertEndAnalysis.AlertInterval = 1000
                                        daqAlertEndAnalysis.AlertEnabled = True
                                        Me.daqAlertEndAnalysis.BeepCount = pr_daqDevice.GetParameter("BEEPCOUNT")
                                        daqAlertEndAnalysis.YesNo = False

                                        If ReportMessage > "" Then
                                            daqAlertEndAnalysis.Message = My.Resources.PI_AnalysisComplete & vbCrLf & ReportMessage
                                        Else
                                            daqAlertEndAnalysis.Message = My.Resources.PI_AnalysisComplete
                                        End If
                                        daqAlertEndAnalysis.Action = ""
                                        prs_showDialog(daqAlertEndAnalysis)
                                        prs_sendControlCommand(sDeviceModel, "UNLOCK", 11, 0)
                                        daqAlertEndAnalysis.PlayBeep()
                                    End If
                            End Select
                        Else
                            If daqAlertEndAnalysis.SendingEmail Then
                                If ReportMessage > "" Then
                                    daqAlertEndAnalysis.Message = My.Resources.PI_AnalysisComplete & vbCrLf & ReportMessage
                                Else
                                    daqAlertEndAnalysis.Message = My.Resources.PI_AnalysisComplete
                                End If
                                prs_showDialog(daqAlertEndAnalysis)
                            Else
                                Me.daqAlertEndAnalysis.AlertInterval = 1000
                                daqAlertEndAnalysis.AlertEnabled = True
                                Me.daqAlertEndAnalysis.BeepCount = pr_daqDevice.GetParameter("BEEPCOUNT")
                                daqAlertEndAnalysis.YesNo = False

                                If ReportMessage > "" Then
                                    daqAlertEndAnalysis.Message = My.Resources.PI_AnalysisComplete & vbCrLf & ReportMessage
                                Else
                                    daqAlertEndAnalysis.Message = My.Resources.PI_AnalysisComplete
                                End If
                                daqAlertEndAnalysis.Action = ""
                                prs_showDialog(daqAlertEndAnalysis)
                                prs_sendControlCommand(sDeviceModel, "UNLOCK", 11, 0)
                                daqAlertEndAnalysis.PlayBeep()
                            End If
                        End If
                    End If
                    TeltaVan.Devices.Data.daDAQDBSFunctions.WriteLog("ANALYSIS", "rfPanel", "End SetResponse " + res)
                ' An analysis ending without a save restores the correction factor and looks up
                ' the result message like the saved case. It writes no CSV, starts no export and
                ' no repeat, and always shows the not-complete dialog, unlocks and beeps.
                Case "ANALYSIS NOT SAVED"

                    pr_startAnalysisLocked = False
                    TeltaVan.Devices.Data.daDAQDBSFunctions.WriteLog("ANALYSIS", "rfPanel", "SetResponse " + res)

                    rlStatusStep.Text = pr_daqDevice.GetParameter("ANALYSISTYPE") + ": " + pr_daqDevice.GetParameter("ANALYSISDESCRIPTION")
                    If ("MCL" = pr_daqDevice.GetParameter("ANALYSISTYPE") OrElse "DIT" = pr_daqDevice.GetParameter("ANALYSISTYPE")) AndAlso pr_daqDevice.GetParameter("MCLWITHFC") = False Then
                        If pr_mclFC > 0 Then
                            pr_daqDevice.SetParameter("CORRECTIONFACTOR", pr_mclFC, True)
                            pr_daqDevice.Write("SET&FCO")
                            pr_mclFC = Nothing
                        End If

                    ElseIf "MCC" = pr_daqDevice.GetParameter("ANALYSISTYPE") Then
                        If pr_mccFC > 0 Then
                            pr_daqDevice.SetParameter("CORRECTIONFACTOR", pr_mccFC, True)
                            pr_daqDevice.Write("SET&FCO")
                            pr_mccFC = Nothing
                        End If

                    ElseIf "FST" = pr_daqDevice.GetParameter("ANALYSISTYPE") Then
                        If pr_fstFC > 0 Then
                            pr_daqDevice.SetParameter("CORRECTIONFACTOR", pr_fstFC, True)
                            pr_daqDevice.Write("SET&FCO")
                            pr_fstFC = Nothing
                        End If

                    End If
                    If pr_panelType = RfPanel.PanelType.ParametersPanel OrElse pr_panelType = RfPanel.PanelType.SettingsPanel Then
                        prs_setGraphicPanel(True)


                    End If
                    prs_graphic(False)
                    Dim ReportMessage As String = ""

                    If pr_daqDevice.GetParameter("ANALYSISTYPE") <> "MCC" AndAlso pr_resultdt IsNot Nothing AndAlso pr_resultdt.Rows.Count > 0 Then


                        Dim acSampleText As String = pr_daqDevice.GetParameter("SAMPLETYPE")
                        If acSampleText.ToLower.IndexOf("claristar") >= 0 Then
                            Dim path As String = GetDBPath()

                            If pr_dbFunc.OpenDB(path) Then
                                Dim sampleTypeId As Integer = pr_dbFunc.GetSampleTypeId(acSampleText)
                                pr_dbFunc.CloseDB()
                                Dim ab As Decimal = pr_daqDevice.GetParameter("ANALYSISPRECIPITATION")
                                If ab < 0 Then
                                    ab = ab * -1
                                End If

                                Dim langID As String = Threading.Thread.CurrentThread.CurrentUICulture.TwoLetterISOLanguageName
                                Dim sel() As DataRow = pr_resultdt.Select("id = " & sampleTypeId & " and min <= " & CStr(ab).Replace(",", ".") & " and max > " & CStr(ab).Replace(",", ".") & " and lang = '" & langID & "'")
                                If Not sel Is Nothing AndAlso sel.Length > 0 Then
                                    ReportMessage = sel(0)("messaggio")
                                End If
                            End If
                        End If
                    End If
                    Me.daqAlertEndAnalysis.AlertInterval = 1000
                    daqAlertEndAnalysis.AlertEnabled = True
                    Me.daqAlertEndAnalysis.BeepCount = pr_daqDevice.GetParameter("BEEPCOUNT")
                    daqAlertEndAnalysis.YesNo = False

                    If ReportMessage > "" Then
                        daqAlertEndAnalysis.Message = My.Resources.PI_AnalysisNotComplete & vbCrLf & ReportMessage
                    Else
                        daqAlertEndAnalysis.Message = My.Resources.PI_AnalysisNotComplete
                    End If
                    daqAlertEndAnalysis.Action = ""
                    prs_showDialog(daqAlertEndAnalysis)
                    prs_sendControlCommand(sDeviceModel, "UNLOCK", 11, 0)
                    daqAlertEndAnalysis.PlayBeep()
                    TeltaVan.Devices.Data.daDAQDBSFunctions.WriteLog("ANALYSIS", "rfPanel", "End SetResponse " + res)

                Case "PROBE INSERTED"
                    ' A pending continue prompt for a truncated analysis is left alone. Otherwise
                    ' the battery model without the dispenser checked asks whether to go on
                    ' without it. Other models choose between starting the FCO countdown and
                    ' offering an analysis.
                    If Not daqAlertMessage.Visible OrElse Not daqAlertMessage.Action.StartsWith("MCLCONTINUE") Then

                        If sDeviceModel = "Alfa 2012 WIS" AndAlso Not rcbDosatore2.IsChecked Then
                            daqAlertMessage.AlertEnabled = False
                            daqAlertMessage.YesNo = True
                            daqAlertMessage.OnlyWait = False
                            daqAlertMessage.Message = My.Resources.PI_NoDispenser
                            daqAlertMessage.Action = "NODISPENSER"
                            prs_showDialog(daqAlertMessage)

                        Else
                            Dim [sampleTemp] = pr_daqDevice.GetParameter("SAMPLETEMPERATURE")
                            ' A sample above 10 with a working temperature below 1 starts the FCO
                            ' countdown, unless FCO was already handled or probe calibration is
                            ' locked. The countdown sets the counter to 1 and records the start
                            ' time, and the prompt waits for later responses.
                            If sampleTemp > 10 AndAlso pr_daqDevice.GetParameter("WORKINGTEMPERATURE") < 1 AndAlso Not pr_startFCOChecked AndAlso Not pr_lockProbeCalibration Then
                                pr_fcoCounter = 1
                                pr_startFCOCounter = Now
                            Else
                                ' Otherwise any waiting alert is closed, the countdown is stopped,
                                ' and an analysis start is offered unless one was already
                                ' confirmed or calibration is locked.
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
                    ' Only responses without their own case advance the countdown. Each sets the
                    ' counter to the seconds since it started, never letting it fall to 0. The
                    ' first response after the counter passes 12 acts on it. For example, a
                    ' response at 13 seconds stores 13 and the next one prompts: START&FCO if the
                    ' temperatures still call for it, otherwise the analysis request.
                    If pr_fcoCounter > 12 Then
                        If pr_alertWaiting Then
                            daqAlertMessage.OnlyWait = False
                            prs_hideDialog(daqAlertMessage)
                        End If
                        pr_alertWaiting = False
                        pr_fcoCounter = 0
                        Dim [sampleTemp] = pr_daqDevice.GetParameter("SAMPLETEMPERATURE")
                        If sampleTemp > 10 AndAlso pr_daqDevice.GetParameter("WORKINGTEMPERATURE") < 1 AndAlso Not pr_startFCOChecked AndAlso Not pr_lockProbeCalibration Then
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
                    Else
                        If pr_fcoCounter > 0 Then
                            pr_fcoCounter = DateDiff(DateInterval.Second, pr_startFCOCounter, Now)
                            If pr_fcoCounter = 0 Then
                                pr_fcoCounter = 1
                            End If
                        End If
                    End If
            End Select

            ' pr_alreadyWorking lasts only while the device keeps working with a non-empty step.
            If sDeviceStatus <> "WORKING" OrElse sDeviceStatusStep = "" Then
                pr_alreadyWorking = False
            End If
            ' The original working temperature is restored once, after a reset was requested and a
            ' working or calibration run has since triggered it. This happens only when the device
            ' reports no step, no procedure and a status other than WORKING. Both flags are
            ' cleared first so the write is not repeated.
            If pr_workTempReset AndAlso pr_workTempTriggered AndAlso sDeviceStatusStep = "" AndAlso sDeviceStatus <> "WORKING" AndAlso sProcedureName = "" Then

                pr_workTempTriggered = False
                pr_workTempReset = False

                pr_daqDevice.SetParameter("WORKINGTEMPERATURE", pr_workTempOriginal, True)
                pr_daqDevice.Write("SET&TMP")
            End If
            ' A status label of OFF on a disabled form closes the panel. pr_closing is set and
            ' OnOFF raised with the address before Close, so handlers see the shutdown before the
            ' form goes.
            If rlDeviceStatus.Text = "OFF" And Me.Enabled = False Then
                pr_closing = True
                RaiseEvent OnOFF(pr_ip)
                Me.Close()


            End If
        End If
    End Sub

End Class
