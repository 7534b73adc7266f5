Imports TeltaVan.Devices.Data
Imports TeltaVan.Data
Imports Telerik.Reporting
Imports Telerik.Reporting.Drawing
Partial Class repTempCertValues
    Inherits Telerik.Reporting.Report
    Public Sub New()
        InitializeComponent()
    End Sub

    'NOTE: The following procedure is required by the telerik Reporting Designer
    'It can be modified using the telerik Reporting Designer.  
    'Do not modify it using the code editor.
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(repTempCertValues))
        Dim FormattingRule1 As New Telerik.Reporting.Drawing.FormattingRule()
        Dim FormattingRule2 As New Telerik.Reporting.Drawing.FormattingRule()
        Dim FormattingRule3 As New Telerik.Reporting.Drawing.FormattingRule()
        Dim FormattingRule4 As New Telerik.Reporting.Drawing.FormattingRule()
        Dim ReportParameter1 As New Telerik.Reporting.ReportParameter()
        Me.tempPrimaryCaptionTextBox = New Telerik.Reporting.TextBox()
        Me.DetailSection1 = New Telerik.Reporting.DetailSection()
        Me.TextBox3 = New Telerik.Reporting.TextBox()
        Me.txtSampleT = New Telerik.Reporting.TextBox()
        Me.txtSampleD = New Telerik.Reporting.TextBox()
        Me.txtBathD = New Telerik.Reporting.TextBox()
        Me.txtBathT = New Telerik.Reporting.TextBox()
        Me.Group1 = New Telerik.Reporting.Group()
        Me.GroupFooterSection1 = New Telerik.Reporting.GroupFooterSection()
        Me.GroupHeaderSection1 = New Telerik.Reporting.GroupHeaderSection()
        Me.ReportHeaderSection1 = New Telerik.Reporting.ReportHeaderSection()
        Me.labSampleT = New Telerik.Reporting.TextBox()
        Me.labSampleD = New Telerik.Reporting.TextBox()
        Me.labBathD = New Telerik.Reporting.TextBox()
        Me.labBathT = New Telerik.Reporting.TextBox()
        CType(Me, System.ComponentModel.ISupportInitialize).BeginInit()
        '
        'tempPrimaryCaptionTextBox
        '
        Me.tempPrimaryCaptionTextBox.Location = New Telerik.Reporting.Drawing.PointU(Telerik.Reporting.Drawing.Unit.Cm(0.00010012308484874666R), Telerik.Reporting.Drawing.Unit.Cm(0.00010012308484874666R))
        Me.tempPrimaryCaptionTextBox.Name = "tempPrimaryCaptionTextBox"
        Me.tempPrimaryCaptionTextBox.Size = New Telerik.Reporting.Drawing.SizeU(Telerik.Reporting.Drawing.Unit.Cm(2.899899959564209R), Telerik.Reporting.Drawing.Unit.Cm(0.8998998403549194R))
        Me.tempPrimaryCaptionTextBox.Style.BackgroundColor = System.Drawing.Color.Silver
        Me.tempPrimaryCaptionTextBox.Style.Font.Name = "Verdana"
        Me.tempPrimaryCaptionTextBox.Style.Font.Size = Telerik.Reporting.Drawing.Unit.Point(8.0R)
        Me.tempPrimaryCaptionTextBox.Style.TextAlign = Telerik.Reporting.Drawing.HorizontalAlign.Left
        Me.tempPrimaryCaptionTextBox.StyleName = "Caption"
        Me.tempPrimaryCaptionTextBox.TextWrap = True
        resources.ApplyResources(Me.tempPrimaryCaptionTextBox, "tempPrimaryCaptionTextBox")
        '
        'DetailSection1
        '
        Me.DetailSection1.Height = Telerik.Reporting.Drawing.Unit.Cm(0.6265551447868347R)
        Me.DetailSection1.Items.AddRange(New Telerik.Reporting.ReportItemBase() {Me.TextBox3, Me.txtSampleT, Me.txtSampleD, Me.txtBathD, Me.txtBathT})
        Me.DetailSection1.Name = "DetailSection1"
        '
        'TextBox3
        '
        Me.TextBox3.Format = "{0:N2}"
        Me.TextBox3.Location = New Telerik.Reporting.Drawing.PointU(Telerik.Reporting.Drawing.Unit.Cm(0.09999994933605194R), Telerik.Reporting.Drawing.Unit.Cm(0.026554936543107033R))
        Me.TextBox3.Name = "TextBox3"
        Me.TextBox3.Size = New Telerik.Reporting.Drawing.SizeU(Telerik.Reporting.Drawing.Unit.Cm(2.8000001907348633R), Telerik.Reporting.Drawing.Unit.Cm(0.6000000238418579R))
        Me.TextBox3.Style.Font.Name = "Verdana"
        Me.TextBox3.Style.TextAlign = Telerik.Reporting.Drawing.HorizontalAlign.Center
        resources.ApplyResources(Me.TextBox3, "TextBox3")
        '
        'txtSampleT
        '
        Me.txtSampleT.Format = "{0:N2}"
        Me.txtSampleT.Location = New Telerik.Reporting.Drawing.PointU(Telerik.Reporting.Drawing.Unit.Cm(3.0R), Telerik.Reporting.Drawing.Unit.Cm(0.0R))
        Me.txtSampleT.Name = "txtSampleT"
        Me.txtSampleT.Size = New Telerik.Reporting.Drawing.SizeU(Telerik.Reporting.Drawing.Unit.Cm(3.0R), Telerik.Reporting.Drawing.Unit.Cm(0.6000000238418579R))
        Me.txtSampleT.Style.Font.Name = "Verdana"
        Me.txtSampleT.Style.TextAlign = Telerik.Reporting.Drawing.HorizontalAlign.Center
        resources.ApplyResources(Me.txtSampleT, "txtSampleT")
        '
        'txtSampleD
        '
        FormattingRule1.Filters.AddRange(New Telerik.Reporting.Filter() {New Telerik.Reporting.Filter("=Abs(Fields.pcr_tempcampione-Fields.pcr_tempprimario)", Telerik.Reporting.FilterOperator.GreaterThan, "=0.25")})
        FormattingRule1.StopIfTrue = True
        FormattingRule1.Style.Color = System.Drawing.Color.Red
        FormattingRule2.Filters.AddRange(New Telerik.Reporting.Filter() {New Telerik.Reporting.Filter("=Abs(Fields.pcr_tempcampione-Fields.pcr_tempprimario)", Telerik.Reporting.FilterOperator.GreaterThan, "=0.15")})
        FormattingRule2.StopIfTrue = True
        FormattingRule2.Style.Color = System.Drawing.Color.DarkOrange
        Me.txtSampleD.ConditionalFormatting.AddRange(New Telerik.Reporting.Drawing.FormattingRule() {FormattingRule1, FormattingRule2})
        Me.txtSampleD.Format = "{0:N2}"
        Me.txtSampleD.Location = New Telerik.Reporting.Drawing.PointU(Telerik.Reporting.Drawing.Unit.Cm(6.099999904632568R), Telerik.Reporting.Drawing.Unit.Cm(0.0R))
        Me.txtSampleD.Name = "txtSampleD"
        Me.txtSampleD.Size = New Telerik.Reporting.Drawing.SizeU(Telerik.Reporting.Drawing.Unit.Cm(2.90000057220459R), Telerik.Reporting.Drawing.Unit.Cm(0.6000000238418579R))
        Me.txtSampleD.Style.Font.Name = "Verdana"
        Me.txtSampleD.Style.TextAlign = Telerik.Reporting.Drawing.HorizontalAlign.Center
        resources.ApplyResources(Me.txtSampleD, "txtSampleD")
        '
        'txtBathD
        '
        FormattingRule3.Filters.AddRange(New Telerik.Reporting.Filter() {New Telerik.Reporting.Filter("=Abs(Fields.pcr_tempbagno-Fields.pcr_tempprimario)", Telerik.Reporting.FilterOperator.GreaterThan, "=0.25")})
        FormattingRule3.StopIfTrue = True
        FormattingRule3.Style.Color = System.Drawing.Color.Red
        FormattingRule4.Filters.AddRange(New Telerik.Reporting.Filter() {New Telerik.Reporting.Filter("=Abs(Fields.pcr_tempbagno-Fields.pcr_tempprimario)", Telerik.Reporting.FilterOperator.GreaterThan, "=0.15")})
        FormattingRule4.StopIfTrue = True
        FormattingRule4.Style.Color = System.Drawing.Color.DarkOrange
        Me.txtBathD.ConditionalFormatting.AddRange(New Telerik.Reporting.Drawing.FormattingRule() {FormattingRule3, FormattingRule4})
        Me.txtBathD.Format = "{0:N2}"
        Me.txtBathD.Location = New Telerik.Reporting.Drawing.PointU(Telerik.Reporting.Drawing.Unit.Cm(12.100000381469727R), Telerik.Reporting.Drawing.Unit.Cm(0.0R))
        Me.txtBathD.Name = "txtBathD"
        Me.txtBathD.Size = New Telerik.Reporting.Drawing.SizeU(Telerik.Reporting.Drawing.Unit.Cm(2.8999998569488525R), Telerik.Reporting.Drawing.Unit.Cm(0.6000000238418579R))
        Me.txtBathD.Style.Font.Name = "Verdana"
        Me.txtBathD.Style.TextAlign = Telerik.Reporting.Drawing.HorizontalAlign.Center
        resources.ApplyResources(Me.txtBathD, "txtBathD")
        '
        'txtBathT
        '
        Me.txtBathT.Format = "{0:N2}"
        Me.txtBathT.Location = New Telerik.Reporting.Drawing.PointU(Telerik.Reporting.Drawing.Unit.Cm(9.09999942779541R), Telerik.Reporting.Drawing.Unit.Cm(0.0R))
        Me.txtBathT.Name = "txtBathT"
        Me.txtBathT.Size = New Telerik.Reporting.Drawing.SizeU(Telerik.Reporting.Drawing.Unit.Cm(2.8000001907348633R), Telerik.Reporting.Drawing.Unit.Cm(0.6000000238418579R))
        Me.txtBathT.Style.Font.Name = "Verdana"
        Me.txtBathT.Style.TextAlign = Telerik.Reporting.Drawing.HorizontalAlign.Center
        resources.ApplyResources(Me.txtBathT, "txtBathT")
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
        Me.GroupFooterSection1.Height = Telerik.Reporting.Drawing.Unit.Cm(0.13227513432502747R)
        Me.GroupFooterSection1.Name = "GroupFooterSection1"
        Me.GroupFooterSection1.Style.Visible = False
        '
        'GroupHeaderSection1
        '
        Me.GroupHeaderSection1.Height = Telerik.Reporting.Drawing.Unit.Cm(0.13229165971279144R)
        Me.GroupHeaderSection1.Name = "GroupHeaderSection1"
        Me.GroupHeaderSection1.PrintOnEveryPage = False
        '
        'ReportHeaderSection1
        '
        Me.ReportHeaderSection1.Height = Telerik.Reporting.Drawing.Unit.Cm(0.9999998807907104R)
        Me.ReportHeaderSection1.Items.AddRange(New Telerik.Reporting.ReportItemBase() {Me.tempPrimaryCaptionTextBox, Me.labSampleT, Me.labSampleD, Me.labBathD, Me.labBathT})
        Me.ReportHeaderSection1.Name = "ReportHeaderSection1"
        '
        'labSampleT
        '
        Me.labSampleT.Location = New Telerik.Reporting.Drawing.PointU(Telerik.Reporting.Drawing.Unit.Cm(3.0R), Telerik.Reporting.Drawing.Unit.Cm(0.0R))
        Me.labSampleT.Name = "labSampleT"
        Me.labSampleT.Size = New Telerik.Reporting.Drawing.SizeU(Telerik.Reporting.Drawing.Unit.Cm(3.0R), Telerik.Reporting.Drawing.Unit.Cm(0.8998998403549194R))
        Me.labSampleT.Style.BackgroundColor = System.Drawing.Color.Silver
        Me.labSampleT.Style.Font.Name = "Verdana"
        Me.labSampleT.Style.Font.Size = Telerik.Reporting.Drawing.Unit.Point(8.0R)
        Me.labSampleT.Style.TextAlign = Telerik.Reporting.Drawing.HorizontalAlign.Left
        Me.labSampleT.StyleName = "Caption"
        Me.labSampleT.TextWrap = True
        resources.ApplyResources(Me.labSampleT, "labSampleT")
        '
        'labSampleD
        '
        Me.labSampleD.Location = New Telerik.Reporting.Drawing.PointU(Telerik.Reporting.Drawing.Unit.Cm(6.099999904632568R), Telerik.Reporting.Drawing.Unit.Cm(0.00010012308484874666R))
        Me.labSampleD.Name = "labSampleD"
        Me.labSampleD.Size = New Telerik.Reporting.Drawing.SizeU(Telerik.Reporting.Drawing.Unit.Cm(2.90000057220459R), Telerik.Reporting.Drawing.Unit.Cm(0.8998998403549194R))
        Me.labSampleD.Style.BackgroundColor = System.Drawing.Color.Silver
        Me.labSampleD.Style.Font.Name = "Verdana"
        Me.labSampleD.Style.Font.Size = Telerik.Reporting.Drawing.Unit.Point(8.0R)
        Me.labSampleD.Style.TextAlign = Telerik.Reporting.Drawing.HorizontalAlign.Left
        Me.labSampleD.StyleName = "Caption"
        Me.labSampleD.TextWrap = True
        resources.ApplyResources(Me.labSampleD, "labSampleD")
        '
        'labBathD
        '
        Me.labBathD.Location = New Telerik.Reporting.Drawing.PointU(Telerik.Reporting.Drawing.Unit.Cm(12.0R), Telerik.Reporting.Drawing.Unit.Cm(0.0R))
        Me.labBathD.Name = "labBathD"
        Me.labBathD.Size = New Telerik.Reporting.Drawing.SizeU(Telerik.Reporting.Drawing.Unit.Cm(3.0999996662139893R), Telerik.Reporting.Drawing.Unit.Cm(0.8998998403549194R))
        Me.labBathD.Style.BackgroundColor = System.Drawing.Color.Silver
        Me.labBathD.Style.Font.Name = "Verdana"
        Me.labBathD.Style.Font.Size = Telerik.Reporting.Drawing.Unit.Point(8.0R)
        Me.labBathD.Style.TextAlign = Telerik.Reporting.Drawing.HorizontalAlign.Left
        Me.labBathD.StyleName = "Caption"
        Me.labBathD.TextWrap = True
        resources.ApplyResources(Me.labBathD, "labBathD")
        '
        'labBathT
        '
        Me.labBathT.Location = New Telerik.Reporting.Drawing.PointU(Telerik.Reporting.Drawing.Unit.Cm(9.09999942779541R), Telerik.Reporting.Drawing.Unit.Cm(0.0R))
        Me.labBathT.Name = "labBathT"
        Me.labBathT.Size = New Telerik.Reporting.Drawing.SizeU(Telerik.Reporting.Drawing.Unit.Cm(2.8000001907348633R), Telerik.Reporting.Drawing.Unit.Cm(0.8998998403549194R))
        Me.labBathT.Style.BackgroundColor = System.Drawing.Color.Silver
        Me.labBathT.Style.Font.Name = "Verdana"
        Me.labBathT.Style.Font.Size = Telerik.Reporting.Drawing.Unit.Point(8.0R)
        Me.labBathT.Style.TextAlign = Telerik.Reporting.Drawing.HorizontalAlign.Left
        Me.labBathT.StyleName = "Caption"
        Me.labBathT.TextWrap = True
        resources.ApplyResources(Me.labBathT, "labBathT")
        '
        'repTempCertValues
        '
        Me.Culture = New System.Globalization.CultureInfo("")
        Me.Groups.AddRange(New Telerik.Reporting.Group() {Me.Group1})
        Me.Items.AddRange(New Telerik.Reporting.ReportItemBase() {Me.GroupHeaderSection1, Me.GroupFooterSection1, Me.DetailSection1, Me.ReportHeaderSection1})
        Me.Name = "repTempCertValues"
        Me.PageSettings.Landscape = False
        Me.PageSettings.Margins.Bottom = Telerik.Reporting.Drawing.Unit.Cm(2.539682626724243R)
        Me.PageSettings.Margins.Left = Telerik.Reporting.Drawing.Unit.Cm(2.5399999618530273R)
        Me.PageSettings.Margins.Right = Telerik.Reporting.Drawing.Unit.Cm(1.0R)
        Me.PageSettings.Margins.Top = Telerik.Reporting.Drawing.Unit.Cm(2.539682626724243R)
        Me.PageSettings.PaperKind = System.Drawing.Printing.PaperKind.A4
        ReportParameter1.Name = "CertNumber"
        Me.ReportParameters.Add(ReportParameter1)
        Me.Style.BackgroundColor = System.Drawing.Color.White
        Me.Width = Telerik.Reporting.Drawing.Unit.Cm(15.200000762939453R)
        CType(Me, System.ComponentModel.ISupportInitialize).EndInit()

    End Sub
    Friend WithEvents DetailSection1 As Telerik.Reporting.DetailSection
    Friend WithEvents tempPrimaryCaptionTextBox As Telerik.Reporting.TextBox
    Friend WithEvents TextBox3 As Telerik.Reporting.TextBox
    Friend WithEvents Group1 As Telerik.Reporting.Group
    Friend WithEvents GroupFooterSection1 As Telerik.Reporting.GroupFooterSection
    Friend WithEvents GroupHeaderSection1 As Telerik.Reporting.GroupHeaderSection
    Friend WithEvents ReportHeaderSection1 As Telerik.Reporting.ReportHeaderSection
    Friend WithEvents labSampleT As Telerik.Reporting.TextBox
    Friend WithEvents labSampleD As Telerik.Reporting.TextBox
    Friend WithEvents labBathD As Telerik.Reporting.TextBox
    Friend WithEvents labBathT As Telerik.Reporting.TextBox
    Friend WithEvents txtSampleT As Telerik.Reporting.TextBox
    Friend WithEvents txtSampleD As Telerik.Reporting.TextBox
    Friend WithEvents txtBathD As Telerik.Reporting.TextBox
    Friend WithEvents txtBathT As Telerik.Reporting.TextBox
End Class
