' Shows a live analysis-duration estimate in this user control. Editing the sample time, sample
' memories or MCL duration box triggers prs_refreshDuration, which checks the visible inputs and
' writes an hh:mm:ss label or blanks it. The MCO inputs win whenever the sample-time box is
' visible. The delegates define cancel and configure callbacks, the latter carrying every
' configured setting.
#Region " Imports "


Imports Telerik.WinControls.UI


#End Region

Namespace DA.Devices.Controls
Partial Public Class ucDAQSetGraphic2
    Inherits System.Windows.Forms.UserControl


#Region " Constants "

#End Region

#Region " Delegates "

    Public Delegate Sub OnCancelEventHandler(ByVal pNew As Boolean)
    ''' <summary>
    ''' Carries the full configuration as separate arguments: analysis type, sample settings,
    ''' display mode, Y reference values, labels and colours, temperature, and the pNew flag.
    ''' </summary>
    Public Delegate Sub OnConfigureEventHandler(ByVal pAnalysisType As String, _
                                                ByVal pSampleTime As String, _
                                                ByVal pSampleMemories As String, _
                                                ByVal pSampleMclMax As String, _
                                                ByVal pDisplayMode As String, _
                                                ByVal pYRef2 As Decimal, _
                                                ByVal pYRef3 As Decimal, _
                                                ByVal pYRef4 As Decimal, _
                                                ByVal pYP2 As Decimal, _
                                                ByVal pYP3 As Decimal, _
                                                ByVal pYP4 As Decimal, _
                                                ByVal pYText1 As String, _
                                                ByVal pYText2 As String, _
                                                ByVal pYText3 As String, _
                                                ByVal pYText4 As String, _
                                                ByVal pYColor1 As Drawing.Color, _
                                                ByVal pYColor2 As Drawing.Color, _
                                                ByVal pYColor3 As Drawing.Color, _
                                                ByVal pYColor4 As Drawing.Color, _
                                                ByVal pTemperature As Decimal, _
                                                ByVal pNew As Boolean)

#End Region

#Region " Fields and Properties Region "

#Region " Form Fields "

#End Region

#End Region

#Region " Constructors Region "

#End Region

#Region " Private Methods Region "

    ''' <summary>
    ''' Splits a count of seconds with integer division into hours, minutes and seconds, each padded
    ''' to two digits; 3725 gives 01:02:05.
    ''' </summary>
    Private Function prf_timeFormat(ByVal pValue As Integer) As String
        Return Format(pValue \ 3600, "00") + ":" + _
               Format((pValue - (3600 * (pValue \ 3600))) \ 60, "00") + ":" + _
               Format(pValue - (60 * (pValue \ 60)), "00")
    End Function

    ''' <summary>
    ''' Picks MCO mode when the sample-time box is visible and MCL mode otherwise; if neither box is
    ''' visible the label keeps its current text.
    ''' </summary>
    Private Sub prs_refreshDuration(ByVal pRefreshMax As Boolean)

        If rtbSampleTime.Visible Then
            ' AndAlso short-circuits, so CDbl runs only on text that is non-empty and numeric.
            ' Rounded values must lie in 1 to 99 for time and 1 to 240 for memories. Sample time 5
            ' with 120 memories gives 600 seconds, shown as 00:10:00.
            If ((rtbSampleTime.Text > "") AndAlso (IsNumeric(rtbSampleTime.Text)) _
                AndAlso (rtbSampleMemories.Text > "") AndAlso (IsNumeric(rtbSampleMemories.Text)) _
                AndAlso Math.Round(CDbl(rtbSampleTime.Text)) >= 1 AndAlso Math.Round(CDbl(rtbSampleTime.Text)) <= 99 _
                AndAlso Math.Round(CDbl(rtbSampleMemories.Text)) >= 1 AndAlso Math.Round(CDbl(rtbSampleMemories.Text)) <= 240) Then
                rlDuration.Text = "MCO ANALYSIS DURATION: " + prf_timeFormat(CInt(rtbSampleMemories.Text) * CInt(rtbSampleTime.Text))
            Else
                ' Invalid or incomplete input blanks the label so a stale duration never stays on
                ' screen.
                rlDuration.Text = ""
            End If

        ElseIf rtbMCLDuration.Visible Then
            ' MCL duration is entered directly in seconds and must round to between 60 and 14400,
            ' so one minute to four hours; 14400 displays as 04:00:00.
            If ((rtbMCLDuration.Text > "") AndAlso (IsNumeric(rtbMCLDuration.Text)) _
                         AndAlso Math.Round(CDbl(rtbMCLDuration.Text)) >= 60 AndAlso Math.Round(CDbl(rtbMCLDuration.Text)) <= 4 * 60 * 60) Then
                rlDuration.Text = "MCL ANALYSIS DURATION: " + prf_timeFormat(CInt(rtbMCLDuration.Text))
            Else
                rlDuration.Text = ""
            End If
        End If
    End Sub

#Region " Events Handler Region "

    ''' <summary>
    ''' Each of the three handlers recalculates on every keystroke, so the label follows the text as
    ''' it is typed.
    ''' </summary>
    Private Sub rtbSampleTime_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rtbSampleTime.TextChanged
        prs_refreshDuration(True)
    End Sub

    Private Sub rtbSampleMemories_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rtbSampleMemories.TextChanged
        prs_refreshDuration(True)
    End Sub

    Private Sub rtbMCLDuration_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rtbMCLDuration.TextChanged
        prs_refreshDuration(True)
    End Sub

#End Region

#End Region

#Region " Public Methods Region "

#End Region

End Class
End Namespace
