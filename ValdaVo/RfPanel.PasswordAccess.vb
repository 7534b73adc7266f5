' Gates the panel's commands behind a password and runs a few actions behind that gate: report
' previews, probe calibration, analysis start and configuration-list rows. CheckPassword sets the
' flags pr_pwdPass (parameter level) and pr_pwdCPass (service level), and enables or hides ribbon
' controls. VerifyPassword only reads those flags and the two lock fields, without prompting.
' prf_activateConfiguration and prf_activateParameter first call VerifyPassword, then
' CheckPassword, then VerifyPassword again. If access is still missing, they remember the clicked
' item. prs_startEvent branches on the keyword returned by prf_preStartEvent, and prs_calibrate
' needs CheckPassword to succeed before it changes any device setting.
Imports System
Imports System.Data.SqlClient
Imports System.ServiceModel
Imports System.ServiceModel.Description

Imports DA.Devices
Imports daBaseServiceObjects

Imports Telerik.WinControls
Imports Telerik.WinControls.Data
Imports Telerik.WinControls.UI
Imports Telerik.WinControls.Themes
Imports Telerik.ReportViewer.WinForms
Imports Telerik.Reporting.InstanceReportSource
Imports Telerik.Reporting

Imports IxriBex.Share

Imports TeltaVan.File

Imports DA.DAQServiceObjects
Imports System.Net.Mail
Imports System.IO.Ports

Partial Public Class RfPanel
    Inherits Telerik.WinControls.UI.RadForm

#Region "Report"
    ''' <summary>
    ''' Builds a repCalibration report filtered by its single "Serial" parameter and shows it in a
    ''' new, non-modal RfReports window. The page settings come from the default printer's defaults,
    ''' so the preview is laid out for that printer. prf_activateParameter calls it with the
    ''' device's SERIAL value.
    ''' </summary>
    Private Sub prs_calibrationReport(ByVal pSerial As String)
        Dim vForm As RfReports
        Dim vInsReportSource As New Telerik.Reporting.InstanceReportSource
        vInsReportSource.ReportDocument = New repCalibration

        vForm = New RfReports
        vForm.Text = My.Resources.REP_CALIBRATIONREPORTTITLE
        vInsReportSource.Parameters.Add(New Telerik.Reporting.Parameter("Serial", pSerial))
        Dim printerSettings As New System.Drawing.Printing.PrinterSettings
        Dim pageSettings As New Telerik.Reporting.Drawing.PageSettings(printerSettings.DefaultPageSettings, printerSettings)
        vInsReportSource.ReportDocument.PageSettings = pageSettings
        vForm.rpvReports.ReportSource = vInsReportSource
        vForm.rpvReports.RefreshReport()
        vForm.Show()
    End Sub

    ''' <summary>
    ''' Same steps as prs_calibrationReport, but with the repCells report and the cell-report title.
    ''' </summary>
    Private Sub prs_cellReport(ByVal pSerial As String)
        Dim vForm As RfReports
        Dim vInsReportSource As New Telerik.Reporting.InstanceReportSource
        vInsReportSource.ReportDocument = New repCells

        vForm = New RfReports
        vForm.Text = My.Resources.REP_CELLREPORTTITLE

        vInsReportSource.Parameters.Add(New Telerik.Reporting.Parameter("Serial", pSerial))
        Dim printerSettings As New System.Drawing.Printing.PrinterSettings
        Dim pageSettings As New Telerik.Reporting.Drawing.PageSettings(printerSettings.DefaultPageSettings, printerSettings)
        vInsReportSource.ReportDocument.PageSettings = pageSettings
        vForm.rpvReports.ReportSource = vInsReportSource
        vForm.rpvReports.RefreshReport()
        vForm.Show()
    End Sub
#End Region

    ''' <summary>
    ''' Nothing happens when calibration is locked, the device is closed, or the protocol does not
    ''' allow START&amp;CAL for the command flags read from the device. After the password check,
    ''' the device is prepared and then the calibration popup is shown.
    ''' </summary>
    Private Sub prs_calibrate()
        If pr_lockProbeCalibration Then Exit Sub
        If pr_daqDevice.IsOpened Then
            ' The flags are read fresh from the device on each call, so the START&CAL check
            ' follows the device's current state.
            Dim vInt_commands() As Int32 = pr_daqDevice.GetParameter("DEVICECOMMANDFLAGS", False)
            If pr_daqDevice.GetProtocol.IsTxCmdEnabled("START&CAL", vInt_commands) Then
                'enable calibration
                If Not CheckPassword(False, "rbeCalibrate") Then Exit Sub
                Dim vStr_deviceModel As String = pr_daqDevice.GetParameter("DEVICEMODEL", False)
                ' The original working temperature is saved only on the first call, while
                ' pr_workTempReset is still False. Without this guard, a second calibration would
                ' save the setpoint this method wrote, not the original one.
                If Not pr_workTempReset Then
                    pr_workTempTriggered = False
                    pr_workTempReset = True
                    pr_workTempOriginal = pr_daqDevice.GetParameter("WORKINGTEMPERATURE", False)
                End If
                ' DRY and iDRY models get setpoint 0.2, and every other model gets -0.5. In both
                ' cases the value is sent with SET&TMP, and the popup is told which kind of device
                ' it is.
                If vStr_deviceModel = "DRY" OrElse vStr_deviceModel = "iDRY" Then
                    pr_daqDevice.SetParameter("WORKINGTEMPERATURE", 0.2, True)
                    pr_daqDevice.Write("SET&TMP")
                    daqPopUpProbeCalibration.DryDevice = True
                Else
                    pr_daqDevice.SetParameter("WORKINGTEMPERATURE", -0.5, True)
                    pr_daqDevice.Write("SET&TMP")
                    daqPopUpProbeCalibration.DryDevice = False
                End If

                ' The lock command is sent with the model name, so prs_sendControlCommand can act
                ' per model.
                prs_sendControlCommand(vStr_deviceModel, "LOCKWD", 7, 0)

                ' The calibration window is configured for the model before SCALEDOWN is written
                ' and the dialog is shown. The popup therefore opens already set up.
                SetCalibrationWindow(vStr_deviceModel)

                pr_daqDevice.Write("SCALEDOWN")

                prs_showDialog(daqPopUpProbeCalibration)
            End If
        End If
    End Sub

    ''' <summary>
    ''' prf_preStartEvent decides the flow: "readanalysis" resumes an analysis, "presetanalysis"
    ''' stores a preset, and "startanalysis" starts an analysis. Any other return value does
    ''' nothing.
    ''' </summary>
    Private Sub prs_startEvent(ByVal pAnalysisType As String, ByVal pProjectCode As String, ByVal pSubProject As String, ByVal pSampleType As String, ByVal pSample As String, ByVal pIPT As String, ByVal pMCOSampleTime As String, ByVal pMCOSampleMemories As String, ByVal pMCLDuration As String)
        Dim vStr_ret As String
        vStr_ret = prf_preStartEvent(pAnalysisType, pProjectCode, pSubProject, pSampleType, pSample, pIPT, pMCOSampleTime, pMCOSampleMemories, pMCLDuration)
        Select Case vStr_ret
            Case "readanalysis"
                'Start analysis ripresa
                prs_readAnalisi(pAnalysisType, pProjectCode, pSubProject, pSampleType, pSample)
            Case "presetanalysis"
                ' All eight inputs are stored in the pr_preset fields before any dialog appears,
                ' so they are in place whichever dialog the user answers.
                pr_presetAnalysisType = pAnalysisType
                pr_presetProjectCode = pProjectCode
                pr_presetSubProject = pSubProject
                pr_presetSampleType = pSampleType
                pr_presetSample = pSample
                pr_presetSampleTime = pMCOSampleTime
                pr_presetSampleMemories = pMCOSampleMemories
                pr_presetSampleMclDuration = pMCLDuration
                ' A superuser is asked for a repetition count in an integer popup that defaults to
                ' 1. The inputs are kept in pr_repeatData and pr_repeatType, and the popup action
                ' "repeatpresetanalysis" marks which flow the answer belongs to.
                If pr_adminUser IsNot Nothing AndAlso pr_adminUser.Superuser Then
                    pr_repeatType = "presetanalysis"
                    pr_repeatData1 = pAnalysisType
                    pr_repeatData2 = pProjectCode
                    pr_repeatData3 = pSampleType
                    pr_repeatData4 = pSample
                    pr_repeatData6 = pSubProject
                    daqPopUpValue.Action = "repeatpresetanalysis"
                    daqPopUpValue.Type = "I"
                    daqPopUpValue.Title = "Numero di ripetizioni"
                    daqPopUpValue.Value = "1"
                    prs_showDialog(daqPopUpValue)
                    daqPopUpValue.SetValueFocus()
                Else
                    ' Users who are not superusers always get one repetition.
                    pr_repeatAnalysis = 1
                    ' Both branches show an alert with action "PRESET"; only the message differs.
                    ' The first message appears when the dispenser is enabled and either the
                    ' beaker is not closed or the type is not IST. Example: dispenser enabled,
                    ' beaker closed and type "IST" gives the second message, PI_daqSAStartMex1.
                    If CBool(pr_daqDevice.GetParameter("DISPENSERENABLED", False)) AndAlso (pr_daqDevice.GetParameter("BEKERCLOSED", False) = False OrElse pAnalysisType <> "IST") Then
                        daqAlertMessage.AlertEnabled = False
                        daqAlertMessage.Message = My.Resources.PI_daqSAStartMex
                        daqAlertMessage.YesNo = False
                        daqAlertMessage.OnlyWait = False
                        daqAlertMessage.Action = "PRESET"
                        prs_showDialog(daqAlertMessage)
                    Else
                        daqAlertMessage.AlertEnabled = False
                        daqAlertMessage.Message = My.Resources.PI_daqSAStartMex1
                        daqAlertMessage.YesNo = False
                        daqAlertMessage.OnlyWait = False
                        daqAlertMessage.Action = "PRESET"
                        prs_showDialog(daqAlertMessage)
                    End If
                End If
            Case "startanalysis"
                ' Same repetition prompt as the preset flow, but with action
                ' "repeatstartanalysis".
                If pr_adminUser IsNot Nothing AndAlso pr_adminUser.Superuser Then
                    pr_repeatType = "startanalysis"
                    pr_repeatData1 = pAnalysisType
                    pr_repeatData2 = pProjectCode
                    pr_repeatData3 = pSampleType
                    pr_repeatData4 = pSample
                    pr_repeatData6 = pSubProject
                    daqPopUpValue.Action = "repeatstartanalysis"
                    daqPopUpValue.Type = "I"
                    daqPopUpValue.Title = "Numero di ripetizioni"
                    daqPopUpValue.Value = "1"
                    prs_showDialog(daqPopUpValue)
                    daqPopUpValue.SetValueFocus()
                Else
                    pr_repeatAnalysis = 1
                    ' When pr_presetFCOAfterStop is positive, the start is not run here; only the
                    ' inputs are saved in pr_repeatData. Otherwise prs_startAnalisi starts at once
                    ' with its last argument True.
                    If pr_presetFCOAfterStop > 0 Then
                        pr_repeatData1 = pAnalysisType
                        pr_repeatData2 = pProjectCode
                        pr_repeatData3 = pSampleType
                        pr_repeatData4 = pSample
                        pr_repeatData6 = pSubProject
                    Else
                        prs_startAnalisi(pAnalysisType, pProjectCode, pSubProject, pSampleType, pSample, True)
                    End If
                End If
        End Select
    End Sub

#Region "Password"
    ''' <summary>
    ''' Encodes the new password with SharedFunctions.Code and the same key that CheckPassword uses,
    ''' then stores it in the database. If OpenDB fails, nothing is stored and no error is raised.
    ''' </summary>
    Private Sub SetPassword(ByVal pPwd As String)
        Dim vStr_dbStab As String
        Dim vStr_pwd As String
        Dim vBln_ret As Boolean
        vStr_dbStab = SharedFunctions.GetDBPath()
        vStr_pwd = SharedFunctions.Code(pPwd, "1234")
        vBln_ret = pr_dbFunc.OpenDB(vStr_dbStab, "", "", "", "")
        If vBln_ret Then
            pr_dbFunc.SetPwd(vStr_pwd)
            pr_dbFunc.CloseDB()
        End If
    End Sub

    ''' <summary>
    ''' Answers from the current flags alone. The locks win first: service requests fail under
    ''' pr_lockConfiguration, and other requests fail under pr_lockParameters. Otherwise service
    ''' access requires pr_pwdCPass, and also a superuser when pSuperuser is set. Plain parameter
    ''' access needs only pr_pwdPass. Example: pService=False, pSuperuser=False, pr_pwdPass=True,
    ''' pr_pwdCPass=False returns True. pService=True with the same flags returns False.
    ''' </summary>
    Private Function VerifyPassword(ByVal pService As Boolean, ByVal pSuperuser As Boolean) As Boolean
        If pr_lockConfiguration AndAlso pService Then Return False
        If pr_lockParameters AndAlso Not pService Then Return False
        If (pr_pwdCPass AndAlso (Not pSuperuser OrElse pr_adminUser.Superuser)) OrElse (pr_pwdPass AndAlso Not (pService OrElse pSuperuser)) Then Return True
        Return False
    End Function

    ''' <summary>
    ''' There are three outcomes. A match on the stored parameter password grants parameter level.
    ''' An admin user found for pr_password grants service level. Otherwise the password popup is
    ''' shown and everything is locked. Only the first two return True.
    ''' </summary>
    Private Function CheckPassword(ByVal pService As Boolean, ByVal pAction As String) As Boolean
        Dim vStr_dbStab As String = SharedFunctions.GetDBPath
        Dim vStr_pwd As String
        Dim vBln_ret As Boolean

        ' While pr_setting is on, the method returns False before touching any control or flag.
        If pr_setting Then Return False
        If pr_lockConfiguration AndAlso pService Then Return False
        If pr_lockParameters AndAlso Not pService Then Return False

        ' The admin labels are cleared on each call, so a previous admin's details do not remain
        ' after a failed or lower-level match.
        labAdminUser.Text = ""
        labAbilitazioni.Text = ""

        ' A built-in encoded default is used when the database cannot be opened or holds an empty
        ' password.
        vStr_pwd = SharedFunctions.Code("1234", "1234")
        vBln_ret = pr_dbFunc.OpenDB(vStr_dbStab, "", "", "", "")
        If vBln_ret Then
            vStr_pwd = pr_dbFunc.GetPwd()
            If vStr_pwd = "" Then vStr_pwd = SharedFunctions.Code("1234", "1234")
            pr_dbFunc.CloseDB()
        End If

        Dim vObj_model As Object
        vObj_model = pr_daqDevice.GetParameter("DEVICEMODEL", False)

        ' The password match counts only for non-service requests. Service requests skip to the
        ' admin-user lookup even when the plain password matches.
        If SharedFunctions.Code(pr_password, "1234") = vStr_pwd And Not pService Then
            prs_sendControlCommand(CStr(vObj_model), "LOCKWD", 3, 0)

            rbReportSelect.Enabled = True
            rrbCalibrations.Enabled = True
            rrbCellsHistory.Enabled = True
            rbReadAnalysis.Enabled = True
            rcbAcceptFC.Enabled = True
            rcbAutomaticOutON.Enabled = True
            ' On the "Alfa 2012 WIS" model, saturation mode and freezer are left as they are
            ' rather than enabled.
            If (vObj_model <> "Alfa 2012 WIS") Then

                rpSaturationMode.Enabled = True
                rcbFreezerON.Enabled = True

            End If
            ' The upgrade button can be enabled only for iLIFE, iDRY and iBATH, and only when the
            ' package file exists. Every other path disables it.
            If vObj_model = "iLIFE" OrElse vObj_model = "iDRY" OrElse vObj_model = "iBATH" Then
                Dim vStr_path As String

                vStr_path = pr_daqDevice.GetParameter("APPPATH", False)
                ' If APPPATH is empty, the folder of the running executable is searched for the
                ' upgrade package.
                If vStr_path = "" Then vStr_path = IO.Path.GetDirectoryName(System.Windows.Forms.Application.ExecutablePath)
                Dim vStr_version As String
                vStr_version = pr_daqDevice.GetParameter("ISERIESVER", False)
                If vStr_version > "" Then
                    ' An upgrade is offered only from version 4.0.0 up to, but not including, the
                    ' last i-series version, which is compared with the digits once the dots are
                    ' removed (for example "4.0.1" becomes 401).
                    If ((TeltaVan.Devices.Data.daDAQConfiguration.VersionAtLeast(vStr_version, "4.0.0")) AndAlso (CInt(vStr_version.Replace(".", "")) < RabInfo.GetISeries4LastVersion)) Then
                        Dim vExistFile As Boolean = IO.File.Exists(vStr_path & "\checkstabupgrade4.tar.gz")
                        If vExistFile Then
                            rbUpgrade.Enabled = True
                        Else
                            rbUpgrade.Enabled = False
                        End If
                    Else
                        rbUpgrade.Enabled = False
                    End If
                Else
                    rbUpgrade.Enabled = False
                End If
            Else
                rbUpgrade.Enabled = False
            End If

            rcbDispenser.Enabled = True
            rcbISTCDissolution.Enabled = True
            rcbStabilabSimulation.Enabled = True
            rcbMCLAutoScale.Enabled = True
            rcbMCLFC.Enabled = True
            rcbExportON.Enabled = True
            rbChangeRepPar.Enabled = True
            rcbCSVON.Enabled = True

            ' At parameter level, pr_pwdPass becomes True while pr_pwdCPass is cleared.
            ' Service-only buttons and rbDefault stay unavailable, and rbPasswdC stays visible so
            ' the service password can still be entered.
            rbPasswd.Visible = False
            pr_pwdPass = True
            rbDefault.Enabled = False
            rbCounterReset.Visible = False
            rbTemperatureCertification.Visible = False
            rbImportTempCertification.Visible = False
            rbCheckService.Visible = False
            rbTemperatureCalibration.Visible = False
            rbUpdateTempCertificate.Visible = False


            rbPasswdC.Visible = True
            pr_pwdCPass = False
            Return True
        End If
        ' Without a plain match, pr_password is looked up as an admin user. This path is the only
        ' way to reach service level.
        pr_adminUser = RabInfo.GetAdminUser(pr_password)
        If pr_adminUser IsNot Nothing Then
            labAdminUser.Text = pr_adminUser.UserName & " " & pr_adminUser.UserSurname & vbCrLf & pr_adminUser.UserFirm & " (" & pr_adminUser.UserNation & ")"
            ' The lock command takes 4 for service requests and 3 otherwise.
            If pService Then
                prs_sendControlCommand(CStr(vObj_model), "LOCKWD", 4, 0)
            Else
                prs_sendControlCommand(CStr(vObj_model), "LOCKWD", 3, 0)
            End If

            rbTemperatureCertification.Visible = True
            rbImportTempCertification.Visible = True
            rbCheckService.Visible = True
            ' The check service starts as soon as an admin user is recognised, together with
            ' showing its button.
            prs_startCheckService()

            rcbISTCDissolution.Enabled = True
            rcbStabilabSimulation.Enabled = True
            rbReportSelect.Enabled = True
            rrbCalibrations.Enabled = True
            rrbCellsHistory.Enabled = True
            rbReadAnalysis.Enabled = True
            rcbAcceptFC.Enabled = True
            rcbAutomaticOutON.Enabled = True
            rcbMCLAutoScale.Enabled = True
            rcbMCLFC.Enabled = True
            rcbExportON.Enabled = True
            rbChangeRepPar.Enabled = True
            rcbCSVON.Enabled = True

            rbPasswd.Visible = False
            pr_pwdPass = True
            rbDefault.Enabled = True
            ' Unlike the parameter-level path, the dispenser is also left unchanged on "Alfa 2012
            ' WIS".
            If (vObj_model <> "Alfa 2012 WIS") Then

                rcbDispenser.Enabled = True
                rpSaturationMode.Enabled = True
                rcbFreezerON.Enabled = True

            End If
            ' Counter reset and temperature calibration are shown only to superusers. The
            ' temperature-certificate update is shown only to superusers on i-series models.
            If pr_adminUser.Superuser Then
                rbCounterReset.Visible = True
                rbTemperatureCalibration.Visible = True
                If vObj_model = "iLIFE" OrElse vObj_model = "iDRY" OrElse vObj_model = "iBATH" Then
                    rbUpdateTempCertificate.Visible = True
                End If
            End If
            If vObj_model = "iLIFE" OrElse vObj_model = "iDRY" OrElse vObj_model = "iBATH" Then
                Dim vStr_path As String

                vStr_path = pr_daqDevice.GetParameter("APPPATH", False)
                If vStr_path = "" Then vStr_path = IO.Path.GetDirectoryName(System.Windows.Forms.Application.ExecutablePath)
                Dim vStr_version As String
                vStr_version = pr_daqDevice.GetParameter("ISERIESVER", False)
                If vStr_version > "" Then

                    ' A superuser may upgrade any version of 4.0.0 or more, including the last one,
                    ' as long as the package file exists.
                    If pr_adminUser.Superuser Then
                        If TeltaVan.Devices.Data.daDAQConfiguration.VersionAtLeast(vStr_version, "4.0.0") Then
                            Dim vExistFile As Boolean = IO.File.Exists(vStr_path & "\checkstabupgrade4.tar.gz")
                            If vExistFile Then
                                rbUpgrade.Enabled = True
                            Else
                                rbUpgrade.Enabled = False
                            End If
                        Else
                            rbUpgrade.Enabled = False
                        End If
                    Else
                        ' A non-superuser admin gets the same version window as the
                        ' parameter-level path: version 4.0.0 or later but below the last i-series
                        ' version.
                        If ((TeltaVan.Devices.Data.daDAQConfiguration.VersionAtLeast(vStr_version, "4.0.0")) AndAlso (CInt(vStr_version.Replace(".", "")) < RabInfo.GetISeries4LastVersion)) Then
                            Dim vExistFile As Boolean = IO.File.Exists(vStr_path & "\checkstabupgrade4.tar.gz")
                            If vExistFile Then
                                rbUpgrade.Enabled = True
                            Else
                                rbUpgrade.Enabled = False
                            End If
                        Else
                            rbUpgrade.Enabled = False
                        End If
                    End If


                Else
                    rbUpgrade.Enabled = False
                End If
            Else
                rbUpgrade.Enabled = False
            End If

            ' With both flags True, VerifyPassword passes for parameter requests and for service
            ' requests. It passes superuser-only service requests only if the admin is a
            ' superuser.
            rbPasswdC.Visible = False
            pr_pwdCPass = True
            Return True
        End If

        ' The popup keeps pAction so the typed password can be linked to the request. It is
        ' centred on the form; for example, form height 600 and popup height 200 give Top 200.
        daqPopUpPassword.Action = pAction
        daqPopUpPassword.Value = ""
        daqPopUpPassword.Title = "Password"
        daqPopUpPassword.DataName = "pwd"
        daqPopUpPassword.Top = (Me.Height - daqPopUpPassword.Height) / 2
        daqPopUpPassword.Left = (Me.Width - daqPopUpPassword.Width) / 2

        ' The popup is shown by making it visible rather than by a modal call, so this method goes
        ' on to lock the controls and returns False before any password is entered.
        daqPopUpPassword.Visible = True
        daqPopUpPassword.SetValueFocus()

        rcbDispenser.Enabled = False
        rcbISTCDissolution.Enabled = False
        rcbStabilabSimulation.Enabled = False
        rbReportSelect.Enabled = False
        rrbCalibrations.Enabled = False
        rrbCellsHistory.Enabled = False
        rbReadAnalysis.Enabled = False
        rpSaturationMode.Enabled = False
        rcbAcceptFC.Enabled = False
        rcbAutomaticOutON.Enabled = False
        rcbFreezerON.Enabled = False
        rcbMCLAutoScale.Enabled = False
        rcbMCLFC.Enabled = False
        rcbExportON.Enabled = False
        rbChangeRepPar.Enabled = False
        rcbCSVON.Enabled = False

        rbPasswd.Visible = True
        ' Both access flags are cleared, so later VerifyPassword calls fail until a password is
        ' accepted.
        pr_pwdPass = False
        rbUpgrade.Enabled = False
        rbDefault.Enabled = False
        rbCounterReset.Visible = False
        rbTemperatureCertification.Visible = False
        rbImportTempCertification.Visible = False
        rbCheckService.Visible = False
        rbTemperatureCalibration.Visible = False
        rbUpdateTempCertificate.Visible = False


        rbPasswdC.Visible = True
        pr_pwdCPass = False

        Return False
    End Function

    ''' <summary>
    ''' Service access with superuser rights is required. With pPassword False, the method only
    ''' checks and never prompts. With pPassword True, the last clicked item is cleared first. If
    ''' CheckPassword does not grant access at once, the item is recorded with pr_lastclickservice
    ''' True.
    ''' </summary>
    Private Function prf_activateConfiguration(ByRef pItem As ListViewItem, Optional ByVal pPassword As Boolean = True) As Boolean
        If pPassword Then pr_lastclickitem = Nothing
        If Not VerifyPassword(True, True) Then
            If pPassword Then
                CheckPassword(True, "")
                If Not VerifyPassword(True, True) Then
                    pr_lastclickitem = pItem
                    pr_lastclickservice = True
                    Return False
                End If
            Else
                Return False
            End If
        End If
        Return True
    End Function

    ''' <summary>
    ''' Title rows and the three software-only names are never editable. The two CLICK- rows open a
    ''' report and return False. Any other row needs parameter-level access, which it checks the
    ''' same way as prf_activateConfiguration.
    ''' </summary>
    Private Function prf_activateParameter(ByRef pItem As ListViewItem, Optional ByVal pPassword As Boolean = True) As Boolean
        If pPassword Then pr_lastclickitem = Nothing
        If pItem.Name.StartsWith("TITLE-") Then Return False
        Select Case pItem.Name
            Case "ROOMTEMPERATURE" 'SOLO SOFTWARE
                Return False
            Case "CELLLIFEPERC" 'SOLO SOFTWARE
                Return False
            Case "CELLSTARTDATETIME" 'SOLO SOFTWARE
                Return False
            Case Else
                Select Case pItem.Name
                    Case ("CLICK-CELLPAR")
                        ' The matching ribbon option is checked before the report opens, so the
                        ' selection agrees with the window shown.
                        rrbCellsHistory.IsChecked = True
                        prs_cellReport(CStr(pr_daqDevice.GetParameter("SERIAL", False)))
                        Return False
                    Case ("CLICK-CALIBRATIONPAR")
                        rrbCalibrations.IsChecked = True
                        prs_calibrationReport(CStr(pr_daqDevice.GetParameter("SERIAL", False)))
                        Return False
                End Select
                If Not VerifyPassword(False, False) Then
                    If pPassword Then
                        CheckPassword(False, "")
                        If Not VerifyPassword(False, False) Then
                            ' The service flag is set False, so a recorded click can be told apart
                            ' from a configuration click.
                            pr_lastclickservice = False
                            pr_lastclickitem = pItem
                            Return False
                        End If
                    Else
                        Return False
                    End If
                End If
                Return True
        End Select
    End Function
#End Region

#Region "Socket"
    ''' <summary>
    ''' Rows are keyed by pKey. A new row gets an empty first column, the description and the value,
    ''' plus a "SET" tooltip. An existing row only has its value column, index 2, updated, so its
    ''' description and tooltip keep their first values.
    ''' </summary>
    Private Sub prs_setConfParameter(ByVal pKey As String, ByVal pDescription As String, ByVal pValue As String)
        Dim vItem As ListViewItem
        vItem = lvConfiguration.Items(pKey)
        If vItem Is Nothing Then
            vItem = lvConfiguration.Items.Add(pKey, "", "")
            vItem.SubItems(0).Text = ""
            vItem.SubItems.Add(pDescription)
            vItem.SubItems.Add(pValue)
            vItem.ToolTipText = "SET " & pDescription
        Else
            vItem.SubItems(2).Text = pValue
        End If
    End Sub
#End Region

End Class
