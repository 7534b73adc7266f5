Partial Class repAnalysis2
    Inherits Telerik.Reporting.Report
    ''' <summary>
    ''' Required method for Telerik Reporting designer support - do not modify
    ''' the contents of this method with the code editor.
    ''' </summary>
    Private Sub InitializeComponent()
        Dim ReportParameter1 As Telerik.Reporting.ReportParameter = New Telerik.Reporting.ReportParameter()
        Dim ReportParameter2 As Telerik.Reporting.ReportParameter = New Telerik.Reporting.ReportParameter()
        Dim ReportParameter3 As Telerik.Reporting.ReportParameter = New Telerik.Reporting.ReportParameter()
        Dim ReportParameter4 As Telerik.Reporting.ReportParameter = New Telerik.Reporting.ReportParameter()
        Dim ReportParameter5 As Telerik.Reporting.ReportParameter = New Telerik.Reporting.ReportParameter()
        Dim ReportParameter6 As Telerik.Reporting.ReportParameter = New Telerik.Reporting.ReportParameter()
        Dim ReportParameter7 As Telerik.Reporting.ReportParameter = New Telerik.Reporting.ReportParameter()
        Dim ReportParameter8 As Telerik.Reporting.ReportParameter = New Telerik.Reporting.ReportParameter()
        Dim ReportParameter9 As Telerik.Reporting.ReportParameter = New Telerik.Reporting.ReportParameter()
        Dim ReportParameter10 As Telerik.Reporting.ReportParameter = New Telerik.Reporting.ReportParameter()
        Dim ReportParameter11 As Telerik.Reporting.ReportParameter = New Telerik.Reporting.ReportParameter()
        Dim InstanceReportSource1 As Telerik.Reporting.InstanceReportSource = New Telerik.Reporting.InstanceReportSource()
        Dim InstanceReportSource2 As Telerik.Reporting.InstanceReportSource = New Telerik.Reporting.InstanceReportSource()
        Me.PageHeaderSection1 = New Telerik.Reporting.PageHeaderSection()
        Me.DetailSection1 = New Telerik.Reporting.DetailSection()
        Me.PageFooterSection1 = New Telerik.Reporting.PageFooterSection()
        Me.ReportHeaderSection1 = New Telerik.Reporting.ReportHeaderSection()
        Me.GroupHeaderSection1 = New Telerik.Reporting.GroupHeaderSection()
        Me.GroupFooterSection1 = New Telerik.Reporting.GroupFooterSection()
        Me.Group1 = New Telerik.Reporting.Group()
        Me.pbLogo = New Telerik.Reporting.PictureBox()
        Me.Panel1 = New Telerik.Reporting.Panel()
        Me.Shape2 = New Telerik.Reporting.Shape()
        Me.srSamples = New Telerik.Reporting.SubReport()
        Me.srGraphic = New Telerik.Reporting.SubReport()
        Me.TextBox1 = New Telerik.Reporting.TextBox()
        Me.currentTimeTextBox = New Telerik.Reporting.TextBox()
        Me.txtSW = New Telerik.Reporting.TextBox()
        Me.pageInfoTextBox = New Telerik.Reporting.TextBox()
        Me.pro_descrizioneCaptionTextBox = New Telerik.Reporting.TextBox()
        Me.TextBox7 = New Telerik.Reporting.TextBox()
        Me.analisiCaptionTextBox = New Telerik.Reporting.TextBox()
        Me.ana_codiceCampioneDataTextBox = New Telerik.Reporting.TextBox()
        Me.TextBox2 = New Telerik.Reporting.TextBox()
        Me.TextBox3 = New Telerik.Reporting.TextBox()
        Me.TextBox4 = New Telerik.Reporting.TextBox()
        Me.TextBox5 = New Telerik.Reporting.TextBox()
        Me.TextBox6 = New Telerik.Reporting.TextBox()
        Me.AnalysisTypeDataTextBox = New Telerik.Reporting.TextBox()
        Me.TextBox8 = New Telerik.Reporting.TextBox()
        Me.SaveTimeDataTextBox = New Telerik.Reporting.TextBox()
        Me.StartMeasureCaptionTextBox = New Telerik.Reporting.TextBox()
        Me.StartMeasureDataTextBox = New Telerik.Reporting.TextBox()
        Me.EndMeasureCaptionTextBox = New Telerik.Reporting.TextBox()
        Me.EndMeasureDataTextBox = New Telerik.Reporting.TextBox()
        Me.NoteCaptionTextBox = New Telerik.Reporting.TextBox()
        Me.TextBox9 = New Telerik.Reporting.TextBox()
        Me.TextBox10 = New Telerik.Reporting.TextBox()
        Me.txtDevice = New Telerik.Reporting.TextBox()
        Me.MCOTempCaption = New Telerik.Reporting.TextBox()
        Me.txtMCOTemp = New Telerik.Reporting.TextBox()
        Me.txtTotalTimeCaption = New Telerik.Reporting.TextBox()
        Me.txtTotalTime = New Telerik.Reporting.TextBox()
        Me.txtAnalysisTimeCaption = New Telerik.Reporting.TextBox()
        Me.txtAnalysisTime = New Telerik.Reporting.TextBox()
        Me.txtStartBatteryCaption = New Telerik.Reporting.TextBox()
        Me.txtStartBattery = New Telerik.Reporting.TextBox()
        Me.txtEndBatteryCaption = New Telerik.Reporting.TextBox()
        Me.txtEndBattery = New Telerik.Reporting.TextBox()
        Me.txtASTCaption = New Telerik.Reporting.TextBox()
        Me.txtAST = New Telerik.Reporting.TextBox()
        Me.txtMaxTime = New Telerik.Reporting.TextBox()
        Me.txtSampleTime = New Telerik.Reporting.TextBox()
        Me.PrecipitationCaptionTextBox = New Telerik.Reporting.TextBox()
        Me.PrecipitationDataTextBox = New Telerik.Reporting.TextBox()
        Me.SaturationTemperatureCaptionTextBox = New Telerik.Reporting.TextBox()
        Me.SaturationTemperatureDataTextBox = New Telerik.Reporting.TextBox()
        Me.udmMCL = New Telerik.Reporting.TextBox()
        Me.udmPMCL = New Telerik.Reporting.TextBox()
        Me.Precipitation4CaptionTextBox = New Telerik.Reporting.TextBox()
        Me.Precipitation4DataTextBox = New Telerik.Reporting.TextBox()
        Me.Precipitation4PDataTextBox = New Telerik.Reporting.TextBox()
        Me.Precipitation24CaptionTextBox = New Telerik.Reporting.TextBox()
        Me.Precipitation24DataTextBox = New Telerik.Reporting.TextBox()
        Me.Precipitation24PDataTextBox = New Telerik.Reporting.TextBox()
        Me.PrecipitationINFCaptionTextBox = New Telerik.Reporting.TextBox()
        Me.PrecipitationINFDataTextBox = New Telerik.Reporting.TextBox()
        Me.PrecipitationINFPDataTextBox = New Telerik.Reporting.TextBox()
        Me.txtIPTResult = New Telerik.Reporting.TextBox()
        Me.txtResult = New Telerik.Reporting.TextBox()
        Me.txtCoefficienti = New Telerik.Reporting.TextBox()
        Me.RepAnalysisSamples1 = New DA.Reports.repAnalysisSamples2()
        Me.RepAnalysisGraphic1 = New DA.Reports.repAnalysisGraphic2()
        CType(Me.RepAnalysisSamples1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RepAnalysisGraphic1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me, System.ComponentModel.ISupportInitialize).BeginInit()
        '
        'TextBox1
        '
        Me.TextBox1.Location = New Telerik.Reporting.Drawing.PointU(New Telerik.Reporting.Drawing.Unit(3.5R, Telerik.Reporting.Drawing.UnitType.Cm), New Telerik.Reporting.Drawing.Unit(0.2R, Telerik.Reporting.Drawing.UnitType.Cm))
        Me.TextBox1.Name = "TextBox1"
        Me.TextBox1.Size = New Telerik.Reporting.Drawing.SizeU(New Telerik.Reporting.Drawing.Unit(9.0R, Telerik.Reporting.Drawing.UnitType.Cm), New Telerik.Reporting.Drawing.Unit(0.8R, Telerik.Reporting.Drawing.UnitType.Cm))
        Me.TextBox1.Style.Font.Name = "Verdana"
        Me.TextBox1.Value = "Analysis report"
        '
        'currentTimeTextBox
        '
        Me.currentTimeTextBox.Format = "{0:g}"
        Me.currentTimeTextBox.Location = New Telerik.Reporting.Drawing.PointU(New Telerik.Reporting.Drawing.Unit(12.6R, Telerik.Reporting.Drawing.UnitType.Cm), New Telerik.Reporting.Drawing.Unit(0.2R, Telerik.Reporting.Drawing.UnitType.Cm))
        Me.currentTimeTextBox.Name = "currentTimeTextBox"
        Me.currentTimeTextBox.Size = New Telerik.Reporting.Drawing.SizeU(New Telerik.Reporting.Drawing.Unit(4.4R, Telerik.Reporting.Drawing.UnitType.Cm), New Telerik.Reporting.Drawing.Unit(0.5R, Telerik.Reporting.Drawing.UnitType.Cm))
        Me.currentTimeTextBox.Style.Font.Name = "Verdana"
        Me.currentTimeTextBox.Value = "=Now()"
        '
        'txtSW
        '
        Me.txtSW.Location = New Telerik.Reporting.Drawing.PointU(New Telerik.Reporting.Drawing.Unit(0.0R, Telerik.Reporting.Drawing.UnitType.Cm), New Telerik.Reporting.Drawing.Unit(0.2R, Telerik.Reporting.Drawing.UnitType.Cm))
        Me.txtSW.Name = "txtSW"
        Me.txtSW.Size = New Telerik.Reporting.Drawing.SizeU(New Telerik.Reporting.Drawing.Unit(8.0R, Telerik.Reporting.Drawing.UnitType.Cm), New Telerik.Reporting.Drawing.Unit(0.5R, Telerik.Reporting.Drawing.UnitType.Cm))
        Me.txtSW.Style.Font.Name = "Verdana"
        Me.txtSW.Value = ""
        '
        'pageInfoTextBox
        '
        Me.pageInfoTextBox.Location = New Telerik.Reporting.Drawing.PointU(New Telerik.Reporting.Drawing.Unit(12.6R, Telerik.Reporting.Drawing.UnitType.Cm), New Telerik.Reporting.Drawing.Unit(0.2R, Telerik.Reporting.Drawing.UnitType.Cm))
        Me.pageInfoTextBox.Name = "pageInfoTextBox"
        Me.pageInfoTextBox.Size = New Telerik.Reporting.Drawing.SizeU(New Telerik.Reporting.Drawing.Unit(4.4R, Telerik.Reporting.Drawing.UnitType.Cm), New Telerik.Reporting.Drawing.Unit(0.5R, Telerik.Reporting.Drawing.UnitType.Cm))
        Me.pageInfoTextBox.Style.Font.Name = "Verdana"
        Me.pageInfoTextBox.Value = "=PageNumber"
        '
        'pro_descrizioneCaptionTextBox
        '
        Me.pro_descrizioneCaptionTextBox.Location = New Telerik.Reporting.Drawing.PointU(New Telerik.Reporting.Drawing.Unit(0.0R, Telerik.Reporting.Drawing.UnitType.Cm), New Telerik.Reporting.Drawing.Unit(0.1R, Telerik.Reporting.Drawing.UnitType.Cm))
        Me.pro_descrizioneCaptionTextBox.Name = "pro_descrizioneCaptionTextBox"
        Me.pro_descrizioneCaptionTextBox.Size = New Telerik.Reporting.Drawing.SizeU(New Telerik.Reporting.Drawing.Unit(3.0R, Telerik.Reporting.Drawing.UnitType.Cm), New Telerik.Reporting.Drawing.Unit(0.5R, Telerik.Reporting.Drawing.UnitType.Cm))
        Me.pro_descrizioneCaptionTextBox.Style.Font.Name = "Verdana"
        Me.pro_descrizioneCaptionTextBox.Style.BackgroundColor = System.Drawing.Color.Silver
        Me.pro_descrizioneCaptionTextBox.StyleName = "Caption"
        Me.pro_descrizioneCaptionTextBox.Value = "Project"
        '
        'TextBox7
        '
        Me.TextBox7.Location = New Telerik.Reporting.Drawing.PointU(New Telerik.Reporting.Drawing.Unit(3.1R, Telerik.Reporting.Drawing.UnitType.Cm), New Telerik.Reporting.Drawing.Unit(0.1R, Telerik.Reporting.Drawing.UnitType.Cm))
        Me.TextBox7.Name = "TextBox7"
        Me.TextBox7.Size = New Telerik.Reporting.Drawing.SizeU(New Telerik.Reporting.Drawing.Unit(13.9R, Telerik.Reporting.Drawing.UnitType.Cm), New Telerik.Reporting.Drawing.Unit(0.5R, Telerik.Reporting.Drawing.UnitType.Cm))
        Me.TextBox7.Style.Font.Name = "Verdana"
        Me.TextBox7.Value = "=Fields.ProjectDescription"
        '
        'analisiCaptionTextBox
        '
        Me.analisiCaptionTextBox.Location = New Telerik.Reporting.Drawing.PointU(New Telerik.Reporting.Drawing.Unit(0.0R, Telerik.Reporting.Drawing.UnitType.Cm), New Telerik.Reporting.Drawing.Unit(0.7R, Telerik.Reporting.Drawing.UnitType.Cm))
        Me.analisiCaptionTextBox.Name = "analisiCaptionTextBox"
        Me.analisiCaptionTextBox.Size = New Telerik.Reporting.Drawing.SizeU(New Telerik.Reporting.Drawing.Unit(3.0R, Telerik.Reporting.Drawing.UnitType.Cm), New Telerik.Reporting.Drawing.Unit(0.5R, Telerik.Reporting.Drawing.UnitType.Cm))
        Me.analisiCaptionTextBox.Style.Font.Name = "Verdana"
        Me.analisiCaptionTextBox.Style.BackgroundColor = System.Drawing.Color.Silver
        Me.analisiCaptionTextBox.StyleName = "Caption"
        Me.analisiCaptionTextBox.Value = "Analysis"
        '
        'ana_codiceCampioneDataTextBox
        '
        Me.ana_codiceCampioneDataTextBox.Location = New Telerik.Reporting.Drawing.PointU(New Telerik.Reporting.Drawing.Unit(3.1R, Telerik.Reporting.Drawing.UnitType.Cm), New Telerik.Reporting.Drawing.Unit(0.7R, Telerik.Reporting.Drawing.UnitType.Cm))
        Me.ana_codiceCampioneDataTextBox.Name = "ana_codiceCampioneDataTextBox"
        Me.ana_codiceCampioneDataTextBox.Size = New Telerik.Reporting.Drawing.SizeU(New Telerik.Reporting.Drawing.Unit(13.9R, Telerik.Reporting.Drawing.UnitType.Cm), New Telerik.Reporting.Drawing.Unit(0.5R, Telerik.Reporting.Drawing.UnitType.Cm))
        Me.ana_codiceCampioneDataTextBox.Style.Font.Name = "Verdana"
        Me.ana_codiceCampioneDataTextBox.Value = "=Fields.Description"
        '
        'TextBox2
        '
        Me.TextBox2.Location = New Telerik.Reporting.Drawing.PointU(New Telerik.Reporting.Drawing.Unit(0.0R, Telerik.Reporting.Drawing.UnitType.Cm), New Telerik.Reporting.Drawing.Unit(0.0R, Telerik.Reporting.Drawing.UnitType.Cm))
        Me.TextBox2.Name = "TextBox2"
        Me.TextBox2.Size = New Telerik.Reporting.Drawing.SizeU(New Telerik.Reporting.Drawing.Unit(3.0R, Telerik.Reporting.Drawing.UnitType.Cm), New Telerik.Reporting.Drawing.Unit(0.5R, Telerik.Reporting.Drawing.UnitType.Cm))
        Me.TextBox2.Style.Font.Name = "Verdana"
        Me.TextBox2.Style.BackgroundColor = System.Drawing.Color.Silver
        Me.TextBox2.StyleName = "Caption"
        Me.TextBox2.Value = "Sample"
        '
        'TextBox3
        '
        Me.TextBox3.Location = New Telerik.Reporting.Drawing.PointU(New Telerik.Reporting.Drawing.Unit(3.1R, Telerik.Reporting.Drawing.UnitType.Cm), New Telerik.Reporting.Drawing.Unit(0.0R, Telerik.Reporting.Drawing.UnitType.Cm))
        Me.TextBox3.Name = "TextBox3"
        Me.TextBox3.Size = New Telerik.Reporting.Drawing.SizeU(New Telerik.Reporting.Drawing.Unit(7.0R, Telerik.Reporting.Drawing.UnitType.Cm), New Telerik.Reporting.Drawing.Unit(0.5R, Telerik.Reporting.Drawing.UnitType.Cm))
        Me.TextBox3.Style.Font.Name = "Verdana"
        Me.TextBox3.Value = "=Fields.Code"
        '
        'TextBox4
        '
        Me.TextBox4.Location = New Telerik.Reporting.Drawing.PointU(New Telerik.Reporting.Drawing.Unit(0.0R, Telerik.Reporting.Drawing.UnitType.Cm), New Telerik.Reporting.Drawing.Unit(0.6R, Telerik.Reporting.Drawing.UnitType.Cm))
        Me.TextBox4.Name = "TextBox4"
        Me.TextBox4.Size = New Telerik.Reporting.Drawing.SizeU(New Telerik.Reporting.Drawing.Unit(3.0R, Telerik.Reporting.Drawing.UnitType.Cm), New Telerik.Reporting.Drawing.Unit(0.5R, Telerik.Reporting.Drawing.UnitType.Cm))
        Me.TextBox4.Style.Font.Name = "Verdana"
        Me.TextBox4.Style.BackgroundColor = System.Drawing.Color.Silver
        Me.TextBox4.StyleName = "Caption"
        Me.TextBox4.Value = "Sample type"
        '
        'TextBox5
        '
        Me.TextBox5.Location = New Telerik.Reporting.Drawing.PointU(New Telerik.Reporting.Drawing.Unit(3.1R, Telerik.Reporting.Drawing.UnitType.Cm), New Telerik.Reporting.Drawing.Unit(0.6R, Telerik.Reporting.Drawing.UnitType.Cm))
        Me.TextBox5.Name = "TextBox5"
        Me.TextBox5.Size = New Telerik.Reporting.Drawing.SizeU(New Telerik.Reporting.Drawing.Unit(7.0R, Telerik.Reporting.Drawing.UnitType.Cm), New Telerik.Reporting.Drawing.Unit(0.5R, Telerik.Reporting.Drawing.UnitType.Cm))
        Me.TextBox5.Style.Font.Name = "Verdana"
        Me.TextBox5.Value = "=Fields.SampleTypeDescription"
        '
        'TextBox6
        '
        Me.TextBox6.Location = New Telerik.Reporting.Drawing.PointU(New Telerik.Reporting.Drawing.Unit(0.0R, Telerik.Reporting.Drawing.UnitType.Cm), New Telerik.Reporting.Drawing.Unit(1.2R, Telerik.Reporting.Drawing.UnitType.Cm))
        Me.TextBox6.Name = "TextBox6"
        Me.TextBox6.Size = New Telerik.Reporting.Drawing.SizeU(New Telerik.Reporting.Drawing.Unit(3.0R, Telerik.Reporting.Drawing.UnitType.Cm), New Telerik.Reporting.Drawing.Unit(0.5R, Telerik.Reporting.Drawing.UnitType.Cm))
        Me.TextBox6.Style.Font.Name = "Verdana"
        Me.TextBox6.Style.BackgroundColor = System.Drawing.Color.Silver
        Me.TextBox6.StyleName = "Caption"
        Me.TextBox6.Value = "Test"
        '
        'AnalysisTypeDataTextBox
        '
        Me.AnalysisTypeDataTextBox.Location = New Telerik.Reporting.Drawing.PointU(New Telerik.Reporting.Drawing.Unit(3.1R, Telerik.Reporting.Drawing.UnitType.Cm), New Telerik.Reporting.Drawing.Unit(1.2R, Telerik.Reporting.Drawing.UnitType.Cm))
        Me.AnalysisTypeDataTextBox.Name = "AnalysisTypeDataTextBox"
        Me.AnalysisTypeDataTextBox.Size = New Telerik.Reporting.Drawing.SizeU(New Telerik.Reporting.Drawing.Unit(7.0R, Telerik.Reporting.Drawing.UnitType.Cm), New Telerik.Reporting.Drawing.Unit(0.5R, Telerik.Reporting.Drawing.UnitType.Cm))
        Me.AnalysisTypeDataTextBox.Style.Font.Name = "Verdana"
        Me.AnalysisTypeDataTextBox.Value = "=Fields.Type"
        '
        'TextBox8
        '
        Me.TextBox8.Location = New Telerik.Reporting.Drawing.PointU(New Telerik.Reporting.Drawing.Unit(0.0R, Telerik.Reporting.Drawing.UnitType.Cm), New Telerik.Reporting.Drawing.Unit(1.7999999999999998R, Telerik.Reporting.Drawing.UnitType.Cm))
        Me.TextBox8.Name = "TextBox8"
        Me.TextBox8.Size = New Telerik.Reporting.Drawing.SizeU(New Telerik.Reporting.Drawing.Unit(3.0R, Telerik.Reporting.Drawing.UnitType.Cm), New Telerik.Reporting.Drawing.Unit(0.5R, Telerik.Reporting.Drawing.UnitType.Cm))
        Me.TextBox8.Style.Font.Name = "Verdana"
        Me.TextBox8.Style.BackgroundColor = System.Drawing.Color.Silver
        Me.TextBox8.StyleName = "Caption"
        Me.TextBox8.Value = "Saved"
        '
        'SaveTimeDataTextBox
        '
        Me.SaveTimeDataTextBox.Location = New Telerik.Reporting.Drawing.PointU(New Telerik.Reporting.Drawing.Unit(3.1R, Telerik.Reporting.Drawing.UnitType.Cm), New Telerik.Reporting.Drawing.Unit(1.7999999999999998R, Telerik.Reporting.Drawing.UnitType.Cm))
        Me.SaveTimeDataTextBox.Name = "SaveTimeDataTextBox"
        Me.SaveTimeDataTextBox.Size = New Telerik.Reporting.Drawing.SizeU(New Telerik.Reporting.Drawing.Unit(7.0R, Telerik.Reporting.Drawing.UnitType.Cm), New Telerik.Reporting.Drawing.Unit(0.5R, Telerik.Reporting.Drawing.UnitType.Cm))
        Me.SaveTimeDataTextBox.Style.Font.Name = "Verdana"
        Me.SaveTimeDataTextBox.Value = "=Fields.SaveTime"
        '
        'StartMeasureCaptionTextBox
        '
        Me.StartMeasureCaptionTextBox.Location = New Telerik.Reporting.Drawing.PointU(New Telerik.Reporting.Drawing.Unit(0.0R, Telerik.Reporting.Drawing.UnitType.Cm), New Telerik.Reporting.Drawing.Unit(2.4R, Telerik.Reporting.Drawing.UnitType.Cm))
        Me.StartMeasureCaptionTextBox.Name = "StartMeasureCaptionTextBox"
        Me.StartMeasureCaptionTextBox.Size = New Telerik.Reporting.Drawing.SizeU(New Telerik.Reporting.Drawing.Unit(3.0R, Telerik.Reporting.Drawing.UnitType.Cm), New Telerik.Reporting.Drawing.Unit(0.5R, Telerik.Reporting.Drawing.UnitType.Cm))
        Me.StartMeasureCaptionTextBox.Style.Font.Name = "Verdana"
        Me.StartMeasureCaptionTextBox.Style.BackgroundColor = System.Drawing.Color.Silver
        Me.StartMeasureCaptionTextBox.StyleName = "Caption"
        Me.StartMeasureCaptionTextBox.Value = "Start measure"
        '
        'StartMeasureDataTextBox
        '
        Me.StartMeasureDataTextBox.Format = "{0:N1}"
        Me.StartMeasureDataTextBox.Location = New Telerik.Reporting.Drawing.PointU(New Telerik.Reporting.Drawing.Unit(3.1R, Telerik.Reporting.Drawing.UnitType.Cm), New Telerik.Reporting.Drawing.Unit(2.4R, Telerik.Reporting.Drawing.UnitType.Cm))
        Me.StartMeasureDataTextBox.Name = "StartMeasureDataTextBox"
        Me.StartMeasureDataTextBox.Size = New Telerik.Reporting.Drawing.SizeU(New Telerik.Reporting.Drawing.Unit(7.0R, Telerik.Reporting.Drawing.UnitType.Cm), New Telerik.Reporting.Drawing.Unit(0.5R, Telerik.Reporting.Drawing.UnitType.Cm))
        Me.StartMeasureDataTextBox.Style.Font.Name = "Verdana"
        Me.StartMeasureDataTextBox.Value = "=Fields.StartMeasure"
        '
        'EndMeasureCaptionTextBox
        '
        Me.EndMeasureCaptionTextBox.Location = New Telerik.Reporting.Drawing.PointU(New Telerik.Reporting.Drawing.Unit(0.0R, Telerik.Reporting.Drawing.UnitType.Cm), New Telerik.Reporting.Drawing.Unit(3.0R, Telerik.Reporting.Drawing.UnitType.Cm))
        Me.EndMeasureCaptionTextBox.Name = "EndMeasureCaptionTextBox"
        Me.EndMeasureCaptionTextBox.Size = New Telerik.Reporting.Drawing.SizeU(New Telerik.Reporting.Drawing.Unit(3.0R, Telerik.Reporting.Drawing.UnitType.Cm), New Telerik.Reporting.Drawing.Unit(0.5R, Telerik.Reporting.Drawing.UnitType.Cm))
        Me.EndMeasureCaptionTextBox.Style.Font.Name = "Verdana"
        Me.EndMeasureCaptionTextBox.Style.BackgroundColor = System.Drawing.Color.Silver
        Me.EndMeasureCaptionTextBox.StyleName = "Caption"
        Me.EndMeasureCaptionTextBox.Value = "End measure"
        '
        'EndMeasureDataTextBox
        '
        Me.EndMeasureDataTextBox.Format = "{0:N1}"
        Me.EndMeasureDataTextBox.Location = New Telerik.Reporting.Drawing.PointU(New Telerik.Reporting.Drawing.Unit(3.1R, Telerik.Reporting.Drawing.UnitType.Cm), New Telerik.Reporting.Drawing.Unit(3.0R, Telerik.Reporting.Drawing.UnitType.Cm))
        Me.EndMeasureDataTextBox.Name = "EndMeasureDataTextBox"
        Me.EndMeasureDataTextBox.Size = New Telerik.Reporting.Drawing.SizeU(New Telerik.Reporting.Drawing.Unit(7.0R, Telerik.Reporting.Drawing.UnitType.Cm), New Telerik.Reporting.Drawing.Unit(0.5R, Telerik.Reporting.Drawing.UnitType.Cm))
        Me.EndMeasureDataTextBox.Style.Font.Name = "Verdana"
        Me.EndMeasureDataTextBox.Value = "=Fields.EndMeasure"
        '
        'NoteCaptionTextBox
        '
        Me.NoteCaptionTextBox.Location = New Telerik.Reporting.Drawing.PointU(New Telerik.Reporting.Drawing.Unit(0.0R, Telerik.Reporting.Drawing.UnitType.Cm), New Telerik.Reporting.Drawing.Unit(3.6R, Telerik.Reporting.Drawing.UnitType.Cm))
        Me.NoteCaptionTextBox.Name = "NoteCaptionTextBox"
        Me.NoteCaptionTextBox.Size = New Telerik.Reporting.Drawing.SizeU(New Telerik.Reporting.Drawing.Unit(3.0R, Telerik.Reporting.Drawing.UnitType.Cm), New Telerik.Reporting.Drawing.Unit(0.5R, Telerik.Reporting.Drawing.UnitType.Cm))
        Me.NoteCaptionTextBox.Style.Font.Name = "Verdana"
        Me.NoteCaptionTextBox.Style.BackgroundColor = System.Drawing.Color.Silver
        Me.NoteCaptionTextBox.StyleName = "Caption"
        Me.NoteCaptionTextBox.Value = "Note"
        '
        'TextBox9
        '
        Me.TextBox9.Location = New Telerik.Reporting.Drawing.PointU(New Telerik.Reporting.Drawing.Unit(3.1R, Telerik.Reporting.Drawing.UnitType.Cm), New Telerik.Reporting.Drawing.Unit(3.6R, Telerik.Reporting.Drawing.UnitType.Cm))
        Me.TextBox9.Name = "TextBox9"
        Me.TextBox9.Size = New Telerik.Reporting.Drawing.SizeU(New Telerik.Reporting.Drawing.Unit(7.0R, Telerik.Reporting.Drawing.UnitType.Cm), New Telerik.Reporting.Drawing.Unit(0.5R, Telerik.Reporting.Drawing.UnitType.Cm))
        Me.TextBox9.Style.Font.Name = "Verdana"
        Me.TextBox9.Value = "=Fields.Note"
        '
        'TextBox10
        '
        Me.TextBox10.Location = New Telerik.Reporting.Drawing.PointU(New Telerik.Reporting.Drawing.Unit(0.0R, Telerik.Reporting.Drawing.UnitType.Cm), New Telerik.Reporting.Drawing.Unit(4.2R, Telerik.Reporting.Drawing.UnitType.Cm))
        Me.TextBox10.Name = "TextBox10"
        Me.TextBox10.Size = New Telerik.Reporting.Drawing.SizeU(New Telerik.Reporting.Drawing.Unit(3.0R, Telerik.Reporting.Drawing.UnitType.Cm), New Telerik.Reporting.Drawing.Unit(0.5R, Telerik.Reporting.Drawing.UnitType.Cm))
        Me.TextBox10.Style.Font.Name = "Verdana"
        Me.TextBox10.Style.BackgroundColor = System.Drawing.Color.Silver
        Me.TextBox10.StyleName = "Caption"
        Me.TextBox10.Value = "Device"
        '
        'txtDevice
        '
        Me.txtDevice.Location = New Telerik.Reporting.Drawing.PointU(New Telerik.Reporting.Drawing.Unit(3.1R, Telerik.Reporting.Drawing.UnitType.Cm), New Telerik.Reporting.Drawing.Unit(4.2R, Telerik.Reporting.Drawing.UnitType.Cm))
        Me.txtDevice.Name = "txtDevice"
        Me.txtDevice.Size = New Telerik.Reporting.Drawing.SizeU(New Telerik.Reporting.Drawing.Unit(7.0R, Telerik.Reporting.Drawing.UnitType.Cm), New Telerik.Reporting.Drawing.Unit(0.5R, Telerik.Reporting.Drawing.UnitType.Cm))
        Me.txtDevice.Style.Font.Name = "Verdana"
        Me.txtDevice.Value = ""
        '
        'MCOTempCaption
        '
        Me.MCOTempCaption.Location = New Telerik.Reporting.Drawing.PointU(New Telerik.Reporting.Drawing.Unit(10.3R, Telerik.Reporting.Drawing.UnitType.Cm), New Telerik.Reporting.Drawing.Unit(0.0R, Telerik.Reporting.Drawing.UnitType.Cm))
        Me.MCOTempCaption.Name = "MCOTempCaption"
        Me.MCOTempCaption.Size = New Telerik.Reporting.Drawing.SizeU(New Telerik.Reporting.Drawing.Unit(3.6R, Telerik.Reporting.Drawing.UnitType.Cm), New Telerik.Reporting.Drawing.Unit(0.5R, Telerik.Reporting.Drawing.UnitType.Cm))
        Me.MCOTempCaption.Style.Font.Name = "Verdana"
        Me.MCOTempCaption.Style.BackgroundColor = System.Drawing.Color.Silver
        Me.MCOTempCaption.StyleName = "Caption"
        Me.MCOTempCaption.Value = "Temperature error"
        '
        'txtMCOTemp
        '
        Me.txtMCOTemp.Location = New Telerik.Reporting.Drawing.PointU(New Telerik.Reporting.Drawing.Unit(14.0R, Telerik.Reporting.Drawing.UnitType.Cm), New Telerik.Reporting.Drawing.Unit(0.0R, Telerik.Reporting.Drawing.UnitType.Cm))
        Me.txtMCOTemp.Name = "txtMCOTemp"
        Me.txtMCOTemp.Size = New Telerik.Reporting.Drawing.SizeU(New Telerik.Reporting.Drawing.Unit(3.0R, Telerik.Reporting.Drawing.UnitType.Cm), New Telerik.Reporting.Drawing.Unit(0.5R, Telerik.Reporting.Drawing.UnitType.Cm))
        Me.txtMCOTemp.Style.Font.Name = "Verdana"
        Me.txtMCOTemp.Value = ""
        '
        'txtTotalTimeCaption
        '
        Me.txtTotalTimeCaption.Location = New Telerik.Reporting.Drawing.PointU(New Telerik.Reporting.Drawing.Unit(10.3R, Telerik.Reporting.Drawing.UnitType.Cm), New Telerik.Reporting.Drawing.Unit(0.6R, Telerik.Reporting.Drawing.UnitType.Cm))
        Me.txtTotalTimeCaption.Name = "txtTotalTimeCaption"
        Me.txtTotalTimeCaption.Size = New Telerik.Reporting.Drawing.SizeU(New Telerik.Reporting.Drawing.Unit(3.6R, Telerik.Reporting.Drawing.UnitType.Cm), New Telerik.Reporting.Drawing.Unit(0.5R, Telerik.Reporting.Drawing.UnitType.Cm))
        Me.txtTotalTimeCaption.Style.Font.Name = "Verdana"
        Me.txtTotalTimeCaption.Style.BackgroundColor = System.Drawing.Color.Silver
        Me.txtTotalTimeCaption.StyleName = "Caption"
        Me.txtTotalTimeCaption.Value = "Total time"
        '
        'txtTotalTime
        '
        Me.txtTotalTime.Location = New Telerik.Reporting.Drawing.PointU(New Telerik.Reporting.Drawing.Unit(14.0R, Telerik.Reporting.Drawing.UnitType.Cm), New Telerik.Reporting.Drawing.Unit(0.6R, Telerik.Reporting.Drawing.UnitType.Cm))
        Me.txtTotalTime.Name = "txtTotalTime"
        Me.txtTotalTime.Size = New Telerik.Reporting.Drawing.SizeU(New Telerik.Reporting.Drawing.Unit(3.0R, Telerik.Reporting.Drawing.UnitType.Cm), New Telerik.Reporting.Drawing.Unit(0.5R, Telerik.Reporting.Drawing.UnitType.Cm))
        Me.txtTotalTime.Style.Font.Name = "Verdana"
        Me.txtTotalTime.Value = ""
        '
        'txtAnalysisTimeCaption
        '
        Me.txtAnalysisTimeCaption.Location = New Telerik.Reporting.Drawing.PointU(New Telerik.Reporting.Drawing.Unit(10.3R, Telerik.Reporting.Drawing.UnitType.Cm), New Telerik.Reporting.Drawing.Unit(1.2R, Telerik.Reporting.Drawing.UnitType.Cm))
        Me.txtAnalysisTimeCaption.Name = "txtAnalysisTimeCaption"
        Me.txtAnalysisTimeCaption.Size = New Telerik.Reporting.Drawing.SizeU(New Telerik.Reporting.Drawing.Unit(3.6R, Telerik.Reporting.Drawing.UnitType.Cm), New Telerik.Reporting.Drawing.Unit(0.5R, Telerik.Reporting.Drawing.UnitType.Cm))
        Me.txtAnalysisTimeCaption.Style.Font.Name = "Verdana"
        Me.txtAnalysisTimeCaption.Style.BackgroundColor = System.Drawing.Color.Silver
        Me.txtAnalysisTimeCaption.StyleName = "Caption"
        Me.txtAnalysisTimeCaption.Value = "Analysis time"
        '
        'txtAnalysisTime
        '
        Me.txtAnalysisTime.Location = New Telerik.Reporting.Drawing.PointU(New Telerik.Reporting.Drawing.Unit(14.0R, Telerik.Reporting.Drawing.UnitType.Cm), New Telerik.Reporting.Drawing.Unit(1.2R, Telerik.Reporting.Drawing.UnitType.Cm))
        Me.txtAnalysisTime.Name = "txtAnalysisTime"
        Me.txtAnalysisTime.Size = New Telerik.Reporting.Drawing.SizeU(New Telerik.Reporting.Drawing.Unit(3.0R, Telerik.Reporting.Drawing.UnitType.Cm), New Telerik.Reporting.Drawing.Unit(0.5R, Telerik.Reporting.Drawing.UnitType.Cm))
        Me.txtAnalysisTime.Style.Font.Name = "Verdana"
        Me.txtAnalysisTime.Value = ""
        '
        'txtStartBatteryCaption
        '
        Me.txtStartBatteryCaption.Location = New Telerik.Reporting.Drawing.PointU(New Telerik.Reporting.Drawing.Unit(10.3R, Telerik.Reporting.Drawing.UnitType.Cm), New Telerik.Reporting.Drawing.Unit(1.7999999999999998R, Telerik.Reporting.Drawing.UnitType.Cm))
        Me.txtStartBatteryCaption.Name = "txtStartBatteryCaption"
        Me.txtStartBatteryCaption.Size = New Telerik.Reporting.Drawing.SizeU(New Telerik.Reporting.Drawing.Unit(3.6R, Telerik.Reporting.Drawing.UnitType.Cm), New Telerik.Reporting.Drawing.Unit(0.5R, Telerik.Reporting.Drawing.UnitType.Cm))
        Me.txtStartBatteryCaption.Style.Font.Name = "Verdana"
        Me.txtStartBatteryCaption.Style.BackgroundColor = System.Drawing.Color.Silver
        Me.txtStartBatteryCaption.StyleName = "Caption"
        Me.txtStartBatteryCaption.Value = "Start battery (V)"
        '
        'txtStartBattery
        '
        Me.txtStartBattery.Location = New Telerik.Reporting.Drawing.PointU(New Telerik.Reporting.Drawing.Unit(14.0R, Telerik.Reporting.Drawing.UnitType.Cm), New Telerik.Reporting.Drawing.Unit(1.7999999999999998R, Telerik.Reporting.Drawing.UnitType.Cm))
        Me.txtStartBattery.Name = "txtStartBattery"
        Me.txtStartBattery.Size = New Telerik.Reporting.Drawing.SizeU(New Telerik.Reporting.Drawing.Unit(3.0R, Telerik.Reporting.Drawing.UnitType.Cm), New Telerik.Reporting.Drawing.Unit(0.5R, Telerik.Reporting.Drawing.UnitType.Cm))
        Me.txtStartBattery.Style.Font.Name = "Verdana"
        Me.txtStartBattery.Value = ""
        '
        'txtEndBatteryCaption
        '
        Me.txtEndBatteryCaption.Location = New Telerik.Reporting.Drawing.PointU(New Telerik.Reporting.Drawing.Unit(10.3R, Telerik.Reporting.Drawing.UnitType.Cm), New Telerik.Reporting.Drawing.Unit(2.4R, Telerik.Reporting.Drawing.UnitType.Cm))
        Me.txtEndBatteryCaption.Name = "txtEndBatteryCaption"
        Me.txtEndBatteryCaption.Size = New Telerik.Reporting.Drawing.SizeU(New Telerik.Reporting.Drawing.Unit(3.6R, Telerik.Reporting.Drawing.UnitType.Cm), New Telerik.Reporting.Drawing.Unit(0.5R, Telerik.Reporting.Drawing.UnitType.Cm))
        Me.txtEndBatteryCaption.Style.Font.Name = "Verdana"
        Me.txtEndBatteryCaption.Style.BackgroundColor = System.Drawing.Color.Silver
        Me.txtEndBatteryCaption.StyleName = "Caption"
        Me.txtEndBatteryCaption.Value = "End battery (V)"
        '
        'txtEndBattery
        '
        Me.txtEndBattery.Location = New Telerik.Reporting.Drawing.PointU(New Telerik.Reporting.Drawing.Unit(14.0R, Telerik.Reporting.Drawing.UnitType.Cm), New Telerik.Reporting.Drawing.Unit(2.4R, Telerik.Reporting.Drawing.UnitType.Cm))
        Me.txtEndBattery.Name = "txtEndBattery"
        Me.txtEndBattery.Size = New Telerik.Reporting.Drawing.SizeU(New Telerik.Reporting.Drawing.Unit(3.0R, Telerik.Reporting.Drawing.UnitType.Cm), New Telerik.Reporting.Drawing.Unit(0.5R, Telerik.Reporting.Drawing.UnitType.Cm))
        Me.txtEndBattery.Style.Font.Name = "Verdana"
        Me.txtEndBattery.Value = ""
        '
        'txtASTCaption
        '
        Me.txtASTCaption.Location = New Telerik.Reporting.Drawing.PointU(New Telerik.Reporting.Drawing.Unit(10.3R, Telerik.Reporting.Drawing.UnitType.Cm), New Telerik.Reporting.Drawing.Unit(3.0R, Telerik.Reporting.Drawing.UnitType.Cm))
        Me.txtASTCaption.Name = "txtASTCaption"
        Me.txtASTCaption.Size = New Telerik.Reporting.Drawing.SizeU(New Telerik.Reporting.Drawing.Unit(3.6R, Telerik.Reporting.Drawing.UnitType.Cm), New Telerik.Reporting.Drawing.Unit(0.5R, Telerik.Reporting.Drawing.UnitType.Cm))
        Me.txtASTCaption.Style.Font.Name = "Verdana"
        Me.txtASTCaption.Style.BackgroundColor = System.Drawing.Color.Silver
        Me.txtASTCaption.StyleName = "Caption"
        Me.txtASTCaption.Value = "AST"
        '
        'txtAST
        '
        Me.txtAST.Format = "{0:N1}"
        Me.txtAST.Location = New Telerik.Reporting.Drawing.PointU(New Telerik.Reporting.Drawing.Unit(14.0R, Telerik.Reporting.Drawing.UnitType.Cm), New Telerik.Reporting.Drawing.Unit(3.0R, Telerik.Reporting.Drawing.UnitType.Cm))
        Me.txtAST.Name = "txtAST"
        Me.txtAST.Size = New Telerik.Reporting.Drawing.SizeU(New Telerik.Reporting.Drawing.Unit(3.0R, Telerik.Reporting.Drawing.UnitType.Cm), New Telerik.Reporting.Drawing.Unit(0.5R, Telerik.Reporting.Drawing.UnitType.Cm))
        Me.txtAST.Style.Font.Name = "Verdana"
        Me.txtAST.Value = "=Fields.SaturationTemperatureIPT"
        '
        'txtMaxTime
        '
        Me.txtMaxTime.Location = New Telerik.Reporting.Drawing.PointU(New Telerik.Reporting.Drawing.Unit(10.3R, Telerik.Reporting.Drawing.UnitType.Cm), New Telerik.Reporting.Drawing.Unit(3.6R, Telerik.Reporting.Drawing.UnitType.Cm))
        Me.txtMaxTime.Name = "txtMaxTime"
        Me.txtMaxTime.Size = New Telerik.Reporting.Drawing.SizeU(New Telerik.Reporting.Drawing.Unit(3.3R, Telerik.Reporting.Drawing.UnitType.Cm), New Telerik.Reporting.Drawing.Unit(0.5R, Telerik.Reporting.Drawing.UnitType.Cm))
        Me.txtMaxTime.Style.Font.Name = "Verdana"
        Me.txtMaxTime.Value = ""
        '
        'txtSampleTime
        '
        Me.txtSampleTime.Location = New Telerik.Reporting.Drawing.PointU(New Telerik.Reporting.Drawing.Unit(13.7R, Telerik.Reporting.Drawing.UnitType.Cm), New Telerik.Reporting.Drawing.Unit(3.6R, Telerik.Reporting.Drawing.UnitType.Cm))
        Me.txtSampleTime.Name = "txtSampleTime"
        Me.txtSampleTime.Size = New Telerik.Reporting.Drawing.SizeU(New Telerik.Reporting.Drawing.Unit(3.3R, Telerik.Reporting.Drawing.UnitType.Cm), New Telerik.Reporting.Drawing.Unit(0.5R, Telerik.Reporting.Drawing.UnitType.Cm))
        Me.txtSampleTime.Style.Font.Name = "Verdana"
        Me.txtSampleTime.Value = ""
        '
        'PrecipitationCaptionTextBox
        '
        Me.PrecipitationCaptionTextBox.Location = New Telerik.Reporting.Drawing.PointU(New Telerik.Reporting.Drawing.Unit(0.0R, Telerik.Reporting.Drawing.UnitType.Cm), New Telerik.Reporting.Drawing.Unit(0.0R, Telerik.Reporting.Drawing.UnitType.Cm))
        Me.PrecipitationCaptionTextBox.Name = "PrecipitationCaptionTextBox"
        Me.PrecipitationCaptionTextBox.Size = New Telerik.Reporting.Drawing.SizeU(New Telerik.Reporting.Drawing.Unit(4.0R, Telerik.Reporting.Drawing.UnitType.Cm), New Telerik.Reporting.Drawing.Unit(0.5R, Telerik.Reporting.Drawing.UnitType.Cm))
        Me.PrecipitationCaptionTextBox.Style.Font.Name = "Verdana"
        Me.PrecipitationCaptionTextBox.Style.BackgroundColor = System.Drawing.Color.Silver
        Me.PrecipitationCaptionTextBox.StyleName = "Caption"
        Me.PrecipitationCaptionTextBox.Value = "Result"
        '
        'PrecipitationDataTextBox
        '
        Me.PrecipitationDataTextBox.Format = "{0:N1}"
        Me.PrecipitationDataTextBox.Location = New Telerik.Reporting.Drawing.PointU(New Telerik.Reporting.Drawing.Unit(4.1R, Telerik.Reporting.Drawing.UnitType.Cm), New Telerik.Reporting.Drawing.Unit(0.0R, Telerik.Reporting.Drawing.UnitType.Cm))
        Me.PrecipitationDataTextBox.Name = "PrecipitationDataTextBox"
        Me.PrecipitationDataTextBox.Size = New Telerik.Reporting.Drawing.SizeU(New Telerik.Reporting.Drawing.Unit(3.0R, Telerik.Reporting.Drawing.UnitType.Cm), New Telerik.Reporting.Drawing.Unit(0.5R, Telerik.Reporting.Drawing.UnitType.Cm))
        Me.PrecipitationDataTextBox.Style.Font.Name = "Verdana"
        Me.PrecipitationDataTextBox.Value = "=Fields.Precipitation"
        '
        'SaturationTemperatureCaptionTextBox
        '
        Me.SaturationTemperatureCaptionTextBox.Location = New Telerik.Reporting.Drawing.PointU(New Telerik.Reporting.Drawing.Unit(7.3R, Telerik.Reporting.Drawing.UnitType.Cm), New Telerik.Reporting.Drawing.Unit(0.0R, Telerik.Reporting.Drawing.UnitType.Cm))
        Me.SaturationTemperatureCaptionTextBox.Name = "SaturationTemperatureCaptionTextBox"
        Me.SaturationTemperatureCaptionTextBox.Size = New Telerik.Reporting.Drawing.SizeU(New Telerik.Reporting.Drawing.Unit(4.6R, Telerik.Reporting.Drawing.UnitType.Cm), New Telerik.Reporting.Drawing.Unit(0.5R, Telerik.Reporting.Drawing.UnitType.Cm))
        Me.SaturationTemperatureCaptionTextBox.Style.Font.Name = "Verdana"
        Me.SaturationTemperatureCaptionTextBox.Style.BackgroundColor = System.Drawing.Color.Silver
        Me.SaturationTemperatureCaptionTextBox.StyleName = "Caption"
        Me.SaturationTemperatureCaptionTextBox.Value = "Saturation temperature"
        '
        'SaturationTemperatureDataTextBox
        '
        Me.SaturationTemperatureDataTextBox.Format = "{0:N1}"
        Me.SaturationTemperatureDataTextBox.Location = New Telerik.Reporting.Drawing.PointU(New Telerik.Reporting.Drawing.Unit(12.0R, Telerik.Reporting.Drawing.UnitType.Cm), New Telerik.Reporting.Drawing.Unit(0.0R, Telerik.Reporting.Drawing.UnitType.Cm))
        Me.SaturationTemperatureDataTextBox.Name = "SaturationTemperatureDataTextBox"
        Me.SaturationTemperatureDataTextBox.Size = New Telerik.Reporting.Drawing.SizeU(New Telerik.Reporting.Drawing.Unit(3.0R, Telerik.Reporting.Drawing.UnitType.Cm), New Telerik.Reporting.Drawing.Unit(0.5R, Telerik.Reporting.Drawing.UnitType.Cm))
        Me.SaturationTemperatureDataTextBox.Style.Font.Name = "Verdana"
        Me.SaturationTemperatureDataTextBox.Value = "=Fields.SaturationTemperature"
        '
        'udmMCL
        '
        Me.udmMCL.Location = New Telerik.Reporting.Drawing.PointU(New Telerik.Reporting.Drawing.Unit(4.1R, Telerik.Reporting.Drawing.UnitType.Cm), New Telerik.Reporting.Drawing.Unit(0.6R, Telerik.Reporting.Drawing.UnitType.Cm))
        Me.udmMCL.Name = "udmMCL"
        Me.udmMCL.Size = New Telerik.Reporting.Drawing.SizeU(New Telerik.Reporting.Drawing.Unit(3.0R, Telerik.Reporting.Drawing.UnitType.Cm), New Telerik.Reporting.Drawing.Unit(0.5R, Telerik.Reporting.Drawing.UnitType.Cm))
        Me.udmMCL.Style.Font.Name = "Verdana"
        Me.udmMCL.Value = "µS"
        '
        'udmPMCL
        '
        Me.udmPMCL.Location = New Telerik.Reporting.Drawing.PointU(New Telerik.Reporting.Drawing.Unit(7.3R, Telerik.Reporting.Drawing.UnitType.Cm), New Telerik.Reporting.Drawing.Unit(0.6R, Telerik.Reporting.Drawing.UnitType.Cm))
        Me.udmPMCL.Name = "udmPMCL"
        Me.udmPMCL.Size = New Telerik.Reporting.Drawing.SizeU(New Telerik.Reporting.Drawing.Unit(3.0R, Telerik.Reporting.Drawing.UnitType.Cm), New Telerik.Reporting.Drawing.Unit(0.5R, Telerik.Reporting.Drawing.UnitType.Cm))
        Me.udmPMCL.Style.Font.Name = "Verdana"
        Me.udmPMCL.Value = "%"
        '
        'Precipitation4CaptionTextBox
        '
        Me.Precipitation4CaptionTextBox.Location = New Telerik.Reporting.Drawing.PointU(New Telerik.Reporting.Drawing.Unit(0.0R, Telerik.Reporting.Drawing.UnitType.Cm), New Telerik.Reporting.Drawing.Unit(1.2R, Telerik.Reporting.Drawing.UnitType.Cm))
        Me.Precipitation4CaptionTextBox.Name = "Precipitation4CaptionTextBox"
        Me.Precipitation4CaptionTextBox.Size = New Telerik.Reporting.Drawing.SizeU(New Telerik.Reporting.Drawing.Unit(4.0R, Telerik.Reporting.Drawing.UnitType.Cm), New Telerik.Reporting.Drawing.Unit(0.5R, Telerik.Reporting.Drawing.UnitType.Cm))
        Me.Precipitation4CaptionTextBox.Style.Font.Name = "Verdana"
        Me.Precipitation4CaptionTextBox.Style.BackgroundColor = System.Drawing.Color.Silver
        Me.Precipitation4CaptionTextBox.StyleName = "Caption"
        Me.Precipitation4CaptionTextBox.Value = "Forecast 4h"
        '
        'Precipitation4DataTextBox
        '
        Me.Precipitation4DataTextBox.Format = "{0:N1}"
        Me.Precipitation4DataTextBox.Location = New Telerik.Reporting.Drawing.PointU(New Telerik.Reporting.Drawing.Unit(4.1R, Telerik.Reporting.Drawing.UnitType.Cm), New Telerik.Reporting.Drawing.Unit(1.2R, Telerik.Reporting.Drawing.UnitType.Cm))
        Me.Precipitation4DataTextBox.Name = "Precipitation4DataTextBox"
        Me.Precipitation4DataTextBox.Size = New Telerik.Reporting.Drawing.SizeU(New Telerik.Reporting.Drawing.Unit(3.0R, Telerik.Reporting.Drawing.UnitType.Cm), New Telerik.Reporting.Drawing.Unit(0.5R, Telerik.Reporting.Drawing.UnitType.Cm))
        Me.Precipitation4DataTextBox.Style.Font.Name = "Verdana"
        Me.Precipitation4DataTextBox.Value = "=Fields.Precipitation4"
        '
        'Precipitation4PDataTextBox
        '
        Me.Precipitation4PDataTextBox.Format = "{0:N1}"
        Me.Precipitation4PDataTextBox.Location = New Telerik.Reporting.Drawing.PointU(New Telerik.Reporting.Drawing.Unit(7.3R, Telerik.Reporting.Drawing.UnitType.Cm), New Telerik.Reporting.Drawing.Unit(1.2R, Telerik.Reporting.Drawing.UnitType.Cm))
        Me.Precipitation4PDataTextBox.Name = "Precipitation4PDataTextBox"
        Me.Precipitation4PDataTextBox.Size = New Telerik.Reporting.Drawing.SizeU(New Telerik.Reporting.Drawing.Unit(3.0R, Telerik.Reporting.Drawing.UnitType.Cm), New Telerik.Reporting.Drawing.Unit(0.5R, Telerik.Reporting.Drawing.UnitType.Cm))
        Me.Precipitation4PDataTextBox.Style.Font.Name = "Verdana"
        Me.Precipitation4PDataTextBox.Value = "=IIf(Fields.StartMeasure = 0, 0, Fields.Precipitation4 * 100 / Fields.StartMeasure)"
        '
        'Precipitation24CaptionTextBox
        '
        Me.Precipitation24CaptionTextBox.Location = New Telerik.Reporting.Drawing.PointU(New Telerik.Reporting.Drawing.Unit(0.0R, Telerik.Reporting.Drawing.UnitType.Cm), New Telerik.Reporting.Drawing.Unit(1.7999999999999998R, Telerik.Reporting.Drawing.UnitType.Cm))
        Me.Precipitation24CaptionTextBox.Name = "Precipitation24CaptionTextBox"
        Me.Precipitation24CaptionTextBox.Size = New Telerik.Reporting.Drawing.SizeU(New Telerik.Reporting.Drawing.Unit(4.0R, Telerik.Reporting.Drawing.UnitType.Cm), New Telerik.Reporting.Drawing.Unit(0.5R, Telerik.Reporting.Drawing.UnitType.Cm))
        Me.Precipitation24CaptionTextBox.Style.Font.Name = "Verdana"
        Me.Precipitation24CaptionTextBox.Style.BackgroundColor = System.Drawing.Color.Silver
        Me.Precipitation24CaptionTextBox.StyleName = "Caption"
        Me.Precipitation24CaptionTextBox.Value = "Forecast 24h"
        '
        'Precipitation24DataTextBox
        '
        Me.Precipitation24DataTextBox.Format = "{0:N1}"
        Me.Precipitation24DataTextBox.Location = New Telerik.Reporting.Drawing.PointU(New Telerik.Reporting.Drawing.Unit(4.1R, Telerik.Reporting.Drawing.UnitType.Cm), New Telerik.Reporting.Drawing.Unit(1.7999999999999998R, Telerik.Reporting.Drawing.UnitType.Cm))
        Me.Precipitation24DataTextBox.Name = "Precipitation24DataTextBox"
        Me.Precipitation24DataTextBox.Size = New Telerik.Reporting.Drawing.SizeU(New Telerik.Reporting.Drawing.Unit(3.0R, Telerik.Reporting.Drawing.UnitType.Cm), New Telerik.Reporting.Drawing.Unit(0.5R, Telerik.Reporting.Drawing.UnitType.Cm))
        Me.Precipitation24DataTextBox.Style.Font.Name = "Verdana"
        Me.Precipitation24DataTextBox.Value = "=Fields.Precipitation24"
        '
        'Precipitation24PDataTextBox
        '
        Me.Precipitation24PDataTextBox.Format = "{0:N1}"
        Me.Precipitation24PDataTextBox.Location = New Telerik.Reporting.Drawing.PointU(New Telerik.Reporting.Drawing.Unit(7.3R, Telerik.Reporting.Drawing.UnitType.Cm), New Telerik.Reporting.Drawing.Unit(1.7999999999999998R, Telerik.Reporting.Drawing.UnitType.Cm))
        Me.Precipitation24PDataTextBox.Name = "Precipitation24PDataTextBox"
        Me.Precipitation24PDataTextBox.Size = New Telerik.Reporting.Drawing.SizeU(New Telerik.Reporting.Drawing.Unit(3.0R, Telerik.Reporting.Drawing.UnitType.Cm), New Telerik.Reporting.Drawing.Unit(0.5R, Telerik.Reporting.Drawing.UnitType.Cm))
        Me.Precipitation24PDataTextBox.Style.Font.Name = "Verdana"
        Me.Precipitation24PDataTextBox.Value = "=IIf(Fields.StartMeasure = 0, 0, Fields.Precipitation24 * 100 / Fields.StartMeasure)"
        '
        'PrecipitationINFCaptionTextBox
        '
        Me.PrecipitationINFCaptionTextBox.Location = New Telerik.Reporting.Drawing.PointU(New Telerik.Reporting.Drawing.Unit(0.0R, Telerik.Reporting.Drawing.UnitType.Cm), New Telerik.Reporting.Drawing.Unit(2.4R, Telerik.Reporting.Drawing.UnitType.Cm))
        Me.PrecipitationINFCaptionTextBox.Name = "PrecipitationINFCaptionTextBox"
        Me.PrecipitationINFCaptionTextBox.Size = New Telerik.Reporting.Drawing.SizeU(New Telerik.Reporting.Drawing.Unit(4.0R, Telerik.Reporting.Drawing.UnitType.Cm), New Telerik.Reporting.Drawing.Unit(0.5R, Telerik.Reporting.Drawing.UnitType.Cm))
        Me.PrecipitationINFCaptionTextBox.Style.Font.Name = "Verdana"
        Me.PrecipitationINFCaptionTextBox.Style.BackgroundColor = System.Drawing.Color.Silver
        Me.PrecipitationINFCaptionTextBox.StyleName = "Caption"
        Me.PrecipitationINFCaptionTextBox.Value = "Forecast INF"
        '
        'PrecipitationINFDataTextBox
        '
        Me.PrecipitationINFDataTextBox.Format = "{0:N1}"
        Me.PrecipitationINFDataTextBox.Location = New Telerik.Reporting.Drawing.PointU(New Telerik.Reporting.Drawing.Unit(4.1R, Telerik.Reporting.Drawing.UnitType.Cm), New Telerik.Reporting.Drawing.Unit(2.4R, Telerik.Reporting.Drawing.UnitType.Cm))
        Me.PrecipitationINFDataTextBox.Name = "PrecipitationINFDataTextBox"
        Me.PrecipitationINFDataTextBox.Size = New Telerik.Reporting.Drawing.SizeU(New Telerik.Reporting.Drawing.Unit(3.0R, Telerik.Reporting.Drawing.UnitType.Cm), New Telerik.Reporting.Drawing.Unit(0.5R, Telerik.Reporting.Drawing.UnitType.Cm))
        Me.PrecipitationINFDataTextBox.Style.Font.Name = "Verdana"
        Me.PrecipitationINFDataTextBox.Value = "=Fields.PrecipitationINF"
        '
        'PrecipitationINFPDataTextBox
        '
        Me.PrecipitationINFPDataTextBox.Format = "{0:N1}"
        Me.PrecipitationINFPDataTextBox.Location = New Telerik.Reporting.Drawing.PointU(New Telerik.Reporting.Drawing.Unit(7.3R, Telerik.Reporting.Drawing.UnitType.Cm), New Telerik.Reporting.Drawing.Unit(2.4R, Telerik.Reporting.Drawing.UnitType.Cm))
        Me.PrecipitationINFPDataTextBox.Name = "PrecipitationINFPDataTextBox"
        Me.PrecipitationINFPDataTextBox.Size = New Telerik.Reporting.Drawing.SizeU(New Telerik.Reporting.Drawing.Unit(3.0R, Telerik.Reporting.Drawing.UnitType.Cm), New Telerik.Reporting.Drawing.Unit(0.5R, Telerik.Reporting.Drawing.UnitType.Cm))
        Me.PrecipitationINFPDataTextBox.Style.Font.Name = "Verdana"
        Me.PrecipitationINFPDataTextBox.Value = "=IIf(Fields.StartMeasure = 0, 0, Fields.PrecipitationINF * 100 / Fields.StartMeasure)"
        '
        'txtIPTResult
        '
        Me.txtIPTResult.Location = New Telerik.Reporting.Drawing.PointU(New Telerik.Reporting.Drawing.Unit(0.0R, Telerik.Reporting.Drawing.UnitType.Cm), New Telerik.Reporting.Drawing.Unit(3.0R, Telerik.Reporting.Drawing.UnitType.Cm))
        Me.txtIPTResult.Name = "txtIPTResult"
        Me.txtIPTResult.Size = New Telerik.Reporting.Drawing.SizeU(New Telerik.Reporting.Drawing.Unit(17.0R, Telerik.Reporting.Drawing.UnitType.Cm), New Telerik.Reporting.Drawing.Unit(0.5R, Telerik.Reporting.Drawing.UnitType.Cm))
        Me.txtIPTResult.Style.Font.Name = "Verdana"
        Me.txtIPTResult.Visible = False
        Me.txtIPTResult.Value = ""
        '
        'txtResult
        '
        Me.txtResult.Location = New Telerik.Reporting.Drawing.PointU(New Telerik.Reporting.Drawing.Unit(0.0R, Telerik.Reporting.Drawing.UnitType.Cm), New Telerik.Reporting.Drawing.Unit(3.6R, Telerik.Reporting.Drawing.UnitType.Cm))
        Me.txtResult.Name = "txtResult"
        Me.txtResult.Size = New Telerik.Reporting.Drawing.SizeU(New Telerik.Reporting.Drawing.Unit(17.0R, Telerik.Reporting.Drawing.UnitType.Cm), New Telerik.Reporting.Drawing.Unit(0.5R, Telerik.Reporting.Drawing.UnitType.Cm))
        Me.txtResult.Style.Font.Name = "Verdana"
        Me.txtResult.Visible = False
        Me.txtResult.Value = ""
        '
        'txtCoefficienti
        '
        Me.txtCoefficienti.Location = New Telerik.Reporting.Drawing.PointU(New Telerik.Reporting.Drawing.Unit(0.0R, Telerik.Reporting.Drawing.UnitType.Cm), New Telerik.Reporting.Drawing.Unit(9.2R, Telerik.Reporting.Drawing.UnitType.Cm))
        Me.txtCoefficienti.Name = "txtCoefficienti"
        Me.txtCoefficienti.Size = New Telerik.Reporting.Drawing.SizeU(New Telerik.Reporting.Drawing.Unit(17.0R, Telerik.Reporting.Drawing.UnitType.Cm), New Telerik.Reporting.Drawing.Unit(0.5R, Telerik.Reporting.Drawing.UnitType.Cm))
        Me.txtCoefficienti.Style.Font.Name = "Verdana"
        Me.txtCoefficienti.Visible = False
        Me.txtCoefficienti.Value = ""
        '
        'PageHeaderSection1
        '
        Me.PageHeaderSection1.Height = New Telerik.Reporting.Drawing.Unit(1.2R, Telerik.Reporting.Drawing.UnitType.Cm)
        Me.PageHeaderSection1.Items.AddRange(New Telerik.Reporting.ReportItemBase() {Me.pbLogo, Me.TextBox1, Me.currentTimeTextBox})
        Me.PageHeaderSection1.Name = "PageHeaderSection1"
        '
        'pbLogo
        '
        Me.pbLogo.Location = New Telerik.Reporting.Drawing.PointU(New Telerik.Reporting.Drawing.Unit(0.0R, Telerik.Reporting.Drawing.UnitType.Cm), New Telerik.Reporting.Drawing.Unit(0.1R, Telerik.Reporting.Drawing.UnitType.Cm))
        Me.pbLogo.MimeType = "image/png"
        Me.pbLogo.Name = "pbLogo"
        Me.pbLogo.Size = New Telerik.Reporting.Drawing.SizeU(New Telerik.Reporting.Drawing.Unit(3.3R, Telerik.Reporting.Drawing.UnitType.Cm), New Telerik.Reporting.Drawing.Unit(1.0R, Telerik.Reporting.Drawing.UnitType.Cm))
        Me.pbLogo.Sizing = Telerik.Reporting.Drawing.ImageSizeMode.ScaleProportional
        '
        'PageFooterSection1
        '
        Me.PageFooterSection1.Height = New Telerik.Reporting.Drawing.Unit(0.9R, Telerik.Reporting.Drawing.UnitType.Cm)
        Me.PageFooterSection1.Items.AddRange(New Telerik.Reporting.ReportItemBase() {Me.txtSW, Me.pageInfoTextBox})
        Me.PageFooterSection1.Name = "PageFooterSection1"
        '
        'ReportHeaderSection1
        '
        Me.ReportHeaderSection1.Height = New Telerik.Reporting.Drawing.Unit(8.0R, Telerik.Reporting.Drawing.UnitType.Cm)
        Me.ReportHeaderSection1.Items.AddRange(New Telerik.Reporting.ReportItemBase() {Me.srGraphic})
        Me.ReportHeaderSection1.Name = "ReportHeaderSection1"
        '
        'srGraphic
        '
        Me.srGraphic.Location = New Telerik.Reporting.Drawing.PointU(New Telerik.Reporting.Drawing.Unit(0.0R, Telerik.Reporting.Drawing.UnitType.Cm), New Telerik.Reporting.Drawing.Unit(0.0R, Telerik.Reporting.Drawing.UnitType.Cm))
        Me.srGraphic.Name = "srGraphic"
        InstanceReportSource1.ReportDocument = Me.RepAnalysisGraphic1
        Me.srGraphic.ReportSource = InstanceReportSource1
        Me.srGraphic.Size = New Telerik.Reporting.Drawing.SizeU(New Telerik.Reporting.Drawing.Unit(17.0R, Telerik.Reporting.Drawing.UnitType.Cm), New Telerik.Reporting.Drawing.Unit(8.0R, Telerik.Reporting.Drawing.UnitType.Cm))
        '
        'Group1
        '
        Me.Group1.GroupFooter = Me.GroupFooterSection1
        Me.Group1.GroupHeader = Me.GroupHeaderSection1
        Me.Group1.Groupings.AddRange(New Telerik.Reporting.Grouping() {New Telerik.Reporting.Grouping("=Fields.anaId")})
        Me.Group1.Name = "Group1"
        '
        'GroupHeaderSection1
        '
        Me.GroupHeaderSection1.Height = New Telerik.Reporting.Drawing.Unit(1.3R, Telerik.Reporting.Drawing.UnitType.Cm)
        Me.GroupHeaderSection1.Items.AddRange(New Telerik.Reporting.ReportItemBase() {Me.pro_descrizioneCaptionTextBox, Me.TextBox7, Me.analisiCaptionTextBox, Me.ana_codiceCampioneDataTextBox})
        Me.GroupHeaderSection1.Name = "GroupHeaderSection1"
        '
        'GroupFooterSection1
        '
        Me.GroupFooterSection1.Height = New Telerik.Reporting.Drawing.Unit(0.2R, Telerik.Reporting.Drawing.UnitType.Cm)
        Me.GroupFooterSection1.Name = "GroupFooterSection1"
        '
        'DetailSection1
        '
        Me.DetailSection1.Height = New Telerik.Reporting.Drawing.Unit(10.999999999999998R, Telerik.Reporting.Drawing.UnitType.Cm)
        Me.DetailSection1.Items.AddRange(New Telerik.Reporting.ReportItemBase() {Me.Panel1, Me.TextBox2, Me.TextBox3, Me.TextBox4, Me.TextBox5, Me.TextBox6, Me.AnalysisTypeDataTextBox, Me.TextBox8, Me.SaveTimeDataTextBox, Me.StartMeasureCaptionTextBox, Me.StartMeasureDataTextBox, Me.EndMeasureCaptionTextBox, Me.EndMeasureDataTextBox, Me.NoteCaptionTextBox, Me.TextBox9, Me.TextBox10, Me.txtDevice, Me.MCOTempCaption, Me.txtMCOTemp, Me.txtTotalTimeCaption, Me.txtTotalTime, Me.txtAnalysisTimeCaption, Me.txtAnalysisTime, Me.txtStartBatteryCaption, Me.txtStartBattery, Me.txtEndBatteryCaption, Me.txtEndBattery, Me.txtASTCaption, Me.txtAST, Me.txtMaxTime, Me.txtSampleTime, Me.txtCoefficienti, Me.Shape2, Me.srSamples})
        Me.DetailSection1.Name = "DetailSection1"
        '
        'Panel1
        '
        Me.Panel1.Items.AddRange(New Telerik.Reporting.ReportItemBase() {Me.PrecipitationCaptionTextBox, Me.PrecipitationDataTextBox, Me.SaturationTemperatureCaptionTextBox, Me.SaturationTemperatureDataTextBox, Me.udmMCL, Me.udmPMCL, Me.Precipitation4CaptionTextBox, Me.Precipitation4DataTextBox, Me.Precipitation4PDataTextBox, Me.Precipitation24CaptionTextBox, Me.Precipitation24DataTextBox, Me.Precipitation24PDataTextBox, Me.PrecipitationINFCaptionTextBox, Me.PrecipitationINFDataTextBox, Me.PrecipitationINFPDataTextBox, Me.txtIPTResult, Me.txtResult})
        Me.Panel1.Location = New Telerik.Reporting.Drawing.PointU(New Telerik.Reporting.Drawing.Unit(0.0R, Telerik.Reporting.Drawing.UnitType.Cm), New Telerik.Reporting.Drawing.Unit(4.8999999999999995R, Telerik.Reporting.Drawing.UnitType.Cm))
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New Telerik.Reporting.Drawing.SizeU(New Telerik.Reporting.Drawing.Unit(17.0R, Telerik.Reporting.Drawing.UnitType.Cm), New Telerik.Reporting.Drawing.Unit(4.2R, Telerik.Reporting.Drawing.UnitType.Cm))
        '
        'Shape2
        '
        Me.Shape2.Location = New Telerik.Reporting.Drawing.PointU(New Telerik.Reporting.Drawing.Unit(0.0R, Telerik.Reporting.Drawing.UnitType.Cm), New Telerik.Reporting.Drawing.Unit(9.799999999999999R, Telerik.Reporting.Drawing.UnitType.Cm))
        Me.Shape2.Name = "Shape2"
        Me.Shape2.ShapeType = New Telerik.Reporting.Drawing.Shapes.LineShape(Telerik.Reporting.Drawing.Shapes.LineDirection.EW)
        Me.Shape2.Size = New Telerik.Reporting.Drawing.SizeU(New Telerik.Reporting.Drawing.Unit(17.0R, Telerik.Reporting.Drawing.UnitType.Cm), New Telerik.Reporting.Drawing.Unit(0.2R, Telerik.Reporting.Drawing.UnitType.Cm))
        '
        'srSamples
        '
        Me.srSamples.Location = New Telerik.Reporting.Drawing.PointU(New Telerik.Reporting.Drawing.Unit(0.0R, Telerik.Reporting.Drawing.UnitType.Cm), New Telerik.Reporting.Drawing.Unit(9.999999999999998R, Telerik.Reporting.Drawing.UnitType.Cm))
        Me.srSamples.Name = "srSamples"
        InstanceReportSource2.Parameters.Add(New Telerik.Reporting.Parameter("Type", "=Fields.Type"))
        InstanceReportSource2.Parameters.Add(New Telerik.Reporting.Parameter("Id", "=Fields.anaId"))
        InstanceReportSource2.Parameters.Add(New Telerik.Reporting.Parameter("StartMeasure", "=Fields.StartMeasure"))
        InstanceReportSource2.ReportDocument = Me.RepAnalysisSamples1
        Me.srSamples.ReportSource = InstanceReportSource2
        Me.srSamples.Size = New Telerik.Reporting.Drawing.SizeU(New Telerik.Reporting.Drawing.Unit(17.0R, Telerik.Reporting.Drawing.UnitType.Cm), New Telerik.Reporting.Drawing.Unit(1.0R, Telerik.Reporting.Drawing.UnitType.Cm))
        '
        'repAnalysis2
        '
        Me.Groups.AddRange(New Telerik.Reporting.Group() {Me.Group1})
        Me.Items.AddRange(New Telerik.Reporting.ReportItemBase() {Me.PageHeaderSection1, Me.ReportHeaderSection1, Me.GroupHeaderSection1, Me.GroupFooterSection1, Me.DetailSection1, Me.PageFooterSection1})
        Me.Name = "repAnalysis2"
        Me.PageSettings.Landscape = False
        Me.PageSettings.PaperKind = System.Drawing.Printing.PaperKind.A4
        ReportParameter1.Name = "Ids"
        ReportParameter1.Type = Telerik.Reporting.ReportParameterType.[Integer]
        ReportParameter1.MultiValue = True
        Me.ReportParameters.Add(ReportParameter1)
        ReportParameter2.Name = "typId"
        ReportParameter2.Type = Telerik.Reporting.ReportParameterType.[Integer]
        ReportParameter2.Value = 0
        Me.ReportParameters.Add(ReportParameter2)
        ReportParameter3.Name = "DisplayType"
        ReportParameter3.Type = Telerik.Reporting.ReportParameterType.[String]
        ReportParameter3.Value = ""
        Me.ReportParameters.Add(ReportParameter3)
        ReportParameter4.Name = "DisplayGraphic"
        ReportParameter4.Type = Telerik.Reporting.ReportParameterType.[Boolean]
        ReportParameter4.Value = True
        Me.ReportParameters.Add(ReportParameter4)
        ReportParameter5.Name = "DisplayDetails"
        ReportParameter5.Type = Telerik.Reporting.ReportParameterType.[Boolean]
        ReportParameter5.Value = False
        Me.ReportParameters.Add(ReportParameter5)
        ReportParameter6.Name = "DisplayForecast"
        ReportParameter6.Type = Telerik.Reporting.ReportParameterType.[Boolean]
        ReportParameter6.Value = False
        Me.ReportParameters.Add(ReportParameter6)
        ReportParameter7.Name = "AutomaticX"
        ReportParameter7.Type = Telerik.Reporting.ReportParameterType.[Boolean]
        ReportParameter7.Value = True
        Me.ReportParameters.Add(ReportParameter7)
        ReportParameter8.Name = "AutomaticY"
        ReportParameter8.Type = Telerik.Reporting.ReportParameterType.[Boolean]
        ReportParameter8.Value = True
        Me.ReportParameters.Add(ReportParameter8)
        ReportParameter9.Name = "LegendPosition"
        ReportParameter9.Type = Telerik.Reporting.ReportParameterType.[Integer]
        ReportParameter9.Value = 0
        Me.ReportParameters.Add(ReportParameter9)
        ReportParameter10.Name = "Extrapolation"
        ReportParameter10.Type = Telerik.Reporting.ReportParameterType.[String]
        ReportParameter10.Value = ""
        Me.ReportParameters.Add(ReportParameter10)
        ReportParameter11.Name = "FilterPointsCount"
        ReportParameter11.Type = Telerik.Reporting.ReportParameterType.[Integer]
        ReportParameter11.Value = 0
        Me.ReportParameters.Add(ReportParameter11)
        Me.Width = New Telerik.Reporting.Drawing.Unit(17.0R, Telerik.Reporting.Drawing.UnitType.Cm)
        CType(Me.RepAnalysisSamples1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RepAnalysisGraphic1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me, System.ComponentModel.ISupportInitialize).EndInit()

    End Sub

    Friend WithEvents PageHeaderSection1 As Telerik.Reporting.PageHeaderSection
    Friend WithEvents DetailSection1 As Telerik.Reporting.DetailSection
    Friend WithEvents PageFooterSection1 As Telerik.Reporting.PageFooterSection
    Friend WithEvents pbLogo As Telerik.Reporting.PictureBox
    Friend WithEvents pageInfoTextBox As Telerik.Reporting.TextBox
    Friend WithEvents currentTimeTextBox As Telerik.Reporting.TextBox
    Friend WithEvents AnalysisTypeDataTextBox As Telerik.Reporting.TextBox
    Friend WithEvents NoteCaptionTextBox As Telerik.Reporting.TextBox
    Friend WithEvents EndMeasureDataTextBox As Telerik.Reporting.TextBox
    Friend WithEvents StartMeasureDataTextBox As Telerik.Reporting.TextBox
    Friend WithEvents EndMeasureCaptionTextBox As Telerik.Reporting.TextBox
    Friend WithEvents StartMeasureCaptionTextBox As Telerik.Reporting.TextBox
    Friend WithEvents SaveTimeDataTextBox As Telerik.Reporting.TextBox
    Friend WithEvents Panel1 As Telerik.Reporting.Panel
    Friend WithEvents TextBox1 As Telerik.Reporting.TextBox
    Friend WithEvents PrecipitationCaptionTextBox As Telerik.Reporting.TextBox
    Friend WithEvents SaturationTemperatureCaptionTextBox As Telerik.Reporting.TextBox
    Friend WithEvents PrecipitationDataTextBox As Telerik.Reporting.TextBox
    Friend WithEvents SaturationTemperatureDataTextBox As Telerik.Reporting.TextBox
    Friend WithEvents Shape2 As Telerik.Reporting.Shape
    Friend WithEvents TextBox7 As Telerik.Reporting.TextBox
    Friend WithEvents pro_descrizioneCaptionTextBox As Telerik.Reporting.TextBox
    Friend WithEvents ana_codiceCampioneDataTextBox As Telerik.Reporting.TextBox
    Friend WithEvents analisiCaptionTextBox As Telerik.Reporting.TextBox
    Friend WithEvents srSamples As Telerik.Reporting.SubReport
    Friend WithEvents RepAnalysisSamples1 As DA.Reports.repAnalysisSamples2
    Friend WithEvents Group1 As Telerik.Reporting.Group
    Friend WithEvents GroupFooterSection1 As Telerik.Reporting.GroupFooterSection
    Friend WithEvents GroupHeaderSection1 As Telerik.Reporting.GroupHeaderSection
    Friend WithEvents srGraphic As Telerik.Reporting.SubReport
    Friend WithEvents ReportHeaderSection1 As Telerik.Reporting.ReportHeaderSection
    Friend WithEvents Precipitation4DataTextBox As Telerik.Reporting.TextBox
    Friend WithEvents Precipitation4CaptionTextBox As Telerik.Reporting.TextBox
    Friend WithEvents Precipitation24DataTextBox As Telerik.Reporting.TextBox
    Friend WithEvents Precipitation24CaptionTextBox As Telerik.Reporting.TextBox
    Friend WithEvents PrecipitationINFDataTextBox As Telerik.Reporting.TextBox
    Friend WithEvents PrecipitationINFCaptionTextBox As Telerik.Reporting.TextBox
    Friend WithEvents TextBox2 As Telerik.Reporting.TextBox
    Friend WithEvents TextBox3 As Telerik.Reporting.TextBox
    Friend WithEvents TextBox4 As Telerik.Reporting.TextBox
    Friend WithEvents TextBox5 As Telerik.Reporting.TextBox
    Friend WithEvents RepAnalysisGraphic1 As DA.Reports.repAnalysisGraphic2
    Friend WithEvents TextBox6 As Telerik.Reporting.TextBox
    Friend WithEvents TextBox8 As Telerik.Reporting.TextBox
    Friend WithEvents txtSampleTime As Telerik.Reporting.TextBox
    Friend WithEvents TextBox10 As Telerik.Reporting.TextBox
    Friend WithEvents TextBox9 As Telerik.Reporting.TextBox
    Friend WithEvents txtMaxTime As Telerik.Reporting.TextBox
    Friend WithEvents txtDevice As Telerik.Reporting.TextBox
    Friend WithEvents Precipitation4PDataTextBox As Telerik.Reporting.TextBox
    Friend WithEvents udmPMCL As Telerik.Reporting.TextBox
    Friend WithEvents udmMCL As Telerik.Reporting.TextBox
    Friend WithEvents Precipitation24PDataTextBox As Telerik.Reporting.TextBox
    Friend WithEvents PrecipitationINFPDataTextBox As Telerik.Reporting.TextBox
    Friend WithEvents txtSW As Telerik.Reporting.TextBox
    Friend WithEvents txtIPTResult As Telerik.Reporting.TextBox
    Friend WithEvents txtCoefficienti As Telerik.Reporting.TextBox
    Friend WithEvents txtResult As Telerik.Reporting.TextBox
    Friend WithEvents txtMCOTemp As Telerik.Reporting.TextBox
    Friend WithEvents MCOTempCaption As Telerik.Reporting.TextBox
    Friend WithEvents txtAST As Telerik.Reporting.TextBox
    Friend WithEvents txtASTCaption As Telerik.Reporting.TextBox
    Friend WithEvents txtTotalTimeCaption As Telerik.Reporting.TextBox
    Friend WithEvents txtTotalTime As Telerik.Reporting.TextBox
    Friend WithEvents txtAnalysisTime As Telerik.Reporting.TextBox
    Friend WithEvents txtAnalysisTimeCaption As Telerik.Reporting.TextBox
    Friend WithEvents txtStartBatteryCaption As Telerik.Reporting.TextBox
    Friend WithEvents txtStartBattery As Telerik.Reporting.TextBox
    Friend WithEvents txtEndBattery As Telerik.Reporting.TextBox
    Friend WithEvents txtEndBatteryCaption As Telerik.Reporting.TextBox
End Class
