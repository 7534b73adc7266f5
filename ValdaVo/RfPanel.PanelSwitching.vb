' Switches the form between a control view, a graphic view, a parameters view and a settings view
' by setting pr_panelType, resizing the chart's plot area margins and showing or hiding rpSettings
' and rpParameters. Every switch calls prs_disableParameters, so each view change disables the
' monitor and settings controls and clears the password and admin state. Leaving the control view
' while the window is in the Normal state saves the form's bounds in the pr_controlPanel fields,
' and rbControlPanel_Click later puts those bounds back. The remaining handlers redraw the chart
' when it raises its events, open the export, notes and report dialogs, and ask for confirmation
' before a counter reset.
Partial Public Class RfPanel
    Inherits Telerik.WinControls.UI.RadForm


    ''' <summary>
    ''' Puts the form back in its locked state. It sends an "UNLOCK" control command with the device
    ''' model and the arguments 3 and 4, disables the monitor and settings controls, shows both
    ''' password buttons again and hides the service buttons.
    ''' </summary>
    Private Sub prs_disableParameters()

        prs_sendControlCommand(pr_daqDevice.GetParameter("DEVICEMODEL"), "UNLOCK", 3, 4)

        'MONITOR
        rcbDispenser.Enabled = False
        rcbStabilabSimulation.Enabled = False
        rcbISTCDissolution.Enabled = False
        rbReportSelect.Enabled = False
        rrbCellsHistory.Enabled = False
        rrbCalibrations.Enabled = False
        rbReadAnalysis.Enabled = False


        'SETTINGS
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

        ' The password flags, the stored password and the admin labels are reset here along with
        ' the buttons, so they stay consistent with the controls disabled above. Any access
        ' granted before the switch must be obtained again.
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

        ' prs_disableParameters runs on every panel switch, so the chart's empty message is reset
        ' to the resource text each time.
        udgGrafico.ugGraphic.EmptyMessage = My.Resources.PI_daqGraphicEmptyMessage

    End Sub
    ''' <summary>
    ''' pResize is False only when the form is already maximized and the caller calls
    ''' prs_resizeGraphic itself.
    ''' </summary>
    Private Sub prs_setGraphicPanel(ByVal pResize As Boolean)
        Dim mLastTimeControl As Boolean = False

        ' Only the control view in a Normal window records its bounds. mLastTimeControl marks this
        ' case, so the window is resized to a fixed ratio below instead of calling
        ' prs_resizeGraphic.
        If pr_panelType = PanelType.NormalPanel And Me.WindowState = FormWindowState.Normal Then

            mLastTimeControl = True

            pr_controlPanelTop = Me.Top
            pr_controlPanelLeft = Me.Left
            pr_controlPanelWidth = Me.Width
            pr_controlPanelHeight = Me.Height
        End If

        pr_panelType = PanelType.GraphicPanel
        udgGrafico.HeaderVisible = True
        udgGrafico.TitleEnabled = True
        udgGrafico.LegendEnabled = True
        ' The graphic view uses larger top and right margins than the other views, to leave room
        ' for the header, title and legend switched on above.
        udgGrafico.PlotAreaTop = New Telerik.Charting.Styles.Unit("18%")
        udgGrafico.PlotAreaRight = New Telerik.Charting.Styles.Unit("25%")
        udgGrafico.PlotAreaLeft = New Telerik.Charting.Styles.Unit("15%")
        udgGrafico.PlotAreaBottom = New Telerik.Charting.Styles.Unit("10%")
        rpSettings.Visible = False
        rpParameters.Visible = False
        prs_disableParameters()
        If pResize Then
            If Me.WindowState = FormWindowState.Maximized Then
                prs_resizeGraphic()
            Else
                ' Coming from the control view in a Normal window, the width is set from the
                ' height at a 960:540 ratio. For example, a height of 540 gives a width of 960,
                ' and a height of 720 gives 1280. In every other case prs_resizeGraphic is called
                ' directly.
                If mLastTimeControl Then Me.Width = 960 * Me.Height / 540 Else prs_resizeGraphic()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Sets only the view state and the chart layout. Saving and restoring the window bounds is
    ''' left to the click handlers.
    ''' </summary>
    Private Sub prs_setControlPanel()

        pr_panelType = PanelType.NormalPanel
        udgGrafico.HeaderVisible = False
        udgGrafico.TitleEnabled = False
        udgGrafico.LegendEnabled = False
        udgGrafico.PlotAreaTop = New Telerik.Charting.Styles.Unit("5%")
        udgGrafico.PlotAreaRight = New Telerik.Charting.Styles.Unit("2%")
        udgGrafico.PlotAreaLeft = New Telerik.Charting.Styles.Unit("18%")
        udgGrafico.PlotAreaBottom = New Telerik.Charting.Styles.Unit("20%")
        rpSettings.Visible = False
        rpParameters.Visible = False
        prs_disableParameters()

    End Sub

    ''' <summary>
    ''' Uses the same plot margins as the control view. The only difference is that rpParameters is
    ''' made visible.
    ''' </summary>
    Private Sub prs_setParametersPanel()

        pr_panelType = PanelType.ParametersPanel
        udgGrafico.HeaderVisible = False
        udgGrafico.TitleEnabled = False
        udgGrafico.LegendEnabled = False
        udgGrafico.PlotAreaTop = New Telerik.Charting.Styles.Unit("5%")
        udgGrafico.PlotAreaRight = New Telerik.Charting.Styles.Unit("2%")
        udgGrafico.PlotAreaLeft = New Telerik.Charting.Styles.Unit("18%")
        udgGrafico.PlotAreaBottom = New Telerik.Charting.Styles.Unit("20%")
        rpSettings.Visible = False
        rpParameters.Visible = True
        prs_disableParameters()

    End Sub
    ''' <summary>
    ''' Like prs_setParametersPanel, except that rpSettings is shown instead of rpParameters.
    ''' </summary>
    Private Sub prs_setSettingsPanel()

        pr_panelType = PanelType.SettingsPanel
        udgGrafico.HeaderVisible = False
        udgGrafico.TitleEnabled = False
        udgGrafico.LegendEnabled = False
        udgGrafico.PlotAreaTop = New Telerik.Charting.Styles.Unit("5%")
        udgGrafico.PlotAreaRight = New Telerik.Charting.Styles.Unit("2%")
        udgGrafico.PlotAreaLeft = New Telerik.Charting.Styles.Unit("18%")
        udgGrafico.PlotAreaBottom = New Telerik.Charting.Styles.Unit("20%")
        rpParameters.Visible = False
        rpSettings.Visible = True
        prs_disableParameters()

    End Sub


    Private Sub rbGraphicPanel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbGraphicPanel.Click

        ' Clicking the button for the view already shown does nothing, so the saved control bounds
        ' and the password state are kept.
        If pr_panelType = PanelType.GraphicPanel Then Exit Sub
        prs_setGraphicPanel(True)

    End Sub

    Private Sub rbControlPanel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbControlPanel.Click

        If pr_panelType = PanelType.NormalPanel Then Exit Sub

        ' While maximized, the control view is never shown. Clicking the button switches to the
        ' graphic view instead, or does nothing if the graphic view is already shown.
        If Me.WindowState = FormWindowState.Maximized Then
            If pr_panelType = PanelType.GraphicPanel Then Exit Sub
            prs_setGraphicPanel(False)
            prs_resizeGraphic()

        Else

            prs_setControlPanel()
            ' Restores the bounds saved the last time the control view was left in a Normal
            ' window.
            Me.Top = pr_controlPanelTop
            Me.Left = pr_controlPanelLeft
            Me.Width = pr_controlPanelWidth
            Me.Height = pr_controlPanelHeight
        End If

    End Sub

    Private Sub rbParametersPanel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbParametersPanel.Click

        If pr_panelType = PanelType.ParametersPanel Then Exit Sub

        Dim mLastTimeControl As Boolean = False

        ' Same bounds-saving rule as in prs_setGraphicPanel. It is repeated here because
        ' prs_setParametersPanel does not save the bounds itself.
        If pr_panelType = PanelType.NormalPanel And Me.WindowState = FormWindowState.Normal Then

            mLastTimeControl = True

            pr_controlPanelTop = Me.Top
            pr_controlPanelLeft = Me.Left
            pr_controlPanelWidth = Me.Width
            pr_controlPanelHeight = Me.Height
        End If

        prs_setParametersPanel()
        If Me.WindowState = FormWindowState.Maximized Then
            prs_resizeParameters()
        Else
            ' Same 960:540 ratio rule as the graphic view. For example, a height of 600 gives a
            ' width of about 1067. Otherwise prs_resizeParameters lays out the panel.
            If mLastTimeControl Then Me.Width = 960 * Me.Height / 540 Else prs_resizeParameters()
        End If

        cbSatMode.Select(0, 0)

    End Sub

    Private Sub rbSettingsPanel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbSettingsPanel.Click

        If pr_panelType = PanelType.SettingsPanel Then Exit Sub

        Dim mLastTimeControl As Boolean = False

        ' Saves the control view bounds under the same condition as the other view switches.
        If pr_panelType = PanelType.NormalPanel And Me.WindowState = FormWindowState.Normal Then

            mLastTimeControl = True

            pr_controlPanelTop = Me.Top
            pr_controlPanelLeft = Me.Left
            pr_controlPanelWidth = Me.Width
            pr_controlPanelHeight = Me.Height
        End If

        prs_setSettingsPanel()
        If Me.WindowState = FormWindowState.Maximized Then
            prs_resizeSettings()
        Else
            If mLastTimeControl Then Me.Width = 960 * Me.Height / 540 Else prs_resizeSettings()
        End If

        ' Focus goes to rbPasswdC, which prs_disableParameters has just made visible again.
        rbPasswdC.Focus()

    End Sub


    Private Sub udgGrafico_OnExtrapolationOff() Handles udgGrafico.OnExtrapolationOff
        ' Turning extrapolation on or off redraws the chart only when the device's analysis type
        ' is MCL or DIT. For every other type the event is ignored.
        If pr_daqDevice.GetParameter("ANALYSISTYPE") = "MCL" OrElse pr_daqDevice.GetParameter("ANALYSISTYPE") = "DIT" Then
            prs_graphic(True)
        End If
    End Sub

    Private Sub udgGrafico_OnExtrapolationOn() Handles udgGrafico.OnExtrapolationOn
        If pr_daqDevice.GetParameter("ANALYSISTYPE") = "MCL" OrElse pr_daqDevice.GetParameter("ANALYSISTYPE") = "DIT" Then
            prs_graphic(True)
        End If
    End Sub
    Private Sub udgGrafico_OnPercOff() Handles udgGrafico.OnPercOff
        prs_graphic(True)
    End Sub
    Private Sub udgGrafico_OnPercOn() Handles udgGrafico.OnPercOn
        ' For MCC analyses, percentage mode is switched straight back off instead of redrawing.
        ' For all other types the chart is redrawn in percentage mode.
        If pr_daqDevice.GetParameter("ANALYSISTYPE") = "MCC" Then
            udgGrafico.PercentageMode = False
        Else
            prs_graphic(True)
        End If

    End Sub

    Private Sub udgGrafico_OnResizeRefresh() Handles udgGrafico.OnResizeRefresh
        prs_graphic(True)
    End Sub

    Private Sub udgGrafico_OnTypeWarning() Handles udgGrafico.OnTypeWarning
        ' AlertEnabled is False here, while the exception path in rbReport_Click sets it to True.
        ' This is a plain OK-only message with no action attached.
        daqAlertMessage.AlertEnabled = False
        daqAlertMessage.YesNo = False
        daqAlertMessage.OnlyWait = False
        daqAlertMessage.Message = "WARNING! SAMPLE TYPE OR ANALYSIS TYPE ARE DIFFERENT."
        daqAlertMessage.Action = ""
        prs_showDialog(daqAlertMessage)
    End Sub

    Private Sub rbChangeRepPar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbChangeRepPar.Click
        ' Needs VerifyPassword(False, False) to succeed, and then does anything only while the
        ' device is open.
        If VerifyPassword(False, False) = False Then Exit Sub

        If pr_daqDevice.IsOpened Then

            ' Ticks the export checkbox first, then loads the export popup from the device's
            ' current export type, per-analysis modes, attachment flag and five email parameters.
            If rcbExportON.IsChecked = False Then rcbExportON.IsChecked = True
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
            ' After prs_showDialog returns, the device's EXPORTENABLED parameter is set to True,
            ' matching the checkbox ticked above.
            pr_daqDevice.SetParameter("EXPORTENABLED", True)

        End If

    End Sub

    Private Sub rbNotes_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbNotes.Click

        ' The note popup is filled with the device's analysis description and the current pr_note
        ' before it is shown.
        daqPopUpSetNote.SetSampleName(pr_daqDevice.GetParameter("ANALYSISDESCRIPTION"))
        daqPopUpSetNote.SetParameter(pr_note)
        prs_showDialog(daqPopUpSetNote)

    End Sub

    Private Sub rbReport_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbReport.Click
        ' Takes the analysis ids currently plotted in the chart. It opens the RDLC report form
        ' only when all of them are IST or DIT analyses flagged simstabilab. Otherwise it uses the
        ' Telerik repAnalysis report.
        Dim mDBPath As String = SharedFunctions.GetDBPath()

        Try
            Dim mIds As ArrayList = udgGrafico.AnalysisIds
            If mIds.Count > 0 Then
                Dim analysisType As String

                Dim myRD As DataTable
                Dim isSimStabilab As Boolean

                Dim lUseRDLC As Boolean = False
                ' If the database cannot be opened, lUseRDLC stays False and the Telerik report is
                ' used.
                If pr_dbFunc.OpenDB(mDBPath, "", "", "", "") Then
                    lUseRDLC = True
                    Try
                        For Each tag As Object In mIds

                            ' The filter is built by joining each id into the text "ana_id = ". A
                            ' missing row or a failed query stops the loop and falls back to the
                            ' Telerik report.
                            myRD = pr_dbFunc.GetAnalysisDT("ana_id = " & tag, "")

                            If myRD Is Nothing OrElse myRD.Rows.Count <= 0 Then
                                'qUERY fallita
                                lUseRDLC = False
                                Exit For
                            End If
                            ' analysisType ends up holding the type of the last row checked. It is
                            ' passed to RfRDLCReports only when every id passed the test, so it is
                            ' then always IST or DIT.
                            analysisType = myRD.Rows(0)("type")
                            isSimStabilab = myRD.Rows(0)("simstabilab")
                            ' A single non-qualifying analysis decides the form. For example, with
                            ' ids 5 (IST, simstabilab) and 8 (MCL), the loop stops at 8 and the
                            ' Telerik report is shown.
                            If (analysisType <> "IST" AndAlso analysisType <> "DIT") OrElse Not isSimStabilab Then
                                lUseRDLC = False
                                Exit For
                            End If
                        Next
                    Finally
                        ' Closes the database even when reading a row throws. The exception then
                        ' reaches the outer Catch and is shown as an alert.
                        pr_dbFunc.CloseDB()
                    End Try
                End If

                Dim DisplayForecast As String = udgGrafico.DisplayMode
                ' In percentage mode the display code is remapped: MCO becomes MCP and REL becomes
                ' REP. Any other mode is passed through unchanged.
                If udgGrafico.PercentageMode Then
                    If DisplayForecast = "MCO" Then
                        DisplayForecast = "MCP"
                    ElseIf DisplayForecast = "REL" Then
                        DisplayForecast = "REP"
                    End If
                End If
                If lUseRDLC Then
                    Dim repFrm As New RfRDLCReports
                    repFrm.AnalysisIds = mIds
                    repFrm.AnalysisType = analysisType
                    repFrm.DisplayMode = DisplayForecast
                    repFrm.DisplayForecast = udgGrafico.DisplayForecast
                    repFrm.AutomaticX = udgGrafico.AutomaticScaleX
                    repFrm.AutomaticY = udgGrafico.AutomaticScaleY
                    repFrm.Show()
                Else
                    Dim repFrm As New RfReports
                    Dim reportSource = New Telerik.Reporting.InstanceReportSource()
                    reportSource.ReportDocument = New repAnalysis()
                    repFrm.rpvReports.ReportSource = reportSource
                    ' The report receives the chart's ids, sample type, display settings, axis
                    ' scaling, the filter point count and the legend position. Extrapolation is
                    ' always passed as an empty string.
                    reportSource.Parameters.Add(New Telerik.Reporting.Parameter("Ids", mIds))
                    reportSource.Parameters.Add(New Telerik.Reporting.Parameter("typId", udgGrafico.SampleTypeId))
                    reportSource.Parameters.Add(New Telerik.Reporting.Parameter("DisplayType", DisplayForecast))
                    reportSource.Parameters.Add(New Telerik.Reporting.Parameter("DisplayForecast", udgGrafico.DisplayForecast))
                    reportSource.Parameters.Add(New Telerik.Reporting.Parameter("AutomaticX", udgGrafico.AutomaticScaleX))
                    reportSource.Parameters.Add(New Telerik.Reporting.Parameter("AutomaticY", udgGrafico.AutomaticScaleY))
                    reportSource.Parameters.Add(New Telerik.Reporting.Parameter("Extrapolation", ""))
                    reportSource.Parameters.Add(New Telerik.Reporting.Parameter("FilterPointsCount", pr_filterPointsCount))
                    reportSource.Parameters.Add(New Telerik.Reporting.Parameter("LegendPosition", udgGrafico.ugGraphic.rchGraphic.Legend.Appearance.Position.AlignedPosition))

                    Dim printerSettings As New System.Drawing.Printing.PrinterSettings()
                    ' Margins are in hundredths of an inch, ordered left, right, top, bottom. This
                    ' gives a 0.59 inch left margin and 0.39 inch on the other sides.
                    printerSettings.DefaultPageSettings.Margins = _
                                                            New System.Drawing.Printing.Margins(59, 39, 39, 39)
                    Dim pageSettings =
                        New Telerik.Reporting.Drawing.PageSettings(printerSettings.DefaultPageSettings, printerSettings)
                    reportSource.ReportDocument.PageSettings = pageSettings
                    repFrm.rpvReports.RefreshReport()
                    repFrm.Show()
                End If

            Else
                ' With no analyses in the chart, no report is opened and no message is shown.
                Exit Sub
            End If

        Catch ex As Exception
            ' Any exception raised while choosing or building the report is shown as an alert with
            ' its message.
            daqAlertMessage.AlertEnabled = True
            daqAlertMessage.YesNo = False
            daqAlertMessage.OnlyWait = False
            daqAlertMessage.Message = ex.Message
            daqAlertMessage.Action = ""
            prs_showDialog(daqAlertMessage)
        End Try

    End Sub

    Private Sub rbReportSelect_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbReportSelect.Click

        ' After the password check, only one of the two checked radio buttons produces a report,
        ' both keyed by the device serial. If neither is checked, nothing happens.
        If VerifyPassword(False, False) = False Then Exit Sub

        If rrbCellsHistory.IsChecked Then
            prs_cellReport(pr_daqDevice.GetParameter("SERIAL"))
        ElseIf rrbCalibrations.IsChecked Then
            prs_calibrationReport(pr_daqDevice.GetParameter("SERIAL"))
        End If

    End Sub

    Private Sub rbCounterReset_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbCounterReset.Click
        ' Needs VerifyPassword(True, True) to succeed and an open device. The prompt appears only
        ' if the protocol enables all three commands SET&CST, SET&CMC and SET&CML for the device's
        ' command flags.
        If VerifyPassword(True, True) = False Then Exit Sub
        If pr_daqDevice.IsOpened Then
            Dim mFlags As Integer() = pr_daqDevice.GetParameter("DEVICECOMMANDFLAGS")
            If pr_daqDevice.GetProtocol.IsTxCmdEnabled("SET&CST", mFlags) AndAlso pr_daqDevice.GetProtocol.IsTxCmdEnabled("SET&CMC", mFlags) AndAlso pr_daqDevice.GetProtocol.IsTxCmdEnabled("SET&CML", mFlags) Then

                ' This method only asks for confirmation with a Yes/No dialog tagged with the
                ' action "COUNTERRESET". Nothing here sends the reset commands.
                daqAlertMessage.AlertEnabled = False
                daqAlertMessage.YesNo = True
                daqAlertMessage.OnlyWait = False
                daqAlertMessage.Message = My.Resources.PI_rbCounterReset
                daqAlertMessage.Action = "COUNTERRESET"
                prs_showDialog(daqAlertMessage)
            End If
        End If
    End Sub

End Class
