' Refreshes the panel's command buttons, key indicator and dialogs from the device's current
' state. prs_checkCommands reads the device status and command-flag array once, then asks the
' protocol which transmit commands are enabled and sets each button's enabled state, image, text
' and tooltip to match. It also runs queued preset actions: parameter writes, analysis starts and
' the FCO start. Form fields such as pr_presetCounter and pr_presetFCOAfterStop are decremented
' once per call, so they act as countdowns across calls. When SET&C1V is available and a password
' check passes, prs_checkCalibrations shows the certification key state, and prf_getCertDataInfo
' loads the key's certificate text.
Imports System.IO
Imports System.String
Imports daqBase.Enumerators
Imports daqBase.Wrappers
Imports System.Convert
Imports DA.Devices.Tools
Imports DA.Devices.Controllers
Imports DA.Devices.Common
Imports DA.Debug
Imports daBase.Tools

Partial Public Class RfPanel2
    Inherits Telerik.WinControls.UI.RadForm



    ''' <summary>
    ''' Builds the file name by plain concatenation, so pPath must already end with a separator. For
    ''' example, pID "7" gives pPath followed by "certdata_7.dat". The result is the file's third
    ''' and fourth lines joined by a newline. A missing file, a file with fewer than four lines, or
    ''' any exception all return an empty string.
    ''' </summary>
    Private Function prf_getCertDataInfo(ByVal pID As String, ByVal pPath As String) As String
        Dim aParamFile As String
        Dim aParams() As String
        Dim aResult As String = ""
        Try
            aParamFile = pPath + "certdata_" + pID + ".dat"
            If File.Exists(aParamFile) Then
                aParams = File.ReadAllLines(aParamFile)
                ' Indexes 2 and 3 are read, so at least four lines are required; shorter files
                ' leave the result empty.
                If aParams.Length >= 4 Then
                    aResult = aParams(2) + ControlChars.NewLine + aParams(3)
                End If
            End If
        Catch ex As Exception
        End Try
        Return aResult
    End Function

    ''' <summary>
    ''' Asks RabInfo whether the "certcal" module is enabled for this device serial and reflects the
    ''' answer in pbISOKey, labAbilitazioni and pr_isokeydata. Elements 0 to 3 of aEnabled are read
    ''' in both the enabled branch and the used branch, so IsModuleEnabled must fill them in those
    ''' cases.
    ''' </summary>
    Private Sub prs_checkCalibrations()
        Dim aInfo() As String
        Dim aMinutesRefund As String
        Dim aUsed As Boolean
        Dim aCertCalID As String = CStr(pr_daqDevice.GetParameter("SERIAL", False))
        Dim aNotEnabled() As String = Nothing
        Dim aEnabled() As String = Nothing
        Dim aCode As String = ""
        Dim aMsg As String = ""
        Dim aLevel As Short = 0
        If RabInfo.IsModuleEnabled("certcal", aLevel, aCertCalID, aEnabled, aNotEnabled, aCode, aMsg, aInfo, aUsed, aMinutesRefund) = True Then
            pbISOKey.Image = My.Resources.chiavetta_inserita
            ' Shows characters 0-5 and 8-9 of the second element, so it must be at least 10
            ' characters long; for example "ABCDEFGHIJ" is shown as "ABCDEFIJ".
            pbISOKey.Text = "ID " + aEnabled(0) + ControlChars.NewLine + aEnabled(1).Substring(0, 6) + aEnabled(1).Substring(8, 2)
            ' For a key marked "usato", the certificate text is loaded from the folder formed by
            ' aMsg followed by aMinutesRefund. The fourth element is parsed as hexadecimal and
            ' appended, so "1F" is shown as 31.
            If aEnabled(2) = "usato" Then
                pr_isokeydata = prf_getCertDataInfo(aEnabled(0), aMsg + aMinutesRefund)
                pbISOKey.Text = pbISOKey.Text + ControlChars.NewLine + CStr(Convert.ToInt32(aEnabled(3), 16))
            Else
                pr_isokeydata = ""
            End If
            pbISOKey.Visible = True
            ' The label and the import button are only touched when the label text is about to
            ' change, so repeated calls in the same state leave them as they are.
            If labAbilitazioni.Text.StartsWith("Temperature certification enabled") = False Then
                labAbilitazioni.Text = "Temperature certification enabled"
                rbImportTempCertification.Enabled = True
            End If
        Else
            ' The module is not enabled but the key is reported as used: it stays visible with the
            ' used image, the hex counter and its certificate text.
            If aUsed Then
                pbISOKey.Image = My.Resources.chiavetta_usata
                pbISOKey.Text = "ID " + aEnabled(0) + ControlChars.NewLine + aEnabled(1).Substring(0, 6) + aEnabled(1).Substring(8, 2) + ControlChars.NewLine + CStr(Convert.ToInt32(aEnabled(3), 16))

                pr_isokeydata = prf_getCertDataInfo(aEnabled(0), aMsg + aMinutesRefund)
                pbISOKey.Visible = True
            Else
                pr_isokeydata = ""
                pbISOKey.Visible = False
            End If
            If labAbilitazioni.Text.StartsWith("Temperature certification disabled") = False Then
                labAbilitazioni.Text = "Temperature certification disabled"
                rbImportTempCertification.Enabled = False
            End If
        End If
    End Sub

    ''' <summary>
    ''' Called with the device model; every enable check below reuses the single flag array read at
    ''' the start.
    ''' </summary>
    Private Sub prs_checkCommands(ByVal pDeviceModel As String)
        Dim aDevStep As String = CStr(pr_daqDevice.GetParameter("DEVICESTATUS", False))
        Dim aCommandFlags() As Integer = CType(pr_daqDevice.GetParameter("DEVICECOMMANDFLAGS", False), Integer())
        Dim aTemp As Decimal
        Dim aPresetSampleTime As Short
        Dim aPresetMemorie As Short
        Dim aPresetMclDuration As Integer
        Dim aModel As String
        ' When OFF is allowed, the device is running, so the button shows stop. pr_idle is cleared
        ' only when the button goes from disabled to enabled.
        If pr_daqDevice.GetProtocol.IsTxCmdEnabled("OFF", aCommandFlags) = True Then
            pr_PlayEnabled = False
            rbOFF.Image = My.Resources._stop
            ttMain.SetToolTip(rbOFF, "OFF")
            If rbOFF.Enabled = False Then
                pr_idle = False
            End If
            rbOFF.Enabled = True
        Else
            ' When ON is allowed, the same button becomes a play button. pr_idle is set when
            ' coming from a non-play or disabled state, and the device connection is closed.
            If pr_daqDevice.GetProtocol.IsTxCmdEnabled("ON", aCommandFlags) = True Then
                If pr_PlayEnabled = False OrElse (rbOFF.Enabled = False) Then pr_idle = True
                pr_PlayEnabled = True
                rbOFF.Image = My.Resources.play
                ttMain.SetToolTip(rbOFF, "ON")
                rbOFF.Enabled = True
                pr_daqDevice.Close()
            Else
                ' Neither command is allowed: the button is disabled, and pr_idle is cleared only
                ' on an enabled-to-disabled change.
                If rbOFF.Enabled = True Then
                    pr_idle = False
                End If
                rbOFF.Enabled = False
            End If
        End If
        If pr_daqDevice.GetProtocol.IsTxCmdEnabled("SCALEDOWN", aCommandFlags) = True Then
            rbScaleDown.Enabled = True
        Else
            rbScaleDown.Enabled = False
        End If

        If pr_daqDevice.GetProtocol.IsTxCmdEnabled("SCALEUP", aCommandFlags) = True Then
            rbScaleUp.Enabled = True
        Else
            rbScaleUp.Enabled = False
        End If
        If pr_daqDevice.GetProtocol.IsTxCmdEnabled("STRDEF", aCommandFlags) = True Then
            rbDefrost.Visible = True
        Else
            rbDefrost.Visible = False
        End If

        ' This model always gets a disabled standby button whatever the flags say. Otherwise
        ' STANDBY takes priority over RUN, and RUN turns the button into an ON/play button.
        If pDeviceModel = "Alfa 2012 WIS" Then
            rbStandBy.Enabled = False
            rbStandBy.Image = My.Resources.pause
            ttMain.SetToolTip(rbStandBy, "STAND BY")
        ElseIf pr_daqDevice.GetProtocol.IsTxCmdEnabled("STANDBY", aCommandFlags) = True Then
            rbStandBy.Enabled = True
            rbStandBy.Image = My.Resources.pause
            ttMain.SetToolTip(rbStandBy, "STAND BY")
        ElseIf pr_daqDevice.GetProtocol.IsTxCmdEnabled("RUN", aCommandFlags) = True Then
            rbStandBy.Enabled = True
            rbStandBy.Image = My.Resources.play
            ttMain.SetToolTip(rbStandBy, "ON")
        Else
            rbStandBy.Enabled = False
            rbStandBy.Image = My.Resources.pause
            ttMain.SetToolTip(rbStandBy, "STAND BY")
        End If


        ' Calibration is offered only while no FCO wait is counting (pr_fcoCounter is zero).
        If pr_fcoCounter = 0 AndAlso (pr_daqDevice.GetProtocol.IsTxCmdEnabled("START&CAL", aCommandFlags) = True) Then
            rbCalibrate.Enabled = True
        Else
            rbCalibrate.Enabled = False
        End If
        ' Cleaning takes priority. Otherwise any START& analysis command makes the button START,
        ' and STOP comes next. The stability-wait handling below runs only when cleaning is not
        ' available.
        If pr_daqDevice.GetProtocol.IsTxCmdEnabled("START&LAV", aCommandFlags) = True Then
            rbStartStopClean.Enabled = True
            rbStartStopClean.Text = "CLEAN"
            ttMain.SetToolTip(rbStartStopClean, "CLEAN PROBES")
        Else
            If pr_daqDevice.GetProtocol.IsTxCmdEnabled("START&MCC", aCommandFlags) Or pr_daqDevice.GetProtocol.IsTxCmdEnabled("START&FST", aCommandFlags) Or pr_daqDevice.GetProtocol.IsTxCmdEnabled("START&MCO", aCommandFlags) Or pr_daqDevice.GetProtocol.IsTxCmdEnabled("START&IST", aCommandFlags) Or pr_daqDevice.GetProtocol.IsTxCmdEnabled("START&MCL", aCommandFlags) Or pr_daqDevice.GetProtocol.IsTxCmdEnabled("START&SAT", aCommandFlags) Then
                rbStartStopClean.Text = "START"
                ttMain.SetToolTip(rbStartStopClean, "START ANALYSIS")
                rbStartStopClean.Enabled = True
            ElseIf pr_daqDevice.GetProtocol.IsTxCmdEnabled("STOP", aCommandFlags) Then
                rbStartStopClean.Text = "STOP"
                ttMain.SetToolTip(rbStartStopClean, "STOP")
                rbStartStopClean.Enabled = True
            Else
                rbStartStopClean.Enabled = False
            End If
            ' A positive pr_fcoCounter overrides the button and shows a wait-only dialog.
            ' pr_alertWaiting keeps the dialog from being reopened on every call and lets it be
            ' hidden once when the counter reaches zero.
            If pr_fcoCounter > 0 Then
                rbStartStopClean.Enabled = False
                rlDeviceStatus.Text = My.Resources.PI_WaitingStability
                If pr_alertWaiting = False Then
                    pr_alertWaiting = True
                    daqAlertMessage.AlertEnabled = False
                    daqAlertMessage.YesNo = False
                    daqAlertMessage.OnlyWait = True
                    daqAlertMessage.Message = rlDeviceStatus.Text
                    daqAlertMessage.Action = ""
                    prs_showDialog(daqAlertMessage)
                End If
            Else
                If pr_alertWaiting = True Then
                    daqAlertMessage.OnlyWait = False
                    prs_hideDialog(daqAlertMessage)
                End If
                pr_alertWaiting = False
            End If
        End If
        ' VerifyPassword(True, True) grants both certification and calibration, while (True,
        ' False) grants certification only. Either result also refreshes the key state.
        If pr_daqDevice.GetProtocol.IsTxCmdEnabled("SET&C1V", aCommandFlags) Then
            If VerifyPassword(True, True) = True Then
                prs_checkCalibrations()
                rbTemperatureCertification.Enabled = True
                rbTemperatureCalibration.Enabled = True
            ElseIf VerifyPassword(True, False) = True Then
                prs_checkCalibrations()
                rbTemperatureCertification.Enabled = True
                rbTemperatureCalibration.Enabled = False
            Else
                pbISOKey.Visible = False
                rbTemperatureCertification.Enabled = False
                rbImportTempCertification.Enabled = False
                rbTemperatureCalibration.Enabled = False
            End If
        Else
            pbISOKey.Visible = False
            rbTemperatureCertification.Enabled = False
            rbImportTempCertification.Enabled = False
            rbTemperatureCalibration.Enabled = False
        End If

        ' With both ACCEPT and REFUSE available, ACCEPT is written automatically only if MAX > MIN
        ' and MIN <= factor <= MAX. For example, MIN 0.9, MAX 1.1 and factor 1.0 sends ACCEPT,
        ' while factor 1.2 opens the correction-factor dialog. pr_sended stops a second ACCEPT
        ' being written.
        If pr_daqDevice.GetProtocol.IsTxCmdEnabled("ACCEPT", aCommandFlags) And pr_daqDevice.GetProtocol.IsTxCmdEnabled("REFUSE", aCommandFlags) Then
            If pr_sended = False Then
                If pr_daqDevice.GetParameter("CORRECTIONFACTORMAX", False) > pr_daqDevice.GetParameter("CORRECTIONFACTORMIN", False) AndAlso pr_daqDevice.GetParameter("CORRECTIONFACTORMAX", False) >= pr_daqDevice.GetParameter("CORRECTIONFACTOR", False) AndAlso pr_daqDevice.GetParameter("CORRECTIONFACTORMIN", False) <= pr_daqDevice.GetParameter("CORRECTIONFACTOR", False) Then
                    pr_sended = True
                    pr_daqDevice.Write("ACCEPT")
                Else
                    prs_showDialog(daqAlertCorrectionFactor)
                End If
            End If
        ElseIf pr_daqDevice.GetProtocol.IsTxCmdEnabled("ACCEPT", aCommandFlags) Then
            If pr_sended = False Then
                ' pr_sended is not set in this branch, so the continue dialog is shown again on
                ' each call while ACCEPT alone stays available. The beep setup and the first beep
                ' happen only when the dialog is not yet visible.
                daqAlertContinueAnalysis.IstcMessage = (pr_daqDevice.GetParameter("ANALYSISTYPE", False) = "IST")
                If daqAlertContinueAnalysis.Visible = True Then
                    prs_showDialog(daqAlertContinueAnalysis)
                Else
                    daqAlertContinueAnalysis.BeepCount = 5
                    daqAlertContinueAnalysis.AlertInterval = 15000
                    daqAlertContinueAnalysis.AlertEnabled = True
                    prs_showDialog(daqAlertContinueAnalysis)
                    daqAlertContinueAnalysis.PlayBeep()
                End If
            End If
        Else
            ' With no accept pending, the one-shot flag is reset and both decision dialogs are
            ' closed.
            pr_sended = False
            prs_hideDialog(daqAlertCorrectionFactor)
            prs_hideDialog(daqAlertContinueAnalysis)
        End If
        ' The preset countdown is decremented until it reaches zero; the preset analysis start
        ' below waits for it.
        If pr_presetCounter > 0 Then
            pr_presetCounter = pr_presetCounter - 1
        End If
        ' DRY and iDRY models skip all preset handling while in STANDBY or DEFROST.
        If Not ((aDevStep = "STANDBY" OrElse aDevStep = "DEFROST") AndAlso (pDeviceModel = "DRY" OrElse pDeviceModel = "iDRY")) Then
            If pr_presetFCO = True Then
                If pr_presetFCOEnabled = True Then
                    ' START&FCO is written only when the sample is above 10 and the working
                    ' temperature is below 1. The progress start time is not reset if FCO is
                    ' already running. Setting the counter to 10 means the preset start below can
                    ' fire no earlier than the tenth following call.
                    aTemp = CDec(pr_daqDevice.GetParameter("SAMPLETEMPERATURE", False))
                    If (aTemp > CType(10, Decimal)) AndAlso pr_daqDevice.GetParameter("WORKINGTEMPERATURE", False) < 1 Then
                        If pr_daqDevice.GetParameter("DEVICESTATUSSTEP", False) <> "FCORUNNING" Then
                            pr_startProgress = Now
                        End If
                        pr_daqDevice.Write("START&FCO")
                    Else
                        pr_startProgress = Now
                    End If
                    pr_presetFCO = False
                    pr_presetFCOEnabled = False
                    pr_presetCounter = 10
                End If
            ElseIf pr_preset = True AndAlso pr_presetFCO = False AndAlso pr_presetCounter <= 0 AndAlso (pr_daqDevice.GetProtocol.IsTxCmdEnabled("START&MCC", aCommandFlags) Or pr_daqDevice.GetProtocol.IsTxCmdEnabled("START&FST", aCommandFlags) Or pr_daqDevice.GetProtocol.IsTxCmdEnabled("START&MCO", aCommandFlags) Or pr_daqDevice.GetProtocol.IsTxCmdEnabled("START&IST", aCommandFlags) Or pr_daqDevice.GetProtocol.IsTxCmdEnabled("START&MCL", aCommandFlags) Or pr_daqDevice.GetProtocol.IsTxCmdEnabled("START&SAT", aCommandFlags)) Then
                If pr_presetSampleTime > "" Then
                    aPresetSampleTime = CShort(CInt(pr_presetSampleTime))
                    If pr_daqDevice.IsOpened Then
                        pr_daqDevice.SetParameter("MCOSAMPLETIME", aPresetSampleTime, True)
                        pr_daqDevice.Write("SET&TMC")
                    End If
                End If
                If pr_presetSampleMemories > "" Then
                    aPresetMemorie = CShort(CInt(pr_presetSampleMemories))
                    If pr_daqDevice.IsOpened Then
                        pr_daqDevice.SetParameter("MCOMEMORIES", aPresetMemorie, True)
                        pr_daqDevice.Write("SET&MMC")
                    End If
                End If
                If pr_presetSampleMclDuration > "" Then
                    aPresetMclDuration = CInt(pr_presetSampleMclDuration)
                    If pr_daqDevice.IsOpened Then
                        pr_daqDevice.SetParameter("MCLDURATION", aPresetMclDuration, False)
                        aModel = CStr(pr_daqDevice.GetParameter("DEVICEMODEL", False))
                        prs_sendControlCommand(aModel, "PADMCL", 0, 0)
                    End If
                End If
                ' The flag is cleared before the analysis starts, so later calls do not start it
                ' again.
                pr_preset = False
                prs_startAnalisi(pr_presetAnalysisType, pr_presetProjectCode, pr_presetSubProject, pr_presetSampleType, pr_presetSample, False)
            End If
            ' Counts down only while FCO is not running. For example, a value of 3 becomes 2, then
            ' 1, and on the third such call it arms pr_presetFCO and repeats the stored analysis
            ' with the last argument True.
            If pr_daqDevice.GetParameter("DEVICESTATUSSTEP", False) <> "FCORUNNING" AndAlso pr_presetFCOAfterStop > 0 Then
                If pr_presetFCOAfterStop > 1 Then
                    pr_presetFCOAfterStop = pr_presetFCOAfterStop - 1S
                Else
                    pr_presetFCOAfterStop = 0
                    pr_presetFCOEnabled = False
                    pr_presetFCO = True
                    prs_startAnalisi(pr_repeatData1, pr_repeatData2, pr_repeatData6, pr_repeatData3, pr_repeatData4, True)
                End If
            End If
        End If
        ' A sync or history status opens a wait-only dialog once, and only if no dialog with an
        ' action is currently showing.
        If rlCommandStatus.Text.ToLower.IndexOf("syncro") >= 0 OrElse rlCommandStatus.Text.ToLower.IndexOf("histo") >= 0 Then
            If pr_alertSyncro = False AndAlso (daqAlertMessage.Action = "" OrElse Not daqAlertMessage.Visible = True) Then
                pr_alertSyncro = True
                daqAlertMessage.AlertEnabled = False
                daqAlertMessage.YesNo = False
                daqAlertMessage.OnlyWait = True
                daqAlertMessage.Message = rlCommandStatus.Text
                daqAlertMessage.Action = ""
                prs_showDialog(daqAlertMessage)
            End If
        Else
            If pr_alertSyncro = True Then
                ' The dialog is hidden only if it still carries a sync/history message with no
                ' action, so any other dialog opened in the meantime stays open.
                If daqAlertMessage.Action = "" AndAlso (daqAlertMessage.Message.ToLower.IndexOf("syncro") >= 0 OrElse daqAlertMessage.Message.ToLower.IndexOf("histo") >= 0) Then
                    daqAlertMessage.OnlyWait = False
                    prs_hideDialog(daqAlertMessage)
                End If
            End If
            pr_alertSyncro = False
        End If
    End Sub


End Class
