' Runs the temperature calibration wizard and the saturation range selector on the panel. Each
' wizard dialog's OnNext hides that dialog, prepares and shows the next one, then records the new
' CalibrationWizardStep in pr_calibrationWizardStep; each OnCancel sets the step back to
' NoCalibration. The flow goes ISO key check, which creates a license id through
' RabInfo.ChangeLicense, then thermometer check, customer data and finally the calibration popup;
' the service check dialog leads to the completion dialog. Once the license id exists, cancelling
' a later dialog marks it "Annullato". The saturation code converts between bottom/top temperature
' pairs and combo indices in both directions, and the pr_satModeRefreshing flag keeps selections
' made by code from being written back to the device.
Imports System.ServiceModel


Imports DA.Services.Interfaces

Imports DA.Devices.Controls

Imports TeltaVan.Control
Imports TeltaVan.Devices.Controllers
Imports TeltaVan.Devices.Definitions
Imports TeltaVan.Utilities

Partial Public Class RfPanel
    Inherits Telerik.WinControls.UI.RadForm


#Region "Panel"

    ''' <summary>
    ''' Plain holder for one temperature sample: reading, uncertainty, thermometer type and sample
    ''' time. The stable, valid and unreadable flags are independent booleans, so nothing here keeps
    ''' them consistent with each other.
    ''' </summary>
    Public Class TemperaturePoint
        Public TermType As String
        Public Incertezza As Decimal
        Public Temperature As Decimal
        Public TimeSample As DateTime
        Public StableSample As Boolean
        Public ValidSample As Boolean
        Public UnreadableSample As Boolean
    End Class

    'wizard temperature calibration
    Public Enum CalibrationWizardStep
        ''' <summary>
        ''' The handlers below set NoCalibration, CheckingTermometer, InsertCustomerData,
        ''' RunCalibration and CalibrationComplete; the numeric values follow the order of the
        ''' wizard dialogs.
        ''' </summary>
        NoCalibration = 0
        CheckingIsoKey = 1
        CheckingTermometer = 2
        CheckingService = 3
        InsertCustomerData = 4
        RunCalibration = 5
        CalibrationComplete = 6
    End Enum

    ''' <summary>
    ''' Selects the combo entry for a (bottom, top) pair, e.g. (0, 36) selects pr_0_36, while (0,
    ''' 20) or any bottom outside -4, 0, 2 and 4 gives -1 and clears the selection. The flag is
    ''' raised for the whole mapping so that cbSatMode_SelectedIndexChanged returns at once and does
    ''' not send the value straight back to the device.
    ''' </summary>
    Private Sub prs_setSatMode(ByVal pBottom As Decimal, ByVal pTop As Decimal)
        pr_satModeRefreshing = True

        Select Case pBottom
            Case -4
                Select Case pTop
                    Case 20
                        cbSatMode.SelectedIndex = pr_MENO_4_20
                    Case 32
                        cbSatMode.SelectedIndex = pr_MENO_4_32
                    Case 44
                        cbSatMode.SelectedIndex = pr_MENO_4_44
                    Case Else
                        cbSatMode.SelectedIndex = -1
                End Select
            Case 0
                Select Case pTop
                    Case 24
                        cbSatMode.SelectedIndex = pr_0_24
                    Case 36
                        cbSatMode.SelectedIndex = pr_0_36
                    Case 48
                        cbSatMode.SelectedIndex = pr_0_48
                    Case Else
                        cbSatMode.SelectedIndex = -1
                End Select
            Case 2
                Select Case pTop
                    Case 26
                        cbSatMode.SelectedIndex = pr_2_26
                    Case 38
                        cbSatMode.SelectedIndex = pr_2_38
                    Case Else
                        cbSatMode.SelectedIndex = -1
                End Select
            Case 4
                Select Case pTop
                    Case 28
                        cbSatMode.SelectedIndex = pr_4_28
                    Case 40
                        cbSatMode.SelectedIndex = pr_4_40
                    Case Else
                        cbSatMode.SelectedIndex = -1
                End Select
            Case Else
                cbSatMode.SelectedIndex = -1
        End Select

        pr_satModeRefreshing = False
    End Sub

    ''' <summary>
    ''' Reverse of prs_setSatMode. A change made by the user needs VerifyPassword to succeed, then
    ''' the index is turned into a bottom/top pair, e.g. pr_4_40 gives 4 and 40. Any index not
    ''' listed, including -1, falls back to 2 and 26.
    ''' </summary>
    Private Sub cbSatMode_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbSatMode.SelectedIndexChanged
        Dim cSatBottom As Decimal
        Dim cSatTop As Decimal

        If pr_satModeRefreshing Then Return

        If VerifyPassword(False, False) = False Then
            Return
        End If

        Select Case cbSatMode.SelectedIndex
            Case pr_MENO_4_20
                cSatBottom = -4
                cSatTop = 20
            Case pr_MENO_4_32
                cSatBottom = -4
                cSatTop = 32
            Case pr_MENO_4_44
                cSatBottom = -4
                cSatTop = 44
            Case pr_0_24
                cSatBottom = 0
                cSatTop = 24
            Case pr_0_36
                cSatBottom = 0
                cSatTop = 36
            Case pr_0_48
                cSatBottom = 0
                cSatTop = 48
            Case pr_2_26
                cSatBottom = 2
                cSatTop = 26
            Case pr_2_38
                cSatBottom = 2
                cSatTop = 38
            Case pr_4_28
                cSatBottom = 4
                cSatTop = 28
            Case pr_4_40
                cSatBottom = 4
                cSatTop = 40
            Case Else
                cSatBottom = 2
                cSatTop = 26
        End Select

        ' Both parameters are stored before SET&SMD is written, so the single command carries the
        ' new bottom and top together. When the device is closed, nothing is sent, but the combo
        ' keeps the new selection.
        If pr_daqDevice.IsOpened Then
            pr_daqDevice.SetParameter("SATURATIONBOTTOMTEMPERATURE", cSatBottom, True)
            pr_daqDevice.SetParameter("SATURATIONTOPTEMPERATURE", cSatTop, True)
            pr_daqDevice.Write("SET&SMD")
        End If

    End Sub

    ''' <summary>
    ''' Shows the stored ISO key text as a plain information message with no alert, no Yes/No and no
    ''' follow-up action. In VB, comparing with "" treats Nothing as empty, so the dialog opens only
    ''' when the text is non-empty.
    ''' </summary>
    Private Sub pbISOKey_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles pbISOKey.Click
        If pr_isokeydata > "" Then
            daqAlertMessage.AlertEnabled = False
            daqAlertMessage.YesNo = False
            daqAlertMessage.OnlyWait = False
            daqAlertMessage.Message = pr_isokeydata
            daqAlertMessage.Action = ""
            prs_showDialog(daqAlertMessage)
        End If
    End Sub

    ''' <summary>
    ''' At this first step no license id has been created yet, so, unlike the later cancel handlers,
    ''' no license status is changed.
    ''' </summary>
    Private Sub daqWTC_CheckISOKey_OnCancel() Handles daqWTC_CheckISOKey.OnCancel
        pr_calibrationWizardStep = CalibrationWizardStep.NoCalibration
        prs_hideDialog(daqWTC_CheckISOKey)
    End Sub

    ''' <summary>
    ''' pRegisteredKey does not change the outcome, because both branches make the same
    ''' ChangeLicense call with the device serial and the pr_dataTempCal* data. A returned id of 0
    ''' is treated as failure: a CERTCALERROR alert is shown and the wizard stops without changing
    ''' pr_calibrationWizardStep.
    ''' </summary>
    Private Sub daqWTC_CheckISOKey_OnNext(ByVal pRegisteredKey As Boolean) Handles daqWTC_CheckISOKey.OnNext

        If pRegisteredKey = True Then
            pr_tempLicenseId = RabInfo.ChangeLicense(pr_dataTempCalFile, "certcal", pr_daqDevice.GetParameter("SERIAL", False),
                                                     pr_dataTempCalSource, pr_dataTempCalUpdate, pr_dataTempCalAttached)
            prs_hideDialog(daqWTC_CheckISOKey)

            If pr_tempLicenseId = 0 Then
                daqAlertMessage.AlertEnabled = True
                daqAlertMessage.YesNo = False
                daqAlertMessage.OnlyWait = False
                daqAlertMessage.Message = "Warning! Check if the ISOKey is writable and retry."
                daqAlertMessage.Action = "CERTCALERROR"
                prs_showDialog(daqAlertMessage)
                Return
            End If
        Else
            pr_tempLicenseId = RabInfo.ChangeLicense(pr_dataTempCalFile, "certcal", pr_daqDevice.GetParameter("SERIAL", False),
                                                     pr_dataTempCalSource, pr_dataTempCalUpdate, pr_dataTempCalAttached)
            prs_hideDialog(daqWTC_CheckISOKey)

            If pr_tempLicenseId = 0 Then
                daqAlertMessage.AlertEnabled = True
                daqAlertMessage.YesNo = False
                daqAlertMessage.OnlyWait = False
                daqAlertMessage.Message = "Warning! Check if the ISOKey is writable and retry."
                daqAlertMessage.Action = "CERTCALERROR"
                prs_showDialog(daqAlertMessage)
                Return
            End If
        End If

        ' Clearing before showing stops inputs from an earlier run from reappearing; the step is
        ' recorded only after the dialog is up.
        daqWTC_CheckTermometer.Clear()
        prs_showDialog(daqWTC_CheckTermometer)
        pr_calibrationWizardStep = CalibrationWizardStep.CheckingTermometer
    End Sub

    ''' <summary>
    ''' Marks the license created at the ISO key step as cancelled, using the id kept in
    ''' pr_tempLicenseId.
    ''' </summary>
    Private Sub daqWTC_CheckTermometer_OnCancel() Handles daqWTC_CheckTermometer.OnCancel
        pr_calibrationWizardStep = CalibrationWizardStep.NoCalibration
        prs_hideDialog(daqWTC_CheckTermometer)
        RabInfo.ChangeLicenseStatus(pr_tempLicenseId, "Annullato")
    End Sub

    ''' <summary>
    ''' The thermometer flags passed in are not used here. The data dialog is prefilled with the
    ''' last customer and address, the admin user's name and surname as technician, and an empty
    ''' room temperature.
    ''' </summary>
    Private Sub daqWTC_CheckTermometer_OnNext(ByVal pTermometerKey As Boolean, ByVal pTermometerEnabled As Boolean) Handles daqWTC_CheckTermometer.OnNext
        prs_hideDialog(daqWTC_CheckTermometer)

        daqWTC_InsDati.Clear()
        pr_dataTempCalTechnician = pr_adminUser.UserName & " " & pr_adminUser.UserSurname
        daqWTC_InsDati.SetData(pr_dataTempCalCustomer, pr_dataTempCalAddress, pr_dataTempCalTechnician, "")
        prs_showDialog(daqWTC_InsDati)
        pr_calibrationWizardStep = CalibrationWizardStep.InsertCustomerData
    End Sub

    Private Sub daqWTC_InsDati_OnCancel() Handles daqWTC_InsDati.OnCancel
        pr_calibrationWizardStep = CalibrationWizardStep.NoCalibration
        prs_hideDialog(daqWTC_InsDati)
        RabInfo.ChangeLicenseStatus(pr_tempLicenseId, "Annullato")
    End Sub

    ''' <summary>
    ''' Stores the entered data, converting the room temperature text to Decimal with
    ''' daFunctions.GetCDec.
    ''' </summary>
    Private Sub daqWTC_InsDati_OnConfigure(ByVal pCustomer As String, ByVal pAddress As String, ByVal pTechnician As String, ByVal pRoomTemperature As String) Handles daqWTC_InsDati.OnConfigure

        Dim lDaoFunctions As New daFunctions()

        pr_dataTempCalCustomer = pCustomer
        pr_dataTempCalAddress = pAddress
        pr_dataTempCalTechnician = pTechnician
        pr_dataTempCalRoomTemperature = lDaoFunctions.GetCDec(pRoomTemperature)

        ' Resets every primary point flag and sets every counter to -1, so a new run starts with
        ' no calibration points recorded.
        pr_primaryFirstPointSet = False
        pr_primarySecondPointSet = False
        pr_primaryFirstPointCounter = -1
        pr_primarySecondPointCounter = -1
        pr_primaryJoinPointCounter = -1
        pr_primaryMeasureJoinPointCounter = -1
        pr_primaryCertificationToSet = False
        pr_primaryMeasureJoinPointSet = False


        Dim deviceModel As String = pr_daqDevice.GetParameter("DEVICEMODEL", False)
        daqPopUpTemperatureCalibration.DeviceName = deviceModel
        daqPopUpTemperatureCalibration.AutomaticCalibration = True
        daqPopUpTemperatureCalibration.SharedCalibration = pr_primaryshared
        ' Super-user mode in the popup follows whether rbTemperatureCalibration is visible.
        daqPopUpTemperatureCalibration.SuperUser = rbTemperatureCalibration.Visible


        ' The working temperature is set to 0 and sent with SET&TMP before the popup is reset and
        ' started. After that the data dialog is hidden, the window is fitted to the device model,
        ' and the step is set before the popup is shown.
        pr_daqDevice.SetParameter("WORKINGTEMPERATURE", 0, True)
        pr_daqDevice.Write("SET&TMP")
        daqPopUpTemperatureCalibration.Reset()
        daqPopUpTemperatureCalibration.StartCalibration()

        prs_hideDialog(daqWTC_InsDati)
        SetTempCalibrationWindow(deviceModel)
        pr_calibrationWizardStep = CalibrationWizardStep.RunCalibration
        prs_showDialog(daqPopUpTemperatureCalibration)
    End Sub

    ''' <summary>
    ''' Same cancel pattern as the other wizard dialogs: ends the wizard and marks the license
    ''' "Annullato".
    ''' </summary>
    Private Sub daqWTC_CheckService_OnCancel() Handles daqWTC_CheckService.OnCancel
        pr_calibrationWizardStep = CalibrationWizardStep.NoCalibration
        prs_hideDialog(daqWTC_CheckService)
        RabInfo.ChangeLicenseStatus(pr_tempLicenseId, "Annullato")
    End Sub

    Private Sub daqWTC_CheckService_OnCheckService() Handles daqWTC_CheckService.OnCheckService
        prs_startCheckService()
    End Sub

    ''' <summary>
    ''' pr_tempCertificationCompleteStep is 0 while the completion dialog is set to its "Saving
    ''' certification" state, and becomes 1 only after the dialog is shown. pr_dataTempCalUpdate
    ''' must hold at least one element, because its first element is converted with CInt.
    ''' </summary>
    Private Sub daqWTC_CheckService_OnNext() Handles daqWTC_CheckService.OnNext
        pr_tempCertificationCompleteStep = 0

        prs_hideDialog(daqWTC_CheckService)

        daqWTC_Complete.SetCertification(pr_tempCertificationCompleteStep, False, False, False, False, False, False, CInt(pr_dataTempCalUpdate(0)), "", "Saving certification")
        prs_showDialog(daqWTC_Complete)
        pr_calibrationWizardStep = CalibrationWizardStep.CalibrationComplete

        pr_tempCertificationCompleteStep = 1
    End Sub

    ''' <summary>
    ''' Accepting the completion dialog only ends the wizard; it makes no license call.
    ''' </summary>
    Private Sub daqWTC_Complete_OnAccept() Handles daqWTC_Complete.OnAccept
        pr_calibrationWizardStep = CalibrationWizardStep.NoCalibration
        prs_hideDialog(daqWTC_Complete)
    End Sub

    ''' <summary>
    ''' An existing file at pCertPath is opened directly. Otherwise the certificate is exported by
    ''' number using the admin password, and the returned path is opened, or an error box is shown
    ''' if the path is empty. When both arguments are empty, nothing happens.
    ''' </summary>
    Private Sub daqWTC_Complete_OnPDFCertification(ByVal pCertNumber As String, ByVal pCertPath As String) Handles daqWTC_Complete.OnPDFCertification

        Dim lCertification As String = ""

        If pCertPath > "" AndAlso IO.File.Exists(pCertPath) Then
            Process.Start(pCertPath)
        ElseIf pCertNumber > "" Then
            Dim cPathFile As String = mdiCheckstab.CertificationExport(pCertNumber, pr_adminUser.Password, lCertification)

            If cPathFile > "" Then
                Process.Start(cPathFile)
            Else
                MsgBox("Error generating the certification PDF.", MsgBoxStyle.Critical, "Error Message")
            End If
        End If

    End Sub

#Region "Temperature Calibration-Certification"
    ''' <summary>
    ''' Forwards the sharing choice from the thermometer dialog to prs_setPrimaryTermometerSharing.
    ''' </summary>
    Private Sub daqWTC_CheckTermometer_onSharedChange(ByVal pShared As Boolean) Handles daqWTC_CheckTermometer.onSharedChange
        prs_setPrimaryTermometerSharing(pShared)
    End Sub

    ''' <summary>
    ''' The device command flags are read before the open check. The speed is sent only when the
    ''' device is open and its protocol allows SET&amp;VLX for those flags. pSpeed / 10 is
    ''' floating-point division, e.g. 75 gives 7.5, and it is passed with bounds 0 to 10.
    ''' </summary>
    Private Sub daqPopUpTemperatureCalibration_OnSetSpeed(ByVal pSpeed As Integer) Handles daqPopUpTemperatureCalibration.OnSetSpeed
        Dim lDeviceCommandFlags() As Integer = pr_daqDevice.GetParameter("DEVICECOMMANDFLAGS", False)

        If pr_daqDevice.IsOpened Then
            If pr_daqDevice.GetProtocol.IsTxCmdEnabled("SET&VLX", lDeviceCommandFlags) Then
                prf_sendInt16Parameter("BATHSPEED", pSpeed / 10, "SET&VLX", 0, 10, "0 to 10 %*10", rlParameters)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Adapter that drops pValue and calls the parameterless point-join handler.
    ''' </summary>
    Private Sub daqPopUpTemperatureCalibration_PointJoined(ByVal pValue As String) Handles daqPopUpTemperatureCalibration.OnPointJoin
        daqPopUpTemperatureCalibration_OnPointJoin()
    End Sub

    ''' <summary>
    ''' Adapter that drops pValue and calls the parameterless measure-point-join handler.
    ''' </summary>
    Private Sub daqPopUpTemperatureCalibration_MeasurePointJoined(ByVal pValue As String) Handles daqPopUpTemperatureCalibration.OnMeasurePointJoin
        daqPopUpTemperatureCalibration_OnMeasurePointJoin()
    End Sub
#End Region

#End Region

    ''' <summary>
    ''' Delegate signatures for callbacks and events raised by the panel; the shown code defines
    ''' them but does not invoke them.
    ''' </summary>
    Public Delegate Sub MsgServiceCallback(ByVal pAvailable As Boolean)
    Public Delegate Sub OnDeviceMoveEventHandler(ByVal pDeviceName As String, ByVal pTop As Decimal, ByVal pLeft As Decimal)
    Public Delegate Sub OnEmailEventHandler(ByRef pSourcePanel As Object, ByVal pSubject As String, ByVal pBody As String, ByVal pAttachFiles() As String, ByVal pFromEmail As String, ByVal pFromDisplay As String, ByVal pToEmail As String, ByVal pToDisplay As String, ByVal pSmtpServer As String, ByVal pSmtpLogin As String, ByVal pSmtpPwd As String, ByVal pSmtpPort As String, ByVal pSmtpSSL As Boolean, ByVal pNotify As Boolean)
    Public Delegate Sub OnOFFEventHandler(ByVal pDeviceIp As String)
    Public Delegate Sub OnONEventHandler(ByVal pDeviceIp As String, ByVal pDeviceSerial As String, ByVal pDeviceModel As String, ByVal pDeviceTitle As String, ByVal pDeviceData As daDeviceData)
    Public Delegate Sub OnShowedEventHandler(ByRef pPanel As RfPanel, ByVal pIp As String, ByVal pMAC As String, ByVal pName As String, ByVal pTrace As Integer)
    Public Delegate Sub OnTestDataEventHandler(ByVal pDeviceIp As String, ByVal pDataType As String, ByVal pData As Object)

    Private Enum PanelType
        NormalPanel = 0
        GraphicPanel = 1
        ParametersPanel = 2
        SettingsPanel = 3
    End Enum

    ''' <summary>
    ''' Callback signatures: one for a command event with two data strings, and one for passing a
    ''' response text.
    ''' </summary>
    Public Delegate Sub RunEventCommandCallback(ByVal pCommEvent As String, ByVal pData1 As String, ByVal pData2 As String)
    Public Delegate Sub SetResponseCallback(ByVal text As String)

End Class
