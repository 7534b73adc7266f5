Imports Mono.Data.Sqlite
Imports Xunit

''' <summary>
''' The device panel's other jobs on the instrument on this machine: standby and switching off,
''' the probe calibration and the parameters set from the panel.
''' </summary>
<Collection("ValdaVo database")>
Public Class RfPanelJobsTests

    ' With the probe at rest the stand-by button puts the device in stand-by and back (a Life
    ' with RUN, an iLIFE with STYOFF); OFF switches a Life off at once, an iLIFE after the
    ' operator's confirmation; the Life's panel then closes.
    <Theory>
    <InlineData("1")>
    <InlineData("6")>
    Public Sub StandbyAndOffFromThePanel(ByVal pModel As String)
        TestDatabase.CreateDatabase()
        Dim lIp As String = ""
        Dim lInstrument As Global.Instrument.daInstrumentServer = RfPanelAnalysisTests.prf_startInstrument(pModel, lIp)
        Dim lMain As New Global.ValdaVo.mdiCheckstab
        Try
            Dim lPanel As Global.ValdaVo.RfPanel = RfPanelAnalysisTests.prf_openPanel(lMain, lIp)
            Dim lDevice As TeltaVan.Devices.Controllers.daDAQDevice = RfPanelAnalysisTests.prf_device(lPanel)
            lInstrument.Device.Probe = "PAUSE"
            Assert.True(RfPanelAnalysisTests.prf_wait(10, Function() lDevice.GetParameter("PROBEPOSITION", False) = "PAUSE"))

            RfPanelAnalysisTests.prs_invoke(lPanel, "rbStandBy_Click")
            Assert.True(RfPanelAnalysisTests.prf_wait(10, Function() lDevice.GetParameter("DEVICESTATUS", False) = "STANDBY"), "not in stand-by")
            RfPanelAnalysisTests.prs_invoke(lPanel, "rbStandBy_Click")
            Assert.True(RfPanelAnalysisTests.prf_wait(10, Function() lDevice.GetParameter("DEVICESTATUS", False) = "RUNNING"), "not back from stand-by")

            RfPanelAnalysisTests.prs_invoke(lPanel, "rbOFF_Click")
            Dim lAsk As Object = RfPanelAnalysisTests.prf_get(lPanel, "daqAlertMessage")
            If pModel = "6" Then
                Assert.True(RfPanelAnalysisTests.prf_wait(5, Function() CType(lAsk, Control).Visible AndAlso lAsk.Action = "CLOSEOFF"))
                RfPanelAnalysisTests.prs_invoke(lAsk, "pbAccept_Click")
            End If
            Assert.True(RfPanelAnalysisTests.prf_wait(15, Function() Not lInstrument.Device.IsOn), "the device is still on")
            If pModel = "1" Then Assert.True(RfPanelAnalysisTests.prf_wait(10, Function() Not lMain.MdiChildren.Contains(lPanel)), "the panel stays open")
        Finally
            CloseDeviceLinks(lMain)
            lInstrument.Stop()
            lMain.Dispose()
        End Try
    End Sub

    ' OFF on a DRY, its probe at rest, switches it off; the link's last status, read by the
    ' panel, is OFF, which the panel never drops, and the panel closes.
    <Fact>
    Public Sub OffOnADryClosesItsPanel()
        TestDatabase.CreateDatabase()
        Dim lIp As String = ""
        Dim lInstrument As Global.Instrument.daInstrumentServer = RfPanelAnalysisTests.prf_startInstrument("9", lIp)
        Dim lMain As New Global.ValdaVo.mdiCheckstab
        Try
            Dim lPanel As Global.ValdaVo.RfPanel = RfPanelAnalysisTests.prf_openPanel(lMain, lIp)
            Dim lDevice As TeltaVan.Devices.Controllers.daDAQDevice = RfPanelAnalysisTests.prf_device(lPanel)
            lInstrument.Device.Probe = "PAUSE"
            Assert.True(RfPanelAnalysisTests.prf_wait(10, Function() lDevice.GetParameter("PROBEPOSITION", False) = "PAUSE"))
            RfPanelAnalysisTests.prs_invoke(lPanel, "rbOFF_Click")
            Assert.True(RfPanelAnalysisTests.prf_wait(15, Function() Not lInstrument.Device.IsOn), "the device is still on")
            Assert.True(RfPanelAnalysisTests.prf_wait(15, Function() Not lMain.MdiChildren.Contains(lPanel)), "the panel stays open")
            Assert.Equal("OFF", lDevice.Read().GetParameter("DAQCOMMSTATUS", False))
        Finally
            CloseDeviceLinks(lMain)
            lInstrument.Stop()
            lMain.Dispose()
        End Try
    End Sub

    ' The calibrate button asks for the password; given, the probe calibration pop-up starts the
    ' calibration, whose end is saved as a valid calibration.
    <Fact>
    Public Sub ProbeCalibrationIsSaved()
        Dim lDB As String = TestDatabase.CreateDatabase()
        Dim lIp As String = ""
        Dim lInstrument As Global.Instrument.daInstrumentServer = RfPanelAnalysisTests.prf_startInstrument("1", lIp)
        Dim lMain As New Global.ValdaVo.mdiCheckstab
        Try
            Dim lPanel As Global.ValdaVo.RfPanel = RfPanelAnalysisTests.prf_openPanel(lMain, lIp)
            RfPanelAnalysisTests.prs_invoke(lPanel, "rbCalibrate_Click")
            Dim lPassword As Object = RfPanelAnalysisTests.prf_get(lPanel, "daqPopUpPassword")
            Assert.True(RfPanelAnalysisTests.prf_wait(5, Function() CType(lPassword, Control).Visible), "no password asked")
            lPassword.Value = "1234"
            RfPanelAnalysisTests.prs_invoke(lPassword, "pbAccept_Click")
            Dim lCalibration As Object = RfPanelAnalysisTests.prf_get(lPanel, "daqPopUpProbeCalibration")
            Assert.True(RfPanelAnalysisTests.prf_wait(5, Function() CType(lCalibration, Control).Visible), "no calibration pop-up")
            RfPanelAnalysisTests.prs_invoke(lCalibration, "pbAccept_Click")

            Dim lEnd As Object = RfPanelAnalysisTests.prf_get(lPanel, "daqAlertMessage")
            Assert.True(RfPanelAnalysisTests.prf_wait(30, Function() CType(lEnd, Control).Visible AndAlso lEnd.Action = "ENDPROBECALIBRATION"), "the calibration did not end")
            Using lConn As New SqliteConnection("Data Source=" & lDB)
                lConn.Open()
                Using lCmd As New SqliteCommand("SELECT group_concat(cal_valida <> 0) FROM calibrazione WHERE cal_tipo = 'PROBECALIBRATION'", lConn)
                    Assert.Equal("1", Convert.ToString(lCmd.ExecuteScalar()))
                End Using
            End Using
        Finally
            CloseDeviceLinks(lMain)
            lInstrument.Stop()
            lMain.Dispose()
        End Try
    End Sub

    ' An e-mail button of the export pop-up opens the panel's e-mail list with the stored addresses.
    <Fact>
    Public Sub EmailButtonListsTheStoredAddresses()
        Dim lDB As String = TestDatabase.CreateDatabase()
        Using lConn As New SqliteConnection("Data Source=" & lDB)
            lConn.Open()
            Using lCmd As New SqliteCommand("INSERT INTO emails (ema_email, ema_name) VALUES (@e, 'LAB')", lConn)
                lCmd.Parameters.AddWithValue("@e", "lab@example.org")
                lCmd.ExecuteNonQuery()
            End Using
        End Using
        Dim lIp As String = ""
        Dim lInstrument As Global.Instrument.daInstrumentServer = RfPanelAnalysisTests.prf_startInstrument("1", lIp)
        Dim lMain As New Global.ValdaVo.mdiCheckstab
        Try
            Dim lPanel As Global.ValdaVo.RfPanel = RfPanelAnalysisTests.prf_openPanel(lMain, lIp)
            RfPanelAnalysisTests.prs_invoke(RfPanelAnalysisTests.prf_get(lPanel, "daqPopUpExport"), "rbEmail1_Click")
            Dim lEmails As Control = RfPanelAnalysisTests.prf_get(lPanel, "daqEmails")
            Assert.True(lEmails.Visible, "no e-mail list")
            Dim lGrid As Telerik.WinControls.UI.RadGridView = RfPanelAnalysisTests.prf_get(lEmails, "rgvEmails")
            Assert.Equal({"lab@example.org"}, lGrid.Rows.Select(Function(r) CStr(r.Cells("cEmail").Value)).ToArray())
        Finally
            CloseDeviceLinks(lMain)
            lInstrument.Stop()
            lMain.Dispose()
        End Try
    End Sub

    ' Parameters typed in the value pop-up go to the device: on an iLIFE the MCL duration (its
    ' user page, PADMCL), then the working temperature, towards which the sample then moves; the
    ' new password is kept in the database, coded as the password check reads it.
    <Fact>
    Public Sub ParametersSetFromThePanelReachTheDevice()
        Dim lDB As String = TestDatabase.CreateDatabase()
        Dim lIp As String = ""
        Dim lInstrument As Global.Instrument.daInstrumentServer = RfPanelAnalysisTests.prf_startInstrument("6", lIp)
        Dim lMain As New Global.ValdaVo.mdiCheckstab
        Try
            Dim lPanel As Global.ValdaVo.RfPanel = RfPanelAnalysisTests.prf_openPanel(lMain, lIp)
            Dim lDevice As TeltaVan.Devices.Controllers.daDAQDevice = RfPanelAnalysisTests.prf_device(lPanel)
            Dim lValue As Object = RfPanelAnalysisTests.prf_get(lPanel, "daqPopUpValue")
            Dim lStart As Decimal = CDec(lDevice.GetParameter("SAMPLETEMPERATURE", False))
            For Each lParameter As String() In {New String() {"MCLDURATION", "120"}, New String() {"WORKINGTEMPERATURE", "-4"}, New String() {"PASSWORD", "5678"}}
                lValue.Action = "parameter"
                lValue.DataName = lParameter(0)
                lValue.Value = lParameter(1)
                RfPanelAnalysisTests.prs_invoke(lValue, "pbAccept_Click")
            Next
            Assert.True(RfPanelAnalysisTests.prf_wait(15, Function() CDec(lDevice.GetParameter("SAMPLETEMPERATURE", False)) < lStart - 2D), "the sample does not cool")
            Using lConn As New SqliteConnection("Data Source=" & lDB)
                lConn.Open()
                Using lCmd As New SqliteCommand("SELECT cfg_password FROM configurazione", lConn)
                    Assert.Equal(Global.ValdaVo.SharedFunctions.Code("5678", "1234"), Convert.ToString(lCmd.ExecuteScalar()))
                End Using
            End Using
        Finally
            CloseDeviceLinks(lMain)
            lInstrument.Stop()
            lMain.Dispose()
        End Try
    End Sub

    ' The second panel, connected as the main window connects a panel, opens its device: the
    ' power-on chain reads the settings (the saturation factors 5 and 3 among them).
    Private Shared Function prf_openPanel2(ByVal pMain As Global.ValdaVo.mdiCheckstab, ByVal pIp As String) As Global.ValdaVo.RfPanel2
        IO.File.WriteAllText(IO.Path.Combine(IO.Path.GetDirectoryName(Application.CommonAppDataPath), "noshowinfo.txt"), "")
        pMain.Show()
        Dim lPanel As New Global.ValdaVo.RfPanel2 With {.MdiParent = pMain}
        lPanel.Show()
        lPanel.Connect(pIp, "LAB2", "", -1D, -1D)
        Dim lDevice As TeltaVan.Devices.Controllers.daDAQDevice = RfPanelAnalysisTests.prf_get(lPanel, "pr_daqDevice")
        Assert.True(RfPanelAnalysisTests.prf_wait(40, Function() lDevice.IsOpened() AndAlso CInt(lDevice.GetParameter("SATURATION0FACTOR", False)) = 5), "the device was not opened")
        Return lPanel
    End Function

    <Fact>
    Public Sub SecondPanelOpensItsDevice()
        TestDatabase.CreateDatabase()
        Dim lIp As String = ""
        Dim lInstrument As Global.Instrument.daInstrumentServer = RfPanelAnalysisTests.prf_startInstrument("1", lIp)
        lInstrument.Device.Reply("SETPST00050003W0")
        Dim lMain As New Global.ValdaVo.mdiCheckstab
        Try
            prf_openPanel2(lMain, lIp)
            Assert.True(lInstrument.Device.IsOn)
        Finally
            CloseDeviceLinks(lMain)
            lInstrument.Stop()
            lMain.Dispose()
        End Try
    End Sub

    ' An MCL cut short a minute ago, the probe still measuring: the second panel asks to continue
    ' it and, on Yes, times it from its stored start, not from the panel's opening.
    <Fact>
    Public Sub SecondPanelContinuesAnInterruptedMCLFromItsStart()
        Dim lDB As String = TestDatabase.CreateDatabase()
        Dim lStart As Date = Now.AddHours(-3)
        Using lConn As New SqliteConnection("Data Source=" & lDB)
            lConn.Open()
            Using lCmd As New SqliteCommand("INSERT INTO istantanea (dev_matricola) VALUES ('1A2B'); INSERT INTO analisi (ist_id, ana_tipo, ana_tempoInizio, ana_interrotta) VALUES (last_insert_rowid(), 'MCL', @s, 1); INSERT INTO analisi_campione (ana_id, ana_cam_consecutivo, ana_cam_tempo) VALUES (last_insert_rowid(), 1, @t)", lConn)
                lCmd.Parameters.AddWithValue("@s", lStart)
                lCmd.Parameters.AddWithValue("@t", Now.AddMinutes(-1))
                lCmd.ExecuteNonQuery()
            End Using
        End Using
        Dim lIp As String = ""
        Dim lInstrument As Global.Instrument.daInstrumentServer = RfPanelAnalysisTests.prf_startInstrument("1", lIp)
        lInstrument.Device.Reply("SETPST00050003W0")
        Dim lMain As New Global.ValdaVo.mdiCheckstab
        Try
            Dim lPanel As Global.ValdaVo.RfPanel2 = prf_openPanel2(lMain, lIp)
            Dim lAsk As Object = RfPanelAnalysisTests.prf_get(lPanel, "daqAlertMessage")
            Assert.True(RfPanelAnalysisTests.prf_wait(10, Function() CType(lAsk, Control).Visible AndAlso CStr(lAsk.Action).StartsWith("MCLCONTINUE_")), "no continue asked")
            RfPanelAnalysisTests.prs_invoke(lAsk, "pbAccept_Click")
            Assert.Equal(lStart.ToString("s"), CDate(RfPanelAnalysisTests.prf_get(lPanel, "pr_startProgress")).ToString("s"))
        Finally
            CloseDeviceLinks(lMain)
            lInstrument.Stop()
            lMain.Dispose()
        End Try
    End Sub

    ' A saturation factor typed in a panel's value pop-up goes out with SET&PST, which carries
    ' both factors: the device keeps the other one.
    <Theory>
    <InlineData(False, "SATURATION0FACTOR", "6", "00060003")>
    <InlineData(False, "SATURATION4FACTOR", "7", "00050007")>
    <InlineData(True, "SATURATION4FACTOR", "7", "00050007")>
    Public Sub SaturationFactorSetFromThePanelKeepsTheOther(ByVal pMainPanel As Boolean, ByVal pName As String, ByVal pValue As String, ByVal pFactors As String)
        TestDatabase.CreateDatabase()
        Dim lIp As String = ""
        Dim lInstrument As Global.Instrument.daInstrumentServer = RfPanelAnalysisTests.prf_startInstrument("1", lIp)
        lInstrument.Device.Reply("SETPST00050003W0")
        Dim lMain As New Global.ValdaVo.mdiCheckstab
        Try
            Dim lPanel As Form
            If pMainPanel Then
                lPanel = RfPanelAnalysisTests.prf_openPanel(lMain, lIp)
                Assert.True(RfPanelAnalysisTests.prf_wait(10, Function() CInt(RfPanelAnalysisTests.prf_device(lPanel).GetParameter("SATURATION0FACTOR", False)) = 5))
            Else
                lPanel = prf_openPanel2(lMain, lIp)
            End If
            Dim lValue As Object = RfPanelAnalysisTests.prf_get(lPanel, "daqPopUpValue")
            lValue.Action = "parameter"
            lValue.DataName = pName
            lValue.Value = pValue
            RfPanelAnalysisTests.prs_invoke(lValue, "pbAccept_Click")
            Assert.True(RfPanelAnalysisTests.prf_wait(10, Function() lInstrument.Device.Reply("SETPST00000000R0").StartsWith("SETPST" & pFactors)), lInstrument.Device.Reply("SETPST00000000R0"))
        Finally
            CloseDeviceLinks(lMain)
            lInstrument.Stop()
            lMain.Dispose()
        End Try
    End Sub

    ' A number beyond any field's size, typed in the value pop-up, gets the field's range message
    ' like any other value out of range, and nothing is sent.
    <Fact>
    Public Sub TooLargeParameterGetsTheRangeMessage()
        TestDatabase.CreateDatabase()
        Dim lIp As String = ""
        Dim lInstrument As Global.Instrument.daInstrumentServer = RfPanelAnalysisTests.prf_startInstrument("1", lIp)
        Dim lMain As New Global.ValdaVo.mdiCheckstab
        Try
            Dim lPanel As Global.ValdaVo.RfPanel = RfPanelAnalysisTests.prf_openPanel(lMain, lIp)
            Dim lValue As Object = RfPanelAnalysisTests.prf_get(lPanel, "daqPopUpValue")
            lValue.Action = "parameter"
            lValue.DataName = "MCOMEMORIES"
            lValue.Value = "99999999999"
            RfPanelAnalysisTests.prs_invoke(lValue, "pbAccept_Click")
            Assert.EndsWith("(1 to 240)", CStr(RfPanelAnalysisTests.prf_get(lPanel, "rlParameters").Text))
        Finally
            CloseDeviceLinks(lMain)
            lInstrument.Stop()
            lMain.Dispose()
        End Try
    End Sub

    ' A repeat count beyond any number's size, typed for a preset, runs the preset once, like any
    ' other count that is not a number above 1.
    <Fact>
    Public Sub TooLargeRepeatCountRunsOnce()
        TestDatabase.CreateDatabase()
        Dim lIp As String = ""
        Dim lInstrument As Global.Instrument.daInstrumentServer = RfPanelAnalysisTests.prf_startInstrument("1", lIp)
        Dim lMain As New Global.ValdaVo.mdiCheckstab
        Try
            Dim lPanel As Global.ValdaVo.RfPanel = RfPanelAnalysisTests.prf_openPanel(lMain, lIp)
            Dim lValue As Object = RfPanelAnalysisTests.prf_get(lPanel, "daqPopUpValue")
            lValue.Action = "repeatpresetanalysis"
            lValue.Value = "99999999999"
            RfPanelAnalysisTests.prs_invoke(lValue, "pbAccept_Click")
            Assert.Equal(1, CInt(RfPanelAnalysisTests.prf_get(lPanel, "pr_repeatAnalysis")))
            Assert.Equal("PRESET", CStr(RfPanelAnalysisTests.prf_get(lPanel, "daqAlertMessage").Action))
        Finally
            CloseDeviceLinks(lMain)
            lInstrument.Stop()
            lMain.Dispose()
        End Try
    End Sub

    ' STOP, pressed on the panel while a Life measures an MCO, reaches the device between the
    ' analysis' steps: the device stops its job, the panel can start again and the device is
    ' still read.
    <Fact>
    Public Sub StopFromThePanelStopsTheRunningAnalysis()
        TestDatabase.CreateDatabase()
        Dim lIp As String = ""
        Dim lInstrument As Global.Instrument.daInstrumentServer = RfPanelAnalysisTests.prf_startInstrument("1", lIp, 60)
        Dim lMain As New Global.ValdaVo.mdiCheckstab
        Try
            Dim lPanel As Global.ValdaVo.RfPanel = RfPanelAnalysisTests.prf_openPanel(lMain, lIp)
            Dim lDevice As TeltaVan.Devices.Controllers.daDAQDevice = RfPanelAnalysisTests.prf_device(lPanel)
            RfPanelAnalysisTests.prs_startAnalysis(lPanel, "MCO")
            ' The operator answers the panel's messages (the charged-out sample's confirmation
            ' among them).
            Assert.True(RfPanelAnalysisTests.prf_answerUntil(lPanel, {"daqAlertMessage", "daqAlertContinueAnalysis"}, 30, Function() lInstrument.Device.JobName = "MCO"), "the analysis does not measure")

            RfPanelAnalysisTests.prs_invoke(lPanel, "rbStartStopClean_Click")
            Dim lAsk As Object = RfPanelAnalysisTests.prf_get(lPanel, "daqAlertMessage")
            Assert.True(RfPanelAnalysisTests.prf_wait(5, Function() CType(lAsk, Control).Visible AndAlso lAsk.Action = "STOP"), "no stop asked")
            RfPanelAnalysisTests.prs_invoke(lAsk, "pbAccept_Click")
            Assert.True(RfPanelAnalysisTests.prf_wait(10, Function() lInstrument.Device.JobName = ""), "the device's job was not stopped")
            Assert.True(RfPanelAnalysisTests.prf_wait(10, Function() lDevice.GetProtocol().IsTxCmdEnabled("START&MCO", lDevice.GetParameter("DEVICECOMMANDFLAGS", False))), "no analysis can start again")
            lInstrument.Device.Probe = "PAUSE"
            Assert.True(RfPanelAnalysisTests.prf_wait(10, Function() lDevice.GetParameter("PROBEPOSITION", False) = "PAUSE"), "the device is no longer read")
        Finally
            CloseDeviceLinks(lMain)
            lInstrument.Stop()
            lMain.Dispose()
        End Try
    End Sub

    ' A communication error on an iLIFE's open link asks whether to try again; when the device
    ' goes away meanwhile, the link's close is still shown as the device switched off.
    <Fact>
    Public Sub DeviceGoneAfterACommunicationErrorIsShown()
        TestDatabase.CreateDatabase()
        Dim lIp As String = ""
        Dim lInstrument As Global.Instrument.daInstrumentServer = RfPanelAnalysisTests.prf_startInstrument("6", lIp)
        Dim lMain As New Global.ValdaVo.mdiCheckstab
        Try
            Dim lPanel As Global.ValdaVo.RfPanel = RfPanelAnalysisTests.prf_openPanel(lMain, lIp)
            Dim lDevice As TeltaVan.Devices.Controllers.daDAQDevice = RfPanelAnalysisTests.prf_device(lPanel)
            Dim lError As New TeltaVan.Devices.Data.daDAQCommStatus
            lError.SetParameter("DAQCOMMSTATUS", "RESET ON ERROR", False)
            GetType(Global.ValdaVo.RfPanel).GetMethod("prs_runDeviceComm", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(lPanel, New Object() {lError})
            Dim lRetry As Object = RfPanelAnalysisTests.prf_get(lPanel, "daqErrorMessage")
            Assert.True(RfPanelAnalysisTests.prf_wait(5, Function() CType(lRetry, Control).Visible AndAlso lRetry.Action = "COMFATAL"), "no error shown")
            Assert.True(lDevice.IsOpened())

            lInstrument.Stop()
            Dim lOff As Object = RfPanelAnalysisTests.prf_get(lPanel, "daqAlertMessage")
            Assert.True(RfPanelAnalysisTests.prf_wait(30, Function() CType(lOff, Control).Visible AndAlso lOff.Action = "PANELCLOSE"), "the device's close is not shown")
        Finally
            CloseDeviceLinks(lMain)
            lInstrument.Stop()
            lMain.Dispose()
        End Try
    End Sub

End Class
