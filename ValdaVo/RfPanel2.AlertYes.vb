' Turns the affirmative answers of the panel's alert dialogs into device commands, dialog changes
' and flag updates. The main Yes handler branches on the Action string stored in the shared alert
' dialog, so any code that shows that dialog must set Action first. Several branches reuse the
' same dialog object by setting new fields and a new Action and showing it again. This chains
' prompts such as NODISPENSER, then START&FCO, then REQUESTANALYSIS. Device values are read
' through GetParameter at the moment of each answer, and the smaller handlers acknowledge
' end-of-analysis, continuation and correction-factor dialogs with UNLOCK/CLOSEW or ACCEPT/REFUSE
' writes.
Imports System.Xml.XPath
Imports System.Management
Imports WcfServiceLib
Imports System.ServiceModel
Imports TeltaVan.Devices.Data
Imports TeltaVan.Devices.Controllers
Imports DA.Temperature
Imports TemperatureClient
Imports TeltaVan.Interfaces
Partial Public Class RfPanel2
    Inherits Telerik.WinControls.UI.RadForm

#Region "PRIVATE PROPERTIES"

    ' EXECUTION VARIABLES


#End Region

#Region "PRIVATE DEVICE CONTROL EVENTS"


#End Region
#Region "PRIVATE CONTROL EVENTS"
    ''' <summary>
    ''' Runs when Yes is pressed on the shared alert. The first group of branches runs whatever the
    ''' device state. The final Else handles OFF itself and acts on every other action only while
    ''' the device is opened; if the device is closed, nothing happens and the dialog stays visible.
    ''' </summary>
    Private Sub daqAlertMessage_OnYES() Handles daqAlertMessage.OnYES

        Dim l_deviceModel As String
        Dim l_useClarisTar As Boolean

        Dim l_id As Integer
        Dim l_devstatus As String

        ' The model is read once up front because many branches pass it to prs_sendControlCommand
        ' or compare it against model names.
        l_deviceModel = pr_daqDevice.GetParameter("DEVICEMODEL")

        ' STOP writes STOP to the device, clears every preset field and unlocks through a control
        ' command. STOPPRESET below clears the same preset fields but sends nothing to the device
        ' and only restores the START button.
        If daqAlertMessage.Action = "STOP" Then

            prs_hideDialog(daqAlertMessage)
            ' pr_repeatAnalysis is put back to 1 together with the preset fields, so that no
            ' repeat count from an earlier preset is carried forward.
            pr_repeatAnalysis = 1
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

            pr_startAnalysisLocked = False

            l_deviceModel = pr_daqDevice.GetParameter("DEVICEMODEL")
            prs_sendControlCommand(l_deviceModel, "UNLOCK", 0, 0)

            ' If REQUESTANALYSIS armed the working-temperature reset, the stop marks it as
            ' triggered.
            If (pr_workTempReset = True) Then
                pr_workTempTriggered = True
            End If
        ElseIf daqAlertMessage.Action = "STOPPRESET" Then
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

            rbStartStopClean.Text = "START"
            ttMain.SetToolTip(rbStartStopClean, "START ANALYSIS")
            rbStartStopClean.Enabled = True
            If (pr_workTempReset = True) Then
                pr_workTempTriggered = True
            End If
        ElseIf daqAlertMessage.Action = "NODISPENSER" Then
            prs_hideDialog(daqAlertMessage)
            ' The sample temperature is converted with CDec before it is compared with 10. For
            ' example, SAMPLETEMPERATURE 12.5 with WORKINGTEMPERATURE 0 and neither flag set leads
            ' to the START&FCO prompt. With a sample temperature of 8, the code falls through to
            ' the REQUESTANALYSIS prompt, but only if no analysis is already checked and probe
            ' calibration is not locked.
            If (CDec(pr_daqDevice.GetParameter("SAMPLETEMPERATURE")) > CDec(10)) AndAlso ((pr_daqDevice.GetParameter("WORKINGTEMPERATURE") < 1) AndAlso (pr_startFCOChecked = False) AndAlso (pr_lockProbeCalibration = False)) Then
                daqAlertMessage.AlertEnabled = False
                daqAlertMessage.YesNo = True
                daqAlertMessage.OnlyWait = False
                daqAlertMessage.Message = My.Resources.PI_CalculateCorrect
                daqAlertMessage.Action = "START&FCO"
                prs_showDialog(daqAlertMessage)
            ElseIf (pr_startAnalysisChecked = False) AndAlso (pr_lockProbeCalibration = False) Then
                daqAlertMessage.AlertEnabled = False
                daqAlertMessage.YesNo = True
                daqAlertMessage.OnlyWait = False
                daqAlertMessage.Message = My.Resources.PI_daqMessageStart
                daqAlertMessage.Action = "REQUESTANALYSIS"
                prs_showDialog(daqAlertMessage)
            End If
        ElseIf daqAlertMessage.Action = "CERTCALNEW" Then
            prs_hideDialog(daqAlertMessage)
            daqAlertMessage.AlertEnabled = True
            daqAlertMessage.YesNo = False
            daqAlertMessage.OnlyWait = True
            ' A wait-only message stays on screen while ChangeLicense runs, so the user sees
            ' progress during the call.
            daqAlertMessage.Message = "Checking certification license."
            daqAlertMessage.Action = ""
            prs_showDialog(daqAlertMessage)
            pr_tempLicenseId = RabInfo.ChangeLicense(pr_dataTempCalFile, "certcal", pr_daqDevice.GetParameter("SERIAL"), pr_dataTempCalSource, pr_dataTempCalUpdate, pr_dataTempCalAttached)

            ' A returned id of 0 is treated as failure. In that case an OK-only warning replaces
            ' the wait message and calibration does not start.
            If pr_tempLicenseId = 0 Then
                daqAlertMessage.AlertEnabled = True
                daqAlertMessage.YesNo = False
                daqAlertMessage.OnlyWait = False
                daqAlertMessage.Message = "Warning! Check if the ISOKey is writable and retry."
                daqAlertMessage.Action = "CERTCALERROR"
                prs_showDialog(daqAlertMessage)
            Else
                prs_hideDialog(daqAlertMessage)
                ' Before the calibration popup starts, the working temperature is set to 0 and
                ' sent to the device with SET&TMP.
                pr_daqDevice.SetParameter("WORKINGTEMPERATURE", 0, True)
                pr_daqDevice.Write("SET&TMP")

                daqPopUpTemperatureCalibration.Reset()
                daqPopUpTemperatureCalibration.StartCalibration()
                'config
                SetTempCalibrationWindow(l_deviceModel)

                ' In automatic calibration, the technician name is taken from the admin user. A
                ' text popup then asks for either the primary message or the customer, depending
                ' on pr_primaryManual. Otherwise the calibration popup is shown directly.
                If daqPopUpTemperatureCalibration.AutomaticCalibration = True Then
                    pr_dataTempCalTechnician = pr_adminUser.UserName & " " & pr_adminUser.UserSurname
                    If pr_primaryManual = True Then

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
        ElseIf daqAlertMessage.Action = "CLOSEOFF" Then
            prs_hideDialog(daqAlertMessage)
            prs_sendControlCommand(l_deviceModel, "CLOSEW", 0, 0)
        ElseIf daqAlertMessage.Action = "CLOSE" Then
            ' CLOSE calls ClosePanel without hiding the alert first, unlike the other branches.
            ClosePanel()
        ElseIf daqAlertMessage.Action = "ENDPROBECALIBRATION" Then
            ' The CLOSEW control command is sent before the dialog is hidden. Other branches use
            ' different second arguments: 1, 2, 10 and 12.
            prs_sendControlCommand(l_deviceModel, "CLOSEW", 7, 0)
            prs_hideDialog(daqAlertMessage)
        Else
            ' The flag is the inverse of the claristar module check. Both sample-type queries
            ' below use it.
            l_useClarisTar = Not (RabInfo.IsModuleEnabled("claristar"))

            ' OFF closes the device connection and disables the whole form. No dialog is hidden
            ' here.
            If daqAlertMessage.Action = "OFF" Then                'CHIUDI STRUMENTO
                pr_daqDevice.Close()
                Me.Enabled = False
            ElseIf pr_daqDevice.IsOpened = True Then
                l_devstatus = pr_daqDevice.GetParameter("DEVICESTATUS")

                Select Case daqAlertMessage.Action
                    Case "REQUESTANALYSIS"
                        prs_hideDialog(daqAlertMessage)

                        Dim strDBPath As String
                        strDBPath = SharedFunctions.GetDBPath()

                        ' The original working temperature is saved only the first time the reset
                        ' is armed. A later REQUESTANALYSIS before STOP or STOPPRESET therefore
                        ' does not overwrite it.
                        If Not pr_workTempReset Then
                            pr_workTempTriggered = False
                            pr_workTempReset = True

                            pr_workTempOriginal = pr_daqDevice.GetParameter("WORKINGTEMPERATURE")
                        End If

                        prs_sendControlCommand(l_deviceModel, "CLOSEW", 2, 0)

                        'CARICA ELEMENTI PER DENOMINAZIONI
                        Dim l_flags() As Integer

                        l_flags = pr_daqDevice.GetParameter("DEVICECOMMANDFLAGS")

                        ' Name filtering in the start-analysis popup is turned on only for the
                        ' iLIFE and iDRY models.
                        If l_deviceModel = "iLIFE" OrElse l_deviceModel = "iDRY" Then
                            daqPopUpStartAnalysis.FilterNames = True
                        Else
                            daqPopUpStartAnalysis.FilterNames = False
                        End If
                        ' Each analysis option is first enabled according to whether the device
                        ' protocol reports the matching START command as available.
                        daqPopUpStartAnalysis.MCOEnabled = pr_daqDevice.GetProtocol.IsTxCmdAvailable("START&MCO", 1, 0, pr_daqDevice)

                        If l_deviceModel = "Magic" Then
                            daqPopUpStartAnalysis.MCLEnabled = False
                            daqPopUpStartAnalysis.MCCEnabled = False
                            daqPopUpStartAnalysis.FSTEnabled = False
                            daqPopUpStartAnalysis.ISTEnabled = False
                            daqPopUpStartAnalysis.IPTEnabled = False
                        Else
                            daqPopUpStartAnalysis.MCLEnabled = pr_daqDevice.GetProtocol.IsTxCmdAvailable("START&MCL", 1, 0, pr_daqDevice)
                            daqPopUpStartAnalysis.MCCEnabled = pr_daqDevice.GetProtocol.IsTxCmdAvailable("START&MCC", 1, 0, pr_daqDevice)
                            daqPopUpStartAnalysis.FSTEnabled = pr_daqDevice.GetProtocol.IsTxCmdAvailable("START&FST", 1, 0, pr_daqDevice)
                            ' IST needs both the panel flag pr_istcenabled and protocol support.
                            daqPopUpStartAnalysis.ISTEnabled = (pr_istcenabled AndAlso pr_daqDevice.GetProtocol.IsTxCmdAvailable("START&IST", 1, 0, pr_daqDevice))
                            daqPopUpStartAnalysis.IPTEnabled = True
                        End If

                        If l_deviceModel = "Alfa 2012 WIS" Then
                            daqPopUpStartAnalysis.SATEnabled = False
                        Else
                            daqPopUpStartAnalysis.SATEnabled = pr_daqDevice.GetProtocol.IsTxCmdAvailable("START&SAT", 1, 0, pr_daqDevice)
                        End If

                        daqPopUpStartAnalysis.Clear()
                        daqPopUpStartAnalysis.OnlyRead = False

                        ' RIEMPIMENTO ELEMENTI SU DBS
                        If pr_dbFunc.OpenDB(strDBPath) = True Then
                            daqPopUpStartAnalysis.ProjectsDT = pr_dbFunc.GetProjectDT("V")
                            daqPopUpStartAnalysis.AnalysisTypeSampleTypeDT = pr_dbFunc.GetSampleTypeParametersDT(0)
                            daqPopUpStartAnalysis.SampleTypesDT = pr_dbFunc.GetSampleTypesDT(l_useClarisTar)
                            pr_dbFunc.CloseDB()
                        Else
                            daqPopUpStartAnalysis.ProjectsDT = Nothing
                            daqPopUpStartAnalysis.SampleTypesDT = Nothing
                        End If
                        daqPopUpStartAnalysis.Preset = True

                        Dim sVersion As Short
                        Dim sRevision As Short

                        sVersion = pr_daqDevice.GetParameter("VERSION")
                        sRevision = pr_daqDevice.GetParameter("REVISION")

                        ' Version and revision are padded to two digits each and joined before
                        ' they are compared. For example, version 2 and revision 11 give "0211",
                        ' which is 211 and passes, while version 2 and revision 5 give 205 and
                        ' fail. This block overrides the FST and SAT values set from the protocol
                        ' above. Alfa 2012 WIS and Life 2012 pass whatever their version.
                        If CInt(Format(sVersion, "00") & Format(sRevision, "00")) >= 211 OrElse l_deviceModel = "Alfa 2012 WIS" OrElse l_deviceModel = "Life 2012" Then
                            If l_deviceModel <> "Magic" Then
                                daqPopUpStartAnalysis.FSTEnabled = True
                            End If

                            ' SAT Disabiltiato quando lo strumento è un ALFA WIS che presenta elettrovalvola unica per SAT 
                            If l_deviceModel = "Alfa 2012 WIS" Then
                                daqPopUpStartAnalysis.SATEnabled = False
                            Else
                                daqPopUpStartAnalysis.SATEnabled = True
                            End If
                        Else
                            ' FST non supportato da questi modelli (per questo era stato spostato in INGEGNERIA sia su ALFA sia su LIFE
                            daqPopUpStartAnalysis.FSTEnabled = False
                            daqPopUpStartAnalysis.SATEnabled = False
                        End If

                        ' The popup is seeded with the device's current settings so the user
                        ' starts from the values already in effect.
                        daqPopUpStartAnalysis.MCLStability = CBool(pr_daqDevice.GetParameter("MCLSTABILITYEND"))

                        daqPopUpStartAnalysis.CurrentWorkingTemperature = pr_daqDevice.GetParameter("WORKINGTEMPERATURE")

                        daqPopUpStartAnalysis.CurrentMCCTemperature = pr_daqDevice.GetParameter("MCCTEMPERATURE")
                        daqPopUpStartAnalysis.CurrentMCOSampleTime = pr_daqDevice.GetParameter("MCOSAMPLETIME")
                        daqPopUpStartAnalysis.CurrentMCOSampleMemories = pr_daqDevice.GetParameter("MCOMEMORIES")
                        daqPopUpStartAnalysis.CurrentMCLSampleMax = pr_daqDevice.GetParameter("MCLDURATION")

                        prs_showDialog(daqPopUpStartAnalysis)

                    Case "PRESET"
                        prs_hideDialog(daqAlertMessage)
                        ' PRESET only sets the flag and hides the dialog. Nothing is written to
                        ' the device.
                        pr_preset = True


                    Case "RESET"
                        prs_hideDialog(daqAlertMessage)
                        pr_daqDevice.Write("RESET")

                    Case "COUNTERRESET"
                        prs_hideDialog(daqAlertMessage)

                        ' Each counter pair is zeroed just before the write command that follows
                        ' it, so three separate SET commands are sent.
                        pr_daqDevice.SetParameter("PROBESATANALYSISNUMBER", 0)
                        pr_daqDevice.SetParameter("DEVICESATANALYSISNUMBER", 0)
                        pr_daqDevice.Write("SET&CST")

                        pr_daqDevice.SetParameter("PROBEMCOANALYSISNUMBER", 0)
                        pr_daqDevice.SetParameter("DEVICEMCOANALYSISNUMBER", 0)
                        pr_daqDevice.Write("SET&CMC")

                        pr_daqDevice.SetParameter("PROBEMCLANALYSISNUMBER", 0)
                        pr_daqDevice.SetParameter("DEVICEMCLANALYSISNUMBER", 0)
                        pr_daqDevice.Write("SET&CML")

                    Case Else
                        'USERDELETE
                        If daqAlertMessage.Action.StartsWith("DELST ") Then
                            Dim strDBPath As String
                            strDBPath = SharedFunctions.GetDBPath()
                            prs_hideDialog(daqAlertMessage)
                            Dim l_name As String
                            ' Substring(6) drops the six characters of "DELST ", so "DELST Milk"
                            ' gives the name "Milk".
                            l_name = daqAlertMessage.Action.Substring(6)
                            If pr_dbFunc.OpenDB(strDBPath) = True Then
                                l_id = pr_dbFunc.GetSampleTypeId(l_name)
                                ' An id of 0 or less stops the handler. The database is closed
                                ' first so the connection is not left open.
                                If l_id <= 0 Then
                                    pr_dbFunc.CloseDB()
                                    Exit Sub
                                End If
                                pr_dbFunc.DeleteSampleType(l_id)
                                ' The popup's sample-type tables are reloaded after the delete so
                                ' the removed type no longer appears.
                                daqPopUpStartAnalysis.AnalysisTypeSampleTypeDT = pr_dbFunc.GetSampleTypeParametersDT(0)
                                daqPopUpStartAnalysis.SampleTypesDT = pr_dbFunc.GetSampleTypesDT(l_useClarisTar)
                                pr_dbFunc.CloseDB()
                            End If
                        ElseIf daqAlertMessage.Action.StartsWith("MCLCONTINUE_") Then
                            Dim ln_totalMclTime As Integer
                            ' "MCLCONTINUE_" is 12 characters long, so "MCLCONTINUE_300" gives
                            ' 300. The suffix must be numeric for the implicit conversion to
                            ' Integer.
                            ln_totalMclTime = daqAlertMessage.Action.Substring(12)
                            prs_hideDialog(daqAlertMessage)
                            prf_restartMCL(ln_totalMclTime)
                        ElseIf daqAlertMessage.Action.StartsWith("TO-CALIBRATE") Then
                            prs_hideDialog(daqAlertMessage)
                            prs_sendControlCommand(l_deviceModel, "CLOSEW", 12, 0)
                        ElseIf daqAlertMessage.Action > "" Then
                            Dim l_useFCO As Boolean

                            ' For START&FCO on models other than iDRY and iLIFE, only the FCO
                            ' preset flags are set here and nothing is written. iDRY gets the same
                            ' treatment only in STANDBY. iLIFE, and iDRY in any other status, fall
                            ' to the Else branch and send the action itself.
                            If l_deviceModel <> "iDRY" AndAlso l_deviceModel <> "iLIFE" AndAlso daqAlertMessage.Action = "START&FCO" Then
                                pr_presetFCOEnabled = True
                                pr_presetFCO = True
                            ElseIf l_deviceModel = "iDRY" AndAlso daqAlertMessage.Action = "START&FCO" AndAlso l_devstatus = "STANDBY" Then
                                'START ANALYSIS AS SOON AS PRESSED YES ON START&FCO on iDRY only
                                pr_presetFCOEnabled = True
                                pr_presetFCO = True
                            Else
                                ' The progress start time is reset only when FCO is not already
                                ' running, so an FCO in progress keeps its original start time.
                                If pr_daqDevice.GetParameter("DEVICESTATUSSTEP") <> "FCORUNNING" Then
                                    pr_startProgress = Now
                                End If
                                pr_daqDevice.Write(daqAlertMessage.Action)
                            End If
                            prs_hideDialog(daqAlertMessage)
                        End If
                End Select

                ' Action still holds START&FCO at this point, because no branch of the Select
                ' changes it for that action. This step closes a window and then re-prompts with
                ' REQUESTANALYSIS, unless an analysis is already checked or probe calibration is
                ' locked.
                If daqAlertMessage.Action = "START&FCO" Then 'Manda comando di start analysis dopo che è partito l'fco
                    prs_sendControlCommand(l_deviceModel, "CLOSEW", 1, 0)
                    If (pr_startAnalysisChecked = False) AndAlso (pr_lockProbeCalibration = False) Then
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
    ''' Acknowledges the end of an analysis by unlocking and sending CLOSEW with 10, only while the
    ''' device is opened. If the device is closed, the dialog stays shown.
    ''' </summary>
    Private Sub daqAlertEndAnalysis_OnOK() Handles daqAlertEndAnalysis.OnOK
        If pr_daqDevice.IsOpened Then
            Dim l_deviceModel As String

            l_deviceModel = pr_daqDevice.GetParameter("DEVICEMODEL")

            prs_sendControlCommand(l_deviceModel, "UNLOCK", 0, 0)
            prs_sendControlCommand(l_deviceModel, "CLOSEW", 10, 0)
            prs_hideDialog(daqAlertEndAnalysis)
        End If
    End Sub

    ''' <summary>
    ''' pr_sended is set before ACCEPT is written, so other code can tell that a reply was sent. The
    ''' correction-factor handlers below follow the same pattern.
    ''' </summary>
    Private Sub daqAlertContinueAnalysis_OnAccept() Handles daqAlertContinueAnalysis.OnAccept
        If pr_daqDevice.IsOpened Then
            pr_sended = True
            pr_daqDevice.Write("ACCEPT")
            prs_hideDialog(daqAlertContinueAnalysis)
        End If
    End Sub

    Private Sub daqAlertCorrectionFactor_OnAccept() Handles daqAlertCorrectionFactor.OnAccept
        If pr_daqDevice.IsOpened Then
            pr_sended = True
            pr_daqDevice.Write("ACCEPT")
            prs_hideDialog(daqAlertCorrectionFactor)
        End If
    End Sub
    ''' <summary>
    ''' Refusing the correction factor writes REFUSE instead of ACCEPT. Everything else matches the
    ''' accept handler.
    ''' </summary>
    Private Sub daqAlertCorrectionFactor_OnRefuse() Handles daqAlertCorrectionFactor.OnRefuse
        If pr_daqDevice.IsOpened Then
            pr_sended = True
            pr_daqDevice.Write("REFUSE")
            prs_hideDialog(daqAlertCorrectionFactor)
        End If
    End Sub

#End Region

End Class
