' Runs temperature calibration and certification on the RfPanel2 form. It also checks whether the
' service is available and switches the form between its four panel layouts. Entering calibration
' runs a licence check, then a password check and, on the automatic path, a certificate
' reservation or licence change. Only then is the device told to start and a text prompt opened to
' collect the customer or the message. The service check pairs a worker thread with an icon
' animation driven by the shared pr_checkservice counter, and MsgService brings the result back to
' the UI thread. Every panel switch ends in prs_disableParameters, so changing panels locks the
' admin controls again and clears the login.
Imports TeltaVan.Devices.Data
Imports TeltaVan.Devices.Controllers
Imports TeltaVan.Coding
Imports DA.GraphicControls
Imports DA.DataSets
Imports DA.Devices.Controls
Imports DA.Devices

Partial Public Class RfPanel2
    Inherits Telerik.WinControls.UI.RadForm

#Region "---- System Parameters ----"
    'Temperature Calibration
    'Temperature Certification
    'Temperature License

#End Region

#Region "------------------------------------ CALIBRATION ---------------------------------"

#Region "--- temperature Calibration ---"

    Private Sub prs_temperatureCertificationClicked()
        ' -----------------------------------------------------
        ' Entering the temperature calibration window
        ' -----------------------------------------------------
        Dim pLicOk As Boolean
        ' These outputs are filled only on the manual path by RabInfo.IsModuleEnabled; they start
        ' as Nothing, so the later reads check for Nothing and length before indexing.
        Dim pLicUSList() As String = Nothing
        Dim pLicFileList() As String = Nothing
        Dim pLicFileDrive As String = Nothing
        Dim pLicMsg As String = Nothing
        Dim pLicFullFilenameList() As String = Nothing
        Dim pIsAutomaticCalibration As Boolean

        ' The shared calibration fields are cleared before prf_isAutomaticCalibration receives
        ' them, so nothing from an earlier session leaks in. They are read again further down:
        ' pr_dataTempCalUpdate(2) picks reservation or licence change, and the rest feed
        ' RabInfo.ChangeLicense.
        pr_dataTempCalSource = Nothing
        pr_dataTempCalUpdate = Nothing
        pr_dataTempCalFile = ""
        pr_dataTempCalDrive = ""
        pr_dataTempCalAttached = Nothing
        pr_lastManualValueTime = Now
        Dim pManualSharedLicense As Boolean
        ' A False result leaves at once without prompting for a password. A True result still
        ' needs VerifyPassword(True, False) to pass, so any code past this If runs with pLicOk =
        ' True.
        pLicOk = prf_isAutomaticCalibration(pManualSharedLicense, pr_dataTempCalSource, pr_dataTempCalUpdate, pr_dataTempCalFile, pr_dataTempCalDrive, pr_dataTempCalAttached, pIsAutomaticCalibration, True)
        If pLicOk = True Then
            If VerifyPassword(True, False) = False Then
                Exit Sub
            End If
        Else
            Exit Sub
        End If

        pr_primaryCertificationMessage = ""
        pr_primaryCertificationFile = ""
        ' On the automatic path the certificate PDF and message come from the Temp70Service
        ' settings. On the manual path they come from the "temp70" module licence, if one is
        ' enabled.
        If pIsAutomaticCalibration = True Then
            ' ---------------------------------------------------------
            ' Automatic Special Calibration     (User may set it)
            ' ---------------------------------------------------------
            pr_primaryCertificationFile = mdiCheckstab.Temp70Service.CertificationPDF
            pr_primaryCertificationMessage = mdiCheckstab.Temp70Service.CertificationMessage
            pr_primaryManual = False 'Tag automatic certification in order to prevent CID pop-ups
        Else
            Dim pLicCatId As Int16
            Dim pLicIsShared As Boolean
            Dim pLicActivationCode As String = Nothing
            Dim pLicModuleOk As Boolean
            '----------------------------------------------
            ' Calibrazione Manuale di prova (Special user can execute without license PdfMaking)
            '----------------------------------------------
            Try
                ' Any exception from the module query counts as "module not enabled", so a failing
                ' lookup falls back on the password alone rather than ending the click with an
                ' error.
                pLicModuleOk = RabInfo.IsModuleEnabled("temp70", _
                                pLicCatId, _
                                "", _
                                pLicUSList, _
                                pLicFileList, _
                                pLicFileDrive, _
                                pLicMsg, _
                                pLicFullFilenameList, _
                                pLicIsShared, _
                                pLicActivationCode)
            Catch ex As Exception
                pLicModuleOk = False
            End Try
            ' Exit happens only when both checks fail. A user who passes the password goes on even
            ' without the module, and an enabled module goes on even if the password is refused.
            If VerifyPassword(True, True) = False AndAlso pLicModuleOk = False Then
                Exit Sub
            End If
            If pLicModuleOk = True Then
                ' Element 9 of the licence file list holds the certification message; the length
                ' test guards the index, e.g. a list of 9 entries (indices 0 to 8) leaves the
                ' message empty.
                If pLicFileList IsNot Nothing AndAlso pLicFileList.Length > 9 Then
                    pr_primaryCertificationMessage = pLicFileList(9)
                End If
                ' The first full filename is taken as the certification file whenever the list has
                ' more than one entry.
                If pLicFullFilenameList IsNot Nothing AndAlso pLicFullFilenameList.Length > 1 Then
                    pr_primaryCertificationFile = pLicFullFilenameList(0)
                End If
            End If
            pr_primaryManual = True
        End If

        ' Nothing happens past this point unless the device is open and its protocol allows the
        ' "SET&C1V" command under the flags the device reports; otherwise the method ends
        ' silently.
        If pr_daqDevice.IsOpened() = True Then
            pManualSharedLicense = False
            Dim ptxCmdFlags() As Integer = CType(pr_daqDevice.GetParameter("DEVICECOMMANDFLAGS", False), Integer())
            If pr_daqDevice.GetProtocol().IsTxCmdEnabled("SET&C1V", ptxCmdFlags) = True Then
                ' Both point flags start False and every point counter starts at -1, so a new
                ' calibration never inherits points recorded in an earlier run.
                pr_primaryFirstPointSet = False
                pr_primarySecondPointSet = False
                pr_primaryFirstPointCounter = -1
                pr_primarySecondPointCounter = -1
                pr_primaryJoinPointCounter = -1
                pr_primaryMeasureJoinPointCounter = -1
                pr_primaryCertificationToSet = False
                pr_primaryMeasureJoinPointSet = False
                Dim lDeviceModel As String = CStr(pr_daqDevice.GetParameter("DEVICEMODEL", False))
                daqPopUpTemperatureCalibration.DeviceName = lDeviceModel
                daqPopUpTemperatureCalibration.AutomaticCalibration = pLicOk
                daqPopUpTemperatureCalibration.SharedCalibration = pManualSharedLicense

                If daqPopUpTemperatureCalibration.AutomaticCalibration = True Then
                    daqPopUpTemperatureCalibration.SuperUser = rbTemperatureCalibration.Visible
                    ' When element 2 of the update data equals "nuovo", the user is asked with a
                    ' Yes/No dialog tagged "CERTCALNEW" whether to reserve a certificate, and the
                    ' method leaves. The device is not started on this path.
                    If pr_dataTempCalUpdate(2) = "nuovo" Then
                        daqAlertMessage.AlertEnabled = False
                        daqAlertMessage.YesNo = True
                        daqAlertMessage.OnlyWait = False
                        daqAlertMessage.Message = "Do you want to go ahead and reserve a certificate for this device ?"
                        daqAlertMessage.Action = "CERTCALNEW"
                        prs_showDialog(daqAlertMessage)
                        Exit Sub
                    Else
                        daqAlertMessage.AlertEnabled = True
                        daqAlertMessage.YesNo = False
                        daqAlertMessage.OnlyWait = True
                        daqAlertMessage.Message = "Checking certification license."
                        daqAlertMessage.Action = ""
                        prs_showDialog(daqAlertMessage)
                        pr_tempLicenseId = RabInfo.ChangeLicense(pr_dataTempCalFile, "certcal", CStr(pr_daqDevice.GetParameter("SERIAL", False)), pr_dataTempCalSource, pr_dataTempCalUpdate, pr_dataTempCalAttached)
                        ' A licence id of 0 is treated as failure: the wait dialog is replaced by
                        ' an error alert tagged "CERTCALERROR" and calibration does not start. Any
                        ' other id hides the wait dialog and the method carries on.
                        If pr_tempLicenseId = 0 Then
                            daqAlertMessage.AlertEnabled = True
                            daqAlertMessage.YesNo = False
                            daqAlertMessage.OnlyWait = False
                            daqAlertMessage.Message = "Warning! Check if the ISOKey is writable and retry."
                            daqAlertMessage.Action = "CERTCALERROR"
                            prs_showDialog(daqAlertMessage)
                            Exit Sub
                        Else
                            prs_hideDialog(daqAlertMessage)
                        End If
                    End If
                Else
                    daqPopUpTemperatureCalibration.SuperUser = False
                End If
                ' The working temperature is set to 0 and sent with "SET&TMP" before the popup is
                ' reset and started, so the device is in that state when calibration begins.
                pr_daqDevice.SetParameter("WORKINGTEMPERATURE", 0, True)
                pr_daqDevice.Write("SET&TMP")
                daqPopUpTemperatureCalibration.Reset()
                daqPopUpTemperatureCalibration.StartCalibration()
                SetTempCalibrationWindow(lDeviceModel)

                ' The technician name is "UserName UserSurname" of the logged admin user, so
                ' pr_adminUser must be set; it is cleared by prs_disableParameters on every panel
                ' switch.
                If daqPopUpTemperatureCalibration.AutomaticCalibration = True Then
                    pr_dataTempCalTechnician = pr_adminUser.UserName & " " & pr_adminUser.UserSurname
                    ' Three cases pick the text prompt. Manual with a certification file asks for
                    ' the customer. Manual without a file asks for the primary certification
                    ' message. Automatic always asks for the customer. The Action string tags
                    ' which value the prompt returns.
                    If pr_primaryManual = True Then
                        ' String comparison: any non-empty file name sorts after "" and so counts
                        ' as present.
                        If pr_primaryCertificationFile > "" Then
                            '----------------------------------------------
                            ' Calibrazione Primaria manuale
                            '----------------------------------------------
                            daqPopUpText.Value = ""
                            daqPopUpText.Action = "tempcalcliente"
                            daqPopUpText.Title = "Insert the customer"
                            prs_showDialog(daqPopUpText)
                        Else
                            '----------------------------------------------
                            ' Messaggio Calibrazione Primaria manuale
                            '----------------------------------------------
                            daqPopUpText.Action = "tempprimarymessage"
                            daqPopUpText.Value = ""
                            daqPopUpText.Title = "Primary certification message"
                            prs_showDialog(daqPopUpText)
                        End If
                    Else
                        '----------------------------------------------
                        ' Calibrazione Speciale Automatica
                        '----------------------------------------------
                        daqPopUpText.Action = "tempcalcliente"
                        daqPopUpText.Value = ""
                        daqPopUpText.Title = "Insert the customer"
                        prs_showDialog(daqPopUpText)
                    End If
                Else
                    '----------------------------------------------
                    ' Calibrazione manuale sbloccata
                    '----------------------------------------------
                    prs_showDialog(daqPopUpTemperatureCalibration)
                End If
            End If
        End If
    End Sub

    Private Sub prs_runCalibrationWizard()
        Select Case pr_calibrationWizardStep
            Case CalibrationWizardStep.CheckingIsoKey

            Case CalibrationWizardStep.ConnectingPt100

            Case CalibrationWizardStep.SettingTemperature

            Case CalibrationWizardStep.CheckingPt100Temperature

            Case CalibrationWizardStep.ConnectingWTC1

            Case CalibrationWizardStep.Setting1List

        End Select

    End Sub

    ' WTC1 Certification
    Private Sub prs_temperatureCertificationWizard()
        ' A wizard already past NoCalibration is left alone, so a second click while one runs does
        ' nothing.
        If pr_calibrationWizardStep <> CalibrationWizardStep.NoCalibration Then Exit Sub

        ' The save and error flags are reset before the first wizard step, so results from an
        ' earlier certification cannot be read as this one's.
        pr_temperatureCalibrationKeySaved = False
        pr_temperatureCalibrationDBSaved = False
        pr_temperatureCertificationPointDBSavingError = False
        pr_temperatureCertificationPointKeySavingError = False
        pr_temperatureCertificationError = ""

        ' The ISO key check dialog is shown first; the step is set to CheckingIsoKey only after
        ' that call returns.
        prs_showDialog(daqWTC_CheckISOKey)
        pr_calibrationWizardStep = CalibrationWizardStep.CheckingIsoKey
    End Sub
    Private Sub rbTemperatureCertification_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbTemperatureCertification.Click
        prs_temperatureCertificationWizard()
    End Sub
    Private Sub rcbISTCDissolution_ToggleStateChanged(ByVal sender As Object, ByVal args As Telerik.WinControls.UI.StateChangedEventArgs) Handles rcbISTCDissolution.ToggleStateChanged
        ' ------------------------------------------------------------
        ' Flag ISTCDissolution Modification for Special Calibration
        ' ------------------------------------------------------------
        If VerifyPassword(True, True) = False Then Exit Sub
        ' The toggle is stored in "ISTCUPENABLED" only while the device is open; with the device
        ' closed the checkbox changes but nothing is sent or stored.
        If pr_daqDevice.IsOpened() = True Then
            pr_daqDevice.SetParameter("ISTCUPENABLED", rcbISTCDissolution.IsChecked, False)
            Dim lDeviceModel As String = CStr(pr_daqDevice.GetParameter("DEVICEMODEL", False))
            ' PAIST1 is sent only when ISERIESVER is a version greater than 1.8.1. The parameter
            ' itself is stored on every toggle while the device is open.
            If Not daDAQConfiguration.VersionAtLeast("1.8.1", pr_daqDevice.GetParameter("ISERIESVER", False)) Then
                prs_sendControlCommand(lDeviceModel, "PAIST1", 0, 0)
            End If
        End If
    End Sub
#End Region

#Region "--- CheckService ---"

    ''' <summary>
    ''' Can be called from any thread. On a worker thread it re-enters itself through Me.Invoke,
    ''' which waits for the UI thread. Any exception from that call is swallowed, so a failed
    ''' hand-off just leaves the icon and alert unchanged.
    ''' </summary>
    Private Sub MsgService(ByVal pAvailable As Boolean)
        Dim _runAsyncServiceCallback As MsgServiceCallback 'Callback for Async Method

        If rlCommandStatus.InvokeRequired = True Then
            'If this boolean is True, the function is running on a separate thread (compared to the thread that actually run the UI)
            _runAsyncServiceCallback = New MsgServiceCallback(AddressOf MsgService)
            Try
                Me.Invoke(_runAsyncServiceCallback, New Object() {pAvailable})
            Catch ex As Exception
            End Try
        Else
            ' Sets the final server icon in place of the animation frame and then shows an alert
            ' for the result.
            rbCheckService.Image = If(pAvailable, My.Resources.SERVER_ON, My.Resources.SERVER_OFF)
            If pAvailable = True Then
                ' An alert already on screen is not replaced, so if another message is open the
                ' availability result shows only through the icon.
                If Me.daqAlertMessage.Visible = False Then
                    daqAlertMessage.AlertEnabled = True
                    daqAlertMessage.YesNo = False
                    daqAlertMessage.OnlyWait = False
                    daqAlertMessage.Message = "Service is available."
                    daqAlertMessage.Action = "SRVON"
                    prs_showDialog(daqAlertMessage)
                End If
            Else
                If Me.daqAlertMessage.Visible = False Then
                    daqAlertMessage.AlertEnabled = True
                    daqAlertMessage.YesNo = False
                    daqAlertMessage.OnlyWait = False
                    daqAlertMessage.Message = "Warning! Service is not available."
                    daqAlertMessage.Action = "SRVOFF"
                    prs_showDialog(daqAlertMessage)
                End If
            End If
        End If
    End Sub
    ''' <summary>
    ''' Runs on the worker thread started by prs_startCheckService. The availability result is
    ''' passed to MsgService, which moves the alert and the final icon onto the UI thread.
    ''' </summary>
    Protected Sub prs_threadCheckService()
        If RabInfo.CheckService() Then
            ' The counter goes to -1 on both outcomes before the result is shown. -1 matches no
            ' case in prs_checkService, so the searching animation stops and cannot overwrite the
            ' final icon.
            pr_checkservice = -1
            MsgService(True)
        Else
            pr_checkservice = -1
            MsgService(False)
        End If
    End Sub
    ''' <summary>
    ''' Setting the counter to 1 and calling prs_checkService once shows SERVER_OFF and moves the
    ''' counter to 2. The thread then runs the check in the background so the UI thread is not
    ''' blocked.
    ''' </summary>
    Protected Sub prs_startCheckService()
        pr_checkservice = 1
        prs_checkService()
        pr_checkServiceThread = New System.Threading.Thread(AddressOf prs_threadCheckService)
        pr_checkServiceThread.Start()
    End Sub
    Protected Sub prs_checkService()
        ' Each call shows one frame and moves the counter on: 1 to 2 to 3 to 4 to 5 and back to 1.
        ' After five calls the sequence is SERVER_OFF, SEARCH1, SEARCH2, SEARCH3, SEARCH4. Any
        ' other value, such as -1 set by the worker thread, leaves the icon as it is.
        Select Case pr_checkservice
            Case 1
                rbCheckService.Image = My.Resources.SERVER_OFF
                pr_checkservice = 2
            Case 2
                rbCheckService.Image = My.Resources.SERVER_SEARCH1
                pr_checkservice = 3
            Case 3
                rbCheckService.Image = My.Resources.SERVER_SEARCH2
                pr_checkservice = 4
            Case 4
                rbCheckService.Image = My.Resources.SERVER_SEARCH3
                pr_checkservice = 5
            Case 5
                rbCheckService.Image = My.Resources.SERVER_SEARCH4
                pr_checkservice = 1
        End Select
    End Sub
    Private Sub rbCheckService_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbCheckService.Click
        prs_startCheckService()
    End Sub

#End Region

#Region "--- ImportTempCertification ---"

    Private Sub rbImportTempCertification_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbImportTempCertification.Click
        ' The import result is turned into Boolean with CBool; True shows a "CERTIMP" confirmation
        ' and anything else shows a "CERTNOIMP" warning.
        If CBool(prf_importTempCertification()) Then
            daqAlertMessage.AlertEnabled = True
            daqAlertMessage.YesNo = False
            daqAlertMessage.OnlyWait = False
            daqAlertMessage.Message = "Certification imported."
            daqAlertMessage.Action = "CERTIMP"
            prs_showDialog(daqAlertMessage)
        Else
            daqAlertMessage.AlertEnabled = True
            daqAlertMessage.YesNo = False
            daqAlertMessage.OnlyWait = False
            daqAlertMessage.Message = "Warning! Certification is not available."
            daqAlertMessage.Action = "CERTNOIMP"
            prs_showDialog(daqAlertMessage)
        End If
    End Sub

#End Region

#End Region

#Region "------------------------------------ PANELS --------------------------------------"

#Region "Pannel Structure"

    ''' <summary>
    ''' Runs at the end of every panel setup. It sends "UNLOCK" with 3 and 4 for the current model,
    ''' disables or hides the admin controls, clears both password pass flags, the admin user and
    ''' the password. So after any panel switch the user must log in again before those controls
    ''' work.
    ''' </summary>
    Private Sub prs_disableParameters()
        Dim pModel As Object = pr_daqDevice.GetParameter("DEVICEMODEL", False)
        prs_sendControlCommand(CStr(pModel), "UNLOCK", 3, 4)
        rcbDispenser.Enabled = False
        rcbStabilabSimulation.Enabled = False
        rcbISTCDissolution.Enabled = False
        rbReportSelect.Enabled = False
        rrbCellsHistory.Enabled = False
        rrbCalibrations.Enabled = False
        rbReadAnalysis.Enabled = False
        rpSaturationMode.Enabled = False
        rcbAcceptFC.Enabled = False
        rcbAutomaticOutON.Enabled = False
        rcbBekerClosed.Enabled = False
        rcbFreezerON.Enabled = False
        rcbMCLAutoScale.Enabled = False
        rcbMCLFC.Enabled = False
        rcbExportON.Enabled = False
        rbChangeRepPar.Enabled = False
        rcbCSVON.Enabled = False
        rbPasswd.Visible = True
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
        pr_adminUser = Nothing
        labAdminUser.Text = ""
        labAbilitazioni.Text = ""
        pr_password = ""
    End Sub
    ' --- Graphic Panel ---
    Private Sub prs_setGraphicPanel(ByVal pResize As Boolean)
        Dim pPrevControlPanel As Boolean = False
        ' Control-panel bounds are saved only when leaving the normal panel in a normal window
        ' state, so a maximized window or another panel never overwrites the saved size.
        If pr_panelType = PanelType.NormalPanel AndAlso Me.WindowState = FormWindowState.Normal Then
            pPrevControlPanel = True
            pr_controlPanelTop = Me.Top
            pr_controlPanelLeft = Me.Left
            pr_controlPanelWidth = Me.Width
            pr_controlPanelHeight = Me.Height
        End If
        pr_panelType = PanelType.GraphicPanel

        dagGraphic.GraphicTitleEnabled = True
        dagGraphic.AnalysisLegendEnabled = True
        dagGraphic.ScaleXEnabled = True
        dagGraphic.ScaleYEnabled = True
        dagGraphic.ScaleXMinGridEnabled = True
        dagGraphic.ScaleXMaxGridEnabled = True
        dagGraphic.ScaleYMinGridEnabled = True
        dagGraphic.ScaleYMaxGridEnabled = True

        rpSettings.Visible = False
        rpParameters.Visible = False
        dhcGraphic.Visible = True
        prs_disableParameters()

        ' When the previous panel was the normal one, the width is set for a 16:9 shape from the
        ' current height instead of calling the resize routine; e.g. Height 540 gives Width 960
        ' and Height 720 gives Width 1280.
        If pResize = True Then
            'Resize
            If Me.WindowState = FormWindowState.Maximized Then
                prs_resizeGraphic()
            ElseIf pPrevControlPanel = True Then
                Me.Width = CInt((960 * Me.Height) / 540)
            Else
                prs_resizeGraphic()
            End If
        End If

        Dim pPath As String = SharedFunctions.GetDBPath()

        ' Sample type parameters and sample types are loaded into the history chart only if the
        ' database opens. On failure the chart keeps whatever data it had.
        If pr_dbFunc.OpenDB(pPath, "", "", "", "") = True Then
            dhcGraphic.SampleTypeParameters = pr_dbFunc.GetSampleTypeParametersDT(0)
            dhcGraphic.SampleTypes = pr_dbFunc.GetSampleTypesDT(False)
            pr_dbFunc.CloseDB()
        End If

    End Sub
    ' --- Control Panel ---
    Private Sub prs_setControlPanel()
        pr_panelType = PanelType.NormalPanel

        dagGraphic.GraphicTitleEnabled = False
        dagGraphic.AnalysisLegendEnabled = False
        dagGraphic.ScaleXEnabled = False
        dagGraphic.ScaleYEnabled = False
        dagGraphic.ScaleXMinGridEnabled = False
        dagGraphic.ScaleXMaxGridEnabled = False
        dagGraphic.ScaleYMinGridEnabled = False
        dagGraphic.ScaleYMaxGridEnabled = False

        rpSettings.Visible = False
        rpParameters.Visible = False
        dhcGraphic.Visible = False
        prs_disableParameters()
    End Sub
    ' --- Parameters Panel ---
    Private Sub prs_setParametersPanel()
        pr_panelType = PanelType.ParametersPanel

        dagGraphic.GraphicTitleEnabled = False
        dagGraphic.AnalysisLegendEnabled = False
        dagGraphic.ScaleXEnabled = False
        dagGraphic.ScaleYEnabled = False
        dagGraphic.ScaleXMinGridEnabled = False
        dagGraphic.ScaleXMaxGridEnabled = False
        dagGraphic.ScaleYMinGridEnabled = False
        dagGraphic.ScaleYMaxGridEnabled = False

        rpSettings.Visible = False
        rpParameters.Visible = True
        dhcGraphic.Visible = False
        prs_disableParameters()
    End Sub
    ' --- Settings Panel ---
    Private Sub prs_setSettingsPanel()
        pr_panelType = PanelType.SettingsPanel

        dagGraphic.GraphicTitleEnabled = False
        dagGraphic.AnalysisLegendEnabled = False
        dagGraphic.ScaleXEnabled = False
        dagGraphic.ScaleYEnabled = False
        dagGraphic.ScaleXMinGridEnabled = False
        dagGraphic.ScaleXMaxGridEnabled = False
        dagGraphic.ScaleYMinGridEnabled = False
        dagGraphic.ScaleYMaxGridEnabled = False

        rpParameters.Visible = False
        rpSettings.Visible = True
        dhcGraphic.Visible = False
        prs_disableParameters()

    End Sub

    ' ********************************* END OF PANEL STRUCRURE *****************************
    Private Sub rbGraphicPanel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbGraphicPanel.Click
        ' Clicking the panel already shown does nothing, which also avoids a needless relock
        ' through prs_disableParameters.
        If pr_panelType = PanelType.GraphicPanel Then Exit Sub
        'Set Graphic Panel
        prs_setGraphicPanel(True)
    End Sub
    Private Sub rbControlPanel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbControlPanel.Click
        If pr_panelType = PanelType.NormalPanel Then Exit Sub
        'Set Normal Panel (Ex Control Panel)
        If Me.WindowState = FormWindowState.Maximized Then
            If pr_panelType = PanelType.GraphicPanel Then Exit Sub
            prs_setGraphicPanel(False)
            prs_resizeGraphic()
            Exit Sub
        End If
        ' Restores the bounds saved when the normal panel was last left. If it was never left,
        ' these fields keep whatever values they were given elsewhere.
        prs_setControlPanel()
        Me.Top = pr_controlPanelTop
        Me.Left = pr_controlPanelLeft
        Me.Width = pr_controlPanelWidth
        Me.Height = pr_controlPanelHeight
    End Sub
    Private Sub rbParametersPanel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbParametersPanel.Click
        If pr_panelType = PanelType.ParametersPanel Then Exit Sub
        'Set Parameters Panel
        Dim pPrevControlPanel As Boolean = False
        ' Same bounds saving as in prs_setGraphicPanel, so returning to the control panel restores
        ' its last normal-window size and position.
        If pr_panelType = PanelType.NormalPanel AndAlso Me.WindowState = FormWindowState.Normal Then
            pPrevControlPanel = True
            pr_controlPanelTop = Me.Top
            pr_controlPanelLeft = Me.Left
            pr_controlPanelWidth = Me.Width
            pr_controlPanelHeight = Me.Height
        End If
        prs_setParametersPanel()
        ' Maximized windows and switches from another non-control panel use the parameters resize
        ' routine. Coming from the control panel uses the 16:9 width rule, e.g. Height 600 gives
        ' Width 1066 after CInt rounding of 1066.67.
        If Me.WindowState = FormWindowState.Maximized Then
            prs_resizeParameters()
        ElseIf pPrevControlPanel = True Then
            Me.Width = CInt((960 * Me.Height) / 540)
        Else
            prs_resizeParameters()
        End If
    End Sub
    Private Sub rbSettingsPanel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbSettingsPanel.Click
        If pr_panelType = PanelType.SettingsPanel Then Exit Sub
        'Set Settings Panel
        Dim pPrevControlPanel As Boolean = False
        ' Bounds are saved before prs_setSettingsPanel changes pr_panelType; otherwise the
        ' NormalPanel test would no longer match.
        If pr_panelType = PanelType.NormalPanel AndAlso Me.WindowState = FormWindowState.Normal Then
            pPrevControlPanel = True
            pr_controlPanelTop = Me.Top
            pr_controlPanelLeft = Me.Left
            pr_controlPanelWidth = Me.Width
            pr_controlPanelHeight = Me.Height
        End If
        prs_setSettingsPanel()
        ' Same sizing rule as the parameters panel: the settings resize routine for maximized
        ' windows or a non-control previous panel, and 960 × Height / 540 when coming from the
        ' control panel.
        If Me.WindowState = FormWindowState.Maximized Then
            prs_resizeSettings()
        ElseIf pPrevControlPanel = True Then
            Me.Width = CInt((960 * Me.Height) / 540)
        Else
            prs_resizeSettings()
        End If
    End Sub

#End Region

#End Region

End Class
