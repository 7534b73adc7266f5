' Drives the panel's run buttons and the popups they open: starting or stopping an analysis,
' opening the analysis dialog read-only, beginning a temperature calibration, and handling the
' export, email, note, graphic and value popups. Every handler works through the shared
' pr_daqDevice connection and the pr_dbFunc database helper, which is opened with GetDBPath, read
' or written, then closed within the same handler. Popups are swapped with prs_hideDialog and
' prs_showDialog. Form fields such as pr_preset, pr_emailIndex, pr_startVisible and the pr_wait*
' values carry state from one event to a later one.
Option Explicit On
Imports TeltaVan.Devices.Controllers
Imports RabInfo
Imports DA.Devices.Controls
Imports TeltaVan.Interfaces
Imports TeltaVan.Devices.Data
Imports System.ServiceModel


Partial Public Class RfPanel2
    Inherits Telerik.WinControls.UI.RadForm

#Region "LOG PRIMARY CALIBRATION"

#End Region

#Region "LOG: temperature calibration"

#End Region

    ''' <summary>
    ''' One button covers several actions, tried in a fixed order. If START&amp;LAV is enabled it is
    ''' written at once. Otherwise, if any of six start commands is enabled and no lock is set, the
    ''' start dialog is filled and shown. Otherwise a stop confirmation is shown: Action "STOP" when
    ''' STOP is enabled, or "STOPPRESET" when only a preset is active. If none of these apply, the
    ''' click does nothing on the device.
    ''' </summary>
    Private Sub rbStartStopClean_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbStartStopClean.Click
        Dim model As String = ""
        Dim flags As Int32()
        Dim dbpath As String
        Dim isclaristar As Boolean = Not RabInfo.IsModuleEnabled("claristar")
        ' Stored as 1 or 0; when pr_adminUser is Nothing the result is 0, so the user counts as
        ' not a superuser.
        Dim superuser As Integer = If(pr_adminUser IsNot Nothing AndAlso pr_adminUser.Superuser, 1, 0)

        ' A nonzero Integer is read as True. For a non-superuser, prs_disableParameters runs on
        ' every click, before the device is checked and even when it is closed.
        If superuser Then  'Enabler
        Else
            prs_disableParameters()
        End If

        If pr_daqDevice.IsOpened Then
            ' The device's current command flags; every IsTxCmdEnabled test in this branch is made
            ' against this one snapshot.
            flags = pr_daqDevice.GetParameter("DEVICECOMMANDFLAGS")

            If pr_daqDevice.GetProtocol.IsTxCmdEnabled("START&LAV", flags) Then
                pr_daqDevice.Write("START&LAV")
            Else

                If (pr_daqDevice.GetProtocol.IsTxCmdEnabled("START&MCO", flags) _
                       Or pr_daqDevice.GetProtocol.IsTxCmdEnabled("START&MCL", flags) _
                       Or pr_daqDevice.GetProtocol.IsTxCmdEnabled("START&MCC", flags) _
                       Or pr_daqDevice.GetProtocol.IsTxCmdEnabled("START&FST", flags) _
                       Or pr_daqDevice.GetProtocol.IsTxCmdEnabled("START&IST", flags) _
                       Or pr_daqDevice.GetProtocol.IsTxCmdEnabled("START&SAT", flags)) AndAlso
                       Not pr_startAnalysisLocked AndAlso
                       Not pr_lockProbeCalibration Then

                    ' The original working temperature is captured only while pr_workTempReset is
                    ' False. For example, a first click stores the device's current
                    ' WORKINGTEMPERATURE and sets the flag. Later clicks leave the stored value
                    ' alone until other code clears the flag.
                    If Not pr_workTempReset Then
                        pr_workTempTriggered = False
                        pr_workTempReset = True
                        pr_workTempOriginal = pr_daqDevice.GetParameter("WORKINGTEMPERATURE")
                    End If

                    model = pr_daqDevice.GetParameter("DEVICEMODEL")
                    prs_sendControlCommand(model, "LOCKWD", 2, 0)
                    dbpath = GetDBPath()
                    ' Name filtering is switched on only for the exact model strings iLIFE and
                    ' iDRY.
                    If model = "iLIFE" OrElse model = "iDRY" Then
                        daqPopUpStartAnalysis.FilterNames = True
                    Else
                        daqPopUpStartAnalysis.FilterNames = False
                    End If
                    daqPopUpStartAnalysis.Clear()
                    daqPopUpStartAnalysis.OnlyRead = False
                    ' Every table is loaded from one open/close of the database. If the open
                    ' fails, the three tables are set to Nothing, so the dialog holds no lists
                    ' from an earlier opening, and CloseDB is not called.
                    If pr_dbFunc.OpenDB(dbpath) Then
                        daqPopUpStartAnalysis.ProjectsDT = pr_dbFunc.GetProjectDT("V")
                        daqPopUpStartAnalysis.AnalysisTypeSampleTypeDT = pr_dbFunc.GetSampleTypeParametersDT(0)
                        daqPopUpStartAnalysis.SampleTypesDT = pr_dbFunc.GetSampleTypesDT(isclaristar)
                        pr_dbFunc.CloseDB()
                    Else
                        daqPopUpStartAnalysis.ProjectsDT = Nothing
                        daqPopUpStartAnalysis.SampleTypesDT = Nothing
                        daqPopUpStartAnalysis.AnalysisTypeSampleTypeDT = Nothing
                    End If
                    ' Each new start dialog begins as not preset. The stop branch below later
                    ' reads pr_preset to decide whether to offer STOPPRESET.
                    pr_preset = False
                    daqPopUpStartAnalysis.Preset = False
                    ' Unlike the flag-based test above, each analysis type is enabled with
                    ' IsTxCmdAvailable. MCO is queried for every model, the Magic model forces the
                    ' other five types off, IST also needs pr_istcenabled, and IPT is always on
                    ' for models other than Magic.
                    daqPopUpStartAnalysis.MCOEnabled = pr_daqDevice.GetProtocol.IsTxCmdAvailable("START&MCO", 1, 0, pr_daqDevice)
                    If model = "Magic" Then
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

                    ' SAT is turned off only for the exact model string "Alfa 2012 WIS". Every
                    ' other model asks the protocol.
                    If model = "Alfa 2012 WIS" Then
                        daqPopUpStartAnalysis.SATEnabled = False
                    Else
                        daqPopUpStartAnalysis.SATEnabled = pr_daqDevice.GetProtocol.IsTxCmdAvailable("START&SAT", 1, 0, pr_daqDevice)
                    End If
                    ' The dialog's fields are filled with the device's current values, so the user
                    ' sees and edits the live settings.
                    daqPopUpStartAnalysis.MCLStability = pr_daqDevice.GetParameter("MCLSTABILITYEND")
                    daqPopUpStartAnalysis.CurrentWorkingTemperature = pr_daqDevice.GetParameter("WORKINGTEMPERATURE")
                    daqPopUpStartAnalysis.CurrentMCCTemperature = pr_daqDevice.GetParameter("MCCTEMPERATURE")
                    daqPopUpStartAnalysis.CurrentMCOSampleTime = pr_daqDevice.GetParameter("MCOSAMPLETIME")
                    daqPopUpStartAnalysis.CurrentMCOSampleMemories = pr_daqDevice.GetParameter("MCOMEMORIES")
                    daqPopUpStartAnalysis.CurrentMCLSampleMax = pr_daqDevice.GetParameter("MCLDURATION")
                    prs_showDialog(daqPopUpStartAnalysis)

                Else

                    ' The Action string tags the confirmation, so the code that handles its answer
                    ' can tell a normal stop from a preset stop.
                    If pr_daqDevice.GetProtocol.IsTxCmdEnabled("STOP", flags) Then
                        daqAlertMessage.AlertEnabled = False
                        daqAlertMessage.YesNo = True
                        daqAlertMessage.OnlyWait = False
                        daqAlertMessage.Message = My.Resources.StopConfirm
                        daqAlertMessage.Action = "STOP"
                        prs_showDialog(daqAlertMessage)
                    Else
                        If pr_preset Then
                            daqAlertMessage.AlertEnabled = False
                            daqAlertMessage.YesNo = True
                            daqAlertMessage.OnlyWait = False
                            daqAlertMessage.Message = My.Resources.StopConfirm
                            daqAlertMessage.Action = "STOPPRESET"
                            prs_showDialog(daqAlertMessage)
                        End If
                    End If
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Opens the same start dialog with OnlyRead set to True, after a password check with both
    ''' arguments False. Unlike the start button, it is gated on the ANALYSIS command only. It does
    ''' not capture the working temperature and does not disable parameters. The device, database
    ''' and model-dependent setup below matches the start path.
    ''' </summary>
    Private Sub rbReadAnalysis_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbReadAnalysis.Click
        Dim model As String = ""
        Dim dbpath As String
        Dim isclaristar As Boolean
        Dim flags As Int32()

        If Not VerifyPassword(False, False) Then
            Exit Sub
        End If

        ' Evaluated only after the password check succeeds.
        isclaristar = Not RabInfo.IsModuleEnabled("claristar")

        If pr_daqDevice.IsOpened Then
            flags = pr_daqDevice.GetParameter("DEVICECOMMANDFLAGS")

            ' Both locks block this path, as on the start path, but here a single ANALYSIS flag
            ' decides instead of any start command.
            If Not pr_startAnalysisLocked AndAlso
               Not pr_lockProbeCalibration AndAlso
               pr_daqDevice.GetProtocol.IsTxCmdEnabled("ANALYSIS", flags) Then

                model = pr_daqDevice.GetParameter("DEVICEMODEL")
                prs_sendControlCommand(model, "LOCKWD", 2, 0)
                dbpath = GetDBPath()
                If model = "iLIFE" OrElse model = "iDRY" Then
                    daqPopUpStartAnalysis.FilterNames = True
                Else
                    daqPopUpStartAnalysis.FilterNames = False
                End If
                daqPopUpStartAnalysis.Clear()
                ' OnlyRead True is the only setting that differs between this dialog and the one
                ' opened by the start button.
                daqPopUpStartAnalysis.OnlyRead = True
                If pr_dbFunc.OpenDB(dbpath) Then
                    daqPopUpStartAnalysis.ProjectsDT = pr_dbFunc.GetProjectDT("V")
                    daqPopUpStartAnalysis.AnalysisTypeSampleTypeDT = pr_dbFunc.GetSampleTypeParametersDT(0)
                    daqPopUpStartAnalysis.SampleTypesDT = pr_dbFunc.GetSampleTypesDT(isclaristar)
                    pr_dbFunc.CloseDB()
                Else
                    daqPopUpStartAnalysis.ProjectsDT = Nothing
                    daqPopUpStartAnalysis.SampleTypesDT = Nothing
                    daqPopUpStartAnalysis.AnalysisTypeSampleTypeDT = Nothing
                End If

                pr_preset = False
                daqPopUpStartAnalysis.Preset = False
                daqPopUpStartAnalysis.MCLStability = pr_daqDevice.GetParameter("MCLSTABILITYEND")
                daqPopUpStartAnalysis.MCOEnabled = pr_daqDevice.GetProtocol.IsTxCmdAvailable("START&MCO", 1, 0, pr_daqDevice)
                If model = "Magic" Then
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
                If model = "Alfa 2012 WIS" Then
                    daqPopUpStartAnalysis.SATEnabled = False
                Else
                    daqPopUpStartAnalysis.SATEnabled = pr_daqDevice.GetProtocol.IsTxCmdAvailable("START&SAT", 1, 0, pr_daqDevice)
                End If
                daqPopUpStartAnalysis.CurrentWorkingTemperature = pr_daqDevice.GetParameter("WORKINGTEMPERATURE")
                daqPopUpStartAnalysis.CurrentMCCTemperature = pr_daqDevice.GetParameter("MCCTEMPERATURE")
                daqPopUpStartAnalysis.CurrentMCOSampleTime = pr_daqDevice.GetParameter("MCOSAMPLETIME")
                daqPopUpStartAnalysis.CurrentMCOSampleMemories = pr_daqDevice.GetParameter("MCOMEMORIES")
                daqPopUpStartAnalysis.CurrentMCLSampleMax = pr_daqDevice.GetParameter("MCLDURATION")
                prs_showDialog(daqPopUpStartAnalysis)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Needs the password check with both arguments True. All temperature-calibration data fields
    ''' and pr_primaryManual are cleared before the device is checked, so they are reset even when
    ''' the device is closed or SET&amp;C1V is not enabled.
    ''' </summary>
    Private Sub rbTemperatureCalibration_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbTemperatureCalibration.Click
        Dim model As String
        Dim auto As Boolean = False
        Dim flags As Int32()
        Dim [shared] As Boolean

        If Not VerifyPassword(True, True) Then
            Exit Sub
        End If

        pr_dataTempCalSource = Nothing
        pr_dataTempCalUpdate = Nothing
        pr_dataTempCalFile = ""
        pr_dataTempCalDrive = ""
        pr_dataTempCalAttached = Nothing

        pr_primaryManual = False

        If pr_daqDevice.IsOpened Then
            ' auto and shared are never changed here, so this handler always opens the calibration
            ' as manual, not shared and not superuser.
            [shared] = False
            flags = pr_daqDevice.GetParameter("DEVICECOMMANDFLAGS")

            If pr_daqDevice.GetProtocol.IsTxCmdEnabled("SET&C1V", flags) Then

                ' The primary-point flags go back to False and every counter to -1, so a new run
                ' starts with no point recorded from an earlier calibration.
                pr_primaryFirstPointSet = False
                pr_primarySecondPointSet = False
                pr_primaryFirstPointCounter = -1
                pr_primarySecondPointCounter = -1
                pr_primaryJoinPointCounter = -1
                pr_primaryMeasureJoinPointCounter = -1
                pr_primaryCertificationToSet = False
                pr_primaryMeasureJoinPointSet = False

                model = pr_daqDevice.GetParameter("DEVICEMODEL")
                daqPopUpTemperatureCalibration.DeviceName = model
                daqPopUpTemperatureCalibration.AutomaticCalibration = auto
                daqPopUpTemperatureCalibration.SharedCalibration = [shared]
                daqPopUpTemperatureCalibration.SuperUser = False
                ' The order matters: the working temperature parameter is set to 0 and SET&TMP is
                ' written to the device before the popup is reset, started, sized for the model
                ' with SetTempCalibrationWindow, and shown.
                pr_daqDevice.SetParameter("WORKINGTEMPERATURE", 0, True)
                pr_daqDevice.Write("SET&TMP")
                daqPopUpTemperatureCalibration.Reset()
                daqPopUpTemperatureCalibration.StartCalibration()
                SetTempCalibrationWindow(model)
                prs_showDialog(daqPopUpTemperatureCalibration)
            End If
        End If
    End Sub

    ''' <summary>
    ''' All calibration logic is left to prs_calibrate.
    ''' </summary>
    Private Sub rbCalibrate_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbCalibrate.Click
        prs_calibrate()
    End Sub

    ''' <summary>
    ''' Cancelling the picker returns to the export dialog and leaves every address slot unchanged.
    ''' </summary>
    Private Sub daqEmails_OnCancel() Handles daqEmails.OnCancel
        prs_hideDialog(daqEmails)
        prs_showDialog(daqPopUpExport)
    End Sub

    ''' <summary>
    ''' pr_emailIndex, set by daqPopUpExport_OnEmailFind, picks which of the five export slots gets
    ''' the address. Only pEmail(0) is used and pName is not read. For an index outside 1 to 5 no
    ''' slot changes, but the list is still saved.
    ''' </summary>
    Private Sub daqEmails_OnSelect(pEmail() As String, pName() As String) Handles daqEmails.OnSelect
        Select Case pr_emailIndex
            Case 1
                daqPopUpExport.Email1 = pEmail(0)
            Case 2
                daqPopUpExport.Email2 = pEmail(0)
            Case 3
                daqPopUpExport.Email3 = pEmail(0)
            Case 4
                daqPopUpExport.Email4 = pEmail(0)
            Case 5
                daqPopUpExport.Email5 = pEmail(0)
        End Select

        ' The picker's DataSource is written back to the database so changes made in the list are
        ' kept. If the open fails nothing is saved, but the dialogs are still swapped.
        Dim db As String = GetDBPath()
        If pr_dbFunc.OpenDB(db) Then
            pr_dbFunc.SetEmailsDT(daqEmails.DataSource)
            pr_dbFunc.CloseDB()
        End If
        prs_hideDialog(daqEmails)
        prs_showDialog(daqPopUpExport)
    End Sub

    ''' <summary>
    ''' Only acts when the database opens; otherwise the export dialog stays shown and nothing
    ''' changes. The slot number is kept in pr_emailIndex for daqEmails_OnSelect, and that slot's
    ''' current address is passed as EmailTo.
    ''' </summary>
    Private Sub daqPopUpExport_OnEmailFind(pEmailIndex As Short) Handles daqPopUpExport.OnEmailFind
        Dim db As String = GetDBPath()
        If pr_dbFunc.OpenDB(db) Then
            prs_hideDialog(daqPopUpExport)

            pr_emailIndex = pEmailIndex
            ' Single selection, so one address goes back into one slot.
            daqEmails.MultiSelect = False
            daqEmails.DataSource = pr_dbFunc.GetEmailsDT()
            pr_dbFunc.CloseDB()

            Select Case pr_emailIndex
                Case 1
                    daqEmails.EmailTo = daqPopUpExport.Email1
                Case 2
                    daqEmails.EmailTo = daqPopUpExport.Email2
                Case 3
                    daqEmails.EmailTo = daqPopUpExport.Email3
                Case 4
                    daqEmails.EmailTo = daqPopUpExport.Email4
                Case 5
                    daqEmails.EmailTo = daqPopUpExport.Email5
            End Select
            prs_showDialog(daqEmails)
        End If
    End Sub

    ''' <summary>
    ''' Each export choice is first stored as a device parameter, then the whole device
    ''' configuration is saved to the database. The export dialog is hidden even if the open fails,
    ''' and the parameters stay changed in memory.
    ''' </summary>
    Private Sub daqPopUpExport_OnSelect(pExportType As String, pMCOMode As String, pMCCMode As String,
                                        pFSTMode As String, pMCLMode As String, pSATMode As String, pAttach As Boolean,
                                        pEmail1 As String, pEmail2 As String, pEmail3 As String,
                                        pEmail4 As String, pEmail5 As String) Handles daqPopUpExport.OnSelect
        pr_daqDevice.SetParameter("EXPORTTYPE", pExportType)
        pr_daqDevice.SetParameter("SATEXPMODE", pSATMode)
        pr_daqDevice.SetParameter("MCOEXPMODE", pMCOMode)
        pr_daqDevice.SetParameter("MCLEXPMODE", pMCLMode)
        pr_daqDevice.SetParameter("MCCEXPMODE", pMCCMode)
        pr_daqDevice.SetParameter("FSTEXPMODE", pFSTMode)
        pr_daqDevice.SetParameter("EXPORTATTACH", pAttach)
        pr_daqDevice.SetParameter("EXPORTEMAIL1", pEmail1)
        pr_daqDevice.SetParameter("EXPORTEMAIL2", pEmail2)
        pr_daqDevice.SetParameter("EXPORTEMAIL3", pEmail3)
        pr_daqDevice.SetParameter("EXPORTEMAIL4", pEmail4)
        pr_daqDevice.SetParameter("EXPORTEMAIL5", pEmail5)

        Dim db As String = GetDBPath()
        If pr_dbFunc.OpenDB(db) Then
            ' The > "" string comparison is True only for a non-empty HOST. When HOST is missing
            ' or empty, the configuration is saved with empty strings for both host and MAC, and
            ' PORT is still passed.
            If pr_daqDevice.IsParameter("HOST") AndAlso pr_daqDevice.GetParameter("HOST") > "" Then
                pr_dbFunc.SaveConfiguration(pr_daqDevice, pr_daqDevice.GetParameter("DEVICETYPE"), pr_daqDevice.GetParameter("DEVICECONNECTION"), pr_daqDevice.GetParameter("HOST"), pr_daqDevice.GetParameter("PORT"), pr_daqDevice.GetParameter("MAC"))
            Else
                pr_dbFunc.SaveConfiguration(pr_daqDevice, pr_daqDevice.GetParameter("DEVICETYPE"), pr_daqDevice.GetParameter("DEVICECONNECTION"), "", pr_daqDevice.GetParameter("PORT"), "")
            End If
            pr_dbFunc.CloseDB()
        End If
        prs_hideDialog(daqPopUpExport)
    End Sub

#Region "Note"

    Private Sub daqPopUpSetNote_OnCancel() Handles daqPopUpSetNote.OnCancel
        prs_hideDialog(daqPopUpSetNote)
    End Sub

    ''' <summary>
    ''' The note is kept in three places: pr_note, the ANALYSISNOTE device parameter, and the
    ''' database row for the current ANALYSISID. If the database does not open, only the first two
    ''' are updated.
    ''' </summary>
    Private Sub daqPopUpSetNote_OnConfigure(pNote As String) Handles daqPopUpSetNote.OnConfigure
        Dim db As String
        prs_hideDialog(daqPopUpSetNote)
        pr_note = pNote
        db = GetDBPath()
        pr_daqDevice.SetParameter("ANALYSISNOTE", pNote)
        If pr_dbFunc.OpenDB(db) Then
            pr_dbFunc.SaveAnalysisNote(pr_daqDevice.GetParameter("ANALYSISID"), pNote)
            pr_dbFunc.CloseDB()
        End If
    End Sub

#End Region

#Region "Graphic"

    ''' <summary>
    ''' The start dialog is shown again if it was visible when this popup opened. When pr_setGraphic
    ''' is False, an analysis start that was held in the pr_wait* fields is run with them, and
    ''' pr_waitStart is cleared so it runs once. When pr_setGraphic is True, pr_waitStart is left as
    ''' it was.
    ''' </summary>
    Private Sub daqPopUpSetGraphic_OnCancel(ByVal pNew As Boolean) Handles daqPopUpSetGraphic.OnCancel
        If pr_startVisible Then
            daqPopUpStartAnalysis.Visible = True
        End If
        If pNew Then
            ' ISERIESVER must be at least "1.3.5", and SYNCRO|4&0 is written only for
            ' new graphs on iLIFE or iDRY.
            If (pr_daqDevice.GetParameter("DEVICEMODEL") = "iLIFE" OrElse pr_daqDevice.GetParameter("DEVICEMODEL") = "iDRY") AndAlso daDAQConfiguration.VersionAtLeast(pr_daqDevice.GetParameter("ISERIESVER"), "1.3.5") Then
                pr_daqDevice.Write("SYNCRO|4&0")
            End If
        End If
        prs_hideDialog(daqPopUpSetGraphic)
        If Not pr_setGraphic Then
            If pr_waitStart Then
                prs_startEvent(pr_waitAnalysisType, pr_waitProjectCode, pr_waitSubProject, pr_waitSampleType, pr_waitSample,
                               pr_waitIPT, pr_waitMCOSampleTime, pr_waitMCOSampleMemories, pr_waitMCLDuration)
            End If
            pr_waitStart = False
        End If
    End Sub

    Private Sub daqPopUpSetGraphic_OnConfigure(ByVal pAnalysisType As String, ByVal pSampleTime As String, ByVal pSampleMemories As String, ByVal pSampleMclMax As String,
                                               ByVal pDisplayMode As String, ByVal pXMin As Integer, ByVal pXMax As Integer,
                                               ByVal pYRef1 As Decimal, ByVal pYRef2 As Decimal, ByVal pYRef3 As Decimal,
                                               ByVal pYRef4 As Decimal, ByVal pYRef5 As Decimal, ByVal pYP1 As Decimal,
                                               ByVal pYP2 As Decimal, ByVal pYP3 As Decimal, ByVal pYP4 As Decimal, ByVal pYP5 As Decimal,
                                               ByVal pYText1 As String, pYText2 As String, pYText3 As String, pYText4 As String,
                                               ByVal pYColor1 As Color, pYColor2 As Color, pYColor3 As Color, pYColor4 As Color,
                                               ByVal pTemperature As Decimal, ByVal pNew As Boolean)
    End Sub

#End Region

#Region "CALIBRATION"

    ''' <summary>
    ''' FilterKeys is cleared on every cancel. Only the "newsampletype" action brings the start
    ''' dialog back, and only if pr_startVisible is set; any other action just hides the value
    ''' popup.
    ''' </summary>
    Private Sub daqPopUpValue_OnCancel(pAction As String) Handles daqPopUpValue.OnCancel
        daqPopUpValue.FilterKeys = ""
        prs_hideDialog(daqPopUpValue)
        Select Case pAction
            Case "newsampletype"
                If pr_startVisible Then
                    daqPopUpStartAnalysis.Visible = True
                End If
        End Select
    End Sub

#End Region

End Class
