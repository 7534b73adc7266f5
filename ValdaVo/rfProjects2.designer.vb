Partial Class rfProjects2
    Inherits Telerik.WinControls.UI.RadForm

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(rfProjects2))
        Dim GridViewTextBoxColumn1 As Telerik.WinControls.UI.GridViewTextBoxColumn = New Telerik.WinControls.UI.GridViewTextBoxColumn()
        Dim GridViewTextBoxColumn2 As Telerik.WinControls.UI.GridViewTextBoxColumn = New Telerik.WinControls.UI.GridViewTextBoxColumn()
        Dim GridViewTextBoxColumn3 As Telerik.WinControls.UI.GridViewTextBoxColumn = New Telerik.WinControls.UI.GridViewTextBoxColumn()
        Dim GridViewTextBoxColumn4 As Telerik.WinControls.UI.GridViewTextBoxColumn = New Telerik.WinControls.UI.GridViewTextBoxColumn()
        Dim GridViewTextBoxColumn5 As Telerik.WinControls.UI.GridViewTextBoxColumn = New Telerik.WinControls.UI.GridViewTextBoxColumn()
        Dim GridViewTextBoxColumn6 As Telerik.WinControls.UI.GridViewTextBoxColumn = New Telerik.WinControls.UI.GridViewTextBoxColumn()
        Dim GridViewTextBoxColumn7 As Telerik.WinControls.UI.GridViewTextBoxColumn = New Telerik.WinControls.UI.GridViewTextBoxColumn()
        Dim GridViewTextBoxColumn8 As Telerik.WinControls.UI.GridViewTextBoxColumn = New Telerik.WinControls.UI.GridViewTextBoxColumn()
        Dim GridViewTextBoxColumn9 As Telerik.WinControls.UI.GridViewTextBoxColumn = New Telerik.WinControls.UI.GridViewTextBoxColumn()
        Dim GridViewCheckBoxColumn1 As Telerik.WinControls.UI.GridViewCheckBoxColumn = New Telerik.WinControls.UI.GridViewCheckBoxColumn()
        Dim GridViewTextBoxColumn10 As Telerik.WinControls.UI.GridViewTextBoxColumn = New Telerik.WinControls.UI.GridViewTextBoxColumn()
        Dim GridViewTextBoxColumn11 As Telerik.WinControls.UI.GridViewTextBoxColumn = New Telerik.WinControls.UI.GridViewTextBoxColumn()
        Dim GridViewTextBoxColumn12 As Telerik.WinControls.UI.GridViewTextBoxColumn = New Telerik.WinControls.UI.GridViewTextBoxColumn()
        Dim GridViewTextBoxColumn13 As Telerik.WinControls.UI.GridViewTextBoxColumn = New Telerik.WinControls.UI.GridViewTextBoxColumn()
        Dim GridViewTextBoxColumn14 As Telerik.WinControls.UI.GridViewTextBoxColumn = New Telerik.WinControls.UI.GridViewTextBoxColumn()
        Dim GridViewTextBoxColumn15 As Telerik.WinControls.UI.GridViewTextBoxColumn = New Telerik.WinControls.UI.GridViewTextBoxColumn()
        Dim GridViewTextBoxColumn16 As Telerik.WinControls.UI.GridViewTextBoxColumn = New Telerik.WinControls.UI.GridViewTextBoxColumn()
        Dim GridViewTextBoxColumn17 As Telerik.WinControls.UI.GridViewTextBoxColumn = New Telerik.WinControls.UI.GridViewTextBoxColumn()
        Dim GridViewTextBoxColumn18 As Telerik.WinControls.UI.GridViewTextBoxColumn = New Telerik.WinControls.UI.GridViewTextBoxColumn()
        Dim GridViewTextBoxColumn19 As Telerik.WinControls.UI.GridViewTextBoxColumn = New Telerik.WinControls.UI.GridViewTextBoxColumn()
        Dim GridViewTextBoxColumn20 As Telerik.WinControls.UI.GridViewTextBoxColumn = New Telerik.WinControls.UI.GridViewTextBoxColumn()
        Dim GridViewTextBoxColumn21 As Telerik.WinControls.UI.GridViewTextBoxColumn = New Telerik.WinControls.UI.GridViewTextBoxColumn()
        Dim GridViewTextBoxColumn22 As Telerik.WinControls.UI.GridViewTextBoxColumn = New Telerik.WinControls.UI.GridViewTextBoxColumn()
        Dim GridViewTextBoxColumn23 As Telerik.WinControls.UI.GridViewTextBoxColumn = New Telerik.WinControls.UI.GridViewTextBoxColumn()
        Dim GridViewTextBoxColumn24 As Telerik.WinControls.UI.GridViewTextBoxColumn = New Telerik.WinControls.UI.GridViewTextBoxColumn()
        Dim GridViewTextBoxColumn25 As Telerik.WinControls.UI.GridViewTextBoxColumn = New Telerik.WinControls.UI.GridViewTextBoxColumn()
        Dim GridViewTextBoxColumn26 As Telerik.WinControls.UI.GridViewTextBoxColumn = New Telerik.WinControls.UI.GridViewTextBoxColumn()
        Dim GridViewTextBoxColumn27 As Telerik.WinControls.UI.GridViewTextBoxColumn = New Telerik.WinControls.UI.GridViewTextBoxColumn()
        Dim GridViewTextBoxColumn28 As Telerik.WinControls.UI.GridViewTextBoxColumn = New Telerik.WinControls.UI.GridViewTextBoxColumn()
        Me.rgvProjects = New Telerik.WinControls.UI.RadGridView()
        Me.rgvAnalysisSamples = New Telerik.WinControls.UI.RadGridView()
        Me.rgvAnalysis = New Telerik.WinControls.UI.RadGridView()
        Me.cmsAnalisi = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.iInfo = New System.Windows.Forms.ToolStripMenuItem()
        Me.DesertTheme1 = New Telerik.WinControls.Themes.DesertTheme()
        Me.Office2010BlackTheme1 = New Telerik.WinControls.Themes.Office2010BlackTheme()
        Me.rmProjects = New Telerik.WinControls.UI.RadMenu()
        Me.rmiProjects = New Telerik.WinControls.UI.RadMenuItem()
        Me.rmiRename = New Telerik.WinControls.UI.RadMenuItem()
        Me.rmiHide = New Telerik.WinControls.UI.RadMenuItem()
        Me.rmiShow = New Telerik.WinControls.UI.RadMenuItem()
        Me.rmiDelete = New Telerik.WinControls.UI.RadMenuItem()
        Me.rmiArchiveProjects = New Telerik.WinControls.UI.RadMenuItem()
        Me.rmiAnalysis = New Telerik.WinControls.UI.RadMenuItem()
        Me.rmiRenameA = New Telerik.WinControls.UI.RadMenuItem()
        Me.rmiViewA = New Telerik.WinControls.UI.RadMenuItem()
        Me.rmiClearA = New Telerik.WinControls.UI.RadMenuItem()
        Me.rmiHideA = New Telerik.WinControls.UI.RadMenuItem()
        Me.rmiShowA = New Telerik.WinControls.UI.RadMenuItem()
        Me.rmiDeleteA = New Telerik.WinControls.UI.RadMenuItem()
        Me.rmiChangeProject = New Telerik.WinControls.UI.RadMenuItem()
        Me.rmiArchiveAnalysis = New Telerik.WinControls.UI.RadMenuItem()
        Me.rmiRefresh = New Telerik.WinControls.UI.RadMenuItem()
        Me.rmiRestore = New Telerik.WinControls.UI.RadMenuItem()
        Me.rpPanels = New Telerik.WinControls.UI.RadPanel()
        Me.rbCSV = New Telerik.WinControls.UI.RadButton()
        Me.rbSearch = New Telerik.WinControls.UI.RadButton()
        Me.rbSendEmail = New Telerik.WinControls.UI.RadButton()
        Me.rbClear = New Telerik.WinControls.UI.RadButton()
        Me.rbReport = New Telerik.WinControls.UI.RadButton()
        Me.rbGraphicSet = New Telerik.WinControls.UI.RadButton()
        Me.rbNotes = New Telerik.WinControls.UI.RadButton()
        Me.rbLogo = New Telerik.WinControls.UI.RadButton()
        Me.rbMaximizeGraphic = New Telerik.WinControls.UI.RadButton()
        Me.rbProjects = New Telerik.WinControls.UI.RadButton()
        Me.labHelpAnalysis = New System.Windows.Forms.Label()
        Me.labHelpProjects = New System.Windows.Forms.Label()
        Me.udgGrafico = New DA.Controls.ucDAQGrafico()
        Me.uctProject = New DA.Devices.Controls.ucDAQSelectProject()
        Me.daqPopUpSetGraphic = New DA.Devices.Controls.ucDAQSetGraphic()
        Me.daqPopUpSetNote = New DA.Devices.Controls.ucDAQSetNote()
        Me.ofdLogo = New System.Windows.Forms.OpenFileDialog()
        Me.daqAlertMessage = New DA.Devices.Controls.ucMessage()
        Me.ttMain = New System.Windows.Forms.ToolTip(Me.components)
        Me.uctDescription = New DA.Devices.Controls.ucValue()
        Me.daqEmails = New DA.Devices.Controls.ucDAQEmails()
        CType(Me.rgvProjects, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.rgvProjects.MasterTemplate, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.rgvAnalysisSamples, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.rgvAnalysisSamples.MasterTemplate, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.rgvAnalysis, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.rgvAnalysis.MasterTemplate, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.cmsAnalisi.SuspendLayout()
        CType(Me.rmProjects, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.rpPanels, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.rpPanels.SuspendLayout()
        CType(Me.rbCSV, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.rbSearch, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.rbSendEmail, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.rbClear, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.rbReport, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.rbGraphicSet, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.rbNotes, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.rbLogo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.rbMaximizeGraphic, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.rbProjects, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'rgvProjects
        '
        Me.rgvProjects.AutoSizeRows = True
        Me.rgvProjects.BackColor = System.Drawing.Color.White
        Me.rgvProjects.Cursor = System.Windows.Forms.Cursors.Default
        resources.ApplyResources(Me.rgvProjects, "rgvProjects")
        Me.rgvProjects.ForeColor = System.Drawing.SystemColors.ControlText
        '
        '
        '
        Me.rgvProjects.MasterTemplate.AllowAddNewRow = False
        Me.rgvProjects.MasterTemplate.AllowColumnChooser = False
        Me.rgvProjects.MasterTemplate.AllowColumnReorder = False
        Me.rgvProjects.MasterTemplate.AllowColumnResize = False
        Me.rgvProjects.MasterTemplate.AllowDeleteRow = False
        Me.rgvProjects.MasterTemplate.AllowDragToGroup = False
        Me.rgvProjects.MasterTemplate.AllowEditRow = False
        Me.rgvProjects.MasterTemplate.AutoSizeColumnsMode = Telerik.WinControls.UI.GridViewAutoSizeColumnsMode.Fill
        GridViewTextBoxColumn1.FieldName = "proId"
        resources.ApplyResources(GridViewTextBoxColumn1, "GridViewTextBoxColumn1")
        GridViewTextBoxColumn1.IsVisible = False
        GridViewTextBoxColumn1.Name = "proId"
        GridViewTextBoxColumn1.Width = 37
        GridViewTextBoxColumn2.FieldName = "Code"
        resources.ApplyResources(GridViewTextBoxColumn2, "GridViewTextBoxColumn2")
        GridViewTextBoxColumn2.Name = "Code"
        GridViewTextBoxColumn2.ReadOnly = True
        GridViewTextBoxColumn2.Width = 142
        Me.rgvProjects.MasterTemplate.Columns.AddRange(New Telerik.WinControls.UI.GridViewDataColumn() {GridViewTextBoxColumn1, GridViewTextBoxColumn2})
        Me.rgvProjects.MasterTemplate.EnableFiltering = True
        Me.rgvProjects.MasterTemplate.EnableGrouping = False
        Me.rgvProjects.MasterTemplate.MultiSelect = True
        Me.rgvProjects.Name = "rgvProjects"
        Me.rgvProjects.ReadOnly = True
        '
        '
        '
        Me.rgvProjects.RootElement.AccessibleDescription = resources.GetString("rgvProjects.RootElement.AccessibleDescription")
        Me.rgvProjects.RootElement.AccessibleName = resources.GetString("rgvProjects.RootElement.AccessibleName")
        Me.rgvProjects.RootElement.Alignment = CType(resources.GetObject("rgvProjects.RootElement.Alignment"), System.Drawing.ContentAlignment)
        Me.rgvProjects.RootElement.AngleTransform = CType(resources.GetObject("rgvProjects.RootElement.AngleTransform"), Single)
        Me.rgvProjects.RootElement.FlipText = CType(resources.GetObject("rgvProjects.RootElement.FlipText"), Boolean)
        Me.rgvProjects.RootElement.Margin = CType(resources.GetObject("rgvProjects.RootElement.Margin"), System.Windows.Forms.Padding)
        Me.rgvProjects.RootElement.Text = resources.GetString("rgvProjects.RootElement.Text")
        Me.rgvProjects.RootElement.TextOrientation = CType(resources.GetObject("rgvProjects.RootElement.TextOrientation"), System.Windows.Forms.Orientation)
        Me.rgvProjects.ShowGroupPanel = False
        Me.rgvProjects.ThemeName = "Office2010Black"
        '
        'rgvAnalysisSamples
        '
        Me.rgvAnalysisSamples.AutoSizeRows = True
        Me.rgvAnalysisSamples.BackColor = System.Drawing.SystemColors.Control
        Me.rgvAnalysisSamples.Cursor = System.Windows.Forms.Cursors.Default
        resources.ApplyResources(Me.rgvAnalysisSamples, "rgvAnalysisSamples")
        Me.rgvAnalysisSamples.ForeColor = System.Drawing.SystemColors.ControlText
        '
        '
        '
        Me.rgvAnalysisSamples.MasterTemplate.AllowAddNewRow = False
        Me.rgvAnalysisSamples.MasterTemplate.AllowColumnChooser = False
        Me.rgvAnalysisSamples.MasterTemplate.AllowColumnReorder = False
        Me.rgvAnalysisSamples.MasterTemplate.AllowDeleteRow = False
        Me.rgvAnalysisSamples.MasterTemplate.AllowDragToGroup = False
        Me.rgvAnalysisSamples.MasterTemplate.AllowEditRow = False
        Me.rgvAnalysisSamples.MasterTemplate.AutoExpandGroups = True
        Me.rgvAnalysisSamples.MasterTemplate.AutoSizeColumnsMode = Telerik.WinControls.UI.GridViewAutoSizeColumnsMode.Fill
        GridViewTextBoxColumn3.FieldName = "sequence"
        resources.ApplyResources(GridViewTextBoxColumn3, "GridViewTextBoxColumn3")
        GridViewTextBoxColumn3.MaxWidth = 270
        GridViewTextBoxColumn3.Name = "sequence"
        GridViewTextBoxColumn3.Width = 77
        GridViewTextBoxColumn4.FieldName = "MCTemperature"
        resources.ApplyResources(GridViewTextBoxColumn4, "GridViewTextBoxColumn4")
        GridViewTextBoxColumn4.MaxWidth = 270
        GridViewTextBoxColumn4.Name = "MCTemperature"
        GridViewTextBoxColumn4.Width = 117
        GridViewTextBoxColumn5.FieldName = "MCMeasure"
        resources.ApplyResources(GridViewTextBoxColumn5, "GridViewTextBoxColumn5")
        GridViewTextBoxColumn5.MaxWidth = 270
        GridViewTextBoxColumn5.Name = "MCMeasure"
        GridViewTextBoxColumn5.Width = 70
        resources.ApplyResources(GridViewTextBoxColumn6, "GridViewTextBoxColumn6")
        GridViewTextBoxColumn6.MaxWidth = 270
        GridViewTextBoxColumn6.Name = "MCPerc"
        GridViewTextBoxColumn6.Width = 73
        GridViewTextBoxColumn7.FieldName = "temperature"
        resources.ApplyResources(GridViewTextBoxColumn7, "GridViewTextBoxColumn7")
        GridViewTextBoxColumn7.IsVisible = False
        GridViewTextBoxColumn7.MaxWidth = 270
        GridViewTextBoxColumn7.Name = "temperature"
        GridViewTextBoxColumn8.FieldName = "InKHTMeasure"
        resources.ApplyResources(GridViewTextBoxColumn8, "GridViewTextBoxColumn8")
        GridViewTextBoxColumn8.IsVisible = False
        GridViewTextBoxColumn8.MaxWidth = 270
        GridViewTextBoxColumn8.Name = "InKHTMeasure"
        GridViewTextBoxColumn9.FieldName = "OutKHTMeasure"
        resources.ApplyResources(GridViewTextBoxColumn9, "GridViewTextBoxColumn9")
        GridViewTextBoxColumn9.IsVisible = False
        GridViewTextBoxColumn9.MaxWidth = 270
        GridViewTextBoxColumn9.Name = "OutKHTMeasure"
        Me.rgvAnalysisSamples.MasterTemplate.Columns.AddRange(New Telerik.WinControls.UI.GridViewDataColumn() {GridViewTextBoxColumn3, GridViewTextBoxColumn4, GridViewTextBoxColumn5, GridViewTextBoxColumn6, GridViewTextBoxColumn7, GridViewTextBoxColumn8, GridViewTextBoxColumn9})
        Me.rgvAnalysisSamples.MasterTemplate.EnableFiltering = True
        Me.rgvAnalysisSamples.MasterTemplate.EnableGrouping = False
        Me.rgvAnalysisSamples.Name = "rgvAnalysisSamples"
        Me.rgvAnalysisSamples.ReadOnly = True
        '
        '
        '
        Me.rgvAnalysisSamples.RootElement.AccessibleDescription = resources.GetString("rgvAnalysisSamples.RootElement.AccessibleDescription")
        Me.rgvAnalysisSamples.RootElement.AccessibleName = resources.GetString("rgvAnalysisSamples.RootElement.AccessibleName")
        Me.rgvAnalysisSamples.RootElement.Alignment = CType(resources.GetObject("rgvAnalysisSamples.RootElement.Alignment"), System.Drawing.ContentAlignment)
        Me.rgvAnalysisSamples.RootElement.AngleTransform = CType(resources.GetObject("rgvAnalysisSamples.RootElement.AngleTransform"), Single)
        Me.rgvAnalysisSamples.RootElement.FlipText = CType(resources.GetObject("rgvAnalysisSamples.RootElement.FlipText"), Boolean)
        Me.rgvAnalysisSamples.RootElement.Margin = CType(resources.GetObject("rgvAnalysisSamples.RootElement.Margin"), System.Windows.Forms.Padding)
        Me.rgvAnalysisSamples.RootElement.Text = resources.GetString("rgvAnalysisSamples.RootElement.Text")
        Me.rgvAnalysisSamples.RootElement.TextOrientation = CType(resources.GetObject("rgvAnalysisSamples.RootElement.TextOrientation"), System.Windows.Forms.Orientation)
        Me.rgvAnalysisSamples.ShowGroupPanel = False
        Me.rgvAnalysisSamples.ThemeName = "Office2010Black"
        '
        'rgvAnalysis
        '
        Me.rgvAnalysis.AutoSizeRows = True
        Me.rgvAnalysis.BackColor = System.Drawing.Color.White
        Me.rgvAnalysis.ContextMenuStrip = Me.cmsAnalisi
        Me.rgvAnalysis.Cursor = System.Windows.Forms.Cursors.Default
        Me.rgvAnalysis.EnableHotTracking = False
        resources.ApplyResources(Me.rgvAnalysis, "rgvAnalysis")
        Me.rgvAnalysis.ForeColor = System.Drawing.Color.Black
        '
        '
        '
        Me.rgvAnalysis.MasterTemplate.AllowAddNewRow = False
        Me.rgvAnalysis.MasterTemplate.AllowColumnChooser = False
        Me.rgvAnalysis.MasterTemplate.AllowColumnHeaderContextMenu = False
        Me.rgvAnalysis.MasterTemplate.AllowColumnReorder = False
        Me.rgvAnalysis.MasterTemplate.AllowDeleteRow = False
        Me.rgvAnalysis.MasterTemplate.AllowDragToGroup = False
        Me.rgvAnalysis.MasterTemplate.AllowEditRow = False
        Me.rgvAnalysis.MasterTemplate.AutoExpandGroups = True
        Me.rgvAnalysis.MasterTemplate.AutoSizeColumnsMode = Telerik.WinControls.UI.GridViewAutoSizeColumnsMode.Fill
        resources.ApplyResources(GridViewCheckBoxColumn1, "GridViewCheckBoxColumn1")
        GridViewCheckBoxColumn1.Name = "graphic"
        GridViewCheckBoxColumn1.TextAlignment = System.Drawing.ContentAlignment.MiddleRight
        GridViewCheckBoxColumn1.Width = 35
        GridViewTextBoxColumn10.FieldName = "projectCode"
        resources.ApplyResources(GridViewTextBoxColumn10, "GridViewTextBoxColumn10")
        GridViewTextBoxColumn10.Name = "projectCode"
        GridViewTextBoxColumn10.ReadOnly = True
        GridViewTextBoxColumn10.Width = 61
        GridViewTextBoxColumn11.FieldName = "DeviceName"
        resources.ApplyResources(GridViewTextBoxColumn11, "GridViewTextBoxColumn11")
        GridViewTextBoxColumn11.Name = "DeviceName"
        GridViewTextBoxColumn11.ReadOnly = True
        GridViewTextBoxColumn11.Width = 61
        GridViewTextBoxColumn12.FieldName = "sampleTypeCode"
        resources.ApplyResources(GridViewTextBoxColumn12, "GridViewTextBoxColumn12")
        GridViewTextBoxColumn12.Name = "sampleTypeCode"
        GridViewTextBoxColumn12.ReadOnly = True
        GridViewTextBoxColumn12.Width = 61
        GridViewTextBoxColumn13.FieldName = "description"
        resources.ApplyResources(GridViewTextBoxColumn13, "GridViewTextBoxColumn13")
        GridViewTextBoxColumn13.Name = "description"
        GridViewTextBoxColumn13.ReadOnly = True
        GridViewTextBoxColumn13.Width = 61
        GridViewTextBoxColumn14.FieldName = "saveTime"
        resources.ApplyResources(GridViewTextBoxColumn14, "GridViewTextBoxColumn14")
        GridViewTextBoxColumn14.Name = "saveTime"
        GridViewTextBoxColumn14.ReadOnly = True
        GridViewTextBoxColumn14.Width = 61
        GridViewTextBoxColumn15.FieldName = "Type"
        resources.ApplyResources(GridViewTextBoxColumn15, "GridViewTextBoxColumn15")
        GridViewTextBoxColumn15.Name = "Type"
        GridViewTextBoxColumn15.ReadOnly = True
        GridViewTextBoxColumn15.Width = 61
        GridViewTextBoxColumn16.FieldName = "precipitation"
        resources.ApplyResources(GridViewTextBoxColumn16, "GridViewTextBoxColumn16")
        GridViewTextBoxColumn16.Name = "precipitation"
        GridViewTextBoxColumn16.ReadOnly = True
        GridViewTextBoxColumn16.TextAlignment = System.Drawing.ContentAlignment.MiddleRight
        GridViewTextBoxColumn16.Width = 61
        GridViewTextBoxColumn17.FieldName = "saturationTemperature"
        resources.ApplyResources(GridViewTextBoxColumn17, "GridViewTextBoxColumn17")
        GridViewTextBoxColumn17.Name = "saturationTemperature"
        GridViewTextBoxColumn17.ReadOnly = True
        GridViewTextBoxColumn17.TextAlignment = System.Drawing.ContentAlignment.MiddleRight
        GridViewTextBoxColumn17.Width = 61
        GridViewTextBoxColumn18.FieldName = "startMeasure"
        resources.ApplyResources(GridViewTextBoxColumn18, "GridViewTextBoxColumn18")
        GridViewTextBoxColumn18.Name = "startMeasure"
        GridViewTextBoxColumn18.ReadOnly = True
        GridViewTextBoxColumn18.TextAlignment = System.Drawing.ContentAlignment.MiddleRight
        GridViewTextBoxColumn18.Width = 61
        GridViewTextBoxColumn19.FieldName = "endMeasure"
        resources.ApplyResources(GridViewTextBoxColumn19, "GridViewTextBoxColumn19")
        GridViewTextBoxColumn19.Name = "endMeasure"
        GridViewTextBoxColumn19.ReadOnly = True
        GridViewTextBoxColumn19.TextAlignment = System.Drawing.ContentAlignment.MiddleRight
        GridViewTextBoxColumn19.Width = 57
        GridViewTextBoxColumn20.FieldName = "anaId"
        resources.ApplyResources(GridViewTextBoxColumn20, "GridViewTextBoxColumn20")
        GridViewTextBoxColumn20.IsVisible = False
        GridViewTextBoxColumn20.Name = "anaId"
        GridViewTextBoxColumn20.ReadOnly = True
        GridViewTextBoxColumn20.Width = 47
        GridViewTextBoxColumn21.FieldName = "typId"
        resources.ApplyResources(GridViewTextBoxColumn21, "GridViewTextBoxColumn21")
        GridViewTextBoxColumn21.IsVisible = False
        GridViewTextBoxColumn21.Name = "typId"
        GridViewTextBoxColumn21.ReadOnly = True
        GridViewTextBoxColumn21.Width = 47
        GridViewTextBoxColumn22.FieldName = "precipitation4"
        resources.ApplyResources(GridViewTextBoxColumn22, "GridViewTextBoxColumn22")
        GridViewTextBoxColumn22.IsVisible = False
        GridViewTextBoxColumn22.Name = "precipitation4"
        GridViewTextBoxColumn22.ReadOnly = True
        GridViewTextBoxColumn22.Width = 47
        GridViewTextBoxColumn23.FieldName = "precipitation12"
        resources.ApplyResources(GridViewTextBoxColumn23, "GridViewTextBoxColumn23")
        GridViewTextBoxColumn23.IsVisible = False
        GridViewTextBoxColumn23.Name = "precipitation12"
        GridViewTextBoxColumn23.ReadOnly = True
        GridViewTextBoxColumn23.Width = 45
        GridViewTextBoxColumn24.FieldName = "precipitation24"
        resources.ApplyResources(GridViewTextBoxColumn24, "GridViewTextBoxColumn24")
        GridViewTextBoxColumn24.IsVisible = False
        GridViewTextBoxColumn24.Name = "precipitation24"
        GridViewTextBoxColumn24.ReadOnly = True
        GridViewTextBoxColumn24.Width = 43
        GridViewTextBoxColumn25.FieldName = "precipitationINF"
        resources.ApplyResources(GridViewTextBoxColumn25, "GridViewTextBoxColumn25")
        GridViewTextBoxColumn25.IsVisible = False
        GridViewTextBoxColumn25.Name = "precipitationINF"
        GridViewTextBoxColumn25.ReadOnly = True
        GridViewTextBoxColumn25.Width = 41
        GridViewTextBoxColumn26.FieldName = "Ipt"
        resources.ApplyResources(GridViewTextBoxColumn26, "GridViewTextBoxColumn26")
        GridViewTextBoxColumn26.Name = "Ipt"
        GridViewTextBoxColumn26.TextAlignment = System.Drawing.ContentAlignment.MiddleRight
        GridViewTextBoxColumn26.Width = 39
        GridViewTextBoxColumn27.FieldName = "SaturationTemperatureIPT"
        resources.ApplyResources(GridViewTextBoxColumn27, "GridViewTextBoxColumn27")
        GridViewTextBoxColumn27.Name = "SaturationTemperatureIPT"
        GridViewTextBoxColumn27.TextAlignment = System.Drawing.ContentAlignment.MiddleRight
        GridViewTextBoxColumn27.Width = 46
        GridViewTextBoxColumn28.FieldName = "areadif"
        resources.ApplyResources(GridViewTextBoxColumn28, "GridViewTextBoxColumn28")
        GridViewTextBoxColumn28.Name = "areadif"
        GridViewTextBoxColumn28.TextAlignment = System.Drawing.ContentAlignment.MiddleRight
        GridViewTextBoxColumn28.Width = 48
        Me.rgvAnalysis.MasterTemplate.Columns.AddRange(New Telerik.WinControls.UI.GridViewDataColumn() {GridViewCheckBoxColumn1, GridViewTextBoxColumn10, GridViewTextBoxColumn11, GridViewTextBoxColumn12, GridViewTextBoxColumn13, GridViewTextBoxColumn14, GridViewTextBoxColumn15, GridViewTextBoxColumn16, GridViewTextBoxColumn17, GridViewTextBoxColumn18, GridViewTextBoxColumn19, GridViewTextBoxColumn20, GridViewTextBoxColumn21, GridViewTextBoxColumn22, GridViewTextBoxColumn23, GridViewTextBoxColumn24, GridViewTextBoxColumn25, GridViewTextBoxColumn26, GridViewTextBoxColumn27, GridViewTextBoxColumn28})
        Me.rgvAnalysis.MasterTemplate.EnableFiltering = True
        Me.rgvAnalysis.MasterTemplate.EnableGrouping = False
        Me.rgvAnalysis.Name = "rgvAnalysis"
        Me.rgvAnalysis.ReadOnly = True
        '
        '
        '
        Me.rgvAnalysis.RootElement.AccessibleDescription = resources.GetString("rgvAnalysis.RootElement.AccessibleDescription")
        Me.rgvAnalysis.RootElement.AccessibleName = resources.GetString("rgvAnalysis.RootElement.AccessibleName")
        Me.rgvAnalysis.RootElement.Alignment = CType(resources.GetObject("rgvAnalysis.RootElement.Alignment"), System.Drawing.ContentAlignment)
        Me.rgvAnalysis.RootElement.AngleTransform = CType(resources.GetObject("rgvAnalysis.RootElement.AngleTransform"), Single)
        Me.rgvAnalysis.RootElement.FlipText = CType(resources.GetObject("rgvAnalysis.RootElement.FlipText"), Boolean)
        Me.rgvAnalysis.RootElement.Margin = CType(resources.GetObject("rgvAnalysis.RootElement.Margin"), System.Windows.Forms.Padding)
        Me.rgvAnalysis.RootElement.Text = resources.GetString("rgvAnalysis.RootElement.Text")
        Me.rgvAnalysis.RootElement.TextOrientation = CType(resources.GetObject("rgvAnalysis.RootElement.TextOrientation"), System.Windows.Forms.Orientation)
        Me.rgvAnalysis.ShowGroupPanel = False
        Me.rgvAnalysis.ThemeName = "Office2010Black"
        '
        'cmsAnalisi
        '
        Me.cmsAnalisi.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.iInfo})
        Me.cmsAnalisi.Name = "cmsAnalisi"
        resources.ApplyResources(Me.cmsAnalisi, "cmsAnalisi")
        '
        'iInfo
        '
        Me.iInfo.Image = My.Resources.Resources.INFO2
        Me.iInfo.Name = "iInfo"
        resources.ApplyResources(Me.iInfo, "iInfo")
        '
        'rmProjects
        '
        Me.rmProjects.Items.AddRange(New Telerik.WinControls.RadItem() {Me.rmiProjects, Me.rmiAnalysis, Me.rmiRefresh, Me.rmiRestore})
        resources.ApplyResources(Me.rmProjects, "rmProjects")
        Me.rmProjects.Name = "rmProjects"
        '
        '
        '
        Me.rmProjects.RootElement.AccessibleDescription = resources.GetString("rmProjects.RootElement.AccessibleDescription")
        Me.rmProjects.RootElement.AccessibleName = resources.GetString("rmProjects.RootElement.AccessibleName")
        Me.rmProjects.RootElement.Alignment = CType(resources.GetObject("rmProjects.RootElement.Alignment"), System.Drawing.ContentAlignment)
        Me.rmProjects.RootElement.AngleTransform = CType(resources.GetObject("rmProjects.RootElement.AngleTransform"), Single)
        Me.rmProjects.RootElement.FlipText = CType(resources.GetObject("rmProjects.RootElement.FlipText"), Boolean)
        Me.rmProjects.RootElement.Margin = CType(resources.GetObject("rmProjects.RootElement.Margin"), System.Windows.Forms.Padding)
        Me.rmProjects.RootElement.Text = resources.GetString("rmProjects.RootElement.Text")
        Me.rmProjects.RootElement.TextOrientation = CType(resources.GetObject("rmProjects.RootElement.TextOrientation"), System.Windows.Forms.Orientation)
        Me.rmProjects.ThemeName = "Office2010Black"
        '
        'rmiProjects
        '
        resources.ApplyResources(Me.rmiProjects, "rmiProjects")
        Me.rmiProjects.Items.AddRange(New Telerik.WinControls.RadItem() {Me.rmiRename, Me.rmiHide, Me.rmiShow, Me.rmiDelete, Me.rmiArchiveProjects})
        Me.rmiProjects.Name = "rmiProjects"
        Me.rmiProjects.Visibility = Telerik.WinControls.ElementVisibility.Visible
        '
        'rmiRename
        '
        resources.ApplyResources(Me.rmiRename, "rmiRename")
        Me.rmiRename.Name = "rmiRename"
        Me.rmiRename.Visibility = Telerik.WinControls.ElementVisibility.Visible
        '
        'rmiHide
        '
        resources.ApplyResources(Me.rmiHide, "rmiHide")
        Me.rmiHide.Name = "rmiHide"
        Me.rmiHide.Visibility = Telerik.WinControls.ElementVisibility.Visible
        '
        'rmiShow
        '
        resources.ApplyResources(Me.rmiShow, "rmiShow")
        Me.rmiShow.CheckOnClick = True
        Me.rmiShow.Name = "rmiShow"
        Me.rmiShow.Visibility = Telerik.WinControls.ElementVisibility.Visible
        '
        'rmiDelete
        '
        resources.ApplyResources(Me.rmiDelete, "rmiDelete")
        Me.rmiDelete.Name = "rmiDelete"
        Me.rmiDelete.Visibility = Telerik.WinControls.ElementVisibility.Visible
        '
        'rmiArchiveProjects
        '
        resources.ApplyResources(Me.rmiArchiveProjects, "rmiArchiveProjects")
        Me.rmiArchiveProjects.Name = "rmiArchiveProjects"
        Me.rmiArchiveProjects.Visibility = Telerik.WinControls.ElementVisibility.Visible
        '
        'rmiAnalysis
        '
        resources.ApplyResources(Me.rmiAnalysis, "rmiAnalysis")
        Me.rmiAnalysis.Items.AddRange(New Telerik.WinControls.RadItem() {Me.rmiRenameA, Me.rmiViewA, Me.rmiClearA, Me.rmiHideA, Me.rmiShowA, Me.rmiDeleteA, Me.rmiChangeProject, Me.rmiArchiveAnalysis})
        Me.rmiAnalysis.Name = "rmiAnalysis"
        Me.rmiAnalysis.Visibility = Telerik.WinControls.ElementVisibility.Visible
        '
        'rmiRenameA
        '
        resources.ApplyResources(Me.rmiRenameA, "rmiRenameA")
        Me.rmiRenameA.Name = "rmiRenameA"
        Me.rmiRenameA.Visibility = Telerik.WinControls.ElementVisibility.Visible
        '
        'rmiViewA
        '
        resources.ApplyResources(Me.rmiViewA, "rmiViewA")
        Me.rmiViewA.Name = "rmiViewA"
        Me.rmiViewA.Visibility = Telerik.WinControls.ElementVisibility.Visible
        '
        'rmiClearA
        '
        resources.ApplyResources(Me.rmiClearA, "rmiClearA")
        Me.rmiClearA.Name = "rmiClearA"
        Me.rmiClearA.Visibility = Telerik.WinControls.ElementVisibility.Visible
        '
        'rmiHideA
        '
        resources.ApplyResources(Me.rmiHideA, "rmiHideA")
        Me.rmiHideA.Name = "rmiHideA"
        Me.rmiHideA.Visibility = Telerik.WinControls.ElementVisibility.Visible
        '
        'rmiShowA
        '
        resources.ApplyResources(Me.rmiShowA, "rmiShowA")
        Me.rmiShowA.CheckOnClick = True
        Me.rmiShowA.Name = "rmiShowA"
        Me.rmiShowA.Visibility = Telerik.WinControls.ElementVisibility.Visible
        '
        'rmiDeleteA
        '
        resources.ApplyResources(Me.rmiDeleteA, "rmiDeleteA")
        Me.rmiDeleteA.Name = "rmiDeleteA"
        Me.rmiDeleteA.Visibility = Telerik.WinControls.ElementVisibility.Visible
        '
        'rmiChangeProject
        '
        resources.ApplyResources(Me.rmiChangeProject, "rmiChangeProject")
        Me.rmiChangeProject.Name = "rmiChangeProject"
        Me.rmiChangeProject.Visibility = Telerik.WinControls.ElementVisibility.Visible
        '
        'rmiArchiveAnalysis
        '
        resources.ApplyResources(Me.rmiArchiveAnalysis, "rmiArchiveAnalysis")
        Me.rmiArchiveAnalysis.Name = "rmiArchiveAnalysis"
        Me.rmiArchiveAnalysis.Visibility = Telerik.WinControls.ElementVisibility.Visible
        '
        'rmiRefresh
        '
        resources.ApplyResources(Me.rmiRefresh, "rmiRefresh")
        Me.rmiRefresh.Name = "rmiRefresh"
        Me.rmiRefresh.Visibility = Telerik.WinControls.ElementVisibility.Visible
        '
        'rmiRestore
        '
        resources.ApplyResources(Me.rmiRestore, "rmiRestore")
        Me.rmiRestore.Name = "rmiRestore"
        Me.rmiRestore.Visibility = Telerik.WinControls.ElementVisibility.Visible
        '
        'rpPanels
        '
        Me.rpPanels.BackColor = System.Drawing.Color.DarkGray
        Me.rpPanels.Controls.Add(Me.rbCSV)
        Me.rpPanels.Controls.Add(Me.rbSearch)
        Me.rpPanels.Controls.Add(Me.rbSendEmail)
        Me.rpPanels.Controls.Add(Me.rbClear)
        Me.rpPanels.Controls.Add(Me.rbReport)
        Me.rpPanels.Controls.Add(Me.rbGraphicSet)
        Me.rpPanels.Controls.Add(Me.rbNotes)
        Me.rpPanels.Controls.Add(Me.rbLogo)
        Me.rpPanels.Controls.Add(Me.rbMaximizeGraphic)
        Me.rpPanels.Controls.Add(Me.rbProjects)
        resources.ApplyResources(Me.rpPanels, "rpPanels")
        Me.rpPanels.Name = "rpPanels"
        '
        '
        '
        Me.rpPanels.RootElement.AccessibleDescription = resources.GetString("rpPanels.RootElement.AccessibleDescription")
        Me.rpPanels.RootElement.AccessibleName = resources.GetString("rpPanels.RootElement.AccessibleName")
        Me.rpPanels.RootElement.Alignment = CType(resources.GetObject("rpPanels.RootElement.Alignment"), System.Drawing.ContentAlignment)
        Me.rpPanels.RootElement.AngleTransform = CType(resources.GetObject("rpPanels.RootElement.AngleTransform"), Single)
        Me.rpPanels.RootElement.FlipText = CType(resources.GetObject("rpPanels.RootElement.FlipText"), Boolean)
        Me.rpPanels.RootElement.Margin = CType(resources.GetObject("rpPanels.RootElement.Margin"), System.Windows.Forms.Padding)
        Me.rpPanels.RootElement.Text = resources.GetString("rpPanels.RootElement.Text")
        Me.rpPanels.RootElement.TextOrientation = CType(resources.GetObject("rpPanels.RootElement.TextOrientation"), System.Windows.Forms.Orientation)
        Me.rpPanels.ThemeName = "Office2010Black"
        '
        'rbCSV
        '
        Me.rbCSV.Image = My.Resources.Resources.csv
        resources.ApplyResources(Me.rbCSV, "rbCSV")
        Me.rbCSV.Name = "rbCSV"
        '
        '
        '
        Me.rbCSV.RootElement.AccessibleDescription = resources.GetString("rbCSV.RootElement.AccessibleDescription")
        Me.rbCSV.RootElement.AccessibleName = resources.GetString("rbCSV.RootElement.AccessibleName")
        Me.rbCSV.RootElement.Alignment = CType(resources.GetObject("rbCSV.RootElement.Alignment"), System.Drawing.ContentAlignment)
        Me.rbCSV.RootElement.AngleTransform = CType(resources.GetObject("rbCSV.RootElement.AngleTransform"), Single)
        Me.rbCSV.RootElement.FlipText = CType(resources.GetObject("rbCSV.RootElement.FlipText"), Boolean)
        Me.rbCSV.RootElement.Margin = CType(resources.GetObject("rbCSV.RootElement.Margin"), System.Windows.Forms.Padding)
        Me.rbCSV.RootElement.Text = resources.GetString("rbCSV.RootElement.Text")
        Me.rbCSV.RootElement.TextOrientation = CType(resources.GetObject("rbCSV.RootElement.TextOrientation"), System.Windows.Forms.Orientation)
        Me.rbCSV.ThemeName = "Office2010Black"
        '
        'rbSearch
        '
        resources.ApplyResources(Me.rbSearch, "rbSearch")
        Me.rbSearch.Image = My.Resources.Resources.SEARCH_BIG1
        Me.rbSearch.Name = "rbSearch"
        '
        '
        '
        Me.rbSearch.RootElement.AccessibleDescription = resources.GetString("rbSearch.RootElement.AccessibleDescription")
        Me.rbSearch.RootElement.AccessibleName = resources.GetString("rbSearch.RootElement.AccessibleName")
        Me.rbSearch.RootElement.Alignment = CType(resources.GetObject("rbSearch.RootElement.Alignment"), System.Drawing.ContentAlignment)
        Me.rbSearch.RootElement.AngleTransform = CType(resources.GetObject("rbSearch.RootElement.AngleTransform"), Single)
        Me.rbSearch.RootElement.FlipText = CType(resources.GetObject("rbSearch.RootElement.FlipText"), Boolean)
        Me.rbSearch.RootElement.Margin = CType(resources.GetObject("rbSearch.RootElement.Margin"), System.Windows.Forms.Padding)
        Me.rbSearch.RootElement.Text = resources.GetString("rbSearch.RootElement.Text")
        Me.rbSearch.RootElement.TextOrientation = CType(resources.GetObject("rbSearch.RootElement.TextOrientation"), System.Windows.Forms.Orientation)
        Me.rbSearch.ThemeName = "Office2010Black"
        '
        'rbSendEmail
        '
        resources.ApplyResources(Me.rbSendEmail, "rbSendEmail")
        Me.rbSendEmail.Image = My.Resources.Resources.EMAIL
        Me.rbSendEmail.Name = "rbSendEmail"
        '
        '
        '
        Me.rbSendEmail.RootElement.AccessibleDescription = resources.GetString("rbSendEmail.RootElement.AccessibleDescription")
        Me.rbSendEmail.RootElement.AccessibleName = resources.GetString("rbSendEmail.RootElement.AccessibleName")
        Me.rbSendEmail.RootElement.Alignment = CType(resources.GetObject("rbSendEmail.RootElement.Alignment"), System.Drawing.ContentAlignment)
        Me.rbSendEmail.RootElement.AngleTransform = CType(resources.GetObject("rbSendEmail.RootElement.AngleTransform"), Single)
        Me.rbSendEmail.RootElement.FlipText = CType(resources.GetObject("rbSendEmail.RootElement.FlipText"), Boolean)
        Me.rbSendEmail.RootElement.Margin = CType(resources.GetObject("rbSendEmail.RootElement.Margin"), System.Windows.Forms.Padding)
        Me.rbSendEmail.RootElement.Text = resources.GetString("rbSendEmail.RootElement.Text")
        Me.rbSendEmail.RootElement.TextOrientation = CType(resources.GetObject("rbSendEmail.RootElement.TextOrientation"), System.Windows.Forms.Orientation)
        Me.rbSendEmail.ThemeName = "Office2010Black"
        '
        'rbClear
        '
        resources.ApplyResources(Me.rbClear, "rbClear")
        Me.rbClear.Name = "rbClear"
        '
        '
        '
        Me.rbClear.RootElement.AccessibleDescription = resources.GetString("rbClear.RootElement.AccessibleDescription")
        Me.rbClear.RootElement.AccessibleName = resources.GetString("rbClear.RootElement.AccessibleName")
        Me.rbClear.RootElement.Alignment = CType(resources.GetObject("rbClear.RootElement.Alignment"), System.Drawing.ContentAlignment)
        Me.rbClear.RootElement.AngleTransform = CType(resources.GetObject("rbClear.RootElement.AngleTransform"), Single)
        Me.rbClear.RootElement.FlipText = CType(resources.GetObject("rbClear.RootElement.FlipText"), Boolean)
        Me.rbClear.RootElement.Margin = CType(resources.GetObject("rbClear.RootElement.Margin"), System.Windows.Forms.Padding)
        Me.rbClear.RootElement.Text = resources.GetString("rbClear.RootElement.Text")
        Me.rbClear.RootElement.TextOrientation = CType(resources.GetObject("rbClear.RootElement.TextOrientation"), System.Windows.Forms.Orientation)
        Me.rbClear.ThemeName = "Office2010Black"
        '
        'rbReport
        '
        resources.ApplyResources(Me.rbReport, "rbReport")
        Me.rbReport.Name = "rbReport"
        '
        '
        '
        Me.rbReport.RootElement.AccessibleDescription = resources.GetString("rbReport.RootElement.AccessibleDescription")
        Me.rbReport.RootElement.AccessibleName = resources.GetString("rbReport.RootElement.AccessibleName")
        Me.rbReport.RootElement.Alignment = CType(resources.GetObject("rbReport.RootElement.Alignment"), System.Drawing.ContentAlignment)
        Me.rbReport.RootElement.AngleTransform = CType(resources.GetObject("rbReport.RootElement.AngleTransform"), Single)
        Me.rbReport.RootElement.FlipText = CType(resources.GetObject("rbReport.RootElement.FlipText"), Boolean)
        Me.rbReport.RootElement.Margin = CType(resources.GetObject("rbReport.RootElement.Margin"), System.Windows.Forms.Padding)
        Me.rbReport.RootElement.Text = resources.GetString("rbReport.RootElement.Text")
        Me.rbReport.RootElement.TextOrientation = CType(resources.GetObject("rbReport.RootElement.TextOrientation"), System.Windows.Forms.Orientation)
        Me.rbReport.ThemeName = "Office2010Black"
        '
        'rbGraphicSet
        '
        resources.ApplyResources(Me.rbGraphicSet, "rbGraphicSet")
        Me.rbGraphicSet.Name = "rbGraphicSet"
        '
        '
        '
        Me.rbGraphicSet.RootElement.AccessibleDescription = resources.GetString("rbGraphicSet.RootElement.AccessibleDescription")
        Me.rbGraphicSet.RootElement.AccessibleName = resources.GetString("rbGraphicSet.RootElement.AccessibleName")
        Me.rbGraphicSet.RootElement.Alignment = CType(resources.GetObject("rbGraphicSet.RootElement.Alignment"), System.Drawing.ContentAlignment)
        Me.rbGraphicSet.RootElement.AngleTransform = CType(resources.GetObject("rbGraphicSet.RootElement.AngleTransform"), Single)
        Me.rbGraphicSet.RootElement.FlipText = CType(resources.GetObject("rbGraphicSet.RootElement.FlipText"), Boolean)
        Me.rbGraphicSet.RootElement.Margin = CType(resources.GetObject("rbGraphicSet.RootElement.Margin"), System.Windows.Forms.Padding)
        Me.rbGraphicSet.RootElement.Text = resources.GetString("rbGraphicSet.RootElement.Text")
        Me.rbGraphicSet.RootElement.TextOrientation = CType(resources.GetObject("rbGraphicSet.RootElement.TextOrientation"), System.Windows.Forms.Orientation)
        Me.rbGraphicSet.ThemeName = "Office2010Black"
        '
        'rbNotes
        '
        resources.ApplyResources(Me.rbNotes, "rbNotes")
        Me.rbNotes.Name = "rbNotes"
        '
        '
        '
        Me.rbNotes.RootElement.AccessibleDescription = resources.GetString("rbNotes.RootElement.AccessibleDescription")
        Me.rbNotes.RootElement.AccessibleName = resources.GetString("rbNotes.RootElement.AccessibleName")
        Me.rbNotes.RootElement.Alignment = CType(resources.GetObject("rbNotes.RootElement.Alignment"), System.Drawing.ContentAlignment)
        Me.rbNotes.RootElement.AngleTransform = CType(resources.GetObject("rbNotes.RootElement.AngleTransform"), Single)
        Me.rbNotes.RootElement.FlipText = CType(resources.GetObject("rbNotes.RootElement.FlipText"), Boolean)
        Me.rbNotes.RootElement.Margin = CType(resources.GetObject("rbNotes.RootElement.Margin"), System.Windows.Forms.Padding)
        Me.rbNotes.RootElement.Text = resources.GetString("rbNotes.RootElement.Text")
        Me.rbNotes.RootElement.TextOrientation = CType(resources.GetObject("rbNotes.RootElement.TextOrientation"), System.Windows.Forms.Orientation)
        Me.rbNotes.ThemeName = "Office2010Black"
        '
        'rbLogo
        '
        resources.ApplyResources(Me.rbLogo, "rbLogo")
        Me.rbLogo.Name = "rbLogo"
        '
        '
        '
        Me.rbLogo.RootElement.AccessibleDescription = resources.GetString("rbLogo.RootElement.AccessibleDescription")
        Me.rbLogo.RootElement.AccessibleName = resources.GetString("rbLogo.RootElement.AccessibleName")
        Me.rbLogo.RootElement.Alignment = CType(resources.GetObject("rbLogo.RootElement.Alignment"), System.Drawing.ContentAlignment)
        Me.rbLogo.RootElement.AngleTransform = CType(resources.GetObject("rbLogo.RootElement.AngleTransform"), Single)
        Me.rbLogo.RootElement.FlipText = CType(resources.GetObject("rbLogo.RootElement.FlipText"), Boolean)
        Me.rbLogo.RootElement.Margin = CType(resources.GetObject("rbLogo.RootElement.Margin"), System.Windows.Forms.Padding)
        Me.rbLogo.RootElement.Text = resources.GetString("rbLogo.RootElement.Text")
        Me.rbLogo.RootElement.TextOrientation = CType(resources.GetObject("rbLogo.RootElement.TextOrientation"), System.Windows.Forms.Orientation)
        Me.rbLogo.ThemeName = "Office2010Black"
        '
        'rbMaximizeGraphic
        '
        resources.ApplyResources(Me.rbMaximizeGraphic, "rbMaximizeGraphic")
        Me.rbMaximizeGraphic.Name = "rbMaximizeGraphic"
        '
        '
        '
        Me.rbMaximizeGraphic.RootElement.AccessibleDescription = resources.GetString("rbMaximizeGraphic.RootElement.AccessibleDescription")
        Me.rbMaximizeGraphic.RootElement.AccessibleName = resources.GetString("rbMaximizeGraphic.RootElement.AccessibleName")
        Me.rbMaximizeGraphic.RootElement.Alignment = CType(resources.GetObject("rbMaximizeGraphic.RootElement.Alignment"), System.Drawing.ContentAlignment)
        Me.rbMaximizeGraphic.RootElement.AngleTransform = CType(resources.GetObject("rbMaximizeGraphic.RootElement.AngleTransform"), Single)
        Me.rbMaximizeGraphic.RootElement.FlipText = CType(resources.GetObject("rbMaximizeGraphic.RootElement.FlipText"), Boolean)
        Me.rbMaximizeGraphic.RootElement.Margin = CType(resources.GetObject("rbMaximizeGraphic.RootElement.Margin"), System.Windows.Forms.Padding)
        Me.rbMaximizeGraphic.RootElement.Text = resources.GetString("rbMaximizeGraphic.RootElement.Text")
        Me.rbMaximizeGraphic.RootElement.TextOrientation = CType(resources.GetObject("rbMaximizeGraphic.RootElement.TextOrientation"), System.Windows.Forms.Orientation)
        Me.rbMaximizeGraphic.ThemeName = "Office2010Black"
        '
        'rbProjects
        '
        resources.ApplyResources(Me.rbProjects, "rbProjects")
        Me.rbProjects.Name = "rbProjects"
        '
        '
        '
        Me.rbProjects.RootElement.AccessibleDescription = resources.GetString("rbProjects.RootElement.AccessibleDescription")
        Me.rbProjects.RootElement.AccessibleName = resources.GetString("rbProjects.RootElement.AccessibleName")
        Me.rbProjects.RootElement.Alignment = CType(resources.GetObject("rbProjects.RootElement.Alignment"), System.Drawing.ContentAlignment)
        Me.rbProjects.RootElement.AngleTransform = CType(resources.GetObject("rbProjects.RootElement.AngleTransform"), Single)
        Me.rbProjects.RootElement.FlipText = CType(resources.GetObject("rbProjects.RootElement.FlipText"), Boolean)
        Me.rbProjects.RootElement.Margin = CType(resources.GetObject("rbProjects.RootElement.Margin"), System.Windows.Forms.Padding)
        Me.rbProjects.RootElement.Text = resources.GetString("rbProjects.RootElement.Text")
        Me.rbProjects.RootElement.TextOrientation = CType(resources.GetObject("rbProjects.RootElement.TextOrientation"), System.Windows.Forms.Orientation)
        Me.rbProjects.ThemeName = "Office2010Black"
        '
        'labHelpAnalysis
        '
        resources.ApplyResources(Me.labHelpAnalysis, "labHelpAnalysis")
        Me.labHelpAnalysis.Name = "labHelpAnalysis"
        '
        'labHelpProjects
        '
        resources.ApplyResources(Me.labHelpProjects, "labHelpProjects")
        Me.labHelpProjects.Name = "labHelpProjects"
        '
        'udgGrafico
        '
        Me.udgGrafico.DisplayForecast = False
        Me.udgGrafico.GraphicType = "REL"
        Me.udgGrafico.HeaderDown = False
        Me.udgGrafico.HeaderVisible = True
        Me.udgGrafico.ISTCDisplay = False
        Me.udgGrafico.LegendEnabled = True
        resources.ApplyResources(Me.udgGrafico, "udgGrafico")
        Me.udgGrafico.Name = "udgGrafico"
        Me.udgGrafico.PercentageMode = False
        Me.udgGrafico.PlotAreaBottom = CType(resources.GetObject("udgGrafico.PlotAreaBottom"), Telerik.Charting.Styles.Unit)
        Me.udgGrafico.PlotAreaLeft = CType(resources.GetObject("udgGrafico.PlotAreaLeft"), Telerik.Charting.Styles.Unit)
        Me.udgGrafico.PlotAreaRight = CType(resources.GetObject("udgGrafico.PlotAreaRight"), Telerik.Charting.Styles.Unit)
        Me.udgGrafico.PlotAreaTop = CType(resources.GetObject("udgGrafico.PlotAreaTop"), Telerik.Charting.Styles.Unit)
        Me.udgGrafico.SampleTypeDT = Nothing
        Me.udgGrafico.SampleTypeParametersDT = Nothing
        Me.udgGrafico.TitleEnabled = True
        '
        'uctProject
        '
        Me.uctProject.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.uctProject, "uctProject")
        Me.uctProject.Name = "uctProject"
        Me.uctProject.ProjectsDT = Nothing
        Me.uctProject.ProjectText = ""
        '
        'daqPopUpSetGraphic
        '
        Me.daqPopUpSetGraphic.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.daqPopUpSetGraphic, "daqPopUpSetGraphic")
        Me.daqPopUpSetGraphic.Name = "daqPopUpSetGraphic"
        '
        'daqPopUpSetNote
        '
        Me.daqPopUpSetNote.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.daqPopUpSetNote, "daqPopUpSetNote")
        Me.daqPopUpSetNote.Name = "daqPopUpSetNote"
        '
        'daqAlertMessage
        '
        Me.daqAlertMessage.Action = Nothing
        Me.daqAlertMessage.AlertEnabled = False
        Me.daqAlertMessage.AlertInterval = 1000.0R
        Me.daqAlertMessage.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.daqAlertMessage, "daqAlertMessage")
        Me.daqAlertMessage.BeepCount = 0
        Me.daqAlertMessage.Message = "RICORDARSI  DI CARICARE IL DOSATORE"
        Me.daqAlertMessage.Name = "daqAlertMessage"
        Me.daqAlertMessage.OnlyWait = False
        Me.daqAlertMessage.ProgressValue = CType(0, Short)
        Me.daqAlertMessage.ProgressWait = False
        Me.daqAlertMessage.SendingEmail = False
        Me.daqAlertMessage.YesNo = True
        '
        'uctDescription
        '
        Me.uctDescription.Action = Nothing
        Me.uctDescription.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.uctDescription, "uctDescription")
        Me.uctDescription.DataName = Nothing
        Me.uctDescription.FilterKeys = ""
        Me.uctDescription.Name = "uctDescription"
        Me.uctDescription.PwdChar = ChrW(0)
        Me.uctDescription.SubTitle = ""
        Me.uctDescription.Title = ""
        Me.uctDescription.Type = Nothing
        Me.uctDescription.Value = ""
        '
        'daqEmails
        '
        Me.daqEmails.DataSource = Nothing
        Me.daqEmails.EmailTo = Nothing
        resources.ApplyResources(Me.daqEmails, "daqEmails")
        Me.daqEmails.MultiSelect = False
        Me.daqEmails.Name = "daqEmails"
        '
        'rfProjects2
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.daqEmails)
        Me.Controls.Add(Me.uctDescription)
        Me.Controls.Add(Me.daqAlertMessage)
        Me.Controls.Add(Me.daqPopUpSetNote)
        Me.Controls.Add(Me.daqPopUpSetGraphic)
        Me.Controls.Add(Me.uctProject)
        Me.Controls.Add(Me.udgGrafico)
        Me.Controls.Add(Me.rgvProjects)
        Me.Controls.Add(Me.rgvAnalysisSamples)
        Me.Controls.Add(Me.rgvAnalysis)
        Me.Controls.Add(Me.labHelpAnalysis)
        Me.Controls.Add(Me.labHelpProjects)
        Me.Controls.Add(Me.rpPanels)
        Me.Controls.Add(Me.rmProjects)
        Me.Name = "rfProjects2"
        '
        '
        '
        Me.RootElement.AccessibleDescription = resources.GetString("rfProjects2.RootElement.AccessibleDescription")
        Me.RootElement.AccessibleName = resources.GetString("rfProjects2.RootElement.AccessibleName")
        Me.RootElement.Alignment = CType(resources.GetObject("rfProjects2.RootElement.Alignment"), System.Drawing.ContentAlignment)
        Me.RootElement.AngleTransform = CType(resources.GetObject("rfProjects2.RootElement.AngleTransform"), Single)
        Me.RootElement.ApplyShapeToControl = True
        Me.RootElement.FlipText = CType(resources.GetObject("rfProjects2.RootElement.FlipText"), Boolean)
        Me.RootElement.Margin = CType(resources.GetObject("rfProjects2.RootElement.Margin"), System.Windows.Forms.Padding)
        Me.RootElement.Text = resources.GetString("rfProjects2.RootElement.Text")
        Me.RootElement.TextOrientation = CType(resources.GetObject("rfProjects2.RootElement.TextOrientation"), System.Windows.Forms.Orientation)
        Me.ThemeName = "Office2010Black"
        CType(Me.rgvProjects.MasterTemplate, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.rgvProjects, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.rgvAnalysisSamples.MasterTemplate, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.rgvAnalysisSamples, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.rgvAnalysis.MasterTemplate, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.rgvAnalysis, System.ComponentModel.ISupportInitialize).EndInit()
        Me.cmsAnalisi.ResumeLayout(False)
        CType(Me.rmProjects, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.rpPanels, System.ComponentModel.ISupportInitialize).EndInit()
        Me.rpPanels.ResumeLayout(False)
        CType(Me.rbCSV, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.rbSearch, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.rbSendEmail, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.rbClear, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.rbReport, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.rbGraphicSet, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.rbNotes, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.rbLogo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.rbMaximizeGraphic, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.rbProjects, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents uctProject As DA.Devices.Controls.ucDAQSelectProject
    Friend WithEvents rgvProjects As Telerik.WinControls.UI.RadGridView
    Friend WithEvents rgvAnalysisSamples As Telerik.WinControls.UI.RadGridView
    Friend WithEvents rgvAnalysis As Telerik.WinControls.UI.RadGridView
    Friend WithEvents udgGrafico As DA.Controls.ucDAQGrafico
    Friend WithEvents labHelpAnalysis As System.Windows.Forms.Label
    Friend WithEvents labHelpProjects As System.Windows.Forms.Label
    Friend WithEvents rmProjects As Telerik.WinControls.UI.RadMenu
    Friend WithEvents rmiRename As Telerik.WinControls.UI.RadMenuItem
    Friend WithEvents rmiDelete As Telerik.WinControls.UI.RadMenuItem
    Friend WithEvents rmiHide As Telerik.WinControls.UI.RadMenuItem
    Friend WithEvents rmiShow As Telerik.WinControls.UI.RadMenuItem
    Friend WithEvents rpPanels As Telerik.WinControls.UI.RadPanel
    Friend WithEvents rbSendEmail As Telerik.WinControls.UI.RadButton
    Friend WithEvents rbClear As Telerik.WinControls.UI.RadButton
    Friend WithEvents rbReport As Telerik.WinControls.UI.RadButton
    Friend WithEvents rbGraphicSet As Telerik.WinControls.UI.RadButton
    Friend WithEvents rbNotes As Telerik.WinControls.UI.RadButton
    Friend WithEvents rbLogo As Telerik.WinControls.UI.RadButton
    Friend WithEvents rbProjects As Telerik.WinControls.UI.RadButton
    Friend WithEvents rmiProjects As Telerik.WinControls.UI.RadMenuItem
    Friend WithEvents rmiAnalysis As Telerik.WinControls.UI.RadMenuItem
    Friend WithEvents rmiRenameA As Telerik.WinControls.UI.RadMenuItem
    Friend WithEvents rmiClearA As Telerik.WinControls.UI.RadMenuItem
    Friend WithEvents rmiDeleteA As Telerik.WinControls.UI.RadMenuItem
    Friend WithEvents rmiHideA As Telerik.WinControls.UI.RadMenuItem
    Friend WithEvents rmiShowA As Telerik.WinControls.UI.RadMenuItem
    Friend WithEvents rmiRefresh As Telerik.WinControls.UI.RadMenuItem
    Friend WithEvents rmiArchiveProjects As Telerik.WinControls.UI.RadMenuItem
    Friend WithEvents rmiArchiveAnalysis As Telerik.WinControls.UI.RadMenuItem
    Friend WithEvents rbSearch As Telerik.WinControls.UI.RadButton
    Friend WithEvents ofdaLogo As System.Windows.Forms.OpenFileDialog
    Private WithEvents daqAlertMessage As DA.Devices.Controls.ucMessage
    Friend WithEvents ofdLogo As System.Windows.Forms.OpenFileDialog
    Friend WithEvents rbMaximizeGraphic As Telerik.WinControls.UI.RadButton
    Friend WithEvents rmiRestore As Telerik.WinControls.UI.RadMenuItem
    Friend WithEvents rmiViewA As Telerik.WinControls.UI.RadMenuItem
    Friend WithEvents daqPopUpSetGraphic As DA.Devices.Controls.ucDAQSetGraphic
    Friend WithEvents daqPopUpSetNote As DA.Devices.Controls.ucDAQSetNote
    Friend WithEvents rbCSV As Telerik.WinControls.UI.RadButton
    Friend WithEvents ttMain As System.Windows.Forms.ToolTip

    Friend WithEvents rmiChangeProject As Telerik.WinControls.UI.RadMenuItem
    Friend WithEvents DesertTheme1 As Telerik.WinControls.Themes.DesertTheme
    Friend WithEvents uctDescription As DA.Devices.Controls.ucValue
    Friend WithEvents Office2010BlackTheme1 As Telerik.WinControls.Themes.Office2010BlackTheme
    Friend WithEvents cmsAnalisi As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents iInfo As System.Windows.Forms.ToolStripMenuItem
    Private WithEvents daqEmails As DA.Devices.Controls.ucDAQEmails
End Class
