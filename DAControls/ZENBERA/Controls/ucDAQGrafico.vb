' Rescales a strip of child controls to the user control's current size by asking pr_resize2 for
' each child's top, left, font size, height and width in turn. Each query passes the child's Name,
' the matching dimension of the user control and the child's current value, so the helper's
' answers are looked up per control name. Once every child is placed, the header panel's height is
' derived from the new positions, so that step has to come last.
Imports DA.Controls
Partial Class ucDAQGrafico
    Inherits System.Windows.Forms.UserControl

#Region "Methods - Private Routines"

    ''' <summary>
    ''' Takes no arguments and reads Me.Width and Me.Height when it runs, so every result reflects
    ''' the size the user control has at that moment.
    ''' </summary>
    Private Sub prs_resizeBottom()

        ' Vertical values (Top, Height) are computed from Me.Height and horizontal values (Left,
        ' Width) from Me.Width; only GetFontSize receives both dimensions.
        Me.btnMoveLegend.Top = pr_resize2.GetTop(Me.btnMoveLegend.Name, Me.Height, Me.btnMoveLegend.Top)
        Me.btnMoveLegend.Left = pr_resize2.GetLeft(Me.btnMoveLegend.Name, Me.Width, Me.btnMoveLegend.Left)
        ' The font is applied through pr_resize2.SetFontSize rather than by assigning Font here.
        ' The control's current SizeInPoints is passed in as the value to scale from.
        pr_resize2.SetFontSize(Me.btnMoveLegend, pr_resize2.GetFontSize(Me.btnMoveLegend.Name, Me.Width, Me.Height, Me.btnMoveLegend.Font.SizeInPoints))
        ' Each getter receives the control's present value, so each block reads and writes the
        ' same property in one step.
        Me.btnMoveLegend.Height = pr_resize2.GetHeight(Me.btnMoveLegend.Name, Me.Height, Me.btnMoveLegend.Height)
        Me.btnMoveLegend.Width = pr_resize2.GetWidth(Me.btnMoveLegend.Name, Me.Width, Me.btnMoveLegend.Width)

        ' The same five-step pattern repeats for every child. A control added to this strip needs
        ' its own block passing its own Name, or it keeps its old layout when the user control is
        ' resized.
        Me.rcbISTC4.Top = pr_resize2.GetTop(Me.rcbISTC4.Name, Me.Height, Me.rcbISTC4.Top)
        Me.rcbISTC4.Left = pr_resize2.GetLeft(Me.rcbISTC4.Name, Me.Width, Me.rcbISTC4.Left)
        pr_resize2.SetFontSize(Me.rcbISTC4, pr_resize2.GetFontSize(Me.rcbISTC4.Name, Me.Width, Me.Height, Me.rcbISTC4.Font.SizeInPoints))
        Me.rcbISTC4.Height = pr_resize2.GetHeight(Me.rcbISTC4.Name, Me.Height, Me.rcbISTC4.Height)
        Me.rcbISTC4.Width = pr_resize2.GetWidth(Me.rcbISTC4.Name, Me.Width, Me.rcbISTC4.Width)

        ' Each block only touches its own control, so the blocks from here down to rrbMinicontact
        ' can be reordered freely, except for the two blocks read by the header calculation at the
        ' end.
        Me.rcbISTC20.Top = pr_resize2.GetTop(Me.rcbISTC20.Name, Me.Height, Me.rcbISTC20.Top)
        Me.rcbISTC20.Left = pr_resize2.GetLeft(Me.rcbISTC20.Name, Me.Width, Me.rcbISTC20.Left)
        pr_resize2.SetFontSize(Me.rcbISTC20, pr_resize2.GetFontSize(Me.rcbISTC20.Name, Me.Width, Me.Height, Me.rcbISTC20.Font.SizeInPoints))
        Me.rcbISTC20.Height = pr_resize2.GetHeight(Me.rcbISTC20.Name, Me.Height, Me.rcbISTC20.Height)
        Me.rcbISTC20.Width = pr_resize2.GetWidth(Me.rcbISTC20.Name, Me.Width, Me.rcbISTC20.Width)


        ' Renaming this control changes the Name passed to pr_resize2 and therefore which entry
        ' the helper looks up.
        Me.rcbForecast.Top = pr_resize2.GetTop(Me.rcbForecast.Name, Me.Height, Me.rcbForecast.Top)
        Me.rcbForecast.Left = pr_resize2.GetLeft(Me.rcbForecast.Name, Me.Width, Me.rcbForecast.Left)
        pr_resize2.SetFontSize(Me.rcbForecast, pr_resize2.GetFontSize(Me.rcbForecast.Name, Me.Width, Me.Height, Me.rcbForecast.Font.SizeInPoints))
        Me.rcbForecast.Height = pr_resize2.GetHeight(Me.rcbForecast.Name, Me.Height, Me.rcbForecast.Height)
        Me.rcbForecast.Width = pr_resize2.GetWidth(Me.rcbForecast.Name, Me.Width, Me.rcbForecast.Width)

        Me.rcbPerc.Top = pr_resize2.GetTop(Me.rcbPerc.Name, Me.Height, Me.rcbPerc.Top)
        Me.rcbPerc.Left = pr_resize2.GetLeft(Me.rcbPerc.Name, Me.Width, Me.rcbPerc.Left)
        pr_resize2.SetFontSize(Me.rcbPerc, pr_resize2.GetFontSize(Me.rcbPerc.Name, Me.Width, Me.Height, Me.rcbPerc.Font.SizeInPoints))
        Me.rcbPerc.Height = pr_resize2.GetHeight(Me.rcbPerc.Name, Me.Height, Me.rcbPerc.Height)
        Me.rcbPerc.Width = pr_resize2.GetWidth(Me.rcbPerc.Name, Me.Width, Me.rcbPerc.Width)

        ' The X and Y scale controls are sized independently, so their relative layout comes
        ' entirely from what pr_resize2 returns for each name.
        Me.rcbScaleX.Top = pr_resize2.GetTop(Me.rcbScaleX.Name, Me.Height, Me.rcbScaleX.Top)
        Me.rcbScaleX.Left = pr_resize2.GetLeft(Me.rcbScaleX.Name, Me.Width, Me.rcbScaleX.Left)
        pr_resize2.SetFontSize(Me.rcbScaleX, pr_resize2.GetFontSize(Me.rcbScaleX.Name, Me.Width, Me.Height, Me.rcbScaleX.Font.SizeInPoints))
        Me.rcbScaleX.Height = pr_resize2.GetHeight(Me.rcbScaleX.Name, Me.Height, Me.rcbScaleX.Height)
        Me.rcbScaleX.Width = pr_resize2.GetWidth(Me.rcbScaleX.Name, Me.Width, Me.rcbScaleX.Width)

        Me.rcbScaleY.Top = pr_resize2.GetTop(Me.rcbScaleY.Name, Me.Height, Me.rcbScaleY.Top)
        Me.rcbScaleY.Left = pr_resize2.GetLeft(Me.rcbScaleY.Name, Me.Width, Me.rcbScaleY.Left)
        pr_resize2.SetFontSize(Me.rcbScaleY, pr_resize2.GetFontSize(Me.rcbScaleY.Name, Me.Width, Me.Height, Me.rcbScaleY.Font.SizeInPoints))
        Me.rcbScaleY.Height = pr_resize2.GetHeight(Me.rcbScaleY.Name, Me.Height, Me.rcbScaleY.Height)
        Me.rcbScaleY.Width = pr_resize2.GetWidth(Me.rcbScaleY.Name, Me.Width, Me.rcbScaleY.Width)

        ' The new Top and Height of rddlSampleType feed the header height below, so this block
        ' must run before that final line.
        Me.rddlSampleType.Top = pr_resize2.GetTop(Me.rddlSampleType.Name, Me.Height, Me.rddlSampleType.Top)
        Me.rddlSampleType.Left = pr_resize2.GetLeft(Me.rddlSampleType.Name, Me.Width, Me.rddlSampleType.Left)
        pr_resize2.SetFontSize(Me.rddlSampleType, pr_resize2.GetFontSize(Me.rddlSampleType.Name, Me.Width, Me.Height, Me.rddlSampleType.Font.SizeInPoints))
        Me.rddlSampleType.Height = pr_resize2.GetHeight(Me.rddlSampleType.Name, Me.Height, Me.rddlSampleType.Height)
        Me.rddlSampleType.Width = pr_resize2.GetWidth(Me.rddlSampleType.Name, Me.Width, Me.rddlSampleType.Width)

        Me.rrbDifferential.Top = pr_resize2.GetTop(Me.rrbDifferential.Name, Me.Height, Me.rrbDifferential.Top)
        Me.rrbDifferential.Left = pr_resize2.GetLeft(Me.rrbDifferential.Name, Me.Width, Me.rrbDifferential.Left)
        pr_resize2.SetFontSize(Me.rrbDifferential, pr_resize2.GetFontSize(Me.rrbDifferential.Name, Me.Width, Me.Height, Me.rrbDifferential.Font.SizeInPoints))
        Me.rrbDifferential.Height = pr_resize2.GetHeight(Me.rrbDifferential.Name, Me.Height, Me.rrbDifferential.Height)
        Me.rrbDifferential.Width = pr_resize2.GetWidth(Me.rrbDifferential.Name, Me.Width, Me.rrbDifferential.Width)

        Me.rrbSaturation.Top = pr_resize2.GetTop(Me.rrbSaturation.Name, Me.Height, Me.rrbSaturation.Top)
        Me.rrbSaturation.Left = pr_resize2.GetLeft(Me.rrbSaturation.Name, Me.Width, Me.rrbSaturation.Left)
        pr_resize2.SetFontSize(Me.rrbSaturation, pr_resize2.GetFontSize(Me.rrbSaturation.Name, Me.Width, Me.Height, Me.rrbSaturation.Font.SizeInPoints))
        Me.rrbSaturation.Height = pr_resize2.GetHeight(Me.rrbSaturation.Name, Me.Height, Me.rrbSaturation.Height)
        Me.rrbSaturation.Width = pr_resize2.GetWidth(Me.rrbSaturation.Name, Me.Width, Me.rrbSaturation.Width)

        Me.rrbRelative.Top = pr_resize2.GetTop(Me.rrbRelative.Name, Me.Height, Me.rrbRelative.Top)
        Me.rrbRelative.Left = pr_resize2.GetLeft(Me.rrbRelative.Name, Me.Width, Me.rrbRelative.Left)
        pr_resize2.SetFontSize(Me.rrbRelative, pr_resize2.GetFontSize(Me.rrbRelative.Name, Me.Width, Me.Height, Me.rrbRelative.Font.SizeInPoints))
        Me.rrbRelative.Height = pr_resize2.GetHeight(Me.rrbRelative.Name, Me.Height, Me.rrbRelative.Height)
        Me.rrbRelative.Width = pr_resize2.GetWidth(Me.rrbRelative.Name, Me.Width, Me.rrbRelative.Width)

        ' The new Top of rrbMinicontact is also read by the header calculation, so this block must
        ' also run before it.
        Me.rrbMinicontact.Top = pr_resize2.GetTop(Me.rrbMinicontact.Name, Me.Height, Me.rrbMinicontact.Top)
        Me.rrbMinicontact.Left = pr_resize2.GetLeft(Me.rrbMinicontact.Name, Me.Width, Me.rrbMinicontact.Left)
        pr_resize2.SetFontSize(Me.rrbMinicontact, pr_resize2.GetFontSize(Me.rrbMinicontact.Name, Me.Width, Me.Height, Me.rrbMinicontact.Font.SizeInPoints))
        Me.rrbMinicontact.Height = pr_resize2.GetHeight(Me.rrbMinicontact.Name, Me.Height, Me.rrbMinicontact.Height)
        Me.rrbMinicontact.Width = pr_resize2.GetWidth(Me.rrbMinicontact.Name, Me.Width, Me.rrbMinicontact.Width)

        ' The header reaches the bottom of the sample-type list plus a bottom gap equal to
        ' rrbMinicontact's top offset. For example, Top 10, Height 24 and a minicontact Top of 8
        ' give a header height of 42. Because it uses the freshly resized values, the header grows
        ' and shrinks with the controls inside it.
        Me.rpHeader.Height = Me.rddlSampleType.Top + Me.rddlSampleType.Height + Me.rrbMinicontact.Top

    End Sub


#End Region

End Class
