Imports DA.Controls
Imports Xunit

' 002: the analysis graph ucDAQGrafico and the report plotter's filter.
Public Class DAQGraficoTests

    ' The parameters table as TeltaVan builds it: key type id, display mode, analysis type.
    Private Shared Function prf_parameters() As DataTable
        Dim dt As New DataTable("sampleTypeParametersTable")
        Dim k1 = dt.Columns.Add("typId", GetType(Integer))
        Dim k2 = dt.Columns.Add("DisplayMode", GetType(String))
        Dim k3 = dt.Columns.Add("anaType", GetType(String))
        For Each c In {"Measure1", "Measure2", "Measure3", "Measure4", "Measure5"}
            dt.Columns.Add(c, GetType(Decimal))
        Next
        For Each c In {"Color1", "Color2", "Color3", "Color4"}
            dt.Columns.Add(c, GetType(Integer))
        Next
        For Each c In {"Text1", "Text2", "Text3", "Text4"}
            dt.Columns.Add(c, GetType(String))
        Next
        dt.Columns.Add("StartX", GetType(Decimal))
        dt.Columns.Add("EndX", GetType(Decimal))
        dt.PrimaryKey = {k1, k2, k3}
        For Each m In {"REL", "REP", "MCO", "MCP"}
            ' The same MCO limits are stored under four display modes. Measure1 (-200) and
            ' Measure5 (50) set the Y range, and StartX and EndX (0, 240) set the X range checked
            ' below.
            dt.Rows.Add(1, m, "MCO", -200D, -30D, -60D, -70D, 50D, 0, 0, 0, 0, "Molto stabile", "Stabile", "A rischio", "Non stabile", 0D, 240D)
        Next
        Return dt
    End Function

    Private Shared Function prf_samples() As DataTable
        Dim dt As New DataTable
        dt.Columns.Add("sequence", GetType(Integer))
        dt.Columns.Add("SampleTime", GetType(Date))
        dt.Columns.Add("temperature", GetType(Decimal))
        dt.Columns.Add("MCMeasure", GetType(Decimal))
        dt.Columns.Add("InKHTMeasure", GetType(Decimal))
        dt.Columns.Add("OutKHTMeasure", GetType(Decimal))
        For i = 0 To 9
            ' Ten readings 30 s apart, falling by 10 from 1200 to 1110.
            dt.Rows.Add(i * 30, New Date(2020, 5, 4, 10, 0, 0).AddSeconds(i * 30), 20D, 1200D - i * 10, 0D, 0D)
        Next
        Return dt
    End Function

    <Fact>
    Public Sub GraphicAddThenConfigureSampleTypeRescales()
        Using frm As New Form With {.Width = 900, .Height = 500}, g As New ucDAQGrafico
            g.Dock = DockStyle.Fill
            frm.Controls.Add(g)
            frm.Show()
            Dim types As New DataTable
            types.Columns.Add("TypId", GetType(Integer))
            types.Columns.Add("Code", GetType(String))
            types.Rows.Add(1, "ACQUA")
            g.SampleTypeDT = types
            Dim pars = prf_parameters()
            g.SampleTypeParametersDT = pars
            Dim setIds As New List(Of Integer)
            AddHandler g.OnAnalysisSet, Sub(id, c, o) setIds.Add(id)

            g.GraphicAdd(11, "CAMPIONE", "MCO prova", "", 1, "MCO", prf_samples(), 1)
            ' The same ID is added twice on purpose; the assertions expect one OnAnalysisSet event
            ' and one series.
            g.GraphicAdd(11, "CAMPIONE", "MCO prova", "", 1, "MCO", prf_samples(), 1)
            Assert.Equal({11}, setIds.ToArray())
            Assert.Equal(1, g.ugGraphic.SeriesCount)
            Assert.Equal("REL", g.DisplayMode())
            Dim gf = g.ugGraphic.GraphicFunctions
            ' The axes come from the REL row: X from StartX and EndX, Y from Measure1 and
            ' Measure5.
            Assert.Equal(New Decimal() {0D, 240D, -200D, 50D}, {gf.XMin, gf.XMax, gf.YMin, gf.YMax})

            ' New limits for the relative view; the bands' colours are stored blue-high.
            Dim typ = g.ConfigureSampleType("REL", 0, 600, -300D, -20D, -40D, -60D, 40D, -10D, -2D, -3D, -4D, 10D,
                                            "A", "B", "", "", Color.FromArgb(255, 128, 0), Color.Red, Color.Green, Color.Blue, 20D)
            ' ConfigureSampleType returns the typId of the rows it rewrote, here 1.
            Assert.Equal(1, typ)
            Dim rel = pars.Rows.Find(New Object() {1, "REL", "MCO"})
            ' Colours are stored with red in the low byte and blue in the high byte: 255 + 128 *
            ' 256 + 0 * 65536 = 33023.
            Assert.Equal(33023, CInt(rel("Color1")))
            Assert.Equal(-20D, CDec(rel("Measure2")))
            Assert.True(IsDBNull(rel("Measure3")))
            ' The second group of limits, starting at -10, is written to the REP row of the same
            ' type.
            Assert.Equal(-10D, CDec(pars.Rows.Find(New Object() {1, "REP", "MCO"})("Measure1")))
            ' The visible REL graph is rescaled to the new X range 0 to 600 and the new Y limits
            ' -300 and 40. The existing series is kept, not added again.
            Assert.Equal(New Decimal() {0D, 600D, -300D, 40D}, {gf.XMin, gf.XMax, gf.YMin, gf.YMax})
            Assert.Equal(1, g.ugGraphic.SeriesCount)
        End Using
    End Sub

    <Fact>
    Public Sub ISTCViewPlotsTheHalvedTitleOnceShown()
        Using frm As New Form With {.Width = 900, .Height = 500}, g As New ucDAQGrafico
            g.Dock = DockStyle.Fill
            frm.Controls.Add(g)
            frm.Show()
            g.ISTCDisplay = True
            Assert.True(g.ISTCDisplay)
            ' The ISTC4 check box is found by name and ticked before the analysis is added. The
            ' graph must then take its title from the fourth GraphicAdd argument, the halved one.
            CType(g.Controls.Find("rcbISTC4", True).Single(), Telerik.WinControls.UI.RadCheckBox).Checked = True
            g.GraphicAdd(12, "CAMPIONE", "ISTC / 30.0", "ISTC / 15.0", 1, "IST", prf_samples(), 1)
            Assert.Equal("ISTC / 15.0", g.ugGraphic.Title)
        End Using
    End Sub

    <Fact>
    Public Sub FilteringAveragesACentredWindow()
        Dim dt As New DataTable
        dt.Columns.Add("MCMeasure", GetType(Decimal))
        For Each v In {10D, 12D, 14D, 16D, 18D, 20D}
            dt.Rows.Add(v)
        Next
        Dim pts(4) As Decimal
        Dim n As Integer
        Dim means As New List(Of Decimal)
        For i = 0 To 5
            ' The last argument divides each reading: 2D halves 10 to 20 into 5 to 10. Five slots
            ' give a window of up to two rows on each side. Row 1 uses rows 0 to 2: (5 + 6 + 7) /
            ' 3 = 6. Row 4 uses rows 2 to 5: (7 + 8 + 9 + 10) / 4 = 8.5.
            daDAQGraphics.GetFilteringPoints(dt, n, pts, i, "MCMeasure", 2D)
            means.Add(daDAQGraphics.FilterPoints(pts, n))
        Next
        ' Halved readings; the first point is raw, the window shrinks near both ends.
        Assert.Equal(New Decimal() {5D, 6D, 7D, 8D, 8.5D, 9D}, means.ToArray())

        Dim two(1) As Decimal
        daDAQGraphics.GetFilteringPoints(dt, n, two, 3, "MCMeasure", 1D)
        ' With two slots only the row itself is taken, raw with divisor 1, so n is 1.
        Assert.Equal(1, n)
        Assert.Equal(16D, daDAQGraphics.FilterPoints(two, n))
        ' A count of zero gives 0 rather than a division by zero.
        Assert.Equal(0D, daDAQGraphics.FilterPoints(two, 0))
    End Sub

    <Fact>
    Public Sub FilteringFitsAnEvenSizedArray()
        Dim dt As New DataTable
        dt.Columns.Add("MCMeasure", GetType(Decimal))
        For Each v In {10D, 12D, 14D, 16D, 18D, 20D}
            dt.Rows.Add(v)
        Next
        ' A filter count of 3 gives four slots: rows 2 to 4 around row 3.
        Dim four(3) As Decimal
        Dim n As Integer
        daDAQGraphics.GetFilteringPoints(dt, n, four, 3, "MCMeasure", 1D)
        Assert.Equal(3, n)
        ' (14 + 16 + 18) / 3 = 16; the fourth slot is left out of the count.
        Assert.Equal(16D, daDAQGraphics.FilterPoints(four, n))
    End Sub

    <Fact>
    Public Sub ReportGraphicLoadsTheAddedTypeAndScalesToEveryAnalysis()
        ' The graphic object is built with Nothing as its first argument and driven directly by
        ' daDAQGraphics, as the report plotter does, without ucDAQGrafico.
        Dim gf As New DA.Controls.Graphics.daBaseGraphicXY(Nothing, "report")
        Dim g As New daDAQGraphics(gf)
        Dim types As New DataTable
        types.Columns.Add("TypId", GetType(Integer))
        types.Rows.Add(1)
        Dim pars = prf_parameters()
        ' An MCC row is added under the same type id, so AnalysisAdd can find MCC limits for
        ' display mode REL.
        pars.Rows.Add(1, "REL", "MCC", -100D, -30D, -60D, -70D, 60D, 0, 0, 0, 0, "", "", "", "", 0D, 240D)
        g.SampleTypeDT = types
        g.SampleTypeParametersDT = pars
        g.AnalysisAdd("A", "MCC / 1", 1, "MCC", prf_samples(), 1)
        ' The title joins the analysis kind and the display mode: MCC in REL mode gives "Calcium
        ' Relative".
        Assert.Equal("Calcium Relative", gf.Title)

        ' Automatic Y spans both curves: the first falls to -90, the second rises to 45.
        Dim rising = prf_samples()
        For i = 0 To rising.Rows.Count - 1
            rising.Rows(i)("MCMeasure") = 1000D + i * 5
        Next
        g.AnalysisAdd("B", "MCC / 2", 1, "MCC", rising, 1)
        g.AutomaticY = True
        g.SetDisplay()
        ' Automatic Y ignores the row's limits (-100 to 60) and spans both relative curves: 1110 -
        ' 1200 = -90 for the first, and 1045 - 1000 = 45 for the second, whose readings rise from
        ' 1000 by 5.
        Assert.Equal(New Decimal() {-90D, 45D}, {gf.YMin, gf.YMax})
    End Sub

End Class
