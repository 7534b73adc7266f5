' Repositions, resizes and refonts the child controls of ucDAQStartAnalysis each time the user
' control is resized, using a TeltaVan.Utilities.daResize object held in pr_resize. The first
' Resize event only builds that object from the user control's size at that moment. It also
' records each child's font size, width, height, top and left under the child's Name, then sets
' pr_resizeSet. Every later Resize event asks pr_resize for new values for each child, passing the
' child's Name, the user control's current Width and/or Height, and the child's current value. The
' registration list and the update list therefore have to name the same children, since each call
' identifies a child only by its Name.
Option Explicit On
Option Infer Off
Imports System.Windows.Forms
Imports DA.Devices.Components
Imports TeltaVan.Utilities

Namespace DA.Devices.Controls
Partial Public Class ucDAQStartAnalysis
    Inherits System.Windows.Forms.UserControl

    ''' <summary>
    ''' Handler for the user control's own Resize event. Which branch runs depends only on
    ''' pr_resizeSet, so the first event records baseline values and leaves every child where the
    ''' designer placed it. Children are moved or resized only from the second Resize event on. The
    ''' baseline is whatever size the user control has when that first event arrives.
    ''' </summary>
    Private Sub ucDAQStartAnalysis_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize
        ' Within this handler, pr_resizeSet becomes True only after pr_resize has been created and
        ' filled in the branch below. Because of that order, these Get calls are not reached
        ' through this handler with an unregistered pr_resize.
        If pr_resizeSet Then
            ' Inside this With block only the dotted members belong to pr_resize; the bare Width
            ' and Height are the user control's own current size. Vertical values (Top, Height)
            ' are given Height, horizontal values (Left, Width) are given Width, and font size is
            ' given both.
            With pr_resize
                ' Each child goes through the same steps in the same order: Top, Left, font,
                ' Height, Width. Each Get call receives the child's current value as its last
                ' argument, and the result overwrites that value. The child's geometry is
                ' therefore rewritten from pr_resize on every Resize event after the first.
                rrbMCO.Top = .GetTop(rrbMCO.Name, Height, rrbMCO.Top)
                rrbMCO.Left = .GetLeft(rrbMCO.Name, Width, rrbMCO.Left)
                ' The font is changed through pr_resize.SetFontSize with the size GetFontSize
                ' returns, not by assigning a new Font here. The current size is read as
                ' SizeInPoints, while the registration branch records Font.Size. The two numbers
                ' are equal when the font's Unit is Point.
                .SetFontSize(rrbMCO, .GetFontSize(rrbMCO.Name, Width, Height, rrbMCO.Font.SizeInPoints))
                rrbMCO.Height = .GetHeight(rrbMCO.Name, Height, rrbMCO.Height)
                rrbMCO.Width = .GetWidth(rrbMCO.Name, Width, rrbMCO.Width)
                rrbMCL.Top = .GetTop(rrbMCL.Name, Height, rrbMCL.Top)
                rrbMCL.Left = .GetLeft(rrbMCL.Name, Width, rrbMCL.Left)
                .SetFontSize(rrbMCL, .GetFontSize(rrbMCL.Name, Width, Height, rrbMCL.Font.SizeInPoints))
                rrbMCL.Height = .GetHeight(rrbMCL.Name, Height, rrbMCL.Height)
                rrbMCL.Width = .GetWidth(rrbMCL.Name, Width, rrbMCL.Width)
                rrbSAT.Top = .GetTop(rrbSAT.Name, Height, rrbSAT.Top)
                rrbSAT.Left = .GetLeft(rrbSAT.Name, Width, rrbSAT.Left)
                .SetFontSize(rrbSAT, .GetFontSize(rrbSAT.Name, Width, Height, rrbSAT.Font.SizeInPoints))
                rrbSAT.Height = .GetHeight(rrbSAT.Name, Height, rrbSAT.Height)
                rrbSAT.Width = .GetWidth(rrbSAT.Name, Width, rrbSAT.Width)
                rrbFST.Top = .GetTop(rrbFST.Name, Height, rrbFST.Top)
                rrbFST.Left = .GetLeft(rrbFST.Name, Width, rrbFST.Left)
                .SetFontSize(rrbFST, .GetFontSize(rrbFST.Name, Width, Height, rrbFST.Font.SizeInPoints))
                rrbFST.Height = .GetHeight(rrbFST.Name, Height, rrbFST.Height)
                rrbFST.Width = .GetWidth(rrbFST.Name, Width, rrbFST.Width)
                rrbIST.Top = .GetTop(rrbIST.Name, Height, rrbIST.Top)
                rrbIST.Left = .GetLeft(rrbIST.Name, Width, rrbIST.Left)
                .SetFontSize(rrbIST, .GetFontSize(rrbIST.Name, Width, Height, rrbIST.Font.SizeInPoints))
                rrbIST.Height = .GetHeight(rrbIST.Name, Height, rrbIST.Height)
                rrbIST.Width = .GetWidth(rrbIST.Name, Width, rrbIST.Width)
                rrbDIT.Top = .GetTop(rrbDIT.Name, Height, rrbDIT.Top)
                rrbDIT.Left = .GetLeft(rrbDIT.Name, Width, rrbDIT.Left)
                .SetFontSize(rrbDIT, .GetFontSize(rrbDIT.Name, Width, Height, rrbDIT.Font.SizeInPoints))
                rrbDIT.Height = .GetHeight(rrbDIT.Name, Height, rrbDIT.Height)
                rrbDIT.Width = .GetWidth(rrbDIT.Name, Width, rrbDIT.Width)
                rrbMCC.Top = .GetTop(rrbMCC.Name, Height, rrbMCC.Top)
                rrbMCC.Left = .GetLeft(rrbMCC.Name, Width, rrbMCC.Left)
                .SetFontSize(rrbMCC, .GetFontSize(rrbMCC.Name, Width, Height, rrbMCC.Font.SizeInPoints))
                rrbMCC.Height = .GetHeight(rrbMCC.Name, Height, rrbMCC.Height)
                rrbMCC.Width = .GetWidth(rrbMCC.Name, Width, rrbMCC.Width)
                rgbCalcium.Top = .GetTop(rgbCalcium.Name, Height, rgbCalcium.Top)
                rgbCalcium.Left = .GetLeft(rgbCalcium.Name, Width, rgbCalcium.Left)
                .SetFontSize(rgbCalcium, .GetFontSize(rgbCalcium.Name, Width, Height, rgbCalcium.Font.SizeInPoints))
                rgbCalcium.Height = .GetHeight(rgbCalcium.Name, Height, rgbCalcium.Height)
                rgbCalcium.Width = .GetWidth(rgbCalcium.Name, Width, rgbCalcium.Width)
                ' rrb25 is updated before rrb30 here but registered after it below. Every call
                ' passes the child's Name rather than a position, so what the two branches must
                ' agree on is the set of names.
                rrb25.Top = .GetTop(rrb25.Name, Height, rrb25.Top)
                rrb25.Left = .GetLeft(rrb25.Name, Width, rrb25.Left)
                .SetFontSize(rrb25, .GetFontSize(rrb25.Name, Width, Height, rrb25.Font.SizeInPoints))
                rrb25.Height = .GetHeight(rrb25.Name, Height, rrb25.Height)
                rrb25.Width = .GetWidth(rrb25.Name, Width, rrb25.Width)
                rrb30.Top = .GetTop(rrb30.Name, Height, rrb30.Top)
                rrb30.Left = .GetLeft(rrb30.Name, Width, rrb30.Left)
                .SetFontSize(rrb30, .GetFontSize(rrb30.Name, Width, Height, rrb30.Font.SizeInPoints))
                rrb30.Height = .GetHeight(rrb30.Name, Height, rrb30.Height)
                rrb30.Width = .GetWidth(rrb30.Name, Width, rrb30.Width)
                chkMCLEndStability.Top = .GetTop(chkMCLEndStability.Name, Height, chkMCLEndStability.Top)
                chkMCLEndStability.Left = .GetLeft(chkMCLEndStability.Name, Width, chkMCLEndStability.Left)
                .SetFontSize(chkMCLEndStability, .GetFontSize(chkMCLEndStability.Name, Width, Height, chkMCLEndStability.Font.SizeInPoints))
                chkMCLEndStability.Height = .GetHeight(chkMCLEndStability.Name, Height, chkMCLEndStability.Height)
                chkMCLEndStability.Width = .GetWidth(chkMCLEndStability.Name, Width, chkMCLEndStability.Width)
                rlProjectL.Top = .GetTop(rlProjectL.Name, Height, rlProjectL.Top)
                rlProjectL.Left = .GetLeft(rlProjectL.Name, Width, rlProjectL.Left)
                .SetFontSize(rlProjectL, .GetFontSize(rlProjectL.Name, Width, Height, rlProjectL.Font.SizeInPoints))
                rlProjectL.Height = .GetHeight(rlProjectL.Name, Height, rlProjectL.Height)
                rlProjectL.Width = .GetWidth(rlProjectL.Name, Width, rlProjectL.Width)
                rcbProject.Top = .GetTop(rcbProject.Name, Height, rcbProject.Top)
                rcbProject.Left = .GetLeft(rcbProject.Name, Width, rcbProject.Left)
                .SetFontSize(rcbProject, .GetFontSize(rcbProject.Name, Width, Height, rcbProject.Font.SizeInPoints))
                rcbProject.Height = .GetHeight(rcbProject.Name, Height, rcbProject.Height)
                rcbProject.Width = .GetWidth(rcbProject.Name, Width, rcbProject.Width)
                rcbSubProject.Top = .GetTop(rcbSubProject.Name, Height, rcbSubProject.Top)
                rcbSubProject.Left = .GetLeft(rcbSubProject.Name, Width, rcbSubProject.Left)
                .SetFontSize(rcbSubProject, .GetFontSize(rcbSubProject.Name, Width, Height, rcbSubProject.Font.SizeInPoints))
                rcbSubProject.Height = .GetHeight(rcbSubProject.Name, Height, rcbSubProject.Height)
                rcbSubProject.Width = .GetWidth(rcbSubProject.Name, Width, rcbSubProject.Width)
                rlSampleTypeL.Top = .GetTop(rlSampleTypeL.Name, Height, rlSampleTypeL.Top)
                rlSampleTypeL.Left = .GetLeft(rlSampleTypeL.Name, Width, rlSampleTypeL.Left)
                .SetFontSize(rlSampleTypeL, .GetFontSize(rlSampleTypeL.Name, Width, Height, rlSampleTypeL.Font.SizeInPoints))
                rlSampleTypeL.Height = .GetHeight(rlSampleTypeL.Name, Height, rlSampleTypeL.Height)
                rlSampleTypeL.Width = .GetWidth(rlSampleTypeL.Name, Width, rlSampleTypeL.Width)
                rcbSampleType.Top = .GetTop(rcbSampleType.Name, Height, rcbSampleType.Top)
                rcbSampleType.Left = .GetLeft(rcbSampleType.Name, Width, rcbSampleType.Left)
                .SetFontSize(rcbSampleType, .GetFontSize(rcbSampleType.Name, Width, Height, rcbSampleType.Font.SizeInPoints))
                rcbSampleType.Height = .GetHeight(rcbSampleType.Name, Height, rcbSampleType.Height)
                rcbSampleType.Width = .GetWidth(rcbSampleType.Name, Width, rcbSampleType.Width)
                rlSample.Top = .GetTop(rlSample.Name, Height, rlSample.Top)
                rlSample.Left = .GetLeft(rlSample.Name, Width, rlSample.Left)
                .SetFontSize(rlSample, .GetFontSize(rlSample.Name, Width, Height, rlSample.Font.SizeInPoints))
                rlSample.Height = .GetHeight(rlSample.Name, Height, rlSample.Height)
                rlSample.Width = .GetWidth(rlSample.Name, Width, rlSample.Width)
                rtbSample.Top = .GetTop(rtbSample.Name, Height, rtbSample.Top)
                rtbSample.Left = .GetLeft(rtbSample.Name, Width, rtbSample.Left)
                .SetFontSize(rtbSample, .GetFontSize(rtbSample.Name, Width, Height, rtbSample.Font.SizeInPoints))
                rtbSample.Height = .GetHeight(rtbSample.Name, Height, rtbSample.Height)
                rtbSample.Width = .GetWidth(rtbSample.Name, Width, rtbSample.Width)
                rlIPT.Top = .GetTop(rlIPT.Name, Height, rlIPT.Top)
                rlIPT.Left = .GetLeft(rlIPT.Name, Width, rlIPT.Left)
                .SetFontSize(rlIPT, .GetFontSize(rlIPT.Name, Width, Height, rlIPT.Font.SizeInPoints))
                rlIPT.Height = .GetHeight(rlIPT.Name, Height, rlIPT.Height)
                rlIPT.Width = .GetWidth(rlIPT.Name, Width, rlIPT.Width)
                rtbIPT.Top = .GetTop(rtbIPT.Name, Height, rtbIPT.Top)
                rtbIPT.Left = .GetLeft(rtbIPT.Name, Width, rtbIPT.Left)
                .SetFontSize(rtbIPT, .GetFontSize(rtbIPT.Name, Width, Height, rtbIPT.Font.SizeInPoints))
                rtbIPT.Height = .GetHeight(rtbIPT.Name, Height, rtbIPT.Height)
                rtbIPT.Width = .GetWidth(rtbIPT.Name, Width, rtbIPT.Width)
                rlDuration.Top = .GetTop(rlDuration.Name, Height, rlDuration.Top)
                rlDuration.Left = .GetLeft(rlDuration.Name, Width, rlDuration.Left)
                .SetFontSize(rlDuration, .GetFontSize(rlDuration.Name, Width, Height, rlDuration.Font.SizeInPoints))
                rlDuration.Height = .GetHeight(rlDuration.Name, Height, rlDuration.Height)
                rlDuration.Width = .GetWidth(rlDuration.Name, Width, rlDuration.Width)
                ' rlMessage is the last child whose font is recomputed. Everything after it in
                ' this block is given only position and, for most, size.
                rlMessage.Top = .GetTop(rlMessage.Name, Height, rlMessage.Top)
                rlMessage.Left = .GetLeft(rlMessage.Name, Width, rlMessage.Left)
                .SetFontSize(rlMessage, .GetFontSize(rlMessage.Name, Width, Height, rlMessage.Font.SizeInPoints))
                rlMessage.Height = .GetHeight(rlMessage.Name, Height, rlMessage.Height)
                rlMessage.Width = .GetWidth(rlMessage.Name, Width, rlMessage.Width)
                ' From here to the end of the block no font is touched. pbCancel, pbAccept,
                ' rbGraphicSet, rbNewSampleType, rbSampleTypeDelete and pbFreccia get Top, Left,
                ' Height and Width only. This matches the 0 font size they are registered with
                ' below.
                pbCancel.Top = .GetTop(pbCancel.Name, Height, pbCancel.Top)
                pbCancel.Left = .GetLeft(pbCancel.Name, Width, pbCancel.Left)
                pbCancel.Height = .GetHeight(pbCancel.Name, Height, pbCancel.Height)
                pbCancel.Width = .GetWidth(pbCancel.Name, Width, pbCancel.Width)
                pbAccept.Top = .GetTop(pbAccept.Name, Height, pbAccept.Top)
                pbAccept.Left = .GetLeft(pbAccept.Name, Width, pbAccept.Left)
                pbAccept.Height = .GetHeight(pbAccept.Name, Height, pbAccept.Height)
                pbAccept.Width = .GetWidth(pbAccept.Name, Width, pbAccept.Width)
                rbGraphicSet.Top = .GetTop(rbGraphicSet.Name, Height, rbGraphicSet.Top)
                rbGraphicSet.Left = .GetLeft(rbGraphicSet.Name, Width, rbGraphicSet.Left)
                rbGraphicSet.Height = .GetHeight(rbGraphicSet.Name, Height, rbGraphicSet.Height)
                rbGraphicSet.Width = .GetWidth(rbGraphicSet.Name, Width, rbGraphicSet.Width)
                rbNewSampleType.Top = .GetTop(rbNewSampleType.Name, Height, rbNewSampleType.Top)
                rbNewSampleType.Left = .GetLeft(rbNewSampleType.Name, Width, rbNewSampleType.Left)
                rbNewSampleType.Height = .GetHeight(rbNewSampleType.Name, Height, rbNewSampleType.Height)
                rbNewSampleType.Width = .GetWidth(rbNewSampleType.Name, Width, rbNewSampleType.Width)
                rbSampleTypeDelete.Top = .GetTop(rbSampleTypeDelete.Name, Height, rbSampleTypeDelete.Top)
                rbSampleTypeDelete.Left = .GetLeft(rbSampleTypeDelete.Name, Width, rbSampleTypeDelete.Left)
                rbSampleTypeDelete.Height = .GetHeight(rbSampleTypeDelete.Name, Height, rbSampleTypeDelete.Height)
                rbSampleTypeDelete.Width = .GetWidth(rbSampleTypeDelete.Name, Width, rbSampleTypeDelete.Width)
                ' pbSampleType is only moved; its Height and Width are left as they are. This
                ' matches its registration, where 0 is recorded for both width and height.
                pbSampleType.Top = .GetTop(pbSampleType.Name, Height, pbSampleType.Top)
                pbSampleType.Left = .GetLeft(pbSampleType.Name, Width, pbSampleType.Left)
                ' pbFreccia, unlike pbSampleType, also has its Height and Width recomputed. It is
                ' the last child handled in both branches.
                pbFreccia.Top = .GetTop(pbFreccia.Name, Height, pbFreccia.Top)
                pbFreccia.Left = .GetLeft(pbFreccia.Name, Width, pbFreccia.Left)
                pbFreccia.Height = .GetHeight(pbFreccia.Name, Height, pbFreccia.Height)
                pbFreccia.Width = .GetWidth(pbFreccia.Name, Width, pbFreccia.Width)
            End With
        Else
            ' The user control's Width and Height at this first event are the reference size
            ' handed to the daResize constructor. A new instance is created each time this branch
            ' runs. If any registration call below throws, pr_resizeSet stays False, and the next
            ' Resize starts over with a fresh object rather than continuing with a partly filled
            ' one.
            pr_resize = New TeltaVan.Utilities.daResize(Width, Height)
            With pr_resize
                ' Arguments are given as name, font size, width, height, top, left. That is not
                ' the order in which the update branch applies them (top, left, font, height,
                ' width). Each child updated above needs an entry here under the same Name, and a
                ' child added to the form has to be added to both lists.
                .AddControlDefaults(rrbMCO.Name, rrbMCO.Font.Size, rrbMCO.Width, rrbMCO.Height, rrbMCO.Top, rrbMCO.Left)
                .AddControlDefaults(rrbMCL.Name, rrbMCL.Font.Size, rrbMCL.Width, rrbMCL.Height, rrbMCL.Top, rrbMCL.Left)
                .AddControlDefaults(rrbSAT.Name, rrbSAT.Font.Size, rrbSAT.Width, rrbSAT.Height, rrbSAT.Top, rrbSAT.Left)
                .AddControlDefaults(rrbFST.Name, rrbFST.Font.Size, rrbFST.Width, rrbFST.Height, rrbFST.Top, rrbFST.Left)
                .AddControlDefaults(rrbIST.Name, rrbIST.Font.Size, rrbIST.Width, rrbIST.Height, rrbIST.Top, rrbIST.Left)
                .AddControlDefaults(rrbDIT.Name, rrbDIT.Font.Size, rrbDIT.Width, rrbDIT.Height, rrbDIT.Top, rrbDIT.Left)
                .AddControlDefaults(rrbMCC.Name, rrbMCC.Font.Size, rrbMCC.Width, rrbMCC.Height, rrbMCC.Top, rrbMCC.Left)
                .AddControlDefaults(rgbCalcium.Name, rgbCalcium.Font.Size, rgbCalcium.Width, rgbCalcium.Height, rgbCalcium.Top, rgbCalcium.Left)
                ' rrb30 and rrb25 are registered in the opposite order to the update branch. Only
                ' their Names link each entry to its update.
                .AddControlDefaults(rrb30.Name, rrb30.Font.Size, rrb30.Width, rrb30.Height, rrb30.Top, rrb30.Left)
                .AddControlDefaults(rrb25.Name, rrb25.Font.Size, rrb25.Width, rrb25.Height, rrb25.Top, rrb25.Left)
                .AddControlDefaults(chkMCLEndStability.Name, chkMCLEndStability.Font.Size, chkMCLEndStability.Width, chkMCLEndStability.Height, chkMCLEndStability.Top, chkMCLEndStability.Left)
                .AddControlDefaults(rlProjectL.Name, rlProjectL.Font.Size, rlProjectL.Width, rlProjectL.Height, rlProjectL.Top, rlProjectL.Left)
                .AddControlDefaults(rcbProject.Name, rcbProject.Font.Size, rcbProject.Width, rcbProject.Height, rcbProject.Top, rcbProject.Left)
                .AddControlDefaults(rcbSubProject.Name, rcbSubProject.Font.Size, rcbSubProject.Width, rcbSubProject.Height, rcbSubProject.Top, rcbSubProject.Left)
                .AddControlDefaults(rlSampleTypeL.Name, rlSampleTypeL.Font.Size, rlSampleTypeL.Width, rlSampleTypeL.Height, rlSampleTypeL.Top, rlSampleTypeL.Left)
                .AddControlDefaults(rcbSampleType.Name, rcbSampleType.Font.Size, rcbSampleType.Width, rcbSampleType.Height, rcbSampleType.Top, rcbSampleType.Left)
                .AddControlDefaults(rlSample.Name, rlSample.Font.Size, rlSample.Width, rlSample.Height, rlSample.Top, rlSample.Left)
                .AddControlDefaults(rtbSample.Name, rtbSample.Font.Size, rtbSample.Width, rtbSample.Height, rtbSample.Top, rtbSample.Left)
                .AddControlDefaults(rlIPT.Name, rlIPT.Font.Size, rlIPT.Width, rlIPT.Height, rlIPT.Top, rlIPT.Left)
                .AddControlDefaults(rtbIPT.Name, rtbIPT.Font.Size, rtbIPT.Width, rtbIPT.Height, rtbIPT.Top, rtbIPT.Left)
                .AddControlDefaults(rlDuration.Name, rlDuration.Font.Size, rlDuration.Width, rlDuration.Height, rlDuration.Top, rlDuration.Left)
                .AddControlDefaults(rlMessage.Name, rlMessage.Font.Size, rlMessage.Width, rlMessage.Height, rlMessage.Top, rlMessage.Left)
                ' Font size 0 is registered for the controls below, none of which has GetFontSize
                ' called on it in the update branch. Their Width and Height are still recorded and
                ' later recomputed.
                .AddControlDefaults(pbCancel.Name, 0, pbCancel.Width, pbCancel.Height, pbCancel.Top, pbCancel.Left)
                .AddControlDefaults(pbAccept.Name, 0, pbAccept.Width, pbAccept.Height, pbAccept.Top, pbAccept.Left)
                .AddControlDefaults(rbGraphicSet.Name, 0, rbGraphicSet.Width, rbGraphicSet.Height, rbGraphicSet.Top, rbGraphicSet.Left)
                .AddControlDefaults(rbNewSampleType.Name, 0, rbNewSampleType.Width, rbNewSampleType.Height, rbNewSampleType.Top, rbNewSampleType.Left)
                .AddControlDefaults(rbSampleTypeDelete.Name, 0, rbSampleTypeDelete.Width, rbSampleTypeDelete.Height, rbSampleTypeDelete.Top, rbSampleTypeDelete.Left)
                ' pbSampleType registers 0 for width and height as well as font size. Only its Top
                ' and Left are recorded with real values, and only those two are maintained in the
                ' update branch.
                .AddControlDefaults(pbSampleType.Name, 0, 0, 0, pbSampleType.Top, pbSampleType.Left)
                .AddControlDefaults(pbFreccia.Name, 0, pbFreccia.Width, pbFreccia.Height, pbFreccia.Top, pbFreccia.Left)

            End With
            ' Set only after every child has been registered. The next Resize event therefore
            ' takes the update branch with pr_resize already holding entries for all the children
            ' the update branch names.
            pr_resizeSet = True
        End If
    End Sub


End Class

End Namespace
