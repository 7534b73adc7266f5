' Handles events from the calibration and password popups on the RF panel form, turning user input
' into device parameter writes, device commands and changes to which controls are enabled or
' visible. The temperature calibration handlers store first and second calibration point
' temperatures for the sample probe, the bath probe or both, and then send the matching SET&
' commands. In automatic mode they also set a working temperature of 10 and arm certification
' state. Several handlers only reset start-time, counter and set-flag field triples, which other
' code on the form reads. The password handler unlocks controls by password level, reopens any
' pending parameter or configuration edit, and a helper creates or updates sample types in the
' database.
Imports System.Drawing
Imports System.Windows.Forms
Imports System.Data
Imports System.Configuration
Imports System.ServiceModel
Imports System.Security.Cryptography
Imports IxriBex
Imports IxriBex.Share
Imports System.IO

Imports TeltaVan.Devices.Controllers
Imports TeltaVan.Devices.Data
Imports TeltaVan.Devices.Infos
Imports TeltaVan.Devices.Properties
Imports TeltaVan.Devices.Functions

Imports TeltaVan.ServiceObjects.Types
Imports TeltaVan.ServiceObjects.Type.SampleType

Imports TeltaVan.Interfaces
Imports TeltaVan.Communications

Imports DA.GraphicControls
Imports DA.Devices.Controls


Imports Telerik.WinControls.Data
Imports Telerik.WinControls.UI


Imports ValdaVo.RfPanel2


Partial Public Class RfPanel2
    Inherits RadForm

#Region " EVENTI GENERATI "

#Region "Temperature calibration "
    '*** Cancel 
    Private Sub daqPopUpTemperatureCalibration_OnCancel() Handles daqPopUpTemperatureCalibration.OnCancel
        ' In automatic mode the license held in pr_tempLicenseId is given the status "Annullato"
        ' before the dialog hides; in manual mode the dialog only closes.
        If daqPopUpTemperatureCalibration.AutomaticCalibration Then
            RabInfo.ChangeLicenseStatus(pr_tempLicenseId, "Annullato")
        End If
        prs_hideDialog(daqPopUpTemperatureCalibration)
    End Sub
    '*** imposta temperatura del primo punto 
    Private Sub daqPopUpTemperatureCalibration_OnFirstPoint(ByVal pTemperature As Decimal, pProbe As String) Handles daqPopUpTemperatureCalibration.OnFirstPoint
        ' When the device connection isn't open nothing is written, and CalibrationStarted stays
        ' unchanged as well.
        If pr_daqDevice.IsOpened Then
            ' pProbe picks the target: "sampl" writes only the sample point and "bath" only the
            ' bath point. Any other value, including unexpected strings, writes both, sample
            ' first. Each parameter is set before its SET& command is written.
            Select Case pProbe
                Case "sampl"
                    pr_daqDevice.SetParameter("SAMPLEPROBEFIRSTCALPOINT", pTemperature, True)
                    pr_daqDevice.Write("SET&C1V")

                    ' Only manual calibration flags CalibrationStarted here; automatic mode
                    ' instead gets the working-temperature write after the Select.
                    If Not daqPopUpTemperatureCalibration.AutomaticCalibration Then
                        daqPopUpTemperatureCalibration.CalibrationStarted = True
                    End If

                Case "bath"

                    pr_daqDevice.SetParameter("BATHPROBEFIRSTCALPOINT", pTemperature, True)
                    pr_daqDevice.Write("SET&C1B")

                    If Not daqPopUpTemperatureCalibration.AutomaticCalibration Then
                        daqPopUpTemperatureCalibration.CalibrationStarted = True
                    End If
                Case Else

                    pr_daqDevice.SetParameter("SAMPLEPROBEFIRSTCALPOINT", pTemperature, True)
                    pr_daqDevice.Write("SET&C1V")
                    pr_daqDevice.SetParameter("BATHPROBEFIRSTCALPOINT", pTemperature, True)
                    pr_daqDevice.Write("SET&C1B")

                    If Not daqPopUpTemperatureCalibration.AutomaticCalibration Then
                        daqPopUpTemperatureCalibration.CalibrationStarted = True
                    End If

            End Select


            ' In automatic mode the working temperature is set to 10 after the point commands,
            ' whichever probe branch ran.
            If daqPopUpTemperatureCalibration.AutomaticCalibration Then
                pr_daqDevice.SetParameter("WORKINGTEMPERATURE", 10, True)
                pr_daqDevice.Write("SET&TMP")
            End If
        End If
    End Sub


    ''' <summary>
    ''' Resets the measure join-point tracking to start now, with counter 0 and set flag False; the
    ''' three fields are reset together so the next phase counts from zero.
    ''' </summary>
    Private Sub daqPopUpTemperatureCalibration_OnMeasurePointJoin() Handles daqPopUpTemperatureCalibration.OnMeasurePointJoin
        pr_primaryMeasureJoinPointStart = Now
        pr_primaryMeasureJoinPointCounter = 0
        pr_primaryMeasureJoinPointSet = False
    End Sub

    ''' <summary>
    ''' Same reset as the measure join point, applied to the plain join-point start, counter and
    ''' flag fields.
    ''' </summary>
    Private Sub daqPopUpTemperatureCalibration_OnPointJoin() Handles daqPopUpTemperatureCalibration.OnPointJoin
        pr_primaryJoinPointStart = Now
        pr_primaryJoinPointCounter = 0
        pr_primaryJoinPointSet = False
    End Sub

    ''' <summary>
    ''' Passes the popup's own event straight back to its StartMeasureCertification method.
    ''' </summary>
    Private Sub daqPopUpTemperatureCalibration_OnStartMeasureCertification() Handles daqPopUpTemperatureCalibration.OnStartMeasureCertification
        daqPopUpTemperatureCalibration.StartMeasureCertification()
    End Sub


    ''' <summary>
    ''' Starts the first-point waiting phase: time stamp now, counter 0, flag cleared.
    ''' </summary>
    Private Sub daqPopUpTemperatureCalibration_OnFirstPointWaiting() Handles daqPopUpTemperatureCalibration.OnFirstPointWaiting
        pr_primaryFirstPointStart = Now
        pr_primaryFirstPointCounter = 0
        pr_primaryFirstPointSet = False
    End Sub

    ''' <summary>
    ''' Starts the second-point waiting phase with the same three-field reset used for the first
    ''' point.
    ''' </summary>
    Private Sub daqPopUpTemperatureCalibration_OnSecondPointWaiting() Handles daqPopUpTemperatureCalibration.OnSecondPointWaiting

        pr_primarySecondPointStart = Now
        pr_primarySecondPointCounter = 0
        pr_primarySecondPointSet = False
    End Sub

    ''' <summary>
    ''' Mirrors OnFirstPoint for the second calibration point, but every branch also writes
    ''' CONFIGURATION after its point commands.
    ''' </summary>
    Private Sub daqPopUpTemperatureCalibration_OnSecondPoint(ByVal pTemperature As Decimal, pProbe As String) Handles daqPopUpTemperatureCalibration.OnSecondPoint
        '*** imposta temperatura del segondo punto 
        If pr_daqDevice.IsOpened Then


            ' Probe routing is the same as for the first point: "sampl", "bath", or both for any
            ' other value.
            Select Case pProbe
                Case "sampl"
                    pr_daqDevice.SetParameter("SAMPLEPROBESECONDCALPOINT", pTemperature, True)
                    pr_daqDevice.Write("SET&C2V")
                    pr_daqDevice.Write("CONFIGURATION")
                Case "bath"

                    pr_daqDevice.SetParameter("BATHPROBESECONDCALPOINT", pTemperature, True)
                    pr_daqDevice.Write("SET&C2B")
                    pr_daqDevice.Write("CONFIGURATION")
                Case Else

                    pr_daqDevice.SetParameter("SAMPLEPROBESECONDCALPOINT", pTemperature, True)
                    pr_daqDevice.Write("SET&C2V")
                    pr_daqDevice.SetParameter("BATHPROBESECONDCALPOINT", pTemperature, True)
                    pr_daqDevice.Write("SET&C2B")
                    pr_daqDevice.Write("CONFIGURATION")

            End Select


            ' Automatic mode keeps the dialog open and continues with certification; manual mode
            ' is finished after the second point, so the dialog hides.
            If daqPopUpTemperatureCalibration.AutomaticCalibration Then


                ' The counter is set to -2 here, not to the 0 that OnSecondPointWaiting uses.
                pr_primarySecondPointCounter = -2
                pr_daqDevice.SetParameter("WORKINGTEMPERATURE", 10, True)
                pr_daqDevice.Write("SET&TMP")
                ' Arms certification and records the second-point end time for the code that reads
                ' these fields.
                pr_primaryCertificationToSet = True

                pr_primarySecondPointEnd = Now

            Else
                prs_hideDialog(daqPopUpTemperatureCalibration)

            End If

        End If
    End Sub

    ''' <summary>
    ''' Writes whatever working temperature the popup supplies; nothing is sent while the device is
    ''' closed.
    ''' </summary>
    Private Sub daqPopUpTemperatureCalibration_OnSetTmp(ByVal pTemperature As Decimal) Handles daqPopUpTemperatureCalibration.OnSetTmp

        '*** imposta temperatura 
        If pr_daqDevice.IsOpened Then
            pr_daqDevice.SetParameter("WORKINGTEMPERATURE", pTemperature, True)
            pr_daqDevice.Write("SET&TMP")
        End If

    End Sub
#End Region


    ''' <summary>
    ''' Only the three listed model strings get a command; any other model is ignored without
    ''' notice. Commands starting with "PA" go out verbatim and the data values are dropped.
    ''' Otherwise both values are appended, so "LOCKWD", 3, 0 becomes "LOCKWD|3&amp;0".
    ''' </summary>
    Private Sub prs_sendControlCommand(ByVal pDeviceModel As String, ByVal pCommand As String, ByVal pData1 As Int16, ByVal pData2 As Int16)
        If pDeviceModel = "iLIFE" OrElse pDeviceModel = "iDRY" OrElse pDeviceModel = "iBATH" Then
            If pCommand.StartsWith("PA") Then
                pr_daqDevice.Write(pCommand)
            Else
                pr_daqDevice.Write(pCommand & "|" & CInt(pData1) & "&" & CInt(pData2))
            End If

        End If
    End Sub

#Region "Dialog Password"
    ''' <summary>
    ''' Only DataName "pwd" is checked, but the pending-item block after the Select runs for every
    ''' DataName, including after a failed password.
    ''' </summary>
    Private Sub daqPopUpPassword_OnOK(pAction As String) Handles daqPopUpPassword.OnOK
        Dim vPwd As String
        Dim vDBPath As String
        Dim vParVersion As String
        Dim vInstrType As Object

        ' vInstrType is an Object, so the model comparisons below are late-bound string
        ' comparisons.
        vDBPath = SharedFunctions.GetDBPath()

        vInstrType = pr_daqDevice.GetParameter("DEVICEMODEL", False)

        ' The admin labels are cleared before any check, so a failed attempt leaves them empty.
        labAdminUser.Text = ""
        labAbilitazioni.Text = ""
        Select Case daqPopUpPassword.DataName
            Case "pwd"


                ' The typed value is kept in pr_password and the popup hidden before verification,
                ' so the later branches read pr_password.
                pr_password = daqPopUpPassword.Value
                daqPopUpPassword.Visible = False

                ' This default reference value is kept if the database can't be opened; an empty
                ' stored password falls back to the same default.
                vPwd = SharedFunctions.Code("1234", "1234")

                If pr_dbFunc.OpenDB(vDBPath, "", "", "", "") Then
                    vPwd = pr_dbFunc.GetPwd()
                    If vPwd = "" Then
                        vPwd = SharedFunctions.Code("1234", "1234")
                    End If
                    pr_dbFunc.CloseDB()
                End If

                ' There are three paths: "newsampletype" and "editsampletype" accept only the
                ' stored password, while any other action also tries an admin user lookup when
                ' that fails.
                If pAction = "newsampletype" Then
                    ' The typed password is encoded with the same second argument and compared
                    ' with the stored encoded value.
                    If SharedFunctions.Code(pr_password, "1234") = vPwd Then
                        daqPopUpValue.Type = "T"
                        daqPopUpValue.Action = "newsampletype"
                        daqPopUpValue.Title = "SAMPLE TYPE"
                        daqPopUpValue.Value = ""
                        daqPopUpValue.PwdChar = ""
                        ' For two of the models, sample type names may not contain double quote,
                        ' apostrophe, slashes, pipe, angle brackets, semicolon, colon or asterisk.
                        If vInstrType = "iLIFE" OrElse vInstrType = "iDRY" Then
                            daqPopUpValue.FilterKeys = ChrW(34) & "'\/|<>;:*"
                        Else
                            daqPopUpValue.FilterKeys = ""
                        End If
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
                    If SharedFunctions.Code(pr_password, "1234") = vPwd Then
                        ' Editing uses the analysis type currently selected in
                        ' daqPopUpStartAnalysis.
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

                    ' A stored-password match sends LOCKWD with level 3 and enables the ordinary
                    ' user controls.
                    If SharedFunctions.Code(pr_password, "1234") = vPwd Then
                        prs_sendControlCommand(vInstrType, "LOCKWD", 3, 0)

                        rbReportSelect.Enabled = True
                        rrbCellsHistory.Enabled = True
                        rrbCalibrations.Enabled = True
                        rbReadAnalysis.Enabled = True
                        rcbAcceptFC.Enabled = True
                        rcbAutomaticOutON.Enabled = True
                        rcbBekerClosed.Enabled = True
                        ' For this one model string, the freezer and saturation-mode controls keep
                        ' their current state.
                        If vInstrType <> "Alfa 2012 WIS" Then
                            rcbFreezerON.Enabled = True
                            rpSaturationMode.Enabled = True
                        End If
                        If vInstrType = "iLIFE" OrElse vInstrType = "iDRY" OrElse vInstrType = "iBATH" Then
                            ' vDBPath is reused here to hold the device's application path; when
                            ' that is empty it falls back to the executable's folder.
                            vDBPath = pr_daqDevice.GetParameter("APPPATH", False)
                            If vDBPath = "" Then
                                vDBPath = Path.GetDirectoryName(Application.ExecutablePath)
                            End If
                            vParVersion = pr_daqDevice.GetParameter("ISERIESVER", False)

                            ' This is a string comparison, true for any non-empty version text; no
                            ' version means the upgrade button stays off.
                            If vParVersion > "" Then
                                ' Even on a stored-password match, the same text is looked up as
                                ' an admin user to decide upgrade gating.
                                pr_adminUser = RabInfo.GetAdminUser(pr_password)
                                ' A superuser needs version 4.0.0 or later and the version-4
                                ' upgrade archive in that folder.
                                If Not pr_adminUser Is Nothing AndAlso pr_adminUser.Superuser Then
                                    ' From version 4.0.0 up, rbUpgrade follows the upgrade file.
                                    ' Below it, rbUpgrade is disabled.
                                    If daDAQConfiguration.VersionAtLeast(vParVersion, "4.0.0") Then
                                        If File.Exists(vDBPath & "\checkstabupgrade4.tar.gz") Then
                                            rbUpgrade.Enabled = True
                                        Else
                                            rbUpgrade.Enabled = False
                                        End If
                                    Else
                                        rbUpgrade.Enabled = False
                                    End If
                                ElseIf daDAQConfiguration.VersionAtLeast(vParVersion, "4.0.0") AndAlso CInt(vParVersion.Replace(".", "")) < RabInfo.GetISeries4LastVersion Then
                                    If File.Exists(vDBPath & "\checkstabupgrade4.tar.gz") Then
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
                        rcbStabilabSimulation.Enabled = True
                        rcbISTCDissolution.Enabled = True
                        rcbMCLAutoScale.Enabled = True
                        rcbMCLFC.Enabled = True
                        rcbExportON.Enabled = True
                        rbChangeRepPar.Enabled = True
                        rcbCSVON.Enabled = True

                        ' The plain password level swaps rbPasswd for rbPasswdC, with pr_pwdCPass
                        ' False, and hides the service and calibration buttons; rbDefault is
                        ' disabled on this path.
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
                        ' The "rbeCalibrate" action continues straight into calibration once the
                        ' controls are unlocked.
                        If pAction = "rbeCalibrate" Then
                            prs_calibrate()
                        End If
                    Else
                        ' The stored password didn't match, so the same text is tried as an admin
                        ' user password.
                        pr_adminUser = RabInfo.GetAdminUser(pr_password)
                        If Not pr_adminUser Is Nothing Then
                            ' Shows the admin user's name, surname, firm and nation on two lines.
                            labAdminUser.Text = pr_adminUser.UserName + " " + pr_adminUser.UserSurname + vbNewLine + pr_adminUser.UserFirm + " (" + pr_adminUser.UserNation + ")"
                            ' An admin match sends LOCKWD with level 4, not the 3 used for the
                            ' plain password.
                            prs_sendControlCommand(vInstrType, "LOCKWD", 4, 0)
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
                            ' Unlike the plain-password path, rbDefault is enabled here.
                            rbDefault.Enabled = True
                            rcbBekerClosed.Enabled = True

                            If vInstrType <> "Alfa 2012 WIS" Then
                                rcbDispenser.Enabled = True
                                rcbFreezerON.Enabled = True
                                rpSaturationMode.Enabled = True
                            End If


                            rbTemperatureCertification.Visible = True
                            rbImportTempCertification.Visible = True

                            rbCheckService.Visible = True

                            ' The check service starts as soon as an admin user is found.
                            prs_startCheckService()

                            ' Only superusers get counter reset and temperature calibration; the
                            ' certificate update also needs one of the three model strings.
                            If pr_adminUser.Superuser Then

                                rbCounterReset.Visible = True
                                rbTemperatureCalibration.Visible = True
                                If vInstrType = "iLIFE" OrElse vInstrType = "iDRY" OrElse vInstrType = "iBATH" Then
                                    rbUpdateTempCertificate.Visible = True
                                End If


                            End If

                            ' Admin access hides rbPasswdC and sets pr_pwdCPass True, the reverse
                            ' of the plain-password path.
                            rbPasswdC.Visible = False
                            pr_pwdCPass = True

                            If vInstrType = "iLIFE" OrElse vInstrType = "iDRY" OrElse vInstrType = "iBATH" Then
                                vDBPath = pr_daqDevice.GetParameter("APPPATH", False)
                                If vDBPath = "" Then
                                    vDBPath = Path.GetDirectoryName(Application.ExecutablePath)
                                End If
                                vParVersion = pr_daqDevice.GetParameter("ISERIESVER", False)

                                If vParVersion > "" Then
                                    If pr_adminUser.Superuser Then
                                        If daDAQConfiguration.VersionAtLeast(vParVersion, "4.0.0") Then
                                            If File.Exists(vDBPath & "\checkstabupgrade4.tar.gz") Then
                                                rbUpgrade.Enabled = True
                                            Else
                                                rbUpgrade.Enabled = False
                                            End If
                                        Else
                                            rbUpgrade.Enabled = False
                                        End If

                                    ElseIf daDAQConfiguration.VersionAtLeast(vParVersion, "4.0.0") AndAlso CInt(vParVersion.Replace(".", "")) < RabInfo.GetISeries4LastVersion Then
                                        ' A non-superuser admin accepts either upgrade archive,
                                        ' while the superuser and plain-password paths require the
                                        ' version-4 archive only.
                                        If File.Exists(vDBPath & "\checkstabupgrade4.tar.gz") OrElse File.Exists(vDBPath & "\checkstabupgrade.tar.gz") Then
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


                            If pAction = "rbeCalibrate" Then
                                prs_calibrate()
                            End If
                        Else
                            ' If neither the stored password nor an admin lookup matches, a
                            ' "pwdfail" alert is shown.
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
        ' A list item clicked before the password prompt is reopened for editing, as a
        ' configuration or as a parameter depending on pr_lastclickservice, but only if its
        ' activation check passes.
        If Not pr_lastclickitem Is Nothing Then
            If pr_lastclickservice Then
                If prf_activateConfiguration(pr_lastclickitem, False) Then
                    daqPopUpValue.Type = prf_getType(pr_lastclickitem.Name, "configuration")
                    ' The title comes from the item's second subitem, so the item must have at
                    ' least two.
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
        ' The pending item is cleared in every case, so it is reopened at most once.
        pr_lastclickitem = Nothing
    End Sub
#End Region

#Region "Calibrazione temperatura"
    ''' <summary>
    ''' Cancelling sends UNLOCK level 7, hides the dialog and, if pr_workTempReset is set, restores
    ''' the saved original working temperature.
    ''' </summary>
    Private Sub daqPopUpProbeCalibration_OnCancel() Handles daqPopUpProbeCalibration.OnCancel
        Dim vInstrType As String

        '*** Cancel 
        vInstrType = pr_daqDevice.GetParameter("DEVICEMODEL", False)
        prs_sendControlCommand(vInstrType, "UNLOCK", 7, 0)


        prs_hideDialog(daqPopUpProbeCalibration)

        ' Both trigger flags are cleared before the original temperature is written back.
        If pr_workTempReset Then
            pr_workTempTriggered = False
            pr_workTempReset = False
            pr_daqDevice.SetParameter("WORKINGTEMPERATURE", pr_workTempOriginal, True)
            pr_daqDevice.Write("SET&TMP")

        End If

    End Sub

    ''' <summary>
    ''' The popup speed is divided by 10 before sending, so 50 becomes 5, and is sent with the range
    ''' 0 to 10.
    ''' </summary>
    Private Sub daqPopUpProbeCalibration_OnSetSpeed(ByVal pSpeed As Integer) Handles daqPopUpProbeCalibration.OnSetSpeed
        Dim vCmdFlags() As Integer


        ' The command flags are read before the IsOpened check.
        vCmdFlags = pr_daqDevice.GetParameter("DEVICECOMMANDFLAGS", False)

        If pr_daqDevice.IsOpened Then
            ' SET&VLX is sent only when the protocol reports it enabled for this device's command
            ' flags.
            If pr_daqDevice.GetProtocol().IsTxCmdEnabled("SET&VLX", vCmdFlags) Then
                prf_sendInt16Parameter("BATHSPEED", pSpeed / 10, "SET&VLX", 0, 10, "0 to 10 %*10", rlParameters)

            End If

        End If


    End Sub


    ''' <summary>
    ''' Same working-temperature write as the temperature calibration popup, and likewise skipped
    ''' while the device is closed.
    ''' </summary>
    Private Sub daqPopUpProbeCalibration_OnSetTmp(ByVal pTemperature As Decimal) Handles daqPopUpProbeCalibration.OnSetTmp
        If pr_daqDevice.IsOpened Then
            pr_daqDevice.SetParameter("WORKINGTEMPERATURE", pTemperature, True)
            pr_daqDevice.Write("SET&TMP")
        End If
    End Sub

    ''' <summary>
    ''' When the device is closed nothing happens and the dialog stays open.
    ''' </summary>
    Private Sub daqPopUpProbeCalibration_OnStart() Handles daqPopUpProbeCalibration.OnStart


        Dim vInstrType As String

        If pr_daqDevice.IsOpened Then
            vInstrType = pr_daqDevice.GetParameter("DEVICEMODEL", False)

            ' The unlock, progress start time and START&CAL are sent in this order, and then the
            ' dialog hides.
            prs_sendControlCommand(vInstrType, "UNLOCK", 7, 0)
            pr_startProgress = Now
            pr_daqDevice.Write("START&CAL")
            '*** Cancel 
            prs_hideDialog(daqPopUpProbeCalibration)
        End If

    End Sub
#End Region

#End Region

    ''' <summary>
    ''' Looks up the sample type id by name, creates the type when none exists, reloads the sample
    ''' type tables for the graphic and start-analysis views, and returns the prf_setPars result. It
    ''' returns False when the database can't be opened or the id stays at zero or below.
    ''' </summary>
    Private Function prf_editSampleType(ByVal pSampleType As String, ByVal pAnalysisType As String, ByVal pSampleTime As String, ByVal pSampleMemories As String, ByVal pMclDuration As String, ByVal pNew As Boolean) As Boolean
        Dim vDBPath As String

        Dim vKey(0) As Object
        Dim vFixed As Boolean
        Dim vSampleType As Integer
        Dim vRow As DataRow
        Dim vEnabled As Boolean
        Dim vNew As Boolean

        vDBPath = SharedFunctions.GetDBPath()
        ' Sample types are loaded with vFixed True only when the named module is not enabled.
        vFixed = Not RabInfo.IsModuleEnabled("claristar")
        prf_editSampleType = False
        vRow = Nothing
        ' -99 is the starting value, replaced only if the database opens.
        vSampleType = -99
        vNew = False
        If pr_dbFunc.OpenDB(vDBPath, "", "", "", "") Then

            vSampleType = pr_dbFunc.GetSampleTypeId(pSampleType)
            ' A lookup result of zero or below counts as missing and triggers creation; vNew
            ' records that the type was created.
            If vSampleType <= 0 Then

                vSampleType = pr_dbFunc.CreateSampleType(pr_daqDevice, pSampleType, pAnalysisType)
                vNew = True
            End If
            ' The graphic's tables are refreshed even if creation failed, while the database is
            ' still open.
            dhcGraphic.SampleTypeParameters = pr_dbFunc.GetSampleTypeParametersDT(0)
            dhcGraphic.SampleTypes = pr_dbFunc.GetSampleTypesDT(vFixed)

            If vSampleType > 0 Then

                daqPopUpStartAnalysis.AnalysisTypeSampleTypeDT = pr_dbFunc.GetSampleTypeParametersDT(0)
                daqPopUpStartAnalysis.SampleTypesDT = pr_dbFunc.GetSampleTypesDT(vFixed)

                ' The database is closed before the row lookup and prf_setPars, which work on the
                ' tables already loaded.
                pr_dbFunc.CloseDB()


                ' Rows.Find needs the SampleTypes table to have a primary key; the id is the
                ' single key value.
                vKey(0) = vSampleType
                vRow = dhcGraphic.SampleTypes.Rows.Find(vKey)

                If Not vRow Is Nothing Then
                    ' Column 6 of the row is read as the enabled flag; a missing row counts as
                    ' disabled.
                    vEnabled = vRow.Item(6)

                Else
                    vEnabled = False

                End If

                prf_editSampleType = prf_setPars(vSampleType, pAnalysisType, pSampleType, vEnabled, pSampleTime, pSampleMemories, pMclDuration, vNew)

            Else
                ' On the failure path the database is closed without touching the start-analysis
                ' tables.
                pr_dbFunc.CloseDB()
            End If

        End If
    End Function

End Class
