' Plots one sample's measurement table as a new curve on ugGraphic. The X axis is elapsed seconds,
' a sequence number or temperature, and the Y axis is raw, relative, percentage or differential
' values, chosen by the current display mode. The function first matches the analysis type to the
' mode, which may clear the graph and switch to relative mode, and then sets or blanks the title
' and creates the series. It then finds a base measurement and widens the pr_minX, pr_maxX,
' pr_minY and pr_maxY range fields, which stay set between calls. It applies that range through
' prs_scaleXY before any point is added, and attaches and redraws the series only after every
' filtered, thinned point is in place.
Imports TeltaVan
Imports Telerik.WinControls.UI

Partial Public Class ucDAQGrafico
    Inherits System.Windows.Forms.UserControl


#Region "Public"
    ''' <summary>
    ''' Returns False when the graph had to be cleared because the analysis type does not fit the
    ''' current mode, and True otherwise. The new curve is still drawn in both cases, so a False
    ''' result means earlier curves were removed, not that this one was skipped.
    ''' </summary>
    Public Function prf_graphicAdd(ByVal pSampleCode As String, ByVal pTitle As String, ByVal pSampleTypeId As Integer,
                            ByVal pAnalysisType As String, ByVal pSamplesDT As DataTable,
                            ByVal pFilterPointsCount As Integer, ByVal pDirect As Boolean, Optional ByVal pMin As Integer = 0) As Boolean

        ' The mode is read once here and read again only where a branch changes the radio buttons.
        ' Later steps compare against this local copy, not the controls.
        Dim w_displayMode As String = prf_displayMode()
        ' w_array is the buffer that daDAQGraphics fills with neighbouring points for filtering. A
        ' pFilterPointsCount below 3 gives two slots (0 to 1), and any other count n gives n+1
        ' slots, so a count of 5 gives six.
        Dim w_array(0 To 10) As Decimal
        If pFilterPointsCount < 3 Then
            ReDim w_array(0 To 1)
        Else
            ReDim w_array(0 To pFilterPointsCount)
        End If

        ' The range is reset only when the option is checked and pr_maxX still holds exactly
        ' 10000. Otherwise the scan below widens the range already stored from earlier curves, so
        ' the axes grow to cover every curve shown.
        Dim w_withScaleX As Boolean = False
        Dim w_withScaleY As Boolean = False
        If rcbScaleX.Checked AndAlso pr_maxX = 10000 Then
            w_withScaleX = True
        End If
        ' Y follows the same rule as X. The reset happens only when pr_maxY still equals -80000
        ' and the Y option is checked.
        If rcbScaleY.Checked AndAlso pr_maxY = -80000 Then
            w_withScaleY = True
        End If

        ' This becomes False in the branches below that call ClearGraphic, and it is what the
        ' function returns.
        Dim w_graphicAdd As Boolean = True

        ' Each analysis type allows only some display modes. MCO, MCC, FST, IST, MCL and DIT
        ' cannot be shown in SAT or DIF, and only SAT keeps the Differential and Saturation radio
        ' buttons available.
        Select Case pAnalysisType
            Case "MCO", "MCC", "FST", "IST"
                'SAT no permitido x el momento
                If w_displayMode = "SAT" Or w_displayMode = "DIF" Then
                    ' Checking rrbRelative changes what prf_displayMode returns, so the mode is
                    ' read again at the end of this block. Without that, the curve would be
                    ' plotted in the rejected SAT or DIF mode onto the cleared graph.
                    w_graphicAdd = False
                    Me.rrbRelative.IsChecked = True
                    ' For MCC the percentage box is left alone even when pr_perc is set, while the
                    ' MCL and DIT branch below checks it without that exception.
                    If pr_perc AndAlso pAnalysisType <> "MCC" Then Me.rcbPerc.Checked = True
                    Me.ugGraphic.ClearGraphic()
                    Me.GraphicRefresh()
                    w_displayMode = prf_displayMode()
                End If

                ' These radio buttons are hidden whether or not the graph was cleared above, so
                ' the user cannot switch this curve type into SAT or DIF later.
                Me.rrbDifferential.Visible = False
                Me.rrbSaturation.Visible = False

            Case "SAT"
                ' On an empty graph both SAT-only radio buttons are shown. With curves already
                ' present, the buttons are narrowed according to the mode those curves are in.
                If Me.ugGraphic.SeriesCount = 0 Then
                    'Todo por defecto, no quitamos la magnitud
                    Me.rrbDifferential.Visible = True
                    Me.rrbSaturation.Visible = True

                Else

                    ' The visibility of rrbDifferential tells whether earlier SAT curves left the
                    ' default magnitude in place. If it does, only Saturation is hidden; if not,
                    ' both buttons go.
                    If w_displayMode = "MCO" Or w_displayMode = "REL" Then
                        If Me.rrbDifferential.Visible Then
                            'Si está en el modo diferencial, es que la magnitud está por defecto
                            'por lo tanto si estoy en proceso de la visualización de muchas curvas
                            'quiero que la magnitud continue por defecto
                            Me.rrbSaturation.Visible = False
                        Else
                            'Solo tiene el valor por defecto MCO pues es la primera curva
                            'por lo tanto quitamos la magnitud
                            Me.rrbDifferential.Visible = False
                            Me.rrbSaturation.Visible = False
                        End If

                    ElseIf w_displayMode = "DIF" Then
                        Me.rrbSaturation.Visible = False
                    Else
                        ' The remaining case is SAT mode with curves already drawn. The graph is
                        ' cleared, but the mode is not read again, so this curve is still plotted
                        ' in SAT mode with three series.
                        w_graphicAdd = False
                        Me.ugGraphic.ClearGraphic()
                    End If
                End If
            ' This mirrors the MCO branch, except that the percentage box is checked before
            ' rrbRelative is set, and MCC has no special case here.
            Case "MCL", "DIT"
                'SAT no permitido
                If w_displayMode = "SAT" Or w_displayMode = "DIF" Then
                    w_graphicAdd = False
                    If pr_perc Then Me.rcbPerc.Checked = True
                    Me.rrbRelative.IsChecked = True
                    Me.ugGraphic.ClearGraphic()
                    Me.GraphicRefresh()
                    w_displayMode = prf_displayMode()
                End If

                Me.rrbDifferential.Visible = False
                Me.rrbSaturation.Visible = False

        End Select

        ' The first curve on an empty graph sets the sample type and the title and resets
        ' pr_warning. Later curves only pass through CheckSampleType, and the title is blanked as
        ' soon as curves with different titles are mixed.
        If Me.ugGraphic.SeriesCount = 0 Then
            pr_warning = False
            SetSampleType(pSampleTypeId, pAnalysisType)
            If pAnalysisType = "MCL" OrElse pAnalysisType = "DIT" Then
                ' For MCL and DIT the title is shortened to fit the graph width. The character
                ' count is the width integer-divided by the font size plus 2; for example, a width
                ' of 400 with a 10 point font gives 400 \ 12 = 33.
                ugGraphic.Title = daDAQGraphics.AdjustText(pTitle, 30, ugGraphic.Width \ (ugGraphic.Font.SizeInPoints + 2))
            Else
                ugGraphic.Title = pTitle
            End If
        Else
            CheckSampleType(pSampleTypeId, pAnalysisType)
            If pAnalysisType = "MCL" OrElse pAnalysisType = "DIT" Then
                ' The comparison uses the same shortened form as the first curve, so a repeated
                ' MCL or DIT title keeps the heading and any other title clears it.
                If ugGraphic.Title <> daDAQGraphics.AdjustText(pTitle, 30, ugGraphic.Width \ (ugGraphic.Font.SizeInPoints + 2)) Then
                    ugGraphic.Title = ""
                End If
            Else
                If ugGraphic.Title <> pTitle Then
                    ugGraphic.Title = ""
                End If
            End If
        End If

        'Creamos las series con el title, si el sampleCode tiene más de 10, pondremos los 5 primeros, dos puntos, y 5 finales
        'Se hace con esto porque pueden haber Product Code muy largos, y no se pueden utilizar para las series.
        Dim w_seriesMCO As Object
        Dim w_seriesKHTIn As Object = Nothing
        Dim w_seriesKHTOut As Object = Nothing
        ' SAT mode needs three series, one each for the MC, with-KHT and without-KHT measures. All
        ' other modes use a single series kept in w_seriesMCO, which DIF reuses for the In minus
        ' Out difference.
        If w_displayMode = "SAT" Then
            w_seriesMCO = ugGraphic.GetNewSeries(daDAQGraphics.AdjustText("(MCO)" & pSampleCode, 10, 20))
            w_seriesKHTIn = ugGraphic.GetNewSeries(daDAQGraphics.AdjustText("(With KHT)" & pSampleCode, 10, 20))
            w_seriesKHTOut = ugGraphic.GetNewSeries(daDAQGraphics.AdjustText("(Without KHT)" & pSampleCode, 10, 20))
        Else
            w_seriesMCO = ugGraphic.GetNewSeries(daDAQGraphics.AdjustText(pSampleCode, 10, 20))
        End If

        ' The percentage option turns MCO into MCP and REL into REP only after the series are
        ' created. Every later Select therefore sees MCP or REP, and SAT and DIF are never
        ' converted.
        If PercentageMode Then
            If w_displayMode = "MCO" Then
                w_displayMode = "MCP"
            ElseIf w_displayMode = "REL" Then
                w_displayMode = "REP"
            End If
        End If

        ' Only REL, MCP and REP use a base. With an empty table the base stays 0, but no row is
        ' plotted, so it is never used.
        Dim w_MCBase20 As Decimal
        If w_displayMode = "REL" Or w_displayMode = "MCP" Or w_displayMode = "REP" Then
            'Si es el modo relativo el valor será el de mcbase20
            If pSamplesDT.Rows.Count > 0 Then
                ' IST takes the base from row 40 when the table has more than 40 rows, and from
                ' the last row otherwise. With 25 rows the base is row 24's MCMeasure.
                If pAnalysisType = "IST" Then
                    'Desapareciendo
                    If pSamplesDT.Rows.Count > 40 Then
                        w_MCBase20 = CDec(pSamplesDT.Rows(40).Item("MCMeasure"))
                    Else
                        w_MCBase20 = CDec(pSamplesDT.Rows(pSamplesDT.Rows.Count - 1).Item("MCMeasure"))
                    End If

                Else
                    ' All other analysis types use the first row's MCMeasure as the base.
                    w_MCBase20 = CDec(pSamplesDT.Rows(0).Item("MCMeasure"))
                End If
            End If
        End If

        ' These start values let the min and max comparisons below replace them with the first
        ' real values seen.
        If w_withScaleX Then
            pr_minX = 10000
            pr_maxX = 0
        End If

        If w_withScaleY Then
            pr_minY = 80000
            pr_maxY = -80000
        End If

        Dim w_StartDate As Date
        ' A first row with a SampleTime after the fixed date literal selects the time-based
        ' branch, where X is seconds since that first row. Otherwise the Else branch below plots
        ' against the "sequence" column. SAT and DIF use temperature in both branches.
        If pSamplesDT.Rows.Count > 0 AndAlso Not IsDBNull(pSamplesDT.Rows(0).Item("SampleTime")) AndAlso pSamplesDT.Rows(0).Item("SampleTime") > #10/1/2008# Then
            w_StartDate = pSamplesDT.Rows(0).Item("SampleTime")

            ' The range scan uses the unfiltered column values for every row, including rows that
            ' the thinning below skips. Its results feed prs_scaleXY, not the plotted points.
            If rcbScaleX.Checked OrElse pDirect OrElse rcbScaleY.Checked Then
                'Mirem els originals
                For w_rowIndex = 0 To pSamplesDT.Rows.Count - 1
                    If rcbScaleX.Checked OrElse pDirect Then
                        Select Case w_displayMode
                            Case "MCO", "REL", "MCP", "REP"
                                ' X for the time modes is seconds from the first row, so a row 90
                                ' s after the first gives 90. Because the table is scanned from
                                ' row 0, pr_minX drops to at most 0 for a fresh range.
                                If pr_minX > DateDiff(DateInterval.Second, w_StartDate, pSamplesDT.Rows(w_rowIndex).Item("SampleTime")) Then
                                    pr_minX = DateDiff(DateInterval.Second, w_StartDate, pSamplesDT.Rows(w_rowIndex).Item("SampleTime"))
                                End If
                                If pr_maxX < DateDiff(DateInterval.Second, w_StartDate, pSamplesDT.Rows(w_rowIndex).Item("SampleTime")) Then
                                    pr_maxX = DateDiff(DateInterval.Second, w_StartDate, pSamplesDT.Rows(w_rowIndex).Item("SampleTime"))
                                End If
                            ' SAT and DIF put temperature on X in both branches.
                            Case "SAT", "DIF"
                                If pr_minX > pSamplesDT.Rows(w_rowIndex).Item("temperature") Then
                                    pr_minX = pSamplesDT.Rows(w_rowIndex).Item("temperature")
                                End If
                                If pr_maxX < pSamplesDT.Rows(w_rowIndex).Item("temperature") Then
                                    pr_maxX = pSamplesDT.Rows(w_rowIndex).Item("temperature")
                                End If
                        End Select
                    End If

                    If rcbScaleY.Checked Then
                        Select Case w_displayMode
                            Case "MCO"
                                If pr_minY > pSamplesDT.Rows(w_rowIndex).Item("MCMeasure") Then
                                    pr_minY = pSamplesDT.Rows(w_rowIndex).Item("MCMeasure")
                                End If
                                If pr_maxY < pSamplesDT.Rows(w_rowIndex).Item("MCMeasure") Then
                                    pr_maxY = pSamplesDT.Rows(w_rowIndex).Item("MCMeasure")
                                End If
                            Case "REL"
                                ' The REL range subtracts the full base without dividing by
                                ' w_divisor, unlike the points added later. With the ISTC4 option
                                ' on, the plotted values and this range therefore use different
                                ' bases.
                                If pr_minY > (pSamplesDT.Rows(w_rowIndex).Item("MCMeasure") - w_MCBase20) Then
                                    pr_minY = pSamplesDT.Rows(w_rowIndex).Item("MCMeasure") - w_MCBase20
                                End If
                                If (pr_maxY < pSamplesDT.Rows(w_rowIndex).Item("MCMeasure") - w_MCBase20) Then
                                    pr_maxY = pSamplesDT.Rows(w_rowIndex).Item("MCMeasure") - w_MCBase20
                                End If
                            Case "MCP"
                                ' The MCP range is the value as a percentage of the base. A
                                ' measure of 550 against a base of 500 gives 110, and the REP case
                                ' below turns that into 10.
                                If (pr_minY > ((pSamplesDT.Rows(w_rowIndex).Item("MCMeasure") * 100) / w_MCBase20)) Then
                                    pr_minY = ((pSamplesDT.Rows(w_rowIndex).Item("MCMeasure") * 100) / w_MCBase20)
                                End If
                                If (pr_maxY < ((pSamplesDT.Rows(w_rowIndex).Item("MCMeasure") * 100) / w_MCBase20)) Then
                                    pr_maxY = ((pSamplesDT.Rows(w_rowIndex).Item("MCMeasure") * 100) / w_MCBase20)
                                End If
                            Case "REP"
                                If (pr_minY > (((pSamplesDT.Rows(w_rowIndex).Item("MCMeasure") * 100) / w_MCBase20) - 100)) Then
                                    pr_minY = ((pSamplesDT.Rows(w_rowIndex).Item("MCMeasure") * 100) / w_MCBase20) - 100
                                End If
                                If (pr_maxY < (((pSamplesDT.Rows(w_rowIndex).Item("MCMeasure") * 100) / w_MCBase20) - 100)) Then
                                    pr_maxY = ((pSamplesDT.Rows(w_rowIndex).Item("MCMeasure") * 100) / w_MCBase20) - 100
                                End If
                            ' SAT shows three series on one axis, so the Y range must cover the
                            ' MC, InKHT and OutKHT columns together.
                            Case "SAT"
                                If (pr_minY > pSamplesDT.Rows(w_rowIndex).Item("MCMeasure")) Then
                                    pr_minY = pSamplesDT.Rows(w_rowIndex).Item("MCMeasure")
                                End If
                                If (pr_maxY < pSamplesDT.Rows(w_rowIndex).Item("MCMeasure")) Then
                                    pr_maxY = pSamplesDT.Rows(w_rowIndex).Item("MCMeasure")
                                End If

                                If (pr_minY > pSamplesDT.Rows(w_rowIndex).Item("InKHTMeasure")) Then
                                    pr_minY = pSamplesDT.Rows(w_rowIndex).Item("InKHTMeasure")
                                End If
                                If (pr_maxY < pSamplesDT.Rows(w_rowIndex).Item("InKHTMeasure")) Then
                                    pr_maxY = pSamplesDT.Rows(w_rowIndex).Item("InKHTMeasure")
                                End If

                                If (pr_minY > pSamplesDT.Rows(w_rowIndex).Item("OutKHTMeasure")) Then
                                    pr_minY = pSamplesDT.Rows(w_rowIndex).Item("OutKHTMeasure")
                                End If
                                If (pr_maxY < pSamplesDT.Rows(w_rowIndex).Item("OutKHTMeasure")) Then
                                    pr_maxY = pSamplesDT.Rows(w_rowIndex).Item("OutKHTMeasure")
                                End If

                            Case "DIF"
                                ' DIF ranges over the In minus Out difference per row. For
                                ' example, 300 and 280 give 20.
                                If (pr_minY > (pSamplesDT.Rows(w_rowIndex).Item("InKHTMeasure") - pSamplesDT.Rows(w_rowIndex).Item("OutKHTMeasure"))) Then
                                    pr_minY = pSamplesDT.Rows(w_rowIndex).Item("InKHTMeasure") - pSamplesDT.Rows(w_rowIndex).Item("OutKHTMeasure")
                                End If
                                If (pr_maxY < (pSamplesDT.Rows(w_rowIndex).Item("InKHTMeasure") - pSamplesDT.Rows(w_rowIndex).Item("OutKHTMeasure"))) Then
                                    pr_maxY = pSamplesDT.Rows(w_rowIndex).Item("InKHTMeasure") - pSamplesDT.Rows(w_rowIndex).Item("OutKHTMeasure")
                                End If
                        End Select
                    End If
                Next

                ' In direct mode the X axis is given a minimum span: a maximum of at least 240 on
                ' time or sequence axes and at least 24 on temperature axes. A curve that ends at
                ' 90 s still shows 0 to 240.
                If pDirect AndAlso pr_maxX < 240 AndAlso w_displayMode <> "SAT" AndAlso w_displayMode <> "DIF" Then
                    pr_maxX = 240
                ElseIf pDirect AndAlso pr_maxX < 24 Then
                    If w_displayMode = "SAT" OrElse w_displayMode = "DIF" Then
                        pr_maxX = 24
                    End If
                End If

                ' In direct mode pr_minX is pulled down to pMin when it lies above it; it is never
                ' raised. The two branches give the same result for every mode, because for
                ' non-temperature axes a value equal to pMin stays as it is.
                If pDirect AndAlso pr_minX > pMin AndAlso w_displayMode <> "SAT" AndAlso w_displayMode <> "DIF" Then
                    pr_minX = pMin
                ElseIf pDirect AndAlso pr_minX >= pMin Then
                    If w_displayMode = "SAT" OrElse w_displayMode = "DIF" Then
                        pr_minX = pMin
                    End If
                End If
            End If

            ' The range is applied only after every row has been scanned and before any point is
            ' added.
            prs_scaleXY(pDirect)

            Dim w_divisor As Decimal = 1
            Dim w_cntMovement As Integer
            Dim w_MCMeasure_filtered As Decimal
            Dim w_InKHTMeasure_filtered As Decimal
            Dim w_OutKHTMeasure_filtered As Decimal
            ' w_divisor goes to the filter and also divides the base in REL, MCP and REP. With
            ' ISTC4 shown and checked, the base is therefore halved.
            If rcbISTC4.Visible AndAlso rcbISTC4.IsChecked Then
                w_divisor = 2
            End If
            ' Every row passes through the thinning test below. Skipped rows add no point, but the
            ' rows shown can still draw on their neighbours through the filter.
            For w_rowIndex = 0 To pSamplesDT.Rows.Count - 1
                'Del seguent IF se'n pot desumir quina la seva finalitat es
                'que nomes agafa quatre valors aproximadament (al elegir o l'exactitud o un curva mes generica
                If w_rowIndex < pSamplesDT.Rows.Count - 5 And pSamplesDT.Rows.Count > 240 And w_rowIndex > 50 Then
                    ' Thinning applies only to tables with more than 240 rows, and never to rows 0
                    ' to 50 or the last five rows. Between them the loop keeps every 5th row up to
                    ' 300, every 20th to 1000, every 50th to 5000, every 100th to 10000 and every
                    ' 200th beyond. A 1000-row table plots 51 + 50 + 34 + 5 = 140 points.
                    If w_rowIndex > 10000 Then
                        If w_rowIndex Mod 200 <> 0 Then
                            Continue For
                        End If
                    ElseIf w_rowIndex > 5000 Then
                        If w_rowIndex Mod 100 <> 0 Then
                            Continue For
                        End If
                    ElseIf w_rowIndex > 1000 Then
                        If w_rowIndex Mod 50 <> 0 Then
                            Continue For
                        End If
                    ElseIf w_rowIndex > 300 Then
                        If w_rowIndex Mod 20 <> 0 Then
                            Continue For
                        End If
                    Else
                        If w_rowIndex Mod 5 <> 0 Then
                            Continue For
                        End If
                    End If
                End If
                ' The same w_array and w_cntMovement are reused for every column, so each
                ' FilterPoints call must follow straight after its own GetFilteringPoints call.
                ' SAT and DIF refill the buffer with InKHT and OutKHT only after the MC value has
                ' been taken.
                daDAQGraphics.GetFilteringPoints(pSamplesDT, w_cntMovement, w_array, w_rowIndex, "MCMeasure", w_divisor)
                w_MCMeasure_filtered = daDAQGraphics.FilterPoints(w_array, w_cntMovement)

                Select Case w_displayMode
                    Case "MCO"
                        ugGraphic.AddPoint(DateDiff(DateInterval.Second, w_StartDate, pSamplesDT.Rows(w_rowIndex).Item("SampleTime")), w_MCMeasure_filtered, w_seriesMCO)
                    Case "REL"
                        ' REL plots the filtered value minus the base over w_divisor. A value of
                        ' 520 against a base of 500 gives 20, or 270 when w_divisor is 2.
                        ugGraphic.AddPoint(DateDiff(DateInterval.Second, w_StartDate, pSamplesDT.Rows(w_rowIndex).Item("SampleTime")), (w_MCMeasure_filtered - (w_MCBase20 / w_divisor)), w_seriesMCO)
                    Case "MCP"
                        ' MCP plots the filtered value as a percentage of the base, after the base
                        ' is divided by w_divisor. A value of 550 against a base of 500 gives 110.
                        ugGraphic.AddPoint(DateDiff(DateInterval.Second, w_StartDate, pSamplesDT.Rows(w_rowIndex).Item("SampleTime")), (w_MCMeasure_filtered * 100 / (w_MCBase20 / w_divisor)), w_seriesMCO)
                    Case "REP"
                        ' REP is the MCP percentage less 100, so 550 against 500 gives 10 and a
                        ' value equal to the base gives 0.
                        ugGraphic.AddPoint(DateDiff(DateInterval.Second, w_StartDate, pSamplesDT.Rows(w_rowIndex).Item("SampleTime")), (((w_MCMeasure_filtered * 100) / (w_MCBase20 / w_divisor)) - 100), w_seriesMCO)
                    Case "SAT"
                        daDAQGraphics.GetFilteringPoints(pSamplesDT, w_cntMovement, w_array, w_rowIndex, "InKHTMeasure", w_divisor)
                        w_InKHTMeasure_filtered = daDAQGraphics.FilterPoints(w_array, w_cntMovement)
                        daDAQGraphics.GetFilteringPoints(pSamplesDT, w_cntMovement, w_array, w_rowIndex, "OutKHTMeasure", w_divisor)
                        w_OutKHTMeasure_filtered = daDAQGraphics.FilterPoints(w_array, w_cntMovement)

                        ' The three SAT series share the row's temperature as X, so the curves
                        ' line up point for point.
                        ugGraphic.AddPoint(pSamplesDT.Rows(w_rowIndex).Item("temperature"), w_MCMeasure_filtered, w_seriesMCO)
                        ugGraphic.AddPoint(pSamplesDT.Rows(w_rowIndex).Item("temperature"), w_InKHTMeasure_filtered, w_seriesKHTIn)
                        ugGraphic.AddPoint(pSamplesDT.Rows(w_rowIndex).Item("temperature"), w_OutKHTMeasure_filtered, w_seriesKHTOut)

                    Case "DIF"
                        daDAQGraphics.GetFilteringPoints(pSamplesDT, w_cntMovement, w_array, w_rowIndex, "InKHTMeasure", w_divisor)
                        w_InKHTMeasure_filtered = daDAQGraphics.FilterPoints(w_array, w_cntMovement)
                        daDAQGraphics.GetFilteringPoints(pSamplesDT, w_cntMovement, w_array, w_rowIndex, "OutKHTMeasure", w_divisor)
                        w_OutKHTMeasure_filtered = daDAQGraphics.FilterPoints(w_array, w_cntMovement)
                        ' DIF draws the difference of the two filtered KHT measures into the
                        ' single series. MC is filtered for every row even here, but its value is
                        ' not plotted.
                        ugGraphic.AddPoint(pSamplesDT.Rows(w_rowIndex).Item("temperature"), w_InKHTMeasure_filtered - w_OutKHTMeasure_filtered, w_seriesMCO)
                End Select

            Next

        Else
            ' This branch handles a first row whose SampleTime is missing or not after the fixed
            ' date. The scan and plotting match the time branch, except that non-temperature X
            ' values come from the "sequence" column.
            If rcbScaleX.Checked OrElse pDirect OrElse rcbScaleY.Checked Then
                'Mirem els originals
                For w_rowIndex = 0 To pSamplesDT.Rows.Count - 1
                    If rcbScaleX.Checked OrElse pDirect Then
                        Select Case w_displayMode
                            Case "MCO", "REL", "MCP", "REP"
                                ' The sequence value is converted to Integer before it is
                                ' compared, unlike the temperature values, which are compared as
                                ' stored.
                                Dim w_sequence As Integer = CInt(pSamplesDT.Rows(w_rowIndex).Item("sequence"))
                                If pr_minX > w_sequence Then
                                    pr_minX = w_sequence
                                End If
                                If pr_maxX < w_sequence Then
                                    pr_maxX = w_sequence
                                End If
                            Case "SAT", "DIF"
                                If pr_minX > pSamplesDT.Rows(w_rowIndex).Item("temperature") Then
                                    pr_minX = pSamplesDT.Rows(w_rowIndex).Item("temperature")
                                End If
                                If pr_maxX < pSamplesDT.Rows(w_rowIndex).Item("temperature") Then
                                    pr_maxX = pSamplesDT.Rows(w_rowIndex).Item("temperature")
                                End If
                        End Select
                    End If

                    If rcbScaleY.Checked Then
                        Select Case w_displayMode
                            Case "MCO"
                                If pr_minY > pSamplesDT.Rows(w_rowIndex).Item("MCMeasure") Then
                                    pr_minY = pSamplesDT.Rows(w_rowIndex).Item("MCMeasure")
                                End If
                                If pr_maxY < pSamplesDT.Rows(w_rowIndex).Item("MCMeasure") Then
                                    pr_maxY = pSamplesDT.Rows(w_rowIndex).Item("MCMeasure")
                                End If
                            Case "REL"
                                If pr_minY > (pSamplesDT.Rows(w_rowIndex).Item("MCMeasure") - w_MCBase20) Then
                                    pr_minY = pSamplesDT.Rows(w_rowIndex).Item("MCMeasure") - w_MCBase20
                                End If
                                If (pr_maxY < pSamplesDT.Rows(w_rowIndex).Item("MCMeasure") - w_MCBase20) Then
                                    pr_maxY = pSamplesDT.Rows(w_rowIndex).Item("MCMeasure") - w_MCBase20
                                End If

                            Case "MCP"
                                If (pr_minY > ((pSamplesDT.Rows(w_rowIndex).Item("MCMeasure") * 100) / w_MCBase20)) Then
                                    pr_minY = ((pSamplesDT.Rows(w_rowIndex).Item("MCMeasure") * 100) / w_MCBase20)
                                End If
                                If (pr_maxY < ((pSamplesDT.Rows(w_rowIndex).Item("MCMeasure") * 100) / w_MCBase20)) Then
                                    pr_maxY = ((pSamplesDT.Rows(w_rowIndex).Item("MCMeasure") * 100) / w_MCBase20)
                                End If
                            Case "REP"
                                If (pr_minY > (((pSamplesDT.Rows(w_rowIndex).Item("MCMeasure") * 100) / w_MCBase20) - 100)) Then
                                    pr_minY = ((pSamplesDT.Rows(w_rowIndex).Item("MCMeasure") * 100) / w_MCBase20) - 100
                                End If
                                If (pr_maxY < (((pSamplesDT.Rows(w_rowIndex).Item("MCMeasure") * 100) / w_MCBase20) - 100)) Then
                                    pr_maxY = ((pSamplesDT.Rows(w_rowIndex).Item("MCMeasure") * 100) / w_MCBase20) - 100
                                End If
                            Case "SAT"
                                If (pr_minY > pSamplesDT.Rows(w_rowIndex).Item("MCMeasure")) Then
                                    pr_minY = pSamplesDT.Rows(w_rowIndex).Item("MCMeasure")
                                End If
                                If (pr_maxY < pSamplesDT.Rows(w_rowIndex).Item("MCMeasure")) Then
                                    pr_maxY = pSamplesDT.Rows(w_rowIndex).Item("MCMeasure")
                                End If

                                If (pr_minY > pSamplesDT.Rows(w_rowIndex).Item("InKHTMeasure")) Then
                                    pr_minY = pSamplesDT.Rows(w_rowIndex).Item("InKHTMeasure")
                                End If
                                If (pr_maxY < pSamplesDT.Rows(w_rowIndex).Item("InKHTMeasure")) Then
                                    pr_maxY = pSamplesDT.Rows(w_rowIndex).Item("InKHTMeasure")
                                End If

                                If (pr_minY > pSamplesDT.Rows(w_rowIndex).Item("OutKHTMeasure")) Then
                                    pr_minY = pSamplesDT.Rows(w_rowIndex).Item("OutKHTMeasure")
                                End If
                                If (pr_maxY < pSamplesDT.Rows(w_rowIndex).Item("OutKHTMeasure")) Then
                                    pr_maxY = pSamplesDT.Rows(w_rowIndex).Item("OutKHTMeasure")
                                End If

                            Case "DIF"
                                If (pr_minY > (pSamplesDT.Rows(w_rowIndex).Item("InKHTMeasure") - pSamplesDT.Rows(w_rowIndex).Item("OutKHTMeasure"))) Then
                                    pr_minY = pSamplesDT.Rows(w_rowIndex).Item("InKHTMeasure") - pSamplesDT.Rows(w_rowIndex).Item("OutKHTMeasure")
                                End If
                                If (pr_maxY < (pSamplesDT.Rows(w_rowIndex).Item("InKHTMeasure") - pSamplesDT.Rows(w_rowIndex).Item("OutKHTMeasure"))) Then
                                    pr_maxY = pSamplesDT.Rows(w_rowIndex).Item("InKHTMeasure") - pSamplesDT.Rows(w_rowIndex).Item("OutKHTMeasure")
                                End If
                        End Select
                    End If
                Next

                If pDirect AndAlso pr_maxX < 240 AndAlso w_displayMode <> "SAT" AndAlso w_displayMode <> "DIF" Then
                    pr_maxX = 240
                ElseIf pDirect AndAlso pr_maxX < 24 Then
                    If w_displayMode = "SAT" OrElse w_displayMode = "DIF" Then
                        pr_maxX = 24
                    End If
                End If

                If pDirect AndAlso pr_minX > pMin AndAlso w_displayMode <> "SAT" AndAlso w_displayMode <> "DIF" Then
                    pr_minX = pMin
                ElseIf pDirect AndAlso pr_minX >= pMin Then
                    If w_displayMode = "SAT" OrElse w_displayMode = "DIF" Then
                        pr_minX = pMin
                    End If
                End If
            End If

            ' As in the time branch, the range is applied before any point of this curve is added.
            prs_scaleXY(pDirect)

            Dim w_divisor As Decimal = 1
            Dim w_cntMovement As Integer
            Dim w_MCMeasure_filtered As Decimal
            Dim w_InKHTMeasure_filtered As Decimal
            Dim w_OutKHTMeasure_filtered As Decimal
            If rcbISTC4.Visible AndAlso rcbISTC4.IsChecked Then
                w_divisor = 2
            End If
            For w_rowIndex = 0 To pSamplesDT.Rows.Count - 1
                ' These thresholds match the time branch, so both branches thin a table of a given
                ' size to the same rows.
                If w_rowIndex < pSamplesDT.Rows.Count - 5 And pSamplesDT.Rows.Count > 240 And w_rowIndex > 50 Then
                    If w_rowIndex > 10000 Then
                        If w_rowIndex Mod 200 <> 0 Then
                            Continue For
                        End If
                    ElseIf w_rowIndex > 5000 Then
                        If w_rowIndex Mod 100 <> 0 Then
                            Continue For
                        End If
                    ElseIf w_rowIndex > 1000 Then
                        If w_rowIndex Mod 50 <> 0 Then
                            Continue For
                        End If
                    ElseIf w_rowIndex > 300 Then
                        If w_rowIndex Mod 20 <> 0 Then
                            Continue For
                        End If
                    Else
                        If w_rowIndex Mod 5 <> 0 Then
                            Continue For
                        End If
                    End If
                End If
                daDAQGraphics.GetFilteringPoints(pSamplesDT, w_cntMovement, w_array, w_rowIndex, "MCMeasure", w_divisor)
                w_MCMeasure_filtered = daDAQGraphics.FilterPoints(w_array, w_cntMovement)

                Select Case w_displayMode
                    Case "MCO"
                        ' The X value here is the sequence cell as stored, while the range scan
                        ' above converted it with CInt. In this branch the base is also divided by
                        ' w_divisor for REL, MCP and REP.
                        ugGraphic.AddPoint(pSamplesDT.Rows(w_rowIndex).Item("sequence"), w_MCMeasure_filtered, w_seriesMCO)
                    Case "REL"
                        ugGraphic.AddPoint(pSamplesDT.Rows(w_rowIndex).Item("sequence"), (w_MCMeasure_filtered - (w_MCBase20 / w_divisor)), w_seriesMCO)
                    Case "MCP"
                        ugGraphic.AddPoint(pSamplesDT.Rows(w_rowIndex).Item("sequence"), ((w_MCMeasure_filtered * 100) / (w_MCBase20 / w_divisor)), w_seriesMCO)
                    Case "REP"
                        ugGraphic.AddPoint(pSamplesDT.Rows(w_rowIndex).Item("sequence"), ((((w_MCMeasure_filtered * 100) / (w_MCBase20 / w_divisor)) - 100)), w_seriesMCO)
                    Case "SAT"
                        daDAQGraphics.GetFilteringPoints(pSamplesDT, w_cntMovement, w_array, w_rowIndex, "InKHTMeasure", w_divisor)
                        w_InKHTMeasure_filtered = daDAQGraphics.FilterPoints(w_array, w_cntMovement)
                        daDAQGraphics.GetFilteringPoints(pSamplesDT, w_cntMovement, w_array, w_rowIndex, "OutKHTMeasure", w_divisor)
                        w_OutKHTMeasure_filtered = daDAQGraphics.FilterPoints(w_array, w_cntMovement)
                        ugGraphic.AddPoint(pSamplesDT.Rows(w_rowIndex).Item("temperature"), w_MCMeasure_filtered, w_seriesMCO)
                        ugGraphic.AddPoint(pSamplesDT.Rows(w_rowIndex).Item("temperature"), w_InKHTMeasure_filtered, w_seriesKHTIn)
                        ugGraphic.AddPoint(pSamplesDT.Rows(w_rowIndex).Item("temperature"), w_OutKHTMeasure_filtered, w_seriesKHTOut)
                    Case "DIF"
                        daDAQGraphics.GetFilteringPoints(pSamplesDT, w_cntMovement, w_array, w_rowIndex, "InKHTMeasure", w_divisor)
                        w_InKHTMeasure_filtered = daDAQGraphics.FilterPoints(w_array, w_cntMovement)
                        daDAQGraphics.GetFilteringPoints(pSamplesDT, w_cntMovement, w_array, w_rowIndex, "OutKHTMeasure", w_divisor)
                        w_OutKHTMeasure_filtered = daDAQGraphics.FilterPoints(w_array, w_cntMovement)
                        ugGraphic.AddPoint(pSamplesDT.Rows(w_rowIndex).Item("temperature"), w_InKHTMeasure_filtered - w_OutKHTMeasure_filtered, w_seriesMCO)
                End Select
            Next

        End If

        ' Series are attached only after all their points exist. In SAT mode the two KHT series
        ' follow the MC series, and in the other modes those two stay Nothing and are never added.
        Me.ugGraphic.AddSeries(w_seriesMCO)
        If w_displayMode = "SAT" Then
            Me.ugGraphic.AddSeries(w_seriesKHTIn)
            Me.ugGraphic.AddSeries(w_seriesKHTOut)
        End If

        ' A single redraw after all series are attached, so the graph is refreshed once for the
        ' whole curve.
        Me.ugGraphic.UpdateGraphic(True)

        ' False here means the graph was cleared during this call and only the new curve remains.
        Return w_graphicAdd
    End Function

#End Region


End Class
