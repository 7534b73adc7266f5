' Shows the analysis selected in rgvAnalysis. It loads that analysis's note and sample rows from
' PR_dbFunctions, binds the samples to rgvAnalysisSamples and hands the sample-type tables to the
' udgGrafico chart. The analysis type code picks which sample columns are visible and builds the
' label text for the curve added through GraphicAdd, from precipitation, percentage and
' temperature. For MCL and DIT analyses it also builds a forecast text from the 4h, 24h and INF
' measures, and when the chart shows forecasts it adds an extrapolated curve. Last, each visible
' MCPerc cell is filled with the drop from the start measure as a percentage.
Imports daDAQ, DA, System.Xml

Partial Public Class rfProjects
    Inherits Telerik.WinControls.UI.RadForm

#Region "View Analysis"

    ''' <summary>
    ''' Works only on the first selected row, and every cell is read by column name from it, so each
    ''' name used below must exist in the analysis grid.
    ''' </summary>
    Private Sub prs_viewAnalysis()
        ' Reset to empty when the SAT row has no positive ipt; otherwise it is passed to
        ' GetSaturationStability along with the ipt value.
        Dim loc_strNotation As String = ""
        ' Holds the negation of the claristar module check, and that negated value is what
        ' GetSampleTypesDS receives.
        Dim loc_claristar As Boolean = Not RabInfo.IsModuleEnabled("claristar")

        ' With no selection the method does nothing, not even the database check below.
        If Not rgvAnalysis.SelectedRows Is Nothing AndAlso rgvAnalysis.SelectedRows.Count > 0 Then

            ' When the database is off, the chart and both grids keep what they showed before.
            If Not PR_dbEnabled Then Exit Sub

            ' Any exception below ends the view and shows its message. Steps already done stay
            ' applied, e.g. PR_lastAnaId, PR_note and the grid data source. A DBNull start
            ' measure, a zero start measure or a missing column all end up here.
            Try

                ' MCC curves are added with percentage mode off; for other types the chart keeps
                ' its current mode.
                If rgvAnalysis.SelectedRows(0).Cells("Type").Value = "MCC" _
                AndAlso udgGrafico.PercentageMode Then udgGrafico.PercentageMode = False
                ' This id names the measured curve, and the MCL/DIT forecast curve uses its
                ' negation.
                PR_lastAnaId = CInt(rgvAnalysis.SelectedRows(0).Cells("anaId").Value)
                PR_lastAnaDescr = rgvAnalysis.SelectedRows(0).Cells("description").Value
                PR_note = PR_dbFunctions.LoadAnalysisNote(PR_lastAnaId)
                ' Starts as Nothing and is handed to GetAnalysisSamples. The MCL/DIT forecast
                ' later passes this same variable to prf_newExtrapolation, so whatever that call
                ' leaves in it is what gets extrapolated.
                Dim loc_sampleDT As DataTable = Nothing
                rgvAnalysisSamples.DataSource = PR_dbFunctions.GetAnalysisSamples(CInt(rgvAnalysis.SelectedRows(0).Cells("anaId").Value), loc_sampleDT)
                rgvAnalysisSamples.Refresh()

                Dim loc_ds As DataSet = PR_dbFunctions.GetSampleTypesDS(loc_claristar)

                udgGrafico.SampleTypeDT = loc_ds.Tables.Item("sampleTypeTable")
                udgGrafico.SampleTypeParametersDT = loc_ds.Tables.Item("sampleTypeParametersTable")

                Dim loc_initialMeasure, loc_sampleMeasure As Decimal
                Dim loc_dec, loc_absMeasure, loc_measureFin As Decimal
                Dim loc_descr As String
                Dim loc_strIPT As String
                Dim i As Integer

                loc_initialMeasure = rgvAnalysis.SelectedRows(0).Cells("StartMeasure").Value
                loc_sampleMeasure = rgvAnalysis.SelectedRows(0).Cells("precipitation").Value
                ' Precipitation as a share of the start measure, with the sign dropped. Start 2000
                ' and precipitation -150 give 7.5, shown as "7.5%" by the "#0.0" format below. A
                ' DBNull precipitation fails the Decimal conversion above and ends in the Catch.
                loc_dec = Math.Abs(loc_sampleMeasure * 100 / loc_initialMeasure)

                ' Each case sets the five optional sample columns and adds one curve, or two with
                ' a forecast. A type not listed adds nothing and leaves column visibility as the
                ' previous view set it, and that visibility then decides whether the MCPerc loop
                ' runs.
                Select Case rgvAnalysis.SelectedRows(0).Cells("Type").Value
                    Case "FST"
                        rgvAnalysisSamples.Columns("MCTemperature").IsVisible = True
                        rgvAnalysisSamples.Columns("MCPerc").IsVisible = True
                        rgvAnalysisSamples.Columns("Temperature").IsVisible = False
                        rgvAnalysisSamples.Columns("InKHTMeasure").IsVisible = False
                        rgvAnalysisSamples.Columns("OutKHTMeasure").IsVisible = False

                        rgvAnalysisSamples.MasterTemplate.AutoSizeColumnsMode = Telerik.WinControls.UI.GridViewAutoSizeColumnsMode.Fill
                        ' Label example: precipitation 150, start 2000 and saturationTemperature
                        ' -4.5 give "W. SAT / 150.0 µS 7.5% / T.:-4.50 °C". The empty string is
                        ' the second label, which only IST fills.
                        udgGrafico.GraphicAdd(PR_lastAnaId, rgvAnalysis.SelectedRows(0).Cells("description").Value, "W. SAT / " & _
                        Format(rgvAnalysis.SelectedRows(0).Cells("precipitation").Value, "###0.0") & " µS " & _
                        Format(loc_dec, "#0.0") & "% / T.:" & _
                        Format(rgvAnalysis.SelectedRows(0).Cells("saturationTemperature").Value, "###0.00") & " °C", _
                        "", _
                        CInt(rgvAnalysis.SelectedRows(0).Cells("typId").Value), "FST",
                        rgvAnalysisSamples.DataSource,
                        PR_filterPointsCount,
                        False)

                    Case "MCC"
                        rgvAnalysisSamples.Columns("MCTemperature").IsVisible = True
                        ' MCPerc stays hidden for MCC, so the percentage loop after the Select is
                        ' skipped for this type.
                        rgvAnalysisSamples.Columns("MCPerc").IsVisible = False
                        rgvAnalysisSamples.Columns("Temperature").IsVisible = False
                        rgvAnalysisSamples.Columns("InKHTMeasure").IsVisible = False
                        rgvAnalysisSamples.Columns("OutKHTMeasure").IsVisible = False

                        rgvAnalysisSamples.MasterTemplate.AutoSizeColumnsMode = Telerik.WinControls.UI.GridViewAutoSizeColumnsMode.Fill
                        udgGrafico.GraphicAdd(PR_lastAnaId, CStr(rgvAnalysis.SelectedRows(0).Cells("description").Value), _
                        "MCC / " & _
                        Format(rgvAnalysis.SelectedRows(0).Cells("precipitation").Value, "###0.0") & " µS " & _
                        Format(loc_dec, "#0.0") & "% / T.:" & _
                        Format(rgvAnalysis.SelectedRows(0).Cells("saturationTemperature").Value, "###0.00") & " °C", _
                        "", _
                        CInt(rgvAnalysis.SelectedRows(0).Cells("typId").Value), "MCC",
                        rgvAnalysisSamples.DataSource,
                        PR_filterPointsCount,
                        False)

                    Case "SAT"
                        rgvAnalysisSamples.Columns("MCTemperature").IsVisible = True
                        rgvAnalysisSamples.Columns("MCPerc").IsVisible = True
                        rgvAnalysisSamples.Columns("Temperature").IsVisible = True
                        rgvAnalysisSamples.Columns("InKHTMeasure").IsVisible = True
                        rgvAnalysisSamples.Columns("OutKHTMeasure").IsVisible = True

                        rgvAnalysisSamples.MasterTemplate.AutoSizeColumnsMode = Telerik.WinControls.UI.GridViewAutoSizeColumnsMode.Fill

                        ' OrElse checks DBNull first, so the <= 0 comparison never sees a DBNull
                        ' value. A missing or non-positive ipt leaves the IPT part out of the
                        ' label.
                        If IsDBNull(rgvAnalysis.SelectedRows(0).Cells("ipt").Value) _
                            OrElse rgvAnalysis.SelectedRows(0).Cells("ipt").Value <= 0 Then
                            loc_strIPT = ""
                            loc_strNotation = ""
                        Else
                            ' The IPT part reads " / IPT SAT:" plus the saturation from
                            ' GetIPTSaturation in "###0.0" form, then " °C / " and whatever
                            ' GetSaturationStability returns for this saturation temperature and
                            ' ipt.
                            loc_strIPT = " / IPT SAT:" & _
                            Format(PR_dbFunctions.GetIPTSaturation(rgvAnalysis.SelectedRows(0).Cells("ipt").Value), "###0.0") & " °C / " & _
                            PR_dbFunctions.GetSaturationStability(rgvAnalysis.SelectedRows(0).Cells("saturationTemperature").Value, rgvAnalysis.SelectedRows(0).Cells("ipt").Value, loc_strNotation)
                        End If

                        ' The ISS check is appended on its own, so a label can carry it even when
                        ' the IPT part is empty. It needs a positive areadif, which is again
                        ' checked for DBNull first.
                        If RabInfo.IsModuleEnabled("iss") Then

                            If Not IsDBNull(rgvAnalysis.SelectedRows(0).Cells("areadif").Value) _
                            AndAlso rgvAnalysis.SelectedRows(0).Cells("areadif").Value > 0 Then
                                loc_strIPT = loc_strIPT & " / CHECK ISS:" & _
                                Format(rgvAnalysis.SelectedRows(0).Cells("areadif").Value, "#####0.00")
                            End If

                        End If

                        ' SAT is the only label that gets the IPT and ISS text appended after the
                        ' temperature.
                        udgGrafico.GraphicAdd(PR_lastAnaId, CStr(rgvAnalysis.SelectedRows(0).Cells("description").Value), _
                        "SAT / " & _
                        Format(rgvAnalysis.SelectedRows(0).Cells("precipitation").Value, "###0.0") & " µS " & _
                        Format(loc_dec, "#0.0") & "% / T.:" & _
                        Format(rgvAnalysis.SelectedRows(0).Cells("saturationTemperature").Value, "###0.00") & " °C" & loc_strIPT, _
                        "", _
                        CInt(rgvAnalysis.SelectedRows(0).Cells("typId").Value), "SAT",
                        rgvAnalysisSamples.DataSource,
                        PR_filterPointsCount,
                        False)

                    Case "MCO"
                        rgvAnalysisSamples.Columns("MCTemperature").IsVisible = True
                        rgvAnalysisSamples.Columns("MCPerc").IsVisible = True
                        rgvAnalysisSamples.Columns("Temperature").IsVisible = False
                        rgvAnalysisSamples.Columns("InKHTMeasure").IsVisible = False
                        rgvAnalysisSamples.Columns("OutKHTMeasure").IsVisible = False

                        rgvAnalysisSamples.MasterTemplate.AutoSizeColumnsMode = Telerik.WinControls.UI.GridViewAutoSizeColumnsMode.Fill
                        ' The MCO label has no temperature part.
                        udgGrafico.GraphicAdd(PR_lastAnaId, CStr(rgvAnalysis.SelectedRows(0).Cells("description").Value), _
                        "MCO / " & _
                        Format(rgvAnalysis.SelectedRows(0).Cells("precipitation").Value, "###0.0") & " µS " & _
                        Format(loc_dec, "#0.0") & "%", _
                        "", _
                        CInt(rgvAnalysis.SelectedRows(0).Cells("typId").Value), "MCO",
                        rgvAnalysisSamples.DataSource,
                        PR_filterPointsCount,
                        False)

                    Case "IST"
                        rgvAnalysisSamples.Columns("MCTemperature").IsVisible = True
                        rgvAnalysisSamples.Columns("MCPerc").IsVisible = True
                        rgvAnalysisSamples.Columns("Temperature").IsVisible = False
                        rgvAnalysisSamples.Columns("InKHTMeasure").IsVisible = False
                        rgvAnalysisSamples.Columns("OutKHTMeasure").IsVisible = False

                        rgvAnalysisSamples.MasterTemplate.AutoSizeColumnsMode = Telerik.WinControls.UI.GridViewAutoSizeColumnsMode.Fill

                        ' Turned on before the curve is added.
                        udgGrafico.ISTCDisplay = True

                        ' The second label halves the precipitation but keeps the same percentage:
                        ' precipitation 150 and start 2000 give "ISTC / 150.0 µS 7.5%" and "ISTC /
                        ' 75.0 µS 7.5%".
                        udgGrafico.GraphicAdd(PR_lastAnaId, CStr(rgvAnalysis.SelectedRows(0).Cells("description").Value), _
                        "ISTC / " & _
                        Format(rgvAnalysis.SelectedRows(0).Cells("precipitation").Value, "###0.0") & " µS " & _
                        Format(loc_dec, "#0.0") & "%", _
                        "ISTC / " & _
                        Format(rgvAnalysis.SelectedRows(0).Cells("precipitation").Value / 2, "###0.0") & " µS " & _
                        Format(loc_dec, "#0.0") & "%", _
                        CInt(rgvAnalysis.SelectedRows(0).Cells("typId").Value), "IST",
                        rgvAnalysisSamples.DataSource,
                        PR_filterPointsCount,
                        False)

                    Case "MCL", "DIT"
                        rgvAnalysisSamples.Columns("MCTemperature").IsVisible = True
                        rgvAnalysisSamples.Columns("MCPerc").IsVisible = True
                        rgvAnalysisSamples.Columns("Temperature").IsVisible = False
                        rgvAnalysisSamples.Columns("InKHTMeasure").IsVisible = False
                        rgvAnalysisSamples.Columns("OutKHTMeasure").IsVisible = False

                        rgvAnalysisSamples.MasterTemplate.AutoSizeColumnsMode = Telerik.WinControls.UI.GridViewAutoSizeColumnsMode.Fill

                        ' The sign is dropped, so -150 and 150 go the same way through the checks
                        ' below.
                        loc_absMeasure = Math.Abs(rgvAnalysis.SelectedRows(0).Cells("precipitation").Value)

                        loc_descr = ""
                        ' Below 20 µS only the low-precipitation text is used, and no 4h, 24h or
                        ' INF values are read.
                        If Math.Abs(loc_absMeasure) < 20 Then
                            loc_descr = My.Resources.PP_SystemMathAbsLowPrec
                        Else
                            ' Each step needs the next measure to be at least the previous one and
                            ' still below the start measure. The first failure replaces all text
                            ' gathered so far with the invalid-forecast text. With start 2000 and
                            ' precipitation 150, a 4h of 180, 24h of 210 and INF of 230 give "  At
                            ' 4h: 180.0 µS  At 24h: 210.0 µS  At INF: 230.0 µS", while a 24h of
                            ' 170 gives the invalid text. A DBNull here fails CDec and ends in the
                            ' Catch.
                            loc_measureFin = CDec(rgvAnalysis.SelectedRows(0).Cells("precipitation4").Value)
                            If loc_absMeasure <= loc_measureFin And loc_initialMeasure > loc_measureFin Then
                                loc_descr = loc_descr & "  At 4h: " & Format(loc_measureFin, "###0.0") & " µS"
                                loc_absMeasure = loc_measureFin
                                loc_measureFin = CDec(rgvAnalysis.SelectedRows(0).Cells("precipitation24").Value)
                                If loc_absMeasure <= loc_measureFin And loc_initialMeasure > loc_measureFin Then
                                    loc_descr = loc_descr & "  At 24h: " & Format(loc_measureFin, "###0.0") & " µS"
                                    loc_absMeasure = loc_measureFin
                                    loc_measureFin = CDec(rgvAnalysis.SelectedRows(0).Cells("precipitationINF").Value)
                                    If loc_absMeasure <= loc_measureFin And loc_initialMeasure > loc_measureFin Then
                                        loc_descr = loc_descr & "  At INF: " & Format(loc_measureFin, "###0.0") & " µS"
                                    Else
                                        loc_descr = My.Resources.PP_SystemMathAbsLowInvaFore
                                    End If
                                Else
                                    loc_descr = My.Resources.PP_SystemMathAbsLowInvaFore
                                End If
                            Else
                                loc_descr = My.Resources.PP_SystemMathAbsLowInvaFore
                            End If
                        End If

                        ' With forecasts on, the label carries loc_descr; with them off, it is
                        ' left out.
                        If udgGrafico.DisplayForecast Then
                            udgGrafico.GraphicAdd(PR_lastAnaId, _
                                rgvAnalysis.SelectedRows(0).Cells("description").Value, _
                                rgvAnalysis.SelectedRows(0).Cells("Type").Value + " " + _
                                Format(Math.Abs(rgvAnalysis.SelectedRows(0).Cells("precipitation").Value), "###0.0") + " µS " + _
                                Format(loc_dec, "#0.0") + "% " + _
                                loc_descr, _
                                "", _
                                CInt(rgvAnalysis.SelectedRows(0).Cells("typId").Value),
                                CStr(rgvAnalysis.SelectedRows(0).Cells("Type").Value),
                                rgvAnalysisSamples.DataSource,
                                PR_filterPointsCount,
                                False)
                            ' Only the invalid-forecast text stops the forecast curve. The
                            ' PP_SystemMathAbsLowPrec text never matches it.
                            If loc_descr <> My.Resources.PP_SystemMathAbsLowInvaFore Then
                                ' Extrapolates the sample table kept from GetAnalysisSamples, not
                                ' the grid's data source.
                                Dim loc_currentMeasuresExtrapolatedDT As DataTable = prf_newExtrapolation(loc_sampleDT, 14400)
                                ' The forecast curve uses the negated analysis id, so for any
                                ' nonzero id it stays apart from the measured curve. It passes 1
                                ' where the measured curve passes PR_filterPointsCount.
                                udgGrafico.GraphicAdd(-PR_lastAnaId, _
                                    "Forecast " + rgvAnalysis.SelectedRows(0).Cells("description").Value, _
                                    rgvAnalysis.SelectedRows(0).Cells("Type").Value + " " + _
                                    Format(Math.Abs(rgvAnalysis.SelectedRows(0).Cells("precipitation").Value), "###0.0") + " µS " + _
                                    Format(loc_dec, "#0.0") + "% " + _
                                    loc_descr, _
                                    "", _
                                    CInt(rgvAnalysis.SelectedRows(0).Cells("typId").Value),
                                    CStr(rgvAnalysis.SelectedRows(0).Cells("Type").Value),
                                    loc_currentMeasuresExtrapolatedDT,
                                    1,
                                    False)
                            End If
                        Else
                            ' Same measured curve as in the forecast branch, but without the
                            ' forecast text, and no forecast curve is added.
                            udgGrafico.GraphicAdd(PR_lastAnaId, _
                            rgvAnalysis.SelectedRows(0).Cells("description").Value, _
                            rgvAnalysis.SelectedRows(0).Cells("Type").Value + " " + _
                            Format(Math.Abs(rgvAnalysis.SelectedRows(0).Cells("precipitation").Value), "###0.0") + " µS " + _
                            Format(loc_dec, "#0.0") + "% ", _
                            "", _
                            CInt(rgvAnalysis.SelectedRows(0).Cells("typId").Value),
                            CStr(rgvAnalysis.SelectedRows(0).Cells("Type").Value),
                            rgvAnalysisSamples.DataSource,
                            PR_filterPointsCount,
                            False)
                        End If

                End Select

                ' Runs for every type that left MCPerc visible, which among the listed cases is
                ' all but MCC. The value is written into each row's cell as formatted text, not as
                ' a number.
                If rgvAnalysisSamples.Columns("MCPerc").IsVisible Then
                    For i = 0 To rgvAnalysisSamples.Rows.Count - 1
                        ' Example: start 2000, MCMeasure 1850 gives "7.50". A zero start measure
                        ' throws and lands in the Catch below.
                        rgvAnalysisSamples.Rows(i).Cells("MCPerc").Value = Format(Math.Abs(((loc_initialMeasure - rgvAnalysisSamples.Rows(i).Cells("MCMeasure").Value) * 100) / loc_initialMeasure), "##0.00")
                    Next
                End If

            Catch ex As Exception
                ' Shows the message with the form's caption as the box title.
                MsgBox(ex.Message, MsgBoxStyle.Exclamation, Me.Text)

            End Try

        End If

    End Sub


#End Region


End Class
