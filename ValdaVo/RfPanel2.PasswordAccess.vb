Imports System.IO
Imports System.IO.Ports
Imports System.ServiceModel
Imports System.Net.Dns
Imports System.Math
Imports Microsoft.Win32
Imports Telerik.WinControls
Imports Telerik.WinControls.UI
Imports IxriBex.Share.ShareFunctions
Imports IxriBex.Share.ShareConstants
Imports DA.Devices.Controls
Imports DA.Com.TCP
Imports DA.Com
Imports DA.Infrastructure
Imports DA.HSM
Imports Telerik.Reporting

Partial Public Class RfPanel2
    Inherits Telerik.WinControls.UI.RadForm

#Region "Start Stop PreStart and related to start"

#Region "Calibration"

#Region "Mistral Dry"
    ''' <summary>
    ''' Builds the calibration and cell report viewers, prepares the device for probe calibration,
    ''' routes a start request, and grants access to configuration and parameter edits. Access runs
    ''' on two tiers that CheckPassword sets as shared flags: the stored database password sets
    ''' pr_pwdPass, and an admin user found by pr_password sets pr_pwdCPass and pr_adminUser.
    ''' VerifyPassword only reads those flags and the lock flags; it never compares a password.
    ''' prf_activateConfiguration and prf_activateParameter call VerifyPassword, then on failure
    ''' call CheckPassword (which may open the password popup) and verify again. On a second failure
    ''' they record the clicked item in pr_lastclickitem.
    ''' </summary>
    Private Sub prs_calibrationReport(ByVal pSerial As String)
        Dim _barRep As New InstanceReportSource()
        _barRep.ReportDocument = New repCalibration()
        Dim _frmrep As New RfReports
        _frmrep.Text = My.Resources.REP_CALIBRATIONREPORTTITLE
        _barRep.Parameters.Add(New Parameter("Serial", pSerial))

        ' The report's page settings come from a default-constructed PrinterSettings, so the
        ' report paginates to whatever the default printer reports.
        Dim PageSettings As New System.Drawing.Printing.PrinterSettings
        Dim _pageSettings As New Drawing.PageSettings(PageSettings.DefaultPageSettings, PageSettings)
        _barRep.ReportDocument.PageSettings = _pageSettings

        ' The source is assigned and refreshed only after the Serial parameter is added, so the
        ' first render already filters by that serial.
        _frmrep.rpvReports.ReportSource = _barRep
        _frmrep.rpvReports.RefreshReport()
        _frmrep.Show()
    End Sub
    ''' <summary>
    ''' Uses the same pipeline as the calibration report, but with the cell report document and
    ''' title. The viewer form is opened modelessly with Show and is not disposed here.
    ''' </summary>
    Private Sub prs_cellReport(ByVal pSerial As String)

        Dim _barRep As New InstanceReportSource()
        _barRep.ReportDocument = New repCells()
        Dim _frmrep As New RfReports
        _frmrep.Text = My.Resources.REP_CELLREPORTTITLE
        _barRep.Parameters.Add(New Parameter("Serial", pSerial))

        Dim PageSettings As New System.Drawing.Printing.PrinterSettings
        Dim _pageSettings As New Drawing.PageSettings(PageSettings.DefaultPageSettings, PageSettings)
        _barRep.ReportDocument.PageSettings = _pageSettings

        _frmrep.rpvReports.ReportSource = _barRep
        _frmrep.rpvReports.RefreshReport()
        _frmrep.Show()
    End Sub
    ''' <summary>
    ''' Does nothing when probe calibration is locked, when the device is not open, or when the
    ''' protocol does not allow START&amp;CAL under the device's current DEVICECOMMANDFLAGS.
    ''' </summary>
    Private Sub prs_calibrate()
        ' This empty branch acts as a guard: while the lock is set, none of the calibration steps
        ' below run.
        If pr_lockProbeCalibration Then
        ElseIf pr_daqDevice.IsOpened Then
            Dim _cmds() As Integer = pr_daqDevice.GetParameter("DEVICECOMMANDFLAGS", False)
            If pr_daqDevice.GetProtocol().IsTxCmdEnabled("START&CAL", _cmds) = True Then
                ' The action name is passed to the password popup. On failure the method exits
                ' before any device setting is changed.
                If CheckPassword(False, "rbeCalibrate") = False Then Exit Sub
                Dim _model As String = pr_daqDevice.GetParameter("DEVICEMODEL", False)
                ' The original working temperature is captured only while pr_workTempReset is
                ' False. A second calibration call therefore keeps the first saved value instead
                ' of reading back the 0.2 or -0.5 setpoint written below.
                If Not pr_workTempReset Then
                    pr_workTempTriggered = False
                    pr_workTempReset = True
                    pr_workTempOriginal = pr_daqDevice.GetParameter("WORKINGTEMPERATURE", False)
                End If
                ' Dry models get a setpoint of 0.2 and every other model gets -0.5. Each value is
                ' written with SET&TMP, and the popup is told which kind of device it is handling.
                If _model = "DRY" OrElse _model = "iDRY" Then
                    pr_daqDevice.SetParameter("WORKINGTEMPERATURE", 0.2, True)
                    pr_daqDevice.Write("SET&TMP")
                    daqPopUpProbeCalibration.DryDevice = True
                Else
                    pr_daqDevice.SetParameter("WORKINGTEMPERATURE", -0.5, True)
                    pr_daqDevice.Write("SET&TMP")
                    daqPopUpProbeCalibration.DryDevice = False
                End If
                ' The device is locked, the calibration window is set and SCALEDOWN is written
                ' before the dialog opens, so the popup starts against an already prepared device.
                prs_sendControlCommand(_model, "LOCKWD", 7, 0)
                SetCalibrationWindow(_model)
                pr_daqDevice.Write("SCALEDOWN")

                prs_showDialog(daqPopUpProbeCalibration)
            End If
        End If
    End Sub

#End Region

#End Region

    ''' <summary>
    ''' The result of prf_preStartEvent picks one of three paths. Any other returned string leaves
    ''' the form unchanged.
    ''' </summary>
    Private Sub prs_startEvent(ByVal pAnalysisType As String, ByVal pProjectCode As String, ByVal pSubProject As String, ByVal pSampleType As String, ByVal pSample As String, ByVal pIPT As String _
                    , ByVal pMCOSampleTime As String, ByVal pMCOSampleMemories As String _
                    , ByVal pMCLDuration As String)
        Select Case prf_preStartEvent(pAnalysisType, pProjectCode, pSubProject, pSampleType, pSample, pIPT, pMCOSampleTime, pMCOSampleMemories, pMCLDuration)
            Case "readanalysis"
                prs_readAnalisi(pAnalysisType, pProjectCode, pSubProject, pSampleType, pSample)
            ' The preset values are stored in the pr_preset fields for later use rather than
            ' starting anything now.
            Case "presetanalysis"
                pr_presetAnalysisType = pAnalysisType
                pr_presetProjectCode = pProjectCode
                pr_presetSubProject = pSubProject
                pr_presetSampleType = pSampleType
                pr_presetSample = pSample
                pr_presetSampleTime = pMCOSampleTime
                pr_presetSampleMemories = pMCOSampleMemories
                pr_presetSampleMclDuration = pMCLDuration
                ' A superuser is asked for a repeat count, and the request is kept in
                ' pr_repeatData1 to 4 and 6 (pr_repeatData5 is not set here). Other users get a
                ' fixed repeat count of 1.
                If pr_adminUser IsNot Nothing AndAlso pr_adminUser.Superuser Then
                    pr_repeatType = "presetanalysis"
                    pr_repeatData1 = pAnalysisType
                    pr_repeatData2 = pProjectCode
                    pr_repeatData3 = pSampleType
                    pr_repeatData4 = pSample
                    pr_repeatData6 = pSubProject
                    daqPopUpValue.Action = "repeatpresetanalysis"
                    daqPopUpValue.Type = "I"
                    daqPopUpValue.Title = "Numero di ripetizioni"
                    daqPopUpValue.Value = "1"
                    prs_showDialog(daqPopUpValue)
                    daqPopUpValue.SetValueFocus()
                Else
                    pr_repeatAnalysis = 1
                    ' The first message is shown only when the dispenser is enabled and either the
                    ' beaker is not closed or the type is not IST. For example, dispenser on, IST
                    ' and BEKERCLOSED True gives the second message, and dispenser off always
                    ' gives the second message. Both dialogs carry the action PRESET.
                    If CBool(pr_daqDevice.GetParameter("DISPENSERENABLED", False)) AndAlso (pr_daqDevice.GetParameter("BEKERCLOSED", False) = False OrElse pAnalysisType <> "IST") Then
                        daqAlertMessage.AlertEnabled = False
                        daqAlertMessage.Message = My.Resources.PI_daqSAStartMex
                        daqAlertMessage.YesNo = False
                        daqAlertMessage.OnlyWait = False
                        daqAlertMessage.Action = "PRESET"
                        prs_showDialog(daqAlertMessage)
                    Else
                        daqAlertMessage.AlertEnabled = False
                        daqAlertMessage.Message = My.Resources.PI_daqSAStartMex1
                        daqAlertMessage.YesNo = False
                        daqAlertMessage.OnlyWait = False
                        daqAlertMessage.Action = "PRESET"
                        prs_showDialog(daqAlertMessage)
                    End If
                End If
            Case "startanalysis"
                If pr_adminUser IsNot Nothing AndAlso pr_adminUser.Superuser Then
                    pr_repeatType = "startanalysis"
                    pr_repeatData1 = pAnalysisType
                    pr_repeatData2 = pProjectCode
                    pr_repeatData3 = pSampleType
                    pr_repeatData4 = pSample
                    pr_repeatData6 = pSubProject
                    daqPopUpValue.Action = "repeatstartanalysis"
                    daqPopUpValue.Type = "I"
                    daqPopUpValue.Title = "Numero di ripetizioni"
                    daqPopUpValue.Value = "1"
                    prs_showDialog(daqPopUpValue)
                    daqPopUpValue.SetValueFocus()
                Else
                    pr_repeatAnalysis = 1
                    ' While pr_presetFCOAfterStop is above zero the analysis is not started; its
                    ' data is only stored in the repeat fields. Otherwise it starts at once with
                    ' True as the final argument.
                    If pr_presetFCOAfterStop > 0 Then
                        pr_repeatData1 = pAnalysisType
                        pr_repeatData2 = pProjectCode
                        pr_repeatData3 = pSampleType
                        pr_repeatData4 = pSample
                        pr_repeatData6 = pSubProject
                    Else
                        prs_startAnalisi(pAnalysisType, pProjectCode, pSubProject, pSampleType, pSample, True)
                    End If
                End If
        End Select
    End Sub

    ''' <summary>
    ''' The password is encoded with the same fixed key that CheckPassword uses when comparing, so
    ''' both sides match. If the database does not open, nothing is stored and no error is raised.
    ''' </summary>
    Private Sub SetPassword(ByVal pPwd As String)
        Dim _dbPath As String = SharedFunctions.GetDBPath()
        Dim _pwd As String = SharedFunctions.Code(pPwd, "1234")
        If pr_dbFunc.OpenDB(_dbPath, "", "", "", "") Then
            pr_dbFunc.SetPwd(_pwd)
            pr_dbFunc.CloseDB()
        End If
    End Sub

#Region "Password Part"
    ''' <summary>
    ''' Lock flags are checked first. After that, the result is True when the admin tier is active
    ''' and either no superuser is required or the admin is one. Otherwise it is True only when the
    ''' basic tier is active and neither service nor superuser access is requested. For example, a
    ''' service request with only pr_pwdPass set returns False.
    ''' </summary>
    Private Function VerifyPassword(ByVal pService As Boolean, ByVal pSuperuser As Boolean) As Boolean
        If pr_lockConfiguration AndAlso pService Then Return False
        If pr_lockParameters AndAlso Not pService Then Return False
        If pr_pwdCPass AndAlso (Not pSuperuser OrElse pr_adminUser.Superuser) Then
        ElseIf Not pr_pwdPass OrElse pService OrElse pSuperuser Then
            Return False
        End If
        Return True
    End Function
    ''' <summary>
    ''' Tries the basic tier first and the admin tier second. On success it enables the matching
    ''' controls and returns True. On failure it opens the password popup, revokes both tiers and
    ''' returns False.
    ''' </summary>
    Private Function CheckPassword(ByVal pService As Boolean, ByVal pAction As String) As Boolean
        Dim _dbPath As String = SharedFunctions.GetDBPath()
        ' Returns while pr_setting is set, before any label or control is touched.
        If pr_setting Then Return False
        If pr_lockConfiguration AndAlso pService Then Return False
        If pr_lockParameters AndAlso Not pService Then Return False
        labAdminUser.Text = ""
        labAbilitazioni.Text = ""
        ' This encoded built-in value is compared against when the database cannot be opened or
        ' holds no stored password.
        Dim _comparepwd As String = SharedFunctions.Code("1234", "1234")
        If pr_dbFunc.OpenDB(_dbPath, "", "", "", "") Then
            _comparepwd = pr_dbFunc.GetPwd
            If _comparepwd = "" Then _comparepwd = SharedFunctions.Code("1234", "1234")
            pr_dbFunc.CloseDB()
        End If
        Dim _model = pr_daqDevice.GetParameter("DEVICEMODEL", False)
        ' Because the condition includes Not pService, a service request never takes this branch
        ' even with the right password. It falls through to the admin lookup.
        If SharedFunctions.Code(pr_password, "1234") = _comparepwd And Not pService Then
            ' The basic tier always sends LOCKWD with 3. The admin branch sends 4 for service
            ' requests and 3 otherwise.
            prs_sendControlCommand(_model, "LOCKWD", 3, 0)
            rbReportSelect.Enabled = True
            rrbCalibrations.Enabled = True
            rrbCellsHistory.Enabled = True
            rbReadAnalysis.Enabled = True
            rcbAcceptFC.Enabled = True
            rcbAutomaticOutON.Enabled = True
            If _model <> "Alfa 2012 WIS" Then
                rpSaturationMode.Enabled = True
                rcbFreezerON.Enabled = True
            End If
            ' The upgrade button needs a non-empty ISERIESVER and the archive in APPPATH, or in
            ' the executable's folder when APPPATH is empty. A superuser also needs version 4.0.0
            ' or later. Other users additionally need the dotted version as an integer below
            ' GetISeries4LastVersion; for example, "4.1.2" becomes 412.
            If _model = "iLIFE" OrElse _model = "iDRY" OrElse _model = "iBATH" Then
                Dim _fileDirectory As String = pr_daqDevice.GetParameter("APPPATH", False)
                If _fileDirectory = "" Then
                    _fileDirectory = System.IO.Path.GetDirectoryName(Application.ExecutablePath)
                End If
                Dim _iSeriesVersion As String = pr_daqDevice.GetParameter("ISERIESVER", False)

                ' Comparing the string with "" is True for any non-empty version string.
                If _iSeriesVersion > "" Then
                    If pr_adminUser IsNot Nothing AndAlso pr_adminUser.Superuser Then
                        If TeltaVan.Devices.Data.daDAQConfiguration.VersionAtLeast(_iSeriesVersion, "4.0.0") Then
                            Dim _upgradeExist As Boolean = System.IO.File.Exists(_fileDirectory & "\checkstabupgrade4.tar.gz")
                            If _upgradeExist Then
                                rbUpgrade.Enabled = True
                            Else
                                rbUpgrade.Enabled = False
                            End If
                        Else
                            rbUpgrade.Enabled = False
                        End If

                    Else
                        ' The dots are removed and the rest is converted with CInt. A version with
                        ' non-numeric parts makes CInt throw instead of disabling the button.
                        If TeltaVan.Devices.Data.daDAQConfiguration.VersionAtLeast(_iSeriesVersion, "4.0.0") AndAlso CInt(_iSeriesVersion.Replace(".", "")) < RabInfo.GetISeries4LastVersion() Then
                            Dim _upgradeExist As Boolean = System.IO.File.Exists(_fileDirectory & "\checkstabupgrade4.tar.gz")
                            If _upgradeExist Then
                                rbUpgrade.Enabled = True
                            Else
                                rbUpgrade.Enabled = False
                            End If
                        Else
                            rbUpgrade.Enabled = False
                        End If
                    End If
                Else
                    rbUpgrade.Enabled = False
                End If

            Else
                rbUpgrade.Enabled = False
            End If

            ' In this tier the dispenser checkbox is enabled for every model. The admin branch
            ' enables it only outside the excluded model.
            rcbDispenser.Enabled = True
            rcbStabilabSimulation.Enabled = True
            rcbISTCDissolution.Enabled = True
            rcbMCLAutoScale.Enabled = True
            rcbMCLFC.Enabled = True
            rcbExportON.Enabled = True
            rbChangeRepPar.Enabled = True
            rcbCSVON.Enabled = True
            ' rbPasswd is hidden and rbPasswdC is shown so the user can still move up to the admin
            ' tier. pr_pwdCPass is cleared, dropping any earlier admin access, and the admin-only
            ' buttons are hidden.
            rbPasswd.Visible = False
            pr_pwdPass = True
            rbDefault.Enabled = False
            rbCounterReset.Visible = False

            rbTemperatureCertification.Visible = False
            rbImportTempCertification.Visible = False
            rbCheckService.Visible = False

            rbTemperatureCalibration.Visible = False

            rbUpdateTempCertificate.Visible = False

            rbPasswdC.Visible = True
            pr_pwdCPass = False
            Return True
        Else
            ' The same pr_password is looked up as an admin user. The result stays in
            ' pr_adminUser, which VerifyPassword and prs_startEvent read.
            pr_adminUser = RabInfo.GetAdminUser(pr_password)
            If pr_adminUser IsNot Nothing Then
                labAdminUser.Text = pr_adminUser.UserName & " " & pr_adminUser.UserSurname + vbNewLine + pr_adminUser.UserFirm + " (" + pr_adminUser.UserNation + ")"
                If pService Then
                    prs_sendControlCommand(_model, "LOCKWD", 4, 0)
                Else
                    prs_sendControlCommand(_model, "LOCKWD", 3, 0)
                End If
                rbTemperatureCertification.Visible = True
                rbImportTempCertification.Visible = True
                rbCheckService.Visible = True
                ' The check service is started on every successful admin login, not only the
                ' first.
                prs_startCheckService()
                rcbStabilabSimulation.Enabled = True
                rcbISTCDissolution.Enabled = True
                rbReportSelect.Enabled = True
                rrbCalibrations.Enabled = True
                rrbCellsHistory.Enabled = True
                rbReadAnalysis.Enabled = True
                rcbAcceptFC.Enabled = True
                rcbAutomaticOutON.Enabled = True
                rcbMCLAutoScale.Enabled = True
                rcbMCLFC.Enabled = True
                rcbExportON.Enabled = True
                rbChangeRepPar.Enabled = True
                rcbCSVON.Enabled = True
                rbPasswd.Visible = False
                pr_pwdPass = True
                rbDefault.Enabled = True
                If _model <> "Alfa 2012 WIS" Then
                    rcbDispenser.Enabled = True
                    rpSaturationMode.Enabled = True
                    rcbFreezerON.Enabled = True
                End If
                ' The counter reset and temperature calibration buttons appear only for a
                ' superuser. The certificate update button also requires one of the three listed
                ' models.
                If pr_adminUser.Superuser Then
                    rbCounterReset.Visible = True
                    rbTemperatureCalibration.Visible = True

                    If _model = "iLIFE" OrElse _model = "iDRY" OrElse _model = "iBATH" Then
                        rbUpdateTempCertificate.Visible = True
                    End If

                End If

                ' The upgrade rule is the same as in the basic tier. Here pr_adminUser is known to
                ' be non-null, so its Superuser flag is read directly.
                If _model = "iLIFE" OrElse _model = "iDRY" OrElse _model = "iBATH" Then
                    Dim _fileDirectory As String = pr_daqDevice.GetParameter("APPPATH", False)
                    If _fileDirectory = "" Then
                        _fileDirectory = System.IO.Path.GetDirectoryName(Application.ExecutablePath)
                    End If
                    Dim _iSeriesVersion As String = pr_daqDevice.GetParameter("ISERIESVER", False)

                    If _iSeriesVersion > "" Then
                        If pr_adminUser.Superuser Then
                            If TeltaVan.Devices.Data.daDAQConfiguration.VersionAtLeast(_iSeriesVersion, "4.0.0") Then
                                Dim _upgradeExist As Boolean = System.IO.File.Exists(_fileDirectory & "\checkstabupgrade4.tar.gz")
                                If _upgradeExist Then
                                    rbUpgrade.Enabled = True
                                Else
                                    rbUpgrade.Enabled = False
                                End If
                            Else
                                rbUpgrade.Enabled = False
                            End If

                        Else
                            If TeltaVan.Devices.Data.daDAQConfiguration.VersionAtLeast(_iSeriesVersion, "4.0.0") AndAlso CInt(_iSeriesVersion.Replace(".", "")) < RabInfo.GetISeries4LastVersion() Then
                                Dim _upgradeExist As Boolean = System.IO.File.Exists(_fileDirectory & "\checkstabupgrade4.tar.gz")
                                If _upgradeExist Then
                                    rbUpgrade.Enabled = True
                                Else
                                    rbUpgrade.Enabled = False
                                End If
                            Else
                                rbUpgrade.Enabled = False
                            End If
                        End If
                    Else
                        rbUpgrade.Enabled = False
                    End If

                Else
                    rbUpgrade.Enabled = False
                End If
                rbPasswdC.Visible = False
                pr_pwdCPass = True
                Return True
            Else
                ' The popup is centred on the form. For example, a form height of 601 and a popup
                ' height of 200 give 200.5, which converts to a Top of 200 because the Integer
                ' conversion rounds half to even.
                daqPopUpPassword.Action = pAction
                daqPopUpPassword.Value = ""
                daqPopUpPassword.Title = "Password"
                daqPopUpPassword.DataName = "pwd"
                daqPopUpPassword.Top = (Me.Height - daqPopUpPassword.Height) / 2
                daqPopUpPassword.Left = (Me.Width - daqPopUpPassword.Width) / 2
                daqPopUpPassword.Visible = True
                daqPopUpPassword.SetValueFocus()

                ' A failed attempt disables every gated control and clears both tier flags, so any
                ' access granted earlier is revoked.
                rcbDispenser.Enabled = False
                rcbStabilabSimulation.Enabled = False
                rcbISTCDissolution.Enabled = False
                rbReportSelect.Enabled = False

                rrbCalibrations.Enabled = False
                rrbCellsHistory.Enabled = False

                rbReadAnalysis.Enabled = False
                rpSaturationMode.Enabled = False
                rcbAcceptFC.Enabled = False
                rcbAutomaticOutON.Enabled = False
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
                Return False

            End If
        End If

    End Function
#End Region
#Region "Configuration Page"

    ''' <summary>
    ''' Configuration access requires both service and superuser, so only a superuser admin passes.
    ''' CheckPassword is called with an empty action.
    ''' </summary>
    Private Function prf_activateConfiguration(ByRef pItem As ListViewItem, Optional ByVal pPassword As Boolean = True) As Boolean
        ' pr_lastclickitem is cleared only when prompting is allowed. With pPassword False it
        ' keeps its previous value.
        If pPassword Then pr_lastclickitem = Nothing
        If Not VerifyPassword(True, True) Then
            If pPassword Then
                CheckPassword(True, "")
                If Not VerifyPassword(True, True) Then
                    ' The refused item is kept along with a flag marking it as a service request.
                    pr_lastclickitem = pItem
                    pr_lastclickservice = True
                    Return False
                End If
            Else
                Return False
            End If
        End If
        Return True

    End Function


#End Region
#Region "Parameter Page"

    Private Function prf_activateParameter(ByRef pItem As ListViewItem, Optional ByVal pPassword As Boolean = True) As Boolean
        If pPassword Then pr_lastclickitem = Nothing
        ' Title rows and these three read-only rows are refused before any password check.
        If pItem.Name.StartsWith("TITLE-") OrElse pItem.Name = "ROOMTEMPERATURE" OrElse pItem.Name = "CELLLIFEPERC" OrElse pItem.Name = "CELLSTARTDATETIME" Then Return False
        Select Case pItem.Name
            ' The two report rows open their report without a password and return False, so no
            ' edit follows.
            Case "CLICK-CELLPAR"
                rrbCellsHistory.IsChecked = True
                prs_cellReport(pr_daqDevice.GetParameter("SERIAL", False))
                Return False
            Case "CLICK-CALIBRATIONPAR"
                rrbCalibrations.IsChecked = True
                prs_calibrationReport(pr_daqDevice.GetParameter("SERIAL", False))
                Return False
        End Select

        ' Parameter edits ask for neither service nor superuser access, so the basic tier is
        ' enough.
        If Not VerifyPassword(False, False) Then
            If pPassword Then
                CheckPassword(False, "")
                If Not VerifyPassword(False, False) Then
                    pr_lastclickservice = False
                    pr_lastclickitem = pItem
                    Return False
                End If
            Else
                Return False
            End If
        End If

        Return True

    End Function
    ''' <summary>
    ''' Adds or updates a configuration row keyed by pKey. A new row gets an empty first column,
    ''' then the description and the value, plus a tooltip. An existing row has only its value
    ''' column, index 2, replaced; its description and tooltip are left as they were.
    ''' </summary>
    Private Sub prs_setConfParameter(ByVal pKey As String, ByVal pDescription As String, ByVal pValue As String)
        Dim _item As ListViewItem = lvConfiguration.Items(pKey)
        If _item Is Nothing Then
            _item = lvConfiguration.Items.Add(pKey, "", "")
            _item.SubItems(0).Text = ""
            _item.SubItems.Add(pDescription)
            _item.SubItems.Add(pValue)
            _item.ToolTipText = "SET " + pDescription
        Else
            _item.SubItems(2).Text = pValue
        End If
    End Sub
#End Region

#End Region

End Class
