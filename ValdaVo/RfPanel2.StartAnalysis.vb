' Reads and updates the probe calibration and cell-life display, clears the stored calibration
' values, reloads a saved MCL analysis, and prepares and starts a new analysis on the acquisition
' device. Each method works through the shared pr_daqDevice parameter store by string key. Changes
' to the device are made by setting a parameter with True as the last argument and then writing
' the matching "SET&..." or other command. Before an analysis changes the correction factor or
' working temperature, the previous value is kept in a form field. CheckCalibration flips label
' colours on every call, so the blinking depends on it being called again and again.
Imports DA.Communications.Data
Imports DA.Communications.Interfaces
Imports TeltaVan.Devices.Controllers
Imports TeltaVan.Devices.Data
Imports TeltaVan.Interfaces
Imports DA.Devices.Controls

Partial Public Class RfPanel2
    Inherits Telerik.WinControls.UI.RadForm

    ''' <summary>
    ''' Builds the calibration label from the start and end dates and colours the cell-life bar by
    ''' the remaining life. It then chooses between a steady, flashing or reminder state using
    ''' PROBECALIBRATIONOK and whether the end date has passed.
    ''' </summary>
    Private Sub CheckCalibration()
        Dim mDate As Object = pr_daqDevice.GetParameter("PROBECALIBRATIONDATETIME", False)
        Dim mLife As Integer
        Dim mEnd As Object
        Dim mMsg As Object
        Dim mBlink As Boolean

        ' With no calibration date the label is cleared, but the end date may still be added
        ' below.
        If mDate Is Nothing Then
            rlCalibrationMsg.Text = ""
        Else
            ' Fixed-width yyyyMMdd strings sort in date order, so a plain string compare works.
            ' For example, 31/12/2000 gives "20001231", which is <= "20010101", so the probe
            ' counts as uncalibrated.
            If Format$(mDate, "yyyyMMdd") <= "20010101" Then
                rlCalibrationMsg.Text = My.Resources.PI_Uncalibred
            Else
                rlCalibrationMsg.Text = Format$(mDate, "dd/MM/yyyy")
            End If
        End If
        ' Blinking is the default. It is turned off only when a valid end date lies strictly after
        ' today. A missing end date, an old one, or one equal to today keeps it on.
        mBlink = True
        mEnd = pr_daqDevice.GetParameter("PROBECALIBRATIONENDTIME", False)
        If Not mEnd Is Nothing Then
            ' End dates on or before 1 Jan 2009 are not shown and leave blinking on. mEnd is an
            ' Object, so this comparison is late-bound.
            If mEnd > New Date(2009, 1, 1) Then
                rlCalibrationMsg.Text = rlCalibrationMsg.Text & " TO " & Format$(mEnd, "dd/MM/yyyy")
                If mEnd > Today Then
                    mBlink = False
                End If
            End If
        End If
        ' The version is compared by its numeric components. Matching iLIFE/iDRY units report
        ' remaining life directly. Other units report the percentage used, so 30 used shows as 70.
        If (pr_daqDevice.GetParameter("DEVICEMODEL", False) = "iLIFE" OrElse
           pr_daqDevice.GetParameter("DEVICEMODEL", False) = "iDRY") AndAlso
           daDAQConfiguration.VersionAtLeast(pr_daqDevice.GetParameter("ISERIESVER", False), "4.3.5") Then
            ' A negative life reading is ignored, so the bar keeps whatever value it already had.
            mLife = pr_daqDevice.GetParameter("ISERIESLIFE", False)
            If mLife >= 0 Then
                rpbProbeLife.Value1 = mLife
            End If
        Else
            rpbProbeLife.Value1 = 100 - pr_daqDevice.GetParameter("CELLLIFEPERC", False)
        End If

        ' The text is cleared first so "CHANGE CELL" appears only in the zero-or-below band.
        rpbProbeLife.Text = ""
        ' Bands are: 0 or less is red with "CHANGE CELL"; 1–20 is red; 21–40 is yellow; above 40
        ' is green. For example, a life of 35 shows yellow with black text. BackColor2–4 are set
        ' through a cast to LightVisualElement to give the gradient shades.
        If rpbProbeLife.Value1 <= 0 Then
            rpbProbeLife.ProgressBarElement.IndicatorElement1.BackColor = Color.FromArgb(255, 0, 0)
            CType(rpbProbeLife.ProgressBarElement.IndicatorElement1, Telerik.WinControls.UI.LightVisualElement).BackColor2 = Color.FromArgb(235, 164, 179)
            CType(rpbProbeLife.ProgressBarElement.IndicatorElement1, Telerik.WinControls.UI.LightVisualElement).BackColor3 = Color.FromArgb(210, 45, 74)
            CType(rpbProbeLife.ProgressBarElement.IndicatorElement1, Telerik.WinControls.UI.LightVisualElement).BackColor4 = Color.FromArgb(213, 49, 76)
            rpbProbeLife.Text = "CHANGE CELL"
            rpbProbeLife.ProgressBarElement.TextElement.ForeColor = Color.FromArgb(255, 0, 0)
        ElseIf rpbProbeLife.Value1 <= 20 Then
            rpbProbeLife.ProgressBarElement.IndicatorElement1.BackColor = Color.FromArgb(255, 0, 0)
            CType(rpbProbeLife.ProgressBarElement.IndicatorElement1, Telerik.WinControls.UI.LightVisualElement).BackColor2 = Color.FromArgb(235, 164, 179)
            CType(rpbProbeLife.ProgressBarElement.IndicatorElement1, Telerik.WinControls.UI.LightVisualElement).BackColor3 = Color.FromArgb(210, 45, 74)
            CType(rpbProbeLife.ProgressBarElement.IndicatorElement1, Telerik.WinControls.UI.LightVisualElement).BackColor4 = Color.FromArgb(213, 49, 76)
            rpbProbeLife.ProgressBarElement.TextElement.ForeColor = Color.FromArgb(255, 0, 0)
        ElseIf rpbProbeLife.Value1 <= 40 Then
            rpbProbeLife.ProgressBarElement.IndicatorElement1.BackColor = Color.FromArgb(255, 255, 0)
            CType(rpbProbeLife.ProgressBarElement.IndicatorElement1, Telerik.WinControls.UI.LightVisualElement).BackColor2 = Color.FromArgb(235, 235, 179)
            CType(rpbProbeLife.ProgressBarElement.IndicatorElement1, Telerik.WinControls.UI.LightVisualElement).BackColor3 = Color.FromArgb(210, 210, 74)
            CType(rpbProbeLife.ProgressBarElement.IndicatorElement1, Telerik.WinControls.UI.LightVisualElement).BackColor4 = Color.FromArgb(213, 213, 76)
            rpbProbeLife.ProgressBarElement.TextElement.ForeColor = Color.FromArgb(0, 0, 0)
        Else
            rpbProbeLife.ProgressBarElement.IndicatorElement1.BackColor = Color.FromArgb(0, 255, 0)
            CType(rpbProbeLife.ProgressBarElement.IndicatorElement1, Telerik.WinControls.UI.LightVisualElement).BackColor2 = Color.FromArgb(164, 235, 179)
            CType(rpbProbeLife.ProgressBarElement.IndicatorElement1, Telerik.WinControls.UI.LightVisualElement).BackColor3 = Color.FromArgb(45, 210, 74)
            CType(rpbProbeLife.ProgressBarElement.IndicatorElement1, Telerik.WinControls.UI.LightVisualElement).BackColor4 = Color.FromArgb(49, 213, 76)
            rpbProbeLife.ProgressBarElement.TextElement.ForeColor = Color.FromArgb(0, 0, 0)
        End If
        ' When the calibration flag is missing or False, the background goes transparent and the
        ' text toggles between red and transparent on each call, so the label flashes red.
        mMsg = pr_daqDevice.GetParameter("PROBECALIBRATIONOK", False)
        If mMsg Is Nothing OrElse mMsg = False Then
            rlCalibrationMsg.BackColor = System.Drawing.Color.Transparent
            If rlCalibrationMsg.ForeColor = Color.Red Then
                rlCalibrationMsg.ForeColor = System.Drawing.Color.Transparent
            Else
                rlCalibrationMsg.ForeColor = System.Drawing.Color.Red
            End If
        Else
            ' The reminder dialog opens only when the background is still transparent, which is
            ' the first call of a blinking period. The background is then set to OrangeRed, so
            ' later calls do not reopen it.
            If mBlink Then
                If rlCalibrationMsg.BackColor = System.Drawing.Color.Transparent Then
                    ' The reminder is skipped while the alert is already showing an action that
                    ' starts with "MCLCONTINUE", so it does not replace that prompt.
                    If Not daqAlertMessage.Visible OrElse Not daqAlertMessage.Action.StartsWith("MCLCONTINUE") Then
                        daqAlertMessage.AlertEnabled = False
                        daqAlertMessage.YesNo = False
                        daqAlertMessage.OnlyWait = False
                        daqAlertMessage.Message = My.Resources.PI_RememberProbe
                        daqAlertMessage.Action = "TO-CALIBRATE"
                        prs_showDialog(daqAlertMessage)
                    End If
                End If
                ' On the orange-red background the text alternates between black and orange-red on
                ' each call, so it appears to flash.
                rlCalibrationMsg.BackColor = Color.OrangeRed
                If rlCalibrationMsg.ForeColor = Color.Black Then
                    rlCalibrationMsg.ForeColor = Color.OrangeRed
                Else
                    rlCalibrationMsg.ForeColor = Color.Black
                End If
            Else
                ' Returning to a transparent background re-arms the reminder for the next blinking
                ' period.
                rlCalibrationMsg.BackColor = Color.Transparent
                rlCalibrationMsg.ForeColor = Color.Black
            End If
        End If

    End Sub

    ''' <summary>
    ''' Resets the values CheckCalibration reads. With CELLLIFEPERC at 0, a unit on the
    ''' percentage-used path shows 100. PROBECALIBRATIONOK set to False sends CheckCalibration to
    ''' its flashing-red branch.
    ''' </summary>
    Private Sub ResetProbeCalibration()
        pr_daqDevice.SetParameter("PROBECALIBRATIONDATETIME", Nothing, False)
        pr_daqDevice.SetParameter("PROBECALIBRATIONENDTIME", Nothing, False)
        pr_daqDevice.SetParameter("CELLLIFEPERC", 0, False)
        pr_daqDevice.SetParameter("PROBECALIBRATIONOK", False, False)
    End Sub

    ''' <summary>
    ''' Loads analysis pAnaId from the database into the device parameters. It then repeats the
    ''' setup of the MCL case in prs_startAnalisi, but finishes with MCLRES instead of
    ''' START&amp;MCL. It returns True only when loading succeeds and the setup raises no exception;
    ''' if the database cannot be opened it returns False and does nothing.
    ''' </summary>
    Private Function prf_restartMCL(ByVal pAnaId As Integer) As Boolean
        Dim sDB As String
        Dim mDevModel As String
        Dim mRet As Boolean = False

        sDB = SharedFunctions.GetDBPath
        If pr_dbFunc.OpenDB(sDB, "", "", "", "") = True Then
            Try
                ' A failure while loading is swallowed and leaves mRet False. The database is
                ' closed in both cases.
                mRet = pr_dbFunc.LoadAnalysis(pr_daqDevice, pAnaId)
            Catch ex As Exception
            End Try
            pr_dbFunc.CloseDB()
            Try
                If mRet Then
                    ' Progress timing starts from the stored analysis start time, not the current
                    ' time.
                    pr_startProgress = CDate(pr_daqDevice.GetParameter("ANALYSISSTARTDATETIME", False))
                    pr_daqDevice.SetParameter("MCLDURATIONEND", False, False)
                    rpbProgress.Maximum = pr_daqDevice.GetParameter("MCLDURATION", False)
                    rpbProgress.Value1 = 0
                    rpbProgress.Visible = True

                    ' As in the MCL start: when MCLWITHFC is off, the current correction factor is
                    ' saved in pr_mclFC before the device factor is set to 0.
                    If Not pr_daqDevice.GetParameter("MCLWITHFC", False) Then
                        pr_mclFC = pr_daqDevice.GetParameter("CORRECTIONFACTOR", False)
                        pr_daqDevice.SetParameter("CORRECTIONFACTOR", 0, True)
                        pr_daqDevice.Write("SET&FCO")
                    End If
                    If pr_daqDevice.GetParameter("MCLWITHAUTOSCALE", False) Then
                        pr_daqDevice.Write("SCALEDOWN")
                    End If

                    mDevModel = pr_daqDevice.GetParameter("DEVICEMODEL", False)
                    If mDevModel = "iLIFE" OrElse mDevModel = "iDRY" Then
                        ' iLIFE and iDRY units also get the LOCKWD control command.
                        prs_sendControlCommand(mDevModel, "LOCKWD", 0, 4)
                    End If

                    ' MCLRES is sent last, after the correction factor and scale have been set up.
                    pr_daqDevice.Write("MCLRES")

                End If
            Catch ex As Exception
                ' Any setup exception reports failure, but commands already written to the device
                ' stay in effect.
                mRet = False
            End Try
        End If

        Return mRet

    End Function
    ''' <summary>
    ''' Works only when the device is open. It writes the analysis details (with ANALYSISID 0),
    ''' clears the graph, and applies setup for the analysis type. It then asks for confirmation or
    ''' writes "START&amp;" plus the type directly.
    ''' </summary>
    Private Sub prs_startAnalisi(ByVal pAnalysisType As String, ByVal pProjectCode As String, ByVal pSubProject As String,
                                 ByVal pSampleType As String, ByVal pSample As String, ByVal pConfirm As Boolean)

        If pr_daqDevice.IsOpened Then
            pr_daqDevice.SetParameter("ANALYSISID", 0, False)
            pr_daqDevice.SetParameter("ANALYSISPROJECT", pProjectCode, False)
            pr_daqDevice.SetParameter("ANALYSISSUBPROJECT", pSubProject, False)
            pr_daqDevice.SetParameter("ANALYSISTYPE", pAnalysisType, False)
            pr_daqDevice.SetParameter("SAMPLETYPE", pSampleType, False)
            pr_daqDevice.SetParameter("ANALYSISDESCRIPTION", pSample, False)
            pr_daqDevice.SetParameter("ANALYSISNOTE", "", False)
            ' The preset flag is used once. It is passed to the device for this IST run and then
            ' both flags are cleared, so a later IST does not preset unless they are set again.
            If pAnalysisType = "IST" Then
                pr_daqDevice.SetParameter("PRESETFCO", pr_presetFCO, False)
                pr_presetFCO = False
                pr_presetFCOEnabled = False
            Else
                pr_daqDevice.SetParameter("PRESETFCO", False, False)
            End If

            prs_clearGraphic(pAnalysisType, pSample, pSampleType)

            Select Case pAnalysisType
                Case "SAT"
                    ' sistemo i giusti parametri per l'analisi 
                    rpbProgress.Maximum = (pr_daqDevice.GetParameter("MCOMEMORIES", False) * 4) - 10
                    rpbProgress.Value1 = 0
                    rpbProgress.Visible = True
                    ' Only bottom temperatures 2 and 4 change the working temperature. DRY and
                    ' iDRY take the literal value, and other models take the matching form field.
                    ' Any other setting leaves the temperature unchanged.
                    If pr_daqDevice.GetParameter("SATURATIONBOTTOMTEMPERATURE", False) = 2 Then
                        ' The original working temperature is captured only while pr_workTempReset
                        ' is False. Later starts therefore keep the first value rather than one
                        ' this code has already changed.
                        If Not pr_workTempReset Then
                            pr_workTempTriggered = False
                            pr_workTempReset = True
                            pr_workTempOriginal = pr_daqDevice.GetParameter("WORKINGTEMPERATURE", False)
                        End If
                        If (pr_daqDevice.GetParameter("DEVICEMODEL", False) = "DRY" OrElse pr_daqDevice.GetParameter("DEVICEMODEL", False) = "iDRY") Then
                            pr_daqDevice.SetParameter("WORKINGTEMPERATURE", 2, True)
                        Else
                            pr_daqDevice.SetParameter("WORKINGTEMPERATURE", pr_2_workingtemp, True)
                        End If
                        pr_daqDevice.Write("SET&TMP")
                    ElseIf pr_daqDevice.GetParameter("SATURATIONBOTTOMTEMPERATURE", False) = 4 Then
                        If Not pr_workTempReset Then
                            pr_workTempTriggered = False
                            pr_workTempReset = True
                            pr_workTempOriginal = pr_daqDevice.GetParameter("WORKINGTEMPERATURE", False)
                        End If
                        If (pr_daqDevice.GetParameter("DEVICEMODEL", False) = "DRY" OrElse pr_daqDevice.GetParameter("DEVICEMODEL", False) = "iDRY") Then
                            pr_daqDevice.SetParameter("WORKINGTEMPERATURE", 4, True)
                        Else
                            pr_daqDevice.SetParameter("WORKINGTEMPERATURE", pr_4_workingtemp, True)
                        End If
                        pr_daqDevice.Write("SET&TMP")
                    End If

                Case "MCO"
                    rpbProgress.Maximum = (pr_daqDevice.GetParameter("MCOMEMORIES", False) * 2) - 10
                    rpbProgress.Value1 = 0
                    rpbProgress.Visible = True
                Case "IST"
                    rpbProgress.Maximum = (pr_daqDevice.GetParameter("MCOMEMORIES", False) * 2) - 10
                    rpbProgress.Value1 = 0
                    rpbProgress.Visible = True
                Case "FST"
                    rpbProgress.Maximum = (pr_daqDevice.GetParameter("MCOMEMORIES", False) * 2) - 10
                    rpbProgress.Value1 = 0
                    rpbProgress.Visible = True
                    ' FST saves the current correction factor in pr_fstFC, zeroes it on the
                    ' device, and scales up.
                    pr_fstFC = pr_daqDevice.GetParameter("CORRECTIONFACTOR", False)
                    pr_daqDevice.SetParameter("CORRECTIONFACTOR", 0, True)
                    pr_daqDevice.Write("SET&FCO")
                    pr_daqDevice.Write("SCALEUP")
                Case "MCC"
                    rpbProgress.Maximum = (pr_daqDevice.GetParameter("MCOMEMORIES", False) * 2) - 10
                    rpbProgress.Value1 = 0
                    rpbProgress.Visible = True
                    ' MCC does the same with pr_mccFC and also switches the working temperature to
                    ' MCCTEMPERATURE, saving the original once as above.
                    pr_mccFC = pr_daqDevice.GetParameter("CORRECTIONFACTOR", False)
                    pr_daqDevice.SetParameter("CORRECTIONFACTOR", 0, True)
                    pr_daqDevice.Write("SET&FCO")
                    pr_daqDevice.Write("SCALEUP")
                    If Not pr_workTempReset Then
                        pr_workTempTriggered = False
                        pr_workTempReset = True
                        pr_workTempOriginal = pr_daqDevice.GetParameter("WORKINGTEMPERATURE", False)
                    End If
                    pr_daqDevice.SetParameter("WORKINGTEMPERATURE", pr_daqDevice.GetParameter("MCCTEMPERATURE", False), True)
                    pr_daqDevice.Write("SET&TMP")

                Case "MCL"
                    ' MCL progress is measured against MCLDURATION instead of the memory count.
                    ' The end flag is cleared before starting.
                    pr_daqDevice.SetParameter("MCLDURATIONEND", False, False)
                    rpbProgress.Maximum = pr_daqDevice.GetParameter("MCLDURATION", False)

                    rpbProgress.Value1 = 0
                    rpbProgress.Visible = True
                    If Not pr_daqDevice.GetParameter("MCLWITHFC", False) Then
                        pr_mclFC = pr_daqDevice.GetParameter("CORRECTIONFACTOR", False)
                        pr_daqDevice.SetParameter("CORRECTIONFACTOR", 0, True)
                        pr_daqDevice.Write("SET&FCO")
                    End If
                    If pr_daqDevice.GetParameter("MCLWITHAUTOSCALE", False) Then
                        pr_daqDevice.Write("SCALEDOWN")
                    End If
            End Select
            ' Confirmation is asked only when pConfirm is True and the dispenser is enabled. For
            ' IST it is asked only when the beaker is not closed, so an IST with BEKERCLOSED True
            ' starts at once. The alert's action carries the same "START&" command that would
            ' otherwise be written.
            If pConfirm AndAlso pr_daqDevice.GetParameter("DISPENSERENABLED", False) AndAlso
               ((pr_daqDevice.GetParameter("BEKERCLOSED", False) = False AndAlso pAnalysisType = "IST") OrElse
                pAnalysisType <> "IST") Then
                daqAlertMessage.AlertEnabled = False
                daqAlertMessage.Message = My.Resources.PI_startAnalisiMex
                daqAlertMessage.YesNo = False
                daqAlertMessage.OnlyWait = False
                daqAlertMessage.Action = "START&" + pAnalysisType
                prs_showDialog(daqAlertMessage)
            Else
                pr_daqDevice.Write("START&" + pAnalysisType)
            End If

        End If

    End Sub

End Class
