Partial Class repAnalysisGraphic2
    Inherits Telerik.Reporting.Report

    '''<summary>
    ''' Telerik Reporting Designer required method - do not modify
    '''</summary>
    Private Sub InitializeComponent()
        Me.DetailSection1 = New Telerik.Reporting.DetailSection()
        Me.chtGraphic = New Telerik.Reporting.Chart()
        CType(Me, System.ComponentModel.ISupportInitialize).BeginInit()
        '
        'DetailSection1
        '
        Me.DetailSection1.Height = New Telerik.Reporting.Drawing.Unit(9.746990203857422R, Telerik.Reporting.Drawing.UnitType.Cm)
        Me.DetailSection1.Items.AddRange(New Telerik.Reporting.ReportItemBase() {Me.chtGraphic})
        Me.DetailSection1.Name = "DetailSection1"
        '
        'chtGraphic
        '
        Me.chtGraphic.BitmapResolution = 96.0!
        Dim PaletteItem1 As Telerik.Reporting.Charting.PaletteItem = New Telerik.Reporting.Charting.PaletteItem()
        PaletteItem1.MainColor = System.Drawing.Color.Purple
        PaletteItem1.SecondColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(64, Byte), Integer))
        Dim PaletteItem2 As Telerik.Reporting.Charting.PaletteItem = New Telerik.Reporting.Charting.PaletteItem()
        PaletteItem2.MainColor = System.Drawing.Color.Teal
        PaletteItem2.SecondColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Dim PaletteItem3 As Telerik.Reporting.Charting.PaletteItem = New Telerik.Reporting.Charting.PaletteItem()
        PaletteItem3.MainColor = System.Drawing.Color.Navy
        PaletteItem3.SecondColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(64, Byte), Integer))
        Dim PaletteItem4 As Telerik.Reporting.Charting.PaletteItem = New Telerik.Reporting.Charting.PaletteItem()
        PaletteItem4.MainColor = System.Drawing.Color.Green
        PaletteItem4.SecondColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer))
        Dim PaletteItem5 As Telerik.Reporting.Charting.PaletteItem = New Telerik.Reporting.Charting.PaletteItem()
        PaletteItem5.MainColor = System.Drawing.Color.Olive
        PaletteItem5.SecondColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer))
        Dim PaletteItem6 As Telerik.Reporting.Charting.PaletteItem = New Telerik.Reporting.Charting.PaletteItem()
        PaletteItem6.MainColor = System.Drawing.Color.Cyan
        PaletteItem6.SecondColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer))
        Dim PaletteItem7 As Telerik.Reporting.Charting.PaletteItem = New Telerik.Reporting.Charting.PaletteItem()
        PaletteItem7.MainColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer))
        PaletteItem7.SecondColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Dim PaletteItem8 As Telerik.Reporting.Charting.PaletteItem = New Telerik.Reporting.Charting.PaletteItem()
        PaletteItem8.MainColor = System.Drawing.Color.Fuchsia
        PaletteItem8.SecondColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Dim PaletteItem9 As Telerik.Reporting.Charting.PaletteItem = New Telerik.Reporting.Charting.PaletteItem()
        PaletteItem9.MainColor = System.Drawing.Color.Maroon
        PaletteItem9.SecondColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Dim PaletteItem10 As Telerik.Reporting.Charting.PaletteItem = New Telerik.Reporting.Charting.PaletteItem()
        PaletteItem10.MainColor = System.Drawing.Color.Blue
        PaletteItem10.SecondColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Dim PaletteItem11 As Telerik.Reporting.Charting.PaletteItem = New Telerik.Reporting.Charting.PaletteItem()
        PaletteItem11.MainColor = System.Drawing.Color.Lime
        PaletteItem11.SecondColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer))
        Dim PaletteItem12 As Telerik.Reporting.Charting.PaletteItem = New Telerik.Reporting.Charting.PaletteItem()
        PaletteItem12.MainColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        PaletteItem12.SecondColor = System.Drawing.Color.Black
        Dim PaletteItem13 As Telerik.Reporting.Charting.PaletteItem = New Telerik.Reporting.Charting.PaletteItem()
        PaletteItem13.MainColor = System.Drawing.Color.Yellow
        PaletteItem13.SecondColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer))
        Dim PaletteItem14 As Telerik.Reporting.Charting.PaletteItem = New Telerik.Reporting.Charting.PaletteItem()
        PaletteItem14.MainColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer))
        PaletteItem14.SecondColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer))
        Dim PaletteItem15 As Telerik.Reporting.Charting.PaletteItem = New Telerik.Reporting.Charting.PaletteItem()
        PaletteItem15.MainColor = System.Drawing.Color.Red
        PaletteItem15.SecondColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Dim PaletteItem16 As Telerik.Reporting.Charting.PaletteItem = New Telerik.Reporting.Charting.PaletteItem()
        PaletteItem16.MainColor = System.Drawing.Color.Silver
        PaletteItem16.SecondColor = System.Drawing.Color.Gray
        Dim PaletteItem17 As Telerik.Reporting.Charting.PaletteItem = New Telerik.Reporting.Charting.PaletteItem()
        PaletteItem17.MainColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        PaletteItem17.SecondColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(255, Byte), Integer))
        Dim PaletteItem18 As Telerik.Reporting.Charting.PaletteItem = New Telerik.Reporting.Charting.PaletteItem()
        PaletteItem18.MainColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        PaletteItem18.SecondColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(255, Byte), Integer))
        Dim PaletteItem19 As Telerik.Reporting.Charting.PaletteItem = New Telerik.Reporting.Charting.PaletteItem()
        PaletteItem19.MainColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        PaletteItem19.SecondColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Dim PaletteItem20 As Telerik.Reporting.Charting.PaletteItem = New Telerik.Reporting.Charting.PaletteItem()
        PaletteItem20.MainColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        PaletteItem20.SecondColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer))
        Dim PaletteItem21 As Telerik.Reporting.Charting.PaletteItem = New Telerik.Reporting.Charting.PaletteItem()
        PaletteItem21.MainColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        PaletteItem21.SecondColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer))
        Dim PaletteItem22 As Telerik.Reporting.Charting.PaletteItem = New Telerik.Reporting.Charting.PaletteItem()
        PaletteItem22.MainColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        PaletteItem22.SecondColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(128, Byte), Integer))
        Dim PaletteItem23 As Telerik.Reporting.Charting.PaletteItem = New Telerik.Reporting.Charting.PaletteItem()
        PaletteItem23.MainColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer))
        PaletteItem23.SecondColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer))
        Dim Palette1 As Telerik.Reporting.Charting.Palette = New Telerik.Reporting.Charting.Palette()
        Palette1.Items.AddRange(New Telerik.Reporting.Charting.PaletteItem() {PaletteItem1, PaletteItem2, PaletteItem3, PaletteItem4, PaletteItem5, PaletteItem6, PaletteItem7, PaletteItem8, PaletteItem9, PaletteItem10, PaletteItem11, PaletteItem12, PaletteItem13, PaletteItem14, PaletteItem15, PaletteItem16, PaletteItem17, PaletteItem18, PaletteItem19, PaletteItem20, PaletteItem21, PaletteItem22, PaletteItem23})
        Palette1.Name = "analysis"
        Me.chtGraphic.CustomPalettes.AddRange(New Telerik.Reporting.Charting.Palette() {Palette1})
        Me.chtGraphic.ImageFormat = System.Drawing.Imaging.ImageFormat.Emf
        Me.chtGraphic.IntelligentLabelsEnabled = True
        Me.chtGraphic.Legend.Appearance.FillStyle.MainColor = System.Drawing.Color.Transparent
        Me.chtGraphic.Name = "chtGraphic"
        Me.chtGraphic.PlotArea.Appearance.FillStyle.MainColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.chtGraphic.PlotArea.Appearance.FillStyle.SecondColor = System.Drawing.Color.Silver
        Me.chtGraphic.PlotArea.Appearance.SeriesPalette = "analysis"
        Me.chtGraphic.PlotArea.EmptySeriesMessage.Appearance.Visible = True
        Me.chtGraphic.PlotArea.EmptySeriesMessage.Visible = True
        Me.chtGraphic.SeriesPalette = "analysis"
        Me.chtGraphic.Size = New Telerik.Reporting.Drawing.SizeU(New Telerik.Reporting.Drawing.Unit(15.173544883728027R, Telerik.Reporting.Drawing.UnitType.Cm), New Telerik.Reporting.Drawing.Unit(9.646989822387695R, Telerik.Reporting.Drawing.UnitType.Cm))
        '
        'repAnalysisGraphic2
        '
        Me.Items.AddRange(New Telerik.Reporting.ReportItemBase() {Me.DetailSection1})
        Me.PageSettings.Landscape = False
        Me.PageSettings.Margins.Bottom = New Telerik.Reporting.Drawing.Unit(2.539682626724243R, Telerik.Reporting.Drawing.UnitType.Cm)
        Me.PageSettings.Margins.Left = New Telerik.Reporting.Drawing.Unit(2.539682626724243R, Telerik.Reporting.Drawing.UnitType.Cm)
        Me.PageSettings.Margins.Right = New Telerik.Reporting.Drawing.Unit(2.539682626724243R, Telerik.Reporting.Drawing.UnitType.Cm)
        Me.PageSettings.Margins.Top = New Telerik.Reporting.Drawing.Unit(2.539682626724243R, Telerik.Reporting.Drawing.UnitType.Cm)
        Me.PageSettings.PaperKind = System.Drawing.Printing.PaperKind.A4
        Dim ReportParameter1 As Telerik.Reporting.ReportParameter = New Telerik.Reporting.ReportParameter()
        ReportParameter1.MultiValue = True
        ReportParameter1.Name = "Ids"
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(repAnalysisGraphic2))
        resources.ApplyResources(ReportParameter1, "ReportParameter1")
        ReportParameter1.Type = Telerik.Reporting.ReportParameterType.[Integer]
        ReportParameter1.Value = "-1"
        ReportParameter1.Visible = True
        Dim ReportParameter2 As Telerik.Reporting.ReportParameter = New Telerik.Reporting.ReportParameter()
        ReportParameter2.Name = "DisplayType"
        resources.ApplyResources(ReportParameter2, "ReportParameter2")
        Dim ReportParameter3 As Telerik.Reporting.ReportParameter = New Telerik.Reporting.ReportParameter()
        ReportParameter3.Name = "typId"
        ReportParameter3.Type = Telerik.Reporting.ReportParameterType.[Integer]
        ReportParameter3.Value = "0"
        Dim ReportParameter4 As Telerik.Reporting.ReportParameter = New Telerik.Reporting.ReportParameter()
        ReportParameter4.Name = "DisplayForecast"
        ReportParameter4.Type = Telerik.Reporting.ReportParameterType.[Boolean]
        ReportParameter4.Value = "true"
        Dim ReportParameter5 As Telerik.Reporting.ReportParameter = New Telerik.Reporting.ReportParameter()
        ReportParameter5.Name = "AutomaticX"
        ReportParameter5.Type = Telerik.Reporting.ReportParameterType.[Boolean]
        ReportParameter5.Value = "False"
        Dim ReportParameter6 As Telerik.Reporting.ReportParameter = New Telerik.Reporting.ReportParameter()
        ReportParameter6.Name = "AutomaticY"
        ReportParameter6.Type = Telerik.Reporting.ReportParameterType.[Boolean]
        ReportParameter6.Value = "False"
        Dim ReportParameter7 As Telerik.Reporting.ReportParameter = New Telerik.Reporting.ReportParameter()
        ReportParameter7.Name = "LegendPosition"
        ReportParameter7.Type = Telerik.Reporting.ReportParameterType.[Integer]
        ReportParameter7.Value = "1"
        Me.ReportParameters.Add(ReportParameter1)
        Me.ReportParameters.Add(ReportParameter2)
        Me.ReportParameters.Add(ReportParameter3)
        Me.ReportParameters.Add(ReportParameter4)
        Me.ReportParameters.Add(ReportParameter5)
        Me.ReportParameters.Add(ReportParameter6)
        Me.ReportParameters.Add(ReportParameter7)
        Me.Style.BackgroundColor = System.Drawing.Color.White
        Me.Width = New Telerik.Reporting.Drawing.Unit(15.173544883728027R, Telerik.Reporting.Drawing.UnitType.Cm)
        CType(Me, System.ComponentModel.ISupportInitialize).EndInit()

    End Sub
    Friend WithEvents DetailSection1 As Telerik.Reporting.DetailSection
    Friend WithEvents chtGraphic As Telerik.Reporting.Chart
End Class
