Partial Class repAnalysisSamples
    ''' <summary>
    ''' Required method for Telerik Reporting designer support - do not modify
    ''' the contents of this method with the code editor.
    ''' </summary>
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(repAnalysisSamples))
        Dim ReportParameter1 As Telerik.Reporting.ReportParameter = New Telerik.Reporting.ReportParameter()
        Dim ReportParameter2 As Telerik.Reporting.ReportParameter = New Telerik.Reporting.ReportParameter()
        Dim ReportParameter3 As Telerik.Reporting.ReportParameter = New Telerik.Reporting.ReportParameter()
        Me.ana_cam_conduttivitaSenzaKHTCaptionTextBox = New Telerik.Reporting.TextBox()
        Me.ana_cam_conduttivitaConKHTCaptionTextBox = New Telerik.Reporting.TextBox()
        Me.ana_cam_conduttivitaMCCaptionTextBox = New Telerik.Reporting.TextBox()
        Me.ana_cam_temperaturaMCCaptionTextBox = New Telerik.Reporting.TextBox()
        Me.ana_cam_consecutivoCaptionTextBox = New Telerik.Reporting.TextBox()
        Me.DetailSection1 = New Telerik.Reporting.DetailSection()
        Me.TextBox1 = New Telerik.Reporting.TextBox()
        Me.TextBox2 = New Telerik.Reporting.TextBox()
        Me.TextBox3 = New Telerik.Reporting.TextBox()
        Me.InKHTMeasureData = New Telerik.Reporting.TextBox()
        Me.OutKHTMeasureData = New Telerik.Reporting.TextBox()
        Me.txtPerc = New Telerik.Reporting.TextBox()
        Me.Group1 = New Telerik.Reporting.Group()
        Me.GroupFooterSection1 = New Telerik.Reporting.GroupFooterSection()
        Me.GroupHeaderSection1 = New Telerik.Reporting.GroupHeaderSection()
        Me.txtCaptionPerc = New Telerik.Reporting.TextBox()
        Me.ReportHeaderSection1 = New Telerik.Reporting.ReportHeaderSection()
        CType(Me, System.ComponentModel.ISupportInitialize).BeginInit()
        '
        'ana_cam_conduttivitaSenzaKHTCaptionTextBox
        '
        Me.ana_cam_conduttivitaSenzaKHTCaptionTextBox.Location = New Telerik.Reporting.Drawing.PointU(New Telerik.Reporting.Drawing.Unit(13.600001335144043R, Telerik.Reporting.Drawing.UnitType.Cm), New Telerik.Reporting.Drawing.Unit(0.00010012308484874666R, Telerik.Reporting.Drawing.UnitType.Cm))
        Me.ana_cam_conduttivitaSenzaKHTCaptionTextBox.Name = "ana_cam_conduttivitaSenzaKHTCaptionTextBox"
        Me.ana_cam_conduttivitaSenzaKHTCaptionTextBox.Size = New Telerik.Reporting.Drawing.SizeU(New Telerik.Reporting.Drawing.Unit(3.40000057220459R, Telerik.Reporting.Drawing.UnitType.Cm), New Telerik.Reporting.Drawing.Unit(0.6000000238418579R, Telerik.Reporting.Drawing.UnitType.Cm))
        Me.ana_cam_conduttivitaSenzaKHTCaptionTextBox.Style.BackgroundColor = System.Drawing.Color.Silver
        Me.ana_cam_conduttivitaSenzaKHTCaptionTextBox.Style.Font.Name = "Verdana"
        Me.ana_cam_conduttivitaSenzaKHTCaptionTextBox.Style.Font.Size = New Telerik.Reporting.Drawing.Unit(10.0R, Telerik.Reporting.Drawing.UnitType.Point)
        Me.ana_cam_conduttivitaSenzaKHTCaptionTextBox.Style.TextAlign = Telerik.Reporting.Drawing.HorizontalAlign.Center
        Me.ana_cam_conduttivitaSenzaKHTCaptionTextBox.StyleName = "Caption"
        resources.ApplyResources(Me.ana_cam_conduttivitaSenzaKHTCaptionTextBox, "ana_cam_conduttivitaSenzaKHTCaptionTextBox")
        '
        'ana_cam_conduttivitaConKHTCaptionTextBox
        '
        Me.ana_cam_conduttivitaConKHTCaptionTextBox.Location = New Telerik.Reporting.Drawing.PointU(New Telerik.Reporting.Drawing.Unit(10.319578170776367R, Telerik.Reporting.Drawing.UnitType.Cm), New Telerik.Reporting.Drawing.Unit(0.00010012308484874666R, Telerik.Reporting.Drawing.UnitType.Cm))
        Me.ana_cam_conduttivitaConKHTCaptionTextBox.Name = "ana_cam_conduttivitaConKHTCaptionTextBox"
        Me.ana_cam_conduttivitaConKHTCaptionTextBox.Size = New Telerik.Reporting.Drawing.SizeU(New Telerik.Reporting.Drawing.Unit(2.900000810623169R, Telerik.Reporting.Drawing.UnitType.Cm), New Telerik.Reporting.Drawing.Unit(0.6000000238418579R, Telerik.Reporting.Drawing.UnitType.Cm))
        Me.ana_cam_conduttivitaConKHTCaptionTextBox.Style.BackgroundColor = System.Drawing.Color.Silver
        Me.ana_cam_conduttivitaConKHTCaptionTextBox.Style.Font.Name = "Verdana"
        Me.ana_cam_conduttivitaConKHTCaptionTextBox.Style.Font.Size = New Telerik.Reporting.Drawing.Unit(10.0R, Telerik.Reporting.Drawing.UnitType.Point)
        Me.ana_cam_conduttivitaConKHTCaptionTextBox.Style.TextAlign = Telerik.Reporting.Drawing.HorizontalAlign.Center
        Me.ana_cam_conduttivitaConKHTCaptionTextBox.StyleName = "Caption"
        resources.ApplyResources(Me.ana_cam_conduttivitaConKHTCaptionTextBox, "ana_cam_conduttivitaConKHTCaptionTextBox")
        '
        'ana_cam_conduttivitaMCCaptionTextBox
        '
        Me.ana_cam_conduttivitaMCCaptionTextBox.Location = New Telerik.Reporting.Drawing.PointU(New Telerik.Reporting.Drawing.Unit(4.900000095367432R, Telerik.Reporting.Drawing.UnitType.Cm), New Telerik.Reporting.Drawing.Unit(0.00010012308484874666R, Telerik.Reporting.Drawing.UnitType.Cm))
        Me.ana_cam_conduttivitaMCCaptionTextBox.Name = "ana_cam_conduttivitaMCCaptionTextBox"
        Me.ana_cam_conduttivitaMCCaptionTextBox.Size = New Telerik.Reporting.Drawing.SizeU(New Telerik.Reporting.Drawing.Unit(3.499999761581421R, Telerik.Reporting.Drawing.UnitType.Cm), New Telerik.Reporting.Drawing.Unit(0.6000000238418579R, Telerik.Reporting.Drawing.UnitType.Cm))
        Me.ana_cam_conduttivitaMCCaptionTextBox.Style.BackgroundColor = System.Drawing.Color.Silver
        Me.ana_cam_conduttivitaMCCaptionTextBox.Style.Font.Name = "Verdana"
        Me.ana_cam_conduttivitaMCCaptionTextBox.Style.Font.Size = New Telerik.Reporting.Drawing.Unit(10.0R, Telerik.Reporting.Drawing.UnitType.Point)
        Me.ana_cam_conduttivitaMCCaptionTextBox.Style.TextAlign = Telerik.Reporting.Drawing.HorizontalAlign.Center
        Me.ana_cam_conduttivitaMCCaptionTextBox.StyleName = "Caption"
        resources.ApplyResources(Me.ana_cam_conduttivitaMCCaptionTextBox, "ana_cam_conduttivitaMCCaptionTextBox")
        '
        'ana_cam_temperaturaMCCaptionTextBox
        '
        Me.ana_cam_temperaturaMCCaptionTextBox.Location = New Telerik.Reporting.Drawing.PointU(New Telerik.Reporting.Drawing.Unit(1.2000000476837158R, Telerik.Reporting.Drawing.UnitType.Cm), New Telerik.Reporting.Drawing.Unit(0.00010012308484874666R, Telerik.Reporting.Drawing.UnitType.Cm))
        Me.ana_cam_temperaturaMCCaptionTextBox.Name = "ana_cam_temperaturaMCCaptionTextBox"
        Me.ana_cam_temperaturaMCCaptionTextBox.Size = New Telerik.Reporting.Drawing.SizeU(New Telerik.Reporting.Drawing.Unit(3.500000238418579R, Telerik.Reporting.Drawing.UnitType.Cm), New Telerik.Reporting.Drawing.Unit(0.6000000238418579R, Telerik.Reporting.Drawing.UnitType.Cm))
        Me.ana_cam_temperaturaMCCaptionTextBox.Style.BackgroundColor = System.Drawing.Color.Silver
        Me.ana_cam_temperaturaMCCaptionTextBox.Style.Font.Name = "Verdana"
        Me.ana_cam_temperaturaMCCaptionTextBox.Style.Font.Size = New Telerik.Reporting.Drawing.Unit(10.0R, Telerik.Reporting.Drawing.UnitType.Point)
        Me.ana_cam_temperaturaMCCaptionTextBox.Style.TextAlign = Telerik.Reporting.Drawing.HorizontalAlign.Center
        Me.ana_cam_temperaturaMCCaptionTextBox.StyleName = "Caption"
        resources.ApplyResources(Me.ana_cam_temperaturaMCCaptionTextBox, "ana_cam_temperaturaMCCaptionTextBox")
        '
        'ana_cam_consecutivoCaptionTextBox
        '
        Me.ana_cam_consecutivoCaptionTextBox.Location = New Telerik.Reporting.Drawing.PointU(New Telerik.Reporting.Drawing.Unit(0.047089915722608566R, Telerik.Reporting.Drawing.UnitType.Cm), New Telerik.Reporting.Drawing.Unit(0.00010012308484874666R, Telerik.Reporting.Drawing.UnitType.Cm))
        Me.ana_cam_consecutivoCaptionTextBox.Name = "ana_cam_consecutivoCaptionTextBox"
        Me.ana_cam_consecutivoCaptionTextBox.Size = New Telerik.Reporting.Drawing.SizeU(New Telerik.Reporting.Drawing.Unit(0.9470900297164917R, Telerik.Reporting.Drawing.UnitType.Cm), New Telerik.Reporting.Drawing.Unit(0.6000000238418579R, Telerik.Reporting.Drawing.UnitType.Cm))
        Me.ana_cam_consecutivoCaptionTextBox.Style.BackgroundColor = System.Drawing.Color.Silver
        Me.ana_cam_consecutivoCaptionTextBox.Style.Font.Name = "Verdana"
        Me.ana_cam_consecutivoCaptionTextBox.Style.Font.Size = New Telerik.Reporting.Drawing.Unit(10.0R, Telerik.Reporting.Drawing.UnitType.Point)
        Me.ana_cam_consecutivoCaptionTextBox.Style.TextAlign = Telerik.Reporting.Drawing.HorizontalAlign.Left
        Me.ana_cam_consecutivoCaptionTextBox.StyleName = "Caption"
        resources.ApplyResources(Me.ana_cam_consecutivoCaptionTextBox, "ana_cam_consecutivoCaptionTextBox")
        '
        'DetailSection1
        '
        Me.DetailSection1.Height = New Telerik.Reporting.Drawing.Unit(0.6265551447868347R, Telerik.Reporting.Drawing.UnitType.Cm)
        Me.DetailSection1.Items.AddRange(New Telerik.Reporting.ReportItemBase() {Me.TextBox1, Me.TextBox2, Me.TextBox3, Me.InKHTMeasureData, Me.OutKHTMeasureData, Me.txtPerc})
        Me.DetailSection1.Name = "DetailSection1"
        '
        'TextBox1
        '
        Me.TextBox1.Location = New Telerik.Reporting.Drawing.PointU(New Telerik.Reporting.Drawing.Unit(0.02655513770878315R, Telerik.Reporting.Drawing.UnitType.Cm), New Telerik.Reporting.Drawing.Unit(0.026554936543107033R, Telerik.Reporting.Drawing.UnitType.Cm))
        Me.TextBox1.Name = "TextBox1"
        Me.TextBox1.Size = New Telerik.Reporting.Drawing.SizeU(New Telerik.Reporting.Drawing.Unit(0.967624843120575R, Telerik.Reporting.Drawing.UnitType.Cm), New Telerik.Reporting.Drawing.Unit(0.6000002026557922R, Telerik.Reporting.Drawing.UnitType.Cm))
        Me.TextBox1.Style.Font.Name = "Verdana"
        Me.TextBox1.Style.TextAlign = Telerik.Reporting.Drawing.HorizontalAlign.Center
        resources.ApplyResources(Me.TextBox1, "TextBox1")
        '
        'TextBox2
        '
        Me.TextBox2.Format = "{0:N1}"
        Me.TextBox2.Location = New Telerik.Reporting.Drawing.PointU(New Telerik.Reporting.Drawing.Unit(1.2000000476837158R, Telerik.Reporting.Drawing.UnitType.Cm), New Telerik.Reporting.Drawing.Unit(0.026554936543107033R, Telerik.Reporting.Drawing.UnitType.Cm))
        Me.TextBox2.Name = "TextBox2"
        Me.TextBox2.Size = New Telerik.Reporting.Drawing.SizeU(New Telerik.Reporting.Drawing.Unit(3.500000238418579R, Telerik.Reporting.Drawing.UnitType.Cm), New Telerik.Reporting.Drawing.Unit(0.6000000238418579R, Telerik.Reporting.Drawing.UnitType.Cm))
        Me.TextBox2.Style.Font.Name = "Verdana"
        Me.TextBox2.Style.TextAlign = Telerik.Reporting.Drawing.HorizontalAlign.Center
        resources.ApplyResources(Me.TextBox2, "TextBox2")
        '
        'TextBox3
        '
        Me.TextBox3.Format = "{0:N1}"
        Me.TextBox3.Location = New Telerik.Reporting.Drawing.PointU(New Telerik.Reporting.Drawing.Unit(4.900000095367432R, Telerik.Reporting.Drawing.UnitType.Cm), New Telerik.Reporting.Drawing.Unit(0.026554936543107033R, Telerik.Reporting.Drawing.UnitType.Cm))
        Me.TextBox3.Name = "TextBox3"
        Me.TextBox3.Size = New Telerik.Reporting.Drawing.SizeU(New Telerik.Reporting.Drawing.Unit(3.499999761581421R, Telerik.Reporting.Drawing.UnitType.Cm), New Telerik.Reporting.Drawing.Unit(0.6000000238418579R, Telerik.Reporting.Drawing.UnitType.Cm))
        Me.TextBox3.Style.Font.Name = "Verdana"
        Me.TextBox3.Style.TextAlign = Telerik.Reporting.Drawing.HorizontalAlign.Center
        resources.ApplyResources(Me.TextBox3, "TextBox3")
        '
        'InKHTMeasureData
        '
        Me.InKHTMeasureData.Format = "{0:N1}"
        Me.InKHTMeasureData.Location = New Telerik.Reporting.Drawing.PointU(New Telerik.Reporting.Drawing.Unit(10.319578170776367R, Telerik.Reporting.Drawing.UnitType.Cm), New Telerik.Reporting.Drawing.Unit(0.02655513770878315R, Telerik.Reporting.Drawing.UnitType.Cm))
        Me.InKHTMeasureData.Name = "InKHTMeasureData"
        Me.InKHTMeasureData.Size = New Telerik.Reporting.Drawing.SizeU(New Telerik.Reporting.Drawing.Unit(2.900000810623169R, Telerik.Reporting.Drawing.UnitType.Cm), New Telerik.Reporting.Drawing.Unit(0.6000000238418579R, Telerik.Reporting.Drawing.UnitType.Cm))
        Me.InKHTMeasureData.Style.Font.Name = "Verdana"
        Me.InKHTMeasureData.Style.TextAlign = Telerik.Reporting.Drawing.HorizontalAlign.Center
        resources.ApplyResources(Me.InKHTMeasureData, "InKHTMeasureData")
        '
        'OutKHTMeasureData
        '
        Me.OutKHTMeasureData.Format = "{0:N1}"
        Me.OutKHTMeasureData.Location = New Telerik.Reporting.Drawing.PointU(New Telerik.Reporting.Drawing.Unit(13.600001335144043R, Telerik.Reporting.Drawing.UnitType.Cm), New Telerik.Reporting.Drawing.Unit(0.006119864527136087R, Telerik.Reporting.Drawing.UnitType.Cm))
        Me.OutKHTMeasureData.Name = "OutKHTMeasureData"
        Me.OutKHTMeasureData.Size = New Telerik.Reporting.Drawing.SizeU(New Telerik.Reporting.Drawing.Unit(3.373446226119995R, Telerik.Reporting.Drawing.UnitType.Cm), New Telerik.Reporting.Drawing.Unit(0.6000000238418579R, Telerik.Reporting.Drawing.UnitType.Cm))
        Me.OutKHTMeasureData.Style.Font.Name = "Verdana"
        Me.OutKHTMeasureData.Style.TextAlign = Telerik.Reporting.Drawing.HorizontalAlign.Center
        resources.ApplyResources(Me.OutKHTMeasureData, "OutKHTMeasureData")
        '
        'txtPerc
        '
        Me.txtPerc.Format = "{0:N2}"
        Me.txtPerc.Location = New Telerik.Reporting.Drawing.PointU(New Telerik.Reporting.Drawing.Unit(8.699999809265137R, Telerik.Reporting.Drawing.UnitType.Cm), New Telerik.Reporting.Drawing.Unit(0.032674599438905716R, Telerik.Reporting.Drawing.UnitType.Cm))
        Me.txtPerc.Name = "txtPerc"
        Me.txtPerc.Size = New Telerik.Reporting.Drawing.SizeU(New Telerik.Reporting.Drawing.Unit(1.4000003337860107R, Telerik.Reporting.Drawing.UnitType.Cm), New Telerik.Reporting.Drawing.Unit(0.5938803553581238R, Telerik.Reporting.Drawing.UnitType.Cm))
        Me.txtPerc.Style.Font.Name = "Verdana"
        Me.txtPerc.Style.TextAlign = Telerik.Reporting.Drawing.HorizontalAlign.Center
        resources.ApplyResources(Me.txtPerc, "txtPerc")
        '
        'Group1
        '
        Me.Group1.GroupFooter = Me.GroupFooterSection1
        Me.Group1.GroupHeader = Me.GroupHeaderSection1
        Me.Group1.Groupings.AddRange(New Telerik.Reporting.Grouping() {New Telerik.Reporting.Grouping("")})
        Me.Group1.Name = "Group1"
        '
        'GroupFooterSection1
        '
        Me.GroupFooterSection1.Height = New Telerik.Reporting.Drawing.Unit(0.13227513432502747R, Telerik.Reporting.Drawing.UnitType.Cm)
        Me.GroupFooterSection1.Name = "GroupFooterSection1"
        Me.GroupFooterSection1.Style.Visible = False
        '
        'GroupHeaderSection1
        '
        Me.GroupHeaderSection1.Height = New Telerik.Reporting.Drawing.Unit(0.13229165971279144R, Telerik.Reporting.Drawing.UnitType.Cm)
        Me.GroupHeaderSection1.Name = "GroupHeaderSection1"
        Me.GroupHeaderSection1.PrintOnEveryPage = False
        '
        'txtCaptionPerc
        '
        Me.txtCaptionPerc.Location = New Telerik.Reporting.Drawing.PointU(New Telerik.Reporting.Drawing.Unit(8.699999809265137R, Telerik.Reporting.Drawing.UnitType.Cm), New Telerik.Reporting.Drawing.Unit(0.00010012308484874666R, Telerik.Reporting.Drawing.UnitType.Cm))
        Me.txtCaptionPerc.Name = "txtCaptionPerc"
        Me.txtCaptionPerc.Size = New Telerik.Reporting.Drawing.SizeU(New Telerik.Reporting.Drawing.Unit(1.4000003337860107R, Telerik.Reporting.Drawing.UnitType.Cm), New Telerik.Reporting.Drawing.Unit(0.6000000238418579R, Telerik.Reporting.Drawing.UnitType.Cm))
        Me.txtCaptionPerc.Style.BackgroundColor = System.Drawing.Color.Silver
        Me.txtCaptionPerc.Style.Font.Name = "Verdana"
        Me.txtCaptionPerc.Style.Font.Size = New Telerik.Reporting.Drawing.Unit(10.0R, Telerik.Reporting.Drawing.UnitType.Point)
        Me.txtCaptionPerc.Style.TextAlign = Telerik.Reporting.Drawing.HorizontalAlign.Left
        Me.txtCaptionPerc.StyleName = "Caption"
        resources.ApplyResources(Me.txtCaptionPerc, "txtCaptionPerc")
        '
        'ReportHeaderSection1
        '
        Me.ReportHeaderSection1.Height = New Telerik.Reporting.Drawing.Unit(0.6001002192497253R, Telerik.Reporting.Drawing.UnitType.Cm)
        Me.ReportHeaderSection1.Items.AddRange(New Telerik.Reporting.ReportItemBase() {Me.ana_cam_consecutivoCaptionTextBox, Me.ana_cam_conduttivitaConKHTCaptionTextBox, Me.txtCaptionPerc, Me.ana_cam_conduttivitaMCCaptionTextBox, Me.ana_cam_temperaturaMCCaptionTextBox, Me.ana_cam_conduttivitaSenzaKHTCaptionTextBox})
        Me.ReportHeaderSection1.Name = "ReportHeaderSection1"
        '
        'repAnalysisSamples
        '
        Me.Culture = New System.Globalization.CultureInfo("")
        Me.Groups.AddRange(New Telerik.Reporting.Group() {Me.Group1})
        Me.Items.AddRange(New Telerik.Reporting.ReportItemBase() {Me.GroupHeaderSection1, Me.GroupFooterSection1, Me.DetailSection1, Me.ReportHeaderSection1})
        Me.PageSettings.Landscape = False
        Me.PageSettings.Margins.Bottom = New Telerik.Reporting.Drawing.Unit(2.539682626724243R, Telerik.Reporting.Drawing.UnitType.Cm)
        Me.PageSettings.Margins.Left = New Telerik.Reporting.Drawing.Unit(2.5399999618530273R, Telerik.Reporting.Drawing.UnitType.Cm)
        Me.PageSettings.Margins.Right = New Telerik.Reporting.Drawing.Unit(1.0R, Telerik.Reporting.Drawing.UnitType.Cm)
        Me.PageSettings.Margins.Top = New Telerik.Reporting.Drawing.Unit(2.539682626724243R, Telerik.Reporting.Drawing.UnitType.Cm)
        Me.PageSettings.PaperKind = System.Drawing.Printing.PaperKind.A4
        ReportParameter1.Name = "Type"
        resources.ApplyResources(ReportParameter1, "ReportParameter1")
        ReportParameter1.Visible = True
        ReportParameter2.Name = "Id"
        resources.ApplyResources(ReportParameter2, "ReportParameter2")
        ReportParameter2.Type = Telerik.Reporting.ReportParameterType.[Integer]
        ReportParameter2.Value = "-1"
        ReportParameter2.Visible = True
        ReportParameter3.Name = "StartMeasure"
        resources.ApplyResources(ReportParameter3, "ReportParameter3")
        ReportParameter3.Type = Telerik.Reporting.ReportParameterType.Float
        Me.ReportParameters.Add(ReportParameter1)
        Me.ReportParameters.Add(ReportParameter2)
        Me.ReportParameters.Add(ReportParameter3)
        Me.Style.BackgroundColor = System.Drawing.Color.White
        Me.Width = New Telerik.Reporting.Drawing.Unit(17.0R, Telerik.Reporting.Drawing.UnitType.Cm)
        CType(Me, System.ComponentModel.ISupportInitialize).EndInit()

    End Sub
    Friend WithEvents DetailSection1 As Telerik.Reporting.DetailSection
    Friend WithEvents ana_cam_conduttivitaSenzaKHTCaptionTextBox As Telerik.Reporting.TextBox
    Friend WithEvents ana_cam_conduttivitaConKHTCaptionTextBox As Telerik.Reporting.TextBox
    Friend WithEvents ana_cam_conduttivitaMCCaptionTextBox As Telerik.Reporting.TextBox
    Friend WithEvents ana_cam_temperaturaMCCaptionTextBox As Telerik.Reporting.TextBox
    Friend WithEvents ana_cam_consecutivoCaptionTextBox As Telerik.Reporting.TextBox
    Friend WithEvents TextBox1 As Telerik.Reporting.TextBox
    Friend WithEvents TextBox2 As Telerik.Reporting.TextBox
    Friend WithEvents TextBox3 As Telerik.Reporting.TextBox
    Friend WithEvents InKHTMeasureData As Telerik.Reporting.TextBox
    Friend WithEvents OutKHTMeasureData As Telerik.Reporting.TextBox
    Friend WithEvents Group1 As Telerik.Reporting.Group
    Friend WithEvents GroupFooterSection1 As Telerik.Reporting.GroupFooterSection
    Friend WithEvents GroupHeaderSection1 As Telerik.Reporting.GroupHeaderSection
    Friend WithEvents txtPerc As Telerik.Reporting.TextBox
    Friend WithEvents txtCaptionPerc As Telerik.Reporting.TextBox
    Friend WithEvents ReportHeaderSection1 As Telerik.Reporting.ReportHeaderSection
End Class
