Partial Public Class RfPanel2
    Inherits Telerik.WinControls.UI.RadForm


    ''' <summary>
    ''' Rescales the listed controls against the form's current outer size. Each value comes from
    ''' pr_resizeGraphic, called with the control's Name, the form dimension on the same axis and
    ''' the value the control holds at that moment. The result replaces that value. A control not
    ''' listed here keeps whatever bounds and font it already has. A control added to the form is
    ''' therefore not scaled until a block for it is written here.
    ''' </summary>
    Private Sub prs_resizeGraphic()
        ' Me.Height and Me.Width are the whole window, title bar and borders included, not the
        ' ClientSize. Every helper call therefore receives outer dimensions.
        rpPanels.Top = pr_resizeGraphic.GetTop(rpPanels.Name, Me.Height, rpPanels.Top)
        ' The Name string is the key handed to the helper. Renaming a control changes the key for
        ' all of its calls at once.
        rpPanels.Left = pr_resizeGraphic.GetLeft(rpPanels.Name, Me.Width, rpPanels.Left)
        ' The third argument is the control's value as it stands now, and after this line that
        ' value is the scaled one. Running the method a second time hands the already-scaled
        ' values back in, not the starting ones.
        rpPanels.Height = pr_resizeGraphic.GetHeight(rpPanels.Name, Me.Height, rpPanels.Height)
        ' Vertical values always pair Me.Height with Top and Height, and horizontal ones pair
        ' Me.Width with Left and Width. A copied block with the dimension swapped still compiles
        ' but scales that control on the wrong axis.
        rpPanels.Width = pr_resizeGraphic.GetWidth(rpPanels.Name, Me.Width, rpPanels.Width)

        ' Top, Left, Height and Width are four separate bounds changes in Windows Forms. Between
        ' them the control briefly has its new position with its old size, and a Move, Resize or
        ' Layout handler on it sees that intermediate state. Windows Forms also holds Height and
        ' Width within MinimumSize and MaximumSize when those are set, so the stored value can
        ' differ from the one returned. This label has no Font line, so its text size stays fixed
        ' at any window size.
        rlDeviceColor.Top = pr_resizeGraphic.GetTop(rlDeviceColor.Name, Me.Height, rlDeviceColor.Top)
        ' Top and Left are measured from the top-left of the control's parent, not from the form.
        ' For a control that sits inside a panel, the value the helper returns is therefore a
        ' position within that panel, even though the dimension passed in is always the whole
        ' form's outer Width or Height. A helper that treats the value as a position on the form
        ' would put a nested control in the wrong place.
        rlDeviceColor.Left = pr_resizeGraphic.GetLeft(rlDeviceColor.Name, Me.Width, rlDeviceColor.Left)
        ' When rlDeviceColor sizes itself to its own text, its layout can replace the Height and
        ' Width written here with a measured size. It has no Font line anywhere in the method, so
        ' the measured size stays the same from run to run while the bounds the helper asks for
        ' keep changing. The two can then disagree, and the control's own settings decide which
        ' one is shown.
        rlDeviceColor.Height = pr_resizeGraphic.GetHeight(rlDeviceColor.Name, Me.Height, rlDeviceColor.Height)
        ' A right edge is Left plus Width, and a bottom edge is Top plus Height, so an edge is
        ' final only after both of its lines have run. For example, with Left set to 20 on the
        ' line above and GetWidth returning 80 here, Right becomes 100 only at this line. Code
        ' that reads Right between the two lines sees 20 plus the old Width.
        rlDeviceColor.Width = pr_resizeGraphic.GetWidth(rlDeviceColor.Name, Me.Width, rlDeviceColor.Width)

        ' rpPanels was resized first. Windows Forms re-lays out anchored or docked children as
        ' soon as a container's size changes. A control that sits in an earlier container is
        ' therefore read here after that adjustment, and its scaled value is built on top of it.
        rbControlPanel.Top = pr_resizeGraphic.GetTop(rbControlPanel.Name, Me.Height, rbControlPanel.Top)
        ' Every block repeats one pattern: on each line the control is both the target and the
        ' source of Name and of the current value. When a block is copied for a new control, every
        ' one of those references has to be renamed. One left over from the copied block still
        ' compiles, and it either scales the wrong control or hands the helper the wrong key.
        rbControlPanel.Left = pr_resizeGraphic.GetLeft(rbControlPanel.Name, Me.Width, rbControlPanel.Left)
        ' If any helper call throws, the method stops at that point. Controls above it are already
        ' scaled, the one being processed may be half moved, and those below are untouched.
        ' Running the method again then scales the earlier controls a second time from their
        ' already-scaled values, so a failure part way through leaves the form out of step with
        ' itself.
        rbControlPanel.Height = pr_resizeGraphic.GetHeight(rbControlPanel.Name, Me.Height, rbControlPanel.Height)
        rbControlPanel.Width = pr_resizeGraphic.GetWidth(rbControlPanel.Name, Me.Width, rbControlPanel.Width)

        ' rbControlPanel, rbGraphicPanel, rbParametersPanel and rbSettingsPanel receive bounds
        ' only and no Font line, so their text keeps the point size it had, while several panels
        ' further down get both. Giving one of these four a Font line would also change the text
        ' size of any child that inherits its font, as with the panels that already have one.
        rbGraphicPanel.Top = pr_resizeGraphic.GetTop(rbGraphicPanel.Name, Me.Height, rbGraphicPanel.Top)
        rbGraphicPanel.Left = pr_resizeGraphic.GetLeft(rbGraphicPanel.Name, Me.Width, rbGraphicPanel.Left)
        rbGraphicPanel.Height = pr_resizeGraphic.GetHeight(rbGraphicPanel.Name, Me.Height, rbGraphicPanel.Height)
        rbGraphicPanel.Width = pr_resizeGraphic.GetWidth(rbGraphicPanel.Name, Me.Width, rbGraphicPanel.Width)

        rbParametersPanel.Top = pr_resizeGraphic.GetTop(rbParametersPanel.Name, Me.Height, rbParametersPanel.Top)
        rbParametersPanel.Left = pr_resizeGraphic.GetLeft(rbParametersPanel.Name, Me.Width, rbParametersPanel.Left)
        rbParametersPanel.Height = pr_resizeGraphic.GetHeight(rbParametersPanel.Name, Me.Height, rbParametersPanel.Height)
        rbParametersPanel.Width = pr_resizeGraphic.GetWidth(rbParametersPanel.Name, Me.Width, rbParametersPanel.Width)

        ' Me.Height and Me.Width are read again in every call rather than once at the top, and the
        ' method does not check WindowState. Whatever outer size the form reports at each moment
        ' is what the helper receives. If something set off by a child's change altered the form's
        ' own size mid-run, later controls would be scaled against different numbers from earlier
        ' ones.
        rbSettingsPanel.Top = pr_resizeGraphic.GetTop(rbSettingsPanel.Name, Me.Height, rbSettingsPanel.Top)
        rbSettingsPanel.Left = pr_resizeGraphic.GetLeft(rbSettingsPanel.Name, Me.Width, rbSettingsPanel.Left)
        rbSettingsPanel.Height = pr_resizeGraphic.GetHeight(rbSettingsPanel.Name, Me.Height, rbSettingsPanel.Height)
        rbSettingsPanel.Width = pr_resizeGraphic.GetWidth(rbSettingsPanel.Name, Me.Width, rbSettingsPanel.Width)

        ' rbStandBy, rbDefrost and rbOFF get new bounds only, and their text keeps its current
        ' size.
        rbStandBy.Top = pr_resizeGraphic.GetTop(rbStandBy.Name, Me.Height, rbStandBy.Top)
        ' These three buttons keep their font while their bounds follow the window. As the window
        ' shrinks, the same text takes up more of each button. Once GetWidth or GetHeight returns
        ' less than the text needs, the text is clipped or wrapped according to the button's own
        ' settings. As the window grows, the text stays small inside a larger button.
        rbStandBy.Left = pr_resizeGraphic.GetLeft(rbStandBy.Name, Me.Width, rbStandBy.Left)
        ' Because the current Height goes in and the result replaces it, repeated runs compound.
        ' For example, if GetHeight turned 100 into 110 at some window size by applying a fixed
        ' ratio, a second run at that same size would receive 110 and return 121, and a third 133
        ' once rounded to whole pixels. Whether a second run leaves the value alone depends
        ' entirely on how the helper treats its third argument.
        rbStandBy.Height = pr_resizeGraphic.GetHeight(rbStandBy.Name, Me.Height, rbStandBy.Height)
        rbStandBy.Width = pr_resizeGraphic.GetWidth(rbStandBy.Name, Me.Width, rbStandBy.Width)

        rbDefrost.Top = pr_resizeGraphic.GetTop(rbDefrost.Name, Me.Height, rbDefrost.Top)
        rbDefrost.Left = pr_resizeGraphic.GetLeft(rbDefrost.Name, Me.Width, rbDefrost.Left)
        ' Top, Left, Height and Width are Integer properties measured in whole pixels. Any
        ' fraction in the helper's arithmetic is gone once the value is stored, and the next run
        ' reads back the rounded number. Small losses or gains from each run can therefore add up
        ' over many resizes instead of cancelling out.
        rbDefrost.Height = pr_resizeGraphic.GetHeight(rbDefrost.Name, Me.Height, rbDefrost.Height)
        rbDefrost.Width = pr_resizeGraphic.GetWidth(rbDefrost.Name, Me.Width, rbDefrost.Width)

        rbOFF.Top = pr_resizeGraphic.GetTop(rbOFF.Name, Me.Height, rbOFF.Top)
        rbOFF.Left = pr_resizeGraphic.GetLeft(rbOFF.Name, Me.Width, rbOFF.Left)
        rbOFF.Height = pr_resizeGraphic.GetHeight(rbOFF.Name, Me.Height, rbOFF.Height)
        rbOFF.Width = pr_resizeGraphic.GetWidth(rbOFF.Name, Me.Width, rbOFF.Width)

        ' rbStartStopClean is the first control in the method to have its font replaced, and every
        ' control above it keeps its font. From here on each block decides on its own whether a
        ' Font line follows its four bounds lines. That line is the only thing in this method that
        ' makes a control's text follow the window.
        rbStartStopClean.Top = pr_resizeGraphic.GetTop(rbStartStopClean.Name, Me.Height, rbStartStopClean.Top)
        rbStartStopClean.Left = pr_resizeGraphic.GetLeft(rbStartStopClean.Name, Me.Width, rbStartStopClean.Left)
        rbStartStopClean.Height = pr_resizeGraphic.GetHeight(rbStartStopClean.Name, Me.Height, rbStartStopClean.Height)
        ' All of rbStartStopClean's bounds are written before its font changes. A control that
        ' measures its own size from its text can resize itself again when the new font arrives,
        ' so its final Height and Width may differ from what GetHeight and GetWidth returned. With
        ' the order swapped, the bounds lines could instead overwrite a size already measured from
        ' the new font.
        rbStartStopClean.Width = pr_resizeGraphic.GetWidth(rbStartStopClean.Name, Me.Width, rbStartStopClean.Width)
        ' A Font cannot be changed in place, so a new one is built. Family and style are copied
        ' from the current font and only the size changes. The size goes in as SizeInPoints, and
        ' this constructor takes its size in points. For example, a 12 pixel font at 96 DPI
        ' reports 9 points. If GetFontSize returned 9 unchanged, the new font would be a 9 point
        ' font of the same apparent size, now stored in points. GetFontSize receives both form
        ' dimensions, unlike the bounds calls. The Font constructor throws ArgumentException for a
        ' size that is zero, negative or not finite. GetFontSize therefore has to return a
        ' positive finite number for every name passed to it.
        pr_resizeGraphic.SetFontSize(rbStartStopClean, pr_resizeGraphic.GetFontSize(rbStartStopClean.Name, Me.Width, Me.Height, rbStartStopClean.Font.SizeInPoints))

        ' Like the bounds, the font size read here is the current one, so each run scales from the
        ' size left by the previous run.
        rpSample.Top = pr_resizeGraphic.GetTop(rpSample.Name, Me.Height, rpSample.Top)
        ' Children of rpSample keep positions relative to the panel, so moving the panel carries
        ' them along without their own Top or Left changing. A child that is also listed further
        ' down therefore has its place on the form changed twice: through the panel's new Left and
        ' Top, and through its own scaled offset inside the panel.
        rpSample.Left = pr_resizeGraphic.GetLeft(rpSample.Name, Me.Width, rpSample.Left)
        ' The outer Height includes the title bar and the top and bottom borders. For example, if
        ' those took 40 of 640 pixels, the helper sees 640 while the client area the controls
        ' occupy is 600 tall. Any proportion worked out against the outer size therefore differs
        ' slightly from one worked out against the client area, and the difference grows or
        ' shrinks with the window.
        rpSample.Height = pr_resizeGraphic.GetHeight(rpSample.Name, Me.Height, rpSample.Height)
        ' rpSample's Height and Width are final before its Font line runs. Any layout its children
        ' go through when the panel's font changes is therefore worked out against the panel's new
        ' size. With the steps reversed, that layout would run against the old size first.
        rpSample.Width = pr_resizeGraphic.GetWidth(rpSample.Name, Me.Width, rpSample.Width)
        ' In Windows Forms, a control with no Font of its own takes its parent's. If any later
        ' control sits inside this panel and inherits its font, that control reports the
        ' already-scaled size in its own Font line below, and its size is scaled a second time.
        ' Once such a control is assigned a Font, it no longer follows the panel.
        pr_resizeGraphic.SetFontSize(rpSample, pr_resizeGraphic.GetFontSize(rpSample.Name, Me.Width, Me.Height, rpSample.Font.SizeInPoints))

        ' A picture box: only its bounds are scaled.
        pbSample.Top = pr_resizeGraphic.GetTop(pbSample.Name, Me.Height, pbSample.Top)
        ' If pbSample sits inside rpSample and is anchored to its right or bottom edge, Windows
        ' Forms has already moved or stretched it when rpSample's Width and Height changed above.
        ' For example, with a right anchor and rpSample growing from 300 to 350 pixels wide,
        ' pbSample's Left has already gone up by 50 before this line reads it, and GetLeft scales
        ' from that moved value.
        pbSample.Left = pr_resizeGraphic.GetLeft(pbSample.Name, Me.Width, pbSample.Left)
        pbSample.Height = pr_resizeGraphic.GetHeight(pbSample.Name, Me.Height, pbSample.Height)
        ' Only the box's bounds change here, and the image it holds is not resized by these lines.
        ' How the picture fills the new box, whether stretched, zoomed, centred or clipped,
        ' follows the box's own size mode. A box that grows can therefore leave empty space around
        ' an image that is not stretched.
        pbSample.Width = pr_resizeGraphic.GetWidth(pbSample.Name, Me.Width, pbSample.Width)

        ' rbScaleUp and rbScaleDown get new bounds but keep their font size.
        rbScaleUp.Top = pr_resizeGraphic.GetTop(rbScaleUp.Name, Me.Height, rbScaleUp.Top)
        rbScaleUp.Left = pr_resizeGraphic.GetLeft(rbScaleUp.Name, Me.Width, rbScaleUp.Left)
        rbScaleUp.Height = pr_resizeGraphic.GetHeight(rbScaleUp.Name, Me.Height, rbScaleUp.Height)
        rbScaleUp.Width = pr_resizeGraphic.GetWidth(rbScaleUp.Name, Me.Width, rbScaleUp.Width)

        rbScaleDown.Top = pr_resizeGraphic.GetTop(rbScaleDown.Name, Me.Height, rbScaleDown.Top)
        rbScaleDown.Left = pr_resizeGraphic.GetLeft(rbScaleDown.Name, Me.Width, rbScaleDown.Left)
        rbScaleDown.Height = pr_resizeGraphic.GetHeight(rbScaleDown.Name, Me.Height, rbScaleDown.Height)
        rbScaleDown.Width = pr_resizeGraphic.GetWidth(rbScaleDown.Name, Me.Width, rbScaleDown.Width)

        rlSampleConductivity.Top = pr_resizeGraphic.GetTop(rlSampleConductivity.Name, Me.Height, rlSampleConductivity.Top)
        rlSampleConductivity.Left = pr_resizeGraphic.GetLeft(rlSampleConductivity.Name, Me.Width, rlSampleConductivity.Left)
        rlSampleConductivity.Height = pr_resizeGraphic.GetHeight(rlSampleConductivity.Name, Me.Height, rlSampleConductivity.Height)
        rlSampleConductivity.Width = pr_resizeGraphic.GetWidth(rlSampleConductivity.Name, Me.Width, rlSampleConductivity.Width)
        ' From here on most labels and check boxes also get their font scaled, each by its own
        ' name. A label and its neighbour stay in proportion only if the helper returns matching
        ' factors for both names.
        pr_resizeGraphic.SetFontSize(rlSampleConductivity, pr_resizeGraphic.GetFontSize(rlSampleConductivity.Name, Me.Width, Me.Height, rlSampleConductivity.Font.SizeInPoints))

        ' Suppose rlSampleConductivityL inherits its font from a panel whose Font line has already
        ' run. The size it reports is then the panel's new one. For example, if the panel went
        ' from 10 points to 12 and the helper scales by 1.2, this label would receive 12 and end
        ' at 14.4 points. A neighbouring label with its own 10 point font would end at 12.
        rlSampleConductivityL.Top = pr_resizeGraphic.GetTop(rlSampleConductivityL.Name, Me.Height, rlSampleConductivityL.Top)
        rlSampleConductivityL.Left = pr_resizeGraphic.GetLeft(rlSampleConductivityL.Name, Me.Width, rlSampleConductivityL.Left)
        rlSampleConductivityL.Height = pr_resizeGraphic.GetHeight(rlSampleConductivityL.Name, Me.Height, rlSampleConductivityL.Height)
        rlSampleConductivityL.Width = pr_resizeGraphic.GetWidth(rlSampleConductivityL.Name, Me.Width, rlSampleConductivityL.Width)
        ' GetFontSize takes the form's Width before its Height, the reverse of the order in which
        ' these blocks write Top and Left. Both are Integers, so passing them the other way round
        ' compiles and runs without complaint. Any helper that weighs the two axes differently
        ' would then size the text from the wrong one.
        pr_resizeGraphic.SetFontSize(rlSampleConductivityL, pr_resizeGraphic.GetFontSize(rlSampleConductivityL.Name, Me.Width, Me.Height, rlSampleConductivityL.Font.SizeInPoints))

        rlSampleConductivityL1.Top = pr_resizeGraphic.GetTop(rlSampleConductivityL1.Name, Me.Height, rlSampleConductivityL1.Top)
        rlSampleConductivityL1.Left = pr_resizeGraphic.GetLeft(rlSampleConductivityL1.Name, Me.Width, rlSampleConductivityL1.Left)
        rlSampleConductivityL1.Height = pr_resizeGraphic.GetHeight(rlSampleConductivityL1.Name, Me.Height, rlSampleConductivityL1.Height)
        rlSampleConductivityL1.Width = pr_resizeGraphic.GetWidth(rlSampleConductivityL1.Name, Me.Width, rlSampleConductivityL1.Width)
        ' SizeInPoints is read from the font the control has at this line. Writing Top, Left,
        ' Height and Width leaves a font untouched, so this is still the size from before this
        ' run. The exception is a control that inherits its font, when a parent's Font line above
        ' has already replaced it.
        pr_resizeGraphic.SetFontSize(rlSampleConductivityL1, pr_resizeGraphic.GetFontSize(rlSampleConductivityL1.Name, Me.Width, Me.Height, rlSampleConductivityL1.Font.SizeInPoints))

        rlSampleConductivityL2.Top = pr_resizeGraphic.GetTop(rlSampleConductivityL2.Name, Me.Height, rlSampleConductivityL2.Top)
        rlSampleConductivityL2.Left = pr_resizeGraphic.GetLeft(rlSampleConductivityL2.Name, Me.Width, rlSampleConductivityL2.Left)
        rlSampleConductivityL2.Height = pr_resizeGraphic.GetHeight(rlSampleConductivityL2.Name, Me.Height, rlSampleConductivityL2.Height)
        rlSampleConductivityL2.Width = pr_resizeGraphic.GetWidth(rlSampleConductivityL2.Name, Me.Width, rlSampleConductivityL2.Width)
        pr_resizeGraphic.SetFontSize(rlSampleConductivityL2, pr_resizeGraphic.GetFontSize(rlSampleConductivityL2.Name, Me.Width, Me.Height, rlSampleConductivityL2.Font.SizeInPoints))

        rlSampleTemperature.Top = pr_resizeGraphic.GetTop(rlSampleTemperature.Name, Me.Height, rlSampleTemperature.Top)
        rlSampleTemperature.Left = pr_resizeGraphic.GetLeft(rlSampleTemperature.Name, Me.Width, rlSampleTemperature.Left)
        rlSampleTemperature.Height = pr_resizeGraphic.GetHeight(rlSampleTemperature.Name, Me.Height, rlSampleTemperature.Height)
        rlSampleTemperature.Width = pr_resizeGraphic.GetWidth(rlSampleTemperature.Name, Me.Width, rlSampleTemperature.Width)
        pr_resizeGraphic.SetFontSize(rlSampleTemperature, pr_resizeGraphic.GetFontSize(rlSampleTemperature.Name, Me.Width, Me.Height, rlSampleTemperature.Font.SizeInPoints))

        rlSampleTemperatureL.Top = pr_resizeGraphic.GetTop(rlSampleTemperatureL.Name, Me.Height, rlSampleTemperatureL.Top)
        rlSampleTemperatureL.Left = pr_resizeGraphic.GetLeft(rlSampleTemperatureL.Name, Me.Width, rlSampleTemperatureL.Left)
        rlSampleTemperatureL.Height = pr_resizeGraphic.GetHeight(rlSampleTemperatureL.Name, Me.Height, rlSampleTemperatureL.Height)
        rlSampleTemperatureL.Width = pr_resizeGraphic.GetWidth(rlSampleTemperatureL.Name, Me.Width, rlSampleTemperatureL.Width)
        pr_resizeGraphic.SetFontSize(rlSampleTemperatureL, pr_resizeGraphic.GetFontSize(rlSampleTemperatureL.Name, Me.Width, Me.Height, rlSampleTemperatureL.Font.SizeInPoints))

        labAdminUser.Top = pr_resizeGraphic.GetTop(labAdminUser.Name, Me.Height, labAdminUser.Top)
        labAdminUser.Left = pr_resizeGraphic.GetLeft(labAdminUser.Name, Me.Width, labAdminUser.Left)
        labAdminUser.Height = pr_resizeGraphic.GetHeight(labAdminUser.Name, Me.Height, labAdminUser.Height)
        labAdminUser.Width = pr_resizeGraphic.GetWidth(labAdminUser.Name, Me.Width, labAdminUser.Width)
        pr_resizeGraphic.SetFontSize(labAdminUser, pr_resizeGraphic.GetFontSize(labAdminUser.Name, Me.Width, Me.Height, labAdminUser.Font.SizeInPoints))

        ' The method checks no state before scaling. rcbISTCDissolution and rcbStabilabSimulation,
        ' like every other listed control, are rescaled whether or not they are visible or
        ' enabled. A hidden control therefore appears at its latest scaled bounds and font when it
        ' is shown, without this method having to run again.
        rcbISTCDissolution.Top = pr_resizeGraphic.GetTop(rcbISTCDissolution.Name, Me.Height, rcbISTCDissolution.Top)
        rcbISTCDissolution.Left = pr_resizeGraphic.GetLeft(rcbISTCDissolution.Name, Me.Width, rcbISTCDissolution.Left)
        rcbISTCDissolution.Height = pr_resizeGraphic.GetHeight(rcbISTCDissolution.Name, Me.Height, rcbISTCDissolution.Height)
        rcbISTCDissolution.Width = pr_resizeGraphic.GetWidth(rcbISTCDissolution.Name, Me.Width, rcbISTCDissolution.Width)
        pr_resizeGraphic.SetFontSize(rcbISTCDissolution, pr_resizeGraphic.GetFontSize(rcbISTCDissolution.Name, Me.Width, Me.Height, rcbISTCDissolution.Font.SizeInPoints))

        rcbStabilabSimulation.Top = pr_resizeGraphic.GetTop(rcbStabilabSimulation.Name, Me.Height, rcbStabilabSimulation.Top)
        rcbStabilabSimulation.Left = pr_resizeGraphic.GetLeft(rcbStabilabSimulation.Name, Me.Width, rcbStabilabSimulation.Left)
        rcbStabilabSimulation.Height = pr_resizeGraphic.GetHeight(rcbStabilabSimulation.Name, Me.Height, rcbStabilabSimulation.Height)
        rcbStabilabSimulation.Width = pr_resizeGraphic.GetWidth(rcbStabilabSimulation.Name, Me.Width, rcbStabilabSimulation.Width)
        pr_resizeGraphic.SetFontSize(rcbStabilabSimulation, pr_resizeGraphic.GetFontSize(rcbStabilabSimulation.Name, Me.Width, Me.Height, rcbStabilabSimulation.Font.SizeInPoints))

        ' rpBath is a panel with its own Font line. The inherited-font rule noted at rpSample
        ' applies to anything placed inside it.
        rpBath.Top = pr_resizeGraphic.GetTop(rpBath.Name, Me.Height, rpBath.Top)
        rpBath.Left = pr_resizeGraphic.GetLeft(rpBath.Name, Me.Width, rpBath.Left)
        rpBath.Height = pr_resizeGraphic.GetHeight(rpBath.Name, Me.Height, rpBath.Height)
        ' Anchored children of rpBath are adjusted as each of its bounds lines runs. Those
        ' anchored to the bottom move when the Height line above changes its size, and those
        ' anchored to the right move at this Width line. Each of those adjustments lands before
        ' the child's own block further down reads its Top or Left.
        rpBath.Width = pr_resizeGraphic.GetWidth(rpBath.Name, Me.Width, rpBath.Width)
        pr_resizeGraphic.SetFontSize(rpBath, pr_resizeGraphic.GetFontSize(rpBath.Name, Me.Width, Me.Height, rpBath.Font.SizeInPoints))

        ' The level, heater and cooler pictures come in On/Off pairs, each scaled under its own
        ' name. The two of a pair keep the same bounds only if the helper returns the same values
        ' for both names.
        pbLevelOn.Top = pr_resizeGraphic.GetTop(pbLevelOn.Name, Me.Height, pbLevelOn.Top)
        pbLevelOn.Left = pr_resizeGraphic.GetLeft(pbLevelOn.Name, Me.Width, pbLevelOn.Left)
        pbLevelOn.Height = pr_resizeGraphic.GetHeight(pbLevelOn.Name, Me.Height, pbLevelOn.Height)
        pbLevelOn.Width = pr_resizeGraphic.GetWidth(pbLevelOn.Name, Me.Width, pbLevelOn.Width)

        pbLevelOff.Top = pr_resizeGraphic.GetTop(pbLevelOff.Name, Me.Height, pbLevelOff.Top)
        pbLevelOff.Left = pr_resizeGraphic.GetLeft(pbLevelOff.Name, Me.Width, pbLevelOff.Left)
        pbLevelOff.Height = pr_resizeGraphic.GetHeight(pbLevelOff.Name, Me.Height, pbLevelOff.Height)
        pbLevelOff.Width = pr_resizeGraphic.GetWidth(pbLevelOff.Name, Me.Width, pbLevelOff.Width)

        pbHeaterOn.Top = pr_resizeGraphic.GetTop(pbHeaterOn.Name, Me.Height, pbHeaterOn.Top)
        pbHeaterOn.Left = pr_resizeGraphic.GetLeft(pbHeaterOn.Name, Me.Width, pbHeaterOn.Left)
        pbHeaterOn.Height = pr_resizeGraphic.GetHeight(pbHeaterOn.Name, Me.Height, pbHeaterOn.Height)
        pbHeaterOn.Width = pr_resizeGraphic.GetWidth(pbHeaterOn.Name, Me.Width, pbHeaterOn.Width)

        pbHeaterOff.Top = pr_resizeGraphic.GetTop(pbHeaterOff.Name, Me.Height, pbHeaterOff.Top)
        pbHeaterOff.Left = pr_resizeGraphic.GetLeft(pbHeaterOff.Name, Me.Width, pbHeaterOff.Left)
        pbHeaterOff.Height = pr_resizeGraphic.GetHeight(pbHeaterOff.Name, Me.Height, pbHeaterOff.Height)
        pbHeaterOff.Width = pr_resizeGraphic.GetWidth(pbHeaterOff.Name, Me.Width, pbHeaterOff.Width)

        pbCoolerOn.Top = pr_resizeGraphic.GetTop(pbCoolerOn.Name, Me.Height, pbCoolerOn.Top)
        pbCoolerOn.Left = pr_resizeGraphic.GetLeft(pbCoolerOn.Name, Me.Width, pbCoolerOn.Left)
        pbCoolerOn.Height = pr_resizeGraphic.GetHeight(pbCoolerOn.Name, Me.Height, pbCoolerOn.Height)
        pbCoolerOn.Width = pr_resizeGraphic.GetWidth(pbCoolerOn.Name, Me.Width, pbCoolerOn.Width)

        pbCoolerOff.Top = pr_resizeGraphic.GetTop(pbCoolerOff.Name, Me.Height, pbCoolerOff.Top)
        pbCoolerOff.Left = pr_resizeGraphic.GetLeft(pbCoolerOff.Name, Me.Width, pbCoolerOff.Left)
        pbCoolerOff.Height = pr_resizeGraphic.GetHeight(pbCoolerOff.Name, Me.Height, pbCoolerOff.Height)
        pbCoolerOff.Width = pr_resizeGraphic.GetWidth(pbCoolerOff.Name, Me.Width, pbCoolerOff.Width)

        ' rlBathTemperature and rlBathUdm are read after rpBath's bounds and Font line and after
        ' all six pictures. If either label sits inside rpBath and has no font of its own, the
        ' SizeInPoints it passes on already includes rpBath's new size, as in the example at
        ' rlSampleConductivityL.
        rlBathTemperature.Top = pr_resizeGraphic.GetTop(rlBathTemperature.Name, Me.Height, rlBathTemperature.Top)
        rlBathTemperature.Left = pr_resizeGraphic.GetLeft(rlBathTemperature.Name, Me.Width, rlBathTemperature.Left)
        rlBathTemperature.Height = pr_resizeGraphic.GetHeight(rlBathTemperature.Name, Me.Height, rlBathTemperature.Height)
        rlBathTemperature.Width = pr_resizeGraphic.GetWidth(rlBathTemperature.Name, Me.Width, rlBathTemperature.Width)
        pr_resizeGraphic.SetFontSize(rlBathTemperature, pr_resizeGraphic.GetFontSize(rlBathTemperature.Name, Me.Width, Me.Height, rlBathTemperature.Font.SizeInPoints))

        rlBathUdm.Top = pr_resizeGraphic.GetTop(rlBathUdm.Name, Me.Height, rlBathUdm.Top)
        rlBathUdm.Left = pr_resizeGraphic.GetLeft(rlBathUdm.Name, Me.Width, rlBathUdm.Left)
        rlBathUdm.Height = pr_resizeGraphic.GetHeight(rlBathUdm.Name, Me.Height, rlBathUdm.Height)
        rlBathUdm.Width = pr_resizeGraphic.GetWidth(rlBathUdm.Name, Me.Width, rlBathUdm.Width)
        pr_resizeGraphic.SetFontSize(rlBathUdm, pr_resizeGraphic.GetFontSize(rlBathUdm.Name, Me.Width, Me.Height, rlBathUdm.Font.SizeInPoints))

        ' rpBattery, like the other panels with a Font line, changes the size inherited by any
        ' child without its own font.
        rpBattery.Top = pr_resizeGraphic.GetTop(rpBattery.Name, Me.Height, rpBattery.Top)
        rpBattery.Left = pr_resizeGraphic.GetLeft(rpBattery.Name, Me.Width, rpBattery.Left)
        rpBattery.Height = pr_resizeGraphic.GetHeight(rpBattery.Name, Me.Height, rpBattery.Height)
        rpBattery.Width = pr_resizeGraphic.GetWidth(rpBattery.Name, Me.Width, rpBattery.Width)
        pr_resizeGraphic.SetFontSize(rpBattery, pr_resizeGraphic.GetFontSize(rpBattery.Name, Me.Width, Me.Height, rpBattery.Font.SizeInPoints))

        rlBattery.Top = pr_resizeGraphic.GetTop(rlBattery.Name, Me.Height, rlBattery.Top)
        rlBattery.Left = pr_resizeGraphic.GetLeft(rlBattery.Name, Me.Width, rlBattery.Left)
        rlBattery.Height = pr_resizeGraphic.GetHeight(rlBattery.Name, Me.Height, rlBattery.Height)
        rlBattery.Width = pr_resizeGraphic.GetWidth(rlBattery.Name, Me.Width, rlBattery.Width)
        pr_resizeGraphic.SetFontSize(rlBattery, pr_resizeGraphic.GetFontSize(rlBattery.Name, Me.Width, Me.Height, rlBattery.Font.SizeInPoints))

        ' ubBattery gets new bounds only.
        ubBattery.Top = pr_resizeGraphic.GetTop(ubBattery.Name, Me.Height, ubBattery.Top)
        ubBattery.Left = pr_resizeGraphic.GetLeft(ubBattery.Name, Me.Width, ubBattery.Left)
        ubBattery.Height = pr_resizeGraphic.GetHeight(ubBattery.Name, Me.Height, ubBattery.Height)
        ubBattery.Width = pr_resizeGraphic.GetWidth(ubBattery.Name, Me.Width, ubBattery.Width)

        ' rlVolt and rlBattery each get a Font line, while ubBattery between them keeps its font.
        ' Any text drawn by ubBattery therefore stays the same size while the labels beside it
        ' grow or shrink with the window.
        rlVolt.Top = pr_resizeGraphic.GetTop(rlVolt.Name, Me.Height, rlVolt.Top)
        rlVolt.Left = pr_resizeGraphic.GetLeft(rlVolt.Name, Me.Width, rlVolt.Left)
        rlVolt.Height = pr_resizeGraphic.GetHeight(rlVolt.Name, Me.Height, rlVolt.Height)
        rlVolt.Width = pr_resizeGraphic.GetWidth(rlVolt.Name, Me.Width, rlVolt.Width)
        pr_resizeGraphic.SetFontSize(rlVolt, pr_resizeGraphic.GetFontSize(rlVolt.Name, Me.Width, Me.Height, rlVolt.Font.SizeInPoints))

        ' pbBluetooth gets new bounds only.
        pbBluetooth.Top = pr_resizeGraphic.GetTop(pbBluetooth.Name, Me.Height, pbBluetooth.Top)
        pbBluetooth.Left = pr_resizeGraphic.GetLeft(pbBluetooth.Name, Me.Width, pbBluetooth.Left)
        pbBluetooth.Height = pr_resizeGraphic.GetHeight(pbBluetooth.Name, Me.Height, pbBluetooth.Height)
        pbBluetooth.Width = pr_resizeGraphic.GetWidth(pbBluetooth.Name, Me.Width, pbBluetooth.Width)

        ' rpProbe gets a font. Children that inherit it are affected as described at rpSample.
        rpProbe.Top = pr_resizeGraphic.GetTop(rpProbe.Name, Me.Height, rpProbe.Top)
        rpProbe.Left = pr_resizeGraphic.GetLeft(rpProbe.Name, Me.Width, rpProbe.Left)
        rpProbe.Height = pr_resizeGraphic.GetHeight(rpProbe.Name, Me.Height, rpProbe.Height)
        rpProbe.Width = pr_resizeGraphic.GetWidth(rpProbe.Name, Me.Width, rpProbe.Width)
        pr_resizeGraphic.SetFontSize(rpProbe, pr_resizeGraphic.GetFontSize(rpProbe.Name, Me.Width, Me.Height, rpProbe.Font.SizeInPoints))

        ' rbCalibrate gets new bounds only, while the message label below also gets a new font
        ' size.
        rbCalibrate.Top = pr_resizeGraphic.GetTop(rbCalibrate.Name, Me.Height, rbCalibrate.Top)
        rbCalibrate.Left = pr_resizeGraphic.GetLeft(rbCalibrate.Name, Me.Width, rbCalibrate.Left)
        rbCalibrate.Height = pr_resizeGraphic.GetHeight(rbCalibrate.Name, Me.Height, rbCalibrate.Height)
        rbCalibrate.Width = pr_resizeGraphic.GetWidth(rbCalibrate.Name, Me.Width, rbCalibrate.Width)

        ' rlCalibrationMsg's Width comes from GetWidth, not from the length of its text. A longer
        ' message shown later at the scaled font may need more room than that Width. Nothing here
        ' measures the text, so whether it wraps, is clipped or stretches the label depends on the
        ' label's own settings.
        rlCalibrationMsg.Top = pr_resizeGraphic.GetTop(rlCalibrationMsg.Name, Me.Height, rlCalibrationMsg.Top)
        rlCalibrationMsg.Left = pr_resizeGraphic.GetLeft(rlCalibrationMsg.Name, Me.Width, rlCalibrationMsg.Left)
        rlCalibrationMsg.Height = pr_resizeGraphic.GetHeight(rlCalibrationMsg.Name, Me.Height, rlCalibrationMsg.Height)
        rlCalibrationMsg.Width = pr_resizeGraphic.GetWidth(rlCalibrationMsg.Name, Me.Width, rlCalibrationMsg.Width)
        pr_resizeGraphic.SetFontSize(rlCalibrationMsg, pr_resizeGraphic.GetFontSize(rlCalibrationMsg.Name, Me.Width, Me.Height, rlCalibrationMsg.Font.SizeInPoints))

        ' The probe-life bar gets a font too, so any text it draws follows the window size.
        rpbProbeLife.Top = pr_resizeGraphic.GetTop(rpbProbeLife.Name, Me.Height, rpbProbeLife.Top)
        rpbProbeLife.Left = pr_resizeGraphic.GetLeft(rpbProbeLife.Name, Me.Width, rpbProbeLife.Left)
        rpbProbeLife.Height = pr_resizeGraphic.GetHeight(rpbProbeLife.Name, Me.Height, rpbProbeLife.Height)
        rpbProbeLife.Width = pr_resizeGraphic.GetWidth(rpbProbeLife.Name, Me.Width, rpbProbeLife.Width)
        pr_resizeGraphic.SetFontSize(rpbProbeLife, pr_resizeGraphic.GetFontSize(rpbProbeLife.Name, Me.Width, Me.Height, rpbProbeLife.Font.SizeInPoints))

        rlProbeLife.Top = pr_resizeGraphic.GetTop(rlProbeLife.Name, Me.Height, rlProbeLife.Top)
        rlProbeLife.Left = pr_resizeGraphic.GetLeft(rlProbeLife.Name, Me.Width, rlProbeLife.Left)
        rlProbeLife.Height = pr_resizeGraphic.GetHeight(rlProbeLife.Name, Me.Height, rlProbeLife.Height)
        rlProbeLife.Width = pr_resizeGraphic.GetWidth(rlProbeLife.Name, Me.Width, rlProbeLife.Width)
        pr_resizeGraphic.SetFontSize(rlProbeLife, pr_resizeGraphic.GetFontSize(rlProbeLife.Name, Me.Width, Me.Height, rlProbeLife.Font.SizeInPoints))

        ' rpStatus is a panel with a Font line. A status label inside it that inherits its font
        ' already reports the scaled size when its own line runs.
        rpStatus.Top = pr_resizeGraphic.GetTop(rpStatus.Name, Me.Height, rpStatus.Top)
        rpStatus.Left = pr_resizeGraphic.GetLeft(rpStatus.Name, Me.Width, rpStatus.Left)
        rpStatus.Height = pr_resizeGraphic.GetHeight(rpStatus.Name, Me.Height, rpStatus.Height)
        rpStatus.Width = pr_resizeGraphic.GetWidth(rpStatus.Name, Me.Width, rpStatus.Width)
        pr_resizeGraphic.SetFontSize(rpStatus, pr_resizeGraphic.GetFontSize(rpStatus.Name, Me.Width, Me.Height, rpStatus.Font.SizeInPoints))

        ' rlDeviceStatus, rlDeviceStatusL, rlCommandStatus and rlCommandStatusL are four separate
        ' controls, and nothing in this method links one to another. Each reads its own values and
        ' passes its own name. Keeping two of them on the same baseline or at the same text size
        ' therefore rests on the helper returning matching numbers for those names.
        rlDeviceStatus.Top = pr_resizeGraphic.GetTop(rlDeviceStatus.Name, Me.Height, rlDeviceStatus.Top)
        rlDeviceStatus.Left = pr_resizeGraphic.GetLeft(rlDeviceStatus.Name, Me.Width, rlDeviceStatus.Left)
        rlDeviceStatus.Height = pr_resizeGraphic.GetHeight(rlDeviceStatus.Name, Me.Height, rlDeviceStatus.Height)
        rlDeviceStatus.Width = pr_resizeGraphic.GetWidth(rlDeviceStatus.Name, Me.Width, rlDeviceStatus.Width)
        pr_resizeGraphic.SetFontSize(rlDeviceStatus, pr_resizeGraphic.GetFontSize(rlDeviceStatus.Name, Me.Width, Me.Height, rlDeviceStatus.Font.SizeInPoints))

        rlDeviceStatusL.Top = pr_resizeGraphic.GetTop(rlDeviceStatusL.Name, Me.Height, rlDeviceStatusL.Top)
        rlDeviceStatusL.Left = pr_resizeGraphic.GetLeft(rlDeviceStatusL.Name, Me.Width, rlDeviceStatusL.Left)
        rlDeviceStatusL.Height = pr_resizeGraphic.GetHeight(rlDeviceStatusL.Name, Me.Height, rlDeviceStatusL.Height)
        rlDeviceStatusL.Width = pr_resizeGraphic.GetWidth(rlDeviceStatusL.Name, Me.Width, rlDeviceStatusL.Width)
        pr_resizeGraphic.SetFontSize(rlDeviceStatusL, pr_resizeGraphic.GetFontSize(rlDeviceStatusL.Name, Me.Width, Me.Height, rlDeviceStatusL.Font.SizeInPoints))

        rlCommandStatus.Top = pr_resizeGraphic.GetTop(rlCommandStatus.Name, Me.Height, rlCommandStatus.Top)
        rlCommandStatus.Left = pr_resizeGraphic.GetLeft(rlCommandStatus.Name, Me.Width, rlCommandStatus.Left)
        rlCommandStatus.Height = pr_resizeGraphic.GetHeight(rlCommandStatus.Name, Me.Height, rlCommandStatus.Height)
        rlCommandStatus.Width = pr_resizeGraphic.GetWidth(rlCommandStatus.Name, Me.Width, rlCommandStatus.Width)
        pr_resizeGraphic.SetFontSize(rlCommandStatus, pr_resizeGraphic.GetFontSize(rlCommandStatus.Name, Me.Width, Me.Height, rlCommandStatus.Font.SizeInPoints))

        rlCommandStatusL.Top = pr_resizeGraphic.GetTop(rlCommandStatusL.Name, Me.Height, rlCommandStatusL.Top)
        rlCommandStatusL.Left = pr_resizeGraphic.GetLeft(rlCommandStatusL.Name, Me.Width, rlCommandStatusL.Left)
        rlCommandStatusL.Height = pr_resizeGraphic.GetHeight(rlCommandStatusL.Name, Me.Height, rlCommandStatusL.Height)
        rlCommandStatusL.Width = pr_resizeGraphic.GetWidth(rlCommandStatusL.Name, Me.Width, rlCommandStatusL.Width)
        pr_resizeGraphic.SetFontSize(rlCommandStatusL, pr_resizeGraphic.GetFontSize(rlCommandStatusL.Name, Me.Width, Me.Height, rlCommandStatusL.Font.SizeInPoints))

        ' The order within the precipitation pairs varies: rlPrecipitationL before
        ' rlPrecipitation, rlPrecipitation4L before rlPrecipitation4, rlPrecipitation24 before
        ' rlPrecipitation24L, and rlPrecipitationINFL before rlPrecipitationINF. Between two
        ' siblings the order changes nothing in the result. It matters only when one control is
        ' the parent of the other, or when a handler on one reacts to the other's change.
        rlPrecipitationL.Top = pr_resizeGraphic.GetTop(rlPrecipitationL.Name, Me.Height, rlPrecipitationL.Top)
        rlPrecipitationL.Left = pr_resizeGraphic.GetLeft(rlPrecipitationL.Name, Me.Width, rlPrecipitationL.Left)
        rlPrecipitationL.Height = pr_resizeGraphic.GetHeight(rlPrecipitationL.Name, Me.Height, rlPrecipitationL.Height)
        rlPrecipitationL.Width = pr_resizeGraphic.GetWidth(rlPrecipitationL.Name, Me.Width, rlPrecipitationL.Width)
        pr_resizeGraphic.SetFontSize(rlPrecipitationL, pr_resizeGraphic.GetFontSize(rlPrecipitationL.Name, Me.Width, Me.Height, rlPrecipitationL.Font.SizeInPoints))

        rlPrecipitation.Top = pr_resizeGraphic.GetTop(rlPrecipitation.Name, Me.Height, rlPrecipitation.Top)
        rlPrecipitation.Left = pr_resizeGraphic.GetLeft(rlPrecipitation.Name, Me.Width, rlPrecipitation.Left)
        rlPrecipitation.Height = pr_resizeGraphic.GetHeight(rlPrecipitation.Name, Me.Height, rlPrecipitation.Height)
        rlPrecipitation.Width = pr_resizeGraphic.GetWidth(rlPrecipitation.Name, Me.Width, rlPrecipitation.Width)
        pr_resizeGraphic.SetFontSize(rlPrecipitation, pr_resizeGraphic.GetFontSize(rlPrecipitation.Name, Me.Width, Me.Height, rlPrecipitation.Font.SizeInPoints))

        ' Each precipitation value label and its "L" partner are separate controls with separate
        ' names and separate font scaling.
        rlPrecipitation4L.Top = pr_resizeGraphic.GetTop(rlPrecipitation4L.Name, Me.Height, rlPrecipitation4L.Top)
        rlPrecipitation4L.Left = pr_resizeGraphic.GetLeft(rlPrecipitation4L.Name, Me.Width, rlPrecipitation4L.Left)
        rlPrecipitation4L.Height = pr_resizeGraphic.GetHeight(rlPrecipitation4L.Name, Me.Height, rlPrecipitation4L.Height)
        rlPrecipitation4L.Width = pr_resizeGraphic.GetWidth(rlPrecipitation4L.Name, Me.Width, rlPrecipitation4L.Width)
        pr_resizeGraphic.SetFontSize(rlPrecipitation4L, pr_resizeGraphic.GetFontSize(rlPrecipitation4L.Name, Me.Width, Me.Height, rlPrecipitation4L.Font.SizeInPoints))

        rlPrecipitation4.Top = pr_resizeGraphic.GetTop(rlPrecipitation4.Name, Me.Height, rlPrecipitation4.Top)
        rlPrecipitation4.Left = pr_resizeGraphic.GetLeft(rlPrecipitation4.Name, Me.Width, rlPrecipitation4.Left)
        rlPrecipitation4.Height = pr_resizeGraphic.GetHeight(rlPrecipitation4.Name, Me.Height, rlPrecipitation4.Height)
        rlPrecipitation4.Width = pr_resizeGraphic.GetWidth(rlPrecipitation4.Name, Me.Width, rlPrecipitation4.Width)
        pr_resizeGraphic.SetFontSize(rlPrecipitation4, pr_resizeGraphic.GetFontSize(rlPrecipitation4.Name, Me.Width, Me.Height, rlPrecipitation4.Font.SizeInPoints))

        rlPrecipitation24.Top = pr_resizeGraphic.GetTop(rlPrecipitation24.Name, Me.Height, rlPrecipitation24.Top)
        rlPrecipitation24.Left = pr_resizeGraphic.GetLeft(rlPrecipitation24.Name, Me.Width, rlPrecipitation24.Left)
        rlPrecipitation24.Height = pr_resizeGraphic.GetHeight(rlPrecipitation24.Name, Me.Height, rlPrecipitation24.Height)
        rlPrecipitation24.Width = pr_resizeGraphic.GetWidth(rlPrecipitation24.Name, Me.Width, rlPrecipitation24.Width)
        pr_resizeGraphic.SetFontSize(rlPrecipitation24, pr_resizeGraphic.GetFontSize(rlPrecipitation24.Name, Me.Width, Me.Height, rlPrecipitation24.Font.SizeInPoints))

        rlPrecipitation24L.Top = pr_resizeGraphic.GetTop(rlPrecipitation24L.Name, Me.Height, rlPrecipitation24L.Top)
        rlPrecipitation24L.Left = pr_resizeGraphic.GetLeft(rlPrecipitation24L.Name, Me.Width, rlPrecipitation24L.Left)
        rlPrecipitation24L.Height = pr_resizeGraphic.GetHeight(rlPrecipitation24L.Name, Me.Height, rlPrecipitation24L.Height)
        rlPrecipitation24L.Width = pr_resizeGraphic.GetWidth(rlPrecipitation24L.Name, Me.Width, rlPrecipitation24L.Width)
        pr_resizeGraphic.SetFontSize(rlPrecipitation24L, pr_resizeGraphic.GetFontSize(rlPrecipitation24L.Name, Me.Width, Me.Height, rlPrecipitation24L.Font.SizeInPoints))

        rlPrecipitationINFL.Top = pr_resizeGraphic.GetTop(rlPrecipitationINFL.Name, Me.Height, rlPrecipitationINFL.Top)
        rlPrecipitationINFL.Left = pr_resizeGraphic.GetLeft(rlPrecipitationINFL.Name, Me.Width, rlPrecipitationINFL.Left)
        rlPrecipitationINFL.Height = pr_resizeGraphic.GetHeight(rlPrecipitationINFL.Name, Me.Height, rlPrecipitationINFL.Height)
        rlPrecipitationINFL.Width = pr_resizeGraphic.GetWidth(rlPrecipitationINFL.Name, Me.Width, rlPrecipitationINFL.Width)
        pr_resizeGraphic.SetFontSize(rlPrecipitationINFL, pr_resizeGraphic.GetFontSize(rlPrecipitationINFL.Name, Me.Width, Me.Height, rlPrecipitationINFL.Font.SizeInPoints))

        rlPrecipitationINF.Top = pr_resizeGraphic.GetTop(rlPrecipitationINF.Name, Me.Height, rlPrecipitationINF.Top)
        rlPrecipitationINF.Left = pr_resizeGraphic.GetLeft(rlPrecipitationINF.Name, Me.Width, rlPrecipitationINF.Left)
        rlPrecipitationINF.Height = pr_resizeGraphic.GetHeight(rlPrecipitationINF.Name, Me.Height, rlPrecipitationINF.Height)
        rlPrecipitationINF.Width = pr_resizeGraphic.GetWidth(rlPrecipitationINF.Name, Me.Width, rlPrecipitationINF.Width)
        pr_resizeGraphic.SetFontSize(rlPrecipitationINF, pr_resizeGraphic.GetFontSize(rlPrecipitationINF.Name, Me.Width, Me.Height, rlPrecipitationINF.Font.SizeInPoints))

        ' When rlStatusStep's text changes at run time, the font set here stays on the control.
        ' The next run of this method then scales from that font and from the bounds left by the
        ' previous run. The label's text size can therefore depend on how many runs have happened
        ' as well as on the current window size.
        rlStatusStep.Top = pr_resizeGraphic.GetTop(rlStatusStep.Name, Me.Height, rlStatusStep.Top)
        rlStatusStep.Left = pr_resizeGraphic.GetLeft(rlStatusStep.Name, Me.Width, rlStatusStep.Left)
        rlStatusStep.Height = pr_resizeGraphic.GetHeight(rlStatusStep.Name, Me.Height, rlStatusStep.Height)
        rlStatusStep.Width = pr_resizeGraphic.GetWidth(rlStatusStep.Name, Me.Width, rlStatusStep.Width)
        pr_resizeGraphic.SetFontSize(rlStatusStep, pr_resizeGraphic.GetFontSize(rlStatusStep.Name, Me.Width, Me.Height, rlStatusStep.Font.SizeInPoints))

        ' dagGraphic gets new bounds only. The next control, dhcGraphic, also has its font scaled.
        dagGraphic.Top = pr_resizeGraphic.GetTop(dagGraphic.Name, Me.Height, dagGraphic.Top)
        ' dagGraphic and dhcGraphic are resized one after the other under separate keys. If they
        ' share an area of the form, their edges meet only when the helper's values for the two
        ' names line up. Once each result is rounded to whole pixels, a gap or overlap of a pixel
        ' can appear between them.
        dagGraphic.Left = pr_resizeGraphic.GetLeft(dagGraphic.Name, Me.Width, dagGraphic.Left)
        dagGraphic.Height = pr_resizeGraphic.GetHeight(dagGraphic.Name, Me.Height, dagGraphic.Height)
        dagGraphic.Width = pr_resizeGraphic.GetWidth(dagGraphic.Name, Me.Width, dagGraphic.Width)

        dhcGraphic.Top = pr_resizeGraphic.GetTop(dhcGraphic.Name, Me.Height, dhcGraphic.Top)
        dhcGraphic.Left = pr_resizeGraphic.GetLeft(dhcGraphic.Name, Me.Width, dhcGraphic.Left)
        dhcGraphic.Height = pr_resizeGraphic.GetHeight(dhcGraphic.Name, Me.Height, dhcGraphic.Height)
        dhcGraphic.Width = pr_resizeGraphic.GetWidth(dhcGraphic.Name, Me.Width, dhcGraphic.Width)
        ' Only dhcGraphic's own Font changes here. How the content it draws reacts to the new size
        ' depends on that control.
        pr_resizeGraphic.SetFontSize(dhcGraphic, pr_resizeGraphic.GetFontSize(dhcGraphic.Name, Me.Width, Me.Height, dhcGraphic.Font.SizeInPoints))

        ' rpStatusBar is a panel with a Font line. It follows the same inherited-font rule as the
        ' other panels.
        rpStatusBar.Top = pr_resizeGraphic.GetTop(rpStatusBar.Name, Me.Height, rpStatusBar.Top)
        ' If rpStatusBar is docked, its parent's layout sets its position and its size along the
        ' docked edge, and values written here for those are replaced on the next layout pass. For
        ' example, a panel docked to the bottom keeps the parent's full width whatever GetWidth
        ' returns, and only its Height takes the helper's value.
        rpStatusBar.Left = pr_resizeGraphic.GetLeft(rpStatusBar.Name, Me.Width, rpStatusBar.Left)
        rpStatusBar.Height = pr_resizeGraphic.GetHeight(rpStatusBar.Name, Me.Height, rpStatusBar.Height)
        rpStatusBar.Width = pr_resizeGraphic.GetWidth(rpStatusBar.Name, Me.Width, rpStatusBar.Width)
        pr_resizeGraphic.SetFontSize(rpStatusBar, pr_resizeGraphic.GetFontSize(rpStatusBar.Name, Me.Width, Me.Height, rpStatusBar.Font.SizeInPoints))

        ' utlCommunication gets new bounds only.
        utlCommunication.Top = pr_resizeGraphic.GetTop(utlCommunication.Name, Me.Height, utlCommunication.Top)
        ' utlCommunication has no Font line, so any text it shows keeps its starting size inside
        ' bounds that now follow the window.
        utlCommunication.Left = pr_resizeGraphic.GetLeft(utlCommunication.Name, Me.Width, utlCommunication.Left)
        utlCommunication.Height = pr_resizeGraphic.GetHeight(utlCommunication.Name, Me.Height, utlCommunication.Height)
        utlCommunication.Width = pr_resizeGraphic.GetWidth(utlCommunication.Name, Me.Width, utlCommunication.Width)

        rlTimeWaited.Top = pr_resizeGraphic.GetTop(rlTimeWaited.Name, Me.Height, rlTimeWaited.Top)
        rlTimeWaited.Left = pr_resizeGraphic.GetLeft(rlTimeWaited.Name, Me.Width, rlTimeWaited.Left)
        rlTimeWaited.Height = pr_resizeGraphic.GetHeight(rlTimeWaited.Name, Me.Height, rlTimeWaited.Height)
        rlTimeWaited.Width = pr_resizeGraphic.GetWidth(rlTimeWaited.Name, Me.Width, rlTimeWaited.Width)
        pr_resizeGraphic.SetFontSize(rlTimeWaited, pr_resizeGraphic.GetFontSize(rlTimeWaited.Name, Me.Width, Me.Height, rlTimeWaited.Font.SizeInPoints))

        ' The progress bar's font is scaled, so any text it shows follows the window size.
        rpbProgress.Top = pr_resizeGraphic.GetTop(rpbProgress.Name, Me.Height, rpbProgress.Top)
        rpbProgress.Left = pr_resizeGraphic.GetLeft(rpbProgress.Name, Me.Width, rpbProgress.Left)
        rpbProgress.Height = pr_resizeGraphic.GetHeight(rpbProgress.Name, Me.Height, rpbProgress.Height)
        rpbProgress.Width = pr_resizeGraphic.GetWidth(rpbProgress.Name, Me.Width, rpbProgress.Width)
        pr_resizeGraphic.SetFontSize(rpbProgress, pr_resizeGraphic.GetFontSize(rpbProgress.Name, Me.Width, Me.Height, rpbProgress.Font.SizeInPoints))

        ' rbGraphicSet, rbNotes and rbReport get new bounds only, and their text keeps its size.
        rbGraphicSet.Top = pr_resizeGraphic.GetTop(rbGraphicSet.Name, Me.Height, rbGraphicSet.Top)
        rbGraphicSet.Left = pr_resizeGraphic.GetLeft(rbGraphicSet.Name, Me.Width, rbGraphicSet.Left)
        rbGraphicSet.Height = pr_resizeGraphic.GetHeight(rbGraphicSet.Name, Me.Height, rbGraphicSet.Height)
        rbGraphicSet.Width = pr_resizeGraphic.GetWidth(rbGraphicSet.Name, Me.Width, rbGraphicSet.Width)

        rbNotes.Top = pr_resizeGraphic.GetTop(rbNotes.Name, Me.Height, rbNotes.Top)
        rbNotes.Left = pr_resizeGraphic.GetLeft(rbNotes.Name, Me.Width, rbNotes.Left)
        rbNotes.Height = pr_resizeGraphic.GetHeight(rbNotes.Name, Me.Height, rbNotes.Height)
        rbNotes.Width = pr_resizeGraphic.GetWidth(rbNotes.Name, Me.Width, rbNotes.Width)

        rbReport.Top = pr_resizeGraphic.GetTop(rbReport.Name, Me.Height, rbReport.Top)
        rbReport.Left = pr_resizeGraphic.GetLeft(rbReport.Name, Me.Width, rbReport.Left)
        rbReport.Height = pr_resizeGraphic.GetHeight(rbReport.Name, Me.Height, rbReport.Height)
        rbReport.Width = pr_resizeGraphic.GetWidth(rbReport.Name, Me.Width, rbReport.Width)

        ' rpParameters has a Font line. The parameter lists and label that follow read their font
        ' after it has changed.
        rpParameters.Top = pr_resizeGraphic.GetTop(rpParameters.Name, Me.Height, rpParameters.Top)
        rpParameters.Left = pr_resizeGraphic.GetLeft(rpParameters.Name, Me.Width, rpParameters.Left)
        rpParameters.Height = pr_resizeGraphic.GetHeight(rpParameters.Name, Me.Height, rpParameters.Height)
        rpParameters.Width = pr_resizeGraphic.GetWidth(rpParameters.Name, Me.Width, rpParameters.Width)
        pr_resizeGraphic.SetFontSize(rpParameters, pr_resizeGraphic.GetFontSize(rpParameters.Name, Me.Width, Me.Height, rpParameters.Font.SizeInPoints))

        lvParameters.Top = pr_resizeGraphic.GetTop(lvParameters.Name, Me.Height, lvParameters.Top)
        ' Only the list's outer bounds and its Font are set. Column widths, row heights and other
        ' inner sizes are not touched by any line here. A list that grows shows empty space beside
        ' fixed-width columns, and one that shrinks scrolls or clips them, unless the list adjusts
        ' its columns by itself.
        lvParameters.Left = pr_resizeGraphic.GetLeft(lvParameters.Name, Me.Width, lvParameters.Left)
        lvParameters.Height = pr_resizeGraphic.GetHeight(lvParameters.Name, Me.Height, lvParameters.Height)
        lvParameters.Width = pr_resizeGraphic.GetWidth(lvParameters.Name, Me.Width, lvParameters.Width)
        ' This list's font is replaced as a whole. Per-item fonts it may hold are not touched by
        ' this line.
        pr_resizeGraphic.SetFontSize(lvParameters, pr_resizeGraphic.GetFontSize(lvParameters.Name, Me.Width, Me.Height, lvParameters.Font.SizeInPoints))

        rlParameters.Top = pr_resizeGraphic.GetTop(rlParameters.Name, Me.Height, rlParameters.Top)
        rlParameters.Left = pr_resizeGraphic.GetLeft(rlParameters.Name, Me.Width, rlParameters.Left)
        rlParameters.Height = pr_resizeGraphic.GetHeight(rlParameters.Name, Me.Height, rlParameters.Height)
        rlParameters.Width = pr_resizeGraphic.GetWidth(rlParameters.Name, Me.Width, rlParameters.Width)
        pr_resizeGraphic.SetFontSize(rlParameters, pr_resizeGraphic.GetFontSize(rlParameters.Name, Me.Width, Me.Height, rlParameters.Font.SizeInPoints))

        lvReadOnlyPars.Top = pr_resizeGraphic.GetTop(lvReadOnlyPars.Name, Me.Height, lvReadOnlyPars.Top)
        lvReadOnlyPars.Left = pr_resizeGraphic.GetLeft(lvReadOnlyPars.Name, Me.Width, lvReadOnlyPars.Left)
        lvReadOnlyPars.Height = pr_resizeGraphic.GetHeight(lvReadOnlyPars.Name, Me.Height, lvReadOnlyPars.Height)
        lvReadOnlyPars.Width = pr_resizeGraphic.GetWidth(lvReadOnlyPars.Name, Me.Width, lvReadOnlyPars.Width)
        pr_resizeGraphic.SetFontSize(lvReadOnlyPars, pr_resizeGraphic.GetFontSize(lvReadOnlyPars.Name, Me.Width, Me.Height, lvReadOnlyPars.Font.SizeInPoints))

        ' The check boxes from here to rcbCSVON each get bounds and font, in the order listed.
        rcbBekerClosed.Top = pr_resizeGraphic.GetTop(rcbBekerClosed.Name, Me.Height, rcbBekerClosed.Top)
        ' Each check box's Left is scaled under its own key. A column of check boxes that starts
        ' left-aligned stays aligned only while GetLeft returns the same value for every name in
        ' the column. If the result for one name rounds differently, that box shifts a pixel from
        ' the rest.
        rcbBekerClosed.Left = pr_resizeGraphic.GetLeft(rcbBekerClosed.Name, Me.Width, rcbBekerClosed.Left)
        rcbBekerClosed.Height = pr_resizeGraphic.GetHeight(rcbBekerClosed.Name, Me.Height, rcbBekerClosed.Height)
        rcbBekerClosed.Width = pr_resizeGraphic.GetWidth(rcbBekerClosed.Name, Me.Width, rcbBekerClosed.Width)
        pr_resizeGraphic.SetFontSize(rcbBekerClosed, pr_resizeGraphic.GetFontSize(rcbBekerClosed.Name, Me.Width, Me.Height, rcbBekerClosed.Font.SizeInPoints))

        rcbFreezerON.Top = pr_resizeGraphic.GetTop(rcbFreezerON.Name, Me.Height, rcbFreezerON.Top)
        rcbFreezerON.Left = pr_resizeGraphic.GetLeft(rcbFreezerON.Name, Me.Width, rcbFreezerON.Left)
        rcbFreezerON.Height = pr_resizeGraphic.GetHeight(rcbFreezerON.Name, Me.Height, rcbFreezerON.Height)
        rcbFreezerON.Width = pr_resizeGraphic.GetWidth(rcbFreezerON.Name, Me.Width, rcbFreezerON.Width)
        pr_resizeGraphic.SetFontSize(rcbFreezerON, pr_resizeGraphic.GetFontSize(rcbFreezerON.Name, Me.Width, Me.Height, rcbFreezerON.Font.SizeInPoints))

        rcbAcceptFC.Top = pr_resizeGraphic.GetTop(rcbAcceptFC.Name, Me.Height, rcbAcceptFC.Top)
        rcbAcceptFC.Left = pr_resizeGraphic.GetLeft(rcbAcceptFC.Name, Me.Width, rcbAcceptFC.Left)
        rcbAcceptFC.Height = pr_resizeGraphic.GetHeight(rcbAcceptFC.Name, Me.Height, rcbAcceptFC.Height)
        rcbAcceptFC.Width = pr_resizeGraphic.GetWidth(rcbAcceptFC.Name, Me.Width, rcbAcceptFC.Width)
        pr_resizeGraphic.SetFontSize(rcbAcceptFC, pr_resizeGraphic.GetFontSize(rcbAcceptFC.Name, Me.Width, Me.Height, rcbAcceptFC.Font.SizeInPoints))

        rcbAutomaticOutON.Top = pr_resizeGraphic.GetTop(rcbAutomaticOutON.Name, Me.Height, rcbAutomaticOutON.Top)
        rcbAutomaticOutON.Left = pr_resizeGraphic.GetLeft(rcbAutomaticOutON.Name, Me.Width, rcbAutomaticOutON.Left)
        rcbAutomaticOutON.Height = pr_resizeGraphic.GetHeight(rcbAutomaticOutON.Name, Me.Height, rcbAutomaticOutON.Height)
        rcbAutomaticOutON.Width = pr_resizeGraphic.GetWidth(rcbAutomaticOutON.Name, Me.Width, rcbAutomaticOutON.Width)
        pr_resizeGraphic.SetFontSize(rcbAutomaticOutON, pr_resizeGraphic.GetFontSize(rcbAutomaticOutON.Name, Me.Width, Me.Height, rcbAutomaticOutON.Font.SizeInPoints))

        rcbMCLFC.Top = pr_resizeGraphic.GetTop(rcbMCLFC.Name, Me.Height, rcbMCLFC.Top)
        rcbMCLFC.Left = pr_resizeGraphic.GetLeft(rcbMCLFC.Name, Me.Width, rcbMCLFC.Left)
        rcbMCLFC.Height = pr_resizeGraphic.GetHeight(rcbMCLFC.Name, Me.Height, rcbMCLFC.Height)
        rcbMCLFC.Width = pr_resizeGraphic.GetWidth(rcbMCLFC.Name, Me.Width, rcbMCLFC.Width)
        pr_resizeGraphic.SetFontSize(rcbMCLFC, pr_resizeGraphic.GetFontSize(rcbMCLFC.Name, Me.Width, Me.Height, rcbMCLFC.Font.SizeInPoints))

        rcbMCLAutoScale.Top = pr_resizeGraphic.GetTop(rcbMCLAutoScale.Name, Me.Height, rcbMCLAutoScale.Top)
        rcbMCLAutoScale.Left = pr_resizeGraphic.GetLeft(rcbMCLAutoScale.Name, Me.Width, rcbMCLAutoScale.Left)
        rcbMCLAutoScale.Height = pr_resizeGraphic.GetHeight(rcbMCLAutoScale.Name, Me.Height, rcbMCLAutoScale.Height)
        rcbMCLAutoScale.Width = pr_resizeGraphic.GetWidth(rcbMCLAutoScale.Name, Me.Width, rcbMCLAutoScale.Width)
        pr_resizeGraphic.SetFontSize(rcbMCLAutoScale, pr_resizeGraphic.GetFontSize(rcbMCLAutoScale.Name, Me.Width, Me.Height, rcbMCLAutoScale.Font.SizeInPoints))

        rcbExportON.Top = pr_resizeGraphic.GetTop(rcbExportON.Name, Me.Height, rcbExportON.Top)
        rcbExportON.Left = pr_resizeGraphic.GetLeft(rcbExportON.Name, Me.Width, rcbExportON.Left)
        rcbExportON.Height = pr_resizeGraphic.GetHeight(rcbExportON.Name, Me.Height, rcbExportON.Height)
        rcbExportON.Width = pr_resizeGraphic.GetWidth(rcbExportON.Name, Me.Width, rcbExportON.Width)
        pr_resizeGraphic.SetFontSize(rcbExportON, pr_resizeGraphic.GetFontSize(rcbExportON.Name, Me.Width, Me.Height, rcbExportON.Font.SizeInPoints))

        ' rcbCSVON closes the run of check boxes that get both bounds and font. A check box added
        ' to this group needs its four bounds lines and its Font line to match the others. With
        ' the bounds lines alone, its text would stay at its starting size beside neighbours whose
        ' text scales.
        rcbCSVON.Top = pr_resizeGraphic.GetTop(rcbCSVON.Name, Me.Height, rcbCSVON.Top)
        rcbCSVON.Left = pr_resizeGraphic.GetLeft(rcbCSVON.Name, Me.Width, rcbCSVON.Left)
        rcbCSVON.Height = pr_resizeGraphic.GetHeight(rcbCSVON.Name, Me.Height, rcbCSVON.Height)
        rcbCSVON.Width = pr_resizeGraphic.GetWidth(rcbCSVON.Name, Me.Width, rcbCSVON.Width)
        pr_resizeGraphic.SetFontSize(rcbCSVON, pr_resizeGraphic.GetFontSize(rcbCSVON.Name, Me.Width, Me.Height, rcbCSVON.Font.SizeInPoints))

        ' rpSaturationMode has a Font line. cbSatMode follows it and reads its own font
        ' afterwards.
        rpSaturationMode.Top = pr_resizeGraphic.GetTop(rpSaturationMode.Name, Me.Height, rpSaturationMode.Top)
        rpSaturationMode.Left = pr_resizeGraphic.GetLeft(rpSaturationMode.Name, Me.Width, rpSaturationMode.Left)
        rpSaturationMode.Height = pr_resizeGraphic.GetHeight(rpSaturationMode.Name, Me.Height, rpSaturationMode.Height)
        rpSaturationMode.Width = pr_resizeGraphic.GetWidth(rpSaturationMode.Name, Me.Width, rpSaturationMode.Width)
        pr_resizeGraphic.SetFontSize(rpSaturationMode, pr_resizeGraphic.GetFontSize(rpSaturationMode.Name, Me.Width, Me.Height, rpSaturationMode.Font.SizeInPoints))

        cbSatMode.Top = pr_resizeGraphic.GetTop(cbSatMode.Name, Me.Height, cbSatMode.Top)
        cbSatMode.Left = pr_resizeGraphic.GetLeft(cbSatMode.Name, Me.Width, cbSatMode.Left)
        cbSatMode.Height = pr_resizeGraphic.GetHeight(cbSatMode.Name, Me.Height, cbSatMode.Height)
        cbSatMode.Width = pr_resizeGraphic.GetWidth(cbSatMode.Name, Me.Width, cbSatMode.Width)
        pr_resizeGraphic.SetFontSize(cbSatMode, pr_resizeGraphic.GetFontSize(cbSatMode.Name, Me.Width, Me.Height, cbSatMode.Font.SizeInPoints))

        ' rpReports has a Font line, and the report buttons below read their fonts after it.
        rpReports.Top = pr_resizeGraphic.GetTop(rpReports.Name, Me.Height, rpReports.Top)
        rpReports.Left = pr_resizeGraphic.GetLeft(rpReports.Name, Me.Width, rpReports.Left)
        rpReports.Height = pr_resizeGraphic.GetHeight(rpReports.Name, Me.Height, rpReports.Height)
        rpReports.Width = pr_resizeGraphic.GetWidth(rpReports.Name, Me.Width, rpReports.Width)
        pr_resizeGraphic.SetFontSize(rpReports, pr_resizeGraphic.GetFontSize(rpReports.Name, Me.Width, Me.Height, rpReports.Font.SizeInPoints))

        ' rrbCellsHistory, rrbCalibrations, rbReadAnalysis and rbUpgrade get Font lines, and the
        ' three buttons that follow do not. Once the window is resized, the buttons in this area
        ' can therefore show two different text sizes, even if they started with the same font.
        rrbCellsHistory.Top = pr_resizeGraphic.GetTop(rrbCellsHistory.Name, Me.Height, rrbCellsHistory.Top)
        rrbCellsHistory.Left = pr_resizeGraphic.GetLeft(rrbCellsHistory.Name, Me.Width, rrbCellsHistory.Left)
        rrbCellsHistory.Height = pr_resizeGraphic.GetHeight(rrbCellsHistory.Name, Me.Height, rrbCellsHistory.Height)
        rrbCellsHistory.Width = pr_resizeGraphic.GetWidth(rrbCellsHistory.Name, Me.Width, rrbCellsHistory.Width)
        pr_resizeGraphic.SetFontSize(rrbCellsHistory, pr_resizeGraphic.GetFontSize(rrbCellsHistory.Name, Me.Width, Me.Height, rrbCellsHistory.Font.SizeInPoints))

        rrbCalibrations.Top = pr_resizeGraphic.GetTop(rrbCalibrations.Name, Me.Height, rrbCalibrations.Top)
        rrbCalibrations.Left = pr_resizeGraphic.GetLeft(rrbCalibrations.Name, Me.Width, rrbCalibrations.Left)
        rrbCalibrations.Height = pr_resizeGraphic.GetHeight(rrbCalibrations.Name, Me.Height, rrbCalibrations.Height)
        rrbCalibrations.Width = pr_resizeGraphic.GetWidth(rrbCalibrations.Name, Me.Width, rrbCalibrations.Width)
        pr_resizeGraphic.SetFontSize(rrbCalibrations, pr_resizeGraphic.GetFontSize(rrbCalibrations.Name, Me.Width, Me.Height, rrbCalibrations.Font.SizeInPoints))

        rbReadAnalysis.Top = pr_resizeGraphic.GetTop(rbReadAnalysis.Name, Me.Height, rbReadAnalysis.Top)
        rbReadAnalysis.Left = pr_resizeGraphic.GetLeft(rbReadAnalysis.Name, Me.Width, rbReadAnalysis.Left)
        rbReadAnalysis.Height = pr_resizeGraphic.GetHeight(rbReadAnalysis.Name, Me.Height, rbReadAnalysis.Height)
        rbReadAnalysis.Width = pr_resizeGraphic.GetWidth(rbReadAnalysis.Name, Me.Width, rbReadAnalysis.Width)
        pr_resizeGraphic.SetFontSize(rbReadAnalysis, pr_resizeGraphic.GetFontSize(rbReadAnalysis.Name, Me.Width, Me.Height, rbReadAnalysis.Font.SizeInPoints))

        rbUpgrade.Top = pr_resizeGraphic.GetTop(rbUpgrade.Name, Me.Height, rbUpgrade.Top)
        rbUpgrade.Left = pr_resizeGraphic.GetLeft(rbUpgrade.Name, Me.Width, rbUpgrade.Left)
        rbUpgrade.Height = pr_resizeGraphic.GetHeight(rbUpgrade.Name, Me.Height, rbUpgrade.Height)
        rbUpgrade.Width = pr_resizeGraphic.GetWidth(rbUpgrade.Name, Me.Width, rbUpgrade.Width)
        pr_resizeGraphic.SetFontSize(rbUpgrade, pr_resizeGraphic.GetFontSize(rbUpgrade.Name, Me.Width, Me.Height, rbUpgrade.Font.SizeInPoints))

        ' rbReportSelect, rbPasswd and rbChangeRepPar get new bounds only, unlike the report
        ' buttons just above them.
        rbReportSelect.Top = pr_resizeGraphic.GetTop(rbReportSelect.Name, Me.Height, rbReportSelect.Top)
        rbReportSelect.Left = pr_resizeGraphic.GetLeft(rbReportSelect.Name, Me.Width, rbReportSelect.Left)
        rbReportSelect.Height = pr_resizeGraphic.GetHeight(rbReportSelect.Name, Me.Height, rbReportSelect.Height)
        rbReportSelect.Width = pr_resizeGraphic.GetWidth(rbReportSelect.Name, Me.Width, rbReportSelect.Width)

        rbPasswd.Top = pr_resizeGraphic.GetTop(rbPasswd.Name, Me.Height, rbPasswd.Top)
        rbPasswd.Left = pr_resizeGraphic.GetLeft(rbPasswd.Name, Me.Width, rbPasswd.Left)
        rbPasswd.Height = pr_resizeGraphic.GetHeight(rbPasswd.Name, Me.Height, rbPasswd.Height)
        rbPasswd.Width = pr_resizeGraphic.GetWidth(rbPasswd.Name, Me.Width, rbPasswd.Width)

        rbChangeRepPar.Top = pr_resizeGraphic.GetTop(rbChangeRepPar.Name, Me.Height, rbChangeRepPar.Top)
        rbChangeRepPar.Left = pr_resizeGraphic.GetLeft(rbChangeRepPar.Name, Me.Width, rbChangeRepPar.Left)
        rbChangeRepPar.Height = pr_resizeGraphic.GetHeight(rbChangeRepPar.Name, Me.Height, rbChangeRepPar.Height)
        rbChangeRepPar.Width = pr_resizeGraphic.GetWidth(rbChangeRepPar.Name, Me.Width, rbChangeRepPar.Width)

        ' rpSettings has a Font line. The settings controls below read their fonts after it has
        ' changed.
        rpSettings.Top = pr_resizeGraphic.GetTop(rpSettings.Name, Me.Height, rpSettings.Top)
        rpSettings.Left = pr_resizeGraphic.GetLeft(rpSettings.Name, Me.Width, rpSettings.Left)
        rpSettings.Height = pr_resizeGraphic.GetHeight(rpSettings.Name, Me.Height, rpSettings.Height)
        rpSettings.Width = pr_resizeGraphic.GetWidth(rpSettings.Name, Me.Width, rpSettings.Width)
        pr_resizeGraphic.SetFontSize(rpSettings, pr_resizeGraphic.GetFontSize(rpSettings.Name, Me.Width, Me.Height, rpSettings.Font.SizeInPoints))

        ' lvConfiguration is handled like lvParameters. Its outer bounds and its whole-list font
        ' change, and its columns and items are left as they are by this method.
        lvConfiguration.Top = pr_resizeGraphic.GetTop(lvConfiguration.Name, Me.Height, lvConfiguration.Top)
        lvConfiguration.Left = pr_resizeGraphic.GetLeft(lvConfiguration.Name, Me.Width, lvConfiguration.Left)
        lvConfiguration.Height = pr_resizeGraphic.GetHeight(lvConfiguration.Name, Me.Height, lvConfiguration.Height)
        lvConfiguration.Width = pr_resizeGraphic.GetWidth(lvConfiguration.Name, Me.Width, lvConfiguration.Width)
        pr_resizeGraphic.SetFontSize(lvConfiguration, pr_resizeGraphic.GetFontSize(lvConfiguration.Name, Me.Width, Me.Height, lvConfiguration.Font.SizeInPoints))

        rlConfiguration.Top = pr_resizeGraphic.GetTop(rlConfiguration.Name, Me.Height, rlConfiguration.Top)
        rlConfiguration.Left = pr_resizeGraphic.GetLeft(rlConfiguration.Name, Me.Width, rlConfiguration.Left)
        rlConfiguration.Height = pr_resizeGraphic.GetHeight(rlConfiguration.Name, Me.Height, rlConfiguration.Height)
        rlConfiguration.Width = pr_resizeGraphic.GetWidth(rlConfiguration.Name, Me.Width, rlConfiguration.Width)
        pr_resizeGraphic.SetFontSize(rlConfiguration, pr_resizeGraphic.GetFontSize(rlConfiguration.Name, Me.Width, Me.Height, rlConfiguration.Font.SizeInPoints))

        rcbDispenser.Top = pr_resizeGraphic.GetTop(rcbDispenser.Name, Me.Height, rcbDispenser.Top)
        rcbDispenser.Left = pr_resizeGraphic.GetLeft(rcbDispenser.Name, Me.Width, rcbDispenser.Left)
        rcbDispenser.Height = pr_resizeGraphic.GetHeight(rcbDispenser.Name, Me.Height, rcbDispenser.Height)
        rcbDispenser.Width = pr_resizeGraphic.GetWidth(rcbDispenser.Name, Me.Width, rcbDispenser.Width)
        pr_resizeGraphic.SetFontSize(rcbDispenser, pr_resizeGraphic.GetFontSize(rcbDispenser.Name, Me.Width, Me.Height, rcbDispenser.Font.SizeInPoints))

        rcbDosatore2.Top = pr_resizeGraphic.GetTop(rcbDosatore2.Name, Me.Height, rcbDosatore2.Top)
        rcbDosatore2.Left = pr_resizeGraphic.GetLeft(rcbDosatore2.Name, Me.Width, rcbDosatore2.Left)
        rcbDosatore2.Height = pr_resizeGraphic.GetHeight(rcbDosatore2.Name, Me.Height, rcbDosatore2.Height)
        rcbDosatore2.Width = pr_resizeGraphic.GetWidth(rcbDosatore2.Name, Me.Width, rcbDosatore2.Width)
        pr_resizeGraphic.SetFontSize(rcbDosatore2, pr_resizeGraphic.GetFontSize(rcbDosatore2.Name, Me.Width, Me.Height, rcbDosatore2.Font.SizeInPoints))

        ' rbTemperatureCalibration through rbDefault all take a Font line, and rbPasswdC after
        ' them does not. In this group, rbPasswdC is therefore the one button whose text keeps its
        ' size while the others' text follows the window.
        rbTemperatureCalibration.Top = pr_resizeGraphic.GetTop(rbTemperatureCalibration.Name, Me.Height, rbTemperatureCalibration.Top)
        rbTemperatureCalibration.Left = pr_resizeGraphic.GetLeft(rbTemperatureCalibration.Name, Me.Width, rbTemperatureCalibration.Left)
        rbTemperatureCalibration.Height = pr_resizeGraphic.GetHeight(rbTemperatureCalibration.Name, Me.Height, rbTemperatureCalibration.Height)
        rbTemperatureCalibration.Width = pr_resizeGraphic.GetWidth(rbTemperatureCalibration.Name, Me.Width, rbTemperatureCalibration.Width)
        pr_resizeGraphic.SetFontSize(rbTemperatureCalibration, pr_resizeGraphic.GetFontSize(rbTemperatureCalibration.Name, Me.Width, Me.Height, rbTemperatureCalibration.Font.SizeInPoints))

        rbCounterReset.Top = pr_resizeGraphic.GetTop(rbCounterReset.Name, Me.Height, rbCounterReset.Top)
        rbCounterReset.Left = pr_resizeGraphic.GetLeft(rbCounterReset.Name, Me.Width, rbCounterReset.Left)
        rbCounterReset.Height = pr_resizeGraphic.GetHeight(rbCounterReset.Name, Me.Height, rbCounterReset.Height)
        rbCounterReset.Width = pr_resizeGraphic.GetWidth(rbCounterReset.Name, Me.Width, rbCounterReset.Width)
        pr_resizeGraphic.SetFontSize(rbCounterReset, pr_resizeGraphic.GetFontSize(rbCounterReset.Name, Me.Width, Me.Height, rbCounterReset.Font.SizeInPoints))

        labAbilitazioni.Top = pr_resizeGraphic.GetTop(labAbilitazioni.Name, Me.Height, labAbilitazioni.Top)
        labAbilitazioni.Left = pr_resizeGraphic.GetLeft(labAbilitazioni.Name, Me.Width, labAbilitazioni.Left)
        labAbilitazioni.Height = pr_resizeGraphic.GetHeight(labAbilitazioni.Name, Me.Height, labAbilitazioni.Height)
        labAbilitazioni.Width = pr_resizeGraphic.GetWidth(labAbilitazioni.Name, Me.Width, labAbilitazioni.Width)
        pr_resizeGraphic.SetFontSize(labAbilitazioni, pr_resizeGraphic.GetFontSize(labAbilitazioni.Name, Me.Width, Me.Height, labAbilitazioni.Font.SizeInPoints))

        rbTemperatureCertification.Top = pr_resizeGraphic.GetTop(rbTemperatureCertification.Name, Me.Height, rbTemperatureCertification.Top)
        rbTemperatureCertification.Left = pr_resizeGraphic.GetLeft(rbTemperatureCertification.Name, Me.Width, rbTemperatureCertification.Left)
        rbTemperatureCertification.Height = pr_resizeGraphic.GetHeight(rbTemperatureCertification.Name, Me.Height, rbTemperatureCertification.Height)
        rbTemperatureCertification.Width = pr_resizeGraphic.GetWidth(rbTemperatureCertification.Name, Me.Width, rbTemperatureCertification.Width)
        pr_resizeGraphic.SetFontSize(rbTemperatureCertification, pr_resizeGraphic.GetFontSize(rbTemperatureCertification.Name, Me.Width, Me.Height, rbTemperatureCertification.Font.SizeInPoints))

        rbImportTempCertification.Top = pr_resizeGraphic.GetTop(rbImportTempCertification.Name, Me.Height, rbImportTempCertification.Top)
        rbImportTempCertification.Left = pr_resizeGraphic.GetLeft(rbImportTempCertification.Name, Me.Width, rbImportTempCertification.Left)
        rbImportTempCertification.Height = pr_resizeGraphic.GetHeight(rbImportTempCertification.Name, Me.Height, rbImportTempCertification.Height)
        rbImportTempCertification.Width = pr_resizeGraphic.GetWidth(rbImportTempCertification.Name, Me.Width, rbImportTempCertification.Width)
        pr_resizeGraphic.SetFontSize(rbImportTempCertification, pr_resizeGraphic.GetFontSize(rbImportTempCertification.Name, Me.Width, Me.Height, rbImportTempCertification.Font.SizeInPoints))

        rbCheckService.Top = pr_resizeGraphic.GetTop(rbCheckService.Name, Me.Height, rbCheckService.Top)
        rbCheckService.Left = pr_resizeGraphic.GetLeft(rbCheckService.Name, Me.Width, rbCheckService.Left)
        rbCheckService.Height = pr_resizeGraphic.GetHeight(rbCheckService.Name, Me.Height, rbCheckService.Height)
        rbCheckService.Width = pr_resizeGraphic.GetWidth(rbCheckService.Name, Me.Width, rbCheckService.Width)
        pr_resizeGraphic.SetFontSize(rbCheckService, pr_resizeGraphic.GetFontSize(rbCheckService.Name, Me.Width, Me.Height, rbCheckService.Font.SizeInPoints))

        rbUpdateTempCertificate.Top = pr_resizeGraphic.GetTop(rbUpdateTempCertificate.Name, Me.Height, rbUpdateTempCertificate.Top)
        rbUpdateTempCertificate.Left = pr_resizeGraphic.GetLeft(rbUpdateTempCertificate.Name, Me.Width, rbUpdateTempCertificate.Left)
        rbUpdateTempCertificate.Height = pr_resizeGraphic.GetHeight(rbUpdateTempCertificate.Name, Me.Height, rbUpdateTempCertificate.Height)
        rbUpdateTempCertificate.Width = pr_resizeGraphic.GetWidth(rbUpdateTempCertificate.Name, Me.Width, rbUpdateTempCertificate.Width)
        pr_resizeGraphic.SetFontSize(rbUpdateTempCertificate, pr_resizeGraphic.GetFontSize(rbUpdateTempCertificate.Name, Me.Width, Me.Height, rbUpdateTempCertificate.Font.SizeInPoints))

        rbDefault.Top = pr_resizeGraphic.GetTop(rbDefault.Name, Me.Height, rbDefault.Top)
        rbDefault.Left = pr_resizeGraphic.GetLeft(rbDefault.Name, Me.Width, rbDefault.Left)
        rbDefault.Height = pr_resizeGraphic.GetHeight(rbDefault.Name, Me.Height, rbDefault.Height)
        rbDefault.Width = pr_resizeGraphic.GetWidth(rbDefault.Name, Me.Width, rbDefault.Width)
        pr_resizeGraphic.SetFontSize(rbDefault, pr_resizeGraphic.GetFontSize(rbDefault.Name, Me.Width, Me.Height, rbDefault.Font.SizeInPoints))

        ' rbPasswdC gets new bounds only.
        rbPasswdC.Top = pr_resizeGraphic.GetTop(rbPasswdC.Name, Me.Height, rbPasswdC.Top)
        rbPasswdC.Left = pr_resizeGraphic.GetLeft(rbPasswdC.Name, Me.Width, rbPasswdC.Left)
        rbPasswdC.Height = pr_resizeGraphic.GetHeight(rbPasswdC.Name, Me.Height, rbPasswdC.Height)
        rbPasswdC.Width = pr_resizeGraphic.GetWidth(rbPasswdC.Name, Me.Width, rbPasswdC.Width)

        ' For the popups only Height and Width are scaled. Their Top and Left are left as they
        ' are, and no Font is set on them here. Whatever places a popup on screen works with the
        ' scaled size and its unscaled position.
        daqAlertClean.Height = pr_resizeGraphic.GetHeight(daqAlertClean.Name, Me.Height, daqAlertClean.Height)
        ' The popup's Left and Top stay fixed while its size changes, so its centre moves. For
        ' example, a popup at Left 200 with Width 400 has its centre at 400. If GetWidth returns
        ' 500, the centre moves to 450 and the right edge from 600 to 700, while Left stays at
        ' 200. Any code that centres the popup has to work the position out from the new size.
        daqAlertClean.Width = pr_resizeGraphic.GetWidth(daqAlertClean.Name, Me.Width, daqAlertClean.Width)

        ' Each popup's size follows the form's outer size, not the screen's. Apart from any
        ' MinimumSize or MaximumSize a popup carries, nothing here limits it to fit inside the
        ' form. The numbers the helper returns are the only bound on how large a popup becomes
        ' relative to the window.
        daqAlertContinueAnalysis.Height = pr_resizeGraphic.GetHeight(daqAlertContinueAnalysis.Name, Me.Height, daqAlertContinueAnalysis.Height)
        daqAlertContinueAnalysis.Width = pr_resizeGraphic.GetWidth(daqAlertContinueAnalysis.Name, Me.Width, daqAlertContinueAnalysis.Width)

        daqAlertCorrectionFactor.Height = pr_resizeGraphic.GetHeight(daqAlertCorrectionFactor.Name, Me.Height, daqAlertCorrectionFactor.Height)
        daqAlertCorrectionFactor.Width = pr_resizeGraphic.GetWidth(daqAlertCorrectionFactor.Name, Me.Width, daqAlertCorrectionFactor.Width)

        daqAlertEndAnalysis.Height = pr_resizeGraphic.GetHeight(daqAlertEndAnalysis.Name, Me.Height, daqAlertEndAnalysis.Height)
        daqAlertEndAnalysis.Width = pr_resizeGraphic.GetWidth(daqAlertEndAnalysis.Name, Me.Width, daqAlertEndAnalysis.Width)

        daqAlertMessage.Height = pr_resizeGraphic.GetHeight(daqAlertMessage.Name, Me.Height, daqAlertMessage.Height)
        daqAlertMessage.Width = pr_resizeGraphic.GetWidth(daqAlertMessage.Name, Me.Width, daqAlertMessage.Width)

        daqErrorMessage.Height = pr_resizeGraphic.GetHeight(daqErrorMessage.Name, Me.Height, daqErrorMessage.Height)
        daqErrorMessage.Width = pr_resizeGraphic.GetWidth(daqErrorMessage.Name, Me.Width, daqErrorMessage.Width)

        ' Popups get no Font line, so their text keeps its size while their Height and Width
        ' follow the window. When a popup is sized below its starting size, its content has less
        ' room for text of the same size.
        daqPopUpExport.Height = pr_resizeGraphic.GetHeight(daqPopUpExport.Name, Me.Height, daqPopUpExport.Height)
        daqPopUpExport.Width = pr_resizeGraphic.GetWidth(daqPopUpExport.Name, Me.Width, daqPopUpExport.Width)

        daqPopUpProbeCalibration.Height = pr_resizeGraphic.GetHeight(daqPopUpProbeCalibration.Name, Me.Height, daqPopUpProbeCalibration.Height)
        daqPopUpProbeCalibration.Width = pr_resizeGraphic.GetWidth(daqPopUpProbeCalibration.Name, Me.Width, daqPopUpProbeCalibration.Width)

        daqPopUpSelectProject.Height = pr_resizeGraphic.GetHeight(daqPopUpSelectProject.Name, Me.Height, daqPopUpSelectProject.Height)
        daqPopUpSelectProject.Width = pr_resizeGraphic.GetWidth(daqPopUpSelectProject.Name, Me.Width, daqPopUpSelectProject.Width)

        daqPopUpTemperatureCalibration.Height = pr_resizeGraphic.GetHeight(daqPopUpTemperatureCalibration.Name, Me.Height, daqPopUpTemperatureCalibration.Height)
        daqPopUpTemperatureCalibration.Width = pr_resizeGraphic.GetWidth(daqPopUpTemperatureCalibration.Name, Me.Width, daqPopUpTemperatureCalibration.Width)

        daqPopUpSetGraphic.Height = pr_resizeGraphic.GetHeight(daqPopUpSetGraphic.Name, Me.Height, daqPopUpSetGraphic.Height)
        daqPopUpSetGraphic.Width = pr_resizeGraphic.GetWidth(daqPopUpSetGraphic.Name, Me.Width, daqPopUpSetGraphic.Width)

        daqPopUpSetNote.Height = pr_resizeGraphic.GetHeight(daqPopUpSetNote.Name, Me.Height, daqPopUpSetNote.Height)
        daqPopUpSetNote.Width = pr_resizeGraphic.GetWidth(daqPopUpSetNote.Name, Me.Width, daqPopUpSetNote.Width)

        daqPopUpStartAnalysis.Height = pr_resizeGraphic.GetHeight(daqPopUpStartAnalysis.Name, Me.Height, daqPopUpStartAnalysis.Height)
        daqPopUpStartAnalysis.Width = pr_resizeGraphic.GetWidth(daqPopUpStartAnalysis.Name, Me.Width, daqPopUpStartAnalysis.Width)

        ' The password popup is scaled like the others: size only.
        daqPopUpPassword.Height = pr_resizeGraphic.GetHeight(daqPopUpPassword.Name, Me.Height, daqPopUpPassword.Height)
        daqPopUpPassword.Width = pr_resizeGraphic.GetWidth(daqPopUpPassword.Name, Me.Width, daqPopUpPassword.Width)

        ' daqPopUpValue is the last control handled. A block appended after it runs once every
        ' panel, list and popup above has been resized and, where it has a Font line, had its font
        ' replaced. Any anchoring or font inheritance those changes set off has then already taken
        ' effect when the new control's values are read.
        daqPopUpValue.Height = pr_resizeGraphic.GetHeight(daqPopUpValue.Name, Me.Height, daqPopUpValue.Height)
        daqPopUpValue.Width = pr_resizeGraphic.GetWidth(daqPopUpValue.Name, Me.Width, daqPopUpValue.Width)
    End Sub

End Class
