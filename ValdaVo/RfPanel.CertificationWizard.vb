' Runs the temperature certification flow of this form, which combines the ISO Key license data,
' the primary thermometer service and the data acquisition device. A direct start goes through
' prs_temperatureCertificationClicked, which gathers license and primary thermometer data, checks
' the password and the device, and then opens the calibration and text popups. The step-based
' wizard is armed by prs_temperatureCertificationWizard and advanced by prs_runCalibrationWizard,
' which refreshes the page for the current pr_calibrationWizardStep. The shared pr_dataTempCal*
' fields are filled through ByRef license calls and read again in later steps, as are
' pr_primaryCertificationFile, pr_primaryCertificationMessage and pr_primaryManual. Service
' availability is checked on a worker thread while an icon animates, and the saturation range list
' is rebuilt on demand.
Imports Telerik.WinControls.UI
Imports Telerik.WinControls.Enumerations
Imports System.ServiceModel
Imports DA.Services.Interfaces
Imports DA.Services


Partial Public Class RfPanel
    Inherits Telerik.WinControls.UI.RadForm

#Region "Variables"

    'Temperature certification calibration variables

    'Temperature certification primary certification variables

    'Temperature certification data

#End Region

    ''' <summary>
    ''' Starts a certification only after several gates pass in order: automatic calibration
    ''' support, the password, the primary thermometer data, an open device and an enabled
    ''' SET&amp;C1V command. Any failed gate returns without a message, except the license-change
    ''' failure.
    ''' </summary>
    Private Sub prs_temperatureCertificationClicked()

        ' These fields are cleared because prf_isAutomaticCalibration fills them ByRef. Later,
        ' pr_dataTempCalUpdate(2) is indexed and all of them are passed on to
        ' RabInfo.ChangeLicense.
        pr_dataTempCalSource = Nothing
        pr_dataTempCalUpdate = Nothing
        pr_dataTempCalFile = ""
        pr_dataTempCalDrive = ""
        pr_dataTempCalAttached = Nothing
        pr_lastManualValueTime = Now()


        '1)verifico se l'apparecchio supporta la procedura automatica
        '2)Se l'apparecchio supporta automaticamente la procedura determino se calibrare il certificato o rigenerarlo
        'Ricavo informazione per sapere se il dispositivo supporta la calibrazione automatica
        Dim currentDeviceISAUTOMATIC As Boolean
        Dim currentDeviceISSHARED As Boolean = False
        ' The function returns the automatic-calibration flag. Through its ByRef parameters it
        ' also returns the shared and automatic device flags and the ISO Key arrays used below.
        Dim _automaticCalibrationEnabled As Boolean = prf_isAutomaticCalibration(currentDeviceISSHARED, pr_dataTempCalSource, pr_dataTempCalUpdate, pr_dataTempCalFile, pr_dataTempCalDrive, pr_dataTempCalAttached, currentDeviceISAUTOMATIC, True)

        ' With automatic calibration disabled, the method ends here with no dialog. Otherwise a
        ' failed VerifyPassword(True, False) also ends it.
        If _automaticCalibrationEnabled = True Then
            If Not VerifyPassword(True, False) Then
                Exit Sub
            End If
        Else
            Exit Sub
        End If

        pr_primaryCertificationMessage = ""
        pr_primaryCertificationFile = ""
        ' When the device is automatic, the primary certificate PDF and message come from the
        ' Temp70 service. Otherwise they come from the temp70 license module, and pr_primaryManual
        ' records which source was used.
        If currentDeviceISAUTOMATIC = True Then
            pr_primaryCertificationFile = mdiCheckstab.Temp70Service.CertificationPDF
            pr_primaryCertificationMessage = mdiCheckstab.Temp70Service.CertificationMessage
            pr_primaryManual = False
        Else
            Dim temp_success As Boolean
            Dim temp_update() As String = Nothing
            Dim temp_source() As String = Nothing
            Dim temp_file As String = Nothing
            Dim temp_drive As String = Nothing
            Dim temp_attached() As String = Nothing
            Dim temp_pathRequired As Boolean = False
            Dim temp_updateFile As String = Nothing
            Dim tempCounter As Short = 0

            Try

                ' Any exception from the module query counts as the module not being enabled.
                temp_success = RabInfo.IsModuleEnabled("temp70", tempCounter, "", temp_update, temp_source, temp_file, temp_drive, temp_attached, temp_pathRequired, temp_updateFile)

            Catch ex As Exception
                temp_success = False
            End Try

            ' A failed password stops the start only when the temp70 module is also unavailable.
            ' For example, a wrong password with temp_success True still continues to the device
            ' checks.
            If VerifyPassword(True, True) = False Then
                If temp_success = False Then
                    Exit Sub
                End If
            End If

            If temp_success = True Then
                ' The length checks keep the indexing in range. The message is element 9 of the
                ' source array, and the file is element 0 of the attached array, read only when
                ' that array has at least two entries.
                If temp_source IsNot Nothing AndAlso temp_source.Length > 9 Then
                    pr_primaryCertificationMessage = temp_source(9)
                End If
                If temp_attached IsNot Nothing AndAlso temp_attached.Length > 1 Then
                    pr_primaryCertificationFile = temp_attached(0)
                End If

            End If
            pr_primaryManual = True
        End If

        Dim currentDeviceModel As String

        ' The device must be open and must accept SET&C1V under its current command flags, or
        ' nothing is started.
        If pr_daqDevice.IsOpened = False Then
            Exit Sub
        End If

        Dim cmndFlags() As Integer = pr_daqDevice.GetParameter("DEVICECOMMANDFLAGS", False)
        If pr_daqDevice.GetProtocol.IsTxCmdEnabled("SET&C1V", cmndFlags) = False Then
            Exit Sub
        End If

        'inizializzazione parametri
        pr_primaryFirstPointSet = False
        ' Point flags and counters go back to False and -1 before every run, so no point state
        ' carries over from an earlier certification.
        pr_primarySecondPointSet = False
        pr_primaryFirstPointCounter = -1
        pr_primarySecondPointCounter = -1
        pr_primaryJoinPointCounter = -1
        pr_primaryMeasureJoinPointCounter = -1
        pr_primaryCertificationToSet = False
        pr_primaryMeasureJoinPointSet = False

        currentDeviceModel = pr_daqDevice.GetParameter("DEVICEMODEL", False)
        daqPopUpTemperatureCalibration.DeviceName = currentDeviceModel

        daqPopUpTemperatureCalibration.AutomaticCalibration = _automaticCalibrationEnabled  'verifica se il dispositivo dispone della funzione automatica
        daqPopUpTemperatureCalibration.SharedCalibration = currentDeviceISSHARED            'verifica se il termometro primario è condiviso

        If daqPopUpTemperatureCalibration.AutomaticCalibration = True Then
            ' The popup's SuperUser mode follows whether the rbTemperatureCalibration button is
            ' currently visible.
            daqPopUpTemperatureCalibration.SuperUser = Me.rbTemperatureCalibration.Visible

            ' pr_dataTempCalUpdate must hold at least three entries here. The "nuovo" case only
            ' asks for a reservation with Action CERTCALNEW and returns, so the device reset and
            ' the popups below are not reached on that path.
            If pr_dataTempCalUpdate(2) = "nuovo" Then
                'gestione caso di generazione e salvataggio di un nuovo certificato su Iso Key, la verifica che il cliente abbia inserito tutti i dati non viene eseguita
                daqAlertMessage.AlertEnabled = False
                daqAlertMessage.YesNo = True
                daqAlertMessage.OnlyWait = False
                daqAlertMessage.Message = "Do you want to go ahead and reserve a certificate for this device ?"
                daqAlertMessage.Action = "CERTCALNEW"
                prs_showDialog(daqAlertMessage)
                Exit Sub
            Else
                'gestione caso di certificazione dell'apparecchio
                daqAlertMessage.AlertEnabled = True
                daqAlertMessage.YesNo = False
                daqAlertMessage.OnlyWait = True
                daqAlertMessage.Message = "Checking certification license."
                daqAlertMessage.Action = ""
                prs_showDialog(daqAlertMessage)
                ' RabInfo.ChangeLicense receives the cached ISO Key data and the device serial. A
                ' returned id of 0 is treated as failure: it replaces the wait dialog with the
                ' writable-key warning and stops. Any other id hides the wait dialog and
                ' continues.
                pr_tempLicenseId = RabInfo.ChangeLicense(pr_dataTempCalFile, "certcal", pr_daqDevice.GetParameter("SERIAL", False), pr_dataTempCalSource, pr_dataTempCalUpdate, pr_dataTempCalAttached)
                If pr_tempLicenseId = 0 Then
                    daqAlertMessage.AlertEnabled = True
                    daqAlertMessage.YesNo = False
                    daqAlertMessage.OnlyWait = False
                    daqAlertMessage.Message = "Warning! Check if the ISOKey is writable and retry."
                    daqAlertMessage.Action = "CERTCALERROR"
                    prs_showDialog(daqAlertMessage)
                    Exit Sub
                End If
                prs_hideDialog(daqAlertMessage)
            End If
        Else
            daqPopUpTemperatureCalibration.SuperUser = False
        End If
        ' The working temperature is set to 0 and sent with SET&TMP before the calibration popup
        ' is reset and started.
        pr_daqDevice.SetParameter("WORKINGTEMPERATURE", 0, True)
        pr_daqDevice.Write("SET&TMP")
        daqPopUpTemperatureCalibration.Reset()
        daqPopUpTemperatureCalibration.StartCalibration()
        SetTempCalibrationWindow(currentDeviceModel)

        If daqPopUpTemperatureCalibration.AutomaticCalibration = True Then
            ' The technician is stored as the admin user's name and surname joined by one space.
            pr_dataTempCalTechnician = pr_adminUser.UserName & " " & pr_adminUser.UserSurname
            If pr_primaryManual = True Then
                ' The > "" comparison is true for any non-empty path. In manual mode with a
                ' certificate file, or in service mode, the customer is asked next. In manual mode
                ' with no file, the primary certification message is asked for first.
                If pr_primaryCertificationFile > "" Then
                    daqPopUpText.Value = ""
                    daqPopUpText.Action = "tempcalcliente"
                    daqPopUpText.Title = "Insert the customer"
                    prs_showDialog(daqPopUpText)
                Else
                    daqPopUpText.Action = "tempprimarymessage"
                    daqPopUpText.Value = ""
                    daqPopUpText.Title = "Primary certification message"
                    prs_showDialog(daqPopUpText)
                End If
            Else
                daqPopUpText.Action = "tempcalcliente"
                daqPopUpText.Value = ""
                daqPopUpText.Title = "Insert the customer"

                prs_showDialog(daqPopUpText)
            End If


        Else
            prs_showDialog(daqPopUpTemperatureCalibration)
        End If

    End Sub

    ''' <summary>
    ''' Returns True only if a session to the Temp70 service opens and the service reports a
    ''' connected device. poutShared is then read from the same service, and it stays False in every
    ''' other case, including any exception.
    ''' </summary>
    Private Function prf_isPrimaryTermometerConnected(ByRef poutShared As Boolean) As Boolean
        Dim serviceurl As String = System.IO.Path.Combine(System.IO.Path.GetDirectoryName(Application.CommonAppDataPath), "tempservice.txt")
        Dim serviceserver As String = ""
        'Read serviceclient string
        If IO.File.Exists(serviceurl) = True Then
            serviceserver = IO.File.ReadAllText(serviceurl)
            serviceserver = serviceserver.Trim
        End If

        If serviceserver > "" Then
            serviceserver = "net.tcp://" & serviceserver & "/daTemp70Service"
        Else
            serviceserver = "net.tcp://localhost:8268/daTemp70Service"
        End If

        poutShared = False
        ' The function name is used as the return variable, so both outputs start as False before
        ' any service call.
        prf_isPrimaryTermometerConnected = False

        Dim pr_temp70 As DA.Services.daTemp70Client
        Try
            pr_temp70 = New DA.Services.daTemp70Client("", serviceserver)
            If pr_temp70.StartSession() = True Then
                prf_isPrimaryTermometerConnected = True
            End If
        Catch ex As Exception
            pr_temp70 = Nothing
            prf_isPrimaryTermometerConnected = False
        End Try


        If prf_isPrimaryTermometerConnected = True Then

            Dim outPortName As String

            Try
                ' The outPortName variable given to IsDeviceConnected is then passed to
                ' IsDeviceShared, so the sharing query refers to that same port.
                prf_isPrimaryTermometerConnected = pr_temp70.IsDeviceConnected(outPortName)
                If prf_isPrimaryTermometerConnected = True Then
                    poutShared = pr_temp70.IsDeviceShared(outPortName)
                End If

            Catch ex As Exception
                prf_isPrimaryTermometerConnected = False
            End Try

            ' The session is ended even if the query above failed. Any exception here is
            ' absorbed by the empty Catch.
            Try
                pr_temp70.EndSession()
            Catch ex As Exception
            End Try

            pr_temp70 = Nothing
        End If

    End Function


    ''' <summary>
    ''' Applies the pShared setting to the primary thermometer through the Temp70 service, using the
    ''' same endpoint rules as prf_isPrimaryTermometerConnected. It works only when a session opens
    ''' and a device is connected, and it ends silently on any failure.
    ''' </summary>
    Private Sub prs_setPrimaryTermometerSharing(ByVal pShared As Boolean)


        Dim serviceurl As String = System.IO.Path.Combine(System.IO.Path.GetDirectoryName(Application.CommonAppDataPath), "tempservice.txt")
        Dim serviceserver As String = ""
        'Read serviceclient string
        If IO.File.Exists(serviceurl) = True Then
            serviceserver = IO.File.ReadAllText(serviceurl)
            serviceserver = serviceserver.Trim
        End If

        If serviceserver > "" Then
            serviceserver = "net.tcp://" & serviceserver & "/daTemp70Service"
        Else
            serviceserver = "net.tcp://localhost:8268/daTemp70Service"
        End If

        Dim pr_temp70 As DA.Services.daTemp70Client
        ' _cantemp70 allows each later service call only if the previous one succeeded.
        Dim _cantemp70 As Boolean = False

        Try
            pr_temp70 = New DA.Services.daTemp70Client("", serviceserver)
            If pr_temp70.StartSession() = True Then
                _cantemp70 = True
            End If
        Catch ex As Exception
            pr_temp70 = Nothing
            _cantemp70 = False
        End Try

        If _cantemp70 = True Then

            Dim outPortName As String

            Try
                _cantemp70 = pr_temp70.IsDeviceConnected(outPortName)

                If _cantemp70 = True Then
                    ' The sharing change is sent only after IsDeviceConnected succeeds, using the
                    ' port variable passed to that call.
                    pr_temp70.SetDeviceSharing(pShared, outPortName)
                End If

            Catch ex As Exception
                _cantemp70 = False
            End Try

            Try
                pr_temp70.EndSession()
            Catch ex As Exception
            End Try

            pr_temp70 = Nothing
        End If

    End Sub

    ''' <summary>
    ''' Refreshes the wizard page for the current step. InsertCustomerData, RunCalibration and
    ''' unknown steps do nothing here. CalibrationComplete dispatches on
    ''' pr_tempCertificationCompleteStep.
    ''' </summary>
    Private Sub prs_runCalibrationWizard()

        Select Case pr_calibrationWizardStep
            Case CalibrationWizardStep.CheckingIsoKey
                Dim errorMessage As String = ""
                Dim isomessage As String = ""
                ' The device serial is passed to the certcal module query, which fills the shared
                ' pr_dataTempCal* fields and outputs pathRequired and updatefile.
                Dim serial As String = pr_daqDevice.GetParameter("SERIAL", False)
                Dim licenseRight As Short = 0
                Dim pathRequired As Boolean
                Dim updatefile As String
                Dim listofcustomer() As String

                'se è disponibile la certificazione in firmware allora il dispositivo è certificato
                If RabInfo.IsModuleEnabled("certcal", licenseRight, serial, pr_dataTempCalUpdate, pr_dataTempCalSource, pr_dataTempCalFile, pr_dataTempCalDrive, pr_dataTempCalAttached, pathRequired, updatefile) = True Then
                    'mostro info del certificato

                    isomessage = "ID " & pr_dataTempCalUpdate(0) & vbNewLine & pr_dataTempCalUpdate(1).Substring(0, 6) & pr_dataTempCalUpdate(1).Substring(8, 2)
                    ' The ID text reads update field 1 as its first six characters plus characters
                    ' 8 and 9. For example, "ABCDEFGHIJ" shows as "ABCDEFIJ", so the field needs
                    ' at least ten characters. For a "usato" certificate, hex field 3 is added in
                    ' decimal, so "1A" shows as 26.
                    If pr_dataTempCalUpdate(2) = "usato" Then
                        errorMessage = prf_getCertDataInfo(pr_dataTempCalUpdate(0), pr_dataTempCalDrive & updatefile, listofcustomer)
                        isomessage &= vbNewLine & Convert.ToInt32(pr_dataTempCalUpdate(3), 16)
                        daqWTC_CheckISOKey.SetISOKey(True, True, isomessage, errorMessage, True)
                        ' Customer and address are copied only when prf_getCertDataInfo returned a
                        ' non-empty message and the list has at least four entries. They are taken
                        ' from entries 2 and 3.
                        If errorMessage > "" AndAlso listofcustomer IsNot Nothing AndAlso listofcustomer.Length >= 4 Then
                            pr_dataTempCalCustomer = listofcustomer(2)
                            pr_dataTempCalAddress = listofcustomer(3)
                        End If
                    Else
                        ' Any status other than "usato" offers to reserve a certificate, and the
                        ' key is marked present but not in use.
                        errorMessage = "Do you want to go ahead and reserve a certificate for this device ?"
                        daqWTC_CheckISOKey.SetISOKey(True, False, isomessage, errorMessage, False)
                    End If


                ElseIf pathRequired = True Then
                    'mostro info del certificato
                    isomessage = "ID " & pr_dataTempCalUpdate(0) & vbNewLine & pr_dataTempCalUpdate(1).Substring(0, 6) & pr_dataTempCalUpdate(1).Substring(8, 2) & vbNewLine & Convert.ToInt32(pr_dataTempCalUpdate(3), 16)
                    ' When the module is not enabled but a path is required, the certificate data
                    ' is still shown from update file details, with the key marked present.
                    errorMessage = prf_getCertDataInfo(pr_dataTempCalUpdate(0), pr_dataTempCalDrive & updatefile, listofcustomer)
                    daqWTC_CheckISOKey.SetISOKey(True, True, isomessage, errorMessage, False)
                Else
                    'mostro info Iso KEY non inserita o problema lettura
                    errorMessage = "Please, insert the ISO Key!"
                    ' Neither case applies, so the key is reported as missing or unreadable.
                    daqWTC_CheckISOKey.SetISOKey(False, False, isomessage, errorMessage, False)
                End If

                ' Clearing the primary certificate data here lets the CheckingTermometer step fill
                ' it fresh from either the service or the license.
                pr_primaryCertificationFile = ""
                pr_primaryCertificationMessage = ""

                pr_lastManualValueTime = Now()

            Case CalibrationWizardStep.CheckingTermometer

                Dim currentvalue As TemperaturePoint
                Dim isprimarydeviceon As Boolean
                Dim isauthorized As Boolean = False
                Dim templicense As Boolean
                Dim temp70Enabled As Boolean
                Dim temp70currentvalue As Decimal
                Dim temp70stable As Boolean

                ' Also sets pr_primaryshared, which comes from the thermometer service's sharing
                ' state.
                isprimarydeviceon = prf_isPrimaryTermometerConnected(pr_primaryshared)

                If isprimarydeviceon = True Then

                    If VerifyPassword(True, True) Then
                        isauthorized = True
                    Else
                        isauthorized = False
                    End If

                    templicense = True
                    temp70Enabled = True

                    ' With the service connected, the license counts as present and the
                    ' certificate data comes from Temp70Service. Only the authorization depends on
                    ' the password.
                    pr_primaryCertificationFile = mdiCheckstab.Temp70Service.CertificationPDF
                    pr_primaryCertificationMessage = mdiCheckstab.Temp70Service.CertificationMessage
                    pr_primaryManual = False

                    Dim errormessage As String = ""
                    currentvalue = prf_getPrimaryTemperature(errormessage)
                    ' A reading is used only if it exists, has no error message, and is valid and
                    ' readable. In any other case, and also when the thermometer is off, 8888 is
                    ' passed on as the value and it is flagged as not stable.
                    If currentvalue IsNot Nothing AndAlso errormessage = "" AndAlso currentvalue.ValidSample = True AndAlso currentvalue.UnreadableSample = False Then
                        temp70currentvalue = currentvalue.Temperature
                        temp70stable = currentvalue.StableSample
                    Else
                        temp70currentvalue = 8888
                        temp70stable = False

                    End If

                Else
                    temp70currentvalue = 8888
                    temp70stable = False


                    Dim tempLicenseRight As Short = 0
                    Dim clearpre_update() As String = Nothing
                    Dim clearpre_source() As String = Nothing
                    Dim clearpre_file As String = Nothing
                    Dim clearpre_drive As String = Nothing
                    Dim clearpre_attached() As String = Nothing
                    Dim clearpre_pathRequired As Boolean = False
                    Dim clearpre_updateFile As String = Nothing
                    Try
                        ' Any exception from the module query counts as the temp70 module not
                        ' being enabled.
                        temp70Enabled = RabInfo.IsModuleEnabled("temp70", tempLicenseRight, "", clearpre_update, clearpre_source, clearpre_file, clearpre_drive, clearpre_attached, clearpre_pathRequired, clearpre_updateFile)
                    Catch ex As Exception
                        temp70Enabled = False
                    End Try

                    templicense = False
                    ' Without the service there are three outcomes. A good password gives
                    ' authorized with a license. A failed password with the temp70 module enabled
                    ' gives a license but no authorization. Both failing gives neither.
                    If VerifyPassword(True, True) = True Then
                        isauthorized = True
                        templicense = True
                    Else
                        If temp70Enabled = True Then
                            isauthorized = False
                            templicense = True
                        Else
                            isauthorized = False
                        End If
                    End If

                    ' The manual-mode certificate data is read with the same index guards used in
                    ' prs_temperatureCertificationClicked.
                    If temp70Enabled = True Then
                        If clearpre_source IsNot Nothing AndAlso clearpre_source.Length > 9 Then
                            pr_primaryCertificationMessage = clearpre_source(9)
                        End If
                        If clearpre_attached IsNot Nothing AndAlso clearpre_attached.Length > 1 Then
                            pr_primaryCertificationFile = clearpre_attached(0)
                        End If

                    End If
                    pr_primaryManual = True

                End If

                ' The thermometer page gets the module flag, the connection state, the reading,
                ' its stability, the license and the authorization in one call.
                daqWTC_CheckTermometer.SetTermometer(temp70Enabled, isprimarydeviceon, temp70currentvalue, temp70stable, templicense, isauthorized)

            Case CalibrationWizardStep.InsertCustomerData


            Case CalibrationWizardStep.RunCalibration

            Case CalibrationWizardStep.CalibrationComplete
                ' Completion sub-steps 1, 3, 4 and 5 each call their end routine. Values 2, 6, 7
                ' and any others do nothing on this pass.
                Select Case pr_tempCertificationCompleteStep
                    Case 1
                        prs_endTemperatureCertification_step1()
                    Case 2

                    Case 3
                        prs_endTemperatureCertification_step3()
                    Case 4
                        prs_endTemperatureCertification_step4()
                    Case 5
                        prs_endTemperatureCertification_step5()
                    Case 6

                    Case 7

                End Select

            Case Else

        End Select
    End Sub

    Private Sub prs_temperatureCertificationWizard()
        ' A new wizard starts only from NoCalibration, so pressing the button again mid-wizard has
        ' no effect.
        If pr_calibrationWizardStep <> CalibrationWizardStep.NoCalibration Then
            Exit Sub
        End If

        ' The saved and error flags from any earlier certification are reset, so the new run
        ' starts with no saved state and no error.
        pr_temperatureCalibrationKeySaved = False
        pr_temperatureCalibrationDBSaved = False
        pr_temperatureCertificationPointDBSavingError = False
        pr_temperatureCertificationPointKeySavingError = False
        pr_temperatureCertificationError = ""

        ' The ISO Key page is cleared and shown before the step is set. The next call to
        ' prs_runCalibrationWizard then runs the CheckingIsoKey branch against the freshly cleared
        ' license fields.
        daqWTC_CheckISOKey.Clear()
        prs_showDialog(daqWTC_CheckISOKey)
        pr_dataTempCalSource = Nothing
        pr_dataTempCalUpdate = Nothing
        pr_dataTempCalFile = ""
        pr_dataTempCalDrive = ""

        pr_calibrationWizardStep = CalibrationWizardStep.CheckingIsoKey

    End Sub

    Private Sub rbTemperatureCertification_Click(sender As Object, args As EventArgs) Handles rbTemperatureCertification.Click
        prs_temperatureCertificationWizard()
    End Sub

    Private Sub rcbISTCDissolution_ToggleStateChanged(sender As Object, args As StateChangedEventArgs) Handles rcbISTCDissolution.ToggleStateChanged
        ' Without a valid password, the new checkbox state is not sent to the device.
        If VerifyPassword(False, False) = False Then
            Exit Sub
        End If
        If pr_daqDevice.IsOpened = True Then
            pr_daqDevice.SetParameter("ISTCUPENABLED", rcbISTCDissolution.IsChecked, False)
            Dim tempModel As String = pr_daqDevice.GetParameter("DEVICEMODEL", False)
            ' ISERIESVER is compared as a version number, so "1.10" counts as greater than
            ' "1.8.1". Text that is not a version number is compared as text.
            If Not TeltaVan.Devices.Data.daDAQConfiguration.VersionAtLeast("1.8.1", pr_daqDevice.GetParameter("ISERIESVER", False)) Then
                ' The PAIST1 control command is sent only to devices whose ISERIESVER is below
                ' 1.8.1. Newer devices get only the ISTCUPENABLED parameter.
                prs_sendControlCommand(tempModel, "PAIST1", 0, 0)
            End If
        End If
    End Sub

    ''' <summary>
    ''' When called off the UI thread, this method re-invokes itself on the form's thread, and
    ''' exceptions from Invoke are swallowed. An alert is shown only if daqAlertMessage is not
    ''' already visible, so it never replaces an alert that is open.
    ''' </summary>
    Private Sub MsgService(ByVal pAvailable As Boolean)
        If Me.rlCommandStatus.InvokeRequired = True Then

            Dim d As New MsgServiceCallback(AddressOf MsgService)
            Try
                Me.Invoke(d, New Object() {pAvailable})
            Catch ex As Exception

            End Try

        Else

            If pAvailable = True Then
                If daqAlertMessage.Visible = False Then
                    daqAlertMessage.AlertEnabled = True
                    daqAlertMessage.YesNo = False
                    daqAlertMessage.OnlyWait = False
                    daqAlertMessage.Message = "Service is available."
                    daqAlertMessage.Action = "SRVON"
                    prs_showDialog(daqAlertMessage)
                End If
            Else
                If daqAlertMessage.Visible = False Then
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
    ''' Runs on the worker thread so that RabInfo.CheckService can block without freezing the UI.
    ''' The result is applied through Invoke. While the wizard is on CheckingService, the result
    ''' goes to the service page; otherwise it is shown with MsgService.
    ''' </summary>
    Protected Sub prs_threadCheckService()

        Dim serviceAvailable As Boolean = RabInfo.CheckService()
        Try
            Me.Invoke(New System.Windows.Forms.MethodInvoker(Sub()
                If serviceAvailable = True Then
                    ' -1 matches no case in prs_checkService, so once a result arrives that method
                    ' stops changing the icon.
                    pr_checkservice = -1
                    Me.rbCheckService.Image = My.Resources.SERVER_ON
                    If pr_calibrationWizardStep = CalibrationWizardStep.CheckingService Then
                        daqWTC_CheckService.SetServiceStatus(False, pr_checkservice, True)
                    Else
                        MsgService(True)
                    End If
                Else
                    pr_checkservice = -1
                    Me.rbCheckService.Image = My.Resources.SERVER_OFF
                    If pr_calibrationWizardStep = CalibrationWizardStep.CheckingService Then
                        daqWTC_CheckService.SetServiceStatus(False, pr_checkservice, False)
                    Else
                        MsgService(False)
                    End If
                End If
            End Sub))
        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' pr_checkservice starts at 1. The immediate prs_checkService call shows SERVER_OFF and moves
    ''' the counter to 2 before the worker thread starts.
    ''' </summary>
    Protected Sub prs_startCheckService()

        pr_checkservice = 1
        prs_checkService()
        pr_checkServiceThread = New System.Threading.Thread(AddressOf prs_threadCheckService)
        pr_checkServiceThread.Start()

    End Sub

    ''' <summary>
    ''' Each call advances the icon 1→2→3→4→5→1, showing the image for the current value. Any other
    ''' value, such as -1 after a result, leaves the icon unchanged. During the CheckingService
    ''' step, it also reports to the page that a check is in progress.
    ''' </summary>
    Protected Sub prs_checkService()
        If pr_calibrationWizardStep = CalibrationWizardStep.CheckingService Then
            daqWTC_CheckService.SetServiceStatus(True, pr_checkservice, False)
        End If
        Select Case pr_checkservice
            Case 1
                Me.rbCheckService.Image = My.Resources.SERVER_OFF
                pr_checkservice = 2
            Case 2
                Me.rbCheckService.Image = My.Resources.SERVER_SEARCH1
                pr_checkservice = 3
            Case 3
                Me.rbCheckService.Image = My.Resources.SERVER_SEARCH2
                pr_checkservice = 4
            Case 4
                Me.rbCheckService.Image = My.Resources.SERVER_SEARCH3
                pr_checkservice = 5
            Case 5
                Me.rbCheckService.Image = My.Resources.SERVER_SEARCH4
                pr_checkservice = 1
        End Select
    End Sub

    Private Sub rbCheckService_Click(sender As Object, args As EventArgs) Handles rbCheckService.Click
        prs_startCheckService()
    End Sub

    Private Sub rbImportTempCertification_Click(sender As Object, args As EventArgs) Handles rbImportTempCertification.Click
        ' The import result chooses between the imported and not-available alerts, each with its
        ' own action code.
        If prf_importTempCertification() Then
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

    ''' <summary>
    ''' pr_satModeRefreshing is raised while the list is cleared and refilled, and lowered
    ''' afterwards. Each pr_ range field stores the value returned by its Items.Add, converted to
    ''' Short.
    ''' </summary>
    Private Sub prs_loadSatMode()

        pr_satModeRefreshing = True

        Me.cbSatMode.Items.Clear()
        pr_MENO_4_20 = CShort(Me.cbSatMode.Items.Add(My.Resources.MSG_FROM & " -4 " & My.Resources.MSG_TO & " 20 °C"))
        pr_MENO_4_32 = CShort(Me.cbSatMode.Items.Add(My.Resources.MSG_FROM & " -4 " & My.Resources.MSG_TO & " 32 °C"))
        pr_MENO_4_44 = CShort(Me.cbSatMode.Items.Add(My.Resources.MSG_FROM & " -4 " & My.Resources.MSG_TO & " 44 °C"))

        pr_0_24 = CShort(Me.cbSatMode.Items.Add(My.Resources.MSG_FROM & " 0 " & My.Resources.MSG_TO & " 24 °C"))
        pr_0_36 = CShort(Me.cbSatMode.Items.Add(My.Resources.MSG_FROM & " 0 " & My.Resources.MSG_TO & " 36 °C"))
        pr_0_48 = CShort(Me.cbSatMode.Items.Add(My.Resources.MSG_FROM & " 0 " & My.Resources.MSG_TO & " 48 °C"))

        pr_2_26 = CShort(Me.cbSatMode.Items.Add(My.Resources.MSG_FROM & " 2 " & My.Resources.MSG_TO & " 26 °C"))
        pr_2_38 = CShort(Me.cbSatMode.Items.Add(My.Resources.MSG_FROM & " 2 " & My.Resources.MSG_TO & " 38 °C"))

        pr_4_28 = CShort(Me.cbSatMode.Items.Add(My.Resources.MSG_FROM & " 4 " & My.Resources.MSG_TO & " 28 °C"))
        pr_4_40 = CShort(Me.cbSatMode.Items.Add(My.Resources.MSG_FROM & " 4 " & My.Resources.MSG_TO & " 40 °C"))

        ' These two working temperature values are reset each time the list is rebuilt.
        pr_2_workingtemp = 1.5D
        pr_4_workingtemp = 3.5D

        pr_satModeRefreshing = False

    End Sub
End Class
