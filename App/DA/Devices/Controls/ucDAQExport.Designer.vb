Namespace DA.Devices.Controls
Partial Class ucDAQExport
    Inherits System.Windows.Forms.UserControl

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ucDAQExport))
        Me.ttMain = New System.Windows.Forms.ToolTip(Me.components)
        Me.rlEmail1 = New System.Windows.Forms.PictureBox()
        Me.rlEmail2 = New System.Windows.Forms.PictureBox()
        Me.rlEmail3 = New System.Windows.Forms.PictureBox()
        Me.rlEmail4 = New System.Windows.Forms.PictureBox()
        Me.rlEmail5 = New System.Windows.Forms.PictureBox()
        Me.gbMCO = New System.Windows.Forms.GroupBox()
        Me.chkMCOPerc = New System.Windows.Forms.CheckBox()
        Me.rrbMCOREL = New Telerik.WinControls.UI.RadRadioButton()
        Me.rrbMCOMCO = New Telerik.WinControls.UI.RadRadioButton()
        Me.chkMCOAutoScale = New System.Windows.Forms.CheckBox()
        Me.gbSAT = New System.Windows.Forms.GroupBox()
        Me.chkSATAutoScale = New System.Windows.Forms.CheckBox()
        Me.chkSATPerc = New System.Windows.Forms.CheckBox()
        Me.rrbSATREL = New Telerik.WinControls.UI.RadRadioButton()
        Me.rrbSATMCO = New Telerik.WinControls.UI.RadRadioButton()
        Me.rrbSATDIF = New Telerik.WinControls.UI.RadRadioButton()
        Me.rrbSATSAT = New Telerik.WinControls.UI.RadRadioButton()
        Me.gbMCL = New System.Windows.Forms.GroupBox()
        Me.chkMCLAutoScale = New System.Windows.Forms.CheckBox()
        Me.chkMCLPerc = New System.Windows.Forms.CheckBox()
        Me.rrbMCLREL = New Telerik.WinControls.UI.RadRadioButton()
        Me.rrbMCLMCO = New Telerik.WinControls.UI.RadRadioButton()
        Me.gbFST = New System.Windows.Forms.GroupBox()
        Me.chkFSTAutoScale = New System.Windows.Forms.CheckBox()
        Me.chkFSTPerc = New System.Windows.Forms.CheckBox()
        Me.rrbFSTREL = New Telerik.WinControls.UI.RadRadioButton()
        Me.rrbFSTMCO = New Telerik.WinControls.UI.RadRadioButton()
        Me.gbCAL = New System.Windows.Forms.GroupBox()
        Me.chkMCCAutoScale = New System.Windows.Forms.CheckBox()
        Me.rrbMCCREL = New Telerik.WinControls.UI.RadRadioButton()
        Me.rrbMCCMCO = New Telerik.WinControls.UI.RadRadioButton()
        Me.RadGroupBox1 = New Telerik.WinControls.UI.RadGroupBox()
        Me.rcbCsv = New Telerik.WinControls.UI.RadCheckBox()
        Me.rcbXls = New Telerik.WinControls.UI.RadCheckBox()
        Me.rcbPdf = New Telerik.WinControls.UI.RadCheckBox()
        Me.rbEmail5 = New Telerik.WinControls.UI.RadButton()
        Me.rbEmail4 = New Telerik.WinControls.UI.RadButton()
        Me.rbEmail3 = New Telerik.WinControls.UI.RadButton()
        Me.rbEmail2 = New Telerik.WinControls.UI.RadButton()
        Me.rbEmail1 = New Telerik.WinControls.UI.RadButton()
        Me.chkAttachReport = New System.Windows.Forms.CheckBox()
        Me.rtbEmail5 = New Telerik.WinControls.UI.RadTextBox()
        Me.rtbEmail4 = New Telerik.WinControls.UI.RadTextBox()
        Me.rtbEmail3 = New Telerik.WinControls.UI.RadTextBox()
        Me.rtbEmail2 = New Telerik.WinControls.UI.RadTextBox()
        Me.rtbEmail1 = New Telerik.WinControls.UI.RadTextBox()
        Me.pbAccept = New System.Windows.Forms.PictureBox()
        Me.Office2010BlackTheme1 = New Telerik.WinControls.Themes.Office2010BlackTheme()
        CType(Me.rlEmail1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.rlEmail2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.rlEmail3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.rlEmail4, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.rlEmail5, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gbMCO.SuspendLayout()
        CType(Me.rrbMCOREL, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.rrbMCOMCO, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gbSAT.SuspendLayout()
        CType(Me.rrbSATREL, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.rrbSATMCO, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.rrbSATDIF, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.rrbSATSAT, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gbMCL.SuspendLayout()
        CType(Me.rrbMCLREL, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.rrbMCLMCO, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gbFST.SuspendLayout()
        CType(Me.rrbFSTREL, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.rrbFSTMCO, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gbCAL.SuspendLayout()
        CType(Me.rrbMCCREL, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.rrbMCCMCO, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RadGroupBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.RadGroupBox1.SuspendLayout()
        CType(Me.rcbCsv, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.rcbXls, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.rcbPdf, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.rbEmail5, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.rbEmail4, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.rbEmail3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.rbEmail2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.rbEmail1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.rtbEmail5, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.rtbEmail4, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.rtbEmail3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.rtbEmail2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.rtbEmail1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pbAccept, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        'ttMain
        Me.ttMain.ShowAlways = True
        'rlEmail1
        Me.rlEmail1.Image = My.Resources.Resources.EMAIL_fw
        resources.ApplyResources(Me.rlEmail1, "rlEmail1")
        Me.rlEmail1.Name = "rlEmail1"
        Me.rlEmail1.TabStop = False
        Me.ttMain.SetToolTip(Me.rlEmail1, resources.GetString("rlEmail1.ToolTip"))
        'rlEmail2
        Me.rlEmail2.Image = My.Resources.Resources.EMAIL_fw
        resources.ApplyResources(Me.rlEmail2, "rlEmail2")
        Me.rlEmail2.Name = "rlEmail2"
        Me.rlEmail2.TabStop = False
        Me.ttMain.SetToolTip(Me.rlEmail2, resources.GetString("rlEmail2.ToolTip"))
        'rlEmail3
        Me.rlEmail3.Image = My.Resources.Resources.EMAIL_fw
        resources.ApplyResources(Me.rlEmail3, "rlEmail3")
        Me.rlEmail3.Name = "rlEmail3"
        Me.rlEmail3.TabStop = False
        Me.ttMain.SetToolTip(Me.rlEmail3, resources.GetString("rlEmail3.ToolTip"))
        'rlEmail4
        Me.rlEmail4.Image = My.Resources.Resources.EMAIL_fw
        resources.ApplyResources(Me.rlEmail4, "rlEmail4")
        Me.rlEmail4.Name = "rlEmail4"
        Me.rlEmail4.TabStop = False
        Me.ttMain.SetToolTip(Me.rlEmail4, resources.GetString("rlEmail4.ToolTip"))
        'rlEmail5
        Me.rlEmail5.Image = My.Resources.Resources.EMAIL_fw
        resources.ApplyResources(Me.rlEmail5, "rlEmail5")
        Me.rlEmail5.Name = "rlEmail5"
        Me.rlEmail5.TabStop = False
        Me.ttMain.SetToolTip(Me.rlEmail5, resources.GetString("rlEmail5.ToolTip"))
        'gbMCO
        Me.gbMCO.BackColor = System.Drawing.Color.White
        Me.gbMCO.Controls.Add(Me.chkMCOPerc)
        Me.gbMCO.Controls.Add(Me.rrbMCOREL)
        Me.gbMCO.Controls.Add(Me.rrbMCOMCO)
        Me.gbMCO.Controls.Add(Me.chkMCOAutoScale)
        resources.ApplyResources(Me.gbMCO, "gbMCO")
        Me.gbMCO.Name = "gbMCO"
        Me.gbMCO.TabStop = False
        'chkMCOPerc
        resources.ApplyResources(Me.chkMCOPerc, "chkMCOPerc")
        Me.chkMCOPerc.Name = "chkMCOPerc"
        Me.chkMCOPerc.UseVisualStyleBackColor = True
        'rrbMCOREL
        resources.ApplyResources(Me.rrbMCOREL, "rrbMCOREL")
        Me.rrbMCOREL.ForeColor = System.Drawing.Color.Black
        Me.rrbMCOREL.Name = "rrbMCOREL"
        Me.rrbMCOREL.RootElement.AccessibleDescription = resources.GetString("rrbMCOREL.RootElement.AccessibleDescription")
        Me.rrbMCOREL.RootElement.AccessibleName = resources.GetString("rrbMCOREL.RootElement.AccessibleName")
        Me.rrbMCOREL.RootElement.Alignment = CType(resources.GetObject("rrbMCOREL.RootElement.Alignment"), System.Drawing.ContentAlignment)
        Me.rrbMCOREL.RootElement.AngleTransform = CType(resources.GetObject("rrbMCOREL.RootElement.AngleTransform"), Single)
        Me.rrbMCOREL.RootElement.FlipText = CType(resources.GetObject("rrbMCOREL.RootElement.FlipText"), Boolean)
        Me.rrbMCOREL.RootElement.Margin = CType(resources.GetObject("rrbMCOREL.RootElement.Margin"), System.Windows.Forms.Padding)
        Me.rrbMCOREL.RootElement.Text = resources.GetString("rrbMCOREL.RootElement.Text")
        Me.rrbMCOREL.RootElement.TextOrientation = CType(resources.GetObject("rrbMCOREL.RootElement.TextOrientation"), System.Windows.Forms.Orientation)
        'rrbMCOMCO
        resources.ApplyResources(Me.rrbMCOMCO, "rrbMCOMCO")
        Me.rrbMCOMCO.ForeColor = System.Drawing.Color.Black
        Me.rrbMCOMCO.Name = "rrbMCOMCO"
        Me.rrbMCOMCO.RootElement.AccessibleDescription = resources.GetString("rrbMCOMCO.RootElement.AccessibleDescription")
        Me.rrbMCOMCO.RootElement.AccessibleName = resources.GetString("rrbMCOMCO.RootElement.AccessibleName")
        Me.rrbMCOMCO.RootElement.Alignment = CType(resources.GetObject("rrbMCOMCO.RootElement.Alignment"), System.Drawing.ContentAlignment)
        Me.rrbMCOMCO.RootElement.AngleTransform = CType(resources.GetObject("rrbMCOMCO.RootElement.AngleTransform"), Single)
        Me.rrbMCOMCO.RootElement.FlipText = CType(resources.GetObject("rrbMCOMCO.RootElement.FlipText"), Boolean)
        Me.rrbMCOMCO.RootElement.Margin = CType(resources.GetObject("rrbMCOMCO.RootElement.Margin"), System.Windows.Forms.Padding)
        Me.rrbMCOMCO.RootElement.Text = resources.GetString("rrbMCOMCO.RootElement.Text")
        Me.rrbMCOMCO.RootElement.TextOrientation = CType(resources.GetObject("rrbMCOMCO.RootElement.TextOrientation"), System.Windows.Forms.Orientation)
        'chkMCOAutoScale
        resources.ApplyResources(Me.chkMCOAutoScale, "chkMCOAutoScale")
        Me.chkMCOAutoScale.Name = "chkMCOAutoScale"
        Me.chkMCOAutoScale.UseVisualStyleBackColor = True
        'gbSAT
        Me.gbSAT.BackColor = System.Drawing.Color.White
        Me.gbSAT.Controls.Add(Me.chkSATAutoScale)
        Me.gbSAT.Controls.Add(Me.chkSATPerc)
        Me.gbSAT.Controls.Add(Me.rrbSATREL)
        Me.gbSAT.Controls.Add(Me.rrbSATMCO)
        Me.gbSAT.Controls.Add(Me.rrbSATDIF)
        Me.gbSAT.Controls.Add(Me.rrbSATSAT)
        resources.ApplyResources(Me.gbSAT, "gbSAT")
        Me.gbSAT.Name = "gbSAT"
        Me.gbSAT.TabStop = False
        'chkSATAutoScale
        resources.ApplyResources(Me.chkSATAutoScale, "chkSATAutoScale")
        Me.chkSATAutoScale.Name = "chkSATAutoScale"
        Me.chkSATAutoScale.UseVisualStyleBackColor = True
        'chkSATPerc
        resources.ApplyResources(Me.chkSATPerc, "chkSATPerc")
        Me.chkSATPerc.Name = "chkSATPerc"
        Me.chkSATPerc.UseVisualStyleBackColor = True
        'rrbSATREL
        resources.ApplyResources(Me.rrbSATREL, "rrbSATREL")
        Me.rrbSATREL.ForeColor = System.Drawing.Color.Black
        Me.rrbSATREL.Name = "rrbSATREL"
        Me.rrbSATREL.RootElement.AccessibleDescription = resources.GetString("rrbSATREL.RootElement.AccessibleDescription")
        Me.rrbSATREL.RootElement.AccessibleName = resources.GetString("rrbSATREL.RootElement.AccessibleName")
        Me.rrbSATREL.RootElement.Alignment = CType(resources.GetObject("rrbSATREL.RootElement.Alignment"), System.Drawing.ContentAlignment)
        Me.rrbSATREL.RootElement.AngleTransform = CType(resources.GetObject("rrbSATREL.RootElement.AngleTransform"), Single)
        Me.rrbSATREL.RootElement.FlipText = CType(resources.GetObject("rrbSATREL.RootElement.FlipText"), Boolean)
        Me.rrbSATREL.RootElement.Margin = CType(resources.GetObject("rrbSATREL.RootElement.Margin"), System.Windows.Forms.Padding)
        Me.rrbSATREL.RootElement.Text = resources.GetString("rrbSATREL.RootElement.Text")
        Me.rrbSATREL.RootElement.TextOrientation = CType(resources.GetObject("rrbSATREL.RootElement.TextOrientation"), System.Windows.Forms.Orientation)
        'rrbSATMCO
        resources.ApplyResources(Me.rrbSATMCO, "rrbSATMCO")
        Me.rrbSATMCO.ForeColor = System.Drawing.Color.Black
        Me.rrbSATMCO.Name = "rrbSATMCO"
        Me.rrbSATMCO.RootElement.AccessibleDescription = resources.GetString("rrbSATMCO.RootElement.AccessibleDescription")
        Me.rrbSATMCO.RootElement.AccessibleName = resources.GetString("rrbSATMCO.RootElement.AccessibleName")
        Me.rrbSATMCO.RootElement.Alignment = CType(resources.GetObject("rrbSATMCO.RootElement.Alignment"), System.Drawing.ContentAlignment)
        Me.rrbSATMCO.RootElement.AngleTransform = CType(resources.GetObject("rrbSATMCO.RootElement.AngleTransform"), Single)
        Me.rrbSATMCO.RootElement.FlipText = CType(resources.GetObject("rrbSATMCO.RootElement.FlipText"), Boolean)
        Me.rrbSATMCO.RootElement.Margin = CType(resources.GetObject("rrbSATMCO.RootElement.Margin"), System.Windows.Forms.Padding)
        Me.rrbSATMCO.RootElement.Text = resources.GetString("rrbSATMCO.RootElement.Text")
        Me.rrbSATMCO.RootElement.TextOrientation = CType(resources.GetObject("rrbSATMCO.RootElement.TextOrientation"), System.Windows.Forms.Orientation)
        'rrbSATDIF
        resources.ApplyResources(Me.rrbSATDIF, "rrbSATDIF")
        Me.rrbSATDIF.ForeColor = System.Drawing.Color.Black
        Me.rrbSATDIF.Name = "rrbSATDIF"
        Me.rrbSATDIF.RootElement.AccessibleDescription = resources.GetString("rrbSATDIF.RootElement.AccessibleDescription")
        Me.rrbSATDIF.RootElement.AccessibleName = resources.GetString("rrbSATDIF.RootElement.AccessibleName")
        Me.rrbSATDIF.RootElement.Alignment = CType(resources.GetObject("rrbSATDIF.RootElement.Alignment"), System.Drawing.ContentAlignment)
        Me.rrbSATDIF.RootElement.AngleTransform = CType(resources.GetObject("rrbSATDIF.RootElement.AngleTransform"), Single)
        Me.rrbSATDIF.RootElement.FlipText = CType(resources.GetObject("rrbSATDIF.RootElement.FlipText"), Boolean)
        Me.rrbSATDIF.RootElement.Margin = CType(resources.GetObject("rrbSATDIF.RootElement.Margin"), System.Windows.Forms.Padding)
        Me.rrbSATDIF.RootElement.Text = resources.GetString("rrbSATDIF.RootElement.Text")
        Me.rrbSATDIF.RootElement.TextOrientation = CType(resources.GetObject("rrbSATDIF.RootElement.TextOrientation"), System.Windows.Forms.Orientation)
        'rrbSATSAT
        resources.ApplyResources(Me.rrbSATSAT, "rrbSATSAT")
        Me.rrbSATSAT.ForeColor = System.Drawing.Color.Black
        Me.rrbSATSAT.Name = "rrbSATSAT"
        Me.rrbSATSAT.RootElement.AccessibleDescription = resources.GetString("rrbSATSAT.RootElement.AccessibleDescription")
        Me.rrbSATSAT.RootElement.AccessibleName = resources.GetString("rrbSATSAT.RootElement.AccessibleName")
        Me.rrbSATSAT.RootElement.Alignment = CType(resources.GetObject("rrbSATSAT.RootElement.Alignment"), System.Drawing.ContentAlignment)
        Me.rrbSATSAT.RootElement.AngleTransform = CType(resources.GetObject("rrbSATSAT.RootElement.AngleTransform"), Single)
        Me.rrbSATSAT.RootElement.FlipText = CType(resources.GetObject("rrbSATSAT.RootElement.FlipText"), Boolean)
        Me.rrbSATSAT.RootElement.Margin = CType(resources.GetObject("rrbSATSAT.RootElement.Margin"), System.Windows.Forms.Padding)
        Me.rrbSATSAT.RootElement.Text = resources.GetString("rrbSATSAT.RootElement.Text")
        Me.rrbSATSAT.RootElement.TextOrientation = CType(resources.GetObject("rrbSATSAT.RootElement.TextOrientation"), System.Windows.Forms.Orientation)
        'gbMCL
        Me.gbMCL.BackColor = System.Drawing.Color.White
        Me.gbMCL.Controls.Add(Me.chkMCLAutoScale)
        Me.gbMCL.Controls.Add(Me.chkMCLPerc)
        Me.gbMCL.Controls.Add(Me.rrbMCLREL)
        Me.gbMCL.Controls.Add(Me.rrbMCLMCO)
        resources.ApplyResources(Me.gbMCL, "gbMCL")
        Me.gbMCL.Name = "gbMCL"
        Me.gbMCL.TabStop = False
        'chkMCLAutoScale
        resources.ApplyResources(Me.chkMCLAutoScale, "chkMCLAutoScale")
        Me.chkMCLAutoScale.Name = "chkMCLAutoScale"
        Me.chkMCLAutoScale.UseVisualStyleBackColor = True
        'chkMCLPerc
        resources.ApplyResources(Me.chkMCLPerc, "chkMCLPerc")
        Me.chkMCLPerc.Name = "chkMCLPerc"
        Me.chkMCLPerc.UseVisualStyleBackColor = True
        'rrbMCLREL
        resources.ApplyResources(Me.rrbMCLREL, "rrbMCLREL")
        Me.rrbMCLREL.ForeColor = System.Drawing.Color.Black
        Me.rrbMCLREL.Name = "rrbMCLREL"
        Me.rrbMCLREL.RootElement.AccessibleDescription = resources.GetString("rrbMCLREL.RootElement.AccessibleDescription")
        Me.rrbMCLREL.RootElement.AccessibleName = resources.GetString("rrbMCLREL.RootElement.AccessibleName")
        Me.rrbMCLREL.RootElement.Alignment = CType(resources.GetObject("rrbMCLREL.RootElement.Alignment"), System.Drawing.ContentAlignment)
        Me.rrbMCLREL.RootElement.AngleTransform = CType(resources.GetObject("rrbMCLREL.RootElement.AngleTransform"), Single)
        Me.rrbMCLREL.RootElement.FlipText = CType(resources.GetObject("rrbMCLREL.RootElement.FlipText"), Boolean)
        Me.rrbMCLREL.RootElement.Margin = CType(resources.GetObject("rrbMCLREL.RootElement.Margin"), System.Windows.Forms.Padding)
        Me.rrbMCLREL.RootElement.Text = resources.GetString("rrbMCLREL.RootElement.Text")
        Me.rrbMCLREL.RootElement.TextOrientation = CType(resources.GetObject("rrbMCLREL.RootElement.TextOrientation"), System.Windows.Forms.Orientation)
        'rrbMCLMCO
        resources.ApplyResources(Me.rrbMCLMCO, "rrbMCLMCO")
        Me.rrbMCLMCO.ForeColor = System.Drawing.Color.Black
        Me.rrbMCLMCO.Name = "rrbMCLMCO"
        Me.rrbMCLMCO.RootElement.AccessibleDescription = resources.GetString("rrbMCLMCO.RootElement.AccessibleDescription")
        Me.rrbMCLMCO.RootElement.AccessibleName = resources.GetString("rrbMCLMCO.RootElement.AccessibleName")
        Me.rrbMCLMCO.RootElement.Alignment = CType(resources.GetObject("rrbMCLMCO.RootElement.Alignment"), System.Drawing.ContentAlignment)
        Me.rrbMCLMCO.RootElement.AngleTransform = CType(resources.GetObject("rrbMCLMCO.RootElement.AngleTransform"), Single)
        Me.rrbMCLMCO.RootElement.FlipText = CType(resources.GetObject("rrbMCLMCO.RootElement.FlipText"), Boolean)
        Me.rrbMCLMCO.RootElement.Margin = CType(resources.GetObject("rrbMCLMCO.RootElement.Margin"), System.Windows.Forms.Padding)
        Me.rrbMCLMCO.RootElement.Text = resources.GetString("rrbMCLMCO.RootElement.Text")
        Me.rrbMCLMCO.RootElement.TextOrientation = CType(resources.GetObject("rrbMCLMCO.RootElement.TextOrientation"), System.Windows.Forms.Orientation)
        'gbFST
        Me.gbFST.BackColor = System.Drawing.Color.White
        Me.gbFST.Controls.Add(Me.chkFSTAutoScale)
        Me.gbFST.Controls.Add(Me.chkFSTPerc)
        Me.gbFST.Controls.Add(Me.rrbFSTREL)
        Me.gbFST.Controls.Add(Me.rrbFSTMCO)
        resources.ApplyResources(Me.gbFST, "gbFST")
        Me.gbFST.Name = "gbFST"
        Me.gbFST.TabStop = False
        'chkFSTAutoScale
        resources.ApplyResources(Me.chkFSTAutoScale, "chkFSTAutoScale")
        Me.chkFSTAutoScale.Name = "chkFSTAutoScale"
        Me.chkFSTAutoScale.UseVisualStyleBackColor = True
        'chkFSTPerc
        resources.ApplyResources(Me.chkFSTPerc, "chkFSTPerc")
        Me.chkFSTPerc.Name = "chkFSTPerc"
        Me.chkFSTPerc.UseVisualStyleBackColor = True
        'rrbFSTREL
        resources.ApplyResources(Me.rrbFSTREL, "rrbFSTREL")
        Me.rrbFSTREL.ForeColor = System.Drawing.Color.Black
        Me.rrbFSTREL.Name = "rrbFSTREL"
        Me.rrbFSTREL.RootElement.AccessibleDescription = resources.GetString("rrbFSTREL.RootElement.AccessibleDescription")
        Me.rrbFSTREL.RootElement.AccessibleName = resources.GetString("rrbFSTREL.RootElement.AccessibleName")
        Me.rrbFSTREL.RootElement.Alignment = CType(resources.GetObject("rrbFSTREL.RootElement.Alignment"), System.Drawing.ContentAlignment)
        Me.rrbFSTREL.RootElement.AngleTransform = CType(resources.GetObject("rrbFSTREL.RootElement.AngleTransform"), Single)
        Me.rrbFSTREL.RootElement.FlipText = CType(resources.GetObject("rrbFSTREL.RootElement.FlipText"), Boolean)
        Me.rrbFSTREL.RootElement.Margin = CType(resources.GetObject("rrbFSTREL.RootElement.Margin"), System.Windows.Forms.Padding)
        Me.rrbFSTREL.RootElement.Text = resources.GetString("rrbFSTREL.RootElement.Text")
        Me.rrbFSTREL.RootElement.TextOrientation = CType(resources.GetObject("rrbFSTREL.RootElement.TextOrientation"), System.Windows.Forms.Orientation)
        'rrbFSTMCO
        resources.ApplyResources(Me.rrbFSTMCO, "rrbFSTMCO")
        Me.rrbFSTMCO.ForeColor = System.Drawing.Color.Black
        Me.rrbFSTMCO.Name = "rrbFSTMCO"
        Me.rrbFSTMCO.RootElement.AccessibleDescription = resources.GetString("rrbFSTMCO.RootElement.AccessibleDescription")
        Me.rrbFSTMCO.RootElement.AccessibleName = resources.GetString("rrbFSTMCO.RootElement.AccessibleName")
        Me.rrbFSTMCO.RootElement.Alignment = CType(resources.GetObject("rrbFSTMCO.RootElement.Alignment"), System.Drawing.ContentAlignment)
        Me.rrbFSTMCO.RootElement.AngleTransform = CType(resources.GetObject("rrbFSTMCO.RootElement.AngleTransform"), Single)
        Me.rrbFSTMCO.RootElement.FlipText = CType(resources.GetObject("rrbFSTMCO.RootElement.FlipText"), Boolean)
        Me.rrbFSTMCO.RootElement.Margin = CType(resources.GetObject("rrbFSTMCO.RootElement.Margin"), System.Windows.Forms.Padding)
        Me.rrbFSTMCO.RootElement.Text = resources.GetString("rrbFSTMCO.RootElement.Text")
        Me.rrbFSTMCO.RootElement.TextOrientation = CType(resources.GetObject("rrbFSTMCO.RootElement.TextOrientation"), System.Windows.Forms.Orientation)
        'gbCAL
        Me.gbCAL.BackColor = System.Drawing.Color.White
        Me.gbCAL.Controls.Add(Me.chkMCCAutoScale)
        Me.gbCAL.Controls.Add(Me.rrbMCCREL)
        Me.gbCAL.Controls.Add(Me.rrbMCCMCO)
        resources.ApplyResources(Me.gbCAL, "gbCAL")
        Me.gbCAL.Name = "gbCAL"
        Me.gbCAL.TabStop = False
        'chkMCCAutoScale
        resources.ApplyResources(Me.chkMCCAutoScale, "chkMCCAutoScale")
        Me.chkMCCAutoScale.Name = "chkMCCAutoScale"
        Me.chkMCCAutoScale.UseVisualStyleBackColor = True
        'rrbMCCREL
        resources.ApplyResources(Me.rrbMCCREL, "rrbMCCREL")
        Me.rrbMCCREL.ForeColor = System.Drawing.Color.Black
        Me.rrbMCCREL.Name = "rrbMCCREL"
        Me.rrbMCCREL.RootElement.AccessibleDescription = resources.GetString("rrbMCCREL.RootElement.AccessibleDescription")
        Me.rrbMCCREL.RootElement.AccessibleName = resources.GetString("rrbMCCREL.RootElement.AccessibleName")
        Me.rrbMCCREL.RootElement.Alignment = CType(resources.GetObject("rrbMCCREL.RootElement.Alignment"), System.Drawing.ContentAlignment)
        Me.rrbMCCREL.RootElement.AngleTransform = CType(resources.GetObject("rrbMCCREL.RootElement.AngleTransform"), Single)
        Me.rrbMCCREL.RootElement.FlipText = CType(resources.GetObject("rrbMCCREL.RootElement.FlipText"), Boolean)
        Me.rrbMCCREL.RootElement.Margin = CType(resources.GetObject("rrbMCCREL.RootElement.Margin"), System.Windows.Forms.Padding)
        Me.rrbMCCREL.RootElement.Text = resources.GetString("rrbMCCREL.RootElement.Text")
        Me.rrbMCCREL.RootElement.TextOrientation = CType(resources.GetObject("rrbMCCREL.RootElement.TextOrientation"), System.Windows.Forms.Orientation)
        'rrbMCCMCO
        resources.ApplyResources(Me.rrbMCCMCO, "rrbMCCMCO")
        Me.rrbMCCMCO.ForeColor = System.Drawing.Color.Black
        Me.rrbMCCMCO.Name = "rrbMCCMCO"
        Me.rrbMCCMCO.RootElement.AccessibleDescription = resources.GetString("rrbMCCMCO.RootElement.AccessibleDescription")
        Me.rrbMCCMCO.RootElement.AccessibleName = resources.GetString("rrbMCCMCO.RootElement.AccessibleName")
        Me.rrbMCCMCO.RootElement.Alignment = CType(resources.GetObject("rrbMCCMCO.RootElement.Alignment"), System.Drawing.ContentAlignment)
        Me.rrbMCCMCO.RootElement.AngleTransform = CType(resources.GetObject("rrbMCCMCO.RootElement.AngleTransform"), Single)
        Me.rrbMCCMCO.RootElement.FlipText = CType(resources.GetObject("rrbMCCMCO.RootElement.FlipText"), Boolean)
        Me.rrbMCCMCO.RootElement.Margin = CType(resources.GetObject("rrbMCCMCO.RootElement.Margin"), System.Windows.Forms.Padding)
        Me.rrbMCCMCO.RootElement.Text = resources.GetString("rrbMCCMCO.RootElement.Text")
        Me.rrbMCCMCO.RootElement.TextOrientation = CType(resources.GetObject("rrbMCCMCO.RootElement.TextOrientation"), System.Windows.Forms.Orientation)
        'RadGroupBox1
        Me.RadGroupBox1.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me.RadGroupBox1.BackColor = System.Drawing.Color.White
        Me.RadGroupBox1.Controls.Add(Me.rcbCsv)
        Me.RadGroupBox1.Controls.Add(Me.rcbXls)
        Me.RadGroupBox1.Controls.Add(Me.rcbPdf)
        Me.RadGroupBox1.Controls.Add(Me.rbEmail5)
        Me.RadGroupBox1.Controls.Add(Me.rbEmail4)
        Me.RadGroupBox1.Controls.Add(Me.rbEmail3)
        Me.RadGroupBox1.Controls.Add(Me.rbEmail2)
        Me.RadGroupBox1.Controls.Add(Me.rbEmail1)
        Me.RadGroupBox1.Controls.Add(Me.rlEmail5)
        Me.RadGroupBox1.Controls.Add(Me.rlEmail4)
        Me.RadGroupBox1.Controls.Add(Me.rlEmail3)
        Me.RadGroupBox1.Controls.Add(Me.rlEmail2)
        Me.RadGroupBox1.Controls.Add(Me.rlEmail1)
        Me.RadGroupBox1.Controls.Add(Me.gbFST)
        Me.RadGroupBox1.Controls.Add(Me.gbCAL)
        Me.RadGroupBox1.Controls.Add(Me.chkAttachReport)
        Me.RadGroupBox1.Controls.Add(Me.gbSAT)
        Me.RadGroupBox1.Controls.Add(Me.gbMCL)
        Me.RadGroupBox1.Controls.Add(Me.rtbEmail5)
        Me.RadGroupBox1.Controls.Add(Me.gbMCO)
        Me.RadGroupBox1.Controls.Add(Me.rtbEmail4)
        Me.RadGroupBox1.Controls.Add(Me.rtbEmail3)
        Me.RadGroupBox1.Controls.Add(Me.rtbEmail2)
        Me.RadGroupBox1.Controls.Add(Me.rtbEmail1)
        Me.RadGroupBox1.Controls.Add(Me.pbAccept)
        resources.ApplyResources(Me.RadGroupBox1, "RadGroupBox1")
        Me.RadGroupBox1.Name = "RadGroupBox1"
        Me.RadGroupBox1.RootElement.AccessibleDescription = resources.GetString("RadGroupBox1.RootElement.AccessibleDescription")
        Me.RadGroupBox1.RootElement.AccessibleName = resources.GetString("RadGroupBox1.RootElement.AccessibleName")
        Me.RadGroupBox1.RootElement.Alignment = CType(resources.GetObject("RadGroupBox1.RootElement.Alignment"), System.Drawing.ContentAlignment)
        Me.RadGroupBox1.RootElement.AngleTransform = CType(resources.GetObject("RadGroupBox1.RootElement.AngleTransform"), Single)
        Me.RadGroupBox1.RootElement.FlipText = CType(resources.GetObject("RadGroupBox1.RootElement.FlipText"), Boolean)
        Me.RadGroupBox1.RootElement.Margin = CType(resources.GetObject("RadGroupBox1.RootElement.Margin"), System.Windows.Forms.Padding)
        Me.RadGroupBox1.RootElement.Text = resources.GetString("RadGroupBox1.RootElement.Text")
        Me.RadGroupBox1.RootElement.TextOrientation = CType(resources.GetObject("RadGroupBox1.RootElement.TextOrientation"), System.Windows.Forms.Orientation)
        Me.RadGroupBox1.ThemeName = "Office2010Black"
        'rcbCsv
        Me.rcbCsv.Image = My.Resources.Resources.csv
        resources.ApplyResources(Me.rcbCsv, "rcbCsv")
        Me.rcbCsv.Name = "rcbCsv"
        Me.rcbCsv.RootElement.AccessibleDescription = resources.GetString("rcbCsv.RootElement.AccessibleDescription")
        Me.rcbCsv.RootElement.AccessibleName = resources.GetString("rcbCsv.RootElement.AccessibleName")
        Me.rcbCsv.RootElement.Alignment = CType(resources.GetObject("rcbCsv.RootElement.Alignment"), System.Drawing.ContentAlignment)
        Me.rcbCsv.RootElement.AngleTransform = CType(resources.GetObject("rcbCsv.RootElement.AngleTransform"), Single)
        Me.rcbCsv.RootElement.FlipText = CType(resources.GetObject("rcbCsv.RootElement.FlipText"), Boolean)
        Me.rcbCsv.RootElement.Margin = CType(resources.GetObject("rcbCsv.RootElement.Margin"), System.Windows.Forms.Padding)
        Me.rcbCsv.RootElement.Text = resources.GetString("rcbCsv.RootElement.Text")
        Me.rcbCsv.RootElement.TextOrientation = CType(resources.GetObject("rcbCsv.RootElement.TextOrientation"), System.Windows.Forms.Orientation)
        'rcbXls
        Me.rcbXls.Image = My.Resources.Resources.Xls
        resources.ApplyResources(Me.rcbXls, "rcbXls")
        Me.rcbXls.Name = "rcbXls"
        Me.rcbXls.RootElement.AccessibleDescription = resources.GetString("rcbXls.RootElement.AccessibleDescription")
        Me.rcbXls.RootElement.AccessibleName = resources.GetString("rcbXls.RootElement.AccessibleName")
        Me.rcbXls.RootElement.Alignment = CType(resources.GetObject("rcbXls.RootElement.Alignment"), System.Drawing.ContentAlignment)
        Me.rcbXls.RootElement.AngleTransform = CType(resources.GetObject("rcbXls.RootElement.AngleTransform"), Single)
        Me.rcbXls.RootElement.FlipText = CType(resources.GetObject("rcbXls.RootElement.FlipText"), Boolean)
        Me.rcbXls.RootElement.Margin = CType(resources.GetObject("rcbXls.RootElement.Margin"), System.Windows.Forms.Padding)
        Me.rcbXls.RootElement.Text = resources.GetString("rcbXls.RootElement.Text")
        Me.rcbXls.RootElement.TextOrientation = CType(resources.GetObject("rcbXls.RootElement.TextOrientation"), System.Windows.Forms.Orientation)
        'rcbPdf
        Me.rcbPdf.Image = My.Resources.Resources.Pdf
        resources.ApplyResources(Me.rcbPdf, "rcbPdf")
        Me.rcbPdf.Name = "rcbPdf"
        'rbEmail5
        resources.ApplyResources(Me.rbEmail5, "rbEmail5")
        Me.rbEmail5.Name = "rbEmail5"
        Me.rbEmail5.RootElement.AccessibleDescription = resources.GetString("rbEmail5.RootElement.AccessibleDescription")
        Me.rbEmail5.RootElement.AccessibleName = resources.GetString("rbEmail5.RootElement.AccessibleName")
        Me.rbEmail5.RootElement.Alignment = CType(resources.GetObject("rbEmail5.RootElement.Alignment"), System.Drawing.ContentAlignment)
        Me.rbEmail5.RootElement.AngleTransform = CType(resources.GetObject("rbEmail5.RootElement.AngleTransform"), Single)
        Me.rbEmail5.RootElement.FlipText = CType(resources.GetObject("rbEmail5.RootElement.FlipText"), Boolean)
        Me.rbEmail5.RootElement.Margin = CType(resources.GetObject("rbEmail5.RootElement.Margin"), System.Windows.Forms.Padding)
        Me.rbEmail5.RootElement.Text = resources.GetString("rbEmail5.RootElement.Text")
        Me.rbEmail5.RootElement.TextOrientation = CType(resources.GetObject("rbEmail5.RootElement.TextOrientation"), System.Windows.Forms.Orientation)
        Me.rbEmail5.ThemeName = "Office2010Black"
        'rbEmail4
        resources.ApplyResources(Me.rbEmail4, "rbEmail4")
        Me.rbEmail4.Name = "rbEmail4"
        Me.rbEmail4.RootElement.AccessibleDescription = resources.GetString("rbEmail4.RootElement.AccessibleDescription")
        Me.rbEmail4.RootElement.AccessibleName = resources.GetString("rbEmail4.RootElement.AccessibleName")
        Me.rbEmail4.RootElement.Alignment = CType(resources.GetObject("rbEmail4.RootElement.Alignment"), System.Drawing.ContentAlignment)
        Me.rbEmail4.RootElement.AngleTransform = CType(resources.GetObject("rbEmail4.RootElement.AngleTransform"), Single)
        Me.rbEmail4.RootElement.FlipText = CType(resources.GetObject("rbEmail4.RootElement.FlipText"), Boolean)
        Me.rbEmail4.RootElement.Margin = CType(resources.GetObject("rbEmail4.RootElement.Margin"), System.Windows.Forms.Padding)
        Me.rbEmail4.RootElement.Text = resources.GetString("rbEmail4.RootElement.Text")
        Me.rbEmail4.RootElement.TextOrientation = CType(resources.GetObject("rbEmail4.RootElement.TextOrientation"), System.Windows.Forms.Orientation)
        Me.rbEmail4.ThemeName = "Office2010Black"
        'rbEmail3
        resources.ApplyResources(Me.rbEmail3, "rbEmail3")
        Me.rbEmail3.Name = "rbEmail3"
        Me.rbEmail3.RootElement.AccessibleDescription = resources.GetString("rbEmail3.RootElement.AccessibleDescription")
        Me.rbEmail3.RootElement.AccessibleName = resources.GetString("rbEmail3.RootElement.AccessibleName")
        Me.rbEmail3.RootElement.Alignment = CType(resources.GetObject("rbEmail3.RootElement.Alignment"), System.Drawing.ContentAlignment)
        Me.rbEmail3.RootElement.AngleTransform = CType(resources.GetObject("rbEmail3.RootElement.AngleTransform"), Single)
        Me.rbEmail3.RootElement.FlipText = CType(resources.GetObject("rbEmail3.RootElement.FlipText"), Boolean)
        Me.rbEmail3.RootElement.Margin = CType(resources.GetObject("rbEmail3.RootElement.Margin"), System.Windows.Forms.Padding)
        Me.rbEmail3.RootElement.Text = resources.GetString("rbEmail3.RootElement.Text")
        Me.rbEmail3.RootElement.TextOrientation = CType(resources.GetObject("rbEmail3.RootElement.TextOrientation"), System.Windows.Forms.Orientation)
        Me.rbEmail3.ThemeName = "Office2010Black"
        'rbEmail2
        resources.ApplyResources(Me.rbEmail2, "rbEmail2")
        Me.rbEmail2.Name = "rbEmail2"
        Me.rbEmail2.RootElement.AccessibleDescription = resources.GetString("rbEmail2.RootElement.AccessibleDescription")
        Me.rbEmail2.RootElement.AccessibleName = resources.GetString("rbEmail2.RootElement.AccessibleName")
        Me.rbEmail2.RootElement.Alignment = CType(resources.GetObject("rbEmail2.RootElement.Alignment"), System.Drawing.ContentAlignment)
        Me.rbEmail2.RootElement.AngleTransform = CType(resources.GetObject("rbEmail2.RootElement.AngleTransform"), Single)
        Me.rbEmail2.RootElement.FlipText = CType(resources.GetObject("rbEmail2.RootElement.FlipText"), Boolean)
        Me.rbEmail2.RootElement.Margin = CType(resources.GetObject("rbEmail2.RootElement.Margin"), System.Windows.Forms.Padding)
        Me.rbEmail2.RootElement.Text = resources.GetString("rbEmail2.RootElement.Text")
        Me.rbEmail2.RootElement.TextOrientation = CType(resources.GetObject("rbEmail2.RootElement.TextOrientation"), System.Windows.Forms.Orientation)
        Me.rbEmail2.ThemeName = "Office2010Black"
        'rbEmail1
        resources.ApplyResources(Me.rbEmail1, "rbEmail1")
        Me.rbEmail1.Name = "rbEmail1"
        Me.rbEmail1.RootElement.AccessibleDescription = resources.GetString("rbEmail1.RootElement.AccessibleDescription")
        Me.rbEmail1.RootElement.AccessibleName = resources.GetString("rbEmail1.RootElement.AccessibleName")
        Me.rbEmail1.RootElement.Alignment = CType(resources.GetObject("rbEmail1.RootElement.Alignment"), System.Drawing.ContentAlignment)
        Me.rbEmail1.RootElement.AngleTransform = CType(resources.GetObject("rbEmail1.RootElement.AngleTransform"), Single)
        Me.rbEmail1.RootElement.FlipText = CType(resources.GetObject("rbEmail1.RootElement.FlipText"), Boolean)
        Me.rbEmail1.RootElement.Margin = CType(resources.GetObject("rbEmail1.RootElement.Margin"), System.Windows.Forms.Padding)
        Me.rbEmail1.RootElement.Text = resources.GetString("rbEmail1.RootElement.Text")
        Me.rbEmail1.RootElement.TextOrientation = CType(resources.GetObject("rbEmail1.RootElement.TextOrientation"), System.Windows.Forms.Orientation)
        Me.rbEmail1.ThemeName = "Office2010Black"
        'chkAttachReport
        resources.ApplyResources(Me.chkAttachReport, "chkAttachReport")
        Me.chkAttachReport.Name = "chkAttachReport"
        Me.chkAttachReport.UseVisualStyleBackColor = True
        'rtbEmail5
        resources.ApplyResources(Me.rtbEmail5, "rtbEmail5")
        Me.rtbEmail5.Name = "rtbEmail5"
        Me.rtbEmail5.RootElement.AccessibleDescription = resources.GetString("rtbEmail5.RootElement.AccessibleDescription")
        Me.rtbEmail5.RootElement.AccessibleName = resources.GetString("rtbEmail5.RootElement.AccessibleName")
        Me.rtbEmail5.RootElement.Alignment = CType(resources.GetObject("rtbEmail5.RootElement.Alignment"), System.Drawing.ContentAlignment)
        Me.rtbEmail5.RootElement.AngleTransform = CType(resources.GetObject("rtbEmail5.RootElement.AngleTransform"), Single)
        Me.rtbEmail5.RootElement.FlipText = CType(resources.GetObject("rtbEmail5.RootElement.FlipText"), Boolean)
        Me.rtbEmail5.RootElement.Margin = CType(resources.GetObject("rtbEmail5.RootElement.Margin"), System.Windows.Forms.Padding)
        Me.rtbEmail5.RootElement.Text = resources.GetString("rtbEmail5.RootElement.Text")
        Me.rtbEmail5.RootElement.TextOrientation = CType(resources.GetObject("rtbEmail5.RootElement.TextOrientation"), System.Windows.Forms.Orientation)
        Me.rtbEmail5.TabStop = False
        Me.rtbEmail5.ThemeName = "Office2010Black"
        'rtbEmail4
        resources.ApplyResources(Me.rtbEmail4, "rtbEmail4")
        Me.rtbEmail4.Name = "rtbEmail4"
        Me.rtbEmail4.RootElement.AccessibleDescription = resources.GetString("rtbEmail4.RootElement.AccessibleDescription")
        Me.rtbEmail4.RootElement.AccessibleName = resources.GetString("rtbEmail4.RootElement.AccessibleName")
        Me.rtbEmail4.RootElement.Alignment = CType(resources.GetObject("rtbEmail4.RootElement.Alignment"), System.Drawing.ContentAlignment)
        Me.rtbEmail4.RootElement.AngleTransform = CType(resources.GetObject("rtbEmail4.RootElement.AngleTransform"), Single)
        Me.rtbEmail4.RootElement.FlipText = CType(resources.GetObject("rtbEmail4.RootElement.FlipText"), Boolean)
        Me.rtbEmail4.RootElement.Margin = CType(resources.GetObject("rtbEmail4.RootElement.Margin"), System.Windows.Forms.Padding)
        Me.rtbEmail4.RootElement.Text = resources.GetString("rtbEmail4.RootElement.Text")
        Me.rtbEmail4.RootElement.TextOrientation = CType(resources.GetObject("rtbEmail4.RootElement.TextOrientation"), System.Windows.Forms.Orientation)
        Me.rtbEmail4.TabStop = False
        Me.rtbEmail4.ThemeName = "Office2010Black"
        'rtbEmail3
        resources.ApplyResources(Me.rtbEmail3, "rtbEmail3")
        Me.rtbEmail3.Name = "rtbEmail3"
        Me.rtbEmail3.RootElement.AccessibleDescription = resources.GetString("rtbEmail3.RootElement.AccessibleDescription")
        Me.rtbEmail3.RootElement.AccessibleName = resources.GetString("rtbEmail3.RootElement.AccessibleName")
        Me.rtbEmail3.RootElement.Alignment = CType(resources.GetObject("rtbEmail3.RootElement.Alignment"), System.Drawing.ContentAlignment)
        Me.rtbEmail3.RootElement.AngleTransform = CType(resources.GetObject("rtbEmail3.RootElement.AngleTransform"), Single)
        Me.rtbEmail3.RootElement.FlipText = CType(resources.GetObject("rtbEmail3.RootElement.FlipText"), Boolean)
        Me.rtbEmail3.RootElement.Margin = CType(resources.GetObject("rtbEmail3.RootElement.Margin"), System.Windows.Forms.Padding)
        Me.rtbEmail3.RootElement.Text = resources.GetString("rtbEmail3.RootElement.Text")
        Me.rtbEmail3.RootElement.TextOrientation = CType(resources.GetObject("rtbEmail3.RootElement.TextOrientation"), System.Windows.Forms.Orientation)
        Me.rtbEmail3.TabStop = False
        Me.rtbEmail3.ThemeName = "Office2010Black"
        'rtbEmail2
        resources.ApplyResources(Me.rtbEmail2, "rtbEmail2")
        Me.rtbEmail2.Name = "rtbEmail2"
        Me.rtbEmail2.RootElement.AccessibleDescription = resources.GetString("rtbEmail2.RootElement.AccessibleDescription")
        Me.rtbEmail2.RootElement.AccessibleName = resources.GetString("rtbEmail2.RootElement.AccessibleName")
        Me.rtbEmail2.RootElement.Alignment = CType(resources.GetObject("rtbEmail2.RootElement.Alignment"), System.Drawing.ContentAlignment)
        Me.rtbEmail2.RootElement.AngleTransform = CType(resources.GetObject("rtbEmail2.RootElement.AngleTransform"), Single)
        Me.rtbEmail2.RootElement.FlipText = CType(resources.GetObject("rtbEmail2.RootElement.FlipText"), Boolean)
        Me.rtbEmail2.RootElement.Margin = CType(resources.GetObject("rtbEmail2.RootElement.Margin"), System.Windows.Forms.Padding)
        Me.rtbEmail2.RootElement.Text = resources.GetString("rtbEmail2.RootElement.Text")
        Me.rtbEmail2.RootElement.TextOrientation = CType(resources.GetObject("rtbEmail2.RootElement.TextOrientation"), System.Windows.Forms.Orientation)
        Me.rtbEmail2.TabStop = False
        Me.rtbEmail2.ThemeName = "Office2010Black"
        'rtbEmail1
        resources.ApplyResources(Me.rtbEmail1, "rtbEmail1")
        Me.rtbEmail1.Name = "rtbEmail1"
        Me.rtbEmail1.RootElement.AccessibleDescription = resources.GetString("rtbEmail1.RootElement.AccessibleDescription")
        Me.rtbEmail1.RootElement.AccessibleName = resources.GetString("rtbEmail1.RootElement.AccessibleName")
        Me.rtbEmail1.RootElement.Alignment = CType(resources.GetObject("rtbEmail1.RootElement.Alignment"), System.Drawing.ContentAlignment)
        Me.rtbEmail1.RootElement.AngleTransform = CType(resources.GetObject("rtbEmail1.RootElement.AngleTransform"), Single)
        Me.rtbEmail1.RootElement.FlipText = CType(resources.GetObject("rtbEmail1.RootElement.FlipText"), Boolean)
        Me.rtbEmail1.RootElement.Margin = CType(resources.GetObject("rtbEmail1.RootElement.Margin"), System.Windows.Forms.Padding)
        Me.rtbEmail1.RootElement.Text = resources.GetString("rtbEmail1.RootElement.Text")
        Me.rtbEmail1.RootElement.TextOrientation = CType(resources.GetObject("rtbEmail1.RootElement.TextOrientation"), System.Windows.Forms.Orientation)
        Me.rtbEmail1.TabStop = False
        Me.rtbEmail1.ThemeName = "Office2010Black"
        'pbAccept
        Me.pbAccept.BackColor = System.Drawing.Color.WhiteSmoke
        resources.ApplyResources(Me.pbAccept, "pbAccept")
        Me.pbAccept.Name = "pbAccept"
        Me.pbAccept.TabStop = False
        'ucDAQExport
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.Transparent
        Me.Controls.Add(Me.RadGroupBox1)
        Me.DoubleBuffered = True
        Me.Name = "ucDAQExport"
        CType(Me.rlEmail1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.rlEmail2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.rlEmail3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.rlEmail4, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.rlEmail5, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gbMCO.ResumeLayout(False)
        Me.gbMCO.PerformLayout()
        CType(Me.rrbMCOREL, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.rrbMCOMCO, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gbSAT.ResumeLayout(False)
        Me.gbSAT.PerformLayout()
        CType(Me.rrbSATREL, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.rrbSATMCO, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.rrbSATDIF, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.rrbSATSAT, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gbMCL.ResumeLayout(False)
        Me.gbMCL.PerformLayout()
        CType(Me.rrbMCLREL, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.rrbMCLMCO, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gbFST.ResumeLayout(False)
        Me.gbFST.PerformLayout()
        CType(Me.rrbFSTREL, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.rrbFSTMCO, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gbCAL.ResumeLayout(False)
        Me.gbCAL.PerformLayout()
        CType(Me.rrbMCCREL, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.rrbMCCMCO, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RadGroupBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.RadGroupBox1.ResumeLayout(False)
        Me.RadGroupBox1.PerformLayout()
        CType(Me.rcbCsv, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.rcbXls, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.rcbPdf, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.rbEmail5, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.rbEmail4, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.rbEmail3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.rbEmail2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.rbEmail1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.rtbEmail5, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.rtbEmail4, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.rtbEmail3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.rtbEmail2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.rtbEmail1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pbAccept, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
End Class
End Namespace
