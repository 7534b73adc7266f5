' Stand-in for the framework chart (namespace System.Windows.Forms.DataVisualization.Charting): the Chart
' control. It raises Customize, then draws the title, the first area's strip lines, grids, axes with their
' labels, the line series, the legend and the text annotations; a click with the user cursor on moves the
' cursor and raises CursorPositionChanged. Own code written from the callers in DAGraphicControls.
Imports System.ComponentModel
Imports System.Drawing.Drawing2D

Namespace System.Windows.Forms.DataVisualization.Charting

    ''' <summary>
    ''' Paints a chart control. A paint raises Customize, then draws the title, strip lines, grids,
    ''' plot frame, axis labels, enabled series, text annotations and legend inside a plot rectangle
    ''' with fixed margins. A mouse click inside the plot moves each user-enabled cursor to the
    ''' value under the pointer, snapped to the cursor interval. It then raises
    ''' CursorPositionChanged once per axis and repaints.
    ''' </summary>
    Public Class Chart
        Inherits Control
        Implements ISupportInitialize

        Private Shared ReadOnly pr_palette As Color() = {Color.Blue, Color.Black, Color.Fuchsia, Color.Green, Color.Maroon, Color.Teal, Color.Red, Color.Aqua, Color.Gray, Color.Orange}

        Public Event Customize As EventHandler
        Public Event CursorPositionChanged As EventHandler(Of CursorEventArgs)

        Public Sub New()
            SetStyle(ControlStyles.AllPaintingInWmPaint Or ControlStyles.OptimizedDoubleBuffer Or ControlStyles.ResizeRedraw Or ControlStyles.UserPaint, True)
            BackColor = Color.White
            ChartAreas.pr_chart = Me
        End Sub

        Public ReadOnly Property ChartAreas As New ChartAreaCollection()
        Public ReadOnly Property Series As New SeriesCollection()
        Public ReadOnly Property Legends As New LegendCollection()
        Public ReadOnly Property Titles As New TitleCollection()
        Public ReadOnly Property Annotations As New AnnotationCollection()

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
            Invalidate()
        End Sub

        ' ---- layout -------------------------------------------------------------------------

        Private Function prf_area() As ChartArea
            If ChartAreas.Count = 0 Then Return Nothing
            ' Only ChartAreas(0) is laid out, painted and used for clicks in this stub, whereas
            ' the framework chart draws every area in the collection.
            Return ChartAreas(0)
        End Function

        Private Function prf_uses(ByVal pType As AxisType) As Boolean
            For Each s As Series In Series
                If s.Enabled AndAlso s.XAxisType = pType Then Return True
            Next
            Return False
        End Function

        Private Function prf_shown(ByVal pAxis As Axis, ByVal pSecondary As Boolean) As Boolean
            If pAxis.Enabled = AxisEnabled.True Then Return True
            If pAxis.Enabled = AxisEnabled.False Then Return False
            Return Not pSecondary OrElse prf_uses(AxisType.Secondary)
        End Function

        Private Function prf_legendShown() As Boolean
            Return Legends.Count > 0 AndAlso Legends(0).Enabled AndAlso Series.Count > 0
        End Function

        ''' <summary>The plot rectangle inside the title, axis labels and legend.</summary>
        Private Function prf_plot(ByVal pArea As ChartArea) As Rectangle
            Dim top As Integer = 10
            If Titles.Count > 0 Then top += Font.Height * 2
            If prf_shown(pArea.AxisX2, True) Then top += Font.Height * 3
            Dim right As Integer = 15
            If prf_legendShown() Then right += 170
            Dim left As Integer = 60
            Dim bottom As Integer = Font.Height * 3 + 8
            Return New Rectangle(left, top, Math.Max(10, Width - left - right), Math.Max(10, Height - top - bottom))
        End Function

        Private Shared Function prf_px(ByVal pValue As Double, ByVal pMin As Double, ByVal pMax As Double, ByVal pStart As Integer, ByVal pLength As Integer) As Single
            If pMax <= pMin Then Return pStart
            Return CSng(pStart + (pValue - pMin) / (pMax - pMin) * pLength)
        End Function

        Private Shared Function prf_pen(ByVal pColor As Color, ByVal pWidth As Single, ByVal pDash As ChartDashStyle) As Pen
            Dim p As New Pen(pColor, pWidth)
            Select Case pDash
                Case ChartDashStyle.Dot : p.DashStyle = DashStyle.Dot
                Case ChartDashStyle.Dash : p.DashStyle = DashStyle.Dash
                Case ChartDashStyle.DashDot : p.DashStyle = DashStyle.DashDot
                Case ChartDashStyle.DashDotDot : p.DashStyle = DashStyle.DashDotDot
            End Select
            Return p
        End Function

        ''' <summary>The positions from pMin to pMax on the grid of pStep counted from pMin.</summary>
        Private Shared Function prf_steps(ByVal pMin As Double, ByVal pMax As Double, ByVal pStep As Double) As List(Of Double)
            Dim r As New List(Of Double)
            If pStep <= 0 OrElse pMax <= pMin Then Return r
            If (pMax - pMin) / pStep > 2000 Then pStep = (pMax - pMin) / 2000
            Dim v As Double = pMin
            Do While v <= pMax + pStep * 0.000001
                r.Add(v)
                v += pStep
            Loop
            Return r
        End Function

        ' ---- drawing ------------------------------------------------------------------------

        Private pr_painting As Boolean

        Protected Overrides Sub OnPaint(ByVal e As PaintEventArgs)
            ' A Customize handler may ask for an Update; the paint under way serves it.
            If pr_painting Then Exit Sub
            pr_painting = True
            Try
                MyBase.OnPaint(e)
                RaiseEvent Customize(Me, EventArgs.Empty)
                prs_paint(e.Graphics)
            Finally
                pr_painting = False
            End Try
        End Sub

        Private Sub prs_paint(ByVal g As Graphics)
            g.Clear(BackColor)
            Dim area As ChartArea = prf_area()
            If area IsNot Nothing Then area.RecalculateAxesScale()

            ' Only Titles(0) is drawn here, while the framework chart draws every title in the
            ' collection.
            If Titles.Count > 0 Then
                Using f As New Font(Font.FontFamily, Font.Size + 3, FontStyle.Bold)
                    Dim sf As New StringFormat With {.Alignment = StringAlignment.Center}
                    g.DrawString(Titles(0).Text, f, Brushes.Black, New RectangleF(0, 4, Width, f.Height + 4), sf)
                End Using
            End If
            If area Is Nothing Then Exit Sub

            Dim plot As Rectangle = prf_plot(area)
            Dim x As Axis = area.AxisX
            Dim y As Axis = area.AxisY
            Dim xMin As Double = x.ScaleView.ViewMinimum, xMax As Double = x.ScaleView.ViewMaximum
            Dim yMin As Double = y.ScaleView.ViewMinimum, yMax As Double = y.ScaleView.ViewMaximum

            ' Strip lines of the Y axis: a band from IntervalOffset up by StripWidth, repeated every
            ' Interval when Interval is above 0.
            For Each st As StripLine In y.StripLines
                ' Only the strip lines of the primary Y axis are painted in this stub, while the
                ' framework chart also draws strip lines set on the X axes.
                Dim starts As New List(Of Double)
                If st.Interval > 0 Then
                    starts = prf_steps(st.IntervalOffset, yMax, st.Interval)
                Else
                    starts.Add(st.IntervalOffset)
                End If
                For Each s0 As Double In starts
                    Dim lo As Double = Math.Max(s0, yMin), hi As Double = Math.Min(s0 + st.StripWidth, yMax)
                    If hi <= lo Then Continue For
                    Dim yTop As Single = plot.Bottom - prf_px(hi, yMin, yMax, 0, plot.Height)
                    Dim yBottom As Single = plot.Bottom - prf_px(lo, yMin, yMax, 0, plot.Height)
                    Dim band As New RectangleF(plot.Left, yTop, plot.Width, yBottom - yTop)
                    If Not st.BackColor.IsEmpty Then
                        Using b As New SolidBrush(st.BackColor)
                            g.FillRectangle(b, band)
                        End Using
                    End If
                    If st.Text <> "" Then
                        Dim sf As New StringFormat With {.Alignment = st.TextAlignment, .LineAlignment = StringAlignment.Center}
                        g.DrawString(st.Text, Font, Brushes.DimGray, band, sf)
                    End If
                Next
            Next

            prs_grid(g, plot, x, xMin, xMax, True)
            prs_grid(g, plot, y, yMin, yMax, False)
            Using p As New Pen(x.LineColor)
                g.DrawRectangle(p, plot)
            End Using
            prs_labels(g, plot, x, xMin, xMax, True, False)
            prs_labels(g, plot, y, yMin, yMax, False, False)
            Dim x2 As Axis = area.AxisX2
            If prf_shown(x2, True) Then prs_labels(g, plot, x2, x2.ScaleView.ViewMinimum, x2.ScaleView.ViewMaximum, True, True)

            ' Series: each enabled line series, clipped to the plot.
            Dim state As GraphicsState = g.Save()
            g.SetClip(plot)
            g.SmoothingMode = SmoothingMode.AntiAlias
            Dim n As Integer = 0
            For Each s As Series In Series
                Dim c As Color = prf_seriesColor(s, n)
                n += 1
                If Not s.Enabled OrElse s.Points.Count = 0 Then Continue For
                Dim ax As Axis = If(s.XAxisType = AxisType.Secondary, x2, x)
                Dim aMin As Double = ax.ScaleView.ViewMinimum, aMax As Double = ax.ScaleView.ViewMaximum
                Dim pts(s.Points.Count - 1) As PointF
                For i As Integer = 0 To s.Points.Count - 1
                    ' Y values always map onto the primary Y axis here, because only XAxisType is
                    ' read, while the framework chart also plots series against AxisY2 through
                    ' YAxisType.
                    pts(i) = New PointF(prf_px(s.Points(i).XValue, aMin, aMax, plot.Left, plot.Width), plot.Bottom - prf_px(s.Points(i).YValues(0), yMin, yMax, 0, plot.Height))
                Next
                Using p As New Pen(c, Math.Max(1, s.BorderWidth))
                    ' Any chart type other than Line is painted as dots in this stub, whereas the
                    ' framework chart draws columns, bars, areas and the other types in their own
                    ' shapes.
                    If pts.Length = 1 OrElse s.ChartType <> SeriesChartType.Line Then
                        For Each pt As PointF In pts
                            g.FillEllipse(New SolidBrush(c), pt.X - 3, pt.Y - 3, 6, 6)
                        Next
                    Else
                        g.DrawLines(p, pts)
                    End If
                End Using
            Next
            g.Restore(state)

            ' Text annotations placed on the axes (or in percent of the chart without axes).
            For Each an As Annotation In Annotations
                ' Only text annotations are painted here, while the framework chart also draws
                ' line, rectangle, image and other annotation kinds.
                Dim ta As TextAnnotation = TryCast(an, TextAnnotation)
                If ta Is Nothing OrElse String.IsNullOrEmpty(ta.Text) Then Continue For
                Dim ptX As Double = If(Double.IsNaN(ta.X), ta.AnchorX, ta.X)
                Dim ptY As Double = If(Double.IsNaN(ta.Y), ta.AnchorY, ta.Y)
                If Double.IsNaN(ptX) OrElse Double.IsNaN(ptY) Then Continue For
                Dim px As Single, py As Single
                If ta.AxisXName <> "" Then
                    px = prf_px(ptX, xMin, xMax, plot.Left, plot.Width)
                    py = plot.Bottom - prf_px(ptY, yMin, yMax, 0, plot.Height)
                Else
                    px = CSng(ptX * Width / 100)
                    py = CSng(ptY * Height / 100)
                End If
                g.DrawString(ta.Text, Font, Brushes.Black, px, py)
            Next

            If prf_legendShown() Then prs_legend(g, plot)
        End Sub

        Private Function prf_seriesColor(ByVal pSeries As Series, ByVal pIndex As Integer) As Color
            If Not pSeries.Color.IsEmpty Then Return pSeries.Color
            Return pr_palette(pIndex Mod pr_palette.Length)
        End Function

        Private Sub prs_grid(ByVal g As Graphics, ByVal plot As Rectangle, ByVal pAxis As Axis, ByVal pMin As Double, ByVal pMax As Double, ByVal pHorizontal As Boolean)
            For Each gr As Grid In New Grid() {pAxis.MinorGrid, pAxis.MajorGrid}
                If Not gr.Enabled Then Continue For
                Dim stp As Double = If(Double.IsNaN(gr.Interval) OrElse gr.Interval <= 0, pAxis.prf_interval(), gr.Interval)
                Using p As Pen = prf_pen(gr.LineColor, 1, gr.LineDashStyle)
                    For Each v As Double In prf_steps(pAxis.prf_min(), pMax, stp)
                        If v < pMin Then Continue For
                        If pHorizontal Then
                            Dim px As Single = prf_px(v, pMin, pMax, plot.Left, plot.Width)
                            g.DrawLine(p, px, plot.Top, px, plot.Bottom)
                        Else
                            Dim py As Single = plot.Bottom - prf_px(v, pMin, pMax, 0, plot.Height)
                            g.DrawLine(p, plot.Left, py, plot.Right, py)
                        End If
                    Next
                End Using
            Next
        End Sub

        ''' <summary>Tick labels (the custom labels when the axis has any) and the axis title.</summary>
        Private Sub prs_labels(ByVal g As Graphics, ByVal plot As Rectangle, ByVal pAxis As Axis, ByVal pMin As Double, ByVal pMax As Double, ByVal pHorizontal As Boolean, ByVal pTop As Boolean)
            Dim labels As New List(Of KeyValuePair(Of Double, String))
            If pAxis.CustomLabels.Count > 0 Then
                For Each cl As CustomLabel In pAxis.CustomLabels
                    labels.Add(New KeyValuePair(Of Double, String)((cl.FromPosition + cl.ToPosition) / 2, cl.Text))
                Next
            Else
                For Each v As Double In prf_steps(pAxis.prf_min(), pMax, pAxis.prf_interval())
                    labels.Add(New KeyValuePair(Of Double, String)(v, Math.Round(v, 6).ToString()))
                Next
            End If
            Dim sf As New StringFormat With {.Alignment = StringAlignment.Center}
            If pAxis.LabelStyle.Enabled Then
                Dim lastRight As Single = Single.MinValue
                For Each kv As KeyValuePair(Of Double, String) In labels
                    If kv.Key < pMin OrElse kv.Key > pMax Then Continue For
                    Dim sz As SizeF = g.MeasureString(kv.Value, Font)
                    If pHorizontal Then
                        Dim px As Single = prf_px(kv.Key, pMin, pMax, plot.Left, plot.Width)
                        If px - sz.Width / 2 < lastRight Then Continue For
                        lastRight = px + sz.Width / 2 + 2
                        Dim py As Single = If(pTop, plot.Top - Font.Height - 4, plot.Bottom + 3)
                        g.DrawString(kv.Value, Font, Brushes.Black, px, py, sf)
                    Else
                        Dim py As Single = plot.Bottom - prf_px(kv.Key, pMin, pMax, 0, plot.Height)
                        g.DrawString(kv.Value, Font, Brushes.Black, plot.Left - sz.Width - 4, py - sz.Height / 2)
                    End If
                Next
            End If
            If pAxis.Title <> "" Then
                If pHorizontal Then
                    Dim py As Single = If(pTop, plot.Top - Font.Height * 2 - 6, plot.Bottom + Font.Height + 6)
                    g.DrawString(pAxis.Title, Font, Brushes.Black, plot.Left + plot.Width / 2.0F, py, sf)
                Else
                    g.DrawString(pAxis.Title, Font, Brushes.Black, 2, plot.Top)
                End If
            End If
        End Sub

        Private Sub prs_legend(ByVal g As Graphics, ByVal plot As Rectangle)
            Dim lx As Integer = plot.Right + 10
            Dim ly As Integer = plot.Top
            Dim n As Integer = 0
            For Each s As Series In Series
                Dim c As Color = prf_seriesColor(s, n)
                n += 1
                If Not s.Enabled Then Continue For
                Using b As New SolidBrush(c)
                    g.FillRectangle(b, lx, ly + Font.Height \ 2 - 2, 16, 4)
                End Using
                g.DrawString(s.Name, Font, Brushes.Black, New RectangleF(lx + 20, ly, 150, Font.Height + 2))
                ly += Font.Height + 4
            Next
        End Sub

        ' ---- user cursor --------------------------------------------------------------------

        Protected Overrides Sub OnMouseClick(ByVal e As MouseEventArgs)
            MyBase.OnMouseClick(e)
            Dim area As ChartArea = prf_area()
            If area Is Nothing Then Exit Sub
            Dim plot As Rectangle = prf_plot(area)
            If Not plot.Contains(e.Location) Then Exit Sub
            If area.CursorX.IsUserEnabled Then
                area.CursorX.Position = prf_snap(area.AxisX, area.CursorX.Interval, (e.X - plot.Left) / CDbl(plot.Width))
                RaiseEvent CursorPositionChanged(Me, New CursorEventArgs(area, area.AxisX, area.CursorX.Position))
            End If
            If area.CursorY.IsUserEnabled Then
                area.CursorY.Position = prf_snap(area.AxisY, area.CursorY.Interval, (plot.Bottom - e.Y) / CDbl(plot.Height))
                RaiseEvent CursorPositionChanged(Me, New CursorEventArgs(area, area.AxisY, area.CursorY.Position))
            End If
            Invalidate()
        End Sub

        ''' <summary>The axis value at a fraction of the view, rounded to the cursor interval.</summary>
        Private Shared Function prf_snap(ByVal pAxis As Axis, ByVal pInterval As Double, ByVal pFraction As Double) As Double
            Dim v As Double = pAxis.ScaleView.ViewMinimum + pFraction * (pAxis.ScaleView.ViewMaximum - pAxis.ScaleView.ViewMinimum)
            If pInterval > 0 Then v = Math.Round(v / pInterval) * pInterval
            Return v
        End Function

    End Class

End Namespace
