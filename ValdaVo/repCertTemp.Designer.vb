Option Strict On
Partial Class repCertTemp
    Inherits Telerik.Reporting.Report

    'Appunti: la procedura seguente è richiesta da Progettazione report Telerik
    'Può essere modificata usando Progettazione report Telerik.  
    'Non modificarla con l'editor del codice.
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(repCertTemp))
        Dim InstanceReportSource2 As Telerik.Reporting.InstanceReportSource = New Telerik.Reporting.InstanceReportSource()
        Dim InstanceReportSource1 As Telerik.Reporting.InstanceReportSource = New Telerik.Reporting.InstanceReportSource()
        Dim ReportParameter1 As Telerik.Reporting.ReportParameter = New Telerik.Reporting.ReportParameter()
        Dim ReportParameter2 As Telerik.Reporting.ReportParameter = New Telerik.Reporting.ReportParameter()
        Me.RepTempCertValues1 = New DA.Reports.repTempCertValues()
        Me.RepTempCertGraphic1 = New DA.Reports.repTempCertGraphic()
        Me.PageHeaderSection1 = New Telerik.Reporting.PageHeaderSection()
        Me.Shape1 = New Telerik.Reporting.Shape()
        Me.pbLogo = New Telerik.Reporting.PictureBox()
        Me.TextBox11 = New Telerik.Reporting.TextBox()
        Me.pbCertLogo = New Telerik.Reporting.PictureBox()
        Me.TextBox1 = New Telerik.Reporting.TextBox()
        Me.DetailSection1 = New Telerik.Reporting.DetailSection()
        Me.TextBox6 = New Telerik.Reporting.TextBox()
        Me.TextBox2 = New Telerik.Reporting.TextBox()
        Me.TextBox3 = New Telerik.Reporting.TextBox()
        Me.TextBox4 = New Telerik.Reporting.TextBox()
        Me.TextBox5 = New Telerik.Reporting.TextBox()
        Me.TextBox7 = New Telerik.Reporting.TextBox()
        Me.TextBox8 = New Telerik.Reporting.TextBox()
        Me.TextBox9 = New Telerik.Reporting.TextBox()
        Me.TextBox10 = New Telerik.Reporting.TextBox()
        Me.TextBox12 = New Telerik.Reporting.TextBox()
        Me.TextBox13 = New Telerik.Reporting.TextBox()
        Me.labSamplePT = New Telerik.Reporting.TextBox()
        Me.txtSamplePT = New Telerik.Reporting.TextBox()
        Me.txtBathPT = New Telerik.Reporting.TextBox()
        Me.labBathPT = New Telerik.Reporting.TextBox()
        Me.TextBox18 = New Telerik.Reporting.TextBox()
        Me.TextBox19 = New Telerik.Reporting.TextBox()
        Me.TextBox20 = New Telerik.Reporting.TextBox()
        Me.TextBox21 = New Telerik.Reporting.TextBox()
        Me.srSamples = New Telerik.Reporting.SubReport()
        Me.TextBox22 = New Telerik.Reporting.TextBox()
        Me.txtCertificationMessage = New Telerik.Reporting.TextBox()
        Me.TextBox26 = New Telerik.Reporting.TextBox()
        Me.pbFirma = New Telerik.Reporting.PictureBox()
        Me.srGraphic = New Telerik.Reporting.SubReport()
        Me.PageFooterSection1 = New Telerik.Reporting.PageFooterSection()
        Me.PictureBox1 = New Telerik.Reporting.PictureBox()
        CType(Me.RepTempCertValues1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RepTempCertGraphic1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me, System.ComponentModel.ISupportInitialize).BeginInit()
        '
        'RepTempCertValues1
        '
        Me.RepTempCertValues1.Name = "repTempCertValues"
        '
        'RepTempCertGraphic1
        '
        Me.RepTempCertGraphic1.Name = "repTempCertGraphic"
        '
        'PageHeaderSection1
        '
        Me.PageHeaderSection1.Height = Telerik.Reporting.Drawing.Unit.Cm(2.8999998569488525R)
        Me.PageHeaderSection1.Items.AddRange(New Telerik.Reporting.ReportItemBase() {Me.Shape1, Me.pbLogo, Me.TextBox11, Me.pbCertLogo})
        Me.PageHeaderSection1.Name = "PageHeaderSection1"
        '
        'Shape1
        '
        Me.Shape1.Location = New Telerik.Reporting.Drawing.PointU(Telerik.Reporting.Drawing.Unit.Cm(0.026555137708783151R), Telerik.Reporting.Drawing.Unit.Cm(2.6999998092651367R))
        Me.Shape1.Name = "Shape1"
        Me.Shape1.ShapeType = New Telerik.Reporting.Drawing.Shapes.LineShape(Telerik.Reporting.Drawing.Shapes.LineDirection.EW)
        Me.Shape1.Size = New Telerik.Reporting.Drawing.SizeU(Telerik.Reporting.Drawing.Unit.Cm(15.373445510864258R), Telerik.Reporting.Drawing.Unit.Cm(0.15449807047843933R))
        '
        'pbLogo
        '
        Me.pbLogo.Location = New Telerik.Reporting.Drawing.PointU(Telerik.Reporting.Drawing.Unit.Cm(0.026555014774203301R), Telerik.Reporting.Drawing.Unit.Cm(0.019387759268283844R))
        Me.pbLogo.MimeType = "image/jpeg"
        Me.pbLogo.Name = "pbLogo"
        Me.pbLogo.Size = New Telerik.Reporting.Drawing.SizeU(Telerik.Reporting.Drawing.Unit.Cm(13.273445129394531R), Telerik.Reporting.Drawing.Unit.Cm(2.041837215423584R))
        Me.pbLogo.Sizing = Telerik.Reporting.Drawing.ImageSizeMode.Stretch
        Me.pbLogo.Value = CType(resources.GetObject("pbLogo.Value"), Object)
        '
        'TextBox11
        '
        Me.TextBox11.Location = New Telerik.Reporting.Drawing.PointU(Telerik.Reporting.Drawing.Unit.Cm(0.2468896210193634R), Telerik.Reporting.Drawing.Unit.Cm(2.1000003814697266R))
        Me.TextBox11.Name = "TextBox11"
        Me.TextBox11.Size = New Telerik.Reporting.Drawing.SizeU(Telerik.Reporting.Drawing.Unit.Cm(15.153010368347168R), Telerik.Reporting.Drawing.Unit.Cm(0.6000002026557922R))
        Me.TextBox11.Style.Font.Bold = True
        Me.TextBox11.Style.Font.Name = "Verdana"
        Me.TextBox11.Style.Font.Size = Telerik.Reporting.Drawing.Unit.Point(12.0R)
        Me.TextBox11.Style.TextAlign = Telerik.Reporting.Drawing.HorizontalAlign.Center
        resources.ApplyResources(Me.TextBox11, "TextBox11")
        '
        'pbCertLogo
        '
        Me.pbCertLogo.Location = New Telerik.Reporting.Drawing.PointU(Telerik.Reporting.Drawing.Unit.Cm(13.300000190734863R), Telerik.Reporting.Drawing.Unit.Cm(2.5500240141695938E-08R))
        Me.pbCertLogo.MimeType = "image/jpeg"
        Me.pbCertLogo.Name = "pbCertLogo"
        Me.pbCertLogo.Size = New Telerik.Reporting.Drawing.SizeU(Telerik.Reporting.Drawing.Unit.Cm(2.0770833492279053R), Telerik.Reporting.Drawing.Unit.Cm(2.1000001430511475R))
        Me.pbCertLogo.Sizing = Telerik.Reporting.Drawing.ImageSizeMode.Stretch
        Me.pbCertLogo.Value = CType(resources.GetObject("pbCertLogo.Value"), Object)
        '
        'TextBox1
        '
        Me.TextBox1.Location = New Telerik.Reporting.Drawing.PointU(Telerik.Reporting.Drawing.Unit.Cm(1.246889591217041R), Telerik.Reporting.Drawing.Unit.Cm(0.5999995470046997R))
        Me.TextBox1.Name = "TextBox1"
        Me.TextBox1.Size = New Telerik.Reporting.Drawing.SizeU(Telerik.Reporting.Drawing.Unit.Cm(1.5531107187271118R), Telerik.Reporting.Drawing.Unit.Cm(0.39999982714653015R))
        Me.TextBox1.Style.Font.Bold = True
        Me.TextBox1.Style.Font.Italic = True
        Me.TextBox1.Style.Font.Name = "Verdana"
        Me.TextBox1.Style.Font.Size = Telerik.Reporting.Drawing.Unit.Point(8.0R)
        Me.TextBox1.Style.TextAlign = Telerik.Reporting.Drawing.HorizontalAlign.Right
        resources.ApplyResources(Me.TextBox1, "TextBox1")
        '
        'DetailSection1
        '
        Me.DetailSection1.Height = Telerik.Reporting.Drawing.Unit.Cm(9.3999996185302734R)
        Me.DetailSection1.Items.AddRange(New Telerik.Reporting.ReportItemBase() {Me.TextBox6, Me.TextBox1, Me.TextBox2, Me.TextBox3, Me.TextBox4, Me.TextBox5, Me.TextBox7, Me.TextBox8, Me.TextBox9, Me.TextBox10, Me.TextBox12, Me.TextBox13, Me.labSamplePT, Me.txtSamplePT, Me.txtBathPT, Me.labBathPT, Me.TextBox18, Me.TextBox19, Me.TextBox20, Me.TextBox21, Me.srSamples, Me.TextBox22, Me.txtCertificationMessage, Me.TextBox26, Me.pbFirma, Me.srGraphic})
        Me.DetailSection1.Name = "DetailSection1"
        '
        'TextBox6
        '
        Me.TextBox6.Location = New Telerik.Reporting.Drawing.PointU(Telerik.Reporting.Drawing.Unit.Cm(2.8999998569488525R), Telerik.Reporting.Drawing.Unit.Cm(0.5999995470046997R))
        Me.TextBox6.Name = "TextBox6"
        Me.TextBox6.Size = New Telerik.Reporting.Drawing.SizeU(Telerik.Reporting.Drawing.Unit.Cm(4.700000286102295R), Telerik.Reporting.Drawing.Unit.Cm(0.43362194299697876R))
        Me.TextBox6.Style.Font.Name = "Verdana"
        Me.TextBox6.Style.Font.Size = Telerik.Reporting.Drawing.Unit.Point(8.0R)
        resources.ApplyResources(Me.TextBox6, "TextBox6")
        '
        'TextBox2
        '
        Me.TextBox2.Location = New Telerik.Reporting.Drawing.PointU(Telerik.Reporting.Drawing.Unit.Cm(0.20000092685222626R), Telerik.Reporting.Drawing.Unit.Cm(1.0999999046325684R))
        Me.TextBox2.Name = "TextBox2"
        Me.TextBox2.Size = New Telerik.Reporting.Drawing.SizeU(Telerik.Reporting.Drawing.Unit.Cm(2.5999999046325684R), Telerik.Reporting.Drawing.Unit.Cm(0.39999982714653015R))
        Me.TextBox2.Style.Font.Bold = True
        Me.TextBox2.Style.Font.Italic = True
        Me.TextBox2.Style.Font.Name = "Verdana"
        Me.TextBox2.Style.Font.Size = Telerik.Reporting.Drawing.Unit.Point(8.0R)
        Me.TextBox2.Style.TextAlign = Telerik.Reporting.Drawing.HorizontalAlign.Right
        resources.ApplyResources(Me.TextBox2, "TextBox2")
        '
        'TextBox3
        '
        Me.TextBox3.Location = New Telerik.Reporting.Drawing.PointU(Telerik.Reporting.Drawing.Unit.Cm(2.900001049041748R), Telerik.Reporting.Drawing.Unit.Cm(1.0999996662139893R))
        Me.TextBox3.Name = "TextBox3"
        Me.TextBox3.Size = New Telerik.Reporting.Drawing.SizeU(Telerik.Reporting.Drawing.Unit.Cm(6.999998569488525R), Telerik.Reporting.Drawing.Unit.Cm(0.43362194299697876R))
        Me.TextBox3.Style.Font.Name = "Verdana"
        Me.TextBox3.Style.Font.Size = Telerik.Reporting.Drawing.Unit.Point(8.0R)
        resources.ApplyResources(Me.TextBox3, "TextBox3")
        '
        'TextBox4
        '
        Me.TextBox4.Location = New Telerik.Reporting.Drawing.PointU(Telerik.Reporting.Drawing.Unit.Cm(2.8999998569488525R), Telerik.Reporting.Drawing.Unit.Cm(1.5999997854232788R))
        Me.TextBox4.Name = "TextBox4"
        Me.TextBox4.Size = New Telerik.Reporting.Drawing.SizeU(Telerik.Reporting.Drawing.Unit.Cm(7.299999713897705R), Telerik.Reporting.Drawing.Unit.Cm(0.43362194299697876R))
        Me.TextBox4.Style.Font.Name = "Verdana"
        Me.TextBox4.Style.Font.Size = Telerik.Reporting.Drawing.Unit.Point(8.0R)
        resources.ApplyResources(Me.TextBox4, "TextBox4")
        '
        'TextBox5
        '
        Me.TextBox5.Location = New Telerik.Reporting.Drawing.PointU(Telerik.Reporting.Drawing.Unit.Cm(0.21020758152008057R), Telerik.Reporting.Drawing.Unit.Cm(1.5999997854232788R))
        Me.TextBox5.Name = "TextBox5"
        Me.TextBox5.Size = New Telerik.Reporting.Drawing.SizeU(Telerik.Reporting.Drawing.Unit.Cm(2.5999996662139893R), Telerik.Reporting.Drawing.Unit.Cm(0.39999982714653015R))
        Me.TextBox5.Style.Font.Bold = True
        Me.TextBox5.Style.Font.Italic = True
        Me.TextBox5.Style.Font.Name = "Verdana"
        Me.TextBox5.Style.Font.Size = Telerik.Reporting.Drawing.Unit.Point(8.0R)
        Me.TextBox5.Style.TextAlign = Telerik.Reporting.Drawing.HorizontalAlign.Right
        resources.ApplyResources(Me.TextBox5, "TextBox5")
        '
        'TextBox7
        '
        Me.TextBox7.Location = New Telerik.Reporting.Drawing.PointU(Telerik.Reporting.Drawing.Unit.Cm(2.8999998569488525R), Telerik.Reporting.Drawing.Unit.Cm(2.0999996662139893R))
        Me.TextBox7.Name = "TextBox7"
        Me.TextBox7.Size = New Telerik.Reporting.Drawing.SizeU(Telerik.Reporting.Drawing.Unit.Cm(4.600000381469727R), Telerik.Reporting.Drawing.Unit.Cm(0.43362194299697876R))
        Me.TextBox7.Style.Font.Name = "Verdana"
        Me.TextBox7.Style.Font.Size = Telerik.Reporting.Drawing.Unit.Point(8.0R)
        resources.ApplyResources(Me.TextBox7, "TextBox7")
        '
        'TextBox8
        '
        Me.TextBox8.Location = New Telerik.Reporting.Drawing.PointU(Telerik.Reporting.Drawing.Unit.Cm(0.21020758152008057R), Telerik.Reporting.Drawing.Unit.Cm(2.0999996662139893R))
        Me.TextBox8.Name = "TextBox8"
        Me.TextBox8.Size = New Telerik.Reporting.Drawing.SizeU(Telerik.Reporting.Drawing.Unit.Cm(2.589792251586914R), Telerik.Reporting.Drawing.Unit.Cm(0.39999982714653015R))
        Me.TextBox8.Style.Font.Bold = True
        Me.TextBox8.Style.Font.Italic = True
        Me.TextBox8.Style.Font.Name = "Verdana"
        Me.TextBox8.Style.Font.Size = Telerik.Reporting.Drawing.Unit.Point(8.0R)
        Me.TextBox8.Style.TextAlign = Telerik.Reporting.Drawing.HorizontalAlign.Right
        resources.ApplyResources(Me.TextBox8, "TextBox8")
        '
        'TextBox9
        '
        Me.TextBox9.Location = New Telerik.Reporting.Drawing.PointU(Telerik.Reporting.Drawing.Unit.Cm(10.399999618530273R), Telerik.Reporting.Drawing.Unit.Cm(0.10000001639127731R))
        Me.TextBox9.Name = "TextBox9"
        Me.TextBox9.Size = New Telerik.Reporting.Drawing.SizeU(Telerik.Reporting.Drawing.Unit.Cm(2.8000006675720215R), Telerik.Reporting.Drawing.Unit.Cm(0.39999982714653015R))
        Me.TextBox9.Style.Font.Bold = True
        Me.TextBox9.Style.Font.Italic = True
        Me.TextBox9.Style.Font.Name = "Verdana"
        Me.TextBox9.Style.Font.Size = Telerik.Reporting.Drawing.Unit.Point(8.0R)
        Me.TextBox9.Style.TextAlign = Telerik.Reporting.Drawing.HorizontalAlign.Right
        resources.ApplyResources(Me.TextBox9, "TextBox9")
        '
        'TextBox10
        '
        Me.TextBox10.Location = New Telerik.Reporting.Drawing.PointU(Telerik.Reporting.Drawing.Unit.Cm(13.29999828338623R), Telerik.Reporting.Drawing.Unit.Cm(0.10000001639127731R))
        Me.TextBox10.Name = "TextBox10"
        Me.TextBox10.Size = New Telerik.Reporting.Drawing.SizeU(Telerik.Reporting.Drawing.Unit.Cm(2.0734450817108154R), Telerik.Reporting.Drawing.Unit.Cm(0.43362194299697876R))
        Me.TextBox10.Style.Font.Name = "Verdana"
        Me.TextBox10.Style.Font.Size = Telerik.Reporting.Drawing.Unit.Point(8.0R)
        resources.ApplyResources(Me.TextBox10, "TextBox10")
        '
        'TextBox12
        '
        Me.TextBox12.Location = New Telerik.Reporting.Drawing.PointU(Telerik.Reporting.Drawing.Unit.Cm(13.29999828338623R), Telerik.Reporting.Drawing.Unit.Cm(0.6000001430511475R))
        Me.TextBox12.Name = "TextBox12"
        Me.TextBox12.Size = New Telerik.Reporting.Drawing.SizeU(Telerik.Reporting.Drawing.Unit.Cm(2.0734450817108154R), Telerik.Reporting.Drawing.Unit.Cm(0.43362194299697876R))
        Me.TextBox12.Style.Font.Name = "Verdana"
        Me.TextBox12.Style.Font.Size = Telerik.Reporting.Drawing.Unit.Point(8.0R)
        resources.ApplyResources(Me.TextBox12, "TextBox12")
        '
        'TextBox13
        '
        Me.TextBox13.Location = New Telerik.Reporting.Drawing.PointU(Telerik.Reporting.Drawing.Unit.Cm(10.395413398742676R), Telerik.Reporting.Drawing.Unit.Cm(0.6000001430511475R))
        Me.TextBox13.Name = "TextBox13"
        Me.TextBox13.Size = New Telerik.Reporting.Drawing.SizeU(Telerik.Reporting.Drawing.Unit.Cm(2.8000006675720215R), Telerik.Reporting.Drawing.Unit.Cm(0.39999982714653015R))
        Me.TextBox13.Style.Font.Bold = True
        Me.TextBox13.Style.Font.Italic = True
        Me.TextBox13.Style.Font.Name = "Verdana"
        Me.TextBox13.Style.Font.Size = Telerik.Reporting.Drawing.Unit.Point(8.0R)
        Me.TextBox13.Style.TextAlign = Telerik.Reporting.Drawing.HorizontalAlign.Right
        resources.ApplyResources(Me.TextBox13, "TextBox13")
        '
        'labSamplePT
        '
        Me.labSamplePT.Location = New Telerik.Reporting.Drawing.PointU(Telerik.Reporting.Drawing.Unit.Cm(10.0R), Telerik.Reporting.Drawing.Unit.Cm(1.0999997854232788R))
        Me.labSamplePT.Name = "labSamplePT"
        Me.labSamplePT.Size = New Telerik.Reporting.Drawing.SizeU(Telerik.Reporting.Drawing.Unit.Cm(3.1999995708465576R), Telerik.Reporting.Drawing.Unit.Cm(0.39999982714653015R))
        Me.labSamplePT.Style.Font.Bold = True
        Me.labSamplePT.Style.Font.Italic = True
        Me.labSamplePT.Style.Font.Name = "Verdana"
        Me.labSamplePT.Style.Font.Size = Telerik.Reporting.Drawing.Unit.Point(8.0R)
        Me.labSamplePT.Style.TextAlign = Telerik.Reporting.Drawing.HorizontalAlign.Right
        resources.ApplyResources(Me.labSamplePT, "labSamplePT")
        '
        'txtSamplePT
        '
        Me.txtSamplePT.Location = New Telerik.Reporting.Drawing.PointU(Telerik.Reporting.Drawing.Unit.Cm(13.29999828338623R), Telerik.Reporting.Drawing.Unit.Cm(1.0999997854232788R))
        Me.txtSamplePT.Name = "txtSamplePT"
        Me.txtSamplePT.Size = New Telerik.Reporting.Drawing.SizeU(Telerik.Reporting.Drawing.Unit.Cm(2.0734450817108154R), Telerik.Reporting.Drawing.Unit.Cm(0.43362194299697876R))
        Me.txtSamplePT.Style.Font.Name = "Verdana"
        Me.txtSamplePT.Style.Font.Size = Telerik.Reporting.Drawing.Unit.Point(8.0R)
        resources.ApplyResources(Me.txtSamplePT, "txtSamplePT")
        '
        'txtBathPT
        '
        Me.txtBathPT.Location = New Telerik.Reporting.Drawing.PointU(Telerik.Reporting.Drawing.Unit.Cm(13.29999828338623R), Telerik.Reporting.Drawing.Unit.Cm(1.5999999046325684R))
        Me.txtBathPT.Name = "txtBathPT"
        Me.txtBathPT.Size = New Telerik.Reporting.Drawing.SizeU(Telerik.Reporting.Drawing.Unit.Cm(2.0734450817108154R), Telerik.Reporting.Drawing.Unit.Cm(0.43362194299697876R))
        Me.txtBathPT.Style.Font.Name = "Verdana"
        Me.txtBathPT.Style.Font.Size = Telerik.Reporting.Drawing.Unit.Point(8.0R)
        resources.ApplyResources(Me.txtBathPT, "txtBathPT")
        '
        'labBathPT
        '
        Me.labBathPT.Location = New Telerik.Reporting.Drawing.PointU(Telerik.Reporting.Drawing.Unit.Cm(10.401248931884766R), Telerik.Reporting.Drawing.Unit.Cm(1.5999999046325684R))
        Me.labBathPT.Name = "labBathPT"
        Me.labBathPT.Size = New Telerik.Reporting.Drawing.SizeU(Telerik.Reporting.Drawing.Unit.Cm(2.8000006675720215R), Telerik.Reporting.Drawing.Unit.Cm(0.39999982714653015R))
        Me.labBathPT.Style.Font.Bold = True
        Me.labBathPT.Style.Font.Italic = True
        Me.labBathPT.Style.Font.Name = "Verdana"
        Me.labBathPT.Style.Font.Size = Telerik.Reporting.Drawing.Unit.Point(8.0R)
        Me.labBathPT.Style.TextAlign = Telerik.Reporting.Drawing.HorizontalAlign.Right
        resources.ApplyResources(Me.labBathPT, "labBathPT")
        '
        'TextBox18
        '
        Me.TextBox18.Location = New Telerik.Reporting.Drawing.PointU(Telerik.Reporting.Drawing.Unit.Cm(7.59999942779541R), Telerik.Reporting.Drawing.Unit.Cm(2.0999996662139893R))
        Me.TextBox18.Name = "TextBox18"
        Me.TextBox18.Size = New Telerik.Reporting.Drawing.SizeU(Telerik.Reporting.Drawing.Unit.Cm(5.600001335144043R), Telerik.Reporting.Drawing.Unit.Cm(0.39999982714653015R))
        Me.TextBox18.Style.Font.Bold = True
        Me.TextBox18.Style.Font.Italic = True
        Me.TextBox18.Style.Font.Name = "Verdana"
        Me.TextBox18.Style.Font.Size = Telerik.Reporting.Drawing.Unit.Point(8.0R)
        Me.TextBox18.Style.TextAlign = Telerik.Reporting.Drawing.HorizontalAlign.Right
        resources.ApplyResources(Me.TextBox18, "TextBox18")
        '
        'TextBox19
        '
        Me.TextBox19.Location = New Telerik.Reporting.Drawing.PointU(Telerik.Reporting.Drawing.Unit.Cm(13.29999828338623R), Telerik.Reporting.Drawing.Unit.Cm(2.0999996662139893R))
        Me.TextBox19.Name = "TextBox19"
        Me.TextBox19.Size = New Telerik.Reporting.Drawing.SizeU(Telerik.Reporting.Drawing.Unit.Cm(2.0734450817108154R), Telerik.Reporting.Drawing.Unit.Cm(0.43362194299697876R))
        Me.TextBox19.Style.Font.Name = "Verdana"
        Me.TextBox19.Style.Font.Size = Telerik.Reporting.Drawing.Unit.Point(8.0R)
        resources.ApplyResources(Me.TextBox19, "TextBox19")
        '
        'TextBox20
        '
        Me.TextBox20.Location = New Telerik.Reporting.Drawing.PointU(Telerik.Reporting.Drawing.Unit.Cm(0.21020761132240295R), Telerik.Reporting.Drawing.Unit.Cm(0.10000001639127731R))
        Me.TextBox20.Name = "TextBox20"
        Me.TextBox20.Size = New Telerik.Reporting.Drawing.SizeU(Telerik.Reporting.Drawing.Unit.Cm(2.602487087249756R), Telerik.Reporting.Drawing.Unit.Cm(0.39999982714653015R))
        Me.TextBox20.Style.Font.Bold = True
        Me.TextBox20.Style.Font.Italic = True
        Me.TextBox20.Style.Font.Name = "Verdana"
        Me.TextBox20.Style.Font.Size = Telerik.Reporting.Drawing.Unit.Point(8.0R)
        Me.TextBox20.Style.TextAlign = Telerik.Reporting.Drawing.HorizontalAlign.Right
        resources.ApplyResources(Me.TextBox20, "TextBox20")
        '
        'TextBox21
        '
        Me.TextBox21.Location = New Telerik.Reporting.Drawing.PointU(Telerik.Reporting.Drawing.Unit.Cm(2.8999998569488525R), Telerik.Reporting.Drawing.Unit.Cm(0.10000001639127731R))
        Me.TextBox21.Name = "TextBox21"
        Me.TextBox21.Size = New Telerik.Reporting.Drawing.SizeU(Telerik.Reporting.Drawing.Unit.Cm(2.0734450817108154R), Telerik.Reporting.Drawing.Unit.Cm(0.43362194299697876R))
        Me.TextBox21.Style.Font.Name = "Verdana"
        Me.TextBox21.Style.Font.Size = Telerik.Reporting.Drawing.Unit.Point(8.0R)
        resources.ApplyResources(Me.TextBox21, "TextBox21")
        '
        'srSamples
        '
        Me.srSamples.Location = New Telerik.Reporting.Drawing.PointU(Telerik.Reporting.Drawing.Unit.Cm(0R), Telerik.Reporting.Drawing.Unit.Cm(3.4000003337860107R))
        Me.srSamples.Name = "srSamples"
        InstanceReportSource2.Parameters.Add(New Telerik.Reporting.Parameter("CertNumber", "=Fields.crt_certificato"))
        InstanceReportSource2.ReportDocument = Me.RepTempCertValues1
        Me.srSamples.ReportSource = InstanceReportSource2
        Me.srSamples.Size = New Telerik.Reporting.Drawing.SizeU(Telerik.Reporting.Drawing.Unit.Cm(15.373443603515625R), Telerik.Reporting.Drawing.Unit.Cm(0.5735439658164978R))
        '
        'TextBox22
        '
        Me.TextBox22.Location = New Telerik.Reporting.Drawing.PointU(Telerik.Reporting.Drawing.Unit.Cm(0.20000092685222626R), Telerik.Reporting.Drawing.Unit.Cm(4.09999942779541R))
        Me.TextBox22.Name = "TextBox22"
        Me.TextBox22.Size = New Telerik.Reporting.Drawing.SizeU(Telerik.Reporting.Drawing.Unit.Cm(14.999998092651367R), Telerik.Reporting.Drawing.Unit.Cm(0.6000000834465027R))
        Me.TextBox22.Style.Font.Bold = False
        Me.TextBox22.Style.Font.Italic = True
        Me.TextBox22.Style.Font.Name = "Verdana"
        Me.TextBox22.Style.Font.Size = Telerik.Reporting.Drawing.Unit.Point(8.0R)
        Me.TextBox22.Style.TextAlign = Telerik.Reporting.Drawing.HorizontalAlign.Left
        resources.ApplyResources(Me.TextBox22, "TextBox22")
        '
        'txtCertificationMessage
        '
        Me.txtCertificationMessage.Location = New Telerik.Reporting.Drawing.PointU(Telerik.Reporting.Drawing.Unit.Cm(0.21166665852069855R), Telerik.Reporting.Drawing.Unit.Cm(4.8000006675720215R))
        Me.txtCertificationMessage.Name = "txtCertificationMessage"
        Me.txtCertificationMessage.Size = New Telerik.Reporting.Drawing.SizeU(Telerik.Reporting.Drawing.Unit.Cm(14.999998092651367R), Telerik.Reporting.Drawing.Unit.Cm(1.6999993324279785R))
        Me.txtCertificationMessage.Style.Font.Bold = False
        Me.txtCertificationMessage.Style.Font.Italic = True
        Me.txtCertificationMessage.Style.Font.Name = "Verdana"
        Me.txtCertificationMessage.Style.Font.Size = Telerik.Reporting.Drawing.Unit.Point(8.0R)
        Me.txtCertificationMessage.Style.TextAlign = Telerik.Reporting.Drawing.HorizontalAlign.Left
        resources.ApplyResources(Me.txtCertificationMessage, "txtCertificationMessage")
        '
        'TextBox26
        '
        Me.TextBox26.Location = New Telerik.Reporting.Drawing.PointU(Telerik.Reporting.Drawing.Unit.Cm(0.21166665852069855R), Telerik.Reporting.Drawing.Unit.Cm(6.599998950958252R))
        Me.TextBox26.Name = "TextBox26"
        Me.TextBox26.Size = New Telerik.Reporting.Drawing.SizeU(Telerik.Reporting.Drawing.Unit.Cm(14.999998092651367R), Telerik.Reporting.Drawing.Unit.Cm(0.6000000834465027R))
        Me.TextBox26.Style.Font.Bold = False
        Me.TextBox26.Style.Font.Italic = True
        Me.TextBox26.Style.Font.Name = "Verdana"
        Me.TextBox26.Style.Font.Size = Telerik.Reporting.Drawing.Unit.Point(8.0R)
        Me.TextBox26.Style.TextAlign = Telerik.Reporting.Drawing.HorizontalAlign.Left
        resources.ApplyResources(Me.TextBox26, "TextBox26")
        '
        'pbFirma
        '
        Me.pbFirma.Location = New Telerik.Reporting.Drawing.PointU(Telerik.Reporting.Drawing.Unit.Cm(0R), Telerik.Reporting.Drawing.Unit.Cm(7.2999982833862305R))
        Me.pbFirma.MimeType = "image/jpeg"
        Me.pbFirma.Name = "pbFirma"
        Me.pbFirma.Size = New Telerik.Reporting.Drawing.SizeU(Telerik.Reporting.Drawing.Unit.Cm(15.373445510864258R), Telerik.Reporting.Drawing.Unit.Cm(2.041837215423584R))
        Me.pbFirma.Sizing = Telerik.Reporting.Drawing.ImageSizeMode.Stretch
        Me.pbFirma.Value = CType(resources.GetObject("pbFirma.Value"), Object)
        '
        'srGraphic
        '
        Me.srGraphic.Location = New Telerik.Reporting.Drawing.PointU(Telerik.Reporting.Drawing.Unit.Cm(0R), Telerik.Reporting.Drawing.Unit.Cm(2.700000524520874R))
        Me.srGraphic.Name = "srGraphic"
        InstanceReportSource1.Parameters.Add(New Telerik.Reporting.Parameter("CertNumber", "=Fields.crt_certificato"))
        InstanceReportSource1.ReportDocument = Me.RepTempCertGraphic1
        Me.srGraphic.ReportSource = InstanceReportSource1
        Me.srGraphic.Size = New Telerik.Reporting.Drawing.SizeU(Telerik.Reporting.Drawing.Unit.Cm(15.373443603515625R), Telerik.Reporting.Drawing.Unit.Cm(0.5735439658164978R))
        '
        'PageFooterSection1
        '
        Me.PageFooterSection1.Height = Telerik.Reporting.Drawing.Unit.Cm(2.09999942779541R)
        Me.PageFooterSection1.Items.AddRange(New Telerik.Reporting.ReportItemBase() {Me.PictureBox1})
        Me.PageFooterSection1.Name = "PageFooterSection1"
        '
        'PictureBox1
        '
        Me.PictureBox1.Location = New Telerik.Reporting.Drawing.PointU(Telerik.Reporting.Drawing.Unit.Cm(0R), Telerik.Reporting.Drawing.Unit.Cm(-4.729554063942487E-07R))
        Me.PictureBox1.MimeType = "image/jpeg"
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New Telerik.Reporting.Drawing.SizeU(Telerik.Reporting.Drawing.Unit.Cm(15.373445510864258R), Telerik.Reporting.Drawing.Unit.Cm(2.041837215423584R))
        Me.PictureBox1.Sizing = Telerik.Reporting.Drawing.ImageSizeMode.Stretch
        Me.PictureBox1.Value = CType(resources.GetObject("PictureBox1.Value"), Object)
        '
        'repCertTemp
        '
        Me.Items.AddRange(New Telerik.Reporting.ReportItemBase() {Me.PageHeaderSection1, Me.DetailSection1, Me.PageFooterSection1})
        Me.Name = "repCalibration"
        Me.PageSettings.Landscape = False
        Me.PageSettings.Margins.Bottom = Telerik.Reporting.Drawing.Unit.Cm(2.539682626724243R)
        Me.PageSettings.Margins.Left = Telerik.Reporting.Drawing.Unit.Cm(1.0R)
        Me.PageSettings.Margins.Right = Telerik.Reporting.Drawing.Unit.Cm(1.0R)
        Me.PageSettings.Margins.Top = Telerik.Reporting.Drawing.Unit.Cm(0.5R)
        Me.PageSettings.PaperKind = System.Drawing.Printing.PaperKind.A4
        ReportParameter1.Name = "CertNumber"
        resources.ApplyResources(ReportParameter1, "ReportParameter1")
        ReportParameter2.Name = "UserPwd"
        resources.ApplyResources(ReportParameter2, "ReportParameter2")
        Me.ReportParameters.Add(ReportParameter1)
        Me.ReportParameters.Add(ReportParameter2)
        Me.Style.BackgroundColor = System.Drawing.Color.White
        Me.Width = Telerik.Reporting.Drawing.Unit.Cm(15.399999618530273R)
        CType(Me.RepTempCertValues1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RepTempCertGraphic1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me, System.ComponentModel.ISupportInitialize).EndInit()

    End Sub
    Friend WithEvents PageHeaderSection1 As Telerik.Reporting.PageHeaderSection
    Friend WithEvents DetailSection1 As Telerik.Reporting.DetailSection
    Friend WithEvents PageFooterSection1 As Telerik.Reporting.PageFooterSection
    Friend WithEvents TextBox1 As Telerik.Reporting.TextBox
    Friend WithEvents Shape1 As Telerik.Reporting.Shape
    Friend WithEvents TextBox6 As Telerik.Reporting.TextBox
    Friend WithEvents pbLogo As Telerik.Reporting.PictureBox
    Friend WithEvents TextBox11 As Telerik.Reporting.TextBox
    Friend WithEvents TextBox2 As Telerik.Reporting.TextBox
    Friend WithEvents TextBox3 As Telerik.Reporting.TextBox
    Friend WithEvents TextBox4 As Telerik.Reporting.TextBox
    Friend WithEvents TextBox5 As Telerik.Reporting.TextBox
    Friend WithEvents TextBox7 As Telerik.Reporting.TextBox
    Friend WithEvents TextBox8 As Telerik.Reporting.TextBox
    Friend WithEvents TextBox9 As Telerik.Reporting.TextBox
    Friend WithEvents TextBox10 As Telerik.Reporting.TextBox
    Friend WithEvents TextBox12 As Telerik.Reporting.TextBox
    Friend WithEvents TextBox13 As Telerik.Reporting.TextBox
    Friend WithEvents labSamplePT As Telerik.Reporting.TextBox
    Friend WithEvents txtSamplePT As Telerik.Reporting.TextBox
    Friend WithEvents txtBathPT As Telerik.Reporting.TextBox
    Friend WithEvents labBathPT As Telerik.Reporting.TextBox
    Friend WithEvents TextBox18 As Telerik.Reporting.TextBox
    Friend WithEvents TextBox19 As Telerik.Reporting.TextBox
    Friend WithEvents TextBox20 As Telerik.Reporting.TextBox
    Friend WithEvents TextBox21 As Telerik.Reporting.TextBox
    Friend WithEvents srSamples As Telerik.Reporting.SubReport
    Friend WithEvents RepTempCertValues1 As DA.Reports.repTempCertValues
    Friend WithEvents TextBox22 As Telerik.Reporting.TextBox
    Friend WithEvents txtCertificationMessage As Telerik.Reporting.TextBox
    Friend WithEvents TextBox26 As Telerik.Reporting.TextBox
    Friend WithEvents pbFirma As Telerik.Reporting.PictureBox
    Friend WithEvents PictureBox1 As Telerik.Reporting.PictureBox
    Friend WithEvents pbCertLogo As Telerik.Reporting.PictureBox
    Friend WithEvents srGraphic As Telerik.Reporting.SubReport
    Friend WithEvents RepTempCertGraphic1 As DA.Reports.repTempCertGraphic
End Class
