Partial Class repCalibration
    Inherits Telerik.Reporting.Report

    Private Sub InitializeComponent()
        Dim ReportParameter1 As Telerik.Reporting.ReportParameter
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(repCalibration))
        ReportParameter1 = New Telerik.Reporting.ReportParameter()
        Me.PageHeaderSection1 = New Telerik.Reporting.PageHeaderSection()
        Me.TextBox1 = New Telerik.Reporting.TextBox()
        Me.TextBox2 = New Telerik.Reporting.TextBox()
        Me.TextBox3 = New Telerik.Reporting.TextBox()
        Me.TextBox4 = New Telerik.Reporting.TextBox()
        Me.TextBox5 = New Telerik.Reporting.TextBox()
        Me.Shape1 = New Telerik.Reporting.Shape()
        Me.pbLogo = New Telerik.Reporting.PictureBox()
        Me.TextBox11 = New Telerik.Reporting.TextBox()
        Me.TextBox14 = New Telerik.Reporting.TextBox()
        Me.TextBox12 = New Telerik.Reporting.TextBox()
        Me.TextBox13 = New Telerik.Reporting.TextBox()
        Me.DetailSection1 = New Telerik.Reporting.DetailSection()
        Me.TextBox6 = New Telerik.Reporting.TextBox()
        Me.TextBox7 = New Telerik.Reporting.TextBox()
        Me.TextBox8 = New Telerik.Reporting.TextBox()
        Me.TextBox9 = New Telerik.Reporting.TextBox()
        Me.TextBox10 = New Telerik.Reporting.TextBox()
        Me.TextBox15 = New Telerik.Reporting.TextBox()
        Me.TextBox16 = New Telerik.Reporting.TextBox()
        Me.TextBox17 = New Telerik.Reporting.TextBox()
        Me.PageFooterSection1 = New Telerik.Reporting.PageFooterSection()
        Me.currentTimeTextBox = New Telerik.Reporting.TextBox()
        Me.txtSW = New Telerik.Reporting.TextBox()
        CType(Me, System.ComponentModel.ISupportInitialize).BeginInit()
        '
        'PageHeaderSection1
        '
        Me.PageHeaderSection1.Height = Telerik.Reporting.Drawing.Unit.Cm(3.65449857711792R)
        Me.PageHeaderSection1.Items.AddRange(New Telerik.Reporting.ReportItemBase() {Me.TextBox1, Me.TextBox2, Me.TextBox3, Me.TextBox4, Me.TextBox5, Me.Shape1, Me.pbLogo, Me.TextBox11, Me.TextBox14, Me.TextBox12, Me.TextBox13})
        Me.PageHeaderSection1.Name = "PageHeaderSection1"
        '
        'TextBox1
        '
        Me.TextBox1.Location = New Telerik.Reporting.Drawing.PointU(Telerik.Reporting.Drawing.Unit.Cm(0.02655513770878315R), Telerik.Reporting.Drawing.Unit.Cm(3.0R))
        Me.TextBox1.Name = "TextBox1"
        Me.TextBox1.Size = New Telerik.Reporting.Drawing.SizeU(Telerik.Reporting.Drawing.Unit.Cm(0.973444938659668R), Telerik.Reporting.Drawing.Unit.Cm(0.39999982714653015R))
        Me.TextBox1.Style.Font.Italic = True
        Me.TextBox1.Style.Font.Name = "Verdana"
        Me.TextBox1.Style.Font.Size = Telerik.Reporting.Drawing.Unit.Point(8.0R)
        resources.ApplyResources(Me.TextBox1, "TextBox1")
        '
        'TextBox2
        '
        Me.TextBox2.Location = New Telerik.Reporting.Drawing.PointU(Telerik.Reporting.Drawing.Unit.Cm(1.0R), Telerik.Reporting.Drawing.Unit.Cm(3.0R))
        Me.TextBox2.Name = "TextBox2"
        Me.TextBox2.Size = New Telerik.Reporting.Drawing.SizeU(Telerik.Reporting.Drawing.Unit.Cm(3.200000524520874R), Telerik.Reporting.Drawing.Unit.Cm(0.39999982714653015R))
        Me.TextBox2.Style.Font.Italic = True
        Me.TextBox2.Style.Font.Name = "Verdana"
        Me.TextBox2.Style.Font.Size = Telerik.Reporting.Drawing.Unit.Point(8.0R)
        resources.ApplyResources(Me.TextBox2, "TextBox2")
        '
        'TextBox3
        '
        Me.TextBox3.Location = New Telerik.Reporting.Drawing.PointU(Telerik.Reporting.Drawing.Unit.Cm(4.199999809265137R), Telerik.Reporting.Drawing.Unit.Cm(3.0R))
        Me.TextBox3.Name = "TextBox3"
        Me.TextBox3.Size = New Telerik.Reporting.Drawing.SizeU(Telerik.Reporting.Drawing.Unit.Cm(1.4999994039535522R), Telerik.Reporting.Drawing.Unit.Cm(0.39999982714653015R))
        Me.TextBox3.Style.Font.Italic = True
        Me.TextBox3.Style.Font.Name = "Verdana"
        Me.TextBox3.Style.Font.Size = Telerik.Reporting.Drawing.Unit.Point(8.0R)
        resources.ApplyResources(Me.TextBox3, "TextBox3")
        '
        'TextBox4
        '
        Me.TextBox4.Location = New Telerik.Reporting.Drawing.PointU(Telerik.Reporting.Drawing.Unit.Cm(5.699999809265137R), Telerik.Reporting.Drawing.Unit.Cm(3.0R))
        Me.TextBox4.Name = "TextBox4"
        Me.TextBox4.Size = New Telerik.Reporting.Drawing.SizeU(Telerik.Reporting.Drawing.Unit.Cm(2.8000006675720215R), Telerik.Reporting.Drawing.Unit.Cm(0.4000001847743988R))
        Me.TextBox4.Style.Font.Italic = True
        Me.TextBox4.Style.Font.Name = "Verdana"
        Me.TextBox4.Style.Font.Size = Telerik.Reporting.Drawing.Unit.Point(8.0R)
        resources.ApplyResources(Me.TextBox4, "TextBox4")
        '
        'TextBox5
        '
        Me.TextBox5.Location = New Telerik.Reporting.Drawing.PointU(Telerik.Reporting.Drawing.Unit.Cm(8.500000953674316R), Telerik.Reporting.Drawing.Unit.Cm(3.0R))
        Me.TextBox5.Name = "TextBox5"
        Me.TextBox5.Size = New Telerik.Reporting.Drawing.SizeU(Telerik.Reporting.Drawing.Unit.Cm(1.699999451637268R), Telerik.Reporting.Drawing.Unit.Cm(0.39999982714653015R))
        Me.TextBox5.Style.Font.Italic = True
        Me.TextBox5.Style.Font.Name = "Verdana"
        Me.TextBox5.Style.Font.Size = Telerik.Reporting.Drawing.Unit.Point(8.0R)
        resources.ApplyResources(Me.TextBox5, "TextBox5")
        '
        'Shape1
        '
        Me.Shape1.Location = New Telerik.Reporting.Drawing.PointU(Telerik.Reporting.Drawing.Unit.Cm(0.02655513770878315R), Telerik.Reporting.Drawing.Unit.Cm(3.500000476837158R))
        Me.Shape1.Name = "Shape1"
        Me.Shape1.ShapeType = New Telerik.Reporting.Drawing.Shapes.LineShape(Telerik.Reporting.Drawing.Shapes.LineDirection.EW)
        Me.Shape1.Size = New Telerik.Reporting.Drawing.SizeU(Telerik.Reporting.Drawing.Unit.Cm(15.673444747924805R), Telerik.Reporting.Drawing.Unit.Cm(0.15449807047843933R))
        '
        'pbLogo
        '
        Me.pbLogo.Location = New Telerik.Reporting.Drawing.PointU(Telerik.Reporting.Drawing.Unit.Cm(0.0265550147742033R), Telerik.Reporting.Drawing.Unit.Cm(0.019387759268283844R))
        Me.pbLogo.MimeType = "image/png"
        Me.pbLogo.Name = "pbLogo"
        Me.pbLogo.Size = New Telerik.Reporting.Drawing.SizeU(Telerik.Reporting.Drawing.Unit.Cm(15.673444747924805R), Telerik.Reporting.Drawing.Unit.Cm(2.041837215423584R))
        Me.pbLogo.Sizing = Telerik.Reporting.Drawing.ImageSizeMode.ScaleProportional
        Me.pbLogo.Value = resources.GetObject("pbLogo.Value")
        '
        'TextBox11
        '
        Me.TextBox11.Location = New Telerik.Reporting.Drawing.PointU(Telerik.Reporting.Drawing.Unit.Cm(0.2468896210193634R), Telerik.Reporting.Drawing.Unit.Cm(2.1000003814697266R))
        Me.TextBox11.Name = "TextBox11"
        Me.TextBox11.Size = New Telerik.Reporting.Drawing.SizeU(Telerik.Reporting.Drawing.Unit.Cm(8.179765701293945R), Telerik.Reporting.Drawing.Unit.Cm(0.6000002026557922R))
        Me.TextBox11.Style.Font.Bold = True
        Me.TextBox11.Style.Font.Name = "Verdana"
        Me.TextBox11.Style.Font.Size = Telerik.Reporting.Drawing.Unit.Point(12.0R)
        resources.ApplyResources(Me.TextBox11, "TextBox11")
        '
        'TextBox14
        '
        Me.TextBox14.Location = New Telerik.Reporting.Drawing.PointU(Telerik.Reporting.Drawing.Unit.Cm(14.000000953674316R), Telerik.Reporting.Drawing.Unit.Cm(3.0000009536743164R))
        Me.TextBox14.Name = "TextBox14"
        Me.TextBox14.Size = New Telerik.Reporting.Drawing.SizeU(Telerik.Reporting.Drawing.Unit.Cm(1.699999451637268R), Telerik.Reporting.Drawing.Unit.Cm(0.39999982714653015R))
        Me.TextBox14.Style.Font.Italic = True
        Me.TextBox14.Style.Font.Name = "Verdana"
        Me.TextBox14.Style.Font.Size = Telerik.Reporting.Drawing.Unit.Point(8.0R)
        resources.ApplyResources(Me.TextBox14, "TextBox14")
        '
        'TextBox12
        '
        Me.TextBox12.Location = New Telerik.Reporting.Drawing.PointU(Telerik.Reporting.Drawing.Unit.Cm(12.40000057220459R), Telerik.Reporting.Drawing.Unit.Cm(3.0R))
        Me.TextBox12.Name = "TextBox12"
        Me.TextBox12.Size = New Telerik.Reporting.Drawing.SizeU(Telerik.Reporting.Drawing.Unit.Cm(1.3999996185302734R), Telerik.Reporting.Drawing.Unit.Cm(0.39999982714653015R))
        Me.TextBox12.Style.Font.Italic = True
        Me.TextBox12.Style.Font.Name = "Verdana"
        Me.TextBox12.Style.Font.Size = Telerik.Reporting.Drawing.Unit.Point(8.0R)
        resources.ApplyResources(Me.TextBox12, "TextBox12")
        '
        'TextBox13
        '
        Me.TextBox13.Location = New Telerik.Reporting.Drawing.PointU(Telerik.Reporting.Drawing.Unit.Cm(10.5R), Telerik.Reporting.Drawing.Unit.Cm(3.0R))
        Me.TextBox13.Name = "TextBox13"
        Me.TextBox13.Size = New Telerik.Reporting.Drawing.SizeU(Telerik.Reporting.Drawing.Unit.Cm(1.2999993562698364R), Telerik.Reporting.Drawing.Unit.Cm(0.39999982714653015R))
        Me.TextBox13.Style.Font.Italic = True
        Me.TextBox13.Style.Font.Name = "Verdana"
        Me.TextBox13.Style.Font.Size = Telerik.Reporting.Drawing.Unit.Point(8.0R)
        resources.ApplyResources(Me.TextBox13, "TextBox13")
        '
        'DetailSection1
        '
        Me.DetailSection1.Height = Telerik.Reporting.Drawing.Unit.Cm(0.6455020904541016R)
        Me.DetailSection1.Items.AddRange(New Telerik.Reporting.ReportItemBase() {Me.TextBox6, Me.TextBox7, Me.TextBox8, Me.TextBox9, Me.TextBox10, Me.TextBox15, Me.TextBox16, Me.TextBox17})
        Me.DetailSection1.Name = "DetailSection1"
        '
        'TextBox6
        '
        Me.TextBox6.Location = New Telerik.Reporting.Drawing.PointU(Telerik.Reporting.Drawing.Unit.Cm(0.02655513770878315R), Telerik.Reporting.Drawing.Unit.Cm(0.0531102754175663R))
        Me.TextBox6.Name = "TextBox6"
        Me.TextBox6.Size = New Telerik.Reporting.Drawing.SizeU(Telerik.Reporting.Drawing.Unit.Cm(2.0734450817108154R), Telerik.Reporting.Drawing.Unit.Cm(0.43362194299697876R))
        Me.TextBox6.Style.Font.Name = "Verdana"
        Me.TextBox6.Style.Font.Size = Telerik.Reporting.Drawing.Unit.Point(8.0R)
        resources.ApplyResources(Me.TextBox6, "TextBox6")
        '
        'TextBox7
        '
        Me.TextBox7.Format = "{0:N1}"
        Me.TextBox7.Location = New Telerik.Reporting.Drawing.PointU(Telerik.Reporting.Drawing.Unit.Cm(2.1000001430511475R), Telerik.Reporting.Drawing.Unit.Cm(0.0531102754175663R))
        Me.TextBox7.Name = "TextBox7"
        Me.TextBox7.Size = New Telerik.Reporting.Drawing.SizeU(Telerik.Reporting.Drawing.Unit.Cm(1.999999761581421R), Telerik.Reporting.Drawing.Unit.Cm(0.43362194299697876R))
        Me.TextBox7.Style.Font.Name = "Verdana"
        Me.TextBox7.Style.Font.Size = Telerik.Reporting.Drawing.Unit.Point(8.0R)
        resources.ApplyResources(Me.TextBox7, "TextBox7")
        '
        'TextBox8
        '
        Me.TextBox8.Location = New Telerik.Reporting.Drawing.PointU(Telerik.Reporting.Drawing.Unit.Cm(4.200000762939453R), Telerik.Reporting.Drawing.Unit.Cm(0.018946733325719833R))
        Me.TextBox8.Name = "TextBox8"
        Me.TextBox8.Size = New Telerik.Reporting.Drawing.SizeU(Telerik.Reporting.Drawing.Unit.Cm(1.5000009536743164R), Telerik.Reporting.Drawing.Unit.Cm(0.4336215853691101R))
        Me.TextBox8.Style.Font.Name = "Verdana"
        Me.TextBox8.Style.Font.Size = Telerik.Reporting.Drawing.Unit.Point(8.0R)
        resources.ApplyResources(Me.TextBox8, "TextBox8")
        '
        'TextBox9
        '
        Me.TextBox9.Location = New Telerik.Reporting.Drawing.PointU(Telerik.Reporting.Drawing.Unit.Cm(6.300000190734863R), Telerik.Reporting.Drawing.Unit.Cm(0.018946299329400063R))
        Me.TextBox9.Name = "TextBox9"
        Me.TextBox9.Size = New Telerik.Reporting.Drawing.SizeU(Telerik.Reporting.Drawing.Unit.Cm(1.699999451637268R), Telerik.Reporting.Drawing.Unit.Cm(0.4336216449737549R))
        Me.TextBox9.Style.Font.Name = "Verdana"
        Me.TextBox9.Style.Font.Size = Telerik.Reporting.Drawing.Unit.Point(8.0R)
        resources.ApplyResources(Me.TextBox9, "TextBox9")
        '
        'TextBox10
        '
        Me.TextBox10.Format = "{0:N0}"
        Me.TextBox10.Location = New Telerik.Reporting.Drawing.PointU(Telerik.Reporting.Drawing.Unit.Cm(8.500000953674316R), Telerik.Reporting.Drawing.Unit.Cm(0.006440611556172371R))
        Me.TextBox10.Name = "TextBox10"
        Me.TextBox10.Size = New Telerik.Reporting.Drawing.SizeU(Telerik.Reporting.Drawing.Unit.Cm(1.2999993562698364R), Telerik.Reporting.Drawing.Unit.Cm(0.43362194299697876R))
        Me.TextBox10.Style.Font.Name = "Verdana"
        Me.TextBox10.Style.Font.Size = Telerik.Reporting.Drawing.Unit.Point(8.0R)
        resources.ApplyResources(Me.TextBox10, "TextBox10")
        '
        'TextBox15
        '
        Me.TextBox15.Location = New Telerik.Reporting.Drawing.PointU(Telerik.Reporting.Drawing.Unit.Cm(14.09999942779541R), Telerik.Reporting.Drawing.Unit.Cm(0.006441494449973106R))
        Me.TextBox15.Name = "TextBox15"
        Me.TextBox15.Size = New Telerik.Reporting.Drawing.SizeU(Telerik.Reporting.Drawing.Unit.Cm(1.6000003814697266R), Telerik.Reporting.Drawing.Unit.Cm(0.43362194299697876R))
        Me.TextBox15.Style.Font.Name = "Verdana"
        Me.TextBox15.Style.Font.Size = Telerik.Reporting.Drawing.Unit.Point(8.0R)
        resources.ApplyResources(Me.TextBox15, "TextBox15")
        '
        'TextBox16
        '
        Me.TextBox16.Format = "{0:N1}"
        Me.TextBox16.Location = New Telerik.Reporting.Drawing.PointU(Telerik.Reporting.Drawing.Unit.Cm(10.199999809265137R), Telerik.Reporting.Drawing.Unit.Cm(0.045501913875341415R))
        Me.TextBox16.Name = "TextBox16"
        Me.TextBox16.Size = New Telerik.Reporting.Drawing.SizeU(Telerik.Reporting.Drawing.Unit.Cm(1.699999451637268R), Telerik.Reporting.Drawing.Unit.Cm(0.4336216449737549R))
        Me.TextBox16.Style.Font.Name = "Verdana"
        Me.TextBox16.Style.Font.Size = Telerik.Reporting.Drawing.Unit.Point(8.0R)
        resources.ApplyResources(Me.TextBox16, "TextBox16")
        '
        'TextBox17
        '
        Me.TextBox17.Format = "{0:N1}"
        Me.TextBox17.Location = New Telerik.Reporting.Drawing.PointU(Telerik.Reporting.Drawing.Unit.Cm(12.200000762939453R), Telerik.Reporting.Drawing.Unit.Cm(0.045501913875341415R))
        Me.TextBox17.Name = "TextBox17"
        Me.TextBox17.Size = New Telerik.Reporting.Drawing.SizeU(Telerik.Reporting.Drawing.Unit.Cm(1.699999451637268R), Telerik.Reporting.Drawing.Unit.Cm(0.4336216449737549R))
        Me.TextBox17.Style.Font.Name = "Verdana"
        Me.TextBox17.Style.Font.Size = Telerik.Reporting.Drawing.Unit.Point(8.0R)
        resources.ApplyResources(Me.TextBox17, "TextBox17")
        '
        'PageFooterSection1
        '
        Me.PageFooterSection1.Height = Telerik.Reporting.Drawing.Unit.Cm(0.707166850566864R)
        Me.PageFooterSection1.Items.AddRange(New Telerik.Reporting.ReportItemBase() {Me.currentTimeTextBox, Me.txtSW})
        Me.PageFooterSection1.Name = "PageFooterSection1"
        '
        'currentTimeTextBox
        '
        Me.currentTimeTextBox.Location = New Telerik.Reporting.Drawing.PointU(Telerik.Reporting.Drawing.Unit.Cm(0.02655516192317009R), Telerik.Reporting.Drawing.Unit.Cm(0.019387759268283844R))
        Me.currentTimeTextBox.Name = "currentTimeTextBox"
        Me.currentTimeTextBox.Size = New Telerik.Reporting.Drawing.SizeU(Telerik.Reporting.Drawing.Unit.Cm(4.073444843292236R), Telerik.Reporting.Drawing.Unit.Cm(0.43362173438072205R))
        Me.currentTimeTextBox.Style.Font.Name = "Verdana"
        Me.currentTimeTextBox.Style.Font.Size = Telerik.Reporting.Drawing.Unit.Point(8.0R)
        Me.currentTimeTextBox.StyleName = "PageInfo"
        resources.ApplyResources(Me.currentTimeTextBox, "currentTimeTextBox")
        '
        'txtSW
        '
        Me.txtSW.Location = New Telerik.Reporting.Drawing.PointU(Telerik.Reporting.Drawing.Unit.Cm(4.700002193450928R), Telerik.Reporting.Drawing.Unit.Cm(0.019387759268283844R))
        Me.txtSW.Name = "txtSW"
        Me.txtSW.Size = New Telerik.Reporting.Drawing.SizeU(Telerik.Reporting.Drawing.Unit.Cm(5.799998760223389R), Telerik.Reporting.Drawing.Unit.Cm(0.447089821100235R))
        '
        'repCalibration
        '
        Me.Items.AddRange(New Telerik.Reporting.ReportItemBase() {Me.PageHeaderSection1, Me.DetailSection1, Me.PageFooterSection1})
        Me.Name = "repCalibration"
        Me.PageSettings.Landscape = False
        Me.PageSettings.Margins.Bottom = Telerik.Reporting.Drawing.Unit.Cm(2.539682626724243R)
        Me.PageSettings.Margins.Left = Telerik.Reporting.Drawing.Unit.Cm(2.539682626724243R)
        Me.PageSettings.Margins.Right = Telerik.Reporting.Drawing.Unit.Cm(2.539682626724243R)
        Me.PageSettings.Margins.Top = Telerik.Reporting.Drawing.Unit.Cm(1.0R)
        Me.PageSettings.PaperKind = System.Drawing.Printing.PaperKind.A4
        ReportParameter1.Name = "Serial"
        Me.ReportParameters.Add(ReportParameter1)
        Me.Style.BackgroundColor = System.Drawing.Color.White
        Me.Width = Telerik.Reporting.Drawing.Unit.Cm(15.765432357788086R)
        CType(Me, System.ComponentModel.ISupportInitialize).EndInit()

    End Sub

    Friend WithEvents PageHeaderSection1 As Telerik.Reporting.PageHeaderSection
    Friend WithEvents DetailSection1 As Telerik.Reporting.DetailSection
    Friend WithEvents PageFooterSection1 As Telerik.Reporting.PageFooterSection
    Friend WithEvents TextBox1 As Telerik.Reporting.TextBox
    Friend WithEvents TextBox2 As Telerik.Reporting.TextBox
    Friend WithEvents TextBox3 As Telerik.Reporting.TextBox
    Friend WithEvents TextBox4 As Telerik.Reporting.TextBox
    Friend WithEvents TextBox5 As Telerik.Reporting.TextBox
    Friend WithEvents Shape1 As Telerik.Reporting.Shape
    Friend WithEvents TextBox6 As Telerik.Reporting.TextBox
    Friend WithEvents TextBox7 As Telerik.Reporting.TextBox
    Friend WithEvents TextBox8 As Telerik.Reporting.TextBox
    Friend WithEvents TextBox9 As Telerik.Reporting.TextBox
    Friend WithEvents TextBox10 As Telerik.Reporting.TextBox
    Friend WithEvents currentTimeTextBox As Telerik.Reporting.TextBox
    Friend WithEvents pbLogo As Telerik.Reporting.PictureBox
    Friend WithEvents TextBox11 As Telerik.Reporting.TextBox
    Friend WithEvents TextBox14 As Telerik.Reporting.TextBox
    Friend WithEvents TextBox15 As Telerik.Reporting.TextBox
    Friend WithEvents TextBox12 As Telerik.Reporting.TextBox
    Friend WithEvents TextBox13 As Telerik.Reporting.TextBox
    Friend WithEvents TextBox16 As Telerik.Reporting.TextBox
    Friend WithEvents TextBox17 As Telerik.Reporting.TextBox
    Friend WithEvents txtSW As Telerik.Reporting.TextBox
End Class
