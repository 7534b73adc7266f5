' Both answers of the shared alert dialog daqAlertMessage are handled here, and each handler picks
' its branch from the dialog's Action string set by whoever showed it. A branch either hides the
' dialog, sends a control command, writes a command to pr_daqDevice, or sets a new Message and
' Action on the same dialog instance and shows it again. That re-use chains prompts, for example
' "START&FCO" followed by "REQUESTANALYSIS". State passes through the panel's pr_ fields, such as
' the preset values and the pr_startAnalysisChecked and pr_lockProbeCalibration flags, which
' decide whether follow-up prompts appear.
Imports System.IO

Partial Public Class RfPanel2
    Inherits Telerik.WinControls.UI.RadForm

#Region "Attributes&Properties"


#End Region

#Region "Methods"

#Region "Private"

    ''' <summary>
    ''' No-answer handler. The dialog is hidden before Action is read, so branches that chain a new
    ''' question must configure the same instance again and show it.
    ''' </summary>
    Private Sub daqAlertMessage_OnNO() Handles daqAlertMessage.OnNO
        Dim deviceModel As String = pr_daqDevice.GetParameter("DEVICEMODEL")
        Dim deviceCmds As Integer()
        Dim dataResult As Integer
        Dim dbPath As String

        Me.prs_hideDialog(daqAlertMessage)

        ' "STOP", "STOPPRESET" and "CLOSE" match with empty bodies only so that they do not reach
        ' Case Else and its MCLCONTINUE_ prefix test.
        Select Case daqAlertMessage.Action
            Case "START&FCO"
                Me.prs_sendControlCommand(deviceModel, "CLOSEW", 1, 0)
                ' Both operands are Booleans, so the non-short-circuit And gives the same result
                ' as AndAlso. The analysis prompt is offered only when no analysis start is
                ' checked and probe calibration is not locked.
                If pr_startAnalysisChecked = False And pr_lockProbeCalibration = False Then
                    daqAlertMessage.AlertEnabled = False
                    daqAlertMessage.YesNo = True
                    daqAlertMessage.OnlyWait = False
                    daqAlertMessage.Message = My.Resources.PI_daqMessageStart
                    daqAlertMessage.Action = "REQUESTANALYSIS"
                    Me.prs_showDialog(daqAlertMessage)
                End If
            Case "STOP"
            Case "STOPPRESET"
            ' Declining CLOSEOFF asks a follow-up question whose Action is "CLOSE". OK on it
            ' reaches ClosePanel in the OK handler, and No on it does nothing.
            Case "CLOSEOFF"
                daqAlertMessage.AlertEnabled = False
                daqAlertMessage.YesNo = True
                daqAlertMessage.OnlyWait = False
                daqAlertMessage.Message = My.Resources.LINUX_OFFCANCEL
                daqAlertMessage.Action = "CLOSE"
                Me.prs_showDialog(daqAlertMessage)

            Case "CLOSE"
                '--- do nothing
            Case "MCLEND"
                'Send Stop
                deviceCmds = pr_daqDevice.GetParameter("DEVICECOMMANDFLAGS")
                ' STOP is written only when the protocol reports it enabled for the device's
                ' command flags. Otherwise pr_preset and every preset string keep their values.
                If pr_daqDevice.GetProtocol.IsTxCmdEnabled("STOP", deviceCmds) = True Then
                    pr_daqDevice.Write("STOP")
                    pr_preset = False
                    pr_presetAnalysisType = ""
                    pr_presetProjectCode = ""
                    pr_presetSubProject = ""
                    pr_presetSampleType = ""
                    pr_presetSample = ""
                    pr_presetSampleTime = ""
                    pr_presetSampleMemories = ""
                    pr_presetSampleMclDuration = ""
                End If
            Case "REQUESTANALYSIS"
                ' pr_presetFCOEnabled is raised only if pr_presetFCO was already set, and neither
                ' flag is cleared on this path.
                If pr_presetFCO = True Then pr_presetFCOEnabled = True
                Me.prs_sendControlCommand(deviceModel, "CLOSEW", 2, 1)
            Case "ENDPROBECALIBRATION"
                Me.prs_sendControlCommand(deviceModel, "CLOSEW", 7, 0)
            Case Else
                ' Substring(12) takes everything after the 12-character "MCLCONTINUE_" prefix, so
                ' "MCLCONTINUE_37" yields 37. Assigning it to an Integer converts the text, and a
                ' suffix that is not numeric raises a conversion exception.
                If daqAlertMessage.Action.StartsWith("MCLCONTINUE_") Then
                    dataResult = daqAlertMessage.Action.Substring(12)
                    dbPath = SharedFunctions.GetDBPath
                    ' The truncated-analysis reset runs only if OpenDB succeeds. A failed open
                    ' skips it without any message to the user.
                    If pr_dbFunc.OpenDB(dbPath) Then
                        pr_dbFunc.ResetTruncatedAnalysis(dataResult)
                        pr_dbFunc.CloseDB()
                    End If
                End If
        End Select
    End Sub

    ''' <summary>
    ''' OK-answer handler. Unlike the No handler, each case decides for itself whether to hide the
    ''' dialog, and "CLOSE" does not hide it at all.
    ''' </summary>
    Private Sub daqAlertMessage_OnOK() Handles daqAlertMessage.OnOK
        Dim deviceModel As String = pr_daqDevice.GetParameter("DEVICEMODEL")
        Dim deviceStatus As String
        Dim deviceCmds As Integer()
        Dim dataResult As Object
        Dim sampleTemp As Decimal
        Dim dataTmp As String
        Dim dataVersion As Short
        Dim dataRevision As Short

        Select Case daqAlertMessage.Action
            Case "PANELCLOSE"
                Me.prs_hideDialog(daqAlertMessage)
                ' OnOFF is raised with pr_ip before PanelClose, so listeners are notified while
                ' the panel is still open.
                RaiseEvent OnOFF(pr_ip)
                Me.PanelClose()
            Case "SRVON", "SRVOFF"
                Me.prs_hideDialog(daqAlertMessage)
            Case "CERTIMP", "CERTNOIMP"
                Me.prs_hideDialog(daqAlertMessage)
            Case "UPGRADE"
                Me.prs_hideDialog(daqAlertMessage)
                pr_iseriesUpgradeAlert = False
            Case "ALRTCOND"
                Me.prs_hideDialog(daqAlertMessage)
                Me.prs_sendControlCommand(deviceModel, "CLOSEW", 11, 0)
            Case "CLOSEOFF"
                Me.prs_hideDialog(daqAlertMessage)
                Me.prs_sendControlCommand(deviceModel, "CLOSEW", 0, 0)
            Case "CLOSE"
                Me.ClosePanel()
            Case "NODISPENSER"
                Me.prs_hideDialog(daqAlertMessage)
                ' A sample temperature above 10 with a working temperature below 1 (for example 12
                ' and 0) leads to the START&FCO question, as long as FCO is not checked and
                ' calibration is not locked. With a sample temperature of 8 the code falls to the
                ' REQUESTANALYSIS question instead. If neither condition holds, the dialog simply
                ' stays hidden.
                sampleTemp = pr_daqDevice.GetParameter("SAMPLETEMPERATURE")
                If sampleTemp > 10 AndAlso pr_daqDevice.GetParameter("WORKINGTEMPERATURE") < 1 AndAlso pr_startFCOChecked = False AndAlso pr_lockProbeCalibration = False Then
                    daqAlertMessage.AlertEnabled = False
                    daqAlertMessage.YesNo = True
                    daqAlertMessage.OnlyWait = False
                    daqAlertMessage.Message = My.Resources.PI_CalculateCorrect
                    daqAlertMessage.Action = "START&FCO"
                    Me.prs_showDialog(daqAlertMessage)
                ElseIf pr_startAnalysisChecked = False And pr_lockProbeCalibration = False Then
                    daqAlertMessage.AlertEnabled = False
                    daqAlertMessage.YesNo = True
                    daqAlertMessage.OnlyWait = False
                    daqAlertMessage.Message = My.Resources.PI_daqMessageStart
                    daqAlertMessage.Action = "REQUESTANALYSIS"
                    Me.prs_showDialog(daqAlertMessage)
                End If
            Case "FATAL"
                Me.prs_hideDialog(daqAlertMessage)
                Me.Close()
            Case "ENDPROBECALIBRATION"
                ' The command is sent before hiding here, whereas the No handler hides first and
                ' then sends the same command.
                Me.prs_sendControlCommand(deviceModel, "CLOSEW", 7, 0)
                Me.prs_hideDialog(daqAlertMessage)
            Case "CERTCALERROR"
                Me.prs_hideDialog(daqAlertMessage)
            Case "newsampletypepwdfail"
                Me.prs_hideDialog(daqAlertMessage)
                ' Both password-failure cases restore the start-analysis popup only when
                ' pr_startVisible says it was showing.
                If pr_startVisible Then
                    daqPopUpStartAnalysis.Visible = True
                End If
            Case "editsampletypepwdfail"
                Me.prs_hideDialog(daqAlertMessage)
                If pr_startVisible Then
                    daqPopUpStartAnalysis.Visible = True
                End If
            Case "pwdfail"
                Me.prs_hideDialog(daqAlertMessage)
            Case "CERTCALOK"
                Me.prs_hideDialog(daqAlertMessage)
                ' The certification upload runs only for the three listed models and only with a
                ' positive pr_tempLicenseId. The wait dialog gets an empty Action, so an OK on it
                ' lands in Case Else and only hides it.
                If deviceModel = "iDRY" Or deviceModel = "iLIFE" Or deviceModel = "iBATH" Then
                    If pr_tempLicenseId > 0 Then
                        daqAlertMessage.AlertEnabled = True
                        daqAlertMessage.YesNo = False
                        daqAlertMessage.OnlyWait = True
                        daqAlertMessage.Message = "Sending certification to device"
                        daqAlertMessage.Action = ""
                        Me.prs_showDialog(daqAlertMessage)

                        ' pr_fileUploading records which upload is in flight, and pr_uploading is
                        ' set only after the CERTXT write has been issued.
                        pr_fileUploading = "CERTXT"

                        ' pr_dataTempCalDrive is joined without a separator, so it must already
                        ' end with one. A drive of "E:\" and an update value of "5" give
                        ' "E:\KeyData\certdata_5.dat" when the KeyData folder exists.
                        If Directory.Exists(pr_dataTempCalDrive & "KeyData") Then
                            pr_daqDevice.SetParameter("UPLOADPATH", pr_dataTempCalDrive & "KeyData\certdata_" & pr_dataTempCalUpdate(0) & ".dat")
                        Else
                            pr_daqDevice.SetParameter("UPLOADPATH", pr_dataTempCalDrive & "certdata_" & pr_dataTempCalUpdate(0) & ".dat")
                        End If
                        pr_daqDevice.Write("CERTXT")
                        pr_uploading = True
                    End If
                End If
            Case Else
                Dim LicenseModuleFST As Boolean
                ' The flag is True when the "claristar" module is not enabled, and it is passed to
                ' GetSampleTypesDT to select the sample types listed.
                LicenseModuleFST = Not (RabInfo.IsModuleEnabled("claristar"))

                ' With the device closed, any remaining action only hides the dialog, and the
                ' START&FCO follow-up below is skipped.
                If pr_daqDevice.IsOpened Then
                    deviceStatus = pr_daqDevice.GetParameter("DEVICESTATUS")
                    If daqAlertMessage.Action = "REQUESTANALYSIS" Then
                        ' The original working temperature is captured only while pr_workTempReset
                        ' is False. Later requests keep the first captured value.
                        If Not pr_workTempReset Then
                            pr_workTempTriggered = False
                            pr_workTempReset = True
                            pr_workTempOriginal = pr_daqDevice.GetParameter("WORKINGTEMPERATURE")
                        End If
                        Me.prs_sendControlCommand(deviceModel, "CLOSEW", 2, 0)
                        Me.prs_hideDialog(daqAlertMessage)

                        dataTmp = SharedFunctions.GetDBPath
                        deviceCmds = pr_daqDevice.GetParameter("DEVICECOMMANDFLAGS")
                        If deviceModel = "iLIFE" OrElse deviceModel = "iDRY" Then
                            daqPopUpStartAnalysis.FilterNames = True
                        Else
                            daqPopUpStartAnalysis.FilterNames = False
                        End If

                        ' Each start option is enabled from the protocol's availability check for
                        ' that command. The "Magic" model switches several options off outright.
                        daqPopUpStartAnalysis.MCOEnabled = pr_daqDevice.GetProtocol.IsTxCmdAvailable("START&MCO", 1, 0, pr_daqDevice)

                        If deviceModel = "Magic" Then
                            daqPopUpStartAnalysis.MCLEnabled = False
                            daqPopUpStartAnalysis.MCCEnabled = False
                            daqPopUpStartAnalysis.FSTEnabled = False
                            daqPopUpStartAnalysis.ISTEnabled = False
                            daqPopUpStartAnalysis.IPTEnabled = False
                        Else
                            daqPopUpStartAnalysis.MCLEnabled = pr_daqDevice.GetProtocol.IsTxCmdAvailable("START&MCL", 1, 0, pr_daqDevice)
                            daqPopUpStartAnalysis.MCCEnabled = pr_daqDevice.GetProtocol.IsTxCmdAvailable("START&MCC", 1, 0, pr_daqDevice)
                            daqPopUpStartAnalysis.FSTEnabled = pr_daqDevice.GetProtocol.IsTxCmdAvailable("START&FST", 1, 0, pr_daqDevice)
                            daqPopUpStartAnalysis.ISTEnabled = pr_istcenabled AndAlso pr_daqDevice.GetProtocol.IsTxCmdAvailable("START&IST", 1, 0, pr_daqDevice)
                            daqPopUpStartAnalysis.IPTEnabled = True
                        End If

                        If deviceModel = "Alfa 2012 WIS" Then
                            daqPopUpStartAnalysis.SATEnabled = False
                        Else
                            daqPopUpStartAnalysis.SATEnabled = pr_daqDevice.GetProtocol.IsTxCmdAvailable("START&SAT", 1, 0, pr_daqDevice)
                        End If

                        ' The popup is cleared before its tables are filled. If the database
                        ' cannot be opened, the project and sample-type tables are set to Nothing,
                        ' while AnalysisTypeSampleTypeDT is left as Clear set it.
                        daqPopUpStartAnalysis.Clear()
                        daqPopUpStartAnalysis.OnlyRead = False
                        If pr_dbFunc.OpenDB(dataTmp) Then
                            daqPopUpStartAnalysis.ProjectsDT = pr_dbFunc.GetProjectDT("V")
                            daqPopUpStartAnalysis.AnalysisTypeSampleTypeDT = pr_dbFunc.GetSampleTypeParametersDT(0)
                            daqPopUpStartAnalysis.SampleTypesDT = pr_dbFunc.GetSampleTypesDT(LicenseModuleFST)
                            pr_dbFunc.CloseDB()
                        Else
                            daqPopUpStartAnalysis.ProjectsDT = Nothing
                            daqPopUpStartAnalysis.SampleTypesDT = Nothing
                        End If

                        daqPopUpStartAnalysis.Preset = True

                        dataVersion = pr_daqDevice.GetParameter("VERSION")
                        dataRevision = pr_daqDevice.GetParameter("REVISION")

                        ' Version and revision are joined as two-digit strings: version 2 with
                        ' revision 11 gives "0211", which is 211 and passes, and revision 10 gives
                        ' 210, which fails unless the model is one of the two named. This check
                        ' overrides the FSTEnabled and SATEnabled values set earlier from the
                        ' protocol.
                        If CInt(Format(dataVersion, "00") & Format(dataRevision, "00")) >= 211 OrElse deviceModel = "Alfa 2012 WIS" OrElse deviceModel = "Life 2012" Then
                            If deviceModel <> "Magic" Then
                                daqPopUpStartAnalysis.FSTEnabled = True
                            End If

                            If deviceModel = "Alfa 2012 WIS" Then
                                daqPopUpStartAnalysis.SATEnabled = False
                            Else
                                daqPopUpStartAnalysis.SATEnabled = True
                            End If
                        Else
                            daqPopUpStartAnalysis.FSTEnabled = False
                            daqPopUpStartAnalysis.SATEnabled = False
                        End If

                        ' The current device settings are copied into the popup right before it is
                        ' shown, so it opens with live values.
                        daqPopUpStartAnalysis.MCLStability = pr_daqDevice.GetParameter("MCLSTABILITYEND")
                        daqPopUpStartAnalysis.CurrentWorkingTemperature = pr_daqDevice.GetParameter("WORKINGTEMPERATURE")
                        daqPopUpStartAnalysis.CurrentMCCTemperature = pr_daqDevice.GetParameter("MCCTEMPERATURE")
                        daqPopUpStartAnalysis.CurrentMCOSampleTime = pr_daqDevice.GetParameter("MCOSAMPLETIME")
                        daqPopUpStartAnalysis.CurrentMCOSampleMemories = pr_daqDevice.GetParameter("MCOMEMORIES")
                        daqPopUpStartAnalysis.CurrentMCLSampleMax = pr_daqDevice.GetParameter("MCLDURATION")
                        Me.prs_showDialog(daqPopUpStartAnalysis)
                    ElseIf daqAlertMessage.Action = "PRESET" Then
                        Me.prs_hideDialog(daqAlertMessage)
                        pr_preset = True
                    ElseIf daqAlertMessage.Action = "CELLCONSTANTPAR" Then
                        Me.prs_hideDialog(daqAlertMessage)
                        ' The value popup for CELLCONSTANT opens only if prf_activateParameter
                        ' accepts the parameter. SetValueFocus is called after the popup is shown.
                        lvParameters.Items.Item("CELLCONSTANT").Focused = True
                        If Me.prf_activateParameter(lvParameters.Items("CELLCONSTANT"), True) Then
                            daqPopUpValue.Type = "R"
                            daqPopUpValue.Title = lvParameters.Items("CELLCONSTANT").SubItems.Item(1).Text
                            daqPopUpValue.Value = ""
                            daqPopUpValue.Action = "parameter"
                            daqPopUpValue.DataName = lvParameters.Items("CELLCONSTANT").Name
                            Me.prs_showDialog(daqPopUpValue)
                            daqPopUpValue.SetValueFocus()
                        End If
                    ElseIf daqAlertMessage.Action.StartsWith("TO-CALIBRATE") Then
                        Me.prs_hideDialog(daqAlertMessage)
                        Me.prs_sendControlCommand(deviceModel, "CLOSEW", 12, 0)
                    ElseIf daqAlertMessage.Action > "" Then
                        If Not (deviceModel = "iDRY" OrElse deviceModel = "iLIFE") AndAlso daqAlertMessage.Action = "START&FCO" Then
                            pr_presetFCOEnabled = True
                            pr_presetFCO = True
                        ElseIf deviceModel = "iDRY" AndAlso daqAlertMessage.Action = "START&FCO" AndAlso deviceStatus = "STANDBY" Then
                            pr_presetFCOEnabled = True
                            pr_presetFCO = True
                        Else
                            ' The progress start time is reset unless an FCO run is already under
                            ' way, which keeps its original start time.
                            If pr_daqDevice.GetParameter("DEVICESTATUSSTEP") <> "FCORUNNING" Then
                                pr_startProgress = Now
                            End If
                            pr_daqDevice.Write(daqAlertMessage.Action)
                        End If
                        Me.prs_hideDialog(daqAlertMessage)
                    Else
                        Me.prs_hideDialog(daqAlertMessage)
                    End If

                    ' This test works because none of the branches above change Action. After a
                    ' START&FCO confirmation it chains into the REQUESTANALYSIS question, the same
                    ' way the No handler does.
                    If daqAlertMessage.Action = "START&FCO" Then
                        Me.prs_sendControlCommand(deviceModel, "CLOSEW", 1, 0)
                        If pr_startAnalysisChecked = False And pr_lockProbeCalibration = False Then
                            daqAlertMessage.AlertEnabled = False
                            daqAlertMessage.YesNo = True
                            daqAlertMessage.OnlyWait = False
                            daqAlertMessage.Message = My.Resources.PI_daqMessageStart
                            daqAlertMessage.Action = "REQUESTANALYSIS"
                            Me.prs_showDialog(daqAlertMessage)
                        End If
                    End If
                Else
                    Me.prs_hideDialog(daqAlertMessage)
                End If
        End Select
    End Sub

#End Region

#End Region

End Class
