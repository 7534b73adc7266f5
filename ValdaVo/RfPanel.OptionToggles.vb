' Event handlers for RfPanel that turn check-box toggles, list activations and dialog answers into
' parameter changes and commands on pr_daqDevice. Most toggle handlers first pass
' VerifyPassword(False, False) and then act only while the device is open. Export and CSV changes
' are also persisted: the database is opened, the configuration is saved and the database is
' closed. Several handlers follow a parameter change with a command such as PAFLAG or SET&FLG,
' some of them gated on the ISERIESVER version. Popups are filled through their properties before
' prs_showDialog, and error-dialog answers close, reset or reconnect the link using the pr_last*
' values.
Imports telerik.WinControls
Imports Telerik.WinControls.UI

Partial Public Class RfPanel
    Inherits Telerik.WinControls.UI.RadForm

#Region "Private declarations"

    'last connection
#End Region

    ''' <summary>
    ''' A failed password check returns before any change is made. This handler does not revert the
    ''' check box, so it keeps its new state.
    ''' </summary>
    Private Sub rcbExportON_ToggleStateChanged(sender As Object, args As StateChangedEventArgs) Handles rcbExportON.ToggleStateChanged
        Dim lstrDBPath As String

        If Not VerifyPassword(False, False) Then Exit Sub

        If pr_daqDevice.IsOpened Then

            If rcbExportON.IsChecked Then
                ' The export popup is preloaded with the device's current export settings so that
                ' the user edits existing values rather than blanks.
                daqPopUpExport.ExportType = pr_daqDevice.GetParameter("EXPORTTYPE")
                daqPopUpExport.SATMode = pr_daqDevice.GetParameter("SATEXPMODE")
                daqPopUpExport.MCOMode = pr_daqDevice.GetParameter("MCOEXPMODE")
                daqPopUpExport.MCLMode = pr_daqDevice.GetParameter("MCLEXPMODE")
                daqPopUpExport.MCCMode = pr_daqDevice.GetParameter("MCCEXPMODE")
                daqPopUpExport.FSTMode = pr_daqDevice.GetParameter("FSTEXPMODE")
                daqPopUpExport.AttachReport = pr_daqDevice.GetParameter("EXPORTATTACH")
                daqPopUpExport.Email1 = pr_daqDevice.GetParameter("EXPORTEMAIL1")
                daqPopUpExport.Email2 = pr_daqDevice.GetParameter("EXPORTEMAIL2")
                daqPopUpExport.Email3 = pr_daqDevice.GetParameter("EXPORTEMAIL3")
                daqPopUpExport.Email4 = pr_daqDevice.GetParameter("EXPORTEMAIL4")
                daqPopUpExport.Email5 = pr_daqDevice.GetParameter("EXPORTEMAIL5")

                prs_showDialog(daqPopUpExport)

                ' EXPORTENABLED is set right after prs_showDialog returns, and no dialog result is
                ' checked, so any way of leaving the popup still enables export.
                pr_daqDevice.SetParameter("EXPORTENABLED", True)
            Else
                pr_daqDevice.SetParameter("EXPORTENABLED", False)
            End If

            lstrDBPath = SharedFunctions.GetDBPath
            ' If the database cannot be opened the handler returns without saving. The device
            ' parameter set above stays changed in memory but is not persisted.
            If Not pr_dbFunc.OpenDB(lstrDBPath) Then Return

            ' The string comparison > "" is true only for a non-empty HOST. Without a host, an
            ' empty host and an empty MAC are saved, and only PORT is kept.
            If pr_daqDevice.IsParameter("HOST") AndAlso pr_daqDevice.GetParameter("HOST") > "" Then
                pr_dbFunc.SaveConfiguration(pr_daqDevice, pr_daqDevice.GetParameter("DEVICETYPE"), pr_daqDevice.GetParameter("DEVICECONNECTION"),
                                            pr_daqDevice.GetParameter("HOST"), pr_daqDevice.GetParameter("PORT"), pr_daqDevice.GetParameter("MAC"))
            Else
                pr_dbFunc.SaveConfiguration(pr_daqDevice, pr_daqDevice.GetParameter("DEVICETYPE"), pr_daqDevice.GetParameter("DEVICECONNECTION"),
                                            "", pr_daqDevice.GetParameter("PORT"), "")
            End If

            pr_dbFunc.CloseDB()
        End If
    End Sub

    ''' <summary>
    ''' This change only sets MCLWITHAUTOSCALE on the device object. No command is written and
    ''' nothing is saved to the database here.
    ''' </summary>
    Private Sub rcbMCLAutoScale_ToggleStateChanged(sender As Object, args As StateChangedEventArgs) Handles rcbMCLAutoScale.ToggleStateChanged
        If Not VerifyPassword(False, False) Then Exit Sub

        If pr_daqDevice.IsOpened Then
            If rcbMCLAutoScale.IsChecked Then
                pr_daqDevice.SetParameter("MCLWITHAUTOSCALE", True)
            Else
                pr_daqDevice.SetParameter("MCLWITHAUTOSCALE", False)
            End If
        End If
    End Sub

    Private Sub rcbMCLFC_ToggleStateChanged(sender As Object, args As StateChangedEventArgs) Handles rcbMCLFC.ToggleStateChanged
        If Not VerifyPassword(False, False) Then Exit Sub

        If pr_daqDevice.IsOpened Then
            If rcbMCLFC.IsChecked Then
                pr_daqDevice.SetParameter("MCLWITHFC", True)
            Else
                pr_daqDevice.SetParameter("MCLWITHFC", False)
            End If
        End If
    End Sub

    ''' <summary>
    ''' The flow matches the export toggle without a popup: set CSVENABLED, then save the full
    ''' configuration to the database when it opens.
    ''' </summary>
    Private Sub rcbCSVON_ToggleStateChanged(sender As Object, args As StateChangedEventArgs) Handles rcbCSVON.ToggleStateChanged
        Dim lstrDBPath As String

        If Not VerifyPassword(False, False) Then Exit Sub

        If pr_daqDevice.IsOpened Then

            If rcbCSVON.IsChecked Then
                pr_daqDevice.SetParameter("CSVENABLED", True)
            Else
                pr_daqDevice.SetParameter("CSVENABLED", False)
            End If

            lstrDBPath = SharedFunctions.GetDBPath
            If Not pr_dbFunc.OpenDB(lstrDBPath) Then Return

            If pr_daqDevice.IsParameter("HOST") AndAlso pr_daqDevice.GetParameter("HOST") > "" Then
                pr_dbFunc.SaveConfiguration(pr_daqDevice, pr_daqDevice.GetParameter("DEVICETYPE"), pr_daqDevice.GetParameter("DEVICECONNECTION"),
                                            pr_daqDevice.GetParameter("HOST"), pr_daqDevice.GetParameter("PORT"), pr_daqDevice.GetParameter("MAC"))
            Else
                pr_dbFunc.SaveConfiguration(pr_daqDevice, pr_daqDevice.GetParameter("DEVICETYPE"), pr_daqDevice.GetParameter("DEVICECONNECTION"),
                                            "", pr_daqDevice.GetParameter("PORT"), "")
            End If

            pr_dbFunc.CloseDB()
        End If
    End Sub


    ''' <summary>
    ''' Editing is allowed only while rbPasswdC is enabled, and only the first selected item is
    ''' used.
    ''' </summary>
    Private Sub lvConfiguration_ItemActivate(sender As Object, e As EventArgs) Handles lvConfiguration.ItemActivate
        If Not rbPasswdC.Enabled Then Exit Sub

        If lvConfiguration.SelectedItems.Count > 0 Then
            ' The value popup is shown only if prf_activateConfiguration accepts the item. Its
            ' type is looked up from the item's Name with the "configuration" kind, and its title
            ' comes from the second column.
            If prf_activateConfiguration(lvConfiguration.SelectedItems(0), True) Then
                daqPopUpValue.Type = prf_getType(lvConfiguration.SelectedItems(0).Name, "configuration")
                daqPopUpValue.Title = lvConfiguration.SelectedItems(0).SubItems(1).Text
                ' Value is cleared so that no entry from a previous item is carried over into this
                ' edit.
                daqPopUpValue.Value = ""
                daqPopUpValue.Action = "configuration"
                daqPopUpValue.DataName = lvConfiguration.SelectedItems(0).Name

                prs_showDialog(daqPopUpValue)
                ' Focus is set after prs_showDialog so that the value field is already on screen
                ' when it receives focus.
                daqPopUpValue.SetValueFocus()
            End If
        End If
    End Sub

    ''' <summary>
    ''' This mirrors the configuration list but is gated by rbPasswd and uses the "parameter" kind
    ''' for both the type lookup and Action.
    ''' </summary>
    Private Sub lvParameters_ItemActivate(sender As Object, e As EventArgs) Handles lvParameters.ItemActivate
        If Not rbPasswd.Enabled Then Exit Sub

        If lvParameters.SelectedItems.Count > 0 Then
            If prf_activateParameter(lvParameters.SelectedItems(0), True) Then
                daqPopUpValue.Type = prf_getType(lvParameters.SelectedItems(0).Name, "parameter")
                daqPopUpValue.Title = lvParameters.SelectedItems(0).SubItems(1).Text
                daqPopUpValue.Value = ""
                daqPopUpValue.Action = "parameter"
                daqPopUpValue.DataName = lvParameters.SelectedItems(0).Name

                prs_showDialog(daqPopUpValue)
                daqPopUpValue.SetValueFocus()
            End If
        End If
    End Sub

    Private Sub rcbBekerClosed_ToggleStateChanged(sender As Object, args As StateChangedEventArgs) Handles rcbBekerClosed.ToggleStateChanged
        Dim lstrModel As String

        If Not VerifyPassword(False, False) Then Exit Sub

        If pr_daqDevice.IsOpened Then
            ' The parameter is updated for every version, and only the PAFLAG command depends on
            ' ISERIESVER.
            pr_daqDevice.SetParameter("BEKERCLOSED", rcbBekerClosed.IsChecked)

            lstrModel = pr_daqDevice.GetParameter("DEVICEMODEL")
            ' The version is compared component by component, and PAFLAG is sent only when
            ' it is newer than "1.7.6".
            If Not TeltaVan.Devices.Data.daDAQConfiguration.VersionAtLeast("1.7.6", pr_daqDevice.GetParameter("ISERIESVER")) Then
                prs_sendControlCommand(lstrModel, "PAFLAG", 0, 0)
            End If
        End If
    End Sub

    Private Sub rcbStabilabSimulation_ToggleStateChanged(sender As Object, args As StateChangedEventArgs) Handles rcbStabilabSimulation.ToggleStateChanged
        Dim lstrModel As String

        If Not VerifyPassword(False, False) Then Exit Sub

        If pr_daqDevice.IsOpened Then
            pr_daqDevice.SetParameter("SIMSTABILAB", rcbStabilabSimulation.IsChecked)

            lstrModel = pr_daqDevice.GetParameter("DEVICEMODEL")
            ' Same version comparison as the other flags, but here "4.7.7" itself also qualifies.
            If (TeltaVan.Devices.Data.daDAQConfiguration.VersionAtLeast(pr_daqDevice.GetParameter("ISERIESVER"), "4.7.7")) Then
                prs_sendControlCommand(lstrModel, "PAFLAG", 0, 0)
            End If
        End If
    End Sub


    Private Sub rcbDispenser_ToggleStateChanged(sender As Object, args As StateChangedEventArgs) Handles rcbDispenser.ToggleStateChanged
        Dim lstrModel As String

        If Not VerifyPassword(False, False) Then Exit Sub

        If pr_daqDevice.IsOpened Then
            pr_daqDevice.SetParameter("DISPENSERENABLED", rcbDispenser.IsChecked)

            lstrModel = pr_daqDevice.GetParameter("DEVICEMODEL")
            ' PAFLAG is sent only when the version is newer than "1.4.0"; the parameter
            ' itself is set for every version.
            If (Not TeltaVan.Devices.Data.daDAQConfiguration.VersionAtLeast("1.4.0", pr_daqDevice.GetParameter("ISERIESVER"))) Then
                prs_sendControlCommand(lstrModel, "PAFLAG", 0, 0)
            End If
        End If
    End Sub

    Private Sub rcbAcceptFC_ToggleStateChanged(sender As Object, args As StateChangedEventArgs) Handles rcbAcceptFC.ToggleStateChanged
        Dim lstrModel As String

        ' While pr_acceptStateMod is True this handler does nothing. Code that sets that flag can
        ' change the check box without writing correction factors or sending PAFLAG.
        If VerifyPassword(False, False) = False OrElse pr_acceptStateMod = True Then Exit Sub

        If pr_daqDevice.IsOpened Then
            If rcbAcceptFC.IsChecked Then
                'Script
                pr_daqDevice.SetParameter("CORRECTIONFACTORMIN", 2.5)
                ' Checked gives a correction-factor range of 2.5 to 5, and unchecked sets both
                ' bounds to 0. PAFLAG is then sent whatever the version.
                pr_daqDevice.SetParameter("CORRECTIONFACTORMAX", 5)
            Else
                'No script
                pr_daqDevice.SetParameter("CORRECTIONFACTORMIN", 0)
                pr_daqDevice.SetParameter("CORRECTIONFACTORMAX", 0)
            End If
            lstrModel = pr_daqDevice.GetParameter("DEVICEMODEL")
            prs_sendControlCommand(lstrModel, "PAFLAG", 0, 0)
        End If
    End Sub

    Private Sub rcbAutomaticOutON_ToggleStateChanged(sender As Object, args As StateChangedEventArgs) Handles rcbAutomaticOutON.ToggleStateChanged
        If Not VerifyPassword(False, False) Then Exit Sub

        If pr_daqDevice.IsOpened Then
            ' Both flags are written on every change, reading the other check box for FREEZERON,
            ' because one SET&FLG command follows and carries them together.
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
            pr_daqDevice.Write("SET&FLG")
        End If
    End Sub

    Private Sub rcbFreezerON_ToggleStateChanged(sender As Object, args As StateChangedEventArgs) Handles rcbFreezerON.ToggleStateChanged
        Dim lvntValue As Object

        If Not VerifyPassword(False, False) Then Exit Sub

        If pr_daqDevice.IsOpened Then
            If rcbFreezerON.IsChecked Then
                pr_daqDevice.SetParameter("FREEZERON", True, True)
                ' The cooler icon follows COOLERON: Nothing or False shows the off image and True
                ' shows the on image. With the freezer off, both images are hidden.
                lvntValue = pr_daqDevice.GetParameter("COOLERON")
                If lvntValue Is Nothing Then
                    pbCoolerOn.Visible = False
                    pbCoolerOff.Visible = True
                ElseIf lvntValue Then
                    pbCoolerOff.Visible = False
                    pbCoolerOn.Visible = True
                Else
                    pbCoolerOn.Visible = False
                    pbCoolerOff.Visible = True
                End If
            Else
                pr_daqDevice.SetParameter("FREEZERON", False, True)
                pbCoolerOff.Visible = False
                pbCoolerOn.Visible = False
            End If

            ' As in the automatic-exit handler, SATURATIONAUTOEXIT is rewritten here so that the
            ' single SET&FLG sends the current state of both flags.
            If rcbAutomaticOutON.IsChecked Then
                pr_daqDevice.SetParameter("SATURATIONAUTOEXIT", True, True)
            Else
                pr_daqDevice.SetParameter("SATURATIONAUTOEXIT", False, True)
            End If
            pr_daqDevice.Write("SET&FLG")
        End If
    End Sub

    Private Sub daqErrorMessage_OnNO() Handles daqErrorMessage.OnNO
        prs_hideDialog(daqErrorMessage)

        ' Only a COMFATAL answer of No closes the link. pr_closing is set before Me.Close so the
        ' form's closing path already sees the flag.
        If daqErrorMessage.Action = "COMFATAL" Then
            pr_daqDevice.Close()

            pr_closing = True
            Me.Close()
        End If
    End Sub

    Private Sub daqErrorMessage_OnYES() Handles daqErrorMessage.OnYES
        prs_hideDialog(daqErrorMessage)

        If daqErrorMessage.Action = "COMFATAL" Then
            ' If the port is still open, Yes resets the existing connection. Otherwise it
            ' reconnects with the stored last IP, name, position and trace level.
            If pr_daqDevice.IsOpened Then
                pr_daqDevice.ConnectionReset()
            Else
                Call Connect(pr_lastDeviceIp, pr_lastName, pr_lastTop, pr_lastLeft, pr_lastTraceLevel, 0)
            End If
        End If
    End Sub

    Private Sub rcbDosatore2_ToggleStateChanged(sender As Object, args As StateChangedEventArgs) Handles rcbDosatore2.ToggleStateChanged
        ' This box only mirrors rcbDispenser: a user click on it is undone at once. Setting
        ' IsChecked raises this event again, but the states then match, so the block is skipped
        ' and no loop occurs.
        If rcbDispenser.IsChecked <> rcbDosatore2.IsChecked Then
            rcbDosatore2.IsChecked = rcbDispenser.IsChecked

            If rcbDispenser.IsChecked Then
                ' The colour shows the dispenser state: green when enabled, red when disabled.
                rcbDosatore2.ForeColor = Color.LimeGreen
            Else
                rcbDosatore2.ForeColor = Color.Red
            End If
        End If
    End Sub

    ''' <summary>
    ''' The outputs are changed only for the iLIFE, iDRY and iBATH models. For those the remote
    ''' close is thrown and the link is closed, not reset, and pr_remoteclose is set. Any other
    ''' model leaves the ByRef values as passed in.
    ''' </summary>
    Private Sub pr_daqDevice_OnCommRemoteClose(ByRef poutThrow As Boolean, ByRef poutCommReset As Boolean, ByRef poutCommClose As Boolean) Handles pr_daqDevice.OnCommRemoteClose
        Dim lstrModel As String
        Dim lblnOk As Boolean

        lstrModel = pr_daqDevice.GetParameter("DEVICEMODEL")

        lblnOk = False

        Select Case lstrModel
            Case "iLIFE", "iDRY"
                lblnOk = True

            Case "iBATH"
                lblnOk = True
        End Select

        If lblnOk Then
            poutThrow = True
            poutCommReset = False
            poutCommClose = True

            pr_remoteclose = True
        End If
    End Sub

    Private Sub daqAlertClean_OnOK() Handles daqAlertClean.OnOK
        Dim lstrModel As String

        lstrModel = pr_daqDevice.GetParameter("DEVICEMODEL")

        ' The info area is hidden before CLOSEW is sent with the arguments 5 and 0.
        daqAlertClean.InfoVisible = False
        prs_sendControlCommand(lstrModel, "CLOSEW", 5, 0)
    End Sub

    Private Sub rbUpgrade_Click(sender As Object, e As EventArgs) Handles rbUpgrade.Click
        Dim lstrModel As String
        Dim lstrSeries As String

        ' ISERIESVER must be present and begin with a numeric part, because CInt below converts
        ' that part directly.
        lstrModel = pr_daqDevice.GetParameter("DEVICEMODEL")
        lstrSeries = pr_daqDevice.GetParameter("ISERIESVER")

        ' The major version is read as an integer, so "2.9.5" gives 2 and asks for confirmation
        ' first, while "3.0.0" gives 3 and upgrades at once.
        If CInt(lstrSeries.Split("."c)(0)) < 3 Then
            'avviso per upgrade da versione < 3
            daqAlertMessage.AlertEnabled = False
            ' Below major version 3 nothing is sent yet. A Yes/No confirmation is shown and tagged
            ' with the LARGEUPGRADE action.
            daqAlertMessage.YesNo = True
            daqAlertMessage.OnlyWait = False
            daqAlertMessage.ProgressValue = 0
            daqAlertMessage.ProgressWait = False
            daqAlertMessage.Message = My.Resources.MB_ConfirmLargeUpgrade
            daqAlertMessage.Action = "LARGEUPGRADE"

            prs_showDialog(daqAlertMessage)
        Else
            daqAlertMessage.AlertEnabled = False
            daqAlertMessage.YesNo = False
            daqAlertMessage.ProgressValue = 0
            daqAlertMessage.ProgressWait = True
            daqAlertMessage.Message = My.Resources.MB_UpgradingDevice
            daqAlertMessage.Action = ""

            prs_showDialog(daqAlertMessage)

            ' The order matters: show the progress dialog, send LOCKWD, set APPPATH to the
            ' executable's folder, and only then write UPGRSW.
            prs_sendControlCommand(lstrModel, "LOCKWD", 0, 1)

            pr_daqDevice.SetParameter("APPPATH", System.IO.Path.GetDirectoryName(Application.ExecutablePath))
            pr_daqDevice.Write("UPGRSW")
        End If
    End Sub


    Private Sub prs_updateTempCertificate()
        Dim lblnOk As Boolean

        ' All the shared calibration fields are cleared first, so no values from an earlier run
        ' remain when prf_isAutomaticCalibration is called with them.
        pr_dataTempCalSource = Nothing

        pr_dataTempCalUpdate = Nothing
        pr_dataTempCalFile = ""
        pr_dataTempCalDrive = ""
        pr_dataTempCalAttached = Nothing

        lblnOk = prf_isAutomaticCalibration(Nothing, pr_dataTempCalSource, pr_dataTempCalUpdate, pr_dataTempCalFile, pr_dataTempCalDrive, pr_dataTempCalAttached, Nothing, False)

        'pr_dataTempCalUpdate()
        '1) seriale
        '2) data
        '3) updatestate
        '"nuovo" -> certificato appena caricato 
        '"uploaded" -> certificato caricato poi applicato

        If Not lblnOk Then Exit Sub
        ' Here VerifyPassword is called with True as its first argument, unlike the toggle
        ' handlers, and only after a calibration has been found.
        If Not VerifyPassword(True, False) Then Exit Sub

        ' pr_dataTempCalUpdate(2) holds the update state. "nuovo" needs no transfer; any other
        ' state sends the certificate file to the device.
        If pr_dataTempCalUpdate(2) = "nuovo" Then
            'dati aggiornati
        Else
            'invio certificato allo strumento

            daqAlertMessage.AlertEnabled = True
            daqAlertMessage.YesNo = False
            daqAlertMessage.OnlyWait = True
            daqAlertMessage.Message = "Sending certification to device"
            daqAlertMessage.Action = ""

            prs_showDialog(daqAlertMessage)

            ' pr_fileUploading names the transfer as CERTXT and pr_uploading is set after the
            ' write, marking the upload as in progress.
            pr_fileUploading = "CERTXT"

            ' The drive value is concatenated directly, so it must end with a separator. For
            ' example, with drive "E:\" and serial "123" the path is "E:\KeyData\certdata_123.dat"
            ' when that folder exists, otherwise "E:\certdata_123.dat".
            If System.IO.Directory.Exists(pr_dataTempCalDrive & "KeyData") Then
                pr_daqDevice.SetParameter("UPLOADPATH", pr_dataTempCalDrive & "KeyData\" & "certdata_" & pr_dataTempCalUpdate(0) & ".dat")
            Else
                pr_daqDevice.SetParameter("UPLOADPATH", pr_dataTempCalDrive & "certdata_" & pr_dataTempCalUpdate(0) & ".dat")
            End If

            pr_daqDevice.Write("CERTXT")
            pr_uploading = True
        End If
    End Sub

    ''' <summary>
    ''' The button only delegates, so all the checks and the upload logic live in
    ''' prs_updateTempCertificate.
    ''' </summary>
    Private Sub rbUpdateTempCertificate_Click(sender As Object, e As EventArgs) Handles rbUpdateTempCertificate.Click
        prs_updateTempCertificate()
    End Sub


End Class
