' Refreshes the panel's command buttons, alert dialogs, preset-driven analysis starts and
' temperature-certification controls from the device's current command flags and status.
' prs_checkCommands reads the status and the command flag array once, then tests each command name
' against that same array through the protocol's IsTxCmdEnabled. When SET&C1V is allowed and a
' password check passes, it calls prs_checkCalibrations. That method asks RabInfo whether the
' "certcal" module is enabled for the device serial and uses prf_getCertDataInfo to read the
' matching certificate file. Guard flags kept in form fields (pr_idle, pr_sended, pr_alertWaiting,
' pr_alertSyncro) and the preset counters make each dialog show, command write or preset start
' happen once per state change across repeated calls.
Partial Public Class RfPanel
    Inherits Telerik.WinControls.UI.RadForm

    ' preset

    ' flags

    ' private data


    Private Function prf_getCertDataInfo(pID As String, pPath As String, ByRef poutData() As String) As String

        Dim strText As String
        Dim strFile As String
        Dim strOut() As String

        ' The empty string is the result whenever the file is missing, has fewer than four lines,
        ' or reading throws; the exception is swallowed and poutData is left unchanged.
        prf_getCertDataInfo = ""
        Try

            ' pPath is concatenated directly, so it must already end with a directory separator;
            ' for example pPath "certs\" and pID "12" give "certs\certdata_12.dat".
            strFile = pPath & "certdata_" & pID & ".dat"
            ' check file exists
            If System.IO.File.Exists(strFile) Then

                strOut = System.IO.File.ReadAllLines(strFile)
                ' Indexes 2 and 3, the third and fourth lines, make up the returned text, so at
                ' least four lines are required.
                If strOut.Length >= 4 Then
                    strText = strOut(2) & vbCrLf & strOut(3)
                    prf_getCertDataInfo = strText
                    ' The whole line array goes back through the ByRef argument, not just the two
                    ' lines joined into the result.
                    poutData = strOut
                End If

            End If

        Catch ex As Exception

        End Try

    End Function

    ''' <summary>
    ''' Updates the key picture box, pr_isokeydata, the enablement label and the import button from
    ''' the "certcal" module state; strData2 must hold at least four elements whenever its text is
    ''' built.
    ''' </summary>
    Private Sub prs_checkCalibrations()
        Dim strKey As String
        Dim strPath As String
        Dim strData1() As String
        Dim strData2() As String
        Dim strTemp As String
        Dim intMode As Short
        Dim strLines() As String
        Dim blnSend As Boolean
        Dim strSubFolder As String
        Dim strCertData() As String

        ' The device serial is the key passed to IsModuleEnabled.
        strKey = pr_daqDevice.GetParameter("SERIAL", False)
        ' These locals are reset before being passed ByRef; IsModuleEnabled fills strData2,
        ' strPath, strSubFolder and blnSend.
        strData1 = Nothing
        strData2 = Nothing
        strTemp = ""
        strPath = ""
        intMode = 0
        If RabInfo.IsModuleEnabled("certcal", intMode, strKey, strData2, strData1, strTemp, strPath, strLines, blnSend, strSubFolder) Then
            pbISOKey.Image = My.Resources.chiavetta_inserita
            ' Characters 0 to 5 and 8 to 9 of the second element are kept, so "ABCDEFGHIJ" shows
            ' as "ABCDEFIJ"; that element needs at least ten characters.
            pbISOKey.Text = "ID " & strData2(0) & vbCrLf & strData2(1).Substring(0, 6) & strData2(1).Substring(8, 2)
            ' Only when the third element equals "usato" is the certificate file read and the
            ' fourth element appended, parsed as hexadecimal; "1F" shows as 31.
            If strData2(2) = "usato" Then
                pr_isokeydata = prf_getCertDataInfo(strData2(0), strPath & strSubFolder, strCertData)
                pbISOKey.Text = pbISOKey.Text & vbCrLf & Convert.ToInt32(strData2(3), 16)
            Else
                pr_isokeydata = ""
            End If
            pbISOKey.Visible = True
            ' The StartsWith test changes the label and the import button only on a transition, so
            ' repeated calls leave them untouched.
            If Not labAbilitazioni.Text.StartsWith("Temperature certification enabled") Then
                labAbilitazioni.Text = "Temperature certification enabled"
                rbImportTempCertification.Enabled = True
            End If
        Else
            ' With the module disabled, blnSend picks between showing the used-key image with
            ' counter and certificate data, or hiding the key entirely.
            If blnSend Then
                pbISOKey.Image = My.Resources.chiavetta_usata
                pbISOKey.Text = "ID " & strData2(0) & vbCrLf & strData2(1).Substring(0, 6) & strData2(1).Substring(8, 2) & vbCrLf & Convert.ToInt32(strData2(3), 16)
                pr_isokeydata = prf_getCertDataInfo(strData2(0), strPath & strSubFolder, strCertData)
                pbISOKey.Visible = True
            Else
                pr_isokeydata = ""
                pbISOKey.Visible = False
            End If
            ' Same transition guard as the enabled branch; the import button is disabled only when
            ' the label changes.
            If Not labAbilitazioni.Text.StartsWith("Temperature certification disabled") Then
                labAbilitazioni.Text = "Temperature certification disabled"
                rbImportTempCertification.Enabled = False
            End If
        End If
    End Sub

    ''' <summary>
    ''' Recomputes every command control on each call; pDeviceModel only affects the stand-by button
    ''' and the DRY/iDRY preset exclusion.
    ''' </summary>
    Private Sub prs_checkCommands(ByVal pDeviceModel As String)

        Dim strDeviceStatus As String
        Dim aflags() As Integer
        Dim valueD As Decimal
        Dim valueU As Int16
        Dim valueM As Int16
        Dim valueT As Integer
        Dim strDeviceModel As String


        strDeviceStatus = pr_daqDevice.GetParameter("DEVICESTATUS", False)
        aflags = pr_daqDevice.GetParameter("DEVICECOMMANDFLAGS", False)

        'rbOFF
        If pr_daqDevice.GetProtocol().IsTxCmdEnabled("OFF", aflags) Then
            pr_PlayEnabled = False
            rbOFF.Image = My.Resources._stop
            ttMain.SetToolTip(rbOFF, "OFF")
            If Not rbOFF.Enabled Then
                pr_idle = False
            End If
            rbOFF.Enabled = True
        ElseIf pr_daqDevice.GetProtocol().IsTxCmdEnabled("ON", aflags) Then
            ' pr_idle is set only on entering the play state, i.e. unless play was already shown
            ' with the button enabled.
            If Not (pr_PlayEnabled AndAlso rbOFF.Enabled) Then
                pr_idle = True
            End If
            pr_PlayEnabled = True
            rbOFF.Image = My.Resources.play
            ttMain.SetToolTip(rbOFF, "ON")
            rbOFF.Enabled = True
            ' The device connection is closed on every call in which ON is the allowed command.
            pr_daqDevice.Close()
        Else
            ' With neither ON nor OFF allowed, pr_idle is cleared only if the button had been
            ' enabled.
            If rbOFF.Enabled Then
                pr_idle = False
            End If
            rbOFF.Enabled = False
        End If

        ' rbScaleDown e rbScaleUp
        If pr_daqDevice.GetProtocol().IsTxCmdEnabled("SCALEDOWN", aflags) Then
            rbScaleDown.Enabled = True
        Else
            rbScaleDown.Enabled = False
        End If
        If pr_daqDevice.GetProtocol().IsTxCmdEnabled("SCALEUP", aflags) Then
            rbScaleUp.Enabled = True
        Else
            rbScaleUp.Enabled = False
        End If

        ' rbDefrost
        If pr_daqDevice.GetProtocol().IsTxCmdEnabled("STRDEF", aflags) Then
            rbDefrost.Visible = True
        Else
            rbDefrost.Visible = False
        End If


        ' rbStandBy
        If pDeviceModel = "Alfa 2012 WIS" Then
            rbStandBy.Enabled = False
            rbStandBy.Image = My.Resources.pause
            ttMain.SetToolTip(rbStandBy, "STAND BY")
        ElseIf pr_daqDevice.GetProtocol().IsTxCmdEnabled("STANDBY", aflags) Then
            rbStandBy.Enabled = True
            rbStandBy.Image = My.Resources.pause
            ttMain.SetToolTip(rbStandBy, "STAND BY")
        ElseIf pr_daqDevice.GetProtocol().IsTxCmdEnabled("RUN", aflags) Then
            rbStandBy.Enabled = True
            rbStandBy.Image = My.Resources.play
            ttMain.SetToolTip(rbStandBy, "ON")
        Else
            rbStandBy.Enabled = False
            rbStandBy.Image = My.Resources.pause
            ttMain.SetToolTip(rbStandBy, "STAND BY")
        End If

        ' rbCalibrate
        If pr_fcoCounter = 0 AndAlso pr_daqDevice.GetProtocol().IsTxCmdEnabled("START&CAL", aflags) Then
            rbCalibrate.Enabled = True

        Else
            rbCalibrate.Enabled = False
        End If


        ' rbStartStopClean
        If pr_daqDevice.GetProtocol().IsTxCmdEnabled("START&LAV", aflags) Then
            rbStartStopClean.Enabled = True
            rbStartStopClean.Text = "CLEAN"
            ttMain.SetToolTip(rbStartStopClean, "CLEAN PROBES")
        Else
            ' Any one of the seven START& analysis commands makes the button START; Or evaluates
            ' every operand.
            If pr_daqDevice.GetProtocol().IsTxCmdEnabled("START&MCC", aflags) Or
               pr_daqDevice.GetProtocol().IsTxCmdEnabled("START&FST", aflags) Or
               pr_daqDevice.GetProtocol().IsTxCmdEnabled("START&MCO", aflags) Or
               pr_daqDevice.GetProtocol().IsTxCmdEnabled("START&IST", aflags) Or
               pr_daqDevice.GetProtocol().IsTxCmdEnabled("START&DIT", aflags) Or
               pr_daqDevice.GetProtocol().IsTxCmdEnabled("START&MCL", aflags) Or
               pr_daqDevice.GetProtocol().IsTxCmdEnabled("START&SAT", aflags) Then
                rbStartStopClean.Text = "START"
                ttMain.SetToolTip(rbStartStopClean, "START ANALYSIS")
                rbStartStopClean.Enabled = True
            ElseIf pr_daqDevice.GetProtocol().IsTxCmdEnabled("STOP", aflags) Then
                rbStartStopClean.Text = "STOP"
                ttMain.SetToolTip(rbStartStopClean, "STOP")
                rbStartStopClean.Enabled = True
            Else
                rbStartStopClean.Enabled = False
            End If
            ' A positive pr_fcoCounter overrides the enable above and shows the waiting dialog
            ' once; pr_alertWaiting prevents re-showing and is reset when the counter reaches
            ' zero.
            If pr_fcoCounter > 0 Then
                rbStartStopClean.Enabled = False
                rlDeviceStatus.Text = My.Resources.PI_WaitingStability
                If Not pr_alertWaiting Then
                    pr_alertWaiting = True
                    daqAlertMessage.AlertEnabled = False
                    daqAlertMessage.YesNo = False
                    daqAlertMessage.OnlyWait = True
                    daqAlertMessage.Message = rlDeviceStatus.Text
                    daqAlertMessage.Action = ""
                    prs_showDialog(daqAlertMessage)
                End If
            Else
                If pr_alertWaiting Then
                    daqAlertMessage.OnlyWait = False
                    prs_hideDialog(daqAlertMessage)
                End If
                pr_alertWaiting = False
            End If
        End If

        ' menu temperature 
        If pr_daqDevice.GetProtocol().IsTxCmdEnabled("SET&C1V", aflags) Then
            ' The first password check passing enables calibration too; only the second passing
            ' enables certification alone.
            If VerifyPassword(True, True) Then
                prs_checkCalibrations()
                rbTemperatureCertification.Enabled = True
                rbTemperatureCalibration.Enabled = True
            ElseIf VerifyPassword(True, False) Then
                prs_checkCalibrations()
                rbTemperatureCertification.Enabled = True
                rbTemperatureCalibration.Enabled = False
            Else
                ' Without a passing check all temperature controls are disabled and the key
                ' picture hidden, so prs_checkCalibrations never runs.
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

        ' alert control
        If pr_daqDevice.GetProtocol().IsTxCmdEnabled("ACCEPT", aflags) And pr_daqDevice.GetProtocol().IsTxCmdEnabled("REFUSE", aflags) Then
            If Not pr_sended Then
                If pr_daqDevice.GetParameter("CORRECTIONFACTORMAX", False) > pr_daqDevice.GetParameter("CORRECTIONFACTORMIN", False) AndAlso pr_daqDevice.GetParameter("CORRECTIONFACTORMAX", False) >= pr_daqDevice.GetParameter("CORRECTIONFACTOR", False) AndAlso pr_daqDevice.GetParameter("CORRECTIONFACTORMIN", False) <= pr_daqDevice.GetParameter("CORRECTIONFACTOR", False) Then
                    pr_sended = True
                    pr_daqDevice.Write("ACCEPT")
                Else
                    prs_showDialog(daqAlertCorrectionFactor)
                End If
            End If
        ElseIf pr_daqDevice.GetProtocol().IsTxCmdEnabled("ACCEPT", aflags) Then
            If Not pr_sended Then
                ' The message variant is chosen by whether the analysis type is "IST".
                daqAlertContinueAnalysis.IstcMessage = (pr_daqDevice.GetParameter("ANALYSISTYPE", False) = "IST")
                ' An already visible dialog is only reshown; otherwise it is set to beep 5 times
                ' at a 15000 ms interval and beeps immediately.
                If daqAlertContinueAnalysis.Visible Then
                    prs_showDialog(daqAlertContinueAnalysis)
                Else
                    daqAlertContinueAnalysis.BeepCount = 5
                    daqAlertContinueAnalysis.AlertInterval = 15 * 1000
                    daqAlertContinueAnalysis.AlertEnabled = True
                    prs_showDialog(daqAlertContinueAnalysis)
                    daqAlertContinueAnalysis.PlayBeep()
                End If
            End If
        Else
            ' Once neither command is allowed, pr_sended resets so the next accept prompt is
            ' handled anew, and both dialogs close.
            pr_sended = False
            prs_hideDialog(daqAlertCorrectionFactor)
            prs_hideDialog(daqAlertContinueAnalysis)
        End If

        ' gestione preset

        If pr_presetCounter > 0 Then
            pr_presetCounter -= 1
        End If
        ' Preset handling is skipped entirely for DRY or iDRY models in STANDBY or DEFROST.
        If Not ((strDeviceStatus = "STANDBY" OrElse strDeviceStatus = "DEFROST") AndAlso (pDeviceModel = "DRY" OrElse pDeviceModel = "iDRY")) Then
            If pr_presetFCO AndAlso pr_presetFCOEnabled Then
                valueD = pr_daqDevice.GetParameter("SAMPLETEMPERATURE", False)
                ' START&FCO is written only when sample temperature exceeds 10 and working
                ' temperature is below 1, e.g. 12 and 0; pr_startProgress is reset unless FCO is
                ' already running.
                If valueD > 10 AndAlso pr_daqDevice.GetParameter("WORKINGTEMPERATURE", False) < 1 Then
                    If pr_daqDevice.GetParameter("DEVICESTATUSSTEP", False) <> "FCORUNNING" Then
                        pr_startProgress = Now
                    End If
                    pr_daqDevice.Write("START&FCO")
                Else
                    pr_startProgress = Now
                End If
                ' Both FCO flags are cleared whether or not the command was written, so the FCO
                ' preset is attempted once.
                pr_presetFCO = False
                pr_presetFCOEnabled = False
                pr_presetCounter = 10
            ElseIf pr_preset AndAlso Not pr_presetFCO AndAlso pr_presetCounter <= 0 AndAlso (pr_daqDevice.GetProtocol().IsTxCmdEnabled("START&MCC", aflags) Or
               pr_daqDevice.GetProtocol().IsTxCmdEnabled("START&FST", aflags) Or
               pr_daqDevice.GetProtocol().IsTxCmdEnabled("START&MCO", aflags) Or
               pr_daqDevice.GetProtocol().IsTxCmdEnabled("START&IST", aflags) Or
               pr_daqDevice.GetProtocol().IsTxCmdEnabled("START&DIT", aflags) Or
               pr_daqDevice.GetProtocol().IsTxCmdEnabled("START&MCL", aflags) Or
               pr_daqDevice.GetProtocol().IsTxCmdEnabled("START&SAT", aflags)) Then
                ' Each optional preset value is applied only when non-empty and the device is
                ' open, each parameter followed by the write command that sends it.
                If pr_presetSampleTime > "" Then
                    valueU = CInt(pr_presetSampleTime)
                    If pr_daqDevice.IsOpened() Then
                        pr_daqDevice.SetParameter("MCOSAMPLETIME", valueU, True)
                        pr_daqDevice.Write("SET&TMC")
                    End If
                End If
                If pr_presetSampleMemories > "" Then
                    valueM = CInt(pr_presetSampleMemories)
                    If pr_daqDevice.IsOpened() Then
                        pr_daqDevice.SetParameter("MCOMEMORIES", valueM, True)
                        pr_daqDevice.Write("SET&MMC")
                    End If
                End If
                If pr_presetSampleMclDuration > "" Then
                    ' The duration string is converted implicitly on assignment to the Integer.
                    valueT = pr_presetSampleMclDuration
                    If pr_daqDevice.IsOpened Then
                        ' The MCL duration is sent through prs_sendControlCommand with PADMCL
                        ' rather than a direct Write.
                        pr_daqDevice.SetParameter("MCLDURATION", valueT, False)
                        strDeviceModel = pr_daqDevice.GetParameter("DEVICEMODEL", False)
                        prs_sendControlCommand(strDeviceModel, "PADMCL", 0, 0)
                    End If
                End If
                ' pr_preset is cleared before the start call so the preset analysis starts only
                ' once.
                pr_preset = False
                prs_startAnalisi(pr_presetAnalysisType, pr_presetProjectCode, pr_presetSubProject, pr_presetSampleType, pr_presetSample, False)
            End If

            ' pr_presetFCOAfterStop counts down qualifying calls; starting from 3 it becomes 2,
            ' then 1, and the repeat analysis starts on the third call.
            If pr_daqDevice.GetParameter("DEVICESTATUSSTEP", False) <> "FCORUNNING" AndAlso pr_presetFCOAfterStop > 0 Then
                If pr_presetFCOAfterStop > 1 Then
                    pr_presetFCOAfterStop -= 1
                Else
                    pr_presetFCOAfterStop = 0
                    pr_presetFCOEnabled = False
                    ' For non-SAT repeats pr_presetFCO is set, but the FCO branch also needs
                    ' pr_presetFCOEnabled, which was just cleared.
                    If Not pr_repeatData1 = "SAT" Then
                        pr_presetFCO = True
                    End If
                    prs_startAnalisi(pr_repeatData1, pr_repeatData2, pr_repeatData6, pr_repeatData3, pr_repeatData4, True)
                End If
            End If
        End If

        ' check warning message
        If rlCommandStatus.Text.ToLower().IndexOf("syncro") >= 0 OrElse rlCommandStatus.Text.ToLower().IndexOf("histo") >= 0 Then
            If Not pr_alertSyncro AndAlso (daqAlertMessage.Action = "" OrElse Not daqAlertMessage.Visible) Then
                pr_alertSyncro = True
                daqAlertMessage.AlertEnabled = False
                daqAlertMessage.YesNo = False
                daqAlertMessage.OnlyWait = True
                daqAlertMessage.Message = rlCommandStatus.Text
                daqAlertMessage.Action = ""
                prs_showDialog(daqAlertMessage)
            End If
        Else
            If pr_alertSyncro Then
                ' The dialog is hidden only if it still shows a syncro/histo message with no
                ' action, so another message reusing it is not closed.
                If daqAlertMessage.Action = "" AndAlso (daqAlertMessage.Message.ToLower().IndexOf("syncro") >= 0 OrElse daqAlertMessage.Message.ToLower().IndexOf("histo") >= 0) Then
                    daqAlertMessage.OnlyWait = False
                    prs_hideDialog(daqAlertMessage)
                End If
            End If
            pr_alertSyncro = False
        End If

    End Sub

End Class
