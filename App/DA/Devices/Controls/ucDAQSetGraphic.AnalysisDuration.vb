' Shows the analysis duration as hh:mm:ss and can copy the total seconds into rtbXMax. The total
' is either sample time times sample memories or a direct MCL duration, depending on which text
' box is visible. Each of the three TextChanged handlers refreshes the duration with pRefreshMax
' True, so editing any input rewrites the X maximum.
Imports Telerik.WinControls.UI

Namespace DA.Devices.Controls
Partial Public Class ucDAQSetGraphic
    Inherits System.Windows.Forms.UserControl

    ''' <summary>
    ''' Carries the whole chart configuration in one call: analysis settings, X range, five Y
    ''' reference/position pairs, four labels and colours, temperature, and the pNew flag.
    ''' </summary>
    Public Delegate Sub OnConfigureEventHandler(ByVal pAnalysisType As String, ByVal pSampleTime As String, ByVal pSampleMemories As String, ByVal pSampleMclMax As String, ByVal pDisplayMode As String, ByVal pXMin As Integer, ByVal pXMax As Integer,
                             ByVal pYRef1 As Decimal, ByVal pYRef2 As Decimal, ByVal pYRef3 As Decimal, ByVal pYRef4 As Decimal, ByVal pYRef5 As Decimal,
                               ByVal pYP1 As Decimal, ByVal pYP2 As Decimal, ByVal pYP3 As Decimal, ByVal pYP4 As Decimal, ByVal pYP5 As Decimal,
                             ByVal pYText1 As String, ByVal pYText2 As String, ByVal pYText3 As String, ByVal pYText4 As String,
                             ByVal pYColor1 As System.Drawing.Color, ByVal pYColor2 As System.Drawing.Color, ByVal pYColor3 As System.Drawing.Color, ByVal pYColor4 As System.Drawing.Color, ByVal pTemperature As Decimal, ByVal pNew As Boolean)

    Public Delegate Sub OnCancelEventHandler(ByVal pNew As Boolean)

    ''' <summary>
    ''' Splits seconds into hours, minutes and seconds with integer division, e.g. 3725 gives 1,
    ''' (3725-3600)\60=2, 3725-60*62=5, so "01:02:05". Hours do not wrap at 24.
    ''' </summary>
    Private Function prf_timeFormat(ByVal pValue As Integer) As String
        Return Format(pValue \ 3600, "00") & ":" & Format((pValue - 3600 * (pValue \ 3600)) \ 60, "00") & ":" & Format((pValue - 60 * (pValue \ 60)), "00")
    End Function

    Private Sub prs_refreshDuration(ByVal pRefreshMax As Boolean)
        ' The sample-time box is checked first. If neither box is visible, the label keeps its old
        ' text.
        If rtbSampleTime.Visible Then
            ' IsNumeric and the empty check run before every conversion, and the range checks run
            ' before every CInt, so AndAlso stops at text CInt cannot convert. The limits keep the
            ' product at 23760 or less.
            If rtbSampleTime.Text > "" AndAlso IsNumeric(rtbSampleTime.Text) AndAlso rtbSampleMemories.Text > "" AndAlso IsNumeric(rtbSampleMemories.Text) AndAlso _
                Math.Round(CDbl(rtbSampleTime.Text)) >= 1 AndAlso Math.Round(CDbl(rtbSampleTime.Text)) <= 99 AndAlso Math.Round(CDbl(rtbSampleMemories.Text)) >= 1 AndAlso Math.Round(CDbl(rtbSampleMemories.Text)) <= 240 Then
                ' At the limits, 240 memories times 99 gives 23760 seconds, shown as 06:36:00.
                rlDuration.Text = "MCO ANALYSIS DURATION: " & prf_timeFormat(CInt(rtbSampleMemories.Text) * CInt(rtbSampleTime.Text))
                If pRefreshMax Then
                    ' For example, 240 memories at 10 gives an X maximum of 2400.
                    rtbXMax.Text = CStr(CInt(rtbSampleMemories.Text) * CInt(rtbSampleTime.Text))
                End If
            Else
                rlDuration.Text = ""
            End If
        ElseIf rtbMCLDuration.Visible Then
            ' The accepted range, 60 to 14400 seconds, displays as 00:01:00 to 04:00:00.
            If rtbMCLDuration.Text > "" AndAlso IsNumeric(rtbMCLDuration.Text) AndAlso _
                Math.Round(CDbl(rtbMCLDuration.Text)) >= 60 AndAlso Math.Round(CDbl(rtbMCLDuration.Text)) <= 14400 Then
                rlDuration.Text = "MCL ANALYSIS DURATION: " & prf_timeFormat(CInt(rtbMCLDuration.Text))
                If pRefreshMax Then
                    rtbXMax.Text = CStr(CInt(rtbMCLDuration.Text))
                End If
            Else
                ' Invalid or empty MCL text clears the label but leaves rtbXMax unchanged.
                rlDuration.Text = ""
            End If
        End If

    End Sub

    Private Sub rtbSampleTime_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rtbSampleTime.TextChanged
        prs_refreshDuration(True)
    End Sub

    Private Sub rtbSampleMemories_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rtbSampleMemories.TextChanged
        prs_refreshDuration(True)
    End Sub

    Private Sub rtbMCLDuration_TextChanged(sender As Object, e As EventArgs) Handles rtbMCLDuration.TextChanged
        prs_refreshDuration(True)
    End Sub

End Class
End Namespace
