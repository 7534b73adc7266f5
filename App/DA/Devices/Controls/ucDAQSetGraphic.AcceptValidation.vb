' Validates the graphic-setup inputs when the accept button is clicked and raises OnConfigure only
' if every check passes, passing on the parsed axis range, reference levels, labels, colors,
' working temperature and sampling settings. The checks run in a fixed order and stop at the first
' failure, which writes a message to rlMessage, beeps and leaves without raising the event. The
' display mode held in pr_displayMode picks between a time axis and a temperature axis, and
' decides whether the second level set P1–P5 is required. The remaining handlers only recolor the
' accept and cancel buttons as the mouse hovers over, presses and leaves them.
Imports TeltaVan.Utilities

Namespace DA.Devices.Controls
Partial Public Class ucDAQSetGraphic
    Inherits System.Windows.Forms.UserControl

#Region " Public Events "
    ' Event declarations

#End Region

#Region " Private Properties "

#End Region

    ''' <summary>
    ''' Each level set is ordered from low to high. Levels 1 and 5 bound the range, and optional
    ''' levels 2–4 must sit strictly between them, each above the filled level below it. Level n's
    ''' label and color are taken from rtbTeston and rbColorn.
    ''' </summary>
    Private Sub pbAccept_Click(ByVal sender As Object, ByVal e As EventArgs) Handles pbAccept.Click
        Dim mF1 As New daFunctions
        Dim mLen As Int16
        ' -50 is what gets sent when the temperature box is empty or not numeric, because the
        ' working-range check below runs only for numeric text.
        Dim mTemp As Decimal = -50
        Dim mXMin, mXMax As Integer
        Dim mYRef1, mYRef2, mYRef3, mYRef4, mYRef5, mP1, mP2, mP3, mP4, mP5 As Decimal
        Dim mTesto1, mTesto2, mTesto3, mTesto4 As String
        Dim mColor1, mColor2, mColor3, mColor4 As Color

        ' Cuts the X texts at the first '.' or ',' and writes the result back into the box, so
        ' decimals are truncated, not rounded. "12.7" becomes "12", "-3.7" becomes "-3", and ".5"
        ' becomes empty and then fails the range check. The box keeps the cut text even if a later
        ' check fails.
        mLen = rtbXMin.Text.IndexOf(".")
        If mLen < 0 Then mLen = rtbXMin.Text.IndexOf(",")
        If mLen >= 0 Then rtbXMin.Text = rtbXMin.Text.Substring(0, mLen)

        mLen = rtbXMax.Text.IndexOf(".")
        If mLen < 0 Then mLen = rtbXMax.Text.IndexOf(",")
        If mLen >= 0 Then rtbXMax.Text = rtbXMax.Text.Substring(0, mLen)

        ' These four modes use a time axis from 0 to 30000, and every other mode uses a
        ' temperature axis from -50 to 50. In both cases XMax must be strictly greater than XMin,
        ' so 10 and 10 are refused.
        Select Case pr_displayMode
            Case "MCO", "REL", "MCP", "REP"
                ' AndAlso short-circuits, so the conversions run only after the text has proved
                ' non-empty and numeric.
                If (rtbXMin.Text > "" AndAlso IsNumeric(rtbXMin.Text) AndAlso CDbl(rtbXMin.Text) >= 0) AndAlso (rtbXMax.Text > "" AndAlso IsNumeric(rtbXMax.Text) AndAlso (CDbl(rtbXMax.Text) > CDbl(rtbXMin.Text)) AndAlso (CDbl(rtbXMax.Text) <= 30000)) Then
                    mXMin = CInt(rtbXMin.Text)
                    mXMax = CInt(rtbXMax.Text)
                Else
                    rlMessage.Text = My.Resources.SG_displaymodeRangeTimeAxis
                    Beep()
                    Exit Sub
                End If
            Case Else
                If (rtbXMin.Text > "" AndAlso IsNumeric(rtbXMin.Text) AndAlso CDbl(rtbXMin.Text) >= -50) AndAlso (rtbXMax.Text > "" AndAlso IsNumeric(rtbXMax.Text) AndAlso (CDbl(rtbXMax.Text) > CDbl(rtbXMin.Text)) AndAlso (CDbl(rtbXMax.Text) <= 50)) Then
                    mXMin = CInt(rtbXMin.Text)
                    mXMax = CInt(rtbXMax.Text)
                Else
                    rlMessage.Text = My.Resources.SG_displaymodeRangeTemperature
                    Beep()
                    Exit Sub
                End If
        End Select

        ' Temperature is optional. When it is numeric it must lie from -15 to 40, so 41 is
        ' refused, while an empty box keeps -50.
        If rtbTemp.Text > "" AndAlso IsNumeric(rtbTemp.Text) Then
            mTemp = mF1.GetCDec(rtbTemp.Text)
            If mTemp < -15 OrElse mTemp > 40 Then
                rlMessage.Text = My.Resources.SG_workingRange
                Beep()
                Exit Sub
            End If
        End If

        ' Levels 1 and 5 are required in every mode. For example, 0 and 1000 pass, while 500 and
        ' 500 fail because level 5 must exceed level 1.
        If rtbYRef1.Text > "" AndAlso IsNumeric(rtbYRef1.Text) AndAlso rtbYRef5.Text > "" AndAlso IsNumeric(rtbYRef5.Text) Then
            mYRef1 = mF1.GetCDec(rtbYRef1.Text)
            mYRef5 = mF1.GetCDec(rtbYRef5.Text)
            If mYRef1 >= -2000 AndAlso mYRef5 > mYRef1 AndAlso mYRef5 <= 15000 Then
                mTesto1 = rtbTesto1.Text
                mColor1 = rbColor1.BackColor
            Else
                rlMessage.Text = My.Resources.SG_displaymodeRangeConductivity
                Beep()
                Exit Sub
            End If
        Else
            rlMessage.Text = My.Resources.SG_displaymodeRangeConductivity
            Beep()
            Exit Sub
        End If

        ' REL and REP also need P1 and P5, bounded to -150..150. In other modes mP1 and mP5 stay
        ' 0, so a P2, P3 or P4 box holding text cannot pass the above-mP1 and below-mP5 tests
        ' further down.
        If pr_displayMode = "REL" Or pr_displayMode = "REP" Then
            If rtbP1.Text > "" AndAlso IsNumeric(rtbP1.Text) AndAlso rtbP5.Text > "" AndAlso IsNumeric(rtbP5.Text) Then
                mP1 = mF1.GetCDec(rtbP1.Text)
                mP5 = mF1.GetCDec(rtbP5.Text)
                If mP1 >= -150 AndAlso mP5 > mP1 AndAlso mP5 <= 150 Then
                    mTesto1 = rtbTesto1.Text
                    mColor1 = rbColor1.BackColor
                Else
                    rlMessage.Text = My.Resources.SG_displaymodeFirstRange
                    Beep()
                    Exit Sub
                End If
            Else
                rlMessage.Text = My.Resources.SG_displaymodeFirstRange
                Beep()
                Exit Sub
            End If
        End If

        ' Unused levels go out with an empty label and a white color. Only a level that passes its
        ' check takes its box's text and color.
        mTesto2 = ""
        mTesto3 = ""
        mTesto4 = ""

        mColor2 = Color.White
        mColor3 = Color.White
        mColor4 = Color.White

        If rtbYRef2.Text > "" Then
            If IsNumeric(rtbYRef2.Text) Then
                mYRef2 = mF1.GetCDec(rtbYRef2.Text)
                ' The bounds are strict, so a level 2 equal to level 1 or to level 5 is refused.
                If mYRef2 > mYRef1 AndAlso mYRef2 < mYRef5 Then
                    mTesto2 = rtbTesto2.Text
                    mColor2 = rbColor2.BackColor
                Else
                    rlMessage.Text = My.Resources.SG_displaymodeValueReference2
                    Beep()
                    Exit Sub
                End If
            Else
                rlMessage.Text = My.Resources.SG_displaymodeValueReference2
                Beep()
                Exit Sub
            End If
        End If

        ' If level 2 was left empty, level 3 must be above level 1.
        If rtbYRef3.Text > "" Then
            If IsNumeric(rtbYRef3.Text) Then
                mYRef3 = mF1.GetCDec(rtbYRef3.Text)
                If mYRef3 > If(rtbYRef2.Text > "", mYRef2, mYRef1) AndAlso mYRef3 < mYRef5 Then
                    mTesto3 = rtbTesto3.Text
                    mColor3 = rbColor3.BackColor
                Else
                    rlMessage.Text = My.Resources.SG_displaymodeValueReference3
                    Beep()
                    Exit Sub
                End If
            Else
                rlMessage.Text = My.Resources.SG_displaymodeValueReference3
                Beep()
                Exit Sub
            End If
        End If

        If rtbYRef4.Text > "" Then
            ' Level 4 also needs level 3 to be numeric, and it must be above mYRef3 rather than
            ' level 2. If level 3 is empty, the test fails and the level-4 message is shown.
            If IsNumeric(rtbYRef3.Text) AndAlso IsNumeric(rtbYRef4.Text) Then
                mYRef4 = mF1.GetCDec(rtbYRef4.Text)
                If mYRef4 > mYRef3 AndAlso mYRef4 < mYRef5 Then
                    mTesto4 = rtbTesto4.Text
                    mColor4 = rbColor4.BackColor
                Else
                    rlMessage.Text = My.Resources.SG_displaymodeValueReference4
                    Beep()
                    Exit Sub
                End If
            Else
                rlMessage.Text = My.Resources.SG_displaymodeValueReference4
                Beep()
                Exit Sub
            End If
        End If

        ' P levels reuse the label boxes, color buttons and messages of the Y levels with the same
        ' number, so a filled P2 sets mTesto2 and mColor2 again from the same controls.
        If rtbP2.Text > "" Then
            If IsNumeric(rtbP2.Text) Then
                mP2 = mF1.GetCDec(rtbP2.Text)
                If mP2 > mP1 AndAlso mP2 < mP5 Then
                    mTesto2 = rtbTesto2.Text
                    mColor2 = rbColor2.BackColor
                Else
                    rlMessage.Text = My.Resources.SG_displaymodeValueReference2
                    Beep()
                    Exit Sub
                End If
            Else
                rlMessage.Text = My.Resources.SG_displaymodeValueReference2
                Beep()
                Exit Sub
            End If
        End If

        If rtbP3.Text > "" Then
            If IsNumeric(rtbP3.Text) Then
                mP3 = mF1.GetCDec(rtbP3.Text)
                ' Uses the same fallback as Y level 3: P3 is compared with P1 when P2 is empty.
                If mP3 > If(rtbP2.Text > "", mP2, mP1) AndAlso mP3 < mP5 Then
                    mTesto3 = rtbTesto3.Text
                    mColor3 = rbColor3.BackColor
                Else
                    rlMessage.Text = My.Resources.SG_displaymodeValueReference3
                    Beep()
                    Exit Sub
                End If
            Else
                rlMessage.Text = My.Resources.SG_displaymodeValueReference3
                Beep()
                Exit Sub
            End If
        End If

        If rtbP4.Text > "" Then
            ' As with Y level 4, P4 requires P3 to be numeric and must exceed mP3.
            If IsNumeric(rtbP3.Text) AndAlso IsNumeric(rtbP4.Text) Then
                mP4 = mF1.GetCDec(rtbP4.Text)
                If mP4 > mP3 AndAlso mP4 < mP5 Then
                    mTesto4 = rtbTesto4.Text
                    mColor4 = rbColor4.BackColor
                Else
                    rlMessage.Text = My.Resources.SG_displaymodeValueReference4
                    Beep()
                    Exit Sub
                End If
            Else
                rlMessage.Text = My.Resources.SG_displaymodeValueReference4
                Beep()
                Exit Sub
            End If
        End If

        ' Whether the sample and MCL boxes are visible decides which settings are required. A
        ' hidden box is sent as an empty string, and its text is not checked.
        If rtbSampleMemories.Visible = True Then
            ' The text is passed on raw, not as the checked value. Because the check rounds, "99.4"
            ' passes it and is sent as "99.4".
            If rtbSampleTime.Text > "" AndAlso IsNumeric(rtbSampleTime.Text) AndAlso rtbSampleMemories.Text > "" AndAlso IsNumeric(rtbSampleMemories.Text) AndAlso Math.Round(CDbl(rtbSampleTime.Text)) >= 1 AndAlso Math.Round(CDbl(rtbSampleTime.Text)) <= 99 AndAlso Math.Round(CDbl(rtbSampleMemories.Text)) >= 1 AndAlso Math.Round(CDbl(rtbSampleMemories.Text)) <= 240 Then
                If rtbMCLDuration.Visible = True Then
                    ' The duration is rounded the same way, so 59.5 becomes 60 and passes, and
                    ' 14400.5 becomes 14400 and also passes.
                    If rtbMCLDuration.Text > "" AndAlso IsNumeric(rtbMCLDuration.Text) AndAlso Math.Round(CDbl(rtbMCLDuration.Text)) >= 60 AndAlso Math.Round(CDbl(rtbMCLDuration.Text)) <= 14400 Then
                        ' All checks have passed at this point. Levels that were left empty go out
                        ' as 0 with an empty label and a white color.
                        RaiseEvent OnConfigure(pr_analysisType, rtbSampleTime.Text, rtbSampleMemories.Text, rtbMCLDuration.Text, pr_displayMode, mXMin, mXMax, mYRef1, mYRef2, mYRef3, mYRef4, mYRef5, mP1, mP2, mP3, mP4, mP5, mTesto1, mTesto2, mTesto3, mTesto4, mColor1, mColor2, mColor3, mColor4, mTemp, pr_new)
                    Else
                        rlMessage.Text = "Attention! Insert a correct value for mcl duration."
                        Beep()
                        Exit Sub
                    End If
                Else
                    RaiseEvent OnConfigure(pr_analysisType, rtbSampleTime.Text, rtbSampleMemories.Text, "", pr_displayMode, mXMin, mXMax, mYRef1, mYRef2, mYRef3, mYRef4, mYRef5, mP1, mP2, mP3, mP4, mP5, mTesto1, mTesto2, mTesto3, mTesto4, mColor1, mColor2, mColor3, mColor4, mTemp, pr_new)
                End If
            Else
                rlMessage.Text = "Attention! Insert a correct value for sample time and memories."
                Beep()
                Exit Sub
            End If
        Else
            If rtbMCLDuration.Visible = True Then
                If rtbMCLDuration.Text > "" AndAlso IsNumeric(rtbMCLDuration.Text) AndAlso Math.Round(CDbl(rtbMCLDuration.Text)) >= 60 AndAlso Math.Round(CDbl(rtbMCLDuration.Text)) <= 14400 Then
                    RaiseEvent OnConfigure(pr_analysisType, "", "", rtbMCLDuration.Text, pr_displayMode, mXMin, mXMax, mYRef1, mYRef2, mYRef3, mYRef4, mYRef5, mP1, mP2, mP3, mP4, mP5, mTesto1, mTesto2, mTesto3, mTesto4, mColor1, mColor2, mColor3, mColor4, mTemp, pr_new)
                Else
                    rlMessage.Text = "Attention! Insert a correct value for mcl duration."
                    Beep()
                    Exit Sub
                End If
            Else
                RaiseEvent OnConfigure(pr_analysisType, "", "", "", pr_displayMode, mXMin, mXMax, mYRef1, mYRef2, mYRef3, mYRef4, mYRef5, mP1, mP2, mP3, mP4, mP5, mTesto1, mTesto2, mTesto3, mTesto4, mColor1, mColor2, mColor3, mColor4, mTemp, pr_new)
            End If
        End If

    End Sub


#Region "Button Style"

    ''' <summary>
    ''' This is the pressed shade. MouseUp returns to the hover shade because the pointer is still
    ''' over the button, and MouseLeave restores the resting WhiteSmoke.
    ''' </summary>
    Private Sub pbAccept_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles pbAccept.MouseDown
        pbAccept.BackColor = Color.LightGray

    End Sub

    Private Sub pbAccept_MouseEnter(ByVal sender As Object, ByVal e As EventArgs) Handles pbAccept.MouseEnter
        pbAccept.BackColor = Color.Silver

    End Sub

    Private Sub pbAccept_MouseLeave(ByVal sender As Object, ByVal e As EventArgs) Handles pbAccept.MouseLeave
        pbAccept.BackColor = Color.WhiteSmoke

    End Sub

    Private Sub pbAccept_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles pbAccept.MouseUp
        pbAccept.BackColor = Color.Silver

    End Sub

    ''' <summary>
    ''' The cancel button uses the same color scheme as the accept button: LightGray when pressed,
    ''' Silver on hover and release, and WhiteSmoke when the pointer leaves.
    ''' </summary>
    Private Sub pbCancel_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles pbCancel.MouseDown
        pbCancel.BackColor = Color.LightGray

    End Sub

    Private Sub pbCancel_MouseEnter(ByVal sender As Object, ByVal e As EventArgs) Handles pbCancel.MouseEnter
        pbCancel.BackColor = Color.Silver

    End Sub

    Private Sub pbCancel_MouseLeave(ByVal sender As Object, ByVal e As EventArgs) Handles pbCancel.MouseLeave
        pbCancel.BackColor = Color.WhiteSmoke

    End Sub

    Private Sub pbCancel_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles pbCancel.MouseUp
        pbCancel.BackColor = Color.Silver

    End Sub

#End Region

End Class
End Namespace
