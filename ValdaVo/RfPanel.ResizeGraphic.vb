Partial Public Class RfPanel
    Inherits Telerik.WinControls.UI.RadForm

#Region "PROCEDURE E FUNZIONI per il RESIZE della Form"
    '/*Procedure per il ridimensionamento dinamico degli oggetti grafici della form*/
    Private Sub prs_resizeGraphic()

        ' Each control is handed to pr_resizeGraphic by its Name, together with the form dimension
        ' on the same axis and the value the control has at this moment. Top and Height go with
        ' Me.Height, Left and Width with Me.Width. Me.Width and Me.Height are the outer window
        ' size, title bar and borders included, not ClientSize. Renaming a control in the designer
        ' changes the key it is passed under. A control with no block in this method is not moved,
        ' sized or given a new font by it.
        rpPanels.Top = CType(pr_resizeGraphic.GetTop(rpPanels.Name, Me.Height, rpPanels.Top), Int32)
        ' Left and Top are measured from the control's parent container, not from the form, yet
        ' the dimension passed is always the whole form's.
        rpPanels.Left = CType(pr_resizeGraphic.GetLeft(rpPanels.Name, Me.Width, rpPanels.Left), Int32)
        ' If the helper returns a value that is not a whole number, CType to Int32 rounds it to
        ' the nearest pixel, with halves going to the even neighbour: 12.5 becomes 12 and 13.5
        ' becomes 14. A value outside the Int32 range throws OverflowException.
        rpPanels.Height = CType(pr_resizeGraphic.GetHeight(rpPanels.Name, Me.Height, rpPanels.Height), Int32)
        ' Each assignment takes effect as soon as it runs, so between these four lines the control
        ' has its new position with its old size. A child anchored to the right or bottom edge is
        ' moved or stretched by WinForms when Width and Height change here, before that child's
        ' own lines read its current Left and Top. A control with Dock set has its docked edges
        ' reset by its parent's layout, so the values written here for those edges do not stick.
        rpPanels.Width = CType(pr_resizeGraphic.GetWidth(rpPanels.Name, Me.Width, rpPanels.Width), Int32)

        '-- rlDeviceColor Label --'
        rlDeviceColor.Top = CType(pr_resizeGraphic.GetTop(rlDeviceColor.Name, Me.Height, rlDeviceColor.Top), Int32)
        ' No Font is assigned to rlDeviceColor here, and the same holds for every block below
        ' without a Font line. Such a control changes text size only if it still inherits the font
        ' of a container that is rescaled.
        rlDeviceColor.Left = CType(pr_resizeGraphic.GetLeft(rlDeviceColor.Name, Me.Width, rlDeviceColor.Left), Int32)
        ' If rlDeviceColor has AutoSize switched on, WinForms derives its size from its text. The
        ' Height written here and the Width on the next line can then be replaced at once by the
        ' label's preferred size, which is still measured with its unchanged font.
        rlDeviceColor.Height = CType(pr_resizeGraphic.GetHeight(rlDeviceColor.Name, Me.Height, rlDeviceColor.Height), Int32)
        ' Width is the last value this method writes for rlDeviceColor. If the control has a
        ' MinimumSize or MaximumSize set, WinForms clamps the value to that range: a helper result
        ' of 20 against a MinimumSize width of 40 leaves the label 40 wide.
        rlDeviceColor.Width = CType(pr_resizeGraphic.GetWidth(rlDeviceColor.Name, Me.Width, rlDeviceColor.Width), Int32)

        '-- Control Panel --'
        rbControlPanel.Top = CType(pr_resizeGraphic.GetTop(rbControlPanel.Name, Me.Height, rbControlPanel.Top), Int32)
        ' rbControlPanel, rbGraphicPanel, rbParametersPanel and rbSettingsPanel receive the same
        ' Me.Width and Me.Height. The only arguments that differ between their calls are the Name
        ' key and the current value each one passes.
        rbControlPanel.Left = CType(pr_resizeGraphic.GetLeft(rbControlPanel.Name, Me.Width, rbControlPanel.Left), Int32)
        ' Setting Height raises the control's resize handling while Width still holds its old
        ' value. A Resize or Layout handler on this panel that reads both dimensions sees this
        ' mixed size until the next line has run.
        rbControlPanel.Height = CType(pr_resizeGraphic.GetHeight(rbControlPanel.Name, Me.Height, rbControlPanel.Height), Int32)
        ' The current Width passed in is whatever the previous run of this method left, not the
        ' designer value. What a second run returns for an unchanged window size therefore depends
        ' on how the helper treats that input. The same holds for every current value read in this
        ' method.
        rbControlPanel.Width = CType(pr_resizeGraphic.GetWidth(rbControlPanel.Name, Me.Width, rbControlPanel.Width), Int32)

        '-- Graphic Panel --'
        rbGraphicPanel.Top = CType(pr_resizeGraphic.GetTop(rbGraphicPanel.Name, Me.Height, rbGraphicPanel.Top), Int32)
        ' Me.Width and Me.Height are read again on every line rather than stored once at the
        ' start. Every call sees the same window size only while nothing in the sequence changes
        ' the form's own bounds.
        rbGraphicPanel.Left = CType(pr_resizeGraphic.GetLeft(rbGraphicPanel.Name, Me.Width, rbGraphicPanel.Left), Int32)
        ' If udgGrafico sits inside rbGraphicPanel, its own block runs far below. Until then the
        ' chart keeps its old bounds inside a panel that already has its new size, apart from what
        ' its Anchor setting does.
        rbGraphicPanel.Height = CType(pr_resizeGraphic.GetHeight(rbGraphicPanel.Name, Me.Height, rbGraphicPanel.Height), Int32)
        ' rbGraphicPanel gets no Font line. Its own text, and that of any child still inheriting
        ' from it, keeps its size through this method.
        rbGraphicPanel.Width = CType(pr_resizeGraphic.GetWidth(rbGraphicPanel.Name, Me.Width, rbGraphicPanel.Width), Int32)

        '-- Parameters Panel --'
        rbParametersPanel.Top = CType(pr_resizeGraphic.GetTop(rbParametersPanel.Name, Me.Height, rbParametersPanel.Top), Int32)
        ' Top is written first and Left second, so Location changes in two separate steps. The
        ' control moves twice, once per axis, before its size is touched.
        rbParametersPanel.Left = CType(pr_resizeGraphic.GetLeft(rbParametersPanel.Name, Me.Width, rbParametersPanel.Left), Int32)
        ' If this panel has AutoScroll on and a child ends up beyond the new Height, the panel
        ' shows a scroll bar instead of clipping. The child's own block, which runs later, may
        ' move it back inside.
        rbParametersPanel.Height = CType(pr_resizeGraphic.GetHeight(rbParametersPanel.Name, Me.Height, rbParametersPanel.Height), Int32)
        rbParametersPanel.Width = CType(pr_resizeGraphic.GetWidth(rbParametersPanel.Name, Me.Width, rbParametersPanel.Width), Int32)

        '-- Settings Panel --'
        rbSettingsPanel.Top = CType(pr_resizeGraphic.GetTop(rbSettingsPanel.Name, Me.Height, rbSettingsPanel.Top), Int32)
        ' No line in this method checks Visible or Enabled. rbSettingsPanel and every other
        ' control listed here are moved and sized even while hidden, and they appear with these
        ' bounds once they are shown.
        rbSettingsPanel.Left = CType(pr_resizeGraphic.GetLeft(rbSettingsPanel.Name, Me.Width, rbSettingsPanel.Left), Int32)
        rbSettingsPanel.Height = CType(pr_resizeGraphic.GetHeight(rbSettingsPanel.Name, Me.Height, rbSettingsPanel.Height), Int32)
        rbSettingsPanel.Width = CType(pr_resizeGraphic.GetWidth(rbSettingsPanel.Name, Me.Width, rbSettingsPanel.Width), Int32)

        '== Stand By Button ==
        rbStandBy.Top = CType(pr_resizeGraphic.GetTop(rbStandBy.Name, Me.Height, rbStandBy.Top), Int32)
        ' Stand By, Defrost and OFF receive bounds only. Unlike Start/Stop Clean below, they get
        ' no Font here, so their text follows an inherited container font, if any.
        rbStandBy.Left = CType(pr_resizeGraphic.GetLeft(rbStandBy.Name, Me.Width, rbStandBy.Left), Int32)
        ' If rbStandBy has AutoSize on, the Height and Width written here can be replaced by its
        ' preferred size. With no Font line, that preferred size is still measured with its old
        ' font.
        rbStandBy.Height = CType(pr_resizeGraphic.GetHeight(rbStandBy.Name, Me.Height, rbStandBy.Height), Int32)
        ' Width here is the button's outer size. With its font unchanged, a wider button shows the
        ' same text with more space around it, not larger text.
        rbStandBy.Width = CType(pr_resizeGraphic.GetWidth(rbStandBy.Name, Me.Width, rbStandBy.Width), Int32)

        '== Defrost Button ==
        rbDefrost.Top = CType(pr_resizeGraphic.GetTop(rbDefrost.Name, Me.Height, rbDefrost.Top), Int32)
        ' rbDefrost's four lines read only its own values and the form size. Moving this block
        ' above rbStandBy or below rbOFF does not change any argument either block sends to the
        ' helper.
        rbDefrost.Left = CType(pr_resizeGraphic.GetLeft(rbDefrost.Name, Me.Width, rbDefrost.Left), Int32)
        rbDefrost.Height = CType(pr_resizeGraphic.GetHeight(rbDefrost.Name, Me.Height, rbDefrost.Height), Int32)
        rbDefrost.Width = CType(pr_resizeGraphic.GetWidth(rbDefrost.Name, Me.Width, rbDefrost.Width), Int32)

        '== OFF Button ==
        rbOFF.Top = CType(pr_resizeGraphic.GetTop(rbOFF.Name, Me.Height, rbOFF.Top), Int32)
        ' Left here is relative to rbOFF's container. A child at Left 10 inside a panel at Left
        ' 200 appears 210 pixels from the form's client edge, so the same helper result lands in a
        ' different spot for controls in different containers.
        rbOFF.Left = CType(pr_resizeGraphic.GetLeft(rbOFF.Name, Me.Width, rbOFF.Left), Int32)
        rbOFF.Height = CType(pr_resizeGraphic.GetHeight(rbOFF.Name, Me.Height, rbOFF.Height), Int32)
        rbOFF.Width = CType(pr_resizeGraphic.GetWidth(rbOFF.Name, Me.Width, rbOFF.Width), Int32)

        '== Start/Stop Clean Button ==
        rbStartStopClean.Top = CType(pr_resizeGraphic.GetTop(rbStartStopClean.Name, Me.Height, rbStartStopClean.Top), Int32)
        ' rbStartStopClean is the first control in this method to get a Font line, and that line
        ' runs after all four of its bounds lines. Any size change the new font causes, for
        ' example through AutoSize, comes after the bounds written here.
        rbStartStopClean.Left = CType(pr_resizeGraphic.GetLeft(rbStartStopClean.Name, Me.Width, rbStartStopClean.Left), Int32)
        rbStartStopClean.Height = CType(pr_resizeGraphic.GetHeight(rbStartStopClean.Name, Me.Height, rbStartStopClean.Height), Int32)
        rbStartStopClean.Width = CType(pr_resizeGraphic.GetWidth(rbStartStopClean.Name, Me.Width, rbStartStopClean.Width), Int32)

        ' Only the family, size and style of the old font carry over into the new one. This
        ' constructor takes the size in points, which matches the SizeInPoints value read back, so
        ' a font set in another unit in the designer comes back in points. GdiCharSet and
        ' GdiVerticalFont return to their defaults. The form's width and height are narrowed to
        ' Int16, so with VB's default integer checks either one above 32767 throws
        ' OverflowException. A 1920 x 1080 window converts unchanged; a width of 40000 would not.
        ' The Font constructor throws ArgumentException unless the size it receives is greater
        ' than zero.
        pr_resizeGraphic.SetFontSize(rbStartStopClean, CType(pr_resizeGraphic.GetFontSize(rbStartStopClean.Name, CType(Me.Width, Int16), CType(Me.Height, Int16), CType(rbStartStopClean.Font.SizeInPoints, Decimal)), Single))

        '-- rpSample Panel --'
        rpSample.Top = CType(pr_resizeGraphic.GetTop(rpSample.Name, Me.Height, rpSample.Top), Int32)
        ' A Left beyond the width of rpSample's own parent raises no error; the panel is simply
        ' placed out of view and clipped. The same holds for Top, Width and Height on every
        ' control here.
        rpSample.Left = CType(pr_resizeGraphic.GetLeft(rpSample.Name, Me.Width, rpSample.Left), Int32)
        rpSample.Height = CType(pr_resizeGraphic.GetHeight(rpSample.Name, Me.Height, rpSample.Height), Int32)
        ' rpSample is the first container in this method whose font is set. Its four bounds lines
        ' run before that, so the panel's size is already settled when its children's blocks below
        ' read their positions.
        rpSample.Width = CType(pr_resizeGraphic.GetWidth(rpSample.Name, Me.Width, rpSample.Width), Int32)

        ' Setting a container's Font also changes every child that has not been given a Font of
        ' its own. So a child still inheriting from rpSample reports the new size when its own
        ' line below reads Font.SizeInPoints. Whether the panel's line runs before or after its
        ' children's lines decides which size those children start from.
        pr_resizeGraphic.SetFontSize(rpSample, CType(pr_resizeGraphic.GetFontSize(rpSample.Name, CType(Me.Width, Int16), CType(Me.Height, Int16), CType(rpSample.Font.SizeInPoints, Decimal)), Single))

        '-- pbSample Picture Box --'
        pbSample.Top = CType(pr_resizeGraphic.GetTop(pbSample.Name, Me.Height, pbSample.Top), Int32)
        ' pbSample gets bounds but no Font. If it is a PictureBox whose SizeMode is Normal, its
        ' image keeps its pixel size and only the visible area changes. With Zoom or StretchImage,
        ' the image follows the Height and Width set below.
        pbSample.Left = CType(pr_resizeGraphic.GetLeft(pbSample.Name, Me.Width, pbSample.Left), Int32)
        pbSample.Height = CType(pr_resizeGraphic.GetHeight(pbSample.Name, Me.Height, pbSample.Height), Int32)
        pbSample.Width = CType(pr_resizeGraphic.GetWidth(pbSample.Name, Me.Width, pbSample.Width), Int32)

        '== Button Scale Up ==
        rbScaleUp.Top = CType(pr_resizeGraphic.GetTop(rbScaleUp.Name, Me.Height, rbScaleUp.Top), Int32)
        ' rbScaleUp and rbScaleDown get bounds only, like the Stand By group. Neither block reads
        ' anything the other writes, so their relative order carries no dependency.
        rbScaleUp.Left = CType(pr_resizeGraphic.GetLeft(rbScaleUp.Name, Me.Width, rbScaleUp.Left), Int32)
        rbScaleUp.Height = CType(pr_resizeGraphic.GetHeight(rbScaleUp.Name, Me.Height, rbScaleUp.Height), Int32)
        rbScaleUp.Width = CType(pr_resizeGraphic.GetWidth(rbScaleUp.Name, Me.Width, rbScaleUp.Width), Int32)

        '== Button Scale Down ==
        rbScaleDown.Top = CType(pr_resizeGraphic.GetTop(rbScaleDown.Name, Me.Height, rbScaleDown.Top), Int32)
        rbScaleDown.Left = CType(pr_resizeGraphic.GetLeft(rbScaleDown.Name, Me.Width, rbScaleDown.Left), Int32)
        rbScaleDown.Height = CType(pr_resizeGraphic.GetHeight(rbScaleDown.Name, Me.Height, rbScaleDown.Height), Int32)
        rbScaleDown.Width = CType(pr_resizeGraphic.GetWidth(rbScaleDown.Name, Me.Width, rbScaleDown.Width), Int32)

        '-- rlStabilab Label --'
        rlStabilab.Top = CType(pr_resizeGraphic.GetTop(rlStabilab.Name, Me.Height, rlStabilab.Top), Int32)
        ' If rlStabilab has AutoSize on, the Font line after these bounds makes WinForms measure
        ' its text again with the new size. The label's final Width and Height then come from that
        ' measurement rather than from these four lines.
        rlStabilab.Left = CType(pr_resizeGraphic.GetLeft(rlStabilab.Name, Me.Width, rlStabilab.Left), Int32)
        rlStabilab.Height = CType(pr_resizeGraphic.GetHeight(rlStabilab.Name, Me.Height, rlStabilab.Height), Int32)
        rlStabilab.Width = CType(pr_resizeGraphic.GetWidth(rlStabilab.Name, Me.Width, rlStabilab.Width), Int32)

        ' GetFontSize is the one call that receives both window dimensions, as Int16, where the
        ' bounds calls get a single Integer dimension. SizeInPoints is a Single. Sizes such as
        ' 8.25 or 9.75 are exact binary fractions and come through the trip to Decimal and back to
        ' Single unchanged.
        pr_resizeGraphic.SetFontSize(rlStabilab, CType(pr_resizeGraphic.GetFontSize(rlStabilab.Name, CType(Me.Width, Int16), CType(Me.Height, Int16), CType(rlStabilab.Font.SizeInPoints, Decimal)), Single))

        '-- rlSampleConductivity Label --'
        rlSampleConductivity.Top = CType(pr_resizeGraphic.GetTop(rlSampleConductivity.Name, Me.Height, rlSampleConductivity.Top), Int32)
        ' The font call for rlSampleConductivity uses only its own Name and current size, not
        ' those of rlSampleConductivityL. The ratio between the two labels after a run is whatever
        ' the helper returns for each key.
        rlSampleConductivity.Left = CType(pr_resizeGraphic.GetLeft(rlSampleConductivity.Name, Me.Width, rlSampleConductivity.Left), Int32)
        rlSampleConductivity.Height = CType(pr_resizeGraphic.GetHeight(rlSampleConductivity.Name, Me.Height, rlSampleConductivity.Height), Int32)
        rlSampleConductivity.Width = CType(pr_resizeGraphic.GetWidth(rlSampleConductivity.Name, Me.Width, rlSampleConductivity.Width), Int32)

        ' If SetFontSize assigns the Font property, rlSampleConductivity holds a Font of its own
        ' after the first run and no longer picks up font changes from its container. From then
        ' on, only this line changes its text size.
        pr_resizeGraphic.SetFontSize(rlSampleConductivity, CType(pr_resizeGraphic.GetFontSize(rlSampleConductivity.Name, CType(Me.Width, Int16), CType(Me.Height, Int16), CType(rlSampleConductivity.Font.SizeInPoints, Decimal)), Single))

        '-- rlSampleConductivityL Label --'
        rlSampleConductivityL.Top = CType(pr_resizeGraphic.GetTop(rlSampleConductivityL.Name, Me.Height, rlSampleConductivityL.Top), Int32)
        rlSampleConductivityL.Left = CType(pr_resizeGraphic.GetLeft(rlSampleConductivityL.Name, Me.Width, rlSampleConductivityL.Left), Int32)
        rlSampleConductivityL.Height = CType(pr_resizeGraphic.GetHeight(rlSampleConductivityL.Name, Me.Height, rlSampleConductivityL.Height), Int32)
        rlSampleConductivityL.Width = CType(pr_resizeGraphic.GetWidth(rlSampleConductivityL.Name, Me.Width, rlSampleConductivityL.Width), Int32)

        ' SizeInPoints is read when this line runs, after the four bounds lines above, and bounds
        ' changes do not alter the font. The value is the one the label had on entry, or its
        ' container's new size if it still inherits and the container's font line ran earlier.
        pr_resizeGraphic.SetFontSize(rlSampleConductivityL, CType(pr_resizeGraphic.GetFontSize(rlSampleConductivityL.Name, CType(Me.Width, Int16), CType(Me.Height, Int16), CType(rlSampleConductivityL.Font.SizeInPoints, Decimal)), Single))

        '-- rlSampleConductivityL1 Label --'
        rlSampleConductivityL1.Top = CType(pr_resizeGraphic.GetTop(rlSampleConductivityL1.Name, Me.Height, rlSampleConductivityL1.Top), Int32)
        rlSampleConductivityL1.Left = CType(pr_resizeGraphic.GetLeft(rlSampleConductivityL1.Name, Me.Width, rlSampleConductivityL1.Left), Int32)
        rlSampleConductivityL1.Height = CType(pr_resizeGraphic.GetHeight(rlSampleConductivityL1.Name, Me.Height, rlSampleConductivityL1.Height), Int32)
        rlSampleConductivityL1.Width = CType(pr_resizeGraphic.GetWidth(rlSampleConductivityL1.Name, Me.Width, rlSampleConductivityL1.Width), Int32)

        ' The arguments are evaluated left to right before GetFontSize is called: the Name, then
        ' the two Int16 narrowings, then SizeInPoints. An overflow in either narrowing throws
        ' before the helper runs, so the helper never receives an out-of-range window size.
        pr_resizeGraphic.SetFontSize(rlSampleConductivityL1, CType(pr_resizeGraphic.GetFontSize(rlSampleConductivityL1.Name, CType(Me.Width, Int16), CType(Me.Height, Int16), CType(rlSampleConductivityL1.Font.SizeInPoints, Decimal)), Single))

        '-- rlSampleConductivityL2 Label --'
        rlSampleConductivityL2.Top = CType(pr_resizeGraphic.GetTop(rlSampleConductivityL2.Name, Me.Height, rlSampleConductivityL2.Top), Int32)
        rlSampleConductivityL2.Left = CType(pr_resizeGraphic.GetLeft(rlSampleConductivityL2.Name, Me.Width, rlSampleConductivityL2.Left), Int32)
        rlSampleConductivityL2.Height = CType(pr_resizeGraphic.GetHeight(rlSampleConductivityL2.Name, Me.Height, rlSampleConductivityL2.Height), Int32)
        rlSampleConductivityL2.Width = CType(pr_resizeGraphic.GetWidth(rlSampleConductivityL2.Name, Me.Width, rlSampleConductivityL2.Width), Int32)

        ' The conversion from the helper's Decimal result to Single picks the nearest Single. A
        ' returned 10.3 reaches SetFontSize as about 10.3000002, the closest value a Single can
        ' hold.
        pr_resizeGraphic.SetFontSize(rlSampleConductivityL2, CType(pr_resizeGraphic.GetFontSize(rlSampleConductivityL2.Name, CType(Me.Width, Int16), CType(Me.Height, Int16), CType(rlSampleConductivityL2.Font.SizeInPoints, Decimal)), Single))

        '-- rlSampleTemperature Label --'
        rlSampleTemperature.Top = CType(pr_resizeGraphic.GetTop(rlSampleTemperature.Name, Me.Height, rlSampleTemperature.Top), Int32)
        rlSampleTemperature.Left = CType(pr_resizeGraphic.GetLeft(rlSampleTemperature.Name, Me.Width, rlSampleTemperature.Left), Int32)
        rlSampleTemperature.Height = CType(pr_resizeGraphic.GetHeight(rlSampleTemperature.Name, Me.Height, rlSampleTemperature.Height), Int32)
        rlSampleTemperature.Width = CType(pr_resizeGraphic.GetWidth(rlSampleTemperature.Name, Me.Width, rlSampleTemperature.Width), Int32)

        ' The Top and Height calls above saw only Me.Height, and the Left and Width calls only
        ' Me.Width, while this font call sees both. A change in window width alone therefore
        ' reaches this label's font and horizontal bounds but not its Top or Height.
        pr_resizeGraphic.SetFontSize(rlSampleTemperature, CType(pr_resizeGraphic.GetFontSize(rlSampleTemperature.Name, CType(Me.Width, Int16), CType(Me.Height, Int16), CType(rlSampleTemperature.Font.SizeInPoints, Decimal)), Single))

        '-- rlSampleTemperatureL Label --'
        rlSampleTemperatureL.Top = CType(pr_resizeGraphic.GetTop(rlSampleTemperatureL.Name, Me.Height, rlSampleTemperatureL.Top), Int32)
        rlSampleTemperatureL.Left = CType(pr_resizeGraphic.GetLeft(rlSampleTemperatureL.Name, Me.Width, rlSampleTemperatureL.Left), Int32)
        rlSampleTemperatureL.Height = CType(pr_resizeGraphic.GetHeight(rlSampleTemperatureL.Name, Me.Height, rlSampleTemperatureL.Height), Int32)
        rlSampleTemperatureL.Width = CType(pr_resizeGraphic.GetWidth(rlSampleTemperatureL.Name, Me.Width, rlSampleTemperatureL.Width), Int32)

        pr_resizeGraphic.SetFontSize(rlSampleTemperatureL, CType(pr_resizeGraphic.GetFontSize(rlSampleTemperatureL.Name, CType(Me.Width, Int16), CType(Me.Height, Int16), CType(rlSampleTemperatureL.Font.SizeInPoints, Decimal)), Single))

        '-- labAdminUser Label --'
        labAdminUser.Top = CType(pr_resizeGraphic.GetTop(labAdminUser.Name, Me.Height, labAdminUser.Top), Int32)
        ' labAdminUser follows the same bounds-then-font pattern as the rl labels, and one Name
        ' key drives all five of its calls. Renaming it in the designer changes the key for its
        ' position and its text size together.
        labAdminUser.Left = CType(pr_resizeGraphic.GetLeft(labAdminUser.Name, Me.Width, labAdminUser.Left), Int32)
        labAdminUser.Height = CType(pr_resizeGraphic.GetHeight(labAdminUser.Name, Me.Height, labAdminUser.Height), Int32)
        labAdminUser.Width = CType(pr_resizeGraphic.GetWidth(labAdminUser.Name, Me.Width, labAdminUser.Width), Int32)

        pr_resizeGraphic.SetFontSize(labAdminUser, CType(pr_resizeGraphic.GetFontSize(labAdminUser.Name, CType(Me.Width, Int16), CType(Me.Height, Int16), CType(labAdminUser.Font.SizeInPoints, Decimal)), Single))

        '== ISTC in Dissolution Combo Box ==
        rcbISTCDissolution.Top = CType(pr_resizeGraphic.GetTop(rcbISTCDissolution.Name, Me.Height, rcbISTCDissolution.Top), Int32)
        ' If rcbISTCDissolution is a control whose height is fixed by its font, such as a standard
        ' drop-down, the Height written here can be overridden. Its height then follows the Font
        ' set a few lines below instead.
        rcbISTCDissolution.Left = CType(pr_resizeGraphic.GetLeft(rcbISTCDissolution.Name, Me.Width, rcbISTCDissolution.Left), Int32)
        rcbISTCDissolution.Height = CType(pr_resizeGraphic.GetHeight(rcbISTCDissolution.Name, Me.Height, rcbISTCDissolution.Height), Int32)
        rcbISTCDissolution.Width = CType(pr_resizeGraphic.GetWidth(rcbISTCDissolution.Name, Me.Width, rcbISTCDissolution.Width), Int32)

        pr_resizeGraphic.SetFontSize(rcbISTCDissolution, CType(pr_resizeGraphic.GetFontSize(rcbISTCDissolution.Name, CType(Me.Width, Int16), CType(Me.Height, Int16), CType(rcbISTCDissolution.Font.SizeInPoints, Decimal)), Single))

        '== Stabilab Simulation Combo Box ==
        rcbStabilabSimulation.Top = CType(pr_resizeGraphic.GetTop(rcbStabilabSimulation.Name, Me.Height, rcbStabilabSimulation.Top), Int32)
        ' This block and the one above share no values. Their order matters only for the layout
        ' events raised between them, not for anything sent to the helper.
        rcbStabilabSimulation.Left = CType(pr_resizeGraphic.GetLeft(rcbStabilabSimulation.Name, Me.Width, rcbStabilabSimulation.Left), Int32)
        rcbStabilabSimulation.Height = CType(pr_resizeGraphic.GetHeight(rcbStabilabSimulation.Name, Me.Height, rcbStabilabSimulation.Height), Int32)
        rcbStabilabSimulation.Width = CType(pr_resizeGraphic.GetWidth(rcbStabilabSimulation.Name, Me.Width, rcbStabilabSimulation.Width), Int32)

        pr_resizeGraphic.SetFontSize(rcbStabilabSimulation, CType(pr_resizeGraphic.GetFontSize(rcbStabilabSimulation.Name, CType(Me.Width, Int16), CType(Me.Height, Int16), CType(rcbStabilabSimulation.Font.SizeInPoints, Decimal)), Single))

        '-- Bath Panel --'
        rpBath.Top = CType(pr_resizeGraphic.GetTop(rpBath.Name, Me.Height, rpBath.Top), Int32)
        ' rpBath gets bounds and a font before the six picture boxes and two labels that follow.
        ' The picture boxes get no font line, while rlBathTemperature and rlBathUdm each read
        ' SizeInPoints after rpBath's font has already changed.
        rpBath.Left = CType(pr_resizeGraphic.GetLeft(rpBath.Name, Me.Width, rpBath.Left), Int32)
        rpBath.Height = CType(pr_resizeGraphic.GetHeight(rpBath.Name, Me.Height, rpBath.Height), Int32)
        rpBath.Width = CType(pr_resizeGraphic.GetWidth(rpBath.Name, Me.Width, rpBath.Width), Int32)

        ' If the Int16 narrowing throws, it does so first on the rbStartStopClean font line, and
        ' the exception leaves the method at once. Controls above keep their new bounds and every
        ' control below keeps its old ones; an exception from any helper call has the same partial
        ' effect.
        pr_resizeGraphic.SetFontSize(rpBath, CType(pr_resizeGraphic.GetFontSize(rpBath.Name, CType(Me.Width, Int16), CType(Me.Height, Int16), CType(rpBath.Font.SizeInPoints, Decimal)), Single))

        '-- pbLevelOn Picture Box --'
        pbLevelOn.Top = CType(pr_resizeGraphic.GetTop(pbLevelOn.Name, Me.Height, pbLevelOn.Top), Int32)
        ' If pbLevelOn and pbLevelOff share a position, they stay aligned after a run only when
        ' the helper returns matching values for both names. Each is placed by its own calls, with
        ' no value copied from the other.
        pbLevelOn.Left = CType(pr_resizeGraphic.GetLeft(pbLevelOn.Name, Me.Width, pbLevelOn.Left), Int32)
        pbLevelOn.Height = CType(pr_resizeGraphic.GetHeight(pbLevelOn.Name, Me.Height, pbLevelOn.Height), Int32)
        pbLevelOn.Width = CType(pr_resizeGraphic.GetWidth(pbLevelOn.Name, Me.Width, pbLevelOn.Width), Int32)

        '-- pbLevelOff Picture Box --'
        pbLevelOff.Top = CType(pr_resizeGraphic.GetTop(pbLevelOff.Name, Me.Height, pbLevelOff.Top), Int32)
        pbLevelOff.Left = CType(pr_resizeGraphic.GetLeft(pbLevelOff.Name, Me.Width, pbLevelOff.Left), Int32)
        pbLevelOff.Height = CType(pr_resizeGraphic.GetHeight(pbLevelOff.Name, Me.Height, pbLevelOff.Height), Int32)
        pbLevelOff.Width = CType(pr_resizeGraphic.GetWidth(pbLevelOff.Name, Me.Width, pbLevelOff.Width), Int32)

        '-- pbHeaterOn Picture Box --'
        pbHeaterOn.Top = CType(pr_resizeGraphic.GetTop(pbHeaterOn.Name, Me.Height, pbHeaterOn.Top), Int32)
        ' The heater and cooler picture boxes are placed the same way, each by its own four calls.
        ' A pair that overlaps at design time stays overlapped only while the helper returns
        ' matching values for both names.
        pbHeaterOn.Left = CType(pr_resizeGraphic.GetLeft(pbHeaterOn.Name, Me.Width, pbHeaterOn.Left), Int32)
        pbHeaterOn.Height = CType(pr_resizeGraphic.GetHeight(pbHeaterOn.Name, Me.Height, pbHeaterOn.Height), Int32)
        pbHeaterOn.Width = CType(pr_resizeGraphic.GetWidth(pbHeaterOn.Name, Me.Width, pbHeaterOn.Width), Int32)

        '-- pbHeaterOff Picture Box --'
        pbHeaterOff.Top = CType(pr_resizeGraphic.GetTop(pbHeaterOff.Name, Me.Height, pbHeaterOff.Top), Int32)
        pbHeaterOff.Left = CType(pr_resizeGraphic.GetLeft(pbHeaterOff.Name, Me.Width, pbHeaterOff.Left), Int32)
        pbHeaterOff.Height = CType(pr_resizeGraphic.GetHeight(pbHeaterOff.Name, Me.Height, pbHeaterOff.Height), Int32)
        pbHeaterOff.Width = CType(pr_resizeGraphic.GetWidth(pbHeaterOff.Name, Me.Width, pbHeaterOff.Width), Int32)

        '-- pbCoolerOn Picture Box --'
        pbCoolerOn.Top = CType(pr_resizeGraphic.GetTop(pbCoolerOn.Name, Me.Height, pbCoolerOn.Top), Int32)
        pbCoolerOn.Left = CType(pr_resizeGraphic.GetLeft(pbCoolerOn.Name, Me.Width, pbCoolerOn.Left), Int32)
        pbCoolerOn.Height = CType(pr_resizeGraphic.GetHeight(pbCoolerOn.Name, Me.Height, pbCoolerOn.Height), Int32)
        pbCoolerOn.Width = CType(pr_resizeGraphic.GetWidth(pbCoolerOn.Name, Me.Width, pbCoolerOn.Width), Int32)

        '-- pbCoolerOff Picture Box --'
        pbCoolerOff.Top = CType(pr_resizeGraphic.GetTop(pbCoolerOff.Name, Me.Height, pbCoolerOff.Top), Int32)
        pbCoolerOff.Left = CType(pr_resizeGraphic.GetLeft(pbCoolerOff.Name, Me.Width, pbCoolerOff.Left), Int32)
        pbCoolerOff.Height = CType(pr_resizeGraphic.GetHeight(pbCoolerOff.Name, Me.Height, pbCoolerOff.Height), Int32)
        pbCoolerOff.Width = CType(pr_resizeGraphic.GetWidth(pbCoolerOff.Name, Me.Width, pbCoolerOff.Width), Int32)

        '-- rlBathTemperature Label --'
        rlBathTemperature.Top = CType(pr_resizeGraphic.GetTop(rlBathTemperature.Name, Me.Height, rlBathTemperature.Top), Int32)
        ' If rlBathTemperature still inherits from rpBath, the size its font line reads is the one
        ' rpBath's line has just produced. The helper then receives the panel's result as this
        ' label's input, instead of the designer size.
        rlBathTemperature.Left = CType(pr_resizeGraphic.GetLeft(rlBathTemperature.Name, Me.Width, rlBathTemperature.Left), Int32)
        rlBathTemperature.Height = CType(pr_resizeGraphic.GetHeight(rlBathTemperature.Name, Me.Height, rlBathTemperature.Height), Int32)
        rlBathTemperature.Width = CType(pr_resizeGraphic.GetWidth(rlBathTemperature.Name, Me.Width, rlBathTemperature.Width), Int32)

        pr_resizeGraphic.SetFontSize(rlBathTemperature, CType(pr_resizeGraphic.GetFontSize(rlBathTemperature.Name, CType(Me.Width, Int16), CType(Me.Height, Int16), CType(rlBathTemperature.Font.SizeInPoints, Decimal)), Single))

        '-- rlBathUdm Label --'
        rlBathUdm.Top = CType(pr_resizeGraphic.GetTop(rlBathUdm.Name, Me.Height, rlBathUdm.Top), Int32)
        ' rlBathUdm is handled after rlBathTemperature but reads nothing that label writes. The
        ' two are related only through any font they both inherit from a common container.
        rlBathUdm.Left = CType(pr_resizeGraphic.GetLeft(rlBathUdm.Name, Me.Width, rlBathUdm.Left), Int32)
        rlBathUdm.Height = CType(pr_resizeGraphic.GetHeight(rlBathUdm.Name, Me.Height, rlBathUdm.Height), Int32)
        rlBathUdm.Width = CType(pr_resizeGraphic.GetWidth(rlBathUdm.Name, Me.Width, rlBathUdm.Width), Int32)

        pr_resizeGraphic.SetFontSize(rlBathUdm, CType(pr_resizeGraphic.GetFontSize(rlBathUdm.Name, CType(Me.Width, Int16), CType(Me.Height, Int16), CType(rlBathUdm.Font.SizeInPoints, Decimal)), Single))

        '-- rpBattery Panel --'
        rpBattery.Top = CType(pr_resizeGraphic.GetTop(rpBattery.Name, Me.Height, rpBattery.Top), Int32)
        ' rpBattery's font line comes before rlBattery and rlVolt, which each get their own, and
        ' before ubBattery, which gets none. Any text ubBattery draws with an inherited font
        ' therefore follows rpBattery's new size.
        rpBattery.Left = CType(pr_resizeGraphic.GetLeft(rpBattery.Name, Me.Width, rpBattery.Left), Int32)
        rpBattery.Height = CType(pr_resizeGraphic.GetHeight(rpBattery.Name, Me.Height, rpBattery.Height), Int32)
        rpBattery.Width = CType(pr_resizeGraphic.GetWidth(rpBattery.Name, Me.Width, rpBattery.Width), Int32)

        pr_resizeGraphic.SetFontSize(rpBattery, CType(pr_resizeGraphic.GetFontSize(rpBattery.Name, CType(Me.Width, Int16), CType(Me.Height, Int16), CType(rpBattery.Font.SizeInPoints, Decimal)), Single))

        '-- rlBattery Label --'
        rlBattery.Top = CType(pr_resizeGraphic.GetTop(rlBattery.Name, Me.Height, rlBattery.Top), Int32)
        ' rlBattery and rlVolt sit on either side of ubBattery in this order, yet share no values
        ' with it. They line up around it only through the helper's results for their own names.
        rlBattery.Left = CType(pr_resizeGraphic.GetLeft(rlBattery.Name, Me.Width, rlBattery.Left), Int32)
        rlBattery.Height = CType(pr_resizeGraphic.GetHeight(rlBattery.Name, Me.Height, rlBattery.Height), Int32)
        rlBattery.Width = CType(pr_resizeGraphic.GetWidth(rlBattery.Name, Me.Width, rlBattery.Width), Int32)

        pr_resizeGraphic.SetFontSize(rlBattery, CType(pr_resizeGraphic.GetFontSize(rlBattery.Name, CType(Me.Width, Int16), CType(Me.Height, Int16), CType(rlBattery.Font.SizeInPoints, Decimal)), Single))

        '-- ubBattery UserBattery --'
        ubBattery.Top = CType(pr_resizeGraphic.GetTop(ubBattery.Name, Me.Height, ubBattery.Top), Int32)
        ' ubBattery is only moved and resized here. What it draws inside itself has to adapt
        ' through its own resize or paint handling, because this method does not reach into its
        ' contents.
        ubBattery.Left = CType(pr_resizeGraphic.GetLeft(ubBattery.Name, Me.Width, ubBattery.Left), Int32)
        ubBattery.Height = CType(pr_resizeGraphic.GetHeight(ubBattery.Name, Me.Height, ubBattery.Height), Int32)
        ubBattery.Width = CType(pr_resizeGraphic.GetWidth(ubBattery.Name, Me.Width, ubBattery.Width), Int32)


        '-- rlVolt Label --'
        rlVolt.Top = CType(pr_resizeGraphic.GetTop(rlVolt.Name, Me.Height, rlVolt.Top), Int32)
        rlVolt.Left = CType(pr_resizeGraphic.GetLeft(rlVolt.Name, Me.Width, rlVolt.Left), Int32)
        rlVolt.Height = CType(pr_resizeGraphic.GetHeight(rlVolt.Name, Me.Height, rlVolt.Height), Int32)
        rlVolt.Width = CType(pr_resizeGraphic.GetWidth(rlVolt.Name, Me.Width, rlVolt.Width), Int32)

        pr_resizeGraphic.SetFontSize(rlVolt, CType(pr_resizeGraphic.GetFontSize(rlVolt.Name, CType(Me.Width, Int16), CType(Me.Height, Int16), CType(rlVolt.Font.SizeInPoints, Decimal)), Single))

        '-- pbBluetooth Picture Box --'
        pbBluetooth.Top = CType(pr_resizeGraphic.GetTop(pbBluetooth.Name, Me.Height, pbBluetooth.Top), Int32)
        ' pbBluetooth gets bounds only and sits between the battery group and rpProbe in the
        ' order. Nothing it writes is read by either neighbouring block.
        pbBluetooth.Left = CType(pr_resizeGraphic.GetLeft(pbBluetooth.Name, Me.Width, pbBluetooth.Left), Int32)
        pbBluetooth.Height = CType(pr_resizeGraphic.GetHeight(pbBluetooth.Name, Me.Height, pbBluetooth.Height), Int32)
        pbBluetooth.Width = CType(pr_resizeGraphic.GetWidth(pbBluetooth.Name, Me.Width, pbBluetooth.Width), Int32)

        '-- rpProbe Panel --'
        rpProbe.Top = CType(pr_resizeGraphic.GetTop(rpProbe.Name, Me.Height, rpProbe.Top), Int32)
        ' Moving rpProbe here shifts every child it holds on screen by the same amount, because a
        ' child's Left and Top stay relative to the panel. The children's own blocks below then
        ' set their positions inside it.
        rpProbe.Left = CType(pr_resizeGraphic.GetLeft(rpProbe.Name, Me.Width, rpProbe.Left), Int32)
        rpProbe.Height = CType(pr_resizeGraphic.GetHeight(rpProbe.Name, Me.Height, rpProbe.Height), Int32)
        rpProbe.Width = CType(pr_resizeGraphic.GetWidth(rpProbe.Name, Me.Width, rpProbe.Width), Int32)

        ' rbCalibrate gets no Font of its own below. If it sits inside rpProbe and still inherits,
        ' this line is what resizes its text.
        pr_resizeGraphic.SetFontSize(rpProbe, CType(pr_resizeGraphic.GetFontSize(rpProbe.Name, CType(Me.Width, Int16), CType(Me.Height, Int16), CType(rpProbe.Font.SizeInPoints, Decimal)), Single))

        '== Calibrate Button ==
        rbCalibrate.Top = CType(pr_resizeGraphic.GetTop(rbCalibrate.Name, Me.Height, rbCalibrate.Top), Int32)
        rbCalibrate.Left = CType(pr_resizeGraphic.GetLeft(rbCalibrate.Name, Me.Width, rbCalibrate.Left), Int32)
        rbCalibrate.Height = CType(pr_resizeGraphic.GetHeight(rbCalibrate.Name, Me.Height, rbCalibrate.Height), Int32)
        rbCalibrate.Width = CType(pr_resizeGraphic.GetWidth(rbCalibrate.Name, Me.Width, rbCalibrate.Width), Int32)

        '== Calibration Message Label ==
        rlCalibrationMsg.Top = CType(pr_resizeGraphic.GetTop(rlCalibrationMsg.Name, Me.Height, rlCalibrationMsg.Top), Int32)
        ' rlCalibrationMsg gets a font line, while rbCalibrate just above does not. If SetFontSize
        ' assigns Font, then after the first run the label stops following rpProbe's font, while
        ' the button keeps following it if it still inherits.
        rlCalibrationMsg.Left = CType(pr_resizeGraphic.GetLeft(rlCalibrationMsg.Name, Me.Width, rlCalibrationMsg.Left), Int32)
        rlCalibrationMsg.Height = CType(pr_resizeGraphic.GetHeight(rlCalibrationMsg.Name, Me.Height, rlCalibrationMsg.Height), Int32)
        rlCalibrationMsg.Width = CType(pr_resizeGraphic.GetWidth(rlCalibrationMsg.Name, Me.Width, rlCalibrationMsg.Width), Int32)

        pr_resizeGraphic.SetFontSize(rlCalibrationMsg, CType(pr_resizeGraphic.GetFontSize(rlCalibrationMsg.Name, CType(Me.Width, Int16), CType(Me.Height, Int16), CType(rlCalibrationMsg.Font.SizeInPoints, Decimal)), Single))

        '-- rpbProbeLife Panel --'
        rpbProbeLife.Top = CType(pr_resizeGraphic.GetTop(rpbProbeLife.Name, Me.Height, rpbProbeLife.Top), Int32)
        ' If rpbProbeLife shows text on the bar, that text follows the font set a few lines below,
        ' while the bar itself follows these bounds. The two are computed in separate calls.
        rpbProbeLife.Left = CType(pr_resizeGraphic.GetLeft(rpbProbeLife.Name, Me.Width, rpbProbeLife.Left), Int32)
        rpbProbeLife.Height = CType(pr_resizeGraphic.GetHeight(rpbProbeLife.Name, Me.Height, rpbProbeLife.Height), Int32)
        rpbProbeLife.Width = CType(pr_resizeGraphic.GetWidth(rpbProbeLife.Name, Me.Width, rpbProbeLife.Width), Int32)

        pr_resizeGraphic.SetFontSize(rpbProbeLife, CType(pr_resizeGraphic.GetFontSize(rpbProbeLife.Name, CType(Me.Width, Int16), CType(Me.Height, Int16), CType(rpbProbeLife.Font.SizeInPoints, Decimal)), Single))

        '-- rlProbeLife Label --'
        rlProbeLife.Top = CType(pr_resizeGraphic.GetTop(rlProbeLife.Name, Me.Height, rlProbeLife.Top), Int32)
        rlProbeLife.Left = CType(pr_resizeGraphic.GetLeft(rlProbeLife.Name, Me.Width, rlProbeLife.Left), Int32)
        ' rlProbeLife follows rpbProbeLife in the order. If the two sit side by side, they stay so
        ' only through the helper's results for both names, since neither block uses the other's
        ' values.
        rlProbeLife.Height = CType(pr_resizeGraphic.GetHeight(rlProbeLife.Name, Me.Height, rlProbeLife.Height), Int32)
        rlProbeLife.Width = CType(pr_resizeGraphic.GetWidth(rlProbeLife.Name, Me.Width, rlProbeLife.Width), Int32)

        pr_resizeGraphic.SetFontSize(rlProbeLife, CType(pr_resizeGraphic.GetFontSize(rlProbeLife.Name, CType(Me.Width, Int16), CType(Me.Height, Int16), CType(rlProbeLife.Font.SizeInPoints, Decimal)), Single))

        '-- rpStatus Panel --'
        rpStatus.Top = CType(pr_resizeGraphic.GetTop(rpStatus.Name, Me.Height, rpStatus.Top), Int32)
        ' rpStatus is handled before rlDeviceStatus, rlDeviceStatusL, rlCommandStatus and
        ' rlCommandStatusL. If these are its children, moving the panel here already carries them
        ' along, and their own blocks then set their place inside it.
        rpStatus.Left = CType(pr_resizeGraphic.GetLeft(rpStatus.Name, Me.Width, rpStatus.Left), Int32)
        rpStatus.Height = CType(pr_resizeGraphic.GetHeight(rpStatus.Name, Me.Height, rpStatus.Height), Int32)
        rpStatus.Width = CType(pr_resizeGraphic.GetWidth(rpStatus.Name, Me.Width, rpStatus.Width), Int32)

        pr_resizeGraphic.SetFontSize(rpStatus, CType(pr_resizeGraphic.GetFontSize(rpStatus.Name, CType(Me.Width, Int16), CType(Me.Height, Int16), CType(rpStatus.Font.SizeInPoints, Decimal)), Single))

        '-- rlDeviceStatus Label --'
        rlDeviceStatus.Top = CType(pr_resizeGraphic.GetTop(rlDeviceStatus.Name, Me.Height, rlDeviceStatus.Top), Int32)
        rlDeviceStatus.Left = CType(pr_resizeGraphic.GetLeft(rlDeviceStatus.Name, Me.Width, rlDeviceStatus.Left), Int32)
        rlDeviceStatus.Height = CType(pr_resizeGraphic.GetHeight(rlDeviceStatus.Name, Me.Height, rlDeviceStatus.Height), Int32)
        rlDeviceStatus.Width = CType(pr_resizeGraphic.GetWidth(rlDeviceStatus.Name, Me.Width, rlDeviceStatus.Width), Int32)

        pr_resizeGraphic.SetFontSize(rlDeviceStatus, CType(pr_resizeGraphic.GetFontSize(rlDeviceStatus.Name, CType(Me.Width, Int16), CType(Me.Height, Int16), CType(rlDeviceStatus.Font.SizeInPoints, Decimal)), Single))

        '-- rlDeviceStatusL Label --'
        rlDeviceStatusL.Top = CType(pr_resizeGraphic.GetTop(rlDeviceStatusL.Name, Me.Height, rlDeviceStatusL.Top), Int32)
        rlDeviceStatusL.Left = CType(pr_resizeGraphic.GetLeft(rlDeviceStatusL.Name, Me.Width, rlDeviceStatusL.Left), Int32)
        rlDeviceStatusL.Height = CType(pr_resizeGraphic.GetHeight(rlDeviceStatusL.Name, Me.Height, rlDeviceStatusL.Height), Int32)
        rlDeviceStatusL.Width = CType(pr_resizeGraphic.GetWidth(rlDeviceStatusL.Name, Me.Width, rlDeviceStatusL.Width), Int32)

        pr_resizeGraphic.SetFontSize(rlDeviceStatusL, CType(pr_resizeGraphic.GetFontSize(rlDeviceStatusL.Name, CType(Me.Width, Int16), CType(Me.Height, Int16), CType(rlDeviceStatusL.Font.SizeInPoints, Decimal)), Single))

        '-- rlCommandStatus Label --'
        rlCommandStatus.Top = CType(pr_resizeGraphic.GetTop(rlCommandStatus.Name, Me.Height, rlCommandStatus.Top), Int32)
        ' The status labels come in value and caption pairs, each read on its own. A caption and
        ' its value line up after a run only when the helper's results for the two names agree.
        rlCommandStatus.Left = CType(pr_resizeGraphic.GetLeft(rlCommandStatus.Name, Me.Width, rlCommandStatus.Left), Int32)
        rlCommandStatus.Height = CType(pr_resizeGraphic.GetHeight(rlCommandStatus.Name, Me.Height, rlCommandStatus.Height), Int32)
        rlCommandStatus.Width = CType(pr_resizeGraphic.GetWidth(rlCommandStatus.Name, Me.Width, rlCommandStatus.Width), Int32)

        pr_resizeGraphic.SetFontSize(rlCommandStatus, CType(pr_resizeGraphic.GetFontSize(rlCommandStatus.Name, CType(Me.Width, Int16), CType(Me.Height, Int16), CType(rlCommandStatus.Font.SizeInPoints, Decimal)), Single))

        '-- rlCommandStatusL Label --'
        rlCommandStatusL.Top = CType(pr_resizeGraphic.GetTop(rlCommandStatusL.Name, Me.Height, rlCommandStatusL.Top), Int32)
        rlCommandStatusL.Left = CType(pr_resizeGraphic.GetLeft(rlCommandStatusL.Name, Me.Width, rlCommandStatusL.Left), Int32)
        rlCommandStatusL.Height = CType(pr_resizeGraphic.GetHeight(rlCommandStatusL.Name, Me.Height, rlCommandStatusL.Height), Int32)
        rlCommandStatusL.Width = CType(pr_resizeGraphic.GetWidth(rlCommandStatusL.Name, Me.Width, rlCommandStatusL.Width), Int32)

        pr_resizeGraphic.SetFontSize(rlCommandStatusL, CType(pr_resizeGraphic.GetFontSize(rlCommandStatusL.Name, CType(Me.Width, Int16), CType(Me.Height, Int16), CType(rlCommandStatusL.Font.SizeInPoints, Decimal)), Single))

        '== rlPrecipitationL Label ==
        rlPrecipitationL.Top = CType(pr_resizeGraphic.GetTop(rlPrecipitationL.Name, Me.Height, rlPrecipitationL.Top), Int32)
        ' The precipitation labels are handled in the order L, value, 4L, 4, 24, 24L, INFL, INF.
        ' Each block reads only its own label, so the uneven order does not change any argument
        ' sent to the helper.
        rlPrecipitationL.Left = CType(pr_resizeGraphic.GetLeft(rlPrecipitationL.Name, Me.Width, rlPrecipitationL.Left), Int32)
        rlPrecipitationL.Height = CType(pr_resizeGraphic.GetHeight(rlPrecipitationL.Name, Me.Height, rlPrecipitationL.Height), Int32)
        rlPrecipitationL.Width = CType(pr_resizeGraphic.GetWidth(rlPrecipitationL.Name, Me.Width, rlPrecipitationL.Width), Int32)

        pr_resizeGraphic.SetFontSize(rlPrecipitationL, CType(pr_resizeGraphic.GetFontSize(rlPrecipitationL.Name, CType(Me.Width, Int16), CType(Me.Height, Int16), CType(rlPrecipitationL.Font.SizeInPoints, Decimal)), Single))

        '== rlPrecipitation Label ==
        rlPrecipitation.Top = CType(pr_resizeGraphic.GetTop(rlPrecipitation.Name, Me.Height, rlPrecipitation.Top), Int32)
        rlPrecipitation.Left = CType(pr_resizeGraphic.GetLeft(rlPrecipitation.Name, Me.Width, rlPrecipitation.Left), Int32)
        rlPrecipitation.Height = CType(pr_resizeGraphic.GetHeight(rlPrecipitation.Name, Me.Height, rlPrecipitation.Height), Int32)
        rlPrecipitation.Width = CType(pr_resizeGraphic.GetWidth(rlPrecipitation.Name, Me.Width, rlPrecipitation.Width), Int32)

        pr_resizeGraphic.SetFontSize(rlPrecipitation, CType(pr_resizeGraphic.GetFontSize(rlPrecipitation.Name, CType(Me.Width, Int16), CType(Me.Height, Int16), CType(rlPrecipitation.Font.SizeInPoints, Decimal)), Single))

        '== rlPrecipitation4L Label ==
        rlPrecipitation4L.Top = CType(pr_resizeGraphic.GetTop(rlPrecipitation4L.Name, Me.Height, rlPrecipitation4L.Top), Int32)
        rlPrecipitation4L.Left = CType(pr_resizeGraphic.GetLeft(rlPrecipitation4L.Name, Me.Width, rlPrecipitation4L.Left), Int32)
        rlPrecipitation4L.Height = CType(pr_resizeGraphic.GetHeight(rlPrecipitation4L.Name, Me.Height, rlPrecipitation4L.Height), Int32)
        rlPrecipitation4L.Width = CType(pr_resizeGraphic.GetWidth(rlPrecipitation4L.Name, Me.Width, rlPrecipitation4L.Width), Int32)

        pr_resizeGraphic.SetFontSize(rlPrecipitation4L, CType(pr_resizeGraphic.GetFontSize(rlPrecipitation4L.Name, CType(Me.Width, Int16), CType(Me.Height, Int16), CType(rlPrecipitation4L.Font.SizeInPoints, Decimal)), Single))

        '== rlPrecipitation4 Label ==
        rlPrecipitation4.Top = CType(pr_resizeGraphic.GetTop(rlPrecipitation4.Name, Me.Height, rlPrecipitation4.Top), Int32)
        rlPrecipitation4.Left = CType(pr_resizeGraphic.GetLeft(rlPrecipitation4.Name, Me.Width, rlPrecipitation4.Left), Int32)
        rlPrecipitation4.Height = CType(pr_resizeGraphic.GetHeight(rlPrecipitation4.Name, Me.Height, rlPrecipitation4.Height), Int32)
        rlPrecipitation4.Width = CType(pr_resizeGraphic.GetWidth(rlPrecipitation4.Name, Me.Width, rlPrecipitation4.Width), Int32)

        pr_resizeGraphic.SetFontSize(rlPrecipitation4, CType(pr_resizeGraphic.GetFontSize(rlPrecipitation4.Name, CType(Me.Width, Int16), CType(Me.Height, Int16), CType(rlPrecipitation4.Font.SizeInPoints, Decimal)), Single))

        '== rlPrecipitation24 Label ==
        rlPrecipitation24.Top = CType(pr_resizeGraphic.GetTop(rlPrecipitation24.Name, Me.Height, rlPrecipitation24.Top), Int32)
        ' rlPrecipitation24 is handled before its caption, the reverse of the earlier pairs. This
        ' does not affect the results, since neither label's calls use the other's values.
        rlPrecipitation24.Left = CType(pr_resizeGraphic.GetLeft(rlPrecipitation24.Name, Me.Width, rlPrecipitation24.Left), Int32)
        rlPrecipitation24.Height = CType(pr_resizeGraphic.GetHeight(rlPrecipitation24.Name, Me.Height, rlPrecipitation24.Height), Int32)
        rlPrecipitation24.Width = CType(pr_resizeGraphic.GetWidth(rlPrecipitation24.Name, Me.Width, rlPrecipitation24.Width), Int32)

        pr_resizeGraphic.SetFontSize(rlPrecipitation24, CType(pr_resizeGraphic.GetFontSize(rlPrecipitation24.Name, CType(Me.Width, Int16), CType(Me.Height, Int16), CType(rlPrecipitation24.Font.SizeInPoints, Decimal)), Single))

        '== rlPrecipitation24L Label ==
        rlPrecipitation24L.Top = CType(pr_resizeGraphic.GetTop(rlPrecipitation24L.Name, Me.Height, rlPrecipitation24L.Top), Int32)
        rlPrecipitation24L.Left = CType(pr_resizeGraphic.GetLeft(rlPrecipitation24L.Name, Me.Width, rlPrecipitation24L.Left), Int32)
        rlPrecipitation24L.Height = CType(pr_resizeGraphic.GetHeight(rlPrecipitation24L.Name, Me.Height, rlPrecipitation24L.Height), Int32)
        rlPrecipitation24L.Width = CType(pr_resizeGraphic.GetWidth(rlPrecipitation24L.Name, Me.Width, rlPrecipitation24L.Width), Int32)

        pr_resizeGraphic.SetFontSize(rlPrecipitation24L, CType(pr_resizeGraphic.GetFontSize(rlPrecipitation24L.Name, CType(Me.Width, Int16), CType(Me.Height, Int16), CType(rlPrecipitation24L.Font.SizeInPoints, Decimal)), Single))

        '== rlPrecipitationINFL Label ==
        rlPrecipitationINFL.Top = CType(pr_resizeGraphic.GetTop(rlPrecipitationINFL.Name, Me.Height, rlPrecipitationINFL.Top), Int32)
        rlPrecipitationINFL.Left = CType(pr_resizeGraphic.GetLeft(rlPrecipitationINFL.Name, Me.Width, rlPrecipitationINFL.Left), Int32)
        rlPrecipitationINFL.Height = CType(pr_resizeGraphic.GetHeight(rlPrecipitationINFL.Name, Me.Height, rlPrecipitationINFL.Height), Int32)
        rlPrecipitationINFL.Width = CType(pr_resizeGraphic.GetWidth(rlPrecipitationINFL.Name, Me.Width, rlPrecipitationINFL.Width), Int32)

        pr_resizeGraphic.SetFontSize(rlPrecipitationINFL, CType(pr_resizeGraphic.GetFontSize(rlPrecipitationINFL.Name, CType(Me.Width, Int16), CType(Me.Height, Int16), CType(rlPrecipitationINFL.Font.SizeInPoints, Decimal)), Single))

        '== rlPrecipitationINF Label ==
        rlPrecipitationINF.Top = CType(pr_resizeGraphic.GetTop(rlPrecipitationINF.Name, Me.Height, rlPrecipitationINF.Top), Int32)
        rlPrecipitationINF.Left = CType(pr_resizeGraphic.GetLeft(rlPrecipitationINF.Name, Me.Width, rlPrecipitationINF.Left), Int32)
        rlPrecipitationINF.Height = CType(pr_resizeGraphic.GetHeight(rlPrecipitationINF.Name, Me.Height, rlPrecipitationINF.Height), Int32)
        rlPrecipitationINF.Width = CType(pr_resizeGraphic.GetWidth(rlPrecipitationINF.Name, Me.Width, rlPrecipitationINF.Width), Int32)

        pr_resizeGraphic.SetFontSize(rlPrecipitationINF, CType(pr_resizeGraphic.GetFontSize(rlPrecipitationINF.Name, CType(Me.Width, Int16), CType(Me.Height, Int16), CType(rlPrecipitationINF.Font.SizeInPoints, Decimal)), Single))

        '-- rlStatusStep Label --'
        rlStatusStep.Top = CType(pr_resizeGraphic.GetTop(rlStatusStep.Name, Me.Height, rlStatusStep.Top), Int32)
        ' rlStatusStep gets bounds and then a font, like the labels above. It is the last text
        ' control handled before udgGrafico.
        rlStatusStep.Left = CType(pr_resizeGraphic.GetLeft(rlStatusStep.Name, Me.Width, rlStatusStep.Left), Int32)
        rlStatusStep.Height = CType(pr_resizeGraphic.GetHeight(rlStatusStep.Name, Me.Height, rlStatusStep.Height), Int32)
        rlStatusStep.Width = CType(pr_resizeGraphic.GetWidth(rlStatusStep.Name, Me.Width, rlStatusStep.Width), Int32)

        pr_resizeGraphic.SetFontSize(rlStatusStep, CType(pr_resizeGraphic.GetFontSize(rlStatusStep.Name, CType(Me.Width, Int16), CType(Me.Height, Int16), CType(rlStatusStep.Font.SizeInPoints, Decimal)), Single))

        '-- udgGrafico UserChart --'
        udgGrafico.Top = CType(pr_resizeGraphic.GetTop(udgGrafico.Name, Me.Height, udgGrafico.Top), Int32)
        ' udgGrafico gets bounds only. If it is hosted in rbGraphicPanel, the panel's size was set
        ' many lines earlier, and these calls are the first in this run to change the chart's own
        ' size.
        udgGrafico.Left = CType(pr_resizeGraphic.GetLeft(udgGrafico.Name, Me.Width, udgGrafico.Left), Int32)
        udgGrafico.Height = CType(pr_resizeGraphic.GetHeight(udgGrafico.Name, Me.Height, udgGrafico.Height), Int32)
        udgGrafico.Width = CType(pr_resizeGraphic.GetWidth(udgGrafico.Name, Me.Width, udgGrafico.Width), Int32)


        '-- rpStatusBar Panel --'
        rpStatusBar.Top = CType(pr_resizeGraphic.GetTop(rpStatusBar.Name, Me.Height, rpStatusBar.Top), Int32)
        ' rpStatusBar's font line runs before utlCommunication, which gets none, and before
        ' rlTimeWaited and rpbProgress, which get their own. If utlCommunication inherits from
        ' rpStatusBar, that font line is what changes its text.
        rpStatusBar.Left = CType(pr_resizeGraphic.GetLeft(rpStatusBar.Name, Me.Width, rpStatusBar.Left), Int32)
        rpStatusBar.Height = CType(pr_resizeGraphic.GetHeight(rpStatusBar.Name, Me.Height, rpStatusBar.Height), Int32)
        rpStatusBar.Width = CType(pr_resizeGraphic.GetWidth(rpStatusBar.Name, Me.Width, rpStatusBar.Width), Int32)

        pr_resizeGraphic.SetFontSize(rpStatusBar, CType(pr_resizeGraphic.GetFontSize(rpStatusBar.Name, CType(Me.Width, Int16), CType(Me.Height, Int16), CType(rpStatusBar.Font.SizeInPoints, Decimal)), Single))

        '-- utlCommunication UserCommunicationTemp --'
        utlCommunication.Top = CType(pr_resizeGraphic.GetTop(utlCommunication.Name, Me.Height, utlCommunication.Top), Int32)
        ' Like ubBattery and udgGrafico, utlCommunication has its contents laid out by its own
        ' code. These four lines only give it new outer bounds.
        utlCommunication.Left = CType(pr_resizeGraphic.GetLeft(utlCommunication.Name, Me.Width, utlCommunication.Left), Int32)
        utlCommunication.Height = CType(pr_resizeGraphic.GetHeight(utlCommunication.Name, Me.Height, utlCommunication.Height), Int32)
        utlCommunication.Width = CType(pr_resizeGraphic.GetWidth(utlCommunication.Name, Me.Width, utlCommunication.Width), Int32)

        '-- rlTimeWaited Label --'
        rlTimeWaited.Top = CType(pr_resizeGraphic.GetTop(rlTimeWaited.Name, Me.Height, rlTimeWaited.Top), Int32)
        rlTimeWaited.Left = CType(pr_resizeGraphic.GetLeft(rlTimeWaited.Name, Me.Width, rlTimeWaited.Left), Int32)
        ' If rlTimeWaited's text is updated later while AutoSize is on, the label is resized again
        ' from its current font, not from the bounds written here.
        rlTimeWaited.Height = CType(pr_resizeGraphic.GetHeight(rlTimeWaited.Name, Me.Height, rlTimeWaited.Height), Int32)
        rlTimeWaited.Width = CType(pr_resizeGraphic.GetWidth(rlTimeWaited.Name, Me.Width, rlTimeWaited.Width), Int32)

        pr_resizeGraphic.SetFontSize(rlTimeWaited, CType(pr_resizeGraphic.GetFontSize(rlTimeWaited.Name, CType(Me.Width, Int16), CType(Me.Height, Int16), CType(rlTimeWaited.Font.SizeInPoints, Decimal)), Single))

        '== rpbProgress Panel ==
        rpbProgress.Top = CType(pr_resizeGraphic.GetTop(rpbProgress.Name, Me.Height, rpbProgress.Top), Int32)
        ' rpbProgress's bounds are written before its font. A control that sizes itself to its
        ' text reconsiders after the font line, not after these lines.
        rpbProgress.Left = CType(pr_resizeGraphic.GetLeft(rpbProgress.Name, Me.Width, rpbProgress.Left), Int32)
        rpbProgress.Height = CType(pr_resizeGraphic.GetHeight(rpbProgress.Name, Me.Height, rpbProgress.Height), Int32)
        rpbProgress.Width = CType(pr_resizeGraphic.GetWidth(rpbProgress.Name, Me.Width, rpbProgress.Width), Int32)

        pr_resizeGraphic.SetFontSize(rpbProgress, CType(pr_resizeGraphic.GetFontSize(rpbProgress.Name, CType(Me.Width, Int16), CType(Me.Height, Int16), CType(rpbProgress.Font.SizeInPoints, Decimal)), Single))

        '== Button Graphic Set ==
        rbGraphicSet.Top = CType(pr_resizeGraphic.GetTop(rbGraphicSet.Name, Me.Height, rbGraphicSet.Top), Int32)
        ' rbGraphicSet, rbNotes and rbReport get bounds only. Their captions keep the font they
        ' had on entry unless they still inherit from a container whose font changed above.
        rbGraphicSet.Left = CType(pr_resizeGraphic.GetLeft(rbGraphicSet.Name, Me.Width, rbGraphicSet.Left), Int32)
        rbGraphicSet.Height = CType(pr_resizeGraphic.GetHeight(rbGraphicSet.Name, Me.Height, rbGraphicSet.Height), Int32)
        rbGraphicSet.Width = CType(pr_resizeGraphic.GetWidth(rbGraphicSet.Name, Me.Width, rbGraphicSet.Width), Int32)

        '== Button Notes ==
        rbNotes.Top = CType(pr_resizeGraphic.GetTop(rbNotes.Name, Me.Height, rbNotes.Top), Int32)
        rbNotes.Left = CType(pr_resizeGraphic.GetLeft(rbNotes.Name, Me.Width, rbNotes.Left), Int32)
        rbNotes.Height = CType(pr_resizeGraphic.GetHeight(rbNotes.Name, Me.Height, rbNotes.Height), Int32)
        rbNotes.Width = CType(pr_resizeGraphic.GetWidth(rbNotes.Name, Me.Width, rbNotes.Width), Int32)

        '== Button Report == 
        rbReport.Top = CType(pr_resizeGraphic.GetTop(rbReport.Name, Me.Height, rbReport.Top), Int32)
        rbReport.Left = CType(pr_resizeGraphic.GetLeft(rbReport.Name, Me.Width, rbReport.Left), Int32)
        rbReport.Height = CType(pr_resizeGraphic.GetHeight(rbReport.Name, Me.Height, rbReport.Height), Int32)
        rbReport.Width = CType(pr_resizeGraphic.GetWidth(rbReport.Name, Me.Width, rbReport.Width), Int32)

        '-- rpParameters Panel --'
        rpParameters.Top = CType(pr_resizeGraphic.GetTop(rpParameters.Name, Me.Height, rpParameters.Top), Int32)
        ' rpParameters gets its bounds and a font before lvParameters, rlParameters and
        ' lvReadOnlyPars. Any of these that still inherit read the panel's new size in their own
        ' font lines.
        rpParameters.Left = CType(pr_resizeGraphic.GetLeft(rpParameters.Name, Me.Width, rpParameters.Left), Int32)
        rpParameters.Height = CType(pr_resizeGraphic.GetHeight(rpParameters.Name, Me.Height, rpParameters.Height), Int32)
        rpParameters.Width = CType(pr_resizeGraphic.GetWidth(rpParameters.Name, Me.Width, rpParameters.Width), Int32)

        pr_resizeGraphic.SetFontSize(rpParameters, CType(pr_resizeGraphic.GetFontSize(rpParameters.Name, CType(Me.Width, Int16), CType(Me.Height, Int16), CType(rpParameters.Font.SizeInPoints, Decimal)), Single))

        '-- lvParameters ListView --'
        lvParameters.Top = CType(pr_resizeGraphic.GetTop(lvParameters.Name, Me.Height, lvParameters.Top), Int32)
        ' Only the list's outer bounds and font change here. Column widths are not touched in this
        ' method, so widening the list leaves space after the last column and narrowing it can
        ' push columns out of view.
        lvParameters.Left = CType(pr_resizeGraphic.GetLeft(lvParameters.Name, Me.Width, lvParameters.Left), Int32)
        lvParameters.Height = CType(pr_resizeGraphic.GetHeight(lvParameters.Name, Me.Height, lvParameters.Height), Int32)
        lvParameters.Width = CType(pr_resizeGraphic.GetWidth(lvParameters.Name, Me.Width, lvParameters.Width), Int32)

        ' A larger font makes rows taller, so fewer rows fit in the same Height. The Height above
        ' and this font come from separate calls, and nothing here keeps the number of visible
        ' rows fixed.
        pr_resizeGraphic.SetFontSize(lvParameters, CType(pr_resizeGraphic.GetFontSize(lvParameters.Name, CType(Me.Width, Int16), CType(Me.Height, Int16), CType(lvParameters.Font.SizeInPoints, Decimal)), Single))

        '-- rlParameters Label --'
        rlParameters.Top = CType(pr_resizeGraphic.GetTop(rlParameters.Name, Me.Height, rlParameters.Top), Int32)
        rlParameters.Left = CType(pr_resizeGraphic.GetLeft(rlParameters.Name, Me.Width, rlParameters.Left), Int32)
        rlParameters.Height = CType(pr_resizeGraphic.GetHeight(rlParameters.Name, Me.Height, rlParameters.Height), Int32)
        rlParameters.Width = CType(pr_resizeGraphic.GetWidth(rlParameters.Name, Me.Width, rlParameters.Width), Int32)

        pr_resizeGraphic.SetFontSize(rlParameters, CType(pr_resizeGraphic.GetFontSize(rlParameters.Name, CType(Me.Width, Int16), CType(Me.Height, Int16), CType(rlParameters.Font.SizeInPoints, Decimal)), Single))

        '-- lvReadOnlyPars ListView --'
        lvReadOnlyPars.Top = CType(pr_resizeGraphic.GetTop(lvReadOnlyPars.Name, Me.Height, lvReadOnlyPars.Top), Int32)
        ' lvReadOnlyPars goes through the same calls as lvParameters, and its columns are likewise
        ' left at their current widths.
        lvReadOnlyPars.Left = CType(pr_resizeGraphic.GetLeft(lvReadOnlyPars.Name, Me.Width, lvReadOnlyPars.Left), Int32)
        lvReadOnlyPars.Height = CType(pr_resizeGraphic.GetHeight(lvReadOnlyPars.Name, Me.Height, lvReadOnlyPars.Height), Int32)
        lvReadOnlyPars.Width = CType(pr_resizeGraphic.GetWidth(lvReadOnlyPars.Name, Me.Width, lvReadOnlyPars.Width), Int32)

        pr_resizeGraphic.SetFontSize(lvReadOnlyPars, CType(pr_resizeGraphic.GetFontSize(lvReadOnlyPars.Name, CType(Me.Width, Int16), CType(Me.Height, Int16), CType(lvReadOnlyPars.Font.SizeInPoints, Decimal)), Single))

        '== Au20 in Beker Closed Combo Box ==
        rcbBekerClosed.Top = CType(pr_resizeGraphic.GetTop(rcbBekerClosed.Name, Me.Height, rcbBekerClosed.Top), Int32)
        ' The combo boxes from rcbBekerClosed to rcbCSVON each read only their own values, and
        ' none takes its Top from the one above. Their spacing after a run comes entirely from the
        ' helper's result for each name.
        rcbBekerClosed.Left = CType(pr_resizeGraphic.GetLeft(rcbBekerClosed.Name, Me.Width, rcbBekerClosed.Left), Int32)
        rcbBekerClosed.Height = CType(pr_resizeGraphic.GetHeight(rcbBekerClosed.Name, Me.Height, rcbBekerClosed.Height), Int32)
        rcbBekerClosed.Width = CType(pr_resizeGraphic.GetWidth(rcbBekerClosed.Name, Me.Width, rcbBekerClosed.Width), Int32)

        pr_resizeGraphic.SetFontSize(rcbBekerClosed, CType(pr_resizeGraphic.GetFontSize(rcbBekerClosed.Name, CType(Me.Width, Int16), CType(Me.Height, Int16), CType(rcbBekerClosed.Font.SizeInPoints, Decimal)), Single))

        '== Freezer ON Combo Box ==
        rcbFreezerON.Top = CType(pr_resizeGraphic.GetTop(rcbFreezerON.Name, Me.Height, rcbFreezerON.Top), Int32)
        rcbFreezerON.Left = CType(pr_resizeGraphic.GetLeft(rcbFreezerON.Name, Me.Width, rcbFreezerON.Left), Int32)
        rcbFreezerON.Height = CType(pr_resizeGraphic.GetHeight(rcbFreezerON.Name, Me.Height, rcbFreezerON.Height), Int32)
        rcbFreezerON.Width = CType(pr_resizeGraphic.GetWidth(rcbFreezerON.Name, Me.Width, rcbFreezerON.Width), Int32)

        pr_resizeGraphic.SetFontSize(rcbFreezerON, CType(pr_resizeGraphic.GetFontSize(rcbFreezerON.Name, CType(Me.Width, Int16), CType(Me.Height, Int16), CType(rcbFreezerON.Font.SizeInPoints, Decimal)), Single))

        '== Accept FC Combo Box ==
        rcbAcceptFC.Top = CType(pr_resizeGraphic.GetTop(rcbAcceptFC.Name, Me.Height, rcbAcceptFC.Top), Int32)
        rcbAcceptFC.Left = CType(pr_resizeGraphic.GetLeft(rcbAcceptFC.Name, Me.Width, rcbAcceptFC.Left), Int32)
        rcbAcceptFC.Height = CType(pr_resizeGraphic.GetHeight(rcbAcceptFC.Name, Me.Height, rcbAcceptFC.Height), Int32)
        rcbAcceptFC.Width = CType(pr_resizeGraphic.GetWidth(rcbAcceptFC.Name, Me.Width, rcbAcceptFC.Width), Int32)

        pr_resizeGraphic.SetFontSize(rcbAcceptFC, CType(pr_resizeGraphic.GetFontSize(rcbAcceptFC.Name, CType(Me.Width, Int16), CType(Me.Height, Int16), CType(rcbAcceptFC.Font.SizeInPoints, Decimal)), Single))

        '== Automatic Out ON Combo Box ==
        rcbAutomaticOutON.Top = CType(pr_resizeGraphic.GetTop(rcbAutomaticOutON.Name, Me.Height, rcbAutomaticOutON.Top), Int32)
        rcbAutomaticOutON.Left = CType(pr_resizeGraphic.GetLeft(rcbAutomaticOutON.Name, Me.Width, rcbAutomaticOutON.Left), Int32)
        rcbAutomaticOutON.Height = CType(pr_resizeGraphic.GetHeight(rcbAutomaticOutON.Name, Me.Height, rcbAutomaticOutON.Height), Int32)
        rcbAutomaticOutON.Width = CType(pr_resizeGraphic.GetWidth(rcbAutomaticOutON.Name, Me.Width, rcbAutomaticOutON.Width), Int32)

        pr_resizeGraphic.SetFontSize(rcbAutomaticOutON, CType(pr_resizeGraphic.GetFontSize(rcbAutomaticOutON.Name, CType(Me.Width, Int16), CType(Me.Height, Int16), CType(rcbAutomaticOutON.Font.SizeInPoints, Decimal)), Single))

        '== MCL FC Combo Box ==
        rcbMCLFC.Top = CType(pr_resizeGraphic.GetTop(rcbMCLFC.Name, Me.Height, rcbMCLFC.Top), Int32)
        rcbMCLFC.Left = CType(pr_resizeGraphic.GetLeft(rcbMCLFC.Name, Me.Width, rcbMCLFC.Left), Int32)
        rcbMCLFC.Height = CType(pr_resizeGraphic.GetHeight(rcbMCLFC.Name, Me.Height, rcbMCLFC.Height), Int32)
        rcbMCLFC.Width = CType(pr_resizeGraphic.GetWidth(rcbMCLFC.Name, Me.Width, rcbMCLFC.Width), Int32)

        pr_resizeGraphic.SetFontSize(rcbMCLFC, CType(pr_resizeGraphic.GetFontSize(rcbMCLFC.Name, CType(Me.Width, Int16), CType(Me.Height, Int16), CType(rcbMCLFC.Font.SizeInPoints, Decimal)), Single))

        '== MCL Auto Scale Combo Box ==
        rcbMCLAutoScale.Top = CType(pr_resizeGraphic.GetTop(rcbMCLAutoScale.Name, Me.Height, rcbMCLAutoScale.Top), Int32)
        rcbMCLAutoScale.Left = CType(pr_resizeGraphic.GetLeft(rcbMCLAutoScale.Name, Me.Width, rcbMCLAutoScale.Left), Int32)
        rcbMCLAutoScale.Height = CType(pr_resizeGraphic.GetHeight(rcbMCLAutoScale.Name, Me.Height, rcbMCLAutoScale.Height), Int32)
        rcbMCLAutoScale.Width = CType(pr_resizeGraphic.GetWidth(rcbMCLAutoScale.Name, Me.Width, rcbMCLAutoScale.Width), Int32)

        pr_resizeGraphic.SetFontSize(rcbMCLAutoScale, CType(pr_resizeGraphic.GetFontSize(rcbMCLAutoScale.Name, CType(Me.Width, Int16), CType(Me.Height, Int16), CType(rcbMCLAutoScale.Font.SizeInPoints, Decimal)), Single))

        '== Export ON Combo Box ==
        rcbExportON.Top = CType(pr_resizeGraphic.GetTop(rcbExportON.Name, Me.Height, rcbExportON.Top), Int32)
        rcbExportON.Left = CType(pr_resizeGraphic.GetLeft(rcbExportON.Name, Me.Width, rcbExportON.Left), Int32)
        rcbExportON.Height = CType(pr_resizeGraphic.GetHeight(rcbExportON.Name, Me.Height, rcbExportON.Height), Int32)
        rcbExportON.Width = CType(pr_resizeGraphic.GetWidth(rcbExportON.Name, Me.Width, rcbExportON.Width), Int32)

        pr_resizeGraphic.SetFontSize(rcbExportON, CType(pr_resizeGraphic.GetFontSize(rcbExportON.Name, CType(Me.Width, Int16), CType(Me.Height, Int16), CType(rcbExportON.Font.SizeInPoints, Decimal)), Single))

        '== CSV ON Combo Box ==
        rcbCSVON.Top = CType(pr_resizeGraphic.GetTop(rcbCSVON.Name, Me.Height, rcbCSVON.Top), Int32)
        rcbCSVON.Left = CType(pr_resizeGraphic.GetLeft(rcbCSVON.Name, Me.Width, rcbCSVON.Left), Int32)
        rcbCSVON.Height = CType(pr_resizeGraphic.GetHeight(rcbCSVON.Name, Me.Height, rcbCSVON.Height), Int32)
        rcbCSVON.Width = CType(pr_resizeGraphic.GetWidth(rcbCSVON.Name, Me.Width, rcbCSVON.Width), Int32)

        pr_resizeGraphic.SetFontSize(rcbCSVON, CType(pr_resizeGraphic.GetFontSize(rcbCSVON.Name, CType(Me.Width, Int16), CType(Me.Height, Int16), CType(rcbCSVON.Font.SizeInPoints, Decimal)), Single))

        '-- rpSaturationMode Panel --'
        rpSaturationMode.Top = CType(pr_resizeGraphic.GetTop(rpSaturationMode.Name, Me.Height, rpSaturationMode.Top), Int32)
        ' rpSaturationMode's font line runs before cbSatMode's. If cbSatMode still inherits from
        ' it, the size cbSatMode reads is the panel's new one.
        rpSaturationMode.Left = CType(pr_resizeGraphic.GetLeft(rpSaturationMode.Name, Me.Width, rpSaturationMode.Left), Int32)
        rpSaturationMode.Height = CType(pr_resizeGraphic.GetHeight(rpSaturationMode.Name, Me.Height, rpSaturationMode.Height), Int32)
        rpSaturationMode.Width = CType(pr_resizeGraphic.GetWidth(rpSaturationMode.Name, Me.Width, rpSaturationMode.Width), Int32)

        pr_resizeGraphic.SetFontSize(rpSaturationMode, CType(pr_resizeGraphic.GetFontSize(rpSaturationMode.Name, CType(Me.Width, Int16), CType(Me.Height, Int16), CType(rpSaturationMode.Font.SizeInPoints, Decimal)), Single))

        '-- cbSatMode Combo Box --'
        cbSatMode.Top = CType(pr_resizeGraphic.GetTop(cbSatMode.Name, Me.Height, cbSatMode.Top), Int32)
        ' If cbSatMode is a standard WinForms ComboBox in a drop-down style, its height is set by
        ' its font and the Height written here is replaced. In that case the font line below
        ' decides its height.
        cbSatMode.Left = CType(pr_resizeGraphic.GetLeft(cbSatMode.Name, Me.Width, cbSatMode.Left), Int32)
        cbSatMode.Height = CType(pr_resizeGraphic.GetHeight(cbSatMode.Name, Me.Height, cbSatMode.Height), Int32)
        cbSatMode.Width = CType(pr_resizeGraphic.GetWidth(cbSatMode.Name, Me.Width, cbSatMode.Width), Int32)

        pr_resizeGraphic.SetFontSize(cbSatMode, CType(pr_resizeGraphic.GetFontSize(cbSatMode.Name, CType(Me.Width, Int16), CType(Me.Height, Int16), CType(cbSatMode.Font.SizeInPoints, Decimal)), Single))

        '-- rpReports Panel --'
        rpReports.Top = CType(pr_resizeGraphic.GetTop(rpReports.Name, Me.Height, rpReports.Top), Int32)
        rpReports.Left = CType(pr_resizeGraphic.GetLeft(rpReports.Name, Me.Width, rpReports.Left), Int32)
        rpReports.Height = CType(pr_resizeGraphic.GetHeight(rpReports.Name, Me.Height, rpReports.Height), Int32)
        rpReports.Width = CType(pr_resizeGraphic.GetWidth(rpReports.Name, Me.Width, rpReports.Width), Int32)

        ' rbReportSelect, rbPasswd and rbChangeRepPar get bounds only further down. If they still
        ' inherit from rpReports, their text size follows this line.
        pr_resizeGraphic.SetFontSize(rpReports, CType(pr_resizeGraphic.GetFontSize(rpReports.Name, CType(Me.Width, Int16), CType(Me.Height, Int16), CType(rpReports.Font.SizeInPoints, Decimal)), Single))

        '== Button Cells' History ==
        rrbCellsHistory.Top = CType(pr_resizeGraphic.GetTop(rrbCellsHistory.Name, Me.Height, rrbCellsHistory.Top), Int32)
        ' rrbCellsHistory and rrbCalibrations get fonts of their own, unlike rbReportSelect,
        ' rbPasswd and rbChangeRepPar below. Buttons handled in this part of the method therefore
        ' take their text size from two different sources.
        rrbCellsHistory.Left = CType(pr_resizeGraphic.GetLeft(rrbCellsHistory.Name, Me.Width, rrbCellsHistory.Left), Int32)
        rrbCellsHistory.Height = CType(pr_resizeGraphic.GetHeight(rrbCellsHistory.Name, Me.Height, rrbCellsHistory.Height), Int32)
        rrbCellsHistory.Width = CType(pr_resizeGraphic.GetWidth(rrbCellsHistory.Name, Me.Width, rrbCellsHistory.Width), Int32)

        pr_resizeGraphic.SetFontSize(rrbCellsHistory, CType(pr_resizeGraphic.GetFontSize(rrbCellsHistory.Name, CType(Me.Width, Int16), CType(Me.Height, Int16), CType(rrbCellsHistory.Font.SizeInPoints, Decimal)), Single))

        '== Button CALIBRATIONS ==
        rrbCalibrations.Top = CType(pr_resizeGraphic.GetTop(rrbCalibrations.Name, Me.Height, rrbCalibrations.Top), Int32)
        rrbCalibrations.Left = CType(pr_resizeGraphic.GetLeft(rrbCalibrations.Name, Me.Width, rrbCalibrations.Left), Int32)
        rrbCalibrations.Height = CType(pr_resizeGraphic.GetHeight(rrbCalibrations.Name, Me.Height, rrbCalibrations.Height), Int32)
        rrbCalibrations.Width = CType(pr_resizeGraphic.GetWidth(rrbCalibrations.Name, Me.Width, rrbCalibrations.Width), Int32)

        pr_resizeGraphic.SetFontSize(rrbCalibrations, CType(pr_resizeGraphic.GetFontSize(rrbCalibrations.Name, CType(Me.Width, Int16), CType(Me.Height, Int16), CType(rrbCalibrations.Font.SizeInPoints, Decimal)), Single))

        '== Button Read Analysis ==
        rbReadAnalysis.Top = CType(pr_resizeGraphic.GetTop(rbReadAnalysis.Name, Me.Height, rbReadAnalysis.Top), Int32)
        rbReadAnalysis.Left = CType(pr_resizeGraphic.GetLeft(rbReadAnalysis.Name, Me.Width, rbReadAnalysis.Left), Int32)
        rbReadAnalysis.Height = CType(pr_resizeGraphic.GetHeight(rbReadAnalysis.Name, Me.Height, rbReadAnalysis.Height), Int32)
        rbReadAnalysis.Width = CType(pr_resizeGraphic.GetWidth(rbReadAnalysis.Name, Me.Width, rbReadAnalysis.Width), Int32)

        pr_resizeGraphic.SetFontSize(rbReadAnalysis, CType(pr_resizeGraphic.GetFontSize(rbReadAnalysis.Name, CType(Me.Width, Int16), CType(Me.Height, Int16), CType(rbReadAnalysis.Font.SizeInPoints, Decimal)), Single))

        '== Button Upgrade ==
        rbUpgrade.Top = CType(pr_resizeGraphic.GetTop(rbUpgrade.Name, Me.Height, rbUpgrade.Top), Int32)
        rbUpgrade.Left = CType(pr_resizeGraphic.GetLeft(rbUpgrade.Name, Me.Width, rbUpgrade.Left), Int32)
        rbUpgrade.Height = CType(pr_resizeGraphic.GetHeight(rbUpgrade.Name, Me.Height, rbUpgrade.Height), Int32)
        rbUpgrade.Width = CType(pr_resizeGraphic.GetWidth(rbUpgrade.Name, Me.Width, rbUpgrade.Width), Int32)

        pr_resizeGraphic.SetFontSize(rbUpgrade, CType(pr_resizeGraphic.GetFontSize(rbUpgrade.Name, CType(Me.Width, Int16), CType(Me.Height, Int16), CType(rbUpgrade.Font.SizeInPoints, Decimal)), Single))

        '== Button Report Select ==
        rbReportSelect.Top = CType(pr_resizeGraphic.GetTop(rbReportSelect.Name, Me.Height, rbReportSelect.Top), Int32)
        rbReportSelect.Left = CType(pr_resizeGraphic.GetLeft(rbReportSelect.Name, Me.Width, rbReportSelect.Left), Int32)
        rbReportSelect.Height = CType(pr_resizeGraphic.GetHeight(rbReportSelect.Name, Me.Height, rbReportSelect.Height), Int32)
        rbReportSelect.Width = CType(pr_resizeGraphic.GetWidth(rbReportSelect.Name, Me.Width, rbReportSelect.Width), Int32)

        '== Button Password ==
        rbPasswd.Top = CType(pr_resizeGraphic.GetTop(rbPasswd.Name, Me.Height, rbPasswd.Top), Int32)
        ' rbPasswd here and rbPasswdC further down are separate controls with separate Name keys,
        ' so the helper looks each one up on its own.
        rbPasswd.Left = CType(pr_resizeGraphic.GetLeft(rbPasswd.Name, Me.Width, rbPasswd.Left), Int32)
        rbPasswd.Height = CType(pr_resizeGraphic.GetHeight(rbPasswd.Name, Me.Height, rbPasswd.Height), Int32)
        rbPasswd.Width = CType(pr_resizeGraphic.GetWidth(rbPasswd.Name, Me.Width, rbPasswd.Width), Int32)

        '== Button Change Report Parameters ==
        rbChangeRepPar.Top = CType(pr_resizeGraphic.GetTop(rbChangeRepPar.Name, Me.Height, rbChangeRepPar.Top), Int32)
        rbChangeRepPar.Left = CType(pr_resizeGraphic.GetLeft(rbChangeRepPar.Name, Me.Width, rbChangeRepPar.Left), Int32)
        rbChangeRepPar.Height = CType(pr_resizeGraphic.GetHeight(rbChangeRepPar.Name, Me.Height, rbChangeRepPar.Height), Int32)
        rbChangeRepPar.Width = CType(pr_resizeGraphic.GetWidth(rbChangeRepPar.Name, Me.Width, rbChangeRepPar.Width), Int32)

        '-- rpSettings Panel --'
        rpSettings.Top = CType(pr_resizeGraphic.GetTop(rpSettings.Name, Me.Height, rpSettings.Top), Int32)
        ' rpSettings is a different control from rbSettingsPanel near the top. Each has its own
        ' Name key and its own block, and this block runs long after that one.
        rpSettings.Left = CType(pr_resizeGraphic.GetLeft(rpSettings.Name, Me.Width, rpSettings.Left), Int32)
        rpSettings.Height = CType(pr_resizeGraphic.GetHeight(rpSettings.Name, Me.Height, rpSettings.Height), Int32)
        rpSettings.Width = CType(pr_resizeGraphic.GetWidth(rpSettings.Name, Me.Width, rpSettings.Width), Int32)

        pr_resizeGraphic.SetFontSize(rpSettings, CType(pr_resizeGraphic.GetFontSize(rpSettings.Name, CType(Me.Width, Int16), CType(Me.Height, Int16), CType(rpSettings.Font.SizeInPoints, Decimal)), Single))

        '-- lvConfiguration ListView --'
        lvConfiguration.Top = CType(pr_resizeGraphic.GetTop(lvConfiguration.Name, Me.Height, lvConfiguration.Top), Int32)
        ' As with the parameter lists, lvConfiguration's columns keep their widths; only the
        ' list's frame and font follow the window.
        lvConfiguration.Left = CType(pr_resizeGraphic.GetLeft(lvConfiguration.Name, Me.Width, lvConfiguration.Left), Int32)
        lvConfiguration.Height = CType(pr_resizeGraphic.GetHeight(lvConfiguration.Name, Me.Height, lvConfiguration.Height), Int32)
        lvConfiguration.Width = CType(pr_resizeGraphic.GetWidth(lvConfiguration.Name, Me.Width, lvConfiguration.Width), Int32)

        pr_resizeGraphic.SetFontSize(lvConfiguration, CType(pr_resizeGraphic.GetFontSize(lvConfiguration.Name, CType(Me.Width, Int16), CType(Me.Height, Int16), CType(lvConfiguration.Font.SizeInPoints, Decimal)), Single))

        '== rlConfiguration Label ==
        rlConfiguration.Top = CType(pr_resizeGraphic.GetTop(rlConfiguration.Name, Me.Height, rlConfiguration.Top), Int32)
        rlConfiguration.Left = CType(pr_resizeGraphic.GetLeft(rlConfiguration.Name, Me.Width, rlConfiguration.Left), Int32)
        rlConfiguration.Height = CType(pr_resizeGraphic.GetHeight(rlConfiguration.Name, Me.Height, rlConfiguration.Height), Int32)
        rlConfiguration.Width = CType(pr_resizeGraphic.GetWidth(rlConfiguration.Name, Me.Width, rlConfiguration.Width), Int32)

        pr_resizeGraphic.SetFontSize(rlConfiguration, CType(pr_resizeGraphic.GetFontSize(rlConfiguration.Name, CType(Me.Width, Int16), CType(Me.Height, Int16), CType(rlConfiguration.Font.SizeInPoints, Decimal)), Single))

        '== Combo Dispenser Configuration ==
        rcbDispenser.Top = CType(pr_resizeGraphic.GetTop(rcbDispenser.Name, Me.Height, rcbDispenser.Top), Int32)
        rcbDispenser.Left = CType(pr_resizeGraphic.GetLeft(rcbDispenser.Name, Me.Width, rcbDispenser.Left), Int32)
        rcbDispenser.Height = CType(pr_resizeGraphic.GetHeight(rcbDispenser.Name, Me.Height, rcbDispenser.Height), Int32)
        rcbDispenser.Width = CType(pr_resizeGraphic.GetWidth(rcbDispenser.Name, Me.Width, rcbDispenser.Width), Int32)

        pr_resizeGraphic.SetFontSize(rcbDispenser, CType(pr_resizeGraphic.GetFontSize(rcbDispenser.Name, CType(Me.Width, Int16), CType(Me.Height, Int16), CType(rcbDispenser.Font.SizeInPoints, Decimal)), Single))

        '== Combo Dosatore2 Configuration ==
        rcbDosatore2.Top = CType(pr_resizeGraphic.GetTop(rcbDosatore2.Name, Me.Height, rcbDosatore2.Top), Int32)
        rcbDosatore2.Left = CType(pr_resizeGraphic.GetLeft(rcbDosatore2.Name, Me.Width, rcbDosatore2.Left), Int32)
        rcbDosatore2.Height = CType(pr_resizeGraphic.GetHeight(rcbDosatore2.Name, Me.Height, rcbDosatore2.Height), Int32)
        rcbDosatore2.Width = CType(pr_resizeGraphic.GetWidth(rcbDosatore2.Name, Me.Width, rcbDosatore2.Width), Int32)

        pr_resizeGraphic.SetFontSize(rcbDosatore2, CType(pr_resizeGraphic.GetFontSize(rcbDosatore2.Name, CType(Me.Width, Int16), CType(Me.Height, Int16), CType(rcbDosatore2.Font.SizeInPoints, Decimal)), Single))

        '== Button Temperature Calibration ==
        rbTemperatureCalibration.Top = CType(pr_resizeGraphic.GetTop(rbTemperatureCalibration.Name, Me.Height, rbTemperatureCalibration.Top), Int32)
        ' From rbTemperatureCalibration to rbDefault, every control handled also gets a font line.
        ' rbPasswdC at the end of this group gets bounds only.
        rbTemperatureCalibration.Left = CType(pr_resizeGraphic.GetLeft(rbTemperatureCalibration.Name, Me.Width, rbTemperatureCalibration.Left), Int32)
        rbTemperatureCalibration.Height = CType(pr_resizeGraphic.GetHeight(rbTemperatureCalibration.Name, Me.Height, rbTemperatureCalibration.Height), Int32)
        rbTemperatureCalibration.Width = CType(pr_resizeGraphic.GetWidth(rbTemperatureCalibration.Name, Me.Width, rbTemperatureCalibration.Width), Int32)

        pr_resizeGraphic.SetFontSize(rbTemperatureCalibration, CType(pr_resizeGraphic.GetFontSize(rbTemperatureCalibration.Name, CType(Me.Width, Int16), CType(Me.Height, Int16), CType(rbTemperatureCalibration.Font.SizeInPoints, Decimal)), Single))

        '== Button Counter Reset ==
        rbCounterReset.Top = CType(pr_resizeGraphic.GetTop(rbCounterReset.Name, Me.Height, rbCounterReset.Top), Int32)
        rbCounterReset.Left = CType(pr_resizeGraphic.GetLeft(rbCounterReset.Name, Me.Width, rbCounterReset.Left), Int32)
        rbCounterReset.Height = CType(pr_resizeGraphic.GetHeight(rbCounterReset.Name, Me.Height, rbCounterReset.Height), Int32)
        rbCounterReset.Width = CType(pr_resizeGraphic.GetWidth(rbCounterReset.Name, Me.Width, rbCounterReset.Width), Int32)

        pr_resizeGraphic.SetFontSize(rbCounterReset, CType(pr_resizeGraphic.GetFontSize(rbCounterReset.Name, CType(Me.Width, Int16), CType(Me.Height, Int16), CType(rbCounterReset.Font.SizeInPoints, Decimal)), Single))

        '-- labAbilitazioni Label --'
        labAbilitazioni.Top = CType(pr_resizeGraphic.GetTop(labAbilitazioni.Name, Me.Height, labAbilitazioni.Top), Int32)
        labAbilitazioni.Left = CType(pr_resizeGraphic.GetLeft(labAbilitazioni.Name, Me.Width, labAbilitazioni.Left), Int32)
        labAbilitazioni.Height = CType(pr_resizeGraphic.GetHeight(labAbilitazioni.Name, Me.Height, labAbilitazioni.Height), Int32)
        labAbilitazioni.Width = CType(pr_resizeGraphic.GetWidth(labAbilitazioni.Name, Me.Width, labAbilitazioni.Width), Int32)

        pr_resizeGraphic.SetFontSize(labAbilitazioni, CType(pr_resizeGraphic.GetFontSize(labAbilitazioni.Name, CType(Me.Width, Int16), CType(Me.Height, Int16), CType(labAbilitazioni.Font.SizeInPoints, Decimal)), Single))

        '== Button Temperature Certification ==
        rbTemperatureCertification.Top = CType(pr_resizeGraphic.GetTop(rbTemperatureCertification.Name, Me.Height, rbTemperatureCertification.Top), Int32)
        rbTemperatureCertification.Left = CType(pr_resizeGraphic.GetLeft(rbTemperatureCertification.Name, Me.Width, rbTemperatureCertification.Left), Int32)
        rbTemperatureCertification.Height = CType(pr_resizeGraphic.GetHeight(rbTemperatureCertification.Name, Me.Height, rbTemperatureCertification.Height), Int32)
        rbTemperatureCertification.Width = CType(pr_resizeGraphic.GetWidth(rbTemperatureCertification.Name, Me.Width, rbTemperatureCertification.Width), Int32)

        pr_resizeGraphic.SetFontSize(rbTemperatureCertification, CType(pr_resizeGraphic.GetFontSize(rbTemperatureCertification.Name, CType(Me.Width, Int16), CType(Me.Height, Int16), CType(rbTemperatureCertification.Font.SizeInPoints, Decimal)), Single))

        '== Button Import Temperature Certificate ==
        rbImportTempCertification.Top = CType(pr_resizeGraphic.GetTop(rbImportTempCertification.Name, Me.Height, rbImportTempCertification.Top), Int32)
        rbImportTempCertification.Left = CType(pr_resizeGraphic.GetLeft(rbImportTempCertification.Name, Me.Width, rbImportTempCertification.Left), Int32)
        rbImportTempCertification.Height = CType(pr_resizeGraphic.GetHeight(rbImportTempCertification.Name, Me.Height, rbImportTempCertification.Height), Int32)
        rbImportTempCertification.Width = CType(pr_resizeGraphic.GetWidth(rbImportTempCertification.Name, Me.Width, rbImportTempCertification.Width), Int32)

        pr_resizeGraphic.SetFontSize(rbImportTempCertification, CType(pr_resizeGraphic.GetFontSize(rbImportTempCertification.Name, CType(Me.Width, Int16), CType(Me.Height, Int16), CType(rbImportTempCertification.Font.SizeInPoints, Decimal)), Single))

        '== Button Check Service ==
        rbCheckService.Top = CType(pr_resizeGraphic.GetTop(rbCheckService.Name, Me.Height, rbCheckService.Top), Int32)
        rbCheckService.Left = CType(pr_resizeGraphic.GetLeft(rbCheckService.Name, Me.Width, rbCheckService.Left), Int32)
        rbCheckService.Height = CType(pr_resizeGraphic.GetHeight(rbCheckService.Name, Me.Height, rbCheckService.Height), Int32)
        rbCheckService.Width = CType(pr_resizeGraphic.GetWidth(rbCheckService.Name, Me.Width, rbCheckService.Width), Int32)

        pr_resizeGraphic.SetFontSize(rbCheckService, CType(pr_resizeGraphic.GetFontSize(rbCheckService.Name, CType(Me.Width, Int16), CType(Me.Height, Int16), CType(rbCheckService.Font.SizeInPoints, Decimal)), Single))

        '== Button Update Temperature Certificate ==
        rbUpdateTempCertificate.Top = CType(pr_resizeGraphic.GetTop(rbUpdateTempCertificate.Name, Me.Height, rbUpdateTempCertificate.Top), Int32)
        rbUpdateTempCertificate.Left = CType(pr_resizeGraphic.GetLeft(rbUpdateTempCertificate.Name, Me.Width, rbUpdateTempCertificate.Left), Int32)
        rbUpdateTempCertificate.Height = CType(pr_resizeGraphic.GetHeight(rbUpdateTempCertificate.Name, Me.Height, rbUpdateTempCertificate.Height), Int32)
        rbUpdateTempCertificate.Width = CType(pr_resizeGraphic.GetWidth(rbUpdateTempCertificate.Name, Me.Width, rbUpdateTempCertificate.Width), Int32)

        pr_resizeGraphic.SetFontSize(rbUpdateTempCertificate, CType(pr_resizeGraphic.GetFontSize(rbUpdateTempCertificate.Name, CType(Me.Width, Int16), CType(Me.Height, Int16), CType(rbUpdateTempCertificate.Font.SizeInPoints, Decimal)), Single))

        '== Button Default ==
        rbDefault.Top = CType(pr_resizeGraphic.GetTop(rbDefault.Name, Me.Height, rbDefault.Top), Int32)
        rbDefault.Left = CType(pr_resizeGraphic.GetLeft(rbDefault.Name, Me.Width, rbDefault.Left), Int32)
        rbDefault.Height = CType(pr_resizeGraphic.GetHeight(rbDefault.Name, Me.Height, rbDefault.Height), Int32)
        rbDefault.Width = CType(pr_resizeGraphic.GetWidth(rbDefault.Name, Me.Width, rbDefault.Width), Int32)

        pr_resizeGraphic.SetFontSize(rbDefault, CType(pr_resizeGraphic.GetFontSize(rbDefault.Name, CType(Me.Width, Int16), CType(Me.Height, Int16), CType(rbDefault.Font.SizeInPoints, Decimal)), Single))

        '== Button Password (Settings) ==
        rbPasswdC.Top = CType(pr_resizeGraphic.GetTop(rbPasswdC.Name, Me.Height, rbPasswdC.Top), Int32)
        ' rbPasswdC is the last control whose Top and Left are written. Every block after it
        ' writes only Height and Width.
        rbPasswdC.Left = CType(pr_resizeGraphic.GetLeft(rbPasswdC.Name, Me.Width, rbPasswdC.Left), Int32)
        rbPasswdC.Height = CType(pr_resizeGraphic.GetHeight(rbPasswdC.Name, Me.Height, rbPasswdC.Height), Int32)
        rbPasswdC.Width = CType(pr_resizeGraphic.GetWidth(rbPasswdC.Name, Me.Width, rbPasswdC.Width), Int32)

        '== DAQ Message Box Components ==
        '== DAQ Alert Clean ==
        daqAlertClean.Height = CType(pr_resizeGraphic.GetHeight(daqAlertClean.Name, Me.Height, daqAlertClean.Height), Int32)
        ' For these boxes only Height and Width are scaled, Height against Me.Height and Width
        ' against Me.Width. Top, Left and Font are not touched in this method, so their position
        ' and text size stay as they were.
        daqAlertClean.Width = CType(pr_resizeGraphic.GetWidth(daqAlertClean.Name, Me.Width, daqAlertClean.Width), Int32)

        '== DAQ Alert Continue Analysis ==
        daqAlertContinueAnalysis.Height = CType(pr_resizeGraphic.GetHeight(daqAlertContinueAnalysis.Name, Me.Height, daqAlertContinueAnalysis.Height), Int32)
        ' The alert boxes are sized whether they are showing or not, so one opened later already
        ' has the size for the current window.
        daqAlertContinueAnalysis.Width = CType(pr_resizeGraphic.GetWidth(daqAlertContinueAnalysis.Name, Me.Width, daqAlertContinueAnalysis.Width), Int32)

        '== DAQ Correction Factor ==
        daqAlertCorrectionFactor.Height = CType(pr_resizeGraphic.GetHeight(daqAlertCorrectionFactor.Name, Me.Height, daqAlertCorrectionFactor.Height), Int32)
        ' With Left kept, a box the helper makes wider grows only to the right, and a taller one
        ' only downward. A 200-wide box at Left 100, centred on 200, that becomes 300 wide is
        ' centred on 250.
        daqAlertCorrectionFactor.Width = CType(pr_resizeGraphic.GetWidth(daqAlertCorrectionFactor.Name, Me.Width, daqAlertCorrectionFactor.Width), Int32)

        '== End Analysis ==
        daqAlertEndAnalysis.Height = CType(pr_resizeGraphic.GetHeight(daqAlertEndAnalysis.Name, Me.Height, daqAlertEndAnalysis.Height), Int32)
        daqAlertEndAnalysis.Width = CType(pr_resizeGraphic.GetWidth(daqAlertEndAnalysis.Name, Me.Width, daqAlertEndAnalysis.Width), Int32)

        '== Alert Message ==
        daqAlertMessage.Height = CType(pr_resizeGraphic.GetHeight(daqAlertMessage.Name, Me.Height, daqAlertMessage.Height), Int32)
        ' daqAlertMessage and daqErrorMessage are sized but get no Font line. Their text keeps its
        ' size while the box changes, unless they inherit from a container whose font changed
        ' above.
        daqAlertMessage.Width = CType(pr_resizeGraphic.GetWidth(daqAlertMessage.Name, Me.Width, daqAlertMessage.Width), Int32)

        '== Error Message ==
        daqErrorMessage.Height = CType(pr_resizeGraphic.GetHeight(daqErrorMessage.Name, Me.Height, daqErrorMessage.Height), Int32)
        daqErrorMessage.Width = CType(pr_resizeGraphic.GetWidth(daqErrorMessage.Name, Me.Width, daqErrorMessage.Width), Int32)

        '== PopUp Export Droplets ==
        daqPopUpExport.Height = CType(pr_resizeGraphic.GetHeight(daqPopUpExport.Name, Me.Height, daqPopUpExport.Height), Int32)
        daqPopUpExport.Width = CType(pr_resizeGraphic.GetWidth(daqPopUpExport.Name, Me.Width, daqPopUpExport.Width), Int32)

        '== PopUp Probe Calibration ==
        daqPopUpProbeCalibration.Height = CType(pr_resizeGraphic.GetHeight(daqPopUpProbeCalibration.Name, Me.Height, daqPopUpProbeCalibration.Height), Int32)
        ' Each pop-up pair uses the same Height-then-Width order as the blocks above. A resize
        ' handler on a pop-up therefore also sees the new Height with the old Width for one step.
        daqPopUpProbeCalibration.Width = CType(pr_resizeGraphic.GetWidth(daqPopUpProbeCalibration.Name, Me.Width, daqPopUpProbeCalibration.Width), Int32)

        '== PopUp Select Project ==
        daqPopUpSelectProject.Height = CType(pr_resizeGraphic.GetHeight(daqPopUpSelectProject.Name, Me.Height, daqPopUpSelectProject.Height), Int32)
        daqPopUpSelectProject.Width = CType(pr_resizeGraphic.GetWidth(daqPopUpSelectProject.Name, Me.Width, daqPopUpSelectProject.Width), Int32)

        '== PopUp Temperature Calibration ==
        daqPopUpTemperatureCalibration.Height = CType(pr_resizeGraphic.GetHeight(daqPopUpTemperatureCalibration.Name, Me.Height, daqPopUpTemperatureCalibration.Height), Int32)
        daqPopUpTemperatureCalibration.Width = CType(pr_resizeGraphic.GetWidth(daqPopUpTemperatureCalibration.Name, Me.Width, daqPopUpTemperatureCalibration.Width), Int32)

        '== Set Graphic ==
        daqPopUpSetGraphic.Height = CType(pr_resizeGraphic.GetHeight(daqPopUpSetGraphic.Name, Me.Height, daqPopUpSetGraphic.Height), Int32)
        ' daqPopUpSetGraphic is sized separately from rbGraphicSet further up. The two have
        ' different Name keys, and no value passes between their calls.
        daqPopUpSetGraphic.Width = CType(pr_resizeGraphic.GetWidth(daqPopUpSetGraphic.Name, Me.Width, daqPopUpSetGraphic.Width), Int32)

        '== Add Note ==
        daqPopUpSetNote.Height = CType(pr_resizeGraphic.GetHeight(daqPopUpSetNote.Name, Me.Height, daqPopUpSetNote.Height), Int32)
        daqPopUpSetNote.Width = CType(pr_resizeGraphic.GetWidth(daqPopUpSetNote.Name, Me.Width, daqPopUpSetNote.Width), Int32)

        '== PopUp Start Analysis ==
        daqPopUpStartAnalysis.Height = CType(pr_resizeGraphic.GetHeight(daqPopUpStartAnalysis.Name, Me.Height, daqPopUpStartAnalysis.Height), Int32)
        daqPopUpStartAnalysis.Width = CType(pr_resizeGraphic.GetWidth(daqPopUpStartAnalysis.Name, Me.Width, daqPopUpStartAnalysis.Width), Int32)

        '== PopUp Password ==
        daqPopUpPassword.Height = CType(pr_resizeGraphic.GetHeight(daqPopUpPassword.Name, Me.Height, daqPopUpPassword.Height), Int32)
        ' Like the other pop-ups, daqPopUpPassword keeps its Top and Left. In a window the user
        ' has made smaller, it can extend past the form's client area if the helper does not
        ' shrink it.
        daqPopUpPassword.Width = CType(pr_resizeGraphic.GetWidth(daqPopUpPassword.Name, Me.Width, daqPopUpPassword.Width), Int32)

        '== PopUp Value Box ==
        daqPopUpValue.Height = CType(pr_resizeGraphic.GetHeight(daqPopUpValue.Name, Me.Height, daqPopUpValue.Height), Int32)
        ' Nothing runs after this line: the method ends without calling Refresh, Invalidate or
        ' PerformLayout itself. Repainting follows WinForms' own handling of the property changes
        ' above.
        daqPopUpValue.Width = CType(pr_resizeGraphic.GetWidth(daqPopUpValue.Name, Me.Width, daqPopUpValue.Width), Int32)

    End Sub
#End Region

End Class
