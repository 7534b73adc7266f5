' Keeps the panel form's layout in step with its window size, and switches between the control,
' graphic, parameters and settings layouts as the window is maximized or restored. ResizeBegin
' records the starting window state and sometimes the bounds, and the Resize handler reads them to
' restore the window when it leaves the maximized state. The first Resize call that finds
' pr_resizeSet false builds a fixed layout once. Later calls scale the controls through the resize
' helpers. pr_resizing blocks the handler from re-entering itself, and pr_lastWindowsState carries
' each final state into the next call.
Partial Public Class RfPanel
    Inherits Telerik.WinControls.UI.RadForm

#Region "Resize"

    ''' <summary>
    ''' Registers the bath panel, its three on/off picture pairs and its two labels with each of the
    ''' four resize helpers. Each entry is keyed by "BATH" plus the control name and uses the
    ''' control's current font size, width, height, top and left. Picture boxes pass 0 as the font
    ''' size because they have no text to scale. The values are read at the moment of the call, so
    ''' it must run while the controls still have the layout meant as the baseline.
    ''' </summary>
    Private Sub prs_bathDeviceSetResize()
        pr_resize.AddControlDefaults("BATH" & rpBath.Name, rpBath.Font.Size, rpBath.Width, rpBath.Height, rpBath.Top, rpBath.Left)
        pr_resize.AddControlDefaults("BATH" & pbLevelOn.Name, 0, pbLevelOn.Width, pbLevelOn.Height, pbLevelOn.Top, pbLevelOn.Left)
        pr_resize.AddControlDefaults("BATH" & pbLevelOff.Name, 0, pbLevelOff.Width, pbLevelOff.Height, pbLevelOff.Top, pbLevelOff.Left)
        pr_resize.AddControlDefaults("BATH" & pbHeaterOn.Name, 0, pbHeaterOn.Width, pbHeaterOn.Height, pbHeaterOn.Top, pbHeaterOn.Left)
        pr_resize.AddControlDefaults("BATH" & pbHeaterOff.Name, 0, pbHeaterOff.Width, pbHeaterOff.Height, pbHeaterOff.Top, pbHeaterOff.Left)
        pr_resize.AddControlDefaults("BATH" & pbCoolerOn.Name, 0, pbCoolerOn.Width, pbCoolerOn.Height, pbCoolerOn.Top, pbCoolerOn.Left)
        pr_resize.AddControlDefaults("BATH" & pbCoolerOff.Name, 0, pbCoolerOff.Width, pbCoolerOff.Height, pbCoolerOff.Top, pbCoolerOff.Left)
        pr_resize.AddControlDefaults("BATH" & rlBathTemperature.Name, rlBathTemperature.Font.Size, rlBathTemperature.Width, rlBathTemperature.Height, rlBathTemperature.Top, rlBathTemperature.Left)
        pr_resize.AddControlDefaults("BATH" & rlBathUdm.Name, rlBathUdm.Font.Size, rlBathUdm.Width, rlBathUdm.Height, rlBathUdm.Top, rlBathUdm.Left)

        ' The same nine entries go into the graphic helper, so that layout has its own record of
        ' the bath controls.
        pr_resizeGraphic.AddControlDefaults("BATH" & rpBath.Name, rpBath.Font.Size, rpBath.Width, rpBath.Height, rpBath.Top, rpBath.Left)
        pr_resizeGraphic.AddControlDefaults("BATH" & pbLevelOn.Name, 0, pbLevelOn.Width, pbLevelOn.Height, pbLevelOn.Top, pbLevelOn.Left)
        pr_resizeGraphic.AddControlDefaults("BATH" & pbLevelOff.Name, 0, pbLevelOff.Width, pbLevelOff.Height, pbLevelOff.Top, pbLevelOff.Left)
        pr_resizeGraphic.AddControlDefaults("BATH" & pbHeaterOn.Name, 0, pbHeaterOn.Width, pbHeaterOn.Height, pbHeaterOn.Top, pbHeaterOn.Left)
        pr_resizeGraphic.AddControlDefaults("BATH" & pbHeaterOff.Name, 0, pbHeaterOff.Width, pbHeaterOff.Height, pbHeaterOff.Top, pbHeaterOff.Left)
        pr_resizeGraphic.AddControlDefaults("BATH" & pbCoolerOn.Name, 0, pbCoolerOn.Width, pbCoolerOn.Height, pbCoolerOn.Top, pbCoolerOn.Left)
        pr_resizeGraphic.AddControlDefaults("BATH" & pbCoolerOff.Name, 0, pbCoolerOff.Width, pbCoolerOff.Height, pbCoolerOff.Top, pbCoolerOff.Left)
        pr_resizeGraphic.AddControlDefaults("BATH" & rlBathTemperature.Name, rlBathTemperature.Font.Size, rlBathTemperature.Width, rlBathTemperature.Height, rlBathTemperature.Top, rlBathTemperature.Left)
        pr_resizeGraphic.AddControlDefaults("BATH" & rlBathUdm.Name, rlBathUdm.Font.Size, rlBathUdm.Width, rlBathUdm.Height, rlBathUdm.Top, rlBathUdm.Left)

        ' The parameters helper gets the same entries again.
        pr_resizeParameters.AddControlDefaults("BATH" & rpBath.Name, rpBath.Font.Size, rpBath.Width, rpBath.Height, rpBath.Top, rpBath.Left)
        pr_resizeParameters.AddControlDefaults("BATH" & pbLevelOn.Name, 0, pbLevelOn.Width, pbLevelOn.Height, pbLevelOn.Top, pbLevelOn.Left)
        pr_resizeParameters.AddControlDefaults("BATH" & pbLevelOff.Name, 0, pbLevelOff.Width, pbLevelOff.Height, pbLevelOff.Top, pbLevelOff.Left)
        pr_resizeParameters.AddControlDefaults("BATH" & pbHeaterOn.Name, 0, pbHeaterOn.Width, pbHeaterOn.Height, pbHeaterOn.Top, pbHeaterOn.Left)
        pr_resizeParameters.AddControlDefaults("BATH" & pbHeaterOff.Name, 0, pbHeaterOff.Width, pbHeaterOff.Height, pbHeaterOff.Top, pbHeaterOff.Left)
        pr_resizeParameters.AddControlDefaults("BATH" & pbCoolerOn.Name, 0, pbCoolerOn.Width, pbCoolerOn.Height, pbCoolerOn.Top, pbCoolerOn.Left)
        pr_resizeParameters.AddControlDefaults("BATH" & pbCoolerOff.Name, 0, pbCoolerOff.Width, pbCoolerOff.Height, pbCoolerOff.Top, pbCoolerOff.Left)
        pr_resizeParameters.AddControlDefaults("BATH" & rlBathTemperature.Name, rlBathTemperature.Font.Size, rlBathTemperature.Width, rlBathTemperature.Height, rlBathTemperature.Top, rlBathTemperature.Left)
        pr_resizeParameters.AddControlDefaults("BATH" & rlBathUdm.Name, rlBathUdm.Font.Size, rlBathUdm.Width, rlBathUdm.Height, rlBathUdm.Top, rlBathUdm.Left)

        ' The settings helper gets the same entries again, so all four helpers know the bath
        ' controls.
        pr_resizeSettings.AddControlDefaults("BATH" & rpBath.Name, rpBath.Font.Size, rpBath.Width, rpBath.Height, rpBath.Top, rpBath.Left)
        pr_resizeSettings.AddControlDefaults("BATH" & pbLevelOn.Name, 0, pbLevelOn.Width, pbLevelOn.Height, pbLevelOn.Top, pbLevelOn.Left)
        pr_resizeSettings.AddControlDefaults("BATH" & pbLevelOff.Name, 0, pbLevelOff.Width, pbLevelOff.Height, pbLevelOff.Top, pbLevelOff.Left)
        pr_resizeSettings.AddControlDefaults("BATH" & pbHeaterOn.Name, 0, pbHeaterOn.Width, pbHeaterOn.Height, pbHeaterOn.Top, pbHeaterOn.Left)
        pr_resizeSettings.AddControlDefaults("BATH" & pbHeaterOff.Name, 0, pbHeaterOff.Width, pbHeaterOff.Height, pbHeaterOff.Top, pbHeaterOff.Left)
        pr_resizeSettings.AddControlDefaults("BATH" & pbCoolerOn.Name, 0, pbCoolerOn.Width, pbCoolerOn.Height, pbCoolerOn.Top, pbCoolerOn.Left)
        pr_resizeSettings.AddControlDefaults("BATH" & pbCoolerOff.Name, 0, pbCoolerOff.Width, pbCoolerOff.Height, pbCoolerOff.Top, pbCoolerOff.Left)
        pr_resizeSettings.AddControlDefaults("BATH" & rlBathTemperature.Name, rlBathTemperature.Font.Size, rlBathTemperature.Width, rlBathTemperature.Height, rlBathTemperature.Top, rlBathTemperature.Left)
        pr_resizeSettings.AddControlDefaults("BATH" & rlBathUdm.Name, rlBathUdm.Font.Size, rlBathUdm.Width, rlBathUdm.Height, rlBathUdm.Top, rlBathUdm.Left)

    End Sub

    ''' <summary>
    ''' Moves and resizes the bath controls for a new panel size. Top and Height are computed from
    ''' pHeight, and Left and Width from pWidth; each call also receives the control's current
    ''' value. Only pr_resize is consulted, and rpBath itself is left as it is.
    ''' </summary>
    Private Sub prs_resizeBathDevice(ByVal pWidth As Integer, ByVal pHeight As Integer)

        pbLevelOn.Top = pr_resize.GetTop(pbLevelOn.Name, pHeight, pbLevelOn.Top)
        pbLevelOn.Left = pr_resize.GetLeft(pbLevelOn.Name, pWidth, pbLevelOn.Left)
        pbLevelOn.Height = pr_resize.GetHeight(pbLevelOn.Name, pHeight, pbLevelOn.Height)
        pbLevelOn.Width = pr_resize.GetWidth(pbLevelOn.Name, pWidth, pbLevelOn.Width)

        pbLevelOff.Top = pr_resize.GetTop(pbLevelOff.Name, pHeight, pbLevelOff.Top)
        pbLevelOff.Left = pr_resize.GetLeft(pbLevelOff.Name, pWidth, pbLevelOff.Left)
        pbLevelOff.Height = pr_resize.GetHeight(pbLevelOff.Name, pHeight, pbLevelOff.Height)
        pbLevelOff.Width = pr_resize.GetWidth(pbLevelOff.Name, pWidth, pbLevelOff.Width)

        pbHeaterOn.Top = pr_resize.GetTop(pbHeaterOn.Name, pHeight, pbHeaterOn.Top)
        pbHeaterOn.Left = pr_resize.GetLeft(pbHeaterOn.Name, pWidth, pbHeaterOn.Left)
        pbHeaterOn.Height = pr_resize.GetHeight(pbHeaterOn.Name, pHeight, pbHeaterOn.Height)
        pbHeaterOn.Width = pr_resize.GetWidth(pbHeaterOn.Name, pWidth, pbHeaterOn.Width)

        pbHeaterOff.Top = pr_resize.GetTop(pbHeaterOff.Name, pHeight, pbHeaterOff.Top)
        pbHeaterOff.Left = pr_resize.GetLeft(pbHeaterOff.Name, pWidth, pbHeaterOff.Left)
        pbHeaterOff.Height = pr_resize.GetHeight(pbHeaterOff.Name, pHeight, pbHeaterOff.Height)
        pbHeaterOff.Width = pr_resize.GetWidth(pbHeaterOff.Name, pWidth, pbHeaterOff.Width)

        pbCoolerOn.Top = pr_resize.GetTop(pbCoolerOn.Name, pHeight, pbCoolerOn.Top)
        pbCoolerOn.Left = pr_resize.GetLeft(pbCoolerOn.Name, pWidth, pbCoolerOn.Left)
        pbCoolerOn.Height = pr_resize.GetHeight(pbCoolerOn.Name, pHeight, pbCoolerOn.Height)
        pbCoolerOn.Width = pr_resize.GetWidth(pbCoolerOn.Name, pWidth, pbCoolerOn.Width)

        pbCoolerOff.Top = pr_resize.GetTop(pbCoolerOff.Name, pHeight, pbCoolerOff.Top)
        pbCoolerOff.Left = pr_resize.GetLeft(pbCoolerOff.Name, pWidth, pbCoolerOff.Left)
        pbCoolerOff.Height = pr_resize.GetHeight(pbCoolerOff.Name, pHeight, pbCoolerOff.Height)
        pbCoolerOff.Width = pr_resize.GetWidth(pbCoolerOff.Name, pWidth, pbCoolerOff.Width)

        rlBathTemperature.Top = pr_resize.GetTop(rlBathTemperature.Name, pHeight, rlBathTemperature.Top)
        rlBathTemperature.Left = pr_resize.GetLeft(rlBathTemperature.Name, pWidth, rlBathTemperature.Left)
        rlBathTemperature.Height = pr_resize.GetHeight(rlBathTemperature.Name, pHeight, rlBathTemperature.Height)
        rlBathTemperature.Width = pr_resize.GetWidth(rlBathTemperature.Name, pWidth, rlBathTemperature.Width)
        ' The font size takes both dimensions, unlike the geometry, which uses one dimension for
        ' each value; it is passed the current size in points, and the result goes to SetFontSize
        ' with the label.
        pr_resize.SetFontSize(rlBathTemperature, pr_resize.GetFontSize(rlBathTemperature.Name, pWidth, pHeight, rlBathTemperature.Font.SizeInPoints))

        rlBathUdm.Top = pr_resize.GetTop(rlBathUdm.Name, pHeight, rlBathUdm.Top)
        rlBathUdm.Left = pr_resize.GetLeft(rlBathUdm.Name, pWidth, rlBathUdm.Left)
        rlBathUdm.Height = pr_resize.GetHeight(rlBathUdm.Name, pHeight, rlBathUdm.Height)
        rlBathUdm.Width = pr_resize.GetWidth(rlBathUdm.Name, pWidth, rlBathUdm.Width)
        pr_resize.SetFontSize(rlBathUdm, pr_resize.GetFontSize(rlBathUdm.Name, pWidth, pHeight, rlBathUdm.Font.SizeInPoints))

    End Sub

#End Region

    ''' <summary>
    ''' Fires when the user starts a drag or resize of the window. The starting state is always kept
    ''' for the Resize handler. Bounds are saved only for the normal panel in a normal window, so a
    ''' drag that starts maximized or on another layout leaves the earlier saved bounds in place.
    ''' </summary>
    Private Sub RfPanel_ResizeBegin(sender As Object, e As EventArgs) Handles Me.ResizeBegin
        pr_winstatestart = WindowState
        If pr_panelType = PanelType.NormalPanel AndAlso pr_winstatestart = FormWindowState.Normal Then
            pr_controlPanelTop = Top
            pr_controlPanelLeft = Left
            pr_controlPanelWidth = Width
            pr_controlPanelHeight = Height
        End If
    End Sub

    Private Sub RfPanel_Resize(sender As Object, e As EventArgs) Handles Me.Resize
        ' Setting Top, Left, Width or Height below raises Resize again, and pr_resizing makes
        ' those nested calls return at once. Minimized windows are skipped, so their tiny size is
        ' never used to scale controls.
        If pr_resizing OrElse Me.WindowState = System.Windows.Forms.FormWindowState.Minimized Then Exit Sub
        pr_resizing = True
        ' pr_resizeSet stays false until the first layout pass in the Else branch has run.
        If pr_resizeSet Then
            Select Case pr_panelType
                Case PanelType.NormalPanel
                    ' Maximizing the normal panel turns it into the graphic panel and then lays
                    ' that out.
                    If WindowState = FormWindowState.Maximized Then
                        prs_setGraphicPanel(False)
                        prs_resizeGraphic()
                    ElseIf pr_winstatestart = FormWindowState.Maximized Then
                        Top = pr_controlPanelTop
                        Left = pr_controlPanelLeft
                        Width = pr_controlPanelWidth
                        Height = pr_controlPanelHeight
                    Else
                        prs_resizeNormal()
                    End If
                Case PanelType.GraphicPanel
                    ' A return from maximized to a normal window no wider than 500 drops back to
                    ' the control panel. For example, a restore to width 480 switches the layout,
                    ' while 640 keeps the graphic layout and rescales it.
                    If WindowState = FormWindowState.Normal AndAlso Me.Width <= 500 AndAlso pr_lastWindowsState = FormWindowState.Maximized Then
                        prs_setControlPanel()
                        prs_resizeNormal()
                    Else
                        prs_resizeGraphic()
                    End If
                Case PanelType.ParametersPanel
                    ' Same fallback to the control panel as in the graphic case.
                    If WindowState = FormWindowState.Normal AndAlso Me.Width <= 500 AndAlso pr_lastWindowsState = FormWindowState.Maximized Then
                        prs_setControlPanel()
                        prs_resizeNormal()
                    Else
                        prs_resizeParameters()
                    End If
                Case PanelType.SettingsPanel
                    ' Same fallback to the control panel as in the graphic case.
                    If WindowState = FormWindowState.Normal AndAlso Me.Width <= 500 AndAlso pr_lastWindowsState = FormWindowState.Maximized Then
                        prs_setControlPanel()
                        prs_resizeNormal()
                    Else
                        prs_resizeSettings()
                    End If
            End Select
            ' Cleared only after the whole Select, so nested events stay blocked while the layout
            ' changes.
            pr_resizing = False
        Else
            ' *** SET size Normal parameter
            udgGrafico.PlotAreaTop = New Telerik.Charting.Styles.Unit("5%")
            udgGrafico.PlotAreaRight = New Telerik.Charting.Styles.Unit("2%")
            udgGrafico.PlotAreaLeft = New Telerik.Charting.Styles.Unit("18%")
            udgGrafico.PlotAreaBottom = New Telerik.Charting.Styles.Unit("20%")
            prs_setSizeNormal()

            ' Bounds are saved before the width is forced to 960. A later restore therefore
            ' returns to the size the form had on entry, not to the fixed layout width.
            pr_controlPanelTop = Top
            pr_controlPanelLeft = Left
            pr_controlPanelWidth = Width
            pr_controlPanelHeight = Height
            Me.Width = 960
            rlDeviceColor.Width = 950
            ' The normal size is set before the width change, and the parameters and settings
            ' sizes after it. The order of these calls decides which form width is in place when
            ' each one runs.
            prs_setSizeParameters()
            prs_setSizeSettings()
            rpBath.Width = rpPanels.Width
            ' Grows the bath panel by half the height difference between the chart and the probe
            ' panel. For example, a chart of 300 and a probe panel of 100 add 100. The Double
            ' produced by / is rounded back to Integer on assignment.
            rpBath.Height += (udgGrafico.Height - rpProbe.Height) / 2

            ' The battery panel takes the bath panel's final size.
            rpBattery.Width = rpBath.Width
            rpBattery.Height = rpBath.Height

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


            ' Each On/Off picture pair shares identical bounds, so both images sit in one spot.
            ' The three pairs are 50 wide at lefts of 15, 80 and 145, which leaves 15 pixels
            ' between them.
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

            ' The temperature and unit labels use the same coordinates as rlBattery and rlVolt,
            ' matching the battery panel's arrangement.
            rlBathTemperature.Top = 35
            rlBathTemperature.Left = 205
            rlBathUdm.Top = 40
            rlBathUdm.Left = 275

            ' Places the probe panel below the bath with the same gap that separates the sample
            ' panel's bottom from the bath's top. For example, a sample at 10 with height 80 and a
            ' bath at 100 give a gap of 10, so a bath 120 high puts the probe at 230.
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

            ' The progress bar sits 2 pixels under the label, so its position follows the label's
            ' height.
            rpbProbeLife.Top = rlProbeLife.Top + rlProbeLife.Height + 2
            rpbProbeLife.Left = 100

            rlCalibrationMsg.Top = 60
            rlCalibrationMsg.Left = 5
            rlCalibrationMsg.Width = 290

            udgGrafico.Top = rpPanels.Top
            udgGrafico.Left = 306
            udgGrafico.Width = 645
            ' The chart spans from the top of rpPanels to the bottom of the status bar. For
            ' example, panels at 40 and a status bar at 500 that is 30 high give 490.
            udgGrafico.Height = rpStatusBar.Top + rpStatusBar.Height - rpPanels.Top

            ' The status panel repeats the same sample-to-bath gap below the probe panel.
            rpStatus.Top = rpProbe.Top + rpProbe.Height + (rpBath.Top - rpSample.Top - rpSample.Height)
            ' Runs after every fixed position is set. pr_resizeSet is raised only after it, so
            ' this branch runs once.
            prs_setSizeGraphic()
            pr_resizeSet = True
            pr_resizing = False
        End If
        ' Kept for the next Resize, where the graphic, parameters and settings cases compare it
        ' with the new state to detect a restore from maximized. Minimized and re-entrant calls
        ' exit before this line, so they leave it unchanged.
        pr_lastWindowsState = WindowState
    End Sub
End Class
