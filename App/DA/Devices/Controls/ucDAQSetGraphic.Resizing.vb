Imports TeltaVan.Enumerators
Imports TeltaVan.Utilities
Imports Telerik.WinControls

Namespace DA.Devices.Controls
Partial Public Class ucDAQSetGraphic
    Inherits System.Windows.Forms.UserControl


#Region "Eventi"

    '--------------------------------------------------------------------
    ' RESIZE del controll
    '--------------------------------------------------------------------
    Private Sub ucDAQSetGraphic_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize

        ' The first Resize only records a baseline (panel size plus each control's font, size and
        ' position) and moves nothing. Every later Resize reassigns the listed controls from
        ' pr_resize, so whatever layout exists at that first Resize is the reference for the life
        ' of the control. A control added to this branch must also be registered in the Else
        ' branch, under the same Name and with the same dimensions.
        If pr_resizeSet Then
            ' rlP5, rlUdm, rlRangeTemp, rlRangeMCL, rlSec and rlMemories get only Top, Left and
            ' Font here. They are registered with zero width and height, so their size is never
            ' adjusted. If Height/Width lines are added for them, their registration must carry
            ' real sizes too.
            rlP5.Top = pr_resize.GetTop(rlP5.Name, Me.Height, rlP5.Top)
            rlP5.Left = pr_resize.GetLeft(rlP5.Name, Me.Width, rlP5.Left)
            ' Only the size changes; the family and style are taken from the current font. CSng is
            ' needed because the Font constructor takes a Single size. Lookups use the control's
            ' Name both here and at registration, so a designer rename stays consistent in both
            ' branches.
            pr_resize.SetFontSize(rlP5, CSng(pr_resize.GetFontSize(rlP5.Name, Me.Width, Me.Height, rlP5.Font.SizeInPoints)))
            rlUdm.Top = pr_resize.GetTop(rlUdm.Name, Me.Height, rlUdm.Top)
            rlUdm.Left = pr_resize.GetLeft(rlUdm.Name, Me.Width, rlUdm.Left)
            ' Every SetFontSize call in this branch pairs a control with a GetFontSize for that
            ' same control's Name, so each new font size comes from that control's own recorded
            ' font and never from a neighbour's.
            pr_resize.SetFontSize(rlUdm, CSng(pr_resize.GetFontSize(rlUdm.Name, Me.Width, Me.Height, rlUdm.Font.SizeInPoints)))
            ' rlAvviso, unlike the labels above it, is registered with its real width and height.
            ' That is why its Height and Width are also reassigned.
            rlAvviso.Top = pr_resize.GetTop(rlAvviso.Name, Me.Height, rlAvviso.Top)
            rlAvviso.Left = pr_resize.GetLeft(rlAvviso.Name, Me.Width, rlAvviso.Left)
            ' The font is set before Height and Width, so the two size lines that follow decide
            ' rlAvviso's final bounds even if the control would have resized itself for the new
            ' font. Every full-set control further down uses the same order.
            pr_resize.SetFontSize(rlAvviso, CSng(pr_resize.GetFontSize(rlAvviso.Name, Me.Width, Me.Height, rlAvviso.Font.SizeInPoints)))
            ' Vertical values (Top, Height) are always computed from Me.Height and horizontal ones
            ' (Left, Width) from Me.Width. Font size takes both.
            rlAvviso.Height = pr_resize.GetHeight(rlAvviso.Name, Me.Height, rlAvviso.Height)
            rlAvviso.Width = pr_resize.GetWidth(rlAvviso.Name, Me.Width, rlAvviso.Width)
            rlRangeTemp.Top = pr_resize.GetTop(rlRangeTemp.Name, Me.Height, rlRangeTemp.Top)
            rlRangeTemp.Left = pr_resize.GetLeft(rlRangeTemp.Name, Me.Width, rlRangeTemp.Left)
            pr_resize.SetFontSize(rlRangeTemp, CSng(pr_resize.GetFontSize(rlRangeTemp.Name, Me.Width, Me.Height, rlRangeTemp.Font.SizeInPoints)))
            rlRangeMCL.Top = pr_resize.GetTop(rlRangeMCL.Name, Me.Height, rlRangeMCL.Top)
            rlRangeMCL.Left = pr_resize.GetLeft(rlRangeMCL.Name, Me.Width, rlRangeMCL.Left)
            pr_resize.SetFontSize(rlRangeMCL, CSng(pr_resize.GetFontSize(rlRangeMCL.Name, Me.Width, Me.Height, rlRangeMCL.Font.SizeInPoints)))
            ' rlSec is the first entry written in the Else branch, but here it is reached after
            ' the range labels. Each line reads only its own control and the panel size, so no
            ' step depends on one that ran before it.
            rlSec.Top = pr_resize.GetTop(rlSec.Name, Me.Height, rlSec.Top)
            rlSec.Left = pr_resize.GetLeft(rlSec.Name, Me.Width, rlSec.Left)
            pr_resize.SetFontSize(rlSec, CSng(pr_resize.GetFontSize(rlSec.Name, Me.Width, Me.Height, rlSec.Font.SizeInPoints)))
            rlMemories.Top = pr_resize.GetTop(rlMemories.Name, Me.Height, rlMemories.Top)
            rlMemories.Left = pr_resize.GetLeft(rlMemories.Name, Me.Width, rlMemories.Left)
            pr_resize.SetFontSize(rlMemories, CSng(pr_resize.GetFontSize(rlMemories.Name, Me.Width, Me.Height, rlMemories.Font.SizeInPoints)))
            ' From rlTemp on, every label and text box gets the full set: position, font, height
            ' and width. Each of these is registered with non-zero width and height.
            rlTemp.Top = pr_resize.GetTop(rlTemp.Name, Me.Height, rlTemp.Top)
            rlTemp.Left = pr_resize.GetLeft(rlTemp.Name, Me.Width, rlTemp.Left)
            pr_resize.SetFontSize(rlTemp, CSng(pr_resize.GetFontSize(rlTemp.Name, Me.Width, Me.Height, rlTemp.Font.SizeInPoints)))
            rlTemp.Height = pr_resize.GetHeight(rlTemp.Name, Me.Height, rlTemp.Height)
            rlTemp.Width = pr_resize.GetWidth(rlTemp.Name, Me.Width, rlTemp.Width)
            rlMCLDuration.Top = pr_resize.GetTop(rlMCLDuration.Name, Me.Height, rlMCLDuration.Top)
            rlMCLDuration.Left = pr_resize.GetLeft(rlMCLDuration.Name, Me.Width, rlMCLDuration.Left)
            pr_resize.SetFontSize(rlMCLDuration, CSng(pr_resize.GetFontSize(rlMCLDuration.Name, Me.Width, Me.Height, rlMCLDuration.Font.SizeInPoints)))
            rlMCLDuration.Height = pr_resize.GetHeight(rlMCLDuration.Name, Me.Height, rlMCLDuration.Height)
            rlMCLDuration.Width = pr_resize.GetWidth(rlMCLDuration.Name, Me.Width, rlMCLDuration.Width)
            ' rlSampleType's registration is the one label entry that narrows Left with CShort,
            ' while its Top goes in unconverted. The values read back here are plain Integer
            ' properties either way.
            rlSampleType.Top = pr_resize.GetTop(rlSampleType.Name, Me.Height, rlSampleType.Top)
            rlSampleType.Left = pr_resize.GetLeft(rlSampleType.Name, Me.Width, rlSampleType.Left)
            pr_resize.SetFontSize(rlSampleType, CSng(pr_resize.GetFontSize(rlSampleType.Name, Me.Width, Me.Height, rlSampleType.Font.SizeInPoints)))
            rlSampleType.Height = pr_resize.GetHeight(rlSampleType.Name, Me.Height, rlSampleType.Height)
            rlSampleType.Width = pr_resize.GetWidth(rlSampleType.Name, Me.Width, rlSampleType.Width)
            rlSampleTime.Top = pr_resize.GetTop(rlSampleTime.Name, Me.Height, rlSampleTime.Top)
            rlSampleTime.Left = pr_resize.GetLeft(rlSampleTime.Name, Me.Width, rlSampleTime.Left)
            pr_resize.SetFontSize(rlSampleTime, CSng(pr_resize.GetFontSize(rlSampleTime.Name, Me.Width, Me.Height, rlSampleTime.Font.SizeInPoints)))
            rlSampleTime.Height = pr_resize.GetHeight(rlSampleTime.Name, Me.Height, rlSampleTime.Height)
            rlSampleTime.Width = pr_resize.GetWidth(rlSampleTime.Name, Me.Width, rlSampleTime.Width)
            rlSampleMemories.Top = pr_resize.GetTop(rlSampleMemories.Name, Me.Height, rlSampleMemories.Top)
            rlSampleMemories.Left = pr_resize.GetLeft(rlSampleMemories.Name, Me.Width, rlSampleMemories.Left)
            pr_resize.SetFontSize(rlSampleMemories, CSng(pr_resize.GetFontSize(rlSampleMemories.Name, Me.Width, Me.Height, rlSampleMemories.Font.SizeInPoints)))
            rlSampleMemories.Height = pr_resize.GetHeight(rlSampleMemories.Name, Me.Height, rlSampleMemories.Height)
            rlSampleMemories.Width = pr_resize.GetWidth(rlSampleMemories.Name, Me.Width, rlSampleMemories.Width)
            ' rlDuration receives the analysis duration text from prs_refreshDuration. Its size
            ' here comes from the registered baseline and the panel size, not from the length of
            ' that text.
            rlDuration.Top = pr_resize.GetTop(rlDuration.Name, Me.Height, rlDuration.Top)
            rlDuration.Left = pr_resize.GetLeft(rlDuration.Name, Me.Width, rlDuration.Left)
            pr_resize.SetFontSize(rlDuration, CSng(pr_resize.GetFontSize(rlDuration.Name, Me.Width, Me.Height, rlDuration.Font.SizeInPoints)))
            rlDuration.Height = pr_resize.GetHeight(rlDuration.Name, Me.Height, rlDuration.Height)
            rlDuration.Width = pr_resize.GetWidth(rlDuration.Name, Me.Width, rlDuration.Width)
            ' Only layout and font are touched. The Text that pbAccept_Click reads and
            ' range-checks stays as typed, so resizing the panel in the middle of editing loses no
            ' input.
            rtbTemp.Top = pr_resize.GetTop(rtbTemp.Name, Me.Height, rtbTemp.Top)
            rtbTemp.Left = pr_resize.GetLeft(rtbTemp.Name, Me.Width, rtbTemp.Left)
            pr_resize.SetFontSize(rtbTemp, CSng(pr_resize.GetFontSize(rtbTemp.Name, Me.Width, Me.Height, rtbTemp.Font.SizeInPoints)))
            rtbTemp.Height = pr_resize.GetHeight(rtbTemp.Name, Me.Height, rtbTemp.Height)
            rtbTemp.Width = pr_resize.GetWidth(rtbTemp.Name, Me.Width, rtbTemp.Width)
            ' Nothing in this handler reads Visible, so rtbMCLDuration is laid out even while
            ' hidden. When it is shown and prs_refreshDuration or pbAccept_Click start using it,
            ' it already sits where the last resize put it.
            rtbMCLDuration.Top = pr_resize.GetTop(rtbMCLDuration.Name, Me.Height, rtbMCLDuration.Top)
            rtbMCLDuration.Left = pr_resize.GetLeft(rtbMCLDuration.Name, Me.Width, rtbMCLDuration.Left)
            pr_resize.SetFontSize(rtbMCLDuration, CSng(pr_resize.GetFontSize(rtbMCLDuration.Name, Me.Width, Me.Height, rtbMCLDuration.Font.SizeInPoints)))
            rtbMCLDuration.Height = pr_resize.GetHeight(rtbMCLDuration.Name, Me.Height, rtbMCLDuration.Height)
            rtbMCLDuration.Width = pr_resize.GetWidth(rtbMCLDuration.Name, Me.Width, rtbMCLDuration.Width)
            ' Changing the font leaves Text unchanged. A resize therefore does not raise
            ' rtbSampleTime_TextChanged, prs_refreshDuration does not run, and the value already
            ' in rtbXMax is kept.
            rtbSampleTime.Top = pr_resize.GetTop(rtbSampleTime.Name, Me.Height, rtbSampleTime.Top)
            rtbSampleTime.Left = pr_resize.GetLeft(rtbSampleTime.Name, Me.Width, rtbSampleTime.Left)
            pr_resize.SetFontSize(rtbSampleTime, CSng(pr_resize.GetFontSize(rtbSampleTime.Name, Me.Width, Me.Height, rtbSampleTime.Font.SizeInPoints)))
            rtbSampleTime.Height = pr_resize.GetHeight(rtbSampleTime.Name, Me.Height, rtbSampleTime.Height)
            rtbSampleTime.Width = pr_resize.GetWidth(rtbSampleTime.Name, Me.Width, rtbSampleTime.Width)
            rtbSampleMemories.Top = pr_resize.GetTop(rtbSampleMemories.Name, Me.Height, rtbSampleMemories.Top)
            rtbSampleMemories.Left = pr_resize.GetLeft(rtbSampleMemories.Name, Me.Width, rtbSampleMemories.Left)
            pr_resize.SetFontSize(rtbSampleMemories, CSng(pr_resize.GetFontSize(rtbSampleMemories.Name, Me.Width, Me.Height, rtbSampleMemories.Font.SizeInPoints)))
            rtbSampleMemories.Height = pr_resize.GetHeight(rtbSampleMemories.Name, Me.Height, rtbSampleMemories.Height)
            rtbSampleMemories.Width = pr_resize.GetWidth(rtbSampleMemories.Name, Me.Width, rtbSampleMemories.Width)
            ' rtbP1 to rtbP5 are laid out in every display mode, although pbAccept_Click requires
            ' P1 and P5 only in REL and REP modes and treats P2 to P4 as optional.
            rtbP1.Top = pr_resize.GetTop(rtbP1.Name, Me.Height, rtbP1.Top)
            rtbP1.Left = pr_resize.GetLeft(rtbP1.Name, Me.Width, rtbP1.Left)
            pr_resize.SetFontSize(rtbP1, CSng(pr_resize.GetFontSize(rtbP1.Name, Me.Width, Me.Height, rtbP1.Font.SizeInPoints)))
            rtbP1.Height = pr_resize.GetHeight(rtbP1.Name, Me.Height, rtbP1.Height)
            rtbP1.Width = pr_resize.GetWidth(rtbP1.Name, Me.Width, rtbP1.Width)
            ' In pbAccept_Click, rtbP2 to rtbP4 reuse the label and colour variables of levels 2
            ' to 4. That sharing exists only in the validation code: each box still has its own
            ' registration and its own five layout lines here.
            rtbP2.Top = pr_resize.GetTop(rtbP2.Name, Me.Height, rtbP2.Top)
            rtbP2.Left = pr_resize.GetLeft(rtbP2.Name, Me.Width, rtbP2.Left)
            pr_resize.SetFontSize(rtbP2, CSng(pr_resize.GetFontSize(rtbP2.Name, Me.Width, Me.Height, rtbP2.Font.SizeInPoints)))
            rtbP2.Height = pr_resize.GetHeight(rtbP2.Name, Me.Height, rtbP2.Height)
            rtbP2.Width = pr_resize.GetWidth(rtbP2.Name, Me.Width, rtbP2.Width)
            rtbP3.Top = pr_resize.GetTop(rtbP3.Name, Me.Height, rtbP3.Top)
            rtbP3.Left = pr_resize.GetLeft(rtbP3.Name, Me.Width, rtbP3.Left)
            pr_resize.SetFontSize(rtbP3, CSng(pr_resize.GetFontSize(rtbP3.Name, Me.Width, Me.Height, rtbP3.Font.SizeInPoints)))
            rtbP3.Height = pr_resize.GetHeight(rtbP3.Name, Me.Height, rtbP3.Height)
            rtbP3.Width = pr_resize.GetWidth(rtbP3.Name, Me.Width, rtbP3.Width)
            rtbP4.Top = pr_resize.GetTop(rtbP4.Name, Me.Height, rtbP4.Top)
            rtbP4.Left = pr_resize.GetLeft(rtbP4.Name, Me.Width, rtbP4.Left)
            pr_resize.SetFontSize(rtbP4, CSng(pr_resize.GetFontSize(rtbP4.Name, Me.Width, Me.Height, rtbP4.Font.SizeInPoints)))
            rtbP4.Height = pr_resize.GetHeight(rtbP4.Name, Me.Height, rtbP4.Height)
            rtbP4.Width = pr_resize.GetWidth(rtbP4.Name, Me.Width, rtbP4.Width)
            rtbP5.Top = pr_resize.GetTop(rtbP5.Name, Me.Height, rtbP5.Top)
            rtbP5.Left = pr_resize.GetLeft(rtbP5.Name, Me.Width, rtbP5.Left)
            pr_resize.SetFontSize(rtbP5, CSng(pr_resize.GetFontSize(rtbP5.Name, Me.Width, Me.Height, rtbP5.Font.SizeInPoints)))
            rtbP5.Height = pr_resize.GetHeight(rtbP5.Name, Me.Height, rtbP5.Height)
            rtbP5.Width = pr_resize.GetWidth(rtbP5.Name, Me.Width, rtbP5.Width)
            ' rtbYRef1 and rtbYRef5 hold the two required levels that pbAccept_Click checks before
            ' the optional ones. Layout gives all five level boxes the same treatment whatever
            ' they contain.
            rtbYRef1.Top = pr_resize.GetTop(rtbYRef1.Name, Me.Height, rtbYRef1.Top)
            rtbYRef1.Left = pr_resize.GetLeft(rtbYRef1.Name, Me.Width, rtbYRef1.Left)
            pr_resize.SetFontSize(rtbYRef1, CSng(pr_resize.GetFontSize(rtbYRef1.Name, Me.Width, Me.Height, rtbYRef1.Font.SizeInPoints)))
            rtbYRef1.Height = pr_resize.GetHeight(rtbYRef1.Name, Me.Height, rtbYRef1.Height)
            rtbYRef1.Width = pr_resize.GetWidth(rtbYRef1.Name, Me.Width, rtbYRef1.Width)
            rtbYRef2.Top = pr_resize.GetTop(rtbYRef2.Name, Me.Height, rtbYRef2.Top)
            rtbYRef2.Left = pr_resize.GetLeft(rtbYRef2.Name, Me.Width, rtbYRef2.Left)
            pr_resize.SetFontSize(rtbYRef2, CSng(pr_resize.GetFontSize(rtbYRef2.Name, Me.Width, Me.Height, rtbYRef2.Font.SizeInPoints)))
            rtbYRef2.Height = pr_resize.GetHeight(rtbYRef2.Name, Me.Height, rtbYRef2.Height)
            rtbYRef2.Width = pr_resize.GetWidth(rtbYRef2.Name, Me.Width, rtbYRef2.Width)
            rtbYRef3.Top = pr_resize.GetTop(rtbYRef3.Name, Me.Height, rtbYRef3.Top)
            rtbYRef3.Left = pr_resize.GetLeft(rtbYRef3.Name, Me.Width, rtbYRef3.Left)
            pr_resize.SetFontSize(rtbYRef3, CSng(pr_resize.GetFontSize(rtbYRef3.Name, Me.Width, Me.Height, rtbYRef3.Font.SizeInPoints)))
            rtbYRef3.Height = pr_resize.GetHeight(rtbYRef3.Name, Me.Height, rtbYRef3.Height)
            rtbYRef3.Width = pr_resize.GetWidth(rtbYRef3.Name, Me.Width, rtbYRef3.Width)
            rtbYRef4.Top = pr_resize.GetTop(rtbYRef4.Name, Me.Height, rtbYRef4.Top)
            rtbYRef4.Left = pr_resize.GetLeft(rtbYRef4.Name, Me.Width, rtbYRef4.Left)
            pr_resize.SetFontSize(rtbYRef4, CSng(pr_resize.GetFontSize(rtbYRef4.Name, Me.Width, Me.Height, rtbYRef4.Font.SizeInPoints)))
            rtbYRef4.Height = pr_resize.GetHeight(rtbYRef4.Name, Me.Height, rtbYRef4.Height)
            rtbYRef4.Width = pr_resize.GetWidth(rtbYRef4.Name, Me.Width, rtbYRef4.Width)
            rtbYRef5.Top = pr_resize.GetTop(rtbYRef5.Name, Me.Height, rtbYRef5.Top)
            rtbYRef5.Left = pr_resize.GetLeft(rtbYRef5.Name, Me.Width, rtbYRef5.Left)
            pr_resize.SetFontSize(rtbYRef5, CSng(pr_resize.GetFontSize(rtbYRef5.Name, Me.Width, Me.Height, rtbYRef5.Font.SizeInPoints)))
            rtbYRef5.Height = pr_resize.GetHeight(rtbYRef5.Name, Me.Height, rtbYRef5.Height)
            rtbYRef5.Width = pr_resize.GetWidth(rtbYRef5.Name, Me.Width, rtbYRef5.Width)
            ' The colour buttons are treated like the text boxes, font included, and are
            ' registered with their real font size.
            rbColor1.Top = pr_resize.GetTop(rbColor1.Name, Me.Height, rbColor1.Top)
            ' rbColor1 to rbColor4 supply the BackColor that pbAccept_Click sends as each level's
            ' colour. This branch reassigns their font and bounds but never BackColor, so a chosen
            ' colour survives any resize.
            rbColor1.Left = pr_resize.GetLeft(rbColor1.Name, Me.Width, rbColor1.Left)
            pr_resize.SetFontSize(rbColor1, CSng(pr_resize.GetFontSize(rbColor1.Name, Me.Width, Me.Height, rbColor1.Font.SizeInPoints)))
            rbColor1.Height = pr_resize.GetHeight(rbColor1.Name, Me.Height, rbColor1.Height)
            rbColor1.Width = pr_resize.GetWidth(rbColor1.Name, Me.Width, rbColor1.Width)
            rbColor2.Top = pr_resize.GetTop(rbColor2.Name, Me.Height, rbColor2.Top)
            rbColor2.Left = pr_resize.GetLeft(rbColor2.Name, Me.Width, rbColor2.Left)
            pr_resize.SetFontSize(rbColor2, CSng(pr_resize.GetFontSize(rbColor2.Name, Me.Width, Me.Height, rbColor2.Font.SizeInPoints)))
            rbColor2.Height = pr_resize.GetHeight(rbColor2.Name, Me.Height, rbColor2.Height)
            rbColor2.Width = pr_resize.GetWidth(rbColor2.Name, Me.Width, rbColor2.Width)
            rbColor3.Top = pr_resize.GetTop(rbColor3.Name, Me.Height, rbColor3.Top)
            rbColor3.Left = pr_resize.GetLeft(rbColor3.Name, Me.Width, rbColor3.Left)
            pr_resize.SetFontSize(rbColor3, CSng(pr_resize.GetFontSize(rbColor3.Name, Me.Width, Me.Height, rbColor3.Font.SizeInPoints)))
            rbColor3.Height = pr_resize.GetHeight(rbColor3.Name, Me.Height, rbColor3.Height)
            rbColor3.Width = pr_resize.GetWidth(rbColor3.Name, Me.Width, rbColor3.Width)
            rbColor4.Top = pr_resize.GetTop(rbColor4.Name, Me.Height, rbColor4.Top)
            rbColor4.Left = pr_resize.GetLeft(rbColor4.Name, Me.Width, rbColor4.Left)
            pr_resize.SetFontSize(rbColor4, CSng(pr_resize.GetFontSize(rbColor4.Name, Me.Width, Me.Height, rbColor4.Font.SizeInPoints)))
            rbColor4.Height = pr_resize.GetHeight(rbColor4.Name, Me.Height, rbColor4.Height)
            rbColor4.Width = pr_resize.GetWidth(rbColor4.Name, Me.Width, rbColor4.Width)
            ' rtbTesto1 to rtbTesto4 hold the level labels read in pbAccept_Click. There are four
            ' of them against five level boxes, matching the four text and four colour parameters
            ' of OnConfigureEventHandler.
            rtbTesto1.Top = pr_resize.GetTop(rtbTesto1.Name, Me.Height, rtbTesto1.Top)
            rtbTesto1.Left = pr_resize.GetLeft(rtbTesto1.Name, Me.Width, rtbTesto1.Left)
            pr_resize.SetFontSize(rtbTesto1, CSng(pr_resize.GetFontSize(rtbTesto1.Name, Me.Width, Me.Height, rtbTesto1.Font.SizeInPoints)))
            rtbTesto1.Height = pr_resize.GetHeight(rtbTesto1.Name, Me.Height, rtbTesto1.Height)
            rtbTesto1.Width = pr_resize.GetWidth(rtbTesto1.Name, Me.Width, rtbTesto1.Width)
            rtbTesto2.Top = pr_resize.GetTop(rtbTesto2.Name, Me.Height, rtbTesto2.Top)
            rtbTesto2.Left = pr_resize.GetLeft(rtbTesto2.Name, Me.Width, rtbTesto2.Left)
            pr_resize.SetFontSize(rtbTesto2, CSng(pr_resize.GetFontSize(rtbTesto2.Name, Me.Width, Me.Height, rtbTesto2.Font.SizeInPoints)))
            rtbTesto2.Height = pr_resize.GetHeight(rtbTesto2.Name, Me.Height, rtbTesto2.Height)
            rtbTesto2.Width = pr_resize.GetWidth(rtbTesto2.Name, Me.Width, rtbTesto2.Width)
            rtbTesto3.Top = pr_resize.GetTop(rtbTesto3.Name, Me.Height, rtbTesto3.Top)
            rtbTesto3.Left = pr_resize.GetLeft(rtbTesto3.Name, Me.Width, rtbTesto3.Left)
            pr_resize.SetFontSize(rtbTesto3, CSng(pr_resize.GetFontSize(rtbTesto3.Name, Me.Width, Me.Height, rtbTesto3.Font.SizeInPoints)))
            rtbTesto3.Height = pr_resize.GetHeight(rtbTesto3.Name, Me.Height, rtbTesto3.Height)
            rtbTesto3.Width = pr_resize.GetWidth(rtbTesto3.Name, Me.Width, rtbTesto3.Width)
            rtbTesto4.Top = pr_resize.GetTop(rtbTesto4.Name, Me.Height, rtbTesto4.Top)
            rtbTesto4.Left = pr_resize.GetLeft(rtbTesto4.Name, Me.Width, rtbTesto4.Left)
            pr_resize.SetFontSize(rtbTesto4, CSng(pr_resize.GetFontSize(rtbTesto4.Name, Me.Width, Me.Height, rtbTesto4.Font.SizeInPoints)))
            rtbTesto4.Height = pr_resize.GetHeight(rtbTesto4.Name, Me.Height, rtbTesto4.Height)
            rtbTesto4.Width = pr_resize.GetWidth(rtbTesto4.Name, Me.Width, rtbTesto4.Width)
            ' The text of rtbXMin and rtbXMax is changed by pbAccept_Click, which cuts it at the
            ' first separator, and by prs_refreshDuration, which writes rtbXMax. This handler
            ' never assigns it.
            rtbXMin.Top = pr_resize.GetTop(rtbXMin.Name, Me.Height, rtbXMin.Top)
            rtbXMin.Left = pr_resize.GetLeft(rtbXMin.Name, Me.Width, rtbXMin.Left)
            pr_resize.SetFontSize(rtbXMin, CSng(pr_resize.GetFontSize(rtbXMin.Name, Me.Width, Me.Height, rtbXMin.Font.SizeInPoints)))
            rtbXMin.Height = pr_resize.GetHeight(rtbXMin.Name, Me.Height, rtbXMin.Height)
            rtbXMin.Width = pr_resize.GetWidth(rtbXMin.Name, Me.Width, rtbXMin.Width)
            ' rtbXMax can hold five digits on the time axis, for example 30000. Its width still
            ' comes from the registered baseline and the panel size, not from how many digits it
            ' shows.
            rtbXMax.Top = pr_resize.GetTop(rtbXMax.Name, Me.Height, rtbXMax.Top)
            rtbXMax.Left = pr_resize.GetLeft(rtbXMax.Name, Me.Width, rtbXMax.Left)
            pr_resize.SetFontSize(rtbXMax, CSng(pr_resize.GetFontSize(rtbXMax.Name, Me.Width, Me.Height, rtbXMax.Font.SizeInPoints)))
            rtbXMax.Height = pr_resize.GetHeight(rtbXMax.Name, Me.Height, rtbXMax.Height)
            rtbXMax.Width = pr_resize.GetWidth(rtbXMax.Name, Me.Width, rtbXMax.Width)
            ' Unlike the range labels near the top of this branch, rlXMin and rlXMax are full-set
            ' labels, so their bounds follow the panel as well as their fonts.
            rlXMin.Top = pr_resize.GetTop(rlXMin.Name, Me.Height, rlXMin.Top)
            rlXMin.Left = pr_resize.GetLeft(rlXMin.Name, Me.Width, rlXMin.Left)
            pr_resize.SetFontSize(rlXMin, CSng(pr_resize.GetFontSize(rlXMin.Name, Me.Width, Me.Height, rlXMin.Font.SizeInPoints)))
            rlXMin.Height = pr_resize.GetHeight(rlXMin.Name, Me.Height, rlXMin.Height)
            rlXMin.Width = pr_resize.GetWidth(rlXMin.Name, Me.Width, rlXMin.Width)
            rlXMax.Top = pr_resize.GetTop(rlXMax.Name, Me.Height, rlXMax.Top)
            rlXMax.Left = pr_resize.GetLeft(rlXMax.Name, Me.Width, rlXMax.Left)
            pr_resize.SetFontSize(rlXMax, CSng(pr_resize.GetFontSize(rlXMax.Name, Me.Width, Me.Height, rlXMax.Font.SizeInPoints)))
            rlXMax.Height = pr_resize.GetHeight(rlXMax.Name, Me.Height, rlXMax.Height)
            rlXMax.Width = pr_resize.GetWidth(rlXMax.Name, Me.Width, rlXMax.Width)
            ' rlMessage shows the messages pbAccept_Click sets before beeping. Its Text is kept
            ' through a resize, so a validation message stays on screen after the panel changes
            ' size.
            rlMessage.Top = pr_resize.GetTop(rlMessage.Name, Me.Height, rlMessage.Top)
            rlMessage.Left = pr_resize.GetLeft(rlMessage.Name, Me.Width, rlMessage.Left)
            pr_resize.SetFontSize(rlMessage, CSng(pr_resize.GetFontSize(rlMessage.Name, Me.Width, Me.Height, rlMessage.Font.SizeInPoints)))
            rlMessage.Height = pr_resize.GetHeight(rlMessage.Name, Me.Height, rlMessage.Height)
            rlMessage.Width = pr_resize.GetWidth(rlMessage.Name, Me.Width, rlMessage.Width)
            ' pbCancel and pbAccept get no font line. They are registered with font size 0, and
            ' only their position and size are reassigned.
            pbCancel.Top = pr_resize.GetTop(pbCancel.Name, Me.Height, pbCancel.Top)
            ' Position and size are reassigned but BackColor is not. A picture button that
            ' MouseEnter turned Silver stays Silver after a resize until MouseLeave or MouseDown
            ' changes it.
            pbCancel.Left = pr_resize.GetLeft(pbCancel.Name, Me.Width, pbCancel.Left)
            pbCancel.Height = pr_resize.GetHeight(pbCancel.Name, Me.Height, pbCancel.Height)
            pbCancel.Width = pr_resize.GetWidth(pbCancel.Name, Me.Width, pbCancel.Width)
            ' Repositioning pbAccept here does not raise its Click event, so a resize never starts
            ' the validation in pbAccept_Click.
            pbAccept.Top = pr_resize.GetTop(pbAccept.Name, Me.Height, pbAccept.Top)
            pbAccept.Left = pr_resize.GetLeft(pbAccept.Name, Me.Width, pbAccept.Left)
            pbAccept.Height = pr_resize.GetHeight(pbAccept.Name, Me.Height, pbAccept.Height)
            pbAccept.Width = pr_resize.GetWidth(pbAccept.Name, Me.Width, pbAccept.Width)
            ' pbSampleType is only moved, never resized. It is registered with font 0 and zero
            ' width and height, so Height/Width lines here would need a matching registration
            ' change.
            pbSampleType.Top = pr_resize.GetTop(pbSampleType.Name, Me.Height, pbSampleType.Top)
            ' This handler never touches a control it does not name, so any other control on the
            ' panel keeps whatever layout the designer and its Anchor or Dock settings give it.
            pbSampleType.Left = pr_resize.GetLeft(pbSampleType.Name, Me.Width, pbSampleType.Left)
        Else
            ' The baseline size goes through CShort, which throws OverflowException outside
            ' -32768..32767. For example, a width of 32767 converts but 32768 throws. pr_resize is
            ' only ever created here, so the baseline is the panel size at this first Resize.
            pr_resize = New daResize(CShort(Me.Width), CShort(Me.Height))
            ' Registration order does not follow the order of the adjusting branch above. Each
            ' entry is keyed by the control's Name, which both branches read from the same
            ' property.
            pr_resize.AddControlDefaults(rlSec.Name, rlSec.Font.Size, 0, 0, rlSec.Top, rlSec.Left)
            ' Font.Size is recorded here, whereas the adjusting branch passes Font.SizeInPoints as
            ' the current size. The two agree only for a font whose Unit is Point: a 12-pixel font
            ' at 96 DPI has Size 12 but SizeInPoints 9, from 12 × 72 / 96.
            pr_resize.AddControlDefaults(rlMemories.Name, rlMemories.Font.Size, 0, 0, rlMemories.Top, rlMemories.Left)
            pr_resize.AddControlDefaults(rlRangeTemp.Name, rlRangeTemp.Font.Size, 0, 0, rlRangeTemp.Top, rlRangeTemp.Left)
            pr_resize.AddControlDefaults(rlRangeMCL.Name, rlRangeMCL.Font.Size, 0, 0, rlRangeMCL.Top, rlRangeMCL.Left)
            ' Widths and heights are narrowed with CShort and are subject to the same
            ' -32768..32767 range as the panel size. A control wider or taller than 32767 would
            ' make this branch throw before pr_resizeSet is set.
            pr_resize.AddControlDefaults(rlSampleType.Name, rlSampleType.Font.Size, CShort(rlSampleType.Width), CShort(rlSampleType.Height), rlSampleType.Top, CShort(rlSampleType.Left))
            ' Unlike rlSampleType just above, whose Left is narrowed with CShort, this entry and
            ' those after it pass Top and Left unconverted. Only the three picture-box entries at
            ' the end narrow Top and Left.
            pr_resize.AddControlDefaults(rlSampleTime.Name, rlSampleTime.Font.Size, CShort(rlSampleTime.Width), CShort(rlSampleTime.Height), rlSampleTime.Top, rlSampleTime.Left)
            pr_resize.AddControlDefaults(rlSampleMemories.Name, rlSampleMemories.Font.Size, CShort(rlSampleMemories.Width), CShort(rlSampleMemories.Height), rlSampleMemories.Top, rlSampleMemories.Left)
            pr_resize.AddControlDefaults(rlTemp.Name, rlTemp.Font.Size, CShort(rlTemp.Width), CShort(rlTemp.Height), rlTemp.Top, rlTemp.Left)
            pr_resize.AddControlDefaults(rlMCLDuration.Name, rlMCLDuration.Font.Size, CShort(rlMCLDuration.Width), CShort(rlMCLDuration.Height), rlMCLDuration.Top, rlMCLDuration.Left)
            pr_resize.AddControlDefaults(rlDuration.Name, rlDuration.Font.Size, CShort(rlDuration.Width), CShort(rlDuration.Height), rlDuration.Top, rlDuration.Left)
            pr_resize.AddControlDefaults(rtbSampleTime.Name, rtbSampleTime.Font.Size, CShort(rtbSampleTime.Width), CShort(rtbSampleTime.Height), rtbSampleTime.Top, rtbSampleTime.Left)
            pr_resize.AddControlDefaults(rtbSampleMemories.Name, rtbSampleMemories.Font.Size, CShort(rtbSampleMemories.Width), CShort(rtbSampleMemories.Height), rtbSampleMemories.Top, rtbSampleMemories.Left)
            ' Visible is not read here either. rtbMCLDuration and the sampling boxes are
            ' registered even when the current display hides them, so each has a baseline ready
            ' for the moment it is shown.
            pr_resize.AddControlDefaults(rtbMCLDuration.Name, rtbMCLDuration.Font.Size, CShort(rtbMCLDuration.Width), CShort(rtbMCLDuration.Height), rtbMCLDuration.Top, rtbMCLDuration.Left)
            pr_resize.AddControlDefaults(rtbTemp.Name, rtbTemp.Font.Size, CShort(rtbTemp.Width), CShort(rtbTemp.Height), rtbTemp.Top, rtbTemp.Left)
            ' Zero width and height here match the adjusting branch, which sets only Top, Left and
            ' Font for rlP5 and rlUdm.
            pr_resize.AddControlDefaults(rlP5.Name, rlP5.Font.Size, 0, 0, rlP5.Top, rlP5.Left)
            ' rlP5 and rlUdm are the last zero-size label entries. Every label recorded after them
            ' passes its real width and height through CShort.
            pr_resize.AddControlDefaults(rlUdm.Name, rlUdm.Font.Size, 0, 0, rlUdm.Top, rlUdm.Left)
            ' rlAvviso is the one rl-prefixed control among the position-and-font labels
            ' registered with real size. This matches the Height/Width lines it gets above.
            pr_resize.AddControlDefaults(rlAvviso.Name, rlAvviso.Font.Size, CShort(rlAvviso.Width), CShort(rlAvviso.Height), rlAvviso.Top, rlAvviso.Left)
            pr_resize.AddControlDefaults(rlXMin.Name, rlXMin.Font.Size, CShort(rlXMin.Width), CShort(rlXMin.Height), rlXMin.Top, rlXMin.Left)
            pr_resize.AddControlDefaults(rlXMax.Name, rlXMax.Font.Size, CShort(rlXMax.Width), CShort(rlXMax.Height), rlXMax.Top, rlXMax.Left)
            ' The P boxes are recorded from 5 down to 1, and so are the level boxes, colour
            ' buttons and label boxes that follow. The adjusting branch walks each of these groups
            ' upward.
            pr_resize.AddControlDefaults(rtbP5.Name, rtbP5.Font.Size, CShort(rtbP5.Width), CShort(rtbP5.Height), rtbP5.Top, rtbP5.Left)
            pr_resize.AddControlDefaults(rtbP4.Name, rtbP4.Font.Size, CShort(rtbP4.Width), CShort(rtbP4.Height), rtbP4.Top, rtbP4.Left)
            pr_resize.AddControlDefaults(rtbP3.Name, rtbP3.Font.Size, CShort(rtbP3.Width), CShort(rtbP3.Height), rtbP3.Top, rtbP3.Left)
            pr_resize.AddControlDefaults(rtbP2.Name, rtbP2.Font.Size, CShort(rtbP2.Width), CShort(rtbP2.Height), rtbP2.Top, rtbP2.Left)
            pr_resize.AddControlDefaults(rtbP1.Name, rtbP1.Font.Size, CShort(rtbP1.Width), CShort(rtbP1.Height), rtbP1.Top, rtbP1.Left)
            pr_resize.AddControlDefaults(rtbYRef5.Name, rtbYRef5.Font.Size, CShort(rtbYRef5.Width), CShort(rtbYRef5.Height), rtbYRef5.Top, rtbYRef5.Left)
            pr_resize.AddControlDefaults(rtbYRef4.Name, rtbYRef4.Font.Size, CShort(rtbYRef4.Width), CShort(rtbYRef4.Height), rtbYRef4.Top, rtbYRef4.Left)
            pr_resize.AddControlDefaults(rtbYRef3.Name, rtbYRef3.Font.Size, CShort(rtbYRef3.Width), CShort(rtbYRef3.Height), rtbYRef3.Top, rtbYRef3.Left)
            pr_resize.AddControlDefaults(rtbYRef2.Name, rtbYRef2.Font.Size, CShort(rtbYRef2.Width), CShort(rtbYRef2.Height), rtbYRef2.Top, rtbYRef2.Left)
            pr_resize.AddControlDefaults(rtbYRef1.Name, rtbYRef1.Font.Size, CShort(rtbYRef1.Width), CShort(rtbYRef1.Height), rtbYRef1.Top, rtbYRef1.Left)
            pr_resize.AddControlDefaults(rbColor4.Name, rbColor4.Font.Size, CShort(rbColor4.Width), CShort(rbColor4.Height), rbColor4.Top, rbColor4.Left)
            pr_resize.AddControlDefaults(rbColor3.Name, rbColor3.Font.Size, CShort(rbColor3.Width), CShort(rbColor3.Height), rbColor3.Top, rbColor3.Left)
            pr_resize.AddControlDefaults(rbColor2.Name, rbColor2.Font.Size, CShort(rbColor2.Width), CShort(rbColor2.Height), rbColor2.Top, rbColor2.Left)
            pr_resize.AddControlDefaults(rbColor1.Name, rbColor1.Font.Size, CShort(rbColor1.Width), CShort(rbColor1.Height), rbColor1.Top, rbColor1.Left)
            pr_resize.AddControlDefaults(rtbTesto4.Name, rtbTesto4.Font.Size, CShort(rtbTesto4.Width), CShort(rtbTesto4.Height), rtbTesto4.Top, rtbTesto4.Left)
            pr_resize.AddControlDefaults(rtbTesto3.Name, rtbTesto3.Font.Size, CShort(rtbTesto3.Width), CShort(rtbTesto3.Height), rtbTesto3.Top, rtbTesto3.Left)
            pr_resize.AddControlDefaults(rtbTesto2.Name, rtbTesto2.Font.Size, CShort(rtbTesto2.Width), CShort(rtbTesto2.Height), rtbTesto2.Top, rtbTesto2.Left)
            pr_resize.AddControlDefaults(rtbTesto1.Name, rtbTesto1.Font.Size, CShort(rtbTesto1.Width), CShort(rtbTesto1.Height), rtbTesto1.Top, rtbTesto1.Left)
            ' rtbXMax's baseline covers place, size and font only. The value prs_refreshDuration
            ' writes into it plays no part in registration or in any later resize.
            pr_resize.AddControlDefaults(rtbXMax.Name, rtbXMax.Font.Size, CShort(rtbXMax.Width), CShort(rtbXMax.Height), rtbXMax.Top, rtbXMax.Left)
            pr_resize.AddControlDefaults(rtbXMin.Name, rtbXMin.Font.Size, CShort(rtbXMin.Width), CShort(rtbXMin.Height), rtbXMin.Top, rtbXMin.Left)
            pr_resize.AddControlDefaults(rlMessage.Name, rlMessage.Font.Size, CShort(rlMessage.Width), CShort(rlMessage.Height), rlMessage.Top, rlMessage.Left)
            ' Font size 0 for the picture buttons matches the adjusting branch, which never
            ' assigns them a Font.
            pr_resize.AddControlDefaults(pbCancel.Name, 0, CShort(pbCancel.Width), CShort(pbCancel.Height), CShort(pbCancel.Top), CShort(pbCancel.Left))
            ' As with pbCancel, Top and Left are narrowed too. A pbAccept placed at a Top of 40000
            ' would throw OverflowException here, before the flag below is set.
            pr_resize.AddControlDefaults(pbAccept.Name, 0, CShort(pbAccept.Width), CShort(pbAccept.Height), CShort(pbAccept.Top), CShort(pbAccept.Left))
            ' pbSampleType has zeros for font, width and height, and only its Top and Left are
            ' recorded. Above, it is only repositioned.
            pr_resize.AddControlDefaults(pbSampleType.Name, 0, 0, 0, CShort(pbSampleType.Top), CShort(pbSampleType.Left))

            ' The flag is set only after every registration has succeeded. If any
            ' AddControlDefaults or CShort call throws, pr_resizeSet stays False. The next Resize
            ' then builds a new daResize and records the baseline again from the current layout
            ' instead of using a half-filled one.
            pr_resizeSet = True
        End If

    End Sub

#End Region

End Class
End Namespace
