' Loads the analysis selected in rgvAnalysis into the rgvAnalysisSamples grid and the udgGrafico
' chart for the rfProjects2 form. It reads the selected row's values, then fetches the analysis
' note, the samples table and the sample-type tables through pr_dbFunctions. It picks the visible
' sample columns by the row's Type and builds a chart label from precipitation, PercMCM and
' Type-specific extras. It draws the samples series with GraphicAdd. For MCL and DIT, it checks
' the 4h, 24h and INF values and may add a second, extrapolated forecast series. It then rewrites
' the MCPerc cells, and leaves pr_lastAnaId, pr_lastAnaDescr and pr_note set for the rest of the
' form to read.
#Region " Imports "

Imports ValdaVo.DA.SystemsLibrary
Imports ValdaVo.DA.DTO
Imports System.Runtime.Serialization.Formatters.Binary
Imports ValdaVo.DA.Config
Imports ValdaVo.DA.DAQLibrary
Imports System.IO.Ports
Imports System.Net.NetworkInformation
Imports System.Net.Sockets
Imports ValdaVo.DA
Imports ValdaVo.TeltaVan
Imports ValdaVo.DA.DAQLibrary.TimeBase
Imports System.Management
Imports Telerik.WinControls.UI

#End Region 'Imports

Partial Public Class rfProjects2
    Inherits Telerik.WinControls.UI.RadForm

#Region " Private Methods & Functions "

    ''' <summary>
    ''' Shows the first selected analysis in the samples grid and the graph. Nothing happens when no
    ''' row is selected or pr_dbEnabled is False. Any exception in the body is caught and its message
    ''' shown; the grid and graph keep whatever was applied before the failing step.
    ''' </summary>
    Private Sub prs_viewAnalysis()
        ' Filled only in the SAT branch with ipt present; reset to empty when ipt is missing or
        ' not positive.
        Dim msgAreaCheckIss As String = ""
        ' Reset again just before GetAnalysisSamples; for MCL/DIT with a valid forecast it is
        ' later handed to prf_newExtrapolation.
        Dim forecastDT As DataTable = Nothing
        ' True when the "claristar" module is not enabled; the flag only selects which sample-type
        ' set GetSampleTypesDS returns.
        Dim isFinlandStationsEnabled As Boolean = Not RabInfo.IsModuleEnabled("claristar")

        ' Only the first selected row is used, even when the grid allows several selected rows.
        If rgvAnalysis.SelectedRows IsNot Nothing AndAlso rgvAnalysis.SelectedRows.Count > 0 Then
            Dim msg As String
            Dim smplDataSet As DataSet
            Dim MeasurementPrecip, precipitation, PercMCM, StartMeasure As Decimal
            Dim i As Integer
            Dim ex As Exception
            If pr_dbEnabled Then
                Try
                    ' For MCC, percentage mode is switched off before any series is added; nothing
                    ' in this method switches it back on for other types.
                    If rgvAnalysis.SelectedRows(0).Cells("Type").Value = "MCC" AndAlso udgGrafico.PercentageMode Then
                        udgGrafico.PercentageMode = False
                    End If
                    ' These are form-level fields, so the last viewed id and description outlive
                    ' this call. A failure later in the Try still leaves them updated.
                    pr_lastAnaId = CInt(rgvAnalysis.SelectedRows(0).Cells("anaId").Value)
                    pr_lastAnaDescr = CStr(rgvAnalysis.SelectedRows(0).Cells("description").Value)

                    pr_note = pr_dbFunctions.LoadAnalysisNote(pr_lastAnaId)

                    forecastDT = Nothing
                    ' The returned table becomes the grid's DataSource. Each GraphicAdd below
                    ' casts that DataSource back to DataTable, so any other type makes the cast
                    ' throw into the Catch.
                    rgvAnalysisSamples.DataSource = pr_dbFunctions.GetAnalysisSamples(CInt(rgvAnalysis.SelectedRows(0).Cells("anaId").Value), forecastDT)
                    rgvAnalysisSamples.Refresh()
                    ' The sample-type tables are looked up by name. DataTableCollection returns
                    ' Nothing for an unknown name, so the chart would receive Nothing.
                    smplDataSet = pr_dbFunctions.GetSampleTypesDS(isFinlandStationsEnabled)
                    udgGrafico.SampleTypeDT = smplDataSet.Tables("sampleTypeTable")
                    udgGrafico.SampleTypeParametersDT = smplDataSet.Tables("sampleTypeParametersTable")
                    ' A DBNull in StartMeasure or precipitation makes CDec throw, and the Catch
                    ' shows the message before anything is drawn.
                    StartMeasure = CDec(rgvAnalysis.SelectedRows(0).Cells("StartMeasure").Value())
                    precipitation = CDec(rgvAnalysis.SelectedRows(0).Cells("precipitation").Value())
                    ' Computed once here, before the MCL/DIT branch reuses the precipitation
                    ' variable, so every label shows the original ratio. Example: precipitation
                    ' -12.5 and StartMeasure 250 give |-1250 / 250| = 5.0, shown as "5.0%". A
                    ' StartMeasure of zero throws on the division, and the Catch reports it.
                    PercMCM = Math.Abs((precipitation * 100) / StartMeasure)

                    ' There is no Case Else, so an unlisted Type refreshes the samples grid but
                    ' leaves the column visibility from the previous selection and adds no series.
                    Select Case rgvAnalysis.SelectedRows(0).Cells("Type").Value
                        Case "FST"
                            rgvAnalysisSamples.Columns("MCTemperature").IsVisible = True
                            rgvAnalysisSamples.Columns("MCPerc").IsVisible = True
                            rgvAnalysisSamples.Columns("Temperature").IsVisible = False
                            rgvAnalysisSamples.Columns("InKHTMeasure").IsVisible = False
                            rgvAnalysisSamples.Columns("OutKHTMeasure").IsVisible = False
                            rgvAnalysisSamples.MasterTemplate.AutoSizeColumnsMode = GridViewAutoSizeColumnsMode.HeaderAndCells
                            udgGrafico.GraphicAdd(pr_lastAnaId, CStr(rgvAnalysis.SelectedRows(0).Cells("description").Value), _
                                                  "W. SAT / " & Format(rgvAnalysis.SelectedRows(0).Cells("precipitation").Value, "###0.0") _
                                                      & " µS " & Format(PercMCM, "#0.0") & "% / T.:" _
                                                      & Format(rgvAnalysis.SelectedRows(0).Cells("saturationTemperature").Value, "###0.00") & " °C", _
                                                  "", CInt(rgvAnalysis.SelectedRows(0).Cells("typId").Value), "FST", _
                                                  CType(rgvAnalysisSamples.DataSource, DataTable), pr_filterPointsCount, False, 0)
                        ' MCC is the only type that hides MCPerc, so the MCPerc loop at the end is
                        ' skipped for it.
                        Case "MCC"
                            rgvAnalysisSamples.Columns("MCTemperature").IsVisible = True
                            rgvAnalysisSamples.Columns("MCPerc").IsVisible = False
                            rgvAnalysisSamples.Columns("Temperature").IsVisible = False
                            rgvAnalysisSamples.Columns("InKHTMeasure").IsVisible = False
                            rgvAnalysisSamples.Columns("OutKHTMeasure").IsVisible = False
                            rgvAnalysisSamples.MasterTemplate.AutoSizeColumnsMode = GridViewAutoSizeColumnsMode.HeaderAndCells
                            udgGrafico.GraphicAdd(pr_lastAnaId, CStr(rgvAnalysis.SelectedRows(0).Cells("description").Value), _
                                                  "MCC / " & Format(rgvAnalysis.SelectedRows(0).Cells("precipitation").Value, "###0.0") _
                                                      & " µS " & Format(PercMCM, "#0.0") & "% / T.:" _
                                                      & Format(rgvAnalysis.SelectedRows(0).Cells("saturationTemperature").Value, "###0.00") & " °C", _
                                                  "", CInt(rgvAnalysis.SelectedRows(0).Cells("typId").Value), "MCC", _
                                                  CType(rgvAnalysisSamples.DataSource, DataTable), pr_filterPointsCount, False, 0)
                        ' SAT shows all five managed columns and appends optional IPT and CHECK
                        ' ISS parts to its label.
                        Case "SAT"
                            rgvAnalysisSamples.Columns("MCTemperature").IsVisible = True
                            rgvAnalysisSamples.Columns("MCPerc").IsVisible = True
                            rgvAnalysisSamples.Columns("Temperature").IsVisible = True
                            rgvAnalysisSamples.Columns("InKHTMeasure").IsVisible = True
                            rgvAnalysisSamples.Columns("OutKHTMeasure").IsVisible = True
                            rgvAnalysisSamples.MasterTemplate.AutoSizeColumnsMode = GridViewAutoSizeColumnsMode.HeaderAndCells

                            ' AndAlso stops before the "> 0" comparison when ipt is DBNull, so
                            ' missing and non-positive ipt both yield an empty suffix.
                            If Not IsDBNull(rgvAnalysis.SelectedRows(0).Cells("ipt").Value) AndAlso rgvAnalysis.SelectedRows(0).Cells("ipt").Value > 0 Then
                                ' The suffix holds the saturation from GetIPTSaturation formatted
                                ' to one decimal, then the text returned by GetSaturationStability
                                ' for the saturation temperature and ipt.
                                msg = " / IPT SAT:" & Format(pr_dbFunctions.GetIPTSaturation(CDec(rgvAnalysis.SelectedRows(0).Cells("ipt").Value)), "###0.0") _
                                      & " °C / " _
                                      & pr_dbFunctions.GetSaturationStability(CDec(rgvAnalysis.SelectedRows(0).Cells("saturationTemperature").Value), CDec(rgvAnalysis.SelectedRows(0).Cells("ipt").Value), msgAreaCheckIss)
                            Else
                                msg = ""
                                msgAreaCheckIss = ""
                            End If

                            ' CHECK ISS is added only when the "iss" module is enabled and areadif
                            ' is present and positive. Example: areadif 3.456 appends " / CHECK
                            ' ISS:3.46".
                            If RabInfo.IsModuleEnabled("iss") Then
                                If Not IsDBNull(rgvAnalysis.SelectedRows(0).Cells("areadif").Value) AndAlso rgvAnalysis.SelectedRows(0).Cells("areadif").Value > 0 Then
                                    msg = msg & " / CHECK ISS:" & Format(rgvAnalysis.SelectedRows(0).Cells("areadif").Value, "#####0.00")
                                End If
                            End If

                            udgGrafico.GraphicAdd(pr_lastAnaId, CStr(rgvAnalysis.SelectedRows(0).Cells("description").Value), _
                                                  "SAT / " & Format(rgvAnalysis.SelectedRows(0).Cells("precipitation").Value, "###0.0") _
                                                      & " µS " & Format(PercMCM, "#0.0") & "% / T.:" _
                                                      & Format(rgvAnalysis.SelectedRows(0).Cells("saturationTemperature").Value, "###0.00") & " °C" _
                                                      & msg, _
                                                  "", CInt(rgvAnalysis.SelectedRows(0).Cells("typId").Value), "SAT", _
                                                  CType(rgvAnalysisSamples.DataSource, DataTable), pr_filterPointsCount, False, 0)
                        Case "MCO"
                            rgvAnalysisSamples.Columns("MCTemperature").IsVisible = True
                            rgvAnalysisSamples.Columns("MCPerc").IsVisible = True
                            rgvAnalysisSamples.Columns("Temperature").IsVisible = False
                            rgvAnalysisSamples.Columns("InKHTMeasure").IsVisible = False
                            rgvAnalysisSamples.Columns("OutKHTMeasure").IsVisible = False
                            rgvAnalysisSamples.MasterTemplate.AutoSizeColumnsMode = GridViewAutoSizeColumnsMode.HeaderAndCells
                            udgGrafico.GraphicAdd(pr_lastAnaId, CStr(rgvAnalysis.SelectedRows(0).Cells("description").Value), _
                                                  "MCO / " & Format(rgvAnalysis.SelectedRows(0).Cells("precipitation").Value, "###0.0") _
                                                        & " µS " & Format(PercMCM, "#0.0") & "%", _
                                                  "", CInt(rgvAnalysis.SelectedRows(0).Cells("typId").Value), "MCO", _
                                                  CType(rgvAnalysisSamples.DataSource, DataTable), pr_filterPointsCount, False, 0)
                        Case "IST"
                            rgvAnalysisSamples.Columns("MCTemperature").IsVisible = True
                            rgvAnalysisSamples.Columns("MCPerc").IsVisible = True
                            rgvAnalysisSamples.Columns("Temperature").IsVisible = False
                            rgvAnalysisSamples.Columns("InKHTMeasure").IsVisible = False
                            rgvAnalysisSamples.Columns("OutKHTMeasure").IsVisible = False
                            rgvAnalysisSamples.MasterTemplate.AutoSizeColumnsMode = GridViewAutoSizeColumnsMode.HeaderAndCells
                            ' ISTCDisplay is set before GraphicAdd, and this method never sets it
                            ' back to False.
                            udgGrafico.ISTCDisplay = True
                            ' IST passes a second label where the fourth argument is empty for the
                            ' other types; it uses half the precipitation. Example: precipitation
                            ' 30 gives "ISTC / 15.0 µS".
                            udgGrafico.GraphicAdd(pr_lastAnaId, CStr(rgvAnalysis.SelectedRows(0).Cells("description").Value), _
                                                  "ISTC / " & Format(rgvAnalysis.SelectedRows(0).Cells("precipitation").Value, "###0.0") _
                                                    & " µS " & Format(PercMCM, "#0.0") & "%", "ISTC / " _
                                                    & Format(rgvAnalysis.SelectedRows(0).Cells("precipitation").Value / 2, "###0.0") _
                                                    & " µS " & Format(PercMCM, "#0.0") & "%", CInt(rgvAnalysis.SelectedRows(0).Cells("typId").Value), "IST", _
                                                  CType(rgvAnalysisSamples.DataSource, DataTable), pr_filterPointsCount, False, 0)
                        ' MCL and DIT share one branch; the Type cell text is put into the label
                        ' and passed to GraphicAdd as is.
                        Case "MCL", "DIT"
                            rgvAnalysisSamples.Columns("MCTemperature").IsVisible = True
                            rgvAnalysisSamples.Columns("MCPerc").IsVisible = True
                            rgvAnalysisSamples.Columns("Temperature").IsVisible = False
                            rgvAnalysisSamples.Columns("InKHTMeasure").IsVisible = False
                            rgvAnalysisSamples.Columns("OutKHTMeasure").IsVisible = False
                            rgvAnalysisSamples.MasterTemplate.AutoSizeColumnsMode = GridViewAutoSizeColumnsMode.HeaderAndCells
                            MeasurementPrecip = CDec(Math.Abs(rgvAnalysis.SelectedRows(0).Cells("precipitation").Value))
                            Dim forecastEvaluation As String = ""
                            ' Below 20 the chain is skipped and the low-precipitation resource
                            ' text becomes the evaluation.
                            If Math.Abs(MeasurementPrecip) < 20D Then
                                forecastEvaluation = My.Resources.PP_SystemMathAbsLowPrec
                            Else
                                ' Each stage must be at least the previous value and below
                                ' StartMeasure. Any failed stage replaces all text built so far
                                ' with the invalid-forecast resource.
                                precipitation = CDec(rgvAnalysis.SelectedRows(0).Cells("precipitation4").Value)
                                ' Worked trace: StartMeasure 300 and |precipitation| 50. With
                                ' precipitation4 60, the check passes (50 <= 60, 300 > 60) and
                                ' adds " At 4h: 60.0 µS".
                                If MeasurementPrecip <= precipitation And StartMeasure > precipitation Then
                                    forecastEvaluation &= "  At 4h: " & Format(precipitation, "###0.0") & " µS"
                                    MeasurementPrecip = precipitation
                                    precipitation = CDec(rgvAnalysis.SelectedRows(0).Cells("precipitation24").Value)
                                    ' Continuing the trace: precipitation24 70 passes (60 <= 70,
                                    ' 300 > 70) and adds " At 24h: 70.0 µS".
                                    If MeasurementPrecip <= precipitation And StartMeasure > precipitation Then
                                        forecastEvaluation &= "  At 24h: " & Format(precipitation, "###0.0") & " µS"
                                        MeasurementPrecip = precipitation
                                        precipitation = CDec(rgvAnalysis.SelectedRows(0).Cells("precipitationINF").Value)
                                        ' Continuing the trace: precipitationINF 65 fails because
                                        ' 70 <= 65 is false, so the evaluation becomes the
                                        ' invalid-forecast resource.
                                        If MeasurementPrecip <= precipitation And StartMeasure > precipitation Then
                                            forecastEvaluation &= "  At INF: " & Format(precipitation, "###0.0") & " µS"
                                        Else
                                            forecastEvaluation = My.Resources.PP_SystemMathAbsLowInvaFore
                                        End If
                                    Else
                                        forecastEvaluation = My.Resources.PP_SystemMathAbsLowInvaFore
                                    End If
                                Else
                                    forecastEvaluation = My.Resources.PP_SystemMathAbsLowInvaFore
                                End If
                            End If
                            ' With DisplayForecast off, the evaluation text computed above is
                            ' neither shown in the label nor used to draw a forecast curve.
                            If udgGrafico.DisplayForecast Then
                                udgGrafico.GraphicAdd(pr_lastAnaId, CStr(rgvAnalysis.SelectedRows(0).Cells("description").Value), _
                                                      (rgvAnalysis.SelectedRows(0).Cells("Type").Value + " ") _
                                                      + Format(Math.Abs(rgvAnalysis.SelectedRows(0).Cells("precipitation").Value), "###0.0") + " µS " _
                                                      + Format(PercMCM, "#0.0") + "% " _
                                                      + forecastEvaluation, _
                                                      "", CInt(rgvAnalysis.SelectedRows(0).Cells("typId").Value), CStr(rgvAnalysis.SelectedRows(0).Cells("Type").Value), _
                                                         CType(rgvAnalysisSamples.DataSource, DataTable), pr_filterPointsCount, False, 0)
                                ' The forecast curve is skipped only when the forecast is invalid.
                                If forecastEvaluation <> My.Resources.PP_SystemMathAbsLowInvaFore Then
                                    ' The extrapolation works on forecastDT as it stands after
                                    ' GetAnalysisSamples, with a span argument of 4 * 60 * 60.
                                    Dim forecastDT_Ext As DataTable = prf_newExtrapolation(forecastDT, 4 * 60 * 60)
                                    ' The negated id keeps this series' id apart from the samples
                                    ' series added just before, for a positive anaId. It passes a
                                    ' filter count of 1 instead of pr_filterPointsCount and uses
                                    ' the extrapolated table rather than the grid's DataSource.
                                    udgGrafico.GraphicAdd(-pr_lastAnaId, "Forecast " + rgvAnalysis.SelectedRows(0).Cells("description").Value, _
                                                          (rgvAnalysis.SelectedRows(0).Cells("Type").Value + " ") _
                                                          + Format(Math.Abs(rgvAnalysis.SelectedRows(0).Cells("precipitation").Value), "###0.0") + " µS " _
                                                          + Format(PercMCM, "#0.0") + "% " _
                                                          + forecastEvaluation, _
                                                          "", CInt(rgvAnalysis.SelectedRows(0).Cells("typId").Value), CStr(rgvAnalysis.SelectedRows(0).Cells("Type").Value), _
                                                             forecastDT_Ext, 1, False, 0)

                                End If
                            Else

                                ' Same series as the forecast-enabled path, but the label ends
                                ' after the percentage with no evaluation text.
                                udgGrafico.GraphicAdd(pr_lastAnaId, CStr(rgvAnalysis.SelectedRows(0).Cells("description").Value), _
                                                      (rgvAnalysis.SelectedRows(0).Cells("Type").Value + " ") _
                                                      + Format(Math.Abs(rgvAnalysis.SelectedRows(0).Cells("precipitation").Value), "###0.0") + " µS " _
                                                      + Format(PercMCM, "#0.0") + "% ", _
                                                      "", CInt(rgvAnalysis.SelectedRows(0).Cells("typId").Value), CStr(rgvAnalysis.SelectedRows(0).Cells("Type").Value), _
                                                        CType(rgvAnalysisSamples.DataSource, DataTable), pr_filterPointsCount, False, 0)
                            End If
                    End Select
                    ' Visibility here comes from the branch above, or from the previous selection
                    ' when Type matched no case.
                    If rgvAnalysisSamples.Columns("MCPerc").IsVisible Then
                        For i = 0 To rgvAnalysisSamples.Rows.Count - 1
                            ' Overwrites each row's MCPerc with the drop from StartMeasure as a
                            ' percentage. Example: StartMeasure 200 and MCMeasure 150 give |50 *
                            ' 100 / 200| = "25.00".
                            rgvAnalysisSamples.Rows(i).Cells("MCPerc").Value =
                                Format(Math.Abs((StartMeasure - rgvAnalysisSamples.Rows(i).Cells("MCMeasure").Value) * 100 / StartMeasure), "##0.00")
                        Next
                    End If
                Catch ex
                    ' The message box uses the form's caption as its title. Grid and chart changes
                    ' already applied stay in place.
                    MsgBox(ex.Message, MsgBoxStyle.Exclamation, Me.Text)
                End Try


            End If
        End If


    End Sub



#End Region 'Methods

End Class
