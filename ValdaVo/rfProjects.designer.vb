Imports Telerik.WinControls
Partial Class rfProjects
    Inherits Telerik.WinControls.UI.RadForm

    'NOTA: la procedura che segue è richiesta da Progettazione Windows Form
    'Può essere modificata in Progettazione Windows Form.  
    'Non modificarla nell'editor del codice.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(rfProjects))
        Dim GridViewTextBoxColumn1 As Telerik.WinControls.UI.GridViewTextBoxColumn = New Telerik.WinControls.UI.GridViewTextBoxColumn()
        Dim GridViewTextBoxColumn2 As Telerik.WinControls.UI.GridViewTextBoxColumn = New Telerik.WinControls.UI.GridViewTextBoxColumn()
        Dim GridViewTextBoxColumn31 As Telerik.WinControls.UI.GridViewTextBoxColumn = New Telerik.WinControls.UI.GridViewTextBoxColumn()
        Dim GridViewTextBoxColumn4 As Telerik.WinControls.UI.GridViewTextBoxColumn = New Telerik.WinControls.UI.GridViewTextBoxColumn()
        Dim groupDescriptor1 As Telerik.WinControls.Data.GroupDescriptor = New Telerik.WinControls.Data.GroupDescriptor()
        Dim sortDescriptor1 As Telerik.WinControls.Data.SortDescriptor = New Telerik.WinControls.Data.SortDescriptor()
        Dim GridViewTextBoxColumn32 As Telerik.WinControls.UI.GridViewTextBoxColumn = New Telerik.WinControls.UI.GridViewTextBoxColumn()
        Dim GridViewTextBoxColumn33 As Telerik.WinControls.UI.GridViewTextBoxColumn = New Telerik.WinControls.UI.GridViewTextBoxColumn()
        Dim GridViewTextBoxColumn34 As Telerik.WinControls.UI.GridViewTextBoxColumn = New Telerik.WinControls.UI.GridViewTextBoxColumn()
        Dim GridViewTextBoxColumn35 As Telerik.WinControls.UI.GridViewTextBoxColumn = New Telerik.WinControls.UI.GridViewTextBoxColumn()
        Dim GridViewTextBoxColumn36 As Telerik.WinControls.UI.GridViewTextBoxColumn = New Telerik.WinControls.UI.GridViewTextBoxColumn()
        Dim GridViewTextBoxColumn37 As Telerik.WinControls.UI.GridViewTextBoxColumn = New Telerik.WinControls.UI.GridViewTextBoxColumn()
        Dim GridViewTextBoxColumn38 As Telerik.WinControls.UI.GridViewTextBoxColumn = New Telerik.WinControls.UI.GridViewTextBoxColumn()
        Dim GridViewCheckBoxColumn1 As Telerik.WinControls.UI.GridViewCheckBoxColumn = New Telerik.WinControls.UI.GridViewCheckBoxColumn()
        Dim GridViewTextBoxColumn39 As Telerik.WinControls.UI.GridViewTextBoxColumn = New Telerik.WinControls.UI.GridViewTextBoxColumn()
        Dim GridViewTextBoxColumn40 As Telerik.WinControls.UI.GridViewTextBoxColumn = New Telerik.WinControls.UI.GridViewTextBoxColumn()
        Dim GridViewTextBoxColumn41 As Telerik.WinControls.UI.GridViewTextBoxColumn = New Telerik.WinControls.UI.GridViewTextBoxColumn()
        Dim GridViewTextBoxColumn42 As Telerik.WinControls.UI.GridViewTextBoxColumn = New Telerik.WinControls.UI.GridViewTextBoxColumn()
        Dim GridViewTextBoxColumn43 As Telerik.WinControls.UI.GridViewTextBoxColumn = New Telerik.WinControls.UI.GridViewTextBoxColumn()
        Dim GridViewTextBoxColumn44 As Telerik.WinControls.UI.GridViewTextBoxColumn = New Telerik.WinControls.UI.GridViewTextBoxColumn()
        Dim GridViewTextBoxColumn45 As Telerik.WinControls.UI.GridViewTextBoxColumn = New Telerik.WinControls.UI.GridViewTextBoxColumn()
        Dim GridViewTextBoxColumn46 As Telerik.WinControls.UI.GridViewTextBoxColumn = New Telerik.WinControls.UI.GridViewTextBoxColumn()
        Dim GridViewTextBoxColumn47 As Telerik.WinControls.UI.GridViewTextBoxColumn = New Telerik.WinControls.UI.GridViewTextBoxColumn()
        Dim GridViewTextBoxColumn48 As Telerik.WinControls.UI.GridViewTextBoxColumn = New Telerik.WinControls.UI.GridViewTextBoxColumn()
        Dim GridViewTextBoxColumn49 As Telerik.WinControls.UI.GridViewTextBoxColumn = New Telerik.WinControls.UI.GridViewTextBoxColumn()
        Dim GridViewTextBoxColumn50 As Telerik.WinControls.UI.GridViewTextBoxColumn = New Telerik.WinControls.UI.GridViewTextBoxColumn()
        Dim GridViewTextBoxColumn51 As Telerik.WinControls.UI.GridViewTextBoxColumn = New Telerik.WinControls.UI.GridViewTextBoxColumn()
        Dim GridViewTextBoxColumn52 As Telerik.WinControls.UI.GridViewTextBoxColumn = New Telerik.WinControls.UI.GridViewTextBoxColumn()
        Dim GridViewTextBoxColumn53 As Telerik.WinControls.UI.GridViewTextBoxColumn = New Telerik.WinControls.UI.GridViewTextBoxColumn()
        Dim GridViewTextBoxColumn54 As Telerik.WinControls.UI.GridViewTextBoxColumn = New Telerik.WinControls.UI.GridViewTextBoxColumn()
        Dim GridViewTextBoxColumn55 As Telerik.WinControls.UI.GridViewTextBoxColumn = New Telerik.WinControls.UI.GridViewTextBoxColumn()
        Dim GridViewTextBoxColumn56 As Telerik.WinControls.UI.GridViewTextBoxColumn = New Telerik.WinControls.UI.GridViewTextBoxColumn()
        Dim GridViewTextBoxColumn57 As Telerik.WinControls.UI.GridViewTextBoxColumn = New Telerik.WinControls.UI.GridViewTextBoxColumn()
        Dim GridViewTextBoxColumn58 As Telerik.WinControls.UI.GridViewTextBoxColumn = New Telerik.WinControls.UI.GridViewTextBoxColumn()
        Me.rgvProjects = New Telerik.WinControls.UI.RadGridView()
        Me.rgvAnalysisSamples = New Telerik.WinControls.UI.RadGridView()
        Me.rgvAnalysis = New Telerik.WinControls.UI.RadGridView()
        Me.cmsAnalisi = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.iInfo = New System.Windows.Forms.ToolStripMenuItem()
        Me.DesertTheme1 = New Telerik.WinControls.Themes.DesertTheme()
        Me.Office2010BlackTheme1 = New Telerik.WinControls.Themes.Office2010BlackTheme()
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
        Me.rmiRestore = New Telerik.WinControls.UI.RadMenuItem()
        Me.rmProjects = New Telerik.WinControls.UI.RadMenu()
        CType(Me.rgvProjects, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.rgvProjects.MasterTemplate, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.rgvAnalysisSamples, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.rgvAnalysisSamples.MasterTemplate, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.rgvAnalysis, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.rgvAnalysis.MasterTemplate, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.cmsAnalisi.SuspendLayout()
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
        CType(Me.rmProjects, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'rgvProjects
        '
        Me.rgvProjects.AutoSizeRows = True
        Me.rgvProjects.BackColor = System.Drawing.Color.White
        Me.rgvProjects.Cursor = System.Windows.Forms.Cursors.Default
        resources.ApplyResources(Me.rgvProjects, "rgvProjects")
        Me.rgvProjects.ForeColor = System.Drawing.SystemColors.ControlText
        Me.rgvProjects.MasterTemplate.AllowAddNewRow = False
        Me.rgvProjects.MasterTemplate.AllowColumnChooser = False
        Me.rgvProjects.MasterTemplate.AllowColumnReorder = False
        Me.rgvProjects.MasterTemplate.AllowDeleteRow = False
        Me.rgvProjects.MasterTemplate.AllowDragToGroup = False
        Me.rgvProjects.MasterTemplate.AllowEditRow = False
        Me.rgvProjects.MasterTemplate.AutoExpandGroups = True
        Me.rgvProjects.MasterTemplate.AutoGenerateColumns = False
        Me.rgvProjects.MasterTemplate.AutoSizeColumnsMode = Telerik.WinControls.UI.GridViewAutoSizeColumnsMode.Fill
        GridViewTextBoxColumn1.FieldName = "proId"
        resources.ApplyResources(GridViewTextBoxColumn1, "GridViewTextBoxColumn1")
        GridViewTextBoxColumn1.IsVisible = False
        GridViewTextBoxColumn1.Name = "proId"
        GridViewTextBoxColumn1.Width = 37
        GridViewTextBoxColumn2.FieldName = "sprId"
        resources.ApplyResources(GridViewTextBoxColumn2, "GridViewTextBoxColumn2")
        GridViewTextBoxColumn2.IsVisible = False
        GridViewTextBoxColumn2.Name = "sprId"
        GridViewTextBoxColumn2.Width = 37
        GridViewTextBoxColumn31.FieldName = "Code"
        resources.ApplyResources(GridViewTextBoxColumn31, "GridViewTextBoxColumn3")
        GridViewTextBoxColumn31.Name = "Code"
        GridViewTextBoxColumn31.ReadOnly = True
        GridViewTextBoxColumn31.Width = 36
        GridViewTextBoxColumn4.AllowGroup = False
        GridViewTextBoxColumn4.FieldName = "SubProject"
        resources.ApplyResources(GridViewTextBoxColumn4, "GridViewTextBoxColumn4")
        GridViewTextBoxColumn4.Name = "SubProject"
        GridViewTextBoxColumn4.ReadOnly = True
        GridViewTextBoxColumn4.Width = 121
        Me.rgvProjects.MasterTemplate.Columns.AddRange(New Telerik.WinControls.UI.GridViewDataColumn() {GridViewTextBoxColumn1, GridViewTextBoxColumn2, GridViewTextBoxColumn31, GridViewTextBoxColumn4})
        Me.rgvProjects.MasterTemplate.EnableFiltering = True
        sortDescriptor1.PropertyName = "Code"
        groupDescriptor1.GroupNames.AddRange(New Telerik.WinControls.Data.SortDescriptor() {sortDescriptor1})
        Me.rgvProjects.MasterTemplate.GroupDescriptors.AddRange(New Telerik.WinControls.Data.GroupDescriptor() {groupDescriptor1})
        Me.rgvProjects.MasterTemplate.MultiSelect = True
        Me.rgvProjects.MasterTemplate.ShowGroupedColumns = True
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
        Me.rgvAnalysisSamples.MasterTemplate.AllowAddNewRow = False
        Me.rgvAnalysisSamples.MasterTemplate.AllowColumnChooser = False
        Me.rgvAnalysisSamples.MasterTemplate.AllowColumnReorder = False
        Me.rgvAnalysisSamples.MasterTemplate.AllowDeleteRow = False
        Me.rgvAnalysisSamples.MasterTemplate.AllowDragToGroup = False
        Me.rgvAnalysisSamples.MasterTemplate.AllowEditRow = False
        Me.rgvAnalysisSamples.MasterTemplate.AutoExpandGroups = True
        Me.rgvAnalysisSamples.MasterTemplate.AutoSizeColumnsMode = Telerik.WinControls.UI.GridViewAutoSizeColumnsMode.Fill
        GridViewTextBoxColumn32.FieldName = "sequence"
        resources.ApplyResources(GridViewTextBoxColumn32, "GridViewTextBoxColumn5")
        GridViewTextBoxColumn32.MaxWidth = 270
        GridViewTextBoxColumn32.Name = "sequence"
        GridViewTextBoxColumn32.Width = 77
        GridViewTextBoxColumn33.FieldName = "MCTemperature"
        resources.ApplyResources(GridViewTextBoxColumn33, "GridViewTextBoxColumn6")
        GridViewTextBoxColumn33.MaxWidth = 270
        GridViewTextBoxColumn33.Name = "MCTemperature"
        GridViewTextBoxColumn33.Width = 117
        GridViewTextBoxColumn34.FieldName = "MCMeasure"
        resources.ApplyResources(GridViewTextBoxColumn34, "GridViewTextBoxColumn7")
        GridViewTextBoxColumn34.MaxWidth = 270
        GridViewTextBoxColumn34.Name = "MCMeasure"
        GridViewTextBoxColumn34.Width = 70
        resources.ApplyResources(GridViewTextBoxColumn35, "GridViewTextBoxColumn8")
        GridViewTextBoxColumn35.MaxWidth = 270
        GridViewTextBoxColumn35.Name = "MCPerc"
        GridViewTextBoxColumn35.Width = 73
        GridViewTextBoxColumn36.FieldName = "temperature"
        resources.ApplyResources(GridViewTextBoxColumn36, "GridViewTextBoxColumn9")
        GridViewTextBoxColumn36.IsVisible = False
        GridViewTextBoxColumn36.MaxWidth = 270
        GridViewTextBoxColumn36.Name = "temperature"
        GridViewTextBoxColumn37.FieldName = "InKHTMeasure"
        resources.ApplyResources(GridViewTextBoxColumn37, "GridViewTextBoxColumn10")
        GridViewTextBoxColumn37.IsVisible = False
        GridViewTextBoxColumn37.MaxWidth = 270
        GridViewTextBoxColumn37.Name = "InKHTMeasure"
        GridViewTextBoxColumn38.FieldName = "OutKHTMeasure"
        resources.ApplyResources(GridViewTextBoxColumn38, "GridViewTextBoxColumn11")
        GridViewTextBoxColumn38.IsVisible = False
        GridViewTextBoxColumn38.MaxWidth = 270
        GridViewTextBoxColumn38.Name = "OutKHTMeasure"
        Me.rgvAnalysisSamples.MasterTemplate.Columns.AddRange(New Telerik.WinControls.UI.GridViewDataColumn() {GridViewTextBoxColumn32, GridViewTextBoxColumn33, GridViewTextBoxColumn34, GridViewTextBoxColumn35, GridViewTextBoxColumn36, GridViewTextBoxColumn37, GridViewTextBoxColumn38})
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
        GridViewCheckBoxColumn1.Width = 31
        GridViewTextBoxColumn39.FieldName = "projectCode"
        resources.ApplyResources(GridViewTextBoxColumn39, "GridViewTextBoxColumn12")
        GridViewTextBoxColumn39.Name = "projectCode"
        GridViewTextBoxColumn39.ReadOnly = True
        GridViewTextBoxColumn39.Width = 54
        GridViewTextBoxColumn40.FieldName = "SubProjectDescription"
        resources.ApplyResources(GridViewTextBoxColumn40, "GridViewTextBoxColumn13")
        GridViewTextBoxColumn40.Name = "SubProjectDescription"
        GridViewTextBoxColumn41.FieldName = "DeviceName"
        resources.ApplyResources(GridViewTextBoxColumn41, "GridViewTextBoxColumn14")
        GridViewTextBoxColumn41.Name = "DeviceName"
        GridViewTextBoxColumn41.ReadOnly = True
        GridViewTextBoxColumn41.Width = 54
        GridViewTextBoxColumn42.FieldName = "sampleTypeCode"
        resources.ApplyResources(GridViewTextBoxColumn42, "GridViewTextBoxColumn15")
        GridViewTextBoxColumn42.Name = "sampleTypeCode"
        GridViewTextBoxColumn42.ReadOnly = True
        GridViewTextBoxColumn42.Width = 54
        GridViewTextBoxColumn43.FieldName = "description"
        resources.ApplyResources(GridViewTextBoxColumn43, "GridViewTextBoxColumn16")
        GridViewTextBoxColumn43.Name = "description"
        GridViewTextBoxColumn43.ReadOnly = True
        GridViewTextBoxColumn43.Width = 54
        GridViewTextBoxColumn44.FieldName = "saveTime"
        resources.ApplyResources(GridViewTextBoxColumn44, "GridViewTextBoxColumn17")
        GridViewTextBoxColumn44.Name = "saveTime"
        GridViewTextBoxColumn44.ReadOnly = True
        GridViewTextBoxColumn44.Width = 54
        GridViewTextBoxColumn45.FieldName = "Type"
        resources.ApplyResources(GridViewTextBoxColumn45, "GridViewTextBoxColumn18")
        GridViewTextBoxColumn45.Name = "Type"
        GridViewTextBoxColumn45.ReadOnly = True
        GridViewTextBoxColumn45.Width = 54
        GridViewTextBoxColumn46.FieldName = "precipitation"
        resources.ApplyResources(GridViewTextBoxColumn46, "GridViewTextBoxColumn19")
        GridViewTextBoxColumn46.Name = "precipitation"
        GridViewTextBoxColumn46.ReadOnly = True
        GridViewTextBoxColumn46.TextAlignment = System.Drawing.ContentAlignment.MiddleRight
        GridViewTextBoxColumn46.Width = 54
        GridViewTextBoxColumn47.FieldName = "saturationTemperature"
        resources.ApplyResources(GridViewTextBoxColumn47, "GridViewTextBoxColumn20")
        GridViewTextBoxColumn47.Name = "saturationTemperature"
        GridViewTextBoxColumn47.ReadOnly = True
        GridViewTextBoxColumn47.TextAlignment = System.Drawing.ContentAlignment.MiddleRight
        GridViewTextBoxColumn47.Width = 54
        GridViewTextBoxColumn48.FieldName = "startMeasure"
        resources.ApplyResources(GridViewTextBoxColumn48, "GridViewTextBoxColumn21")
        GridViewTextBoxColumn48.Name = "startMeasure"
        GridViewTextBoxColumn48.ReadOnly = True
        GridViewTextBoxColumn48.TextAlignment = System.Drawing.ContentAlignment.MiddleRight
        GridViewTextBoxColumn48.Width = 54
        GridViewTextBoxColumn49.FieldName = "endMeasure"
        resources.ApplyResources(GridViewTextBoxColumn49, "GridViewTextBoxColumn22")
        GridViewTextBoxColumn49.Name = "endMeasure"
        GridViewTextBoxColumn49.ReadOnly = True
        GridViewTextBoxColumn49.TextAlignment = System.Drawing.ContentAlignment.MiddleRight
        GridViewTextBoxColumn49.Width = 51
        GridViewTextBoxColumn50.FieldName = "anaId"
        resources.ApplyResources(GridViewTextBoxColumn50, "GridViewTextBoxColumn23")
        GridViewTextBoxColumn50.IsVisible = False
        GridViewTextBoxColumn50.Name = "anaId"
        GridViewTextBoxColumn50.ReadOnly = True
        GridViewTextBoxColumn50.Width = 47
        GridViewTextBoxColumn51.FieldName = "typId"
        resources.ApplyResources(GridViewTextBoxColumn51, "GridViewTextBoxColumn24")
        GridViewTextBoxColumn51.IsVisible = False
        GridViewTextBoxColumn51.Name = "typId"
        GridViewTextBoxColumn51.ReadOnly = True
        GridViewTextBoxColumn51.Width = 47
        GridViewTextBoxColumn52.FieldName = "precipitation4"
        resources.ApplyResources(GridViewTextBoxColumn52, "GridViewTextBoxColumn25")
        GridViewTextBoxColumn52.IsVisible = False
        GridViewTextBoxColumn52.Name = "precipitation4"
        GridViewTextBoxColumn52.ReadOnly = True
        GridViewTextBoxColumn52.Width = 47
        GridViewTextBoxColumn53.FieldName = "precipitation12"
        resources.ApplyResources(GridViewTextBoxColumn53, "GridViewTextBoxColumn26")
        GridViewTextBoxColumn53.IsVisible = False
        GridViewTextBoxColumn53.Name = "precipitation12"
        GridViewTextBoxColumn53.ReadOnly = True
        GridViewTextBoxColumn53.Width = 45
        GridViewTextBoxColumn54.FieldName = "precipitation24"
        resources.ApplyResources(GridViewTextBoxColumn54, "GridViewTextBoxColumn27")
        GridViewTextBoxColumn54.IsVisible = False
        GridViewTextBoxColumn54.Name = "precipitation24"
        GridViewTextBoxColumn54.ReadOnly = True
        GridViewTextBoxColumn54.Width = 43
        GridViewTextBoxColumn55.FieldName = "precipitationINF"
        resources.ApplyResources(GridViewTextBoxColumn55, "GridViewTextBoxColumn28")
        GridViewTextBoxColumn55.IsVisible = False
        GridViewTextBoxColumn55.Name = "precipitationINF"
        GridViewTextBoxColumn55.ReadOnly = True
        GridViewTextBoxColumn55.Width = 41
        GridViewTextBoxColumn56.FieldName = "Ipt"
        resources.ApplyResources(GridViewTextBoxColumn56, "GridViewTextBoxColumn29")
        GridViewTextBoxColumn56.Name = "Ipt"
        GridViewTextBoxColumn56.TextAlignment = System.Drawing.ContentAlignment.MiddleRight
        GridViewTextBoxColumn56.Width = 35
        GridViewTextBoxColumn57.FieldName = "SaturationTemperatureIPT"
        resources.ApplyResources(GridViewTextBoxColumn57, "GridViewTextBoxColumn30")
        GridViewTextBoxColumn57.Name = "SaturationTemperatureIPT"
        GridViewTextBoxColumn57.TextAlignment = System.Drawing.ContentAlignment.MiddleRight
        GridViewTextBoxColumn57.Width = 41
        GridViewTextBoxColumn58.FieldName = "areadif"
        resources.ApplyResources(GridViewTextBoxColumn58, "GridViewTextBoxColumn31")
        GridViewTextBoxColumn58.Name = "areadif"
        GridViewTextBoxColumn58.TextAlignment = System.Drawing.ContentAlignment.MiddleRight
        GridViewTextBoxColumn58.Width = 45
        Me.rgvAnalysis.MasterTemplate.Columns.AddRange(New Telerik.WinControls.UI.GridViewDataColumn() {GridViewCheckBoxColumn1, GridViewTextBoxColumn39, GridViewTextBoxColumn40, GridViewTextBoxColumn41, GridViewTextBoxColumn42, GridViewTextBoxColumn43, GridViewTextBoxColumn44, GridViewTextBoxColumn45, GridViewTextBoxColumn46, GridViewTextBoxColumn47, GridViewTextBoxColumn48, GridViewTextBoxColumn49, GridViewTextBoxColumn50, GridViewTextBoxColumn51, GridViewTextBoxColumn52, GridViewTextBoxColumn53, GridViewTextBoxColumn54, GridViewTextBoxColumn55, GridViewTextBoxColumn56, GridViewTextBoxColumn57, GridViewTextBoxColumn58})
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
        Me.uctDescription.PwdChar = Global.Microsoft.VisualBasic.ChrW(0)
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
        'rmiRestore
        '
        resources.ApplyResources(Me.rmiRestore, "rmiRestore")
        Me.rmiRestore.Name = "rmiRestore"
        Me.rmiRestore.Visibility = Telerik.WinControls.ElementVisibility.Visible
        '
        'rfProjects
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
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
        Me.Name = "rfProjects"
        '
        '
        '
        Me.RootElement.AccessibleDescription = resources.GetString("rfProjects.RootElement.AccessibleDescription")
        Me.RootElement.AccessibleName = resources.GetString("rfProjects.RootElement.AccessibleName")
        Me.RootElement.Alignment = CType(resources.GetObject("rfProjects.RootElement.Alignment"), System.Drawing.ContentAlignment)
        Me.RootElement.AngleTransform = CType(resources.GetObject("rfProjects.RootElement.AngleTransform"), Single)
        Me.RootElement.ApplyShapeToControl = True
        Me.RootElement.FlipText = CType(resources.GetObject("rfProjects.RootElement.FlipText"), Boolean)
        Me.RootElement.Margin = CType(resources.GetObject("rfProjects.RootElement.Margin"), System.Windows.Forms.Padding)
        Me.RootElement.Text = resources.GetString("rfProjects.RootElement.Text")
        Me.RootElement.TextOrientation = CType(resources.GetObject("rfProjects.RootElement.TextOrientation"), System.Windows.Forms.Orientation)
        Me.ThemeName = "Office2010Black"
        CType(Me.rgvProjects.MasterTemplate, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.rgvProjects, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.rgvAnalysisSamples.MasterTemplate, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.rgvAnalysisSamples, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.rgvAnalysis.MasterTemplate, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.rgvAnalysis, System.ComponentModel.ISupportInitialize).EndInit()
        Me.cmsAnalisi.ResumeLayout(False)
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
        CType(Me.rmProjects, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub


End Class
