Imports System.Drawing.Drawing2D

Namespace DA.Controls.Graphics
''' <summary>
''' XY graphic drawn on a chart: series of points (on the first or the second Y scale), marks,
''' coloured X/Y zones, scales with steps and labels, title, legend and an empty message.
''' pMode "uc" takes the user control's chart and draws on it whenever it paints; pMode "report"
''' takes a report chart and gives it the series, scales and zones at each UpdateGraphic.
''' </summary>
Public Class daBaseGraphicXY

    ''' <summary>
    ''' Chart the graphic works with. It is used late-bound (Legend, ChartTitle, Width and Height
    ''' are looked up at run time), so those members are read inside Try blocks where they may be
    ''' absent.
    ''' </summary>
    Protected pr_chart As Object
    ''' <summary>
    ''' Only "uc" makes changes repaint the control; with any other value prs_invalidate refills a
    ''' Telerik.Reporting.Chart instead.
    ''' </summary>
    Protected pr_mode As String
    ''' <summary>
    ''' The list order fixes palette colours, drawing order (later series on top) and legend order.
    ''' </summary>
    Protected pr_series As New List(Of daGraphicSeries)
    ''' <summary>
    ''' Zones are drawn in list order, so a later zone covers an earlier one where they overlap;
    ''' RemoveLastZone takes from the end.
    ''' </summary>
    Protected pr_zones As New List(Of daGraphicZone)
    Protected pr_title As String = ""
    Protected pr_emptyMessage As String = ""
    ''' <summary>
    ''' Cached legend position, returned when the chart's own value can't be read.
    ''' </summary>
    Protected pr_legendPosition As Integer = 0
    Protected pr_autoXScale As Boolean = False
    Protected pr_autoYScale As Boolean = False
    ''' <summary>
    ''' The X, Y and second Y scales start at 0 to 10 step 1 until ChangeXScale, ChangeYScale,
    ''' ChangeY2Scale or an automatic scale replaces them.
    ''' </summary>
    Protected pr_xMin As Decimal = 0
    Protected pr_xMax As Decimal = 10
    Protected pr_xStep As Decimal = 1
    Protected pr_xLabel As String = ""
    Protected pr_yMin As Decimal = 0
    Protected pr_yMax As Decimal = 10
    Protected pr_yStep As Decimal = 1
    Protected pr_yLabel As String = ""
    Protected pr_yMin2 As Decimal = 0
    Protected pr_yMax2 As Decimal = 10
    Protected pr_yStep2 As Decimal = 1
    Protected pr_yLabel2 As String = ""
    ''' <summary>
    ''' Set by ChangeY2Scale and never cleared here. Once set, it widens the right margin, draws the
    ''' second value column and its label, and gives the report chart its second axis.
    ''' </summary>
    Protected pr_secondScale As Boolean = False
    ''' <summary>
    ''' Pixel rectangle of the plot, written by Draw and AdjustLabelsPosition and read by prf_mapX
    ''' and prf_mapY, so mapping is right only after one of them has run for the current size.
    ''' </summary>
    Protected pr_plotArea As Rectangle = Rectangle.Empty

    ''' <summary>
    ''' Series colours are taken by index modulo its length, so with these twelve entries the
    ''' thirteenth series reuses the first colour.
    ''' </summary>
    Protected Shared pr_palette() As Color = {Color.FromArgb(255, 0, 112, 192), Color.FromArgb(255, 192, 0, 0), Color.FromArgb(255, 0, 150, 60), _
        Color.FromArgb(255, 230, 140, 0), Color.FromArgb(255, 112, 48, 160), Color.FromArgb(255, 0, 176, 200), Color.FromArgb(255, 150, 100, 50), _
        Color.FromArgb(255, 230, 60, 160), Color.FromArgb(255, 100, 100, 100), Color.FromArgb(255, 140, 180, 0), Color.FromArgb(255, 0, 60, 120), _
        Color.FromArgb(255, 255, 90, 60)}

    Public Sub New(ByVal pChart As Object, ByVal pMode As String)
        pr_chart = pChart
        pr_mode = pMode
        ' The paint handler is attached only for a control in "uc" mode; otherwise nothing is
        ' drawn unless Draw is called directly.
        If pr_mode = "uc" AndAlso TypeOf pr_chart Is Control Then
            AddHandler CType(pr_chart, Control).Paint, AddressOf prs_chartPaint
        End If
    End Sub

#Region "Properties"
    Public Property Title() As String
        Get
            Return pr_title
        End Get
        Set(ByVal value As String)
            pr_title = value
        End Set
    End Property

    Public Property EmptyMessage() As String
        Get
            Return pr_emptyMessage
        End Get
        Set(ByVal value As String)
            pr_emptyMessage = value
        End Set
    End Property

    ''' <summary>
    ''' The chart's legend position (its AlignedPositions value as an Integer).
    ''' </summary>
    Public Property LegendPosition() As Integer
        Get
            ' The getter first reads the chart's value into the cache; if the late-bound chain
            ' fails, it returns the last value set.
            Try
                pr_legendPosition = CInt(pr_chart.Legend.Appearance.Position.AlignedPosition)
            Catch ex As Exception
            End Try
            Return pr_legendPosition
        End Get
        Set(ByVal value As Integer)
            pr_legendPosition = value
            ' The cache is kept even when the chart rejects the value, so the getter still returns
            ' it.
            Try
                pr_chart.Legend.Appearance.Position.AlignedPosition = value
            Catch ex As Exception
            End Try
        End Set
    End Property

    Public Property AutoXScale() As Boolean
        Get
            Return pr_autoXScale
        End Get
        Set(ByVal value As Boolean)
            pr_autoXScale = value
        End Set
    End Property

    Public Property AutoYScale() As Boolean
        Get
            Return pr_autoYScale
        End Get
        Set(ByVal value As Boolean)
            pr_autoYScale = value
        End Set
    End Property

    Public ReadOnly Property XMin() As Decimal
        Get
            Return pr_xMin
        End Get
    End Property
    Public ReadOnly Property XMax() As Decimal
        Get
            Return pr_xMax
        End Get
    End Property
    Public ReadOnly Property XStep() As Decimal
        Get
            Return pr_xStep
        End Get
    End Property
    Public ReadOnly Property YMin() As Decimal
        Get
            Return pr_yMin
        End Get
    End Property
    Public ReadOnly Property YMax() As Decimal
        Get
            Return pr_yMax
        End Get
    End Property
    Public ReadOnly Property YStep() As Decimal
        Get
            Return pr_yStep
        End Get
    End Property
    Public ReadOnly Property YMin2() As Decimal
        Get
            Return pr_yMin2
        End Get
    End Property
    Public ReadOnly Property YMax2() As Decimal
        Get
            Return pr_yMax2
        End Get
    End Property

    Public ReadOnly Property SeriesCount() As Integer
        Get
            Return pr_series.Count
        End Get
    End Property

    Public ReadOnly Property SeriesColor(ByVal pIndex As Integer) As Color
        Get
            ' Returns the colour made opaque; its alpha is read separately through
            ' SeriesColorOpacity. An index out of range throws from the list.
            Return Color.FromArgb(255, pr_series(pIndex).Color)
        End Get
    End Property

    Public ReadOnly Property SeriesColorOpacity(ByVal pIndex As Integer) As Byte
        Get
            Return pr_series(pIndex).Color.A
        End Get
    End Property
#End Region

#Region "Series"
    ''' <summary>
    ''' A new empty series for the first Y scale; it is shown once given to AddSeries.
    ''' </summary>
    Public Function GetNewSeries(ByVal pName As String) As Object
        Return New daGraphicSeries(pName, False)
    End Function

    ''' <summary>
    ''' A new empty series drawn against the second Y scale (YMin2..YMax2).
    ''' </summary>
    Public Function GetNewSeries2(ByVal pName As String) As Object
        Return New daGraphicSeries(pName, True)
    End Function

    ''' <summary>
    ''' Contains compares references, so adding the same series twice keeps one entry and its first
    ''' colour. Nothing is redrawn here, so call UpdateGraphic afterwards.
    ''' </summary>
    Public Sub AddSeries(ByRef pSeries As Object)
        Dim vSeries As daGraphicSeries = CType(pSeries, daGraphicSeries)
        If Not pr_series.Contains(vSeries) Then
            ' Example: with three series already added, the new one gets palette entry 3.
            vSeries.Color = pr_palette(pr_series.Count Mod pr_palette.Length)
            pr_series.Add(vSeries)
        End If
    End Sub

    Public Sub AddPoint(ByVal pX As Decimal, ByVal pY As Decimal, ByRef pSeries As Object)
        ' Points keep insertion order and are joined in that order, so X need not increase; they
        ' are not sorted.
        CType(pSeries, daGraphicSeries).Points.Add(New daGraphicPoint(pX, pY, Nothing))
    End Sub

    Public Sub AddMark(ByVal pX As Decimal, ByVal pY As Decimal, ByRef pSeries As Object, ByVal pText As String)
        ' Marks are drawn as dots with text and are not joined to the series line.
        CType(pSeries, daGraphicSeries).Marks.Add(New daGraphicPoint(pX, pY, pText))
    End Sub

    ''' <summary>
    ''' Removes every series; zones and scales stay.
    ''' </summary>
    Public Sub ClearGraphic()
        pr_series.Clear()
        ' In "report" mode this refills the report chart at once with no series.
        prs_invalidate()
    End Sub
#End Region

#Region "Zones"
    Public Sub ClearZones()
        pr_zones.Clear()
        prs_invalidate()
    End Sub

    Public Sub AddZone(ByVal pStartX As Decimal, ByVal pEndX As Decimal, ByVal pStartY As Decimal, ByVal pEndY As Decimal, ByVal pColor As Color, ByVal pLabel As String, Optional ByVal pBold As Boolean = False, Optional ByVal pTextColor As Boolean = False)
        ' A zone with both spans is a rectangle; its Y span maps through the first Y scale only.
        pr_zones.Add(New daGraphicZone(pStartX, pEndX, pStartY, pEndY, True, True, pColor, pLabel, pBold, pTextColor))
    End Sub

    Public Sub AddXZone(ByVal pStartX As Decimal, ByVal pEndX As Decimal, ByVal pColor As Color, ByVal pLabel As String, Optional ByVal pBold As Boolean = False)
        ' The zero Y bounds are ignored because HasY is False, so the zone covers the whole plot
        ' height.
        pr_zones.Add(New daGraphicZone(pStartX, pEndX, 0, 0, True, False, pColor, pLabel, pBold, False))
    End Sub

    Public Sub AddYZone(ByVal pStartY As Decimal, ByVal pEndY As Decimal, ByVal pColor As Color, ByVal pLabel As String, Optional ByVal pBold As Boolean = False)
        pr_zones.Add(New daGraphicZone(0, 0, pStartY, pEndY, False, True, pColor, pLabel, pBold, False))
    End Sub

    Public Sub RemoveLastZone()
        ' Does nothing on an empty list and does not redraw.
        If pr_zones.Count > 0 Then pr_zones.RemoveAt(pr_zones.Count - 1)
    End Sub
#End Region

#Region "Scales"
    ''' <summary>
    ''' The scale setters only store values, which take effect at the next draw or UpdateGraphic. A
    ''' step of zero or less, or more than 200 steps, leaves the axis without grid lines and values
    ''' in Draw.
    ''' </summary>
    Public Sub ChangeXScale(ByVal pMinValue As Decimal, ByVal pMaxValue As Decimal, ByVal pStepValue As Decimal, ByVal pLabel As String)
        pr_xMin = pMinValue
        pr_xMax = pMaxValue
        pr_xStep = pStepValue
        pr_xLabel = pLabel
    End Sub

    Public Sub ChangeYScale(ByVal pMinValue As Decimal, ByVal pMaxValue As Decimal, ByVal pStepValue As Decimal, ByVal pLabel As String)
        pr_yMin = pMinValue
        pr_yMax = pMaxValue
        pr_yStep = pStepValue
        pr_yLabel = pLabel
    End Sub

    Public Sub ChangeY2Scale(ByVal pMinValue As Decimal, ByVal pMaxValue As Decimal, ByVal pStepValue As Decimal, ByVal pLabel As String)
        pr_yMin2 = pMinValue
        pr_yMax2 = pMaxValue
        pr_yStep2 = pStepValue
        pr_yLabel2 = pLabel
        ' Calling this also turns the second scale on for every later layout.
        pr_secondScale = True
    End Sub

    ''' <summary>
    ''' A step of 1, 2 or 5 times a power of ten giving about ten steps over the range.
    ''' </summary>
    Protected Shared Function prf_niceStep(ByVal pRange As Double) As Decimal
        ' A zero or negative range would make Log10 fail, so step 1 is returned.
        If pRange <= 0 Then Return 1
        Dim vRaw As Double = pRange / 10
        ' This is the power of ten at or below the raw step. Example: range 0.8 gives raw 0.08,
        ' power 0.01 and normalised 8, which rounds up to 10, so the step is 0.1.
        Dim vPow As Double = Math.Pow(10, Math.Floor(Math.Log10(vRaw)))
        Dim vNorm As Double = vRaw / vPow
        ' Example: range 37 gives raw 3.7, power 1 and normalised 3.7, which rounds up to 5,
        ' giving step 5 and about eight steps.
        If vNorm <= 1 Then
            vNorm = 1
        ElseIf vNorm <= 2 Then
            vNorm = 2
        ElseIf vNorm <= 5 Then
            vNorm = 5
        Else
            vNorm = 10
        End If
        Return CDec(vNorm * vPow)
    End Function

    ''' <summary>
    ''' Sets a scale from the points of the shown series: min and max rounded out to the step.
    ''' </summary>
    Protected Sub prs_autoScale(ByVal pX As Boolean)
        Dim vMin As Decimal = Decimal.MaxValue
        Dim vMax As Decimal = Decimal.MinValue
        For Each vSeries As daGraphicSeries In pr_series
            ' Second-axis series are left out of the first Y scale but still count for the X
            ' scale.
            If Not pX AndAlso vSeries.SecondAxis Then Continue For
            For Each vPoint As daGraphicPoint In vSeries.Points
                Dim vValue As Decimal = If(pX, vPoint.X, vPoint.Y)
                If vValue < vMin Then vMin = vValue
                If vValue > vMax Then vMax = vValue
            Next
        Next
        ' With no points at all, min stays above max and the current scale is kept.
        If vMin > vMax Then Return
        ' A single value gets a range of one so the step is positive: value 7 gives step 0.1 and a
        ' scale of 7 to 8.
        If vMin = vMax Then vMax = vMin + 1
        Dim vStep As Decimal = prf_niceStep(CDbl(vMax - vMin))
        ' Rounds outwards to whole steps: values 3 to 37 give step 5 and a scale of 0 to 40.
        vMin = Math.Floor(vMin / vStep) * vStep
        vMax = Math.Ceiling(vMax / vStep) * vStep
        ' The existing axis label is kept.
        If pX Then
            ChangeXScale(vMin, vMax, vStep, pr_xLabel)
        Else
            ChangeYScale(vMin, vMax, vStep, pr_yLabel)
        End If
    End Sub
#End Region

#Region "Drawing"
    ''' <summary>
    ''' Applies the automatic scales and redraws the chart (in "report" mode it fills the
    ''' report chart).
    ''' </summary>
    Public Sub UpdateGraphic(Optional ByVal pAdjustLabels As Boolean = True)
        ' Automatic scales are taken from the points already in the series, so points must be
        ' added before this call.
        If pr_autoXScale Then prs_autoScale(True)
        If pr_autoYScale Then prs_autoScale(False)
        ' Both paths reach prs_invalidate; pAdjustLabels also recomputes the plot area for the
        ' current size.
        If pAdjustLabels Then
            AdjustLabelsPosition()
        Else
            prs_invalidate()
        End If
    End Sub

    ''' <summary>
    ''' Lays the plot area, axis labels and zone labels out again for the chart's current size.
    ''' </summary>
    Public Sub AdjustLabelsPosition()
        ' In "uc" mode Draw recomputes the plot area anyway at paint time; the stored value
        ' matters for mapping outside a paint.
        pr_plotArea = prf_plotArea(prf_chartSize())
        prs_invalidate()
    End Sub

    Protected Function prf_chartSize() As Size
        ' A control gives its client size in pixels directly.
        If TypeOf pr_chart Is Control Then Return CType(pr_chart, Control).ClientSize
        Try
            ' Report sizes are in inches or centimetres: taken at 96 dpi.
            Dim vWidth As Double = CDbl(pr_chart.Width.Value)
            Dim vHeight As Double = CDbl(pr_chart.Height.Value)
            ' Values under 50 are taken as report units and turned into pixels, so a width of 6.5
            ' becomes 624.
            If vWidth < 50 Then vWidth *= 96
            If vHeight < 50 Then vHeight *= 96
            Return New Size(CInt(vWidth), CInt(vHeight))
        Catch ex As Exception
            ' When the report chart's size can't be read, a fixed 600 by 400 is used.
            Return New Size(600, 400)
        End Try
    End Function

    Protected Sub prs_invalidate()
        ' In "uc" mode painting is only requested; the drawing itself happens in the Paint
        ' handler.
        If pr_mode = "uc" Then
            If TypeOf pr_chart Is Control Then CType(pr_chart, Control).Invalidate()
        ElseIf TypeOf pr_chart Is Telerik.Reporting.Chart Then
            prs_fillReportChart(CType(pr_chart, Telerik.Reporting.Chart))
        End If
    End Sub

    ''' <summary>
    ''' Gives the report chart the graphic: title, scales with their labels, zones and series.
    ''' </summary>
    Protected Sub prs_fillReportChart(ByVal pChart As Telerik.Reporting.Chart)
        pChart.ChartTitle.TextBlock.Text = pr_title
        pChart.PlotArea.EmptySeriesMessage.TextBlock.Text = pr_emptyMessage
        ' The ranges come from the stored scales, so automatic scales must be applied through
        ' UpdateGraphic before this runs.
        pChart.PlotArea.XAxis.AddRange(pr_xMin, pr_xMax, pr_xStep)
        pChart.PlotArea.XAxis.AxisLabel.TextBlock.Text = pr_xLabel
        pChart.PlotArea.YAxis.AddRange(pr_yMin, pr_yMax, pr_yStep)
        pChart.PlotArea.YAxis.AxisLabel.TextBlock.Text = pr_yLabel
        If pr_secondScale Then
            pChart.PlotArea.YAxis2.AddRange(pr_yMin2, pr_yMax2, pr_yStep2)
            pChart.PlotArea.YAxis2.AxisLabel.TextBlock.Text = pr_yLabel2
        End If
        ' Zones and series are cleared before being added, so repeated fills don't duplicate them.
        pChart.PlotArea.MarkedZones.Clear()
        For Each vZone As daGraphicZone In pr_zones
            Dim vMarked As New Telerik.Reporting.Charting.ChartMarkedZone()
            ' Zones without an X or Y span are given the full current scale on that axis, matching
            ' how Draw stretches them across the plot.
            vMarked.ValueStartX = If(vZone.HasX, vZone.StartX, pr_xMin)
            vMarked.ValueEndX = If(vZone.HasX, vZone.EndX, pr_xMax)
            vMarked.ValueStartY = If(vZone.HasY, vZone.StartY, pr_yMin)
            vMarked.ValueEndY = If(vZone.HasY, vZone.EndY, pr_yMax)
            vMarked.Label.TextBlock.Text = vZone.Label
            pChart.PlotArea.MarkedZones.Add(vMarked)
        Next
        pChart.Series.Clear()
        For Each vSeries As daGraphicSeries In pr_series
            Dim vChartSeries As New Telerik.Reporting.Charting.ChartSeries(vSeries.Name)
            ' Second-axis series are bound to the chart's secondary Y axis, which has a range only
            ' if ChangeY2Scale was called.
            If vSeries.SecondAxis Then vChartSeries.YAxisType = Telerik.Reporting.Charting.ChartYAxisType.Secondary
            For Each vPoint As daGraphicPoint In vSeries.Points
                vChartSeries.Items.Add(vPoint.X, vPoint.Y)
            Next
            ' Marks become extra items of the same series after its points, carrying their text as
            ' item labels.
            For Each vMark As daGraphicPoint In vSeries.Marks
                Dim vItem As New Telerik.Reporting.Charting.ChartSeriesItem(vMark.X, vMark.Y)
                vItem.Label.TextBlock.Text = vMark.Text
                vChartSeries.Items.Add(vItem)
            Next
            pChart.Series.Add(vChartSeries)
        Next
    End Sub

    Private Sub prs_chartPaint(ByVal sender As Object, ByVal e As PaintEventArgs)
        ' Draws into the whole client rectangle of the control that raised Paint.
        Draw(e.Graphics, CType(sender, Control).ClientRectangle)
    End Sub

    Protected Function prf_visible(ByVal pPart As String) As Boolean
        Try
            ' Each visibility check falls back to True when the chart has no such property, as
            ' with a plain control.
            If pPart = "title" Then Return CBool(pr_chart.ChartTitle.Appearance.Visible)
            If pPart = "legend" Then Return CBool(pr_chart.Legend.Appearance.Visible)
        Catch ex As Exception
        End Try
        Return True
    End Function

    Protected Function prf_legendSide() As String
        Dim vName As String = ""
        Try
            vName = pr_chart.Legend.Appearance.Position.AlignedPosition.ToString()
        Catch ex As Exception
        End Try
        ' Matched on the position's name in this order, so a name holding both Left and Top counts
        ' as left; an unreadable position gives "" and so "right".
        If vName.Contains("Left") Then Return "left"
        If vName.Contains("Top") Then Return "top"
        If vName.Contains("Bottom") Then Return "bottom"
        Return "right"
    End Function

    Protected Function prf_plotArea(ByVal pSize As Size) As Rectangle
        ' Margins in pixels around the plot: 60 on the left for Y values and label, and 45 at the
        ' bottom for X values and label.
        Dim vLeft As Integer = 60
        Dim vTop As Integer = If(pr_title > "" AndAlso prf_visible("title"), 30, 12)
        ' The second scale needs 60 on the right for its values.
        Dim vRight As Integer = If(pr_secondScale, 60, 20)
        Dim vBottom As Integer = 45
        ' The legend takes room only when there is at least one series: 130 pixels on a side, or
        ' 22 on top or bottom.
        If pr_series.Count > 0 AndAlso prf_visible("legend") Then
            Select Case prf_legendSide()
                Case "left" : vLeft += 130
                Case "top" : vTop += 22
                Case "bottom" : vBottom += 22
                Case Else : vRight += 130
            End Select
        End If
        ' Example: 800 by 600 with a visible title, one series, legend at right and no second
        ' scale gives margins of 60, 30, 150 and 45, so the plot is 590 by 525 at (60, 30). Width
        ' and height never go below 10.
        Return New Rectangle(vLeft, vTop, Math.Max(10, pSize.Width - vLeft - vRight), Math.Max(10, pSize.Height - vTop - vBottom))
    End Function

    Protected Function prf_mapX(ByVal pX As Decimal) As Single
        ' An empty X range would divide by zero, so every value maps to the left edge.
        If pr_xMax = pr_xMin Then Return pr_plotArea.Left
        ' Linear map: with a scale of 0 to 10 and the plot above, X 2.5 lands at 60 + 0.25 × 590 =
        ' 207.5.
        Return CSng(pr_plotArea.Left + (pX - pr_xMin) / (pr_xMax - pr_xMin) * pr_plotArea.Width)
    End Function

    Protected Function prf_mapY(ByVal pY As Decimal, ByVal pSecond As Boolean) As Single
        Dim vMin As Decimal = If(pSecond, pr_yMin2, pr_yMin)
        Dim vMax As Decimal = If(pSecond, pr_yMax2, pr_yMax)
        ' Screen Y grows downwards, so values are measured up from the bottom edge; an empty range
        ' puts every value on the bottom.
        If vMax = vMin Then Return pr_plotArea.Bottom
        ' Example: with a scale of 0 to 40, bottom 555 and height 525, Y 10 maps to 555 − 131.25 =
        ' 423.75.
        Return CSng(pr_plotArea.Bottom - (pY - vMin) / (vMax - vMin) * pr_plotArea.Height)
    End Function

    ''' <summary>
    ''' Draws the whole graphic into pBounds.
    ''' </summary>
    Public Sub Draw(ByVal pGraphics As System.Drawing.Graphics, ByVal pBounds As Rectangle)
        ' The layout is computed as if at the origin and then moved to pBounds, so Draw also works
        ' into part of a larger surface.
        pr_plotArea = prf_plotArea(pBounds.Size)
        pr_plotArea.Offset(pBounds.Location)
        pGraphics.SmoothingMode = SmoothingMode.AntiAlias
        ' The background is painted first; everything after draws over it in order.
        pGraphics.FillRectangle(Brushes.White, pBounds)

        Using vFont As New Font("Verdana", 7.5!), vBold As New Font("Verdana", 7.5!, FontStyle.Bold), vTitleFont As New Font("Verdana", 10.0!, FontStyle.Bold)
            If pr_title > "" AndAlso prf_visible("title") Then
                Dim vTitleSize As SizeF = pGraphics.MeasureString(pr_title, vTitleFont)
                pGraphics.DrawString(pr_title, vTitleFont, Brushes.Black, pBounds.Left + (pBounds.Width - vTitleSize.Width) / 2, pBounds.Top + 6)
            End If

            ' The clip is saved so zones, grid and series are cut to the plot, and the axis text
            ' outside it can be drawn after restoring.
            Dim vClip As Region = pGraphics.Clip
            pGraphics.SetClip(pr_plotArea)
            ' Zones under everything else.
            For Each vZone As daGraphicZone In pr_zones
                Dim vX1 As Single = If(vZone.HasX, prf_mapX(vZone.StartX), pr_plotArea.Left)
                Dim vX2 As Single = If(vZone.HasX, prf_mapX(vZone.EndX), pr_plotArea.Right)
                ' EndY maps to the upper pixel, so it gives the top edge. Min and Abs below still
                ' give a valid rectangle if start and end are reversed.
                Dim vY1 As Single = If(vZone.HasY, prf_mapY(vZone.EndY, False), pr_plotArea.Top)
                Dim vY2 As Single = If(vZone.HasY, prf_mapY(vZone.StartY, False), pr_plotArea.Bottom)
                Dim vRect As New RectangleF(Math.Min(vX1, vX2), Math.Min(vY1, vY2), Math.Abs(vX2 - vX1), Math.Abs(vY2 - vY1))
                Using vBrush As New SolidBrush(vZone.Color)
                    pGraphics.FillRectangle(vBrush, vRect)
                End Using
                If vZone.Label > "" Then
                    ' With TextColor the label is written in the zone's colour made opaque, so it
                    ' stays readable on a translucent fill.
                    Using vTextBrush As New SolidBrush(If(vZone.TextColor, Color.FromArgb(255, vZone.Color), Color.Black))
                        pGraphics.DrawString(vZone.Label, If(vZone.Bold, vBold, vFont), vTextBrush, vRect.Left + 3, vRect.Top + 2)
                    End Using
                End If
            Next
            ' Grid.
            Using vGrid As New Pen(Color.Gainsboro)
                ' The 200-step limit keeps the loop bounded for a tiny step, and a step of zero or
                ' less, which would never end, is excluded.
                If pr_xStep > 0 AndAlso (pr_xMax - pr_xMin) / pr_xStep <= 200 Then
                    Dim vX As Decimal = pr_xMin
                    ' Steps add up from the minimum, so the last line falls on the maximum only
                    ' when the range is a whole number of steps: 0 to 10 step 3 gives lines at 0,
                    ' 3, 6 and 9.
                    While vX <= pr_xMax
                        pGraphics.DrawLine(vGrid, prf_mapX(vX), pr_plotArea.Top, prf_mapX(vX), pr_plotArea.Bottom)
                        vX += pr_xStep
                    End While
                End If
                ' Horizontal grid lines follow the first Y scale only.
                If pr_yStep > 0 AndAlso (pr_yMax - pr_yMin) / pr_yStep <= 200 Then
                    Dim vY As Decimal = pr_yMin
                    While vY <= pr_yMax
                        pGraphics.DrawLine(vGrid, pr_plotArea.Left, prf_mapY(vY, False), pr_plotArea.Right, prf_mapY(vY, False))
                        vY += pr_yStep
                    End While
                End If
            End Using
            ' Series and marks.
            Dim vHasPoints As Boolean = False
            For Each vSeries As daGraphicSeries In pr_series
                Dim vPoints As New List(Of PointF)
                For Each vPoint As daGraphicPoint In vSeries.Points
                    vPoints.Add(New PointF(prf_mapX(vPoint.X), prf_mapY(vPoint.Y, vSeries.SecondAxis)))
                Next
                ' Only points count for the empty message, so a series holding just marks still
                ' lets the message show.
                If vPoints.Count > 0 Then vHasPoints = True
                Using vPen As New Pen(vSeries.Color, 2), vBrush As New SolidBrush(vSeries.Color)
                    ' Two or more points are joined by a 2-pixel line; a single point is drawn as
                    ' a 4-pixel dot, since a line needs two.
                    If vPoints.Count > 1 Then
                        pGraphics.DrawLines(vPen, vPoints.ToArray())
                    ElseIf vPoints.Count = 1 Then
                        pGraphics.FillEllipse(vBrush, vPoints(0).X - 2, vPoints(0).Y - 2, 4, 4)
                    End If
                    For Each vMark As daGraphicPoint In vSeries.Marks
                        Dim vX As Single = prf_mapX(vMark.X)
                        Dim vY As Single = prf_mapY(vMark.Y, vSeries.SecondAxis)
                        pGraphics.FillEllipse(vBrush, vX - 3, vY - 3, 6, 6)
                        ' Mark text sits up and to the right of its 6-pixel dot.
                        If vMark.Text > "" Then pGraphics.DrawString(vMark.Text, vFont, Brushes.Black, vX + 4, vY - 14)
                    Next
                End Using
            Next
            ' Restoring the clip before the axes lets their values and labels be drawn outside the
            ' plot area.
            pGraphics.Clip = vClip

            ' Axes with their values and labels.
            pGraphics.DrawRectangle(Pens.DimGray, pr_plotArea)
            ' The same step rules as the grid apply, so each value sits under its grid line.
            If pr_xStep > 0 AndAlso (pr_xMax - pr_xMin) / pr_xStep <= 200 Then
                Dim vX As Decimal = pr_xMin
                While vX <= pr_xMax
                    Dim vText As String = prf_format(vX)
                    Dim vSize As SizeF = pGraphics.MeasureString(vText, vFont)
                    pGraphics.DrawString(vText, vFont, Brushes.Black, prf_mapX(vX) - vSize.Width / 2, pr_plotArea.Bottom + 3)
                    vX += pr_xStep
                End While
            End If
            If pr_yStep > 0 AndAlso (pr_yMax - pr_yMin) / pr_yStep <= 200 Then
                Dim vY As Decimal = pr_yMin
                While vY <= pr_yMax
                    Dim vText As String = prf_format(vY)
                    Dim vSize As SizeF = pGraphics.MeasureString(vText, vFont)
                    ' Values are right-aligned 3 pixels left of the plot and centred on their
                    ' line.
                    pGraphics.DrawString(vText, vFont, Brushes.Black, pr_plotArea.Left - vSize.Width - 3, prf_mapY(vY, False) - vSize.Height / 2)
                    vY += pr_yStep
                End While
            End If
            If pr_secondScale AndAlso pr_yStep2 > 0 AndAlso (pr_yMax2 - pr_yMin2) / pr_yStep2 <= 200 Then
                Dim vY As Decimal = pr_yMin2
                While vY <= pr_yMax2
                    Dim vText As String = prf_format(vY)
                    Dim vSize As SizeF = pGraphics.MeasureString(vText, vFont)
                    ' Second-scale values are placed right of the plot and mapped on the second
                    ' scale.
                    pGraphics.DrawString(vText, vFont, Brushes.Black, pr_plotArea.Right + 3, prf_mapY(vY, True) - vSize.Height / 2)
                    vY += pr_yStep2
                End While
            End If
            If pr_xLabel > "" Then
                Dim vSize As SizeF = pGraphics.MeasureString(pr_xLabel, vBold)
                pGraphics.DrawString(pr_xLabel, vBold, Brushes.Black, pr_plotArea.Left + (pr_plotArea.Width - vSize.Width) / 2, pr_plotArea.Bottom + 20)
            End If
            If pr_yLabel > "" Then
                ' The Y label sits above the plot, starting 55 pixels left of it within the left
                ' margin.
                pGraphics.DrawString(pr_yLabel, vBold, Brushes.Black, pr_plotArea.Left - 55, pr_plotArea.Top - 14)
            End If
            If pr_secondScale AndAlso pr_yLabel2 > "" Then
                pGraphics.DrawString(pr_yLabel2, vBold, Brushes.Black, pr_plotArea.Right + 3, pr_plotArea.Top - 14)
            End If

            ' Legend.
            If pr_series.Count > 0 AndAlso prf_visible("legend") Then
                ' The legend goes in the margin that prf_plotArea reserved on the same side.
                Dim vSide As String = prf_legendSide()
                Dim vX As Single
                Dim vY As Single
                Select Case vSide
                    Case "left" : vX = pBounds.Left + 4 : vY = pr_plotArea.Top
                    Case "top" : vX = pr_plotArea.Left : vY = pr_plotArea.Top - 20
                    Case "bottom" : vX = pr_plotArea.Left : vY = pBounds.Bottom - 20
                    ' A right-hand legend moves 50 pixels further out with the second scale, to
                    ' clear its values.
                    Case Else : vX = pr_plotArea.Right + If(pr_secondScale, 50, 8) : vY = pr_plotArea.Top
                End Select
                For Each vSeries As daGraphicSeries In pr_series
                    Using vBrush As New SolidBrush(vSeries.Color)
                        pGraphics.FillRectangle(vBrush, vX, vY + 3, 10, 8)
                    End Using
                    pGraphics.DrawString(vSeries.Name, vFont, Brushes.Black, vX + 13, vY)
                    ' Top and bottom legends run in one row, each entry advancing 20 pixels plus
                    ' its name width; left and right legends stack entries 14 pixels apart.
                    If vSide = "top" OrElse vSide = "bottom" Then
                        vX += 20 + pGraphics.MeasureString(vSeries.Name, vFont).Width
                    Else
                        vY += 14
                    End If
                Next
            End If

            ' The message is centred in the plot and drawn only when no series has points.
            If Not vHasPoints AndAlso pr_emptyMessage > "" Then
                Dim vSize As SizeF = pGraphics.MeasureString(pr_emptyMessage, vBold)
                pGraphics.DrawString(pr_emptyMessage, vBold, Brushes.DimGray, pr_plotArea.Left + (pr_plotArea.Width - vSize.Width) / 2, pr_plotArea.Top + (pr_plotArea.Height - vSize.Height) / 2)
            End If
        End Using
    End Sub

    Protected Shared Function prf_format(ByVal pValue As Decimal) As String
        ' Shows up to two decimals without trailing zeros: 4 gives "4", 2.5 gives "2.5" and 3.456
        ' gives "3.46".
        Return Format(pValue, "0.##")
    End Function
#End Region

End Class

''' <summary>
''' One series of a daBaseGraphicXY: its points, marks, colour and Y scale.
''' </summary>
Public Class daGraphicSeries
    Public Name As String
    Public SecondAxis As Boolean
    ''' <summary>
    ''' Replaced by a palette colour when the series is passed to AddSeries.
    ''' </summary>
    Public Color As Color = Color.Black
    Public Points As New List(Of daGraphicPoint)
    Public Marks As New List(Of daGraphicPoint)

    Public Sub New(ByVal pName As String, ByVal pSecondAxis As Boolean)
        Name = pName
        SecondAxis = pSecondAxis
    End Sub
End Class

Public Class daGraphicPoint
    Public X As Decimal
    Public Y As Decimal
    ''' <summary>
    ''' Nothing for plain points; only marks carry text, and Nothing counts as empty in the text
    ''' checks.
    ''' </summary>
    Public Text As String

    Public Sub New(ByVal pX As Decimal, ByVal pY As Decimal, ByVal pText As String)
        X = pX
        Y = pY
        Text = pText
    End Sub
End Class

''' <summary>
''' A coloured band: along X (HasX), along Y (HasY) or a rectangle (both).
''' </summary>
Public Class daGraphicZone
    Public StartX As Decimal
    Public EndX As Decimal
    Public StartY As Decimal
    Public EndY As Decimal
    ''' <summary>
    ''' These flags tell which spans are used. The span of an axis whose flag is off is ignored, and
    ''' the zone covers that axis's full range.
    ''' </summary>
    Public HasX As Boolean
    Public HasY As Boolean
    Public Color As Color
    Public Label As String
    Public Bold As Boolean
    ''' <summary>
    ''' When True, the label is written in the zone colour instead of black.
    ''' </summary>
    Public TextColor As Boolean

    Public Sub New(ByVal pStartX As Decimal, ByVal pEndX As Decimal, ByVal pStartY As Decimal, ByVal pEndY As Decimal, ByVal pHasX As Boolean, ByVal pHasY As Boolean, ByVal pColor As Color, ByVal pLabel As String, ByVal pBold As Boolean, ByVal pTextColor As Boolean)
        StartX = pStartX
        EndX = pEndX
        StartY = pStartY
        EndY = pEndY
        HasX = pHasX
        HasY = pHasY
        Color = pColor
        Label = pLabel
        Bold = pBold
        TextColor = pTextColor
    End Sub
End Class
End Namespace
