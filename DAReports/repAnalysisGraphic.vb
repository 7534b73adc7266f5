' Draws a Telerik report chart of one or more stored analyses, one curve per analysis with a label
' built from its precipitation figures. SetPaths must run before rendering: it opens the database,
' wraps chtGraphic in the graphic objects and loads the sample-type tables, recording in
' pr_enabled whether the database opened. When the report needs data, the NeedDataSource handler
' reads the report parameters, queries the selected analyses, adds their curves to pr_graphic and
' then draws them. If SetPaths was never called or the database failed to open, pr_enabled stays
' False and the handler draws nothing.
Partial Public Class repAnalysisGraphic
    Inherits Telerik.Reporting.Report

#Region "Protected Declarations"

    ''' <summary>
    ''' Set True only when OpenDB succeeds; it gates both the sample-type loading in SetPaths and
    ''' the whole NeedDataSource handler.
    ''' </summary>
    Protected pr_enabled As Boolean
    ''' <summary>
    ''' Chart adapter bound to chtGraphic; pr_graphic draws through it.
    ''' </summary>
    Protected pr_baseGraphic As Controls.Graphics.daBaseGraphicXY
    Protected pr_graphic As Controls.daDAQGraphics
    Protected pr_dbFunctions As TeltaVan.Devices.Data.daDAQDBSFunctions
    Protected pr_dbPath As String
    Protected pr_claristarPath As String

#End Region

#Region "Public functios"

    ''' <summary>
    ''' Builds new graphic and database objects on every call, replacing any from an earlier call.
    ''' Clearing Report.DataSource leaves data loading to the NeedDataSource handler.
    ''' </summary>
    Public Sub SetPaths(ByVal pDBPath As String, ByVal pClaristarPath As String)
        Dim dsSampleTypes As DataSet

        pr_dbPath = pDBPath
        pr_claristarPath = pClaristarPath
        Report.DataSource = Nothing

        pr_enabled = False
        pr_baseGraphic = New Controls.Graphics.daBaseGraphicXY(chtGraphic, "report")
        pr_graphic = New Controls.daDAQGraphics(pr_baseGraphic)
        ' The step counts come from the chart's designed width and height values, so resizing
        ' chtGraphic changes them.
        pr_graphic.setNumSteps(Me.chtGraphic.Width.Value, Me.chtGraphic.Height.Value)
        pr_dbFunctions = New TeltaVan.Devices.Data.daDAQDBSFunctions
        ' Only a successful open enables the report; on failure the sample-type tables are never
        ' assigned.
        If pr_dbFunctions.OpenDB(pr_dbPath, "", "", "", "") Then
            pr_enabled = True
        End If

        If pr_enabled Then
            ' The String comparison with "" is true for any non-empty path, so the flag passed to
            ' GetSampleTypesDS is False only when a path is given and that file exists.
            If pr_claristarPath > "" AndAlso IO.File.Exists(pr_claristarPath) Then
                dsSampleTypes = pr_dbFunctions.GetSampleTypesDS(False)
            Else
                dsSampleTypes = pr_dbFunctions.GetSampleTypesDS(True)
            End If
            ' The table names must match those in the returned dataset, or Tables() yields Nothing
            ' for that property.
            pr_graphic.SampleTypeDT = dsSampleTypes.Tables("sampleTypeTable")
            pr_graphic.SampleTypeParametersDT = dsSampleTypes.Tables("sampleTypeParametersTable")
        End If

    End Sub

#End Region

    Public Sub New()
        MyBase.New()
        InitializeComponent()
    End Sub

    Private Sub repAnalysisGraphic_NeedDataSource(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.NeedDataSource
        If pr_enabled Then
            ' Clears curves and display settings left by a previous rendering so they don't
            ' accumulate.
            pr_graphic.AnalysisClear()
            pr_graphic.GraphicSampleTypeId = 0
            pr_graphic.GraphicType = ""
            ' "Ids" is a multi-value parameter holding the analysis ids to plot.
            Dim params() As Object = TryCast(sender, Telerik.Reporting.Processing.Report).Parameters("Ids").Value
            Dim displayType As String
            Dim filterPointsCount As Integer
            Dim anaDT As DataTable
            Dim anaSamplesDT As DataTable
            Dim anaRow As DataRow
            Dim displayModeTypId As Integer
            Dim strWhere As String = ""
            Dim sampleDT As DataTable
            Try
                ' A missing or unconvertible FilterPointsCount falls back to 1.
                filterPointsCount = TryCast(sender, Telerik.Reporting.Processing.Report).Parameters("FilterPointsCount").Value
            Catch ex As Exception
                filterPointsCount = 1
            End Try

            pr_graphic.AutomaticX = TryCast(sender, Telerik.Reporting.Processing.Report).Parameters("AutomaticX").Value
            pr_graphic.AutomaticY = TryCast(sender, Telerik.Reporting.Processing.Report).Parameters("AutomaticY").Value

            ' Builds the id list, e.g. ids 12 and 15 give "12,15," which is trimmed to "12,15" and
            ' wrapped as "analisi.ana_id in (12,15)". With no ids the string stays empty and
            ' nothing, not even SetDisplay, runs.
            For iPar As Integer = 0 To params.Count - 1
                strWhere &= CStr(params(iPar)) & ","
            Next
            If strWhere > "" Then
                strWhere = Left(strWhere, Len(strWhere) - 1)
                strWhere = "analisi.ana_id in (" & strWhere & ")"
                anaDT = pr_dbFunctions.GetAnalysisDT(strWhere, "")

                Dim displayPerc As Boolean
                displayType = TryCast(sender, Telerik.Reporting.Processing.Report).Parameters("DisplayType").Value
                displayModeTypId = TryCast(sender, Telerik.Reporting.Processing.Report).Parameters("typId").Value
                ' MCP and REP are mapped to MCO and REL with percentage mode on; any other value
                ' passes through unchanged with percentage mode off.
                Select Case displayType
                    Case "MCP"
                        displayType = "MCO"
                        displayPerc = True
                    Case "REP"
                        displayType = "REL"
                        displayPerc = True
                    Case Else
                        displayPerc = False
                End Select
                pr_graphic.PercentageMode = displayPerc

                Dim ipt As String

                ' Walks the ids rather than the query rows, so curves are added in parameter
                ' order; an id with no matching row is skipped.
                For iPar As Integer = 0 To params.Count - 1
                    anaRow = Nothing
                    For Each dat As Object In anaDT.Rows
                        If dat("anaId") = params(iPar) Then
                            anaRow = dat
                            Exit For
                        End If
                    Next
                    If Not anaRow Is Nothing Then
                        Dim percentageMCO, measuredPrecipitation, startMeasure As Decimal
                        Dim saturationStability As String
                        sampleDT = Nothing
                        ' sampleDT is reset to Nothing for each analysis and is later passed to
                        ' the extrapolation in the MCL/DIT branch.
                        anaSamplesDT = pr_dbFunctions.GetAnalysisSamples(CInt(anaRow("anaId")), sampleDT)
                        startMeasure = anaRow("StartMeasure")
                        measuredPrecipitation = anaRow("precipitation")
                        ' Example: precipitation -12 with start 240 gives Abs(-1200 / 240) = 5,
                        ' shown as "5.0%".
                        percentageMCO = Math.Abs(measuredPrecipitation * 100 / startMeasure)
                        ' Each listed type adds its curve and sets GraphicSampleTypeId and
                        ' GraphicType; a row of any other type adds nothing.
                        Select Case anaRow("Type")
                            Case "FST"
                                pr_graphic.AnalysisAdd(anaRow("Description"), "W. SAT / " & Format(anaRow("Precipitation"), "###0.0") & " µS " & Format(percentageMCO, "#0.0") & "% / T.:" & Format(anaRow("SaturationTemperature"), "###0.00") & " °C", anaRow("typId"), "FST", anaSamplesDT, filterPointsCount)
                                pr_graphic.GraphicSampleTypeId = displayModeTypId
                                pr_graphic.GraphicType = displayType
                            Case "MCC"
                                ' PercentageMode is set only once before the loop, so after an MCC
                                ' row it stays off for every analysis added later in this
                                ' rendering.
                                pr_graphic.PercentageMode = False
                                pr_graphic.AnalysisAdd(anaRow("Description"), "MCC / " & Format(anaRow("Precipitation"), "###0.0") & " µS " & Format(percentageMCO, "#0.0") & "% / T.:" & Format(anaRow("SaturationTemperature"), "###0.00") & " °C", anaRow("typId"), "MCC", anaSamplesDT, filterPointsCount)
                                pr_graphic.GraphicSampleTypeId = displayModeTypId
                                pr_graphic.GraphicType = displayType
                            Case "SAT"
                                ' A null or non-positive Ipt leaves the label without the IPT
                                ' suffix.
                                If IsDBNull(anaRow("Ipt")) OrElse anaRow("Ipt") <= 0 Then
                                    ipt = ""
                                    saturationStability = ""
                                Else
                                    saturationStability = ""
                                    ipt = " / IPT SAT:" & Format(pr_dbFunctions.GetIPTSaturation(anaRow("Ipt")), "###0.0") & " °C / " & pr_dbFunctions.GetSaturationStability(anaRow("SaturationTemperature"), anaRow("Ipt"), saturationStability)
                                End If
                                pr_graphic.AnalysisAdd(anaRow("Description"), "SAT / " & Format(anaRow("Precipitation"), "###0.0") & " µS " & Format(percentageMCO, "#0.0") & "% / T.:" & Format(anaRow("SaturationTemperature"), "###0.00") & " °C" & ipt, anaRow("typId"), "SAT", anaSamplesDT, filterPointsCount)
                                pr_graphic.GraphicSampleTypeId = displayModeTypId
                                pr_graphic.GraphicType = displayType
                            Case "IST"
                                pr_graphic.AnalysisAdd(anaRow("Description"), "IST / " & Format(anaRow("Precipitation"), "###0.0") & " µS " & Format(percentageMCO, "#0.0") & "%", anaRow("typId"), "IST", anaSamplesDT, filterPointsCount)
                                pr_graphic.GraphicSampleTypeId = displayModeTypId
                                pr_graphic.GraphicType = displayType
                            Case "MCO"
                                pr_graphic.AnalysisAdd(anaRow("Description"), "MCO / " & Format(anaRow("Precipitation"), "###0.0") & " µS " & Format(percentageMCO, "#0.0") & "%", anaRow("typId"), "MCO", anaSamplesDT, filterPointsCount)
                                pr_graphic.GraphicSampleTypeId = displayModeTypId
                                pr_graphic.GraphicType = displayType
                            ' Each forecast horizon must be at least the previous value and below
                            ' the start measure. Example with precipitation 10, start 200 and 12,
                            ' 15, 18 for 4h, 24h and INF: " At 4h: 12.0 µS6.0% At 24h: 15.0 µS7.5%
                            ' At INF: 18.0 µS9.0%". If INF were 14, the whole string would become
                            ' "INVALID FORECASTING", dropping the earlier parts.
                            Case "MCL", "DIT"
                                Dim precipitation4, precipitation, precipitation24, precipitationINF As Decimal
                                Dim forecastingString As String
                                precipitation = Math.Abs(anaRow("precipitation"))
                                forecastingString = ""
                                ' An absolute precipitation below 5 skips forecasting and reads no
                                ' forecast columns.
                                If precipitation < 5 Then
                                    forecastingString = "LOW PRECIPITATION - FORECASTING UNABLED"
                                Else
                                    precipitation4 = anaRow("precipitation4")
                                    If precipitation <= precipitation4 And startMeasure > precipitation4 Then
                                        percentageMCO = Math.Abs(precipitation4 * 100 / startMeasure)
                                        forecastingString = forecastingString & " At 4h: " & Format(precipitation4, "###0.0") & " µS" & Format(percentageMCO, "#0.0") & "%"
                                        precipitation = precipitation4
                                        precipitation24 = anaRow("precipitation24")
                                        If precipitation <= precipitation24 And startMeasure > precipitation24 Then
                                            percentageMCO = Math.Abs(precipitation24 * 100 / startMeasure)
                                            forecastingString = forecastingString & " At 24h: " & Format(precipitation24, "###0.0") & " µS" & Format(percentageMCO, "#0.0") & "%"
                                            precipitation = precipitation24
                                            precipitationINF = anaRow("precipitationINF")
                                            If precipitation <= precipitationINF And startMeasure > precipitationINF Then
                                                percentageMCO = Math.Abs(precipitationINF * 100 / startMeasure)
                                                forecastingString = forecastingString & " At INF: " & Format(precipitationINF, "###0.0") & " µS" & Format(percentageMCO, "#0.0") & "%"
                                            Else
                                                forecastingString = "INVALID FORECASTING"
                                            End If
                                        Else
                                            forecastingString = "INVALID FORECASTING"
                                        End If
                                    Else
                                        forecastingString = "INVALID FORECASTING"
                                    End If
                                End If
                                ' The forecast steps overwrote percentageMCO, so it is recomputed
                                ' here from the measured precipitation before the label is built.
                                measuredPrecipitation = anaRow("precipitation")
                                percentageMCO = Math.Abs(measuredPrecipitation * 100 / startMeasure)
                                ' With DisplayForecast on, two curves are added: the measured one
                                ' with the forecast text, and a second built by the extrapolation
                                ' from sampleDT, drawn with a filter count of 1.
                                If TryCast(sender, Telerik.Reporting.Processing.Report).Parameters("DisplayForecast").Value Then
                                    pr_graphic.AnalysisAdd(anaRow("Description"), anaRow("Type") + " " + Format(Math.Abs(anaRow("Precipitation")), "###0.0") + " µS " + Format(percentageMCO, "#0.0") + "% " + forecastingString, anaRow("typId"), CStr(anaRow("Type")), anaSamplesDT, filterPointsCount)
                                    pr_graphic.AnalysisAdd("Forecast " + anaRow("Description"), anaRow("Type") + " " + Format(Math.Abs(anaRow("Precipitation")), "###0.0") + " µS " + forecastingString, anaRow("typId"), CStr(anaRow("Type")), DA.Devices.Controls.daDAQExtrapolation.Extrapolation(pr_dbFunctions, sampleDT, 14400), 1)
                                Else
                                    pr_graphic.AnalysisAdd(anaRow("Description"), anaRow("Type") + " " + Format(Math.Abs(anaRow("Precipitation")), "###0.0") + " µS " + Format(percentageMCO, "#0.0") + "% ", anaRow("typId"), CStr(anaRow("Type")), anaSamplesDT, filterPointsCount)
                                End If
                                pr_graphic.GraphicSampleTypeId = displayModeTypId
                                pr_graphic.GraphicType = displayType
                        End Select
                    End If
                Next
                ' Runs once after all curves are added, so every analysis is drawn together under
                ' the last sample type and display type set in the loop.
                pr_graphic.SetDisplay()
                pr_graphic.DisplayAllAnalysis()
                pr_graphic.GraphicRefreshed()
                ' The legend position comes from the LegendPosition parameter; the plot's left
                ' margin is fixed at 16%.
                chtGraphic.Legend.Appearance.Position.AlignedPosition = TryCast(sender, Telerik.Reporting.Processing.Report).Parameters("LegendPosition").Value
                chtGraphic.PlotArea.Appearance.Dimensions.Margins.Left = New Telerik.Reporting.Charting.Styles.Unit("16%")
            End If
        End If
    End Sub

End Class
