' Handles the option controls of a chart user control by linking Telerik checkbox, radio-button
' and dropdown events to chart rebuilds, paired-checkbox exclusion and events raised to the host.
' prs_refreshGraphics clears ugGraphic, resets the axis bounds and re-adds one series per stored
' analysis from the parallel pr_ arrays. The mode radio buttons call GraphicRefresh and then
' prs_refreshGraphics, and pr_toggle stops the two ISTC checkboxes from re-entering each other's
' handlers. The percentage option is stored in pr_perc and My.Settings, and it can stay checked
' only while the relative mode is selected. prs_resizeRight rescales the header and each option
' control through pr_resize.
Imports TeltaVan

Partial Public Class ucDAQGrafico
    Inherits System.Windows.Forms.UserControl

#Region "protected"

    ''' <summary>
    ''' Rebuilds the whole chart from the stored per-analysis arrays, so any option that only
    ''' changes presentation can call it without reloading data.
    ''' </summary>
    Protected Sub prs_refreshGraphics()
        ugGraphic.ClearGraphic()

        ' The bounds are reset to inverted extremes, with the minimum high and the maximum low,
        ' before the series are re-added, so the ranges of earlier series do not carry over.
        pr_minX = 10000
        pr_maxX = 0
        pr_minY = 80000
        pr_maxY = -80000

        ' With pr_numAnalysis at 0 the body never runs and the chart stays cleared; otherwise
        ' indices 0 through pr_numAnalysis - 1 must be valid in every pr_ array used below.
        For i As Object = 0 To pr_numAnalysis - 1
            ' The alternate title pr_title2(i) is used only when rcbISTC4 is visible and checked
            ' and that title is non-empty, because a Nothing or empty string is not greater than
            ' "". In every other case the plain pr_title(i) is used.
            If rcbISTC4.Visible AndAlso rcbISTC4.Checked AndAlso pr_title2(i) > "" Then
                prf_graphicAdd(pr_sampleCode(i), pr_title2(i), pr_sampleTypeId(i), pr_analysisType(i), pr_analysisSamples(i), pr_analysisFilterPoints(i), False, 0)
            Else
                prf_graphicAdd(pr_sampleCode(i), pr_title(i), pr_sampleTypeId(i), pr_analysisType(i), pr_analysisSamples(i), pr_analysisFilterPoints(i), False, 0)
            End If
        Next
    End Sub

#End Region

#Region "public"

#End Region

#Region "Designer"

    ''' <summary>
    ''' Restores the saved percentage preference. If relative mode is not selected, the rcbPerc
    ''' handler unchecks the box again, but pr_perc keeps True so relative mode can restore it
    ''' later.
    ''' </summary>
    Private Sub ucDAQGraphic_Load(sender As Object, e As System.EventArgs) Handles MyBase.Load
        pr_perc = My.Settings.percentuale
        rcbPerc.Checked = pr_perc
    End Sub

    Private Sub rddlSampleType_SelectedValueChanged(sender As Object, e As EventArgs) Handles rddlSampleType.SelectedValueChanged
        ' While pr_noTypeRefresh is set, selection changes are ignored completely and pr_typId is
        ' not updated.
        If pr_noTypeRefresh Then Exit Sub
        ' Redraws only when the selection differs from pr_typId, so picking the already active
        ' type again triggers no refresh.
        If rddlSampleType.SelectedValue IsNot Nothing AndAlso rddlSampleType.SelectedValue <> pr_typId Then
            pr_typId = CInt(rddlSampleType.SelectedValue)
            GraphicRefresh()
        End If
    End Sub

    ''' <summary>
    ''' Only tells the host about the forecast state. Nothing is redrawn here.
    ''' </summary>
    Private Sub rcbForecast_ToggleStateChanged(sender As Object, args As Telerik.WinControls.UI.StateChangedEventArgs) Handles rcbForecast.ToggleStateChanged
        If rcbForecast.Checked Then
            RaiseEvent OnExtrapolationOn()
        Else
            RaiseEvent OnExtrapolationOff()
        End If
    End Sub

    Private Sub rcbPerc_ToggleStateChanged(sender As Object, args As Telerik.WinControls.UI.StateChangedEventArgs) Handles rcbPerc.ToggleStateChanged
        If rcbPerc.Checked Then
            ' Percentage is refused outside relative mode. Unchecking here re-enters this handler
            ' with Checked False, which raises OnPercOff, and then this call exits before raising
            ' OnPercOn.
            If rrbRelative.IsChecked = False Then rcbPerc.Checked = False : Exit Sub
            RaiseEvent OnPercOn()
        Else
            RaiseEvent OnPercOff()
        End If
        If rrbRelative.IsChecked Then
            pr_perc = rcbPerc.Checked
            My.Settings.percentuale = pr_perc
            My.Settings.Save()
        End If
    End Sub

    Private Sub rcbISTC4_ToggleStateChanged(sender As Object, args As Telerik.WinControls.UI.StateChangedEventArgs) Handles rcbISTC4.ToggleStateChanged
        ' Setting rcbISTC20 below fires its handler, and this flag makes that handler exit at
        ' once. One click therefore leaves the two boxes opposite and causes exactly one rebuild.
        If pr_toggle Then Exit Sub

        pr_toggle = True
        If rcbISTC4.Checked Then
            rcbISTC20.Checked = False
        Else
            rcbISTC20.Checked = True
        End If

        prs_refreshGraphics()
        pr_toggle = False
    End Sub

    Private Sub rcbistc20_ToggleStateChanged(sender As Object, args As Telerik.WinControls.UI.StateChangedEventArgs) Handles rcbISTC20.ToggleStateChanged
        ' Mirror of the rcbISTC4 handler. It uses the same pr_toggle guard so the pair always ends
        ' up with exactly one box checked.
        If pr_toggle Then Exit Sub

        pr_toggle = True
        If rcbISTC20.Checked Then
            rcbISTC4.Checked = False
        Else
            rcbISTC4.Checked = True
        End If
        prs_refreshGraphics()
        pr_toggle = False
    End Sub

    ''' <summary>
    ''' The scale checkboxes only trigger a rebuild, which rereads their state while the series are
    ''' added.
    ''' </summary>
    Private Sub rcbScaleX_ToggleStateChanged(sender As Object, args As Telerik.WinControls.UI.StateChangedEventArgs) Handles rcbScaleX.ToggleStateChanged
        prs_refreshGraphics()
    End Sub

    Private Sub rcbScaleY_ToggleStateChanged(sender As Object, args As Telerik.WinControls.UI.StateChangedEventArgs) Handles rcbScaleY.ToggleStateChanged
        prs_refreshGraphics()
    End Sub

    Private Sub rrbMinicontact_ToggleStateChanged(sender As Object, args As Telerik.WinControls.UI.StateChangedEventArgs) Handles rrbMinicontact.ToggleStateChanged
        ' Toggle events fire for the button being deselected as well, and this exit lets only the
        ' newly selected mode do the work.
        If rrbMinicontact.IsChecked = False Then Exit Sub
        ' Percentage is valid only in relative mode, so it is cleared here, and the rcbPerc
        ' handler raises OnPercOff.
        If rcbPerc.Checked Then rcbPerc.Checked = False
        ' GraphicRefresh runs first and the series are rebuilt afterwards, keeping the same order
        ' as every other mode handler.
        GraphicRefresh()
        prs_refreshGraphics()
    End Sub

    Private Sub rrbRelative_ToggleStateChanged(sender As Object, args As Telerik.WinControls.UI.StateChangedEventArgs) Handles rrbRelative.ToggleStateChanged
        If rrbRelative.IsChecked = False Then Exit Sub
        ' Re-applies the remembered percentage preference. For example, a user who had percentage
        ' on, switched to saturation and then came back gets the box checked again.
        If pr_perc Then rcbPerc.Checked = True
        GraphicRefresh()
        prs_refreshGraphics()
    End Sub

    Private Sub rrbSaturation_ToggleStateChanged(sender As Object, args As Telerik.WinControls.UI.StateChangedEventArgs) Handles rrbSaturation.ToggleStateChanged
        ' Same pattern as the minicontact handler: act only on selection, drop percentage, then
        ' refresh and rebuild.
        If rrbSaturation.IsChecked = False Then Exit Sub
        If rcbPerc.Checked Then rcbPerc.Checked = False
        GraphicRefresh()
        prs_refreshGraphics()
    End Sub

    Private Sub rrbDifferential_ToggleStateChanged(sender As Object, args As Telerik.WinControls.UI.StateChangedEventArgs) Handles rrbDifferential.ToggleStateChanged
        ' Same pattern as the other non-relative modes, so percentage is always off while
        ' differential is shown.
        If rrbDifferential.IsChecked = False Then Exit Sub
        If rcbPerc.Checked Then rcbPerc.Checked = False
        GraphicRefresh()
        prs_refreshGraphics()
    End Sub

#End Region

#Region "Designer"

    ''' <summary>
    ''' Each control's top, left, font size, height and width are looked up in pr_resize by control
    ''' name and this control's current size, with the control's present value passed alongside. The
    ''' font is set before height and width are applied.
    ''' </summary>
    Private Sub prs_resizeRight()
        ' The header only has its width adjusted. Its position, height and font are left as they
        ' are.
        rpHeader.Width = pr_resize.GetWidth(rpHeader.Name, Me.Width, rpHeader.Width)

        btnMoveLegend.Top = pr_resize.GetTop(btnMoveLegend.Name, Me.Height, btnMoveLegend.Top)
        btnMoveLegend.Left = pr_resize.GetLeft(btnMoveLegend.Name, Me.Width, btnMoveLegend.Left)
        pr_resize.SetFontSize(btnMoveLegend, pr_resize.GetFontSize(btnMoveLegend.Name, Me.Width, Me.Height, btnMoveLegend.Font.SizeInPoints))
        btnMoveLegend.Height = pr_resize.GetHeight(btnMoveLegend.Name, Me.Height, btnMoveLegend.Height)
        btnMoveLegend.Width = pr_resize.GetWidth(btnMoveLegend.Name, Me.Width, btnMoveLegend.Width)

        rcbISTC4.Top = pr_resize.GetTop(rcbISTC4.Name, Me.Height, rcbISTC4.Top)
        rcbISTC4.Left = pr_resize.GetLeft(rcbISTC4.Name, Me.Width, rcbISTC4.Left)
        pr_resize.SetFontSize(rcbISTC4, pr_resize.GetFontSize(rcbISTC4.Name, Me.Width, Me.Height, rcbISTC4.Font.SizeInPoints))
        rcbISTC4.Height = pr_resize.GetHeight(rcbISTC4.Name, Me.Height, rcbISTC4.Height)
        rcbISTC4.Width = pr_resize.GetWidth(rcbISTC4.Name, Me.Width, rcbISTC4.Width)

        rcbISTC20.Top = pr_resize.GetTop(rcbISTC20.Name, Me.Height, rcbISTC20.Top)
        rcbISTC20.Left = pr_resize.GetLeft(rcbISTC20.Name, Me.Width, rcbISTC20.Left)
        pr_resize.SetFontSize(rcbISTC20, pr_resize.GetFontSize(rcbISTC20.Name, Me.Width, Me.Height, rcbISTC20.Font.SizeInPoints))
        rcbISTC20.Height = pr_resize.GetHeight(rcbISTC20.Name, Me.Height, rcbISTC20.Height)
        rcbISTC20.Width = pr_resize.GetWidth(rcbISTC20.Name, Me.Width, rcbISTC20.Width)

        rcbForecast.Top = pr_resize.GetTop(rcbForecast.Name, Me.Height, rcbForecast.Top)
        rcbForecast.Left = pr_resize.GetLeft(rcbForecast.Name, Me.Width, rcbForecast.Left)
        pr_resize.SetFontSize(rcbForecast, pr_resize.GetFontSize(rcbForecast.Name, Me.Width, Me.Height, rcbForecast.Font.SizeInPoints))
        rcbForecast.Height = pr_resize.GetHeight(rcbForecast.Name, Me.Height, rcbForecast.Height)
        rcbForecast.Width = pr_resize.GetWidth(rcbForecast.Name, Me.Width, rcbForecast.Width)

        rcbPerc.Top = pr_resize.GetTop(rcbPerc.Name, Me.Height, rcbPerc.Top)
        rcbPerc.Left = pr_resize.GetLeft(rcbPerc.Name, Me.Width, rcbPerc.Left)
        pr_resize.SetFontSize(rcbPerc, pr_resize.GetFontSize(rcbPerc.Name, Me.Width, Me.Height, rcbPerc.Font.SizeInPoints))
        rcbPerc.Height = pr_resize.GetHeight(rcbPerc.Name, Me.Height, rcbPerc.Height)
        rcbPerc.Width = pr_resize.GetWidth(rcbPerc.Name, Me.Width, rcbPerc.Width)

        rcbScaleX.Top = pr_resize.GetTop(rcbScaleX.Name, Me.Height, rcbScaleX.Top)
        rcbScaleX.Left = pr_resize.GetLeft(rcbScaleX.Name, Me.Width, rcbScaleX.Left)
        pr_resize.SetFontSize(rcbScaleX, pr_resize.GetFontSize(rcbScaleX.Name, Me.Width, Me.Height, rcbScaleX.Font.SizeInPoints))
        rcbScaleX.Height = pr_resize.GetHeight(rcbScaleX.Name, Me.Height, rcbScaleX.Height)
        rcbScaleX.Width = pr_resize.GetWidth(rcbScaleX.Name, Me.Width, rcbScaleX.Width)

        rcbScaleY.Top = pr_resize.GetTop(rcbScaleY.Name, Me.Height, rcbScaleY.Top)
        rcbScaleY.Left = pr_resize.GetLeft(rcbScaleY.Name, Me.Width, rcbScaleY.Left)
        pr_resize.SetFontSize(rcbScaleY, pr_resize.GetFontSize(rcbScaleY.Name, Me.Width, Me.Height, rcbScaleY.Font.SizeInPoints))
        rcbScaleY.Height = pr_resize.GetHeight(rcbScaleY.Name, Me.Height, rcbScaleY.Height)
        rcbScaleY.Width = pr_resize.GetWidth(rcbScaleY.Name, Me.Width, rcbScaleY.Width)

        rddlSampleType.Top = pr_resize.GetTop(rddlSampleType.Name, Me.Height, rddlSampleType.Top)
        rddlSampleType.Left = pr_resize.GetLeft(rddlSampleType.Name, Me.Width, rddlSampleType.Left)
        pr_resize.SetFontSize(rddlSampleType, pr_resize.GetFontSize(rddlSampleType.Name, Me.Width, Me.Height, rddlSampleType.Font.SizeInPoints))
        rddlSampleType.Height = pr_resize.GetHeight(rddlSampleType.Name, Me.Height, rddlSampleType.Height)
        rddlSampleType.Width = pr_resize.GetWidth(rddlSampleType.Name, Me.Width, rddlSampleType.Width)

        rrbDifferential.Top = pr_resize.GetTop(rrbDifferential.Name, Me.Height, rrbDifferential.Top)
        rrbDifferential.Left = pr_resize.GetLeft(rrbDifferential.Name, Me.Width, rrbDifferential.Left)
        pr_resize.SetFontSize(rrbDifferential, pr_resize.GetFontSize(rrbDifferential.Name, Me.Width, Me.Height, rrbDifferential.Font.SizeInPoints))
        rrbDifferential.Height = pr_resize.GetHeight(rrbDifferential.Name, Me.Height, rrbDifferential.Height)
        rrbDifferential.Width = pr_resize.GetWidth(rrbDifferential.Name, Me.Width, rrbDifferential.Width)

        rrbSaturation.Top = pr_resize.GetTop(rrbSaturation.Name, Me.Height, rrbSaturation.Top)
        rrbSaturation.Left = pr_resize.GetLeft(rrbSaturation.Name, Me.Width, rrbSaturation.Left)
        pr_resize.SetFontSize(rrbSaturation, pr_resize.GetFontSize(rrbSaturation.Name, Me.Width, Me.Height, rrbSaturation.Font.SizeInPoints))
        rrbSaturation.Height = pr_resize.GetHeight(rrbSaturation.Name, Me.Height, rrbSaturation.Height)
        rrbSaturation.Width = pr_resize.GetWidth(rrbSaturation.Name, Me.Width, rrbSaturation.Width)

        rrbRelative.Top = pr_resize.GetTop(rrbRelative.Name, Me.Height, rrbRelative.Top)
        rrbRelative.Left = pr_resize.GetLeft(rrbRelative.Name, Me.Width, rrbRelative.Left)
        pr_resize.SetFontSize(rrbRelative, pr_resize.GetFontSize(rrbRelative.Name, Me.Width, Me.Height, rrbRelative.Font.SizeInPoints))
        rrbRelative.Height = pr_resize.GetHeight(rrbRelative.Name, Me.Height, rrbRelative.Height)
        rrbRelative.Width = pr_resize.GetWidth(rrbRelative.Name, Me.Width, rrbRelative.Width)

        rrbMinicontact.Top = pr_resize.GetTop(rrbMinicontact.Name, Me.Height, rrbMinicontact.Top)
        rrbMinicontact.Left = pr_resize.GetLeft(rrbMinicontact.Name, Me.Width, rrbMinicontact.Left)
        pr_resize.SetFontSize(rrbMinicontact, pr_resize.GetFontSize(rrbMinicontact.Name, Me.Width, Me.Height, rrbMinicontact.Font.SizeInPoints))
        rrbMinicontact.Height = pr_resize.GetHeight(rrbMinicontact.Name, Me.Height, rrbMinicontact.Height)
        rrbMinicontact.Width = pr_resize.GetWidth(rrbMinicontact.Name, Me.Width, rrbMinicontact.Width)
    End Sub
#End Region
End Class
