' Handles the OK button of the shared alert dialog by branching on the dialog's Action string,
' which whoever showed the dialog set beforehand. Some actions only hide the dialog or send a
' CLOSEW control command with a numeric code. Others reuse the same dialog: they set a new message
' and Action and show it again, so the next OK lands in another branch here (NODISPENSER leads to
' START&FCO or REQUESTANALYSIS, and START&FCO leads to REQUESTANALYSIS). REQUESTANALYSIS fills the
' start-analysis popup from protocol command checks, the database and live device parameters. Most
' other non-empty actions are written to the device as commands.
Imports System.IO
Imports System.Management
Imports TeltaVan.Devices.Interfaces
Imports DA.Devices.Controls
Imports TeltaVan.Devices.Controllers
Imports TeltaVan.Devices.Controls
Imports TeltaVan.Devices.Data
Imports TeltaVan.Devices.Protocol
Imports TeltaVan.Devices.Rabbit
Imports DA.Test.Network.Client
Imports TeltaVan.ComputerInfo
Partial Public Class RfPanel
    Inherits Telerik.WinControls.UI.RadForm

    Private Sub daqAlertMessage_OnOK() Handles daqAlertMessage.OnOK
        ' The model is read once here and drives the per-model choices in every branch below.
        Dim model As String = pr_daqDevice.GetParameter("DEVICEMODEL")
        Dim status As String
        Dim cmdFlags() As Integer
        Dim DBPath As String
        Dim dbfwVer As Short
        Dim dbfwRev As Short

        If daqAlertMessage.Action = "PANELCLOSE" Then
            prs_hideDialog(daqAlertMessage)

            ' The OnOFF event is raised with the panel's IP before PanelClose runs.
            RaiseEvent OnOFF(pr_ip)
            PanelClose()

        ElseIf daqAlertMessage.Action = "SRVON" OrElse
            daqAlertMessage.Action = "SRVOFF" Then
            prs_hideDialog(daqAlertMessage)
        ElseIf daqAlertMessage.Action = "CERTIMP" OrElse
            daqAlertMessage.Action = "CERTNOIMP" Then
            prs_hideDialog(daqAlertMessage)

        ElseIf daqAlertMessage.Action = "UPGRADE" Then
            prs_hideDialog(daqAlertMessage)
            pr_iseriesUpgradeAlert = False

        ElseIf daqAlertMessage.Action = "CLOSEOFF" Then
            prs_hideDialog(daqAlertMessage)
            prs_sendControlCommand(model, "CLOSEW", 0, 0)

        ElseIf daqAlertMessage.Action = "CLOSE" Then
            ' Unlike the other branches, CLOSE calls ClosePanel without hiding the alert dialog
            ' first.
            ClosePanel()

        ElseIf daqAlertMessage.Action = "ALRTCOND" Then
            prs_hideDialog(daqAlertMessage)
            prs_sendControlCommand(model, "CLOSEW", 11, 0)

        ElseIf daqAlertMessage.Action = "NODISPENSER" Then
            prs_hideDialog(daqAlertMessage)

            Dim sampleTemp As Decimal = pr_daqDevice.GetParameter("SAMPLETEMPERATURE")

            ' Offers the START&FCO prompt only when sample temperature is above 10 and working
            ' temperature below 1. For example, sample 25 and working 0 qualify, while sample 8
            ' falls through to the plain start prompt, provided neither checked flag nor the
            ' probe-calibration lock is set.
            If sampleTemp > 10 AndAlso
                pr_daqDevice.GetParameter("WORKINGTEMPERATURE") < 1 AndAlso
                Not pr_startFCOChecked AndAlso
                Not pr_lockProbeCalibration Then

                daqAlertMessage.AlertEnabled = False
                daqAlertMessage.YesNo = True
                daqAlertMessage.OnlyWait = False
                daqAlertMessage.Message = My.Resources.PI_CalculateCorrect
                ' Setting Action before showing the dialog routes its next OK to the START&FCO
                ' handling in the device-open branch.
                daqAlertMessage.Action = "START&FCO"

                prs_showDialog(daqAlertMessage)
            ElseIf Not pr_startAnalysisChecked AndAlso
                Not pr_lockProbeCalibration Then
                daqAlertMessage.AlertEnabled = False
                daqAlertMessage.YesNo = True
                daqAlertMessage.OnlyWait = False

                daqAlertMessage.Message = My.Resources.PI_daqMessageStart
                daqAlertMessage.Action = "REQUESTANALYSIS"

                prs_showDialog(daqAlertMessage)
            End If

        ElseIf daqAlertMessage.Action = "FATAL" Then
            prs_hideDialog(daqAlertMessage)
            Me.Close()

        ElseIf daqAlertMessage.Action = "ENDPROBECALIBRATION" Then
            prs_sendControlCommand(model, "CLOSEW", 7, 0)
            prs_hideDialog(daqAlertMessage)

        ElseIf daqAlertMessage.Action = "CERTCALERROR" Then
            prs_hideDialog(daqAlertMessage)

            prs_showDialog(daqWTC_CheckISOKey)

        ElseIf daqAlertMessage.Action = "newsampletypepwdfail" Then
            prs_hideDialog(daqAlertMessage)
            ' After a password failure, the start-analysis popup is shown again, but only if it
            ' was visible before.
            If pr_startVisible Then
                daqPopUpStartAnalysis.Visible = True
            End If

        ElseIf daqAlertMessage.Action = "editsampletypepwdfail" Then
            prs_hideDialog(daqAlertMessage)
            If pr_startVisible Then
                daqPopUpStartAnalysis.Visible = True
            End If

        ElseIf daqAlertMessage.Action = "pwdfail" Then
            prs_hideDialog(daqAlertMessage)
        ElseIf daqAlertMessage.Action = "CERTCALOK" Then
            prs_hideDialog(daqAlertMessage)

            If model = "iDRY" OrElse model = "iLIFE" OrElse model = "iBATH" Then
                ' Upload happens only for the three listed models and only with a positive licence
                ' id; otherwise the dialog just stays hidden.
                If pr_tempLicenseId > 0 Then
                    daqAlertMessage.AlertEnabled = True
                    daqAlertMessage.YesNo = False
                    daqAlertMessage.OnlyWait = True
                    daqAlertMessage.Message = "Sending certification to device"
                    ' The wait dialog gets an empty Action, so an OK on it reaches the final else
                    ' branch and only hides it.
                    daqAlertMessage.Action = ""
                    prs_showDialog(daqAlertMessage)

                    pr_fileUploading = "CERTXT"

                    ' The certificate file is taken from a KeyData subfolder when that folder
                    ' exists, else from the drive root. The file name is built from the first
                    ' element of pr_dataTempCalUpdate.
                    If Directory.Exists(pr_dataTempCalDrive & "KeyData") Then
                        pr_daqDevice.SetParameter("UPLOADPATH", pr_dataTempCalDrive & "KeyData\certdata_" & pr_dataTempCalUpdate(0) & ".dat")
                    Else
                        pr_daqDevice.SetParameter("UPLOADPATH", pr_dataTempCalDrive & "certdata_" & pr_dataTempCalUpdate(0) & ".dat")
                    End If

                    pr_daqDevice.Write("CERTXT")

                    pr_uploading = True
                End If
            End If

        Else
            ' True when the claristar module is not enabled; it is passed to the sample-type query
            ' below.
            Dim licdAn As Boolean = Not RabInfo.IsModuleEnabled("claristar")

            ' With the device closed, every remaining action only hides the dialog.
            If pr_daqDevice.IsOpened Then
                status = pr_daqDevice.GetParameter("DEVICESTATUS")

                If daqAlertMessage.Action = "REQUESTANALYSIS" Then
                    ' The original working temperature is captured once; pr_workTempReset stops
                    ' later requests from overwriting it until it is cleared elsewhere.
                    If Not pr_workTempReset Then
                        pr_workTempTriggered = False
                        pr_workTempReset = True
                        pr_workTempOriginal = pr_daqDevice.GetParameter("WORKINGTEMPERATURE")
                    End If

                    prs_sendControlCommand(model, "CLOSEW", 2, 0)
                    prs_hideDialog(daqAlertMessage)
                    DBPath = SharedFunctions.GetDBPath()
                    cmdFlags = pr_daqDevice.GetParameter("DEVICECOMMANDFLAGS")

                    If model = "iLIFE" OrElse model = "iDRY" Then
                        daqPopUpStartAnalysis.FilterNames = True
                    Else
                        daqPopUpStartAnalysis.FilterNames = False
                    End If

                    ' Each option flag comes from asking the protocol whether the matching START&
                    ' command is available for this device.
                    daqPopUpStartAnalysis.MCOEnabled = pr_daqDevice.GetProtocol.IsTxCmdAvailable("START&MCO", 1, 0, pr_daqDevice)

                    If model = "Magic" Then
                        daqPopUpStartAnalysis.DITEnabled = False
                        daqPopUpStartAnalysis.MCLEnabled = False
                        daqPopUpStartAnalysis.MCCEnabled = False
                        daqPopUpStartAnalysis.FSTEnabled = False
                        daqPopUpStartAnalysis.ISTEnabled = False
                        daqPopUpStartAnalysis.IPTEnabled = False
                    Else
                        ' DIT and IST also require pr_istcenabled, so they can be off even when
                        ' the protocol allows the command.
                        daqPopUpStartAnalysis.DITEnabled = pr_istcenabled AndAlso pr_daqDevice.GetProtocol.IsTxCmdAvailable("START&DIT", 1, 0, pr_daqDevice)
                        daqPopUpStartAnalysis.MCLEnabled = pr_daqDevice.GetProtocol.IsTxCmdAvailable("START&MCL", 1, 0, pr_daqDevice)
                        daqPopUpStartAnalysis.MCCEnabled = pr_daqDevice.GetProtocol.IsTxCmdAvailable("START&MCC", 1, 0, pr_daqDevice)
                        ' The FST and SAT values set here and at the SAT block are always replaced
                        ' by the firmware check further down.
                        daqPopUpStartAnalysis.FSTEnabled = pr_daqDevice.GetProtocol.IsTxCmdAvailable("START&FST", 1, 0, pr_daqDevice)
                        daqPopUpStartAnalysis.ISTEnabled = pr_istcenabled AndAlso pr_daqDevice.GetProtocol.IsTxCmdAvailable("START&IST", 1, 0, pr_daqDevice)
                        daqPopUpStartAnalysis.IPTEnabled = True
                    End If

                    If model = "Alfa 2012 WIS" Then
                        daqPopUpStartAnalysis.SATEnabled = False
                    Else
                        daqPopUpStartAnalysis.SATEnabled = pr_daqDevice.GetProtocol.IsTxCmdAvailable("START&SAT", 1, 0, pr_daqDevice)
                    End If

                    ' Clear runs before the tables and Preset are set, so earlier popup contents
                    ' do not carry over.
                    daqPopUpStartAnalysis.Clear()
                    daqPopUpStartAnalysis.OnlyRead = False

                    ' If the database cannot be opened, only the project and sample-type tables
                    ' are set to Nothing.
                    If pr_dbFunc.OpenDB(DBPath, "", "", "", "") Then
                        daqPopUpStartAnalysis.ProjectsDT = pr_dbFunc.GetProjectDT("V")
                        daqPopUpStartAnalysis.AnalysisTypeSampleTypeDT = pr_dbFunc.GetSampleTypeParametersDT(0)

                        daqPopUpStartAnalysis.SampleTypesDT = pr_dbFunc.GetSampleTypesDT(licdAn)

                        pr_dbFunc.CloseDB()
                    Else
                        daqPopUpStartAnalysis.ProjectsDT = Nothing
                        daqPopUpStartAnalysis.SampleTypesDT = Nothing
                    End If

                    daqPopUpStartAnalysis.Preset = True

                    dbfwVer = pr_daqDevice.GetParameter("VERSION")
                    dbfwRev = pr_daqDevice.GetParameter("REVISION")

                    ' Version and revision are zero-padded to two digits each and joined. Version
                    ' 2 revision 11 gives "0211", which is 211 and passes; version 2 revision 5
                    ' gives 205 and fails unless the model is one of the two named here.
                    If CInt(Format(dbfwVer, "00") & Format(dbfwRev, "00")) >= 211 OrElse
                            model = "Alfa 2012 WIS" OrElse
                            model = "Life 2012" Then

                        ' Magic keeps FST off even on newer firmware.
                        If model <> "Magic" Then
                            daqPopUpStartAnalysis.FSTEnabled = True
                        End If

                        If model = "Alfa 2012 WIS" Then
                            daqPopUpStartAnalysis.SATEnabled = False
                        Else
                            daqPopUpStartAnalysis.SATEnabled = True
                        End If
                    Else
                        daqPopUpStartAnalysis.FSTEnabled = False
                        daqPopUpStartAnalysis.SATEnabled = False
                    End If

                    daqPopUpStartAnalysis.MCLStability = pr_daqDevice.GetParameter("MCLSTABILITYEND")
                    daqPopUpStartAnalysis.CurrentWorkingTemperature = pr_daqDevice.GetParameter("WORKINGTEMPERATURE")
                    daqPopUpStartAnalysis.CurrentMCCTemperature = pr_daqDevice.GetParameter("MCCTEMPERATURE")
                    daqPopUpStartAnalysis.CurrentMCOSampleTime = pr_daqDevice.GetParameter("MCOSAMPLETIME")
                    daqPopUpStartAnalysis.CurrentMCOSampleMemories = pr_daqDevice.GetParameter("MCOMEMORIES")
                    daqPopUpStartAnalysis.CurrentMCLSampleMax = pr_daqDevice.GetParameter("MCLDURATION")
                    prs_showDialog(daqPopUpStartAnalysis)

                ElseIf daqAlertMessage.Action = "PRESET" Then
                    prs_hideDialog(daqAlertMessage)
                    pr_preset = True

                ElseIf daqAlertMessage.Action = "CELLCONSTANTPAR" Then
                    prs_hideDialog(daqAlertMessage)
                    ' The CELLCONSTANT list item must exist. The value popup opens only if
                    ' activating the parameter succeeds, and it opens with an empty value so the
                    ' user types a new one.
                    lvParameters.Items("CELLCONSTANT").Focused = True
                    If prf_activateParameter(lvParameters.Items("CELLCONSTANT"), True) Then
                        daqPopUpValue.Type = "R"
                        daqPopUpValue.Title = lvParameters.Items("CELLCONSTANT").SubItems(1).Text
                        daqPopUpValue.Value = ""
                        daqPopUpValue.Action = "parameter"
                        daqPopUpValue.DataName = lvParameters.Items("CELLCONSTANT").Name
                        prs_showDialog(daqPopUpValue)
                        ' Focus is set after showing, so it applies to the visible popup.
                        daqPopUpValue.SetValueFocus()
                    End If
                ElseIf daqAlertMessage.Action.StartsWith("TO-CALIBRATE") Then

                    prs_hideDialog(daqAlertMessage)
                    prs_sendControlCommand(model, "CLOSEW", 12, 0)

                ElseIf daqAlertMessage.Action > "" Then
                    ' For START&FCO, models other than iDRY and iLIFE, and iDRY in STANDBY, only
                    ' mark the preset flags and do not write to the device. iLIFE, and iDRY in any
                    ' other status, fall through and send START&FCO directly.
                    If model <> "iDRY" AndAlso model <> "iLIFE" AndAlso daqAlertMessage.Action = "START&FCO" Then
                        pr_presetFCOEnabled = True
                        pr_presetFCO = True
                    ElseIf model = "iDRY" AndAlso daqAlertMessage.Action = "START&FCO" AndAlso status = "STANDBY" Then

                        pr_presetFCOEnabled = True
                        pr_presetFCO = True

                    Else
                        ' The progress start time is reset unless the device step is FCORUNNING,
                        ' so a command sent during that step keeps the running start time.
                        If pr_daqDevice.GetParameter("DEVICESTATUSSTEP") <> "FCORUNNING" Then
                            pr_startProgress = Now
                        End If

                        pr_daqDevice.Write(daqAlertMessage.Action)
                    End If

                    prs_hideDialog(daqAlertMessage)
                Else
                    prs_hideDialog(daqAlertMessage)
                End If

                ' Action is read again after the write and hide. When it is still START&FCO,
                ' CLOSEW code 1 is sent and the dialog is turned into the start-analysis prompt.
                If daqAlertMessage.Action = "START&FCO" Then
                    prs_sendControlCommand(model, "CLOSEW", 1, 0)

                    ' The same guard as the NODISPENSER branch keeps the prompt from appearing
                    ' once analysis start was checked or probe calibration is locked.
                    If Not pr_startAnalysisChecked AndAlso
                        Not pr_lockProbeCalibration Then
                        daqAlertMessage.AlertEnabled = False
                        daqAlertMessage.YesNo = True
                        daqAlertMessage.OnlyWait = False

                        daqAlertMessage.Message = My.Resources.PI_daqMessageStart
                        daqAlertMessage.Action = "REQUESTANALYSIS"

                        prs_showDialog(daqAlertMessage)
                    End If
                End If
            Else
                prs_hideDialog(daqAlertMessage)
            End If
        End If

    End Sub

End Class
