Imports ValdaVo.ChartV2
Imports daTemp70Interfaces
Imports Telerik.WinControls.UI
Imports daBaseServiceObjects
Imports teltaVan.teltaVanInterfaces
Imports Microsoft.ReportingServices.Interfaces
Imports System.IO
Imports daDeviceControls
Imports daDeviceControls.daButtons


Partial Public Class RfPanel
    Inherits Telerik.WinControls.UI.RadForm

#Region "resize"

    ''' <summary>
    ''' Places and sizes every control on the panel from the layout entries held in
    ''' pr_resizeSettings, looked up by control Name. Vertical values (Top, Height) are looked up
    ''' with the form's Height, horizontal ones (Left, Width) with its Width, and font sizes with
    ''' both. Each call also receives the control's current value of the property being set.
    ''' Me.Height and Me.Width are the outer bounds of the window, title bar and borders included,
    ''' not the client area. There is no error handling here. An exception from any lookup, or from
    ''' a Font constructor, stops the method at that point: controls above it keep their new layout
    ''' and controls below it keep the old one.
    ''' </summary>
    Private Sub prs_resizeSettings()
        ' The lookup key is the control's Name, so renaming a control in the designer changes the
        ' key it is looked up by, and its layout entries have to be renamed with it. Each call
        ' reads only this control's own property and the form size. The order of the blocks
        ' therefore does not feed one lookup into another. The exception is a child anchored to a
        ' container resized earlier in this method: its current values may already have shifted by
        ' the time they are passed in.
        rpPanels.Top = pr_resizeSettings.GetTop(rpPanels.Name, Me.Height, rpPanels.Top)
        ' Top, Left, Height and Width are assigned one at a time. Each assignment can raise its
        ' own move or resize event on the control before the next one is applied.
        rpPanels.Left = pr_resizeSettings.GetLeft(rpPanels.Name, Me.Width, rpPanels.Left)
        ' Height is applied after Top, so between these two assignments Bottom (Top plus Height)
        ' pairs the new Top with the old Height. A LocationChanged handler attached to rpPanels
        ' would read that mixed value.
        rpPanels.Height = pr_resizeSettings.GetHeight(rpPanels.Name, Me.Height, rpPanels.Height)
        ' Right reaches its final value only here, with the last of the four assignments. With the
        ' window at 1280 by 800, GetWidth receives the key "rpPanels", the number 1280 and the
        ' Width rpPanels had just before this line.
        rpPanels.Width = pr_resizeSettings.GetWidth(rpPanels.Name, Me.Width, rpPanels.Width)

        ' rlDeviceColor has no font line, so this method changes only its position and size and
        ' never its font.
        rlDeviceColor.Top = pr_resizeSettings.GetTop(rlDeviceColor.Name, Me.Height, rlDeviceColor.Top)
        ' Left is paired with Me.Width and Top with Me.Height. Both arguments are plain numbers,
        ' so passing the wrong dimension would still compile and would show only as a misplaced
        ' control on screen.
        rlDeviceColor.Left = pr_resizeSettings.GetLeft(rlDeviceColor.Name, Me.Width, rlDeviceColor.Left)
        ' If rlDeviceColor has AutoSize turned on, the size its content needs can replace the
        ' Height and Width set here. The stored size entries then take effect only while AutoSize
        ' is off.
        rlDeviceColor.Height = pr_resizeSettings.GetHeight(rlDeviceColor.Name, Me.Height, rlDeviceColor.Height)
        ' The current Width is read and passed in before it is replaced. On a second run of this
        ' method, GetWidth therefore receives the value the first run produced, not the value set
        ' in the designer.
        rlDeviceColor.Width = pr_resizeSettings.GetWidth(rlDeviceColor.Name, Me.Width, rlDeviceColor.Width)

        ' rbControlPanel, rbGraphicPanel, rbParametersPanel and rbSettingsPanel get position and
        ' size only; no font is set on them here.
        rbControlPanel.Top = pr_resizeSettings.GetTop(rbControlPanel.Name, Me.Height, rbControlPanel.Top)
        ' Setting Top and then Left moves the control in two steps. If a LocationChanged handler
        ' is attached, it can run after each step, and on the first run it sees the new Top with
        ' the old Left.
        rbControlPanel.Left = pr_resizeSettings.GetLeft(rbControlPanel.Name, Me.Width, rbControlPanel.Left)
        ' If rbControlPanel has a MinimumSize or MaximumSize set, WinForms clamps an assigned
        ' Height or Width into that range. The size on screen can then differ from the value the
        ' lookup returned.
        rbControlPanel.Height = pr_resizeSettings.GetHeight(rbControlPanel.Name, Me.Height, rbControlPanel.Height)
        ' For a window 1024 by 768, this call receives 1024, while the Height lookup just above
        ' received 768 for the same control.
        rbControlPanel.Width = pr_resizeSettings.GetWidth(rbControlPanel.Name, Me.Width, rbControlPanel.Width)

        ' rbGraphicPanel is laid out after rbControlPanel, but neither block reads the other's
        ' result. Swapping the two blocks leaves every argument of every lookup unchanged.
        rbGraphicPanel.Top = pr_resizeSettings.GetTop(rbGraphicPanel.Name, Me.Height, rbGraphicPanel.Top)
        ' No line in this method assigns to Me.Width or Me.Height. The form dimensions passed to
        ' the lookups are therefore not changed by anything this method does.
        rbGraphicPanel.Left = pr_resizeSettings.GetLeft(rbGraphicPanel.Name, Me.Width, rbGraphicPanel.Left)
        ' If rbGraphicPanel is docked to an edge of its parent, the parent's layout decides its
        ' size along that edge. The Height or Width assigned here can then be overwritten at the
        ' next layout pass.
        rbGraphicPanel.Height = pr_resizeSettings.GetHeight(rbGraphicPanel.Name, Me.Height, rbGraphicPanel.Height)
        rbGraphicPanel.Width = pr_resizeSettings.GetWidth(rbGraphicPanel.Name, Me.Width, rbGraphicPanel.Width)

        ' rbParametersPanel is looked up under its own Name only. An entry stored for one of the
        ' four panels is never read for another, even when two of them occupy the same area on
        ' screen.
        rbParametersPanel.Top = pr_resizeSettings.GetTop(rbParametersPanel.Name, Me.Height, rbParametersPanel.Top)
        rbParametersPanel.Left = pr_resizeSettings.GetLeft(rbParametersPanel.Name, Me.Width, rbParametersPanel.Left)
        ' With the window at 1600 by 900, this Height lookup receives "rbParametersPanel", 900 and
        ' the current Height. The Width lookup below receives 1600 instead.
        rbParametersPanel.Height = pr_resizeSettings.GetHeight(rbParametersPanel.Name, Me.Height, rbParametersPanel.Height)
        rbParametersPanel.Width = pr_resizeSettings.GetWidth(rbParametersPanel.Name, Me.Width, rbParametersPanel.Width)

        ' rbSettingsPanel completes the four panels that get bounds only. Adding a font line for
        ' one of them would change its own Font and, through WinForms font inheritance, the font
        ' shown by any child that has no font of its own.
        rbSettingsPanel.Top = pr_resizeSettings.GetTop(rbSettingsPanel.Name, Me.Height, rbSettingsPanel.Top)
        rbSettingsPanel.Left = pr_resizeSettings.GetLeft(rbSettingsPanel.Name, Me.Width, rbSettingsPanel.Left)
        rbSettingsPanel.Height = pr_resizeSettings.GetHeight(rbSettingsPanel.Name, Me.Height, rbSettingsPanel.Height)
        rbSettingsPanel.Width = pr_resizeSettings.GetWidth(rbSettingsPanel.Name, Me.Width, rbSettingsPanel.Width)

        ' rbStandBy, rbDefrost and rbOFF get no font line, unlike rbStartStopClean below. Any text
        ' on them is not rescaled by this method.
        rbStandBy.Top = pr_resizeSettings.GetTop(rbStandBy.Name, Me.Height, rbStandBy.Top)
        ' rbStandBy, rbDefrost and rbOFF each read their own key. Giving them equal sizes depends
        ' on the stored entries agreeing, since no line here copies one control's size to another.
        rbStandBy.Left = pr_resizeSettings.GetLeft(rbStandBy.Name, Me.Width, rbStandBy.Left)
        rbStandBy.Height = pr_resizeSettings.GetHeight(rbStandBy.Name, Me.Height, rbStandBy.Height)
        ' For a window 1280 by 1024, this line passes 1280 as the dimension, together with the
        ' Width rbStandBy had before the assignment.
        rbStandBy.Width = pr_resizeSettings.GetWidth(rbStandBy.Name, Me.Width, rbStandBy.Width)

        rbDefrost.Top = pr_resizeSettings.GetTop(rbDefrost.Name, Me.Height, rbDefrost.Top)
        rbDefrost.Left = pr_resizeSettings.GetLeft(rbDefrost.Name, Me.Width, rbDefrost.Left)
        ' No line in this method checks Visible. A hidden rbDefrost is moved and sized in exactly
        ' the same way as a shown one, so its bounds are already current when it is made visible.
        rbDefrost.Height = pr_resizeSettings.GetHeight(rbDefrost.Name, Me.Height, rbDefrost.Height)
        rbDefrost.Width = pr_resizeSettings.GetWidth(rbDefrost.Name, Me.Width, rbDefrost.Width)

        rbOFF.Top = pr_resizeSettings.GetTop(rbOFF.Name, Me.Height, rbOFF.Top)
        ' The key is the Name exactly as spelled, capitals included, so rbOFF's entry is looked up
        ' as "rbOFF". Whether the store matches keys with or without regard to case is decided
        ' inside the lookup methods.
        rbOFF.Left = pr_resizeSettings.GetLeft(rbOFF.Name, Me.Width, rbOFF.Left)
        rbOFF.Height = pr_resizeSettings.GetHeight(rbOFF.Name, Me.Height, rbOFF.Height)
        rbOFF.Width = pr_resizeSettings.GetWidth(rbOFF.Name, Me.Width, rbOFF.Width)

        ' rbStartStopClean is laid out in full before its font line further down. Its size is
        ' already final when the font changes, so a control with AutoSize on would then recompute
        ' that size from the new font.
        rbStartStopClean.Top = pr_resizeSettings.GetTop(rbStartStopClean.Name, Me.Height, rbStartStopClean.Top)
        rbStartStopClean.Left = pr_resizeSettings.GetLeft(rbStartStopClean.Name, Me.Width, rbStartStopClean.Left)
        rbStartStopClean.Height = pr_resizeSettings.GetHeight(rbStartStopClean.Name, Me.Height, rbStartStopClean.Height)
        rbStartStopClean.Width = pr_resizeSettings.GetWidth(rbStartStopClean.Name, Me.Width, rbStartStopClean.Width)
        ' rbStartStopClean is the first control here that also gets a font. Its family and style
        ' are kept and only the size comes from GetFontSize. The Font(FontFamily, Single,
        ' FontStyle) constructor takes the size in points, the same unit as the SizeInPoints value
        ' passed in. Convert.ToSingle is there because that constructor takes a Single. The
        ' constructor throws ArgumentException for a size of zero or less, or one that is infinite
        ' or not a number, so GetFontSize has to return a positive, finite value. For example, a
        ' 10 point Bold font for which GetFontSize returns 12.5 becomes a new 12.5 point Bold font
        ' of the same family.
        pr_resizeSettings.SetFontSize(rbStartStopClean, Convert.ToSingle(pr_resizeSettings.GetFontSize(rbStartStopClean.Name, Me.Width, Me.Height, rbStartStopClean.Font.SizeInPoints)))

        ' rpSample is given its own font size from its own entry, separately from the labels that
        ' follow.
        rpSample.Top = pr_resizeSettings.GetTop(rpSample.Name, Me.Height, rpSample.Top)
        ' The font set on rbStartStopClean just above does not feed into rpSample's lookup. Each
        ' font line reads only its own control's current SizeInPoints.
        rpSample.Left = pr_resizeSettings.GetLeft(rpSample.Name, Me.Width, rpSample.Left)
        rpSample.Height = pr_resizeSettings.GetHeight(rpSample.Name, Me.Height, rpSample.Height)
        rpSample.Width = pr_resizeSettings.GetWidth(rpSample.Name, Me.Width, rpSample.Width)
        ' SizeInPoints converts from whatever unit the font was created in. A font created as 16
        ' pixels on a 96 DPI screen reports 12, so GetFontSize receives 12 rather than 16.
        pr_resizeSettings.SetFontSize(rpSample, Convert.ToSingle(pr_resizeSettings.GetFontSize(rpSample.Name, Me.Width, Me.Height, rpSample.Font.SizeInPoints)))

        ' pbSample gets position and size only.
        pbSample.Top = pr_resizeSettings.GetTop(pbSample.Name, Me.Height, pbSample.Top)
        ' pbSample gets the same four lookups but no font line, so only its bounds follow the
        ' window size and its Font property stays as it was.
        pbSample.Left = pr_resizeSettings.GetLeft(pbSample.Name, Me.Width, pbSample.Left)
        pbSample.Height = pr_resizeSettings.GetHeight(pbSample.Name, Me.Height, pbSample.Height)
        ' For a window 800 by 600, this call receives 800. The returned Width is applied as given:
        ' this method does not compare it with the form's size, so an entry wider than the form
        ' places part of pbSample past its right edge.
        pbSample.Width = pr_resizeSettings.GetWidth(pbSample.Name, Me.Width, pbSample.Width)

        ' rbScaleUp and rbScaleDown each have their own entry. Keeping them side by side or
        ' aligned depends entirely on the stored values.
        rbScaleUp.Top = pr_resizeSettings.GetTop(rbScaleUp.Name, Me.Height, rbScaleUp.Top)
        ' Top, Left, Height and Width are Integer properties. Should a lookup return a floating
        ' value, the implicit conversion that Option Strict Off allows rounds half to even, so
        ' 10.5 becomes 10 and 11.5 becomes 12.
        rbScaleUp.Left = pr_resizeSettings.GetLeft(rbScaleUp.Name, Me.Width, rbScaleUp.Left)
        rbScaleUp.Height = pr_resizeSettings.GetHeight(rbScaleUp.Name, Me.Height, rbScaleUp.Height)
        ' For a window 1440 wide, rbScaleUp's Width lookup receives 1440, the same number
        ' rbScaleDown's Width lookup receives a few lines below.
        rbScaleUp.Width = pr_resizeSettings.GetWidth(rbScaleUp.Name, Me.Width, rbScaleUp.Width)

        ' rbScaleDown is laid out after rbScaleUp, and the two blocks share no variable. Their
        ' order here has no effect on the values either lookup receives.
        rbScaleDown.Top = pr_resizeSettings.GetTop(rbScaleDown.Name, Me.Height, rbScaleDown.Top)
        rbScaleDown.Left = pr_resizeSettings.GetLeft(rbScaleDown.Name, Me.Width, rbScaleDown.Left)
        rbScaleDown.Height = pr_resizeSettings.GetHeight(rbScaleDown.Name, Me.Height, rbScaleDown.Height)
        rbScaleDown.Width = pr_resizeSettings.GetWidth(rbScaleDown.Name, Me.Width, rbScaleDown.Width)

        ' From here, each label gets a font line along with its position and size.
        rlStabilab.Top = pr_resizeSettings.GetTop(rlStabilab.Name, Me.Height, rlStabilab.Top)
        ' From rlStabilab on, most controls get five lookups, four for the bounds and one for the
        ' font. The font lookup is the only one of the five that receives both form dimensions.
        rlStabilab.Left = pr_resizeSettings.GetLeft(rlStabilab.Name, Me.Width, rlStabilab.Left)
        rlStabilab.Height = pr_resizeSettings.GetHeight(rlStabilab.Name, Me.Height, rlStabilab.Height)
        rlStabilab.Width = pr_resizeSettings.GetWidth(rlStabilab.Name, Me.Width, rlStabilab.Width)
        ' GetFontSize takes Me.Width first and Me.Height second, the reverse of the order in which
        ' Height and Width are set above. With the window at 1280 by 720 it receives 1280, then
        ' 720, then the current size in points.
        pr_resizeSettings.SetFontSize(rlStabilab, Convert.ToSingle(pr_resizeSettings.GetFontSize(rlStabilab.Name, Me.Width, Me.Height, rlStabilab.Font.SizeInPoints)))

        ' rlSampleConductivity's lookups do not read rlStabilab's new bounds. Moving rlStabilab
        ' through its entry therefore does not move this control.
        rlSampleConductivity.Top = pr_resizeSettings.GetTop(rlSampleConductivity.Name, Me.Height, rlSampleConductivity.Top)
        rlSampleConductivity.Left = pr_resizeSettings.GetLeft(rlSampleConductivity.Name, Me.Width, rlSampleConductivity.Left)
        rlSampleConductivity.Height = pr_resizeSettings.GetHeight(rlSampleConductivity.Name, Me.Height, rlSampleConductivity.Height)
        rlSampleConductivity.Width = pr_resizeSettings.GetWidth(rlSampleConductivity.Name, Me.Width, rlSampleConductivity.Width)
        ' Convert.ToSingle on a Double narrows it to about seven significant digits, so
        ' 10.123456789 becomes about 10.12346. For a Double beyond the Single range it returns
        ' infinity without an exception, and that infinity is what SetFontSize then receives.
        pr_resizeSettings.SetFontSize(rlSampleConductivity, Convert.ToSingle(pr_resizeSettings.GetFontSize(rlSampleConductivity.Name, Me.Width, Me.Height, rlSampleConductivity.Font.SizeInPoints)))

        ' rlSampleConductivityL, rlSampleConductivityL1 and rlSampleConductivityL2 are separate
        ' controls with separate entries. A value changed for one is not carried over to the
        ' others.
        rlSampleConductivityL.Top = pr_resizeSettings.GetTop(rlSampleConductivityL.Name, Me.Height, rlSampleConductivityL.Top)
        ' "rlSampleConductivityL" and "rlSampleConductivity" are distinct keys even though one
        ' begins with the other. This method always passes each control's full Name.
        rlSampleConductivityL.Left = pr_resizeSettings.GetLeft(rlSampleConductivityL.Name, Me.Width, rlSampleConductivityL.Left)
        rlSampleConductivityL.Height = pr_resizeSettings.GetHeight(rlSampleConductivityL.Name, Me.Height, rlSampleConductivityL.Height)
        rlSampleConductivityL.Width = pr_resizeSettings.GetWidth(rlSampleConductivityL.Name, Me.Width, rlSampleConductivityL.Width)
        ' The font is set after Height and Width. For a control with AutoSize on, the size
        ' computed from the new font replaces the size set just above, so the font line decides
        ' the final size.
        pr_resizeSettings.SetFontSize(rlSampleConductivityL, Convert.ToSingle(pr_resizeSettings.GetFontSize(rlSampleConductivityL.Name, Me.Width, Me.Height, rlSampleConductivityL.Font.SizeInPoints)))

        ' rlSampleConductivityL1 and rlSampleConductivityL2 differ in Name only by their last
        ' digit, so their stored entries are told apart by that digit alone.
        rlSampleConductivityL1.Top = pr_resizeSettings.GetTop(rlSampleConductivityL1.Name, Me.Height, rlSampleConductivityL1.Top)
        rlSampleConductivityL1.Left = pr_resizeSettings.GetLeft(rlSampleConductivityL1.Name, Me.Width, rlSampleConductivityL1.Left)
        rlSampleConductivityL1.Height = pr_resizeSettings.GetHeight(rlSampleConductivityL1.Name, Me.Height, rlSampleConductivityL1.Height)
        rlSampleConductivityL1.Width = pr_resizeSettings.GetWidth(rlSampleConductivityL1.Name, Me.Width, rlSampleConductivityL1.Width)
        ' Because the current SizeInPoints is passed in, a second run of this method hands
        ' GetFontSize the size the first run produced. If the first run turned 10 points into
        ' 12.5, the second run passes 12.5.
        pr_resizeSettings.SetFontSize(rlSampleConductivityL1, Convert.ToSingle(pr_resizeSettings.GetFontSize(rlSampleConductivityL1.Name, Me.Width, Me.Height, rlSampleConductivityL1.Font.SizeInPoints)))

        rlSampleConductivityL2.Top = pr_resizeSettings.GetTop(rlSampleConductivityL2.Name, Me.Height, rlSampleConductivityL2.Top)
        rlSampleConductivityL2.Left = pr_resizeSettings.GetLeft(rlSampleConductivityL2.Name, Me.Width, rlSampleConductivityL2.Left)
        rlSampleConductivityL2.Height = pr_resizeSettings.GetHeight(rlSampleConductivityL2.Name, Me.Height, rlSampleConductivityL2.Height)
        ' For a window 1920 by 1080, rlSampleConductivityL2's Height lookup received 1080 and this
        ' Width lookup receives 1920.
        rlSampleConductivityL2.Width = pr_resizeSettings.GetWidth(rlSampleConductivityL2.Name, Me.Width, rlSampleConductivityL2.Width)
        pr_resizeSettings.SetFontSize(rlSampleConductivityL2, Convert.ToSingle(pr_resizeSettings.GetFontSize(rlSampleConductivityL2.Name, Me.Width, Me.Height, rlSampleConductivityL2.Font.SizeInPoints)))


        ' rlSampleTemperature and rlSampleTemperatureL are laid out like the conductivity controls
        ' above, each with its own key for bounds and font.
        rlSampleTemperature.Top = pr_resizeSettings.GetTop(rlSampleTemperature.Name, Me.Height, rlSampleTemperature.Top)
        rlSampleTemperature.Left = pr_resizeSettings.GetLeft(rlSampleTemperature.Name, Me.Width, rlSampleTemperature.Left)
        rlSampleTemperature.Height = pr_resizeSettings.GetHeight(rlSampleTemperature.Name, Me.Height, rlSampleTemperature.Height)
        rlSampleTemperature.Width = pr_resizeSettings.GetWidth(rlSampleTemperature.Name, Me.Width, rlSampleTemperature.Width)
        ' When GetFontSize already returns a Single, Convert.ToSingle returns it unchanged; a
        ' Double or Decimal result is narrowed to a Single.
        pr_resizeSettings.SetFontSize(rlSampleTemperature, Convert.ToSingle(pr_resizeSettings.GetFontSize(rlSampleTemperature.Name, Me.Width, Me.Height, rlSampleTemperature.Font.SizeInPoints)))

        rlSampleTemperatureL.Top = pr_resizeSettings.GetTop(rlSampleTemperatureL.Name, Me.Height, rlSampleTemperatureL.Top)
        rlSampleTemperatureL.Left = pr_resizeSettings.GetLeft(rlSampleTemperatureL.Name, Me.Width, rlSampleTemperatureL.Left)
        rlSampleTemperatureL.Height = pr_resizeSettings.GetHeight(rlSampleTemperatureL.Name, Me.Height, rlSampleTemperatureL.Height)
        rlSampleTemperatureL.Width = pr_resizeSettings.GetWidth(rlSampleTemperatureL.Name, Me.Width, rlSampleTemperatureL.Width)
        ' rlSampleTemperatureL's font comes from its own entry, so its text size can differ from
        ' rlSampleTemperature's even when the window size is the same for both lookups.
        pr_resizeSettings.SetFontSize(rlSampleTemperatureL, Convert.ToSingle(pr_resizeSettings.GetFontSize(rlSampleTemperatureL.Name, Me.Width, Me.Height, rlSampleTemperatureL.Font.SizeInPoints)))

        ' labAdminUser follows the same pattern, with its font scaled from its own entry.
        labAdminUser.Top = pr_resizeSettings.GetTop(labAdminUser.Name, Me.Height, labAdminUser.Top)
        ' labAdminUser is looked up by its Name like every other control here. The key comes from
        ' the Name property, so the prefix of the name plays no part in how the entry is found.
        labAdminUser.Left = pr_resizeSettings.GetLeft(labAdminUser.Name, Me.Width, labAdminUser.Left)
        labAdminUser.Height = pr_resizeSettings.GetHeight(labAdminUser.Name, Me.Height, labAdminUser.Height)
        labAdminUser.Width = pr_resizeSettings.GetWidth(labAdminUser.Name, Me.Width, labAdminUser.Width)
        ' With the window at 1024 by 600 and a current font of 9 points, GetFontSize receives
        ' "labAdminUser", 1024, 600 and 9.
        pr_resizeSettings.SetFontSize(labAdminUser, Convert.ToSingle(pr_resizeSettings.GetFontSize(labAdminUser.Name, Me.Width, Me.Height, labAdminUser.Font.SizeInPoints)))


        ' rcbISTCDissolution and rcbStabilabSimulation are laid out after the model check would
        ' matter, but they sit outside it. Their entries are the same for bath and non-bath
        ' models.
        rcbISTCDissolution.Top = pr_resizeSettings.GetTop(rcbISTCDissolution.Name, Me.Height, rcbISTCDissolution.Top)
        ' rcbISTCDissolution's font comes from its own entry, so its text size and that of
        ' rcbStabilabSimulation below are independent of each other.
        rcbISTCDissolution.Left = pr_resizeSettings.GetLeft(rcbISTCDissolution.Name, Me.Width, rcbISTCDissolution.Left)
        rcbISTCDissolution.Height = pr_resizeSettings.GetHeight(rcbISTCDissolution.Name, Me.Height, rcbISTCDissolution.Height)
        rcbISTCDissolution.Width = pr_resizeSettings.GetWidth(rcbISTCDissolution.Name, Me.Width, rcbISTCDissolution.Width)
        pr_resizeSettings.SetFontSize(rcbISTCDissolution, Convert.ToSingle(pr_resizeSettings.GetFontSize(rcbISTCDissolution.Name, Me.Width, Me.Height, rcbISTCDissolution.Font.SizeInPoints)))

        rcbStabilabSimulation.Top = pr_resizeSettings.GetTop(rcbStabilabSimulation.Name, Me.Height, rcbStabilabSimulation.Top)
        rcbStabilabSimulation.Left = pr_resizeSettings.GetLeft(rcbStabilabSimulation.Name, Me.Width, rcbStabilabSimulation.Left)
        rcbStabilabSimulation.Height = pr_resizeSettings.GetHeight(rcbStabilabSimulation.Name, Me.Height, rcbStabilabSimulation.Height)
        rcbStabilabSimulation.Width = pr_resizeSettings.GetWidth(rcbStabilabSimulation.Name, Me.Width, rcbStabilabSimulation.Width)
        ' Each font line builds its own arguments from the control it sets. Nothing computed for
        ' rcbISTCDissolution is reused here, so reordering the two blocks leaves both results
        ' unchanged.
        pr_resizeSettings.SetFontSize(rcbStabilabSimulation, Convert.ToSingle(pr_resizeSettings.GetFontSize(rcbStabilabSimulation.Name, Me.Width, Me.Height, rcbStabilabSimulation.Font.SizeInPoints)))

        ' Bath models read their own layout. The same eight controls are looked up under keys made
        ' of "BATH" followed by the control Name, so the settings store needs a separate entry for
        ' each of them. Only the two model strings "Bath" and "iBATH" take this branch. Every
        ' other model value uses the plain Name keys in the Else branch.
        If pr_deviceModel = "Bath" OrElse pr_deviceModel = "iBATH" Then
            ' The prefix is joined to the Name with no separator, so "BATH" & rpBath.Name gives
            ' the key "BATHrpBath". The same prefixed key is used for the font lookup a few lines
            ' down, so a bath entry supplies the font size as well as the position and size.
            rpBath.Top = pr_resizeSettings.GetTop("BATH" & rpBath.Name, Me.Height, rpBath.Top)
            ' The model test above uses VB's = on strings, which follows the file's Option Compare
            ' setting. Under the default Binary setting the match is case-sensitive, so "bath" or
            ' "BATH" does not match and takes the Else branch. OrElse skips the second comparison
            ' once the first is true.
            rpBath.Left = pr_resizeSettings.GetLeft("BATH" & rpBath.Name, Me.Width, rpBath.Left)
            ' For a window 1280 by 800, this lookup receives the key "BATHrpBath", 800 and the
            ' Height rpBath had before.
            rpBath.Height = pr_resizeSettings.GetHeight("BATH" & rpBath.Name, Me.Height, rpBath.Height)
            rpBath.Width = pr_resizeSettings.GetWidth("BATH" & rpBath.Name, Me.Width, rpBath.Width)
            ' With a window 1280 by 800 and a current 10 point font, GetFontSize receives
            ' "BATHrpBath", 1280, 800 and 10.
            pr_resizeSettings.SetFontSize(rpBath, Convert.ToSingle(pr_resizeSettings.GetFontSize("BATH" & rpBath.Name, Me.Width, Me.Height, rpBath.Font.SizeInPoints)))

            ' pbLevelOn and pbLevelOff are looked up under "BATHpbLevelOn" and "BATHpbLevelOff".
            ' With separate entries, whether the two share a spot on screen is decided by the
            ' stored values alone.
            pbLevelOn.Top = pr_resizeSettings.GetTop("BATH" & pbLevelOn.Name, Me.Height, pbLevelOn.Top)
            pbLevelOn.Left = pr_resizeSettings.GetLeft("BATH" & pbLevelOn.Name, Me.Width, pbLevelOn.Left)
            pbLevelOn.Height = pr_resizeSettings.GetHeight("BATH" & pbLevelOn.Name, Me.Height, pbLevelOn.Height)
            ' pbLevelOn gets no font line in either branch. In this group, only rpBath,
            ' rlBathTemperature and rlBathUdm get a font as well as bounds.
            pbLevelOn.Width = pr_resizeSettings.GetWidth("BATH" & pbLevelOn.Name, Me.Width, pbLevelOn.Width)

            pbLevelOff.Top = pr_resizeSettings.GetTop("BATH" & pbLevelOff.Name, Me.Height, pbLevelOff.Top)
            pbLevelOff.Left = pr_resizeSettings.GetLeft("BATH" & pbLevelOff.Name, Me.Width, pbLevelOff.Left)
            pbLevelOff.Height = pr_resizeSettings.GetHeight("BATH" & pbLevelOff.Name, Me.Height, pbLevelOff.Height)
            pbLevelOff.Width = pr_resizeSettings.GetWidth("BATH" & pbLevelOff.Name, Me.Width, pbLevelOff.Width)

            ' pbHeaterOn and pbHeaterOff follow the same pattern as the level pair: separate
            ' prefixed keys, bounds only.
            pbHeaterOn.Top = pr_resizeSettings.GetTop("BATH" & pbHeaterOn.Name, Me.Height, pbHeaterOn.Top)
            pbHeaterOn.Left = pr_resizeSettings.GetLeft("BATH" & pbHeaterOn.Name, Me.Width, pbHeaterOn.Left)
            pbHeaterOn.Height = pr_resizeSettings.GetHeight("BATH" & pbHeaterOn.Name, Me.Height, pbHeaterOn.Height)
            pbHeaterOn.Width = pr_resizeSettings.GetWidth("BATH" & pbHeaterOn.Name, Me.Width, pbHeaterOn.Width)

            pbHeaterOff.Top = pr_resizeSettings.GetTop("BATH" & pbHeaterOff.Name, Me.Height, pbHeaterOff.Top)
            pbHeaterOff.Left = pr_resizeSettings.GetLeft("BATH" & pbHeaterOff.Name, Me.Width, pbHeaterOff.Left)
            pbHeaterOff.Height = pr_resizeSettings.GetHeight("BATH" & pbHeaterOff.Name, Me.Height, pbHeaterOff.Height)
            pbHeaterOff.Width = pr_resizeSettings.GetWidth("BATH" & pbHeaterOff.Name, Me.Width, pbHeaterOff.Width)

            ' pbCoolerOn and pbCoolerOff are the last on/off pair of the group, again with one
            ' prefixed key each and no font.
            pbCoolerOn.Top = pr_resizeSettings.GetTop("BATH" & pbCoolerOn.Name, Me.Height, pbCoolerOn.Top)
            pbCoolerOn.Left = pr_resizeSettings.GetLeft("BATH" & pbCoolerOn.Name, Me.Width, pbCoolerOn.Left)
            pbCoolerOn.Height = pr_resizeSettings.GetHeight("BATH" & pbCoolerOn.Name, Me.Height, pbCoolerOn.Height)
            pbCoolerOn.Width = pr_resizeSettings.GetWidth("BATH" & pbCoolerOn.Name, Me.Width, pbCoolerOn.Width)

            pbCoolerOff.Top = pr_resizeSettings.GetTop("BATH" & pbCoolerOff.Name, Me.Height, pbCoolerOff.Top)
            pbCoolerOff.Left = pr_resizeSettings.GetLeft("BATH" & pbCoolerOff.Name, Me.Width, pbCoolerOff.Left)
            pbCoolerOff.Height = pr_resizeSettings.GetHeight("BATH" & pbCoolerOff.Name, Me.Height, pbCoolerOff.Height)
            ' For a window 1366 by 768, this lookup receives "BATHpbCoolerOff", 1366 and the
            ' current Width.
            pbCoolerOff.Width = pr_resizeSettings.GetWidth("BATH" & pbCoolerOff.Name, Me.Width, pbCoolerOff.Width)

            ' rlBathTemperature's key here is "BATHrlBathTemperature". The prefix is added even
            ' though the Name already contains "Bath", so the stored key has to carry both.
            rlBathTemperature.Top = pr_resizeSettings.GetTop("BATH" & rlBathTemperature.Name, Me.Height, rlBathTemperature.Top)
            rlBathTemperature.Left = pr_resizeSettings.GetLeft("BATH" & rlBathTemperature.Name, Me.Width, rlBathTemperature.Left)
            rlBathTemperature.Height = pr_resizeSettings.GetHeight("BATH" & rlBathTemperature.Name, Me.Height, rlBathTemperature.Height)
            rlBathTemperature.Width = pr_resizeSettings.GetWidth("BATH" & rlBathTemperature.Name, Me.Width, rlBathTemperature.Width)
            ' This line passes the prefixed key whether or not the store holds an entry for it.
            ' What GetFontSize does with a key it has no entry for is decided inside that method.
            pr_resizeSettings.SetFontSize(rlBathTemperature, Convert.ToSingle(pr_resizeSettings.GetFontSize("BATH" & rlBathTemperature.Name, Me.Width, Me.Height, rlBathTemperature.Font.SizeInPoints)))

            ' rlBathUdm is the last control of the bath branch. Its block matches the one at the
            ' end of the Else branch except for the "BATH" prefix.
            rlBathUdm.Top = pr_resizeSettings.GetTop("BATH" & rlBathUdm.Name, Me.Height, rlBathUdm.Top)
            rlBathUdm.Left = pr_resizeSettings.GetLeft("BATH" & rlBathUdm.Name, Me.Width, rlBathUdm.Left)
            rlBathUdm.Height = pr_resizeSettings.GetHeight("BATH" & rlBathUdm.Name, Me.Height, rlBathUdm.Height)
            rlBathUdm.Width = pr_resizeSettings.GetWidth("BATH" & rlBathUdm.Name, Me.Width, rlBathUdm.Width)
            pr_resizeSettings.SetFontSize(rlBathUdm, Convert.ToSingle(pr_resizeSettings.GetFontSize("BATH" & rlBathUdm.Name, Me.Width, Me.Height, rlBathUdm.Font.SizeInPoints)))

        Else
            ' These are the same eight controls as the bath branch, set in the same property order
            ' but with plain Name keys. A control added to one branch has to be added to the other
            ' too, or it is laid out for only one group of models.
            rpBath.Top = pr_resizeSettings.GetTop(rpBath.Name, Me.Height, rpBath.Top)
            ' With any other model value, rpBath is looked up as plain "rpBath". The two branches
            ' read disjoint sets of keys, so an entry stored under one form of a key is never read
            ' on the other path.
            rpBath.Left = pr_resizeSettings.GetLeft(rpBath.Name, Me.Width, rpBath.Left)
            rpBath.Height = pr_resizeSettings.GetHeight(rpBath.Name, Me.Height, rpBath.Height)
            rpBath.Width = pr_resizeSettings.GetWidth(rpBath.Name, Me.Width, rpBath.Width)
            pr_resizeSettings.SetFontSize(rpBath, Convert.ToSingle(pr_resizeSettings.GetFontSize(rpBath.Name, Me.Width, Me.Height, rpBath.Font.SizeInPoints)))

            ' The Else branch lays out the bath controls for every non-bath model too. No line
            ' checks whether they are visible, so they are moved and sized even when hidden.
            pbLevelOn.Top = pr_resizeSettings.GetTop(pbLevelOn.Name, Me.Height, pbLevelOn.Top)
            pbLevelOn.Left = pr_resizeSettings.GetLeft(pbLevelOn.Name, Me.Width, pbLevelOn.Left)
            pbLevelOn.Height = pr_resizeSettings.GetHeight(pbLevelOn.Name, Me.Height, pbLevelOn.Height)
            ' For a window 1024 by 768, pbLevelOn's Width lookup here receives "pbLevelOn" and
            ' 1024, where a bath model would have sent "BATHpbLevelOn".
            pbLevelOn.Width = pr_resizeSettings.GetWidth(pbLevelOn.Name, Me.Width, pbLevelOn.Width)

            pbLevelOff.Top = pr_resizeSettings.GetTop(pbLevelOff.Name, Me.Height, pbLevelOff.Top)
            pbLevelOff.Left = pr_resizeSettings.GetLeft(pbLevelOff.Name, Me.Width, pbLevelOff.Left)
            pbLevelOff.Height = pr_resizeSettings.GetHeight(pbLevelOff.Name, Me.Height, pbLevelOff.Height)
            pbLevelOff.Width = pr_resizeSettings.GetWidth(pbLevelOff.Name, Me.Width, pbLevelOff.Width)

            pbHeaterOn.Top = pr_resizeSettings.GetTop(pbHeaterOn.Name, Me.Height, pbHeaterOn.Top)
            pbHeaterOn.Left = pr_resizeSettings.GetLeft(pbHeaterOn.Name, Me.Width, pbHeaterOn.Left)
            pbHeaterOn.Height = pr_resizeSettings.GetHeight(pbHeaterOn.Name, Me.Height, pbHeaterOn.Height)
            pbHeaterOn.Width = pr_resizeSettings.GetWidth(pbHeaterOn.Name, Me.Width, pbHeaterOn.Width)

            pbHeaterOff.Top = pr_resizeSettings.GetTop(pbHeaterOff.Name, Me.Height, pbHeaterOff.Top)
            pbHeaterOff.Left = pr_resizeSettings.GetLeft(pbHeaterOff.Name, Me.Width, pbHeaterOff.Left)
            pbHeaterOff.Height = pr_resizeSettings.GetHeight(pbHeaterOff.Name, Me.Height, pbHeaterOff.Height)
            pbHeaterOff.Width = pr_resizeSettings.GetWidth(pbHeaterOff.Name, Me.Width, pbHeaterOff.Width)

            pbCoolerOn.Top = pr_resizeSettings.GetTop(pbCoolerOn.Name, Me.Height, pbCoolerOn.Top)
            pbCoolerOn.Left = pr_resizeSettings.GetLeft(pbCoolerOn.Name, Me.Width, pbCoolerOn.Left)
            pbCoolerOn.Height = pr_resizeSettings.GetHeight(pbCoolerOn.Name, Me.Height, pbCoolerOn.Height)
            pbCoolerOn.Width = pr_resizeSettings.GetWidth(pbCoolerOn.Name, Me.Width, pbCoolerOn.Width)

            pbCoolerOff.Top = pr_resizeSettings.GetTop(pbCoolerOff.Name, Me.Height, pbCoolerOff.Top)
            pbCoolerOff.Left = pr_resizeSettings.GetLeft(pbCoolerOff.Name, Me.Width, pbCoolerOff.Left)
            pbCoolerOff.Height = pr_resizeSettings.GetHeight(pbCoolerOff.Name, Me.Height, pbCoolerOff.Height)
            pbCoolerOff.Width = pr_resizeSettings.GetWidth(pbCoolerOff.Name, Me.Width, pbCoolerOff.Width)

            ' On this path rlBathTemperature's bounds and font come from the plain
            ' "rlBathTemperature" key, while a bath model reads "BATHrlBathTemperature" for the
            ' same five values.
            rlBathTemperature.Top = pr_resizeSettings.GetTop(rlBathTemperature.Name, Me.Height, rlBathTemperature.Top)
            rlBathTemperature.Left = pr_resizeSettings.GetLeft(rlBathTemperature.Name, Me.Width, rlBathTemperature.Left)
            rlBathTemperature.Height = pr_resizeSettings.GetHeight(rlBathTemperature.Name, Me.Height, rlBathTemperature.Height)
            rlBathTemperature.Width = pr_resizeSettings.GetWidth(rlBathTemperature.Name, Me.Width, rlBathTemperature.Width)
            pr_resizeSettings.SetFontSize(rlBathTemperature, Convert.ToSingle(pr_resizeSettings.GetFontSize(rlBathTemperature.Name, Me.Width, Me.Height, rlBathTemperature.Font.SizeInPoints)))

            ' rlBathUdm's block ends the Else branch. After End If, both paths continue with the
            ' same plain-key lookups.
            rlBathUdm.Top = pr_resizeSettings.GetTop(rlBathUdm.Name, Me.Height, rlBathUdm.Top)
            rlBathUdm.Left = pr_resizeSettings.GetLeft(rlBathUdm.Name, Me.Width, rlBathUdm.Left)
            rlBathUdm.Height = pr_resizeSettings.GetHeight(rlBathUdm.Name, Me.Height, rlBathUdm.Height)
            rlBathUdm.Width = pr_resizeSettings.GetWidth(rlBathUdm.Name, Me.Width, rlBathUdm.Width)
            pr_resizeSettings.SetFontSize(rlBathUdm, Convert.ToSingle(pr_resizeSettings.GetFontSize(rlBathUdm.Name, Me.Width, Me.Height, rlBathUdm.Font.SizeInPoints)))
        End If

        ' The blocks from rpBattery on sit outside the model check again, so they use plain Name
        ' keys for every model.
        rpBattery.Top = pr_resizeSettings.GetTop(rpBattery.Name, Me.Height, rpBattery.Top)
        ' rpBattery is laid out right after the branch, with its plain Name for every model. The
        ' bath test affects only the controls inside it.
        rpBattery.Left = pr_resizeSettings.GetLeft(rpBattery.Name, Me.Width, rpBattery.Left)
        rpBattery.Height = pr_resizeSettings.GetHeight(rpBattery.Name, Me.Height, rpBattery.Height)
        rpBattery.Width = pr_resizeSettings.GetWidth(rpBattery.Name, Me.Width, rpBattery.Width)
        ' A child of rpBattery that has no Font of its own is shown in rpBattery's Font in
        ' WinForms, so the new font set here also reaches such children.
        pr_resizeSettings.SetFontSize(rpBattery, Convert.ToSingle(pr_resizeSettings.GetFontSize(rpBattery.Name, Me.Width, Me.Height, rpBattery.Font.SizeInPoints)))

        ' Once its own line further down sets a font on rlBattery, that control no longer follows
        ' its parent's font, so its text size comes from its own entry alone.
        rlBattery.Top = pr_resizeSettings.GetTop(rlBattery.Name, Me.Height, rlBattery.Top)
        rlBattery.Left = pr_resizeSettings.GetLeft(rlBattery.Name, Me.Width, rlBattery.Left)
        rlBattery.Height = pr_resizeSettings.GetHeight(rlBattery.Name, Me.Height, rlBattery.Height)
        rlBattery.Width = pr_resizeSettings.GetWidth(rlBattery.Name, Me.Width, rlBattery.Width)
        pr_resizeSettings.SetFontSize(rlBattery, Convert.ToSingle(pr_resizeSettings.GetFontSize(rlBattery.Name, Me.Width, Me.Height, rlBattery.Font.SizeInPoints)))

        ' ubBattery gets position and size only; no font is set.
        ubBattery.Top = pr_resizeSettings.GetTop(ubBattery.Name, Me.Height, ubBattery.Top)
        ' For a window 1280 by 720, ubBattery's Left lookup receives "ubBattery", 1280 and its
        ' current Left.
        ubBattery.Left = pr_resizeSettings.GetLeft(ubBattery.Name, Me.Width, ubBattery.Left)
        ubBattery.Height = pr_resizeSettings.GetHeight(ubBattery.Name, Me.Height, ubBattery.Height)
        ubBattery.Width = pr_resizeSettings.GetWidth(ubBattery.Name, Me.Width, ubBattery.Width)

        ' rlVolt gets all five lookups, the last one for the font.
        rlVolt.Top = pr_resizeSettings.GetTop(rlVolt.Name, Me.Height, rlVolt.Top)
        rlVolt.Left = pr_resizeSettings.GetLeft(rlVolt.Name, Me.Width, rlVolt.Left)
        rlVolt.Height = pr_resizeSettings.GetHeight(rlVolt.Name, Me.Height, rlVolt.Height)
        rlVolt.Width = pr_resizeSettings.GetWidth(rlVolt.Name, Me.Width, rlVolt.Width)
        ' For a window 1600 by 1000 and a current font of 8.25 points, GetFontSize receives
        ' "rlVolt", 1600, 1000 and 8.25.
        pr_resizeSettings.SetFontSize(rlVolt, Convert.ToSingle(pr_resizeSettings.GetFontSize(rlVolt.Name, Me.Width, Me.Height, rlVolt.Font.SizeInPoints)))

        ' pbBluetooth gets position and size only.
        pbBluetooth.Top = pr_resizeSettings.GetTop(pbBluetooth.Name, Me.Height, pbBluetooth.Top)
        pbBluetooth.Left = pr_resizeSettings.GetLeft(pbBluetooth.Name, Me.Width, pbBluetooth.Left)
        pbBluetooth.Height = pr_resizeSettings.GetHeight(pbBluetooth.Name, Me.Height, pbBluetooth.Height)
        pbBluetooth.Width = pr_resizeSettings.GetWidth(pbBluetooth.Name, Me.Width, pbBluetooth.Width)

        ' rpProbe is laid out before rbCalibrate, rlCalibrationMsg and the probe life controls
        ' below it, and none of those blocks reads rpProbe's new bounds.
        rpProbe.Top = pr_resizeSettings.GetTop(rpProbe.Name, Me.Height, rpProbe.Top)
        rpProbe.Left = pr_resizeSettings.GetLeft(rpProbe.Name, Me.Width, rpProbe.Left)
        rpProbe.Height = pr_resizeSettings.GetHeight(rpProbe.Name, Me.Height, rpProbe.Height)
        rpProbe.Width = pr_resizeSettings.GetWidth(rpProbe.Name, Me.Width, rpProbe.Width)
        ' rbCalibrate below gets no font line. If it is a child of rpProbe with no font of its
        ' own, its text follows the font set here; otherwise its font is left as it was.
        pr_resizeSettings.SetFontSize(rpProbe, Convert.ToSingle(pr_resizeSettings.GetFontSize(rpProbe.Name, Me.Width, Me.Height, rpProbe.Font.SizeInPoints)))

        ' rbCalibrate gets no font line, while rlCalibrationMsg below it does. The two can end up
        ' with text scaled differently.
        rbCalibrate.Top = pr_resizeSettings.GetTop(rbCalibrate.Name, Me.Height, rbCalibrate.Top)
        rbCalibrate.Left = pr_resizeSettings.GetLeft(rbCalibrate.Name, Me.Width, rbCalibrate.Left)
        rbCalibrate.Height = pr_resizeSettings.GetHeight(rbCalibrate.Name, Me.Height, rbCalibrate.Height)
        rbCalibrate.Width = pr_resizeSettings.GetWidth(rbCalibrate.Name, Me.Width, rbCalibrate.Width)

        rlCalibrationMsg.Top = pr_resizeSettings.GetTop(rlCalibrationMsg.Name, Me.Height, rlCalibrationMsg.Top)
        rlCalibrationMsg.Left = pr_resizeSettings.GetLeft(rlCalibrationMsg.Name, Me.Width, rlCalibrationMsg.Left)
        rlCalibrationMsg.Height = pr_resizeSettings.GetHeight(rlCalibrationMsg.Name, Me.Height, rlCalibrationMsg.Height)
        rlCalibrationMsg.Width = pr_resizeSettings.GetWidth(rlCalibrationMsg.Name, Me.Width, rlCalibrationMsg.Width)
        ' For a window 1280 by 960 and a current 12 point font, GetFontSize receives
        ' "rlCalibrationMsg", 1280, 960 and 12.
        pr_resizeSettings.SetFontSize(rlCalibrationMsg, Convert.ToSingle(pr_resizeSettings.GetFontSize(rlCalibrationMsg.Name, Me.Width, Me.Height, rlCalibrationMsg.Font.SizeInPoints)))

        ' rpbProbeLife gets a font line, so any text it draws follows the scaled size.
        rpbProbeLife.Top = pr_resizeSettings.GetTop(rpbProbeLife.Name, Me.Height, rpbProbeLife.Top)
        rpbProbeLife.Left = pr_resizeSettings.GetLeft(rpbProbeLife.Name, Me.Width, rpbProbeLife.Left)
        rpbProbeLife.Height = pr_resizeSettings.GetHeight(rpbProbeLife.Name, Me.Height, rpbProbeLife.Height)
        rpbProbeLife.Width = pr_resizeSettings.GetWidth(rpbProbeLife.Name, Me.Width, rpbProbeLife.Width)
        pr_resizeSettings.SetFontSize(rpbProbeLife, Convert.ToSingle(pr_resizeSettings.GetFontSize(rpbProbeLife.Name, Me.Width, Me.Height, rpbProbeLife.Font.SizeInPoints)))

        ' rlProbeLife and rpbProbeLife differ in Name by one letter and are separate controls,
        ' each with its own entry for bounds and font.
        rlProbeLife.Top = pr_resizeSettings.GetTop(rlProbeLife.Name, Me.Height, rlProbeLife.Top)
        rlProbeLife.Left = pr_resizeSettings.GetLeft(rlProbeLife.Name, Me.Width, rlProbeLife.Left)
        rlProbeLife.Height = pr_resizeSettings.GetHeight(rlProbeLife.Name, Me.Height, rlProbeLife.Height)
        rlProbeLife.Width = pr_resizeSettings.GetWidth(rlProbeLife.Name, Me.Width, rlProbeLife.Width)
        pr_resizeSettings.SetFontSize(rlProbeLife, Convert.ToSingle(pr_resizeSettings.GetFontSize(rlProbeLife.Name, Me.Width, Me.Height, rlProbeLife.Font.SizeInPoints)))

        ' rpStatus and the status labels after it each take their font size from their own entry.
        ' Text in the panel and text in its labels are scaled independently.
        rpStatus.Top = pr_resizeSettings.GetTop(rpStatus.Name, Me.Height, rpStatus.Top)
        rpStatus.Left = pr_resizeSettings.GetLeft(rpStatus.Name, Me.Width, rpStatus.Left)
        rpStatus.Height = pr_resizeSettings.GetHeight(rpStatus.Name, Me.Height, rpStatus.Height)
        rpStatus.Width = pr_resizeSettings.GetWidth(rpStatus.Name, Me.Width, rpStatus.Width)
        ' For a window 1440 by 900, rpStatus's font lookup receives 1440 and 900 in that order,
        ' followed by the current size in points.
        pr_resizeSettings.SetFontSize(rpStatus, Convert.ToSingle(pr_resizeSettings.GetFontSize(rpStatus.Name, Me.Width, Me.Height, rpStatus.Font.SizeInPoints)))

        ' rlDeviceStatus and rlDeviceStatusL, like rlCommandStatus and rlCommandStatusL below, are
        ' looked up one control at a time. Neither member of a pair takes its bounds from the
        ' other.
        rlDeviceStatus.Top = pr_resizeSettings.GetTop(rlDeviceStatus.Name, Me.Height, rlDeviceStatus.Top)
        rlDeviceStatus.Left = pr_resizeSettings.GetLeft(rlDeviceStatus.Name, Me.Width, rlDeviceStatus.Left)
        rlDeviceStatus.Height = pr_resizeSettings.GetHeight(rlDeviceStatus.Name, Me.Height, rlDeviceStatus.Height)
        rlDeviceStatus.Width = pr_resizeSettings.GetWidth(rlDeviceStatus.Name, Me.Width, rlDeviceStatus.Width)
        ' If rlDeviceStatus has AutoSize on, the size its text needs at the new font replaces the
        ' Height and Width set just above.
        pr_resizeSettings.SetFontSize(rlDeviceStatus, Convert.ToSingle(pr_resizeSettings.GetFontSize(rlDeviceStatus.Name, Me.Width, Me.Height, rlDeviceStatus.Font.SizeInPoints)))

        rlDeviceStatusL.Top = pr_resizeSettings.GetTop(rlDeviceStatusL.Name, Me.Height, rlDeviceStatusL.Top)
        rlDeviceStatusL.Left = pr_resizeSettings.GetLeft(rlDeviceStatusL.Name, Me.Width, rlDeviceStatusL.Left)
        rlDeviceStatusL.Height = pr_resizeSettings.GetHeight(rlDeviceStatusL.Name, Me.Height, rlDeviceStatusL.Height)
        rlDeviceStatusL.Width = pr_resizeSettings.GetWidth(rlDeviceStatusL.Name, Me.Width, rlDeviceStatusL.Width)
        pr_resizeSettings.SetFontSize(rlDeviceStatusL, Convert.ToSingle(pr_resizeSettings.GetFontSize(rlDeviceStatusL.Name, Me.Width, Me.Height, rlDeviceStatusL.Font.SizeInPoints)))

        ' rlCommandStatus follows the device status pair with the same five lookups and no shared
        ' values.
        rlCommandStatus.Top = pr_resizeSettings.GetTop(rlCommandStatus.Name, Me.Height, rlCommandStatus.Top)
        rlCommandStatus.Left = pr_resizeSettings.GetLeft(rlCommandStatus.Name, Me.Width, rlCommandStatus.Left)
        rlCommandStatus.Height = pr_resizeSettings.GetHeight(rlCommandStatus.Name, Me.Height, rlCommandStatus.Height)
        rlCommandStatus.Width = pr_resizeSettings.GetWidth(rlCommandStatus.Name, Me.Width, rlCommandStatus.Width)
        ' For a window 1024 by 768 and a current 10 point font, this call receives
        ' "rlCommandStatus", 1024, 768 and 10.
        pr_resizeSettings.SetFontSize(rlCommandStatus, Convert.ToSingle(pr_resizeSettings.GetFontSize(rlCommandStatus.Name, Me.Width, Me.Height, rlCommandStatus.Font.SizeInPoints)))

        rlCommandStatusL.Top = pr_resizeSettings.GetTop(rlCommandStatusL.Name, Me.Height, rlCommandStatusL.Top)
        rlCommandStatusL.Left = pr_resizeSettings.GetLeft(rlCommandStatusL.Name, Me.Width, rlCommandStatusL.Left)
        rlCommandStatusL.Height = pr_resizeSettings.GetHeight(rlCommandStatusL.Name, Me.Height, rlCommandStatusL.Height)
        rlCommandStatusL.Width = pr_resizeSettings.GetWidth(rlCommandStatusL.Name, Me.Width, rlCommandStatusL.Width)
        ' rlCommandStatusL's font entry is separate from rlCommandStatus's, so the two can end up
        ' at different point sizes for the same window.
        pr_resizeSettings.SetFontSize(rlCommandStatusL, Convert.ToSingle(pr_resizeSettings.GetFontSize(rlCommandStatusL.Name, Me.Width, Me.Height, rlCommandStatusL.Font.SizeInPoints)))

        ' The precipitation values come in label pairs (rlPrecipitationL and rlPrecipitation, then
        ' the 4, 24 and INF pairs). Each control of a pair has its own entry, so the two are not
        ' kept together by this code.
        rlPrecipitationL.Top = pr_resizeSettings.GetTop(rlPrecipitationL.Name, Me.Height, rlPrecipitationL.Top)
        rlPrecipitationL.Left = pr_resizeSettings.GetLeft(rlPrecipitationL.Name, Me.Width, rlPrecipitationL.Left)
        rlPrecipitationL.Height = pr_resizeSettings.GetHeight(rlPrecipitationL.Name, Me.Height, rlPrecipitationL.Height)
        rlPrecipitationL.Width = pr_resizeSettings.GetWidth(rlPrecipitationL.Name, Me.Width, rlPrecipitationL.Width)
        ' For a window 1920 by 1080 and a current 11 point font, GetFontSize receives
        ' "rlPrecipitationL", 1920, 1080 and 11.
        pr_resizeSettings.SetFontSize(rlPrecipitationL, Convert.ToSingle(pr_resizeSettings.GetFontSize(rlPrecipitationL.Name, Me.Width, Me.Height, rlPrecipitationL.Font.SizeInPoints)))

        rlPrecipitation.Top = pr_resizeSettings.GetTop(rlPrecipitation.Name, Me.Height, rlPrecipitation.Top)
        rlPrecipitation.Left = pr_resizeSettings.GetLeft(rlPrecipitation.Name, Me.Width, rlPrecipitation.Left)
        rlPrecipitation.Height = pr_resizeSettings.GetHeight(rlPrecipitation.Name, Me.Height, rlPrecipitation.Height)
        rlPrecipitation.Width = pr_resizeSettings.GetWidth(rlPrecipitation.Name, Me.Width, rlPrecipitation.Width)
        ' rlPrecipitation's font does not depend on the font just set on rlPrecipitationL. The
        ' only inputs are its own Name, the two form dimensions and its own current size.
        pr_resizeSettings.SetFontSize(rlPrecipitation, Convert.ToSingle(pr_resizeSettings.GetFontSize(rlPrecipitation.Name, Me.Width, Me.Height, rlPrecipitation.Font.SizeInPoints)))

        ' rlPrecipitation4L and rlPrecipitation4 form the second pair, again one key per control.
        rlPrecipitation4L.Top = pr_resizeSettings.GetTop(rlPrecipitation4L.Name, Me.Height, rlPrecipitation4L.Top)
        rlPrecipitation4L.Left = pr_resizeSettings.GetLeft(rlPrecipitation4L.Name, Me.Width, rlPrecipitation4L.Left)
        rlPrecipitation4L.Height = pr_resizeSettings.GetHeight(rlPrecipitation4L.Name, Me.Height, rlPrecipitation4L.Height)
        rlPrecipitation4L.Width = pr_resizeSettings.GetWidth(rlPrecipitation4L.Name, Me.Width, rlPrecipitation4L.Width)
        pr_resizeSettings.SetFontSize(rlPrecipitation4L, Convert.ToSingle(pr_resizeSettings.GetFontSize(rlPrecipitation4L.Name, Me.Width, Me.Height, rlPrecipitation4L.Font.SizeInPoints)))

        rlPrecipitation4.Top = pr_resizeSettings.GetTop(rlPrecipitation4.Name, Me.Height, rlPrecipitation4.Top)
        rlPrecipitation4.Left = pr_resizeSettings.GetLeft(rlPrecipitation4.Name, Me.Width, rlPrecipitation4.Left)
        rlPrecipitation4.Height = pr_resizeSettings.GetHeight(rlPrecipitation4.Name, Me.Height, rlPrecipitation4.Height)
        rlPrecipitation4.Width = pr_resizeSettings.GetWidth(rlPrecipitation4.Name, Me.Width, rlPrecipitation4.Width)
        pr_resizeSettings.SetFontSize(rlPrecipitation4, Convert.ToSingle(pr_resizeSettings.GetFontSize(rlPrecipitation4.Name, Me.Width, Me.Height, rlPrecipitation4.Font.SizeInPoints)))

        ' In the 24 pair, rlPrecipitation24 is handled before rlPrecipitation24L, the reverse of
        ' the other pairs. This makes no difference to the results, because neither block reads
        ' the other's values.
        rlPrecipitation24.Top = pr_resizeSettings.GetTop(rlPrecipitation24.Name, Me.Height, rlPrecipitation24.Top)
        rlPrecipitation24.Left = pr_resizeSettings.GetLeft(rlPrecipitation24.Name, Me.Width, rlPrecipitation24.Left)
        rlPrecipitation24.Height = pr_resizeSettings.GetHeight(rlPrecipitation24.Name, Me.Height, rlPrecipitation24.Height)
        rlPrecipitation24.Width = pr_resizeSettings.GetWidth(rlPrecipitation24.Name, Me.Width, rlPrecipitation24.Width)
        pr_resizeSettings.SetFontSize(rlPrecipitation24, Convert.ToSingle(pr_resizeSettings.GetFontSize(rlPrecipitation24.Name, Me.Width, Me.Height, rlPrecipitation24.Font.SizeInPoints)))

        rlPrecipitation24L.Top = pr_resizeSettings.GetTop(rlPrecipitation24L.Name, Me.Height, rlPrecipitation24L.Top)
        rlPrecipitation24L.Left = pr_resizeSettings.GetLeft(rlPrecipitation24L.Name, Me.Width, rlPrecipitation24L.Left)
        rlPrecipitation24L.Height = pr_resizeSettings.GetHeight(rlPrecipitation24L.Name, Me.Height, rlPrecipitation24L.Height)
        rlPrecipitation24L.Width = pr_resizeSettings.GetWidth(rlPrecipitation24L.Name, Me.Width, rlPrecipitation24L.Width)
        pr_resizeSettings.SetFontSize(rlPrecipitation24L, Convert.ToSingle(pr_resizeSettings.GetFontSize(rlPrecipitation24L.Name, Me.Width, Me.Height, rlPrecipitation24L.Font.SizeInPoints)))

        ' rlPrecipitationINFL and rlPrecipitationINF are the last pair, handled in the same
        ' L-first order as the first two pairs.
        rlPrecipitationINFL.Top = pr_resizeSettings.GetTop(rlPrecipitationINFL.Name, Me.Height, rlPrecipitationINFL.Top)
        rlPrecipitationINFL.Left = pr_resizeSettings.GetLeft(rlPrecipitationINFL.Name, Me.Width, rlPrecipitationINFL.Left)
        rlPrecipitationINFL.Height = pr_resizeSettings.GetHeight(rlPrecipitationINFL.Name, Me.Height, rlPrecipitationINFL.Height)
        rlPrecipitationINFL.Width = pr_resizeSettings.GetWidth(rlPrecipitationINFL.Name, Me.Width, rlPrecipitationINFL.Width)
        pr_resizeSettings.SetFontSize(rlPrecipitationINFL, Convert.ToSingle(pr_resizeSettings.GetFontSize(rlPrecipitationINFL.Name, Me.Width, Me.Height, rlPrecipitationINFL.Font.SizeInPoints)))

        rlPrecipitationINF.Top = pr_resizeSettings.GetTop(rlPrecipitationINF.Name, Me.Height, rlPrecipitationINF.Top)
        rlPrecipitationINF.Left = pr_resizeSettings.GetLeft(rlPrecipitationINF.Name, Me.Width, rlPrecipitationINF.Left)
        rlPrecipitationINF.Height = pr_resizeSettings.GetHeight(rlPrecipitationINF.Name, Me.Height, rlPrecipitationINF.Height)
        rlPrecipitationINF.Width = pr_resizeSettings.GetWidth(rlPrecipitationINF.Name, Me.Width, rlPrecipitationINF.Width)
        ' For a window 1366 by 768 and a current 9 point font, this call receives
        ' "rlPrecipitationINF", 1366, 768 and 9.
        pr_resizeSettings.SetFontSize(rlPrecipitationINF, Convert.ToSingle(pr_resizeSettings.GetFontSize(rlPrecipitationINF.Name, Me.Width, Me.Height, rlPrecipitationINF.Font.SizeInPoints)))


        ' rlStatusStep gets position, size and font.
        rlStatusStep.Top = pr_resizeSettings.GetTop(rlStatusStep.Name, Me.Height, rlStatusStep.Top)
        rlStatusStep.Left = pr_resizeSettings.GetLeft(rlStatusStep.Name, Me.Width, rlStatusStep.Left)
        rlStatusStep.Height = pr_resizeSettings.GetHeight(rlStatusStep.Name, Me.Height, rlStatusStep.Height)
        rlStatusStep.Width = pr_resizeSettings.GetWidth(rlStatusStep.Name, Me.Width, rlStatusStep.Width)
        ' rlStatusStep's font comes from its own entry, independent of the status panel and labels
        ' laid out earlier.
        pr_resizeSettings.SetFontSize(rlStatusStep, Convert.ToSingle(pr_resizeSettings.GetFontSize(rlStatusStep.Name, Me.Width, Me.Height, rlStatusStep.Font.SizeInPoints)))

        ' udgGrafico gets position and size only.
        udgGrafico.Top = pr_resizeSettings.GetTop(udgGrafico.Name, Me.Height, udgGrafico.Top)
        ' udgGrafico gets no font line, so its Font property stays as it was while its bounds
        ' follow the window size.
        udgGrafico.Left = pr_resizeSettings.GetLeft(udgGrafico.Name, Me.Width, udgGrafico.Left)
        udgGrafico.Height = pr_resizeSettings.GetHeight(udgGrafico.Name, Me.Height, udgGrafico.Height)
        ' For a window 1600 by 900, udgGrafico's Width lookup receives 1600 and its Height lookup
        ' just above received 900.
        udgGrafico.Width = pr_resizeSettings.GetWidth(udgGrafico.Name, Me.Width, udgGrafico.Width)

        ' rpStatusBar gets bounds and a font from its own entry.
        rpStatusBar.Top = pr_resizeSettings.GetTop(rpStatusBar.Name, Me.Height, rpStatusBar.Top)
        rpStatusBar.Left = pr_resizeSettings.GetLeft(rpStatusBar.Name, Me.Width, rpStatusBar.Left)
        rpStatusBar.Height = pr_resizeSettings.GetHeight(rpStatusBar.Name, Me.Height, rpStatusBar.Height)
        rpStatusBar.Width = pr_resizeSettings.GetWidth(rpStatusBar.Name, Me.Width, rpStatusBar.Width)
        ' A child of rpStatusBar with no font of its own is shown in the font set here, since
        ' WinForms passes a container's Font on to such children.
        pr_resizeSettings.SetFontSize(rpStatusBar, Convert.ToSingle(pr_resizeSettings.GetFontSize(rpStatusBar.Name, Me.Width, Me.Height, rpStatusBar.Font.SizeInPoints)))

        ' utlCommunication gets position and size only.
        utlCommunication.Top = pr_resizeSettings.GetTop(utlCommunication.Name, Me.Height, utlCommunication.Top)
        utlCommunication.Left = pr_resizeSettings.GetLeft(utlCommunication.Name, Me.Width, utlCommunication.Left)
        utlCommunication.Height = pr_resizeSettings.GetHeight(utlCommunication.Name, Me.Height, utlCommunication.Height)
        ' For a window 1280 by 800, utlCommunication's Width lookup receives "utlCommunication",
        ' 1280 and the current Width.
        utlCommunication.Width = pr_resizeSettings.GetWidth(utlCommunication.Name, Me.Width, utlCommunication.Width)

        ' rlTimeWaited gets all five lookups from its own key.
        rlTimeWaited.Top = pr_resizeSettings.GetTop(rlTimeWaited.Name, Me.Height, rlTimeWaited.Top)
        rlTimeWaited.Left = pr_resizeSettings.GetLeft(rlTimeWaited.Name, Me.Width, rlTimeWaited.Left)
        rlTimeWaited.Height = pr_resizeSettings.GetHeight(rlTimeWaited.Name, Me.Height, rlTimeWaited.Height)
        rlTimeWaited.Width = pr_resizeSettings.GetWidth(rlTimeWaited.Name, Me.Width, rlTimeWaited.Width)
        ' With the window at 1024 by 768 and a current 8 point font, GetFontSize receives
        ' "rlTimeWaited", 1024, 768 and 8.
        pr_resizeSettings.SetFontSize(rlTimeWaited, Convert.ToSingle(pr_resizeSettings.GetFontSize(rlTimeWaited.Name, Me.Width, Me.Height, rlTimeWaited.Font.SizeInPoints)))

        ' rpbProgress gets a font line like rpbProbeLife.
        rpbProgress.Top = pr_resizeSettings.GetTop(rpbProgress.Name, Me.Height, rpbProgress.Top)
        rpbProgress.Left = pr_resizeSettings.GetLeft(rpbProgress.Name, Me.Width, rpbProgress.Left)
        rpbProgress.Height = pr_resizeSettings.GetHeight(rpbProgress.Name, Me.Height, rpbProgress.Height)
        rpbProgress.Width = pr_resizeSettings.GetWidth(rpbProgress.Name, Me.Width, rpbProgress.Width)
        ' For a window 1920 by 1200, rpbProgress's font lookup receives 1920, 1200 and the current
        ' size in points, in that order.
        pr_resizeSettings.SetFontSize(rpbProgress, Convert.ToSingle(pr_resizeSettings.GetFontSize(rpbProgress.Name, Me.Width, Me.Height, rpbProgress.Font.SizeInPoints)))

        ' rbGraphicSet, rbNotes and rbReport get no font line.
        rbGraphicSet.Top = pr_resizeSettings.GetTop(rbGraphicSet.Name, Me.Height, rbGraphicSet.Top)
        rbGraphicSet.Left = pr_resizeSettings.GetLeft(rbGraphicSet.Name, Me.Width, rbGraphicSet.Left)
        rbGraphicSet.Height = pr_resizeSettings.GetHeight(rbGraphicSet.Name, Me.Height, rbGraphicSet.Height)
        rbGraphicSet.Width = pr_resizeSettings.GetWidth(rbGraphicSet.Name, Me.Width, rbGraphicSet.Width)

        ' rbNotes, like rbGraphicSet before it and rbReport after it, keeps its Font as it was,
        ' since no font line is set for it.
        rbNotes.Top = pr_resizeSettings.GetTop(rbNotes.Name, Me.Height, rbNotes.Top)
        rbNotes.Left = pr_resizeSettings.GetLeft(rbNotes.Name, Me.Width, rbNotes.Left)
        rbNotes.Height = pr_resizeSettings.GetHeight(rbNotes.Name, Me.Height, rbNotes.Height)
        rbNotes.Width = pr_resizeSettings.GetWidth(rbNotes.Name, Me.Width, rbNotes.Width)

        ' rbReport is laid out after rbNotes, and the two blocks share no values, so their order
        ' does not change what either lookup receives.
        rbReport.Top = pr_resizeSettings.GetTop(rbReport.Name, Me.Height, rbReport.Top)
        rbReport.Left = pr_resizeSettings.GetLeft(rbReport.Name, Me.Width, rbReport.Left)
        rbReport.Height = pr_resizeSettings.GetHeight(rbReport.Name, Me.Height, rbReport.Height)
        rbReport.Width = pr_resizeSettings.GetWidth(rbReport.Name, Me.Width, rbReport.Width)

        ' rpParameters, lvParameters, rlParameters and lvReadOnlyPars each get a new font from
        ' their own entry. The list font is replaced as a whole object, with family and style
        ' kept.
        rpParameters.Top = pr_resizeSettings.GetTop(rpParameters.Name, Me.Height, rpParameters.Top)
        rpParameters.Left = pr_resizeSettings.GetLeft(rpParameters.Name, Me.Width, rpParameters.Left)
        rpParameters.Height = pr_resizeSettings.GetHeight(rpParameters.Name, Me.Height, rpParameters.Height)
        rpParameters.Width = pr_resizeSettings.GetWidth(rpParameters.Name, Me.Width, rpParameters.Width)
        ' A child of rpParameters that has no font of its own follows the font set here.
        ' lvParameters and rlParameters get their own font lines below, and once those run they
        ' stop following rpParameters.
        pr_resizeSettings.SetFontSize(rpParameters, Convert.ToSingle(pr_resizeSettings.GetFontSize(rpParameters.Name, Me.Width, Me.Height, rpParameters.Font.SizeInPoints)))

        ' lvParameters is laid out after its container's font has changed; any inherited font
        ' change has already reached it before its own font line replaces it.
        lvParameters.Top = pr_resizeSettings.GetTop(lvParameters.Name, Me.Height, lvParameters.Top)
        lvParameters.Left = pr_resizeSettings.GetLeft(lvParameters.Name, Me.Width, lvParameters.Left)
        lvParameters.Height = pr_resizeSettings.GetHeight(lvParameters.Name, Me.Height, lvParameters.Height)
        lvParameters.Width = pr_resizeSettings.GetWidth(lvParameters.Name, Me.Width, lvParameters.Width)
        ' For a window 1280 by 1024 and a current 9 point font, GetFontSize receives
        ' "lvParameters", 1280, 1024 and 9.
        pr_resizeSettings.SetFontSize(lvParameters, Convert.ToSingle(pr_resizeSettings.GetFontSize(lvParameters.Name, Me.Width, Me.Height, lvParameters.Font.SizeInPoints)))

        rlParameters.Top = pr_resizeSettings.GetTop(rlParameters.Name, Me.Height, rlParameters.Top)
        rlParameters.Left = pr_resizeSettings.GetLeft(rlParameters.Name, Me.Width, rlParameters.Left)
        rlParameters.Height = pr_resizeSettings.GetHeight(rlParameters.Name, Me.Height, rlParameters.Height)
        rlParameters.Width = pr_resizeSettings.GetWidth(rlParameters.Name, Me.Width, rlParameters.Width)
        ' rlParameters' font entry is separate from lvParameters', so the two can be given
        ' different sizes for the same window.
        pr_resizeSettings.SetFontSize(rlParameters, Convert.ToSingle(pr_resizeSettings.GetFontSize(rlParameters.Name, Me.Width, Me.Height, rlParameters.Font.SizeInPoints)))

        ' lvReadOnlyPars takes its bounds and font from its own key, independent of lvParameters
        ' above.
        lvReadOnlyPars.Top = pr_resizeSettings.GetTop(lvReadOnlyPars.Name, Me.Height, lvReadOnlyPars.Top)
        lvReadOnlyPars.Left = pr_resizeSettings.GetLeft(lvReadOnlyPars.Name, Me.Width, lvReadOnlyPars.Left)
        lvReadOnlyPars.Height = pr_resizeSettings.GetHeight(lvReadOnlyPars.Name, Me.Height, lvReadOnlyPars.Height)
        lvReadOnlyPars.Width = pr_resizeSettings.GetWidth(lvReadOnlyPars.Name, Me.Width, lvReadOnlyPars.Width)
        ' For a window 1366 by 768, this call receives 1366, 768 and lvReadOnlyPars' current size
        ' in points.
        pr_resizeSettings.SetFontSize(lvReadOnlyPars, Convert.ToSingle(pr_resizeSettings.GetFontSize(lvReadOnlyPars.Name, Me.Width, Me.Height, lvReadOnlyPars.Font.SizeInPoints)))

        ' The checkbox group from rcbBekerClosed to rcbCSVON follows the full pattern of position,
        ' size and font per control, each from its own entry.
        rcbBekerClosed.Top = pr_resizeSettings.GetTop(rcbBekerClosed.Name, Me.Height, rcbBekerClosed.Top)
        rcbBekerClosed.Left = pr_resizeSettings.GetLeft(rcbBekerClosed.Name, Me.Width, rcbBekerClosed.Left)
        rcbBekerClosed.Height = pr_resizeSettings.GetHeight(rcbBekerClosed.Name, Me.Height, rcbBekerClosed.Height)
        rcbBekerClosed.Width = pr_resizeSettings.GetWidth(rcbBekerClosed.Name, Me.Width, rcbBekerClosed.Width)
        ' For a window 1024 by 768 and a current 10 point font, GetFontSize receives
        ' "rcbBekerClosed", 1024, 768 and 10.
        pr_resizeSettings.SetFontSize(rcbBekerClosed, Convert.ToSingle(pr_resizeSettings.GetFontSize(rcbBekerClosed.Name, Me.Width, Me.Height, rcbBekerClosed.Font.SizeInPoints)))

        ' rcbFreezerON is looked up under its Name exactly as spelled, with "ON" in capitals.
        rcbFreezerON.Top = pr_resizeSettings.GetTop(rcbFreezerON.Name, Me.Height, rcbFreezerON.Top)
        rcbFreezerON.Left = pr_resizeSettings.GetLeft(rcbFreezerON.Name, Me.Width, rcbFreezerON.Left)
        rcbFreezerON.Height = pr_resizeSettings.GetHeight(rcbFreezerON.Name, Me.Height, rcbFreezerON.Height)
        rcbFreezerON.Width = pr_resizeSettings.GetWidth(rcbFreezerON.Name, Me.Width, rcbFreezerON.Width)
        pr_resizeSettings.SetFontSize(rcbFreezerON, Convert.ToSingle(pr_resizeSettings.GetFontSize(rcbFreezerON.Name, Me.Width, Me.Height, rcbFreezerON.Font.SizeInPoints)))

        ' rcbAcceptFC, like the other controls of this group, reads nothing from the control laid
        ' out before it.
        rcbAcceptFC.Top = pr_resizeSettings.GetTop(rcbAcceptFC.Name, Me.Height, rcbAcceptFC.Top)
        rcbAcceptFC.Left = pr_resizeSettings.GetLeft(rcbAcceptFC.Name, Me.Width, rcbAcceptFC.Left)
        rcbAcceptFC.Height = pr_resizeSettings.GetHeight(rcbAcceptFC.Name, Me.Height, rcbAcceptFC.Height)
        rcbAcceptFC.Width = pr_resizeSettings.GetWidth(rcbAcceptFC.Name, Me.Width, rcbAcceptFC.Width)
        pr_resizeSettings.SetFontSize(rcbAcceptFC, Convert.ToSingle(pr_resizeSettings.GetFontSize(rcbAcceptFC.Name, Me.Width, Me.Height, rcbAcceptFC.Font.SizeInPoints)))

        ' rcbAutomaticOutON follows the same five lookups as the rest of the group.
        rcbAutomaticOutON.Top = pr_resizeSettings.GetTop(rcbAutomaticOutON.Name, Me.Height, rcbAutomaticOutON.Top)
        rcbAutomaticOutON.Left = pr_resizeSettings.GetLeft(rcbAutomaticOutON.Name, Me.Width, rcbAutomaticOutON.Left)
        rcbAutomaticOutON.Height = pr_resizeSettings.GetHeight(rcbAutomaticOutON.Name, Me.Height, rcbAutomaticOutON.Height)
        rcbAutomaticOutON.Width = pr_resizeSettings.GetWidth(rcbAutomaticOutON.Name, Me.Width, rcbAutomaticOutON.Width)
        pr_resizeSettings.SetFontSize(rcbAutomaticOutON, Convert.ToSingle(pr_resizeSettings.GetFontSize(rcbAutomaticOutON.Name, Me.Width, Me.Height, rcbAutomaticOutON.Font.SizeInPoints)))

        ' rcbMCLFC and rcbMCLAutoScale below share the "rcbMCL" start of their Names but are
        ' separate keys with separate entries.
        rcbMCLFC.Top = pr_resizeSettings.GetTop(rcbMCLFC.Name, Me.Height, rcbMCLFC.Top)
        rcbMCLFC.Left = pr_resizeSettings.GetLeft(rcbMCLFC.Name, Me.Width, rcbMCLFC.Left)
        rcbMCLFC.Height = pr_resizeSettings.GetHeight(rcbMCLFC.Name, Me.Height, rcbMCLFC.Height)
        rcbMCLFC.Width = pr_resizeSettings.GetWidth(rcbMCLFC.Name, Me.Width, rcbMCLFC.Width)
        pr_resizeSettings.SetFontSize(rcbMCLFC, Convert.ToSingle(pr_resizeSettings.GetFontSize(rcbMCLFC.Name, Me.Width, Me.Height, rcbMCLFC.Font.SizeInPoints)))

        rcbMCLAutoScale.Top = pr_resizeSettings.GetTop(rcbMCLAutoScale.Name, Me.Height, rcbMCLAutoScale.Top)
        rcbMCLAutoScale.Left = pr_resizeSettings.GetLeft(rcbMCLAutoScale.Name, Me.Width, rcbMCLAutoScale.Left)
        rcbMCLAutoScale.Height = pr_resizeSettings.GetHeight(rcbMCLAutoScale.Name, Me.Height, rcbMCLAutoScale.Height)
        rcbMCLAutoScale.Width = pr_resizeSettings.GetWidth(rcbMCLAutoScale.Name, Me.Width, rcbMCLAutoScale.Width)
        ' Because the current SizeInPoints is passed in, a rcbMCLAutoScale font of 12.5 points
        ' left by an earlier run is what this run passes, not the designer size.
        pr_resizeSettings.SetFontSize(rcbMCLAutoScale, Convert.ToSingle(pr_resizeSettings.GetFontSize(rcbMCLAutoScale.Name, Me.Width, Me.Height, rcbMCLAutoScale.Font.SizeInPoints)))

        ' rcbExportON and rcbCSVON are the last two of the group, each with its own entry.
        rcbExportON.Top = pr_resizeSettings.GetTop(rcbExportON.Name, Me.Height, rcbExportON.Top)
        rcbExportON.Left = pr_resizeSettings.GetLeft(rcbExportON.Name, Me.Width, rcbExportON.Left)
        rcbExportON.Height = pr_resizeSettings.GetHeight(rcbExportON.Name, Me.Height, rcbExportON.Height)
        rcbExportON.Width = pr_resizeSettings.GetWidth(rcbExportON.Name, Me.Width, rcbExportON.Width)
        pr_resizeSettings.SetFontSize(rcbExportON, Convert.ToSingle(pr_resizeSettings.GetFontSize(rcbExportON.Name, Me.Width, Me.Height, rcbExportON.Font.SizeInPoints)))

        rcbCSVON.Top = pr_resizeSettings.GetTop(rcbCSVON.Name, Me.Height, rcbCSVON.Top)
        rcbCSVON.Left = pr_resizeSettings.GetLeft(rcbCSVON.Name, Me.Width, rcbCSVON.Left)
        rcbCSVON.Height = pr_resizeSettings.GetHeight(rcbCSVON.Name, Me.Height, rcbCSVON.Height)
        rcbCSVON.Width = pr_resizeSettings.GetWidth(rcbCSVON.Name, Me.Width, rcbCSVON.Width)
        ' For a window 1600 by 900 and a current 9.75 point font, GetFontSize receives "rcbCSVON",
        ' 1600, 900 and 9.75.
        pr_resizeSettings.SetFontSize(rcbCSVON, Convert.ToSingle(pr_resizeSettings.GetFontSize(rcbCSVON.Name, Me.Width, Me.Height, rcbCSVON.Font.SizeInPoints)))

        ' rpSaturationMode and cbSatMode get position, size and font from separate entries.
        rpSaturationMode.Top = pr_resizeSettings.GetTop(rpSaturationMode.Name, Me.Height, rpSaturationMode.Top)
        rpSaturationMode.Left = pr_resizeSettings.GetLeft(rpSaturationMode.Name, Me.Width, rpSaturationMode.Left)
        rpSaturationMode.Height = pr_resizeSettings.GetHeight(rpSaturationMode.Name, Me.Height, rpSaturationMode.Height)
        rpSaturationMode.Width = pr_resizeSettings.GetWidth(rpSaturationMode.Name, Me.Width, rpSaturationMode.Width)
        ' A child of rpSaturationMode with no font of its own follows the font set here; cbSatMode
        ' gets its own font line below.
        pr_resizeSettings.SetFontSize(rpSaturationMode, Convert.ToSingle(pr_resizeSettings.GetFontSize(rpSaturationMode.Name, Me.Width, Me.Height, rpSaturationMode.Font.SizeInPoints)))

        cbSatMode.Top = pr_resizeSettings.GetTop(cbSatMode.Name, Me.Height, cbSatMode.Top)
        cbSatMode.Left = pr_resizeSettings.GetLeft(cbSatMode.Name, Me.Width, cbSatMode.Left)
        cbSatMode.Height = pr_resizeSettings.GetHeight(cbSatMode.Name, Me.Height, cbSatMode.Height)
        cbSatMode.Width = pr_resizeSettings.GetWidth(cbSatMode.Name, Me.Width, cbSatMode.Width)
        ' For a window 1280 by 720 and a current 10 point font, this call receives "cbSatMode",
        ' 1280, 720 and 10.
        pr_resizeSettings.SetFontSize(cbSatMode, Convert.ToSingle(pr_resizeSettings.GetFontSize(cbSatMode.Name, Me.Width, Me.Height, cbSatMode.Font.SizeInPoints)))

        ' rpReports and the controls after it, through rbUpgrade, get position, size and font.
        rpReports.Top = pr_resizeSettings.GetTop(rpReports.Name, Me.Height, rpReports.Top)
        rpReports.Left = pr_resizeSettings.GetLeft(rpReports.Name, Me.Width, rpReports.Left)
        rpReports.Height = pr_resizeSettings.GetHeight(rpReports.Name, Me.Height, rpReports.Height)
        rpReports.Width = pr_resizeSettings.GetWidth(rpReports.Name, Me.Width, rpReports.Width)
        ' A child of rpReports with no font of its own follows the font set here; the controls
        ' below that get their own font lines stop following it once those lines run.
        pr_resizeSettings.SetFontSize(rpReports, Convert.ToSingle(pr_resizeSettings.GetFontSize(rpReports.Name, Me.Width, Me.Height, rpReports.Font.SizeInPoints)))

        ' rrbCellsHistory and rrbCalibrations below each read their own key; aligning them depends
        ' on the stored entries.
        rrbCellsHistory.Top = pr_resizeSettings.GetTop(rrbCellsHistory.Name, Me.Height, rrbCellsHistory.Top)
        rrbCellsHistory.Left = pr_resizeSettings.GetLeft(rrbCellsHistory.Name, Me.Width, rrbCellsHistory.Left)
        rrbCellsHistory.Height = pr_resizeSettings.GetHeight(rrbCellsHistory.Name, Me.Height, rrbCellsHistory.Height)
        rrbCellsHistory.Width = pr_resizeSettings.GetWidth(rrbCellsHistory.Name, Me.Width, rrbCellsHistory.Width)
        pr_resizeSettings.SetFontSize(rrbCellsHistory, Convert.ToSingle(pr_resizeSettings.GetFontSize(rrbCellsHistory.Name, Me.Width, Me.Height, rrbCellsHistory.Font.SizeInPoints)))

        rrbCalibrations.Top = pr_resizeSettings.GetTop(rrbCalibrations.Name, Me.Height, rrbCalibrations.Top)
        rrbCalibrations.Left = pr_resizeSettings.GetLeft(rrbCalibrations.Name, Me.Width, rrbCalibrations.Left)
        rrbCalibrations.Height = pr_resizeSettings.GetHeight(rrbCalibrations.Name, Me.Height, rrbCalibrations.Height)
        rrbCalibrations.Width = pr_resizeSettings.GetWidth(rrbCalibrations.Name, Me.Width, rrbCalibrations.Width)
        ' For a window 1024 by 600, rrbCalibrations' font lookup receives 1024 and 600, followed
        ' by its current size in points.
        pr_resizeSettings.SetFontSize(rrbCalibrations, Convert.ToSingle(pr_resizeSettings.GetFontSize(rrbCalibrations.Name, Me.Width, Me.Height, rrbCalibrations.Font.SizeInPoints)))

        ' rbReadAnalysis gets bounds and font from its own entry.
        rbReadAnalysis.Top = pr_resizeSettings.GetTop(rbReadAnalysis.Name, Me.Height, rbReadAnalysis.Top)
        rbReadAnalysis.Left = pr_resizeSettings.GetLeft(rbReadAnalysis.Name, Me.Width, rbReadAnalysis.Left)
        rbReadAnalysis.Height = pr_resizeSettings.GetHeight(rbReadAnalysis.Name, Me.Height, rbReadAnalysis.Height)
        rbReadAnalysis.Width = pr_resizeSettings.GetWidth(rbReadAnalysis.Name, Me.Width, rbReadAnalysis.Width)
        pr_resizeSettings.SetFontSize(rbReadAnalysis, Convert.ToSingle(pr_resizeSettings.GetFontSize(rbReadAnalysis.Name, Me.Width, Me.Height, rbReadAnalysis.Font.SizeInPoints)))

        ' rbUpgrade is the last control of this group to get a font line.
        rbUpgrade.Top = pr_resizeSettings.GetTop(rbUpgrade.Name, Me.Height, rbUpgrade.Top)
        rbUpgrade.Left = pr_resizeSettings.GetLeft(rbUpgrade.Name, Me.Width, rbUpgrade.Left)
        rbUpgrade.Height = pr_resizeSettings.GetHeight(rbUpgrade.Name, Me.Height, rbUpgrade.Height)
        rbUpgrade.Width = pr_resizeSettings.GetWidth(rbUpgrade.Name, Me.Width, rbUpgrade.Width)
        pr_resizeSettings.SetFontSize(rbUpgrade, Convert.ToSingle(pr_resizeSettings.GetFontSize(rbUpgrade.Name, Me.Width, Me.Height, rbUpgrade.Font.SizeInPoints)))

        ' rbReportSelect, rbPasswd and rbChangeRepPar get position and size only; no font is set
        ' on them here.
        rbReportSelect.Top = pr_resizeSettings.GetTop(rbReportSelect.Name, Me.Height, rbReportSelect.Top)
        rbReportSelect.Left = pr_resizeSettings.GetLeft(rbReportSelect.Name, Me.Width, rbReportSelect.Left)
        rbReportSelect.Height = pr_resizeSettings.GetHeight(rbReportSelect.Name, Me.Height, rbReportSelect.Height)
        rbReportSelect.Width = pr_resizeSettings.GetWidth(rbReportSelect.Name, Me.Width, rbReportSelect.Width)

        ' rbPasswd is a separate control from rbPasswdC further down; each is looked up under its
        ' own Name.
        rbPasswd.Top = pr_resizeSettings.GetTop(rbPasswd.Name, Me.Height, rbPasswd.Top)
        rbPasswd.Left = pr_resizeSettings.GetLeft(rbPasswd.Name, Me.Width, rbPasswd.Left)
        rbPasswd.Height = pr_resizeSettings.GetHeight(rbPasswd.Name, Me.Height, rbPasswd.Height)
        rbPasswd.Width = pr_resizeSettings.GetWidth(rbPasswd.Name, Me.Width, rbPasswd.Width)

        ' rbChangeRepPar, like rbReportSelect and rbPasswd, keeps its Font as it was.
        rbChangeRepPar.Top = pr_resizeSettings.GetTop(rbChangeRepPar.Name, Me.Height, rbChangeRepPar.Top)
        rbChangeRepPar.Left = pr_resizeSettings.GetLeft(rbChangeRepPar.Name, Me.Width, rbChangeRepPar.Left)
        rbChangeRepPar.Height = pr_resizeSettings.GetHeight(rbChangeRepPar.Name, Me.Height, rbChangeRepPar.Height)
        rbChangeRepPar.Width = pr_resizeSettings.GetWidth(rbChangeRepPar.Name, Me.Width, rbChangeRepPar.Width)

        ' rpSettings, lvConfiguration and rlConfiguration take separate font sizes, like the
        ' parameter group above.
        rpSettings.Top = pr_resizeSettings.GetTop(rpSettings.Name, Me.Height, rpSettings.Top)
        rpSettings.Left = pr_resizeSettings.GetLeft(rpSettings.Name, Me.Width, rpSettings.Left)
        rpSettings.Height = pr_resizeSettings.GetHeight(rpSettings.Name, Me.Height, rpSettings.Height)
        rpSettings.Width = pr_resizeSettings.GetWidth(rpSettings.Name, Me.Width, rpSettings.Width)
        ' A child of rpSettings with no font of its own follows the font set here. lvConfiguration
        ' and rlConfiguration get their own font lines next.
        pr_resizeSettings.SetFontSize(rpSettings, Convert.ToSingle(pr_resizeSettings.GetFontSize(rpSettings.Name, Me.Width, Me.Height, rpSettings.Font.SizeInPoints)))

        lvConfiguration.Top = pr_resizeSettings.GetTop(lvConfiguration.Name, Me.Height, lvConfiguration.Top)
        lvConfiguration.Left = pr_resizeSettings.GetLeft(lvConfiguration.Name, Me.Width, lvConfiguration.Left)
        lvConfiguration.Height = pr_resizeSettings.GetHeight(lvConfiguration.Name, Me.Height, lvConfiguration.Height)
        lvConfiguration.Width = pr_resizeSettings.GetWidth(lvConfiguration.Name, Me.Width, lvConfiguration.Width)
        ' For a window 1440 by 900 and a current 9 point font, GetFontSize receives
        ' "lvConfiguration", 1440, 900 and 9.
        pr_resizeSettings.SetFontSize(lvConfiguration, Convert.ToSingle(pr_resizeSettings.GetFontSize(lvConfiguration.Name, Me.Width, Me.Height, lvConfiguration.Font.SizeInPoints)))

        rlConfiguration.Top = pr_resizeSettings.GetTop(rlConfiguration.Name, Me.Height, rlConfiguration.Top)
        rlConfiguration.Left = pr_resizeSettings.GetLeft(rlConfiguration.Name, Me.Width, rlConfiguration.Left)
        rlConfiguration.Height = pr_resizeSettings.GetHeight(rlConfiguration.Name, Me.Height, rlConfiguration.Height)
        rlConfiguration.Width = pr_resizeSettings.GetWidth(rlConfiguration.Name, Me.Width, rlConfiguration.Width)
        ' rlConfiguration's font entry is separate from lvConfiguration's, so the two can be
        ' scaled to different sizes for the same window.
        pr_resizeSettings.SetFontSize(rlConfiguration, Convert.ToSingle(pr_resizeSettings.GetFontSize(rlConfiguration.Name, Me.Width, Me.Height, rlConfiguration.Font.SizeInPoints)))


        ' rcbDispenser and rcbDosatore2 each use their own entry.
        rcbDispenser.Top = pr_resizeSettings.GetTop(rcbDispenser.Name, Me.Height, rcbDispenser.Top)
        rcbDispenser.Left = pr_resizeSettings.GetLeft(rcbDispenser.Name, Me.Width, rcbDispenser.Left)
        rcbDispenser.Height = pr_resizeSettings.GetHeight(rcbDispenser.Name, Me.Height, rcbDispenser.Height)
        rcbDispenser.Width = pr_resizeSettings.GetWidth(rcbDispenser.Name, Me.Width, rcbDispenser.Width)
        ' For a window 1280 by 800 and a current 10 point font, GetFontSize receives
        ' "rcbDispenser", 1280, 800 and 10.
        pr_resizeSettings.SetFontSize(rcbDispenser, Convert.ToSingle(pr_resizeSettings.GetFontSize(rcbDispenser.Name, Me.Width, Me.Height, rcbDispenser.Font.SizeInPoints)))


        ' rcbDosatore2's block reads nothing from rcbDispenser's, so the two can be reordered
        ' without changing either result.
        rcbDosatore2.Top = pr_resizeSettings.GetTop(rcbDosatore2.Name, Me.Height, rcbDosatore2.Top)
        rcbDosatore2.Left = pr_resizeSettings.GetLeft(rcbDosatore2.Name, Me.Width, rcbDosatore2.Left)
        rcbDosatore2.Height = pr_resizeSettings.GetHeight(rcbDosatore2.Name, Me.Height, rcbDosatore2.Height)
        rcbDosatore2.Width = pr_resizeSettings.GetWidth(rcbDosatore2.Name, Me.Width, rcbDosatore2.Width)
        pr_resizeSettings.SetFontSize(rcbDosatore2, Convert.ToSingle(pr_resizeSettings.GetFontSize(rcbDosatore2.Name, Me.Width, Me.Height, rcbDosatore2.Font.SizeInPoints)))

        ' rbTemperatureCalibration gets all five lookups from its own key.
        rbTemperatureCalibration.Top = pr_resizeSettings.GetTop(rbTemperatureCalibration.Name, Me.Height, rbTemperatureCalibration.Top)
        rbTemperatureCalibration.Left = pr_resizeSettings.GetLeft(rbTemperatureCalibration.Name, Me.Width, rbTemperatureCalibration.Left)
        rbTemperatureCalibration.Height = pr_resizeSettings.GetHeight(rbTemperatureCalibration.Name, Me.Height, rbTemperatureCalibration.Height)
        rbTemperatureCalibration.Width = pr_resizeSettings.GetWidth(rbTemperatureCalibration.Name, Me.Width, rbTemperatureCalibration.Width)
        ' For a window 1920 by 1080, this call receives 1920, 1080 and rbTemperatureCalibration's
        ' current size in points.
        pr_resizeSettings.SetFontSize(rbTemperatureCalibration, Convert.ToSingle(pr_resizeSettings.GetFontSize(rbTemperatureCalibration.Name, Me.Width, Me.Height, rbTemperatureCalibration.Font.SizeInPoints)))

        ' rbCounterReset gets bounds and font from its own entry.
        rbCounterReset.Top = pr_resizeSettings.GetTop(rbCounterReset.Name, Me.Height, rbCounterReset.Top)
        rbCounterReset.Left = pr_resizeSettings.GetLeft(rbCounterReset.Name, Me.Width, rbCounterReset.Left)
        rbCounterReset.Height = pr_resizeSettings.GetHeight(rbCounterReset.Name, Me.Height, rbCounterReset.Height)
        rbCounterReset.Width = pr_resizeSettings.GetWidth(rbCounterReset.Name, Me.Width, rbCounterReset.Width)
        pr_resizeSettings.SetFontSize(rbCounterReset, Convert.ToSingle(pr_resizeSettings.GetFontSize(rbCounterReset.Name, Me.Width, Me.Height, rbCounterReset.Font.SizeInPoints)))

        ' labAbilitazioni gets position, size and font.
        labAbilitazioni.Top = pr_resizeSettings.GetTop(labAbilitazioni.Name, Me.Height, labAbilitazioni.Top)
        labAbilitazioni.Left = pr_resizeSettings.GetLeft(labAbilitazioni.Name, Me.Width, labAbilitazioni.Left)
        labAbilitazioni.Height = pr_resizeSettings.GetHeight(labAbilitazioni.Name, Me.Height, labAbilitazioni.Height)
        labAbilitazioni.Width = pr_resizeSettings.GetWidth(labAbilitazioni.Name, Me.Width, labAbilitazioni.Width)
        ' For a window 1024 by 768 and a current 8.25 point font, GetFontSize receives
        ' "labAbilitazioni", 1024, 768 and 8.25.
        pr_resizeSettings.SetFontSize(labAbilitazioni, Convert.ToSingle(pr_resizeSettings.GetFontSize(labAbilitazioni.Name, Me.Width, Me.Height, labAbilitazioni.Font.SizeInPoints)))


        ' rbTemperatureCertification, rbImportTempCertification, rbCheckService,
        ' rbUpdateTempCertificate and rbDefault all get a font line.
        rbTemperatureCertification.Top = pr_resizeSettings.GetTop(rbTemperatureCertification.Name, Me.Height, rbTemperatureCertification.Top)
        rbTemperatureCertification.Left = pr_resizeSettings.GetLeft(rbTemperatureCertification.Name, Me.Width, rbTemperatureCertification.Left)
        rbTemperatureCertification.Height = pr_resizeSettings.GetHeight(rbTemperatureCertification.Name, Me.Height, rbTemperatureCertification.Height)
        rbTemperatureCertification.Width = pr_resizeSettings.GetWidth(rbTemperatureCertification.Name, Me.Width, rbTemperatureCertification.Width)
        ' For a window 1366 by 768, rbTemperatureCertification's font lookup receives 1366 and 768
        ' in that order.
        pr_resizeSettings.SetFontSize(rbTemperatureCertification, Convert.ToSingle(pr_resizeSettings.GetFontSize(rbTemperatureCertification.Name, Me.Width, Me.Height, rbTemperatureCertification.Font.SizeInPoints)))

        ' rbImportTempCertification reads its own key, independent of rbTemperatureCertification
        ' above.
        rbImportTempCertification.Top = pr_resizeSettings.GetTop(rbImportTempCertification.Name, Me.Height, rbImportTempCertification.Top)
        rbImportTempCertification.Left = pr_resizeSettings.GetLeft(rbImportTempCertification.Name, Me.Width, rbImportTempCertification.Left)
        rbImportTempCertification.Height = pr_resizeSettings.GetHeight(rbImportTempCertification.Name, Me.Height, rbImportTempCertification.Height)
        rbImportTempCertification.Width = pr_resizeSettings.GetWidth(rbImportTempCertification.Name, Me.Width, rbImportTempCertification.Width)
        pr_resizeSettings.SetFontSize(rbImportTempCertification, Convert.ToSingle(pr_resizeSettings.GetFontSize(rbImportTempCertification.Name, Me.Width, Me.Height, rbImportTempCertification.Font.SizeInPoints)))

        ' rbCheckService follows the same five lookups as its neighbours.
        rbCheckService.Top = pr_resizeSettings.GetTop(rbCheckService.Name, Me.Height, rbCheckService.Top)
        rbCheckService.Left = pr_resizeSettings.GetLeft(rbCheckService.Name, Me.Width, rbCheckService.Left)
        rbCheckService.Height = pr_resizeSettings.GetHeight(rbCheckService.Name, Me.Height, rbCheckService.Height)
        rbCheckService.Width = pr_resizeSettings.GetWidth(rbCheckService.Name, Me.Width, rbCheckService.Width)
        pr_resizeSettings.SetFontSize(rbCheckService, Convert.ToSingle(pr_resizeSettings.GetFontSize(rbCheckService.Name, Me.Width, Me.Height, rbCheckService.Font.SizeInPoints)))


        ' rbUpdateTempCertificate's Name is the key exactly as spelled.
        rbUpdateTempCertificate.Top = pr_resizeSettings.GetTop(rbUpdateTempCertificate.Name, Me.Height, rbUpdateTempCertificate.Top)
        rbUpdateTempCertificate.Left = pr_resizeSettings.GetLeft(rbUpdateTempCertificate.Name, Me.Width, rbUpdateTempCertificate.Left)
        rbUpdateTempCertificate.Height = pr_resizeSettings.GetHeight(rbUpdateTempCertificate.Name, Me.Height, rbUpdateTempCertificate.Height)
        rbUpdateTempCertificate.Width = pr_resizeSettings.GetWidth(rbUpdateTempCertificate.Name, Me.Width, rbUpdateTempCertificate.Width)
        pr_resizeSettings.SetFontSize(rbUpdateTempCertificate, Convert.ToSingle(pr_resizeSettings.GetFontSize(rbUpdateTempCertificate.Name, Me.Width, Me.Height, rbUpdateTempCertificate.Font.SizeInPoints)))

        rbDefault.Top = pr_resizeSettings.GetTop(rbDefault.Name, Me.Height, rbDefault.Top)
        rbDefault.Left = pr_resizeSettings.GetLeft(rbDefault.Name, Me.Width, rbDefault.Left)
        rbDefault.Height = pr_resizeSettings.GetHeight(rbDefault.Name, Me.Height, rbDefault.Height)
        rbDefault.Width = pr_resizeSettings.GetWidth(rbDefault.Name, Me.Width, rbDefault.Width)
        ' For a window 1280 by 1024 and a current 10 point font, GetFontSize receives "rbDefault",
        ' 1280, 1024 and 10.
        pr_resizeSettings.SetFontSize(rbDefault, Convert.ToSingle(pr_resizeSettings.GetFontSize(rbDefault.Name, Me.Width, Me.Height, rbDefault.Font.SizeInPoints)))

        ' rbPasswdC gets no font line, unlike rbDefault just above it.
        rbPasswdC.Top = pr_resizeSettings.GetTop(rbPasswdC.Name, Me.Height, rbPasswdC.Top)
        rbPasswdC.Left = pr_resizeSettings.GetLeft(rbPasswdC.Name, Me.Width, rbPasswdC.Left)
        rbPasswdC.Height = pr_resizeSettings.GetHeight(rbPasswdC.Name, Me.Height, rbPasswdC.Height)
        ' For a window 1600 by 900, rbPasswdC's Width lookup receives "rbPasswdC", 1600 and its
        ' current Width.
        rbPasswdC.Width = pr_resizeSettings.GetWidth(rbPasswdC.Name, Me.Width, rbPasswdC.Width)

        'daq popup
        daqAlertClean.Height = pr_resizeSettings.GetHeight(daqAlertClean.Name, Me.Height, daqAlertClean.Height)
        ' With Top and Left unchanged, a larger Height grows daqAlertClean downward and a larger
        ' Width grows it to the right, from the corner it already has.
        daqAlertClean.Width = pr_resizeSettings.GetWidth(daqAlertClean.Name, Me.Width, daqAlertClean.Width)

        ' This popup, like daqAlertClean just above it and every popup after it, is given only
        ' Height and Width. Top and Left are not set anywhere in this method, and no font is set
        ' on the popups. Height is looked up with the form's Height and Width with its Width, the
        ' same as for the other controls.
        daqAlertContinueAnalysis.Height = pr_resizeSettings.GetHeight(daqAlertContinueAnalysis.Name, Me.Height, daqAlertContinueAnalysis.Height)
        daqAlertContinueAnalysis.Width = pr_resizeSettings.GetWidth(daqAlertContinueAnalysis.Name, Me.Width, daqAlertContinueAnalysis.Width)

        ' For a window 1280 by 800, daqAlertCorrectionFactor's Height lookup receives 800 and its
        ' Width lookup receives 1280.
        daqAlertCorrectionFactor.Height = pr_resizeSettings.GetHeight(daqAlertCorrectionFactor.Name, Me.Height, daqAlertCorrectionFactor.Height)
        daqAlertCorrectionFactor.Width = pr_resizeSettings.GetWidth(daqAlertCorrectionFactor.Name, Me.Width, daqAlertCorrectionFactor.Width)

        ' daqAlertEndAnalysis is sized from its own entry, so the alert popups can end up at
        ' different sizes for the same window.
        daqAlertEndAnalysis.Height = pr_resizeSettings.GetHeight(daqAlertEndAnalysis.Name, Me.Height, daqAlertEndAnalysis.Height)
        daqAlertEndAnalysis.Width = pr_resizeSettings.GetWidth(daqAlertEndAnalysis.Name, Me.Width, daqAlertEndAnalysis.Width)

        ' daqAlertMessage and daqErrorMessage below are separate controls with separate entries;
        ' no size is shared between them.
        daqAlertMessage.Height = pr_resizeSettings.GetHeight(daqAlertMessage.Name, Me.Height, daqAlertMessage.Height)
        daqAlertMessage.Width = pr_resizeSettings.GetWidth(daqAlertMessage.Name, Me.Width, daqAlertMessage.Width)

        ' daqErrorMessage keeps its current Top and Left, so its new size extends from its
        ' existing top-left corner.
        daqErrorMessage.Height = pr_resizeSettings.GetHeight(daqErrorMessage.Name, Me.Height, daqErrorMessage.Height)
        daqErrorMessage.Width = pr_resizeSettings.GetWidth(daqErrorMessage.Name, Me.Width, daqErrorMessage.Width)

        ' For a window 1024 by 768, daqPopUpExport's lookups receive 768 for Height and 1024 for
        ' Width.
        daqPopUpExport.Height = pr_resizeSettings.GetHeight(daqPopUpExport.Name, Me.Height, daqPopUpExport.Height)
        daqPopUpExport.Width = pr_resizeSettings.GetWidth(daqPopUpExport.Name, Me.Width, daqPopUpExport.Width)

        'calibrazione probe
        daqPopUpProbeCalibration.Height = pr_resizeSettings.GetHeight(daqPopUpProbeCalibration.Name, Me.Height, daqPopUpProbeCalibration.Height)
        ' daqPopUpProbeCalibration is sized in the same way as the alert popups.
        daqPopUpProbeCalibration.Width = pr_resizeSettings.GetWidth(daqPopUpProbeCalibration.Name, Me.Width, daqPopUpProbeCalibration.Width)

        'percorso file
        daqPopUpSelectProject.Height = pr_resizeSettings.GetHeight(daqPopUpSelectProject.Name, Me.Height, daqPopUpSelectProject.Height)
        ' daqPopUpSelectProject is given size only, like the other popups.
        daqPopUpSelectProject.Width = pr_resizeSettings.GetWidth(daqPopUpSelectProject.Name, Me.Width, daqPopUpSelectProject.Width)

        'calibrazione temperatura
        daqPopUpTemperatureCalibration.Height = pr_resizeSettings.GetHeight(daqPopUpTemperatureCalibration.Name, Me.Height, daqPopUpTemperatureCalibration.Height)
        ' daqPopUpTemperatureCalibration is given size only.
        daqPopUpTemperatureCalibration.Width = pr_resizeSettings.GetWidth(daqPopUpTemperatureCalibration.Name, Me.Width, daqPopUpTemperatureCalibration.Width)

        ' daqPopUpSetGraphic is given Height and Width only, from its own key.
        daqPopUpSetGraphic.Height = pr_resizeSettings.GetHeight(daqPopUpSetGraphic.Name, Me.Height, daqPopUpSetGraphic.Height)
        daqPopUpSetGraphic.Width = pr_resizeSettings.GetWidth(daqPopUpSetGraphic.Name, Me.Width, daqPopUpSetGraphic.Width)

        'inserimento note
        daqPopUpSetNote.Height = pr_resizeSettings.GetHeight(daqPopUpSetNote.Name, Me.Height, daqPopUpSetNote.Height)
        ' daqPopUpSetNote is given size only.
        daqPopUpSetNote.Width = pr_resizeSettings.GetWidth(daqPopUpSetNote.Name, Me.Width, daqPopUpSetNote.Width)

        ' daqPopUpStartAnalysis is sized from its own entry, like the other popups.
        daqPopUpStartAnalysis.Height = pr_resizeSettings.GetHeight(daqPopUpStartAnalysis.Name, Me.Height, daqPopUpStartAnalysis.Height)
        daqPopUpStartAnalysis.Width = pr_resizeSettings.GetWidth(daqPopUpStartAnalysis.Name, Me.Width, daqPopUpStartAnalysis.Width)

        ' For a window 1366 by 768, daqPopUpPassword's Height lookup receives 768 and its Width
        ' lookup 1366.
        daqPopUpPassword.Height = pr_resizeSettings.GetHeight(daqPopUpPassword.Name, Me.Height, daqPopUpPassword.Height)
        daqPopUpPassword.Width = pr_resizeSettings.GetWidth(daqPopUpPassword.Name, Me.Width, daqPopUpPassword.Width)

        ' If daqPopUpValue has a MinimumSize set, WinForms raises a smaller returned Height or
        ' Width to that minimum.
        daqPopUpValue.Height = pr_resizeSettings.GetHeight(daqPopUpValue.Name, Me.Height, daqPopUpValue.Height)
        ' daqPopUpValue is the last control handled. A control placed on the panel but not listed
        ' in this method keeps its designer layout when the window is resized.
        daqPopUpValue.Width = pr_resizeSettings.GetWidth(daqPopUpValue.Name, Me.Width, daqPopUpValue.Width)

    End Sub

#End Region


End Class
