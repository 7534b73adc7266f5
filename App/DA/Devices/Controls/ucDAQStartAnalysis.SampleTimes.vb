' Works out the sampling settings for the sample type picked in the combo box and turns them into
' a run duration shown on the control. prs_refreshSampleTimes takes sample time, sample memories
' and MCL maximum from an analysis-specific row, from the sample type row, or from the current
' values when a stored value is null or out of range. It also sets which buttons and image are
' shown. prs_calculateDuration reads those same values, checks them against the same ranges and
' writes the duration label for the checked analysis option, so it should run after a refresh to
' stay in step. prf_timeFormat renders the seconds.
Namespace DA.Devices.Controls
Partial Public Class ucDAQStartAnalysis
    Inherits System.Windows.Forms.UserControl

    Private Sub prs_refreshSampleTimes()
        If Me.rcbSampleType.SelectedIndex >= 0 Then
            ' The combo index is used directly as a row index, so the combo items must keep the
            ' same order as the rows of SampleTypesDT.
            Dim vSampleTypeRow As DataRow = Me.SampleTypesDT.Rows(Me.rcbSampleType.SelectedIndex)
            Dim vAnalysisRows As DataRow()
            Dim vSampleTypeCode As String

            If Me.pr_analysisType > "" Then
                ' Only the first matching row is used later; when it exists, it overrides the
                ' sample type's own defaults.
                vAnalysisRows = Me.pr_analysisTypeSampleType.Select("typId = " & vSampleTypeRow("typId") & " and anaType = '" & Me.pr_analysisType & "'")

                ' For IST and DIT, and whenever no analysis type is set, the new sample type and
                ' graphic set buttons are disabled.
                If Me.pr_analysisType = "IST" OrElse Me.pr_analysisType = "DIT" Then
                    Me.rbNewSampleType.Enabled = False
                    Me.rbGraphicSet.Enabled = False
                Else
                    Me.rbNewSampleType.Enabled = True
                    Me.rbGraphicSet.Enabled = True
                End If
            Else
                vAnalysisRows = Nothing
                Me.rbNewSampleType.Enabled = False
                Me.rbGraphicSet.Enabled = False
            End If

            ' IST ignores stored values: time is fixed at 60 and memories at 240 for typId 1,
            ' otherwise 120, giving 60 × 240 = 14400 s, shown as 04:00:00.
            If Me.rrbIST.IsChecked = True Then
                Me.pr_sampleTime = 60
                If vSampleTypeRow("typId") = 1 Then
                    Me.pr_sampleMemories = 240
                Else
                    Me.pr_sampleMemories = 120
                End If

                ' The valid MCL maximum is 60 to 14400 inclusive; OrElse short-circuits, so a
                ' DBNull value is never compared numerically.
                If IsDBNull(vSampleTypeRow("tip_samplemaxmcl")) OrElse vSampleTypeRow("tip_samplemaxmcl") < 60 OrElse vSampleTypeRow("tip_samplemaxmcl") > 60 * 240 Then
                    Me.pr_sampleMCLMax = Me.pr_currentSampleMCLMax
                Else
                    Me.pr_sampleMCLMax = vSampleTypeRow("tip_samplemaxmcl")
                End If

                vSampleTypeCode = vSampleTypeRow("Code")
                ' The image appears only for reserved types whose code starts with "claristar" in
                ' any letter case, and reserved types cannot be deleted.
                If vSampleTypeRow("tip_riservato") AndAlso vSampleTypeCode.ToLower.StartsWith("claristar") Then
                    Me.pbSampleType.Image = My.Resources.claristar

                Else
                    Me.pbSampleType.Image = Nothing

                End If

                If vSampleTypeRow("tip_riservato") Then
                    Me.rbSampleTypeDelete.Visible = False
                Else
                    Me.rbSampleTypeDelete.Visible = True
                End If


            Else
                If vAnalysisRows IsNot Nothing AndAlso vAnalysisRows.Length > 0 Then
                    ' The ranges 1–99 and 1–240 match the checks in prs_calculateDuration, so
                    ' accepted values always produce a duration.
                    If IsDBNull(vAnalysisRows(0)("sampletime")) OrElse vAnalysisRows(0)("sampletime") < 1 OrElse vAnalysisRows(0)("sampletime") > 99 Then
                        Me.pr_sampleTime = Me.pr_currentSampleTime
                    Else
                        Me.pr_sampleTime = vAnalysisRows(0)("sampletime")
                    End If
                    If IsDBNull(vAnalysisRows(0)("samplememories")) OrElse vAnalysisRows(0)("samplememories") < 1 OrElse vAnalysisRows(0)("samplememories") > 240 Then
                        Me.pr_sampleMemories = Me.pr_currentSampleMemories
                    Else
                        Me.pr_sampleMemories = vAnalysisRows(0)("samplememories")
                    End If

                Else
                    If IsDBNull(vSampleTypeRow("tip_sampletime")) OrElse vSampleTypeRow("tip_sampletime") < 1 OrElse vSampleTypeRow("tip_sampletime") > 99 Then
                        Me.pr_sampleTime = Me.pr_currentSampleTime
                    Else
                        Me.pr_sampleTime = vSampleTypeRow("tip_sampletime")
                    End If
                    If IsDBNull(vSampleTypeRow("tip_samplememories")) OrElse vSampleTypeRow("tip_samplememories") < 1 OrElse vSampleTypeRow("tip_samplememories") > 240 Then
                        Me.pr_sampleMemories = Me.pr_currentSampleMemories
                    Else
                        Me.pr_sampleMemories = vSampleTypeRow("tip_samplememories")
                    End If
                End If
                ' This applies the same MCL rule as the IST branch, whichever source supplied the
                ' time and memories.
                If IsDBNull(vSampleTypeRow("tip_samplemaxmcl")) OrElse vSampleTypeRow("tip_samplemaxmcl") < 60 OrElse vSampleTypeRow("tip_samplemaxmcl") > 60 * 240 Then
                    Me.pr_sampleMCLMax = Me.pr_currentSampleMCLMax
                Else
                    Me.pr_sampleMCLMax = vSampleTypeRow("tip_samplemaxmcl")
                End If

                vSampleTypeCode = vSampleTypeRow("Code")
                If vSampleTypeRow("tip_riservato") AndAlso vSampleTypeCode.ToLower.StartsWith("claristar") Then
                    Me.pbSampleType.Image = My.Resources.claristar

                Else
                    Me.pbSampleType.Image = Nothing

                End If

                If vSampleTypeRow("tip_riservato") Then
                    Me.rbSampleTypeDelete.Visible = False
                Else
                    Me.rbSampleTypeDelete.Visible = True
                End If

            End If

        Else
            ' With no selection, the sampling values stay as they were; only the delete button and
            ' image are cleared.
            Me.rbSampleTypeDelete.Visible = False
            Me.pbSampleType.Image = Nothing

        End If

    End Sub

    ''' <summary>
    ''' For example, 3725 gives 01:02:05; hours are not wrapped at 24, so 100 hours prints as 100.
    ''' </summary>
    Private Function prf_timeFormat(pValue As Integer) As String

        Return Format(pValue \ 3600, "00") & ":" & _
               Format((pValue - (3600 * (pValue \ 3600))) \ 60, "00") & ":" & _
               Format(pValue - (60 * (pValue \ 60)), "00")

    End Function

    Private Sub prs_calculateDuration()
        ' An empty, non-numeric or out-of-range value blanks the duration text instead of
        ' computing one.
        If Me.pr_sampleTime > "" AndAlso IsNumeric(Me.pr_sampleTime) AndAlso _
           Me.pr_sampleMemories > "" AndAlso IsNumeric(Me.pr_sampleMemories) AndAlso _
           CInt(Me.pr_sampleTime) >= 1 AndAlso CInt(Me.pr_sampleTime) <= 99 AndAlso _
           CInt(Me.pr_sampleMemories) >= 1 AndAlso CInt(Me.pr_sampleMemories) <= 240 Then

            ' For example, 120 memories × 60 s = 7200 s, shown as 02:00:00.
            Me.pr_mcoduration = "MCO ANALYSIS DURATION: " & prf_timeFormat(CInt(Me.pr_sampleMemories) * CInt(Me.pr_sampleTime))
        Else
            Me.pr_mcoduration = ""
        End If

        If Me.pr_sampleMCLMax > "" AndAlso IsNumeric(Me.pr_sampleMCLMax) AndAlso _
           CInt(Me.pr_sampleMCLMax) >= 60 AndAlso CInt(Me.pr_sampleMCLMax) <= 60 * 240 Then
            Me.pr_mclduration = "MCL ANALYSIS DURATION: " & prf_timeFormat(CInt(Me.pr_sampleMCLMax))
        Else
            Me.pr_mclduration = ""
        End If

        ' The first checked option in this order sets the label; if none is checked, the label
        ' keeps its old text. DIT uses 14400 × sample time, so 2 gives 08:00:00. FST and MCC use
        ' fixed times of 720 s (00:12:00) and 1440 s (00:24:00).
        If Me.rrbMCL.IsChecked Then
            Me.rlDuration.Text = Me.pr_mclduration
        ElseIf Me.rrbSAT.IsChecked OrElse Me.rrbMCO.IsChecked OrElse Me.rrbIST.IsChecked Then
            Me.rlDuration.Text = Me.pr_mcoduration
        ElseIf Me.rrbDIT.IsChecked Then
            Me.rlDuration.Text = "DIT DURATION: " & prf_timeFormat(14400 * CInt(Me.pr_sampleTime))
        ElseIf Me.rrbFST.IsChecked Then
            Me.rlDuration.Text = "WÜRDIG SATURATION DURATION: " & prf_timeFormat(60 * 12)
        ElseIf Me.rrbMCC.IsChecked Then
            Me.rlDuration.Text = "CALCIUM DURATION: " & prf_timeFormat(60 * 24)

        End If

    End Sub

End Class
End Namespace
