''' <summary>
''' Plots up to eleven measurement tables on the crtGraphic chart in one of six display modes, each
''' with its own axis scales, grids and, in four modes, coloured background bands. AddAnalysis
''' stores each table in parallel arrays, and prs_addAnalysisSeries turns its rows into line series,
''' so outside Saturation mode the series index equals the analysis index. prs_display records the
''' mode and calls prs_customizeDisplay for axes and bands, adding a placeholder series while
''' nothing is loaded. Changing the mode or ISTC4 clears every series and rebuilds it from the
''' stored tables. The Customize event relabels the X axes for the visible range on each redraw.
''' </summary>
Public Class daAnalysisGraphic


#Region "Graphic Proprieties"
    ''' <summary>
    ''' Display modes. Curve has the same value as Saturation, so it is handled wherever Saturation
    ''' is, and the code below never tests for it separately.
    ''' </summary>
    Public Enum GraphicType
        Minicontact
        PercentageRelative
        Relative
        Saturation
        Differential
        Calcium
        Curve = Saturation
    End Enum
    ''' <summary>
    ''' Kind of each loaded analysis. The alias names share values with the main members, for
    ''' example MCO and MCL both equal Minicontact, so no comparison can tell them apart. Only ISTC,
    ''' MCOForecast, DIT, Saturation and Calcium change behaviour anywhere below; the other kinds
    ''' are drawn like any plain analysis.
    ''' </summary>
    Public Enum AnalysisType
        None
        ISTC
        Minicontact
        MCOForecast
        Saturation
        Calcium
        FastSaturation
        DIT
        SAT = Saturation
        MCO = Minicontact
        MCL = Minicontact
        MCLFORECAST = MCOForecast
        FST = FastSaturation
        MCC = Calcium
        IST = ISTC
    End Enum
#End Region


#Region "Parameters"

    ''' <summary>
    ''' Mode currently drawn. Only prs_display writes it, so every change of mode passes through
    ''' that method and its axis setup.
    ''' </summary>
    Private pr_graphicMode As GraphicType
    ''' <summary>
    ''' Last mode chosen among Minicontact, Relative and PercentageRelative, starting as Relative.
    ''' AddAnalysis and the GraphicMode setter fall back to it when a chart leaves Saturation,
    ''' Differential or Calcium, so it never holds one of those three.
    ''' </summary>
    Private pr_defaultGraphicMode As GraphicType
    ''' <summary>
    ''' Whether MCOForecast and DIT series are visible; applied when such a series is built and
    ''' again when ForecastEnabled changes.
    ''' </summary>
    Private pr_forecastEnabled As Boolean
    ''' <summary>
    ''' When True, every measure of an ISTC analysis is divided by two before plotting; the ISTC4
    ''' property rebuilds the series when it changes.
    ''' </summary>
    Private pr_ISTC4 As Boolean

    ''' <summary>
    ''' Number of filled slots in the four parallel arrays below. Slot i of each array describes the
    ''' same analysis; slots from this count upward may still hold old values but are never read.
    ''' </summary>
    Private pr_analysisCount As Short
    ''' <summary>
    ''' Declared with upper bound 10, so each array has eleven slots; AddAnalysis refuses a twelfth
    ''' analysis by comparing the count with pr_analysisID.Length.
    ''' </summary>
    Private pr_analysisType(10) As AnalysisType
    Private pr_analysisSamples(10) As DataTable
    Private pr_analysisTitle(10) As String
    Private pr_analysisID(10) As Integer

    ''' <summary>
    ''' Global visibility switches. prs_customizeDisplay first applies the per-mode grid, mark and
    ''' title settings and then forces off whatever these flags disable, so a per-mode True cannot
    ''' override a global False.
    ''' </summary>
    Private pr_titleEnabled As Boolean
    Private pr_legendEnabled As Boolean
    Private pr_scaleXEnabled As Boolean
    Private pr_scaleX2Enabled As Boolean
    Private pr_scaleYEnabled As Boolean
    Private pr_scaleXMarksEnabled As Boolean
    Private pr_scaleYMarksEnabled As Boolean
    Private pr_scaleXTitleEnabled As Boolean
    Private pr_scaleYTitleEnabled As Boolean
    Private pr_scaleXMinGridEnabled As Boolean
    Private pr_scaleYMinGridEnabled As Boolean
    Private pr_scaleXMaxGridEnabled As Boolean
    Private pr_scaleYMaxGridEnabled As Boolean

    Private pr_title As String

    ''' <summary>
    ''' Band colours: the MCC pair for Calcium, Dissolution and Precipitation for Differential, and
    ''' the four stability colours for both Relative and PercentageRelative.
    ''' </summary>
    Private pr_ColorMCCUp As System.Drawing.Color
    Private pr_ColorMCCDown As System.Drawing.Color
    Private pr_ColorDissolution As System.Drawing.Color
    Private pr_ColorPrecipitation As System.Drawing.Color
    Private pr_ColorVeryStable As System.Drawing.Color
    Private pr_ColorStable As System.Drawing.Color
    Private pr_ColorRisk As System.Drawing.Color
    Private pr_ColorNotStable As System.Drawing.Color

    ''' <summary>
    ''' Labels of the four stability bands. LevelsEnabled can blank them on the chart without
    ''' changing these strings.
    ''' </summary>
    Private pr_verystable As String
    Private pr_stable As String
    Private pr_risk As String
    Private pr_notStable As String
    Private pr_levelsEnabled As Boolean

    ''' <summary>
    ''' Requested visible window. While the matching enable flag is set, prs_customizeDisplay widens
    ''' min and max outward to whole axis intervals and zooms the view there; otherwise the zoom is
    ''' reset to the full axis.
    ''' </summary>
    Private pr_autoXEnabled As Boolean
    Private pr_minAutoX As Decimal
    Private pr_maxAutoX As Decimal
    Private pr_autoYEnabled As Boolean
    Private pr_minAutoY As Decimal
    Private pr_maxAutoY As Decimal

    ''' <summary>
    ''' Inputs to prs_calculateParameters, which derives the time axis range from pr_analysisTime,
    ''' the temperature axis from the two temperatures and the Relative Y range from
    ''' pr_maxPrecipitation.
    ''' </summary>
    Private pr_analysisTime As Integer
    Private pr_minTemperature As Decimal
    Private pr_maxTemperature As Decimal
    Private pr_maxPrecipitation As Decimal

    ''' <summary>
    ''' Time X axis in seconds, shared by Minicontact, Relative, PercentageRelative and Calcium.
    ''' Step sets the major interval, grid and marks; MinStep sets the minor grid and marks.
    ''' </summary>
    Private pr_XMCOMax As Decimal
    Private pr_XMCOMin As Decimal
    Private pr_XMCOTitle As String
    Private pr_XMCOStep As Decimal
    Private pr_XMCOMinStep As Decimal
    Private pr_XMCOMaxGridEnabled As Boolean
    Private pr_XMCOMinGridEnabled As Boolean
    Private pr_XMCOMaxMarkEnabled As Boolean
    Private pr_XMCOMinMarkEnabled As Boolean

    ''' <summary>
    ''' Y axis for Minicontact, which plots the raw measurement values.
    ''' </summary>
    Private pr_YMCOMax As Decimal
    Private pr_YMCOMin As Decimal
    Private pr_YMCOTitle As String
    Private pr_YMCOStep As Decimal
    Private pr_YMCOMinStep As Decimal
    Private pr_YMCOMaxGridEnabled As Boolean
    Private pr_YMCOMinGridEnabled As Boolean
    Private pr_YMCOMaxMarkEnabled As Boolean
    Private pr_YMCOMinMarkEnabled As Boolean

    ''' <summary>
    ''' Y axis for Relative, the change from the first sample. The three limits are negative
    ''' thresholds that prs_customizeDisplay keeps in the order Low above High above Critical before
    ''' drawing the four bands.
    ''' </summary>
    Private pr_YRELMax As Decimal
    Private pr_YRELMin As Decimal
    Private pr_YRELTitle As String
    Private pr_YRELStep As Decimal
    Private pr_YRELMinStep As Decimal
    Private pr_YRELMaxGridEnabled As Boolean
    Private pr_YRELMinGridEnabled As Boolean
    Private pr_YRELMaxMarkEnabled As Boolean
    Private pr_YRELMinMarkEnabled As Boolean
    Private pr_YRELLowLimit As Decimal
    Private pr_YRELHighLimit As Decimal
    Private pr_YRELCriticalLimit As Decimal

    ''' <summary>
    ''' Y axis for PercentageRelative in percent, with the same three ordered negative limits as the
    ''' Relative group.
    ''' </summary>
    Private pr_YPRELMax As Decimal
    Private pr_YPRELMin As Decimal
    Private pr_YPRELTitle As String
    Private pr_YPRELStep As Decimal
    Private pr_YPRELMinStep As Decimal
    Private pr_YPRELMaxGridEnabled As Boolean
    Private pr_YPRELMinGridEnabled As Boolean
    Private pr_YPRELMaxMarkEnabled As Boolean
    Private pr_YPRELMinMarkEnabled As Boolean
    Private pr_YPRELLowLimit As Decimal
    Private pr_YPRELHighLimit As Decimal
    Private pr_YPRELCriticalLimit As Decimal

    ''' <summary>
    ''' Temperature X axis used by Saturation and Differential; prs_calculateParameters copies
    ''' MinTemperature and MaxTemperature into its min and max.
    ''' </summary>
    Private pr_XSATMax As Decimal
    Private pr_XSATMin As Decimal
    Private pr_XSATTitle As String
    Private pr_XSATStep As Decimal
    Private pr_XSATMinStep As Decimal
    Private pr_XSATMaxGridEnabled As Boolean
    Private pr_XSATMinGridEnabled As Boolean
    Private pr_XSATMaxMarkEnabled As Boolean
    Private pr_XSATMinMarkEnabled As Boolean
    ''' <summary>
    ''' Secondary X axis in seconds for the MCO series in Saturation. It is drawn only while
    ''' pr_scaleX2Enabled is set, and has no grid fields because prs_customizeDisplay always turns
    ''' its grids off.
    ''' </summary>
    Private pr_XSAT2Max As Decimal
    Private pr_XSAT2Min As Decimal
    Private pr_XSAT2Title As String
    Private pr_XSAT2Step As Decimal
    Private pr_XSAT2MinStep As Decimal
    Private pr_XSAT2MaxMarkEnabled As Boolean
    Private pr_XSAT2MinMarkEnabled As Boolean

    ''' <summary>
    ''' Y axis for Saturation, shared by the +KHT, -KHT and MCO series.
    ''' </summary>
    Private pr_YSATMax As Decimal
    Private pr_YSATMin As Decimal
    Private pr_YSATTitle As String
    Private pr_YSATStep As Decimal
    Private pr_YSATMinStep As Decimal
    Private pr_YSATMaxGridEnabled As Boolean
    Private pr_YSATMinGridEnabled As Boolean
    Private pr_YSATMaxMarkEnabled As Boolean
    Private pr_YSATMinMarkEnabled As Boolean

    ''' <summary>
    ''' Y axis for Differential, InKHT minus OutKHT. Positive values fall in the dissolution band
    ''' above zero and negative ones in the precipitation band below it.
    ''' </summary>
    Private pr_YDIFMax As Decimal
    Private pr_YDIFMin As Decimal
    Private pr_YDIFTitle As String
    Private pr_YDIFStep As Decimal
    Private pr_YDIFMinStep As Decimal
    Private pr_YDIFMaxGridEnabled As Boolean
    Private pr_YDIFMinGridEnabled As Boolean
    Private pr_YDIFMaxMarkEnabled As Boolean
    Private pr_YDIFMinMarkEnabled As Boolean
    Private pr_YDIFDissolution As String
    Private pr_YDIFPrecipitation As String

    ''' <summary>
    ''' Y axis for Calcium, with an up band above zero and a down band below it; the two band labels
    ''' start empty.
    ''' </summary>
    Private pr_YMCCMax As Decimal
    Private pr_YMCCMin As Decimal
    Private pr_YMCCTitle As String
    Private pr_YMCCStep As Decimal
    Private pr_YMCCMinStep As Decimal
    Private pr_YMCCMaxGridEnabled As Boolean
    Private pr_YMCCMinGridEnabled As Boolean
    Private pr_YMCCMaxMarkEnabled As Boolean
    Private pr_YMCCMinMarkEnabled As Boolean
    Private pr_YMCCUp As String
    Private pr_YMCCDown As String

#End Region

#Region "Initialization"
    ''' <summary>
    ''' Sets every setting to its starting value and draws an empty Relative chart. The time axis
    ''' and Relative Y values equal what prs_calculateParameters gives for the starting
    ''' pr_analysisTime of 240 and pr_maxPrecipitation of 200, which falls in the up-to-250 bracket.
    ''' </summary>
    Protected Sub prs_graphicInit()
        ' Reset first so that prs_display at the end sees an empty chart and adds the placeholder
        ' series.
        pr_analysisCount = 0

        pr_ISTC4 = False
        pr_forecastEnabled = True
        pr_defaultGraphicMode = GraphicType.Relative
        pr_title = "NO GRAPHIC"
        pr_titleEnabled = True
        pr_legendEnabled = True
        pr_scaleXEnabled = True
        pr_scaleX2Enabled = False
        pr_scaleYEnabled = True
        pr_scaleXMarksEnabled = True
        pr_scaleYMarksEnabled = True
        pr_scaleXTitleEnabled = True
        pr_scaleYTitleEnabled = True
        pr_scaleXMinGridEnabled = True
        pr_scaleYMinGridEnabled = True
        pr_scaleXMaxGridEnabled = True
        pr_scaleYMaxGridEnabled = True

        ' Auto views start off; the bounds only matter once AutoXEnabled or AutoYEnabled turns
        ' them on.
        pr_autoXEnabled = False
        pr_minAutoX = 0
        pr_maxAutoX = 240
        pr_autoYEnabled = False
        pr_minAutoY = 0
        pr_maxAutoY = 12000
        pr_analysisTime = 240
        pr_minTemperature = 0
        pr_maxTemperature = 24
        pr_maxPrecipitation = 200

        pr_XMCOMax = 240
        pr_XMCOMin = 0
        pr_XMCOTitle = "Sec"
        pr_XMCOStep = 10
        pr_XMCOMinStep = 5
        pr_XMCOMaxGridEnabled = True
        pr_XMCOMinGridEnabled = True
        pr_XMCOMaxMarkEnabled = True
        pr_XMCOMinMarkEnabled = False

        pr_YMCOMax = 12000
        pr_YMCOMin = 0
        pr_YMCOTitle = "uS"
        pr_YMCOStep = 1000
        pr_YMCOMinStep = 200
        pr_YMCOMaxGridEnabled = True
        pr_YMCOMinGridEnabled = True
        pr_YMCOMaxMarkEnabled = True
        pr_YMCOMinMarkEnabled = False

        pr_YRELMax = 50
        pr_YRELMin = -250
        pr_YRELTitle = "uS"
        pr_YRELStep = 10
        pr_YRELMinStep = 5
        pr_YRELMaxGridEnabled = True
        pr_YRELMinGridEnabled = True
        pr_YRELMaxMarkEnabled = True
        pr_YRELMinMarkEnabled = False
        ' Starting order is Low -30, High -60, Critical -70, which already satisfies the order
        ' prs_customizeDisplay enforces.
        pr_YRELLowLimit = -30
        pr_YRELHighLimit = -60
        pr_YRELCriticalLimit = -70

        pr_YPRELMax = 0
        pr_YPRELMin = -16
        pr_YPRELTitle = "%"
        pr_YPRELStep = 2
        pr_YPRELMinStep = 1
        pr_YPRELMaxGridEnabled = True
        pr_YPRELMinGridEnabled = True
        pr_YPRELMaxMarkEnabled = True
        pr_YPRELMinMarkEnabled = False
        pr_YPRELLowLimit = -2
        pr_YPRELHighLimit = -3
        pr_YPRELCriticalLimit = -4

        pr_levelsEnabled = True
        pr_verystable = "Molto Stabile"
        pr_stable = "Stabile"
        pr_risk = "A Rischio"
        pr_notStable = "Non stabile"
        pr_ColorVeryStable = System.Drawing.Color.FromArgb(192, 255, 192)
        pr_ColorStable = System.Drawing.Color.FromArgb(255, 255, 192)
        pr_ColorRisk = System.Drawing.Color.FromArgb(255, 224, 192)
        pr_ColorNotStable = System.Drawing.Color.FromArgb(255, 192, 192)

        ' These temperature axis values are replaced by prs_calculateParameters as soon as the
        ' time, a temperature or the precipitation changes; that method also turns the minor marks
        ' off.
        pr_XSATMax = 24
        pr_XSATMin = 0
        pr_XSATTitle = "°C"
        pr_XSATStep = 4
        pr_XSATMinStep = 1
        pr_XSATMaxGridEnabled = True
        pr_XSATMinGridEnabled = True
        pr_XSATMaxMarkEnabled = True
        pr_XSATMinMarkEnabled = True
        pr_XSAT2Max = 240
        pr_XSAT2Min = 0
        pr_XSAT2Title = "Sec"
        pr_XSAT2Step = 10
        pr_XSAT2MinStep = 5
        pr_XSAT2MaxMarkEnabled = True
        pr_XSAT2MinMarkEnabled = True

        pr_YSATMax = 12000
        pr_YSATMin = 0
        pr_YSATTitle = "uS"
        pr_YSATStep = 1000
        pr_YSATMinStep = 100
        pr_YSATMaxGridEnabled = True
        pr_YSATMinGridEnabled = True
        pr_YSATMaxMarkEnabled = True
        pr_YSATMinMarkEnabled = False

        pr_YDIFMax = 500
        pr_YDIFMin = -500
        pr_YDIFTitle = "uS"
        pr_YDIFStep = 100
        pr_YDIFMinStep = 10
        pr_YDIFMaxGridEnabled = True
        pr_YDIFMinGridEnabled = True
        pr_YDIFMaxMarkEnabled = True
        pr_YDIFMinMarkEnabled = False

        pr_YDIFDissolution = "Zona di dissoluzione"
        pr_YDIFPrecipitation = "Zona di precipitazione"
        pr_ColorDissolution = System.Drawing.Color.FromArgb(192, 255, 255)
        pr_ColorPrecipitation = System.Drawing.Color.FromArgb(255, 192, 192)

        pr_YMCCMax = 100
        pr_YMCCMin = -100
        pr_YMCCTitle = "uS"
        pr_YMCCStep = 10
        pr_YMCCMinStep = 5
        pr_YMCCMaxGridEnabled = True
        pr_YMCCMinGridEnabled = True
        pr_YMCCMaxMarkEnabled = True
        pr_YMCCMinMarkEnabled = False
        pr_YMCCUp = ""
        pr_YMCCDown = ""
        pr_ColorMCCUp = System.Drawing.Color.FromArgb(255, 255, 192)
        pr_ColorMCCDown = System.Drawing.Color.FromArgb(255, 224, 192)

        ' Cleared so the placeholder becomes the only series. prs_display also assigns
        ' pr_graphicMode, which has not been set before this call.
        crtGraphic.Series.Clear()
        prs_display(pr_defaultGraphicMode)
    End Sub
#End Region

#Region "Analysis"
    ''' <summary>
    ''' Drops every series and resets the count. The arrays keep their old contents, but slots past
    ''' the count are never read. GraphicRefresh then redraws the current mode and adds the
    ''' placeholder because the count is zero.
    ''' </summary>
    Public Sub AnalysisClear()
        Me.crtGraphic.Series.Clear()
        pr_analysisCount = 0
        GraphicRefresh()
    End Sub
    ''' <summary>
    ''' Finds the slot holding pAnalysisID and removes it through RemoveAnalysis. The search runs
    ''' twice, each pass stopping at its first match, so one call removes at most two analyses
    ''' sharing the ID; an unknown ID changes nothing.
    ''' </summary>
    Public Sub RemoveAnalysisByID(ByVal pAnalysisID As Integer)
        Dim iCount As Integer

        For iCount = 0 To pr_analysisCount - 1
            If pr_analysisID(iCount) = pAnalysisID Then
                RemoveAnalysis(iCount)
                Exit For
            End If
        Next
        For iCount = 0 To pr_analysisCount - 1
            If pr_analysisID(iCount) = pAnalysisID Then
                RemoveAnalysis(iCount)
                Exit For
            End If
        Next

    End Sub
    ''' <summary>
    ''' Removes the analysis at a zero-based slot index; an index outside 0 to count-1 is ignored.
    ''' Later slots shift down by one, so indexes callers hold for later analyses drop by one too.
    ''' Example: with three analyses, removing index 0 moves slots 1 and 2 to 0 and 1 and leaves a
    ''' count of 2.
    ''' </summary>
    Public Sub RemoveAnalysis(ByVal pAnalysisIndex As Short)
        Dim iCount As Integer
        Dim mSeries As System.Windows.Forms.DataVisualization.Charting.Series

        If pAnalysisIndex >= 0 AndAlso pAnalysisIndex < pr_analysisCount Then
            ' A Saturation chart holds at most one analysis but three series for it, so every
            ' series is dropped instead of one by index.
            If pr_graphicMode = GraphicType.Saturation Then
                Me.crtGraphic.Series.Clear()
            Else
                ' Outside Saturation each analysis owns exactly one series at the same index, so
                ' the slot index addresses its series directly.
                mSeries = Me.crtGraphic.Series.Item(pAnalysisIndex)
                Me.crtGraphic.Series.Remove(mSeries)
            End If
            For iCount = pAnalysisIndex To pr_analysisCount - 2
                pr_analysisID(iCount) = pr_analysisID(iCount + 1)
                pr_analysisType(iCount) = pr_analysisType(iCount + 1)
                pr_analysisTitle(iCount) = pr_analysisTitle(iCount + 1)
                pr_analysisSamples(iCount) = pr_analysisSamples(iCount + 1)
            Next
            pr_analysisCount -= 1
            ' Redraws the axes and, when the last analysis has gone, adds the placeholder series.
            GraphicRefresh()
        End If
    End Sub
    ''' <summary>
    ''' Turns halving of ISTC values on or off. Only a loaded ISTC analysis needs new points, so
    ''' series are rebuilt only then; otherwise just the flag changes and later AddAnalysis calls
    ''' use it.
    ''' </summary>
    Public Property ISTC4() As Boolean
        Get
            Return Me.pr_ISTC4
        End Get
        Set(ByVal value As Boolean)
            Dim boolChangeMode As Boolean = False
            Dim iCount As Integer
            Dim iCount1 As Integer

            If value <> pr_ISTC4 Then
                For iCount = 0 To Me.pr_analysisCount - 1
                    If pr_analysisType(iCount) = AnalysisType.ISTC Then
                        boolChangeMode = True
                        Exit For
                    End If
                Next
                pr_ISTC4 = value
                If boolChangeMode Then
                    ' With analyses loaded, prs_display adds no placeholder, and re-adding the
                    ' series in slot order restores matching series and analysis indexes.
                    Me.crtGraphic.Series.Clear()
                    prs_display(pr_graphicMode)
                    For iCount1 = 0 To Me.pr_analysisCount - 1
                        prs_addAnalysisSeries(pr_analysisID(iCount1), pr_analysisTitle(iCount1), pr_analysisType(iCount1), pr_analysisSamples(iCount1))
                    Next
                End If
            End If

        End Set
    End Property
    ''' <summary>
    ''' Shows or hides MCOForecast and DIT series without rebuilding them, by setting Enabled on the
    ''' series at the analysis's own index. A redraw follows only when at least one such series was
    ''' touched.
    ''' </summary>
    Public Property ForecastEnabled() As Boolean
        Get
            Return Me.pr_forecastEnabled
        End Get
        Set(ByVal value As Boolean)
            Dim boolRefresh As Boolean = False
            Dim iCount As Integer

            If Me.pr_forecastEnabled <> value Then
                pr_forecastEnabled = value
                For iCount = 0 To Me.pr_analysisCount - 1
                    If pr_analysisType(iCount) = AnalysisType.MCOForecast OrElse pr_analysisType(iCount) = AnalysisType.DIT Then
                        Me.crtGraphic.Series.Item(iCount).Enabled = pr_forecastEnabled
                        boolRefresh = True
                    End If
                Next
                If boolRefresh Then GraphicRefresh()
            End If
        End Set
    End Property
    ''' <summary>
    ''' Builds the series for one analysis in the current pr_graphicMode and appends them to the
    ''' chart, so callers must set the mode first and add analyses in slot order. Each row becomes
    ''' one point, with X as seconds since the first sample, the sequence column, or temperature,
    ''' depending on the mode. All series are appended only after every point is in.
    ''' </summary>
    Private Sub prs_addAnalysisSeries(ByVal pAnalysisID As Integer, ByVal pAnalysisTitle As String, ByVal pAnalysisType As AnalysisType, ByRef pAnalysisSamples As System.Data.DataTable)
        Dim mSeries As System.Windows.Forms.DataVisualization.Charting.Series
        Dim mSeriesKHTOut As System.Windows.Forms.DataVisualization.Charting.Series = Nothing
        Dim mSeriesMCO As System.Windows.Forms.DataVisualization.Charting.Series = Nothing
        Dim iCount As Integer
        Dim dblFirstMeasure As Decimal
        Dim start As Date
        Dim clrGraphic As System.Drawing.Color
        ' The divider applies to every measure, and Relative and PercentageRelative divide the
        ' first measure as well. With a first value of 1000 and a later 970, Relative gives -30
        ' normally and 485 - 500 = -15 when halved, while the percentage stays -3 either way.
        Dim divider As Decimal = 1
        If pr_ISTC4 AndAlso pAnalysisType = AnalysisType.ISTC Then
            divider = 2
        End If
        ' In Saturation each analysis gets three series. Title + " +KHT" plots InKHTMeasure
        ' against temperature. Title + " -KHT", held in mSeriesKHTOut, plots OutKHTMeasure against
        ' temperature. Title + " MCO", held in mSeriesMCO, plots MCMeasure against time on the
        ' secondary X axis.
        Select Case pr_graphicMode
            Case GraphicType.Saturation
                mSeries = New System.Windows.Forms.DataVisualization.Charting.Series(pAnalysisTitle & " +KHT")
                mSeries.BorderWidth = 2
                ' prf_getColor only checks series already on the chart. None of the three
                ' Saturation series is added until the end, so all three receive the same first
                ' free colour.
                If prf_getColor(clrGraphic) Then
                    mSeries.Color = clrGraphic
                End If
                mSeries.ChartType = System.Windows.Forms.DataVisualization.Charting.SeriesChartType.Line
                mSeriesKHTOut = New System.Windows.Forms.DataVisualization.Charting.Series(pAnalysisTitle & " -KHT")
                mSeriesKHTOut.BorderWidth = 2
                If prf_getColor(clrGraphic) Then
                    mSeriesKHTOut.Color = clrGraphic
                End If
                mSeriesKHTOut.ChartType = System.Windows.Forms.DataVisualization.Charting.SeriesChartType.Line
                mSeriesMCO = New System.Windows.Forms.DataVisualization.Charting.Series(pAnalysisTitle & " MCO")
                mSeriesMCO.BorderWidth = 2
                ' MCO values are plotted against time, so this series goes on the secondary X
                ' axis, whose scale prs_customizeDisplay sets from the XSAT2 fields.
                mSeriesMCO.XAxisType = DataVisualization.Charting.AxisType.Secondary
                If prf_getColor(clrGraphic) Then
                    mSeriesMCO.Color = clrGraphic
                End If
                mSeriesMCO.ChartType = System.Windows.Forms.DataVisualization.Charting.SeriesChartType.Line
                ' Hidden unless the secondary axis is shown, matching the Saturation placeholder
                ' that prs_display adds only under the same flag.
                mSeriesMCO.Enabled = pr_scaleX2Enabled
            Case Else
                mSeries = New System.Windows.Forms.DataVisualization.Charting.Series(pAnalysisTitle)
                mSeries.BorderWidth = 2
                If prf_getColor(clrGraphic) Then
                    mSeries.Color = clrGraphic
                End If
                mSeries.ChartType = System.Windows.Forms.DataVisualization.Charting.SeriesChartType.Line
        End Select


        ' An empty table leaves the series without points. It is still added below, so series and
        ' analysis indexes stay matched.
        If pAnalysisSamples.Rows.Count > 0 Then
            ' Baseline for the Relative and PercentageRelative modes, taken from the first row
            ' whatever the mode.
            dblFirstMeasure = pAnalysisSamples.Rows(0).Item("MCMeasure")
            ' Only the first row's SampleTime decides the X scale for the whole table. A present
            ' value later than the cutoff date in this test gives elapsed seconds for every row;
            ' otherwise the sequence column is used for every row.
            If Not IsDBNull(pAnalysisSamples.Rows(0).Item("SampleTime")) AndAlso pAnalysisSamples.Rows(0).Item("SampleTime") > New Date(2008, 10, 1) Then
                ' Elapsed seconds are measured from this first sample, so a row taken 90 seconds
                ' later plots at X 90 and the first row at X 0.
                start = CDate(pAnalysisSamples.Rows(0).Item("SampleTime"))
                For iCount = 0 To pAnalysisSamples.Rows.Count - 1
                    Select Case Me.pr_graphicMode
                        Case GraphicType.Minicontact
                            mSeries.Points.AddXY(DateDiff(DateInterval.Second, start, CDate(pAnalysisSamples.Rows(iCount).Item("SampleTime"))), pAnalysisSamples.Rows(iCount).Item("MCMeasure") / divider)
                        Case GraphicType.Relative
                            mSeries.Points.AddXY(DateDiff(DateInterval.Second, start, CDate(pAnalysisSamples.Rows(iCount).Item("SampleTime"))), pAnalysisSamples.Rows(iCount).Item("MCMeasure") / divider - dblFirstMeasure / divider)
                        Case GraphicType.PercentageRelative
                            ' Percentage change from the first sample: a first value of 1000 and a
                            ' later 970 give 970 * 100 / 1000 - 100 = -3, and the first point
                            ' itself plots at 0.
                            mSeries.Points.AddXY(DateDiff(DateInterval.Second, start, CDate(pAnalysisSamples.Rows(iCount).Item("SampleTime"))), pAnalysisSamples.Rows(iCount).Item("MCMeasure") / divider * 100 / (dblFirstMeasure / divider) - 100)
                        Case GraphicType.Saturation
                            ' Both KHT series use temperature on the primary X axis, while the MCO
                            ' series of the same rows uses time on the secondary axis.
                            mSeries.Points.AddXY(pAnalysisSamples.Rows(iCount).Item("temperature"), pAnalysisSamples.Rows(iCount).Item("InKHTMeasure") / divider)
                            mSeriesKHTOut.Points.AddXY(pAnalysisSamples.Rows(iCount).Item("temperature"), pAnalysisSamples.Rows(iCount).Item("OutKHTMeasure") / divider)
                            mSeriesMCO.Points.AddXY(DateDiff(DateInterval.Second, start, CDate(pAnalysisSamples.Rows(iCount).Item("SampleTime"))), pAnalysisSamples.Rows(iCount).Item("MCMeasure") / divider)
                        Case GraphicType.Differential
                            ' In minus Out at each temperature: for example 5200 and 5000 give
                            ' 200, which lies in the dissolution band above zero.
                            mSeries.Points.AddXY(pAnalysisSamples.Rows(iCount).Item("temperature"), (pAnalysisSamples.Rows(iCount).Item("InKHTMeasure") / divider) - (pAnalysisSamples.Rows(iCount).Item("OutKHTMeasure") / divider))
                        ' Calcium plots the raw values like Minicontact; the two modes differ only
                        ' in the axes and bands set by prs_customizeDisplay.
                        Case GraphicType.Calcium
                            mSeries.Points.AddXY(DateDiff(DateInterval.Second, start, CDate(pAnalysisSamples.Rows(iCount).Item("SampleTime"))), pAnalysisSamples.Rows(iCount).Item("MCMeasure") / divider)
                    End Select
                Next
            Else
                ' Used when the first row has no usable time: the row's sequence column becomes
                ' the X value in every mode that would otherwise plot time.
                For iCount = 0 To pAnalysisSamples.Rows.Count - 1
                    Select Case Me.pr_graphicMode
                        Case GraphicType.Minicontact
                            mSeries.Points.AddXY(pAnalysisSamples.Rows(iCount).Item("sequence"), pAnalysisSamples.Rows(iCount).Item("MCMeasure") / divider)
                        Case GraphicType.Relative
                            mSeries.Points.AddXY(pAnalysisSamples.Rows(iCount).Item("sequence"), pAnalysisSamples.Rows(iCount).Item("MCMeasure") / divider - dblFirstMeasure / divider)
                        Case GraphicType.PercentageRelative
                            mSeries.Points.AddXY(pAnalysisSamples.Rows(iCount).Item("sequence"), (pAnalysisSamples.Rows(iCount).Item("MCMeasure") / divider * 100) / (dblFirstMeasure / divider) - 100)
                        Case GraphicType.Saturation
                            mSeries.Points.AddXY(pAnalysisSamples.Rows(iCount).Item("temperature"), pAnalysisSamples.Rows(iCount).Item("InKHTMeasure") / divider)
                            mSeriesKHTOut.Points.AddXY(pAnalysisSamples.Rows(iCount).Item("temperature"), pAnalysisSamples.Rows(iCount).Item("OutKHTMeasure") / divider)
                            mSeriesMCO.Points.AddXY(pAnalysisSamples.Rows(iCount).Item("sequence"), pAnalysisSamples.Rows(iCount).Item("MCMeasure") / divider)
                        Case GraphicType.Differential
                            mSeries.Points.AddXY(pAnalysisSamples.Rows(iCount).Item("temperature"), (pAnalysisSamples.Rows(iCount).Item("InKHTMeasure") / divider) - (pAnalysisSamples.Rows(iCount).Item("OutKHTMeasure") / divider))
                        Case GraphicType.Calcium
                            mSeries.Points.AddXY(pAnalysisSamples.Rows(iCount).Item("sequence"), pAnalysisSamples.Rows(iCount).Item("MCMeasure") / divider)
                    End Select
                Next
            End If

        End If

        ' Forecast-type analyses start hidden when forecasts are off; ForecastEnabled toggles them
        ' later without a rebuild.
        If pAnalysisType = AnalysisType.MCOForecast OrElse pAnalysisType = AnalysisType.DIT Then
            mSeries.Enabled = pr_forecastEnabled
        End If

        ' The adding order fixes the layout RemoveAnalysis relies on: one series per analysis, or
        ' in Saturation the +KHT, -KHT and MCO series in that order.
        Me.crtGraphic.Series.Add(mSeries)
        If pr_graphicMode = GraphicType.Saturation Then
            Me.crtGraphic.Series.Add(mSeriesKHTOut)
            Me.crtGraphic.Series.Add(mSeriesMCO)
        End If
    End Sub
    ''' <summary>
    ''' Adds an analysis and returns its 1-based position, which is also the new count, or -1 when
    ''' all eleven slots are full or the chart's mode refuses this type. The returned value minus
    ''' one is the index RemoveAnalysis takes, until an earlier analysis is removed. The table is
    ''' kept in pr_analysisSamples and read again whenever series are rebuilt.
    ''' </summary>
    Public Function AddAnalysis(ByVal pAnalysisID As Integer, ByVal pAnalysisTitle As String, ByVal pAnalysisType As AnalysisType, ByRef pAnalysisSamples As System.Data.DataTable) As Short
        ' pr_analysisID.Length is 11, the size shared by all four parallel arrays.
        If pr_analysisCount >= pr_analysisID.Length Then Return -1

        ' A Calcium analysis only goes into an empty chart, which then turns to Calcium mode, or
        ' into a Calcium chart. A non-empty Calcium chart refuses any other kind. In Saturation
        ' and Differential charts, anything but a Saturation analysis switches back to
        ' pr_defaultGraphicMode. A Saturation chart already holding an analysis also switches
        ' back, since it shows only one. A switch with analyses loaded rebuilds their series in
        ' the new mode. The switch comes before prs_addAnalysisSeries because that method picks
        ' the series layout from pr_graphicMode.
        Select Case Me.GraphicMode
            Case GraphicType.Calcium
                If pr_analysisCount > 0 Then
                    If pAnalysisType <> AnalysisType.Calcium Then Return -1
                Else
                    If pAnalysisType <> AnalysisType.Calcium Then
                        ' An empty Calcium chart given another type first returns to the default
                        ' mode, so the series is built with that mode's layout.
                        prs_display(pr_defaultGraphicMode)
                    End If
                End If
            Case GraphicType.Differential
                If pr_analysisCount > 0 Then
                    If pAnalysisType = AnalysisType.Calcium Then Return -1
                    If pAnalysisType <> AnalysisType.Saturation Then
                        ' The GraphicMode setter, unlike prs_display, clears and rebuilds the
                        ' analyses already loaded in the new mode, which is needed here because
                        ' the chart is not empty.
                        Me.GraphicMode = pr_defaultGraphicMode
                    End If
                Else
                    If pAnalysisType = AnalysisType.Calcium Then
                        prs_display(GraphicType.Calcium)
                    Else
                        If pAnalysisType <> AnalysisType.Saturation Then
                            prs_display(pr_defaultGraphicMode)
                        End If
                    End If
                End If
            Case GraphicType.Saturation
                If pr_analysisCount > 0 Then
                    If pAnalysisType = AnalysisType.Calcium Then Return -1
                    Me.GraphicMode = pr_defaultGraphicMode
                Else
                    If pAnalysisType = AnalysisType.Calcium Then
                        prs_display(GraphicType.Calcium)
                    Else
                        If pAnalysisType <> AnalysisType.Saturation Then
                            prs_display(pr_defaultGraphicMode)
                        End If
                    End If
                End If
            Case Else
                If pAnalysisType = AnalysisType.Calcium Then
                    If pr_analysisCount > 0 Then
                        Return -1
                    Else
                        prs_display(GraphicType.Calcium)
                    End If
                End If
        End Select

        ' The series is built first; the slot at pr_analysisCount is filled only afterwards, and
        ' the count then grows by one. The first analysis replaces the placeholder series, so
        ' series and analysis indexes match.
        If pr_analysisCount = 0 Then Me.crtGraphic.Series.Clear()
        prs_addAnalysisSeries(pAnalysisID, pAnalysisTitle, pAnalysisType, pAnalysisSamples)

        pr_analysisTitle(pr_analysisCount) = pAnalysisTitle
        pr_analysisType(pr_analysisCount) = pAnalysisType
        pr_analysisSamples(pr_analysisCount) = pAnalysisSamples
        pr_analysisID(pr_analysisCount) = pAnalysisID
        pr_analysisCount += 1
        Return pr_analysisCount
    End Function
#End Region

#Region "Preferences"

    ''' <summary>
    ''' Accepts only negative values; any other value is ignored without error. Nothing is redrawn,
    ''' so the new band appears at the next prs_display, where an out-of-order value is moved: Low
    ''' -70 with High -60 becomes -59.
    ''' </summary>
    Public Property RelativeLowLimit() As Decimal
        Get
            Return Me.pr_YRELLowLimit
        End Get
        Set(ByVal value As Decimal)
            If value < 0 Then
                Me.pr_YRELLowLimit = value
            End If
        End Set
    End Property
    ''' <summary>
    ''' Accepts values of -2 or lower. With Critical at -70, setting -80 is stored, but the next
    ''' Relative redraw raises it to Critical + 1 = -69, and Low, if not above that, to -68.
    ''' </summary>
    Public Property RelativeHighLimit() As Decimal
        Get
            Return Me.pr_YRELHighLimit
        End Get
        Set(ByVal value As Decimal)
            If value <= -2 Then
                Me.pr_YRELHighLimit = value
            End If
        End Set
    End Property
    ''' <summary>
    ''' Accepts values of -4 or lower; like the two limits above it, it takes effect at the next
    ''' redraw, after the order check.
    ''' </summary>
    Public Property RelativeCriticalLimit() As Decimal
        Get
            Return Me.pr_YRELCriticalLimit
        End Get
        Set(ByVal value As Decimal)
            If value <= -4 Then
                Me.pr_YRELCriticalLimit = value
            End If
        End Set
    End Property
    ''' <summary>
    ''' Same rules as RelativeLowLimit, applied to the PercentageRelative bands.
    ''' </summary>
    Public Property RelativePercentageLowLimit() As Decimal
        Get
            Return Me.pr_YPRELLowLimit
        End Get
        Set(ByVal value As Decimal)
            If value < 0 Then
                Me.pr_YPRELLowLimit = value
            End If
        End Set
    End Property
    ''' <summary>
    ''' Same rules as RelativeHighLimit, applied to the PercentageRelative bands.
    ''' </summary>
    Public Property RelativePercentageHighLimit() As Decimal
        Get
            Return Me.pr_YPRELHighLimit
        End Get
        Set(ByVal value As Decimal)
            If value <= -2 Then
                Me.pr_YPRELHighLimit = value
            End If
        End Set
    End Property
    ''' <summary>
    ''' Same rules as RelativeCriticalLimit, applied to the PercentageRelative bands.
    ''' </summary>
    Public Property RelativePercentageCriticalLimit() As Decimal
        Get
            Return Me.pr_YPRELCriticalLimit
        End Get
        Set(ByVal value As Decimal)
            If value <= -4 Then
                Me.pr_YPRELCriticalLimit = value
            End If
        End Set
    End Property
    ''' <summary>
    ''' Shows or blanks the four stability band labels. It edits strip lines in place only when the
    ''' first chart area has exactly four, the number drawn in Relative and PercentageRelative. In
    ''' other modes only the flag changes; Relative reads it at its next redraw, while
    ''' PercentageRelative writes its labels regardless of it.
    ''' </summary>
    Public Property LevelsEnabled() As Boolean
        Get
            Return Me.pr_levelsEnabled
        End Get
        Set(ByVal value As Boolean)
            If Me.pr_levelsEnabled <> value Then
                Me.pr_levelsEnabled = value
                If Not Me.crtGraphic.ChartAreas.Item(0).AxisY.StripLines Is Nothing AndAlso Me.crtGraphic.ChartAreas.Item(0).AxisY.StripLines.Count = 4 Then
                    If Me.pr_levelsEnabled Then
                        Me.crtGraphic.ChartAreas.Item(0).AxisY.StripLines.Item(0).Text = pr_verystable
                        Me.crtGraphic.ChartAreas.Item(0).AxisY.StripLines.Item(1).Text = pr_stable
                        Me.crtGraphic.ChartAreas.Item(0).AxisY.StripLines.Item(2).Text = pr_risk
                        Me.crtGraphic.ChartAreas.Item(0).AxisY.StripLines.Item(3).Text = pr_notStable
                    Else
                        Me.crtGraphic.ChartAreas.Item(0).AxisY.StripLines.Item(0).Text = ""
                        Me.crtGraphic.ChartAreas.Item(0).AxisY.StripLines.Item(1).Text = ""
                        Me.crtGraphic.ChartAreas.Item(0).AxisY.StripLines.Item(2).Text = ""
                        Me.crtGraphic.ChartAreas.Item(0).AxisY.StripLines.Item(3).Text = ""
                    End If
                End If
            End If
        End Set
    End Property

    ''' <summary>
    ''' Band label setters only store the text; the chart shows it at the next redraw or
    ''' LevelsEnabled change.
    ''' </summary>
    Public Property VeryStableText() As String
        Get
            Return Me.pr_verystable
        End Get
        Set(ByVal value As String)
            Me.pr_verystable = value
        End Set
    End Property
    Public Property StableText() As String
        Get
            Return Me.pr_stable
        End Get
        Set(ByVal value As String)
            Me.pr_stable = value
        End Set
    End Property
    Public Property RiskText() As String
        Get
            Return Me.pr_risk
        End Get
        Set(ByVal value As String)
            Me.pr_risk = value
        End Set
    End Property
    Public Property NotStableText() As String
        Get
            Return Me.pr_notStable
        End Get
        Set(ByVal value As String)
            Me.pr_notStable = value
        End Set
    End Property

    ''' <summary>
    ''' Differential band labels, likewise shown only from the next redraw of that mode.
    ''' </summary>
    Public Property DissolutionText() As String
        Get
            Return Me.pr_YDIFDissolution
        End Get
        Set(ByVal value As String)
            Me.pr_YDIFDissolution = value
        End Set
    End Property
    Public Property PrecipitationText() As String
        Get
            Return Me.pr_YDIFPrecipitation
        End Get
        Set(ByVal value As String)
            Me.pr_YDIFPrecipitation = value
        End Set
    End Property


    ''' <summary>
    ''' Changes the display mode only if every loaded analysis fits it; otherwise the call is
    ''' ignored without error. Saturation takes at most one analysis, which must be Saturation;
    ''' Differential needs all Saturation; Calcium needs all Calcium; the other modes refuse any
    ''' Calcium and become the new default. An accepted change rebuilds every series, while setting
    ''' the current mode again only redraws the axes.
    ''' </summary>
    Public Property GraphicMode() As GraphicType
        Get
            Return pr_graphicMode
        End Get
        Set(ByVal value As GraphicType)
            Dim iCount As Integer

            If value <> pr_graphicMode Then
                Select Case value
                    Case GraphicType.Saturation
                        If pr_analysisCount > 1 Then Exit Property
                        If pr_analysisCount = 1 Then
                            If pr_analysisType(0) <> AnalysisType.Saturation Then Exit Property
                        End If
                    Case GraphicType.Differential
                        For iCount = 0 To pr_analysisCount - 1
                            If pr_analysisType(iCount) <> AnalysisType.Saturation Then Exit Property
                        Next
                    Case GraphicType.Calcium
                        For iCount = 0 To pr_analysisCount - 1
                            If pr_analysisType(iCount) <> AnalysisType.Calcium Then Exit Property
                        Next
                    Case Else
                        For iCount = 0 To pr_analysisCount - 1
                            If pr_analysisType(iCount) = AnalysisType.Calcium Then Exit Property
                        Next
                        ' Recorded before the redraw, so AddAnalysis can return to this mode after
                        ' a Saturation, Differential or Calcium chart.
                        pr_defaultGraphicMode = value
                End Select
                ' Cleared first because prs_addAnalysisSeries only appends. With no analyses,
                ' prs_display adds the placeholder instead and the loop below does nothing.
                crtGraphic.Series.Clear()
                prs_display(value)
                For iCount = 0 To pr_analysisCount - 1
                    prs_addAnalysisSeries(pr_analysisID(iCount), pr_analysisTitle(iCount), pr_analysisType(iCount), pr_analysisSamples(iCount))
                Next
            Else
                prs_display(value)
            End If
        End Set
    End Property
    ''' <summary>
    ''' A change of time, temperature or precipitation recomputes the axis ranges through
    ''' prs_calculateParameters, which also redraws; setting the same value does nothing.
    ''' </summary>
    Public Property AnalysisTime() As Integer
        Get
            Return pr_analysisTime
        End Get
        Set(ByVal value As Integer)
            If value <> pr_analysisTime Then
                pr_analysisTime = value
                prs_calculateParameters()
            End If
        End Set
    End Property
    Public Property MinTemperature() As Decimal
        Get
            Return pr_minTemperature
        End Get
        Set(ByVal value As Decimal)
            If value <> pr_minTemperature Then
                pr_minTemperature = value
                prs_calculateParameters()
            End If
        End Set
    End Property
    Public Property MaxTemperature() As Decimal
        Get
            Return pr_maxTemperature
        End Get
        Set(ByVal value As Decimal)
            If value <> pr_maxTemperature Then
                pr_maxTemperature = value
                prs_calculateParameters()
            End If
        End Set
    End Property
    Public Property MaxPrecipitation() As Decimal
        Get
            Return pr_maxPrecipitation
        End Get
        Set(ByVal value As Decimal)
            If value <> pr_maxPrecipitation Then
                pr_maxPrecipitation = value
                prs_calculateParameters()
            End If
        End Set
    End Property
    ''' <summary>
    ''' Stores the title and, while titles are on, edits the chart's first title, which
    ''' prs_customizeDisplay creates whenever titles are enabled and none exists.
    ''' </summary>
    Public Property GraphicTitle() As String
        Get
            Return pr_title
        End Get
        Set(ByVal value As String)
            pr_title = value
            If pr_titleEnabled Then
                crtGraphic.Titles.Item(0).Text = pr_title
            End If
        End Set
    End Property
    ''' <summary>
    ''' Adds a fresh title or removes all titles directly, without a full redraw.
    ''' </summary>
    Public Property GraphicTitleEnabled() As Boolean
        Get
            Return pr_titleEnabled
        End Get
        Set(ByVal value As Boolean)
            If pr_titleEnabled <> value Then
                pr_titleEnabled = value
                If pr_titleEnabled Then
                    crtGraphic.Titles.Add(pr_title)
                Else
                    crtGraphic.Titles.Clear()
                End If
            End If
        End Set
    End Property
    ''' <summary>
    ''' Shows or hides the chart's first legend only; series and axes are untouched.
    ''' </summary>
    Public Property AnalysisLegendEnabled() As Boolean
        Get
            Return pr_legendEnabled
        End Get
        Set(ByVal value As Boolean)
            If pr_legendEnabled <> value Then
                pr_legendEnabled = value
                Me.crtGraphic.Legends.Item(0).Enabled = pr_legendEnabled
            End If
        End Set
    End Property
    ''' <summary>
    ''' Toggles only the label visibility of the primary X axis, leaving marks, grids and title as
    ''' they are.
    ''' </summary>
    Public Property ScaleXEnabled() As Boolean
        Get
            Return pr_scaleXEnabled
        End Get
        Set(ByVal value As Boolean)
            If pr_scaleXEnabled <> value Then
                pr_scaleXEnabled = value
                Me.crtGraphic.ChartAreas.Item(0).AxisX.LabelStyle.Enabled = pr_scaleXEnabled
            End If
        End Set
    End Property
    ''' <summary>
    ''' Redraws through prs_display, which shows the secondary time axis only in Saturation. With no
    ''' analysis loaded, that redraw also adds a second placeholder on the secondary axis.
    ''' </summary>
    Public Property ScaleX2Enabled() As Boolean
        Get
            Return pr_scaleX2Enabled
        End Get
        Set(ByVal value As Boolean)
            If pr_scaleX2Enabled <> value Then
                pr_scaleX2Enabled = value
                prs_display(pr_graphicMode)
            End If
        End Set
    End Property
    Public Property ScaleYEnabled() As Boolean
        Get
            Return pr_scaleYEnabled
        End Get
        Set(ByVal value As Boolean)
            If pr_scaleYEnabled <> value Then
                pr_scaleYEnabled = value
                Me.crtGraphic.ChartAreas.Item(0).AxisY.LabelStyle.Enabled = pr_scaleYEnabled
            End If
        End Set
    End Property
    ''' <summary>
    ''' Reapplies the X tick marks through prs_refreshTickMark, which honours both this flag and the
    ''' mode's own mark settings.
    ''' </summary>
    Public Property ScaleXMarksEnabled() As Boolean
        Get
            Return pr_scaleXMarksEnabled
        End Get
        Set(ByVal value As Boolean)
            If pr_scaleXMarksEnabled <> value Then
                pr_scaleXMarksEnabled = value
                prs_refreshTickMark()
            End If
        End Set
    End Property
    ''' <summary>
    ''' Reapplies the primary X tick marks for the current mode, or turns both off when X marks are
    ''' disabled. The four time-based modes use the XMCO settings and Saturation and Differential
    ''' the XSAT ones. The Customize event calls it after changing intervals.
    ''' </summary>
    Private Sub prs_refreshTickMark()
        If pr_scaleXMarksEnabled Then
            Select Case pr_graphicMode
                Case GraphicType.Minicontact
                    Me.crtGraphic.ChartAreas.Item(0).AxisX.MajorTickMark.Enabled = pr_XMCOMaxMarkEnabled
                    Me.crtGraphic.ChartAreas.Item(0).AxisX.MinorTickMark.Enabled = pr_XMCOMinMarkEnabled
                Case GraphicType.Relative
                    Me.crtGraphic.ChartAreas.Item(0).AxisX.MajorTickMark.Enabled = pr_XMCOMaxMarkEnabled
                    Me.crtGraphic.ChartAreas.Item(0).AxisX.MinorTickMark.Enabled = pr_XMCOMinMarkEnabled
                Case GraphicType.PercentageRelative
                    Me.crtGraphic.ChartAreas.Item(0).AxisX.MajorTickMark.Enabled = pr_XMCOMaxMarkEnabled
                    Me.crtGraphic.ChartAreas.Item(0).AxisX.MinorTickMark.Enabled = pr_XMCOMinMarkEnabled
                Case GraphicType.Saturation
                    Me.crtGraphic.ChartAreas.Item(0).AxisX.MajorTickMark.Enabled = pr_XSATMaxMarkEnabled
                    Me.crtGraphic.ChartAreas.Item(0).AxisX.MinorTickMark.Enabled = pr_XSATMinMarkEnabled
                Case GraphicType.Differential
                    Me.crtGraphic.ChartAreas.Item(0).AxisX.MajorTickMark.Enabled = pr_XSATMaxMarkEnabled
                    Me.crtGraphic.ChartAreas.Item(0).AxisX.MinorTickMark.Enabled = pr_XSATMinMarkEnabled
                Case GraphicType.Calcium
                    Me.crtGraphic.ChartAreas.Item(0).AxisX.MajorTickMark.Enabled = pr_XMCOMaxMarkEnabled
                    Me.crtGraphic.ChartAreas.Item(0).AxisX.MinorTickMark.Enabled = pr_XMCOMinMarkEnabled
            End Select
        Else
            Me.crtGraphic.ChartAreas.Item(0).AxisX.MajorTickMark.Enabled = False
            Me.crtGraphic.ChartAreas.Item(0).AxisX.MinorTickMark.Enabled = False
        End If
    End Sub
    ''' <summary>
    ''' Same pattern for the Y axis, written inline; each mode has its own Y mark settings.
    ''' </summary>
    Public Property ScaleYMarksEnabled() As Boolean
        Get
            Return pr_scaleYMarksEnabled
        End Get
        Set(ByVal value As Boolean)
            If pr_scaleYMarksEnabled <> value Then
                pr_scaleYMarksEnabled = value
                If value Then
                    Select Case pr_graphicMode
                        Case GraphicType.Minicontact
                            Me.crtGraphic.ChartAreas.Item(0).AxisY.MajorTickMark.Enabled = pr_YMCOMaxMarkEnabled
                            Me.crtGraphic.ChartAreas.Item(0).AxisY.MinorTickMark.Enabled = pr_YMCOMinMarkEnabled
                        Case GraphicType.Relative
                            Me.crtGraphic.ChartAreas.Item(0).AxisY.MajorTickMark.Enabled = pr_YRELMaxMarkEnabled
                            Me.crtGraphic.ChartAreas.Item(0).AxisY.MinorTickMark.Enabled = pr_YRELMinMarkEnabled
                        Case GraphicType.PercentageRelative
                            Me.crtGraphic.ChartAreas.Item(0).AxisY.MajorTickMark.Enabled = pr_YPRELMaxMarkEnabled
                            Me.crtGraphic.ChartAreas.Item(0).AxisY.MinorTickMark.Enabled = pr_YPRELMinMarkEnabled
                        Case GraphicType.Saturation
                            Me.crtGraphic.ChartAreas.Item(0).AxisY.MajorTickMark.Enabled = pr_YSATMaxMarkEnabled
                            Me.crtGraphic.ChartAreas.Item(0).AxisY.MinorTickMark.Enabled = pr_YSATMinMarkEnabled
                        Case GraphicType.Differential
                            Me.crtGraphic.ChartAreas.Item(0).AxisY.MajorTickMark.Enabled = pr_YDIFMaxMarkEnabled
                            Me.crtGraphic.ChartAreas.Item(0).AxisY.MinorTickMark.Enabled = pr_YDIFMinMarkEnabled
                        Case GraphicType.Calcium
                            Me.crtGraphic.ChartAreas.Item(0).AxisY.MajorTickMark.Enabled = pr_YMCCMaxMarkEnabled
                            Me.crtGraphic.ChartAreas.Item(0).AxisY.MinorTickMark.Enabled = pr_YMCCMinMarkEnabled
                    End Select
                Else
                    Me.crtGraphic.ChartAreas.Item(0).AxisY.MajorTickMark.Enabled = False
                    Me.crtGraphic.ChartAreas.Item(0).AxisY.MinorTickMark.Enabled = False
                End If

            End If
        End Set
    End Property
    ''' <summary>
    ''' Sets the grid directly, so turning it on shows the grid even where the mode's own setting is
    ''' off, until the next prs_customizeDisplay reapplies the mode setting with this flag as a
    ''' mask.
    ''' </summary>
    Public Property ScaleYMinGridEnabled() As Boolean
        Get
            Return pr_scaleYMinGridEnabled
        End Get
        Set(ByVal value As Boolean)
            If pr_scaleYMinGridEnabled <> value Then
                pr_scaleYMinGridEnabled = value
                Me.crtGraphic.ChartAreas.Item(0).AxisY.MinorGrid.Enabled = value
            End If
        End Set
    End Property
    Public Property ScaleXMinGridEnabled() As Boolean
        Get
            Return pr_scaleXMinGridEnabled
        End Get
        Set(ByVal value As Boolean)
            If pr_scaleXMinGridEnabled <> value Then
                pr_scaleXMinGridEnabled = value
                Me.crtGraphic.ChartAreas.Item(0).AxisX.MinorGrid.Enabled = value
            End If
        End Set
    End Property
    Public Property ScaleYMaxGridEnabled() As Boolean
        Get
            Return pr_scaleYMaxGridEnabled
        End Get
        Set(ByVal value As Boolean)
            If pr_scaleYMaxGridEnabled <> value Then
                pr_scaleYMaxGridEnabled = value
                Me.crtGraphic.ChartAreas.Item(0).AxisY.MajorGrid.Enabled = value
            End If
        End Set
    End Property
    ''' <summary>
    ''' Like the other three grid setters, takes effect at once and is reapplied as a mask on every
    ''' redraw.
    ''' </summary>
    Public Property ScaleXMaxGridEnabled() As Boolean
        Get
            Return pr_scaleXMaxGridEnabled
        End Get
        Set(ByVal value As Boolean)
            If pr_scaleXMaxGridEnabled <> value Then
                pr_scaleXMaxGridEnabled = value
                Me.crtGraphic.ChartAreas.Item(0).AxisX.MajorGrid.Enabled = value
            End If
        End Set
    End Property
    ''' <summary>
    ''' Restores the mode's X title or blanks it. In the time and temperature modes the Customize
    ''' event overwrites the title on each redraw with "t", "Sec" or "°C" while titles are on.
    ''' </summary>
    Public Property ScaleXTitleEnabled() As Boolean
        Get
            Return pr_scaleXTitleEnabled
        End Get
        Set(ByVal value As Boolean)
            If pr_scaleXTitleEnabled <> value Then
                pr_scaleXTitleEnabled = value
                If value Then
                    Select Case pr_graphicMode
                        Case GraphicType.Minicontact
                            Me.crtGraphic.ChartAreas.Item(0).AxisX.Title = pr_XMCOTitle
                        Case GraphicType.Relative
                            Me.crtGraphic.ChartAreas.Item(0).AxisX.Title = pr_XMCOTitle
                        Case GraphicType.PercentageRelative
                            Me.crtGraphic.ChartAreas.Item(0).AxisX.Title = pr_XMCOTitle
                        Case GraphicType.Saturation
                            Me.crtGraphic.ChartAreas.Item(0).AxisX.Title = pr_XSATTitle
                        Case GraphicType.Differential
                            Me.crtGraphic.ChartAreas.Item(0).AxisX.Title = pr_XSATTitle
                        Case GraphicType.Calcium
                            Me.crtGraphic.ChartAreas.Item(0).AxisX.Title = pr_XMCOTitle
                    End Select
                Else
                    Me.crtGraphic.ChartAreas.Item(0).AxisX.Title = ""
                End If
            End If
        End Set
    End Property
    ''' <summary>
    ''' Restores the mode's Y title or blanks it; the cursor readout appends this title as the Y
    ''' unit.
    ''' </summary>
    Public Property ScaleYTitleEnabled() As Boolean
        Get
            Return pr_scaleYTitleEnabled
        End Get
        Set(ByVal value As Boolean)
            If pr_scaleYTitleEnabled <> value Then
                pr_scaleYTitleEnabled = value
                If value Then
                    Select Case pr_graphicMode
                        Case GraphicType.Minicontact
                            Me.crtGraphic.ChartAreas.Item(0).AxisY.Title = pr_YMCOTitle
                        Case GraphicType.Relative
                            Me.crtGraphic.ChartAreas.Item(0).AxisY.Title = pr_YRELTitle
                        Case GraphicType.PercentageRelative
                            Me.crtGraphic.ChartAreas.Item(0).AxisY.Title = pr_YPRELTitle
                        Case GraphicType.Saturation
                            Me.crtGraphic.ChartAreas.Item(0).AxisY.Title = pr_YSATTitle
                        Case GraphicType.Differential
                            Me.crtGraphic.ChartAreas.Item(0).AxisY.Title = pr_YDIFTitle
                        Case GraphicType.Calcium
                            Me.crtGraphic.ChartAreas.Item(0).AxisY.Title = pr_YMCCTitle
                    End Select
                Else
                    Me.crtGraphic.ChartAreas.Item(0).AxisY.Title = ""
                End If
            End If
        End Set
    End Property

    ''' <summary>
    ''' The auto-view bound setters only store the value; it is used at the next prs_display while
    ''' AutoXEnabled or AutoYEnabled is on.
    ''' </summary>
    Public Property AutoMinX() As Decimal
        Get
            Return pr_minAutoX
        End Get
        Set(ByVal value As Decimal)
            pr_minAutoX = value
        End Set
    End Property
    Public Property AutoMaxX() As Decimal
        Get
            Return pr_maxAutoX
        End Get
        Set(ByVal value As Decimal)
            pr_maxAutoX = value
        End Set
    End Property
    Public Property AutoMinY() As Decimal
        Get
            Return pr_minAutoY
        End Get
        Set(ByVal value As Decimal)
            pr_minAutoY = value
        End Set
    End Property
    Public Property AutoMaxY() As Decimal
        Get
            Return pr_maxAutoY
        End Get
        Set(ByVal value As Decimal)
            pr_maxAutoY = value
        End Set
    End Property

    ''' <summary>
    ''' Redraws so the X view either zooms to the rounded bounds or resets to the full axis.
    ''' </summary>
    Public Property AutoXEnabled() As Boolean
        Get
            Return pr_autoXEnabled
        End Get
        Set(ByVal value As Boolean)
            If pr_autoXEnabled <> value Then
                pr_autoXEnabled = value
                prs_display(pr_graphicMode)
            End If
        End Set
    End Property
    ''' <summary>
    ''' Same for the Y view.
    ''' </summary>
    Public Property AutoYEnabled() As Boolean
        Get
            Return pr_autoYEnabled
        End Get
        Set(ByVal value As Boolean)
            If pr_autoYEnabled <> value Then
                pr_autoYEnabled = value
                prs_display(pr_graphicMode)
            End If
        End Set
    End Property
    ''' <summary>
    ''' Redraws axes, bands, view and titles for the current mode. Analysis series are not rebuilt;
    ''' only the placeholder is added when the chart is empty.
    ''' </summary>
    Public Sub GraphicRefresh()
        prs_display(pr_graphicMode)
    End Sub
#End Region

#Region "Graphic"
    ''' <summary>
    ''' Derives axis ranges from the analysis time, the temperatures and the maximum precipitation,
    ''' then redraws. The time picks the smallest bracket that holds it: 1200 seconds gives 0 to
    ''' 1500 with steps of 60 and minor lines every 30, and 4000 gives 0 to 18000 by 600. The
    ''' precipitation sets how far down the Relative Y axis reaches: 300 gives -500 in steps of 50.
    ''' </summary>
    Private Sub prs_calculateParameters()
        If pr_analysisTime <= 240 Then
            pr_XMCOMax = 240
            pr_XMCOMin = 0
            pr_XMCOTitle = "Sec"
            pr_XMCOStep = 10
            pr_XMCOMinStep = 5
            pr_XMCOMaxGridEnabled = True
            pr_XMCOMinGridEnabled = True
            pr_XMCOMaxMarkEnabled = True
            pr_XMCOMinMarkEnabled = False
        ElseIf pr_analysisTime <= 1500 Then
            pr_XMCOMax = 1500
            pr_XMCOMin = 0
            pr_XMCOTitle = "Sec"
            pr_XMCOStep = 60
            pr_XMCOMinStep = 30
            pr_XMCOMaxGridEnabled = True
            pr_XMCOMinGridEnabled = True
            pr_XMCOMaxMarkEnabled = True
            pr_XMCOMinMarkEnabled = False
        ElseIf pr_analysisTime <= 3600 Then
            pr_XMCOMax = 3600
            pr_XMCOMin = 0
            pr_XMCOTitle = "Sec"
            pr_XMCOStep = 300
            pr_XMCOMinStep = 60
            pr_XMCOMaxGridEnabled = True
            pr_XMCOMinGridEnabled = True
            pr_XMCOMaxMarkEnabled = True
            pr_XMCOMinMarkEnabled = False
        Else
            pr_XMCOMax = 18000
            pr_XMCOMin = 0
            pr_XMCOTitle = "Sec"
            pr_XMCOStep = 600
            pr_XMCOMinStep = 300
            pr_XMCOMaxGridEnabled = True
            pr_XMCOMinGridEnabled = True
            pr_XMCOMaxMarkEnabled = True
            pr_XMCOMinMarkEnabled = False
        End If

        ' The temperature axis takes both temperatures as given and keeps steps of 4 degrees with
        ' minor lines every degree.
        pr_XSATMin = pr_minTemperature
        pr_XSATMax = pr_maxTemperature
        pr_XSATTitle = "°C"
        pr_XSATStep = 4
        pr_XSATMinStep = 1
        pr_XSATMaxGridEnabled = True
        pr_XSATMinGridEnabled = True
        pr_XSATMaxMarkEnabled = True
        pr_XSATMinMarkEnabled = False

        If pr_maxPrecipitation <= 150 Then
            pr_YRELMax = 50
            pr_YRELMin = -150
            pr_YRELTitle = "uS"
            pr_YRELStep = 10
            pr_YRELMinStep = 5
            pr_YRELMaxGridEnabled = True
            pr_YRELMinGridEnabled = True
            pr_YRELMaxMarkEnabled = True
            pr_YRELMinMarkEnabled = False
        ElseIf pr_maxPrecipitation <= 250 Then
            pr_YRELMax = 50
            pr_YRELMin = -250
            pr_YRELTitle = "uS"
            pr_YRELStep = 10
            pr_YRELMinStep = 5
            pr_YRELMaxGridEnabled = True
            pr_YRELMinGridEnabled = True
            pr_YRELMaxMarkEnabled = True
            pr_YRELMinMarkEnabled = False
        ElseIf pr_maxPrecipitation <= 500 Then
            pr_YRELMax = 50
            pr_YRELMin = -500
            pr_YRELTitle = "uS"
            pr_YRELStep = 50
            pr_YRELMinStep = 10
            pr_YRELMaxGridEnabled = True
            pr_YRELMinGridEnabled = True
            pr_YRELMaxMarkEnabled = True
            pr_YRELMinMarkEnabled = False
        Else
            pr_YRELMax = 50
            pr_YRELMin = -1000
            pr_YRELTitle = "uS"
            pr_YRELStep = 100
            pr_YRELMinStep = 20
            pr_YRELMaxGridEnabled = True
            pr_YRELMinGridEnabled = True
            pr_YRELMaxMarkEnabled = True
            pr_YRELMinMarkEnabled = False
        End If
        ' The redraw applies the new ranges; series points are left as they are because only axes
        ' change.
        GraphicRefresh()
    End Sub

    ''' <summary>
    ''' A colour counts as free when no series on the chart, placeholders included, already uses it.
    ''' </summary>
    Protected Function prf_isAvailableColor(ByVal pColor As System.Drawing.Color) As Boolean
        Dim mSeries As System.Windows.Forms.DataVisualization.Charting.Series

        For Each mSeries In crtGraphic.Series
            If mSeries.Color = pColor Then
                Return False
            End If
        Next

        Return True
    End Function
    ''' <summary>
    ''' Returns in poutColor the first of eleven fixed colours not yet used by any series, in the
    ''' listed order, and True. Since AddAnalysis clears the placeholder before the first analysis,
    ''' analyses get Blue, Black, Fuchsia and so on in turn, and a removed analysis frees its colour
    ''' for the next one. When all eleven are taken it returns False and the series keeps its own
    ''' colour.
    ''' </summary>
    Protected Function prf_getColor(ByRef poutColor As System.Drawing.Color) As Boolean
        poutColor = System.Drawing.Color.Blue
        If prf_isAvailableColor(poutColor) Then Return True
        poutColor = System.Drawing.Color.Black
        If prf_isAvailableColor(poutColor) Then Return True
        poutColor = System.Drawing.Color.Fuchsia
        If prf_isAvailableColor(poutColor) Then Return True
        poutColor = System.Drawing.Color.Green
        If prf_isAvailableColor(poutColor) Then Return True
        poutColor = System.Drawing.Color.Maroon
        If prf_isAvailableColor(poutColor) Then Return True
        poutColor = System.Drawing.Color.Teal
        If prf_isAvailableColor(poutColor) Then Return True
        poutColor = System.Drawing.Color.Red
        If prf_isAvailableColor(poutColor) Then Return True
        poutColor = System.Drawing.Color.Aqua
        If prf_isAvailableColor(poutColor) Then Return True
        poutColor = System.Drawing.Color.Gray
        If prf_isAvailableColor(poutColor) Then Return True
        poutColor = System.Drawing.Color.FromArgb(255, 128, 0)
        If prf_isAvailableColor(poutColor) Then Return True
        poutColor = System.Drawing.Color.Beige
        If prf_isAvailableColor(poutColor) Then Return True
        Return False
    End Function

    ''' <summary>
    ''' Sets pr_graphicMode and redraws axes, bands and view without rebuilding analysis series.
    ''' Series are cleared only when no analysis is loaded, and a placeholder "Nessuna analisi"
    ''' with one point at (0,0) is then added, so series and analysis indexes match.
    ''' </summary>
    Protected Sub prs_display(ByVal pMode As GraphicType)
        ' With analyses loaded, the series are left alone, so callers that change how points are
        ' computed must clear and rebuild them, as GraphicMode and ISTC4 do.
        If pr_analysisCount = 0 Then
            crtGraphic.Series.Clear()
        End If
        pr_graphicMode = pMode
        ' The mode is assigned first because prs_customizeDisplay reads pr_graphicMode to pick the
        ' axis settings.
        prs_customizeDisplay()

        Dim mSeries As System.Windows.Forms.DataVisualization.Charting.Series
        Dim clrGraphic As System.Drawing.Color

        If pr_analysisCount = 0 Then
            mSeries = New System.Windows.Forms.DataVisualization.Charting.Series("Nessuna analisi")
            mSeries.BorderWidth = 2
            ' The series were just cleared, so the placeholder takes the first palette colour,
            ' Blue.
            If prf_getColor(clrGraphic) Then
                mSeries.Color = clrGraphic
            End If
            mSeries.ChartType = System.Windows.Forms.DataVisualization.Charting.SeriesChartType.Line
            mSeries.Points.AddXY(0, 0)
            Me.crtGraphic.Series.Add(mSeries)
            ' Stands in for the MCO series that an analysis would put on the secondary time axis,
            ' so that axis has something to scale.
            If pr_graphicMode = GraphicType.Saturation AndAlso pr_scaleX2Enabled Then
                mSeries = New System.Windows.Forms.DataVisualization.Charting.Series("Minicontatto")
                mSeries.BorderWidth = 2
                If prf_getColor(clrGraphic) Then
                    mSeries.Color = clrGraphic
                End If
                mSeries.XAxisType = DataVisualization.Charting.AxisType.Secondary
                mSeries.ChartType = System.Windows.Forms.DataVisualization.Charting.SeriesChartType.Line
                mSeries.Points.AddXY(0, 0)
                Me.crtGraphic.Series.Add(mSeries)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Applies the current mode's axis ranges, intervals, grids, marks, titles and background bands
    ''' to the first chart area, then the auto view, the chart title and the global masks, and
    ''' finally recalculates the axes. Secondary axes are turned off and custom labels dropped on
    ''' every call, so only Saturation with X2 on shows AxisX2, and the Customize event rebuilds the
    ''' labels.
    ''' </summary>
    Private Sub prs_customizeDisplay()
        Dim stripCurrent As System.Windows.Forms.DataVisualization.Charting.StripLine

        Me.crtGraphic.ChartAreas.Item(0).AxisX2.Enabled = System.Windows.Forms.DataVisualization.Charting.AxisEnabled.False
        Me.crtGraphic.ChartAreas.Item(0).AxisY2.Enabled = System.Windows.Forms.DataVisualization.Charting.AxisEnabled.False
        Me.crtGraphic.ChartAreas.Item(0).AxisY.CustomLabels.Clear()
        Me.crtGraphic.ChartAreas.Item(0).AxisX.CustomLabels.Clear()
        Me.crtGraphic.ChartAreas.Item(0).AxisX2.CustomLabels.Clear()
        Select Case pr_graphicMode
            Case GraphicType.Minicontact
                Me.crtGraphic.ChartAreas.Item(0).AxisX.Minimum = pr_XMCOMin
                Me.crtGraphic.ChartAreas.Item(0).AxisX.Maximum = pr_XMCOMax
                Me.crtGraphic.ChartAreas.Item(0).AxisX.Title = pr_XMCOTitle
                Me.crtGraphic.ChartAreas.Item(0).AxisX.Interval = pr_XMCOStep
                Me.crtGraphic.ChartAreas.Item(0).AxisX.MajorGrid.Interval = pr_XMCOStep
                Me.crtGraphic.ChartAreas.Item(0).AxisX.MajorGrid.Enabled = pr_XMCOMaxGridEnabled
                Me.crtGraphic.ChartAreas.Item(0).AxisX.MajorTickMark.Interval = pr_XMCOStep
                Me.crtGraphic.ChartAreas.Item(0).AxisX.MajorTickMark.Enabled = pr_XMCOMaxMarkEnabled
                Me.crtGraphic.ChartAreas.Item(0).AxisX.MinorGrid.Interval = pr_XMCOMinStep
                Me.crtGraphic.ChartAreas.Item(0).AxisX.MinorGrid.Enabled = pr_XMCOMinGridEnabled
                Me.crtGraphic.ChartAreas.Item(0).AxisX.MinorTickMark.Interval = pr_XMCOMinStep
                Me.crtGraphic.ChartAreas.Item(0).AxisX.MinorTickMark.Enabled = pr_XMCOMinMarkEnabled

                Me.crtGraphic.ChartAreas.Item(0).AxisY.Minimum = pr_YMCOMin
                Me.crtGraphic.ChartAreas.Item(0).AxisY.Maximum = pr_YMCOMax
                Me.crtGraphic.ChartAreas.Item(0).AxisY.Title = pr_YMCOTitle
                Me.crtGraphic.ChartAreas.Item(0).AxisY.Interval = pr_YMCOStep
                Me.crtGraphic.ChartAreas.Item(0).AxisY.MajorGrid.Interval = pr_YMCOStep
                Me.crtGraphic.ChartAreas.Item(0).AxisY.MajorGrid.Enabled = pr_YMCOMaxGridEnabled
                Me.crtGraphic.ChartAreas.Item(0).AxisY.MajorTickMark.Interval = pr_YMCOStep
                Me.crtGraphic.ChartAreas.Item(0).AxisY.MajorTickMark.Enabled = pr_YMCOMaxMarkEnabled
                Me.crtGraphic.ChartAreas.Item(0).AxisY.MinorGrid.Interval = pr_YMCOMinStep
                Me.crtGraphic.ChartAreas.Item(0).AxisY.MinorGrid.Enabled = pr_YMCOMinGridEnabled
                Me.crtGraphic.ChartAreas.Item(0).AxisY.MinorTickMark.Interval = pr_YMCOMinStep
                Me.crtGraphic.ChartAreas.Item(0).AxisY.MinorTickMark.Enabled = pr_YMCOMinMarkEnabled
                ' The Y cursor snaps to whole units in the raw-value modes; PercentageRelative
                ' uses 0.1 instead.
                Me.crtGraphic.ChartAreas.Item(0).CursorY.Interval = 1
                Me.crtGraphic.ChartAreas.Item(0).AxisY.StripLines.Clear()
            Case GraphicType.Relative
                Me.crtGraphic.ChartAreas.Item(0).AxisX.Minimum = pr_XMCOMin
                Me.crtGraphic.ChartAreas.Item(0).AxisX.Maximum = pr_XMCOMax
                Me.crtGraphic.ChartAreas.Item(0).AxisX.Title = pr_XMCOTitle
                Me.crtGraphic.ChartAreas.Item(0).AxisX.Interval = pr_XMCOStep
                Me.crtGraphic.ChartAreas.Item(0).AxisX.MajorGrid.Interval = pr_XMCOStep
                Me.crtGraphic.ChartAreas.Item(0).AxisX.MajorGrid.Enabled = pr_XMCOMaxGridEnabled
                Me.crtGraphic.ChartAreas.Item(0).AxisX.MajorTickMark.Interval = pr_XMCOStep
                Me.crtGraphic.ChartAreas.Item(0).AxisX.MajorTickMark.Enabled = pr_XMCOMaxMarkEnabled
                Me.crtGraphic.ChartAreas.Item(0).AxisX.MinorGrid.Interval = pr_XMCOMinStep
                Me.crtGraphic.ChartAreas.Item(0).AxisX.MinorGrid.Enabled = pr_XMCOMinGridEnabled
                Me.crtGraphic.ChartAreas.Item(0).AxisX.MinorTickMark.Interval = pr_XMCOMinStep
                Me.crtGraphic.ChartAreas.Item(0).AxisX.MinorTickMark.Enabled = pr_XMCOMinMarkEnabled

                Me.crtGraphic.ChartAreas.Item(0).AxisY.Minimum = pr_YRELMin
                Me.crtGraphic.ChartAreas.Item(0).AxisY.Maximum = pr_YRELMax
                Me.crtGraphic.ChartAreas.Item(0).AxisY.Title = pr_YRELTitle
                Me.crtGraphic.ChartAreas.Item(0).AxisY.Interval = pr_YRELStep
                Me.crtGraphic.ChartAreas.Item(0).AxisY.MajorGrid.Interval = pr_YRELStep
                Me.crtGraphic.ChartAreas.Item(0).AxisY.MajorGrid.Enabled = pr_YRELMaxGridEnabled
                Me.crtGraphic.ChartAreas.Item(0).AxisY.MajorTickMark.Interval = pr_YRELStep
                Me.crtGraphic.ChartAreas.Item(0).AxisY.MajorTickMark.Enabled = pr_YRELMaxMarkEnabled
                Me.crtGraphic.ChartAreas.Item(0).AxisY.MinorGrid.Interval = pr_YRELMinStep
                Me.crtGraphic.ChartAreas.Item(0).AxisY.MinorGrid.Enabled = pr_YRELMinGridEnabled
                Me.crtGraphic.ChartAreas.Item(0).AxisY.MinorTickMark.Interval = pr_YRELMinStep
                Me.crtGraphic.ChartAreas.Item(0).AxisY.MinorTickMark.Enabled = pr_YRELMinMarkEnabled
                Me.crtGraphic.ChartAreas.Item(0).CursorY.Interval = 1
                Me.crtGraphic.ChartAreas.Item(0).AxisY.StripLines.Clear()
                ' Keeps Low above High above Critical so the bands neither overlap nor invert:
                ' High -75 with Critical -70 becomes -69, and then a Low of -70 becomes -68. The
                ' adjusted values are stored back in the fields.
                If pr_YRELHighLimit <= pr_YRELCriticalLimit Then
                    pr_YRELHighLimit = pr_YRELCriticalLimit + 1
                End If
                If pr_YRELLowLimit <= pr_YRELHighLimit Then
                    pr_YRELLowLimit = pr_YRELHighLimit + 1
                End If

                ' Four bands stacked down from zero; each starts at IntervalOffset and spans
                ' StripWidth, and Interval 0 draws it once. With the starting limits -30, -60 and
                ' -70 and pr_YRELMin -250, very stable runs from -30 to 0, stable from -60 to -30,
                ' risk from -70 to -60 and not stable from -250 to -70.
                stripCurrent = New System.Windows.Forms.DataVisualization.Charting.StripLine
                With stripCurrent
                    .IntervalType = DataVisualization.Charting.DateTimeIntervalType.Number
                    .Interval = 0
                    .IntervalOffsetType = DataVisualization.Charting.DateTimeIntervalType.Number
                    .IntervalOffset = pr_YRELLowLimit
                    ' The width is the distance from the low limit up to zero, which relies on the
                    ' low limit being negative, as RelativeLowLimit requires.
                    .StripWidth = Math.Abs(pr_YRELLowLimit)
                    .BackColor = pr_ColorVeryStable
                    .TextAlignment = System.Drawing.StringAlignment.Near
                    If pr_levelsEnabled Then
                        .Text = pr_verystable
                    Else
                        .Text = ""
                    End If
                End With
                ' Added in this order, the four strips sit at the indexes 0 to 3 that
                ' LevelsEnabled relabels.
                Me.crtGraphic.ChartAreas.Item(0).AxisY.StripLines.Add(stripCurrent)

                stripCurrent = New System.Windows.Forms.DataVisualization.Charting.StripLine
                With stripCurrent
                    .IntervalType = DataVisualization.Charting.DateTimeIntervalType.Number
                    .Interval = 0
                    .IntervalOffsetType = DataVisualization.Charting.DateTimeIntervalType.Number
                    .IntervalOffset = pr_YRELHighLimit
                    .StripWidth = Math.Abs(pr_YRELHighLimit - pr_YRELLowLimit)
                    .BackColor = pr_ColorStable
                    .TextAlignment = System.Drawing.StringAlignment.Near
                    If pr_levelsEnabled Then
                        .Text = pr_stable
                    Else
                        .Text = ""
                    End If
                End With
                Me.crtGraphic.ChartAreas.Item(0).AxisY.StripLines.Add(stripCurrent)

                stripCurrent = New System.Windows.Forms.DataVisualization.Charting.StripLine
                With stripCurrent
                    .IntervalType = DataVisualization.Charting.DateTimeIntervalType.Number
                    .Interval = 0
                    .IntervalOffsetType = DataVisualization.Charting.DateTimeIntervalType.Number
                    .IntervalOffset = pr_YRELCriticalLimit
                    .StripWidth = Math.Abs(pr_YRELCriticalLimit - pr_YRELHighLimit)
                    .BackColor = pr_ColorRisk
                    .TextAlignment = System.Drawing.StringAlignment.Near
                    If pr_levelsEnabled Then
                        .Text = pr_risk
                    Else
                        .Text = ""
                    End If
                End With
                Me.crtGraphic.ChartAreas.Item(0).AxisY.StripLines.Add(stripCurrent)

                stripCurrent = New System.Windows.Forms.DataVisualization.Charting.StripLine
                With stripCurrent
                    .IntervalType = DataVisualization.Charting.DateTimeIntervalType.Number
                    .Interval = 0
                    .IntervalOffsetType = DataVisualization.Charting.DateTimeIntervalType.Number
                    ' The not-stable band runs from the axis minimum up to the critical limit, so
                    ' it grows when prs_calculateParameters lowers pr_YRELMin.
                    .IntervalOffset = pr_YRELMin
                    .StripWidth = Math.Abs(pr_YRELMin - pr_YRELCriticalLimit)
                    .BackColor = pr_ColorNotStable
                    .TextAlignment = System.Drawing.StringAlignment.Near
                    If pr_levelsEnabled Then
                        .Text = pr_notStable
                    Else
                        .Text = ""
                    End If
                End With
                Me.crtGraphic.ChartAreas.Item(0).AxisY.StripLines.Add(stripCurrent)
            Case GraphicType.PercentageRelative
                Me.crtGraphic.ChartAreas.Item(0).AxisX.Minimum = pr_XMCOMin
                Me.crtGraphic.ChartAreas.Item(0).AxisX.Maximum = pr_XMCOMax
                Me.crtGraphic.ChartAreas.Item(0).AxisX.Title = pr_XMCOTitle
                Me.crtGraphic.ChartAreas.Item(0).AxisX.Interval = pr_XMCOStep
                Me.crtGraphic.ChartAreas.Item(0).AxisX.MajorGrid.Interval = pr_XMCOStep
                Me.crtGraphic.ChartAreas.Item(0).AxisX.MajorGrid.Enabled = pr_XMCOMaxGridEnabled
                Me.crtGraphic.ChartAreas.Item(0).AxisX.MajorTickMark.Interval = pr_XMCOStep
                Me.crtGraphic.ChartAreas.Item(0).AxisX.MajorTickMark.Enabled = pr_XMCOMaxMarkEnabled
                Me.crtGraphic.ChartAreas.Item(0).AxisX.MinorGrid.Interval = pr_XMCOMinStep
                Me.crtGraphic.ChartAreas.Item(0).AxisX.MinorGrid.Enabled = pr_XMCOMinGridEnabled
                Me.crtGraphic.ChartAreas.Item(0).AxisX.MinorTickMark.Interval = pr_XMCOMinStep
                Me.crtGraphic.ChartAreas.Item(0).AxisX.MinorTickMark.Enabled = pr_XMCOMinMarkEnabled

                Me.crtGraphic.ChartAreas.Item(0).AxisY.Minimum = pr_YPRELMin
                Me.crtGraphic.ChartAreas.Item(0).AxisY.Maximum = pr_YPRELMax
                Me.crtGraphic.ChartAreas.Item(0).AxisY.Title = pr_YPRELTitle
                Me.crtGraphic.ChartAreas.Item(0).AxisY.Interval = pr_YPRELStep
                Me.crtGraphic.ChartAreas.Item(0).AxisY.MajorGrid.Interval = pr_YPRELStep
                Me.crtGraphic.ChartAreas.Item(0).AxisY.MajorGrid.Enabled = pr_YPRELMaxGridEnabled
                Me.crtGraphic.ChartAreas.Item(0).AxisY.MajorTickMark.Interval = pr_YPRELStep
                Me.crtGraphic.ChartAreas.Item(0).AxisY.MajorTickMark.Enabled = pr_YPRELMaxMarkEnabled
                Me.crtGraphic.ChartAreas.Item(0).AxisY.MinorGrid.Interval = pr_YPRELMinStep
                Me.crtGraphic.ChartAreas.Item(0).AxisY.MinorGrid.Enabled = pr_YPRELMinGridEnabled
                Me.crtGraphic.ChartAreas.Item(0).AxisY.MinorTickMark.Interval = pr_YPRELMinStep
                Me.crtGraphic.ChartAreas.Item(0).AxisY.MinorTickMark.Enabled = pr_YPRELMinMarkEnabled
                Me.crtGraphic.ChartAreas.Item(0).CursorY.Interval = 0.1
                Me.crtGraphic.ChartAreas.Item(0).AxisY.StripLines.Clear()
                ' Same ordering for percentages. The starting values -2, -3 and -4 with an axis
                ' minimum of -16 give bands from 0 to -2, -2 to -3, -3 to -4 and -4 to -16.
                If pr_YPRELHighLimit <= pr_YPRELCriticalLimit Then
                    pr_YPRELHighLimit = pr_YPRELCriticalLimit + 1
                End If
                If pr_YPRELLowLimit <= pr_YPRELHighLimit Then
                    pr_YPRELLowLimit = pr_YPRELHighLimit + 1
                End If

                stripCurrent = New System.Windows.Forms.DataVisualization.Charting.StripLine
                With stripCurrent
                    .IntervalType = DataVisualization.Charting.DateTimeIntervalType.Number
                    .Interval = 0
                    .IntervalOffsetType = DataVisualization.Charting.DateTimeIntervalType.Number
                    .IntervalOffset = pr_YPRELLowLimit
                    .StripWidth = Math.Abs(pr_YPRELLowLimit)
                    .BackColor = pr_ColorVeryStable
                    .TextAlignment = System.Drawing.StringAlignment.Near
                    ' Text is written regardless of pr_levelsEnabled here, unlike the Relative
                    ' bands.
                    .Text = pr_verystable
                End With
                Me.crtGraphic.ChartAreas.Item(0).AxisY.StripLines.Add(stripCurrent)

                stripCurrent = New System.Windows.Forms.DataVisualization.Charting.StripLine
                With stripCurrent
                    .IntervalType = DataVisualization.Charting.DateTimeIntervalType.Number
                    .Interval = 0
                    .IntervalOffsetType = DataVisualization.Charting.DateTimeIntervalType.Number
                    .IntervalOffset = pr_YPRELHighLimit
                    .StripWidth = Math.Abs(pr_YPRELHighLimit - pr_YPRELLowLimit)
                    .BackColor = pr_ColorStable
                    .TextAlignment = System.Drawing.StringAlignment.Near
                    .Text = pr_stable
                End With
                Me.crtGraphic.ChartAreas.Item(0).AxisY.StripLines.Add(stripCurrent)

                stripCurrent = New System.Windows.Forms.DataVisualization.Charting.StripLine
                With stripCurrent
                    .IntervalType = DataVisualization.Charting.DateTimeIntervalType.Number
                    .Interval = 0
                    .IntervalOffsetType = DataVisualization.Charting.DateTimeIntervalType.Number
                    .IntervalOffset = pr_YPRELCriticalLimit
                    .StripWidth = Math.Abs(pr_YPRELCriticalLimit - pr_YPRELHighLimit)
                    .BackColor = pr_ColorRisk
                    .TextAlignment = System.Drawing.StringAlignment.Near
                    .Text = pr_risk
                End With
                Me.crtGraphic.ChartAreas.Item(0).AxisY.StripLines.Add(stripCurrent)

                stripCurrent = New System.Windows.Forms.DataVisualization.Charting.StripLine
                With stripCurrent
                    .IntervalType = DataVisualization.Charting.DateTimeIntervalType.Number
                    .Interval = 0
                    .IntervalOffsetType = DataVisualization.Charting.DateTimeIntervalType.Number
                    .IntervalOffset = pr_YPRELMin
                    .StripWidth = Math.Abs(pr_YPRELMin - pr_YPRELCriticalLimit)
                    .BackColor = pr_ColorNotStable
                    .TextAlignment = System.Drawing.StringAlignment.Near
                    .Text = pr_notStable
                End With
                Me.crtGraphic.ChartAreas.Item(0).AxisY.StripLines.Add(stripCurrent)

            Case GraphicType.Saturation
                Me.crtGraphic.ChartAreas.Item(0).AxisX.Minimum = pr_XSATMin
                Me.crtGraphic.ChartAreas.Item(0).AxisX.Maximum = pr_XSATMax
                Me.crtGraphic.ChartAreas.Item(0).AxisX.Title = pr_XSATTitle
                Me.crtGraphic.ChartAreas.Item(0).AxisX.Interval = pr_XSATStep
                Me.crtGraphic.ChartAreas.Item(0).AxisX.MajorGrid.Interval = pr_XSATStep
                Me.crtGraphic.ChartAreas.Item(0).AxisX.MajorGrid.Enabled = pr_XSATMaxGridEnabled
                Me.crtGraphic.ChartAreas.Item(0).AxisX.MajorTickMark.Interval = pr_XSATStep
                Me.crtGraphic.ChartAreas.Item(0).AxisX.MajorTickMark.Enabled = pr_XSATMaxMarkEnabled
                Me.crtGraphic.ChartAreas.Item(0).AxisX.MinorGrid.Interval = pr_XSATMinStep
                Me.crtGraphic.ChartAreas.Item(0).AxisX.MinorGrid.Enabled = pr_XSATMinGridEnabled
                Me.crtGraphic.ChartAreas.Item(0).AxisX.MinorTickMark.Interval = pr_XSATMinStep
                Me.crtGraphic.ChartAreas.Item(0).AxisX.MinorTickMark.Enabled = pr_XSATMinMarkEnabled
                ' The secondary time axis is configured and enabled only with X2 on; its grids
                ' stay off, leaving the temperature grid the only one drawn.
                If pr_scaleX2Enabled Then
                    Me.crtGraphic.ChartAreas.Item(0).AxisX2.Minimum = pr_XSAT2Min
                    Me.crtGraphic.ChartAreas.Item(0).AxisX2.Maximum = pr_XSAT2Max
                    Me.crtGraphic.ChartAreas.Item(0).AxisX2.Title = pr_XSAT2Title
                    Me.crtGraphic.ChartAreas.Item(0).AxisX2.Interval = pr_XSAT2Step
                    Me.crtGraphic.ChartAreas.Item(0).AxisX2.MajorGrid.Interval = pr_XSAT2Step
                    Me.crtGraphic.ChartAreas.Item(0).AxisX2.MajorGrid.Enabled = False
                    Me.crtGraphic.ChartAreas.Item(0).AxisX2.MajorTickMark.Interval = pr_XSAT2Step
                    Me.crtGraphic.ChartAreas.Item(0).AxisX2.MajorTickMark.Enabled = pr_XSAT2MaxMarkEnabled
                    Me.crtGraphic.ChartAreas.Item(0).AxisX2.MinorGrid.Interval = pr_XSAT2MinStep
                    Me.crtGraphic.ChartAreas.Item(0).AxisX2.MinorGrid.Enabled = False
                    Me.crtGraphic.ChartAreas.Item(0).AxisX2.MinorTickMark.Interval = pr_XSAT2MinStep
                    Me.crtGraphic.ChartAreas.Item(0).AxisX2.MinorTickMark.Enabled = pr_XSAT2MinMarkEnabled
                    Me.crtGraphic.ChartAreas.Item(0).AxisX2.Enabled = System.Windows.Forms.DataVisualization.Charting.AxisEnabled.True
                End If

                Me.crtGraphic.ChartAreas.Item(0).AxisY.Minimum = pr_YSATMin
                Me.crtGraphic.ChartAreas.Item(0).AxisY.Maximum = pr_YSATMax
                Me.crtGraphic.ChartAreas.Item(0).AxisY.Title = pr_YSATTitle
                Me.crtGraphic.ChartAreas.Item(0).AxisY.Interval = pr_YSATStep
                Me.crtGraphic.ChartAreas.Item(0).AxisY.MajorGrid.Interval = pr_YSATStep
                Me.crtGraphic.ChartAreas.Item(0).AxisY.MajorGrid.Enabled = pr_YSATMaxGridEnabled
                Me.crtGraphic.ChartAreas.Item(0).AxisY.MajorTickMark.Interval = pr_YSATStep
                Me.crtGraphic.ChartAreas.Item(0).AxisY.MajorTickMark.Enabled = pr_YSATMaxMarkEnabled
                Me.crtGraphic.ChartAreas.Item(0).AxisY.MinorGrid.Interval = pr_YSATMinStep
                Me.crtGraphic.ChartAreas.Item(0).AxisY.MinorGrid.Enabled = pr_YSATMinGridEnabled
                Me.crtGraphic.ChartAreas.Item(0).AxisY.MinorTickMark.Interval = pr_YSATMinStep
                Me.crtGraphic.ChartAreas.Item(0).AxisY.MinorTickMark.Enabled = pr_YSATMinMarkEnabled
                Me.crtGraphic.ChartAreas.Item(0).CursorY.Interval = 1
                ' Saturation draws no background bands.
                Me.crtGraphic.ChartAreas.Item(0).AxisY.StripLines.Clear()

            Case GraphicType.Differential
                Me.crtGraphic.ChartAreas.Item(0).AxisX.Minimum = pr_XSATMin
                Me.crtGraphic.ChartAreas.Item(0).AxisX.Maximum = pr_XSATMax
                Me.crtGraphic.ChartAreas.Item(0).AxisX.Title = pr_XSATTitle
                Me.crtGraphic.ChartAreas.Item(0).AxisX.Interval = pr_XSATStep
                Me.crtGraphic.ChartAreas.Item(0).AxisX.MajorGrid.Interval = pr_XSATStep
                Me.crtGraphic.ChartAreas.Item(0).AxisX.MajorGrid.Enabled = pr_XSATMaxGridEnabled
                Me.crtGraphic.ChartAreas.Item(0).AxisX.MajorTickMark.Interval = pr_XSATStep
                Me.crtGraphic.ChartAreas.Item(0).AxisX.MajorTickMark.Enabled = pr_XSATMaxMarkEnabled
                Me.crtGraphic.ChartAreas.Item(0).AxisX.MinorGrid.Interval = pr_XSATMinStep
                Me.crtGraphic.ChartAreas.Item(0).AxisX.MinorGrid.Enabled = pr_XSATMinGridEnabled
                Me.crtGraphic.ChartAreas.Item(0).AxisX.MinorTickMark.Interval = pr_XSATMinStep
                Me.crtGraphic.ChartAreas.Item(0).AxisX.MinorTickMark.Enabled = pr_XSATMinMarkEnabled

                Me.crtGraphic.ChartAreas.Item(0).AxisY.Minimum = pr_YDIFMin
                Me.crtGraphic.ChartAreas.Item(0).AxisY.Maximum = pr_YDIFMax
                Me.crtGraphic.ChartAreas.Item(0).AxisY.Title = pr_YDIFTitle
                Me.crtGraphic.ChartAreas.Item(0).AxisY.Interval = pr_YDIFStep
                Me.crtGraphic.ChartAreas.Item(0).AxisY.MajorGrid.Interval = pr_YDIFStep
                Me.crtGraphic.ChartAreas.Item(0).AxisY.MajorGrid.Enabled = pr_YDIFMaxGridEnabled
                Me.crtGraphic.ChartAreas.Item(0).AxisY.MajorTickMark.Interval = pr_YDIFStep
                Me.crtGraphic.ChartAreas.Item(0).AxisY.MajorTickMark.Enabled = pr_YDIFMaxMarkEnabled
                Me.crtGraphic.ChartAreas.Item(0).AxisY.MinorGrid.Interval = pr_YDIFMinStep
                Me.crtGraphic.ChartAreas.Item(0).AxisY.MinorGrid.Enabled = pr_YDIFMinGridEnabled
                Me.crtGraphic.ChartAreas.Item(0).AxisY.MinorTickMark.Interval = pr_YDIFMinStep
                Me.crtGraphic.ChartAreas.Item(0).AxisY.MinorTickMark.Enabled = pr_YDIFMinMarkEnabled
                Me.crtGraphic.ChartAreas.Item(0).CursorY.Interval = 1
                Me.crtGraphic.ChartAreas.Item(0).AxisY.StripLines.Clear()

                ' Differential splits the Y range at zero: dissolution from 0 up to pr_YDIFMax,
                ' 500 at start, and precipitation from pr_YDIFMin, -500, up to 0.
                stripCurrent = New System.Windows.Forms.DataVisualization.Charting.StripLine
                With stripCurrent
                    .IntervalType = DataVisualization.Charting.DateTimeIntervalType.Number
                    .Interval = 0
                    .IntervalOffsetType = DataVisualization.Charting.DateTimeIntervalType.Number
                    .IntervalOffset = 0
                    .StripWidth = pr_YDIFMax
                    .BackColor = pr_ColorDissolution
                    .TextAlignment = System.Drawing.StringAlignment.Near
                    .Text = pr_YDIFDissolution
                End With
                Me.crtGraphic.ChartAreas.Item(0).AxisY.StripLines.Add(stripCurrent)

                stripCurrent = New System.Windows.Forms.DataVisualization.Charting.StripLine
                With stripCurrent
                    .IntervalType = DataVisualization.Charting.DateTimeIntervalType.Number
                    .Interval = 0
                    .IntervalOffsetType = DataVisualization.Charting.DateTimeIntervalType.Number
                    .IntervalOffset = pr_YDIFMin
                    .StripWidth = Math.Abs(pr_YDIFMin)
                    .BackColor = pr_ColorPrecipitation
                    .TextAlignment = System.Drawing.StringAlignment.Near
                    .Text = pr_YDIFPrecipitation
                End With
                Me.crtGraphic.ChartAreas.Item(0).AxisY.StripLines.Add(stripCurrent)

            Case GraphicType.Calcium
                Me.crtGraphic.ChartAreas.Item(0).AxisX.Minimum = pr_XMCOMin
                Me.crtGraphic.ChartAreas.Item(0).AxisX.Maximum = pr_XMCOMax
                Me.crtGraphic.ChartAreas.Item(0).AxisX.Title = pr_XMCOTitle
                Me.crtGraphic.ChartAreas.Item(0).AxisX.Interval = pr_XMCOStep
                Me.crtGraphic.ChartAreas.Item(0).AxisX.MajorGrid.Interval = pr_XMCOStep
                Me.crtGraphic.ChartAreas.Item(0).AxisX.MajorGrid.Enabled = pr_XMCOMaxGridEnabled
                Me.crtGraphic.ChartAreas.Item(0).AxisX.MajorTickMark.Interval = pr_XMCOStep
                Me.crtGraphic.ChartAreas.Item(0).AxisX.MajorTickMark.Enabled = pr_XMCOMaxMarkEnabled
                Me.crtGraphic.ChartAreas.Item(0).AxisX.MinorGrid.Interval = pr_XMCOMinStep
                Me.crtGraphic.ChartAreas.Item(0).AxisX.MinorGrid.Enabled = pr_XMCOMinGridEnabled
                Me.crtGraphic.ChartAreas.Item(0).AxisX.MinorTickMark.Interval = pr_XMCOMinStep
                Me.crtGraphic.ChartAreas.Item(0).AxisX.MinorTickMark.Enabled = pr_XMCOMinMarkEnabled

                Me.crtGraphic.ChartAreas.Item(0).AxisY.Minimum = pr_YMCCMin
                Me.crtGraphic.ChartAreas.Item(0).AxisY.Maximum = pr_YMCCMax
                Me.crtGraphic.ChartAreas.Item(0).AxisY.Title = pr_YMCCTitle
                Me.crtGraphic.ChartAreas.Item(0).AxisY.Interval = pr_YMCCStep
                Me.crtGraphic.ChartAreas.Item(0).AxisY.MajorGrid.Interval = pr_YMCCStep
                Me.crtGraphic.ChartAreas.Item(0).AxisY.MajorGrid.Enabled = pr_YMCCMaxGridEnabled
                Me.crtGraphic.ChartAreas.Item(0).AxisY.MajorTickMark.Interval = pr_YMCCStep
                Me.crtGraphic.ChartAreas.Item(0).AxisY.MajorTickMark.Enabled = pr_YMCCMaxMarkEnabled
                Me.crtGraphic.ChartAreas.Item(0).AxisY.MinorGrid.Interval = pr_YMCCMinStep
                Me.crtGraphic.ChartAreas.Item(0).AxisY.MinorGrid.Enabled = pr_YMCCMinGridEnabled
                Me.crtGraphic.ChartAreas.Item(0).AxisY.MinorTickMark.Interval = pr_YMCCMinStep
                Me.crtGraphic.ChartAreas.Item(0).AxisY.MinorTickMark.Enabled = pr_YMCCMinMarkEnabled
                Me.crtGraphic.ChartAreas.Item(0).CursorY.Interval = 1
                Me.crtGraphic.ChartAreas.Item(0).AxisY.StripLines.Clear()
                ' Calcium bands likewise split at zero, 0 to 100 and -100 to 0, with labels taken
                ' from pr_YMCCUp and pr_YMCCDown, which start empty.
                stripCurrent = New System.Windows.Forms.DataVisualization.Charting.StripLine
                With stripCurrent
                    .IntervalType = DataVisualization.Charting.DateTimeIntervalType.Number
                    .Interval = 0
                    .IntervalOffsetType = DataVisualization.Charting.DateTimeIntervalType.Number
                    .IntervalOffset = 0
                    .StripWidth = pr_YMCCMax
                    .BackColor = pr_ColorMCCUp
                    .TextAlignment = System.Drawing.StringAlignment.Near
                    .Text = pr_YMCCUp
                End With
                Me.crtGraphic.ChartAreas.Item(0).AxisY.StripLines.Add(stripCurrent)

                stripCurrent = New System.Windows.Forms.DataVisualization.Charting.StripLine
                With stripCurrent
                    .IntervalType = DataVisualization.Charting.DateTimeIntervalType.Number
                    .Interval = 0
                    .IntervalOffsetType = DataVisualization.Charting.DateTimeIntervalType.Number
                    .IntervalOffset = pr_YMCCMin
                    .StripWidth = Math.Abs(pr_YMCCMin)
                    .BackColor = pr_ColorMCCDown
                    .TextAlignment = System.Drawing.StringAlignment.Near
                    .Text = pr_YMCCDown
                End With
                Me.crtGraphic.ChartAreas.Item(0).AxisY.StripLines.Add(stripCurrent)
            Case Else
                ' Only a value outside the six GraphicType members reaches this branch; it skips
                ' the view, title and mask steps below.
                Exit Sub
        End Select

        ' The integer division rounds both operands to whole numbers, so the bounds move outward
        ' to whole intervals. Min 35 and max 95 with interval 10 give a start of 30 and an end of
        ' (9 + 1) * 10 = 100, a view of size 70 at 30. A max already on a boundary still gains a
        ' full interval: 240 gives an end of 250.
        If pr_autoXEnabled Then
            Dim viewEnd, viewStart As Decimal
            viewStart = Int(pr_minAutoX \ Me.crtGraphic.ChartAreas.Item(0).AxisX.Interval)
            viewStart = viewStart * Me.crtGraphic.ChartAreas.Item(0).AxisX.Interval
            viewEnd = Int(pr_maxAutoX \ Me.crtGraphic.ChartAreas.Item(0).AxisX.Interval)
            viewEnd = (viewEnd + 1) * Me.crtGraphic.ChartAreas.Item(0).AxisX.Interval
            Me.crtGraphic.ChartAreas.Item(0).AxisX.ScaleView.Size = viewEnd - viewStart
            Me.crtGraphic.ChartAreas.Item(0).AxisX.ScaleView.Position = viewStart
        Else
            Me.crtGraphic.ChartAreas.Item(0).AxisX.ScaleView.ZoomReset()
        End If
        ' Same rounding on Y. The starting bounds 0 and 12000 with the Minicontact interval of
        ' 1000 give a view from 0 to 13000.
        If pr_autoYEnabled Then
            Dim viewEnd, viewStart As Decimal
            viewStart = Int(pr_minAutoY \ Me.crtGraphic.ChartAreas.Item(0).AxisY.Interval)
            viewStart = viewStart * Me.crtGraphic.ChartAreas.Item(0).AxisY.Interval
            viewEnd = Int(pr_maxAutoY \ Me.crtGraphic.ChartAreas.Item(0).AxisY.Interval)
            viewEnd = (viewEnd + 1) * Me.crtGraphic.ChartAreas.Item(0).AxisY.Interval
            Me.crtGraphic.ChartAreas.Item(0).AxisY.ScaleView.Size = viewEnd - viewStart
            Me.crtGraphic.ChartAreas.Item(0).AxisY.ScaleView.Position = viewStart
        Else
            Me.crtGraphic.ChartAreas.Item(0).AxisY.ScaleView.ZoomReset()
        End If

        ' Leaves exactly the title state pr_titleEnabled asks for, creating the first title if
        ' none exists, which the GraphicTitle setter relies on.
        If Not pr_titleEnabled Then
            Me.crtGraphic.Titles.Clear()
        Else
            If Me.crtGraphic.Titles.Count = 0 Then
                Me.crtGraphic.Titles.Add(pr_title)
            Else
                Me.crtGraphic.Titles.Item(0).Text = pr_title
            End If
        End If
        ' The global switches are applied last, as masks over the mode settings set above.
        If Not pr_scaleXMinGridEnabled Then
            Me.crtGraphic.ChartAreas.Item(0).AxisX.MinorGrid.Enabled = False
        End If
        If Not pr_scaleXMaxGridEnabled Then
            Me.crtGraphic.ChartAreas.Item(0).AxisX.MajorGrid.Enabled = False
        End If
        If Not pr_scaleYMinGridEnabled Then
            Me.crtGraphic.ChartAreas.Item(0).AxisY.MinorGrid.Enabled = False
        End If
        If Not pr_scaleYMaxGridEnabled Then
            Me.crtGraphic.ChartAreas.Item(0).AxisY.MajorGrid.Enabled = False
        End If
        If Not pr_scaleXMarksEnabled Then
            Me.crtGraphic.ChartAreas.Item(0).AxisX.MajorTickMark.Enabled = False
            Me.crtGraphic.ChartAreas.Item(0).AxisX.MinorTickMark.Enabled = False
        End If
        If Not pr_scaleYMarksEnabled Then
            Me.crtGraphic.ChartAreas.Item(0).AxisY.MajorTickMark.Enabled = False
            Me.crtGraphic.ChartAreas.Item(0).AxisY.MinorTickMark.Enabled = False
        End If
        If Not pr_scaleXTitleEnabled Then
            Me.crtGraphic.ChartAreas.Item(0).AxisX.Title = ""
        End If
        If Not pr_scaleYTitleEnabled Then
            Me.crtGraphic.ChartAreas.Item(0).AxisY.Title = ""
        End If
        ' Recomputes the axis scales from the minimum, maximum and intervals just set.
        Me.crtGraphic.ChartAreas.Item(0).RecalculateAxesScale()
    End Sub
#End Region

#Region "Custom Axis"
    ''' <summary>
    ''' Chooses label spacing for a time axis from the visible width in seconds and returns the
    ''' label positions, texts, axis title and tick interval through the ByRef parameters; it always
    ''' returns True. Wider views get sparser labels: over 14400 s every hour, over 3600 every 30
    ''' min, over 1800 every 10 min, over 720 every 5 min, over 240 every minute, over 30 every 10
    ''' s, over 5 every 5 s, otherwise every second.
    ''' </summary>
    Private Function prf_getCustomTimeX(ByVal pScaleMin As Decimal, ByVal pScaleMax As Decimal, ByVal pViewMin As Decimal, ByVal pViewMax As Decimal, ByRef poutLabelX As String, ByRef poutCustomCount As Short, ByRef poutCustomLabels() As String, ByRef poutCustomLabelsSec() As Decimal, ByRef poutSecInterval As Decimal) As Boolean
        Dim dblCustomStartSec As Decimal
        Dim shCounter As Short
        Dim dblDifference As Decimal

        dblDifference = pViewMax - pViewMin
        ' Each branch rounds the first label up to the next multiple of its step inside the view
        ' and counts steps to the view end. For a view from 3700 to 20000: 1 * 3600 is below 3700,
        ' so the start becomes 7200, and the count is 20000 \ 3600 (5) - 2 + 1 = 4, giving labels
        ' at 7200, 10800, 14400 and 18000.
        If dblDifference > 14400 Then
            shCounter = Int(pViewMin \ 3600)
            dblCustomStartSec = CDec(shCounter * 3600)
            If dblCustomStartSec < pViewMin Then dblCustomStartSec += 3600
            shCounter = Int(pViewMax \ 3600)
            poutCustomCount = shCounter - dblCustomStartSec \ 3600 + 1
            poutSecInterval = 600
            ReDim poutCustomLabels(poutCustomCount - 1)
            ReDim poutCustomLabelsSec(poutCustomCount - 1)
            poutLabelX = "t"
            For shCounter = 0 To poutCustomCount - 1
                poutCustomLabelsSec(shCounter) = dblCustomStartSec + (shCounter * 3600)
                ' Seconds are shown as clock time by adding them to today's midnight, so 7200
                ' becomes 02:00:00.
                poutCustomLabels(shCounter) = Format(DateAdd(DateInterval.Second, CDbl(poutCustomLabelsSec(shCounter)), Today), "HH:mm:ss")
            Next
        ElseIf dblDifference > 3600 Then
            shCounter = Int(pViewMin \ 1800)
            dblCustomStartSec = CDec(shCounter * 1800)
            If dblCustomStartSec < pViewMin Then dblCustomStartSec += 1800
            shCounter = Int(pViewMax \ 1800)
            poutCustomCount = shCounter - dblCustomStartSec \ 1800 + 1
            poutSecInterval = 300
            ReDim poutCustomLabels(poutCustomCount - 1)
            ReDim poutCustomLabelsSec(poutCustomCount - 1)
            poutLabelX = "t"
            For shCounter = 0 To poutCustomCount - 1
                poutCustomLabelsSec(shCounter) = dblCustomStartSec + (shCounter * 1800)
                poutCustomLabels(shCounter) = Format(DateAdd(DateInterval.Second, CDbl(poutCustomLabelsSec(shCounter)), Today), "HH:mm:ss")
            Next
        ElseIf dblDifference > 1800 Then
            shCounter = Int(pViewMin \ 600)
            dblCustomStartSec = CDec(shCounter * 600)
            If dblCustomStartSec < pViewMin Then dblCustomStartSec += 600
            shCounter = Int(pViewMax \ 600)
            poutCustomCount = shCounter - dblCustomStartSec \ 600 + 1
            poutSecInterval = 300
            ReDim poutCustomLabels(poutCustomCount - 1)
            ReDim poutCustomLabelsSec(poutCustomCount - 1)
            poutLabelX = "t"
            For shCounter = 0 To poutCustomCount - 1
                poutCustomLabelsSec(shCounter) = dblCustomStartSec + (shCounter * 600)
                poutCustomLabels(shCounter) = Format(DateAdd(DateInterval.Second, CDbl(poutCustomLabelsSec(shCounter)), Today), "HH:mm:ss")
            Next
        ElseIf dblDifference > 720 Then
            shCounter = Int(pViewMin \ 300)
            dblCustomStartSec = CDec(shCounter * 300)
            If dblCustomStartSec < pViewMin Then dblCustomStartSec += 300
            shCounter = Int(pViewMax \ 300)
            poutCustomCount = shCounter - dblCustomStartSec \ 300 + 1
            poutSecInterval = 60
            ReDim poutCustomLabels(poutCustomCount - 1)
            ReDim poutCustomLabelsSec(poutCustomCount - 1)
            poutLabelX = "t"
            For shCounter = 0 To poutCustomCount - 1
                poutCustomLabelsSec(shCounter) = dblCustomStartSec + (shCounter * 300)
                poutCustomLabels(shCounter) = Format(DateAdd(DateInterval.Second, CDbl(poutCustomLabelsSec(shCounter)), Today), "HH:mm:ss")
            Next
        ElseIf dblDifference > 240 Then
            shCounter = Int(pViewMin \ 60)
            dblCustomStartSec = CDec(shCounter * 60)
            If dblCustomStartSec < pViewMin Then dblCustomStartSec += 60
            shCounter = Int(pViewMax \ 60)
            poutCustomCount = shCounter - dblCustomStartSec \ 60 + 1
            poutSecInterval = 30
            ReDim poutCustomLabels(poutCustomCount - 1)
            ReDim poutCustomLabelsSec(poutCustomCount - 1)
            poutLabelX = "t"
            For shCounter = 0 To poutCustomCount - 1
                poutCustomLabelsSec(shCounter) = dblCustomStartSec + (shCounter * 60)
                poutCustomLabels(shCounter) = Format(DateAdd(DateInterval.Second, CDbl(poutCustomLabelsSec(shCounter)), Today), "HH:mm:ss")
            Next
        ElseIf dblDifference > 30 Then
            shCounter = Int(pViewMin \ 10)
            dblCustomStartSec = CDec(shCounter * 10)
            If dblCustomStartSec < pViewMin Then dblCustomStartSec += 10
            shCounter = Int(pViewMax \ 10)
            poutCustomCount = shCounter - dblCustomStartSec \ 10 + 1
            poutSecInterval = 5
            ReDim poutCustomLabels(poutCustomCount - 1)
            ReDim poutCustomLabelsSec(poutCustomCount - 1)

            ' Short axes keep plain second numbers: when the whole axis scale, not just the view,
            ' spans under 120 seconds, the title becomes "Sec" and the labels read 40, 50 and so
            ' on instead of clock times.
            If pScaleMax - pScaleMin >= 2 * 60 Then
                poutLabelX = "t"
                For shCounter = 0 To poutCustomCount - 1
                    poutCustomLabelsSec(shCounter) = dblCustomStartSec + (shCounter * 10)
                    poutCustomLabels(shCounter) = Format(DateAdd(DateInterval.Second, CDbl(poutCustomLabelsSec(shCounter)), Today), "HH:mm:ss")
                Next
            Else
                poutLabelX = "Sec"
                For shCounter = 0 To poutCustomCount - 1
                    poutCustomLabelsSec(shCounter) = dblCustomStartSec + (shCounter * 10)
                    poutCustomLabels(shCounter) = poutCustomLabelsSec(shCounter)
                Next
            End If
        ElseIf dblDifference > 5 Then
            shCounter = Int(pViewMin \ 5)
            dblCustomStartSec = CDec(shCounter * 5)
            If dblCustomStartSec < pViewMin Then dblCustomStartSec += 5
            shCounter = Int(pViewMax \ 5)
            poutCustomCount = shCounter - dblCustomStartSec \ 5 + 1
            poutSecInterval = 1
            ReDim poutCustomLabels(poutCustomCount - 1)
            ReDim poutCustomLabelsSec(poutCustomCount - 1)

            ' Same scale test as in the 10-second branch.
            If pScaleMax - pScaleMin >= 2 * 60 Then
                poutLabelX = "t"
                For shCounter = 0 To poutCustomCount - 1
                    poutCustomLabelsSec(shCounter) = dblCustomStartSec + (shCounter * 5)
                    poutCustomLabels(shCounter) = Format(DateAdd(DateInterval.Second, CDbl(poutCustomLabelsSec(shCounter)), Today), "HH:mm:ss")
                Next
            Else
                poutLabelX = "Sec"
                For shCounter = 0 To poutCustomCount - 1
                    poutCustomLabelsSec(shCounter) = dblCustomStartSec + (shCounter * 5)
                    poutCustomLabels(shCounter) = poutCustomLabelsSec(shCounter)
                Next
            End If
        Else
            ' Under 5 seconds of view, one label per second starting at the view minimum without
            ' rounding: a view from 2 to 6 gives five labels, 2 through 6.
            dblCustomStartSec = pViewMin
            poutCustomCount = CType(pViewMax - dblCustomStartSec + 1, Int16)
            poutSecInterval = 1
            ReDim poutCustomLabels(poutCustomCount - 1)
            ReDim poutCustomLabelsSec(poutCustomCount - 1)

            If pScaleMax - pScaleMin >= 2 * 60 Then
                poutLabelX = "t"
                For shCounter = 0 To poutCustomCount - 1
                    poutCustomLabelsSec(shCounter) = dblCustomStartSec + shCounter
                    poutCustomLabels(shCounter) = Format(DateAdd(DateInterval.Second, CDbl(poutCustomLabelsSec(shCounter)), Today), "HH:mm:ss")
                Next
            Else
                poutLabelX = "Sec"
                For shCounter = 0 To poutCustomCount - 1
                    poutCustomLabelsSec(shCounter) = dblCustomStartSec + shCounter
                    poutCustomLabels(shCounter) = poutCustomLabelsSec(shCounter)
                Next
            End If
        End If
        Return True
    End Function
    ''' <summary>
    ''' Temperature counterpart: labels every 5 degrees when the view is wider than 30, otherwise
    ''' every degree, formatted as whole numbers, with a tick interval of 0.1 degree and the title
    ''' "°C". A view from 0 to 24 gives 25 labels, 0 through 24; a view from 0 to 40 gives 9 labels,
    ''' 0, 5 and so on up to 40.
    ''' </summary>
    Private Function prf_getCustomTempX(ByVal pScaleMin As Decimal, ByVal pScaleMax As Decimal, ByVal pViewMin As Decimal, ByVal pViewMax As Decimal, ByRef poutLabelX As String, ByRef poutCustomCount As Short, ByRef poutCustomLabels() As String, ByRef poutCustomLabelsTemp() As Decimal, ByRef poutTempInterval As Decimal) As Boolean
        Dim dblCustomStartTemp As Decimal
        Dim shCounter As Short
        Dim dblDifference As Decimal

        dblDifference = pViewMax - pViewMin
        If dblDifference > 30 Then
            shCounter = Int(pViewMin \ 5)
            dblCustomStartTemp = CDec(shCounter * 5)
            If dblCustomStartTemp < pViewMin Then dblCustomStartTemp += 5
            shCounter = Int(pViewMax \ 5)
            poutCustomCount = shCounter - dblCustomStartTemp \ 5 + 1
            poutTempInterval = 0.1
            ReDim poutCustomLabels(poutCustomCount - 1)
            ReDim poutCustomLabelsTemp(poutCustomCount - 1)
            poutLabelX = "°C"
            For shCounter = 0 To poutCustomCount - 1
                poutCustomLabelsTemp(shCounter) = dblCustomStartTemp + (shCounter * 5)
                poutCustomLabels(shCounter) = Format(poutCustomLabelsTemp(shCounter), "##0")
            Next
        Else
            shCounter = Int(pViewMin \ 1)
            dblCustomStartTemp = CDec(shCounter)
            If dblCustomStartTemp < pViewMin Then dblCustomStartTemp += 1
            shCounter = Int(pViewMax \ 1)
            poutCustomCount = shCounter - dblCustomStartTemp \ 1 + 1
            poutTempInterval = 0.1
            ReDim poutCustomLabels(poutCustomCount - 1)
            ReDim poutCustomLabelsTemp(poutCustomCount - 1)
            poutLabelX = "°C"
            For shCounter = 0 To poutCustomCount - 1
                poutCustomLabelsTemp(shCounter) = dblCustomStartTemp + (shCounter * 1)
                poutCustomLabels(shCounter) = Format(poutCustomLabelsTemp(shCounter), "##0")
            Next
        End If
        Return True
    End Function

    ''' <summary>
    ''' True for the modes whose primary X axis is in seconds; the Customize event and the cursor
    ''' readout use it to pick time formatting.
    ''' </summary>
    Private Function prf_isXTime() As Boolean
        Select Case pr_graphicMode
            Case GraphicType.Minicontact
                Return True
            Case GraphicType.Relative
                Return True
            Case GraphicType.PercentageRelative
                Return True
            Case GraphicType.Saturation
                Return False
            Case GraphicType.Differential
                Return False
            Case GraphicType.Calcium
                Return True
            Case Else
                Return False
        End Select
    End Function

    ''' <summary>
    ''' True for the two modes plotted against temperature.
    ''' </summary>
    Private Function prf_isXTemp() As Boolean
        Select Case pr_graphicMode
            Case GraphicType.Minicontact
                Return False
            Case GraphicType.Relative
                Return False
            Case GraphicType.PercentageRelative
                Return False
            Case GraphicType.Saturation
                Return True
            Case GraphicType.Differential
                Return True
            Case GraphicType.Calcium
                Return False
            Case Else
                Return False
        End Select
    End Function

    ''' <summary>
    ''' True only for Saturation with the secondary axis on, when the MCO series runs on AxisX2 in
    ''' seconds.
    ''' </summary>
    Private Function prf_isX2Time() As Boolean
        If pr_scaleX2Enabled Then
            Select Case pr_graphicMode
                Case GraphicType.Minicontact
                    Return False
                Case GraphicType.Relative
                    Return False
                Case GraphicType.PercentageRelative
                    Return False
                Case GraphicType.Saturation
                    Return True
                Case GraphicType.Differential
                    Return False
                Case GraphicType.Calcium
                    Return False
                Case Else
                    Return False
            End Select
        End If
        Return False
    End Function

#End Region

#Region "Graphic Events"
    ''' <summary>
    ''' prs_graphicInit works on the crtGraphic series, chart area and titles, so it runs after
    ''' InitializeComponent.
    ''' </summary>
    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Call prs_graphicInit()
    End Sub
    ''' <summary>
    ''' Moves the CursorPosition annotation to the cursor and writes both coordinates, using the
    ''' axis titles as units. Time modes show X as clock time, so 75 seconds appears as (00:01:15);
    ''' temperature modes show one decimal, so 12.34 appears as 12.3. Any exception, such as from a
    ''' missing annotation or one that is not a TextAnnotation, is swallowed and the text is left as
    ''' it was.
    ''' </summary>
    Private Sub crtGraphic_CursorPositionChanged(ByVal sender As Object, ByVal e As System.Windows.Forms.DataVisualization.Charting.CursorEventArgs) Handles crtGraphic.CursorPositionChanged

        Try

            Me.crtGraphic.Annotations.Item("CursorPosition").X = Me.crtGraphic.ChartAreas.Item(0).CursorX.Position
            Me.crtGraphic.Annotations.Item("CursorPosition").Y = Me.crtGraphic.ChartAreas.Item(0).CursorY.Position
            If prf_isXTime() Then
                TryCast(Me.crtGraphic.Annotations.Item("CursorPosition"), DataVisualization.Charting.TextAnnotation).Text = "(" & Format(DateAdd(DateInterval.Second, Me.crtGraphic.ChartAreas.Item(0).CursorX.Position, Today), "HH:mm:ss") & ")(" & Me.crtGraphic.ChartAreas.Item(0).CursorY.Position & " " & Me.crtGraphic.ChartAreas.Item(0).AxisY.Title & ")"
            ElseIf prf_isXTemp() Then
                TryCast(Me.crtGraphic.Annotations.Item("CursorPosition"), DataVisualization.Charting.TextAnnotation).Text = "(" & Format(Me.crtGraphic.ChartAreas.Item(0).CursorX.Position, "#0.#") & " " & Me.crtGraphic.ChartAreas.Item(0).AxisX.Title & ")(" & Me.crtGraphic.ChartAreas.Item(0).CursorY.Position & " " & Me.crtGraphic.ChartAreas.Item(0).AxisY.Title & ")"
            Else
                TryCast(Me.crtGraphic.Annotations.Item("CursorPosition"), DataVisualization.Charting.TextAnnotation).Text = "(" & Me.crtGraphic.ChartAreas.Item(0).CursorX.Position & " " & Me.crtGraphic.ChartAreas.Item(0).AxisX.Title & ")(" & Me.crtGraphic.ChartAreas.Item(0).CursorY.Position & " " & Me.crtGraphic.ChartAreas.Item(0).AxisY.Title & ")"
            End If
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Runs on each chart redraw and replaces the automatic X labels with ones from
    ''' prf_getCustomTimeX or prf_getCustomTempX for the range now in view, so zooming or scrolling
    ''' changes their spacing. Axis, major grid and tick intervals take the returned tick interval,
    ''' and each label covers its position plus or minus that interval: a 10-second label with
    ''' interval 5 spans 5 to 15.
    ''' </summary>
    Private Sub crtGraphic_Customize(ByVal sender As Object, ByVal e As System.EventArgs) Handles crtGraphic.Customize
        Dim shCustomLabelsCount As Short
        Dim strLabelX As String
        Dim curCS As System.Windows.Forms.DataVisualization.Charting.CustomLabel
        Dim sngViewMin, sngViewMax, sngCustomInterval As Decimal
        Dim strLabels() As String = Nothing
        Dim sngLabelsSec() As Decimal = Nothing

        Dim iCount, iCount1, iCount2 As Integer


        If Me.prf_isXTime = True Then
            sngViewMin = CDec(Me.crtGraphic.ChartAreas.Item(0).AxisX.ScaleView.ViewMinimum)
            sngViewMax = CDec(Me.crtGraphic.ChartAreas.Item(0).AxisX.ScaleView.ViewMaximum)
            Me.crtGraphic.ChartAreas.Item(0).AxisX.CustomLabels.Clear()
            strLabelX = ""
            sngCustomInterval = 1
            If Me.prf_getCustomTimeX(CDec(Me.crtGraphic.ChartAreas.Item(0).AxisX.Minimum), CDec(Me.crtGraphic.ChartAreas.Item(0).AxisX.Maximum), sngViewMin, sngViewMax, strLabelX, shCustomLabelsCount, strLabels, sngLabelsSec, sngCustomInterval) = True Then
                If Me.pr_scaleXTitleEnabled Then Me.crtGraphic.ChartAreas.Item(0).AxisX.Title = strLabelX
                Me.crtGraphic.ChartAreas.Item(0).AxisX.Interval = CDbl(sngCustomInterval)
                Me.crtGraphic.ChartAreas.Item(0).AxisX.MajorGrid.Interval = CDbl(sngCustomInterval)
                Me.crtGraphic.ChartAreas.Item(0).AxisX.MajorTickMark.Interval = CDbl(sngCustomInterval)
                Me.crtGraphic.ChartAreas.Item(0).AxisX.MinorTickMark.Interval = CDbl(sngCustomInterval)
                ' The X cursor snaps to whole seconds in the time modes and to 0.1 degree in the
                ' temperature modes.
                Me.crtGraphic.ChartAreas.Item(0).CursorX.Interval = 1
                For iCount = 0 To shCustomLabelsCount - 1
                    curCS = New System.Windows.Forms.DataVisualization.Charting.CustomLabel(CDbl(sngLabelsSec(iCount) - sngCustomInterval), CDbl(sngLabelsSec(iCount) + sngCustomInterval), strLabels(iCount), 0, System.Windows.Forms.DataVisualization.Charting.LabelMarkStyle.None)
                    curCS.GridTicks = System.Windows.Forms.DataVisualization.Charting.GridTickTypes.All
                    Me.crtGraphic.ChartAreas.Item(0).AxisX.CustomLabels.Add(curCS)
                Next
            End If
            ' Tick marks are reapplied after the intervals change so that disabled X marks stay
            ' off.
            Me.prs_refreshTickMark()
        ElseIf Me.prf_isXTemp = True Then
            sngViewMin = CDec(Me.crtGraphic.ChartAreas.Item(0).AxisX.ScaleView.ViewMinimum)
            sngViewMax = CDec(Me.crtGraphic.ChartAreas.Item(0).AxisX.ScaleView.ViewMaximum)
            Me.crtGraphic.ChartAreas.Item(0).AxisX.CustomLabels.Clear()
            strLabelX = ""
            sngCustomInterval = 1
            ' The sngLabelsSec array is reused here to hold label positions in degrees instead of
            ' seconds.
            If Me.prf_getCustomTempX(CDec(Me.crtGraphic.ChartAreas.Item(0).AxisX.Minimum), CDec(Me.crtGraphic.ChartAreas.Item(0).AxisX.Maximum), sngViewMin, sngViewMax, strLabelX, shCustomLabelsCount, strLabels, sngLabelsSec, sngCustomInterval) = True Then
                If Me.pr_scaleXTitleEnabled Then Me.crtGraphic.ChartAreas.Item(0).AxisX.Title = strLabelX
                Me.crtGraphic.ChartAreas.Item(0).AxisX.Interval = CDbl(sngCustomInterval)
                Me.crtGraphic.ChartAreas.Item(0).AxisX.MajorGrid.Interval = CDbl(sngCustomInterval)
                Me.crtGraphic.ChartAreas.Item(0).AxisX.MajorTickMark.Interval = CDbl(sngCustomInterval)
                Me.crtGraphic.ChartAreas.Item(0).AxisX.MinorTickMark.Interval = CDbl(sngCustomInterval)
                Me.crtGraphic.ChartAreas.Item(0).CursorX.Interval = 0.1
                For iCount1 = 0 To shCustomLabelsCount - 1
                    curCS = New System.Windows.Forms.DataVisualization.Charting.CustomLabel(CDbl(sngLabelsSec(iCount1) - sngCustomInterval), CDbl(sngLabelsSec(iCount1) + sngCustomInterval), strLabels(iCount1), 0, System.Windows.Forms.DataVisualization.Charting.LabelMarkStyle.None)
                    curCS.GridTicks = System.Windows.Forms.DataVisualization.Charting.GridTickTypes.All
                    Me.crtGraphic.ChartAreas.Item(0).AxisX.CustomLabels.Add(curCS)
                Next
            End If
            Me.prs_refreshTickMark()
        End If

        ' The secondary time axis in Saturation gets the same treatment, except that its grid
        ' interval is left alone because its grids stay off.
        If prf_isX2Time() Then
            sngViewMin = CDec(Me.crtGraphic.ChartAreas.Item(0).AxisX2.ScaleView.ViewMinimum)
            sngViewMax = CDec(Me.crtGraphic.ChartAreas.Item(0).AxisX2.ScaleView.ViewMaximum)
            Me.crtGraphic.ChartAreas.Item(0).AxisX2.CustomLabels.Clear()
            strLabelX = ""
            sngCustomInterval = 1
            If Me.prf_getCustomTimeX(CDec(Me.crtGraphic.ChartAreas.Item(0).AxisX2.Minimum), CDec(Me.crtGraphic.ChartAreas.Item(0).AxisX2.Maximum), sngViewMin, sngViewMax, strLabelX, shCustomLabelsCount, strLabels, sngLabelsSec, sngCustomInterval) = True Then
                If Me.pr_scaleXTitleEnabled Then Me.crtGraphic.ChartAreas.Item(0).AxisX2.Title = strLabelX
                Me.crtGraphic.ChartAreas.Item(0).AxisX2.Interval = CDbl(sngCustomInterval)
                Me.crtGraphic.ChartAreas.Item(0).AxisX2.MajorTickMark.Interval = CDbl(sngCustomInterval)
                Me.crtGraphic.ChartAreas.Item(0).AxisX2.MinorTickMark.Interval = CDbl(sngCustomInterval)
                For iCount2 = 0 To shCustomLabelsCount - 1
                    curCS = New System.Windows.Forms.DataVisualization.Charting.CustomLabel(CDbl(sngLabelsSec(iCount2) - sngCustomInterval), CDbl(sngLabelsSec(iCount2) + sngCustomInterval), strLabels(iCount2), 0, System.Windows.Forms.DataVisualization.Charting.LabelMarkStyle.None)
                    curCS.GridTicks = System.Windows.Forms.DataVisualization.Charting.GridTickTypes.All
                    Me.crtGraphic.ChartAreas.Item(0).AxisX2.CustomLabels.Add(curCS)
                Next
            End If
        End If

        ' Recomputes the axis scales with the intervals set above before the chart is updated.
        Me.crtGraphic.ChartAreas.Item(0).RecalculateAxesScale()
        Me.crtGraphic.Update()

    End Sub

#End Region
    ''' <summary>
    ''' Keeps the chart filling the whole control at every size.
    ''' </summary>
    Private Sub daAnalysisGraphic_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize
        Me.crtGraphic.Top = 0
        Me.crtGraphic.Left = 0
        Me.crtGraphic.Width = Me.Width
        Me.crtGraphic.Height = Me.Height

    End Sub
End Class
