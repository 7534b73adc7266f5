' Checks the settings typed into the graphic setup control when Accept is pressed, passes them on
' by raising OnConfigure, and gives the Accept and Cancel picture boxes hover and press colours.
' The click handler checks fields in a fixed order: temperature, then the three reference levels,
' then P2 to P4, then sample time, memories and mcl duration. It stops at the first bad field with
' a message in rlMessage and a beep. Which of the last three fields are required depends on which
' of their boxes are visible, and hidden ones are sent as empty strings.
Imports TeltaVan.Utilities
Imports Telerik.WinControls.UI
Imports DA.Devices

Namespace DA.Devices.Controls
Partial Public Class ucDAQSetGraphic2
    Inherits System.Windows.Forms.UserControl

#Region "Private data"
#End Region

#Region "Handles"
#End Region

#Region "Private Property declaration"

#End Region

    ''' <summary>
    ''' OnConfigure is raised at most once per click and only after every check passes, so a
    ''' listener never receives values that break the ordering or range rules below.
    ''' </summary>
    Private Sub pbAccept_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles pbAccept.Click
        Dim fn As New daFunctions
        ' -50 is what gets sent when the temperature box is empty or not numeric. Such text is
        ' skipped rather than rejected, so the -15..40 check only ever applies to a parsed value.
        Dim temperature As Decimal = -50
        Dim checkTemp As Integer = 0

        If rtbTemp.Text <> "" AndAlso IsNumeric(rtbTemp.Text) Then
            checkTemp = 1
        End If
        If checkTemp <> 0 Then
            temperature = fn.GetCDec(rtbTemp.Text)
            ' The bounds are inclusive: 40 and -15 pass, while 40.5 and -16 are rejected.
            If temperature < -15 OrElse temperature > 40 Then
                rlMessage.Text = My.Resources.SG_workingRange
                Beep()
                Exit Sub
            End If

        End If
        Dim testo1 As String = rtbTesto1.Text
        Dim color1 As Color = rbColor1.BackColor
        Dim testo2 As String = ""
        Dim testo3 As String = ""
        Dim testo4 As String = ""
        Dim color2 As Color = Color.White
        Dim color3 As Color = Color.White
        Dim color4 As Color = Color.White
        ' A level left blank keeps the Decimal default of 0, and its text and colour keep the
        ' empty string and white set above.
        Dim Yref2 As Decimal
        Dim Yref3 As Decimal
        Dim Yref4 As Decimal

        Dim P2 As Decimal
        Dim P3 As Decimal
        Dim P4 As Decimal
        ' Comparing with "" is a string comparison that is true for any non-empty text. Text made
        ' only of spaces gets through here and then fails IsNumeric.
        If rtbYRef2.Text > "" Then
            If IsNumeric(rtbYRef2.Text) = True Then
                Yref2 = fn.GetCDec(rtbYRef2.Text)
                testo2 = rtbTesto2.Text
                color2 = rbColor2.BackColor
            Else
                rlMessage.Text = My.Resources.SG_displaymodeValueReference2
                Beep()
                Exit Sub
            End If
        End If

        If rtbYRef3.Text > "" Then
            If IsNumeric(rtbYRef3.Text) = True Then
                Yref3 = fn.GetCDec(rtbYRef3.Text)
                ' Levels must rise strictly. When the second level is blank, Yref2 is 0, so a
                ' third level of 0 or -5 is rejected.
                If Yref3 > Yref2 Then
                    testo3 = rtbTesto3.Text
                    color3 = rbColor3.BackColor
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

        ' The third level's text is tested again here. A fourth level with the third left blank
        ' fails IsNumeric("") and shows the fourth-level message. A fourth value equal to the
        ' third, such as 10 after 10, is also rejected.
        If rtbYRef4.Text > "" Then
            '------- check valori YREf3 e Y ref4
            If IsNumeric(rtbYRef3.Text) = True AndAlso IsNumeric(rtbYRef4.Text) Then
                Yref4 = fn.GetCDec(rtbYRef4.Text)
                If Yref4 > Yref3 Then
                    testo4 = rtbTesto4.Text
                    color4 = rbColor4.BackColor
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

        '---------------------------

        If rtbP2.Text > "" Then
            ' P2 to P4 follow the same rising rule as the reference levels and reuse their
            ' messages. If both a level and its P value are filled, the same text and colour are
            ' assigned twice, so either one alone is enough to carry them.
            If IsNumeric(rtbP2.Text) = True Then
                P2 = fn.GetCDec(rtbP2.Text)
                testo2 = rtbTesto2.Text
                color2 = rbColor2.BackColor
            Else
                'Messaggio di input errato
                rlMessage.Text = My.Resources.SG_displaymodeValueReference2
                Beep()
                Exit Sub
            End If
        End If

        If rtbP3.Text > "" Then
            If IsNumeric(rtbP3.Text) = True Then
                P3 = fn.GetCDec(rtbP3.Text)
                If P3 > P2 Then
                    testo3 = rtbTesto3.Text
                    color3 = rbColor3.BackColor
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
            '------- check valori P3 e P4
            If IsNumeric(rtbP3.Text) = True AndAlso IsNumeric(rtbP4.Text) Then
                P4 = fn.GetCDec(rtbP4.Text)
                If P4 > P3 Then
                    testo4 = rtbTesto4.Text
                    color4 = rbColor4.BackColor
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

        ' Sample time and memories are required only while the memories box is shown.
        If rtbSampleMemories.Visible = True Then
            ' AndAlso short-circuits, so the conversion only runs on text that IsNumeric accepted.
            ' Values are rounded, so "1.5" is checked as 2 against 1..99 and 1..240, while the raw text is
            ' what gets passed on.
            If rtbSampleTime.Text <> "" AndAlso IsNumeric(rtbSampleTime.Text) AndAlso rtbSampleMemories.Text <> "" AndAlso IsNumeric(rtbSampleMemories.Text) _
               AndAlso Math.Round(CDbl(rtbSampleTime.Text)) >= 1 AndAlso Math.Round(CDbl(rtbSampleTime.Text)) <= 99 AndAlso Math.Round(CDbl(rtbSampleMemories.Text)) >= 1 AndAlso Math.Round(CDbl(rtbSampleMemories.Text)) <= 240 Then

                'If MclDuration is visible (there is the this field in the graphic sheet, in the left corner of the right side) then is mandatory:
                If rtbMCLDuration.Visible = True Then
                    ' The rounded mcl duration must lie in 60..14400. For example, 59.6 rounds to
                    ' 60 and passes, while 59.4 rounds to 59 and fails.
                    If rtbMCLDuration.Text <> "" AndAlso IsNumeric(rtbMCLDuration.Text) AndAlso Math.Round(CDbl(rtbMCLDuration.Text)) >= 60 AndAlso Math.Round(CDbl(rtbMCLDuration.Text)) <= 14400 Then
                        ' The three middle values are passed as the raw box text, not the rounded
                        ' numbers used in the checks.
                        RaiseEvent OnConfigure(pr_analysisType, rtbSampleTime.Text, rtbSampleMemories.Text, rtbMCLDuration.Text, pr_displayMode, Yref2, Yref3, Yref4, P2, P3, P4, testo1, testo2, testo3, testo4, color1, color2, color3, color4, temperature, pr_new)
                    Else
                        rlMessage.Text = "Attention! Insert a correct value for mcl duration."
                        Beep()
                    End If
                Else
                    RaiseEvent OnConfigure(pr_analysisType, rtbSampleTime.Text, rtbSampleMemories.Text, "", pr_displayMode, Yref2, Yref3, Yref4, P2, P3, P4, testo1, testo2, testo3, testo4, color1, color2, color3, color4, temperature, pr_new)
                End If
            Else
                rlMessage.Text = "Attention! Insert a correct value for sample time and memories."
                Beep()
                Exit Sub
            End If
        ElseIf rtbMCLDuration.Visible = True Then 'If MclDuration is visible (there is the this field in the graphic sheet, in the left corner of the right side)
            ' This branch is reached only when the memories box is hidden, so sample time and
            ' memories go out empty and only mcl duration is checked, with the same 60..14400
            ' rule.
            If rtbMCLDuration.Text <> "" AndAlso IsNumeric(rtbMCLDuration.Text) AndAlso Math.Round(CDbl(rtbMCLDuration.Text)) >= 60 AndAlso Math.Round(CDbl(rtbMCLDuration.Text)) <= 14400 Then
                RaiseEvent OnConfigure(pr_analysisType, "", "", rtbMCLDuration.Text, pr_displayMode, Yref2, Yref3, Yref4, P2, P3, P4, testo1, testo2, testo3, testo4, color1, color2, color3, color4, temperature, pr_new)
            Else
                rlMessage.Text = "Attention! Insert a correct value for mcl duration."
                Beep()
            End If
        Else
            ' Neither box is shown, so no time fields are checked and only the levels, texts,
            ' colours and temperature carry data.
            RaiseEvent OnConfigure(pr_analysisType, "", "", "", pr_displayMode, Yref2, Yref3, Yref4, P2, P3, P4, testo1, testo2, testo3, testo4, color1, color2, color3, color4, temperature, pr_new)
        End If
    End Sub

    ''' <summary>
    ''' Pressing shows LightGray. MouseUp returns to the hover Silver because the pointer is still
    ''' over the box, and MouseLeave restores the resting WhiteSmoke.
    ''' </summary>
    Private Sub pbAccept_MouseDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles pbAccept.MouseDown
        pbAccept.BackColor = Color.LightGray
    End Sub
    Private Sub pbAccept_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles pbAccept.MouseEnter
        pbAccept.BackColor = Color.Silver
    End Sub
    Private Sub pbAccept_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles pbAccept.MouseLeave
        pbAccept.BackColor = Color.WhiteSmoke
    End Sub
    Private Sub pbAccept_MouseUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles pbAccept.MouseUp
        pbAccept.BackColor = Color.Silver
    End Sub

    ''' <summary>
    ''' Cancel uses the same three colour states as Accept: WhiteSmoke at rest, Silver while hovered
    ''' and LightGray while pressed.
    ''' </summary>
    Private Sub pbCancel_MouseDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles pbCancel.MouseDown
        pbCancel.BackColor = Color.LightGray
    End Sub
    Private Sub pbCancel_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles pbCancel.MouseEnter
        pbCancel.BackColor = Color.Silver
    End Sub
    Private Sub pbCancel_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles pbCancel.MouseLeave
        pbCancel.BackColor = Color.WhiteSmoke
    End Sub
    Private Sub pbCancel_MouseUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles pbCancel.MouseUp
        pbCancel.BackColor = Color.Silver
    End Sub
End Class
End Namespace
