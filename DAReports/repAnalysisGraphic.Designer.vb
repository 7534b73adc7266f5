Option Strict Off
Option Explicit On

Partial Class repAnalysisGraphic
    Inherits Telerik.Reporting.Report
    Friend WithEvents DetailSection1 As Telerik.Reporting.DetailSection
    Friend WithEvents chtGraphic As Telerik.Reporting.Chart

    Private Sub InitializeComponent()
        Dim palette1 As Telerik.Reporting.Charting.Palette = New Telerik.Reporting.Charting.Palette()
        Dim paletteItem1 As Telerik.Reporting.Charting.PaletteItem = New Telerik.Reporting.Charting.PaletteItem()
        Dim paletteItem2 As Telerik.Reporting.Charting.PaletteItem = New Telerik.Reporting.Charting.PaletteItem()
        Dim paletteItem3 As Telerik.Reporting.Charting.PaletteItem = New Telerik.Reporting.Charting.PaletteItem()
        Dim paletteItem4 As Telerik.Reporting.Charting.PaletteItem = New Telerik.Reporting.Charting.PaletteItem()
        Dim paletteItem5 As Telerik.Reporting.Charting.PaletteItem = New Telerik.Reporting.Charting.PaletteItem()
        Dim paletteItem6 As Telerik.Reporting.Charting.PaletteItem = New Telerik.Reporting.Charting.PaletteItem()
        Dim paletteItem7 As Telerik.Reporting.Charting.PaletteItem = New Telerik.Reporting.Charting.PaletteItem()
        Dim paletteItem8 As Telerik.Reporting.Charting.PaletteItem = New Telerik.Reporting.Charting.PaletteItem()
        Dim paletteItem9 As Telerik.Reporting.Charting.PaletteItem = New Telerik.Reporting.Charting.PaletteItem()
        Dim paletteItem10 As Telerik.Reporting.Charting.PaletteItem = New Telerik.Reporting.Charting.PaletteItem()
        Dim paletteItem11 As Telerik.Reporting.Charting.PaletteItem = New Telerik.Reporting.Charting.PaletteItem()
        Dim paletteItem12 As Telerik.Reporting.Charting.PaletteItem = New Telerik.Reporting.Charting.PaletteItem()
        Dim paletteItem13 As Telerik.Reporting.Charting.PaletteItem = New Telerik.Reporting.Charting.PaletteItem()
        Dim paletteItem14 As Telerik.Reporting.Charting.PaletteItem = New Telerik.Reporting.Charting.PaletteItem()
        Dim paletteItem15 As Telerik.Reporting.Charting.PaletteItem = New Telerik.Reporting.Charting.PaletteItem()
        Dim paletteItem16 As Telerik.Reporting.Charting.PaletteItem = New Telerik.Reporting.Charting.PaletteItem()
        Dim paletteItem17 As Telerik.Reporting.Charting.PaletteItem = New Telerik.Reporting.Charting.PaletteItem()
        Dim paletteItem18 As Telerik.Reporting.Charting.PaletteItem = New Telerik.Reporting.Charting.PaletteItem()
        Dim paletteItem19 As Telerik.Reporting.Charting.PaletteItem = New Telerik.Reporting.Charting.PaletteItem()
        Dim paletteItem20 As Telerik.Reporting.Charting.PaletteItem = New Telerik.Reporting.Charting.PaletteItem()
        Dim paletteItem21 As Telerik.Reporting.Charting.PaletteItem = New Telerik.Reporting.Charting.PaletteItem()
        Dim paletteItem22 As Telerik.Reporting.Charting.PaletteItem = New Telerik.Reporting.Charting.PaletteItem()
        Dim paletteItem23 As Telerik.Reporting.Charting.PaletteItem = New Telerik.Reporting.Charting.PaletteItem()
        Dim reportParameter1 As Telerik.Reporting.ReportParameter = New Telerik.Reporting.ReportParameter()
        Dim reportParameter2 As Telerik.Reporting.ReportParameter = New Telerik.Reporting.ReportParameter()
        Dim reportParameter3 As Telerik.Reporting.ReportParameter = New Telerik.Reporting.ReportParameter()
        Dim reportParameter4 As Telerik.Reporting.ReportParameter = New Telerik.Reporting.ReportParameter()
        Dim reportParameter5 As Telerik.Reporting.ReportParameter = New Telerik.Reporting.ReportParameter()
        Dim reportParameter6 As Telerik.Reporting.ReportParameter = New Telerik.Reporting.ReportParameter()
        Dim reportParameter7 As Telerik.Reporting.ReportParameter = New Telerik.Reporting.ReportParameter()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(repAnalysisGraphic))
        Me.DetailSection1 = New Telerik.Reporting.DetailSection()
        Me.chtGraphic = New Telerik.Reporting.Chart()
        CType(Me, System.ComponentModel.ISupportInitialize).BeginInit()
        '
        'DetailSection1
        '
        Me.DetailSection1.Height = New Telerik.Reporting.Drawing.Unit(9.7469902038574219, Telerik.Reporting.Drawing.UnitType.Cm)
        Me.DetailSection1.Items.AddRange(New Telerik.Reporting.ReportItemBase() {Me.chtGraphic})
        Me.DetailSection1.Name = "DetailSection1"
        '
        'chtGraphic
        '
        Me.chtGraphic.BitmapResolution = 96.0!
        paletteItem1.MainColor = System.Drawing.Color.Purple
        paletteItem1.SecondColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(64, Byte), Integer))
        paletteItem2.MainColor = System.Drawing.Color.Teal
        paletteItem2.SecondColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        paletteItem3.MainColor = System.Drawing.Color.Navy
        paletteItem3.SecondColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(64, Byte), Integer))
        paletteItem4.MainColor = System.Drawing.Color.Green
        paletteItem4.SecondColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer))
        paletteItem5.MainColor = System.Drawing.Color.Olive
        paletteItem5.SecondColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer))
        paletteItem6.MainColor = System.Drawing.Color.Cyan
        paletteItem6.SecondColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer))
        paletteItem7.MainColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer))
        paletteItem7.SecondColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        paletteItem8.MainColor = System.Drawing.Color.Fuchsia
        paletteItem8.SecondColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        paletteItem9.MainColor = System.Drawing.Color.Maroon
        paletteItem9.SecondColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        paletteItem10.MainColor = System.Drawing.Color.Blue
        paletteItem10.SecondColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        paletteItem11.MainColor = System.Drawing.Color.Lime
        paletteItem11.SecondColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer))
        paletteItem12.MainColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        paletteItem12.SecondColor = System.Drawing.Color.Black
        paletteItem13.MainColor = System.Drawing.Color.Yellow
        paletteItem13.SecondColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer))
        paletteItem14.MainColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer))
        paletteItem14.SecondColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer))
        paletteItem15.MainColor = System.Drawing.Color.Red
        paletteItem15.SecondColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        paletteItem16.MainColor = System.Drawing.Color.Silver
        paletteItem16.SecondColor = System.Drawing.Color.Gray
        paletteItem17.MainColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        paletteItem17.SecondColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(255, Byte), Integer))
        paletteItem18.MainColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        paletteItem18.SecondColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(255, Byte), Integer))
        paletteItem19.MainColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        paletteItem19.SecondColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        paletteItem20.MainColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        paletteItem20.SecondColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer))
        paletteItem21.MainColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        paletteItem21.SecondColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer))
        paletteItem22.MainColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        paletteItem22.SecondColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(128, Byte), Integer))
        paletteItem23.MainColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer))
        paletteItem23.SecondColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer))
        palette1.Items.AddRange(New Telerik.Reporting.Charting.PaletteItem() {paletteItem1, paletteItem2, paletteItem3, paletteItem4, paletteItem5, paletteItem6, paletteItem7, paletteItem8, paletteItem9, paletteItem10, paletteItem11, paletteItem12, paletteItem13, paletteItem14, paletteItem15, paletteItem16, paletteItem17, paletteItem18, paletteItem19, paletteItem20, paletteItem21, paletteItem22, paletteItem23})
        palette1.Name = "analysis"
        Me.chtGraphic.CustomPalettes.AddRange(New Telerik.Reporting.Charting.Palette() {palette1})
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
        Me.chtGraphic.Size = New Telerik.Reporting.Drawing.SizeU(New Telerik.Reporting.Drawing.Unit(15.173544883728027, Telerik.Reporting.Drawing.UnitType.Cm), New Telerik.Reporting.Drawing.Unit(9.6469898223876953, Telerik.Reporting.Drawing.UnitType.Cm))
        '
        'repAnalysisGraphic
        '
        Me.Items.AddRange(New Telerik.Reporting.ReportItemBase() {Me.DetailSection1})
        Me.PageSettings.Landscape = False
        Me.PageSettings.Margins.Bottom = New Telerik.Reporting.Drawing.Unit(2.5396826267242432, Telerik.Reporting.Drawing.UnitType.Cm)
        Me.PageSettings.Margins.Left = New Telerik.Reporting.Drawing.Unit(2.5396826267242432, Telerik.Reporting.Drawing.UnitType.Cm)
        Me.PageSettings.Margins.Right = New Telerik.Reporting.Drawing.Unit(2.5396826267242432, Telerik.Reporting.Drawing.UnitType.Cm)
        Me.PageSettings.Margins.Top = New Telerik.Reporting.Drawing.Unit(2.5396826267242432, Telerik.Reporting.Drawing.UnitType.Cm)
        Me.PageSettings.PaperKind = System.Drawing.Printing.PaperKind.A4
        reportParameter1.MultiValue = True
        reportParameter1.Name = "Ids"
        resources.ApplyResources(reportParameter1, "ReportParameter1")
        reportParameter1.Type = Telerik.Reporting.ReportParameterType.[Integer]
        reportParameter1.Value = "-1"
        reportParameter1.Visible = True
        reportParameter2.Name = "DisplayType"
        resources.ApplyResources(reportParameter2, "ReportParameter2")
        reportParameter3.Name = "typId"
        reportParameter3.Type = Telerik.Reporting.ReportParameterType.[Integer]
        reportParameter3.Value = "0"
        reportParameter4.Name = "DisplayForecast"
        reportParameter4.Type = Telerik.Reporting.ReportParameterType.[String]
        reportParameter4.Value = "true"
        reportParameter5.Name = "AutomaticX"
        reportParameter5.Type = Telerik.Reporting.ReportParameterType.[String]
        reportParameter5.Value = "False"
        reportParameter6.Name = "AutomaticY"
        reportParameter6.Type = Telerik.Reporting.ReportParameterType.[String]
        reportParameter6.Value = "False"
        reportParameter7.Name = "LegendPosition"
        reportParameter7.Type = Telerik.Reporting.ReportParameterType.[Integer]
        reportParameter7.Value = "1"
        Me.ReportParameters.Add(reportParameter1)
        Me.ReportParameters.Add(reportParameter2)
        Me.ReportParameters.Add(reportParameter3)
        Me.ReportParameters.Add(reportParameter4)
        Me.ReportParameters.Add(reportParameter5)
        Me.ReportParameters.Add(reportParameter6)
        Me.ReportParameters.Add(reportParameter7)
        Me.Style.BackgroundColor = System.Drawing.Color.White
        Me.Width = New Telerik.Reporting.Drawing.Unit(15.173544883728027, Telerik.Reporting.Drawing.UnitType.Cm)
        CType(Me, System.ComponentModel.ISupportInitialize).EndInit()
    End Sub
End Class
