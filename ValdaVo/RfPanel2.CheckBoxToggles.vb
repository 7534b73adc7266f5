' Handles the settings panel's check boxes, list activations and dialog callbacks, turning each
' user action into device parameters and control commands on the shared pr_daqDevice. Most
' handlers follow the same sequence: pass VerifyPassword, check that the device is open, set one
' or more parameters, then push them to the device with Write or prs_sendControlCommand. The
' export and CSV toggles also save the whole device configuration to the database, so the choice
' persists beyond the session. The error and alert dialogs share one instance each, and their
' Action string tells the answer handlers which request they are replying to. The temperature
' certificate upload fills the pr_dataTempCal fields and leaves pr_uploading set after the CERTXT
' write.
Imports Telerik.WinControls
Imports Telerik.WinControls.UI
Imports Telerik.WinControls.Enumerations
Imports TeltaVan.Interfaces
Imports TeltaVan.Devices.Controllers
Imports System.IO
Imports TeltaVan.Devices.Configurator
Imports System.ServiceModel
Imports DA.Devices.Interfaces
Imports TeltaVan.Devices.Data
Imports DA.Common
Imports TeltaVan.Common
Imports TeltaVan
Imports CheckStab.Core.CheckStabMonitor.Controllers

Partial Public Class RfPanel2
    Inherits Telerik.WinControls.UI.RadForm

    'GESTIONE CERTIFICATI TEMPERATURA
    'FINE GESTIONE CERTIFICATI TEMPERATURA


    Private Sub rcbExportON_ToggleStateChanged(ByVal sender As Object, ByVal args As Telerik.WinControls.UI.StateChangedEventArgs) Handles rcbExportON.ToggleStateChanged
        Dim pathDB As String

        ' Every toggle handler starts with this password gate, so a failed check leaves the device
        ' untouched, although the check box has already changed state on screen.
        If Not Me.VerifyPassword(False, False) Then Return
        ' Toggles made while no device is open change nothing, neither on the device nor in the
        ' database.
        If pr_daqDevice.IsOpened() Then
            If rcbExportON.IsChecked Then
                ' The export dialog is preloaded from the device's current export parameters so it
                ' opens showing the stored settings rather than empty fields.
                daqPopUpExport.ExportType = pr_daqDevice.GetParameter("EXPORTTYPE", False)
                daqPopUpExport.SATMode = pr_daqDevice.GetParameter("SATEXPMODE", False)
                daqPopUpExport.MCOMode = pr_daqDevice.GetParameter("MCOEXPMODE", False)
                daqPopUpExport.MCLMode = pr_daqDevice.GetParameter("MCLEXPMODE", False)
                daqPopUpExport.MCCMode = pr_daqDevice.GetParameter("MCCEXPMODE", False)
                daqPopUpExport.FSTMode = pr_daqDevice.GetParameter("FSTEXPMODE", False)
                daqPopUpExport.AttachReport = pr_daqDevice.GetParameter("EXPORTATTACH", False)
                daqPopUpExport.Email1 = pr_daqDevice.GetParameter("EXPORTEMAIL1", False)
                daqPopUpExport.Email2 = pr_daqDevice.GetParameter("EXPORTEMAIL2", False)
                daqPopUpExport.Email3 = pr_daqDevice.GetParameter("EXPORTEMAIL3", False)
                daqPopUpExport.Email4 = pr_daqDevice.GetParameter("EXPORTEMAIL4", False)
                daqPopUpExport.Email5 = pr_daqDevice.GetParameter("EXPORTEMAIL5", False)
                prs_showDialog(daqPopUpExport)
                ' EXPORTENABLED is set to True after the dialog is shown, whatever the user does
                ' in it; unchecking only clears the flag and does not open the dialog.
                pr_daqDevice.SetParameter("EXPORTENABLED", True, False)
            Else
                pr_daqDevice.SetParameter("EXPORTENABLED", False, False)
            End If

            'GESTIONE PERMANENTE SUL DATABASE
            pathDB = SharedFunctions.GetDBPath
            ' The configuration is saved only if the database opens, and CloseDB is called only on
            ' that path; a failed open silently skips persistence.
            If pr_dbFunc.OpenDB(pathDB, "", "", "", "") Then
                ' The string comparison with "" is true for any non-empty HOST, so network devices
                ' are saved with host, port and MAC, while the rest get empty host and MAC and
                ' only the port.
                If pr_daqDevice.IsParameter("HOST") AndAlso pr_daqDevice.GetParameter("HOST", False) > "" Then
                    pr_dbFunc.SaveConfiguration(pr_daqDevice, pr_daqDevice.GetParameter("DEVICETYPE", False), pr_daqDevice.GetParameter("DEVICECONNECTION", False), pr_daqDevice.GetParameter("HOST", False), pr_daqDevice.GetParameter("PORT", False), pr_daqDevice.GetParameter("MAC", False))
                Else
                    pr_dbFunc.SaveConfiguration(pr_daqDevice, pr_daqDevice.GetParameter("DEVICETYPE", False), pr_daqDevice.GetParameter("DEVICECONNECTION", False), "", pr_daqDevice.GetParameter("PORT", False), "")
                End If
                pr_dbFunc.CloseDB()
            End If
            'GESTIONE PERMANENTE SUL DATABASE
        End If
    End Sub

    ''' <summary>
    ''' Stores the autoscale choice as a device parameter only; unlike the export and CSV toggles,
    ''' nothing is saved to the database and no command is sent.
    ''' </summary>
    Private Sub rcbMCLAutoScale_ToggleStateChanged(ByVal sender As Object, ByVal args As Telerik.WinControls.UI.StateChangedEventArgs) Handles rcbMCLAutoScale.ToggleStateChanged
        If Not Me.VerifyPassword(False, False) Then Return
        If pr_daqDevice.IsOpened() Then
            If rcbMCLAutoScale.IsChecked Then
                pr_daqDevice.SetParameter("MCLWITHAUTOSCALE", True, False)
            Else
                pr_daqDevice.SetParameter("MCLWITHAUTOSCALE", False, False)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Same pattern as the autoscale toggle, for the MCLWITHFC flag.
    ''' </summary>
    Private Sub rcbMCLFC_ToggleStateChanged(ByVal sender As Object, ByVal args As Telerik.WinControls.UI.StateChangedEventArgs) Handles rcbMCLFC.ToggleStateChanged
        If Not Me.VerifyPassword(False, False) Then Return
        If pr_daqDevice.IsOpened() Then
            If rcbMCLFC.IsChecked Then
                pr_daqDevice.SetParameter("MCLWITHFC", True, False)
            Else
                pr_daqDevice.SetParameter("MCLWITHFC", False, False)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Mirrors the export toggle without the dialog: the CSV flag is set, then the full
    ''' configuration is saved to the database with the same host/no-host split.
    ''' </summary>
    Private Sub rcbCSVON_ToggleStateChanged(ByVal sender As Object, ByVal args As Telerik.WinControls.UI.StateChangedEventArgs) Handles rcbCSVON.ToggleStateChanged
        Dim pathDB As String

        If Not Me.VerifyPassword(False, False) Then Return

        If pr_daqDevice.IsOpened() Then
            If rcbCSVON.IsChecked Then
                pr_daqDevice.SetParameter("CSVENABLED", True, False)
            Else
                pr_daqDevice.SetParameter("CSVENABLED", False, False)
            End If
            'GESTIONE PERMANENTE SUL DATABASE
            pathDB = SharedFunctions.GetDBPath
            If pr_dbFunc.OpenDB(pathDB, "", "", "", "") Then
                If pr_daqDevice.IsParameter("HOST") AndAlso pr_daqDevice.GetParameter("HOST", False) > "" Then
                    pr_dbFunc.SaveConfiguration(pr_daqDevice, pr_daqDevice.GetParameter("DEVICETYPE", False), pr_daqDevice.GetParameter("DEVICECONNECTION", False), pr_daqDevice.GetParameter("HOST", False), pr_daqDevice.GetParameter("PORT", False), pr_daqDevice.GetParameter("MAC", False))
                Else
                    pr_dbFunc.SaveConfiguration(pr_daqDevice, pr_daqDevice.GetParameter("DEVICETYPE", False), pr_daqDevice.GetParameter("DEVICECONNECTION", False), "", pr_daqDevice.GetParameter("PORT", False), "")
                End If
                pr_dbFunc.CloseDB()
            End If
            'GESTIONE PERMANENTE SUL DATABASE
        End If
    End Sub

    Private Sub lvConfiguration_ItemActivate(ByVal sender As Object, ByVal e As System.EventArgs) Handles lvConfiguration.ItemActivate
        ' Configuration items can be edited only while the configuration password button is
        ' enabled; this list uses that button instead of VerifyPassword.
        If Not rbPasswdC.Enabled Then Return
        If lvConfiguration.SelectedItems.Count <= 0 Then Return
        ' The value dialog opens only if prf_activateConfiguration accepts the selected item; the
        ' first selected item is used even with multiple selection.
        If Me.prf_activateConfiguration(lvConfiguration.SelectedItems.Item(0), True) Then
            daqPopUpValue.Type = prf_getType(lvConfiguration.SelectedItems.Item(0).Name, "configuration")
            daqPopUpValue.Title = lvConfiguration.SelectedItems.Item(0).SubItems(1).Text
            ' Value is cleared so the user types a new value, and Action plus DataName tell the
            ' dialog which list and which item its result belongs to.
            daqPopUpValue.Value = ""
            daqPopUpValue.Action = "configuration"
            daqPopUpValue.DataName = lvConfiguration.SelectedItems.Item(0).Name
            Me.prs_showDialog(daqPopUpValue)
            ' Focus is set after the dialog is shown so the input field is active when it appears.
            daqPopUpValue.SetValueFocus()
        End If
    End Sub
    Private Sub lvParameters_ItemActivate(ByVal sender As Object, ByVal e As System.EventArgs) Handles lvParameters.ItemActivate
        ' Same flow as the configuration list, gated by the parameter password button and tagged
        ' with the "parameter" action.
        If Not rbPasswd.Enabled Then Return
        If lvParameters.SelectedItems.Count <= 0 Then Return
        If prf_activateParameter(lvParameters.SelectedItems.Item(0), True) Then
            daqPopUpValue.Type = prf_getType(lvParameters.SelectedItems.Item(0).Name, "parameter")
            daqPopUpValue.Title = lvParameters.SelectedItems.Item(0).SubItems(1).Text
            daqPopUpValue.Value = ""
            daqPopUpValue.Action = "parameter"
            daqPopUpValue.DataName = lvParameters.SelectedItems.Item(0).Name
            Me.prs_showDialog(daqPopUpValue)
            daqPopUpValue.SetValueFocus()
        End If
    End Sub

    Private Sub rcbBekerClosed_ToggleStateChanged(ByVal sender As Object, ByVal args As Telerik.WinControls.UI.StateChangedEventArgs) Handles rcbBekerClosed.ToggleStateChanged
        Dim modello As String

        If Not VerifyPassword(False, False) Then Return
        If pr_daqDevice.IsOpened() Then
            ' The check state is stored directly as the BEKERCLOSED value, with no separate True
            ' and False branches.
            pr_daqDevice.SetParameter("BEKERCLOSED", rcbBekerClosed.IsChecked, False)
            modello = pr_daqDevice.GetParameter("DEVICEMODEL", False)
            ' The firmware version is compared numerically, one dot-separated part at a time.
            If Not daDAQConfiguration.VersionAtLeast("1.7.6", pr_daqDevice.GetParameter("ISERIESVER", False)) Then
                ' PAFLAG is sent to the current model with arguments 0, 0, depending on how
                ' ISERIESVER compares with "1.7.6".
                Me.prs_sendControlCommand(modello, "PAFLAG", 0, 0)
            End If
        End If
    End Sub

    Private Sub rcbStabilabSimulation_ToggleStateChanged(ByVal sender As Object, ByVal args As Telerik.WinControls.UI.StateChangedEventArgs) Handles rcbStabilabSimulation.ToggleStateChanged
        Dim modello As String

        If Not VerifyPassword(False, False) Then Return
        If pr_daqDevice.IsOpened() Then
            ' Stores the Stabilab simulation flag; PAFLAG follows only when the version comparison
            ' with "4.7.7" succeeds.
            pr_daqDevice.SetParameter("SIMSTABILAB", rcbStabilabSimulation.IsChecked, False)
            modello = pr_daqDevice.GetParameter("DEVICEMODEL", False)
            If daDAQConfiguration.VersionAtLeast(pr_daqDevice.GetParameter("ISERIESVER", False), "4.7.7") Then
                Me.prs_sendControlCommand(modello, "PAFLAG", 0, 0)
            End If
        End If
    End Sub

    Private Sub rcbDispenser_ToggleStateChanged(ByVal sender As Object, ByVal args As Telerik.WinControls.UI.StateChangedEventArgs) Handles rcbDispenser.ToggleStateChanged
        Dim modello As String

        ' The dispenser toggle calls VerifyPassword with True as its first argument, unlike the
        ' neighbouring toggles.
        If Not VerifyPassword(True, False) Then Return
        If pr_daqDevice.IsOpened() Then
            pr_daqDevice.SetParameter("DISPENSERENABLED", rcbDispenser.IsChecked, False)
            modello = pr_daqDevice.GetParameter("DEVICEMODEL", False)
            If Not daDAQConfiguration.VersionAtLeast("1.4.0", pr_daqDevice.GetParameter("ISERIESVER", False)) Then
                Me.prs_sendControlCommand(modello, "PAFLAG", 0, 0)
            End If
        End If
    End Sub

    Private Sub rcbAcceptFC_ToggleStateChanged(ByVal sender As Object, ByVal args As Telerik.WinControls.UI.StateChangedEventArgs) Handles rcbAcceptFC.ToggleStateChanged
        Dim modello As String

        ' pr_acceptStateMod blocks this handler while it is set, so a change of the check box's
        ' state made while that flag is true writes nothing.
        If VerifyPassword(False, False) AndAlso Not pr_acceptStateMod Then
            If pr_daqDevice.IsOpened() Then
                If rcbAcceptFC.IsChecked Then
                    ' Checked accepts correction factors in the 2.5 to 5 range; unchecked sets
                    ' both limits to 0.
                    pr_daqDevice.SetParameter("CORRECTIONFACTORMIN", 2.5, False)
                    pr_daqDevice.SetParameter("CORRECTIONFACTORMAX", 5, False)
                Else
                    pr_daqDevice.SetParameter("CORRECTIONFACTORMIN", 0, False)
                    pr_daqDevice.SetParameter("CORRECTIONFACTORMAX", 0, False)
                End If
                modello = pr_daqDevice.GetParameter("DEVICEMODEL", False)
                ' PAFLAG is sent after every accepted change, with no version check.
                Me.prs_sendControlCommand(modello, "PAFLAG", 0, 0)
            End If
        End If
    End Sub

    ''' <summary>
    ''' This handler and the freezer handler both write FREEZERON and SATURATIONAUTOEXIT from the
    ''' current state of both check boxes, so either toggle sends the complete pair.
    ''' </summary>
    Private Sub rcbAutomaticOutON_ToggleStateChanged(ByVal sender As Object, ByVal args As Telerik.WinControls.UI.StateChangedEventArgs) Handles rcbAutomaticOutON.ToggleStateChanged
        If Not VerifyPassword(False, False) Then Return
        If pr_daqDevice.IsOpened() Then
            If rcbFreezerON.IsChecked Then
                pr_daqDevice.SetParameter("FREEZERON", True, True)
            Else
                pr_daqDevice.SetParameter("FREEZERON", False, True)
            End If

            If rcbAutomaticOutON.IsChecked Then
                pr_daqDevice.SetParameter("SATURATIONAUTOEXIT", True, True)
            Else
                pr_daqDevice.SetParameter("SATURATIONAUTOEXIT", False, True)
            End If
            ' SET&FLG is written after both parameters are set, so the device gets both flags in
            ' one write.
            pr_daqDevice.Write("SET&FLG")
        End If
    End Sub

    Private Sub rcbFreezerON_ToggleStateChanged(ByVal sender As Object, ByVal args As Telerik.WinControls.UI.StateChangedEventArgs) Handles rcbFreezerON.ToggleStateChanged
        ' Declared as Object because COOLERON may be missing; the later If relies on late-bound
        ' conversion of the value to Boolean.
        Dim coolerON As Object

        If Not VerifyPassword(False, False) Then Return
        If pr_daqDevice.IsOpened() Then
            If rcbFreezerON.IsChecked Then
                pr_daqDevice.SetParameter("FREEZERON", True, True)
                coolerON = pr_daqDevice.GetParameter("COOLERON", False)
                ' A missing COOLERON value is shown as cooler off rather than left blank.
                If coolerON Is Nothing Then
                    pbCoolerOn.Visible = False
                    pbCoolerOff.Visible = True
                Else
                    If coolerON Then
                        pbCoolerOff.Visible = False
                        pbCoolerOn.Visible = True
                    Else
                        pbCoolerOn.Visible = False
                        pbCoolerOff.Visible = True
                    End If
                End If
            Else
                pr_daqDevice.SetParameter("FREEZERON", False, True)
                ' With the freezer off, both cooler images are hidden, since the cooler state no
                ' longer applies.
                pbCoolerOff.Visible = False
                pbCoolerOn.Visible = False
            End If

            If rcbAutomaticOutON.IsChecked Then
                pr_daqDevice.SetParameter("SATURATIONAUTOEXIT", True, True)
            Else
                pr_daqDevice.SetParameter("SATURATIONAUTOEXIT", False, True)
            End If
            pr_daqDevice.Write("SET&FLG")
        End If
    End Sub

#Region " GESTIONE MESSAGGI ERRORE "
    Private Sub daqErrorMessage_OnNO() Handles daqErrorMessage.OnNO
        ' The dialog is hidden before the action is checked, so it closes on any answer, not only
        ' on COMFATAL.
        Me.prs_hideDialog(daqErrorMessage)
        If daqErrorMessage.Action = "COMFATAL" Then
            pr_daqDevice.Close()
            ' pr_closing is set before Me.Close so the form's closing logic knows the shutdown
            ' follows a fatal communication error.
            Me.pr_closing = True
            Me.Close()
        End If
    End Sub

    Private Sub daqErrorMessage_OnYES() Handles daqErrorMessage.OnYES
        Me.prs_hideDialog(daqErrorMessage)
        If daqErrorMessage.Action = "COMFATAL" Then
            ' Yes on a fatal error resets a still-open connection, or else reconnects with the
            ' address, name, position and trace level stored from the last connection.
            If pr_daqDevice.IsOpened() Then
                pr_daqDevice.ConnectionReset()
            Else
                Me.Connect(pr_lastDeviceIp, pr_lastName, pr_lastTop, pr_lastLeft, pr_lastTraceLevel, 0)
            End If
        End If
    End Sub
#End Region

    Private Sub rcbDosatore2_ToggleStateChanged(ByVal sender As Object, ByVal args As Telerik.WinControls.UI.StateChangedEventArgs) Handles rcbDosatore2.ToggleStateChanged
        ' Keeps rcbDosatore2 as a mirror of rcbDispenser: any change by the user is reverted to
        ' the dispenser's state. Setting IsChecked raises this event again, but the states then
        ' match, so it stops after one extra call.
        If rcbDispenser.IsChecked <> rcbDosatore2.IsChecked Then
            rcbDosatore2.IsChecked = rcbDispenser.IsChecked
            If rcbDispenser.IsChecked Then
                ' Colour shows the mirrored state: lime green when the dispenser is enabled, red
                ' when it is disabled.
                rcbDosatore2.ForeColor = Color.LimeGreen
            Else
                rcbDosatore2.ForeColor = Color.Red
            End If
        End If
    End Sub

    Private Sub pr_daqDevice_OnCommRemoteClose(ByRef poutThrow As Boolean, ByRef poutCommReset As Boolean, ByRef poutCommClose As Boolean) Handles pr_daqDevice.OnCommRemoteClose
        Dim modello As String

        modello = pr_daqDevice.GetParameter("DEVICEMODEL", False)
        ' Only iLIFE, iDRY and iBATH devices change the ByRef outputs here; other models exit and
        ' leave the caller's values as they were.
        Select Case modello
            Case "iLIFE", "iDRY", "iBATH"
            Case Else
                Exit Sub
        End Select

        ' For these models a remote close asks for a throw and a close rather than a reset, and
        ' pr_remoteclose records that the device ended the session.
        poutThrow = True
        poutCommReset = False
        poutCommClose = True
        pr_remoteclose = True
    End Sub

    Private Sub rbUpgrade_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles rbUpgrade.Click
        Dim modello As String
        Dim iserie As String

        modello = pr_daqDevice.GetParameter("DEVICEMODEL", False)
        iserie = pr_daqDevice.GetParameter("ISERIESVER", False)
        ' The version is compared numerically part by part, so "2.9.9" is below 3.0.0 and asks
        ' for confirmation of a large upgrade, while "3.0.0" starts the upgrade at once.
        If Not daDAQConfiguration.VersionAtLeast(iserie, "3.0.0") Then
            daqAlertMessage.AlertEnabled = False
            daqAlertMessage.YesNo = True
            daqAlertMessage.OnlyWait = False
            daqAlertMessage.ProgressValue = 0
            daqAlertMessage.ProgressWait = False
            daqAlertMessage.Message = My.Resources.MB_ConfirmLargeUpgrade
            daqAlertMessage.Action = "LARGEUPGRADE"
            Me.prs_showDialog(daqAlertMessage)
        Else
            daqAlertMessage.AlertEnabled = False
            daqAlertMessage.YesNo = False
            ' OnlyWait with no Yes/No buttons shows a waiting message while the upgrade runs.
            daqAlertMessage.OnlyWait = True
            daqAlertMessage.Message = My.Resources.MB_UpgradingDevice
            daqAlertMessage.Action = ""
            Me.prs_showDialog(daqAlertMessage)

            ' LOCKWD with arguments 0, 1 is sent first, then APPPATH is set to the executable's
            ' folder, and only then is UPGRSW written, so the upgrade starts with the path already
            ' set.
            Me.prs_sendControlCommand(modello, "LOCKWD", 0, 1)
            pr_daqDevice.SetParameter("APPPATH", Path.GetDirectoryName(Application.ExecutablePath), False)
            pr_daqDevice.Write("UPGRSW")
        End If
    End Sub

    Private Sub daqAlertClean_OnOK() Handles daqAlertClean.OnOK
        Dim modello As String

        modello = pr_daqDevice.GetParameter("DEVICEMODEL", False)
        daqAlertClean.InfoVisible = False
        ' The clean alert's info is hidden, then CLOSEW is sent for window 5.
        Me.prs_sendControlCommand(modello, "CLOSEW", 5, 0)
    End Sub
    Private Sub prs_updateTempCertificate()
        Dim resOK As Boolean

        ' The shared calibration fields are reset first so that values from an earlier run are not
        ' reused if prf_isAutomaticCalibration leaves any of them unset.
        pr_dataTempCalSource = Nothing
        pr_dataTempCalUpdate = Nothing
        pr_dataTempCalFile = ""
        pr_dataTempCalDrive = ""
        pr_dataTempCalAttached = Nothing
        ' Without an automatic calibration the method returns before asking for a password; with
        ' one, a failed VerifyPassword(True, False) also stops it.
        If prf_isAutomaticCalibration(Nothing, pr_dataTempCalSource, pr_dataTempCalUpdate, pr_dataTempCalFile, pr_dataTempCalDrive, pr_dataTempCalAttached, resOK, False) Then
            If Not Me.VerifyPassword(True, False) Then Return
        Else
            Return
        End If

        ' An update record whose third element is "nuovo" ends the method without any upload.
        If pr_dataTempCalUpdate(2) = "nuovo" Then
            Return
        End If

        daqAlertMessage.AlertEnabled = True
        daqAlertMessage.YesNo = False
        daqAlertMessage.OnlyWait = True
        daqAlertMessage.Message = "Sending certification to device"
        daqAlertMessage.Action = ""
        Me.prs_showDialog(daqAlertMessage)
        ' pr_fileUploading names the CERTXT transfer before the write, so it is already set when
        ' the device responds.
        pr_fileUploading = "CERTXT"
        ' The certificate file is taken from a KeyData subfolder when one exists. For example,
        ' drive "E:\" and update id "12" give "E:\KeyData\certdata_12.dat", or
        ' "E:\certdata_12.dat" without that folder; the drive string must end with a separator.
        If Directory.Exists(pr_dataTempCalDrive & "KeyData") Then
            pr_daqDevice.SetParameter("UPLOADPATH", pr_dataTempCalDrive & "KeyData\" & "certdata_" & pr_dataTempCalUpdate(0) & ".dat", False)
        Else
            pr_daqDevice.SetParameter("UPLOADPATH", pr_dataTempCalDrive & "certdata_" & pr_dataTempCalUpdate(0) & ".dat", False)
        End If
        pr_daqDevice.Write("CERTXT")
        ' pr_uploading is set only after the write has been issued and is not cleared here.
        pr_uploading = True
    End Sub

    Private Sub rbUpdateTempCertificate_Click(sender As Object, e As EventArgs) Handles rbUpdateTempCertificate.Click
        ' The button only delegates, so the same upload flow can be started from other code
        ' through prs_updateTempCertificate.
        Me.prs_updateTempCertificate()
    End Sub
End Class
