' Fills a Telerik chart report with one curve per analysis chosen through report parameters.
' SetPaths must run first: it opens the analysis database, loads the sample-type tables into the
' graphics helper and clears DataSource so that the NeedDataSource handler runs when the report is
' processed. Without that call pr_enabled stays False and the handler draws nothing. The handler
' reads the Ids, axis, display-type and legend parameters and fetches the matching analysis rows
' and their samples. It divides measured values by 1.92, builds a label for each analysis type and
' adds each series to the shared daDAQGraphics object, which then draws onto chtGraphic.
Imports System.ComponentModel
Imports Telerik.Reporting
Imports Telerik.Reporting.Drawing
Imports DA.Controls.Graphics
Imports TeltaVan.Devices.Data
Imports TeltaVan.Devices.Signals
Imports DA.Devices.Controls
Imports Telerik.Reporting.Processing

Public Class repAnalysisGraphic2

    ''' <summary>
    ''' Gates the NeedDataSource handler; it becomes True only when OpenDB succeeds in SetPaths.
    ''' </summary>
    Protected pr_enabled As Boolean
    ''' <summary>
    ''' pr_baseGraphic wraps chtGraphic and pr_graphic draws through it; SetPaths recreates both on
    ''' every call.
    ''' </summary>
    Protected pr_baseGraphic As daBaseGraphicXY
    Protected pr_graphic As Controls.daDAQGraphics
    Protected pr_dbFunctions As daDAQDBSFunctions

    Protected pr_dbPath As String
    Protected pr_claristarPath As String

    ''' <summary>
    ''' Imposta le credenziali di accesso ai database
    ''' </summary>
    ''' <param name="pDBPath"></param>
    ''' <param name="pClaristarPath"></param>
    ''' <remarks></remarks>
    Public Sub SetPaths(pDBPath As String, pClaristarPath As String)

        Dim vSampleTypesDS As DataSet

        pr_dbPath = pDBPath
        pr_claristarPath = pClaristarPath

        ' Clearing DataSource makes Telerik raise NeedDataSource during processing, which is where
        ' the chart data is supplied.
        Me.Report.DataSource = Nothing
        ' Reset before reopening, so a failed OpenDB leaves the report disabled even after an
        ' earlier successful call.
        pr_enabled = False

        pr_baseGraphic = New daBaseGraphicXY(chtGraphic, "report")
        pr_graphic = New Controls.daDAQGraphics(pr_baseGraphic)

        pr_dbFunctions = New daDAQDBSFunctions
        ' Only the database path is passed; the other four arguments are empty strings.
        If pr_dbFunctions.OpenDB(pr_dbPath, "", "", "", "") = True Then
            pr_enabled = True
        End If

        If pr_enabled = True Then
            ' The comparison with "" is true for any non-empty string, so GetSampleTypesDS gets
            ' False only when the Claristar file actually exists.
            If pr_claristarPath > "" AndAlso System.IO.File.Exists(pr_claristarPath) = True Then
                vSampleTypesDS = pr_dbFunctions.GetSampleTypesDS(False)
            Else
                vSampleTypesDS = pr_dbFunctions.GetSampleTypesDS(True)
            End If
            ' The returned DataSet must contain tables with exactly these two names.
            pr_graphic.SampleTypeDT = vSampleTypesDS.Tables("sampleTypeTable")
            pr_graphic.SampleTypeParametersDT = vSampleTypesDS.Tables("sampleTypeParametersTable")
        End If

    End Sub

    Public Sub New()

        ' This call is required by the Telerik Reporting Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
    End Sub

    ''' <summary>
    ''' Carica il report
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub repAnalysisGraphic_NeedDataSource(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.NeedDataSource

        Dim vDT As DataTable
        Dim vAnalysisSamplesDT As DataTable
        Dim vSampleDT As DataTable
        Dim vSampleRow As DataRow
        Dim vFilter As String

        If pr_enabled = True Then

            ' Cleared on every processing pass so that repeated rendering does not stack series;
            ' the type id and graphic type stay 0 and "" unless a matching analysis is added
            ' below.
            pr_graphic.AnalysisClear()
            pr_graphic.GraphicSampleTypeId = 0
            pr_graphic.GraphicType = ""

            '#Region "Definizione report in Telerik Reporting"

            Dim rpt As Telerik.Reporting.Processing.Report = TryCast(sender, Telerik.Reporting.Processing.Report)

            ' Ids is a multi-value parameter, so its Value is an object array.
            Dim vAnalysisIds As Object() = DirectCast(rpt.Parameters("Ids").Value, Object())
            pr_graphic.AutomaticX = CBool(rpt.Parameters("AutomaticX").Value)
            pr_graphic.AutomaticY = CBool(rpt.Parameters("AutomaticY").Value)

            '#End Region

            vFilter = ""

            Dim i As Integer
            Dim vId As Integer
            ' Builds a comma list of the ids that parse as integers, e.g. "3","x","7" gives
            ' "3,7,", which is trimmed and wrapped into "analisi.ana_id in (3,7)".
            For i = 0 To vAnalysisIds.Count - 1
                If Integer.TryParse(CStr(vAnalysisIds(i)), vId) Then
                    vFilter &= CStr(vId) & ","
                End If
            Next

            ' With no parseable id, no query runs and the chart stays cleared, with legend and
            ' margin settings left unchanged.
            If vFilter > "" Then

                vFilter = Left(vFilter, Len(vFilter) - 1)
                vFilter = "analisi.ana_id in (" & vFilter & ")"
                vDT = pr_dbFunctions.GetAnalysisDT(vFilter, "")

                Dim vType As String = CStr(rpt.Parameters("DisplayType").Value)
                Dim vSampleTypeId As Integer = CInt(rpt.Parameters("typId").Value)

                Dim vFilterPointsCount As Integer
                Try
                    ' Any conversion failure, including a missing parameter, falls back to 1.
                    vFilterPointsCount = CInt(rpt.Parameters("FilterPointsCount").Value)
                Catch ex As Exception
                    vFilterPointsCount = 1
                End Try

                Dim vPercentageMode As Boolean
                ' MCP and REP are drawn as MCO and REL with percentage mode on; every other type
                ' turns percentage mode off.
                Select Case vType
                    Case "MCP"
                        vType = "MCO"
                        vPercentageMode = True
                    Case "REP"
                        vType = "REL"
                        vPercentageMode = True
                    Case Else
                        vPercentageMode = False
                End Select
                pr_graphic.PercentageMode = vPercentageMode

                ' Iterates the parameter ids rather than the query rows, so series follow the
                ' parameter order, and a repeated id adds the same analysis twice.
                For i = 0 To vAnalysisIds.Count - 1

                    vSampleRow = Nothing
                    ' Linear search in which the first row whose anaId equals the id wins; ids
                    ' with no row add nothing.
                    For Each vRow As Object In vDT.Rows
                        If vRow("anaId") = vAnalysisIds(i) Then
                            vSampleRow = vRow
                            Exit For
                        End If
                    Next

                    If Not vSampleRow Is Nothing Then

                        Dim vPrecipitation As Decimal
                        Dim vStartMeasure As Decimal
                        Dim vPerc As Decimal
                        Dim vForecast As String
                        vSampleDT = Nothing
                        ' vSampleDT is reset for each analysis and passed along with the id; the
                        ' MCL/DIT forecast later hands it to the extrapolation.
                        vAnalysisSamplesDT = pr_dbFunctions.GetAnalysisSamples(CInt(vSampleRow("anaId")), vSampleDT)

                        Dim u As Integer
                        ' Scales MCMeasure in place before the table reaches AnalysisAdd, e.g. 96
                        ' becomes 50.
                        For u = 0 To vAnalysisSamplesDT.Rows.Count - 1
                            vAnalysisSamplesDT.Rows(u).BeginEdit()
                            vAnalysisSamplesDT.Rows(u)("MCMeasure") = vAnalysisSamplesDT.Rows(u)("MCMeasure") / 1.92
                            vAnalysisSamplesDT.Rows(u).EndEdit()
                        Next

                        vStartMeasure = vSampleRow("StartMeasure") / 1.92
                        vPrecipitation = vSampleRow("precipitation") / 1.92
                        ' Both values are divided by 1.92, so the ratio equals raw precipitation
                        ' over raw start, e.g. -9.6 over 192 gives 5. A zero StartMeasure makes
                        ' this Decimal division throw.
                        vPerc = Math.Abs(vPrecipitation * 100 / vStartMeasure)

                        ' Only the listed types add a series; a row of any other type is skipped
                        ' silently.
                        Select Case vSampleRow("Type")

                            Case "FST"

                                ' The label prints the unscaled Precipitation while the percentage
                                ' comes from the scaled ratio.
                                pr_graphic.AnalysisAdd(vSampleRow("Description"), "W. SAT / " & Format(vSampleRow("Precipitation"), "###0.0") & " µS " & Format(vPerc, "#0.0") & "% / T.:" & Format(vSampleRow("SaturationTemperature"), "###0.00") & " °C", vSampleRow("typId"), "FST", vAnalysisSamplesDT, vFilterPointsCount)
                                ' vSampleTypeId and vType are the same on every iteration, so
                                ' these repeated assignments only record that at least one
                                ' analysis was added.
                                pr_graphic.GraphicSampleTypeId = vSampleTypeId
                                pr_graphic.GraphicType = vType

                            Case "MCC"

                                ' The change applies to the shared graphic object, so after an MCC
                                ' row percentage mode stays off for later analyses and for the
                                ' final drawing.
                                pr_graphic.PercentageMode = False
                                pr_graphic.AnalysisAdd(vSampleRow("Description"), "MCC / " & Format(vSampleRow("Precipitation"), "###0.0") & " µS " & Format(vPerc, "#0.0") & "% / T.:" & Format(vSampleRow("SaturationTemperature"), "###0.00") & " °C", vSampleRow("typId"), "MCC", vAnalysisSamplesDT, vFilterPointsCount)
                                pr_graphic.GraphicSampleTypeId = vSampleTypeId
                                pr_graphic.GraphicType = vType

                            Case "SAT"

                                Dim vIpt As String
                                Dim vStability As String
                                ' OrElse short-circuits, so the <= comparison never sees DBNull; a
                                ' null or non-positive Ipt leaves the IPT suffix empty.
                                If IsDBNull(vSampleRow("Ipt")) = True OrElse vSampleRow("Ipt") <= 0 Then
                                    vIpt = ""
                                    vStability = ""
                                Else
                                    vStability = ""
                                    vIpt = " / IPT SAT:" & Format(pr_dbFunctions.GetIPTSaturation(vSampleRow("Ipt")), "###0.0") & " °C / " & pr_dbFunctions.GetSaturationStability(vSampleRow("SaturationTemperature"), vSampleRow("Ipt"), vStability)
                                End If
                                pr_graphic.AnalysisAdd(vSampleRow("Description"), "SAT / " & Format(vSampleRow("Precipitation"), "###0.0") & " µS " & Format(vPerc, "#0.0") & "% / T.:" & Format(vSampleRow("SaturationTemperature"), "###0.00") & " °C" & vIpt, vSampleRow("typId"), "SAT", vAnalysisSamplesDT, vFilterPointsCount)
                                pr_graphic.GraphicSampleTypeId = vSampleTypeId
                                pr_graphic.GraphicType = vType

                            Case "IST"

                                ' Unlike the other types, the IST label prints Precipitation
                                ' divided by 1.92 and has no temperature.
                                pr_graphic.AnalysisAdd(vSampleRow("Description"), "IST / " & Format(vSampleRow("Precipitation") / 1.92, "###0.0") & " µS " & Format(vPerc, "#0.0") & "%", vSampleRow("typId"), "IST", vAnalysisSamplesDT, vFilterPointsCount)
                                pr_graphic.GraphicSampleTypeId = vSampleTypeId
                                pr_graphic.GraphicType = vType

                            Case "MCO"

                                pr_graphic.AnalysisAdd(vSampleRow("Description"), "MCO / " & Format(vSampleRow("Precipitation"), "###0.0") & " µS " & Format(vPerc, "#0.0") & "%", vSampleRow("typId"), "MCO", vAnalysisSamplesDT, vFilterPointsCount)
                                pr_graphic.GraphicSampleTypeId = vSampleTypeId
                                pr_graphic.GraphicType = vType

                            Case "MCL", "DIT"

                                ' The forecast is built only when the absolute precipitation is at
                                ' least 5. Each stage (4h, 24h, INF) must be no lower than the
                                ' previous value and, scaled, below the scaled start measure. Any failing
                                ' stage replaces the whole text, earlier stages included, with
                                ' "INVALID FORECASTING". For example, with precipitation -10,
                                ' start 100 and stages 12, 15, 18, all three are shown.
                                Dim vMin As Decimal = Math.Abs(vSampleRow("precipitation"))
                                vForecast = ""
                                ' e.g. a precipitation of -3 gives vMin 3, and only the
                                ' low-precipitation message is shown.
                                If vMin < 5 Then

                                    vForecast = "LOW PRECIPITATION - FORECASTING UNABLED"

                                Else

                                    Dim vPrecip As Decimal = vSampleRow("precipitation4")

                                    ' e.g. with precipitation -10 and precipitation4 of 8, 10 <= 8
                                    ' fails and the text becomes "INVALID FORECASTING" without
                                    ' checking the 24h or INF stages.
                                    If vMin <= vPrecip And vStartMeasure > vPrecip / 1.92 Then

                                        vPerc = Math.Abs(vPrecip / 1.92 * 100 / vStartMeasure)
                                        vForecast = vForecast & " At 4h: " & Format(vPrecip, "###0.0") & " µS" & Format(vPerc, "#0.0") & "%"
                                        vMin = vPrecip
                                        vPrecip = vSampleRow("precipitation24")

                                        If vMin <= vPrecip And vStartMeasure > vPrecip / 1.92 Then

                                            vPerc = Math.Abs(vPrecip / 1.92 * 100 / vStartMeasure)
                                            vForecast = vForecast & " At 24h: " & Format(vPrecip, "###0.0") & " µS" & Format(vPerc, "#0.0") & "%"
                                            vMin = vPrecip
                                            vPrecip = vSampleRow("precipitationINF")

                                            If vMin <= vPrecip And vStartMeasure > vPrecip / 1.92 Then

                                                vPerc = Math.Abs(vPrecip / 1.92 * 100 / vStartMeasure)
                                                vForecast = vForecast & " At INF: " & Format(vPrecip, "###0.0") & " µS" & Format(vPerc, "#0.0") & "%"

                                            Else

                                                vForecast = "INVALID FORECASTING"

                                            End If

                                        Else

                                            vForecast = "INVALID FORECASTING"

                                        End If

                                    Else

                                        vForecast = "INVALID FORECASTING"

                                    End If


                                End If

                                ' This percentage uses the scaled precipitation over the scaled
                                ' start measure, so it matches the one computed above.
                                vPrecipitation = vSampleRow("precipitation") / 1.92
                                vPerc = Math.Abs(vPrecipitation * 100 / vStartMeasure)
                                ' With DisplayForecast on, each analysis adds two series: the
                                ' measured samples labelled with the forecast text, and an
                                ' extrapolated series.
                                If CBool(rpt.Parameters("DisplayForecast").Value) = True Then
                                    pr_graphic.AnalysisAdd(vSampleRow("Description"), vSampleRow("Type") + " " + Format(Math.Abs(vSampleRow("Precipitation")), "###0.0") + " µS " + Format(vPerc, "#0.0") + "% " + vForecast, vSampleRow("typId"), vSampleRow("Type"), vAnalysisSamplesDT, vFilterPointsCount)
                                    ' The extrapolated series is built from vSampleDT with the
                                    ' argument 14400 and uses a filter count of 1 instead of the
                                    ' parameter value.
                                    pr_graphic.AnalysisAdd("Forecast " + vSampleRow("Description"), vSampleRow("Type") + " " + Format(Math.Abs(vSampleRow("Precipitation")), "###0.0") + " µS " + vForecast, vSampleRow("typId"), vSampleRow("Type"), daDAQExtrapolation.Extrapolation(pr_dbFunctions, vSampleDT, 14400), 1)
                                Else
                                    pr_graphic.AnalysisAdd(vSampleRow("Description"), vSampleRow("Type") + " " + Format(Math.Abs(vSampleRow("Precipitation")), "###0.0") + " µS " + Format(vPerc, "#0.0") + "% ", vSampleRow("typId"), vSampleRow("Type"), vAnalysisSamplesDT, vFilterPointsCount)
                                End If
                                pr_graphic.GraphicSampleTypeId = vSampleTypeId
                                pr_graphic.GraphicType = vType

                        End Select

                    End If

                Next

                ' SetDisplay, DisplayAllAnalysis and GraphicRefreshed are called in this order,
                ' after all series have been added and the type id, type and percentage mode are
                ' final.
                pr_graphic.SetDisplay()
                pr_graphic.DisplayAllAnalysis()
                pr_graphic.GraphicRefreshed()

                ' LegendPosition is an integer parameter cast directly to the AlignedPositions
                ' enum.
                chtGraphic.Legend.Appearance.Position.AlignedPosition = CType(CInt(rpt.Parameters("LegendPosition").Value), Telerik.Reporting.Charting.Styles.AlignedPositions)
                ' Fixes the plot area's left margin at 16% of the chart width.
                chtGraphic.PlotArea.Appearance.Dimensions.Margins.Left = New Telerik.Reporting.Charting.Styles.Unit("16%")

            End If

        End If


    End Sub

End Class
