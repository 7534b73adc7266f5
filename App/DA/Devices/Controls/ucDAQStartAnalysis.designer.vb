Namespace DA.Devices.Controls
Partial Class ucDAQStartAnalysis
    Inherits System.Windows.Forms.UserControl

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ucDAQStartAnalysis))
        Me.rlSampleTypeL = New Telerik.WinControls.UI.RadLabel()
        Me.rrbMCL = New Telerik.WinControls.UI.RadRadioButton()
        Me.rrbSAT = New Telerik.WinControls.UI.RadRadioButton()
        Me.rlProjectL = New Telerik.WinControls.UI.RadLabel()
        Me.rtbSample = New Telerik.WinControls.UI.RadTextBox()
        Me.rlSample = New Telerik.WinControls.UI.RadLabel()
        Me.rlMessage = New Telerik.WinControls.UI.RadLabel()
        Me.rcbProject = New System.Windows.Forms.ComboBox()
        Me.rcbSampleType = New System.Windows.Forms.ComboBox()
        Me.ttMain = New System.Windows.Forms.ToolTip(Me.components)
        Me.rbNewSampleType = New Telerik.WinControls.UI.RadButton()
        Me.rbGraphicSet = New Telerik.WinControls.UI.RadButton()
        Me.rbSampleTypeDelete = New Telerik.WinControls.UI.RadButton()
        Me.rrbMCC = New Telerik.WinControls.UI.RadRadioButton()
        Me.rrbFST = New Telerik.WinControls.UI.RadRadioButton()
        Me.chkMCLEndStability = New System.Windows.Forms.CheckBox()
        Me.rtbIPT = New Telerik.WinControls.UI.RadTextBox()
        Me.rlIPT = New Telerik.WinControls.UI.RadLabel()
        Me.RadGroupBox1 = New Telerik.WinControls.UI.RadGroupBox()
        Me.pbFreccia = New System.Windows.Forms.PictureBox()
        Me.rcbSubProject = New System.Windows.Forms.ComboBox()
        Me.rgbCalcium = New Telerik.WinControls.UI.RadGroupBox()
        Me.rrb30 = New Telerik.WinControls.UI.RadRadioButton()
        Me.rrb25 = New Telerik.WinControls.UI.RadRadioButton()
        Me.rrbIST = New Telerik.WinControls.UI.RadRadioButton()
        Me.pbSampleType = New System.Windows.Forms.PictureBox()
        Me.rrbMCO = New Telerik.WinControls.UI.RadRadioButton()
        Me.pbCancel = New System.Windows.Forms.PictureBox()
        Me.pbAccept = New System.Windows.Forms.PictureBox()
        Me.rlDuration = New Telerik.WinControls.UI.RadLabel()
        Me.Office2010BlackTheme1 = New Telerik.WinControls.Themes.Office2010BlackTheme()
        Me.rrbDIT = New Telerik.WinControls.UI.RadRadioButton()
        CType(Me.rlSampleTypeL, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.rrbMCL, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.rrbSAT, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.rlProjectL, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.rtbSample, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.rlSample, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.rlMessage, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.rbNewSampleType, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.rbGraphicSet, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.rbSampleTypeDelete, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.rrbMCC, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.rrbFST, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.rtbIPT, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.rlIPT, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RadGroupBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.RadGroupBox1.SuspendLayout()
        CType(Me.pbFreccia, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.rgbCalcium, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.rgbCalcium.SuspendLayout()
        CType(Me.rrb30, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.rrb25, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.rrbIST, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pbSampleType, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.rrbMCO, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pbCancel, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pbAccept, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.rlDuration, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.rrbDIT, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'rlSampleTypeL
        '
        resources.ApplyResources(Me.rlSampleTypeL, "rlSampleTypeL")
        Me.rlSampleTypeL.BackColor = System.Drawing.Color.White
        Me.rlSampleTypeL.ForeColor = System.Drawing.Color.Black
        Me.rlSampleTypeL.Name = "rlSampleTypeL"
        '
        'rlSampleTypeL.RootElement
        '
        Me.rlSampleTypeL.RootElement.AccessibleDescription = resources.GetString("rlSampleTypeL.RootElement.AccessibleDescription")
        Me.rlSampleTypeL.RootElement.AccessibleName = resources.GetString("rlSampleTypeL.RootElement.AccessibleName")
        Me.rlSampleTypeL.RootElement.Alignment = CType(resources.GetObject("rlSampleTypeL.RootElement.Alignment"), System.Drawing.ContentAlignment)
        Me.rlSampleTypeL.RootElement.AngleTransform = CType(resources.GetObject("rlSampleTypeL.RootElement.AngleTransform"), Single)
        Me.rlSampleTypeL.RootElement.FlipText = CType(resources.GetObject("rlSampleTypeL.RootElement.FlipText"), Boolean)
        Me.rlSampleTypeL.RootElement.Margin = CType(resources.GetObject("rlSampleTypeL.RootElement.Margin"), System.Windows.Forms.Padding)
        Me.rlSampleTypeL.RootElement.Text = resources.GetString("rlSampleTypeL.RootElement.Text")
        Me.rlSampleTypeL.RootElement.TextOrientation = CType(resources.GetObject("rlSampleTypeL.RootElement.TextOrientation"), System.Windows.Forms.Orientation)
        '
        'rrbMCL
        '
        Me.rrbMCL.BackColor = System.Drawing.Color.White
        resources.ApplyResources(Me.rrbMCL, "rrbMCL")
        Me.rrbMCL.ForeColor = System.Drawing.Color.Black
        Me.rrbMCL.Name = "rrbMCL"
        '
        'rrbMCL.RootElement
        '
        Me.rrbMCL.RootElement.AccessibleDescription = resources.GetString("rrbMCL.RootElement.AccessibleDescription")
        Me.rrbMCL.RootElement.AccessibleName = resources.GetString("rrbMCL.RootElement.AccessibleName")
        Me.rrbMCL.RootElement.Alignment = CType(resources.GetObject("rrbMCL.RootElement.Alignment"), System.Drawing.ContentAlignment)
        Me.rrbMCL.RootElement.AngleTransform = CType(resources.GetObject("rrbMCL.RootElement.AngleTransform"), Single)
        Me.rrbMCL.RootElement.FlipText = CType(resources.GetObject("rrbMCL.RootElement.FlipText"), Boolean)
        Me.rrbMCL.RootElement.Margin = CType(resources.GetObject("rrbMCL.RootElement.Margin"), System.Windows.Forms.Padding)
        Me.rrbMCL.RootElement.Text = resources.GetString("rrbMCL.RootElement.Text")
        Me.rrbMCL.RootElement.TextOrientation = CType(resources.GetObject("rrbMCL.RootElement.TextOrientation"), System.Windows.Forms.Orientation)
        Me.rrbMCL.ThemeName = "Office2010Black"
        '
        'rrbSAT
        '
        Me.rrbSAT.BackColor = System.Drawing.Color.White
        resources.ApplyResources(Me.rrbSAT, "rrbSAT")
        Me.rrbSAT.ForeColor = System.Drawing.Color.Black
        Me.rrbSAT.Name = "rrbSAT"
        '
        'rrbSAT.RootElement
        '
        Me.rrbSAT.RootElement.AccessibleDescription = resources.GetString("rrbSAT.RootElement.AccessibleDescription")
        Me.rrbSAT.RootElement.AccessibleName = resources.GetString("rrbSAT.RootElement.AccessibleName")
        Me.rrbSAT.RootElement.Alignment = CType(resources.GetObject("rrbSAT.RootElement.Alignment"), System.Drawing.ContentAlignment)
        Me.rrbSAT.RootElement.AngleTransform = CType(resources.GetObject("rrbSAT.RootElement.AngleTransform"), Single)
        Me.rrbSAT.RootElement.FlipText = CType(resources.GetObject("rrbSAT.RootElement.FlipText"), Boolean)
        Me.rrbSAT.RootElement.Margin = CType(resources.GetObject("rrbSAT.RootElement.Margin"), System.Windows.Forms.Padding)
        Me.rrbSAT.RootElement.Text = resources.GetString("rrbSAT.RootElement.Text")
        Me.rrbSAT.RootElement.TextOrientation = CType(resources.GetObject("rrbSAT.RootElement.TextOrientation"), System.Windows.Forms.Orientation)
        Me.rrbSAT.ThemeName = "Office2010Black"
        '
        'rlProjectL
        '
        resources.ApplyResources(Me.rlProjectL, "rlProjectL")
        Me.rlProjectL.BackColor = System.Drawing.Color.White
        Me.rlProjectL.ForeColor = System.Drawing.Color.Black
        Me.rlProjectL.Name = "rlProjectL"
        '
        'rlProjectL.RootElement
        '
        Me.rlProjectL.RootElement.AccessibleDescription = resources.GetString("rlProjectL.RootElement.AccessibleDescription")
        Me.rlProjectL.RootElement.AccessibleName = resources.GetString("rlProjectL.RootElement.AccessibleName")
        Me.rlProjectL.RootElement.Alignment = CType(resources.GetObject("rlProjectL.RootElement.Alignment"), System.Drawing.ContentAlignment)
        Me.rlProjectL.RootElement.AngleTransform = CType(resources.GetObject("rlProjectL.RootElement.AngleTransform"), Single)
        Me.rlProjectL.RootElement.FlipText = CType(resources.GetObject("rlProjectL.RootElement.FlipText"), Boolean)
        Me.rlProjectL.RootElement.Margin = CType(resources.GetObject("rlProjectL.RootElement.Margin"), System.Windows.Forms.Padding)
        Me.rlProjectL.RootElement.Text = resources.GetString("rlProjectL.RootElement.Text")
        Me.rlProjectL.RootElement.TextOrientation = CType(resources.GetObject("rlProjectL.RootElement.TextOrientation"), System.Windows.Forms.Orientation)
        '
        'rtbSample
        '
        resources.ApplyResources(Me.rtbSample, "rtbSample")
        Me.rtbSample.MaxLength = 250
        Me.rtbSample.Name = "rtbSample"
        '
        'rtbSample.RootElement
        '
        Me.rtbSample.RootElement.AccessibleDescription = resources.GetString("rtbSample.RootElement.AccessibleDescription")
        Me.rtbSample.RootElement.AccessibleName = resources.GetString("rtbSample.RootElement.AccessibleName")
        Me.rtbSample.RootElement.Alignment = CType(resources.GetObject("rtbSample.RootElement.Alignment"), System.Drawing.ContentAlignment)
        Me.rtbSample.RootElement.AngleTransform = CType(resources.GetObject("rtbSample.RootElement.AngleTransform"), Single)
        Me.rtbSample.RootElement.FlipText = CType(resources.GetObject("rtbSample.RootElement.FlipText"), Boolean)
        Me.rtbSample.RootElement.Margin = CType(resources.GetObject("rtbSample.RootElement.Margin"), System.Windows.Forms.Padding)
        Me.rtbSample.RootElement.Text = resources.GetString("rtbSample.RootElement.Text")
        Me.rtbSample.RootElement.TextOrientation = CType(resources.GetObject("rtbSample.RootElement.TextOrientation"), System.Windows.Forms.Orientation)
        Me.rtbSample.TabStop = False
        Me.rtbSample.ThemeName = "Office2010Black"
        '
        'rlSample
        '
        resources.ApplyResources(Me.rlSample, "rlSample")
        Me.rlSample.BackColor = System.Drawing.Color.White
        Me.rlSample.ForeColor = System.Drawing.Color.Black
        Me.rlSample.Name = "rlSample"
        '
        'rlSample.RootElement
        '
        Me.rlSample.RootElement.AccessibleDescription = resources.GetString("rlSample.RootElement.AccessibleDescription")
        Me.rlSample.RootElement.AccessibleName = resources.GetString("rlSample.RootElement.AccessibleName")
        Me.rlSample.RootElement.Alignment = CType(resources.GetObject("rlSample.RootElement.Alignment"), System.Drawing.ContentAlignment)
        Me.rlSample.RootElement.AngleTransform = CType(resources.GetObject("rlSample.RootElement.AngleTransform"), Single)
        Me.rlSample.RootElement.FlipText = CType(resources.GetObject("rlSample.RootElement.FlipText"), Boolean)
        Me.rlSample.RootElement.Margin = CType(resources.GetObject("rlSample.RootElement.Margin"), System.Windows.Forms.Padding)
        Me.rlSample.RootElement.Text = resources.GetString("rlSample.RootElement.Text")
        Me.rlSample.RootElement.TextOrientation = CType(resources.GetObject("rlSample.RootElement.TextOrientation"), System.Windows.Forms.Orientation)
        '
        'rlMessage
        '
        resources.ApplyResources(Me.rlMessage, "rlMessage")
        Me.rlMessage.BackColor = System.Drawing.Color.White
        Me.rlMessage.ForeColor = System.Drawing.Color.Red
        Me.rlMessage.Name = "rlMessage"
        '
        'rlMessage.RootElement
        '
        Me.rlMessage.RootElement.AccessibleDescription = resources.GetString("rlMessage.RootElement.AccessibleDescription")
        Me.rlMessage.RootElement.AccessibleName = resources.GetString("rlMessage.RootElement.AccessibleName")
        Me.rlMessage.RootElement.Alignment = CType(resources.GetObject("rlMessage.RootElement.Alignment"), System.Drawing.ContentAlignment)
        Me.rlMessage.RootElement.AngleTransform = CType(resources.GetObject("rlMessage.RootElement.AngleTransform"), Single)
        Me.rlMessage.RootElement.FlipText = CType(resources.GetObject("rlMessage.RootElement.FlipText"), Boolean)
        Me.rlMessage.RootElement.Margin = CType(resources.GetObject("rlMessage.RootElement.Margin"), System.Windows.Forms.Padding)
        Me.rlMessage.RootElement.Text = resources.GetString("rlMessage.RootElement.Text")
        Me.rlMessage.RootElement.TextOrientation = CType(resources.GetObject("rlMessage.RootElement.TextOrientation"), System.Windows.Forms.Orientation)
        '
        'rcbProject
        '
        Me.rcbProject.DisplayMember = "Code"
        Me.rcbProject.FormattingEnabled = True
        resources.ApplyResources(Me.rcbProject, "rcbProject")
        Me.rcbProject.Name = "rcbProject"
        Me.rcbProject.ValueMember = "proId"
        '
        'rcbSampleType
        '
        Me.rcbSampleType.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Suggest
        Me.rcbSampleType.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.rcbSampleType.DisplayMember = "Code"
        Me.rcbSampleType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.rcbSampleType.FormattingEnabled = True
        resources.ApplyResources(Me.rcbSampleType, "rcbSampleType")
        Me.rcbSampleType.Name = "rcbSampleType"
        Me.rcbSampleType.ValueMember = "typId"
        '
        'ttMain
        '
        Me.ttMain.ShowAlways = True
        '
        'rbNewSampleType
        '
        resources.ApplyResources(Me.rbNewSampleType, "rbNewSampleType")
        Me.rbNewSampleType.Image = My.Resources.Resources.NEW_btn
        Me.rbNewSampleType.Name = "rbNewSampleType"
        '
        'rbNewSampleType.RootElement
        '
        Me.rbNewSampleType.RootElement.AccessibleDescription = resources.GetString("rbNewSampleType.RootElement.AccessibleDescription")
        Me.rbNewSampleType.RootElement.AccessibleName = resources.GetString("rbNewSampleType.RootElement.AccessibleName")
        Me.rbNewSampleType.RootElement.Alignment = CType(resources.GetObject("rbNewSampleType.RootElement.Alignment"), System.Drawing.ContentAlignment)
        Me.rbNewSampleType.RootElement.AngleTransform = CType(resources.GetObject("rbNewSampleType.RootElement.AngleTransform"), Single)
        Me.rbNewSampleType.RootElement.FlipText = CType(resources.GetObject("rbNewSampleType.RootElement.FlipText"), Boolean)
        Me.rbNewSampleType.RootElement.Margin = CType(resources.GetObject("rbNewSampleType.RootElement.Margin"), System.Windows.Forms.Padding)
        Me.rbNewSampleType.RootElement.Text = resources.GetString("rbNewSampleType.RootElement.Text")
        Me.rbNewSampleType.RootElement.TextOrientation = CType(resources.GetObject("rbNewSampleType.RootElement.TextOrientation"), System.Windows.Forms.Orientation)
        Me.rbNewSampleType.ThemeName = "Office2010Black"
        Me.ttMain.SetToolTip(Me.rbNewSampleType, resources.GetString("rbNewSampleType.ToolTip"))
        '
        'rbGraphicSet
        '
        resources.ApplyResources(Me.rbGraphicSet, "rbGraphicSet")
        Me.rbGraphicSet.Name = "rbGraphicSet"
        '
        'rbGraphicSet.RootElement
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
        Me.ttMain.SetToolTip(Me.rbGraphicSet, resources.GetString("rbGraphicSet.ToolTip"))
        '
        'rbSampleTypeDelete
        '
        resources.ApplyResources(Me.rbSampleTypeDelete, "rbSampleTypeDelete")
        Me.rbSampleTypeDelete.Image = My.Resources.Resources.DELETE_btn
        Me.rbSampleTypeDelete.Name = "rbSampleTypeDelete"
        '
        'rbSampleTypeDelete.RootElement
        '
        Me.rbSampleTypeDelete.RootElement.AccessibleDescription = resources.GetString("rbSampleTypeDelete.RootElement.AccessibleDescription")
        Me.rbSampleTypeDelete.RootElement.AccessibleName = resources.GetString("rbSampleTypeDelete.RootElement.AccessibleName")
        Me.rbSampleTypeDelete.RootElement.Alignment = CType(resources.GetObject("rbSampleTypeDelete.RootElement.Alignment"), System.Drawing.ContentAlignment)
        Me.rbSampleTypeDelete.RootElement.AngleTransform = CType(resources.GetObject("rbSampleTypeDelete.RootElement.AngleTransform"), Single)
        Me.rbSampleTypeDelete.RootElement.FlipText = CType(resources.GetObject("rbSampleTypeDelete.RootElement.FlipText"), Boolean)
        Me.rbSampleTypeDelete.RootElement.Margin = CType(resources.GetObject("rbSampleTypeDelete.RootElement.Margin"), System.Windows.Forms.Padding)
        Me.rbSampleTypeDelete.RootElement.Text = resources.GetString("rbSampleTypeDelete.RootElement.Text")
        Me.rbSampleTypeDelete.RootElement.TextOrientation = CType(resources.GetObject("rbSampleTypeDelete.RootElement.TextOrientation"), System.Windows.Forms.Orientation)
        Me.rbSampleTypeDelete.ThemeName = "Office2010Black"
        Me.ttMain.SetToolTip(Me.rbSampleTypeDelete, resources.GetString("rbSampleTypeDelete.ToolTip"))
        '
        'rrbMCC
        '
        Me.rrbMCC.BackColor = System.Drawing.Color.White
        resources.ApplyResources(Me.rrbMCC, "rrbMCC")
        Me.rrbMCC.ForeColor = System.Drawing.Color.Black
        Me.rrbMCC.Name = "rrbMCC"
        '
        'rrbMCC.RootElement
        '
        Me.rrbMCC.RootElement.AccessibleDescription = resources.GetString("rrbMCC.RootElement.AccessibleDescription")
        Me.rrbMCC.RootElement.AccessibleName = resources.GetString("rrbMCC.RootElement.AccessibleName")
        Me.rrbMCC.RootElement.Alignment = CType(resources.GetObject("rrbMCC.RootElement.Alignment"), System.Drawing.ContentAlignment)
        Me.rrbMCC.RootElement.AngleTransform = CType(resources.GetObject("rrbMCC.RootElement.AngleTransform"), Single)
        Me.rrbMCC.RootElement.FlipText = CType(resources.GetObject("rrbMCC.RootElement.FlipText"), Boolean)
        Me.rrbMCC.RootElement.Margin = CType(resources.GetObject("rrbMCC.RootElement.Margin"), System.Windows.Forms.Padding)
        Me.rrbMCC.RootElement.Text = resources.GetString("rrbMCC.RootElement.Text")
        Me.rrbMCC.RootElement.TextOrientation = CType(resources.GetObject("rrbMCC.RootElement.TextOrientation"), System.Windows.Forms.Orientation)
        Me.rrbMCC.ThemeName = "Office2010Black"
        '
        'rrbFST
        '
        Me.rrbFST.BackColor = System.Drawing.Color.White
        resources.ApplyResources(Me.rrbFST, "rrbFST")
        Me.rrbFST.ForeColor = System.Drawing.Color.Black
        Me.rrbFST.Name = "rrbFST"
        '
        'rrbFST.RootElement
        '
        Me.rrbFST.RootElement.AccessibleDescription = resources.GetString("rrbFST.RootElement.AccessibleDescription")
        Me.rrbFST.RootElement.AccessibleName = resources.GetString("rrbFST.RootElement.AccessibleName")
        Me.rrbFST.RootElement.Alignment = CType(resources.GetObject("rrbFST.RootElement.Alignment"), System.Drawing.ContentAlignment)
        Me.rrbFST.RootElement.AngleTransform = CType(resources.GetObject("rrbFST.RootElement.AngleTransform"), Single)
        Me.rrbFST.RootElement.FlipText = CType(resources.GetObject("rrbFST.RootElement.FlipText"), Boolean)
        Me.rrbFST.RootElement.Margin = CType(resources.GetObject("rrbFST.RootElement.Margin"), System.Windows.Forms.Padding)
        Me.rrbFST.RootElement.Text = resources.GetString("rrbFST.RootElement.Text")
        Me.rrbFST.RootElement.TextOrientation = CType(resources.GetObject("rrbFST.RootElement.TextOrientation"), System.Windows.Forms.Orientation)
        Me.rrbFST.ThemeName = "Office2010Black"
        '
        'chkMCLEndStability
        '
        resources.ApplyResources(Me.chkMCLEndStability, "chkMCLEndStability")
        Me.chkMCLEndStability.BackColor = System.Drawing.Color.White
        Me.chkMCLEndStability.Name = "chkMCLEndStability"
        Me.chkMCLEndStability.UseVisualStyleBackColor = False
        '
        'rtbIPT
        '
        resources.ApplyResources(Me.rtbIPT, "rtbIPT")
        Me.rtbIPT.Name = "rtbIPT"
        '
        'rtbIPT.RootElement
        '
        Me.rtbIPT.RootElement.AccessibleDescription = resources.GetString("rtbIPT.RootElement.AccessibleDescription")
        Me.rtbIPT.RootElement.AccessibleName = resources.GetString("rtbIPT.RootElement.AccessibleName")
        Me.rtbIPT.RootElement.Alignment = CType(resources.GetObject("rtbIPT.RootElement.Alignment"), System.Drawing.ContentAlignment)
        Me.rtbIPT.RootElement.AngleTransform = CType(resources.GetObject("rtbIPT.RootElement.AngleTransform"), Single)
        Me.rtbIPT.RootElement.FlipText = CType(resources.GetObject("rtbIPT.RootElement.FlipText"), Boolean)
        Me.rtbIPT.RootElement.Margin = CType(resources.GetObject("rtbIPT.RootElement.Margin"), System.Windows.Forms.Padding)
        Me.rtbIPT.RootElement.Text = resources.GetString("rtbIPT.RootElement.Text")
        Me.rtbIPT.RootElement.TextOrientation = CType(resources.GetObject("rtbIPT.RootElement.TextOrientation"), System.Windows.Forms.Orientation)
        Me.rtbIPT.TabStop = False
        Me.rtbIPT.ThemeName = "Office2010Black"
        '
        'rlIPT
        '
        resources.ApplyResources(Me.rlIPT, "rlIPT")
        Me.rlIPT.BackColor = System.Drawing.Color.White
        Me.rlIPT.ForeColor = System.Drawing.Color.Black
        Me.rlIPT.Name = "rlIPT"
        '
        'rlIPT.RootElement
        '
        Me.rlIPT.RootElement.AccessibleDescription = resources.GetString("rlIPT.RootElement.AccessibleDescription")
        Me.rlIPT.RootElement.AccessibleName = resources.GetString("rlIPT.RootElement.AccessibleName")
        Me.rlIPT.RootElement.Alignment = CType(resources.GetObject("rlIPT.RootElement.Alignment"), System.Drawing.ContentAlignment)
        Me.rlIPT.RootElement.AngleTransform = CType(resources.GetObject("rlIPT.RootElement.AngleTransform"), Single)
        Me.rlIPT.RootElement.FlipText = CType(resources.GetObject("rlIPT.RootElement.FlipText"), Boolean)
        Me.rlIPT.RootElement.Margin = CType(resources.GetObject("rlIPT.RootElement.Margin"), System.Windows.Forms.Padding)
        Me.rlIPT.RootElement.Text = resources.GetString("rlIPT.RootElement.Text")
        Me.rlIPT.RootElement.TextOrientation = CType(resources.GetObject("rlIPT.RootElement.TextOrientation"), System.Windows.Forms.Orientation)
        '
        'RadGroupBox1
        '
        Me.RadGroupBox1.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me.RadGroupBox1.BackColor = System.Drawing.Color.White
        Me.RadGroupBox1.Controls.Add(Me.rrbDIT)
        Me.RadGroupBox1.Controls.Add(Me.pbFreccia)
        Me.RadGroupBox1.Controls.Add(Me.rcbSubProject)
        Me.RadGroupBox1.Controls.Add(Me.rgbCalcium)
        Me.RadGroupBox1.Controls.Add(Me.rrbIST)
        Me.RadGroupBox1.Controls.Add(Me.rbSampleTypeDelete)
        Me.RadGroupBox1.Controls.Add(Me.pbSampleType)
        Me.RadGroupBox1.Controls.Add(Me.rrbMCO)
        Me.RadGroupBox1.Controls.Add(Me.rbNewSampleType)
        Me.RadGroupBox1.Controls.Add(Me.rbGraphicSet)
        Me.RadGroupBox1.Controls.Add(Me.pbCancel)
        Me.RadGroupBox1.Controls.Add(Me.pbAccept)
        Me.RadGroupBox1.Controls.Add(Me.rtbSample)
        Me.RadGroupBox1.Controls.Add(Me.chkMCLEndStability)
        Me.RadGroupBox1.Controls.Add(Me.rrbMCC)
        Me.RadGroupBox1.Controls.Add(Me.rrbMCL)
        Me.RadGroupBox1.Controls.Add(Me.rlDuration)
        Me.RadGroupBox1.Controls.Add(Me.rrbSAT)
        Me.RadGroupBox1.Controls.Add(Me.rlMessage)
        Me.RadGroupBox1.Controls.Add(Me.rrbFST)
        Me.RadGroupBox1.Controls.Add(Me.rcbProject)
        Me.RadGroupBox1.Controls.Add(Me.rlProjectL)
        Me.RadGroupBox1.Controls.Add(Me.rcbSampleType)
        Me.RadGroupBox1.Controls.Add(Me.rtbIPT)
        Me.RadGroupBox1.Controls.Add(Me.rlIPT)
        Me.RadGroupBox1.Controls.Add(Me.rlSampleTypeL)
        Me.RadGroupBox1.Controls.Add(Me.rlSample)
        resources.ApplyResources(Me.RadGroupBox1, "RadGroupBox1")
        Me.RadGroupBox1.Name = "RadGroupBox1"
        '
        'RadGroupBox1.RootElement
        '
        Me.RadGroupBox1.RootElement.AccessibleDescription = resources.GetString("RadGroupBox1.RootElement.AccessibleDescription")
        Me.RadGroupBox1.RootElement.AccessibleName = resources.GetString("RadGroupBox1.RootElement.AccessibleName")
        Me.RadGroupBox1.RootElement.Alignment = CType(resources.GetObject("RadGroupBox1.RootElement.Alignment"), System.Drawing.ContentAlignment)
        Me.RadGroupBox1.RootElement.AngleTransform = CType(resources.GetObject("RadGroupBox1.RootElement.AngleTransform"), Single)
        Me.RadGroupBox1.RootElement.FlipText = CType(resources.GetObject("RadGroupBox1.RootElement.FlipText"), Boolean)
        Me.RadGroupBox1.RootElement.Margin = CType(resources.GetObject("RadGroupBox1.RootElement.Margin"), System.Windows.Forms.Padding)
        Me.RadGroupBox1.RootElement.Text = resources.GetString("RadGroupBox1.RootElement.Text")
        Me.RadGroupBox1.RootElement.TextOrientation = CType(resources.GetObject("RadGroupBox1.RootElement.TextOrientation"), System.Windows.Forms.Orientation)
        Me.RadGroupBox1.ThemeName = "Office2010Black"
        '
        'pbFreccia
        '
        resources.ApplyResources(Me.pbFreccia, "pbFreccia")
        Me.pbFreccia.Name = "pbFreccia"
        Me.pbFreccia.TabStop = False
        '
        'rcbSubProject
        '
        Me.rcbSubProject.DisplayMember = "Description"
        Me.rcbSubProject.FormattingEnabled = True
        resources.ApplyResources(Me.rcbSubProject, "rcbSubProject")
        Me.rcbSubProject.Name = "rcbSubProject"
        Me.rcbSubProject.ValueMember = "sprId"
        '
        'rgbCalcium
        '
        Me.rgbCalcium.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me.rgbCalcium.Controls.Add(Me.rrb30)
        Me.rgbCalcium.Controls.Add(Me.rrb25)
        Me.rgbCalcium.EnableTheming = False
        resources.ApplyResources(Me.rgbCalcium, "rgbCalcium")
        Me.rgbCalcium.Name = "rgbCalcium"
        '
        'rgbCalcium.RootElement
        '
        Me.rgbCalcium.RootElement.AccessibleDescription = resources.GetString("rgbCalcium.RootElement.AccessibleDescription")
        Me.rgbCalcium.RootElement.AccessibleName = resources.GetString("rgbCalcium.RootElement.AccessibleName")
        Me.rgbCalcium.RootElement.Alignment = CType(resources.GetObject("rgbCalcium.RootElement.Alignment"), System.Drawing.ContentAlignment)
        Me.rgbCalcium.RootElement.AngleTransform = CType(resources.GetObject("rgbCalcium.RootElement.AngleTransform"), Single)
        Me.rgbCalcium.RootElement.FlipText = CType(resources.GetObject("rgbCalcium.RootElement.FlipText"), Boolean)
        Me.rgbCalcium.RootElement.Margin = CType(resources.GetObject("rgbCalcium.RootElement.Margin"), System.Windows.Forms.Padding)
        Me.rgbCalcium.RootElement.Text = resources.GetString("rgbCalcium.RootElement.Text")
        Me.rgbCalcium.RootElement.TextOrientation = CType(resources.GetObject("rgbCalcium.RootElement.TextOrientation"), System.Windows.Forms.Orientation)
        Me.rgbCalcium.ThemeName = "Office2010Black"
        '
        'rrb30
        '
        resources.ApplyResources(Me.rrb30, "rrb30")
        Me.rrb30.Name = "rrb30"
        '
        'rrb30.RootElement
        '
        Me.rrb30.RootElement.AccessibleDescription = resources.GetString("rrb30.RootElement.AccessibleDescription")
        Me.rrb30.RootElement.AccessibleName = resources.GetString("rrb30.RootElement.AccessibleName")
        Me.rrb30.RootElement.Alignment = CType(resources.GetObject("rrb30.RootElement.Alignment"), System.Drawing.ContentAlignment)
        Me.rrb30.RootElement.AngleTransform = CType(resources.GetObject("rrb30.RootElement.AngleTransform"), Single)
        Me.rrb30.RootElement.FlipText = CType(resources.GetObject("rrb30.RootElement.FlipText"), Boolean)
        Me.rrb30.RootElement.Margin = CType(resources.GetObject("rrb30.RootElement.Margin"), System.Windows.Forms.Padding)
        Me.rrb30.RootElement.Text = resources.GetString("rrb30.RootElement.Text")
        Me.rrb30.RootElement.TextOrientation = CType(resources.GetObject("rrb30.RootElement.TextOrientation"), System.Windows.Forms.Orientation)
        Me.rrb30.TabStop = True
        Me.rrb30.ToggleState = Telerik.WinControls.Enumerations.ToggleState.[On]
        '
        'rrb25
        '
        resources.ApplyResources(Me.rrb25, "rrb25")
        Me.rrb25.Name = "rrb25"
        '
        'rrb25.RootElement
        '
        Me.rrb25.RootElement.AccessibleDescription = resources.GetString("rrb25.RootElement.AccessibleDescription")
        Me.rrb25.RootElement.AccessibleName = resources.GetString("rrb25.RootElement.AccessibleName")
        Me.rrb25.RootElement.Alignment = CType(resources.GetObject("rrb25.RootElement.Alignment"), System.Drawing.ContentAlignment)
        Me.rrb25.RootElement.AngleTransform = CType(resources.GetObject("rrb25.RootElement.AngleTransform"), Single)
        Me.rrb25.RootElement.FlipText = CType(resources.GetObject("rrb25.RootElement.FlipText"), Boolean)
        Me.rrb25.RootElement.Margin = CType(resources.GetObject("rrb25.RootElement.Margin"), System.Windows.Forms.Padding)
        Me.rrb25.RootElement.Text = resources.GetString("rrb25.RootElement.Text")
        Me.rrb25.RootElement.TextOrientation = CType(resources.GetObject("rrb25.RootElement.TextOrientation"), System.Windows.Forms.Orientation)
        '
        'rrbIST
        '
        Me.rrbIST.BackColor = System.Drawing.Color.White
        resources.ApplyResources(Me.rrbIST, "rrbIST")
        Me.rrbIST.ForeColor = System.Drawing.Color.Black
        Me.rrbIST.Name = "rrbIST"
        '
        'rrbIST.RootElement
        '
        Me.rrbIST.RootElement.AccessibleDescription = resources.GetString("rrbIST.RootElement.AccessibleDescription")
        Me.rrbIST.RootElement.AccessibleName = resources.GetString("rrbIST.RootElement.AccessibleName")
        Me.rrbIST.RootElement.Alignment = CType(resources.GetObject("rrbIST.RootElement.Alignment"), System.Drawing.ContentAlignment)
        Me.rrbIST.RootElement.AngleTransform = CType(resources.GetObject("rrbIST.RootElement.AngleTransform"), Single)
        Me.rrbIST.RootElement.FlipText = CType(resources.GetObject("rrbIST.RootElement.FlipText"), Boolean)
        Me.rrbIST.RootElement.Margin = CType(resources.GetObject("rrbIST.RootElement.Margin"), System.Windows.Forms.Padding)
        Me.rrbIST.RootElement.Text = resources.GetString("rrbIST.RootElement.Text")
        Me.rrbIST.RootElement.TextOrientation = CType(resources.GetObject("rrbIST.RootElement.TextOrientation"), System.Windows.Forms.Orientation)
        Me.rrbIST.ThemeName = "Office2010Black"
        '
        'pbSampleType
        '
        resources.ApplyResources(Me.pbSampleType, "pbSampleType")
        Me.pbSampleType.Name = "pbSampleType"
        Me.pbSampleType.TabStop = False
        '
        'rrbMCO
        '
        Me.rrbMCO.BackColor = System.Drawing.Color.White
        resources.ApplyResources(Me.rrbMCO, "rrbMCO")
        Me.rrbMCO.ForeColor = System.Drawing.Color.Black
        Me.rrbMCO.Name = "rrbMCO"
        '
        'rrbMCO.RootElement
        '
        Me.rrbMCO.RootElement.AccessibleDescription = resources.GetString("rrbMCO.RootElement.AccessibleDescription")
        Me.rrbMCO.RootElement.AccessibleName = resources.GetString("rrbMCO.RootElement.AccessibleName")
        Me.rrbMCO.RootElement.Alignment = CType(resources.GetObject("rrbMCO.RootElement.Alignment"), System.Drawing.ContentAlignment)
        Me.rrbMCO.RootElement.AngleTransform = CType(resources.GetObject("rrbMCO.RootElement.AngleTransform"), Single)
        Me.rrbMCO.RootElement.FlipText = CType(resources.GetObject("rrbMCO.RootElement.FlipText"), Boolean)
        Me.rrbMCO.RootElement.Margin = CType(resources.GetObject("rrbMCO.RootElement.Margin"), System.Windows.Forms.Padding)
        Me.rrbMCO.RootElement.Text = resources.GetString("rrbMCO.RootElement.Text")
        Me.rrbMCO.RootElement.TextOrientation = CType(resources.GetObject("rrbMCO.RootElement.TextOrientation"), System.Windows.Forms.Orientation)
        Me.rrbMCO.ThemeName = "Office2010Black"
        '
        'pbCancel
        '
        Me.pbCancel.BackColor = System.Drawing.Color.WhiteSmoke
        resources.ApplyResources(Me.pbCancel, "pbCancel")
        Me.pbCancel.Name = "pbCancel"
        Me.pbCancel.TabStop = False
        '
        'pbAccept
        '
        Me.pbAccept.BackColor = System.Drawing.Color.WhiteSmoke
        resources.ApplyResources(Me.pbAccept, "pbAccept")
        Me.pbAccept.Name = "pbAccept"
        Me.pbAccept.TabStop = False
        '
        'rlDuration
        '
        resources.ApplyResources(Me.rlDuration, "rlDuration")
        Me.rlDuration.BackColor = System.Drawing.Color.White
        Me.rlDuration.ForeColor = System.Drawing.Color.Black
        Me.rlDuration.Name = "rlDuration"
        '
        'rlDuration.RootElement
        '
        Me.rlDuration.RootElement.AccessibleDescription = resources.GetString("rlDuration.RootElement.AccessibleDescription")
        Me.rlDuration.RootElement.AccessibleName = resources.GetString("rlDuration.RootElement.AccessibleName")
        Me.rlDuration.RootElement.Alignment = CType(resources.GetObject("rlDuration.RootElement.Alignment"), System.Drawing.ContentAlignment)
        Me.rlDuration.RootElement.AngleTransform = CType(resources.GetObject("rlDuration.RootElement.AngleTransform"), Single)
        Me.rlDuration.RootElement.FlipText = CType(resources.GetObject("rlDuration.RootElement.FlipText"), Boolean)
        Me.rlDuration.RootElement.Margin = CType(resources.GetObject("rlDuration.RootElement.Margin"), System.Windows.Forms.Padding)
        Me.rlDuration.RootElement.Text = resources.GetString("rlDuration.RootElement.Text")
        Me.rlDuration.RootElement.TextOrientation = CType(resources.GetObject("rlDuration.RootElement.TextOrientation"), System.Windows.Forms.Orientation)
        '
        'rrbDIT
        '
        Me.rrbDIT.BackColor = System.Drawing.Color.White
        resources.ApplyResources(Me.rrbDIT, "rrbDIT")
        Me.rrbDIT.ForeColor = System.Drawing.Color.Black
        Me.rrbDIT.Name = "rrbDIT"
        '
        'RadRadioButton1.RootElement
        '
        Me.rrbDIT.RootElement.AccessibleDescription = resources.GetString("RadRadioButton1.RootElement.AccessibleDescription")
        Me.rrbDIT.RootElement.AccessibleName = resources.GetString("RadRadioButton1.RootElement.AccessibleName")
        Me.rrbDIT.RootElement.Alignment = CType(resources.GetObject("RadRadioButton1.RootElement.Alignment"), System.Drawing.ContentAlignment)
        Me.rrbDIT.RootElement.AngleTransform = CType(resources.GetObject("RadRadioButton1.RootElement.AngleTransform"), Single)
        Me.rrbDIT.RootElement.FlipText = CType(resources.GetObject("RadRadioButton1.RootElement.FlipText"), Boolean)
        Me.rrbDIT.RootElement.Margin = CType(resources.GetObject("RadRadioButton1.RootElement.Margin"), System.Windows.Forms.Padding)
        Me.rrbDIT.RootElement.Text = resources.GetString("RadRadioButton1.RootElement.Text")
        Me.rrbDIT.RootElement.TextOrientation = CType(resources.GetObject("RadRadioButton1.RootElement.TextOrientation"), System.Windows.Forms.Orientation)
        Me.rrbDIT.ThemeName = "Office2010Black"
        '
        'ucDAQStartAnalysis
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.Transparent
        Me.Controls.Add(Me.RadGroupBox1)
        Me.DoubleBuffered = True
        Me.Name = "ucDAQStartAnalysis"
        CType(Me.rlSampleTypeL, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.rrbMCL, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.rrbSAT, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.rlProjectL, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.rtbSample, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.rlSample, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.rlMessage, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.rbNewSampleType, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.rbGraphicSet, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.rbSampleTypeDelete, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.rrbMCC, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.rrbFST, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.rtbIPT, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.rlIPT, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RadGroupBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.RadGroupBox1.ResumeLayout(False)
        Me.RadGroupBox1.PerformLayout()
        CType(Me.pbFreccia, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.rgbCalcium, System.ComponentModel.ISupportInitialize).EndInit()
        Me.rgbCalcium.ResumeLayout(False)
        Me.rgbCalcium.PerformLayout()
        CType(Me.rrb30, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.rrb25, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.rrbIST, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pbSampleType, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.rrbMCO, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pbCancel, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pbAccept, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.rlDuration, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.rrbDIT, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
End Class
End Namespace
