Imports DA.Devices.ComboMotor
Imports DA.Devices.Triax180
Imports TeltaVan.Utilities
Imports DA.Devices

Namespace DA.Devices.Controls
Partial Public Class ucDAQSetGraphic2
    Inherits UserControl


    ''' <summary>
    ''' Handles every Resize of this control. The first call only records the reference layout and
    ''' moves nothing. Each later call recomputes position and font, and for most controls size,
    ''' from that recorded layout.
    ''' </summary>
    Private Sub ucDAQSetGraphic2_Resize(sender As Object, e As EventArgs) Handles Me.Resize

        ' pr_resizeSet stays False until the Else branch has recorded every control. The two
        ' branches must list the same controls.
        If pr_resizeSet Then
            ' Sizes are handed to daResize as Short, so Width and Height must stay within -32768
            ' to 32767. With Visual Basic's default overflow checking, a width of 40000 would
            ' throw here instead of rescaling.
            rlP5.Top = pr_resize.GetTop(rlP5.Name, CType(Me.Height, Short), rlP5.Top)
            rlP5.Left = pr_resize.GetLeft(rlP5.Name, CType(Me.Width, Short), rlP5.Left)
            ' Font objects cannot be changed in place, so a new Font is built with the same family
            ' and style and only the size recomputed. GetFontSize gets both dimensions without the
            ' Short conversion.
            pr_resize.SetFontSize(rlP5, pr_resize.GetFontSize(rlP5.Name, Me.Width, Me.Height, rlP5.Font.SizeInPoints))

            ' rlUdm gets the same three steps as rlP5: top, left and font. Each control's block
            ' reads and writes only that control, so blocks can be reordered freely. A control
            ' whose block is removed here keeps whatever position it had after the last resize
            ' that did include it.
            rlUdm.Top = pr_resize.GetTop(rlUdm.Name, CType(Me.Height, Short), rlUdm.Top)
            rlUdm.Left = pr_resize.GetLeft(rlUdm.Name, CType(Me.Width, Short), rlUdm.Left)
            ' The current size passed here is Font.SizeInPoints, while the registration below
            ' stores Font.Size. The two agree only while a control's font unit is points. A
            ' 12-pixel font at 96 dpi has Size 12 but SizeInPoints 9 (12 × 72 / 96), so such a
            ' control would be recorded and read in different units.
            pr_resize.SetFontSize(rlUdm, pr_resize.GetFontSize(rlUdm.Name, Me.Width, Me.Height, rlUdm.Font.SizeInPoints))

            ' Top and Left are assigned separately, so each one moves the control on its own and
            ' raises its own layout pass. With over thirty controls, a single resize of this panel
            ' triggers many small moves rather than one per control.
            rlRangeTemp.Top = pr_resize.GetTop(rlRangeTemp.Name, CType(Me.Height, Short), rlRangeTemp.Top)
            rlRangeTemp.Left = pr_resize.GetLeft(rlRangeTemp.Name, CType(Me.Width, Short), rlRangeTemp.Left)
            pr_resize.SetFontSize(rlRangeTemp, pr_resize.GetFontSize(rlRangeTemp.Name, Me.Width, Me.Height, rlRangeTemp.Font.SizeInPoints))

            ' SetParameter hides rlRangeMCL whenever the MCL maximum is empty. It is still moved
            ' and refonted here while hidden, so it reappears at the right place and size when a
            ' later sample shows the MCL row again.
            rlRangeMCL.Top = pr_resize.GetTop(rlRangeMCL.Name, CType(Me.Height, Short), rlRangeMCL.Top)
            rlRangeMCL.Left = pr_resize.GetLeft(rlRangeMCL.Name, CType(Me.Width, Short), rlRangeMCL.Left)
            pr_resize.SetFontSize(rlRangeMCL, pr_resize.GetFontSize(rlRangeMCL.Name, Me.Width, Me.Height, rlRangeMCL.Font.SizeInPoints))

            ' rlSec is one of the labels SetParameter hides when the sample memories or sample
            ' time is empty. Like rlRangeMCL, it is rescaled even while invisible.
            rlSec.Top = pr_resize.GetTop(rlSec.Name, CType(Me.Height, Short), rlSec.Top)
            rlSec.Left = pr_resize.GetLeft(rlSec.Name, CType(Me.Width, Short), rlSec.Left)
            pr_resize.SetFontSize(rlSec, pr_resize.GetFontSize(rlSec.Name, Me.Width, Me.Height, rlSec.Font.SizeInPoints))

            ' rlMemories is the last of the six labels that only move and change font. Its
            ' recorded width and height are 0, so its size stays whatever it was when the control
            ' first resized.
            rlMemories.Top = pr_resize.GetTop(rlMemories.Name, CType(Me.Height, Short), rlMemories.Top)
            rlMemories.Left = pr_resize.GetLeft(rlMemories.Name, CType(Me.Width, Short), rlMemories.Left)
            pr_resize.SetFontSize(rlMemories, pr_resize.GetFontSize(rlMemories.Name, Me.Width, Me.Height, rlMemories.Font.SizeInPoints))

            ' rlTemp is the first control to get all five steps: top, left, font, height, width.
            ' The blocks for every following control except the picture buttons repeat this same
            ' order.
            rlTemp.Top = pr_resize.GetTop(rlTemp.Name, CType(Me.Height, Short), rlTemp.Top)
            rlTemp.Left = pr_resize.GetLeft(rlTemp.Name, CType(Me.Width, Short), rlTemp.Left)
            pr_resize.SetFontSize(rlTemp, pr_resize.GetFontSize(rlTemp.Name, Me.Width, Me.Height, rlTemp.Font.SizeInPoints))
            ' From rlTemp on, controls also get their height and width rescaled. They are
            ' registered below with their real size, unlike the six labels above, which only move
            ' and change font.
            rlTemp.Height = pr_resize.GetHeight(rlTemp.Name, CType(Me.Height, Short), rlTemp.Height)
            ' GetWidth receives only the new control width and GetHeight only the new height. When
            ' the panel grows wider but not taller, each of these controls can therefore change
            ' only its width, never its height.
            rlTemp.Width = pr_resize.GetWidth(rlTemp.Name, CType(Me.Width, Short), rlTemp.Width)

            ' rlMCLDuration belongs to the MCL row that SetParameter shows or hides as a group
            ' with rlRangeMCL and rtbMCLDuration. The three are rescaled the same way regardless
            ' of visibility.
            rlMCLDuration.Top = pr_resize.GetTop(rlMCLDuration.Name, CType(Me.Height, Short), rlMCLDuration.Top)
            rlMCLDuration.Left = pr_resize.GetLeft(rlMCLDuration.Name, CType(Me.Width, Short), rlMCLDuration.Left)
            pr_resize.SetFontSize(rlMCLDuration, pr_resize.GetFontSize(rlMCLDuration.Name, Me.Width, Me.Height, rlMCLDuration.Font.SizeInPoints))
            ' Height and width are assigned after the font in every full block, so the rescaled
            ' size is applied last for each control.
            rlMCLDuration.Height = pr_resize.GetHeight(rlMCLDuration.Name, CType(Me.Height, Short), rlMCLDuration.Height)
            rlMCLDuration.Width = pr_resize.GetWidth(rlMCLDuration.Name, CType(Me.Width, Short), rlMCLDuration.Width)

            ' rlSampleType shows the sample type text passed to SetParameter. No text reaches any
            ' of these calls, so the label's size follows the control's size alone, whatever the
            ' length of the text.
            rlSampleType.Top = pr_resize.GetTop(rlSampleType.Name, CType(Me.Height, Short), rlSampleType.Top)
            rlSampleType.Left = pr_resize.GetLeft(rlSampleType.Name, CType(Me.Width, Short), rlSampleType.Left)
            pr_resize.SetFontSize(rlSampleType, pr_resize.GetFontSize(rlSampleType.Name, Me.Width, Me.Height, rlSampleType.Font.SizeInPoints))
            rlSampleType.Height = pr_resize.GetHeight(rlSampleType.Name, CType(Me.Height, Short), rlSampleType.Height)
            rlSampleType.Width = pr_resize.GetWidth(rlSampleType.Name, CType(Me.Width, Short), rlSampleType.Width)

            ' rlSampleTime, together with rlSampleMemories, rlDuration and the two matching text
            ' boxes, forms the sampling row. SetParameter hides that row unless both the memories
            ' and time values are non-empty.
            rlSampleTime.Top = pr_resize.GetTop(rlSampleTime.Name, CType(Me.Height, Short), rlSampleTime.Top)
            rlSampleTime.Left = pr_resize.GetLeft(rlSampleTime.Name, CType(Me.Width, Short), rlSampleTime.Left)
            pr_resize.SetFontSize(rlSampleTime, pr_resize.GetFontSize(rlSampleTime.Name, Me.Width, Me.Height, rlSampleTime.Font.SizeInPoints))
            rlSampleTime.Height = pr_resize.GetHeight(rlSampleTime.Name, CType(Me.Height, Short), rlSampleTime.Height)
            rlSampleTime.Width = pr_resize.GetWidth(rlSampleTime.Name, CType(Me.Width, Short), rlSampleTime.Width)

            ' rlSampleMemories is rescaled even when the sampling row is hidden, so switching to a
            ' sample that has memories and time shows the row already laid out for the current
            ' size.
            rlSampleMemories.Top = pr_resize.GetTop(rlSampleMemories.Name, CType(Me.Height, Short), rlSampleMemories.Top)
            rlSampleMemories.Left = pr_resize.GetLeft(rlSampleMemories.Name, CType(Me.Width, Short), rlSampleMemories.Left)
            pr_resize.SetFontSize(rlSampleMemories, pr_resize.GetFontSize(rlSampleMemories.Name, Me.Width, Me.Height, rlSampleMemories.Font.SizeInPoints))
            rlSampleMemories.Height = pr_resize.GetHeight(rlSampleMemories.Name, CType(Me.Height, Short), rlSampleMemories.Height)
            rlSampleMemories.Width = pr_resize.GetWidth(rlSampleMemories.Name, CType(Me.Width, Short), rlSampleMemories.Width)

            ' rlDuration is hidden and shown with the sampling row, although it sits after the
            ' sample labels in this sequence. Position in this list has no bearing on visibility.
            rlDuration.Top = pr_resize.GetTop(rlDuration.Name, CType(Me.Height, Short), rlDuration.Top)
            rlDuration.Left = pr_resize.GetLeft(rlDuration.Name, CType(Me.Width, Short), rlDuration.Left)
            pr_resize.SetFontSize(rlDuration, pr_resize.GetFontSize(rlDuration.Name, Me.Width, Me.Height, rlDuration.Font.SizeInPoints))
            rlDuration.Height = pr_resize.GetHeight(rlDuration.Name, CType(Me.Height, Short), rlDuration.Height)
            rlDuration.Width = pr_resize.GetWidth(rlDuration.Name, CType(Me.Width, Short), rlDuration.Width)

            ' rtbTemp holds the temperature that SetParameter writes only when it is above -20.
            ' Resizing changes only geometry and font here, so the text and the Enabled state set
            ' by SetParameter are kept across resizes.
            rtbTemp.Top = pr_resize.GetTop(rtbTemp.Name, CType(Me.Height, Short), rtbTemp.Top)
            rtbTemp.Left = pr_resize.GetLeft(rtbTemp.Name, CType(Me.Width, Short), rtbTemp.Left)
            ' A new font on a text box replaces only its appearance. Any text the user has typed
            ' into rtbTemp stays in place.
            pr_resize.SetFontSize(rtbTemp, pr_resize.GetFontSize(rtbTemp.Name, Me.Width, Me.Height, rtbTemp.Font.SizeInPoints))
            rtbTemp.Height = pr_resize.GetHeight(rtbTemp.Name, CType(Me.Height, Short), rtbTemp.Height)
            rtbTemp.Width = pr_resize.GetWidth(rtbTemp.Name, CType(Me.Width, Short), rtbTemp.Width)

            ' rtbMCLDuration is disabled for reserved samples and hidden with the MCL row. Neither
            ' state is touched here.
            rtbMCLDuration.Top = pr_resize.GetTop(rtbMCLDuration.Name, CType(Me.Height, Short), rtbMCLDuration.Top)
            rtbMCLDuration.Left = pr_resize.GetLeft(rtbMCLDuration.Name, CType(Me.Width, Short), rtbMCLDuration.Left)
            pr_resize.SetFontSize(rtbMCLDuration, pr_resize.GetFontSize(rtbMCLDuration.Name, Me.Width, Me.Height, rtbMCLDuration.Font.SizeInPoints))
            rtbMCLDuration.Height = pr_resize.GetHeight(rtbMCLDuration.Name, CType(Me.Height, Short), rtbMCLDuration.Height)
            rtbMCLDuration.Width = pr_resize.GetWidth(rtbMCLDuration.Name, CType(Me.Width, Short), rtbMCLDuration.Width)

            ' rtbSampleTime and rtbSampleMemories are the editable fields of the sampling row.
            ' They are rescaled with the same recorded-layout calls as the labels beside them.
            rtbSampleTime.Top = pr_resize.GetTop(rtbSampleTime.Name, CType(Me.Height, Short), rtbSampleTime.Top)
            rtbSampleTime.Left = pr_resize.GetLeft(rtbSampleTime.Name, CType(Me.Width, Short), rtbSampleTime.Left)
            pr_resize.SetFontSize(rtbSampleTime, pr_resize.GetFontSize(rtbSampleTime.Name, Me.Width, Me.Height, rtbSampleTime.Font.SizeInPoints))
            rtbSampleTime.Height = pr_resize.GetHeight(rtbSampleTime.Name, CType(Me.Height, Short), rtbSampleTime.Height)
            rtbSampleTime.Width = pr_resize.GetWidth(rtbSampleTime.Name, CType(Me.Width, Short), rtbSampleTime.Width)

            ' Because every field is scaled from its own recorded values, fields that were aligned
            ' with their labels at the first resize stay aligned.
            rtbSampleMemories.Top = pr_resize.GetTop(rtbSampleMemories.Name, CType(Me.Height, Short), rtbSampleMemories.Top)
            rtbSampleMemories.Left = pr_resize.GetLeft(rtbSampleMemories.Name, CType(Me.Width, Short), rtbSampleMemories.Left)
            pr_resize.SetFontSize(rtbSampleMemories, pr_resize.GetFontSize(rtbSampleMemories.Name, Me.Width, Me.Height, rtbSampleMemories.Font.SizeInPoints))
            rtbSampleMemories.Height = pr_resize.GetHeight(rtbSampleMemories.Name, CType(Me.Height, Short), rtbSampleMemories.Height)
            rtbSampleMemories.Width = pr_resize.GetWidth(rtbSampleMemories.Name, CType(Me.Width, Short), rtbSampleMemories.Width)

            ' rtbP2, rtbP3 and rtbP4 may have been cleared and disabled by the display mode in
            ' SetParameter. Resizing leaves both their Text and their Enabled state as
            ' SetParameter left them.
            rtbP2.Top = pr_resize.GetTop(rtbP2.Name, CType(Me.Height, Short), rtbP2.Top)
            rtbP2.Left = pr_resize.GetLeft(rtbP2.Name, CType(Me.Width, Short), rtbP2.Left)
            pr_resize.SetFontSize(rtbP2, pr_resize.GetFontSize(rtbP2.Name, Me.Width, Me.Height, rtbP2.Font.SizeInPoints))
            rtbP2.Height = pr_resize.GetHeight(rtbP2.Name, CType(Me.Height, Short), rtbP2.Height)
            rtbP2.Width = pr_resize.GetWidth(rtbP2.Name, CType(Me.Width, Short), rtbP2.Width)

            ' rtbP3 follows the same pattern as rtbP2. Its registration below comes in the reverse
            ' order, which does not matter because each entry is looked up by Name.
            rtbP3.Top = pr_resize.GetTop(rtbP3.Name, CType(Me.Height, Short), rtbP3.Top)
            rtbP3.Left = pr_resize.GetLeft(rtbP3.Name, CType(Me.Width, Short), rtbP3.Left)
            pr_resize.SetFontSize(rtbP3, pr_resize.GetFontSize(rtbP3.Name, Me.Width, Me.Height, rtbP3.Font.SizeInPoints))
            rtbP3.Height = pr_resize.GetHeight(rtbP3.Name, CType(Me.Height, Short), rtbP3.Height)
            rtbP3.Width = pr_resize.GetWidth(rtbP3.Name, CType(Me.Width, Short), rtbP3.Width)

            rtbP4.Top = pr_resize.GetTop(rtbP4.Name, CType(Me.Height, Short), rtbP4.Top)
            rtbP4.Left = pr_resize.GetLeft(rtbP4.Name, CType(Me.Width, Short), rtbP4.Left)
            pr_resize.SetFontSize(rtbP4, pr_resize.GetFontSize(rtbP4.Name, Me.Width, Me.Height, rtbP4.Font.SizeInPoints))
            rtbP4.Height = pr_resize.GetHeight(rtbP4.Name, CType(Me.Height, Short), rtbP4.Height)
            rtbP4.Width = pr_resize.GetWidth(rtbP4.Name, CType(Me.Width, Short), rtbP4.Width)

            ' rtbYRef2 to rtbYRef4 hold the reference values that SetParameter fills line by line
            ' in the REL and REP modes. Here only their geometry and font change.
            rtbYRef2.Top = pr_resize.GetTop(rtbYRef2.Name, CType(Me.Height, Short), rtbYRef2.Top)
            rtbYRef2.Left = pr_resize.GetLeft(rtbYRef2.Name, CType(Me.Width, Short), rtbYRef2.Left)
            pr_resize.SetFontSize(rtbYRef2, pr_resize.GetFontSize(rtbYRef2.Name, Me.Width, Me.Height, rtbYRef2.Font.SizeInPoints))
            rtbYRef2.Height = pr_resize.GetHeight(rtbYRef2.Name, CType(Me.Height, Short), rtbYRef2.Height)
            rtbYRef2.Width = pr_resize.GetWidth(rtbYRef2.Name, CType(Me.Width, Short), rtbYRef2.Width)

            rtbYRef3.Top = pr_resize.GetTop(rtbYRef3.Name, CType(Me.Height, Short), rtbYRef3.Top)
            rtbYRef3.Left = pr_resize.GetLeft(rtbYRef3.Name, CType(Me.Width, Short), rtbYRef3.Left)
            pr_resize.SetFontSize(rtbYRef3, pr_resize.GetFontSize(rtbYRef3.Name, Me.Width, Me.Height, rtbYRef3.Font.SizeInPoints))
            rtbYRef3.Height = pr_resize.GetHeight(rtbYRef3.Name, CType(Me.Height, Short), rtbYRef3.Height)
            rtbYRef3.Width = pr_resize.GetWidth(rtbYRef3.Name, CType(Me.Width, Short), rtbYRef3.Width)

            rtbYRef4.Top = pr_resize.GetTop(rtbYRef4.Name, CType(Me.Height, Short), rtbYRef4.Top)
            rtbYRef4.Left = pr_resize.GetLeft(rtbYRef4.Name, CType(Me.Width, Short), rtbYRef4.Left)
            pr_resize.SetFontSize(rtbYRef4, pr_resize.GetFontSize(rtbYRef4.Name, Me.Width, Me.Height, rtbYRef4.Font.SizeInPoints))
            rtbYRef4.Height = pr_resize.GetHeight(rtbYRef4.Name, CType(Me.Height, Short), rtbYRef4.Height)
            rtbYRef4.Width = pr_resize.GetWidth(rtbYRef4.Name, CType(Me.Width, Short), rtbYRef4.Width)

            ' rbColor1 gets its BackColor from SetParameter or from a pick in its click handler.
            ' The font and size changes made here leave both BackColor and ForeColor unchanged.
            rbColor1.Top = pr_resize.GetTop(rbColor1.Name, CType(Me.Height, Short), rbColor1.Top)
            rbColor1.Left = pr_resize.GetLeft(rbColor1.Name, CType(Me.Width, Short), rbColor1.Left)
            pr_resize.SetFontSize(rbColor1, pr_resize.GetFontSize(rbColor1.Name, Me.Width, Me.Height, rbColor1.Font.SizeInPoints))
            rbColor1.Height = pr_resize.GetHeight(rbColor1.Name, CType(Me.Height, Short), rbColor1.Height)
            rbColor1.Width = pr_resize.GetWidth(rbColor1.Name, CType(Me.Width, Short), rbColor1.Width)

            ' Each colour swatch is scaled independently, so all four keep their relative spacing
            ' only because they were all recorded at the same first resize.
            rbColor2.Top = pr_resize.GetTop(rbColor2.Name, CType(Me.Height, Short), rbColor2.Top)
            rbColor2.Left = pr_resize.GetLeft(rbColor2.Name, CType(Me.Width, Short), rbColor2.Left)
            pr_resize.SetFontSize(rbColor2, pr_resize.GetFontSize(rbColor2.Name, Me.Width, Me.Height, rbColor2.Font.SizeInPoints))
            rbColor2.Height = pr_resize.GetHeight(rbColor2.Name, CType(Me.Height, Short), rbColor2.Height)
            rbColor2.Width = pr_resize.GetWidth(rbColor2.Name, CType(Me.Width, Short), rbColor2.Width)

            rbColor3.Top = pr_resize.GetTop(rbColor3.Name, CType(Me.Height, Short), rbColor3.Top)
            rbColor3.Left = pr_resize.GetLeft(rbColor3.Name, CType(Me.Width, Short), rbColor3.Left)
            pr_resize.SetFontSize(rbColor3, pr_resize.GetFontSize(rbColor3.Name, Me.Width, Me.Height, rbColor3.Font.SizeInPoints))
            rbColor3.Height = pr_resize.GetHeight(rbColor3.Name, CType(Me.Height, Short), rbColor3.Height)
            rbColor3.Width = pr_resize.GetWidth(rbColor3.Name, CType(Me.Width, Short), rbColor3.Width)

            rbColor4.Top = pr_resize.GetTop(rbColor4.Name, CType(Me.Height, Short), rbColor4.Top)
            rbColor4.Left = pr_resize.GetLeft(rbColor4.Name, CType(Me.Width, Short), rbColor4.Left)
            pr_resize.SetFontSize(rbColor4, pr_resize.GetFontSize(rbColor4.Name, Me.Width, Me.Height, rbColor4.Font.SizeInPoints))
            rbColor4.Height = pr_resize.GetHeight(rbColor4.Name, CType(Me.Height, Short), rbColor4.Height)
            rbColor4.Width = pr_resize.GetWidth(rbColor4.Name, CType(Me.Width, Short), rbColor4.Width)

            ' rtbTesto1 to rtbTesto4 hold the line texts that SetParameter sets in the REL, REP
            ' and DIF modes. As with the other text boxes, their content and enabled state survive
            ' a resize.
            rtbTesto1.Top = pr_resize.GetTop(rtbTesto1.Name, CType(Me.Height, Short), rtbTesto1.Top)
            rtbTesto1.Left = pr_resize.GetLeft(rtbTesto1.Name, CType(Me.Width, Short), rtbTesto1.Left)
            pr_resize.SetFontSize(rtbTesto1, pr_resize.GetFontSize(rtbTesto1.Name, Me.Width, Me.Height, rtbTesto1.Font.SizeInPoints))
            rtbTesto1.Height = pr_resize.GetHeight(rtbTesto1.Name, CType(Me.Height, Short), rtbTesto1.Height)
            rtbTesto1.Width = pr_resize.GetWidth(rtbTesto1.Name, CType(Me.Width, Short), rtbTesto1.Width)

            rtbTesto2.Top = pr_resize.GetTop(rtbTesto2.Name, CType(Me.Height, Short), rtbTesto2.Top)
            rtbTesto2.Left = pr_resize.GetLeft(rtbTesto2.Name, CType(Me.Width, Short), rtbTesto2.Left)
            pr_resize.SetFontSize(rtbTesto2, pr_resize.GetFontSize(rtbTesto2.Name, Me.Width, Me.Height, rtbTesto2.Font.SizeInPoints))
            rtbTesto2.Height = pr_resize.GetHeight(rtbTesto2.Name, CType(Me.Height, Short), rtbTesto2.Height)
            rtbTesto2.Width = pr_resize.GetWidth(rtbTesto2.Name, CType(Me.Width, Short), rtbTesto2.Width)

            rtbTesto3.Top = pr_resize.GetTop(rtbTesto3.Name, CType(Me.Height, Short), rtbTesto3.Top)
            rtbTesto3.Left = pr_resize.GetLeft(rtbTesto3.Name, CType(Me.Width, Short), rtbTesto3.Left)
            pr_resize.SetFontSize(rtbTesto3, pr_resize.GetFontSize(rtbTesto3.Name, Me.Width, Me.Height, rtbTesto3.Font.SizeInPoints))
            rtbTesto3.Height = pr_resize.GetHeight(rtbTesto3.Name, CType(Me.Height, Short), rtbTesto3.Height)
            rtbTesto3.Width = pr_resize.GetWidth(rtbTesto3.Name, CType(Me.Width, Short), rtbTesto3.Width)

            rtbTesto4.Top = pr_resize.GetTop(rtbTesto4.Name, CType(Me.Height, Short), rtbTesto4.Top)
            rtbTesto4.Left = pr_resize.GetLeft(rtbTesto4.Name, CType(Me.Width, Short), rtbTesto4.Left)
            pr_resize.SetFontSize(rtbTesto4, pr_resize.GetFontSize(rtbTesto4.Name, Me.Width, Me.Height, rtbTesto4.Font.SizeInPoints))
            rtbTesto4.Height = pr_resize.GetHeight(rtbTesto4.Name, CType(Me.Height, Short), rtbTesto4.Height)
            rtbTesto4.Width = pr_resize.GetWidth(rtbTesto4.Name, CType(Me.Width, Short), rtbTesto4.Width)

            ' rlMessage is cleared at the start of every SetParameter call. Here it is treated
            ' like any other label with a recorded size, so a long message wraps or clips within
            ' the rescaled bounds, not within bounds sized to the text.
            rlMessage.Top = pr_resize.GetTop(rlMessage.Name, CType(Me.Height, Short), rlMessage.Top)
            rlMessage.Left = pr_resize.GetLeft(rlMessage.Name, CType(Me.Width, Short), rlMessage.Left)
            pr_resize.SetFontSize(rlMessage, pr_resize.GetFontSize(rlMessage.Name, Me.Width, Me.Height, rlMessage.Font.SizeInPoints))
            rlMessage.Height = pr_resize.GetHeight(rlMessage.Name, CType(Me.Height, Short), rlMessage.Height)
            rlMessage.Width = pr_resize.GetWidth(rlMessage.Name, CType(Me.Width, Short), rlMessage.Width)

            ' Picture buttons get no font, only position and size. Their font size is recorded as
            ' 0 below.
            pbCancel.Top = pr_resize.GetTop(pbCancel.Name, CType(Me.Height, Short), pbCancel.Top)
            ' pbCancel raises OnCancel when clicked. Its tooltip, attached in New, stays in effect
            ' because resizing changes only the bounds of the same control object.
            pbCancel.Left = pr_resize.GetLeft(pbCancel.Name, CType(Me.Width, Short), pbCancel.Left)
            pbCancel.Height = pr_resize.GetHeight(pbCancel.Name, CType(Me.Height, Short), pbCancel.Height)
            pbCancel.Width = pr_resize.GetWidth(pbCancel.Name, CType(Me.Width, Short), pbCancel.Width)

            ' pbAccept carries the configure tooltip set in New. Like pbCancel, it is scaled in
            ' both position and size.
            pbAccept.Top = pr_resize.GetTop(pbAccept.Name, CType(Me.Height, Short), pbAccept.Top)
            pbAccept.Left = pr_resize.GetLeft(pbAccept.Name, CType(Me.Width, Short), pbAccept.Left)
            pbAccept.Height = pr_resize.GetHeight(pbAccept.Name, CType(Me.Height, Short), pbAccept.Height)
            pbAccept.Width = pr_resize.GetWidth(pbAccept.Name, CType(Me.Width, Short), pbAccept.Width)

            ' pbSampleType keeps its size and only its position follows the control. Its width and
            ' height are recorded as 0, so rescaling its size would first need the real values
            ' recorded below.
            pbSampleType.Top = pr_resize.GetTop(pbSampleType.Name, CType(Me.Height, Short), pbSampleType.Top)
            ' SetParameter sets an image on pbSampleType only for a reserved sample whose type
            ' starts with claristar. This block never assigns Width or Height, so that image is
            ' shown in a box of unchanged size.
            pbSampleType.Left = pr_resize.GetLeft(pbSampleType.Name, CType(Me.Width, Short), pbSampleType.Left)

        Else

            ' The reference is the control's size at its first Resize, not its designer size, and
            ' every later resize is scaled against this snapshot. A new daResize replaces any
            ' earlier one, so if this branch throws before the flag is set, the next Resize starts
            ' the registration over.
            pr_resize = New daResize(Me.Width, Me.Height)

            ' The arguments are name, font size, width, height, top, left. Width comes before
            ' height and top before left, unlike the order the branch above assigns them in. Name
            ' is the lookup key, so each control rescaled above must be registered here under the
            ' same Name, and the names must not repeat.
            pr_resize.AddControlDefaults(rlSec.Name, rlSec.Font.Size, 0, 0, rlSec.Top, rlSec.Left)
            ' Each value is read at the moment of the first Resize, so the font, size and position
            ' a control has then become its reference. Anything changed on a control before that
            ' moment is scaled as if it were the original layout.
            pr_resize.AddControlDefaults(rlMemories.Name, rlMemories.Font.Size, 0, 0, rlMemories.Top, rlMemories.Left)
            pr_resize.AddControlDefaults(rlRangeTemp.Name, rlRangeTemp.Font.Size, 0, 0, rlRangeTemp.Top, rlRangeTemp.Left)
            pr_resize.AddControlDefaults(rlRangeMCL.Name, rlRangeMCL.Font.Size, 0, 0, rlRangeMCL.Top, rlRangeMCL.Left)
            ' rlSampleType is the first entry registered with its real width and height. This is
            ' what lets the GetHeight and GetWidth calls for it above return a scaled size.
            pr_resize.AddControlDefaults(rlSampleType.Name, rlSampleType.Font.Size, rlSampleType.Width, rlSampleType.Height, rlSampleType.Top, rlSampleType.Left)
            pr_resize.AddControlDefaults(rlSampleTime.Name, rlSampleTime.Font.Size, rlSampleTime.Width, rlSampleTime.Height, rlSampleTime.Top, rlSampleTime.Left)
            pr_resize.AddControlDefaults(rlSampleMemories.Name, rlSampleMemories.Font.Size, rlSampleMemories.Width, rlSampleMemories.Height, rlSampleMemories.Top, rlSampleMemories.Left)
            ' rlTemp is registered with its real size, matching the scaling branch, where rlTemp
            ' is the first control whose size is rescaled.
            pr_resize.AddControlDefaults(rlTemp.Name, rlTemp.Font.Size, rlTemp.Width, rlTemp.Height, rlTemp.Top, rlTemp.Left)
            pr_resize.AddControlDefaults(rlMCLDuration.Name, rlMCLDuration.Font.Size, rlMCLDuration.Width, rlMCLDuration.Height, rlMCLDuration.Top, rlMCLDuration.Left)
            pr_resize.AddControlDefaults(rlDuration.Name, rlDuration.Font.Size, rlDuration.Width, rlDuration.Height, rlDuration.Top, rlDuration.Left)
            ' The text boxes are listed in a different order here from the scaling branch. The
            ' pairing between the two branches relies only on matching Names, never on position in
            ' either list.
            pr_resize.AddControlDefaults(rtbSampleTime.Name, rtbSampleTime.Font.Size, rtbSampleTime.Width, rtbSampleTime.Height, rtbSampleTime.Top, rtbSampleTime.Left)
            pr_resize.AddControlDefaults(rtbSampleMemories.Name, rtbSampleMemories.Font.Size, rtbSampleMemories.Width, rtbSampleMemories.Height, rtbSampleMemories.Top, rtbSampleMemories.Left)
            pr_resize.AddControlDefaults(rtbMCLDuration.Name, rtbMCLDuration.Font.Size, rtbMCLDuration.Width, rtbMCLDuration.Height, rtbMCLDuration.Top, rtbMCLDuration.Left)
            ' rtbTemp completes the first group of 14 registrations. The remaining entries cover
            ' the labels, fields, swatches and buttons that follow.
            pr_resize.AddControlDefaults(rtbTemp.Name, rtbTemp.Font.Size, rtbTemp.Width, rtbTemp.Height, rtbTemp.Top, rtbTemp.Left)
            ' rlP5 and rlUdm, like rlSec, rlMemories, rlRangeTemp and rlRangeMCL, are stored with
            ' 0 width and height. The branch above never rescales their size, so a GetHeight or
            ' GetWidth call added for them needs their real size recorded here first.
            pr_resize.AddControlDefaults(rlP5.Name, rlP5.Font.Size, 0, 0, rlP5.Top, rlP5.Left)
            ' rlUdm is registered with zero size, like rlP5. Among the 34 controls registered in
            ' this branch, exactly six carry zero width and height, and those are the same six the
            ' scaling branch moves and refonts without resizing.
            pr_resize.AddControlDefaults(rlUdm.Name, rlUdm.Font.Size, 0, 0, rlUdm.Top, rlUdm.Left)
            ' rtbP4, rtbP3 and rtbP2 are registered in the reverse of the order in which they are
            ' rescaled above. The same reversal applies to the YRef boxes, the colour swatches and
            ' the Testo boxes.
            pr_resize.AddControlDefaults(rtbP4.Name, rtbP4.Font.Size, rtbP4.Width, rtbP4.Height, rtbP4.Top, rtbP4.Left)
            pr_resize.AddControlDefaults(rtbP3.Name, rtbP3.Font.Size, rtbP3.Width, rtbP3.Height, rtbP3.Top, rtbP3.Left)
            pr_resize.AddControlDefaults(rtbP2.Name, rtbP2.Font.Size, rtbP2.Width, rtbP2.Height, rtbP2.Top, rtbP2.Left)
            ' rtbYRef4 is recorded with its real size because the scaling branch also rescales its
            ' width and height.
            pr_resize.AddControlDefaults(rtbYRef4.Name, rtbYRef4.Font.Size, rtbYRef4.Width, rtbYRef4.Height, rtbYRef4.Top, rtbYRef4.Left)
            pr_resize.AddControlDefaults(rtbYRef3.Name, rtbYRef3.Font.Size, rtbYRef3.Width, rtbYRef3.Height, rtbYRef3.Top, rtbYRef3.Left)
            pr_resize.AddControlDefaults(rtbYRef2.Name, rtbYRef2.Font.Size, rtbYRef2.Width, rtbYRef2.Height, rtbYRef2.Top, rtbYRef2.Left)
            ' The font size recorded for each colour swatch is the one it has at the first Resize.
            ' The swatch's colours are not recorded, since nothing in the scaling branch reads
            ' them.
            pr_resize.AddControlDefaults(rbColor4.Name, rbColor4.Font.Size, rbColor4.Width, rbColor4.Height, rbColor4.Top, rbColor4.Left)
            pr_resize.AddControlDefaults(rbColor3.Name, rbColor3.Font.Size, rbColor3.Width, rbColor3.Height, rbColor3.Top, rbColor3.Left)
            pr_resize.AddControlDefaults(rbColor2.Name, rbColor2.Font.Size, rbColor2.Width, rbColor2.Height, rbColor2.Top, rbColor2.Left)
            pr_resize.AddControlDefaults(rbColor1.Name, rbColor1.Font.Size, rbColor1.Width, rbColor1.Height, rbColor1.Top, rbColor1.Left)
            ' rtbTesto4 begins the last group of four text boxes. Each of them receives all five
            ' values, matching the full treatment above.
            pr_resize.AddControlDefaults(rtbTesto4.Name, rtbTesto4.Font.Size, rtbTesto4.Width, rtbTesto4.Height, rtbTesto4.Top, rtbTesto4.Left)
            pr_resize.AddControlDefaults(rtbTesto3.Name, rtbTesto3.Font.Size, rtbTesto3.Width, rtbTesto3.Height, rtbTesto3.Top, rtbTesto3.Left)
            pr_resize.AddControlDefaults(rtbTesto2.Name, rtbTesto2.Font.Size, rtbTesto2.Width, rtbTesto2.Height, rtbTesto2.Top, rtbTesto2.Left)
            pr_resize.AddControlDefaults(rtbTesto1.Name, rtbTesto1.Font.Size, rtbTesto1.Width, rtbTesto1.Height, rtbTesto1.Top, rtbTesto1.Left)
            ' rlMessage is the last control registered with a font. Its real size is recorded so
            ' that the message area can grow and shrink with the panel.
            pr_resize.AddControlDefaults(rlMessage.Name, rlMessage.Font.Size, rlMessage.Width, rlMessage.Height, rlMessage.Top, rlMessage.Left)
            ' Font size 0 matches the picture buttons having no font applied in the scaling
            ' branch.
            pr_resize.AddControlDefaults(pbCancel.Name, 0, pbCancel.Width, pbCancel.Height, pbCancel.Top, pbCancel.Left)
            ' pbAccept is recorded with its real size and font size 0, in line with pbCancel.
            pr_resize.AddControlDefaults(pbAccept.Name, 0, pbAccept.Width, pbAccept.Height, pbAccept.Top, pbAccept.Left)
            ' pbSampleType is the only control registered with zero font, width and height
            ' together. This means only its Top and Left can be scaled, which is exactly what the
            ' scaling branch does for it.
            pr_resize.AddControlDefaults(pbSampleType.Name, 0, 0, 0, pbSampleType.Top, pbSampleType.Left)

            ' Set only after every control is registered, so the scaling branch never asks for a
            ' name that has no recorded defaults.
            pr_resizeSet = True
        End If

    End Sub

End Class
End Namespace
