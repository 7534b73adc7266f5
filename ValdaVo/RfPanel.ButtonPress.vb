' Button and popup event handlers for the panel form: one button starts or stops an analysis,
' others open a read-only analysis view, begin temperature calibration, or run calibration, and
' the rest react to the export, email picker, note and graphic popups. The button handlers read
' device parameters and the DEVICECOMMANDFLAGS array, check which protocol commands are enabled,
' fill a popup from device values and database tables, then show it with prs_showDialog. The popup
' events hide their popup, write results back to device parameters and the database, and sometimes
' reopen another popup. Each database use here opens the path from SharedFunctions.GetDBPath,
' works, and closes inside the same If, so a failed OpenDB skips that step but not the dialog
' switching around it. Shared form state such as pr_preset, pr_emailIndex and the pr_wait* fields
' carries information between these handlers.
Imports TeltaVan
Imports DA.Interfaces
Imports DA.Devices

Imports DA.Devices.Core
Imports DA.Devices.Core.Interfaces
Imports TeltaVan.DataTypesSharedFunctions
Imports DA.Devices.Data
Imports TeltaVan.Devices
Imports TeltaVan.Devices.Data
Imports TeltaVan.Devices.Controllers


Partial Public Class RfPanel
    Inherits Telerik.WinControls.UI.RadForm

#Region "Private"


#Region " TEMPERATURE ============================================================================"

#End Region 'Temperature

#End Region

#Region "Methods"

#Region "Button Press"

    ''' <summary>
    ''' One button serves start and stop; the branch taken follows precedence: START&amp;LAV if
    ''' enabled, else the start popup when any of seven START&amp; commands is enabled and neither
    ''' lock flag is set, else a STOP confirmation, else a STOPPRESET confirmation when a preset is
    ''' active.
    ''' </summary>
    Private Sub rbStartStopClean_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbStartStopClean.Click
        ' True when the "claristar" module is not enabled; it is only passed to GetSampleTypesDT
        ' below.
        Dim mBFreeSample As Boolean = Not RabInfo.IsModuleEnabled("claristar")
        Dim mLocked As Boolean
        ' mLocked ends up True only when an admin user exists and is a superuser; no admin user or
        ' a non-superuser gives False.
        If pr_adminUser Is Nothing Then
            mLocked = False
        Else
            If pr_adminUser.Superuser Then mLocked = True Else mLocked = False
        End If

        ' Superusers skip prs_disableParameters; everyone else gets the parameter controls
        ' disabled before any command is considered.
        If mLocked Then

        Else
            prs_disableParameters()
        End If

        ' With the device closed the press does nothing beyond the parameter handling above.
        If pr_daqDevice.IsOpened Then
            'Send commands the must be sent once
            Dim mFlagsCMD() As Integer = CType(pr_daqDevice.GetParameter("DEVICECOMMANDFLAGS", False), Integer())
            ' The flags array is read once and reused for every IsTxCmdEnabled check here; when
            ' START&LAV is enabled only that command is written and no popup is shown.
            If pr_daqDevice.GetProtocol.IsTxCmdEnabled("START&LAV", mFlagsCMD) Then
                pr_daqDevice.Write("START&LAV")  'it is part of lav
            ElseIf (pr_daqDevice.GetProtocol.IsTxCmdEnabled("START&MCO", mFlagsCMD) Or
                pr_daqDevice.GetProtocol.IsTxCmdEnabled("START&MCL", mFlagsCMD) Or
                pr_daqDevice.GetProtocol.IsTxCmdEnabled("START&DIT", mFlagsCMD) Or
                pr_daqDevice.GetProtocol.IsTxCmdEnabled("START&MCC", mFlagsCMD) Or
                pr_daqDevice.GetProtocol.IsTxCmdEnabled("START&FST", mFlagsCMD) Or
                pr_daqDevice.GetProtocol.IsTxCmdEnabled("START&IST", mFlagsCMD) Or
                pr_daqDevice.GetProtocol.IsTxCmdEnabled("START&SAT", mFlagsCMD)) AndAlso
                Not pr_startAnalysisLocked AndAlso Not pr_lockProbeCalibration Then
                ' The original working temperature is captured only on the first start while
                ' pr_workTempReset is False, so repeated presses keep the first snapshot until
                ' pr_workTempReset is set back to False.
                If pr_workTempReset = False Then ' Working Temperature
                    pr_workTempTriggered = False
                    pr_workTempReset = True
                    pr_workTempOriginal = pr_daqDevice.GetParameter("WORKINGTEMPERATURE", False)
                End If
                Dim mModel As String = pr_daqDevice.GetParameter("DEVICEMODEL", False)
                ' LOCKWD is sent before the popup is filled and shown.
                prs_sendControlCommand(mModel, "LOCKWD", 2, 0)
                Dim mDB As String = SharedFunctions.GetDBPath()
                ' Only the iLIFE and iDRY models turn on name filtering in the start popup.
                If mModel = "iLIFE" OrElse mModel = "iDRY" Then
                    daqPopUpStartAnalysis.FilterNames = True
                Else
                    daqPopUpStartAnalysis.FilterNames = False
                End If
                ' Clear runs before any popup property is assigned, so the values set below are
                ' the ones the popup keeps.
                daqPopUpStartAnalysis.Clear()
                daqPopUpStartAnalysis.OnlyRead = False

                daqPopUpStartAnalysis.CurrentWorkingTemperature = CDec(pr_daqDevice.GetParameter("WORKINGTEMPERATURE", False))
                ' If the database cannot be opened, the popup gets Nothing for all three tables
                ' instead of stale lists.
                If pr_dbFunc.OpenDB(mDB, "", "", "", "") Then
                    daqPopUpStartAnalysis.ProjectsDT = pr_dbFunc.GetProjectDT("V")
                    daqPopUpStartAnalysis.AnalysisTypeSampleTypeDT = pr_dbFunc.GetSampleTypeParametersDT(0)
                    daqPopUpStartAnalysis.SampleTypesDT = pr_dbFunc.GetSampleTypesDT(mBFreeSample)
                    pr_dbFunc.CloseDB()
                Else
                    daqPopUpStartAnalysis.ProjectsDT = Nothing
                    daqPopUpStartAnalysis.SampleTypesDT = Nothing
                    daqPopUpStartAnalysis.AnalysisTypeSampleTypeDT = Nothing
                End If
                ' Clearing pr_preset here means a later press with STOP disabled will not take the
                ' STOPPRESET branch until pr_preset is set again.
                pr_preset = False
                daqPopUpStartAnalysis.Preset = False

                ' Each feature switch comes from IsTxCmdAvailable with the same 1, 0 arguments;
                ' MCO is checked for every model, including Magic.
                daqPopUpStartAnalysis.MCOEnabled = pr_daqDevice.GetProtocol.IsTxCmdAvailable("START&MCO", 1, 0, pr_daqDevice)

                ' The Magic model has six features forced off, IPT included, while every other
                ' model has IPT on and the rest decided by the protocol.
                If mModel = "Magic" Then 'Magic special Temporary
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
                    ' IST needs both the form flag and protocol availability; AndAlso skips the
                    ' protocol query when pr_istcenabled is False.
                    daqPopUpStartAnalysis.ISTEnabled = pr_istcenabled AndAlso
                        pr_daqDevice.GetProtocol.IsTxCmdAvailable("START&IST", 1, 0, pr_daqDevice)
                    daqPopUpStartAnalysis.IPTEnabled = True
                End If
                'AlfaWIS
                If mModel = "Alfa 2012 WIS" Then 'AlfaWIS
                    ' Alfa 2012 WIS never offers SAT; every other model, Magic included, gets SAT
                    ' from protocol availability.
                    daqPopUpStartAnalysis.SATEnabled = False
                Else
                    daqPopUpStartAnalysis.SATEnabled = pr_daqDevice.GetProtocol.IsTxCmdAvailable("START&SAT", 1, 0, pr_daqDevice)
                End If
                'AlfaWIS
                daqPopUpStartAnalysis.MCLStability = CBool(pr_daqDevice.GetParameter("MCLSTABILITYEND", False))
                ' CDec throws if WORKINGTEMPERATURE is not numeric, while the string values below
                ' are passed through CStr unchanged.
                daqPopUpStartAnalysis.CurrentWorkingTemperature = CDec(pr_daqDevice.GetParameter("WORKINGTEMPERATURE", False))
                daqPopUpStartAnalysis.CurrentMCCTemperature = CStr(pr_daqDevice.GetParameter("MCCTEMPERATURE", False))
                daqPopUpStartAnalysis.CurrentMCOSampleTime = CStr(pr_daqDevice.GetParameter("MCOSAMPLETIME", False))
                daqPopUpStartAnalysis.CurrentMCOSampleMemories = CStr(pr_daqDevice.GetParameter("MCOMEMORIES", False))
                daqPopUpStartAnalysis.CurrentMCLSampleMax = CStr(pr_daqDevice.GetParameter("MCLDURATION", False))
                ' The outcome of the start popup arrives through its own events, not as a return
                ' value here.
                prs_showDialog(daqPopUpStartAnalysis)
            Else
                ' The Action string travels with the alert so its answer can be told apart from a
                ' STOPPRESET request.
                If pr_daqDevice.GetProtocol.IsTxCmdEnabled("STOP", mFlagsCMD) Then
                    daqAlertMessage.AlertEnabled = False
                    daqAlertMessage.YesNo = True
                    daqAlertMessage.OnlyWait = False
                    daqAlertMessage.Message = My.Resources.StopConfirm
                    daqAlertMessage.Action = "STOP"
                    prs_showDialog(daqAlertMessage)
                ElseIf pr_preset Then
                    daqAlertMessage.AlertEnabled = False
                    daqAlertMessage.YesNo = True
                    daqAlertMessage.OnlyWait = False
                    daqAlertMessage.Message = My.Resources.StopConfirm
                    daqAlertMessage.Action = "STOPPRESET"
                    prs_showDialog(daqAlertMessage)
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Opens the same popup as the start path but read-only, behind a password check with both
    ''' flags False; it needs the ANALYSIS command enabled and both lock flags clear, and takes no
    ''' working-temperature snapshot.
    ''' </summary>
    Private Sub rbReadAnalysis_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbReadAnalysis.Click
        If Not VerifyPassword(False, False) Then Exit Sub
        Dim mBFreeSample As Boolean = Not RabInfo.IsModuleEnabled("claristar")
        If pr_daqDevice.IsOpened Then
            'Send commands the must be sent once
            '------------------------------------------------------------------------------------------------------
            Dim mFlagsCMD() As Integer = CType(pr_daqDevice.GetParameter("DEVICECOMMANDFLAGS", False), Integer())
            If pr_startAnalysisLocked = False AndAlso pr_lockProbeCalibration = False AndAlso
                    pr_daqDevice.GetProtocol.IsTxCmdEnabled("ANALYSIS", mFlagsCMD) Then
                Dim mModel As String = pr_daqDevice.GetParameter("DEVICEMODEL", False)
                prs_sendControlCommand(mModel, "LOCKWD", 2, 0)
                Dim mDB As String = SharedFunctions.GetDBPath()
                If mModel = "iLIFE" OrElse mModel = "iDRY" Then
                    daqPopUpStartAnalysis.FilterNames = True
                Else
                    daqPopUpStartAnalysis.FilterNames = False
                End If
                daqPopUpStartAnalysis.Clear()
                ' OnlyRead True is the only popup setting that separates this read view from the
                ' start path above.
                daqPopUpStartAnalysis.OnlyRead = True
                If pr_dbFunc.OpenDB(mDB, "", "", "", "") Then
                    daqPopUpStartAnalysis.ProjectsDT = pr_dbFunc.GetProjectDT("V")
                    daqPopUpStartAnalysis.AnalysisTypeSampleTypeDT = pr_dbFunc.GetSampleTypeParametersDT(0)
                    daqPopUpStartAnalysis.SampleTypesDT = pr_dbFunc.GetSampleTypesDT(mBFreeSample)
                    pr_dbFunc.CloseDB()
                Else
                    daqPopUpStartAnalysis.ProjectsDT = Nothing
                    daqPopUpStartAnalysis.SampleTypesDT = Nothing
                End If
                pr_preset = False
                daqPopUpStartAnalysis.Preset = False

                daqPopUpStartAnalysis.MCLStability = CBool(pr_daqDevice.GetParameter("MCLSTABILITYEND", False))

                daqPopUpStartAnalysis.MCOEnabled = pr_daqDevice.GetProtocol.IsTxCmdAvailable("START&MCO", 1, 0, pr_daqDevice)

                If mModel = "Magic" Then 'Magic special Temporary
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
                    daqPopUpStartAnalysis.ISTEnabled = pr_istcenabled AndAlso
                        pr_daqDevice.GetProtocol.IsTxCmdAvailable("START&IST", 1, 0, pr_daqDevice)
                    daqPopUpStartAnalysis.IPTEnabled = True
                End If
                'AlfaWIS
                If mModel = "Alfa 2012 WIS" Then 'AlfaWIS
                    daqPopUpStartAnalysis.SATEnabled = False
                Else
                    daqPopUpStartAnalysis.SATEnabled = pr_daqDevice.GetProtocol.IsTxCmdAvailable("START&SAT", 1, 0, pr_daqDevice)
                End If
                'AlfaWIS
                daqPopUpStartAnalysis.CurrentWorkingTemperature = CDec(pr_daqDevice.GetParameter("WORKINGTEMPERATURE", False))
                daqPopUpStartAnalysis.CurrentMCCTemperature = CStr(pr_daqDevice.GetParameter("MCCTEMPERATURE", False))
                daqPopUpStartAnalysis.CurrentMCOSampleTime = CStr(pr_daqDevice.GetParameter("MCOSAMPLETIME", False))
                daqPopUpStartAnalysis.CurrentMCOSampleMemories = CStr(pr_daqDevice.GetParameter("MCOMEMORIES", False))
                daqPopUpStartAnalysis.CurrentMCLSampleMax = CStr(pr_daqDevice.GetParameter("MCLDURATION", False))
                prs_showDialog(daqPopUpStartAnalysis)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Needs a password check with both flags True; calibration state is cleared first, and the
    ''' popup is prepared and shown only when the device is open and SET&amp;C1V is enabled.
    ''' </summary>
    Private Sub rbTemperatureCalibration_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbTemperatureCalibration.Click
        If Not VerifyPassword(True, True) Then Exit Sub

        ' Both mAutomatic and mSharedCalibration stay False in this handler, so the popup is
        ' always started as manual and unshared from here.
        Dim mAutomatic As Boolean = False
        ' These calibration source fields are cleared even when the device is closed or SET&C1V is
        ' disabled.
        pr_dataTempCalSource = Nothing
        pr_dataTempCalUpdate = Nothing
        pr_dataTempCalFile = ""
        pr_dataTempCalDrive = ""
        pr_dataTempCalAttached = Nothing
        pr_primaryManual = False


        If pr_daqDevice.IsOpened Then
            Dim mSharedCalibration As Boolean = False
            'Send commands the must be sent once
            '------------------------------------------------------------------------------------------------------
            Dim mFlagsCMD() As Integer = CType(pr_daqDevice.GetParameter("DEVICECOMMANDFLAGS", False), Integer())
            If pr_daqDevice.GetProtocol.IsTxCmdEnabled("SET&C1V", mFlagsCMD) Then
                ' Point flags are cleared and every point counter goes back to -1 so the new
                ' calibration run does not reuse counts from an earlier one.
                pr_primaryFirstPointSet = False
                pr_primarySecondPointSet = False
                pr_primaryFirstPointCounter = -1
                pr_primarySecondPointCounter = -1
                pr_primaryJoinPointCounter = -1
                pr_primaryMeasureJoinPointCounter = -1
                pr_primaryCertificationToSet = False
                pr_primaryMeasureJoinPointSet = False
                Dim mStr As String = pr_daqDevice.GetParameter("DEVICEMODEL", False)
                daqPopUpTemperatureCalibration.DeviceName = mStr
                daqPopUpTemperatureCalibration.AutomaticCalibration = mAutomatic
                daqPopUpTemperatureCalibration.SharedCalibration = mSharedCalibration

                ' SuperUser is set False regardless of who passed the password check.
                daqPopUpTemperatureCalibration.SuperUser = False

                ' The working temperature parameter is set to 0 before SET&TMP is written to the
                ' device.
                pr_daqDevice.SetParameter("WORKINGTEMPERATURE", 0, True) 'Working temperature
                pr_daqDevice.Write("SET&TMP")
                ' Order here is Reset, StartCalibration, then window setup for the model, and only
                ' after that is the popup shown.
                daqPopUpTemperatureCalibration.Reset()

                daqPopUpTemperatureCalibration.StartCalibration()

                SetTempCalibrationWindow(mStr)
                prs_showDialog(daqPopUpTemperatureCalibration)
            End If

        End If


    End Sub

    ''' <summary>
    ''' All work is delegated to prs_calibrate.
    ''' </summary>
    Private Sub rbCalibrate_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbCalibrate.Click
        prs_calibrate()
    End Sub


#End Region


#Region "Text Box"


#End Region


#Region "Email"
    ''' <summary>
    ''' Cancelling the email picker returns to the export popup it was opened from.
    ''' </summary>
    Private Sub daqEmails_OnCancel() Handles daqEmails.OnCancel
        prs_hideDialog(daqEmails)
        prs_showDialog(daqPopUpExport)
    End Sub

    ''' <summary>
    ''' pr_emailIndex, set in OnEmailFind, picks which of the five export slots gets the first
    ''' selected address; pName is not used, an index outside 1 to 5 assigns nothing, and an empty
    ''' pEmail array throws at pEmail(0) for a matching index.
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
        ' The picker's whole email table is saved back even though only one address was chosen; a
        ' failed OpenDB skips the save but the dialogs still switch.
        Dim mDB As String = SharedFunctions.GetDBPath()
        If pr_dbFunc.OpenDB(mDB, "", "", "", "") Then
            pr_dbFunc.SetEmailsDT(daqEmails.DataSource)

            pr_dbFunc.CloseDB()
        End If

        prs_hideDialog(daqEmails)
        prs_showDialog(daqPopUpExport)
    End Sub

    ''' <summary>
    ''' Example: pEmailIndex 3 stores 3, prefills the picker with Email3, and a later OnSelect
    ''' writes the choice back into Email3; if OpenDB fails, nothing changes and the export popup
    ''' stays open.
    ''' </summary>
    Private Sub daqPopUpExport_OnEmailFind(pEmailIndex As Short) Handles daqPopUpExport.OnEmailFind
        Dim mDB As String = SharedFunctions.GetDBPath()

        If pr_dbFunc.OpenDB(mDB, "", "", "", "") Then
            prs_hideDialog(daqPopUpExport)
            pr_emailIndex = pEmailIndex
            ' Single selection fits OnSelect, which reads only pEmail(0).
            daqEmails.MultiSelect = False
            daqEmails.DataSource = pr_dbFunc.GetEmailsDT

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
#End Region

    ''' <summary>
    ''' Every export choice is stored as a device parameter first, then the device configuration is
    ''' saved to the database.
    ''' </summary>
    Private Sub daqPopUpExport_OnSelect(ByVal pExportType As String, ByVal pMCOMode As String, ByVal pMCCMode As String, ByVal pFSTMode As String,
        ByVal pMCLMode As String, ByVal pSATMode As String, ByVal pAttach As Boolean, ByVal pEmail1 As String, ByVal pEmail2 As String,
        ByVal pEmail3 As String, ByVal pEmail4 As String, ByVal pEmail5 As String) Handles daqPopUpExport.OnSelect
        pr_daqDevice.SetParameter("EXPORTTYPE", pExportType, False)
        pr_daqDevice.SetParameter("SATEXPMODE", pSATMode, False)
        pr_daqDevice.SetParameter("MCOEXPMODE", pMCOMode, False)
        pr_daqDevice.SetParameter("MCLEXPMODE", pMCLMode, False)
        pr_daqDevice.SetParameter("MCCEXPMODE", pMCCMode, False)
        pr_daqDevice.SetParameter("FSTEXPMODE", pFSTMode, False)
        pr_daqDevice.SetParameter("EXPORTATTACH", pAttach, False)
        pr_daqDevice.SetParameter("EXPORTEMAIL1", pEmail1, False)
        pr_daqDevice.SetParameter("EXPORTEMAIL2", pEmail2, False)
        pr_daqDevice.SetParameter("EXPORTEMAIL3", pEmail3, False)
        pr_daqDevice.SetParameter("EXPORTEMAIL4", pEmail4, False)
        pr_daqDevice.SetParameter("EXPORTEMAIL5", pEmail5, False)

        Dim mDB As String = SharedFunctions.GetDBPath()
        If pr_dbFunc.OpenDB(mDB, "", "", "", "") Then
            ' HOST must both exist and be non-empty; otherwise the configuration is saved with
            ' empty host and MAC values while type, connection and port are kept.
            If pr_daqDevice.IsParameter("HOST") AndAlso pr_daqDevice.GetParameter("HOST", False) > "" Then
                pr_dbFunc.SaveConfiguration(pr_daqDevice, CStr(pr_daqDevice.GetParameter("DEVICETYPE", False)), CStr(pr_daqDevice.GetParameter("DEVICECONNECTION", False)), CStr(pr_daqDevice.GetParameter("HOST", False)), CStr(pr_daqDevice.GetParameter("PORT", False)), CStr(pr_daqDevice.GetParameter("MAC", False)))
            Else
                pr_dbFunc.SaveConfiguration(pr_daqDevice, CStr(pr_daqDevice.GetParameter("DEVICETYPE", False)), CStr(pr_daqDevice.GetParameter("DEVICECONNECTION", False)), "", CStr(pr_daqDevice.GetParameter("PORT", False)), "")
            End If
            pr_dbFunc.CloseDB()

        End If
        ' The export popup is hidden whether or not the database save happened.
        prs_hideDialog(daqPopUpExport)
    End Sub


    Private Sub daqPopUpSetNote_OnCancel() Handles daqPopUpSetNote.OnCancel
        prs_hideDialog(daqPopUpSetNote)
    End Sub

    ''' <summary>
    ''' The note is kept in pr_note and the device parameter even when the database cannot be
    ''' opened; CInt throws if ANALYSISID cannot be converted.
    ''' </summary>
    Private Sub daqPopUpSetNote_OnConfigure(pNote As String) Handles daqPopUpSetNote.OnConfigure
        prs_hideDialog(daqPopUpSetNote)
        pr_note = pNote
        Dim mDB As String = SharedFunctions.GetDBPath()
        pr_daqDevice.SetParameter("ANALYSISNOTE", pNote, False)
        If pr_dbFunc.OpenDB(mDB, "", "", "", "") Then
            pr_dbFunc.SaveAnalysisNote(CInt(pr_daqDevice.GetParameter("ANALYSISID", False)), pNote)
            pr_dbFunc.CloseDB()
        End If
    End Sub

    ''' <summary>
    ''' Cancelling the graphic popup restores the start popup if it was visible, may send a graph
    ''' sync, and can run a deferred start saved in the pr_wait* fields.
    ''' </summary>
    Private Sub daqPopUpSetGraphic_OnCancel(pNew As Boolean) Handles daqPopUpSetGraphic.OnCancel
        If pr_startVisible Then
            daqPopUpStartAnalysis.Visible = True
        End If

        If pNew Then
            ' SYNCRO|4&0 is written only for a new graphic on iLIFE or iDRY when VersionAtLeast
            ' reports ISERIESVER at 1.3.5 or above; below that nothing is sent.
            If (pr_daqDevice.GetParameter("DEVICEMODEL", False) = "iLIFE" OrElse pr_daqDevice.GetParameter("DEVICEMODEL", False) = "iDRY") AndAlso daDAQConfiguration.VersionAtLeast(pr_daqDevice.GetParameter("ISERIESVER", False), "1.3.5") Then
                'version With reading of graph
                pr_daqDevice.Write("SYNCRO|4&0")
            End If
        End If
        prs_hideDialog(daqPopUpSetGraphic)
        ' pr_waitStart is cleared only when pr_setGraphic is False, so a pending start stays
        ' queued while a graphic is still being set, and it runs at most once after that.
        If Not pr_setGraphic Then
            If pr_waitStart Then
                prs_startEvent(pr_waitAnalysisType, pr_waitProjectCode, pr_waitSubProject, pr_waitSampleType, pr_waitSample, pr_waitIPT, pr_waitMCOSampleTime, pr_waitMCOSampleMemories, pr_waitMCLDuration)
            End If
            pr_waitStart = False
        End If
    End Sub

#End Region


End Class
