' Handles the confirmation buttons of the form's alert dialogs. The main handler branches on
' daqAlertMessage.Action, a string tag set by whoever showed the dialog. Each branch hides the
' dialog, updates the preset and working-temperature fields shared with the rest of the form, and
' sends commands through pr_daqDevice.Write or prs_sendControlCommand. Some branches reconfigure
' the same dialog with a new Action and show it again, so the next Yes press continues a chain
' such as NODISPENSER, then START&FCO, then REQUESTANALYSIS. The smaller handlers answer the
' end-of-analysis, continue and correction-factor prompts only while the device is open.
Imports System.Drawing.Printing
Imports System.Xml.Serialization

Imports DA.Devices.Controllers
Imports TeltaVan.Devices.Controllers
Imports DA.Devices.Data
Imports TeltaVan.Devices.Devices
Imports TeltaVan.Devices.Data
Imports TeltaVan
Imports DA.Data
Imports DA.ReportEngine
Imports TeltaVan.Devices.Reports
Imports DA.ServiceObjects
Imports TeltaVan.Devices.ServiceObjects
Imports DA.Devices.Graphics
Imports DA.Graphics

Imports daControls

Partial Public Class RfPanel
    Inherits Telerik.WinControls.UI.RadForm

    ''' <summary>
    ''' Gestisce la pressione del tasto Yes/No/Ok/stop
    ''' </summary>
    Private Sub daqAlertMessage_OnYES() Handles daqAlertMessage.OnYES

        ' The model is read once here and passed to every prs_sendControlCommand call below; model
        ' names such as "Magic", "iDRY" and "Alfa 2012 WIS" select device-specific behaviour.
        Dim l_device As String = pr_daqDevice.GetParameter("DEVICEMODEL", False)
        Dim l_probeFlags() As Integer
        Dim l_workTemperature As Decimal
        Dim l_nextProject As Boolean
        Dim l_deviceStatus As String
        Dim l_version As Short
        Dim l_revision As Short
        Dim l_mclContinueListeners As Integer

        ' Only one branch runs per press. Because branches may reassign Action before re-showing
        ' the dialog, the tag always describes the question currently on screen.
        If daqAlertMessage.Action = "STOP" Then

            prs_hideDialog(daqAlertMessage)
            pr_repeatAnalysis = 1
            pr_daqDevice.Write("STOP")

            ' STOP and STOPPRESET clear the same set of preset fields, so a preset armed earlier
            ' cannot start after the user cancels.
            pr_preset = False
            pr_presetAnalysisType = ""
            pr_presetProjectCode = ""
            pr_presetSubProject = ""
            pr_presetSampleType = ""
            pr_presetSample = ""
            pr_presetSampleTime = ""
            pr_presetSampleMemories = ""
            pr_presetSampleMclDuration = ""
            pr_startAnalysisLocked = False

            l_device = pr_daqDevice.GetParameter("DEVICEMODEL", False)
            prs_sendControlCommand(l_device, "UNLOCK", 0, 0) ' Unlock User Interface
            ' pr_workTempReset is set by the REQUESTANALYSIS branch when it saves the original
            ' working temperature; stopping then raises pr_workTempTriggered. STOPPRESET does the
            ' same.
            If pr_workTempReset Then pr_workTempTriggered = True

        ElseIf daqAlertMessage.Action = "STOPPRESET" Then

            ' Unlike STOP, this branch writes no STOP command, sends no UNLOCK and leaves
            ' pr_startAnalysisLocked unchanged; it only clears the preset and re-enables the start
            ' button.
            prs_hideDialog(daqAlertMessage)

            pr_repeatAnalysis = 1

            pr_preset = False
            pr_presetAnalysisType = ""
            pr_presetProjectCode = ""
            pr_presetSubProject = ""
            pr_presetSampleType = ""
            pr_presetSample = ""
            pr_presetSampleTime = ""
            pr_presetSampleMemories = ""
            pr_presetSampleMclDuration = ""

            ' Unlock start preset button
            rbStartStopClean.Text = "START"
            Me.ttMain.SetToolTip(rbStartStopClean, "START ANALYSIS")
            rbStartStopClean.Enabled = True

            If pr_workTempReset Then pr_workTempTriggered = True

        ElseIf daqAlertMessage.Action = "NODISPENSER" Then

            prs_hideDialog(daqAlertMessage)

            ' Se la temperatura Acqua è superiore a 10 gradi o FCO imposto o è disabilitata la calibrazione sonda allora visualizzo la richiesta di esecuzione FCO
            l_workTemperature = pr_daqDevice.GetParameter("SAMPLETEMPERATURE", False)
            ' All four conditions must hold to offer FCO. For example, sample temperature 12 with
            ' working temperature 0 and neither flag set gives the START&FCO prompt, while a
            ' sample temperature of 8 falls through to the analysis prompt.
            If l_workTemperature > 10 AndAlso pr_daqDevice.GetParameter("WORKINGTEMPERATURE", False) < 1 AndAlso pr_startFCOChecked = False AndAlso pr_lockProbeCalibration = False Then
                daqAlertMessage.AlertEnabled = False
                daqAlertMessage.YesNo = True
                daqAlertMessage.OnlyWait = False
                daqAlertMessage.Message = My.Resources.PI_CalculateCorrect
                daqAlertMessage.Action = "START&FCO"

                prs_showDialog(daqAlertMessage)
            Else
                ' If the analysis was already confirmed or probe calibration is locked, no prompt
                ' is shown and the dialog simply stays hidden.
                If pr_startAnalysisChecked = False AndAlso pr_lockProbeCalibration = False Then
                    ' In caso contrario visualizzo il popup per richiedere l'inizio dell'analisi
                    daqAlertMessage.AlertEnabled = False
                    daqAlertMessage.YesNo = True
                    daqAlertMessage.OnlyWait = False
                    daqAlertMessage.Message = My.Resources.PI_daqMessageStart
                    daqAlertMessage.Action = "REQUESTANALYSIS"

                    prs_showDialog(daqAlertMessage)
                End If
            End If


        ElseIf daqAlertMessage.Action = "CERTCALNEW" Then ' Nuova Certificazione Temperatura

            prs_hideDialog(daqAlertMessage)

            ' A wait-only alert with an empty Action is shown while the license is checked. An
            ' empty Action reaching this handler matches no branch and sends nothing.
            daqAlertMessage.AlertEnabled = True
            daqAlertMessage.YesNo = False
            daqAlertMessage.OnlyWait = True
            daqAlertMessage.Message = "Checking certification license."
            daqAlertMessage.Action = ""

            prs_showDialog(daqAlertMessage)

            ' ChangeLicense returns the license id; zero is treated as failure and turns the alert
            ' into a CERTCALERROR warning instead of starting calibration.
            pr_tempLicenseId = RabInfo.ChangeLicense(pr_dataTempCalFile, "certcal", pr_daqDevice.GetParameter("SERIAL", False), pr_dataTempCalSource, pr_dataTempCalUpdate, pr_dataTempCalAttached)
            If pr_tempLicenseId = 0 Then
                daqAlertMessage.AlertEnabled = True
                daqAlertMessage.YesNo = False
                daqAlertMessage.OnlyWait = False
                daqAlertMessage.Message = "Warning! Check if the ISOKey is writable and retry."
                daqAlertMessage.Action = "CERTCALERROR"

                prs_showDialog(daqAlertMessage)
            Else
                prs_hideDialog(daqAlertMessage)

                ' The working temperature is zeroed and sent with SET&TMP before the calibration
                ' popup is reset and started.
                pr_daqDevice.SetParameter("WORKINGTEMPERATURE", 0, True)
                pr_daqDevice.Write("SET&TMP")
                daqPopUpTemperatureCalibration.Reset()
                daqPopUpTemperatureCalibration.StartCalibration()

                SetTempCalibrationWindow(l_device)

                ' In automatic mode the technician name is recorded first. pr_primaryManual then
                ' chooses which text is asked for: a primary certification message or the
                ' customer. In manual mode the calibration popup itself is shown.
                If (daqPopUpTemperatureCalibration.AutomaticCalibration) Then
                    pr_dataTempCalTechnician = pr_adminUser.UserName + " " + pr_adminUser.UserSurname

                    If pr_primaryManual Then
                        daqPopUpText.Action = "tempprimarymessage"
                        daqPopUpText.Value = ""
                        daqPopUpText.Title = "Primary certification message"

                        prs_showDialog(daqPopUpText)
                    Else
                        daqPopUpText.Action = "tempcalcliente"
                        daqPopUpText.Value = ""
                        daqPopUpText.Title = "Insert the customer"

                        prs_showDialog(daqPopUpText)
                    End If
                Else
                    prs_showDialog(daqPopUpTemperatureCalibration)
                End If
            End If

        ElseIf daqAlertMessage.Action = "MCLEND" Then

            prs_hideDialog(daqAlertMessage)

        ElseIf daqAlertMessage.Action = "DITEND" Then

            prs_hideDialog(daqAlertMessage)

        ElseIf daqAlertMessage.Action = "CLOSEOFF" Then ' Chiude il finestrino in apertura all'accensione

            prs_hideDialog(daqAlertMessage)

            prs_sendControlCommand(l_device, "CLOSEW", 0, 0)
        ElseIf daqAlertMessage.Action = "CLOSE" Then ' Si pre-posiziona per lo spegnimento

            ' CLOSE goes straight to ClosePanel without hiding the dialog first.
            ClosePanel()

        ElseIf daqAlertMessage.Action = "ENDPROBECALIBRATION" Then 'end probe calibration

            ' Window 7 is closed before the dialog is hidden.
            prs_sendControlCommand(l_device, "CLOSEW", 7, 0)

            prs_hideDialog(daqAlertMessage)

        ElseIf daqAlertMessage.Action = "LARGEUPGRADE" Then ' ripristina l'alert per l'upgrade

            ' The alert is reused as a progress display with an empty Action. The UI is locked
            ' with LOCKWD, and APPPATH is set to the executable's folder before UPGRSW is written.
            daqAlertMessage.AlertEnabled = False
            daqAlertMessage.YesNo = False
            daqAlertMessage.ProgressValue = 0
            daqAlertMessage.ProgressWait = True
            daqAlertMessage.Message = My.Resources.MB_UpgradingDevice
            daqAlertMessage.Action = ""

            prs_showDialog(daqAlertMessage)

            prs_sendControlCommand(l_device, "LOCKWD", 0, 1)

            pr_daqDevice.SetParameter("APPPATH", System.IO.Path.GetDirectoryName(Application.ExecutablePath), False)
            pr_daqDevice.Write("UPGRSW")

        Else
            ' True when the "claristar" module is not enabled; it is passed to GetSampleTypesDT
            ' below to filter the sample types loaded.
            l_nextProject = Not RabInfo.IsModuleEnabled("claristar")

            ' OFF closes the device and disables the whole form even if the device is not open.
            ' Every other tag needs an open device; otherwise the press does nothing and the
            ' dialog stays visible.
            If daqAlertMessage.Action = "OFF" Then
                pr_daqDevice.Close()
                Me.Enabled = False
            ElseIf pr_daqDevice.IsOpened Then

                ' The status is used only to accept START&FCO on iDRY in STANDBY.
                l_deviceStatus = pr_daqDevice.GetParameter("DEVICESTATUS", False)

                If daqAlertMessage.Action = "REQUESTANALYSIS" Then
                    prs_hideDialog(daqAlertMessage)

                    Dim l_dbPath As String = SharedFunctions.GetDBPath()

                    ' Set working temperature to zero
                    If Not pr_workTempReset Then
                        ' The original working temperature is saved only on the first request
                        ' after a reset. Repeated requests keep the first saved value until
                        ' pr_workTempReset is cleared elsewhere.
                        pr_workTempTriggered = False
                        pr_workTempReset = True
                        pr_workTempOriginal = pr_daqDevice.GetParameter("WORKINGTEMPERATURE", False)
                    End If

                    prs_sendControlCommand(l_device, "CLOSEW", 2, 0)
                    l_probeFlags = pr_daqDevice.GetParameter("DEVICECOMMANDFLAGS", False)

                    If (l_device = "iLIFE" OrElse l_device = "iDRY") Then
                        daqPopUpStartAnalysis.FilterNames = True
                    Else
                        daqPopUpStartAnalysis.FilterNames = False
                    End If

                    ' Each analysis option is enabled only if the device protocol reports its
                    ' START command as available.
                    daqPopUpStartAnalysis.MCOEnabled = pr_daqDevice.GetProtocol.IsTxCmdAvailable("START&MCO", 1, 0, pr_daqDevice)

                    ' On "Magic" every option except MCO and SAT is turned off, whatever the
                    ' protocol reports.
                    If l_device = "Magic" Then
                        daqPopUpStartAnalysis.DITEnabled = False
                        daqPopUpStartAnalysis.MCLEnabled = False
                        daqPopUpStartAnalysis.MCCEnabled = False
                        daqPopUpStartAnalysis.FSTEnabled = False
                        daqPopUpStartAnalysis.ISTEnabled = False
                        daqPopUpStartAnalysis.IPTEnabled = False
                    Else
                        daqPopUpStartAnalysis.DITEnabled = pr_daqDevice.GetProtocol.IsTxCmdAvailable("START&DIT", 1, 0, pr_daqDevice)
                        daqPopUpStartAnalysis.MCLEnabled = pr_daqDevice.GetProtocol.IsTxCmdAvailable("START&MCL", 1, 0, pr_daqDevice)
                        daqPopUpStartAnalysis.MCCEnabled = pr_daqDevice.GetProtocol.IsTxCmdAvailable("START&MCC", 1, 0, pr_daqDevice)
                        daqPopUpStartAnalysis.FSTEnabled = pr_daqDevice.GetProtocol.IsTxCmdAvailable("START&FST", 1, 0, pr_daqDevice)
                        ' IST needs both the pr_istcenabled flag and protocol support.
                        daqPopUpStartAnalysis.ISTEnabled = If(pr_istcenabled AndAlso pr_daqDevice.GetProtocol.IsTxCmdAvailable("START&IST", 1, 0, pr_daqDevice), True, False)
                        daqPopUpStartAnalysis.IPTEnabled = True
                    End If

                    If l_device = "Alfa 2012 WIS" Then
                        daqPopUpStartAnalysis.SATEnabled = False
                    Else
                        daqPopUpStartAnalysis.SATEnabled = pr_daqDevice.GetProtocol.IsTxCmdAvailable("START&SAT", 1, 0, pr_daqDevice)
                    End If

                    daqPopUpStartAnalysis.Clear()
                    daqPopUpStartAnalysis.OnlyRead = False

                    ' If the database cannot be opened, the project and sample type lists are set
                    ' to Nothing. AnalysisTypeSampleTypeDT keeps its previous value.
                    If pr_dbFunc.OpenDB(l_dbPath, "", "", "", "") Then
                        daqPopUpStartAnalysis.ProjectsDT = pr_dbFunc.GetProjectDT("V")
                        daqPopUpStartAnalysis.AnalysisTypeSampleTypeDT = pr_dbFunc.GetSampleTypeParametersDT(0)
                        daqPopUpStartAnalysis.SampleTypesDT = pr_dbFunc.GetSampleTypesDT(l_nextProject)
                        pr_dbFunc.CloseDB()
                    Else
                        daqPopUpStartAnalysis.ProjectsDT = Nothing
                        daqPopUpStartAnalysis.SampleTypesDT = Nothing
                    End If

                    daqPopUpStartAnalysis.Preset = True

                    l_version = pr_daqDevice.GetParameter("VERSION", False)
                    l_revision = pr_daqDevice.GetParameter("REVISION", False)

                    ' Version and revision are each formatted to two digits and joined. For
                    ' example, version 2 and revision 11 give "0211", which is 211 and passes;
                    ' revision 10 gives 210, which fails unless the model is listed. This check
                    ' overrides the protocol results for FST and SAT set above.
                    If CInt(Format(l_version, "00") & Format(l_revision, "00")) >= 211 OrElse l_device = "Alfa 2012 WIS" OrElse l_device = "Life 2012" Then
                        If l_device <> "Magic" Then daqPopUpStartAnalysis.FSTEnabled = True
                        If l_device = "Alfa 2012 WIS" Then
                            daqPopUpStartAnalysis.SATEnabled = False
                        Else
                            daqPopUpStartAnalysis.SATEnabled = True
                        End If
                    Else
                        daqPopUpStartAnalysis.FSTEnabled = False
                        daqPopUpStartAnalysis.SATEnabled = False
                    End If

                    ' The popup is filled with the device's current settings as defaults.
                    daqPopUpStartAnalysis.MCLStability = pr_daqDevice.GetParameter("MCLSTABILITYEND", False)
                    daqPopUpStartAnalysis.CurrentWorkingTemperature = pr_daqDevice.GetParameter("WORKINGTEMPERATURE", False)
                    daqPopUpStartAnalysis.CurrentMCCTemperature = pr_daqDevice.GetParameter("MCCTEMPERATURE", False)
                    daqPopUpStartAnalysis.CurrentMCOSampleTime = pr_daqDevice.GetParameter("MCOSAMPLETIME", False)
                    daqPopUpStartAnalysis.CurrentMCOSampleMemories = pr_daqDevice.GetParameter("MCOMEMORIES", False)
                    daqPopUpStartAnalysis.CurrentMCLSampleMax = pr_daqDevice.GetParameter("MCLDURATION", False)

                    prs_showDialog(daqPopUpStartAnalysis)

                ElseIf daqAlertMessage.Action = "PRESET" Then
                    prs_hideDialog(daqAlertMessage)
                    ' PRESET only arms the flag; nothing is written to the device here.
                    pr_preset = True
                ElseIf daqAlertMessage.Action = "RESET" Then
                    prs_hideDialog(daqAlertMessage)
                    pr_daqDevice.Write("RESET")
                ElseIf daqAlertMessage.Action = "COUNTERRESET" Then
                    prs_hideDialog(daqAlertMessage)

                    ' Reset SAT Counter
                    pr_daqDevice.SetParameter("PROBESATANALYSISNUMBER", 0, False)
                    pr_daqDevice.SetParameter("DEVICESATANALYSISNUMBER", 0, False)
                    ' Each counter pair is zeroed locally with SetParameter and then committed by
                    ' its own SET& command, so three writes are sent in order.
                    pr_daqDevice.Write("SET&CST")

                    ' Reset MCO Counter
                    pr_daqDevice.SetParameter("PROBEMCOANALYSISNUMBER", 0, False)
                    pr_daqDevice.SetParameter("DEVICEMCOANALYSISNUMBER", 0, False)
                    pr_daqDevice.Write("SET&CMC")

                    ' Reset MCL Counter
                    pr_daqDevice.SetParameter("PROBEMCLANALYSISNUMBER", 0, False)
                    pr_daqDevice.SetParameter("DEVICEMCLANALYSISNUMBER", 0, False)
                    pr_daqDevice.Write("SET&CML")
                ElseIf daqAlertMessage.Action.StartsWith("DELST ") Then 'pulsanto conferma elimina sample type dlg
                    Dim l_dbPath As String
                    Dim sampletypeid As Integer
                    Dim sampletypename As String
                    l_dbPath = SharedFunctions.GetDBPath()

                    prs_hideDialog(daqAlertMessage)

                    ' The tag is "DELST " followed by the sample type name. The 6-character prefix
                    ' is stripped, so "DELST Water" gives "Water".
                    sampletypename = daqAlertMessage.Action.Substring(6)

                    If pr_dbFunc.OpenDB(l_dbPath, "", "", "", "") Then
                        sampletypeid = pr_dbFunc.GetSampleTypeId(sampletypename)
                        ' An id of zero or less means the name was not found; the database is
                        ' closed and the handler returns. After a deletion, both popup tables are
                        ' reloaded so the list no longer shows the removed type.
                        If sampletypeid > 0 Then 'delete this sampletype
                            pr_dbFunc.DeleteSampleType(sampletypeid, True)
                            daqPopUpStartAnalysis.AnalysisTypeSampleTypeDT = pr_dbFunc.GetSampleTypeParametersDT(0)
                            daqPopUpStartAnalysis.SampleTypesDT = pr_dbFunc.GetSampleTypesDT(l_nextProject)
                            pr_dbFunc.CloseDB()
                        Else
                            pr_dbFunc.CloseDB()
                            Exit Sub
                        End If
                    End If

                ElseIf daqAlertMessage.Action.StartsWith("MCLCONTINUE_") Then
                    ' "MCLCONTINUE_" is 12 characters, so "MCLCONTINUE_3" gives 3. CInt throws if
                    ' the suffix is not numeric.
                    l_mclContinueListeners = CInt(daqAlertMessage.Action.Substring(12))
                    prs_hideDialog(daqAlertMessage)
                    prf_restartMCL(l_mclContinueListeners)
                ElseIf daqAlertMessage.Action.StartsWith("TO-CALIBRATE") Then
                    prs_hideDialog(daqAlertMessage)
                    prs_sendControlCommand(l_device, "CLOSEW", 12, 0)
                ElseIf daqAlertMessage.Action > "" Then
                    ' On models other than iDRY and iLIFE, START&FCO only arms the preset FCO
                    ' flags instead of writing. On iDRY this happens only in STANDBY, so iLIFE,
                    ' and iDRY in any other status, write the command directly.
                    If l_device <> "iDRY" AndAlso l_device <> "iLIFE" AndAlso daqAlertMessage.Action = "START&FCO" Then
                        pr_presetFCOEnabled = True
                        pr_presetFCO = True
                    ElseIf l_device = "iDRY" AndAlso daqAlertMessage.Action = "START&FCO" AndAlso l_deviceStatus = "STANDBY" Then
                        ' start FCO (eseguo il lavaggio alla macchina per partire durante la preparazione)
                        pr_presetFCOEnabled = True
                        pr_presetFCO = True
                    Else
                        ' The progress start time is reset unless an FCO is already running, so a
                        ' running FCO keeps its original timing.
                        If pr_daqDevice.GetParameter("DEVICESTATUSSTEP", False) <> "FCORUNNING" Then
                            pr_startProgress = Now
                        End If

                        pr_daqDevice.Write(daqAlertMessage.Action)
                    End If

                    prs_hideDialog(daqAlertMessage)
                End If

                ' This runs after the chain above with Action unchanged. START&FCO therefore
                ' always closes window 1 and, as in NODISPENSER, goes on to offer the analysis
                ' start.
                If daqAlertMessage.Action = "START&FCO" Then
                    prs_sendControlCommand(l_device, "CLOSEW", 1, 0)

                    If pr_startAnalysisChecked = False AndAlso pr_lockProbeCalibration = False Then
                        ' In caso contrario visualizzo il popup per richiedere l'inizio dell'analisi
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

    End Sub

    ''' <summary>
    ''' Only while the device is open: unlocks the UI, closes window 10 and hides the
    ''' end-of-analysis alert. If the device is closed, the alert stays visible.
    ''' </summary>
    Private Sub daqAlertEndAnalysis_OnOK() Handles daqAlertEndAnalysis.OnOK
        Dim l_device As String

        If pr_daqDevice.IsOpened Then
            l_device = pr_daqDevice.GetParameter("DEVICEMODEL", False)

            prs_sendControlCommand(l_device, "UNLOCK", 0, 0)
            prs_sendControlCommand(l_device, "CLOSEW", 10, 0)
            prs_hideDialog(daqAlertEndAnalysis)
        End If
    End Sub

    ''' <summary>
    ''' pr_sended is set before ACCEPT is written; the dialog is hidden only when the device is
    ''' open.
    ''' </summary>
    Private Sub daqAlertContinueAnalysis_OnAccept() Handles daqAlertContinueAnalysis.OnAccept
        If pr_daqDevice.IsOpened Then
            pr_sended = True
            pr_daqDevice.Write("ACCEPT")
            prs_hideDialog(daqAlertContinueAnalysis)
        End If
    End Sub

    ''' <summary>
    ''' Same pattern as the continue-analysis accept, but for the correction-factor prompt.
    ''' </summary>
    Private Sub daqAlertCorrectionFactor_OnAccept() Handles daqAlertCorrectionFactor.OnAccept
        If pr_daqDevice.IsOpened Then
            pr_sended = True
            pr_daqDevice.Write("ACCEPT")
            prs_hideDialog(daqAlertCorrectionFactor)
        End If
    End Sub

    ''' <summary>
    ''' Identical to the accept handler except that it writes REFUSE.
    ''' </summary>
    Private Sub daqAlertCorrectionFactor_OnRefuse() Handles daqAlertCorrectionFactor.OnRefuse
        If pr_daqDevice.IsOpened Then
            pr_sended = True
            pr_daqDevice.Write("REFUSE")
            prs_hideDialog(daqAlertCorrectionFactor)
        End If
    End Sub

End Class
