' Turns events from the temperature-calibration, probe-calibration and password pop-ups into
' parameter writes and text commands on pr_daqDevice, and into enabling or showing panel controls.
' Temperature calibration runs in order: a waiting event resets the timing fields for a point, the
' point event stores the probe temperature and sends its SET command, and only the second point
' saves CONFIGURATION. In automatic mode a working temperature of 10 is also set after each point.
' Control commands go through prs_sendControlCommand, which reaches only iLIFE, iDRY and iBATH.
' The password handler unlocks features by user level and then reopens any pending list item,
' while prf_editSampleType creates or reloads a sample type before applying its parameters.
#Region "Imports"

Imports System
Imports Telerik.WinControls.RadItemExtensions
Imports System.IO.Ports
Imports System.Environment
Imports Microsoft.VisualBasic.FileIO

Imports All = Telerik.WinControls.UI
Imports TEL = Telerik.WinControls
Imports TCMD = DA.Devices.Data.DAQ.daQtmp70DxLib.Cmds
Imports TDEF = DA.Devices.Data.DAQ.daQtmp70DxLib.Types

Imports DA.Devices.Data
Imports TeltaVan.Interfaces
Imports TeltaVan.Devices
Imports DA.Devices.Common
Imports DA.Devices.Data.DAQ
Imports DA.Devices.Controls
Imports DA.DALib.Communications
Imports DA.DALib.Communications.POCT

Imports ValdaVo.daqSharedData

Imports MarkCom = MarkCom.Share
Imports System.ServiceModel
Imports Microsoft.VisualBasic.Logging
Imports DA.DALib.Temp70

Imports TCMonC = CheckStabMonC
Imports TCMonI = DA.Devices.Common.CheckStabMon.Interfaces
Imports TCMonT = DA.Devices.Common.CheckStabMon.Types
Imports DA.Devices.Common.CheckStabMon

Imports System.Configuration
#End Region

Partial Public Class RfPanel
    Inherits Telerik.WinControls.UI.RadForm


    ''' <summary>
    ''' In automatic mode, cancelling also returns the wizard to the no-calibration step and gives
    ''' the temporary license pr_tempLicenseId the status "Annullato". The dialog is hidden in both
    ''' modes.
    ''' </summary>
    Private Sub daqPopUpTemperatureCalibration_OnCancel() Handles daqPopUpTemperatureCalibration.OnCancel
        If daqPopUpTemperatureCalibration.AutomaticCalibration Then
            pr_calibrationWizardStep = CalibrationWizardStep.NoCalibration
            RabInfo.ChangeLicenseStatus(pr_tempLicenseId, "Annullato")
        End If
        prs_hideDialog(daqPopUpTemperatureCalibration)
    End Sub

    ''' <summary>
    ''' Writes the first calibration point for the probe the pop-up names: "sampl" selects the
    ''' sample probe, "bath" the bath probe, and any other text selects both, so an empty or unknown
    ''' probe name calibrates both. Nothing is sent and no flag changes when the device is not open.
    ''' </summary>
    Private Sub daqPopUpTemperatureCalibration_OnFirstPoint(ByVal pTemperature As Decimal, ByVal pProbe As String) Handles daqPopUpTemperatureCalibration.OnFirstPoint
        If pr_daqDevice.IsOpened() Then
            Select Case pProbe
                ' In each case the temperature parameter is stored before its matching SET command
                ' is written, and each probe keeps its own parameter and command pair.
                Case "sampl"
                    '   setto il valore della temperatura v1 = xxx
                    pr_daqDevice.SetParameter("SAMPLEPROBEFIRSTCALPOINT", pTemperature, True)
                    '   configuro il temp70 per la sonda v
                    pr_daqDevice.Write("SET&C1V")
                    ' Only manual calibration marks the pop-up as started. Automatic runs leave
                    ' CalibrationStarted untouched and get the working temperature set below
                    ' instead.
                    If Not daqPopUpTemperatureCalibration.AutomaticCalibration Then daqPopUpTemperatureCalibration.CalibrationStarted = True
                Case "bath"
                    '   setto il valore della temperatura b1 = xxx
                    pr_daqDevice.SetParameter("BATHPROBEFIRSTCALPOINT", pTemperature, True)
                    '   configuro il temp70 per la sonda b
                    pr_daqDevice.Write("SET&C1B")
                    If Not daqPopUpTemperatureCalibration.AutomaticCalibration Then daqPopUpTemperatureCalibration.CalibrationStarted = True
                ' Both probes get the same temperature, sample first and then bath, each parameter
                ' set just before its own command.
                Case Else
                    pr_daqDevice.SetParameter("SAMPLEPROBEFIRSTCALPOINT", pTemperature, True)
                    pr_daqDevice.Write("SET&C1V")
                    pr_daqDevice.SetParameter("BATHPROBEFIRSTCALPOINT", pTemperature, True)
                    pr_daqDevice.Write("SET&C1B")
                    If Not daqPopUpTemperatureCalibration.AutomaticCalibration Then daqPopUpTemperatureCalibration.CalibrationStarted = True
            End Select

            ' After the first point, automatic calibration writes a fixed working temperature of
            ' 10 as WORKINGTEMPERATURE and pushes it with SET&TMP.
            If daqPopUpTemperatureCalibration.AutomaticCalibration Then
                pr_daqDevice.SetParameter("WORKINGTEMPERATURE", 10, True)
                pr_daqDevice.Write("SET&TMP")
            End If
        End If
    End Sub

    ''' <summary>
    ''' Starts timing a measure join phase: it stamps the start time, zeroes the counter and clears
    ''' the set flag. Each phase below uses the same three-step reset on its own fields, so phases
    ''' never share a counter.
    ''' </summary>
    Private Sub daqPopUpTemperatureCalibration_OnMeasurePointJoin()
        pr_primaryMeasureJoinPointStart = Now
        pr_primaryMeasureJoinPointCounter = 0
        pr_primaryMeasureJoinPointSet = False
    End Sub

    ''' <summary>
    ''' Same reset as the measure join, applied to the pr_primaryJoinPoint fields.
    ''' </summary>
    Private Sub daqPopUpTemperatureCalibration_OnPointJoin()
        pr_primaryJoinPointStart = Now
        pr_primaryJoinPointCounter = 0
        pr_primaryJoinPointSet = False
    End Sub

    ''' <summary>
    ''' Passes the pop-up's request back to its own StartMeasureCertification method, so the
    ''' certification starts whenever the event is raised.
    ''' </summary>
    Private Sub daqPopUpTemperatureCalibration_OnStartMeasureCertification() Handles daqPopUpTemperatureCalibration.OnStartMeasureCertification
        daqPopUpTemperatureCalibration.StartMeasureCertification()
    End Sub

    ''' <summary>
    ''' Resets the first-point timing state when the pop-up begins waiting for the first point. The
    ''' second-point handler below works the same way on the pr_primarySecondPoint fields.
    ''' </summary>
    Private Sub daqPopUpTemperatureCalibration_OnFirstPointWaiting() Handles daqPopUpTemperatureCalibration.OnFirstPointWaiting
        pr_primaryFirstPointStart = Now
        pr_primaryFirstPointCounter = 0
        pr_primaryFirstPointSet = False
    End Sub

    Private Sub daqPopUpTemperatureCalibration_OnSecondPointWaiting() Handles daqPopUpTemperatureCalibration.OnSecondPointWaiting
        pr_primarySecondPointStart = Now
        pr_primarySecondPointCounter = 0
        pr_primarySecondPointSet = False
    End Sub

    ''' <summary>
    ''' Writes the second calibration point using the same probe selection as the first point.
    ''' CONFIGURATION is written only here, after the second point, in all three probe cases.
    ''' </summary>
    Private Sub daqPopUpTemperatureCalibration_OnSecondPoint(ByVal pTemperature As Decimal, ByVal pProbe As String) Handles daqPopUpTemperatureCalibration.OnSecondPoint
        If pr_daqDevice.IsOpened() Then
            Select Case pProbe
                Case "sampl"
                    '   setto il valore della temperatura v2 = xxx
                    pr_daqDevice.SetParameter("SAMPLEPROBESECONDCALPOINT", pTemperature, True)
                    '   configuro il temp70 per la sonda v
                    pr_daqDevice.Write("SET&C2V")
                    '   salvo i nuovi valori
                    pr_daqDevice.Write("CONFIGURATION")
                Case "bath"
                    '   setto il valore della temperatura b2 = xxx
                    pr_daqDevice.SetParameter("BATHPROBESECONDCALPOINT", pTemperature, True)
                    '   configuro il temp70 per la sonda b
                    pr_daqDevice.Write("SET&C2B")
                    '   salvo i nuovi valori
                    pr_daqDevice.Write("CONFIGURATION")
                Case Else
                    pr_daqDevice.SetParameter("SAMPLEPROBESECONDCALPOINT", pTemperature, True)
                    pr_daqDevice.Write("SET&C2V")
                    pr_daqDevice.SetParameter("BATHPROBESECONDCALPOINT", pTemperature, True)
                    pr_daqDevice.Write("SET&C2B")
                    pr_daqDevice.Write("CONFIGURATION")
            End Select

            If daqPopUpTemperatureCalibration.AutomaticCalibration Then
                ' Automatic mode sets the second-point counter to -2, unlike the 0 that
                ' OnSecondPointWaiting assigns. It then returns the working temperature to 10,
                ' sets pr_primaryCertificationToSet and records when the second point ended, and
                ' the dialog stays open.
                pr_primarySecondPointCounter = -2
                pr_daqDevice.SetParameter("WORKINGTEMPERATURE", 10, True)

                pr_daqDevice.Write("SET&TMP")

                pr_primaryCertificationToSet = True
                pr_primarySecondPointEnd = Now
            Else
                ' Manual calibration ends here by hiding the dialog.
                prs_hideDialog(daqPopUpTemperatureCalibration)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Sends the temperature chosen in the pop-up as the working temperature. Nothing is sent when
    ''' the device is closed.
    ''' </summary>
    Private Sub daqPopUpTemperatureCalibration_OnSetTmp(ByVal pTemperature As Decimal) Handles daqPopUpTemperatureCalibration.OnSetTmp
        If pr_daqDevice.IsOpened() Then
            pr_daqDevice.SetParameter("WORKINGTEMPERATURE", pTemperature, True)
            pr_daqDevice.Write("SET&TMP")
        End If
    End Sub

    ''' <summary>
    ''' Sends a control command only to the iLIFE, iDRY and iBATH models; any other model string,
    ''' including an empty one, gets nothing. Commands starting with "PA" go out unchanged. Others
    ''' get both numbers appended as decimal text, so ("LOCKWD", 3, 0) becomes "LOCKWD|3&amp;0".
    ''' </summary>
    Private Sub prs_sendControlCommand(ByVal pDeviceModel As String, ByVal pCommand As String, ByVal pData1 As Short, ByVal pData2 As Short)
        Select Case pDeviceModel
            Case "iLIFE", "iDRY", "iBATH"
                If pCommand.StartsWith("PA") Then
                    pr_daqDevice.Write(pCommand)
                Else
                    pr_daqDevice.Write(pCommand & "|" & pData1 & "&" & pData2)
                End If
            Case Else
        End Select
    End Sub

    ''' <summary>
    ''' Only DataName "pwd" is checked. The entered password is encoded and compared with the stored
    ''' one, and the result decides which panel controls open up. Whatever the DataName, a list item
    ''' clicked before the prompt is reopened for editing at the end.
    ''' </summary>
    Private Sub daqPopUpPassword_OnOK(ByVal pAction As String) Handles daqPopUpPassword.OnOK
        Dim dbPath As String = GetDBPath()
        Dim model = pr_daqDevice.GetParameter("DEVICEMODEL", False)

        ' The admin labels are cleared first, so a failed or generic login shows no previous user.
        labAdminUser.Text = ""
        labAbilitazioni.Text = ""
        Select Case daqPopUpPassword.DataName
            Case "pwd"
                pr_password = daqPopUpPassword.Value

                daqPopUpPassword.Visible = False

                ' The encoded built-in default becomes the comparison value when the database
                ' cannot be opened or returns an empty password.
                Dim pwd As String = SharedFunctions.Code("1234", "1234")

                If pr_dbFunc.OpenDB(dbPath, "", "", "", "") Then
                    pwd = pr_dbFunc.GetPwd()
                    If pwd = "" Then pwd = SharedFunctions.Code("1234", "1234")
                    pr_dbFunc.CloseDB()
                End If

                ' Creating and editing a sample type are checked before the generic unlock, and
                ' each gives its own action name to the failure alert.
                If pAction = "newsampletype" Then
                    If SharedFunctions.Code(pr_password, "1234") = pwd Then
                        daqPopUpValue.Type = "T"
                        daqPopUpValue.Action = "newsampletype"
                        daqPopUpValue.Title = "SAMPLE TYPE"
                        daqPopUpValue.Value = ""
                        daqPopUpValue.PwdChar = ""
                        Select Case model
                            ' For iLIFE and iDRY the new name may not contain the double quote or
                            ' the listed path and separator characters; other models filter no
                            ' keys.
                            Case "iLIFE", "iDRY"
                                daqPopUpValue.FilterKeys = Chr(34) + "'\/|<>;:*"
                            Case Else
                                daqPopUpValue.FilterKeys = ""
                        End Select
                        prs_showDialog(daqPopUpValue)
                    Else
                        daqAlertMessage.AlertEnabled = True
                        daqAlertMessage.YesNo = False
                        daqAlertMessage.OnlyWait = False
                        daqAlertMessage.Message = "Password fail !"
                        daqAlertMessage.Action = "newsampletypepwdfail"
                        prs_showDialog(daqAlertMessage)
                    End If
                ElseIf pAction = "editsampletype" Then
                    If SharedFunctions.Code(pr_password, "1234") = pwd Then
                        prs_editSampleType(daqPopUpStartAnalysis.AnalysisType, False)
                    Else
                        daqAlertMessage.AlertEnabled = True
                        daqAlertMessage.YesNo = False
                        daqAlertMessage.OnlyWait = False
                        daqAlertMessage.Message = "Password fail !"
                        daqAlertMessage.Action = "editsampletypepwdfail"
                        prs_showDialog(daqAlertMessage)
                    End If
                Else
                    ' With the generic password, reporting and option controls are enabled and
                    ' i-series devices receive LOCKWD with 3. rbDefault stays disabled, and the
                    ' certification, calibration and counter-reset buttons are hidden.
                    If SharedFunctions.Code(pr_password, "1234") = pwd Then
                        ' password generica abilitata
                        prs_sendControlCommand(model, "LOCKWD", 3, 0)
                        rbReportSelect.Enabled = True
                        rrbCellsHistory.Enabled = True
                        rrbCalibrations.Enabled = True
                        rbReadAnalysis.Enabled = True
                        rcbAcceptFC.Enabled = True
                        rcbAutomaticOutON.Enabled = True
                        rcbBekerClosed.Enabled = True
                        ' Freezer and saturation controls are left as they are for the Alfa 2012
                        ' WIS model.
                        If model <> "Alfa 2012 WIS" Then
                            rcbFreezerON.Enabled = True
                            rpSaturationMode.Enabled = True
                        End If
                        If model = "iLIFE" OrElse model = "iDRY" OrElse model = "iBATH" Then
                            ' dbPath is reused here as the folder searched for the upgrade
                            ' archive: the device's APPPATH, or the executable's folder when
                            ' APPPATH is empty.
                            dbPath = pr_daqDevice.GetParameter("APPPATH", False)
                            If dbPath = "" Then dbPath = IO.Path.GetDirectoryName(Application.ExecutablePath)
                            Dim iSeriesVer As String = pr_daqDevice.GetParameter("ISERIESVER", False)

                            ' Any non-empty string compares greater than "", so any reported
                            ' version passes. With no version reported, the upgrade stays
                            ' disabled.
                            If iSeriesVer > "" Then
                                ' Even with the generic password, the entered text is looked up as
                                ' an admin user, but only to choose which upgrade rule applies.
                                pr_adminUser = RabInfo.GetAdminUser(pr_password)

                                If pr_adminUser IsNot Nothing AndAlso pr_adminUser.Superuser Then
                                    ' From version 4.0.0 up rbUpgrade follows the upgrade file; below it rbUpgrade
                                    ' is disabled.
                                    If TeltaVan.Devices.Data.daDAQConfiguration.VersionAtLeast(iSeriesVer, "4.0.0") Then
                                        If IO.File.Exists(dbPath & "\checkstabupgrade4.tar.gz") Then
                                            rbUpgrade.Enabled = True
                                        Else
                                            rbUpgrade.Enabled = False
                                        End If
                                    Else
                                        rbUpgrade.Enabled = False
                                    End If
                                Else
                                    ' A non superuser gets the upgrade only when the version is at
                                    ' least 4.0.0 and below the last version RabInfo reports.
                                    If TeltaVan.Devices.Data.daDAQConfiguration.VersionAtLeast(iSeriesVer, "4.0.0") AndAlso CInt(iSeriesVer.Replace(".", "")) < RabInfo.GetISeries4LastVersion() Then
                                        ' The version check strips the dots, so "4.1.2" becomes
                                        ' 412, and compares the result with the number
                                        ' RabInfo.GetISeries4LastVersion returns. In this branch
                                        ' only checkstabupgrade4.tar.gz enables the button.
                                        If IO.File.Exists(dbPath & "\checkstabupgrade4.tar.gz") Then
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
                        ' Here the dispenser is enabled for every model, unlike the admin-user
                        ' branch below.
                        rcbDispenser.Enabled = True
                        rcbStabilabSimulation.Enabled = True
                        rcbISTCDissolution.Enabled = True
                        rcbMCLAutoScale.Enabled = True
                        rcbMCLFC.Enabled = True
                        rcbExportON.Enabled = True
                        rbChangeRepPar.Enabled = True
                        rcbCSVON.Enabled = True
                        ' After the generic password, pr_pwdPass is True and pr_pwdCPass False,
                        ' and rbPasswdC stays visible. The admin-user branch sets both flags True
                        ' and hides rbPasswdC.
                        rbPasswd.Visible = False
                        pr_pwdPass = True
                        rbDefault.Enabled = False
                        rbCounterReset.Visible = False
                        rbImportTempCertification.Visible = False
                        rbTemperatureCertification.Visible = False
                        rbCheckService.Visible = False
                        rbTemperatureCalibration.Visible = False
                        rbUpdateTempCertificate.Visible = False

                        rbPasswdC.Visible = True
                        pr_pwdCPass = False

                        ' A calibration requested through the password prompt goes ahead only
                        ' after a successful unlock.
                        If pAction = "rbeCalibrate" Then
                            prs_calibrate()
                        End If
                    Else
                        ' password generica non abilitata
                        pr_adminUser = RabInfo.GetAdminUser(pr_password)
                        ' An admin user found for the password gets the generic controls plus
                        ' rbDefault, certification import and the check service. Superusers also
                        ' get counter reset and temperature calibration, and i-series devices
                        ' receive LOCKWD with 4. The user's name, firm and nation are shown in
                        ' labAdminUser.
                        If pr_adminUser IsNot Nothing Then
                            labAdminUser.Text = pr_adminUser.UserName & " " & pr_adminUser.UserSurname & vbCrLf & pr_adminUser.UserFirm & " (" & pr_adminUser.UserNation & ")"
                            prs_sendControlCommand(model, "LOCKWD", 4, 0)
                            rcbStabilabSimulation.Enabled = True
                            rcbISTCDissolution.Enabled = True
                            rbReportSelect.Enabled = True
                            rrbCellsHistory.Enabled = True
                            rrbCalibrations.Enabled = True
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
                            rcbBekerClosed.Enabled = True
                            If model <> "Alfa 2012 WIS" Then
                                rcbDispenser.Enabled = True
                                rcbFreezerON.Enabled = True
                                rpSaturationMode.Enabled = True
                            End If

                            rbTemperatureCertification.Visible = True
                            rbImportTempCertification.Visible = True
                            rbCheckService.Visible = True
                            ' The check service starts as soon as the admin user is accepted,
                            ' before the upgrade checks.
                            prs_startCheckService()

                            If pr_adminUser.Superuser Then
                                rbCounterReset.Visible = True
                                rbTemperatureCalibration.Visible = True
                                If model = "iLIFE" OrElse model = "iDRY" OrElse model = "iBATH" Then
                                    rbUpdateTempCertificate.Visible = True
                                End If
                            End If

                            rbPasswdC.Visible = False
                            pr_pwdCPass = True

                            ' Same upgrade rules as the generic branch, except that a
                            ' non-superuser here also accepts checkstabupgrade.tar.gz as the
                            ' archive.
                            If model = "iLIFE" OrElse model = "iDRY" OrElse model = "iBATH" Then
                                dbPath = pr_daqDevice.GetParameter("APPPATH", False)
                                If dbPath = "" Then dbPath = IO.Path.GetDirectoryName(Application.ExecutablePath)
                                Dim iSeriesVer As String = pr_daqDevice.GetParameter("ISERIESVER", False)

                                If iSeriesVer > "" Then
                                    If pr_adminUser.Superuser Then
                                        If TeltaVan.Devices.Data.daDAQConfiguration.VersionAtLeast(iSeriesVer, "4.0.0") Then
                                            If IO.File.Exists(dbPath & "\checkstabupgrade4.tar.gz") Then
                                                rbUpgrade.Enabled = True
                                            Else
                                                rbUpgrade.Enabled = False
                                            End If
                                        Else
                                            rbUpgrade.Enabled = False
                                        End If
                                    Else
                                        If TeltaVan.Devices.Data.daDAQConfiguration.VersionAtLeast(iSeriesVer, "4.0.0") AndAlso CInt(iSeriesVer.Replace(".", "")) < RabInfo.GetISeries4LastVersion() Then
                                            If IO.File.Exists(dbPath & "\checkstabupgrade4.tar.gz") OrElse IO.File.Exists(dbPath & "\checkstabupgrade.tar.gz") Then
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

                            If pAction = "rbeCalibrate" Then
                                prs_calibrate()
                            End If
                        Else
                            ' Neither the generic password nor any admin user matched, and the
                            ' alert action "pwdfail" marks this case.
                            daqAlertMessage.AlertEnabled = True
                            daqAlertMessage.YesNo = False
                            daqAlertMessage.OnlyWait = False
                            daqAlertMessage.Message = "Password fail !"
                            daqAlertMessage.Action = "pwdfail"
                            prs_showDialog(daqAlertMessage)
                        End If
                    End If
                End If
        End Select

        ' The pending item is reopened through the configuration or the parameter path, depending
        ' on pr_lastclickservice, and only when its activation check returns True. SubItems(1)
        ' supplies the title, so the item needs at least two subitems.
        If Not pr_lastclickitem Is Nothing Then
            If pr_lastclickservice Then
                If prf_activateConfiguration(pr_lastclickitem, False) Then
                    daqPopUpValue.Type = prf_getType(pr_lastclickitem.Name, "configuration")
                    daqPopUpValue.Title = pr_lastclickitem.SubItems(1).Text
                    daqPopUpValue.Value = ""
                    daqPopUpValue.Action = "configuration"
                    daqPopUpValue.DataName = pr_lastclickitem.Name
                    prs_showDialog(daqPopUpValue)
                    daqPopUpValue.SetValueFocus()
                End If
            Else
                If prf_activateParameter(pr_lastclickitem, False) Then
                    daqPopUpValue.Type = prf_getType(pr_lastclickitem.Name, "parameter")
                    daqPopUpValue.Title = pr_lastclickitem.SubItems(1).Text
                    daqPopUpValue.Value = ""
                    daqPopUpValue.Action = "parameter"
                    daqPopUpValue.DataName = pr_lastclickitem.Name
                    prs_showDialog(daqPopUpValue)
                    daqPopUpValue.SetValueFocus()
                End If
            End If
        End If
        ' Cleared on every path, so a pending click is used at most once.
        pr_lastclickitem = Nothing
    End Sub

    ''' <summary>
    ''' Unlocks i-series devices with UNLOCK and 7, then hides the pop-up. If a working-temperature
    ''' reset is pending, it writes pr_workTempOriginal back and clears both work-temperature flags.
    ''' </summary>
    Private Sub daqPopUpProbeCalibration_OnCancel() Handles daqPopUpProbeCalibration.OnCancel
        Dim model As String = pr_daqDevice.GetParameter("DEVICEMODEL", False)
        prs_sendControlCommand(model, "UNLOCK", 7, 0)
        ' Hide probe calibration
        prs_hideDialog(daqPopUpProbeCalibration)
        If pr_workTempReset Then
            pr_workTempTriggered = False
            pr_workTempReset = False
            pr_daqDevice.SetParameter("WORKINGTEMPERATURE", pr_workTempOriginal, True)
            pr_daqDevice.Write("SET&TMP")
        End If
    End Sub

    Private Sub daqPopUpProbeCalibration_OnSetSpeed(ByVal pSpeed As Integer) Handles daqPopUpProbeCalibration.OnSetSpeed
        ' The command flags are read before the open check, and SET&VLX is sent only when the
        ' protocol enables it for those flags. The speed is divided by 10 to fit the 0 to 10
        ' range, so 50 becomes 5.
        Dim deviceFlags() As Integer = pr_daqDevice.GetParameter("DEVICECOMMANDFLAGS", False)

        If pr_daqDevice.IsOpened() Then
            If pr_daqDevice.GetProtocol().IsTxCmdEnabled("SET&VLX", deviceFlags) Then
                prf_sendInt16Parameter("BATHSPEED", pSpeed / 10, "SET&VLX", 0, 10, "0 to 10 %*10", rlParameters)
            End If
        End If
    End Sub

    Private Sub daqPopUpProbeCalibration_OnSetTmp(ByVal pTemperature As Decimal) Handles daqPopUpProbeCalibration.OnSetTmp
        If pr_daqDevice.IsOpened() Then
            pr_daqDevice.SetParameter("WORKINGTEMPERATURE", pTemperature, True)
            pr_daqDevice.Write("SET&TMP")

        End If
    End Sub

    ''' <summary>
    ''' Unlocks the device, records pr_startProgress as the start time, writes START&amp;CAL and
    ''' hides the pop-up. With the device closed nothing happens and the pop-up stays shown.
    ''' </summary>
    Private Sub daqPopUpProbeCalibration_OnStart() Handles daqPopUpProbeCalibration.OnStart
        If pr_daqDevice.IsOpened() Then
            Dim model As String = pr_daqDevice.GetParameter("DEVICEMODEL", False)
            prs_sendControlCommand(model, "UNLOCK", 7, 0)
            pr_startProgress = Now
            pr_daqDevice.Write("START&CAL")
            prs_hideDialog(daqPopUpProbeCalibration)
        End If
    End Sub

    ''' <summary>
    ''' Looks up the sample type and creates it when the lookup returns an id of 0 or less. It
    ''' reloads the sample-type tables into the graph control and the start-analysis pop-up, then
    ''' applies the parameters through prf_setPars. Returns False when the database does not open or
    ''' no positive id is obtained; otherwise prf_setPars gives the result.
    ''' </summary>
    Private Function prf_editSampleType(ByVal pSampleType As String, ByVal pAnalysisType As String, ByVal pSampleTime As String, _
                                     ByVal pSampleMemories As String, ByVal pMclDuration As String, ByVal pNew As Boolean) As Boolean
        Dim dbPath As String = GetDBPath()

        Dim keys(0) As Object
        ' setKey is True when the "claristar" module is not enabled, and it is passed to every
        ' GetSampleTypesDT call.
        Dim setKey As Boolean = Not RabInfo.IsModuleEnabled("claristar")
        Dim retVal As Boolean = False
        Dim created As Boolean = False

        If pr_dbFunc.OpenDB(dbPath) Then
            Dim id As Integer = pr_dbFunc.GetSampleTypeId(pSampleType)
            If id <= 0 Then
                id = pr_dbFunc.CreateSampleType(pr_daqDevice, pSampleType, pAnalysisType)
                ' created tells prf_setPars that the row was just made.
                created = True
            End If

            udgGrafico.SampleTypeDT = pr_dbFunc.GetSampleTypesDT(setKey)
            ' The graph's tables are loaded even when no id was obtained, while the pop-up's
            ' tables are loaded only with a valid id.
            udgGrafico.SampleTypeParametersDT = pr_dbFunc.GetSampleTypeParametersDT(0)
            If id > 0 Then
                daqPopUpStartAnalysis.AnalysisTypeSampleTypeDT = pr_dbFunc.GetSampleTypeParametersDT(0)
                daqPopUpStartAnalysis.SampleTypesDT = pr_dbFunc.GetSampleTypesDT(setKey)

                ' The database is closed here before the in-memory tables are searched and
                ' prf_setPars runs, and it is also closed on the other branch, so every path after
                ' a successful open closes it.
                pr_dbFunc.CloseDB()
                Dim rowST As DataRow

                ' Rows.Find takes the key values as an object array, with the id as the single
                ' key. Column 6 of the found row is read as the pH reference flag, which defaults
                ' to False when the id is missing from the reloaded table.
                keys(0) = id
                rowST = udgGrafico.SampleTypeDT.Rows.Find(keys)

                Dim pHReference As Boolean

                If Not rowST Is Nothing Then
                    pHReference = rowST.Item(6)
                Else
                    pHReference = False
                End If

                retVal = prf_setPars(id, pAnalysisType, pSampleType, pHReference, pSampleTime, pSampleMemories, pMclDuration, created)
            Else
                pr_dbFunc.CloseDB()
            End If
        End If

        Return retVal
    End Function

End Class
