' Handles this device panel's form lifecycle and toolbar clicks. Most handlers run only while
' pr_daqDevice is open: they read or set named device parameters and send commands through Write.
' Commands that the device may not support are first checked against the DEVICECOMMANDFLAGS array
' with GetProtocol.IsTxCmdEnabled. Actions that need confirmation are not sent directly; they fill
' daqAlertMessage with YesNo and an Action tag and show it through prs_showDialog. Closing is tied
' to pr_closing: the OFF path sets it before closing the device, and FormClosing cancels any user
' close made while it is still False.
Imports daControls
Imports daTemp70Interfaces
Imports daCheckStabMonitorInterfaces
Imports DA.Drivers.CheckStab.Interfaces
Imports TeltaVan.Devices.Controllers
Imports TeltaVan.Devices.Data
Imports Telerik.WinControls.Data
Imports DA.Devices.Controls
Imports daDeviceControls
Imports DA.Drivers.Temp70.Interfaces
Imports TeltaVan.Security.Connector
Imports DA.DAQGraphics
Imports DA.Local

Partial Public Class RfPanel2
    Inherits Telerik.WinControls.UI.RadForm

    Private pr_workTempReset As Boolean = False

    Private pr_workTempTriggered As Boolean = False
    Private pr_alreadyWorking As Boolean = False
    Private pr_fcoCounter As Integer = 0
    Private pr_remoteclose As Boolean = False
    Private pr_lockParameters As Boolean = False
    Private pr_lockConfiguration As Boolean = False
    Private pr_startFCOChecked As Boolean = False
    Private pr_startAnalysisChecked As Boolean = False
    Private pr_startFCOLocked As Boolean = False
    Private pr_startAnalysisLocked As Boolean = False
    Private pr_lockProbeCalibration As Boolean = False
    Private pr_iseriesUpgradeAlert As Boolean = True
    Private pr_presetFCOAfterStop As Int16 = 0
    Private pr_presetFCO As Boolean = False
    Private pr_presetFCOEnabled As Boolean = False
    Private pr_startProgress As DateTime = Now
    Private pr_primaryFirstPointSet As Boolean = False
    Private pr_primarySecondPointSet As Boolean = False
    Private pr_primaryFirstPointCounter As Int16 = -1
    Private pr_primarySecondPointCounter As Int16 = -1
    Private pr_primaryCertificationToSet As Boolean = False
    Private pr_primaryJoinPointSet As Boolean = False
    Private pr_primaryJoinPointCounter As Int16 = -1

    Private pr_primaryMeasureJoinPointSet As Boolean = False
    Private pr_primaryMeasureJoinPointCounter As Int16 = -1
    Private pr_PlayEnabled As Boolean = False
    Private pr_upgrading As Boolean = False
    Private pr_uploading As Boolean = False
    Private pr_lastSend As DateTime = Now
    Private pr_panelclose As Boolean = False
    ''' <summary>
    ''' VB declares the upper bound here, so the array holds CO_MAX_RX_STATUS + 1 elements.
    ''' </summary>
    Private pr_rxStatus(CO_MAX_RX_STATUS) As daDAQCommStatus
    Private pr_rxStatusCount As Integer = 0
    Private pr_rxStatusMutex As New System.Threading.Mutex
    Private pr_alertWaiting As Boolean = False
    Private pr_alertSyncro As Boolean = False
    Private pr_progressCount As Integer = 0
    Private pr_lastStartLav As DateTime = Now
    ''' <summary>
    ''' Evaluated once, when the panel instance is created; later changes to the module state are
    ''' not picked up by this field.
    ''' </summary>
    Private pr_istcenabled As Boolean = RabInfo.IsModuleEnabled("istc50")

    Private pr_calibrationWizardStep As CalibrationWizardStep = CalibrationWizardStep.NoCalibration
    Private pr_panelType As PanelType = PanelType.NormalPanel
    Private pr_resizeSet As Boolean = False
    Private pr_resizing As Boolean = False

    ''' <summary>
    ''' Sends a new analysis request only when the device is open; otherwise the call does nothing.
    ''' ANALYSISID is forced to 0, ANALYSISNOTE is cleared, and pSample becomes the description.
    ''' </summary>
    Private Sub prs_readAnalisi(pAnalysisType As String, pProjectCode As String, pSubProject As String, pSampleType As String, pSample As String)
        If pr_daqDevice.IsOpened Then
            pr_daqDevice.SetParameter("ANALYSISID", 0, False)
            pr_daqDevice.SetParameter("ANALYSISPROJECT", pProjectCode, False)
            pr_daqDevice.SetParameter("ANALYSISSUBPROJECT", pSubProject, False)
            pr_daqDevice.SetParameter("ANALYSISTYPE", pAnalysisType, False)
            pr_daqDevice.SetParameter("SAMPLETYPE", pSampleType, False)
            pr_daqDevice.SetParameter("ANALYSISDESCRIPTION", pSample, False)
            pr_daqDevice.SetParameter("ANALYSISNOTE", "", False)
            ' Only these analysis types reset and show the progress bar; any other type leaves it
            ' as it was. For example, MCOMEMORIES = 500 gives Maximum = 490.
            Select Case pAnalysisType
                Case "SAT"
                    rpbProgress.Maximum = pr_daqDevice.GetParameter("MCOMEMORIES", False) - 10
                    rpbProgress.Value1 = 0
                    rpbProgress.Visible = True
                Case "MCO", "IST", "MCC", "FST"
                    rpbProgress.Maximum = pr_daqDevice.GetParameter("MCOMEMORIES", False) - 10
                    rpbProgress.Value1 = 0
                    rpbProgress.Visible = True
            End Select

            ' Sent last, so the device receives the command after every parameter above has been
            ' set.
            pr_daqDevice.Write("ANALYSIS")

        End If
    End Sub

    ''' <summary>
    ''' Announces the shown panel with its IP, MAC, name and trace, then hides the ISO key picture
    ''' and assigns the button tooltips.
    ''' </summary>
    Private Sub RfPanel_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        RaiseEvent OnShowed(Me, pr_panelIp, pr_panelMAC, pr_panelName, pr_panelTrace)
        pbISOKey.Visible = False

        ttMain.SetToolTip(rbCalibrate, My.Resources.TT_CalibrateProbe)
        ttMain.SetToolTip(rbChangeRepPar, My.Resources.TT_ExportParameters)
        ttMain.SetToolTip(rbControlPanel, My.Resources.TT_ControlPanel)
        ttMain.SetToolTip(rbCounterReset, My.Resources.TT_CounterReset)
        ttMain.SetToolTip(rbDefault, My.Resources.TT_Default)
        ttMain.SetToolTip(rbGraphicPanel, My.Resources.TT_GraphicPanel)
        ttMain.SetToolTip(rbGraphicSet, My.Resources.TT_GraphicParameters)
        ttMain.SetToolTip(rbNotes, My.Resources.TT_Notes)
        ttMain.SetToolTip(rbOFF, My.Resources.TT_Off)
        ttMain.SetToolTip(rbParametersPanel, My.Resources.TT_ParametersPanel)
        ttMain.SetToolTip(rbPasswd, My.Resources.TT_Passwd)
        ' Both password buttons share one tooltip; they differ only in the flag passed to
        ' CheckPassword.
        ttMain.SetToolTip(rbPasswdC, My.Resources.TT_Passwd)
        ttMain.SetToolTip(rbReadAnalysis, My.Resources.TT_ReadAnalysis)
        ttMain.SetToolTip(rbReport, My.Resources.TT_Report)
        ttMain.SetToolTip(rbReportSelect, My.Resources.TT_ReportSelected)
        ttMain.SetToolTip(rbScaleDown, My.Resources.TT_ScaleDown)
        ttMain.SetToolTip(rbScaleUp, My.Resources.TT_ScaleUp)
        ttMain.SetToolTip(rbSettingsPanel, My.Resources.TT_SettingsPanel)
        ttMain.SetToolTip(rbStandBy, My.Resources.TT_StandBy)
        ttMain.SetToolTip(rbTemperatureCalibration, My.Resources.TT_TemperatureCalibration)

    End Sub

    ''' <summary>
    ''' Stores the new position in DeviceTop and DeviceLeft, then raises it with top before left.
    ''' </summary>
    Private Sub rfPanel_Move(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Move
        DeviceTop = Me.Top
        DeviceLeft = Me.Left
        RaiseEvent OnDeviceMove(pr_panelName, Me.Top, Me.Left)
    End Sub

    Private Sub RfPanel_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        ' Only a user close is blocked, and only while pr_closing is False. Closes for any other
        ' reason go through, and rbOFF_Click sets pr_closing before it closes the device.
        If e.CloseReason = CloseReason.UserClosing AndAlso Not pr_closing Then
            e.Cancel = True
            daqAlertMessage.AlertEnabled = False
            daqAlertMessage.YesNo = False
            daqAlertMessage.OnlyWait = False
            daqAlertMessage.Message = "Attention! Use the OFF button."
            daqAlertMessage.Action = ""
            prs_showDialog(daqAlertMessage)
        End If
    End Sub

    Public Sub New()

        ' Chiamata richiesta da Progettazione Windows Form.
        InitializeComponent()

        ' Aggiungere le eventuali istruzioni di inizializzazione dopo la chiamata a InitializeComponent().
        Me.Enabled = False
    End Sub

    ''' <summary>
    ''' True only when the newest certificate row for this serial is dated in the current calendar
    ''' year. A null or empty pr_certificati gives False.
    ''' </summary>
    Private Function IsTempCertified(pSerial As String) As Boolean
        If pr_certificati Is Nothing Then Return False
        If pr_certificati.Rows.Count = 0 Then Return False

        ' pSerial is read as hexadecimal, so "1A" becomes the filter crt_serial = '26'. A string
        ' that is not valid hex throws here. Sorting by crt_data descending puts the latest
        ' certificate in row(0).
        Dim row() As DataRow = pr_certificati.Select("crt_serial = '" & Convert.ToInt32(pSerial, 16) & "'", "crt_data desc")
        If Not row Is Nothing AndAlso row.Length > 0 Then
            ' DateDiff with DateInterval.Year counts year boundaries crossed, not elapsed days. A
            ' certificate dated the last day of the previous year already gives 1, so it fails.
            If DateDiff(DateInterval.Year, CDate(row(0)("crt_data")), Today) < 1 Then Return True
        End If
        Return False
    End Function

    Private Sub rbChangeRepPar_Click(sender As System.Object, e As EventArgs) Handles rbChangeRepPar.Click
        ' Needs the password check with both flags False before anything is read from the device.
        If Not VerifyPassword(False, False) Then Return

        If pr_daqDevice.IsOpened Then

            ' Turns the export checkbox on before the popup opens, so the panel shows export as
            ' active.
            If rcbExportON.IsChecked = False Then
                rcbExportON.IsChecked = True
            End If

            daqPopUpExport.ExportType = pr_daqDevice.GetParameter("EXPORTTYPE", False)
            daqPopUpExport.SATMode = pr_daqDevice.GetParameter("SATEXPMODE", False)
            daqPopUpExport.MCOMode = pr_daqDevice.GetParameter("MCOEXPMODE", False)
            daqPopUpExport.MCLMode = pr_daqDevice.GetParameter("MCLEXPMODE", False)
            daqPopUpExport.MCCMode = pr_daqDevice.GetParameter("MCCEXPMODE", False)
            daqPopUpExport.FSTMode = pr_daqDevice.GetParameter("FSTEXPMODE", False)
            ' EXPORTATTACH comes back untyped and is converted with CType before AttachReport uses
            ' it.
            daqPopUpExport.AttachReport = CType(pr_daqDevice.GetParameter("EXPORTATTACH", False), Boolean)

            daqPopUpExport.Email1 = pr_daqDevice.GetParameter("EXPORTEMAIL1", False)
            daqPopUpExport.Email2 = pr_daqDevice.GetParameter("EXPORTEMAIL2", False)
            daqPopUpExport.Email3 = pr_daqDevice.GetParameter("EXPORTEMAIL3", False)
            daqPopUpExport.Email4 = pr_daqDevice.GetParameter("EXPORTEMAIL4", False)
            daqPopUpExport.Email5 = pr_daqDevice.GetParameter("EXPORTEMAIL5", False)

            prs_showDialog(daqPopUpExport)
            ' Set after prs_showDialog returns. The result of that call is not checked.
            pr_daqDevice.SetParameter("EXPORTENABLED", True, False)

        End If


    End Sub

    ''' <summary>
    ''' Fills the note popup with the current sample description and the pr_note value before
    ''' showing it.
    ''' </summary>
    Private Sub rbNotes_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbNotes.Click
        daqPopUpSetNote.SetSampleName(pr_daqDevice.GetParameter("ANALYSISDESCRIPTION", False))
        daqPopUpSetNote.SetParameter(pr_note)
        prs_showDialog(daqPopUpSetNote)
    End Sub


    Private Sub rbReport_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbReport.Click

    End Sub

    Private Sub rbReportSelect_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbReportSelect.Click
        If Not VerifyPassword(False, False) Then Return

        ' Builds a report for the device SERIAL using whichever radio button is checked. If
        ' neither is checked, nothing happens.
        If rrbCellsHistory.IsChecked Then
            prs_cellReport(pr_daqDevice.GetParameter("SERIAL", False))
        ElseIf rrbCalibrations.IsChecked Then
            prs_calibrationReport(pr_daqDevice.GetParameter("SERIAL", False))

        End If
    End Sub

    Private Sub rbCounterReset_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbCounterReset.Click
        ' Uses the stricter password check, with both flags True.
        If Not VerifyPassword(True, True) Then Return

        If pr_daqDevice.IsOpened Then
            Dim lflags() As Integer = pr_daqDevice.GetParameter("DEVICECOMMANDFLAGS", False)
            ' The reset is offered only when all three counter commands are enabled in the device
            ' flags. If any one is missing, the click does nothing.
            If pr_daqDevice.GetProtocol.IsTxCmdEnabled("SET&CST", lflags) AndAlso pr_daqDevice.GetProtocol.IsTxCmdEnabled("SET&CMC", lflags) AndAlso pr_daqDevice.GetProtocol.IsTxCmdEnabled("SET&CML", lflags) Then
                daqAlertMessage.AlertEnabled = False
                daqAlertMessage.YesNo = True
                daqAlertMessage.OnlyWait = False
                daqAlertMessage.Message = My.Resources.PI_rbCounterReset
                ' COUNTERRESET identifies this confirmation when the yes/no dialog is answered.
                daqAlertMessage.Action = "COUNTERRESET"
                prs_showDialog(daqAlertMessage)
            End If
        End If
    End Sub

    Private Sub rbGraphicSet_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbGraphicSet.Click

    End Sub

    Private Sub rbOFF_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbOFF.Click
        ' Parameters are disabled on every path through this handler, including the reopen path.
        prs_disableParameters()
        ' With play enabled, the button works as a resume: it clears the flag, restores the stop
        ' image and OFF tooltip, and reopens the device.
        If pr_PlayEnabled Then
            pr_PlayEnabled = False
            rbOFF.Image = My.Resources._stop
            ttMain.SetToolTip(rbOFF, "OFF")
            pr_daqDevice.Open()
        Else
            ' When Touched is set, the result depends on probe position and model. The iDRY, iLIFE
            ' and iBATH models get a yes/no confirmation: CLOSE while measuring, CLOSEOFF
            ' otherwise. Other models get a plain message while measuring, or else go straight to
            ' ClosePanel.
            If utlCommunication.Touched Then
                If pr_daqDevice.GetParameter("PROBEPOSITION", False) = "MEASURE1" Or pr_daqDevice.GetParameter("PROBEPOSITION", False) = "MEASURE2" Then
                    If pr_daqDevice.GetParameter("DEVICEMODEL", False) = "iDRY" Or pr_daqDevice.GetParameter("DEVICEMODEL", False) = "iLIFE" Or pr_daqDevice.GetParameter("DEVICEMODEL", False) = "iBATH" Then
                        daqAlertMessage.AlertEnabled = False
                        daqAlertMessage.YesNo = True
                        daqAlertMessage.OnlyWait = False
                        daqAlertMessage.Message = My.Resources.LINUX_OFFCANCEL
                        daqAlertMessage.Action = "CLOSE"
                        prs_showDialog(daqAlertMessage)
                    Else
                        daqAlertMessage.AlertEnabled = False
                        daqAlertMessage.YesNo = False
                        daqAlertMessage.OnlyWait = False
                        daqAlertMessage.Message = My.Resources.PI_rbeSwitchOnOffMex
                        daqAlertMessage.Action = ""
                        prs_showDialog(daqAlertMessage)
                    End If
                Else
                    If pr_daqDevice.GetParameter("DEVICEMODEL", False) = "iDRY" Or pr_daqDevice.GetParameter("DEVICEMODEL", False) = "iLIFE" Or pr_daqDevice.GetParameter("DEVICEMODEL", False) = "iBATH" Then
                        daqAlertMessage.AlertEnabled = False
                        daqAlertMessage.YesNo = True
                        daqAlertMessage.OnlyWait = False
                        daqAlertMessage.Message = My.Resources.LINUX_OFF
                        daqAlertMessage.Action = "CLOSEOFF"
                        prs_showDialog(daqAlertMessage)
                    Else
                        ClosePanel()
                    End If
                End If
            Else
                ' Set before the device is closed, so a later close of the form is not cancelled
                ' by RfPanel_FormClosing.
                pr_closing = True
                RaiseEvent OnOFF(pr_ip)
                pr_daqDevice.Close()
            End If
        End If
    End Sub

    Private Sub rbDefault_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbDefault.Click
        ' Needs the password check with the first flag True and the second False. The reset is
        ' confirmed through the RESET action, and only if the device lists the RESET command.
        If Not VerifyPassword(True, False) Then Return

        If pr_daqDevice.IsOpened Then
            Dim lflags() As Integer = pr_daqDevice.GetParameter("DEVICECOMMANDFLAGS", False)
            If pr_daqDevice.GetProtocol.IsTxCmdEnabled("RESET", lflags) Then
                daqAlertMessage.AlertEnabled = False
                daqAlertMessage.YesNo = True
                daqAlertMessage.OnlyWait = False
                daqAlertMessage.Message = My.Resources.PI_rbDefaultClick
                daqAlertMessage.Action = "RESET"
                prs_showDialog(daqAlertMessage)
            End If
        End If
    End Sub

    Private Sub rbPasswd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbPasswd.Click
        ' Both password buttons call CheckPassword with an empty second argument; this one passes
        ' False, the other True.
        CheckPassword(False, "")
    End Sub

    Private Sub rbPasswdC_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbPasswdC.Click
        CheckPassword(True, "")
    End Sub

    Private Sub rbScaleDown_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbScaleDown.Click
        ' Scale commands are sent only while the device is open; a closed device ignores the
        ' click.
        If pr_daqDevice.IsOpened Then
            pr_daqDevice.Write("SCALEDOWN")
        End If
    End Sub

    Private Sub rbScaleUp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbScaleUp.Click
        If pr_daqDevice.IsOpened Then
            pr_daqDevice.Write("SCALEUP")
        End If
    End Sub

    Private Sub rbStandBy_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbStandBy.Click
        ' Parameters are disabled before the open check, so this happens even when no command is
        ' sent.
        prs_disableParameters()

        If pr_daqDevice.IsOpened Then

            Dim lflags() As Integer = pr_daqDevice.GetParameter("DEVICECOMMANDFLAGS", False)
            ' Uses STANDBY when the device supports it. Otherwise iLIFE, iDRY and iBATH get
            ' STYOFF, and any other model gets RUN.
            If pr_daqDevice.GetProtocol.IsTxCmdEnabled("STANDBY", lflags) Then
                pr_daqDevice.Write("STANDBY")
            Else
                ' CStr makes the Select Case compare the untyped parameter as a string.
                Select Case CStr(pr_daqDevice.GetParameter("DEVICEMODEL", False))
                    Case "iLIFE", "iDRY", "iBATH"
                        pr_daqDevice.Write("STYOFF")
                    Case Else
                        pr_daqDevice.Write("RUN")
                End Select
            End If

        End If
    End Sub


    Private Sub rbDefrost_Click(sender As Object, e As EventArgs) Handles rbDefrost.Click
        If Me.pr_daqDevice.IsOpened Then
            Dim ls() As Integer = Me.pr_daqDevice.GetParameter("DEVICECOMMANDFLAGS", False)
            ' Sends STRDEF only when its flag is enabled; otherwise the click is silently ignored.
            If Me.pr_daqDevice.GetProtocol.IsTxCmdEnabled("STRDEF", ls) Then
                Me.pr_daqDevice.Write("STRDEF")
            End If
        End If
    End Sub
End Class
