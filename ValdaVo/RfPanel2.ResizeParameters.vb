Imports System.ServiceModel
Imports ValdaVo.Controls.Telerik.WinControls.UI
Imports daBaseServiceObjects.Delegates
Imports daBaseServiceObjects.Types
Imports teltaVan
Imports daTemp70Client
Imports daTemp70Interfaces.Enums
Imports britero.Bluetooth
Imports briteroShareFunctions

Imports Telerik.WinControls.UI
Imports Telerik.WinControls.Data
Imports Telerik.WinControls
Imports Telerik.Reporting

Partial Public Class RfPanel2
    Inherits Telerik.WinControls.UI.RadForm

#Region "devResizeForm"

    ''' <summary>
    ''' Each control is laid out from pr_resizeParameters, using the control's Name as the lookup
    ''' key. Renaming a control in the designer changes the key it is looked up under. Top and
    ''' Height are computed from Me.Height, Left and Width from Me.Width, and font sizes from both.
    ''' Me.Height and Me.Width are the outer window size, title bar and borders included, not the
    ''' client area. Each Get call receives the control's present value as its last argument. After
    ''' an earlier run that value is whatever that run set, not the designer value. A control not
    ''' named in this method keeps its bounds when the window changes size.
    ''' </summary>
    Private Sub prs_resizeParameters()

        'rpPanels
        rpPanels.Top = pr_resizeParameters.GetTop(rpPanels.Name, Me.Height, rpPanels.Top)
        ' rpPanels has no font line. Controls inside it that inherit its font are not rescaled
        ' through it and depend on their own font lines.
        rpPanels.Left = pr_resizeParameters.GetLeft(rpPanels.Name, Me.Width, rpPanels.Left)
        ' Height is assigned after Top and Left, so between these lines the panel sits at its new
        ' position with its old size. Each of the four assignments is its own bounds change. Any
        ' layout work that a change sets off, such as moving anchored children, runs once per
        ' assignment rather than once for the whole move.
        rpPanels.Height = pr_resizeParameters.GetHeight(rpPanels.Name, Me.Height, rpPanels.Height)
        ' Width is the last of the four, so children anchored to the right edge of rpPanels reach
        ' their final horizontal place only after this line. If those children are among the
        ' controls below, their own Top and Left lookups start from wherever this layout pass put
        ' them.
        rpPanels.Width = pr_resizeParameters.GetWidth(rpPanels.Name, Me.Width, rpPanels.Width)

        'rlDeviceColor
        rlDeviceColor.Top = pr_resizeParameters.GetTop(rlDeviceColor.Name, Me.Height, rlDeviceColor.Top)
        ' Left, like Top, is an offset within the client area of the control's parent. If
        ' rlDeviceColor sits inside a panel, its stored entry must give a distance from that
        ' panel's corner, even though the value passed in is the width of the whole window.
        rlDeviceColor.Left = pr_resizeParameters.GetLeft(rlDeviceColor.Name, Me.Width, rlDeviceColor.Left)
        ' The same Name is the key for all four lookups. Nothing here checks that Top plus Height
        ' stays inside the parent. A window shape the entries were not tuned for can push part of
        ' the label past its container's edge, where it is clipped.
        rlDeviceColor.Height = pr_resizeParameters.GetHeight(rlDeviceColor.Name, Me.Height, rlDeviceColor.Height)
        ' The lookup receives the window's Width, not the width of the label's container. A child
        ' therefore keeps pace with its parent panel only when the two stored entries scale by the
        ' same rule.
        rlDeviceColor.Width = pr_resizeParameters.GetWidth(rlDeviceColor.Name, Me.Width, rlDeviceColor.Width)

        'rbControlPanel
        rbControlPanel.Top = pr_resizeParameters.GetTop(rbControlPanel.Name, Me.Height, rbControlPanel.Top)
        ' Visible is neither read nor set anywhere in this method, so hidden controls are laid out
        ' too. A panel that is shown later already has the bounds from the most recent call.
        rbControlPanel.Left = pr_resizeParameters.GetLeft(rbControlPanel.Name, Me.Width, rbControlPanel.Left)
        ' The value returned by GetHeight goes into the property with no check here. Whatever the
        ' lookup produces, including a value larger than the window itself, is applied as it
        ' stands.
        rbControlPanel.Height = pr_resizeParameters.GetHeight(rbControlPanel.Name, Me.Height, rbControlPanel.Height)
        ' rbControlPanel's Width depends only on the window Width, its key and its own present
        ' Width. The panels set next are computed the same way, so changing the entries of one
        ' panel has no effect on the others.
        rbControlPanel.Width = pr_resizeParameters.GetWidth(rbControlPanel.Name, Me.Width, rbControlPanel.Width)

        ' rbGraphicPanel, rbParametersPanel and rbSettingsPanel get position and size only, with
        ' no font line. As with rbControlPanel above, their text size does not follow the window.
        rbGraphicPanel.Top = pr_resizeParameters.GetTop(rbGraphicPanel.Name, Me.Height, rbGraphicPanel.Top)
        ' Each of these panels is looked up under its own Name. Whether two of them line up
        ' depends only on whether their Left and Width entries give equal results for the same
        ' window Width.
        rbGraphicPanel.Left = pr_resizeParameters.GetLeft(rbGraphicPanel.Name, Me.Width, rbGraphicPanel.Left)
        ' Me.Height is read again on every line rather than once at the start. If the window's
        ' size changed partway through a call, the controls after that point would be computed
        ' from the new size and the ones before it from the old size.
        rbGraphicPanel.Height = pr_resizeParameters.GetHeight(rbGraphicPanel.Name, Me.Height, rbGraphicPanel.Height)
        ' If this panel is docked, its parent's layout decides its size, and the next layout pass
        ' can replace the Height set here. The assignment holds only for a control whose size is
        ' governed by neither Dock nor AutoSize.
        rbGraphicPanel.Width = pr_resizeParameters.GetWidth(rbGraphicPanel.Name, Me.Width, rbGraphicPanel.Width)

        ' For a control that neither docks nor sizes itself, the final bounds do not depend on the
        ' order of its four lines, because each line uses only the window size and that one
        ' property's present value. Reordering them changes only the intermediate states that
        ' layout passes see.
        rbParametersPanel.Top = pr_resizeParameters.GetTop(rbParametersPanel.Name, Me.Height, rbParametersPanel.Top)
        rbParametersPanel.Left = pr_resizeParameters.GetLeft(rbParametersPanel.Name, Me.Width, rbParametersPanel.Left)
        rbParametersPanel.Height = pr_resizeParameters.GetHeight(rbParametersPanel.Name, Me.Height, rbParametersPanel.Height)
        ' This is the last bounds change for rbParametersPanel. Any child anchored to the panel's
        ' right edge moves with this line and not with the Left line above.
        rbParametersPanel.Width = pr_resizeParameters.GetWidth(rbParametersPanel.Name, Me.Width, rbParametersPanel.Width)

        ' A block copied for a new control must name the new control in all four calls, both in
        ' the property being set and in the Name passed as the key. A block that writes one
        ' control's property from another control's Name lays out the first control with the
        ' second control's entries.
        rbSettingsPanel.Top = pr_resizeParameters.GetTop(rbSettingsPanel.Name, Me.Height, rbSettingsPanel.Top)
        rbSettingsPanel.Left = pr_resizeParameters.GetLeft(rbSettingsPanel.Name, Me.Width, rbSettingsPanel.Left)
        rbSettingsPanel.Height = pr_resizeParameters.GetHeight(rbSettingsPanel.Name, Me.Height, rbSettingsPanel.Height)
        rbSettingsPanel.Width = pr_resizeParameters.GetWidth(rbSettingsPanel.Name, Me.Width, rbSettingsPanel.Width)

        ' rbStandBy, rbDefrost and rbOFF get position and size only, and their fonts keep the size
        ' they had. Among these buttons, only rbStartStopClean has its font size recomputed.
        rbStandBy.Top = pr_resizeParameters.GetTop(rbStandBy.Name, Me.Height, rbStandBy.Top)
        ' The bounds change while the font stays fixed, so the caption keeps its size as the
        ' button grows or shrinks. In a much smaller window the text can end up wider than the
        ' button and be cut off at its edges.
        rbStandBy.Left = pr_resizeParameters.GetLeft(rbStandBy.Name, Me.Width, rbStandBy.Left)
        rbStandBy.Height = pr_resizeParameters.GetHeight(rbStandBy.Name, Me.Height, rbStandBy.Height)
        rbStandBy.Width = pr_resizeParameters.GetWidth(rbStandBy.Name, Me.Width, rbStandBy.Width)

        ' The result is assigned even when it equals the present value. This method never compares
        ' the two.
        rbDefrost.Top = pr_resizeParameters.GetTop(rbDefrost.Name, Me.Height, rbDefrost.Top)
        rbDefrost.Left = pr_resizeParameters.GetLeft(rbDefrost.Name, Me.Width, rbDefrost.Left)
        rbDefrost.Height = pr_resizeParameters.GetHeight(rbDefrost.Name, Me.Height, rbDefrost.Height)
        rbDefrost.Width = pr_resizeParameters.GetWidth(rbDefrost.Name, Me.Width, rbDefrost.Width)

        ' rbOFF follows the same pattern as rbStandBy and rbDefrost. The three buttons are placed
        ' from separate keys, so their spacing comes only from the stored entries and is not
        ' computed from one another.
        rbOFF.Top = pr_resizeParameters.GetTop(rbOFF.Name, Me.Height, rbOFF.Top)
        rbOFF.Left = pr_resizeParameters.GetLeft(rbOFF.Name, Me.Width, rbOFF.Left)
        rbOFF.Height = pr_resizeParameters.GetHeight(rbOFF.Name, Me.Height, rbOFF.Height)
        rbOFF.Width = pr_resizeParameters.GetWidth(rbOFF.Name, Me.Width, rbOFF.Width)

        ' All four bounds of rbStartStopClean are applied before its font line. If the button
        ' sizes itself to its text, the font change that follows can alter its size again, and
        ' that later size is the one that stays.
        rbStartStopClean.Top = pr_resizeParameters.GetTop(rbStartStopClean.Name, Me.Height, rbStartStopClean.Top)
        rbStartStopClean.Left = pr_resizeParameters.GetLeft(rbStartStopClean.Name, Me.Width, rbStartStopClean.Left)
        rbStartStopClean.Height = pr_resizeParameters.GetHeight(rbStartStopClean.Name, Me.Height, rbStartStopClean.Height)
        rbStartStopClean.Width = pr_resizeParameters.GetWidth(rbStartStopClean.Name, Me.Width, rbStartStopClean.Width)
        ' The Font(FontFamily, Single, FontStyle) constructor takes its size in points, so
        ' SizeInPoints is passed to keep the old and new sizes in one unit. A font that was
        ' designed in another unit becomes point-based after this line. Family and style are
        ' carried over, so only the size changes. If GetFontSize returns zero, a negative number
        ' or a non-finite value, the constructor throws ArgumentException. In that case every
        ' control after this line is left unresized for this call.
        pr_resizeParameters.SetFontSize(rbStartStopClean, pr_resizeParameters.GetFontSize(rbStartStopClean.Name, Me.Width, Me.Height, rbStartStopClean.Font.SizeInPoints))

        ' rpSample is the first panel in this method that gets a new font as well as new bounds.
        ' Both are looked up under rpSample.Name, so renaming the panel changes every key it uses
        ' at the same time.
        rpSample.Top = pr_resizeParameters.GetTop(rpSample.Name, Me.Height, rpSample.Top)
        rpSample.Left = pr_resizeParameters.GetLeft(rpSample.Name, Me.Width, rpSample.Left)
        rpSample.Height = pr_resizeParameters.GetHeight(rpSample.Name, Me.Height, rpSample.Height)
        ' The font line below passes SizeInPoints, not Size. For a font measured in pixels the two
        ' differ. At 96 dots per inch a 12-pixel font reports 9 points, because a point is one
        ' seventy-second of an inch and 12 × 72 / 96 = 9.
        rpSample.Width = pr_resizeParameters.GetWidth(rpSample.Name, Me.Width, rpSample.Width)
        ' Any control inside rpSample that does not set its own font inherits this new font. Its
        ' own font line below then reads the new size as its current size. Changing the panel's
        ' Width or Height can also move or stretch anchored or docked children before their own
        ' lines run. Their lines then receive those moved values as input.
        pr_resizeParameters.SetFontSize(rpSample, pr_resizeParameters.GetFontSize(rpSample.Name, Me.Width, Me.Height, rpSample.Font.SizeInPoints))

        ' pbSample, rbScaleUp and rbScaleDown get bounds only. Their fonts, if any, are left as
        ' they are.
        pbSample.Top = pr_resizeParameters.GetTop(pbSample.Name, Me.Height, pbSample.Top)
        ' pbSample's Top and Height take Me.Height, and its Left and Width take Me.Width. A window
        ' that changes size in only one direction changes the input to only one of these pairs.
        pbSample.Left = pr_resizeParameters.GetLeft(pbSample.Name, Me.Width, pbSample.Left)
        pbSample.Height = pr_resizeParameters.GetHeight(pbSample.Name, Me.Height, pbSample.Height)
        pbSample.Width = pr_resizeParameters.GetWidth(pbSample.Name, Me.Width, pbSample.Width)

        ' When the window changes only in Width, GetTop and GetHeight still run for rbScaleUp with
        ' the same Me.Height as before, and their results are still assigned.
        rbScaleUp.Top = pr_resizeParameters.GetTop(rbScaleUp.Name, Me.Height, rbScaleUp.Top)
        rbScaleUp.Left = pr_resizeParameters.GetLeft(rbScaleUp.Name, Me.Width, rbScaleUp.Left)
        rbScaleUp.Height = pr_resizeParameters.GetHeight(rbScaleUp.Name, Me.Height, rbScaleUp.Height)
        rbScaleUp.Width = pr_resizeParameters.GetWidth(rbScaleUp.Name, Me.Width, rbScaleUp.Width)

        rbScaleDown.Top = pr_resizeParameters.GetTop(rbScaleDown.Name, Me.Height, rbScaleDown.Top)
        rbScaleDown.Left = pr_resizeParameters.GetLeft(rbScaleDown.Name, Me.Width, rbScaleDown.Left)
        rbScaleDown.Height = pr_resizeParameters.GetHeight(rbScaleDown.Name, Me.Height, rbScaleDown.Height)
        rbScaleDown.Width = pr_resizeParameters.GetWidth(rbScaleDown.Name, Me.Width, rbScaleDown.Width)

        ' Each value label and its caption label, such as rlSampleConductivity and
        ' rlSampleConductivityL, are placed by separate lookups. Nothing here ties one to the
        ' other, so they stay aligned only if their stored entries agree.
        rlSampleConductivity.Top = pr_resizeParameters.GetTop(rlSampleConductivity.Name, Me.Height, rlSampleConductivity.Top)
        rlSampleConductivity.Left = pr_resizeParameters.GetLeft(rlSampleConductivity.Name, Me.Width, rlSampleConductivity.Left)
        rlSampleConductivity.Height = pr_resizeParameters.GetHeight(rlSampleConductivity.Name, Me.Height, rlSampleConductivity.Height)
        rlSampleConductivity.Width = pr_resizeParameters.GetWidth(rlSampleConductivity.Name, Me.Width, rlSampleConductivity.Width)
        ' The font lookup runs after the bounds lines. If the label sizes itself to its text, this
        ' line can change its Height and Width again. The values assigned just above then hold
        ' only for a label that does not autosize.
        pr_resizeParameters.SetFontSize(rlSampleConductivity, pr_resizeParameters.GetFontSize(rlSampleConductivity.Name, Me.Width, Me.Height, rlSampleConductivity.Font.SizeInPoints))

        ' The L, L1 and L2 labels each have their own key and their own font size. Scaling one of
        ' them does not change the others.
        rlSampleConductivityL.Top = pr_resizeParameters.GetTop(rlSampleConductivityL.Name, Me.Height, rlSampleConductivityL.Top)
        rlSampleConductivityL.Left = pr_resizeParameters.GetLeft(rlSampleConductivityL.Name, Me.Width, rlSampleConductivityL.Left)
        rlSampleConductivityL.Height = pr_resizeParameters.GetHeight(rlSampleConductivityL.Name, Me.Height, rlSampleConductivityL.Height)
        rlSampleConductivityL.Width = pr_resizeParameters.GetWidth(rlSampleConductivityL.Name, Me.Width, rlSampleConductivityL.Width)
        ' The present point size goes in as the last argument. If the lookup uses that argument, a
        ' label whose font was changed by an earlier call starts from the changed size. Two labels
        ' that read matching entries can then still end at different sizes if they started at
        ' different sizes.
        pr_resizeParameters.SetFontSize(rlSampleConductivityL, pr_resizeParameters.GetFontSize(rlSampleConductivityL.Name, Me.Width, Me.Height, rlSampleConductivityL.Font.SizeInPoints))

        rlSampleConductivityL1.Top = pr_resizeParameters.GetTop(rlSampleConductivityL1.Name, Me.Height, rlSampleConductivityL1.Top)
        rlSampleConductivityL1.Left = pr_resizeParameters.GetLeft(rlSampleConductivityL1.Name, Me.Width, rlSampleConductivityL1.Left)
        rlSampleConductivityL1.Height = pr_resizeParameters.GetHeight(rlSampleConductivityL1.Name, Me.Height, rlSampleConductivityL1.Height)
        rlSampleConductivityL1.Width = pr_resizeParameters.GetWidth(rlSampleConductivityL1.Name, Me.Width, rlSampleConductivityL1.Width)
        ' GetFontSize takes Me.Width first and Me.Height second. That is the reverse of the order
        ' in which the bounds lines above use the two dimensions, one per call. Swapping them here
        ' would pass each dimension to the wrong parameter with no compile error, because both are
        ' Integer.
        pr_resizeParameters.SetFontSize(rlSampleConductivityL1, pr_resizeParameters.GetFontSize(rlSampleConductivityL1.Name, Me.Width, Me.Height, rlSampleConductivityL1.Font.SizeInPoints))

        rlSampleConductivityL2.Top = pr_resizeParameters.GetTop(rlSampleConductivityL2.Name, Me.Height, rlSampleConductivityL2.Top)
        rlSampleConductivityL2.Left = pr_resizeParameters.GetLeft(rlSampleConductivityL2.Name, Me.Width, rlSampleConductivityL2.Left)
        rlSampleConductivityL2.Height = pr_resizeParameters.GetHeight(rlSampleConductivityL2.Name, Me.Height, rlSampleConductivityL2.Height)
        rlSampleConductivityL2.Width = pr_resizeParameters.GetWidth(rlSampleConductivityL2.Name, Me.Width, rlSampleConductivityL2.Width)
        ' rlSampleConductivityL2's font is the last one set in the conductivity group. The font
        ' lines do not read one another's results, so no label here takes its size from a sibling.
        pr_resizeParameters.SetFontSize(rlSampleConductivityL2, pr_resizeParameters.GetFontSize(rlSampleConductivityL2.Name, Me.Width, Me.Height, rlSampleConductivityL2.Font.SizeInPoints))

        rlSampleTemperature.Top = pr_resizeParameters.GetTop(rlSampleTemperature.Name, Me.Height, rlSampleTemperature.Top)
        rlSampleTemperature.Left = pr_resizeParameters.GetLeft(rlSampleTemperature.Name, Me.Width, rlSampleTemperature.Left)
        rlSampleTemperature.Height = pr_resizeParameters.GetHeight(rlSampleTemperature.Name, Me.Height, rlSampleTemperature.Height)
        rlSampleTemperature.Width = pr_resizeParameters.GetWidth(rlSampleTemperature.Name, Me.Width, rlSampleTemperature.Width)
        ' The temperature value has its own font entry. If it is to read at the same size as the
        ' conductivity value, their entries must agree for every window size.
        pr_resizeParameters.SetFontSize(rlSampleTemperature, pr_resizeParameters.GetFontSize(rlSampleTemperature.Name, Me.Width, Me.Height, rlSampleTemperature.Font.SizeInPoints))

        rlSampleTemperatureL.Top = pr_resizeParameters.GetTop(rlSampleTemperatureL.Name, Me.Height, rlSampleTemperatureL.Top)
        rlSampleTemperatureL.Left = pr_resizeParameters.GetLeft(rlSampleTemperatureL.Name, Me.Width, rlSampleTemperatureL.Left)
        rlSampleTemperatureL.Height = pr_resizeParameters.GetHeight(rlSampleTemperatureL.Name, Me.Height, rlSampleTemperatureL.Height)
        rlSampleTemperatureL.Width = pr_resizeParameters.GetWidth(rlSampleTemperatureL.Name, Me.Width, rlSampleTemperatureL.Width)
        ' The caption's font is set last in the temperature pair. The value label's new font has
        ' no effect on it, because nothing here copies one label's font to another.
        pr_resizeParameters.SetFontSize(rlSampleTemperatureL, pr_resizeParameters.GetFontSize(rlSampleTemperatureL.Name, Me.Width, Me.Height, rlSampleTemperatureL.Font.SizeInPoints))

        ' The check boxes get a computed Height as well as a computed font size. The two come from
        ' separate lookups, and neither is derived from the other here.
        rcbISTCDissolution.Top = pr_resizeParameters.GetTop(rcbISTCDissolution.Name, Me.Height, rcbISTCDissolution.Top)
        rcbISTCDissolution.Left = pr_resizeParameters.GetLeft(rcbISTCDissolution.Name, Me.Width, rcbISTCDissolution.Left)
        rcbISTCDissolution.Height = pr_resizeParameters.GetHeight(rcbISTCDissolution.Name, Me.Height, rcbISTCDissolution.Height)
        rcbISTCDissolution.Width = pr_resizeParameters.GetWidth(rcbISTCDissolution.Name, Me.Width, rcbISTCDissolution.Width)
        pr_resizeParameters.SetFontSize(rcbISTCDissolution, pr_resizeParameters.GetFontSize(rcbISTCDissolution.Name, Me.Width, Me.Height, rcbISTCDissolution.Font.SizeInPoints))

        ' rcbStabilabSimulation gets the same five lookups as rcbISTCDissolution. The two boxes
        ' are positioned independently, so the vertical gap between them comes only from their Top
        ' entries.
        rcbStabilabSimulation.Top = pr_resizeParameters.GetTop(rcbStabilabSimulation.Name, Me.Height, rcbStabilabSimulation.Top)
        rcbStabilabSimulation.Left = pr_resizeParameters.GetLeft(rcbStabilabSimulation.Name, Me.Width, rcbStabilabSimulation.Left)
        rcbStabilabSimulation.Height = pr_resizeParameters.GetHeight(rcbStabilabSimulation.Name, Me.Height, rcbStabilabSimulation.Height)
        rcbStabilabSimulation.Width = pr_resizeParameters.GetWidth(rcbStabilabSimulation.Name, Me.Width, rcbStabilabSimulation.Width)
        pr_resizeParameters.SetFontSize(rcbStabilabSimulation, pr_resizeParameters.GetFontSize(rcbStabilabSimulation.Name, Me.Width, Me.Height, rcbStabilabSimulation.Font.SizeInPoints))

        ' labAdminUser is positioned and its font is rescaled like the sample controls. It uses
        ' its plain Name as the key whatever the device model.
        labAdminUser.Top = pr_resizeParameters.GetTop(labAdminUser.Name, Me.Height, labAdminUser.Top)
        ' labAdminUser's Left is relative to its parent, like every Left set here. This method
        ' does not check which container holds a control. Moving the label to another container in
        ' the designer changes what its stored offsets mean.
        labAdminUser.Left = pr_resizeParameters.GetLeft(labAdminUser.Name, Me.Width, labAdminUser.Left)
        labAdminUser.Height = pr_resizeParameters.GetHeight(labAdminUser.Name, Me.Height, labAdminUser.Height)
        labAdminUser.Width = pr_resizeParameters.GetWidth(labAdminUser.Name, Me.Width, labAdminUser.Width)
        pr_resizeParameters.SetFontSize(labAdminUser, pr_resizeParameters.GetFontSize(labAdminUser.Name, Me.Width, Me.Height, labAdminUser.Font.SizeInPoints))

        ' Bath devices are chosen only when pr_deviceModel is exactly "Bath" or "iBATH". Any other
        ' value takes the Else branch and looks up the plain control names. That includes other
        ' spellings and Nothing, because VB's string = treats Nothing as an empty string and so
        ' raises no error.
        If pr_deviceModel = "Bath" OrElse pr_deviceModel = "iBATH" Then

            ' For bath devices every key in this branch is "BATH" followed directly by the
            ' control's Name, with no separator. For example, rpBath is looked up as "BATHrpBath"
            ' and pbLevelOn as "BATHpbLevelOn". The resize data therefore needs these prefixed
            ' entries in addition to the plain ones used in the Else branch.
            rpBath.Top = pr_resizeParameters.GetTop("BATH" & rpBath.Name, Me.Height, rpBath.Top)
            ' The If is evaluated once per call. When pr_deviceModel changes between calls, the
            ' next call switches keys. Its first lookups for these eight controls then receive, as
            ' present values, the bounds that the other branch's entries produced.
            rpBath.Left = pr_resizeParameters.GetLeft("BATH" & rpBath.Name, Me.Width, rpBath.Left)
            ' Every key in this branch is built by concatenation when the line runs. For example,
            ' rlBathTemperature is looked up as "BATHrlBathTemperature". No control may have a
            ' plain Name equal to one of these prefixed keys, or both would read the same entries.
            rpBath.Height = pr_resizeParameters.GetHeight("BATH" & rpBath.Name, Me.Height, rpBath.Height)
            rpBath.Width = pr_resizeParameters.GetWidth("BATH" & rpBath.Name, Me.Width, rpBath.Width)
            ' The font key carries the prefix too. The bath layout can therefore give rpBath a
            ' text size different from the one the plain layout gives it.
            pr_resizeParameters.SetFontSize(rpBath, pr_resizeParameters.GetFontSize("BATH" & rpBath.Name, Me.Width, Me.Height, rpBath.Font.SizeInPoints))

            ' pbLevelOn gets bounds only, in both branches. Its prefixed keys and its plain keys
            ' are separate strings, so changing one layout's entries leaves the other layout
            ' unchanged.
            pbLevelOn.Top = pr_resizeParameters.GetTop("BATH" & pbLevelOn.Name, Me.Height, pbLevelOn.Top)
            pbLevelOn.Left = pr_resizeParameters.GetLeft("BATH" & pbLevelOn.Name, Me.Width, pbLevelOn.Left)
            pbLevelOn.Height = pr_resizeParameters.GetHeight("BATH" & pbLevelOn.Name, Me.Height, pbLevelOn.Height)
            pbLevelOn.Width = pr_resizeParameters.GetWidth("BATH" & pbLevelOn.Name, Me.Width, pbLevelOn.Width)

            ' Nothing ties an On control's position to its Off partner's. Whether pbLevelOn and
            ' pbLevelOff overlap or sit apart depends only on their stored entries.
            pbLevelOff.Top = pr_resizeParameters.GetTop("BATH" & pbLevelOff.Name, Me.Height, pbLevelOff.Top)
            pbLevelOff.Left = pr_resizeParameters.GetLeft("BATH" & pbLevelOff.Name, Me.Width, pbLevelOff.Left)
            pbLevelOff.Height = pr_resizeParameters.GetHeight("BATH" & pbLevelOff.Name, Me.Height, pbLevelOff.Height)
            pbLevelOff.Width = pr_resizeParameters.GetWidth("BATH" & pbLevelOff.Name, Me.Width, pbLevelOff.Width)

            ' The heater pair reads Me.Height and Me.Width exactly as the plain branch does.
            ' Between the two branches only the key strings differ.
            pbHeaterOn.Top = pr_resizeParameters.GetTop("BATH" & pbHeaterOn.Name, Me.Height, pbHeaterOn.Top)
            pbHeaterOn.Left = pr_resizeParameters.GetLeft("BATH" & pbHeaterOn.Name, Me.Width, pbHeaterOn.Left)
            pbHeaterOn.Height = pr_resizeParameters.GetHeight("BATH" & pbHeaterOn.Name, Me.Height, pbHeaterOn.Height)
            pbHeaterOn.Width = pr_resizeParameters.GetWidth("BATH" & pbHeaterOn.Name, Me.Width, pbHeaterOn.Width)

            pbHeaterOff.Top = pr_resizeParameters.GetTop("BATH" & pbHeaterOff.Name, Me.Height, pbHeaterOff.Top)
            pbHeaterOff.Left = pr_resizeParameters.GetLeft("BATH" & pbHeaterOff.Name, Me.Width, pbHeaterOff.Left)
            pbHeaterOff.Height = pr_resizeParameters.GetHeight("BATH" & pbHeaterOff.Name, Me.Height, pbHeaterOff.Height)
            pbHeaterOff.Width = pr_resizeParameters.GetWidth("BATH" & pbHeaterOff.Name, Me.Width, pbHeaterOff.Width)

            ' The cooler pair, like the heater and level pairs, has no font line in this branch.
            ' Any text these controls show keeps its size under the bath model as well.
            pbCoolerOn.Top = pr_resizeParameters.GetTop("BATH" & pbCoolerOn.Name, Me.Height, pbCoolerOn.Top)
            pbCoolerOn.Left = pr_resizeParameters.GetLeft("BATH" & pbCoolerOn.Name, Me.Width, pbCoolerOn.Left)
            pbCoolerOn.Height = pr_resizeParameters.GetHeight("BATH" & pbCoolerOn.Name, Me.Height, pbCoolerOn.Height)
            pbCoolerOn.Width = pr_resizeParameters.GetWidth("BATH" & pbCoolerOn.Name, Me.Width, pbCoolerOn.Width)

            pbCoolerOff.Top = pr_resizeParameters.GetTop("BATH" & pbCoolerOff.Name, Me.Height, pbCoolerOff.Top)
            pbCoolerOff.Left = pr_resizeParameters.GetLeft("BATH" & pbCoolerOff.Name, Me.Width, pbCoolerOff.Left)
            pbCoolerOff.Height = pr_resizeParameters.GetHeight("BATH" & pbCoolerOff.Name, Me.Height, pbCoolerOff.Height)
            pbCoolerOff.Width = pr_resizeParameters.GetWidth("BATH" & pbCoolerOff.Name, Me.Width, pbCoolerOff.Width)

            rlBathTemperature.Top = pr_resizeParameters.GetTop("BATH" & rlBathTemperature.Name, Me.Height, rlBathTemperature.Top)
            rlBathTemperature.Left = pr_resizeParameters.GetLeft("BATH" & rlBathTemperature.Name, Me.Width, rlBathTemperature.Left)
            rlBathTemperature.Height = pr_resizeParameters.GetHeight("BATH" & rlBathTemperature.Name, Me.Height, rlBathTemperature.Height)
            rlBathTemperature.Width = pr_resizeParameters.GetWidth("BATH" & rlBathTemperature.Name, Me.Width, rlBathTemperature.Width)
            ' The bounds lines and this font line for rlBathTemperature all use the key string
            ' "BATHrlBathTemperature".
            pr_resizeParameters.SetFontSize(rlBathTemperature, pr_resizeParameters.GetFontSize("BATH" & rlBathTemperature.Name, Me.Width, Me.Height, rlBathTemperature.Font.SizeInPoints))

            ' rlBathUdm's four bounds and its font are all looked up under "BATHrlBathUdm".
            rlBathUdm.Top = pr_resizeParameters.GetTop("BATH" & rlBathUdm.Name, Me.Height, rlBathUdm.Top)
            rlBathUdm.Left = pr_resizeParameters.GetLeft("BATH" & rlBathUdm.Name, Me.Width, rlBathUdm.Left)
            rlBathUdm.Height = pr_resizeParameters.GetHeight("BATH" & rlBathUdm.Name, Me.Height, rlBathUdm.Height)
            rlBathUdm.Width = pr_resizeParameters.GetWidth("BATH" & rlBathUdm.Name, Me.Width, rlBathUdm.Width)
            pr_resizeParameters.SetFontSize(rlBathUdm, pr_resizeParameters.GetFontSize("BATH" & rlBathUdm.Name, Me.Width, Me.Height, rlBathUdm.Font.SizeInPoints))
        Else
            ' This branch must list the same eight controls as the bath branch, with the same font
            ' lines. A control added to only one branch is repositioned only for that device type
            ' and keeps its old bounds for the other.
            rpBath.Top = pr_resizeParameters.GetTop(rpBath.Name, Me.Height, rpBath.Top)
            ' Here rpBath is looked up as "rpBath", the same form of key the rest of the method
            ' uses. The plain layout and the bath layout therefore read different entries for the
            ' same control.
            rpBath.Left = pr_resizeParameters.GetLeft(rpBath.Name, Me.Width, rpBath.Left)
            rpBath.Height = pr_resizeParameters.GetHeight(rpBath.Name, Me.Height, rpBath.Height)
            rpBath.Width = pr_resizeParameters.GetWidth(rpBath.Name, Me.Width, rpBath.Width)
            ' rpBath's font line runs before the seven controls listed after it. In either branch,
            ' any of them that inherit rpBath's font see the new size when their own font lines
            ' run.
            pr_resizeParameters.SetFontSize(rpBath, pr_resizeParameters.GetFontSize(rpBath.Name, Me.Width, Me.Height, rpBath.Font.SizeInPoints))

            ' pbLevelOn's plain keys are used whenever pr_deviceModel is anything other than the
            ' two bath values. Its bounds under those models come only from these four entries.
            pbLevelOn.Top = pr_resizeParameters.GetTop(pbLevelOn.Name, Me.Height, pbLevelOn.Top)
            pbLevelOn.Left = pr_resizeParameters.GetLeft(pbLevelOn.Name, Me.Width, pbLevelOn.Left)
            pbLevelOn.Height = pr_resizeParameters.GetHeight(pbLevelOn.Name, Me.Height, pbLevelOn.Height)
            pbLevelOn.Width = pr_resizeParameters.GetWidth(pbLevelOn.Name, Me.Width, pbLevelOn.Width)

            pbLevelOff.Top = pr_resizeParameters.GetTop(pbLevelOff.Name, Me.Height, pbLevelOff.Top)
            pbLevelOff.Left = pr_resizeParameters.GetLeft(pbLevelOff.Name, Me.Width, pbLevelOff.Left)
            pbLevelOff.Height = pr_resizeParameters.GetHeight(pbLevelOff.Name, Me.Height, pbLevelOff.Height)
            pbLevelOff.Width = pr_resizeParameters.GetWidth(pbLevelOff.Name, Me.Width, pbLevelOff.Width)

            pbHeaterOn.Top = pr_resizeParameters.GetTop(pbHeaterOn.Name, Me.Height, pbHeaterOn.Top)
            pbHeaterOn.Left = pr_resizeParameters.GetLeft(pbHeaterOn.Name, Me.Width, pbHeaterOn.Left)
            pbHeaterOn.Height = pr_resizeParameters.GetHeight(pbHeaterOn.Name, Me.Height, pbHeaterOn.Height)
            pbHeaterOn.Width = pr_resizeParameters.GetWidth(pbHeaterOn.Name, Me.Width, pbHeaterOn.Width)

            pbHeaterOff.Top = pr_resizeParameters.GetTop(pbHeaterOff.Name, Me.Height, pbHeaterOff.Top)
            pbHeaterOff.Left = pr_resizeParameters.GetLeft(pbHeaterOff.Name, Me.Width, pbHeaterOff.Left)
            pbHeaterOff.Height = pr_resizeParameters.GetHeight(pbHeaterOff.Name, Me.Height, pbHeaterOff.Height)
            pbHeaterOff.Width = pr_resizeParameters.GetWidth(pbHeaterOff.Name, Me.Width, pbHeaterOff.Width)

            pbCoolerOn.Top = pr_resizeParameters.GetTop(pbCoolerOn.Name, Me.Height, pbCoolerOn.Top)
            pbCoolerOn.Left = pr_resizeParameters.GetLeft(pbCoolerOn.Name, Me.Width, pbCoolerOn.Left)
            pbCoolerOn.Height = pr_resizeParameters.GetHeight(pbCoolerOn.Name, Me.Height, pbCoolerOn.Height)
            pbCoolerOn.Width = pr_resizeParameters.GetWidth(pbCoolerOn.Name, Me.Width, pbCoolerOn.Width)

            pbCoolerOff.Top = pr_resizeParameters.GetTop(pbCoolerOff.Name, Me.Height, pbCoolerOff.Top)
            pbCoolerOff.Left = pr_resizeParameters.GetLeft(pbCoolerOff.Name, Me.Width, pbCoolerOff.Left)
            pbCoolerOff.Height = pr_resizeParameters.GetHeight(pbCoolerOff.Name, Me.Height, pbCoolerOff.Height)
            pbCoolerOff.Width = pr_resizeParameters.GetWidth(pbCoolerOff.Name, Me.Width, pbCoolerOff.Width)

            ' rlBathTemperature is laid out under its plain Name here. In the bath branch the same
            ' control uses "BATHrlBathTemperature" instead.
            rlBathTemperature.Top = pr_resizeParameters.GetTop(rlBathTemperature.Name, Me.Height, rlBathTemperature.Top)
            rlBathTemperature.Left = pr_resizeParameters.GetLeft(rlBathTemperature.Name, Me.Width, rlBathTemperature.Left)
            rlBathTemperature.Height = pr_resizeParameters.GetHeight(rlBathTemperature.Name, Me.Height, rlBathTemperature.Height)
            rlBathTemperature.Width = pr_resizeParameters.GetWidth(rlBathTemperature.Name, Me.Width, rlBathTemperature.Width)
            ' If the model changed since the last call, the present point size passed last was
            ' produced by the bath branch's font entry, not by this one.
            pr_resizeParameters.SetFontSize(rlBathTemperature, pr_resizeParameters.GetFontSize(rlBathTemperature.Name, Me.Width, Me.Height, rlBathTemperature.Font.SizeInPoints))

            rlBathUdm.Top = pr_resizeParameters.GetTop(rlBathUdm.Name, Me.Height, rlBathUdm.Top)
            rlBathUdm.Left = pr_resizeParameters.GetLeft(rlBathUdm.Name, Me.Width, rlBathUdm.Left)
            rlBathUdm.Height = pr_resizeParameters.GetHeight(rlBathUdm.Name, Me.Height, rlBathUdm.Height)
            rlBathUdm.Width = pr_resizeParameters.GetWidth(rlBathUdm.Name, Me.Width, rlBathUdm.Width)
            pr_resizeParameters.SetFontSize(rlBathUdm, pr_resizeParameters.GetFontSize(rlBathUdm.Name, Me.Width, Me.Height, rlBathUdm.Font.SizeInPoints))
        End If

        ' The battery group is laid out with plain keys for every device model. Only the eight
        ' controls in the bath branch change keys by model.
        rpBattery.Top = pr_resizeParameters.GetTop(rpBattery.Name, Me.Height, rpBattery.Top)
        ' rpBattery's bounds are set before the battery controls below. If those controls sit
        ' inside rpBattery, their positions are offsets within it, so they move with it before
        ' their own lines run.
        rpBattery.Left = pr_resizeParameters.GetLeft(rpBattery.Name, Me.Width, rpBattery.Left)
        rpBattery.Height = pr_resizeParameters.GetHeight(rpBattery.Name, Me.Height, rpBattery.Height)
        rpBattery.Width = pr_resizeParameters.GetWidth(rpBattery.Name, Me.Width, rpBattery.Width)
        pr_resizeParameters.SetFontSize(rpBattery, pr_resizeParameters.GetFontSize(rpBattery.Name, Me.Width, Me.Height, rpBattery.Font.SizeInPoints))

        rlBattery.Top = pr_resizeParameters.GetTop(rlBattery.Name, Me.Height, rlBattery.Top)
        rlBattery.Left = pr_resizeParameters.GetLeft(rlBattery.Name, Me.Width, rlBattery.Left)
        rlBattery.Height = pr_resizeParameters.GetHeight(rlBattery.Name, Me.Height, rlBattery.Height)
        rlBattery.Width = pr_resizeParameters.GetWidth(rlBattery.Name, Me.Width, rlBattery.Width)
        ' rlBattery's font lookup receives both dimensions. A change in only the window's Height
        ' still reaches it through Me.Height, while its Left and Width lookups get the same input
        ' as before.
        pr_resizeParameters.SetFontSize(rlBattery, pr_resizeParameters.GetFontSize(rlBattery.Name, Me.Width, Me.Height, rlBattery.Font.SizeInPoints))

        ' ubBattery and pbBluetooth get bounds only. Their fonts are not touched.
        ubBattery.Top = pr_resizeParameters.GetTop(ubBattery.Name, Me.Height, ubBattery.Top)
        ubBattery.Left = pr_resizeParameters.GetLeft(ubBattery.Name, Me.Width, ubBattery.Left)
        ubBattery.Height = pr_resizeParameters.GetHeight(ubBattery.Name, Me.Height, ubBattery.Height)
        ubBattery.Width = pr_resizeParameters.GetWidth(ubBattery.Name, Me.Width, ubBattery.Width)

        ' rlVolt gets a font line, unlike ubBattery just above and pbBluetooth just below.
        rlVolt.Top = pr_resizeParameters.GetTop(rlVolt.Name, Me.Height, rlVolt.Top)
        rlVolt.Left = pr_resizeParameters.GetLeft(rlVolt.Name, Me.Width, rlVolt.Left)
        rlVolt.Height = pr_resizeParameters.GetHeight(rlVolt.Name, Me.Height, rlVolt.Height)
        rlVolt.Width = pr_resizeParameters.GetWidth(rlVolt.Name, Me.Width, rlVolt.Width)
        pr_resizeParameters.SetFontSize(rlVolt, pr_resizeParameters.GetFontSize(rlVolt.Name, Me.Width, Me.Height, rlVolt.Font.SizeInPoints))

        pbBluetooth.Top = pr_resizeParameters.GetTop(pbBluetooth.Name, Me.Height, pbBluetooth.Top)
        pbBluetooth.Left = pr_resizeParameters.GetLeft(pbBluetooth.Name, Me.Width, pbBluetooth.Left)
        pbBluetooth.Height = pr_resizeParameters.GetHeight(pbBluetooth.Name, Me.Height, pbBluetooth.Height)
        pbBluetooth.Width = pr_resizeParameters.GetWidth(pbBluetooth.Name, Me.Width, pbBluetooth.Width)

        ' The probe panel's font is set before the controls listed after it. Any of them that
        ' inherit the panel's font read the new size on their own font lines.
        rpProbe.Top = pr_resizeParameters.GetTop(rpProbe.Name, Me.Height, rpProbe.Top)
        ' rpProbe is placed first in its group. The probe controls below are looked up under their
        ' own Names, and none of their keys includes the panel's Name.
        rpProbe.Left = pr_resizeParameters.GetLeft(rpProbe.Name, Me.Width, rpProbe.Left)
        rpProbe.Height = pr_resizeParameters.GetHeight(rpProbe.Name, Me.Height, rpProbe.Height)
        rpProbe.Width = pr_resizeParameters.GetWidth(rpProbe.Name, Me.Width, rpProbe.Width)
        pr_resizeParameters.SetFontSize(rpProbe, pr_resizeParameters.GetFontSize(rpProbe.Name, Me.Width, Me.Height, rpProbe.Font.SizeInPoints))

        ' rbCalibrate gets bounds only. Its neighbours rlCalibrationMsg, rpbProbeLife and
        ' rlProbeLife also have their fonts rescaled.
        rbCalibrate.Top = pr_resizeParameters.GetTop(rbCalibrate.Name, Me.Height, rbCalibrate.Top)
        ' If rbCalibrate takes its font from rpProbe and does not set its own, its text follows
        ' the panel's new size even though it has no font line.
        rbCalibrate.Left = pr_resizeParameters.GetLeft(rbCalibrate.Name, Me.Width, rbCalibrate.Left)
        rbCalibrate.Height = pr_resizeParameters.GetHeight(rbCalibrate.Name, Me.Height, rbCalibrate.Height)
        rbCalibrate.Width = pr_resizeParameters.GetWidth(rbCalibrate.Name, Me.Width, rbCalibrate.Width)

        rlCalibrationMsg.Top = pr_resizeParameters.GetTop(rlCalibrationMsg.Name, Me.Height, rlCalibrationMsg.Top)
        rlCalibrationMsg.Left = pr_resizeParameters.GetLeft(rlCalibrationMsg.Name, Me.Width, rlCalibrationMsg.Left)
        rlCalibrationMsg.Height = pr_resizeParameters.GetHeight(rlCalibrationMsg.Name, Me.Height, rlCalibrationMsg.Height)
        ' rlCalibrationMsg's Width comes from the window Width alone, not from the length of its
        ' text. A long message can be wider than the width set here unless the label sizes itself
        ' or wraps its text.
        rlCalibrationMsg.Width = pr_resizeParameters.GetWidth(rlCalibrationMsg.Name, Me.Width, rlCalibrationMsg.Width)
        pr_resizeParameters.SetFontSize(rlCalibrationMsg, pr_resizeParameters.GetFontSize(rlCalibrationMsg.Name, Me.Width, Me.Height, rlCalibrationMsg.Font.SizeInPoints))

        ' rpbProbeLife gets both new bounds and a new font. Any text it draws follows the computed
        ' size.
        rpbProbeLife.Top = pr_resizeParameters.GetTop(rpbProbeLife.Name, Me.Height, rpbProbeLife.Top)
        rpbProbeLife.Left = pr_resizeParameters.GetLeft(rpbProbeLife.Name, Me.Width, rpbProbeLife.Left)
        rpbProbeLife.Height = pr_resizeParameters.GetHeight(rpbProbeLife.Name, Me.Height, rpbProbeLife.Height)
        rpbProbeLife.Width = pr_resizeParameters.GetWidth(rpbProbeLife.Name, Me.Width, rpbProbeLife.Width)
        pr_resizeParameters.SetFontSize(rpbProbeLife, pr_resizeParameters.GetFontSize(rpbProbeLife.Name, Me.Width, Me.Height, rpbProbeLife.Font.SizeInPoints))

        ' rlProbeLife's bounds and font come from its own entries. Its text size is independent of
        ' rpbProbeLife's, even though the two are set on neighbouring lines.
        rlProbeLife.Top = pr_resizeParameters.GetTop(rlProbeLife.Name, Me.Height, rlProbeLife.Top)
        rlProbeLife.Left = pr_resizeParameters.GetLeft(rlProbeLife.Name, Me.Width, rlProbeLife.Left)
        rlProbeLife.Height = pr_resizeParameters.GetHeight(rlProbeLife.Name, Me.Height, rlProbeLife.Height)
        rlProbeLife.Width = pr_resizeParameters.GetWidth(rlProbeLife.Name, Me.Width, rlProbeLife.Width)
        pr_resizeParameters.SetFontSize(rlProbeLife, pr_resizeParameters.GetFontSize(rlProbeLife.Name, Me.Width, Me.Height, rlProbeLife.Font.SizeInPoints))

        ' The status panel's font is set before the labels listed after it. This order matters for
        ' any label that inherits its font from rpStatus.
        rpStatus.Top = pr_resizeParameters.GetTop(rpStatus.Name, Me.Height, rpStatus.Top)
        rpStatus.Left = pr_resizeParameters.GetLeft(rpStatus.Name, Me.Width, rpStatus.Left)
        rpStatus.Height = pr_resizeParameters.GetHeight(rpStatus.Name, Me.Height, rpStatus.Height)
        rpStatus.Width = pr_resizeParameters.GetWidth(rpStatus.Name, Me.Width, rpStatus.Width)
        pr_resizeParameters.SetFontSize(rpStatus, pr_resizeParameters.GetFontSize(rpStatus.Name, Me.Width, Me.Height, rpStatus.Font.SizeInPoints))

        rlDeviceStatus.Top = pr_resizeParameters.GetTop(rlDeviceStatus.Name, Me.Height, rlDeviceStatus.Top)
        rlDeviceStatus.Left = pr_resizeParameters.GetLeft(rlDeviceStatus.Name, Me.Width, rlDeviceStatus.Left)
        rlDeviceStatus.Height = pr_resizeParameters.GetHeight(rlDeviceStatus.Name, Me.Height, rlDeviceStatus.Height)
        ' A status label's Width is fixed here from the window Width, not from its current text.
        ' Longer text shown later can be cut off unless the label sizes itself.
        rlDeviceStatus.Width = pr_resizeParameters.GetWidth(rlDeviceStatus.Name, Me.Width, rlDeviceStatus.Width)
        pr_resizeParameters.SetFontSize(rlDeviceStatus, pr_resizeParameters.GetFontSize(rlDeviceStatus.Name, Me.Width, Me.Height, rlDeviceStatus.Font.SizeInPoints))

        ' rlDeviceStatusL's caption font is set after the value label's. Neither font line reads
        ' the other, so the caption can end up larger or smaller than the value it labels.
        rlDeviceStatusL.Top = pr_resizeParameters.GetTop(rlDeviceStatusL.Name, Me.Height, rlDeviceStatusL.Top)
        rlDeviceStatusL.Left = pr_resizeParameters.GetLeft(rlDeviceStatusL.Name, Me.Width, rlDeviceStatusL.Left)
        rlDeviceStatusL.Height = pr_resizeParameters.GetHeight(rlDeviceStatusL.Name, Me.Height, rlDeviceStatusL.Height)
        rlDeviceStatusL.Width = pr_resizeParameters.GetWidth(rlDeviceStatusL.Name, Me.Width, rlDeviceStatusL.Width)
        pr_resizeParameters.SetFontSize(rlDeviceStatusL, pr_resizeParameters.GetFontSize(rlDeviceStatusL.Name, Me.Width, Me.Height, rlDeviceStatusL.Font.SizeInPoints))

        rlCommandStatus.Top = pr_resizeParameters.GetTop(rlCommandStatus.Name, Me.Height, rlCommandStatus.Top)
        rlCommandStatus.Left = pr_resizeParameters.GetLeft(rlCommandStatus.Name, Me.Width, rlCommandStatus.Left)
        rlCommandStatus.Height = pr_resizeParameters.GetHeight(rlCommandStatus.Name, Me.Height, rlCommandStatus.Height)
        rlCommandStatus.Width = pr_resizeParameters.GetWidth(rlCommandStatus.Name, Me.Width, rlCommandStatus.Width)
        pr_resizeParameters.SetFontSize(rlCommandStatus, pr_resizeParameters.GetFontSize(rlCommandStatus.Name, Me.Width, Me.Height, rlCommandStatus.Font.SizeInPoints))

        rlCommandStatusL.Top = pr_resizeParameters.GetTop(rlCommandStatusL.Name, Me.Height, rlCommandStatusL.Top)
        rlCommandStatusL.Left = pr_resizeParameters.GetLeft(rlCommandStatusL.Name, Me.Width, rlCommandStatusL.Left)
        rlCommandStatusL.Height = pr_resizeParameters.GetHeight(rlCommandStatusL.Name, Me.Height, rlCommandStatusL.Height)
        rlCommandStatusL.Width = pr_resizeParameters.GetWidth(rlCommandStatusL.Name, Me.Width, rlCommandStatusL.Width)
        pr_resizeParameters.SetFontSize(rlCommandStatusL, pr_resizeParameters.GetFontSize(rlCommandStatusL.Name, Me.Width, Me.Height, rlCommandStatusL.Font.SizeInPoints))

        ' Each precipitation value label and its L caption are looked up separately. The order in
        ' which the pairs appear here does not affect the result, because no line reads another
        ' control's values.
        rlPrecipitationL.Top = pr_resizeParameters.GetTop(rlPrecipitationL.Name, Me.Height, rlPrecipitationL.Top)
        rlPrecipitationL.Left = pr_resizeParameters.GetLeft(rlPrecipitationL.Name, Me.Width, rlPrecipitationL.Left)
        rlPrecipitationL.Height = pr_resizeParameters.GetHeight(rlPrecipitationL.Name, Me.Height, rlPrecipitationL.Height)
        rlPrecipitationL.Width = pr_resizeParameters.GetWidth(rlPrecipitationL.Name, Me.Width, rlPrecipitationL.Width)
        pr_resizeParameters.SetFontSize(rlPrecipitationL, pr_resizeParameters.GetFontSize(rlPrecipitationL.Name, Me.Width, Me.Height, rlPrecipitationL.Font.SizeInPoints))

        rlPrecipitation.Top = pr_resizeParameters.GetTop(rlPrecipitation.Name, Me.Height, rlPrecipitation.Top)
        rlPrecipitation.Left = pr_resizeParameters.GetLeft(rlPrecipitation.Name, Me.Width, rlPrecipitation.Left)
        rlPrecipitation.Height = pr_resizeParameters.GetHeight(rlPrecipitation.Name, Me.Height, rlPrecipitation.Height)
        rlPrecipitation.Width = pr_resizeParameters.GetWidth(rlPrecipitation.Name, Me.Width, rlPrecipitation.Width)
        pr_resizeParameters.SetFontSize(rlPrecipitation, pr_resizeParameters.GetFontSize(rlPrecipitation.Name, Me.Width, Me.Height, rlPrecipitation.Font.SizeInPoints))

        ' Each precipitation pair makes ten lookups, five per label, all under that label's own
        ' Name.
        rlPrecipitation4L.Top = pr_resizeParameters.GetTop(rlPrecipitation4L.Name, Me.Height, rlPrecipitation4L.Top)
        rlPrecipitation4L.Left = pr_resizeParameters.GetLeft(rlPrecipitation4L.Name, Me.Width, rlPrecipitation4L.Left)
        rlPrecipitation4L.Height = pr_resizeParameters.GetHeight(rlPrecipitation4L.Name, Me.Height, rlPrecipitation4L.Height)
        rlPrecipitation4L.Width = pr_resizeParameters.GetWidth(rlPrecipitation4L.Name, Me.Width, rlPrecipitation4L.Width)
        pr_resizeParameters.SetFontSize(rlPrecipitation4L, pr_resizeParameters.GetFontSize(rlPrecipitation4L.Name, Me.Width, Me.Height, rlPrecipitation4L.Font.SizeInPoints))

        rlPrecipitation4.Top = pr_resizeParameters.GetTop(rlPrecipitation4.Name, Me.Height, rlPrecipitation4.Top)
        rlPrecipitation4.Left = pr_resizeParameters.GetLeft(rlPrecipitation4.Name, Me.Width, rlPrecipitation4.Left)
        rlPrecipitation4.Height = pr_resizeParameters.GetHeight(rlPrecipitation4.Name, Me.Height, rlPrecipitation4.Height)
        rlPrecipitation4.Width = pr_resizeParameters.GetWidth(rlPrecipitation4.Name, Me.Width, rlPrecipitation4.Width)
        pr_resizeParameters.SetFontSize(rlPrecipitation4, pr_resizeParameters.GetFontSize(rlPrecipitation4.Name, Me.Width, Me.Height, rlPrecipitation4.Font.SizeInPoints))

        rlPrecipitation24.Top = pr_resizeParameters.GetTop(rlPrecipitation24.Name, Me.Height, rlPrecipitation24.Top)
        rlPrecipitation24.Left = pr_resizeParameters.GetLeft(rlPrecipitation24.Name, Me.Width, rlPrecipitation24.Left)
        rlPrecipitation24.Height = pr_resizeParameters.GetHeight(rlPrecipitation24.Name, Me.Height, rlPrecipitation24.Height)
        rlPrecipitation24.Width = pr_resizeParameters.GetWidth(rlPrecipitation24.Name, Me.Width, rlPrecipitation24.Width)
        pr_resizeParameters.SetFontSize(rlPrecipitation24, pr_resizeParameters.GetFontSize(rlPrecipitation24.Name, Me.Width, Me.Height, rlPrecipitation24.Font.SizeInPoints))

        rlPrecipitation24L.Top = pr_resizeParameters.GetTop(rlPrecipitation24L.Name, Me.Height, rlPrecipitation24L.Top)
        rlPrecipitation24L.Left = pr_resizeParameters.GetLeft(rlPrecipitation24L.Name, Me.Width, rlPrecipitation24L.Left)
        rlPrecipitation24L.Height = pr_resizeParameters.GetHeight(rlPrecipitation24L.Name, Me.Height, rlPrecipitation24L.Height)
        rlPrecipitation24L.Width = pr_resizeParameters.GetWidth(rlPrecipitation24L.Name, Me.Width, rlPrecipitation24L.Width)
        pr_resizeParameters.SetFontSize(rlPrecipitation24L, pr_resizeParameters.GetFontSize(rlPrecipitation24L.Name, Me.Width, Me.Height, rlPrecipitation24L.Font.SizeInPoints))

        rlPrecipitationINFL.Top = pr_resizeParameters.GetTop(rlPrecipitationINFL.Name, Me.Height, rlPrecipitationINFL.Top)
        rlPrecipitationINFL.Left = pr_resizeParameters.GetLeft(rlPrecipitationINFL.Name, Me.Width, rlPrecipitationINFL.Left)
        rlPrecipitationINFL.Height = pr_resizeParameters.GetHeight(rlPrecipitationINFL.Name, Me.Height, rlPrecipitationINFL.Height)
        rlPrecipitationINFL.Width = pr_resizeParameters.GetWidth(rlPrecipitationINFL.Name, Me.Width, rlPrecipitationINFL.Width)
        pr_resizeParameters.SetFontSize(rlPrecipitationINFL, pr_resizeParameters.GetFontSize(rlPrecipitationINFL.Name, Me.Width, Me.Height, rlPrecipitationINFL.Font.SizeInPoints))

        rlPrecipitationINF.Top = pr_resizeParameters.GetTop(rlPrecipitationINF.Name, Me.Height, rlPrecipitationINF.Top)
        rlPrecipitationINF.Left = pr_resizeParameters.GetLeft(rlPrecipitationINF.Name, Me.Width, rlPrecipitationINF.Left)
        rlPrecipitationINF.Height = pr_resizeParameters.GetHeight(rlPrecipitationINF.Name, Me.Height, rlPrecipitationINF.Height)
        rlPrecipitationINF.Width = pr_resizeParameters.GetWidth(rlPrecipitationINF.Name, Me.Width, rlPrecipitationINF.Width)
        pr_resizeParameters.SetFontSize(rlPrecipitationINF, pr_resizeParameters.GetFontSize(rlPrecipitationINF.Name, Me.Width, Me.Height, rlPrecipitationINF.Font.SizeInPoints))

        ' rlStatusStep is the last control in the status group. Its font entry is separate from
        ' rpStatus's, so the text size it ends with comes from its own entry even if it inherits
        ' the panel's font before this line.
        rlStatusStep.Top = pr_resizeParameters.GetTop(rlStatusStep.Name, Me.Height, rlStatusStep.Top)
        rlStatusStep.Left = pr_resizeParameters.GetLeft(rlStatusStep.Name, Me.Width, rlStatusStep.Left)
        rlStatusStep.Height = pr_resizeParameters.GetHeight(rlStatusStep.Name, Me.Height, rlStatusStep.Height)
        rlStatusStep.Width = pr_resizeParameters.GetWidth(rlStatusStep.Name, Me.Width, rlStatusStep.Width)
        pr_resizeParameters.SetFontSize(rlStatusStep, pr_resizeParameters.GetFontSize(rlStatusStep.Name, Me.Width, Me.Height, rlStatusStep.Font.SizeInPoints))

        ' dagGraphic gets bounds only. dhcGraphic, set next, is the graph control whose font is
        ' rescaled.
        dagGraphic.Top = pr_resizeParameters.GetTop(dagGraphic.Name, Me.Height, dagGraphic.Top)
        dagGraphic.Left = pr_resizeParameters.GetLeft(dagGraphic.Name, Me.Width, dagGraphic.Left)
        dagGraphic.Height = pr_resizeParameters.GetHeight(dagGraphic.Name, Me.Height, dagGraphic.Height)
        dagGraphic.Width = pr_resizeParameters.GetWidth(dagGraphic.Name, Me.Width, dagGraphic.Width)

        ' dhcGraphic's font is rebuilt the same way as the labels' fonts. Its family and style are
        ' kept, and only the point size comes from the lookup.
        dhcGraphic.Top = pr_resizeParameters.GetTop(dhcGraphic.Name, Me.Height, dhcGraphic.Top)
        ' dhcGraphic's Width comes from Me.Width and its Height from Me.Height through separate
        ' lookups. Its aspect ratio can therefore change with the window's. For example, a window
        ' made wider but not taller gives a flatter graph area unless the entries compensate.
        dhcGraphic.Left = pr_resizeParameters.GetLeft(dhcGraphic.Name, Me.Width, dhcGraphic.Left)
        dhcGraphic.Height = pr_resizeParameters.GetHeight(dhcGraphic.Name, Me.Height, dhcGraphic.Height)
        dhcGraphic.Width = pr_resizeParameters.GetWidth(dhcGraphic.Name, Me.Width, dhcGraphic.Width)
        pr_resizeParameters.SetFontSize(dhcGraphic, pr_resizeParameters.GetFontSize(dhcGraphic.Name, Me.Width, Me.Height, dhcGraphic.Font.SizeInPoints))

        ' The status bar panel's font is set before utlCommunication, rlTimeWaited and
        ' rpbProgress. Any of these that inherit it see the new size first.
        rpStatusBar.Top = pr_resizeParameters.GetTop(rpStatusBar.Name, Me.Height, rpStatusBar.Top)
        rpStatusBar.Left = pr_resizeParameters.GetLeft(rpStatusBar.Name, Me.Width, rpStatusBar.Left)
        rpStatusBar.Height = pr_resizeParameters.GetHeight(rpStatusBar.Name, Me.Height, rpStatusBar.Height)
        rpStatusBar.Width = pr_resizeParameters.GetWidth(rpStatusBar.Name, Me.Width, rpStatusBar.Width)
        pr_resizeParameters.SetFontSize(rpStatusBar, pr_resizeParameters.GetFontSize(rpStatusBar.Name, Me.Width, Me.Height, rpStatusBar.Font.SizeInPoints))

        ' utlCommunication gets bounds only. Its font is not changed here.
        utlCommunication.Top = pr_resizeParameters.GetTop(utlCommunication.Name, Me.Height, utlCommunication.Top)
        utlCommunication.Left = pr_resizeParameters.GetLeft(utlCommunication.Name, Me.Width, utlCommunication.Left)
        utlCommunication.Height = pr_resizeParameters.GetHeight(utlCommunication.Name, Me.Height, utlCommunication.Height)
        utlCommunication.Width = pr_resizeParameters.GetWidth(utlCommunication.Name, Me.Width, utlCommunication.Width)

        ' rlTimeWaited comes after utlCommunication in this list, but none of its lookups uses
        ' that control's bounds.
        rlTimeWaited.Top = pr_resizeParameters.GetTop(rlTimeWaited.Name, Me.Height, rlTimeWaited.Top)
        rlTimeWaited.Left = pr_resizeParameters.GetLeft(rlTimeWaited.Name, Me.Width, rlTimeWaited.Left)
        rlTimeWaited.Height = pr_resizeParameters.GetHeight(rlTimeWaited.Name, Me.Height, rlTimeWaited.Height)
        rlTimeWaited.Width = pr_resizeParameters.GetWidth(rlTimeWaited.Name, Me.Width, rlTimeWaited.Width)
        pr_resizeParameters.SetFontSize(rlTimeWaited, pr_resizeParameters.GetFontSize(rlTimeWaited.Name, Me.Width, Me.Height, rlTimeWaited.Font.SizeInPoints))

        rpbProgress.Top = pr_resizeParameters.GetTop(rpbProgress.Name, Me.Height, rpbProgress.Top)
        rpbProgress.Left = pr_resizeParameters.GetLeft(rpbProgress.Name, Me.Width, rpbProgress.Left)
        rpbProgress.Height = pr_resizeParameters.GetHeight(rpbProgress.Name, Me.Height, rpbProgress.Height)
        rpbProgress.Width = pr_resizeParameters.GetWidth(rpbProgress.Name, Me.Width, rpbProgress.Width)
        ' rpbProgress's font line is the last one in the status bar group. The rbGraphicSet,
        ' rbNotes and rbReport lines that follow set no font.
        pr_resizeParameters.SetFontSize(rpbProgress, pr_resizeParameters.GetFontSize(rpbProgress.Name, Me.Width, Me.Height, rpbProgress.Font.SizeInPoints))

        ' rbGraphicSet, rbNotes and rbReport get bounds only. Their fonts keep their current size.
        rbGraphicSet.Top = pr_resizeParameters.GetTop(rbGraphicSet.Name, Me.Height, rbGraphicSet.Top)
        rbGraphicSet.Left = pr_resizeParameters.GetLeft(rbGraphicSet.Name, Me.Width, rbGraphicSet.Left)
        rbGraphicSet.Height = pr_resizeParameters.GetHeight(rbGraphicSet.Name, Me.Height, rbGraphicSet.Height)
        rbGraphicSet.Width = pr_resizeParameters.GetWidth(rbGraphicSet.Name, Me.Width, rbGraphicSet.Width)

        rbNotes.Top = pr_resizeParameters.GetTop(rbNotes.Name, Me.Height, rbNotes.Top)
        rbNotes.Left = pr_resizeParameters.GetLeft(rbNotes.Name, Me.Width, rbNotes.Left)
        rbNotes.Height = pr_resizeParameters.GetHeight(rbNotes.Name, Me.Height, rbNotes.Height)
        rbNotes.Width = pr_resizeParameters.GetWidth(rbNotes.Name, Me.Width, rbNotes.Width)

        rbReport.Top = pr_resizeParameters.GetTop(rbReport.Name, Me.Height, rbReport.Top)
        rbReport.Left = pr_resizeParameters.GetLeft(rbReport.Name, Me.Width, rbReport.Left)
        rbReport.Height = pr_resizeParameters.GetHeight(rbReport.Name, Me.Height, rbReport.Height)
        rbReport.Width = pr_resizeParameters.GetWidth(rbReport.Name, Me.Width, rbReport.Width)

        ' The parameters panel is rescaled before the two parameter lists and their label. This
        ' matters for any of them that take their font from rpParameters.
        rpParameters.Top = pr_resizeParameters.GetTop(rpParameters.Name, Me.Height, rpParameters.Top)
        rpParameters.Left = pr_resizeParameters.GetLeft(rpParameters.Name, Me.Width, rpParameters.Left)
        rpParameters.Height = pr_resizeParameters.GetHeight(rpParameters.Name, Me.Height, rpParameters.Height)
        rpParameters.Width = pr_resizeParameters.GetWidth(rpParameters.Name, Me.Width, rpParameters.Width)
        pr_resizeParameters.SetFontSize(rpParameters, pr_resizeParameters.GetFontSize(rpParameters.Name, Me.Width, Me.Height, rpParameters.Font.SizeInPoints))

        ' The lists get a computed font as well as computed bounds. Their Height comes from its
        ' own lookup and is not derived from the new font size.
        lvParameters.Top = pr_resizeParameters.GetTop(lvParameters.Name, Me.Height, lvParameters.Top)
        ' lvParameters' Left is relative to its container, which may be rpParameters. That panel's
        ' bounds were assigned on the lines just above.
        lvParameters.Left = pr_resizeParameters.GetLeft(lvParameters.Name, Me.Width, lvParameters.Left)
        lvParameters.Height = pr_resizeParameters.GetHeight(lvParameters.Name, Me.Height, lvParameters.Height)
        lvParameters.Width = pr_resizeParameters.GetWidth(lvParameters.Name, Me.Width, lvParameters.Width)
        ' A list keeps the Height from its own lookup while this line changes the text size. A
        ' larger font with the same Height fits fewer text rows, so the Height and font entries
        ' have to be tuned together.
        pr_resizeParameters.SetFontSize(lvParameters, pr_resizeParameters.GetFontSize(lvParameters.Name, Me.Width, Me.Height, lvParameters.Font.SizeInPoints))

        rlParameters.Top = pr_resizeParameters.GetTop(rlParameters.Name, Me.Height, rlParameters.Top)
        rlParameters.Left = pr_resizeParameters.GetLeft(rlParameters.Name, Me.Width, rlParameters.Left)
        rlParameters.Height = pr_resizeParameters.GetHeight(rlParameters.Name, Me.Height, rlParameters.Height)
        rlParameters.Width = pr_resizeParameters.GetWidth(rlParameters.Name, Me.Width, rlParameters.Width)
        pr_resizeParameters.SetFontSize(rlParameters, pr_resizeParameters.GetFontSize(rlParameters.Name, Me.Width, Me.Height, rlParameters.Font.SizeInPoints))

        ' lvReadOnlyPars has its own Height and font lookups, independent of lvParameters'. Two
        ' lists shown side by side fit different numbers of rows when their entries differ.
        lvReadOnlyPars.Top = pr_resizeParameters.GetTop(lvReadOnlyPars.Name, Me.Height, lvReadOnlyPars.Top)
        lvReadOnlyPars.Left = pr_resizeParameters.GetLeft(lvReadOnlyPars.Name, Me.Width, lvReadOnlyPars.Left)
        lvReadOnlyPars.Height = pr_resizeParameters.GetHeight(lvReadOnlyPars.Name, Me.Height, lvReadOnlyPars.Height)
        lvReadOnlyPars.Width = pr_resizeParameters.GetWidth(lvReadOnlyPars.Name, Me.Width, lvReadOnlyPars.Width)
        pr_resizeParameters.SetFontSize(lvReadOnlyPars, pr_resizeParameters.GetFontSize(lvReadOnlyPars.Name, Me.Width, Me.Height, lvReadOnlyPars.Font.SizeInPoints))

        ' The option check boxes from rcbBekerClosed to rcbCSVON each have their own key. Adding a
        ' new option here needs its own entries for Top, Left, Height, Width and font size.
        rcbBekerClosed.Top = pr_resizeParameters.GetTop(rcbBekerClosed.Name, Me.Height, rcbBekerClosed.Top)
        rcbBekerClosed.Left = pr_resizeParameters.GetLeft(rcbBekerClosed.Name, Me.Width, rcbBekerClosed.Left)
        rcbBekerClosed.Height = pr_resizeParameters.GetHeight(rcbBekerClosed.Name, Me.Height, rcbBekerClosed.Height)
        rcbBekerClosed.Width = pr_resizeParameters.GetWidth(rcbBekerClosed.Name, Me.Width, rcbBekerClosed.Width)
        pr_resizeParameters.SetFontSize(rcbBekerClosed, pr_resizeParameters.GetFontSize(rcbBekerClosed.Name, Me.Width, Me.Height, rcbBekerClosed.Font.SizeInPoints))

        rcbFreezerON.Top = pr_resizeParameters.GetTop(rcbFreezerON.Name, Me.Height, rcbFreezerON.Top)
        rcbFreezerON.Left = pr_resizeParameters.GetLeft(rcbFreezerON.Name, Me.Width, rcbFreezerON.Left)
        rcbFreezerON.Height = pr_resizeParameters.GetHeight(rcbFreezerON.Name, Me.Height, rcbFreezerON.Height)
        rcbFreezerON.Width = pr_resizeParameters.GetWidth(rcbFreezerON.Name, Me.Width, rcbFreezerON.Width)
        pr_resizeParameters.SetFontSize(rcbFreezerON, pr_resizeParameters.GetFontSize(rcbFreezerON.Name, Me.Width, Me.Height, rcbFreezerON.Font.SizeInPoints))


        ' Each line names its control field directly. Removing a control in the designer without
        ' deleting its lines here stops the project from compiling.
        rcbAcceptFC.Top = pr_resizeParameters.GetTop(rcbAcceptFC.Name, Me.Height, rcbAcceptFC.Top)
        rcbAcceptFC.Left = pr_resizeParameters.GetLeft(rcbAcceptFC.Name, Me.Width, rcbAcceptFC.Left)
        rcbAcceptFC.Height = pr_resizeParameters.GetHeight(rcbAcceptFC.Name, Me.Height, rcbAcceptFC.Height)
        rcbAcceptFC.Width = pr_resizeParameters.GetWidth(rcbAcceptFC.Name, Me.Width, rcbAcceptFC.Width)
        pr_resizeParameters.SetFontSize(rcbAcceptFC, pr_resizeParameters.GetFontSize(rcbAcceptFC.Name, Me.Width, Me.Height, rcbAcceptFC.Font.SizeInPoints))

        rcbAutomaticOutON.Top = pr_resizeParameters.GetTop(rcbAutomaticOutON.Name, Me.Height, rcbAutomaticOutON.Top)
        rcbAutomaticOutON.Left = pr_resizeParameters.GetLeft(rcbAutomaticOutON.Name, Me.Width, rcbAutomaticOutON.Left)
        rcbAutomaticOutON.Height = pr_resizeParameters.GetHeight(rcbAutomaticOutON.Name, Me.Height, rcbAutomaticOutON.Height)
        rcbAutomaticOutON.Width = pr_resizeParameters.GetWidth(rcbAutomaticOutON.Name, Me.Width, rcbAutomaticOutON.Width)
        pr_resizeParameters.SetFontSize(rcbAutomaticOutON, pr_resizeParameters.GetFontSize(rcbAutomaticOutON.Name, Me.Width, Me.Height, rcbAutomaticOutON.Font.SizeInPoints))

        rcbMCLFC.Top = pr_resizeParameters.GetTop(rcbMCLFC.Name, Me.Height, rcbMCLFC.Top)
        rcbMCLFC.Left = pr_resizeParameters.GetLeft(rcbMCLFC.Name, Me.Width, rcbMCLFC.Left)
        rcbMCLFC.Height = pr_resizeParameters.GetHeight(rcbMCLFC.Name, Me.Height, rcbMCLFC.Height)
        rcbMCLFC.Width = pr_resizeParameters.GetWidth(rcbMCLFC.Name, Me.Width, rcbMCLFC.Width)
        pr_resizeParameters.SetFontSize(rcbMCLFC, pr_resizeParameters.GetFontSize(rcbMCLFC.Name, Me.Width, Me.Height, rcbMCLFC.Font.SizeInPoints))

        rcbMCLAutoScale.Top = pr_resizeParameters.GetTop(rcbMCLAutoScale.Name, Me.Height, rcbMCLAutoScale.Top)
        rcbMCLAutoScale.Left = pr_resizeParameters.GetLeft(rcbMCLAutoScale.Name, Me.Width, rcbMCLAutoScale.Left)
        rcbMCLAutoScale.Height = pr_resizeParameters.GetHeight(rcbMCLAutoScale.Name, Me.Height, rcbMCLAutoScale.Height)
        rcbMCLAutoScale.Width = pr_resizeParameters.GetWidth(rcbMCLAutoScale.Name, Me.Width, rcbMCLAutoScale.Width)
        pr_resizeParameters.SetFontSize(rcbMCLAutoScale, pr_resizeParameters.GetFontSize(rcbMCLAutoScale.Name, Me.Width, Me.Height, rcbMCLAutoScale.Font.SizeInPoints))

        rcbExportON.Top = pr_resizeParameters.GetTop(rcbExportON.Name, Me.Height, rcbExportON.Top)
        rcbExportON.Left = pr_resizeParameters.GetLeft(rcbExportON.Name, Me.Width, rcbExportON.Left)
        rcbExportON.Height = pr_resizeParameters.GetHeight(rcbExportON.Name, Me.Height, rcbExportON.Height)
        rcbExportON.Width = pr_resizeParameters.GetWidth(rcbExportON.Name, Me.Width, rcbExportON.Width)
        pr_resizeParameters.SetFontSize(rcbExportON, pr_resizeParameters.GetFontSize(rcbExportON.Name, Me.Width, Me.Height, rcbExportON.Font.SizeInPoints))

        rcbCSVON.Top = pr_resizeParameters.GetTop(rcbCSVON.Name, Me.Height, rcbCSVON.Top)
        rcbCSVON.Left = pr_resizeParameters.GetLeft(rcbCSVON.Name, Me.Width, rcbCSVON.Left)
        rcbCSVON.Height = pr_resizeParameters.GetHeight(rcbCSVON.Name, Me.Height, rcbCSVON.Height)
        rcbCSVON.Width = pr_resizeParameters.GetWidth(rcbCSVON.Name, Me.Width, rcbCSVON.Width)
        pr_resizeParameters.SetFontSize(rcbCSVON, pr_resizeParameters.GetFontSize(rcbCSVON.Name, Me.Width, Me.Height, rcbCSVON.Font.SizeInPoints))

        ' The saturation mode panel is rescaled before cbSatMode. cbSatMode reads its own font
        ' size after the panel's font has been replaced.
        rpSaturationMode.Top = pr_resizeParameters.GetTop(rpSaturationMode.Name, Me.Height, rpSaturationMode.Top)
        rpSaturationMode.Left = pr_resizeParameters.GetLeft(rpSaturationMode.Name, Me.Width, rpSaturationMode.Left)
        rpSaturationMode.Height = pr_resizeParameters.GetHeight(rpSaturationMode.Name, Me.Height, rpSaturationMode.Height)
        rpSaturationMode.Width = pr_resizeParameters.GetWidth(rpSaturationMode.Name, Me.Width, rpSaturationMode.Width)
        pr_resizeParameters.SetFontSize(rpSaturationMode, pr_resizeParameters.GetFontSize(rpSaturationMode.Name, Me.Width, Me.Height, rpSaturationMode.Font.SizeInPoints))

        ' If cbSatMode derives its Height from its font, the font line below can replace the
        ' Height assigned here. The final height then follows the font entry, not the Height
        ' entry.
        cbSatMode.Top = pr_resizeParameters.GetTop(cbSatMode.Name, Me.Height, cbSatMode.Top)
        cbSatMode.Left = pr_resizeParameters.GetLeft(cbSatMode.Name, Me.Width, cbSatMode.Left)
        cbSatMode.Height = pr_resizeParameters.GetHeight(cbSatMode.Name, Me.Height, cbSatMode.Height)
        cbSatMode.Width = pr_resizeParameters.GetWidth(cbSatMode.Name, Me.Width, cbSatMode.Width)
        pr_resizeParameters.SetFontSize(cbSatMode, pr_resizeParameters.GetFontSize(cbSatMode.Name, Me.Width, Me.Height, cbSatMode.Font.SizeInPoints))

        ' The reports panel's font is set before the report buttons listed after it.
        ' rbReportSelect, rbPasswd and rbChangeRepPar get bounds only, while the other buttons
        ' here also get new fonts.
        rpReports.Top = pr_resizeParameters.GetTop(rpReports.Name, Me.Height, rpReports.Top)
        rpReports.Left = pr_resizeParameters.GetLeft(rpReports.Name, Me.Width, rpReports.Left)
        rpReports.Height = pr_resizeParameters.GetHeight(rpReports.Name, Me.Height, rpReports.Height)
        rpReports.Width = pr_resizeParameters.GetWidth(rpReports.Name, Me.Width, rpReports.Width)
        pr_resizeParameters.SetFontSize(rpReports, pr_resizeParameters.GetFontSize(rpReports.Name, Me.Width, Me.Height, rpReports.Font.SizeInPoints))

        rrbCellsHistory.Top = pr_resizeParameters.GetTop(rrbCellsHistory.Name, Me.Height, rrbCellsHistory.Top)
        rrbCellsHistory.Left = pr_resizeParameters.GetLeft(rrbCellsHistory.Name, Me.Width, rrbCellsHistory.Left)
        rrbCellsHistory.Height = pr_resizeParameters.GetHeight(rrbCellsHistory.Name, Me.Height, rrbCellsHistory.Height)
        rrbCellsHistory.Width = pr_resizeParameters.GetWidth(rrbCellsHistory.Name, Me.Width, rrbCellsHistory.Width)
        pr_resizeParameters.SetFontSize(rrbCellsHistory, pr_resizeParameters.GetFontSize(rrbCellsHistory.Name, Me.Width, Me.Height, rrbCellsHistory.Font.SizeInPoints))


        ' Every line sets a property of a Windows Forms control. The method must therefore run on
        ' the thread that owns the form, and calling it from another thread fails.
        rrbCalibrations.Top = pr_resizeParameters.GetTop(rrbCalibrations.Name, Me.Height, rrbCalibrations.Top)
        rrbCalibrations.Left = pr_resizeParameters.GetLeft(rrbCalibrations.Name, Me.Width, rrbCalibrations.Left)
        rrbCalibrations.Height = pr_resizeParameters.GetHeight(rrbCalibrations.Name, Me.Height, rrbCalibrations.Height)
        rrbCalibrations.Width = pr_resizeParameters.GetWidth(rrbCalibrations.Name, Me.Width, rrbCalibrations.Width)
        pr_resizeParameters.SetFontSize(rrbCalibrations, pr_resizeParameters.GetFontSize(rrbCalibrations.Name, Me.Width, Me.Height, rrbCalibrations.Font.SizeInPoints))

        ' rbReadAnalysis's present point size feeds its font lookup. Its text size on each call
        ' starts from whatever the previous call left.
        rbReadAnalysis.Top = pr_resizeParameters.GetTop(rbReadAnalysis.Name, Me.Height, rbReadAnalysis.Top)
        rbReadAnalysis.Left = pr_resizeParameters.GetLeft(rbReadAnalysis.Name, Me.Width, rbReadAnalysis.Left)
        rbReadAnalysis.Height = pr_resizeParameters.GetHeight(rbReadAnalysis.Name, Me.Height, rbReadAnalysis.Height)
        rbReadAnalysis.Width = pr_resizeParameters.GetWidth(rbReadAnalysis.Name, Me.Width, rbReadAnalysis.Width)
        pr_resizeParameters.SetFontSize(rbReadAnalysis, pr_resizeParameters.GetFontSize(rbReadAnalysis.Name, Me.Width, Me.Height, rbReadAnalysis.Font.SizeInPoints))

        rbUpgrade.Top = pr_resizeParameters.GetTop(rbUpgrade.Name, Me.Height, rbUpgrade.Top)
        rbUpgrade.Left = pr_resizeParameters.GetLeft(rbUpgrade.Name, Me.Width, rbUpgrade.Left)
        rbUpgrade.Height = pr_resizeParameters.GetHeight(rbUpgrade.Name, Me.Height, rbUpgrade.Height)
        rbUpgrade.Width = pr_resizeParameters.GetWidth(rbUpgrade.Name, Me.Width, rbUpgrade.Width)
        pr_resizeParameters.SetFontSize(rbUpgrade, pr_resizeParameters.GetFontSize(rbUpgrade.Name, Me.Width, Me.Height, rbUpgrade.Font.SizeInPoints))

        ' rbReportSelect, rbPasswd and rbChangeRepPar have no font line. Their text keeps its size
        ' while the neighbouring buttons' text changes.
        rbReportSelect.Top = pr_resizeParameters.GetTop(rbReportSelect.Name, Me.Height, rbReportSelect.Top)
        rbReportSelect.Left = pr_resizeParameters.GetLeft(rbReportSelect.Name, Me.Width, rbReportSelect.Left)
        rbReportSelect.Height = pr_resizeParameters.GetHeight(rbReportSelect.Name, Me.Height, rbReportSelect.Height)
        rbReportSelect.Width = pr_resizeParameters.GetWidth(rbReportSelect.Name, Me.Width, rbReportSelect.Width)

        ' rbPasswd here and rbPasswdC near the end are separate controls with separate keys.
        ' Changing the entries of one does not move the other.
        rbPasswd.Top = pr_resizeParameters.GetTop(rbPasswd.Name, Me.Height, rbPasswd.Top)
        rbPasswd.Left = pr_resizeParameters.GetLeft(rbPasswd.Name, Me.Width, rbPasswd.Left)
        rbPasswd.Height = pr_resizeParameters.GetHeight(rbPasswd.Name, Me.Height, rbPasswd.Height)
        rbPasswd.Width = pr_resizeParameters.GetWidth(rbPasswd.Name, Me.Width, rbPasswd.Width)

        rbChangeRepPar.Top = pr_resizeParameters.GetTop(rbChangeRepPar.Name, Me.Height, rbChangeRepPar.Top)
        rbChangeRepPar.Left = pr_resizeParameters.GetLeft(rbChangeRepPar.Name, Me.Width, rbChangeRepPar.Left)
        rbChangeRepPar.Height = pr_resizeParameters.GetHeight(rbChangeRepPar.Name, Me.Height, rbChangeRepPar.Height)
        rbChangeRepPar.Width = pr_resizeParameters.GetWidth(rbChangeRepPar.Name, Me.Width, rbChangeRepPar.Width)

        ' The settings panel is rescaled before lvConfiguration and the settings buttons. This
        ' order matters for any control that inherits its font from rpSettings.
        rpSettings.Top = pr_resizeParameters.GetTop(rpSettings.Name, Me.Height, rpSettings.Top)
        rpSettings.Left = pr_resizeParameters.GetLeft(rpSettings.Name, Me.Width, rpSettings.Left)
        rpSettings.Height = pr_resizeParameters.GetHeight(rpSettings.Name, Me.Height, rpSettings.Height)
        rpSettings.Width = pr_resizeParameters.GetWidth(rpSettings.Name, Me.Width, rpSettings.Width)
        pr_resizeParameters.SetFontSize(rpSettings, pr_resizeParameters.GetFontSize(rpSettings.Name, Me.Width, Me.Height, rpSettings.Font.SizeInPoints))

        ' lvConfiguration and rlConfiguration have their fonts rescaled like the parameter lists.
        ' The list's Height comes from its own lookup.
        lvConfiguration.Top = pr_resizeParameters.GetTop(lvConfiguration.Name, Me.Height, lvConfiguration.Top)
        lvConfiguration.Left = pr_resizeParameters.GetLeft(lvConfiguration.Name, Me.Width, lvConfiguration.Left)
        lvConfiguration.Height = pr_resizeParameters.GetHeight(lvConfiguration.Name, Me.Height, lvConfiguration.Height)
        lvConfiguration.Width = pr_resizeParameters.GetWidth(lvConfiguration.Name, Me.Width, lvConfiguration.Width)
        pr_resizeParameters.SetFontSize(lvConfiguration, pr_resizeParameters.GetFontSize(lvConfiguration.Name, Me.Width, Me.Height, lvConfiguration.Font.SizeInPoints))

        rlConfiguration.Top = pr_resizeParameters.GetTop(rlConfiguration.Name, Me.Height, rlConfiguration.Top)
        rlConfiguration.Left = pr_resizeParameters.GetLeft(rlConfiguration.Name, Me.Width, rlConfiguration.Left)
        rlConfiguration.Height = pr_resizeParameters.GetHeight(rlConfiguration.Name, Me.Height, rlConfiguration.Height)
        rlConfiguration.Width = pr_resizeParameters.GetWidth(rlConfiguration.Name, Me.Width, rlConfiguration.Width)
        pr_resizeParameters.SetFontSize(rlConfiguration, pr_resizeParameters.GetFontSize(rlConfiguration.Name, Me.Width, Me.Height, rlConfiguration.Font.SizeInPoints))

        ' rcbDispenser and rcbDosatore2 are looked up under their Names exactly as written. Their
        ' keys are the control names, not their captions.
        rcbDispenser.Top = pr_resizeParameters.GetTop(rcbDispenser.Name, Me.Height, rcbDispenser.Top)
        ' rcbDispenser and rcbDosatore2 are positioned from separate keys. Whether they line up
        ' depends only on their entries.
        rcbDispenser.Left = pr_resizeParameters.GetLeft(rcbDispenser.Name, Me.Width, rcbDispenser.Left)
        rcbDispenser.Height = pr_resizeParameters.GetHeight(rcbDispenser.Name, Me.Height, rcbDispenser.Height)
        rcbDispenser.Width = pr_resizeParameters.GetWidth(rcbDispenser.Name, Me.Width, rcbDispenser.Width)
        pr_resizeParameters.SetFontSize(rcbDispenser, pr_resizeParameters.GetFontSize(rcbDispenser.Name, Me.Width, Me.Height, rcbDispenser.Font.SizeInPoints))

        rcbDosatore2.Top = pr_resizeParameters.GetTop(rcbDosatore2.Name, Me.Height, rcbDosatore2.Top)
        rcbDosatore2.Left = pr_resizeParameters.GetLeft(rcbDosatore2.Name, Me.Width, rcbDosatore2.Left)
        rcbDosatore2.Height = pr_resizeParameters.GetHeight(rcbDosatore2.Name, Me.Height, rcbDosatore2.Height)
        rcbDosatore2.Width = pr_resizeParameters.GetWidth(rcbDosatore2.Name, Me.Width, rcbDosatore2.Width)
        pr_resizeParameters.SetFontSize(rcbDosatore2, pr_resizeParameters.GetFontSize(rcbDosatore2.Name, Me.Width, Me.Height, rcbDosatore2.Font.SizeInPoints))

        ' The certification and calibration buttons from rbTemperatureCalibration to
        ' rbUpdateTempCertificate all get new fonts. Each needs its own font size entry.
        rbTemperatureCalibration.Top = pr_resizeParameters.GetTop(rbTemperatureCalibration.Name, Me.Height, rbTemperatureCalibration.Top)
        rbTemperatureCalibration.Left = pr_resizeParameters.GetLeft(rbTemperatureCalibration.Name, Me.Width, rbTemperatureCalibration.Left)
        rbTemperatureCalibration.Height = pr_resizeParameters.GetHeight(rbTemperatureCalibration.Name, Me.Height, rbTemperatureCalibration.Height)
        rbTemperatureCalibration.Width = pr_resizeParameters.GetWidth(rbTemperatureCalibration.Name, Me.Width, rbTemperatureCalibration.Width)
        pr_resizeParameters.SetFontSize(rbTemperatureCalibration, pr_resizeParameters.GetFontSize(rbTemperatureCalibration.Name, Me.Width, Me.Height, rbTemperatureCalibration.Font.SizeInPoints))

        ' rbCounterReset's bounds are computed from the window size, not from its neighbours'
        ' bounds, so the gap between it and rbTemperatureCalibration comes only from their
        ' entries.
        rbCounterReset.Top = pr_resizeParameters.GetTop(rbCounterReset.Name, Me.Height, rbCounterReset.Top)
        rbCounterReset.Left = pr_resizeParameters.GetLeft(rbCounterReset.Name, Me.Width, rbCounterReset.Left)
        rbCounterReset.Height = pr_resizeParameters.GetHeight(rbCounterReset.Name, Me.Height, rbCounterReset.Height)
        rbCounterReset.Width = pr_resizeParameters.GetWidth(rbCounterReset.Name, Me.Width, rbCounterReset.Width)
        pr_resizeParameters.SetFontSize(rbCounterReset, pr_resizeParameters.GetFontSize(rbCounterReset.Name, Me.Width, Me.Height, rbCounterReset.Font.SizeInPoints))

        rbTemperatureCertification.Top = pr_resizeParameters.GetTop(rbTemperatureCertification.Name, Me.Height, rbTemperatureCertification.Top)
        rbTemperatureCertification.Left = pr_resizeParameters.GetLeft(rbTemperatureCertification.Name, Me.Width, rbTemperatureCertification.Left)
        rbTemperatureCertification.Height = pr_resizeParameters.GetHeight(rbTemperatureCertification.Name, Me.Height, rbTemperatureCertification.Height)
        rbTemperatureCertification.Width = pr_resizeParameters.GetWidth(rbTemperatureCertification.Name, Me.Width, rbTemperatureCertification.Width)
        pr_resizeParameters.SetFontSize(rbTemperatureCertification, pr_resizeParameters.GetFontSize(rbTemperatureCertification.Name, Me.Width, Me.Height, rbTemperatureCertification.Font.SizeInPoints))

        ' rbImportTempCertification passes its own present point size to GetFontSize. Its final
        ' size can differ from that of the other certification buttons even for one window size.
        rbImportTempCertification.Top = pr_resizeParameters.GetTop(rbImportTempCertification.Name, Me.Height, rbImportTempCertification.Top)
        rbImportTempCertification.Left = pr_resizeParameters.GetLeft(rbImportTempCertification.Name, Me.Width, rbImportTempCertification.Left)
        rbImportTempCertification.Height = pr_resizeParameters.GetHeight(rbImportTempCertification.Name, Me.Height, rbImportTempCertification.Height)
        rbImportTempCertification.Width = pr_resizeParameters.GetWidth(rbImportTempCertification.Name, Me.Width, rbImportTempCertification.Width)
        pr_resizeParameters.SetFontSize(rbImportTempCertification, pr_resizeParameters.GetFontSize(rbImportTempCertification.Name, Me.Width, Me.Height, rbImportTempCertification.Font.SizeInPoints))

        ' rbCheckService follows the same five-lookup pattern. An extra button in this group needs
        ' its own block of five lines as well as its entries.
        rbCheckService.Top = pr_resizeParameters.GetTop(rbCheckService.Name, Me.Height, rbCheckService.Top)
        rbCheckService.Left = pr_resizeParameters.GetLeft(rbCheckService.Name, Me.Width, rbCheckService.Left)
        rbCheckService.Height = pr_resizeParameters.GetHeight(rbCheckService.Name, Me.Height, rbCheckService.Height)
        rbCheckService.Width = pr_resizeParameters.GetWidth(rbCheckService.Name, Me.Width, rbCheckService.Width)
        pr_resizeParameters.SetFontSize(rbCheckService, pr_resizeParameters.GetFontSize(rbCheckService.Name, Me.Width, Me.Height, rbCheckService.Font.SizeInPoints))

        rbUpdateTempCertificate.Top = pr_resizeParameters.GetTop(rbUpdateTempCertificate.Name, Me.Height, rbUpdateTempCertificate.Top)
        rbUpdateTempCertificate.Left = pr_resizeParameters.GetLeft(rbUpdateTempCertificate.Name, Me.Width, rbUpdateTempCertificate.Left)
        rbUpdateTempCertificate.Height = pr_resizeParameters.GetHeight(rbUpdateTempCertificate.Name, Me.Height, rbUpdateTempCertificate.Height)
        rbUpdateTempCertificate.Width = pr_resizeParameters.GetWidth(rbUpdateTempCertificate.Name, Me.Width, rbUpdateTempCertificate.Width)
        pr_resizeParameters.SetFontSize(rbUpdateTempCertificate, pr_resizeParameters.GetFontSize(rbUpdateTempCertificate.Name, Me.Width, Me.Height, rbUpdateTempCertificate.Font.SizeInPoints))

        ' labAbilitazioni is looked up under its Name as written, like every other control in this
        ' method.
        labAbilitazioni.Top = pr_resizeParameters.GetTop(labAbilitazioni.Name, Me.Height, labAbilitazioni.Top)
        ' labAbilitazioni's Left is relative to its parent, and the method does not check which
        ' container holds it.
        labAbilitazioni.Left = pr_resizeParameters.GetLeft(labAbilitazioni.Name, Me.Width, labAbilitazioni.Left)
        labAbilitazioni.Height = pr_resizeParameters.GetHeight(labAbilitazioni.Name, Me.Height, labAbilitazioni.Height)
        labAbilitazioni.Width = pr_resizeParameters.GetWidth(labAbilitazioni.Name, Me.Width, labAbilitazioni.Width)
        pr_resizeParameters.SetFontSize(labAbilitazioni, pr_resizeParameters.GetFontSize(labAbilitazioni.Name, Me.Width, Me.Height, labAbilitazioni.Font.SizeInPoints))


        ' rbDefault gets a new font, while rbPasswdC, set next, gets bounds only.
        rbDefault.Top = pr_resizeParameters.GetTop(rbDefault.Name, Me.Height, rbDefault.Top)
        ' rbDefault's bounds are applied before its font. A button that sizes itself to its text
        ' can change size again on the font line that follows.
        rbDefault.Left = pr_resizeParameters.GetLeft(rbDefault.Name, Me.Width, rbDefault.Left)
        rbDefault.Height = pr_resizeParameters.GetHeight(rbDefault.Name, Me.Height, rbDefault.Height)
        rbDefault.Width = pr_resizeParameters.GetWidth(rbDefault.Name, Me.Width, rbDefault.Width)
        pr_resizeParameters.SetFontSize(rbDefault, pr_resizeParameters.GetFontSize(rbDefault.Name, Me.Width, Me.Height, rbDefault.Font.SizeInPoints))

        ' rbPasswdC is the last control on the main form. The pop-up dialogs that follow are sized
        ' from the same Me.Height and Me.Width.
        rbPasswdC.Top = pr_resizeParameters.GetTop(rbPasswdC.Name, Me.Height, rbPasswdC.Top)
        ' rbPasswdC's lines set bounds only. Any text it shows keeps its present size unless it
        ' inherits a font from a container rescaled above.
        rbPasswdC.Left = pr_resizeParameters.GetLeft(rbPasswdC.Name, Me.Width, rbPasswdC.Left)
        rbPasswdC.Height = pr_resizeParameters.GetHeight(rbPasswdC.Name, Me.Height, rbPasswdC.Height)
        rbPasswdC.Width = pr_resizeParameters.GetWidth(rbPasswdC.Name, Me.Width, rbPasswdC.Width)

        '---------------------------------------- DAQ alert FORM RESIZE ------------------------
        daqAlertClean.Height = pr_resizeParameters.GetHeight(daqAlertClean.Name, Me.Height, daqAlertClean.Height)
        ' The pop-up dialogs in this block get only Height and Width. Their Top, Left and fonts
        ' are not set here, so their position stays as it was. Their sizes are computed from the
        ' main form's Me.Height and Me.Width, not from the dialog's own size. As elsewhere, the
        ' value passed in is the dialog's present size, already changed by any earlier run.
        daqAlertClean.Width = pr_resizeParameters.GetWidth(daqAlertClean.Name, Me.Width, daqAlertClean.Width)

        ' Height is set before Width for each dialog. Between the two lines a dialog has its new
        ' height and its old width.
        daqAlertContinueAnalysis.Height = pr_resizeParameters.GetHeight(daqAlertContinueAnalysis.Name, Me.Height, daqAlertContinueAnalysis.Height)
        daqAlertContinueAnalysis.Width = pr_resizeParameters.GetWidth(daqAlertContinueAnalysis.Name, Me.Width, daqAlertContinueAnalysis.Width)

        ' Top and Left are not assigned, so a dialog that grows extends to the right and downward
        ' from its unchanged top-left corner.
        daqAlertCorrectionFactor.Height = pr_resizeParameters.GetHeight(daqAlertCorrectionFactor.Name, Me.Height, daqAlertCorrectionFactor.Height)
        daqAlertCorrectionFactor.Width = pr_resizeParameters.GetWidth(daqAlertCorrectionFactor.Name, Me.Width, daqAlertCorrectionFactor.Width)

        ' Only the dialog's own Height and Width are set. Nothing here reaches the controls inside
        ' it, so any rearranging of its contents depends on the dialog's own layout.
        daqAlertEndAnalysis.Height = pr_resizeParameters.GetHeight(daqAlertEndAnalysis.Name, Me.Height, daqAlertEndAnalysis.Height)
        daqAlertEndAnalysis.Width = pr_resizeParameters.GetWidth(daqAlertEndAnalysis.Name, Me.Width, daqAlertEndAnalysis.Width)

        ' The dialogs are keyed by Name, like the controls above. A dialog and a control with the
        ' same Name would read the same entries.
        daqAlertMessage.Height = pr_resizeParameters.GetHeight(daqAlertMessage.Name, Me.Height, daqAlertMessage.Height)
        daqAlertMessage.Width = pr_resizeParameters.GetWidth(daqAlertMessage.Name, Me.Width, daqAlertMessage.Width)

        ' daqErrorMessage's size comes from the main window's size. A small main window gives it a
        ' correspondingly computed size even when its text is long.
        daqErrorMessage.Height = pr_resizeParameters.GetHeight(daqErrorMessage.Name, Me.Height, daqErrorMessage.Height)
        daqErrorMessage.Width = pr_resizeParameters.GetWidth(daqErrorMessage.Name, Me.Width, daqErrorMessage.Width)

        ' daqPopUpExport is sized from the same window height and width as every other dialog
        ' here, but through its own keys, so each dialog can scale differently.
        daqPopUpExport.Height = pr_resizeParameters.GetHeight(daqPopUpExport.Name, Me.Height, daqPopUpExport.Height)
        daqPopUpExport.Width = pr_resizeParameters.GetWidth(daqPopUpExport.Name, Me.Width, daqPopUpExport.Width)

        ' If a dialog is on screen when this method runs, its size changes while it is displayed.
        daqPopUpProbeCalibration.Height = pr_resizeParameters.GetHeight(daqPopUpProbeCalibration.Name, Me.Height, daqPopUpProbeCalibration.Height)
        daqPopUpProbeCalibration.Width = pr_resizeParameters.GetWidth(daqPopUpProbeCalibration.Name, Me.Width, daqPopUpProbeCalibration.Width)

        ' daqPopUpSelectProject's Width lookup is keyed by its Name, so a renamed dialog reads
        ' different entries.
        daqPopUpSelectProject.Height = pr_resizeParameters.GetHeight(daqPopUpSelectProject.Name, Me.Height, daqPopUpSelectProject.Height)
        daqPopUpSelectProject.Width = pr_resizeParameters.GetWidth(daqPopUpSelectProject.Name, Me.Width, daqPopUpSelectProject.Width)

        ' daqPopUpTemperatureCalibration's size entries are separate from those of the
        ' rbTemperatureCalibration button on the main form.
        daqPopUpTemperatureCalibration.Height = pr_resizeParameters.GetHeight(daqPopUpTemperatureCalibration.Name, Me.Height, daqPopUpTemperatureCalibration.Height)
        daqPopUpTemperatureCalibration.Width = pr_resizeParameters.GetWidth(daqPopUpTemperatureCalibration.Name, Me.Width, daqPopUpTemperatureCalibration.Width)

        ' daqPopUpSetGraphic's size is independent of dhcGraphic's, even though both are computed
        ' from the same window dimensions.
        daqPopUpSetGraphic.Height = pr_resizeParameters.GetHeight(daqPopUpSetGraphic.Name, Me.Height, daqPopUpSetGraphic.Height)
        daqPopUpSetGraphic.Width = pr_resizeParameters.GetWidth(daqPopUpSetGraphic.Name, Me.Width, daqPopUpSetGraphic.Width)

        ' daqPopUpSetNote's Height and Width come from their own lookups, with no fixed ratio
        ' between them.
        daqPopUpSetNote.Height = pr_resizeParameters.GetHeight(daqPopUpSetNote.Name, Me.Height, daqPopUpSetNote.Height)
        daqPopUpSetNote.Width = pr_resizeParameters.GetWidth(daqPopUpSetNote.Name, Me.Width, daqPopUpSetNote.Width)

        ' daqPopUpStartAnalysis passes its present size, so its result on each call starts from
        ' the size left by the previous call.
        daqPopUpStartAnalysis.Height = pr_resizeParameters.GetHeight(daqPopUpStartAnalysis.Name, Me.Height, daqPopUpStartAnalysis.Height)
        daqPopUpStartAnalysis.Width = pr_resizeParameters.GetWidth(daqPopUpStartAnalysis.Name, Me.Width, daqPopUpStartAnalysis.Width)

        ' daqPopUpPassword and daqPopUpValue follow the same rule as the other dialogs. Their size
        ' comes from the main window's size, and their position is left as it was.
        daqPopUpPassword.Height = pr_resizeParameters.GetHeight(daqPopUpPassword.Name, Me.Height, daqPopUpPassword.Height)
        ' daqPopUpPassword's Width is applied after its Height, as with every dialog in this
        ' block.
        daqPopUpPassword.Width = pr_resizeParameters.GetWidth(daqPopUpPassword.Name, Me.Width, daqPopUpPassword.Width)

        ' daqPopUpValue is the last dialog in the list. Its lines set Height and Width only, like
        ' the dialogs before it.
        daqPopUpValue.Height = pr_resizeParameters.GetHeight(daqPopUpValue.Name, Me.Height, daqPopUpValue.Height)
        ' After this line the method ends with no further layout step. The form's layout then runs
        ' again whenever the framework next performs it.
        daqPopUpValue.Width = pr_resizeParameters.GetWidth(daqPopUpValue.Name, Me.Width, daqPopUpValue.Width)

    End Sub

#End Region


End Class
