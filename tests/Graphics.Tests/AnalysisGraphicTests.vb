Imports System.Windows.Forms.DataVisualization.Charting
Imports DA.GraphicControls
Imports Xunit

' daAnalysisGraphic (DAGraphicControls) on the framework chart, shown in a form under the test display.
Public Class AnalysisGraphicTests

    ' Two readings 150 s apart, as the device panel stores them.
    Private Shared Function prf_samples() As DataTable
        Dim dt As New DataTable
        dt.Columns.Add("sequence", GetType(Integer))
        dt.Columns.Add("SampleTime", GetType(Date))
        dt.Columns.Add("temperature", GetType(Decimal))
        dt.Columns.Add("MCMeasure", GetType(Decimal))
        dt.Columns.Add("InKHTMeasure", GetType(Decimal))
        dt.Columns.Add("OutKHTMeasure", GetType(Decimal))
        dt.Rows.Add(0, New Date(2020, 5, 4, 10, 0, 0), 10D, 1200D, 3200D, 3150D)
        dt.Rows.Add(30, New Date(2020, 5, 4, 10, 2, 30), 12D, 1150D, 3300D, 3000D)
        Return dt
    End Function

    ''' <summary>
    ''' Single makes the test fail unless daAnalysisGraphic holds exactly one Chart among its direct
    ''' child controls, so every test works on the chart the control plots into.
    ''' </summary>
    Private Shared Function prf_chart(pGraphic As daAnalysisGraphic) As Chart
        Return pGraphic.Controls.OfType(Of Chart)().Single()
    End Function

    Private Shared Function prf_points(pSeries As Series) As String
        ' Each point is written as X:Y with invariant culture and Y rounded to two decimals.
        ' Expectations such as -4.17 therefore hold under any machine locale, and unrounded values
        ' like -4.1666 still match.
        Return String.Join(" ", pSeries.Points.Select(Function(p) p.XValue.ToString(Globalization.CultureInfo.InvariantCulture) & ":" & Math.Round(p.YValues(0), 2).ToString(Globalization.CultureInfo.InvariantCulture)))
    End Function

    Private Shared Sub prs_draw(pChart As Chart)
        ' The chart paints its lines: some pixels differ from the white background.
        Using bmp As New Bitmap(pChart.Width, pChart.Height)
            ' The chart is rendered off screen and every second pixel in both directions is
            ' checked. A pixel counts when blue is above 200 and red and green are below 60, so
            ' the check only passes if at least one series is drawn in a strong blue.
            pChart.DrawToBitmap(bmp, New Rectangle(0, 0, bmp.Width, bmp.Height))
            Dim blue As Integer = 0
            For px As Integer = 0 To bmp.Width - 1 Step 2
                For py As Integer = 0 To bmp.Height - 1 Step 2
                    Dim c = bmp.GetPixel(px, py)
                    If c.B > 200 AndAlso c.R < 60 AndAlso c.G < 60 Then blue += 1
                Next
            Next
            Assert.True(blue > 0, "no series line drawn")
        End Using
    End Sub

    <Fact>
    Public Sub PlotsAnalysesInEveryMode()
        ' Showing the form creates the control's window and lays it out at Fill size before
        ' prs_draw renders the chart.
        Using frm As New Form, g As New daAnalysisGraphic
            g.Dock = DockStyle.Fill
            frm.Controls.Add(g)
            frm.Show()
            Dim crt = prf_chart(g)
            Dim dt = prf_samples()

            ' Relative is the starting mode: change from the first reading against seconds.
            Assert.Equal(1S, g.AddAnalysis(7, "A", daAnalysisGraphic.AnalysisType.MCO, dt))
            Assert.Equal("0:0 150:-50", prf_points(crt.Series("A")))
            prs_draw(crt)

            g.GraphicMode = daAnalysisGraphic.GraphicType.Minicontact
            ' Changing GraphicMode replots the series already loaded, with no new AddAnalysis
            ' call; Minicontact plots the raw MCMeasure values.
            Assert.Equal("0:1200 150:1150", prf_points(crt.Series("A")))
            g.GraphicMode = daAnalysisGraphic.GraphicType.PercentageRelative
            ' The change is taken as a percentage of the first reading: (1150 - 1200) / 1200 * 100
            ' = -4.1666, which prf_points rounds to -4.17.
            Assert.Equal("0:0 150:-4.17", prf_points(crt.Series("A")))
            prs_draw(crt)

            ' A saturation run: the Curve mode of the device panel, three series per analysis.
            g.AnalysisClear()
            g.GraphicMode = daAnalysisGraphic.GraphicType.Curve
            g.AddAnalysis(8, "S", daAnalysisGraphic.AnalysisType.SAT, dt)
            ' Asking for Curve and then adding a SAT analysis leaves the control in Saturation
            ' mode.
            Assert.Equal(daAnalysisGraphic.GraphicType.Saturation, g.GraphicMode)
            ' Both KHT curves use temperature (10 and 12) as X; +KHT takes InKHTMeasure and -KHT
            ' takes OutKHTMeasure.
            Assert.Equal("10:3200 12:3300", prf_points(crt.Series("S +KHT")))
            Assert.Equal("10:3150 12:3000", prf_points(crt.Series("S -KHT")))
            ' The MCO curve of the run stays on the time axis with raw readings, as in
            ' Minicontact.
            Assert.Equal("0:1200 150:1150", prf_points(crt.Series("S MCO")))
            prs_draw(crt)

            g.GraphicMode = daAnalysisGraphic.GraphicType.Differential
            ' Differential keeps one series per analysis, named after it. Y is InKHTMeasure minus
            ' OutKHTMeasure against temperature: 3200 - 3150 = 50, 3300 - 3000 = 300.
            Assert.Equal("10:50 12:300", prf_points(crt.Series("S")))
            prs_draw(crt)
            ' Another kind of analysis turns the chart back to the last time mode, the run with it.
            g.AddAnalysis(6, "O", daAnalysisGraphic.AnalysisType.MCO, dt)
            ' The saturation series now shows -4.17, so the chart went back to PercentageRelative,
            ' the last time mode set before Curve.
            Assert.Equal("0:0 150:-4.17", prf_points(crt.Series("S")))

            ' A calcium analysis turns an empty chart to Calcium mode.
            g.AnalysisClear()
            g.AddAnalysis(9, "C", daAnalysisGraphic.AnalysisType.MCC, dt)
            ' The mode is taken from the first analysis when the chart is empty; Calcium plots raw
            ' readings against seconds.
            Assert.Equal(daAnalysisGraphic.GraphicType.Calcium, g.GraphicMode)
            Assert.Equal("0:1200 150:1150", prf_points(crt.Series("C")))
            prs_draw(crt)
        End Using
    End Sub

    <Fact>
    Public Sub CalciumNeverSharesTheChart()
        Using g As New daAnalysisGraphic
            Dim dt = prf_samples()
            g.AddAnalysis(1, "C", daAnalysisGraphic.AnalysisType.MCC, dt)
            ' -1S is the refusal value: an MCO analysis is not added while an MCC analysis is
            ' loaded.
            Assert.Equal(-1S, g.AddAnalysis(2, "M", daAnalysisGraphic.AnalysisType.MCO, dt))
            g.AnalysisClear()
            g.GraphicMode = daAnalysisGraphic.GraphicType.Relative
            g.AddAnalysis(2, "M", daAnalysisGraphic.AnalysisType.MCO, dt)
            ' The reverse case is refused too: MCC is not added while an MCO analysis is loaded in
            ' a time mode.
            Assert.Equal(-1S, g.AddAnalysis(1, "C", daAnalysisGraphic.AnalysisType.MCC, dt))
            ' A time mode refuses Calcium while a time analysis is loaded; the mode stays.
            g.GraphicMode = daAnalysisGraphic.GraphicType.Calcium
            Assert.Equal(daAnalysisGraphic.GraphicType.Relative, g.GraphicMode)
        End Using
    End Sub

    <Fact>
    Public Sub ISTC4HalvesISTCReadingsInTheCurrentMode()
        Using g As New daAnalysisGraphic
            Dim crt = prf_chart(g)
            g.GraphicMode = daAnalysisGraphic.GraphicType.Minicontact
            g.AddAnalysis(3, "I", daAnalysisGraphic.AnalysisType.IST, prf_samples())
            g.ISTC4 = True
            Assert.Equal(daAnalysisGraphic.GraphicType.Minicontact, g.GraphicMode)
            ' ISTC4 divides IST readings by two without changing the mode: 1200 / 2 = 600, 1150 /
            ' 2 = 575.
            Assert.Equal("0:600 150:575", prf_points(crt.Series("I")))
        End Using
    End Sub

    <Fact>
    Public Sub RemoveAnalysisByIDDropsTheAnalysisAndItsForecast()
        Using g As New daAnalysisGraphic
            Dim crt = prf_chart(g)
            Dim dt = prf_samples()
            g.AddAnalysis(5, "L", daAnalysisGraphic.AnalysisType.MCL, dt)
            g.AddAnalysis(5, "F", daAnalysisGraphic.AnalysisType.MCLFORECAST, dt)
            g.AddAnalysis(6, "O", daAnalysisGraphic.AnalysisType.MCO, dt)
            ' MCL and its MCLFORECAST were added under the same ID 5, so one call to
            ' RemoveAnalysisByID has to drop both series and leave only O.
            g.RemoveAnalysisByID(5)
            Assert.Equal({"O"}, crt.Series.Select(Function(s) s.Name).ToArray())

            ' A second analysis on a saturation chart: the run's three series become one.
            g.AnalysisClear()
            g.GraphicMode = daAnalysisGraphic.GraphicType.Curve
            g.AddAnalysis(8, "S", daAnalysisGraphic.AnalysisType.SAT, dt)
            g.AddAnalysis(6, "O", daAnalysisGraphic.AnalysisType.MCO, dt)
            g.RemoveAnalysisByID(8)
            ' Removing ID 8 must leave none of the saturation run's series, whether it was plotted
            ' as three series or one.
            Assert.Equal({"O"}, crt.Series.Select(Function(s) s.Name).ToArray())
        End Using
    End Sub

    <Fact>
    Public Sub SampleTypeLimitsComeFromTheAnalysisTypeRows()
        Dim pars As New DataTable
        Dim k1 = pars.Columns.Add("typId", GetType(Integer))
        Dim k2 = pars.Columns.Add("DisplayMode", GetType(String))
        Dim k3 = pars.Columns.Add("anaType", GetType(String))
        For Each c In {"Measure2", "Measure3", "Measure4"}
            pars.Columns.Add(c, GetType(Decimal))
        Next
        For Each c In {"Text1", "Text2", "Text3", "Text4"}
            pars.Columns.Add(c, GetType(String))
        Next
        ' The rows share typId and DisplayMode and differ only by anaType, so the limits and texts
        ' read back show which row the control picked.
        pars.PrimaryKey = {k1, k2, k3}
        pars.Rows.Add(1, "REL", "MCO", -90D, -80D, -40D, "MCO 1", "MCO 2", "MCO 3", "MCO 4")
        pars.Rows.Add(1, "REL", "SAT", -75D, -50D, -20D, "SAT 1", "SAT 2", "SAT 3", "SAT 4")
        Dim types As New DataTable
        types.Columns.Add("typId", GetType(Integer))
        types.Columns.Add("Code", GetType(String))
        types.Rows.Add(1, "ACQUA")
        Using frm As New Form, hc As New daAGHorizontalControl, hc2 As New daAGHorizontalControl
            frm.Controls.Add(hc)
            frm.Controls.Add(hc2)
            frm.Show()
            ' A saturation run reads its own rows, as the device panel binds them.
            hc.SampleTypeParameters = pars
            hc.SampleTypes = types
            hc.AnalysisType = daAnalysisGraphic.AnalysisType.Saturation
            ' The SAT row is used for a Saturation analysis type. Measure2, Measure3 and Measure4
            ' become the critical, high and low relative limits, and Text3 becomes StableText.
            Assert.Equal({-75D, -50D, -20D}, {hc.RelativeCriticalLimit, hc.RelativeHighLimit, hc.RelativeLowLimit})
            Assert.Equal("SAT 3", hc.StableText)
            ' Binding a list with no selection yet raises one change, with the limits loaded.
            Dim changes As Integer = 0
            ' The handler is attached before any binding, so every change raised from here on is
            ' counted.
            AddHandler hc2.OnSampleTypeChange, Sub() changes += 1
            hc2.AnalysisType = daAnalysisGraphic.AnalysisType.Minicontact
            hc2.SampleTypeParameters = pars
            hc2.SampleTypes = types
            ' The order is analysis type, then parameters, then types; binding the types list
            ' should raise exactly one change, with the MCO row already loaded.
            Assert.Equal(1, changes)
            ' A Minicontact analysis type reads the MCO row, and Text4 becomes VeryStableText.
            Assert.Equal("MCO 4", hc2.VeryStableText)
        End Using
    End Sub

End Class
