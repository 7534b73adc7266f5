Partial Class repCells
    Inherits Telerik.Reporting.Report
    Friend WithEvents PageHeaderSection1 As Telerik.Reporting.PageHeaderSection
    Friend WithEvents DetailSection1 As Telerik.Reporting.DetailSection
    Friend WithEvents PageFooterSection1 As Telerik.Reporting.PageFooterSection
    Friend WithEvents TextBox11 As Telerik.Reporting.TextBox
    Friend WithEvents pbLogo As Telerik.Reporting.PictureBox
    Friend WithEvents Shape1 As Telerik.Reporting.Shape
    Friend WithEvents TextBox5 As Telerik.Reporting.TextBox
    Friend WithEvents TextBox4 As Telerik.Reporting.TextBox
    Friend WithEvents TextBox3 As Telerik.Reporting.TextBox
    Friend WithEvents TextBox2 As Telerik.Reporting.TextBox
    Friend WithEvents TextBox1 As Telerik.Reporting.TextBox
    Friend WithEvents TextBox6 As Telerik.Reporting.TextBox
    Friend WithEvents TextBox8 As Telerik.Reporting.TextBox
    Friend WithEvents currentTimeTextBox As Telerik.Reporting.TextBox
    Friend WithEvents TextBox9 As Telerik.Reporting.TextBox
    Friend WithEvents TextBox10 As Telerik.Reporting.TextBox
    Friend WithEvents TextBox12 As Telerik.Reporting.TextBox
    Friend WithEvents TextBox14 As Telerik.Reporting.TextBox
    Friend WithEvents TextBox7 As Telerik.Reporting.TextBox
    Friend WithEvents TextBox13 As Telerik.Reporting.TextBox
    Friend WithEvents TextBox15 As Telerik.Reporting.TextBox
    Friend WithEvents txtSW As Telerik.Reporting.TextBox

    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(repCells))
        Dim ReportParameter1 As Telerik.Reporting.ReportParameter = New Telerik.Reporting.ReportParameter()
        Me.PageHeaderSection1 = New Telerik.Reporting.PageHeaderSection()
        Me.TextBox11 = New Telerik.Reporting.TextBox()
        Me.pbLogo = New Telerik.Reporting.PictureBox()
        Me.Shape1 = New Telerik.Reporting.Shape()
        Me.TextBox5 = New Telerik.Reporting.TextBox()
        Me.TextBox4 = New Telerik.Reporting.TextBox()
        Me.TextBox3 = New Telerik.Reporting.TextBox()
        Me.TextBox2 = New Telerik.Reporting.TextBox()
        Me.TextBox1 = New Telerik.Reporting.TextBox()
        Me.TextBox6 = New Telerik.Reporting.TextBox()
        Me.TextBox14 = New Telerik.Reporting.TextBox()
        Me.DetailSection1 = New Telerik.Reporting.DetailSection()
        Me.TextBox8 = New Telerik.Reporting.TextBox()
        Me.TextBox9 = New Telerik.Reporting.TextBox()
        Me.TextBox10 = New Telerik.Reporting.TextBox()
        Me.TextBox12 = New Telerik.Reporting.TextBox()
        Me.TextBox7 = New Telerik.Reporting.TextBox()
        Me.TextBox13 = New Telerik.Reporting.TextBox()
        Me.TextBox15 = New Telerik.Reporting.TextBox()
        Me.PageFooterSection1 = New Telerik.Reporting.PageFooterSection()
        Me.currentTimeTextBox = New Telerik.Reporting.TextBox()
        Me.txtSW = New Telerik.Reporting.TextBox()
        CType(Me, System.ComponentModel.ISupportInitialize).BeginInit()
        '
        'PageHeaderSection1
        '
        Me.PageHeaderSection1.Height = Telerik.Reporting.Drawing.Unit.Cm(4.099999904632568R)
        Me.PageHeaderSection1.Items.AddRange(New Telerik.Reporting.ReportItemBase() {Me.TextBox11, Me.pbLogo, Me.Shape1, Me.TextBox5, Me.TextBox4, Me.TextBox3, Me.TextBox2, Me.TextBox1, Me.TextBox6, Me.TextBox14})
        Me.PageHeaderSection1.Name = "PageHeaderSection1"
        '
        'TextBox11
        '
        Me.TextBox11.Location = New Telerik.Reporting.Drawing.PointU(Telerik.Reporting.Drawing.Unit.Cm(0.23819515109062195R), Telerik.Reporting.Drawing.Unit.Cm(2.1000001430511475R))
        Me.TextBox11.Name = "TextBox11"
        Me.TextBox11.Size = New Telerik.Reporting.Drawing.SizeU(Telerik.Reporting.Drawing.Unit.Cm(8.179765701293945R), Telerik.Reporting.Drawing.Unit.Cm(0.6000002026557922R))
        Me.TextBox11.Style.Font.Bold = True
        Me.TextBox11.Style.Font.Name = "Verdana"
        Me.TextBox11.Style.Font.Size = Telerik.Reporting.Drawing.Unit.Point(12.0R)
        resources.ApplyResources(Me.TextBox11, "TextBox11")
        '
        'pbLogo
        '
        Me.pbLogo.Location = New Telerik.Reporting.Drawing.PointU(Telerik.Reporting.Drawing.Unit.Cm(0.026554936543107033R), Telerik.Reporting.Drawing.Unit.Cm(0.02655513770878315R))
        Me.pbLogo.MimeType = "image/png"
        Me.pbLogo.Name = "pbLogo"
        Me.pbLogo.Size = New Telerik.Reporting.Drawing.SizeU(Telerik.Reporting.Drawing.Unit.Cm(15.073445320129395R), Telerik.Reporting.Drawing.Unit.Cm(2.0203349590301514R))
        Me.pbLogo.Sizing = Telerik.Reporting.Drawing.ImageSizeMode.Stretch
        Me.pbLogo.Value = resources.GetObject("pbLogo.Value")
        '
        'Shape1
        '
        Me.Shape1.Location = New Telerik.Reporting.Drawing.PointU(Telerik.Reporting.Drawing.Unit.Cm(0.026554936543107033R), Telerik.Reporting.Drawing.Unit.Cm(3.9000000953674316R))
        Me.Shape1.Name = "Shape1"
        Me.Shape1.ShapeType = New Telerik.Reporting.Drawing.Shapes.LineShape(Telerik.Reporting.Drawing.Shapes.LineDirection.EW)
        Me.Shape1.Size = New Telerik.Reporting.Drawing.SizeU(Telerik.Reporting.Drawing.Unit.Cm(14.973444938659668R), Telerik.Reporting.Drawing.Unit.Cm(0.15449807047843933R))
        '
        'TextBox5
        '
        Me.TextBox5.Location = New Telerik.Reporting.Drawing.PointU(Telerik.Reporting.Drawing.Unit.Cm(10.699999809265137R), Telerik.Reporting.Drawing.Unit.Cm(2.9201059341430664R))
        Me.TextBox5.Name = "TextBox5"
        Me.TextBox5.Size = New Telerik.Reporting.Drawing.SizeU(Telerik.Reporting.Drawing.Unit.Cm(2.000002145767212R), Telerik.Reporting.Drawing.Unit.Cm(0.8798941969871521R))
        Me.TextBox5.Style.Font.Italic = True
        Me.TextBox5.Style.Font.Name = "Verdana"
        resources.ApplyResources(Me.TextBox5, "TextBox5")
        '
        'TextBox4
        '
        Me.TextBox4.Location = New Telerik.Reporting.Drawing.PointU(Telerik.Reporting.Drawing.Unit.Cm(8.5R), Telerik.Reporting.Drawing.Unit.Cm(2.9201059341430664R))
        Me.TextBox4.Name = "TextBox4"
        Me.TextBox4.Size = New Telerik.Reporting.Drawing.SizeU(Telerik.Reporting.Drawing.Unit.Cm(2.0000007152557373R), Telerik.Reporting.Drawing.Unit.Cm(0.8798941969871521R))
        Me.TextBox4.Style.Font.Italic = True
        Me.TextBox4.Style.Font.Name = "Verdana"
        resources.ApplyResources(Me.TextBox4, "TextBox4")
        '
        'TextBox3
        '
        Me.TextBox3.Location = New Telerik.Reporting.Drawing.PointU(Telerik.Reporting.Drawing.Unit.Cm(6.299999713897705R), Telerik.Reporting.Drawing.Unit.Cm(2.9201059341430664R))
        Me.TextBox3.Name = "TextBox3"
        Me.TextBox3.Size = New Telerik.Reporting.Drawing.SizeU(Telerik.Reporting.Drawing.Unit.Cm(2.1000001430511475R), Telerik.Reporting.Drawing.Unit.Cm(0.8798941969871521R))
        Me.TextBox3.Style.Font.Italic = True
        Me.TextBox3.Style.Font.Name = "Verdana"
        resources.ApplyResources(Me.TextBox3, "TextBox3")
        '
        'TextBox2
        '
        Me.TextBox2.Location = New Telerik.Reporting.Drawing.PointU(Telerik.Reporting.Drawing.Unit.Cm(4.299999713897705R), Telerik.Reporting.Drawing.Unit.Cm(2.9201059341430664R))
        Me.TextBox2.Name = "TextBox2"
        Me.TextBox2.Size = New Telerik.Reporting.Drawing.SizeU(Telerik.Reporting.Drawing.Unit.Cm(1.9000002145767212R), Telerik.Reporting.Drawing.Unit.Cm(0.5999998450279236R))
        Me.TextBox2.Style.Font.Italic = True
        Me.TextBox2.Style.Font.Name = "Verdana"
        resources.ApplyResources(Me.TextBox2, "TextBox2")
        '
        'TextBox1
        '
        Me.TextBox1.Location = New Telerik.Reporting.Drawing.PointU(Telerik.Reporting.Drawing.Unit.Cm(1.5999999046325684R), Telerik.Reporting.Drawing.Unit.Cm(2.9201059341430664R))
        Me.TextBox1.Name = "TextBox1"
        Me.TextBox1.Size = New Telerik.Reporting.Drawing.SizeU(Telerik.Reporting.Drawing.Unit.Cm(2.0999996662139893R), Telerik.Reporting.Drawing.Unit.Cm(0.5999998450279236R))
        Me.TextBox1.Style.Font.Italic = True
        Me.TextBox1.Style.Font.Name = "Verdana"
        resources.ApplyResources(Me.TextBox1, "TextBox1")
        '
        'TextBox6
        '
        Me.TextBox6.Location = New Telerik.Reporting.Drawing.PointU(Telerik.Reporting.Drawing.Unit.Cm(0.02655513770878315R), Telerik.Reporting.Drawing.Unit.Cm(2.9201059341430664R))
        Me.TextBox6.Name = "TextBox6"
        Me.TextBox6.Size = New Telerik.Reporting.Drawing.SizeU(Telerik.Reporting.Drawing.Unit.Cm(1.473444938659668R), Telerik.Reporting.Drawing.Unit.Cm(0.5999998450279236R))
        Me.TextBox6.Style.Font.Italic = True
        Me.TextBox6.Style.Font.Name = "Verdana"
        resources.ApplyResources(Me.TextBox6, "TextBox6")
        '
        'TextBox14
        '
        Me.TextBox14.Location = New Telerik.Reporting.Drawing.PointU(Telerik.Reporting.Drawing.Unit.Cm(12.90000057220459R), Telerik.Reporting.Drawing.Unit.Cm(2.90191650390625R))
        Me.TextBox14.Name = "TextBox14"
        Me.TextBox14.Size = New Telerik.Reporting.Drawing.SizeU(Telerik.Reporting.Drawing.Unit.Cm(2.1000008583068848R), Telerik.Reporting.Drawing.Unit.Cm(0.5999998450279236R))
        Me.TextBox14.Style.Font.Italic = True
        Me.TextBox14.Style.Font.Name = "Verdana"
        resources.ApplyResources(Me.TextBox14, "TextBox14")
        '
        'DetailSection1
        '
        Me.DetailSection1.Height = Telerik.Reporting.Drawing.Unit.Cm(0.8326030969619751R)
        Me.DetailSection1.Items.AddRange(New Telerik.Reporting.ReportItemBase() {Me.TextBox8, Me.TextBox9, Me.TextBox10, Me.TextBox12, Me.TextBox7, Me.TextBox13, Me.TextBox15})
        Me.DetailSection1.Name = "DetailSection1"
        '
        'TextBox8
        '
        Me.TextBox8.Location = New Telerik.Reporting.Drawing.PointU(Telerik.Reporting.Drawing.Unit.Cm(0.02655513770878315R), Telerik.Reporting.Drawing.Unit.Cm(0.08561351150274277R))
        Me.TextBox8.Name = "TextBox8"
        Me.TextBox8.Size = New Telerik.Reporting.Drawing.SizeU(Telerik.Reporting.Drawing.Unit.Cm(1.473444938659668R), Telerik.Reporting.Drawing.Unit.Cm(0.5999998450279236R))
        Me.TextBox8.Style.Font.Name = "Verdana"
        resources.ApplyResources(Me.TextBox8, "TextBox8")
        '
        'TextBox9
        '
        Me.TextBox9.Location = New Telerik.Reporting.Drawing.PointU(Telerik.Reporting.Drawing.Unit.Cm(1.7000000476837158R), Telerik.Reporting.Drawing.Unit.Cm(0.08561351150274277R))
        Me.TextBox9.Name = "TextBox9"
        Me.TextBox9.Size = New Telerik.Reporting.Drawing.SizeU(Telerik.Reporting.Drawing.Unit.Cm(2.799999713897705R), Telerik.Reporting.Drawing.Unit.Cm(0.6000002026557922R))
        Me.TextBox9.Style.Font.Name = "Verdana"
        resources.ApplyResources(Me.TextBox9, "TextBox9")
        '
        'TextBox10
        '
        Me.TextBox10.Format = "{0:N2}"
        Me.TextBox10.Location = New Telerik.Reporting.Drawing.PointU(Telerik.Reporting.Drawing.Unit.Cm(4.700000286102295R), Telerik.Reporting.Drawing.Unit.Cm(0.08561351150274277R))
        Me.TextBox10.Name = "TextBox10"
        Me.TextBox10.Size = New Telerik.Reporting.Drawing.SizeU(Telerik.Reporting.Drawing.Unit.Cm(1.2736443281173706R), Telerik.Reporting.Drawing.Unit.Cm(0.6000002026557922R))
        Me.TextBox10.Style.Font.Name = "Verdana"
        resources.ApplyResources(Me.TextBox10, "TextBox10")
        '
        'TextBox12
        '
        Me.TextBox12.Location = New Telerik.Reporting.Drawing.PointU(Telerik.Reporting.Drawing.Unit.Cm(6.59999942779541R), Telerik.Reporting.Drawing.Unit.Cm(0.08561351150274277R))
        Me.TextBox12.Name = "TextBox12"
        Me.TextBox12.Size = New Telerik.Reporting.Drawing.SizeU(Telerik.Reporting.Drawing.Unit.Cm(1.6000003814697266R), Telerik.Reporting.Drawing.Unit.Cm(0.6000002026557922R))
        Me.TextBox12.Style.Font.Name = "Verdana"
        resources.ApplyResources(Me.TextBox12, "TextBox12")
        '
        'TextBox7
        '
        Me.TextBox7.Location = New Telerik.Reporting.Drawing.PointU(Telerik.Reporting.Drawing.Unit.Cm(8.800000190734863R), Telerik.Reporting.Drawing.Unit.Cm(0.08561310917139053R))
        Me.TextBox7.Name = "TextBox7"
        Me.TextBox7.Size = New Telerik.Reporting.Drawing.SizeU(Telerik.Reporting.Drawing.Unit.Cm(1.6000003814697266R), Telerik.Reporting.Drawing.Unit.Cm(0.6000002026557922R))
        Me.TextBox7.Style.Font.Name = "Verdana"
        resources.ApplyResources(Me.TextBox7, "TextBox7")
        '
        'TextBox13
        '
        Me.TextBox13.Location = New Telerik.Reporting.Drawing.PointU(Telerik.Reporting.Drawing.Unit.Cm(11.000001907348633R), Telerik.Reporting.Drawing.Unit.Cm(0.08561351150274277R))
        Me.TextBox13.Name = "TextBox13"
        Me.TextBox13.Size = New Telerik.Reporting.Drawing.SizeU(Telerik.Reporting.Drawing.Unit.Cm(1.6000003814697266R), Telerik.Reporting.Drawing.Unit.Cm(0.6000002026557922R))
        Me.TextBox13.Style.Font.Name = "Verdana"
        resources.ApplyResources(Me.TextBox13, "TextBox13")
        '
        'TextBox15
        '
        Me.TextBox15.Location = New Telerik.Reporting.Drawing.PointU(Telerik.Reporting.Drawing.Unit.Cm(13.40000057220459R), Telerik.Reporting.Drawing.Unit.Cm(0.0856139212846756R))
        Me.TextBox15.Name = "TextBox15"
        Me.TextBox15.Size = New Telerik.Reporting.Drawing.SizeU(Telerik.Reporting.Drawing.Unit.Cm(1.6000003814697266R), Telerik.Reporting.Drawing.Unit.Cm(0.6000002026557922R))
        Me.TextBox15.Style.Font.Name = "Verdana"
        resources.ApplyResources(Me.TextBox15, "TextBox15")
        '
        'PageFooterSection1
        '
        Me.PageFooterSection1.Height = Telerik.Reporting.Drawing.Unit.Cm(0.7591586709022522R)
        Me.PageFooterSection1.Items.AddRange(New Telerik.Reporting.ReportItemBase() {Me.currentTimeTextBox, Me.txtSW})
        Me.PageFooterSection1.Name = "PageFooterSection1"
        '
        'currentTimeTextBox
        '
        Me.currentTimeTextBox.Location = New Telerik.Reporting.Drawing.PointU(Telerik.Reporting.Drawing.Unit.Cm(0.026455026119947433R), Telerik.Reporting.Drawing.Unit.Cm(0.02655513770878315R))
        Me.currentTimeTextBox.Name = "currentTimeTextBox"
        Me.currentTimeTextBox.Size = New Telerik.Reporting.Drawing.SizeU(Telerik.Reporting.Drawing.Unit.Cm(4.473545074462891R), Telerik.Reporting.Drawing.Unit.Cm(0.6000000238418579R))
        Me.currentTimeTextBox.Style.Font.Name = "Verdana"
        Me.currentTimeTextBox.StyleName = "PageInfo"
        resources.ApplyResources(Me.currentTimeTextBox, "currentTimeTextBox")
        '
        'txtSW
        '
        Me.txtSW.Location = New Telerik.Reporting.Drawing.PointU(Telerik.Reporting.Drawing.Unit.Cm(4.894179821014404R), Telerik.Reporting.Drawing.Unit.Cm(0.05787238851189613R))
        Me.txtSW.Name = "txtSW"
        Me.txtSW.Size = New Telerik.Reporting.Drawing.SizeU(Telerik.Reporting.Drawing.Unit.Cm(5.199999809265137R), Telerik.Reporting.Drawing.Unit.Cm(0.5999998450279236R))
        '
        'repCells
        '
        Me.Items.AddRange(New Telerik.Reporting.ReportItemBase() {Me.PageHeaderSection1, Me.DetailSection1, Me.PageFooterSection1})
        Me.Name = "repCells"
        Me.PageSettings.Landscape = False
        Me.PageSettings.Margins.Bottom = Telerik.Reporting.Drawing.Unit.Cm(2.539682626724243R)
        Me.PageSettings.Margins.Left = Telerik.Reporting.Drawing.Unit.Cm(2.539682626724243R)
        Me.PageSettings.Margins.Right = Telerik.Reporting.Drawing.Unit.Cm(2.539682626724243R)
        Me.PageSettings.Margins.Top = Telerik.Reporting.Drawing.Unit.Cm(1.0R)
        Me.PageSettings.PaperKind = System.Drawing.Printing.PaperKind.A4
        ReportParameter1.Name = "Serial"
        Me.ReportParameters.Add(ReportParameter1)
        Me.Style.BackgroundColor = System.Drawing.Color.White
        Me.Width = Telerik.Reporting.Drawing.Unit.Cm(15.100000381469727R)
        CType(Me, System.ComponentModel.ISupportInitialize).EndInit()

    End Sub
End Class
