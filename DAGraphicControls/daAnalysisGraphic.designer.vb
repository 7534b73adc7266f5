<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class daAnalysisGraphic
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim ChartArea1 As System.Windows.Forms.DataVisualization.Charting.ChartArea = New System.Windows.Forms.DataVisualization.Charting.ChartArea()
        Dim StripLine1 As System.Windows.Forms.DataVisualization.Charting.StripLine = New System.Windows.Forms.DataVisualization.Charting.StripLine()
        Dim StripLine2 As System.Windows.Forms.DataVisualization.Charting.StripLine = New System.Windows.Forms.DataVisualization.Charting.StripLine()
        Dim StripLine3 As System.Windows.Forms.DataVisualization.Charting.StripLine = New System.Windows.Forms.DataVisualization.Charting.StripLine()
        Dim StripLine4 As System.Windows.Forms.DataVisualization.Charting.StripLine = New System.Windows.Forms.DataVisualization.Charting.StripLine()
        Dim Legend1 As System.Windows.Forms.DataVisualization.Charting.Legend = New System.Windows.Forms.DataVisualization.Charting.Legend()
        Dim Series1 As System.Windows.Forms.DataVisualization.Charting.Series = New System.Windows.Forms.DataVisualization.Charting.Series()
        Dim DataPoint1 As System.Windows.Forms.DataVisualization.Charting.DataPoint = New System.Windows.Forms.DataVisualization.Charting.DataPoint(0.0R, 0.0R)
        Dim DataPoint13 As System.Windows.Forms.DataVisualization.Charting.DataPoint = New System.Windows.Forms.DataVisualization.Charting.DataPoint(10.0R, -20.0R)
        Dim DataPoint18 As System.Windows.Forms.DataVisualization.Charting.DataPoint = New System.Windows.Forms.DataVisualization.Charting.DataPoint(15.0R, -30.0R)
        Dim DataPoint19 As System.Windows.Forms.DataVisualization.Charting.DataPoint = New System.Windows.Forms.DataVisualization.Charting.DataPoint(20.0R, -150.0R)
        Dim Series2 As System.Windows.Forms.DataVisualization.Charting.Series = New System.Windows.Forms.DataVisualization.Charting.Series()
        Dim DataPoint20 As System.Windows.Forms.DataVisualization.Charting.DataPoint = New System.Windows.Forms.DataVisualization.Charting.DataPoint(0.0R, 0.0R)
        Dim DataPoint21 As System.Windows.Forms.DataVisualization.Charting.DataPoint = New System.Windows.Forms.DataVisualization.Charting.DataPoint(50.0R, -10.0R)
        Dim DataPoint22 As System.Windows.Forms.DataVisualization.Charting.DataPoint = New System.Windows.Forms.DataVisualization.Charting.DataPoint(80.0R, -120.0R)
        Dim Series3 As System.Windows.Forms.DataVisualization.Charting.Series = New System.Windows.Forms.DataVisualization.Charting.Series()
        Dim DataPoint23 As System.Windows.Forms.DataVisualization.Charting.DataPoint = New System.Windows.Forms.DataVisualization.Charting.DataPoint(0.0R, 0.0R)
        Dim DataPoint24 As System.Windows.Forms.DataVisualization.Charting.DataPoint = New System.Windows.Forms.DataVisualization.Charting.DataPoint(200.0R, -100.0R)
        Dim Series4 As System.Windows.Forms.DataVisualization.Charting.Series = New System.Windows.Forms.DataVisualization.Charting.Series()
        Dim DataPoint2 As System.Windows.Forms.DataVisualization.Charting.DataPoint = New System.Windows.Forms.DataVisualization.Charting.DataPoint(0.0R, 0.0R)
        Dim DataPoint3 As System.Windows.Forms.DataVisualization.Charting.DataPoint = New System.Windows.Forms.DataVisualization.Charting.DataPoint(100.0R, -90.0R)
        Dim Series5 As System.Windows.Forms.DataVisualization.Charting.Series = New System.Windows.Forms.DataVisualization.Charting.Series()
        Dim DataPoint4 As System.Windows.Forms.DataVisualization.Charting.DataPoint = New System.Windows.Forms.DataVisualization.Charting.DataPoint(0.0R, 0.0R)
        Dim DataPoint5 As System.Windows.Forms.DataVisualization.Charting.DataPoint = New System.Windows.Forms.DataVisualization.Charting.DataPoint(130.0R, -150.0R)
        Dim Series6 As System.Windows.Forms.DataVisualization.Charting.Series = New System.Windows.Forms.DataVisualization.Charting.Series()
        Dim DataPoint6 As System.Windows.Forms.DataVisualization.Charting.DataPoint = New System.Windows.Forms.DataVisualization.Charting.DataPoint(0.0R, 0.0R)
        Dim DataPoint7 As System.Windows.Forms.DataVisualization.Charting.DataPoint = New System.Windows.Forms.DataVisualization.Charting.DataPoint(170.0R, -140.0R)
        Dim Series7 As System.Windows.Forms.DataVisualization.Charting.Series = New System.Windows.Forms.DataVisualization.Charting.Series()
        Dim DataPoint8 As System.Windows.Forms.DataVisualization.Charting.DataPoint = New System.Windows.Forms.DataVisualization.Charting.DataPoint(0.0R, 0.0R)
        Dim DataPoint9 As System.Windows.Forms.DataVisualization.Charting.DataPoint = New System.Windows.Forms.DataVisualization.Charting.DataPoint(220.0R, -170.0R)
        Dim Series8 As System.Windows.Forms.DataVisualization.Charting.Series = New System.Windows.Forms.DataVisualization.Charting.Series()
        Dim DataPoint10 As System.Windows.Forms.DataVisualization.Charting.DataPoint = New System.Windows.Forms.DataVisualization.Charting.DataPoint(0.0R, 0.0R)
        Dim DataPoint11 As System.Windows.Forms.DataVisualization.Charting.DataPoint = New System.Windows.Forms.DataVisualization.Charting.DataPoint(60.0R, -150.0R)
        Dim Series9 As System.Windows.Forms.DataVisualization.Charting.Series = New System.Windows.Forms.DataVisualization.Charting.Series()
        Dim DataPoint14 As System.Windows.Forms.DataVisualization.Charting.DataPoint = New System.Windows.Forms.DataVisualization.Charting.DataPoint(0.0R, 0.0R)
        Dim DataPoint15 As System.Windows.Forms.DataVisualization.Charting.DataPoint = New System.Windows.Forms.DataVisualization.Charting.DataPoint(80.0R, -140.0R)
        Dim Series10 As System.Windows.Forms.DataVisualization.Charting.Series = New System.Windows.Forms.DataVisualization.Charting.Series()
        Dim DataPoint16 As System.Windows.Forms.DataVisualization.Charting.DataPoint = New System.Windows.Forms.DataVisualization.Charting.DataPoint(0.0R, 0.0R)
        Dim DataPoint17 As System.Windows.Forms.DataVisualization.Charting.DataPoint = New System.Windows.Forms.DataVisualization.Charting.DataPoint(10.0R, -120.0R)
        Dim TextAnnotation1 As System.Windows.Forms.DataVisualization.Charting.TextAnnotation = New System.Windows.Forms.DataVisualization.Charting.TextAnnotation()
        Dim Title1 As System.Windows.Forms.DataVisualization.Charting.Title = New System.Windows.Forms.DataVisualization.Charting.Title()
        Me.crtGraphic = New System.Windows.Forms.DataVisualization.Charting.Chart()
        CType(Me.crtGraphic,System.ComponentModel.ISupportInitialize).BeginInit
        Me.SuspendLayout
        '
        'crtGraphic
        '
        TextAnnotation1.AnchorAlignment = System.Drawing.ContentAlignment.TopLeft
        TextAnnotation1.AnchorX = 100.0R
        TextAnnotation1.AnchorY = 30.0R
        TextAnnotation1.AxisXName = "ChartArea1\rX"
        TextAnnotation1.Name = "CursorPosition"
        TextAnnotation1.Text = " "
        TextAnnotation1.YAxisName = "ChartArea1\rY"
        Me.crtGraphic.Annotations.Add(TextAnnotation1)
        ChartArea1.AxisX.Interval = 10.0R
        ChartArea1.AxisX.LineColor = System.Drawing.Color.LightGray
        ChartArea1.AxisX.MajorGrid.Interval = 10.0R
        ChartArea1.AxisX.MajorGrid.IntervalType = System.Windows.Forms.DataVisualization.Charting.DateTimeIntervalType.Auto
        ChartArea1.AxisX.MajorGrid.LineColor = System.Drawing.Color.DarkGray
        ChartArea1.AxisX.MajorGrid.LineDashStyle = System.Windows.Forms.DataVisualization.Charting.ChartDashStyle.Dot
        ChartArea1.AxisX.MajorTickMark.Interval = 10.0R
        ChartArea1.AxisX.MajorTickMark.IntervalType = System.Windows.Forms.DataVisualization.Charting.DateTimeIntervalType.Auto
        ChartArea1.AxisX.Maximum = 240.0R
        ChartArea1.AxisX.Minimum = 0.0R
        ChartArea1.AxisX.MinorGrid.Enabled = true
        ChartArea1.AxisX.MinorGrid.Interval = 5.0R
        ChartArea1.AxisX.MinorGrid.LineColor = System.Drawing.Color.Gainsboro
        ChartArea1.AxisX.MinorGrid.LineDashStyle = System.Windows.Forms.DataVisualization.Charting.ChartDashStyle.Dot
        ChartArea1.AxisX.MinorTickMark.Interval = 5.0R
        ChartArea1.AxisX.MinorTickMark.LineColor = System.Drawing.Color.DarkGray
        ChartArea1.AxisX.ScaleView.SmallScrollMinSize = 0.1R
        ChartArea1.AxisX.Title = "Sec"
        ChartArea1.AxisX2.Enabled = System.Windows.Forms.DataVisualization.Charting.AxisEnabled.True
        ChartArea1.AxisX2.Interval = 2.0R
        ChartArea1.AxisX2.LineColor = System.Drawing.Color.LightGray
        ChartArea1.AxisX2.MajorGrid.Enabled = false
        ChartArea1.AxisX2.MajorGrid.Interval = 2.0R
        ChartArea1.AxisX2.MajorTickMark.Interval = 2.0R
        ChartArea1.AxisX2.Maximum = 24.0R
        ChartArea1.AxisX2.Minimum = -4.0R
        ChartArea1.AxisX2.MinorTickMark.Enabled = true
        ChartArea1.AxisX2.MinorTickMark.Interval = 1.0R
        ChartArea1.AxisX2.Title = "°C"
        ChartArea1.AxisY.Interval = 10.0R
        ChartArea1.AxisY.LineColor = System.Drawing.Color.LightGray
        ChartArea1.AxisY.MajorGrid.LineColor = System.Drawing.Color.DarkGray
        ChartArea1.AxisY.MajorGrid.LineDashStyle = System.Windows.Forms.DataVisualization.Charting.ChartDashStyle.Dot
        ChartArea1.AxisY.Maximum = 50.0R
        ChartArea1.AxisY.Minimum = -200.0R
        ChartArea1.AxisY.MinorGrid.Enabled = true
        ChartArea1.AxisY.MinorGrid.Interval = 5.0R
        ChartArea1.AxisY.MinorGrid.LineColor = System.Drawing.Color.Gainsboro
        ChartArea1.AxisY.MinorGrid.LineDashStyle = System.Windows.Forms.DataVisualization.Charting.ChartDashStyle.Dot
        ChartArea1.AxisY.MinorTickMark.Interval = 5.0R
        ChartArea1.AxisY.MinorTickMark.LineColor = System.Drawing.Color.DarkGray
        StripLine1.BackColor = System.Drawing.Color.FromArgb(CType(CType(192,Byte),Integer), CType(CType(255,Byte),Integer), CType(CType(192,Byte),Integer))
        StripLine1.IntervalOffset = -30.0R
        StripLine1.IntervalOffsetType = System.Windows.Forms.DataVisualization.Charting.DateTimeIntervalType.Number
        StripLine1.IntervalType = System.Windows.Forms.DataVisualization.Charting.DateTimeIntervalType.Number
        StripLine1.StripWidth = 30.0R
        StripLine1.Text = "Molto Stabile"
        StripLine1.TextAlignment = System.Drawing.StringAlignment.Near
        StripLine2.BackColor = System.Drawing.Color.FromArgb(CType(CType(255,Byte),Integer), CType(CType(255,Byte),Integer), CType(CType(192,Byte),Integer))
        StripLine2.IntervalOffset = -40.0R
        StripLine2.StripWidth = 10.0R
        StripLine2.Text = "Stabile"
        StripLine2.TextAlignment = System.Drawing.StringAlignment.Near
        StripLine3.BackColor = System.Drawing.Color.FromArgb(CType(CType(255,Byte),Integer), CType(CType(224,Byte),Integer), CType(CType(192,Byte),Integer))
        StripLine3.IntervalOffset = -70.0R
        StripLine3.StripWidth = 30.0R
        StripLine3.Text = "A rischio"
        StripLine3.TextAlignment = System.Drawing.StringAlignment.Near
        StripLine4.BackColor = System.Drawing.Color.FromArgb(CType(CType(255,Byte),Integer), CType(CType(192,Byte),Integer), CType(CType(192,Byte),Integer))
        StripLine4.IntervalOffset = -200.0R
        StripLine4.StripWidth = 130.0R
        StripLine4.Text = "Non Stabile"
        StripLine4.TextAlignment = System.Drawing.StringAlignment.Near
        ChartArea1.AxisY.StripLines.Add(StripLine1)
        ChartArea1.AxisY.StripLines.Add(StripLine2)
        ChartArea1.AxisY.StripLines.Add(StripLine3)
        ChartArea1.AxisY.StripLines.Add(StripLine4)
        ChartArea1.AxisY.Title = "uS"
        ChartArea1.AxisY2.LineColor = System.Drawing.Color.LightGray
        ChartArea1.CursorX.IsUserEnabled = true
        ChartArea1.CursorX.IsUserSelectionEnabled = true
        ChartArea1.CursorY.IsUserEnabled = true
        ChartArea1.CursorY.IsUserSelectionEnabled = true
        ChartArea1.Name = "ChartArea1"
        Me.crtGraphic.ChartAreas.Add(ChartArea1)
        Me.crtGraphic.Cursor = System.Windows.Forms.Cursors.Default
        Legend1.Name = "Legend1"
        Me.crtGraphic.Legends.Add(Legend1)
        Me.crtGraphic.Location = New System.Drawing.Point(14, 12)
        Me.crtGraphic.Name = "crtGraphic"
        Series1.BorderWidth = 2
        Series1.ChartArea = "ChartArea1"
        Series1.ChartType = System.Windows.Forms.DataVisualization.Charting.SeriesChartType.Line
        Series1.Color = System.Drawing.Color.Blue
        Series1.Legend = "Legend1"
        Series1.Name = "MCO - Prova analisi test"
        Series1.Points.Add(DataPoint1)
        Series1.Points.Add(DataPoint13)
        Series1.Points.Add(DataPoint18)
        Series1.Points.Add(DataPoint19)
        Series2.BorderWidth = 2
        Series2.ChartArea = "ChartArea1"
        Series2.ChartType = System.Windows.Forms.DataVisualization.Charting.SeriesChartType.Line
        Series2.Color = System.Drawing.Color.Black
        Series2.Legend = "Legend1"
        Series2.Name = "MCO - seconda prova"
        Series2.Points.Add(DataPoint20)
        Series2.Points.Add(DataPoint21)
        Series2.Points.Add(DataPoint22)
        Series3.BorderWidth = 2
        Series3.ChartArea = "ChartArea1"
        Series3.ChartType = System.Windows.Forms.DataVisualization.Charting.SeriesChartType.Line
        Series3.Color = System.Drawing.Color.Fuchsia
        Series3.Legend = "Legend1"
        Series3.Name = "MCO - 3"
        Series3.Points.Add(DataPoint23)
        Series3.Points.Add(DataPoint24)
        Series4.BorderWidth = 2
        Series4.ChartArea = "ChartArea1"
        Series4.ChartType = System.Windows.Forms.DataVisualization.Charting.SeriesChartType.Line
        Series4.Color = System.Drawing.Color.Green
        Series4.Legend = "Legend1"
        Series4.Name = "MCO - 4"
        DataPoint3.Color = System.Drawing.Color.Green
        Series4.Points.Add(DataPoint2)
        Series4.Points.Add(DataPoint3)
        Series5.BorderWidth = 2
        Series5.ChartArea = "ChartArea1"
        Series5.ChartType = System.Windows.Forms.DataVisualization.Charting.SeriesChartType.Line
        Series5.Color = System.Drawing.Color.Maroon
        Series5.Legend = "Legend1"
        Series5.Name = "MCO - 5"
        Series5.Points.Add(DataPoint4)
        Series5.Points.Add(DataPoint5)
        Series6.BorderWidth = 2
        Series6.ChartArea = "ChartArea1"
        Series6.ChartType = System.Windows.Forms.DataVisualization.Charting.SeriesChartType.Line
        Series6.Color = System.Drawing.Color.Teal
        Series6.Legend = "Legend1"
        Series6.Name = "MCO - 6"
        Series6.Points.Add(DataPoint6)
        Series6.Points.Add(DataPoint7)
        Series7.BorderWidth = 2
        Series7.ChartArea = "ChartArea1"
        Series7.ChartType = System.Windows.Forms.DataVisualization.Charting.SeriesChartType.Line
        Series7.Color = System.Drawing.Color.Red
        Series7.Legend = "Legend1"
        Series7.Name = "MCO - 7"
        Series7.Points.Add(DataPoint8)
        Series7.Points.Add(DataPoint9)
        Series8.BorderWidth = 2
        Series8.ChartArea = "ChartArea1"
        Series8.ChartType = System.Windows.Forms.DataVisualization.Charting.SeriesChartType.Line
        Series8.Color = System.Drawing.Color.Aqua
        Series8.Legend = "Legend1"
        Series8.Name = "MCO - 8"
        Series8.Points.Add(DataPoint10)
        Series8.Points.Add(DataPoint11)
        Series9.BorderWidth = 2
        Series9.ChartArea = "ChartArea1"
        Series9.ChartType = System.Windows.Forms.DataVisualization.Charting.SeriesChartType.Line
        Series9.Color = System.Drawing.Color.Gray
        Series9.Legend = "Legend1"
        Series9.Name = "MCO - 9"
        Series9.Points.Add(DataPoint14)
        Series9.Points.Add(DataPoint15)
        Series10.BorderWidth = 2
        Series10.ChartArea = "ChartArea1"
        Series10.ChartType = System.Windows.Forms.DataVisualization.Charting.SeriesChartType.Line
        Series10.Color = System.Drawing.Color.FromArgb(CType(CType(255,Byte),Integer), CType(CType(128,Byte),Integer), CType(CType(0,Byte),Integer))
        Series10.Legend = "Legend1"
        Series10.Name = "MCO - 10"
        Series10.Points.Add(DataPoint16)
        Series10.Points.Add(DataPoint17)
        Me.crtGraphic.Series.Add(Series1)
        Me.crtGraphic.Series.Add(Series2)
        Me.crtGraphic.Series.Add(Series3)
        Me.crtGraphic.Series.Add(Series4)
        Me.crtGraphic.Series.Add(Series5)
        Me.crtGraphic.Series.Add(Series6)
        Me.crtGraphic.Series.Add(Series7)
        Me.crtGraphic.Series.Add(Series8)
        Me.crtGraphic.Series.Add(Series9)
        Me.crtGraphic.Series.Add(Series10)
        Me.crtGraphic.Size = New System.Drawing.Size(748, 450)
        Me.crtGraphic.TabIndex = 1
        Me.crtGraphic.Text = "Chart1"
        Title1.Name = "Title1"
        Title1.Text = "Titolo grafico"
        Me.crtGraphic.Titles.Add(Title1)
        '
        'daAnalysisGraphic
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6!, 13!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.crtGraphic)
        Me.Name = "daAnalysisGraphic"
        Me.Size = New System.Drawing.Size(1079, 568)
        CType(Me.crtGraphic,System.ComponentModel.ISupportInitialize).EndInit
        Me.ResumeLayout(false)

    End Sub
    Friend WithEvents crtGraphic As System.Windows.Forms.DataVisualization.Charting.Chart

End Class
