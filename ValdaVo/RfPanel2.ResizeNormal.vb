Imports daBaseServiceObjects
Imports teltaVan
Imports daTemp70Interfaces
Imports daCommunications
Imports daDeviceControls
Imports daCheckStabMonitorInterfaces
Imports daCheckStabMonitorClient
Imports System.ServiceModel
Imports daGraphicControls
Imports daDAQGraphics
Imports System.ServiceModel.Description
Imports daTemp70Client
Imports daDAQSubReports
Imports Telerik.Reporting
Imports Telerik.ReportViewer
Imports Telerik.ReportViewer.WinForms
Imports Telerik.Reporting.Processing
Imports Telerik.Reporting.Events

Partial Public Class RfPanel2
    Inherits Telerik.WinControls.UI.RadForm

    ''' <summary>
    ''' Lays out every control on the form from the form's current outer size. Each control's rules
    ''' are looked up in pr_resize by a string key, which is normally the control's Name. Top and
    ''' Height are computed from Me.Height, and Left and Width from Me.Width. Fonts get both
    ''' dimensions. Me.Height and Me.Width are the outer bounds of the window, so the title bar and
    ''' borders are included, not just the ClientSize area. Any rule table built for pr_resize has
    ''' to be measured against the same outer size.
    ''' </summary>
    Private Sub prs_resizeNormal()
        ' The control's current value is passed as the third argument on every call, so each
        ' result can depend on where the control already sits. Top and Left are applied in the
        ' coordinate space of the control's parent container, not of the form, even though they
        ' come from the form's size. Renaming a control in the designer changes the key passed
        ' here.
        rpPanels.Top = pr_resize.GetTop(rpPanels.Name, Me.Height, rpPanels.Top)
        ' GetLeft is handed Me.Width, just as GetTop was handed Me.Height. In this method,
        ' horizontal values come only from the window width and vertical values only from the
        ' window height. A rule entry written for the wrong axis shows up as a control that moves
        ' when the window is stretched in the other direction.
        rpPanels.Left = pr_resize.GetLeft(rpPanels.Name, Me.Width, rpPanels.Left)
        ' Writing Top just before this leaves rpPanels.Height as it was. Unless a move handler
        ' alters it, the current height passed here is still the value from before the method ran,
        ' so the four lookups for one control do not feed into each other.
        rpPanels.Height = pr_resize.GetHeight(rpPanels.Name, Me.Height, rpPanels.Height)
        ' Height and Width are written as two separate size changes. If rpPanels holds children
        ' anchored to its right or bottom edge, the layout engine moves or stretches them after
        ' each change. A child laid out later in this method then has that adjusted value passed
        ' in as its current Top, Left, Height or Width.
        rpPanels.Width = pr_resize.GetWidth(rpPanels.Name, Me.Width, rpPanels.Width)
        ' Each property is assigned on its own, so a control is moved and resized in up to four
        ' separate steps. Move and size handlers on it can see a mix of old and new bounds between
        ' these assignments.
        rlDeviceColor.Top = pr_resize.GetTop(rlDeviceColor.Name, Me.Height, rlDeviceColor.Top)
        ' rlDeviceColor gets a position and size but no font lookup. Whatever it shows is drawn at
        ' the font size it already has, however large the window becomes.
        rlDeviceColor.Left = pr_resize.GetLeft(rlDeviceColor.Name, Me.Width, rlDeviceColor.Left)
        rlDeviceColor.Height = pr_resize.GetHeight(rlDeviceColor.Name, Me.Height, rlDeviceColor.Height)
        ' Top, Left, Height and Width are Integer properties. If a lookup returned a fractional
        ' number with Option Strict off, Visual Basic would round it with halves going to the even
        ' neighbour: 20.5 becomes 20 and 21.5 becomes 22. A value meant to be centred could then
        ' shift by a pixel from one window size to the next.
        rlDeviceColor.Width = pr_resize.GetWidth(rlDeviceColor.Name, Me.Width, rlDeviceColor.Width)
        ' The four panel buttons are sized like the other controls, but their fonts are left as
        ' they are.
        rbControlPanel.Top = pr_resize.GetTop(rbControlPanel.Name, Me.Height, rbControlPanel.Top)
        ' Me.Height and Me.Width are read again for every lookup instead of being held in locals,
        ' so each rule sees the form's size at the moment of its own call. Nothing in this method
        ' sets the form's own size. No SuspendLayout call wraps these assignments, so each one can
        ' run layout at once.
        rbControlPanel.Left = pr_resize.GetLeft(rbControlPanel.Name, Me.Width, rbControlPanel.Left)
        rbControlPanel.Height = pr_resize.GetHeight(rbControlPanel.Name, Me.Height, rbControlPanel.Height)
        rbControlPanel.Width = pr_resize.GetWidth(rbControlPanel.Name, Me.Width, rbControlPanel.Width)
        ' rbGraphicPanel is handled exactly like rbControlPanel. The keys come from Name at run
        ' time, so a button created or renamed in code needs entries under that Name for its four
        ' lookups to find any rules.
        rbGraphicPanel.Top = pr_resize.GetTop(rbGraphicPanel.Name, Me.Height, rbGraphicPanel.Top)
        rbGraphicPanel.Left = pr_resize.GetLeft(rbGraphicPanel.Name, Me.Width, rbGraphicPanel.Left)
        rbGraphicPanel.Height = pr_resize.GetHeight(rbGraphicPanel.Name, Me.Height, rbGraphicPanel.Height)
        rbGraphicPanel.Width = pr_resize.GetWidth(rbGraphicPanel.Name, Me.Width, rbGraphicPanel.Width)
        ' As for every control here, the value passed as current is whatever rbParametersPanel
        ' holds at this instant. After the first resize, that is the result of the previous call
        ' to this method rather than the designer value.
        rbParametersPanel.Top = pr_resize.GetTop(rbParametersPanel.Name, Me.Height, rbParametersPanel.Top)
        rbParametersPanel.Left = pr_resize.GetLeft(rbParametersPanel.Name, Me.Width, rbParametersPanel.Left)
        rbParametersPanel.Height = pr_resize.GetHeight(rbParametersPanel.Name, Me.Height, rbParametersPanel.Height)
        rbParametersPanel.Width = pr_resize.GetWidth(rbParametersPanel.Name, Me.Width, rbParametersPanel.Width)
        ' rbSettingsPanel is the last of the four panel buttons. No code here relates their
        ' positions to each other, so whether they stay in a row or evenly spaced depends entirely
        ' on their four sets of rules agreeing at every window size.
        rbSettingsPanel.Top = pr_resize.GetTop(rbSettingsPanel.Name, Me.Height, rbSettingsPanel.Top)
        rbSettingsPanel.Left = pr_resize.GetLeft(rbSettingsPanel.Name, Me.Width, rbSettingsPanel.Left)
        rbSettingsPanel.Height = pr_resize.GetHeight(rbSettingsPanel.Name, Me.Height, rbSettingsPanel.Height)
        rbSettingsPanel.Width = pr_resize.GetWidth(rbSettingsPanel.Name, Me.Width, rbSettingsPanel.Width)
        ' rbStandBy, rbDefrost and rbOFF get position and size only. Their text keeps its current
        ' font size at any window size.
        rbStandBy.Top = pr_resize.GetTop(rbStandBy.Name, Me.Height, rbStandBy.Top)
        ' The bounds returned for rbStandBy are applied exactly as they come back. A result beyond
        ' the parent's client area puts the button partly or wholly out of view.
        rbStandBy.Left = pr_resize.GetLeft(rbStandBy.Name, Me.Width, rbStandBy.Left)
        rbStandBy.Height = pr_resize.GetHeight(rbStandBy.Name, Me.Height, rbStandBy.Height)
        rbStandBy.Width = pr_resize.GetWidth(rbStandBy.Name, Me.Width, rbStandBy.Width)
        ' rbDefrost has its own keys. Two buttons meant to share a row need rules that give the
        ' same Top at every height, since nothing here copies one button's Top to the other.
        rbDefrost.Top = pr_resize.GetTop(rbDefrost.Name, Me.Height, rbDefrost.Top)
        rbDefrost.Left = pr_resize.GetLeft(rbDefrost.Name, Me.Width, rbDefrost.Left)
        rbDefrost.Height = pr_resize.GetHeight(rbDefrost.Name, Me.Height, rbDefrost.Height)
        rbDefrost.Width = pr_resize.GetWidth(rbDefrost.Name, Me.Width, rbDefrost.Width)
        ' rbOFF is the last of the three buttons laid out without a font lookup.
        rbOFF.Top = pr_resize.GetTop(rbOFF.Name, Me.Height, rbOFF.Top)
        rbOFF.Left = pr_resize.GetLeft(rbOFF.Name, Me.Width, rbOFF.Left)
        rbOFF.Height = pr_resize.GetHeight(rbOFF.Name, Me.Height, rbOFF.Height)
        rbOFF.Width = pr_resize.GetWidth(rbOFF.Name, Me.Width, rbOFF.Width)

        ' Unlike the three buttons above, rbStartStopClean also has its font rescaled. Its font
        ' rule therefore has to exist under its Name alongside the four bounds rules.
        rbStartStopClean.Top = pr_resize.GetTop(rbStartStopClean.Name, Me.Height, rbStartStopClean.Top)
        ' rbStartStopClean gets its bounds before its font. If the button sizes itself to its
        ' text, the font change can alter the Height and Width just assigned, so its final size
        ' may differ from what the bounds rules returned.
        rbStartStopClean.Left = pr_resize.GetLeft(rbStartStopClean.Name, Me.Width, rbStartStopClean.Left)
        rbStartStopClean.Height = pr_resize.GetHeight(rbStartStopClean.Name, Me.Height, rbStartStopClean.Height)
        ' The font lookup that follows reads the current size in points. At 96 dots per inch, one
        ' point is 96/72 of a pixel, so a 9-point caption has a text height of 12 pixels, and a
        ' rule returning 13.5 points gives 18 pixels.
        rbStartStopClean.Width = pr_resize.GetWidth(rbStartStopClean.Name, Me.Width, rbStartStopClean.Width)
        ' The new Font keeps the old family and style and only takes a new size. SizeInPoints is
        ' read and the Font(FontFamily, Single, FontStyle) constructor takes its size in points,
        ' so the units match. That holds even if the current font was created in another unit. The
        ' size passed in must be a positive finite number. Otherwise the Font constructor throws
        ' ArgumentException, and none of the controls after this one are laid out.
        pr_resize.SetFontSize(rbStartStopClean, pr_resize.GetFontSize(rbStartStopClean.Name, Me.Width, Me.Height, rbStartStopClean.Font.SizeInPoints))

        ' In Windows Forms, a container's Font is passed on to children that have no Font of their
        ' own. If any of the labels below sit inside rpSample without their own font, reading
        ' their SizeInPoints later in this method returns the size just set here. Their own rule
        ' is then applied on top of it.
        rpSample.Top = pr_resize.GetTop(rpSample.Name, Me.Height, rpSample.Top)
        ' rpSample's Left is a separate move from its Top. Moving the panel carries its children
        ' with it without changing their own Left and Top. A child anchored only to the panel's
        ' right edge shifts on the Width change below, not on this line.
        rpSample.Left = pr_resize.GetLeft(rpSample.Name, Me.Width, rpSample.Left)
        rpSample.Height = pr_resize.GetHeight(rpSample.Name, Me.Height, rpSample.Height)
        rpSample.Width = pr_resize.GetWidth(rpSample.Name, Me.Width, rpSample.Width)
        ' Every GetFontSize call in this method passes Me.Width first and Me.Height second. A new
        ' call written with the two swapped would still compile and would hand the rule the wrong
        ' dimension.
        pr_resize.SetFontSize(rpSample, pr_resize.GetFontSize(rpSample.Name, Me.Width, Me.Height, rpSample.Font.SizeInPoints))


        ' pbSample, rbScaleUp and rbScaleDown are given bounds only. No font rule is looked up for
        ' them.
        pbSample.Top = pr_resize.GetTop(pbSample.Name, Me.Height, pbSample.Top)
        ' pbSample gets new bounds and no font call. If it shows an image, how the picture fills
        ' the new size depends on the control's own sizing mode, which this method does not
        ' change.
        pbSample.Left = pr_resize.GetLeft(pbSample.Name, Me.Width, pbSample.Left)
        pbSample.Height = pr_resize.GetHeight(pbSample.Name, Me.Height, pbSample.Height)
        pbSample.Width = pr_resize.GetWidth(pbSample.Name, Me.Width, pbSample.Width)

        ' rbScaleUp is placed by its own rules, independently of pbSample. Any alignment between
        ' the scale buttons and the picture exists only in the rule values.
        rbScaleUp.Top = pr_resize.GetTop(rbScaleUp.Name, Me.Height, rbScaleUp.Top)
        rbScaleUp.Left = pr_resize.GetLeft(rbScaleUp.Name, Me.Width, rbScaleUp.Left)
        rbScaleUp.Height = pr_resize.GetHeight(rbScaleUp.Name, Me.Height, rbScaleUp.Height)
        rbScaleUp.Width = pr_resize.GetWidth(rbScaleUp.Name, Me.Width, rbScaleUp.Width)
        ' rbScaleDown, like rbScaleUp, keeps its current font size. Only its position and size
        ' change here.
        rbScaleDown.Top = pr_resize.GetTop(rbScaleDown.Name, Me.Height, rbScaleDown.Top)
        rbScaleDown.Left = pr_resize.GetLeft(rbScaleDown.Name, Me.Width, rbScaleDown.Left)
        rbScaleDown.Height = pr_resize.GetHeight(rbScaleDown.Name, Me.Height, rbScaleDown.Height)
        rbScaleDown.Width = pr_resize.GetWidth(rbScaleDown.Name, Me.Width, rbScaleDown.Width)

        ' The sample value labels and their caption labels (the "L", "L1" and "L2" names) each
        ' have their own key. A value and its caption can therefore be placed and scaled
        ' independently.
        rlSampleConductivity.Top = pr_resize.GetTop(rlSampleConductivity.Name, Me.Height, rlSampleConductivity.Top)
        ' The value label is sized first and given its font second. If the label has AutoSize on,
        ' the font change makes it resize to fit its text, which overrides the Height and Width
        ' just assigned. With AutoSize off, the assigned size stays and larger text can be
        ' clipped.
        rlSampleConductivity.Left = pr_resize.GetLeft(rlSampleConductivity.Name, Me.Width, rlSampleConductivity.Left)
        rlSampleConductivity.Height = pr_resize.GetHeight(rlSampleConductivity.Name, Me.Height, rlSampleConductivity.Height)
        rlSampleConductivity.Width = pr_resize.GetWidth(rlSampleConductivity.Name, Me.Width, rlSampleConductivity.Width)
        pr_resize.SetFontSize(rlSampleConductivity, pr_resize.GetFontSize(rlSampleConductivity.Name, Me.Width, Me.Height, rlSampleConductivity.Font.SizeInPoints))
        ' The caption labels are looked up separately from the value label. A caption and its
        ' value can therefore end up at different font sizes, because nothing here keeps them
        ' equal.
        rlSampleConductivityL.Top = pr_resize.GetTop(rlSampleConductivityL.Name, Me.Height, rlSampleConductivityL.Top)
        rlSampleConductivityL.Left = pr_resize.GetLeft(rlSampleConductivityL.Name, Me.Width, rlSampleConductivityL.Left)
        rlSampleConductivityL.Height = pr_resize.GetHeight(rlSampleConductivityL.Name, Me.Height, rlSampleConductivityL.Height)
        rlSampleConductivityL.Width = pr_resize.GetWidth(rlSampleConductivityL.Name, Me.Width, rlSampleConductivityL.Width)
        pr_resize.SetFontSize(rlSampleConductivityL, pr_resize.GetFontSize(rlSampleConductivityL.Name, Me.Width, Me.Height, rlSampleConductivityL.Font.SizeInPoints))
        ' rlSampleConductivityL1 and L2 are laid out one after the other. Their positions relative
        ' to each other come only from their rules, and no stacking or spacing is computed in this
        ' code.
        rlSampleConductivityL1.Top = pr_resize.GetTop(rlSampleConductivityL1.Name, Me.Height, rlSampleConductivityL1.Top)
        rlSampleConductivityL1.Left = pr_resize.GetLeft(rlSampleConductivityL1.Name, Me.Width, rlSampleConductivityL1.Left)
        rlSampleConductivityL1.Height = pr_resize.GetHeight(rlSampleConductivityL1.Name, Me.Height, rlSampleConductivityL1.Height)
        rlSampleConductivityL1.Width = pr_resize.GetWidth(rlSampleConductivityL1.Name, Me.Width, rlSampleConductivityL1.Width)
        pr_resize.SetFontSize(rlSampleConductivityL1, pr_resize.GetFontSize(rlSampleConductivityL1.Name, Me.Width, Me.Height, rlSampleConductivityL1.Font.SizeInPoints))
        ' None of the lookups in this method read another control's new bounds; each uses only its
        ' own control's current values. The order within a group therefore does not change the
        ' computed positions, only the sequence in which Move and Resize notifications fire.
        rlSampleConductivityL2.Top = pr_resize.GetTop(rlSampleConductivityL2.Name, Me.Height, rlSampleConductivityL2.Top)
        rlSampleConductivityL2.Left = pr_resize.GetLeft(rlSampleConductivityL2.Name, Me.Width, rlSampleConductivityL2.Left)
        rlSampleConductivityL2.Height = pr_resize.GetHeight(rlSampleConductivityL2.Name, Me.Height, rlSampleConductivityL2.Height)
        rlSampleConductivityL2.Width = pr_resize.GetWidth(rlSampleConductivityL2.Name, Me.Width, rlSampleConductivityL2.Width)
        pr_resize.SetFontSize(rlSampleConductivityL2, pr_resize.GetFontSize(rlSampleConductivityL2.Name, Me.Width, Me.Height, rlSampleConductivityL2.Font.SizeInPoints))
        ' rlSampleTemperature and rlSampleTemperatureL form the second value and caption pair.
        ' Unlike the conductivity group, the temperature value has just one caption here.
        rlSampleTemperature.Top = pr_resize.GetTop(rlSampleTemperature.Name, Me.Height, rlSampleTemperature.Top)
        rlSampleTemperature.Left = pr_resize.GetLeft(rlSampleTemperature.Name, Me.Width, rlSampleTemperature.Left)
        rlSampleTemperature.Height = pr_resize.GetHeight(rlSampleTemperature.Name, Me.Height, rlSampleTemperature.Height)
        rlSampleTemperature.Width = pr_resize.GetWidth(rlSampleTemperature.Name, Me.Width, rlSampleTemperature.Width)
        pr_resize.SetFontSize(rlSampleTemperature, pr_resize.GetFontSize(rlSampleTemperature.Name, Me.Width, Me.Height, rlSampleTemperature.Font.SizeInPoints))
        ' The caption's font is looked up after its bounds, as with the value label. The two font
        ' sizes come from separate rules and can differ at any window size.
        rlSampleTemperatureL.Top = pr_resize.GetTop(rlSampleTemperatureL.Name, Me.Height, rlSampleTemperatureL.Top)
        rlSampleTemperatureL.Left = pr_resize.GetLeft(rlSampleTemperatureL.Name, Me.Width, rlSampleTemperatureL.Left)
        rlSampleTemperatureL.Height = pr_resize.GetHeight(rlSampleTemperatureL.Name, Me.Height, rlSampleTemperatureL.Height)
        rlSampleTemperatureL.Width = pr_resize.GetWidth(rlSampleTemperatureL.Name, Me.Width, rlSampleTemperatureL.Width)
        pr_resize.SetFontSize(rlSampleTemperatureL, pr_resize.GetFontSize(rlSampleTemperatureL.Name, Me.Width, Me.Height, rlSampleTemperatureL.Font.SizeInPoints))

        ' The two check boxes below and labAdminUser are handled the same way as the labels:
        ' bounds first, then font.
        rcbISTCDissolution.Top = pr_resize.GetTop(rcbISTCDissolution.Name, Me.Height, rcbISTCDissolution.Top)
        ' This method reads and writes no Checked or Text property. A check box's state is
        ' therefore left exactly as it was by a resize, and only its bounds and font change.
        rcbISTCDissolution.Left = pr_resize.GetLeft(rcbISTCDissolution.Name, Me.Width, rcbISTCDissolution.Left)
        rcbISTCDissolution.Height = pr_resize.GetHeight(rcbISTCDissolution.Name, Me.Height, rcbISTCDissolution.Height)
        rcbISTCDissolution.Width = pr_resize.GetWidth(rcbISTCDissolution.Name, Me.Width, rcbISTCDissolution.Width)
        pr_resize.SetFontSize(rcbISTCDissolution, pr_resize.GetFontSize(rcbISTCDissolution.Name, Me.Width, Me.Height, rcbISTCDissolution.Font.SizeInPoints))

        ' If rcbStabilabSimulation shows its text beside the box, a larger font widens that text.
        ' With AutoSize off, the Width rule has to leave room for it, or the text is cut off.
        rcbStabilabSimulation.Top = pr_resize.GetTop(rcbStabilabSimulation.Name, Me.Height, rcbStabilabSimulation.Top)
        rcbStabilabSimulation.Left = pr_resize.GetLeft(rcbStabilabSimulation.Name, Me.Width, rcbStabilabSimulation.Left)
        rcbStabilabSimulation.Height = pr_resize.GetHeight(rcbStabilabSimulation.Name, Me.Height, rcbStabilabSimulation.Height)
        rcbStabilabSimulation.Width = pr_resize.GetWidth(rcbStabilabSimulation.Name, Me.Width, rcbStabilabSimulation.Width)
        pr_resize.SetFontSize(rcbStabilabSimulation, pr_resize.GetFontSize(rcbStabilabSimulation.Name, Me.Width, Me.Height, rcbStabilabSimulation.Font.SizeInPoints))

        ' labAdminUser goes through the same five lookups whether or not it is visible. Visibility
        ' is not checked before any control in this method is laid out.
        labAdminUser.Top = pr_resize.GetTop(labAdminUser.Name, Me.Height, labAdminUser.Top)
        labAdminUser.Left = pr_resize.GetLeft(labAdminUser.Name, Me.Width, labAdminUser.Left)
        labAdminUser.Height = pr_resize.GetHeight(labAdminUser.Name, Me.Height, labAdminUser.Height)
        labAdminUser.Width = pr_resize.GetWidth(labAdminUser.Name, Me.Width, labAdminUser.Width)
        pr_resize.SetFontSize(labAdminUser, pr_resize.GetFontSize(labAdminUser.Name, Me.Width, Me.Height, labAdminUser.Font.SizeInPoints))

        ' Bath-type devices look up their bath indicator rules under keys prefixed with "BATH".
        ' Other models use the plain Name. The model must match "Bath" or "iBATH" exactly. Under
        ' the default Option Compare Binary, other spellings such as "BATH" or "ibath" fall to the
        ' Else branch. If pr_deviceModel is Nothing, Visual Basic compares it as an empty string,
        ' so it also takes the Else branch without an exception.
        If pr_deviceModel = "Bath" OrElse pr_deviceModel = "iBATH" Then
            ' The key for rpBath here is "BATH" & "rpBath", giving "BATHrpBath". pr_resize must
            ' therefore hold a separate set of rules under each prefixed name, in addition to the
            ' plain-name rules used by the Else branch.
            rpBath.Top = pr_resize.GetTop("BATH" & rpBath.Name, Me.Height, rpBath.Top)
            ' With pr_deviceModel set to "iBATH", the key here is "BATHrpBath", the same key used
            ' for "Bath". Both bath models share one rule set, and nothing in this code gives them
            ' different layouts.
            rpBath.Left = pr_resize.GetLeft("BATH" & rpBath.Name, Me.Width, rpBath.Left)
            rpBath.Height = pr_resize.GetHeight("BATH" & rpBath.Name, Me.Height, rpBath.Height)
            rpBath.Width = pr_resize.GetWidth("BATH" & rpBath.Name, Me.Width, rpBath.Width)
            ' Of the nine controls in this branch, only rpBath, rlBathTemperature and rlBathUdm
            ' get a font lookup. The six pictures get bounds only.
            pr_resize.SetFontSize(rpBath, pr_resize.GetFontSize("BATH" & rpBath.Name, Me.Width, Me.Height, rpBath.Font.SizeInPoints))

            ' Each indicator has an On and an Off picture. Both pictures of a pair are laid out on
            ' every call, whichever one is showing. A picture made visible later already has the
            ' right bounds.
            pbLevelOn.Top = pr_resize.GetTop("BATH" & pbLevelOn.Name, Me.Height, pbLevelOn.Top)
            ' The picture keys carry the same "BATH" prefix. A bath device and any other device
            ' can therefore put the level indicator in different places and at different sizes.
            pbLevelOn.Left = pr_resize.GetLeft("BATH" & pbLevelOn.Name, Me.Width, pbLevelOn.Left)
            pbLevelOn.Height = pr_resize.GetHeight("BATH" & pbLevelOn.Name, Me.Height, pbLevelOn.Height)
            pbLevelOn.Width = pr_resize.GetWidth("BATH" & pbLevelOn.Name, Me.Width, pbLevelOn.Width)

            ' pbLevelOff is placed under its own key, separate from pbLevelOn. For the two
            ' pictures to sit exactly on top of each other, their rules must return equal values
            ' at every size, since neither control's bounds are copied from the other.
            pbLevelOff.Top = pr_resize.GetTop("BATH" & pbLevelOff.Name, Me.Height, pbLevelOff.Top)
            pbLevelOff.Left = pr_resize.GetLeft("BATH" & pbLevelOff.Name, Me.Width, pbLevelOff.Left)
            pbLevelOff.Height = pr_resize.GetHeight("BATH" & pbLevelOff.Name, Me.Height, pbLevelOff.Height)
            pbLevelOff.Width = pr_resize.GetWidth("BATH" & pbLevelOff.Name, Me.Width, pbLevelOff.Width)

            ' pbHeaterOn and pbHeaterOff form the second pair and are laid out the same way under
            ' prefixed keys.
            pbHeaterOn.Top = pr_resize.GetTop("BATH" & pbHeaterOn.Name, Me.Height, pbHeaterOn.Top)
            pbHeaterOn.Left = pr_resize.GetLeft("BATH" & pbHeaterOn.Name, Me.Width, pbHeaterOn.Left)
            pbHeaterOn.Height = pr_resize.GetHeight("BATH" & pbHeaterOn.Name, Me.Height, pbHeaterOn.Height)
            pbHeaterOn.Width = pr_resize.GetWidth("BATH" & pbHeaterOn.Name, Me.Width, pbHeaterOn.Width)

            pbHeaterOff.Top = pr_resize.GetTop("BATH" & pbHeaterOff.Name, Me.Height, pbHeaterOff.Top)
            pbHeaterOff.Left = pr_resize.GetLeft("BATH" & pbHeaterOff.Name, Me.Width, pbHeaterOff.Left)
            pbHeaterOff.Height = pr_resize.GetHeight("BATH" & pbHeaterOff.Name, Me.Height, pbHeaterOff.Height)
            pbHeaterOff.Width = pr_resize.GetWidth("BATH" & pbHeaterOff.Name, Me.Width, pbHeaterOff.Width)

            ' pbCoolerOn and pbCoolerOff complete the three pairs. The six pictures take four
            ' lookups each, twenty-four calls in this branch.
            pbCoolerOn.Top = pr_resize.GetTop("BATH" & pbCoolerOn.Name, Me.Height, pbCoolerOn.Top)
            pbCoolerOn.Left = pr_resize.GetLeft("BATH" & pbCoolerOn.Name, Me.Width, pbCoolerOn.Left)
            pbCoolerOn.Height = pr_resize.GetHeight("BATH" & pbCoolerOn.Name, Me.Height, pbCoolerOn.Height)
            pbCoolerOn.Width = pr_resize.GetWidth("BATH" & pbCoolerOn.Name, Me.Width, pbCoolerOn.Width)

            pbCoolerOff.Top = pr_resize.GetTop("BATH" & pbCoolerOff.Name, Me.Height, pbCoolerOff.Top)
            pbCoolerOff.Left = pr_resize.GetLeft("BATH" & pbCoolerOff.Name, Me.Width, pbCoolerOff.Left)
            pbCoolerOff.Height = pr_resize.GetHeight("BATH" & pbCoolerOff.Name, Me.Height, pbCoolerOff.Height)
            pbCoolerOff.Width = pr_resize.GetWidth("BATH" & pbCoolerOff.Name, Me.Width, pbCoolerOff.Width)


            ' The temperature label and its unit label are sized with fonts here, the same way as
            ' outside the bath branch. Only the key prefix differs.
            rlBathTemperature.Top = pr_resize.GetTop("BATH" & rlBathTemperature.Name, Me.Height, rlBathTemperature.Top)
            ' Because rlBathTemperature uses a prefixed key, its font rule is a different entry
            ' from the one the Else branch uses. The same label can show text at different sizes
            ' depending only on the device model.
            rlBathTemperature.Left = pr_resize.GetLeft("BATH" & rlBathTemperature.Name, Me.Width, rlBathTemperature.Left)
            rlBathTemperature.Height = pr_resize.GetHeight("BATH" & rlBathTemperature.Name, Me.Height, rlBathTemperature.Height)
            rlBathTemperature.Width = pr_resize.GetWidth("BATH" & rlBathTemperature.Name, Me.Width, rlBathTemperature.Width)
            pr_resize.SetFontSize(rlBathTemperature, pr_resize.GetFontSize("BATH" & rlBathTemperature.Name, Me.Width, Me.Height, rlBathTemperature.Font.SizeInPoints))
            ' rlBathUdm is laid out with its own rules after the temperature value. Its position
            ' next to the value comes only from those rule values, so a larger temperature font
            ' does not push the unit label aside.
            rlBathUdm.Top = pr_resize.GetTop("BATH" & rlBathUdm.Name, Me.Height, rlBathUdm.Top)
            rlBathUdm.Left = pr_resize.GetLeft("BATH" & rlBathUdm.Name, Me.Width, rlBathUdm.Left)
            rlBathUdm.Height = pr_resize.GetHeight("BATH" & rlBathUdm.Name, Me.Height, rlBathUdm.Height)
            rlBathUdm.Width = pr_resize.GetWidth("BATH" & rlBathUdm.Name, Me.Width, rlBathUdm.Width)
            pr_resize.SetFontSize(rlBathUdm, pr_resize.GetFontSize("BATH" & rlBathUdm.Name, Me.Width, Me.Height, rlBathUdm.Font.SizeInPoints))
        Else
            ' The same controls as in the bath branch are laid out, in the same order, under their
            ' plain names. Any control added to one branch must also be added to the other, or it
            ' keeps stale bounds for one group of models.
            rpBath.Top = pr_resize.GetTop(rpBath.Name, Me.Height, rpBath.Top)
            ' The branch is chosen again on every call. Changing pr_deviceModel takes effect at
            ' the next resize, and the bounds and font left by the other branch's rules are what
            ' gets passed in as current on that first call.
            rpBath.Left = pr_resize.GetLeft(rpBath.Name, Me.Width, rpBath.Left)
            rpBath.Height = pr_resize.GetHeight(rpBath.Name, Me.Height, rpBath.Height)
            rpBath.Width = pr_resize.GetWidth(rpBath.Name, Me.Width, rpBath.Width)
            ' The plain key "rpBath" and the prefixed key "BATHrpBath" are separate entries. A
            ' rule changed for one layout does not carry over to the other.
            pr_resize.SetFontSize(rpBath, pr_resize.GetFontSize(rpBath.Name, Me.Width, Me.Height, rpBath.Font.SizeInPoints))

            ' The picture pairs start here under plain names, in the same order as in the bath
            ' branch. Comparing the two branches line by line shows any control missing from one
            ' of them.
            pbLevelOn.Top = pr_resize.GetTop(pbLevelOn.Name, Me.Height, pbLevelOn.Top)
            pbLevelOn.Left = pr_resize.GetLeft(pbLevelOn.Name, Me.Width, pbLevelOn.Left)
            pbLevelOn.Height = pr_resize.GetHeight(pbLevelOn.Name, Me.Height, pbLevelOn.Height)
            pbLevelOn.Width = pr_resize.GetWidth(pbLevelOn.Name, Me.Width, pbLevelOn.Width)

            pbLevelOff.Top = pr_resize.GetTop(pbLevelOff.Name, Me.Height, pbLevelOff.Top)
            pbLevelOff.Left = pr_resize.GetLeft(pbLevelOff.Name, Me.Width, pbLevelOff.Left)
            pbLevelOff.Height = pr_resize.GetHeight(pbLevelOff.Name, Me.Height, pbLevelOff.Height)
            pbLevelOff.Width = pr_resize.GetWidth(pbLevelOff.Name, Me.Width, pbLevelOff.Width)

            pbHeaterOn.Top = pr_resize.GetTop(pbHeaterOn.Name, Me.Height, pbHeaterOn.Top)
            pbHeaterOn.Left = pr_resize.GetLeft(pbHeaterOn.Name, Me.Width, pbHeaterOn.Left)
            pbHeaterOn.Height = pr_resize.GetHeight(pbHeaterOn.Name, Me.Height, pbHeaterOn.Height)
            pbHeaterOn.Width = pr_resize.GetWidth(pbHeaterOn.Name, Me.Width, pbHeaterOn.Width)

            pbHeaterOff.Top = pr_resize.GetTop(pbHeaterOff.Name, Me.Height, pbHeaterOff.Top)
            pbHeaterOff.Left = pr_resize.GetLeft(pbHeaterOff.Name, Me.Width, pbHeaterOff.Left)
            pbHeaterOff.Height = pr_resize.GetHeight(pbHeaterOff.Name, Me.Height, pbHeaterOff.Height)
            pbHeaterOff.Width = pr_resize.GetWidth(pbHeaterOff.Name, Me.Width, pbHeaterOff.Width)

            pbCoolerOn.Top = pr_resize.GetTop(pbCoolerOn.Name, Me.Height, pbCoolerOn.Top)
            pbCoolerOn.Left = pr_resize.GetLeft(pbCoolerOn.Name, Me.Width, pbCoolerOn.Left)
            pbCoolerOn.Height = pr_resize.GetHeight(pbCoolerOn.Name, Me.Height, pbCoolerOn.Height)
            pbCoolerOn.Width = pr_resize.GetWidth(pbCoolerOn.Name, Me.Width, pbCoolerOn.Width)

            pbCoolerOff.Top = pr_resize.GetTop(pbCoolerOff.Name, Me.Height, pbCoolerOff.Top)
            pbCoolerOff.Left = pr_resize.GetLeft(pbCoolerOff.Name, Me.Width, pbCoolerOff.Left)
            pbCoolerOff.Height = pr_resize.GetHeight(pbCoolerOff.Name, Me.Height, pbCoolerOff.Height)
            pbCoolerOff.Width = pr_resize.GetWidth(pbCoolerOff.Name, Me.Width, pbCoolerOff.Width)


            ' rlBathTemperature is laid out here under its plain Name, so both its bounds and its
            ' font come from the non-bath rules.
            rlBathTemperature.Top = pr_resize.GetTop(rlBathTemperature.Name, Me.Height, rlBathTemperature.Top)
            rlBathTemperature.Left = pr_resize.GetLeft(rlBathTemperature.Name, Me.Width, rlBathTemperature.Left)
            rlBathTemperature.Height = pr_resize.GetHeight(rlBathTemperature.Name, Me.Height, rlBathTemperature.Height)
            rlBathTemperature.Width = pr_resize.GetWidth(rlBathTemperature.Name, Me.Width, rlBathTemperature.Width)
            pr_resize.SetFontSize(rlBathTemperature, pr_resize.GetFontSize(rlBathTemperature.Name, Me.Width, Me.Height, rlBathTemperature.Font.SizeInPoints))
            ' rlBathUdm closes the Else branch. The same nine controls are laid out on both paths,
            ' so the code after End If finds them laid out whichever path ran.
            rlBathUdm.Top = pr_resize.GetTop(rlBathUdm.Name, Me.Height, rlBathUdm.Top)
            rlBathUdm.Left = pr_resize.GetLeft(rlBathUdm.Name, Me.Width, rlBathUdm.Left)
            rlBathUdm.Height = pr_resize.GetHeight(rlBathUdm.Name, Me.Height, rlBathUdm.Height)
            rlBathUdm.Width = pr_resize.GetWidth(rlBathUdm.Name, Me.Width, rlBathUdm.Width)
            pr_resize.SetFontSize(rlBathUdm, pr_resize.GetFontSize(rlBathUdm.Name, Me.Width, Me.Height, rlBathUdm.Font.SizeInPoints))
        End If

        ' From here on, every device model uses the same keys.
        rpBattery.Top = pr_resize.GetTop(rpBattery.Name, Me.Height, rpBattery.Top)
        ' rpBattery's lookups use its plain Name whatever the device model, so the battery panel
        ' follows one set of rules for all models.
        rpBattery.Left = pr_resize.GetLeft(rpBattery.Name, Me.Width, rpBattery.Left)
        rpBattery.Height = pr_resize.GetHeight(rpBattery.Name, Me.Height, rpBattery.Height)
        rpBattery.Width = pr_resize.GetWidth(rpBattery.Name, Me.Width, rpBattery.Width)
        pr_resize.SetFontSize(rpBattery, pr_resize.GetFontSize(rpBattery.Name, Me.Width, Me.Height, rpBattery.Font.SizeInPoints))

        ' rlBattery has its own font rule, separate from rpBattery's. If the label has its own
        ' font set, the panel's font change does not reach it, and only this rule decides its
        ' size.
        rlBattery.Top = pr_resize.GetTop(rlBattery.Name, Me.Height, rlBattery.Top)
        rlBattery.Left = pr_resize.GetLeft(rlBattery.Name, Me.Width, rlBattery.Left)
        rlBattery.Height = pr_resize.GetHeight(rlBattery.Name, Me.Height, rlBattery.Height)
        rlBattery.Width = pr_resize.GetWidth(rlBattery.Name, Me.Width, rlBattery.Width)
        pr_resize.SetFontSize(rlBattery, pr_resize.GetFontSize(rlBattery.Name, Me.Width, Me.Height, rlBattery.Font.SizeInPoints))

        ' ubBattery and pbBluetooth get bounds only.
        ubBattery.Top = pr_resize.GetTop(ubBattery.Name, Me.Height, ubBattery.Top)
        ' ubBattery gets new bounds and nothing else. Whatever it draws is left to its own
        ' painting at the new size.
        ubBattery.Left = pr_resize.GetLeft(ubBattery.Name, Me.Width, ubBattery.Left)
        ubBattery.Height = pr_resize.GetHeight(ubBattery.Name, Me.Height, ubBattery.Height)
        ubBattery.Width = pr_resize.GetWidth(ubBattery.Name, Me.Width, ubBattery.Width)

        ' The voltage label is scaled with its own font rule, separately from rlBattery.
        rlVolt.Top = pr_resize.GetTop(rlVolt.Name, Me.Height, rlVolt.Top)
        ' rlVolt's bounds come from its own rules too. Its placement next to rlBattery or
        ' ubBattery holds only if the rules for all three agree.
        rlVolt.Left = pr_resize.GetLeft(rlVolt.Name, Me.Width, rlVolt.Left)
        rlVolt.Height = pr_resize.GetHeight(rlVolt.Name, Me.Height, rlVolt.Height)
        rlVolt.Width = pr_resize.GetWidth(rlVolt.Name, Me.Width, rlVolt.Width)
        pr_resize.SetFontSize(rlVolt, pr_resize.GetFontSize(rlVolt.Name, Me.Width, Me.Height, rlVolt.Font.SizeInPoints))

        ' pbBluetooth ends the battery group with bounds only.
        pbBluetooth.Top = pr_resize.GetTop(pbBluetooth.Name, Me.Height, pbBluetooth.Top)
        pbBluetooth.Left = pr_resize.GetLeft(pbBluetooth.Name, Me.Width, pbBluetooth.Left)
        pbBluetooth.Height = pr_resize.GetHeight(pbBluetooth.Name, Me.Height, pbBluetooth.Height)
        pbBluetooth.Width = pr_resize.GetWidth(pbBluetooth.Name, Me.Width, pbBluetooth.Width)

        ' The probe panel gets a font like the other containers, while rbCalibrate below gets
        ' bounds only.
        rpProbe.Top = pr_resize.GetTop(rpProbe.Name, Me.Height, rpProbe.Top)
        ' rpProbe is laid out before rbCalibrate, rlCalibrationMsg and the probe life controls. If
        ' those sit inside it, their current values are read after the panel has already been
        ' resized.
        rpProbe.Left = pr_resize.GetLeft(rpProbe.Name, Me.Width, rpProbe.Left)
        rpProbe.Height = pr_resize.GetHeight(rpProbe.Name, Me.Height, rpProbe.Height)
        rpProbe.Width = pr_resize.GetWidth(rpProbe.Name, Me.Width, rpProbe.Width)
        pr_resize.SetFontSize(rpProbe, pr_resize.GetFontSize(rpProbe.Name, Me.Width, Me.Height, rpProbe.Font.SizeInPoints))

        ' rbCalibrate keeps its current font, while the message label after it is rescaled. At
        ' large window sizes, the button's text can look small next to the label.
        rbCalibrate.Top = pr_resize.GetTop(rbCalibrate.Name, Me.Height, rbCalibrate.Top)
        rbCalibrate.Left = pr_resize.GetLeft(rbCalibrate.Name, Me.Width, rbCalibrate.Left)
        rbCalibrate.Height = pr_resize.GetHeight(rbCalibrate.Name, Me.Height, rbCalibrate.Height)
        rbCalibrate.Width = pr_resize.GetWidth(rbCalibrate.Name, Me.Width, rbCalibrate.Width)
        ' rlCalibrationMsg is resized and rescaled whether or not a message is showing. A message
        ' set later appears at the size for the current window.
        rlCalibrationMsg.Top = pr_resize.GetTop(rlCalibrationMsg.Name, Me.Height, rlCalibrationMsg.Top)
        rlCalibrationMsg.Left = pr_resize.GetLeft(rlCalibrationMsg.Name, Me.Width, rlCalibrationMsg.Left)
        rlCalibrationMsg.Height = pr_resize.GetHeight(rlCalibrationMsg.Name, Me.Height, rlCalibrationMsg.Height)
        rlCalibrationMsg.Width = pr_resize.GetWidth(rlCalibrationMsg.Name, Me.Width, rlCalibrationMsg.Width)
        pr_resize.SetFontSize(rlCalibrationMsg, pr_resize.GetFontSize(rlCalibrationMsg.Name, Me.Width, Me.Height, rlCalibrationMsg.Font.SizeInPoints))

        ' The probe life bar and its label are sized and scaled separately, so each needs its own
        ' font rule.
        rpbProbeLife.Top = pr_resize.GetTop(rpbProbeLife.Name, Me.Height, rpbProbeLife.Top)
        ' rpbProbeLife gets a font as well as bounds. If the bar draws text on itself, that text
        ' follows this rule.
        rpbProbeLife.Left = pr_resize.GetLeft(rpbProbeLife.Name, Me.Width, rpbProbeLife.Left)
        rpbProbeLife.Height = pr_resize.GetHeight(rpbProbeLife.Name, Me.Height, rpbProbeLife.Height)
        rpbProbeLife.Width = pr_resize.GetWidth(rpbProbeLife.Name, Me.Width, rpbProbeLife.Width)
        pr_resize.SetFontSize(rpbProbeLife, pr_resize.GetFontSize(rpbProbeLife.Name, Me.Width, Me.Height, rpbProbeLife.Font.SizeInPoints))
        ' rlProbeLife has its own five lookups. Its font is not derived from rpbProbeLife's, so
        ' the label and the bar's text can differ in size.
        rlProbeLife.Top = pr_resize.GetTop(rlProbeLife.Name, Me.Height, rlProbeLife.Top)
        rlProbeLife.Left = pr_resize.GetLeft(rlProbeLife.Name, Me.Width, rlProbeLife.Left)
        rlProbeLife.Height = pr_resize.GetHeight(rlProbeLife.Name, Me.Height, rlProbeLife.Height)
        rlProbeLife.Width = pr_resize.GetWidth(rlProbeLife.Name, Me.Width, rlProbeLife.Width)
        pr_resize.SetFontSize(rlProbeLife, pr_resize.GetFontSize(rlProbeLife.Name, Me.Width, Me.Height, rlProbeLife.Font.SizeInPoints))

        ' The status panel is resized before the status labels. Any font it passes down to
        ' children without their own font is already in place when their sizes are read.
        rpStatus.Top = pr_resize.GetTop(rpStatus.Name, Me.Height, rpStatus.Top)
        ' Like every Left in this method, rpStatus.Left is measured in its parent container's
        ' coordinates. Moving the panel carries its children along without changing their own Left
        ' and Top values.
        rpStatus.Left = pr_resize.GetLeft(rpStatus.Name, Me.Width, rpStatus.Left)
        rpStatus.Height = pr_resize.GetHeight(rpStatus.Name, Me.Height, rpStatus.Height)
        rpStatus.Width = pr_resize.GetWidth(rpStatus.Name, Me.Width, rpStatus.Width)
        pr_resize.SetFontSize(rpStatus, pr_resize.GetFontSize(rpStatus.Name, Me.Width, Me.Height, rpStatus.Font.SizeInPoints))
        ' The Width of rlDeviceStatus comes from its rule, not from the text it holds. A longer
        ' status message shown later is not given more room by this code.
        rlDeviceStatus.Top = pr_resize.GetTop(rlDeviceStatus.Name, Me.Height, rlDeviceStatus.Top)
        rlDeviceStatus.Left = pr_resize.GetLeft(rlDeviceStatus.Name, Me.Width, rlDeviceStatus.Left)
        rlDeviceStatus.Height = pr_resize.GetHeight(rlDeviceStatus.Name, Me.Height, rlDeviceStatus.Height)
        rlDeviceStatus.Width = pr_resize.GetWidth(rlDeviceStatus.Name, Me.Width, rlDeviceStatus.Width)
        pr_resize.SetFontSize(rlDeviceStatus, pr_resize.GetFontSize(rlDeviceStatus.Name, Me.Width, Me.Height, rlDeviceStatus.Font.SizeInPoints))
        ' rlDeviceStatusL is the caption for the device status and takes its own font rule.
        rlDeviceStatusL.Top = pr_resize.GetTop(rlDeviceStatusL.Name, Me.Height, rlDeviceStatusL.Top)
        rlDeviceStatusL.Left = pr_resize.GetLeft(rlDeviceStatusL.Name, Me.Width, rlDeviceStatusL.Left)
        rlDeviceStatusL.Height = pr_resize.GetHeight(rlDeviceStatusL.Name, Me.Height, rlDeviceStatusL.Height)
        rlDeviceStatusL.Width = pr_resize.GetWidth(rlDeviceStatusL.Name, Me.Width, rlDeviceStatusL.Width)
        pr_resize.SetFontSize(rlDeviceStatusL, pr_resize.GetFontSize(rlDeviceStatusL.Name, Me.Width, Me.Height, rlDeviceStatusL.Font.SizeInPoints))
        ' rlCommandStatus and rlCommandStatusL repeat the value and caption pattern for the
        ' command status.
        rlCommandStatus.Top = pr_resize.GetTop(rlCommandStatus.Name, Me.Height, rlCommandStatus.Top)
        rlCommandStatus.Left = pr_resize.GetLeft(rlCommandStatus.Name, Me.Width, rlCommandStatus.Left)
        rlCommandStatus.Height = pr_resize.GetHeight(rlCommandStatus.Name, Me.Height, rlCommandStatus.Height)
        rlCommandStatus.Width = pr_resize.GetWidth(rlCommandStatus.Name, Me.Width, rlCommandStatus.Width)
        pr_resize.SetFontSize(rlCommandStatus, pr_resize.GetFontSize(rlCommandStatus.Name, Me.Width, Me.Height, rlCommandStatus.Font.SizeInPoints))
        rlCommandStatusL.Top = pr_resize.GetTop(rlCommandStatusL.Name, Me.Height, rlCommandStatusL.Top)
        rlCommandStatusL.Left = pr_resize.GetLeft(rlCommandStatusL.Name, Me.Width, rlCommandStatusL.Left)
        rlCommandStatusL.Height = pr_resize.GetHeight(rlCommandStatusL.Name, Me.Height, rlCommandStatusL.Height)
        rlCommandStatusL.Width = pr_resize.GetWidth(rlCommandStatusL.Name, Me.Width, rlCommandStatusL.Width)
        pr_resize.SetFontSize(rlCommandStatusL, pr_resize.GetFontSize(rlCommandStatusL.Name, Me.Width, Me.Height, rlCommandStatusL.Font.SizeInPoints))

        ' The precipitation labels come in value and caption pairs: the plain name, the "4" and
        ' "24" variants, and "INF". Each of the eight has its own key.
        rlPrecipitationL.Top = pr_resize.GetTop(rlPrecipitationL.Name, Me.Height, rlPrecipitationL.Top)
        ' Here the caption rlPrecipitationL is laid out before its value label, the reverse of the
        ' sample labels above. Since no lookup reads another control's new bounds, this order
        ' changes only the sequence of notifications, not the result.
        rlPrecipitationL.Left = pr_resize.GetLeft(rlPrecipitationL.Name, Me.Width, rlPrecipitationL.Left)
        rlPrecipitationL.Height = pr_resize.GetHeight(rlPrecipitationL.Name, Me.Height, rlPrecipitationL.Height)
        rlPrecipitationL.Width = pr_resize.GetWidth(rlPrecipitationL.Name, Me.Width, rlPrecipitationL.Width)
        pr_resize.SetFontSize(rlPrecipitationL, pr_resize.GetFontSize(rlPrecipitationL.Name, Me.Width, Me.Height, rlPrecipitationL.Font.SizeInPoints))
        ' rlPrecipitation's key is the plain name with no suffix. It differs from
        ' rlPrecipitationL's key only by the final L, so an entry filed under the wrong one
        ' applies to the other label.
        rlPrecipitation.Top = pr_resize.GetTop(rlPrecipitation.Name, Me.Height, rlPrecipitation.Top)
        rlPrecipitation.Left = pr_resize.GetLeft(rlPrecipitation.Name, Me.Width, rlPrecipitation.Left)
        rlPrecipitation.Height = pr_resize.GetHeight(rlPrecipitation.Name, Me.Height, rlPrecipitation.Height)
        rlPrecipitation.Width = pr_resize.GetWidth(rlPrecipitation.Name, Me.Width, rlPrecipitation.Width)
        pr_resize.SetFontSize(rlPrecipitation, pr_resize.GetFontSize(rlPrecipitation.Name, Me.Width, Me.Height, rlPrecipitation.Font.SizeInPoints))
        ' The "4" pair follows, caption first and then value.
        rlPrecipitation4L.Top = pr_resize.GetTop(rlPrecipitation4L.Name, Me.Height, rlPrecipitation4L.Top)
        rlPrecipitation4L.Left = pr_resize.GetLeft(rlPrecipitation4L.Name, Me.Width, rlPrecipitation4L.Left)
        rlPrecipitation4L.Height = pr_resize.GetHeight(rlPrecipitation4L.Name, Me.Height, rlPrecipitation4L.Height)
        rlPrecipitation4L.Width = pr_resize.GetWidth(rlPrecipitation4L.Name, Me.Width, rlPrecipitation4L.Width)
        pr_resize.SetFontSize(rlPrecipitation4L, pr_resize.GetFontSize(rlPrecipitation4L.Name, Me.Width, Me.Height, rlPrecipitation4L.Font.SizeInPoints))
        rlPrecipitation4.Top = pr_resize.GetTop(rlPrecipitation4.Name, Me.Height, rlPrecipitation4.Top)
        rlPrecipitation4.Left = pr_resize.GetLeft(rlPrecipitation4.Name, Me.Width, rlPrecipitation4.Left)
        rlPrecipitation4.Height = pr_resize.GetHeight(rlPrecipitation4.Name, Me.Height, rlPrecipitation4.Height)
        rlPrecipitation4.Width = pr_resize.GetWidth(rlPrecipitation4.Name, Me.Width, rlPrecipitation4.Width)
        pr_resize.SetFontSize(rlPrecipitation4, pr_resize.GetFontSize(rlPrecipitation4.Name, Me.Width, Me.Height, rlPrecipitation4.Font.SizeInPoints))
        ' In the "24" pair, the value rlPrecipitation24 comes before its caption, unlike the "4"
        ' pair just above. As with the other pairs, the order has no effect on the computed
        ' bounds.
        rlPrecipitation24.Top = pr_resize.GetTop(rlPrecipitation24.Name, Me.Height, rlPrecipitation24.Top)
        rlPrecipitation24.Left = pr_resize.GetLeft(rlPrecipitation24.Name, Me.Width, rlPrecipitation24.Left)
        rlPrecipitation24.Height = pr_resize.GetHeight(rlPrecipitation24.Name, Me.Height, rlPrecipitation24.Height)
        rlPrecipitation24.Width = pr_resize.GetWidth(rlPrecipitation24.Name, Me.Width, rlPrecipitation24.Width)
        pr_resize.SetFontSize(rlPrecipitation24, pr_resize.GetFontSize(rlPrecipitation24.Name, Me.Width, Me.Height, rlPrecipitation24.Font.SizeInPoints))
        rlPrecipitation24L.Top = pr_resize.GetTop(rlPrecipitation24L.Name, Me.Height, rlPrecipitation24L.Top)
        rlPrecipitation24L.Left = pr_resize.GetLeft(rlPrecipitation24L.Name, Me.Width, rlPrecipitation24L.Left)
        rlPrecipitation24L.Height = pr_resize.GetHeight(rlPrecipitation24L.Name, Me.Height, rlPrecipitation24L.Height)
        rlPrecipitation24L.Width = pr_resize.GetWidth(rlPrecipitation24L.Name, Me.Width, rlPrecipitation24L.Width)
        pr_resize.SetFontSize(rlPrecipitation24L, pr_resize.GetFontSize(rlPrecipitation24L.Name, Me.Width, Me.Height, rlPrecipitation24L.Font.SizeInPoints))
        ' The INF pair follows, caption first.
        rlPrecipitationINFL.Top = pr_resize.GetTop(rlPrecipitationINFL.Name, Me.Height, rlPrecipitationINFL.Top)
        rlPrecipitationINFL.Left = pr_resize.GetLeft(rlPrecipitationINFL.Name, Me.Width, rlPrecipitationINFL.Left)
        rlPrecipitationINFL.Height = pr_resize.GetHeight(rlPrecipitationINFL.Name, Me.Height, rlPrecipitationINFL.Height)
        rlPrecipitationINFL.Width = pr_resize.GetWidth(rlPrecipitationINFL.Name, Me.Width, rlPrecipitationINFL.Width)
        pr_resize.SetFontSize(rlPrecipitationINFL, pr_resize.GetFontSize(rlPrecipitationINFL.Name, Me.Width, Me.Height, rlPrecipitationINFL.Font.SizeInPoints))
        rlPrecipitationINF.Top = pr_resize.GetTop(rlPrecipitationINF.Name, Me.Height, rlPrecipitationINF.Top)
        rlPrecipitationINF.Left = pr_resize.GetLeft(rlPrecipitationINF.Name, Me.Width, rlPrecipitationINF.Left)
        rlPrecipitationINF.Height = pr_resize.GetHeight(rlPrecipitationINF.Name, Me.Height, rlPrecipitationINF.Height)
        rlPrecipitationINF.Width = pr_resize.GetWidth(rlPrecipitationINF.Name, Me.Width, rlPrecipitationINF.Width)
        pr_resize.SetFontSize(rlPrecipitationINF, pr_resize.GetFontSize(rlPrecipitationINF.Name, Me.Width, Me.Height, rlPrecipitationINF.Font.SizeInPoints))
        ' rlStatusStep has no caption partner here and takes the same five lookups as the labels
        ' above.
        rlStatusStep.Top = pr_resize.GetTop(rlStatusStep.Name, Me.Height, rlStatusStep.Top)
        rlStatusStep.Left = pr_resize.GetLeft(rlStatusStep.Name, Me.Width, rlStatusStep.Left)
        rlStatusStep.Height = pr_resize.GetHeight(rlStatusStep.Name, Me.Height, rlStatusStep.Height)
        rlStatusStep.Width = pr_resize.GetWidth(rlStatusStep.Name, Me.Width, rlStatusStep.Width)
        pr_resize.SetFontSize(rlStatusStep, pr_resize.GetFontSize(rlStatusStep.Name, Me.Width, Me.Height, rlStatusStep.Font.SizeInPoints))

        ' dagGraphic gets bounds only, while dhcGraphic below also has its font rescaled.
        dagGraphic.Top = pr_resize.GetTop(dagGraphic.Name, Me.Height, dagGraphic.Top)
        ' dagGraphic is sized without a font lookup. Any text it draws stays at whatever size the
        ' control itself uses.
        dagGraphic.Left = pr_resize.GetLeft(dagGraphic.Name, Me.Width, dagGraphic.Left)
        dagGraphic.Height = pr_resize.GetHeight(dagGraphic.Name, Me.Height, dagGraphic.Height)
        dagGraphic.Width = pr_resize.GetWidth(dagGraphic.Name, Me.Width, dagGraphic.Width)
        ' dhcGraphic is placed by rules separate from dagGraphic's. Whether the two graphic
        ' controls sit side by side or overlap depends only on those rule values.
        dhcGraphic.Top = pr_resize.GetTop(dhcGraphic.Name, Me.Height, dhcGraphic.Top)
        dhcGraphic.Left = pr_resize.GetLeft(dhcGraphic.Name, Me.Width, dhcGraphic.Left)
        dhcGraphic.Height = pr_resize.GetHeight(dhcGraphic.Name, Me.Height, dhcGraphic.Height)
        dhcGraphic.Width = pr_resize.GetWidth(dhcGraphic.Name, Me.Width, dhcGraphic.Width)
        ' If dhcGraphic uses its Font for the text it draws, that text follows the window size,
        ' while dagGraphic's does not.
        pr_resize.SetFontSize(dhcGraphic, pr_resize.GetFontSize(dhcGraphic.Name, Me.Width, Me.Height, dhcGraphic.Font.SizeInPoints))

        ' Status bar container and its contents. utlCommunication gets bounds only. The others
        ' also get a font.
        rpStatusBar.Top = pr_resize.GetTop(rpStatusBar.Name, Me.Height, rpStatusBar.Top)
        ' rpStatusBar's Top comes from Me.Height, which includes the title bar and borders. For
        ' example, if these take 39 pixels of a 600-pixel form, the client area is 561 pixels
        ' high, and a Top of 580 puts the bar outside it. A bar meant to sit at the bottom needs a
        ' rule that allows for that extra height.
        rpStatusBar.Left = pr_resize.GetLeft(rpStatusBar.Name, Me.Width, rpStatusBar.Left)
        rpStatusBar.Height = pr_resize.GetHeight(rpStatusBar.Name, Me.Height, rpStatusBar.Height)
        rpStatusBar.Width = pr_resize.GetWidth(rpStatusBar.Name, Me.Width, rpStatusBar.Width)
        pr_resize.SetFontSize(rpStatusBar, pr_resize.GetFontSize(rpStatusBar.Name, Me.Width, Me.Height, rpStatusBar.Font.SizeInPoints))
        ' utlCommunication gets bounds only. It is laid out after the status bar, so if it sits
        ' inside rpStatusBar, the values passed in already reflect any anchor change from the
        ' bar's resize.
        utlCommunication.Top = pr_resize.GetTop(utlCommunication.Name, Me.Height, utlCommunication.Top)
        utlCommunication.Left = pr_resize.GetLeft(utlCommunication.Name, Me.Width, utlCommunication.Left)
        utlCommunication.Height = pr_resize.GetHeight(utlCommunication.Name, Me.Height, utlCommunication.Height)
        utlCommunication.Width = pr_resize.GetWidth(utlCommunication.Name, Me.Width, utlCommunication.Width)
        ' rlTimeWaited takes both bounds and a font.
        rlTimeWaited.Top = pr_resize.GetTop(rlTimeWaited.Name, Me.Height, rlTimeWaited.Top)
        rlTimeWaited.Left = pr_resize.GetLeft(rlTimeWaited.Name, Me.Width, rlTimeWaited.Left)
        rlTimeWaited.Height = pr_resize.GetHeight(rlTimeWaited.Name, Me.Height, rlTimeWaited.Height)
        rlTimeWaited.Width = pr_resize.GetWidth(rlTimeWaited.Name, Me.Width, rlTimeWaited.Width)
        pr_resize.SetFontSize(rlTimeWaited, pr_resize.GetFontSize(rlTimeWaited.Name, Me.Width, Me.Height, rlTimeWaited.Font.SizeInPoints))
        ' rpbProgress gets bounds and a font. Its value and range are not touched, so a resize
        ' does not change the progress shown.
        rpbProgress.Top = pr_resize.GetTop(rpbProgress.Name, Me.Height, rpbProgress.Top)
        rpbProgress.Left = pr_resize.GetLeft(rpbProgress.Name, Me.Width, rpbProgress.Left)
        rpbProgress.Height = pr_resize.GetHeight(rpbProgress.Name, Me.Height, rpbProgress.Height)
        rpbProgress.Width = pr_resize.GetWidth(rpbProgress.Name, Me.Width, rpbProgress.Width)
        pr_resize.SetFontSize(rpbProgress, pr_resize.GetFontSize(rpbProgress.Name, Me.Width, Me.Height, rpbProgress.Font.SizeInPoints))

        ' The graphic set, notes and report buttons keep their current font size.
        rbGraphicSet.Top = pr_resize.GetTop(rbGraphicSet.Name, Me.Height, rbGraphicSet.Top)
        ' rbGraphicSet, rbNotes and rbReport each make four lookups and no font call.
        rbGraphicSet.Left = pr_resize.GetLeft(rbGraphicSet.Name, Me.Width, rbGraphicSet.Left)
        rbGraphicSet.Height = pr_resize.GetHeight(rbGraphicSet.Name, Me.Height, rbGraphicSet.Height)
        rbGraphicSet.Width = pr_resize.GetWidth(rbGraphicSet.Name, Me.Width, rbGraphicSet.Width)
        rbNotes.Top = pr_resize.GetTop(rbNotes.Name, Me.Height, rbNotes.Top)
        rbNotes.Left = pr_resize.GetLeft(rbNotes.Name, Me.Width, rbNotes.Left)
        rbNotes.Height = pr_resize.GetHeight(rbNotes.Name, Me.Height, rbNotes.Height)
        rbNotes.Width = pr_resize.GetWidth(rbNotes.Name, Me.Width, rbNotes.Width)
        rbReport.Top = pr_resize.GetTop(rbReport.Name, Me.Height, rbReport.Top)
        rbReport.Left = pr_resize.GetLeft(rbReport.Name, Me.Width, rbReport.Left)
        rbReport.Height = pr_resize.GetHeight(rbReport.Name, Me.Height, rbReport.Height)
        rbReport.Width = pr_resize.GetWidth(rbReport.Name, Me.Width, rbReport.Width)

        ' The parameter panel comes before the two parameter lists and their label. The lists take
        ' their own font rules, so their item text scales with the window.
        rpParameters.Top = pr_resize.GetTop(rpParameters.Name, Me.Height, rpParameters.Top)
        rpParameters.Left = pr_resize.GetLeft(rpParameters.Name, Me.Width, rpParameters.Left)
        rpParameters.Height = pr_resize.GetHeight(rpParameters.Name, Me.Height, rpParameters.Height)
        rpParameters.Width = pr_resize.GetWidth(rpParameters.Name, Me.Width, rpParameters.Width)
        pr_resize.SetFontSize(rpParameters, pr_resize.GetFontSize(rpParameters.Name, Me.Width, Me.Height, rpParameters.Font.SizeInPoints))

        ' lvParameters is sized and then given a font. If its rows are drawn with that font, a
        ' larger size shows fewer rows in the same Height. Column widths are not set anywhere in
        ' this method, so they stay as they are while the text grows or shrinks.
        lvParameters.Top = pr_resize.GetTop(lvParameters.Name, Me.Height, lvParameters.Top)
        lvParameters.Left = pr_resize.GetLeft(lvParameters.Name, Me.Width, lvParameters.Left)
        lvParameters.Height = pr_resize.GetHeight(lvParameters.Name, Me.Height, lvParameters.Height)
        lvParameters.Width = pr_resize.GetWidth(lvParameters.Name, Me.Width, lvParameters.Width)
        pr_resize.SetFontSize(lvParameters, pr_resize.GetFontSize(lvParameters.Name, Me.Width, Me.Height, lvParameters.Font.SizeInPoints))
        ' rlParameters is laid out between the two lists, but its rules are independent of both,
        ' and nothing here keeps it aligned with either one.
        rlParameters.Top = pr_resize.GetTop(rlParameters.Name, Me.Height, rlParameters.Top)
        rlParameters.Left = pr_resize.GetLeft(rlParameters.Name, Me.Width, rlParameters.Left)
        rlParameters.Height = pr_resize.GetHeight(rlParameters.Name, Me.Height, rlParameters.Height)
        rlParameters.Width = pr_resize.GetWidth(rlParameters.Name, Me.Width, rlParameters.Width)
        pr_resize.SetFontSize(rlParameters, pr_resize.GetFontSize(rlParameters.Name, Me.Width, Me.Height, rlParameters.Font.SizeInPoints))
        ' lvReadOnlyPars follows the same pattern as lvParameters with its own rules. The two
        ' lists can therefore end up with different text sizes.
        lvReadOnlyPars.Top = pr_resize.GetTop(lvReadOnlyPars.Name, Me.Height, lvReadOnlyPars.Top)
        lvReadOnlyPars.Left = pr_resize.GetLeft(lvReadOnlyPars.Name, Me.Width, lvReadOnlyPars.Left)
        lvReadOnlyPars.Height = pr_resize.GetHeight(lvReadOnlyPars.Name, Me.Height, lvReadOnlyPars.Height)
        lvReadOnlyPars.Width = pr_resize.GetWidth(lvReadOnlyPars.Name, Me.Width, lvReadOnlyPars.Width)
        pr_resize.SetFontSize(lvReadOnlyPars, pr_resize.GetFontSize(lvReadOnlyPars.Name, Me.Width, Me.Height, lvReadOnlyPars.Font.SizeInPoints))

        ' The option check boxes are all handled the same way: bounds, then font. Each one still
        ' needs its own five rules in pr_resize.
        rcbBekerClosed.Top = pr_resize.GetTop(rcbBekerClosed.Name, Me.Height, rcbBekerClosed.Top)
        ' rcbBekerClosed is the first of eight option check boxes. With five lookups each, the
        ' block makes forty calls to pr_resize.
        rcbBekerClosed.Left = pr_resize.GetLeft(rcbBekerClosed.Name, Me.Width, rcbBekerClosed.Left)
        rcbBekerClosed.Height = pr_resize.GetHeight(rcbBekerClosed.Name, Me.Height, rcbBekerClosed.Height)
        rcbBekerClosed.Width = pr_resize.GetWidth(rcbBekerClosed.Name, Me.Width, rcbBekerClosed.Width)
        pr_resize.SetFontSize(rcbBekerClosed, pr_resize.GetFontSize(rcbBekerClosed.Name, Me.Width, Me.Height, rcbBekerClosed.Font.SizeInPoints))
        ' rcbFreezerON uses only its own keys. Nothing here lines it up with rcbBekerClosed, so a
        ' column of check boxes stays aligned only if their Left rules agree.
        rcbFreezerON.Top = pr_resize.GetTop(rcbFreezerON.Name, Me.Height, rcbFreezerON.Top)
        rcbFreezerON.Left = pr_resize.GetLeft(rcbFreezerON.Name, Me.Width, rcbFreezerON.Left)
        rcbFreezerON.Height = pr_resize.GetHeight(rcbFreezerON.Name, Me.Height, rcbFreezerON.Height)
        rcbFreezerON.Width = pr_resize.GetWidth(rcbFreezerON.Name, Me.Width, rcbFreezerON.Width)
        pr_resize.SetFontSize(rcbFreezerON, pr_resize.GetFontSize(rcbFreezerON.Name, Me.Width, Me.Height, rcbFreezerON.Font.SizeInPoints))
        rcbAcceptFC.Top = pr_resize.GetTop(rcbAcceptFC.Name, Me.Height, rcbAcceptFC.Top)
        rcbAcceptFC.Left = pr_resize.GetLeft(rcbAcceptFC.Name, Me.Width, rcbAcceptFC.Left)
        rcbAcceptFC.Height = pr_resize.GetHeight(rcbAcceptFC.Name, Me.Height, rcbAcceptFC.Height)
        rcbAcceptFC.Width = pr_resize.GetWidth(rcbAcceptFC.Name, Me.Width, rcbAcceptFC.Width)
        pr_resize.SetFontSize(rcbAcceptFC, pr_resize.GetFontSize(rcbAcceptFC.Name, Me.Width, Me.Height, rcbAcceptFC.Font.SizeInPoints))
        rcbAutomaticOutON.Top = pr_resize.GetTop(rcbAutomaticOutON.Name, Me.Height, rcbAutomaticOutON.Top)
        rcbAutomaticOutON.Left = pr_resize.GetLeft(rcbAutomaticOutON.Name, Me.Width, rcbAutomaticOutON.Left)
        rcbAutomaticOutON.Height = pr_resize.GetHeight(rcbAutomaticOutON.Name, Me.Height, rcbAutomaticOutON.Height)
        rcbAutomaticOutON.Width = pr_resize.GetWidth(rcbAutomaticOutON.Name, Me.Width, rcbAutomaticOutON.Width)
        pr_resize.SetFontSize(rcbAutomaticOutON, pr_resize.GetFontSize(rcbAutomaticOutON.Name, Me.Width, Me.Height, rcbAutomaticOutON.Font.SizeInPoints))
        ' rcbMCLFC and rcbMCLAutoScale are laid out one after the other with separate rules. A
        ' larger font on one does not move the other.
        rcbMCLFC.Top = pr_resize.GetTop(rcbMCLFC.Name, Me.Height, rcbMCLFC.Top)
        rcbMCLFC.Left = pr_resize.GetLeft(rcbMCLFC.Name, Me.Width, rcbMCLFC.Left)
        rcbMCLFC.Height = pr_resize.GetHeight(rcbMCLFC.Name, Me.Height, rcbMCLFC.Height)
        rcbMCLFC.Width = pr_resize.GetWidth(rcbMCLFC.Name, Me.Width, rcbMCLFC.Width)
        pr_resize.SetFontSize(rcbMCLFC, pr_resize.GetFontSize(rcbMCLFC.Name, Me.Width, Me.Height, rcbMCLFC.Font.SizeInPoints))
        rcbMCLAutoScale.Top = pr_resize.GetTop(rcbMCLAutoScale.Name, Me.Height, rcbMCLAutoScale.Top)
        rcbMCLAutoScale.Left = pr_resize.GetLeft(rcbMCLAutoScale.Name, Me.Width, rcbMCLAutoScale.Left)
        rcbMCLAutoScale.Height = pr_resize.GetHeight(rcbMCLAutoScale.Name, Me.Height, rcbMCLAutoScale.Height)
        rcbMCLAutoScale.Width = pr_resize.GetWidth(rcbMCLAutoScale.Name, Me.Width, rcbMCLAutoScale.Width)
        pr_resize.SetFontSize(rcbMCLAutoScale, pr_resize.GetFontSize(rcbMCLAutoScale.Name, Me.Width, Me.Height, rcbMCLAutoScale.Font.SizeInPoints))
        ' rcbExportON and rcbCSVON close the option block.
        rcbExportON.Top = pr_resize.GetTop(rcbExportON.Name, Me.Height, rcbExportON.Top)
        rcbExportON.Left = pr_resize.GetLeft(rcbExportON.Name, Me.Width, rcbExportON.Left)
        rcbExportON.Height = pr_resize.GetHeight(rcbExportON.Name, Me.Height, rcbExportON.Height)
        rcbExportON.Width = pr_resize.GetWidth(rcbExportON.Name, Me.Width, rcbExportON.Width)
        pr_resize.SetFontSize(rcbExportON, pr_resize.GetFontSize(rcbExportON.Name, Me.Width, Me.Height, rcbExportON.Font.SizeInPoints))
        rcbCSVON.Top = pr_resize.GetTop(rcbCSVON.Name, Me.Height, rcbCSVON.Top)
        rcbCSVON.Left = pr_resize.GetLeft(rcbCSVON.Name, Me.Width, rcbCSVON.Left)
        rcbCSVON.Height = pr_resize.GetHeight(rcbCSVON.Name, Me.Height, rcbCSVON.Height)
        rcbCSVON.Width = pr_resize.GetWidth(rcbCSVON.Name, Me.Width, rcbCSVON.Width)
        pr_resize.SetFontSize(rcbCSVON, pr_resize.GetFontSize(rcbCSVON.Name, Me.Width, Me.Height, rcbCSVON.Font.SizeInPoints))

        ' The saturation mode panel and its combo box each take a font. The combo box's font also
        ' determines the height of its text area.
        rpSaturationMode.Top = pr_resize.GetTop(rpSaturationMode.Name, Me.Height, rpSaturationMode.Top)
        ' rpSaturationMode is resized before cbSatMode. If the combo box is inside it, the panel
        ' already has its new size when the combo box's current values are read.
        rpSaturationMode.Left = pr_resize.GetLeft(rpSaturationMode.Name, Me.Width, rpSaturationMode.Left)
        rpSaturationMode.Height = pr_resize.GetHeight(rpSaturationMode.Name, Me.Height, rpSaturationMode.Height)
        rpSaturationMode.Width = pr_resize.GetWidth(rpSaturationMode.Name, Me.Width, rpSaturationMode.Width)
        pr_resize.SetFontSize(rpSaturationMode, pr_resize.GetFontSize(rpSaturationMode.Name, Me.Width, Me.Height, rpSaturationMode.Font.SizeInPoints))
        ' Only cbSatMode's bounds and font change here. Its selected item and list contents are
        ' not touched.
        cbSatMode.Top = pr_resize.GetTop(cbSatMode.Name, Me.Height, cbSatMode.Top)
        cbSatMode.Left = pr_resize.GetLeft(cbSatMode.Name, Me.Width, cbSatMode.Left)
        cbSatMode.Height = pr_resize.GetHeight(cbSatMode.Name, Me.Height, cbSatMode.Height)
        cbSatMode.Width = pr_resize.GetWidth(cbSatMode.Name, Me.Width, cbSatMode.Width)
        ' The font is set after Height. If the combo box fixes its own height from its font, the
        ' Height assigned just above is replaced at this point, and the font rule decides its
        ' final height.
        pr_resize.SetFontSize(cbSatMode, pr_resize.GetFontSize(cbSatMode.Name, Me.Width, Me.Height, cbSatMode.Font.SizeInPoints))

        ' In the reports panel, the two radio buttons and the first two buttons get fonts.
        ' rbReportSelect, rbPasswd and rbChangeRepPar further down get bounds only.
        rpReports.Top = pr_resize.GetTop(rpReports.Name, Me.Height, rpReports.Top)
        ' rpReports comes before the controls of its group, which follow directly.
        rpReports.Left = pr_resize.GetLeft(rpReports.Name, Me.Width, rpReports.Left)
        rpReports.Height = pr_resize.GetHeight(rpReports.Name, Me.Height, rpReports.Height)
        rpReports.Width = pr_resize.GetWidth(rpReports.Name, Me.Width, rpReports.Width)
        pr_resize.SetFontSize(rpReports, pr_resize.GetFontSize(rpReports.Name, Me.Width, Me.Height, rpReports.Font.SizeInPoints))
        ' rrbCellsHistory and rrbCalibrations are radio buttons. Changing their bounds and font
        ' does not change which one is selected.
        rrbCellsHistory.Top = pr_resize.GetTop(rrbCellsHistory.Name, Me.Height, rrbCellsHistory.Top)
        rrbCellsHistory.Left = pr_resize.GetLeft(rrbCellsHistory.Name, Me.Width, rrbCellsHistory.Left)
        rrbCellsHistory.Height = pr_resize.GetHeight(rrbCellsHistory.Name, Me.Height, rrbCellsHistory.Height)
        rrbCellsHistory.Width = pr_resize.GetWidth(rrbCellsHistory.Name, Me.Width, rrbCellsHistory.Width)
        pr_resize.SetFontSize(rrbCellsHistory, pr_resize.GetFontSize(rrbCellsHistory.Name, Me.Width, Me.Height, rrbCellsHistory.Font.SizeInPoints))
        rrbCalibrations.Top = pr_resize.GetTop(rrbCalibrations.Name, Me.Height, rrbCalibrations.Top)
        rrbCalibrations.Left = pr_resize.GetLeft(rrbCalibrations.Name, Me.Width, rrbCalibrations.Left)
        rrbCalibrations.Height = pr_resize.GetHeight(rrbCalibrations.Name, Me.Height, rrbCalibrations.Height)
        rrbCalibrations.Width = pr_resize.GetWidth(rrbCalibrations.Name, Me.Width, rrbCalibrations.Width)
        pr_resize.SetFontSize(rrbCalibrations, pr_resize.GetFontSize(rrbCalibrations.Name, Me.Width, Me.Height, rrbCalibrations.Font.SizeInPoints))
        ' rbReadAnalysis and rbUpgrade each take a font lookup after their bounds.
        rbReadAnalysis.Top = pr_resize.GetTop(rbReadAnalysis.Name, Me.Height, rbReadAnalysis.Top)
        rbReadAnalysis.Left = pr_resize.GetLeft(rbReadAnalysis.Name, Me.Width, rbReadAnalysis.Left)
        rbReadAnalysis.Height = pr_resize.GetHeight(rbReadAnalysis.Name, Me.Height, rbReadAnalysis.Height)
        rbReadAnalysis.Width = pr_resize.GetWidth(rbReadAnalysis.Name, Me.Width, rbReadAnalysis.Width)
        pr_resize.SetFontSize(rbReadAnalysis, pr_resize.GetFontSize(rbReadAnalysis.Name, Me.Width, Me.Height, rbReadAnalysis.Font.SizeInPoints))
        rbUpgrade.Top = pr_resize.GetTop(rbUpgrade.Name, Me.Height, rbUpgrade.Top)
        rbUpgrade.Left = pr_resize.GetLeft(rbUpgrade.Name, Me.Width, rbUpgrade.Left)
        rbUpgrade.Height = pr_resize.GetHeight(rbUpgrade.Name, Me.Height, rbUpgrade.Height)
        rbUpgrade.Width = pr_resize.GetWidth(rbUpgrade.Name, Me.Width, rbUpgrade.Width)
        pr_resize.SetFontSize(rbUpgrade, pr_resize.GetFontSize(rbUpgrade.Name, Me.Width, Me.Height, rbUpgrade.Font.SizeInPoints))
        ' These three buttons keep their current font size, unlike the buttons just above them in
        ' the same panel.
        rbReportSelect.Top = pr_resize.GetTop(rbReportSelect.Name, Me.Height, rbReportSelect.Top)
        ' rbReportSelect, rbPasswd and rbChangeRepPar make four calls each and no font call.
        rbReportSelect.Left = pr_resize.GetLeft(rbReportSelect.Name, Me.Width, rbReportSelect.Left)
        rbReportSelect.Height = pr_resize.GetHeight(rbReportSelect.Name, Me.Height, rbReportSelect.Height)
        rbReportSelect.Width = pr_resize.GetWidth(rbReportSelect.Name, Me.Width, rbReportSelect.Width)
        rbPasswd.Top = pr_resize.GetTop(rbPasswd.Name, Me.Height, rbPasswd.Top)
        rbPasswd.Left = pr_resize.GetLeft(rbPasswd.Name, Me.Width, rbPasswd.Left)
        rbPasswd.Height = pr_resize.GetHeight(rbPasswd.Name, Me.Height, rbPasswd.Height)
        rbPasswd.Width = pr_resize.GetWidth(rbPasswd.Name, Me.Width, rbPasswd.Width)
        rbChangeRepPar.Top = pr_resize.GetTop(rbChangeRepPar.Name, Me.Height, rbChangeRepPar.Top)
        rbChangeRepPar.Left = pr_resize.GetLeft(rbChangeRepPar.Name, Me.Width, rbChangeRepPar.Left)
        rbChangeRepPar.Height = pr_resize.GetHeight(rbChangeRepPar.Name, Me.Height, rbChangeRepPar.Height)
        rbChangeRepPar.Width = pr_resize.GetWidth(rbChangeRepPar.Name, Me.Width, rbChangeRepPar.Width)

        ' The settings panel and its list, label, check boxes and buttons all take a font rule.
        rpSettings.Top = pr_resize.GetTop(rpSettings.Name, Me.Height, rpSettings.Top)
        ' rpSettings starts the settings group. Its eleven controls, the panel included, take five
        ' lookups each, fifty-five calls in all.
        rpSettings.Left = pr_resize.GetLeft(rpSettings.Name, Me.Width, rpSettings.Left)
        rpSettings.Height = pr_resize.GetHeight(rpSettings.Name, Me.Height, rpSettings.Height)
        rpSettings.Width = pr_resize.GetWidth(rpSettings.Name, Me.Width, rpSettings.Width)
        pr_resize.SetFontSize(rpSettings, pr_resize.GetFontSize(rpSettings.Name, Me.Width, Me.Height, rpSettings.Font.SizeInPoints))
        ' lvConfiguration has a font rule separate from lvParameters and lvReadOnlyPars, so the
        ' three lists can show text at three different sizes.
        lvConfiguration.Top = pr_resize.GetTop(lvConfiguration.Name, Me.Height, lvConfiguration.Top)
        lvConfiguration.Left = pr_resize.GetLeft(lvConfiguration.Name, Me.Width, lvConfiguration.Left)
        lvConfiguration.Height = pr_resize.GetHeight(lvConfiguration.Name, Me.Height, lvConfiguration.Height)
        lvConfiguration.Width = pr_resize.GetWidth(lvConfiguration.Name, Me.Width, lvConfiguration.Width)
        pr_resize.SetFontSize(lvConfiguration, pr_resize.GetFontSize(lvConfiguration.Name, Me.Width, Me.Height, lvConfiguration.Font.SizeInPoints))
        rlConfiguration.Top = pr_resize.GetTop(rlConfiguration.Name, Me.Height, rlConfiguration.Top)
        rlConfiguration.Left = pr_resize.GetLeft(rlConfiguration.Name, Me.Width, rlConfiguration.Left)
        rlConfiguration.Height = pr_resize.GetHeight(rlConfiguration.Name, Me.Height, rlConfiguration.Height)
        rlConfiguration.Width = pr_resize.GetWidth(rlConfiguration.Name, Me.Width, rlConfiguration.Width)
        pr_resize.SetFontSize(rlConfiguration, pr_resize.GetFontSize(rlConfiguration.Name, Me.Width, Me.Height, rlConfiguration.Font.SizeInPoints))
        ' rcbDispenser and rcbDosatore2 are the two check boxes in this group, each handled on its
        ' own.
        rcbDispenser.Top = pr_resize.GetTop(rcbDispenser.Name, Me.Height, rcbDispenser.Top)
        rcbDispenser.Left = pr_resize.GetLeft(rcbDispenser.Name, Me.Width, rcbDispenser.Left)
        rcbDispenser.Height = pr_resize.GetHeight(rcbDispenser.Name, Me.Height, rcbDispenser.Height)
        rcbDispenser.Width = pr_resize.GetWidth(rcbDispenser.Name, Me.Width, rcbDispenser.Width)
        pr_resize.SetFontSize(rcbDispenser, pr_resize.GetFontSize(rcbDispenser.Name, Me.Width, Me.Height, rcbDispenser.Font.SizeInPoints))
        rcbDosatore2.Top = pr_resize.GetTop(rcbDosatore2.Name, Me.Height, rcbDosatore2.Top)
        rcbDosatore2.Left = pr_resize.GetLeft(rcbDosatore2.Name, Me.Width, rcbDosatore2.Left)
        rcbDosatore2.Height = pr_resize.GetHeight(rcbDosatore2.Name, Me.Height, rcbDosatore2.Height)
        rcbDosatore2.Width = pr_resize.GetWidth(rcbDosatore2.Name, Me.Width, rcbDosatore2.Width)
        pr_resize.SetFontSize(rcbDosatore2, pr_resize.GetFontSize(rcbDosatore2.Name, Me.Width, Me.Height, rcbDosatore2.Font.SizeInPoints))
        ' The six buttons from rbTemperatureCalibration to rbUpdateTempCertificate all get fonts,
        ' unlike rbReportSelect and rbPasswd in the reports group. Buttons in different panels can
        ' therefore have different text sizes at the same window size.
        rbTemperatureCalibration.Top = pr_resize.GetTop(rbTemperatureCalibration.Name, Me.Height, rbTemperatureCalibration.Top)
        rbTemperatureCalibration.Left = pr_resize.GetLeft(rbTemperatureCalibration.Name, Me.Width, rbTemperatureCalibration.Left)
        rbTemperatureCalibration.Height = pr_resize.GetHeight(rbTemperatureCalibration.Name, Me.Height, rbTemperatureCalibration.Height)
        rbTemperatureCalibration.Width = pr_resize.GetWidth(rbTemperatureCalibration.Name, Me.Width, rbTemperatureCalibration.Width)
        pr_resize.SetFontSize(rbTemperatureCalibration, pr_resize.GetFontSize(rbTemperatureCalibration.Name, Me.Width, Me.Height, rbTemperatureCalibration.Font.SizeInPoints))
        rbCounterReset.Top = pr_resize.GetTop(rbCounterReset.Name, Me.Height, rbCounterReset.Top)
        rbCounterReset.Left = pr_resize.GetLeft(rbCounterReset.Name, Me.Width, rbCounterReset.Left)
        rbCounterReset.Height = pr_resize.GetHeight(rbCounterReset.Name, Me.Height, rbCounterReset.Height)
        rbCounterReset.Width = pr_resize.GetWidth(rbCounterReset.Name, Me.Width, rbCounterReset.Width)
        pr_resize.SetFontSize(rbCounterReset, pr_resize.GetFontSize(rbCounterReset.Name, Me.Width, Me.Height, rbCounterReset.Font.SizeInPoints))
        rbTemperatureCertification.Top = pr_resize.GetTop(rbTemperatureCertification.Name, Me.Height, rbTemperatureCertification.Top)
        rbTemperatureCertification.Left = pr_resize.GetLeft(rbTemperatureCertification.Name, Me.Width, rbTemperatureCertification.Left)
        rbTemperatureCertification.Height = pr_resize.GetHeight(rbTemperatureCertification.Name, Me.Height, rbTemperatureCertification.Height)
        rbTemperatureCertification.Width = pr_resize.GetWidth(rbTemperatureCertification.Name, Me.Width, rbTemperatureCertification.Width)
        pr_resize.SetFontSize(rbTemperatureCertification, pr_resize.GetFontSize(rbTemperatureCertification.Name, Me.Width, Me.Height, rbTemperatureCertification.Font.SizeInPoints))
        rbImportTempCertification.Top = pr_resize.GetTop(rbImportTempCertification.Name, Me.Height, rbImportTempCertification.Top)
        rbImportTempCertification.Left = pr_resize.GetLeft(rbImportTempCertification.Name, Me.Width, rbImportTempCertification.Left)
        rbImportTempCertification.Height = pr_resize.GetHeight(rbImportTempCertification.Name, Me.Height, rbImportTempCertification.Height)
        rbImportTempCertification.Width = pr_resize.GetWidth(rbImportTempCertification.Name, Me.Width, rbImportTempCertification.Width)
        pr_resize.SetFontSize(rbImportTempCertification, pr_resize.GetFontSize(rbImportTempCertification.Name, Me.Width, Me.Height, rbImportTempCertification.Font.SizeInPoints))
        rbCheckService.Top = pr_resize.GetTop(rbCheckService.Name, Me.Height, rbCheckService.Top)
        rbCheckService.Left = pr_resize.GetLeft(rbCheckService.Name, Me.Width, rbCheckService.Left)
        rbCheckService.Height = pr_resize.GetHeight(rbCheckService.Name, Me.Height, rbCheckService.Height)
        rbCheckService.Width = pr_resize.GetWidth(rbCheckService.Name, Me.Width, rbCheckService.Width)
        pr_resize.SetFontSize(rbCheckService, pr_resize.GetFontSize(rbCheckService.Name, Me.Width, Me.Height, rbCheckService.Font.SizeInPoints))
        ' rbUpdateTempCertificate is the last of the settings buttons.
        rbUpdateTempCertificate.Top = pr_resize.GetTop(rbUpdateTempCertificate.Name, Me.Height, rbUpdateTempCertificate.Top)
        rbUpdateTempCertificate.Left = pr_resize.GetLeft(rbUpdateTempCertificate.Name, Me.Width, rbUpdateTempCertificate.Left)
        rbUpdateTempCertificate.Height = pr_resize.GetHeight(rbUpdateTempCertificate.Name, Me.Height, rbUpdateTempCertificate.Height)
        rbUpdateTempCertificate.Width = pr_resize.GetWidth(rbUpdateTempCertificate.Name, Me.Width, rbUpdateTempCertificate.Width)
        pr_resize.SetFontSize(rbUpdateTempCertificate, pr_resize.GetFontSize(rbUpdateTempCertificate.Name, Me.Width, Me.Height, rbUpdateTempCertificate.Font.SizeInPoints))

        ' labAbilitazioni and rbDefault take fonts. rbPasswdC gets bounds only.
        labAbilitazioni.Top = pr_resize.GetTop(labAbilitazioni.Name, Me.Height, labAbilitazioni.Top)
        ' labAbilitazioni gets its bounds and then a font.
        labAbilitazioni.Left = pr_resize.GetLeft(labAbilitazioni.Name, Me.Width, labAbilitazioni.Left)
        labAbilitazioni.Height = pr_resize.GetHeight(labAbilitazioni.Name, Me.Height, labAbilitazioni.Height)
        labAbilitazioni.Width = pr_resize.GetWidth(labAbilitazioni.Name, Me.Width, labAbilitazioni.Width)
        pr_resize.SetFontSize(labAbilitazioni, pr_resize.GetFontSize(labAbilitazioni.Name, Me.Width, Me.Height, labAbilitazioni.Font.SizeInPoints))
        rbDefault.Top = pr_resize.GetTop(rbDefault.Name, Me.Height, rbDefault.Top)
        rbDefault.Left = pr_resize.GetLeft(rbDefault.Name, Me.Width, rbDefault.Left)
        rbDefault.Height = pr_resize.GetHeight(rbDefault.Name, Me.Height, rbDefault.Height)
        rbDefault.Width = pr_resize.GetWidth(rbDefault.Name, Me.Width, rbDefault.Width)
        pr_resize.SetFontSize(rbDefault, pr_resize.GetFontSize(rbDefault.Name, Me.Width, Me.Height, rbDefault.Font.SizeInPoints))
        ' rbPasswdC, like rbPasswd in the reports group, gets bounds only.
        rbPasswdC.Top = pr_resize.GetTop(rbPasswdC.Name, Me.Height, rbPasswdC.Top)
        rbPasswdC.Left = pr_resize.GetLeft(rbPasswdC.Name, Me.Width, rbPasswdC.Left)
        rbPasswdC.Height = pr_resize.GetHeight(rbPasswdC.Name, Me.Height, rbPasswdC.Height)
        rbPasswdC.Width = pr_resize.GetWidth(rbPasswdC.Name, Me.Width, rbPasswdC.Width)

        ' For the popups, only Height and Width are set. Top and Left are never touched here, so
        ' each popup keeps its current position as its size changes. No font is rescaled for the
        ' popups either.
        daqAlertClean.Height = pr_resize.GetHeight(daqAlertClean.Name, Me.Height, daqAlertClean.Height)
        ' daqAlertClean is resized whether or not it is showing. Since its Top and Left are kept,
        ' a popup that grows extends right and down from where it sits. A large enough size can
        ' push its lower or right edge past the form's client area.
        daqAlertClean.Width = pr_resize.GetWidth(daqAlertClean.Name, Me.Width, daqAlertClean.Width)
        daqAlertContinueAnalysis.Height = pr_resize.GetHeight(daqAlertContinueAnalysis.Name, Me.Height, daqAlertContinueAnalysis.Height)
        daqAlertContinueAnalysis.Width = pr_resize.GetWidth(daqAlertContinueAnalysis.Name, Me.Width, daqAlertContinueAnalysis.Width)
        ' Each popup is keyed by its own Name, so popups of the same kind can still be given
        ' different sizes.
        daqAlertCorrectionFactor.Height = pr_resize.GetHeight(daqAlertCorrectionFactor.Name, Me.Height, daqAlertCorrectionFactor.Height)
        daqAlertCorrectionFactor.Width = pr_resize.GetWidth(daqAlertCorrectionFactor.Name, Me.Width, daqAlertCorrectionFactor.Width)
        daqAlertEndAnalysis.Height = pr_resize.GetHeight(daqAlertEndAnalysis.Name, Me.Height, daqAlertEndAnalysis.Height)
        daqAlertEndAnalysis.Width = pr_resize.GetWidth(daqAlertEndAnalysis.Name, Me.Width, daqAlertEndAnalysis.Width)
        ' daqAlertMessage and daqErrorMessage are sized by separate rules, even though both are
        ' message popups.
        daqAlertMessage.Height = pr_resize.GetHeight(daqAlertMessage.Name, Me.Height, daqAlertMessage.Height)
        daqAlertMessage.Width = pr_resize.GetWidth(daqAlertMessage.Name, Me.Width, daqAlertMessage.Width)
        daqErrorMessage.Height = pr_resize.GetHeight(daqErrorMessage.Name, Me.Height, daqErrorMessage.Height)
        daqErrorMessage.Width = pr_resize.GetWidth(daqErrorMessage.Name, Me.Width, daqErrorMessage.Width)
        ' The popups from daqPopUpExport onward follow the same two-lookup pattern with no
        ' position or font change.
        daqPopUpExport.Height = pr_resize.GetHeight(daqPopUpExport.Name, Me.Height, daqPopUpExport.Height)
        daqPopUpExport.Width = pr_resize.GetWidth(daqPopUpExport.Name, Me.Width, daqPopUpExport.Width)
        daqPopUpProbeCalibration.Height = pr_resize.GetHeight(daqPopUpProbeCalibration.Name, Me.Height, daqPopUpProbeCalibration.Height)
        daqPopUpProbeCalibration.Width = pr_resize.GetWidth(daqPopUpProbeCalibration.Name, Me.Width, daqPopUpProbeCalibration.Width)
        daqPopUpSelectProject.Height = pr_resize.GetHeight(daqPopUpSelectProject.Name, Me.Height, daqPopUpSelectProject.Height)
        daqPopUpSelectProject.Width = pr_resize.GetWidth(daqPopUpSelectProject.Name, Me.Width, daqPopUpSelectProject.Width)
        daqPopUpTemperatureCalibration.Height = pr_resize.GetHeight(daqPopUpTemperatureCalibration.Name, Me.Height, daqPopUpTemperatureCalibration.Height)
        daqPopUpTemperatureCalibration.Width = pr_resize.GetWidth(daqPopUpTemperatureCalibration.Name, Me.Width, daqPopUpTemperatureCalibration.Width)
        daqPopUpSetGraphic.Height = pr_resize.GetHeight(daqPopUpSetGraphic.Name, Me.Height, daqPopUpSetGraphic.Height)
        daqPopUpSetGraphic.Width = pr_resize.GetWidth(daqPopUpSetGraphic.Name, Me.Width, daqPopUpSetGraphic.Width)
        daqPopUpSetNote.Height = pr_resize.GetHeight(daqPopUpSetNote.Name, Me.Height, daqPopUpSetNote.Height)
        daqPopUpSetNote.Width = pr_resize.GetWidth(daqPopUpSetNote.Name, Me.Width, daqPopUpSetNote.Width)
        daqPopUpStartAnalysis.Height = pr_resize.GetHeight(daqPopUpStartAnalysis.Name, Me.Height, daqPopUpStartAnalysis.Height)
        daqPopUpStartAnalysis.Width = pr_resize.GetWidth(daqPopUpStartAnalysis.Name, Me.Width, daqPopUpStartAnalysis.Width)
        ' daqPopUpPassword is sized from Me.Height and Me.Width like the rest, so its size follows
        ' the outer window rather than the client area.
        daqPopUpPassword.Height = pr_resize.GetHeight(daqPopUpPassword.Name, Me.Height, daqPopUpPassword.Height)
        daqPopUpPassword.Width = pr_resize.GetWidth(daqPopUpPassword.Name, Me.Width, daqPopUpPassword.Width)
        ' daqPopUpValue is the last control laid out. An exception thrown by any earlier call
        ' leaves it and every other control after that point with their old bounds.
        daqPopUpValue.Height = pr_resize.GetHeight(daqPopUpValue.Name, Me.Height, daqPopUpValue.Height)
        ' The method returns after this line with no further layout call. Each control has already
        ' raised its own size and font change notifications, and those make it repaint at its new
        ' bounds.
        daqPopUpValue.Width = pr_resize.GetWidth(daqPopUpValue.Name, Me.Width, daqPopUpValue.Width)


    End Sub

End Class
