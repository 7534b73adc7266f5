' Sets up and applies the size-dependent layout of the RfPanel2 form, and forwards option changes
' from the dhcGraphic control to the dagGraphic chart. ResizeBegin records the window state at the
' start of a resize and, for a normal panel, its bounds. Resize uses these values together with
' the shared flags pr_resizing, pr_resizeSet and pr_lastWindowsState. On its first pass it sets a
' fixed layout of about 960 pixels wide. After that, each pass picks a layout routine based on
' pr_panelType and the window state. prs_bathDeviceSetResize records the bath controls' starting
' geometry in the four resize helpers, and prs_resizeBathDevice reads it back from pr_resize.
Imports TeltaVan
Imports TeltaVan.Utilities
Imports DA.GraphicControls
Imports DA.Services
Imports DA.Utilities
Imports DA.Utilities.CentralCh
Imports Telerik.WinControls
Imports Telerik.WinControls.Data
Imports Telerik.WinControls.Enumerations
Imports Telerik.WinControls.UI
Imports Telerik.WinControls.UI.UiCollectionBase

Partial Public Class RfPanel2
    Inherits Telerik.WinControls.UI.RadForm
#Region "Private Variables"
#End Region

#Region "Private Methods"
    ''' <summary>
    ''' Records the current font size, width, height, top and left of each bath control in the four
    ''' resize helpers. Each entry's key is "BATH" followed by the control name. This captures
    ''' whatever geometry the controls have when it is called.
    ''' </summary>
    Private Sub prs_bathDeviceSetResize()
        ' The panel and the two labels store their real font size, while the picture boxes below
        ' pass 0 because they carry no text.
        pr_resize.AddControlDefaults("BATH" & rpBath.Name, rpBath.Font.Size, rpBath.Width, rpBath.Height, rpBath.Top, rpBath.Left)
        pr_resize.AddControlDefaults("BATH" & Me.pbLevelOn.Name, 0, Me.pbLevelOn.Width, Me.pbLevelOn.Height, Me.pbLevelOn.Top, Me.pbLevelOn.Left)
        pr_resize.AddControlDefaults("BATH" & Me.pbLevelOff.Name, 0, Me.pbLevelOff.Width, Me.pbLevelOff.Height, Me.pbLevelOff.Top, Me.pbLevelOff.Left)
        pr_resize.AddControlDefaults("BATH" & Me.pbHeaterOn.Name, 0, Me.pbHeaterOn.Width, Me.pbHeaterOn.Height, Me.pbHeaterOn.Top, Me.pbHeaterOn.Left)
        pr_resize.AddControlDefaults("BATH" & Me.pbHeaterOff.Name, 0, Me.pbHeaterOff.Width, Me.pbHeaterOff.Height, Me.pbHeaterOff.Top, Me.pbHeaterOff.Left)
        pr_resize.AddControlDefaults("BATH" & Me.pbCoolerOn.Name, 0, Me.pbCoolerOn.Width, Me.pbCoolerOn.Height, Me.pbCoolerOn.Top, Me.pbCoolerOn.Left)
        pr_resize.AddControlDefaults("BATH" & Me.pbCoolerOff.Name, 0, Me.pbCoolerOff.Width, Me.pbCoolerOff.Height, Me.pbCoolerOff.Top, Me.pbCoolerOff.Left)
        pr_resize.AddControlDefaults("BATH" & rlBathTemperature.Name, rlBathTemperature.Font.Size, rlBathTemperature.Width, rlBathTemperature.Height, rlBathTemperature.Top, rlBathTemperature.Left)
        pr_resize.AddControlDefaults("BATH" & rlBathUdm.Name, rlBathUdm.Font.Size, rlBathUdm.Width, rlBathUdm.Height, rlBathUdm.Top, rlBathUdm.Left)

        ' The same set of nine controls is registered in each helper, so the graphic, parameters
        ' and settings layouts each keep their own copy of the starting geometry.
        pr_resizeGraphic.AddControlDefaults("BATH" & rpBath.Name, rpBath.Font.Size, rpBath.Width, rpBath.Height, rpBath.Top, rpBath.Left)
        pr_resizeGraphic.AddControlDefaults("BATH" & Me.pbLevelOn.Name, 0, Me.pbLevelOn.Width, Me.pbLevelOn.Height, Me.pbLevelOn.Top, Me.pbLevelOn.Left)
        pr_resizeGraphic.AddControlDefaults("BATH" & Me.pbLevelOff.Name, 0, Me.pbLevelOff.Width, Me.pbLevelOff.Height, Me.pbLevelOff.Top, Me.pbLevelOff.Left)
        pr_resizeGraphic.AddControlDefaults("BATH" & Me.pbHeaterOn.Name, 0, Me.pbHeaterOn.Width, Me.pbHeaterOn.Height, Me.pbHeaterOn.Top, Me.pbHeaterOn.Left)
        pr_resizeGraphic.AddControlDefaults("BATH" & Me.pbHeaterOff.Name, 0, Me.pbHeaterOff.Width, Me.pbHeaterOff.Height, Me.pbHeaterOff.Top, Me.pbHeaterOff.Left)
        pr_resizeGraphic.AddControlDefaults("BATH" & Me.pbCoolerOn.Name, 0, Me.pbCoolerOn.Width, Me.pbCoolerOn.Height, Me.pbCoolerOn.Top, Me.pbCoolerOn.Left)
        pr_resizeGraphic.AddControlDefaults("BATH" & Me.pbCoolerOff.Name, 0, Me.pbCoolerOff.Width, Me.pbCoolerOff.Height, Me.pbCoolerOff.Top, Me.pbCoolerOff.Left)
        pr_resizeGraphic.AddControlDefaults("BATH" & rlBathTemperature.Name, rlBathTemperature.Font.Size, rlBathTemperature.Width, rlBathTemperature.Height, rlBathTemperature.Top, rlBathTemperature.Left)
        pr_resizeGraphic.AddControlDefaults("BATH" & rlBathUdm.Name, rlBathUdm.Font.Size, rlBathUdm.Width, rlBathUdm.Height, rlBathUdm.Top, rlBathUdm.Left)

        pr_resizeParameters.AddControlDefaults("BATH" & rpBath.Name, rpBath.Font.Size, rpBath.Width, rpBath.Height, rpBath.Top, rpBath.Left)
        pr_resizeParameters.AddControlDefaults("BATH" & Me.pbLevelOn.Name, 0, Me.pbLevelOn.Width, Me.pbLevelOn.Height, Me.pbLevelOn.Top, Me.pbLevelOn.Left)
        pr_resizeParameters.AddControlDefaults("BATH" & Me.pbLevelOff.Name, 0, Me.pbLevelOff.Width, Me.pbLevelOff.Height, Me.pbLevelOff.Top, Me.pbLevelOff.Left)
        pr_resizeParameters.AddControlDefaults("BATH" & Me.pbHeaterOn.Name, 0, Me.pbHeaterOn.Width, Me.pbHeaterOn.Height, Me.pbHeaterOn.Top, Me.pbHeaterOn.Left)
        pr_resizeParameters.AddControlDefaults("BATH" & Me.pbHeaterOff.Name, 0, Me.pbHeaterOff.Width, Me.pbHeaterOff.Height, Me.pbHeaterOff.Top, Me.pbHeaterOff.Left)
        pr_resizeParameters.AddControlDefaults("BATH" & Me.pbCoolerOn.Name, 0, Me.pbCoolerOn.Width, Me.pbCoolerOn.Height, Me.pbCoolerOn.Top, Me.pbCoolerOn.Left)
        pr_resizeParameters.AddControlDefaults("BATH" & Me.pbCoolerOff.Name, 0, Me.pbCoolerOff.Width, Me.pbCoolerOff.Height, Me.pbCoolerOff.Top, Me.pbCoolerOff.Left)
        pr_resizeParameters.AddControlDefaults("BATH" & rlBathTemperature.Name, rlBathTemperature.Font.Size, rlBathTemperature.Width, rlBathTemperature.Height, rlBathTemperature.Top, rlBathTemperature.Left)
        pr_resizeParameters.AddControlDefaults("BATH" & rlBathUdm.Name, rlBathUdm.Font.Size, rlBathUdm.Width, rlBathUdm.Height, rlBathUdm.Top, rlBathUdm.Left)

        pr_resizeSettings.AddControlDefaults("BATH" & rpBath.Name, rpBath.Font.Size, rpBath.Width, rpBath.Height, rpBath.Top, rpBath.Left)
        pr_resizeSettings.AddControlDefaults("BATH" & Me.pbLevelOn.Name, 0, Me.pbLevelOn.Width, Me.pbLevelOn.Height, Me.pbLevelOn.Top, Me.pbLevelOn.Left)
        pr_resizeSettings.AddControlDefaults("BATH" & Me.pbLevelOff.Name, 0, Me.pbLevelOff.Width, Me.pbLevelOff.Height, Me.pbLevelOff.Top, Me.pbLevelOff.Left)
        pr_resizeSettings.AddControlDefaults("BATH" & Me.pbHeaterOn.Name, 0, Me.pbHeaterOn.Width, Me.pbHeaterOn.Height, Me.pbHeaterOn.Top, Me.pbHeaterOn.Left)
        pr_resizeSettings.AddControlDefaults("BATH" & Me.pbHeaterOff.Name, 0, Me.pbHeaterOff.Width, Me.pbHeaterOff.Height, Me.pbHeaterOff.Top, Me.pbHeaterOff.Left)
        pr_resizeSettings.AddControlDefaults("BATH" & Me.pbCoolerOn.Name, 0, Me.pbCoolerOn.Width, Me.pbCoolerOn.Height, Me.pbCoolerOn.Top, Me.pbCoolerOn.Left)
        pr_resizeSettings.AddControlDefaults("BATH" & Me.pbCoolerOff.Name, 0, Me.pbCoolerOff.Width, Me.pbCoolerOff.Height, Me.pbCoolerOff.Top, Me.pbCoolerOff.Left)
        pr_resizeSettings.AddControlDefaults("BATH" & rlBathTemperature.Name, rlBathTemperature.Font.Size, rlBathTemperature.Width, rlBathTemperature.Height, rlBathTemperature.Top, rlBathTemperature.Left)
        pr_resizeSettings.AddControlDefaults("BATH" & rlBathUdm.Name, rlBathUdm.Font.Size, rlBathUdm.Width, rlBathUdm.Height, rlBathUdm.Top, rlBathUdm.Left)

    End Sub
    ''' <summary>
    ''' Repositions the six bath indicator images and the two bath labels through pr_resize. Each
    ''' lookup uses the control's plain Name and passes the control's current value as the last
    ''' argument. rpBath itself is not resized here.
    ''' </summary>
    Private Sub prs_resizeBathDevice(pWidth As Integer, pHeight As Integer)

        ' Top, Left, Height and Width are set one at a time, each from its own helper call. Top
        ' and Height are scaled against pHeight, and Left and Width against pWidth.
        Me.pbLevelOn.Top = pr_resize.GetTop(Me.pbLevelOn.Name, pHeight, Me.pbLevelOn.Top)
        Me.pbLevelOn.Left = pr_resize.GetLeft(Me.pbLevelOn.Name, pWidth, Me.pbLevelOn.Left)
        Me.pbLevelOn.Height = pr_resize.GetHeight(Me.pbLevelOn.Name, pHeight, Me.pbLevelOn.Height)
        Me.pbLevelOn.Width = pr_resize.GetWidth(Me.pbLevelOn.Name, pWidth, Me.pbLevelOn.Width)

        Me.pbLevelOff.Top = pr_resize.GetTop(Me.pbLevelOff.Name, pHeight, Me.pbLevelOff.Top)
        Me.pbLevelOff.Left = pr_resize.GetLeft(Me.pbLevelOff.Name, pWidth, Me.pbLevelOff.Left)
        Me.pbLevelOff.Height = pr_resize.GetHeight(Me.pbLevelOff.Name, pHeight, Me.pbLevelOff.Height)
        Me.pbLevelOff.Width = pr_resize.GetWidth(Me.pbLevelOff.Name, pWidth, Me.pbLevelOff.Width)

        Me.pbHeaterOn.Top = pr_resize.GetTop(Me.pbHeaterOn.Name, pHeight, Me.pbHeaterOn.Top)
        Me.pbHeaterOn.Left = pr_resize.GetLeft(Me.pbHeaterOn.Name, pWidth, Me.pbHeaterOn.Left)
        Me.pbHeaterOn.Height = pr_resize.GetHeight(Me.pbHeaterOn.Name, pHeight, Me.pbHeaterOn.Height)
        Me.pbHeaterOn.Width = pr_resize.GetWidth(Me.pbHeaterOn.Name, pWidth, Me.pbHeaterOn.Width)

        Me.pbHeaterOff.Top = pr_resize.GetTop(Me.pbHeaterOff.Name, pHeight, Me.pbHeaterOff.Top)
        Me.pbHeaterOff.Left = pr_resize.GetLeft(Me.pbHeaterOff.Name, pWidth, Me.pbHeaterOff.Left)
        Me.pbHeaterOff.Height = pr_resize.GetHeight(Me.pbHeaterOff.Name, pHeight, Me.pbHeaterOff.Height)
        Me.pbHeaterOff.Width = pr_resize.GetWidth(Me.pbHeaterOff.Name, pWidth, Me.pbHeaterOff.Width)

        Me.pbCoolerOn.Top = pr_resize.GetTop(Me.pbCoolerOn.Name, pHeight, Me.pbCoolerOn.Top)
        Me.pbCoolerOn.Left = pr_resize.GetLeft(Me.pbCoolerOn.Name, pWidth, Me.pbCoolerOn.Left)
        Me.pbCoolerOn.Height = pr_resize.GetHeight(Me.pbCoolerOn.Name, pHeight, Me.pbCoolerOn.Height)
        Me.pbCoolerOn.Width = pr_resize.GetWidth(Me.pbCoolerOn.Name, pWidth, Me.pbCoolerOn.Width)

        Me.pbCoolerOff.Top = pr_resize.GetTop(Me.pbCoolerOff.Name, pHeight, Me.pbCoolerOff.Top)
        Me.pbCoolerOff.Left = pr_resize.GetLeft(Me.pbCoolerOff.Name, pWidth, Me.pbCoolerOff.Left)
        Me.pbCoolerOff.Height = pr_resize.GetHeight(Me.pbCoolerOff.Name, pHeight, Me.pbCoolerOff.Height)
        Me.pbCoolerOff.Width = pr_resize.GetWidth(Me.pbCoolerOff.Name, pWidth, Me.pbCoolerOff.Width)

        Me.rlBathTemperature.Top = pr_resize.GetTop(Me.rlBathTemperature.Name, pHeight, Me.rlBathTemperature.Top)
        Me.rlBathTemperature.Left = pr_resize.GetLeft(Me.rlBathTemperature.Name, pWidth, Me.rlBathTemperature.Left)
        Me.rlBathTemperature.Height = pr_resize.GetHeight(Me.rlBathTemperature.Name, pHeight, Me.rlBathTemperature.Height)
        Me.rlBathTemperature.Width = pr_resize.GetWidth(Me.rlBathTemperature.Name, pWidth, Me.rlBathTemperature.Width)
        ' The label font is computed from both dimensions and the current size in points, and is
        ' applied after the box has been resized.
        pr_resize.SetFontSize(Me.rlBathTemperature, pr_resize.GetFontSize(Me.rlBathTemperature.Name, pWidth, pHeight, Me.rlBathTemperature.Font.SizeInPoints))

        Me.rlBathUdm.Top = pr_resize.GetTop(Me.rlBathUdm.Name, pHeight, Me.rlBathUdm.Top)
        Me.rlBathUdm.Left = pr_resize.GetLeft(Me.rlBathUdm.Name, pWidth, Me.rlBathUdm.Left)
        Me.rlBathUdm.Height = pr_resize.GetHeight(Me.rlBathUdm.Name, pHeight, Me.rlBathUdm.Height)
        Me.rlBathUdm.Width = pr_resize.GetWidth(Me.rlBathUdm.Name, pWidth, Me.rlBathUdm.Width)
        pr_resize.SetFontSize(Me.rlBathUdm, pr_resize.GetFontSize(Me.rlBathUdm.Name, pWidth, pHeight, Me.rlBathUdm.Font.SizeInPoints))
    End Sub

    ''' <summary>
    ''' Runs when the user starts a resize. The state saved here is what Resize later uses to tell a
    ''' restore from maximized apart from a plain resize.
    ''' </summary>
    Private Sub RfPanel_ResizeBegin(sender As Object, e As EventArgs) Handles Me.ResizeBegin
        pr_winstatestart = Me.WindowState
        ' Bounds are saved only for a normal panel that is not maximized, so restoring a graphic
        ' panel from maximized can return to them.
        If pr_panelType = PanelType.NormalPanel _
            AndAlso pr_winstatestart = System.Windows.Forms.FormWindowState.Normal Then
            pr_controlPanelTop = Me.Top
            pr_controlPanelLeft = Me.Left
            pr_controlPanelWidth = Me.Width
            pr_controlPanelHeight = Me.Height


        End If
    End Sub

    ''' <summary>
    ''' Lays out the form for its current size. The first pass after pr_resizeSet is cleared builds
    ''' the base layout, and later passes delegate to the layout routine for the panel type.
    ''' </summary>
    Private Sub RfPanel_Resize(sender As Object, e As EventArgs) Handles Me.Resize
        ' Changing Width, Height or Top inside this handler raises Resize again. The pr_resizing
        ' guard makes those nested calls exit at once. Minimizing also exits here, so neither the
        ' layout nor pr_lastWindowsState changes.
        If pr_resizing OrElse Me.WindowState = FormWindowState.Minimized Then Exit Sub
        pr_resizing = True
        If pr_resizeSet Then


            Select Case pr_panelType

                ' For a maximized graphic panel, the graphic layout is turned on and then scaled.
                ' A graphic panel that was maximized when ResizeBegin fired gets back the bounds
                ' saved earlier. Any other state uses the normal layout.
                Case PanelType.GraphicPanel
                    If Me.WindowState = FormWindowState.Maximized Then
                        Call prs_setGraphicPanel(False)
                        Call prs_resizeGraphic()
                    ElseIf pr_winstatestart = FormWindowState.Maximized Then
                        '-----da massimizzata a dimens precedente
                        Me.Top = pr_controlPanelTop
                        ' These assignments raise Resize again, but pr_resizing is still True, so
                        ' the nested call does nothing.
                        Me.Left = pr_controlPanelLeft
                        Me.Width = pr_controlPanelWidth
                        Me.Height = pr_controlPanelHeight
                    Else
                        Call prs_resizeNormal()
                    End If


                ' The parameters, settings and normal panels share one rule. If the window is back
                ' to Normal, is at most 500 wide and was Maximized on the previous pass, it
                ' returns to the control panel layout. For example, restoring to 480 wide switches
                ' back, while restoring to 520 stays in the panel's own layout.
                Case PanelType.ParametersPanel
                    If Me.WindowState = FormWindowState.Normal _
                        AndAlso Me.Width <= 500 AndAlso pr_lastWindowsState = FormWindowState.Maximized Then
                        Call prs_setControlPanel()
                        Call prs_resizeNormal()
                    Else
                        Call prs_resizeParameters()
                    End If

                Case PanelType.SettingsPanel
                    If Me.WindowState = FormWindowState.Normal _
                        AndAlso Me.Width <= 500 AndAlso pr_lastWindowsState = FormWindowState.Maximized Then
                        Call prs_setControlPanel()
                        Call prs_resizeNormal()
                    Else
                        Call prs_resizeSettings()
                    End If


                ' A normal panel that does not meet the switch-back rule is scaled with the
                ' graphic layout.
                Case PanelType.NormalPanel
                    If Me.WindowState = FormWindowState.Normal _
                        AndAlso Me.Width <= 500 AndAlso pr_lastWindowsState = FormWindowState.Maximized Then
                        Call prs_setControlPanel()
                        Call prs_resizeNormal()
                    Else
                        Call prs_resizeGraphic()
                    End If
            End Select


            ' The guard is cleared only after the panel's layout routine has finished.
            pr_resizing = False
        Else
            ' First pass: starts from the normal size and saves the current bounds as the restore
            ' target before the width is forced.
            Call prs_setSizeNormal()
            pr_controlPanelTop = Me.Top
            pr_controlPanelLeft = Me.Left
            pr_controlPanelWidth = Me.Width
            pr_controlPanelHeight = Me.Height
            ' The width change re-enters Resize, and the guard blocks that nested call.
            Me.Width = 960


            rlDeviceColor.Width = 950

            Call prs_setSizeParameters()
            Call prs_setSizeSettings()

            ' The bath panel takes the full width of rpPanels. Its height grows by half the
            ' difference between the chart and the probe panel, using the chart height from before
            ' it is recalculated further down. The Double from / is rounded when stored, half to
            ' even. For example, 100 + (301 - 100) / 2 = 200.5 gives 200.
            rpBath.Width = rpPanels.Width
            rpBath.Height = rpBath.Height + (dagGraphic.Height - rpProbe.Height) / 2
            ' The battery panel is sized to match the bath panel.
            rpBattery.Width = rpBath.Width
            rpBattery.Height = rpBath.Height

            ' The fixed pixel positions below set up the base layout inside each panel.
            rcbDosatore2.Top = 4
            rcbDosatore2.Left = 47
            rcbDosatore2.Width = 150
            rcbDosatore2.Height = 17

            pbBluetooth.Top = 31
            pbBluetooth.Left = 4

            ubBattery.Top = 25
            ubBattery.Left = 45
            ubBattery.Width = 150
            ubBattery.Height = 48

            rlBattery.Top = 35
            rlBattery.Left = 205
            rlVolt.Top = 40
            rlVolt.Left = 275

            ' Each on/off image pair shares the same spot, so only the visible member of the pair
            ' shows. The pairs are 65 pixels apart, which is a 50-pixel image plus a 15-pixel gap:
            ' 15, 80, 145.
            pbLevelOff.Top = 20
            pbLevelOff.Left = 15
            pbLevelOff.Width = 50
            pbLevelOff.Height = 50
            pbLevelOn.Top = 20
            pbLevelOn.Left = 15
            pbLevelOn.Width = 50
            pbLevelOn.Height = 50
            pbHeaterOff.Top = 20
            pbHeaterOff.Left = 80
            pbHeaterOff.Width = 50
            pbHeaterOff.Height = 50
            pbHeaterOn.Top = 20
            pbHeaterOn.Left = 80
            pbHeaterOn.Width = 50
            pbHeaterOn.Height = 50
            pbCoolerOff.Top = 20
            pbCoolerOff.Left = 145
            pbCoolerOff.Width = 50
            pbCoolerOff.Height = 50
            pbCoolerOn.Top = 20
            pbCoolerOn.Left = 145
            pbCoolerOn.Width = 50
            pbCoolerOn.Height = 50
            ' The bath temperature labels use the same offsets as the battery value labels (205/35
            ' and 275/40).
            rlBathTemperature.Top = 35
            rlBathTemperature.Left = 205
            rlBathUdm.Top = 40
            rlBathUdm.Left = 275

            ' The probe panel sits below the bath panel, separated by the same gap that lies
            ' between the bottom of rpSample and the top of rpBath. For example, with rpSample at
            ' 10 and 80 high, and rpBath at 100 and 200 high, the gap is 10 and the probe panel's
            ' top is 310.
            rpProbe.Top = rpBath.Top + rpBath.Height + (rpBath.Top - rpSample.Top - rpSample.Height)
            rpProbe.Left = rpBath.Left
            rpProbe.Height = rpBath.Height
            rpProbe.Width = rpBath.Width
            rbCalibrate.Top = 5
            rbCalibrate.Left = 5
            rbCalibrate.Width = 55
            rbCalibrate.Height = 52
            rlProbeLife.Top = 10
            rlProbeLife.Left = 100
            ' The progress bar is placed 2 pixels below the probe-life label, so it follows that
            ' label's height.
            rpbProbeLife.Top = rlProbeLife.Top + rlProbeLife.Height + 2
            rpbProbeLife.Left = 100
            rlCalibrationMsg.Top = 60
            rlCalibrationMsg.Left = 5
            rlCalibrationMsg.Width = 290

            ' The chart starts level with rpPanels and extends down to the bottom of the status
            ' bar, leaving room for dhcGraphic's height.
            dagGraphic.Top = rpPanels.Top
            dagGraphic.Left = 306
            dagGraphic.Width = 645
            dagGraphic.Height = rpStatusBar.Top + rpStatusBar.Height - rpPanels.Top - dhcGraphic.Height

            ' The status panel is placed below the probe panel, using the same gap as above.
            rpStatus.Top = rpProbe.Top + rpProbe.Height + (rpBath.Top - rpSample.Top - rpSample.Height)

            ' This runs only after the whole base layout is in place. Setting pr_resizeSet means
            ' later resizes take the first branch.
            Call prs_setSizeGraphic()
            pr_resizeSet = True
            pr_resizing = False
        End If
        ' Updated on every pass that is not skipped. The next pass compares against it when
        ' deciding whether to switch back from maximized.
        pr_lastWindowsState = Me.WindowState
    End Sub

#Region "dagGraphic management"
    ''' <summary>
    ''' Each dhcGraphic option change is copied straight onto the matching dagGraphic property.
    ''' </summary>
    Private Sub dhcGraphic_OnAutoScaleXChange(pValue As Boolean) Handles dhcGraphic.OnAutoScaleXChange
        dagGraphic.AutoXEnabled = pValue
    End Sub
    Private Sub dhcGraphic_OnAutoScaleYChange(pValue As Boolean) Handles dhcGraphic.OnAutoScaleYChange
        dagGraphic.AutoYEnabled = pValue
    End Sub
    Private Sub dhcGraphic_OnForecastChange(pValue As Boolean) Handles dhcGraphic.OnForecastChange
        dagGraphic.ForecastEnabled = pValue
    End Sub
    Private Sub dhcGraphic_OnGraphicModeChange(pGraphicMode As daAnalysisGraphic.GraphicType) Handles dhcGraphic.OnGraphicModeChange
        dagGraphic.GraphicMode = pGraphicMode
    End Sub
    Private Sub dhcGraphic_OnISTCChange(pISTC4 As Boolean) Handles dhcGraphic.OnISTCChange
        dagGraphic.ISTC4 = pISTC4
    End Sub

    ''' <summary>
    ''' The new analysis type is not read here. The limits are recalculated in prs_setGraphicLimits,
    ''' which is also used when the sample type changes.
    ''' </summary>
    Private Sub dhcGraphic_OnAnalysisTypeChange(pAnalysisType As daAnalysisGraphic.AnalysisType) Handles dhcGraphic.OnAnalysisTypeChange
        Call prs_setGraphicLimits()
    End Sub
    Private Sub dhcGraphic_OnSampleTypeChange() Handles dhcGraphic.OnSampleTypeChange
        Call prs_setGraphicLimits()
    End Sub
#End Region

#End Region

End Class
