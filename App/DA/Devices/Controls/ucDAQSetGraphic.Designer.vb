Imports System.Drawing
Imports Telerik.WinControls
Imports Telerik.WinControls.Styles
Imports Telerik.WinControls.UI
Imports Telerik.WinControls.Themes
Namespace DA.Devices.Controls
Partial Class ucDAQSetGraphic
    Inherits System.Windows.Forms.UserControl

    'Può essere modificato utilizzando il Designer di Windows Form.  
    'Non modificarlo mediante l'editor del codice.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ucDAQSetGraphic))
        Me.rtbXMin = New Telerik.WinControls.UI.RadTextBox
        Me.rlXMin = New Telerik.WinControls.UI.RadLabel
        Me.rlMessage = New Telerik.WinControls.UI.RadLabel
        Me.rtbYRef1 = New Telerik.WinControls.UI.RadTextBox
        Me.rtbXMax = New Telerik.WinControls.UI.RadTextBox
        Me.rlXMax = New Telerik.WinControls.UI.RadLabel
        Me.rtbYRef2 = New Telerik.WinControls.UI.RadTextBox
        Me.rtbTesto1 = New Telerik.WinControls.UI.RadTextBox
        Me.cdSet = New System.Windows.Forms.ColorDialog
        Me.rtbTesto2 = New Telerik.WinControls.UI.RadTextBox
        Me.rtbYRef3 = New Telerik.WinControls.UI.RadTextBox
        Me.rtbTesto3 = New Telerik.WinControls.UI.RadTextBox
        Me.rtbYRef4 = New Telerik.WinControls.UI.RadTextBox
        Me.rtbTesto4 = New Telerik.WinControls.UI.RadTextBox
        Me.rtbYRef5 = New Telerik.WinControls.UI.RadTextBox
        Me.ttMain = New System.Windows.Forms.ToolTip(Me.components)
        Me.RadGroupBox1 = New Telerik.WinControls.UI.RadGroupBox
        Me.rlRangeTemp = New Telerik.WinControls.UI.RadLabel
        Me.rtbTemp = New Telerik.WinControls.UI.RadTextBox
        Me.rlTemp = New Telerik.WinControls.UI.RadLabel
        Me.rlAvviso = New Telerik.WinControls.UI.RadLabel
        Me.pbSampleType = New System.Windows.Forms.PictureBox
        Me.rlRangeMCL = New Telerik.WinControls.UI.RadLabel
        Me.rtbMCLDuration = New Telerik.WinControls.UI.RadTextBox
        Me.rlMCLDuration = New Telerik.WinControls.UI.RadLabel
        Me.rbColor1 = New System.Windows.Forms.Label
        Me.rbColor2 = New System.Windows.Forms.Label
        Me.rbColor3 = New System.Windows.Forms.Label
        Me.rbColor4 = New System.Windows.Forms.Label
        Me.rlDuration = New Telerik.WinControls.UI.RadLabel
        Me.rlMemories = New Telerik.WinControls.UI.RadLabel
        Me.rlSec = New Telerik.WinControls.UI.RadLabel
        Me.rlSampleType = New Telerik.WinControls.UI.RadLabel
        Me.rtbSampleMemories = New Telerik.WinControls.UI.RadTextBox
        Me.rlSampleMemories = New Telerik.WinControls.UI.RadLabel
        Me.rtbSampleTime = New Telerik.WinControls.UI.RadTextBox
        Me.rlSampleTime = New Telerik.WinControls.UI.RadLabel
        Me.rlUdm = New Telerik.WinControls.UI.RadLabel
        Me.pbCancel = New System.Windows.Forms.PictureBox
        Me.pbAccept = New System.Windows.Forms.PictureBox
        Me.rtbP5 = New Telerik.WinControls.UI.RadTextBox
        Me.rtbP4 = New Telerik.WinControls.UI.RadTextBox
        Me.rtbP3 = New Telerik.WinControls.UI.RadTextBox
        Me.rtbP2 = New Telerik.WinControls.UI.RadTextBox
        Me.rtbP1 = New Telerik.WinControls.UI.RadTextBox
        Me.rlP5 = New Telerik.WinControls.UI.RadLabel
        Me.Office2010BlackTheme1 = New Telerik.WinControls.Themes.Office2010BlackTheme
        CType(Me.rtbXMin, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.rlXMin, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.rlMessage, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.rtbYRef1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.rtbXMax, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.rlXMax, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.rtbYRef2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.rtbTesto1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.rtbTesto2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.rtbYRef3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.rtbTesto3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.rtbYRef4, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.rtbTesto4, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.rtbYRef5, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RadGroupBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.RadGroupBox1.SuspendLayout()
        CType(Me.rlRangeTemp, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.rtbTemp, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.rlTemp, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.rlAvviso, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pbSampleType, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.rlRangeMCL, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.rtbMCLDuration, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.rlMCLDuration, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.rlDuration, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.rlMemories, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.rlSec, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.rlSampleType, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.rtbSampleMemories, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.rlSampleMemories, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.rtbSampleTime, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.rlSampleTime, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.rlUdm, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pbCancel, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pbAccept, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.rtbP5, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.rtbP4, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.rtbP3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.rtbP2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.rtbP1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.rlP5, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'rtbXMin
        '
        resources.ApplyResources(Me.rtbXMin, "rtbXMin")
        Me.rtbXMin.Name = "rtbXMin"
        '
        '
        '
        Me.rtbXMin.RootElement.AccessibleDescription = resources.GetString("rtbXMin.RootElement.AccessibleDescription")
        Me.rtbXMin.RootElement.AccessibleName = resources.GetString("rtbXMin.RootElement.AccessibleName")
        Me.rtbXMin.RootElement.Alignment = CType(resources.GetObject("rtbXMin.RootElement.Alignment"), System.Drawing.ContentAlignment)
        Me.rtbXMin.RootElement.AngleTransform = CType(resources.GetObject("rtbXMin.RootElement.AngleTransform"), Single)
        Me.rtbXMin.RootElement.FlipText = CType(resources.GetObject("rtbXMin.RootElement.FlipText"), Boolean)
        Me.rtbXMin.RootElement.KeyTip = resources.GetString("rtbXMin.RootElement.KeyTip")
        Me.rtbXMin.RootElement.Margin = CType(resources.GetObject("rtbXMin.RootElement.Margin"), System.Windows.Forms.Padding)
        Me.rtbXMin.RootElement.Text = resources.GetString("rtbXMin.RootElement.Text")
        Me.rtbXMin.RootElement.TextOrientation = CType(resources.GetObject("rtbXMin.RootElement.TextOrientation"), System.Windows.Forms.Orientation)
        Me.rtbXMin.RootElement.ToolTipText = resources.GetString("rtbXMin.RootElement.ToolTipText")
        Me.rtbXMin.TabStop = False
        Me.rtbXMin.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.rtbXMin.ThemeName = "Office2010Black"
        Me.ttMain.SetToolTip(Me.rtbXMin, resources.GetString("rtbXMin.ToolTip"))
        '
        'rlXMin
        '
        resources.ApplyResources(Me.rlXMin, "rlXMin")
        Me.rlXMin.BackColor = System.Drawing.Color.White
        Me.rlXMin.ForeColor = System.Drawing.Color.Black
        Me.rlXMin.Name = "rlXMin"
        '
        '
        '
        Me.rlXMin.RootElement.AccessibleDescription = resources.GetString("rlXMin.RootElement.AccessibleDescription")
        Me.rlXMin.RootElement.AccessibleName = resources.GetString("rlXMin.RootElement.AccessibleName")
        Me.rlXMin.RootElement.Alignment = CType(resources.GetObject("rlXMin.RootElement.Alignment"), System.Drawing.ContentAlignment)
        Me.rlXMin.RootElement.AngleTransform = CType(resources.GetObject("rlXMin.RootElement.AngleTransform"), Single)
        Me.rlXMin.RootElement.FlipText = CType(resources.GetObject("rlXMin.RootElement.FlipText"), Boolean)
        Me.rlXMin.RootElement.KeyTip = resources.GetString("rlXMin.RootElement.KeyTip")
        Me.rlXMin.RootElement.Margin = CType(resources.GetObject("rlXMin.RootElement.Margin"), System.Windows.Forms.Padding)
        Me.rlXMin.RootElement.Text = resources.GetString("rlXMin.RootElement.Text")
        Me.rlXMin.RootElement.TextOrientation = CType(resources.GetObject("rlXMin.RootElement.TextOrientation"), System.Windows.Forms.Orientation)
        Me.rlXMin.RootElement.ToolTipText = resources.GetString("rlXMin.RootElement.ToolTipText")
        Me.rlXMin.ThemeName = "Office2010Black"
        Me.ttMain.SetToolTip(Me.rlXMin, resources.GetString("rlXMin.ToolTip"))
        '
        'rlMessage
        '
        resources.ApplyResources(Me.rlMessage, "rlMessage")
        Me.rlMessage.BackColor = System.Drawing.Color.White
        Me.rlMessage.ForeColor = System.Drawing.Color.Red
        Me.rlMessage.Name = "rlMessage"
        '
        '
        '
        Me.rlMessage.RootElement.AccessibleDescription = resources.GetString("rlMessage.RootElement.AccessibleDescription")
        Me.rlMessage.RootElement.AccessibleName = resources.GetString("rlMessage.RootElement.AccessibleName")
        Me.rlMessage.RootElement.Alignment = CType(resources.GetObject("rlMessage.RootElement.Alignment"), System.Drawing.ContentAlignment)
        Me.rlMessage.RootElement.AngleTransform = CType(resources.GetObject("rlMessage.RootElement.AngleTransform"), Single)
        Me.rlMessage.RootElement.FlipText = CType(resources.GetObject("rlMessage.RootElement.FlipText"), Boolean)
        Me.rlMessage.RootElement.KeyTip = resources.GetString("rlMessage.RootElement.KeyTip")
        Me.rlMessage.RootElement.Margin = CType(resources.GetObject("rlMessage.RootElement.Margin"), System.Windows.Forms.Padding)
        Me.rlMessage.RootElement.Text = resources.GetString("rlMessage.RootElement.Text")
        Me.rlMessage.RootElement.TextOrientation = CType(resources.GetObject("rlMessage.RootElement.TextOrientation"), System.Windows.Forms.Orientation)
        Me.rlMessage.RootElement.ToolTipText = resources.GetString("rlMessage.RootElement.ToolTipText")
        Me.rlMessage.ThemeName = "Office2010Black"
        Me.ttMain.SetToolTip(Me.rlMessage, resources.GetString("rlMessage.ToolTip"))
        '
        'rtbYRef1
        '
        resources.ApplyResources(Me.rtbYRef1, "rtbYRef1")
        Me.rtbYRef1.Name = "rtbYRef1"
        '
        '
        '
        Me.rtbYRef1.RootElement.AccessibleDescription = resources.GetString("rtbYRef1.RootElement.AccessibleDescription")
        Me.rtbYRef1.RootElement.AccessibleName = resources.GetString("rtbYRef1.RootElement.AccessibleName")
        Me.rtbYRef1.RootElement.Alignment = CType(resources.GetObject("rtbYRef1.RootElement.Alignment"), System.Drawing.ContentAlignment)
        Me.rtbYRef1.RootElement.AngleTransform = CType(resources.GetObject("rtbYRef1.RootElement.AngleTransform"), Single)
        Me.rtbYRef1.RootElement.FlipText = CType(resources.GetObject("rtbYRef1.RootElement.FlipText"), Boolean)
        Me.rtbYRef1.RootElement.KeyTip = resources.GetString("rtbYRef1.RootElement.KeyTip")
        Me.rtbYRef1.RootElement.Margin = CType(resources.GetObject("rtbYRef1.RootElement.Margin"), System.Windows.Forms.Padding)
        Me.rtbYRef1.RootElement.Text = resources.GetString("rtbYRef1.RootElement.Text")
        Me.rtbYRef1.RootElement.TextOrientation = CType(resources.GetObject("rtbYRef1.RootElement.TextOrientation"), System.Windows.Forms.Orientation)
        Me.rtbYRef1.RootElement.ToolTipText = resources.GetString("rtbYRef1.RootElement.ToolTipText")
        Me.rtbYRef1.TabStop = False
        Me.rtbYRef1.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.rtbYRef1.ThemeName = "Office2010Black"
        Me.ttMain.SetToolTip(Me.rtbYRef1, resources.GetString("rtbYRef1.ToolTip"))
        '
        'rtbXMax
        '
        resources.ApplyResources(Me.rtbXMax, "rtbXMax")
        Me.rtbXMax.Name = "rtbXMax"
        '
        '
        '
        Me.rtbXMax.RootElement.AccessibleDescription = resources.GetString("rtbXMax.RootElement.AccessibleDescription")
        Me.rtbXMax.RootElement.AccessibleName = resources.GetString("rtbXMax.RootElement.AccessibleName")
        Me.rtbXMax.RootElement.Alignment = CType(resources.GetObject("rtbXMax.RootElement.Alignment"), System.Drawing.ContentAlignment)
        Me.rtbXMax.RootElement.AngleTransform = CType(resources.GetObject("rtbXMax.RootElement.AngleTransform"), Single)
        Me.rtbXMax.RootElement.FlipText = CType(resources.GetObject("rtbXMax.RootElement.FlipText"), Boolean)
        Me.rtbXMax.RootElement.KeyTip = resources.GetString("rtbXMax.RootElement.KeyTip")
        Me.rtbXMax.RootElement.Margin = CType(resources.GetObject("rtbXMax.RootElement.Margin"), System.Windows.Forms.Padding)
        Me.rtbXMax.RootElement.Text = resources.GetString("rtbXMax.RootElement.Text")
        Me.rtbXMax.RootElement.TextOrientation = CType(resources.GetObject("rtbXMax.RootElement.TextOrientation"), System.Windows.Forms.Orientation)
        Me.rtbXMax.RootElement.ToolTipText = resources.GetString("rtbXMax.RootElement.ToolTipText")
        Me.rtbXMax.TabStop = False
        Me.rtbXMax.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.rtbXMax.ThemeName = "Office2010Black"
        Me.ttMain.SetToolTip(Me.rtbXMax, resources.GetString("rtbXMax.ToolTip"))
        '
        'rlXMax
        '
        resources.ApplyResources(Me.rlXMax, "rlXMax")
        Me.rlXMax.BackColor = System.Drawing.Color.White
        Me.rlXMax.ForeColor = System.Drawing.Color.Black
        Me.rlXMax.Name = "rlXMax"
        '
        '
        '
        Me.rlXMax.RootElement.AccessibleDescription = resources.GetString("rlXMax.RootElement.AccessibleDescription")
        Me.rlXMax.RootElement.AccessibleName = resources.GetString("rlXMax.RootElement.AccessibleName")
        Me.rlXMax.RootElement.Alignment = CType(resources.GetObject("rlXMax.RootElement.Alignment"), System.Drawing.ContentAlignment)
        Me.rlXMax.RootElement.AngleTransform = CType(resources.GetObject("rlXMax.RootElement.AngleTransform"), Single)
        Me.rlXMax.RootElement.FlipText = CType(resources.GetObject("rlXMax.RootElement.FlipText"), Boolean)
        Me.rlXMax.RootElement.KeyTip = resources.GetString("rlXMax.RootElement.KeyTip")
        Me.rlXMax.RootElement.Margin = CType(resources.GetObject("rlXMax.RootElement.Margin"), System.Windows.Forms.Padding)
        Me.rlXMax.RootElement.Text = resources.GetString("rlXMax.RootElement.Text")
        Me.rlXMax.RootElement.TextOrientation = CType(resources.GetObject("rlXMax.RootElement.TextOrientation"), System.Windows.Forms.Orientation)
        Me.rlXMax.RootElement.ToolTipText = resources.GetString("rlXMax.RootElement.ToolTipText")
        Me.rlXMax.ThemeName = "Office2010Black"
        Me.ttMain.SetToolTip(Me.rlXMax, resources.GetString("rlXMax.ToolTip"))
        '
        'rtbYRef2
        '
        resources.ApplyResources(Me.rtbYRef2, "rtbYRef2")
        Me.rtbYRef2.Name = "rtbYRef2"
        '
        '
        '
        Me.rtbYRef2.RootElement.AccessibleDescription = resources.GetString("rtbYRef2.RootElement.AccessibleDescription")
        Me.rtbYRef2.RootElement.AccessibleName = resources.GetString("rtbYRef2.RootElement.AccessibleName")
        Me.rtbYRef2.RootElement.Alignment = CType(resources.GetObject("rtbYRef2.RootElement.Alignment"), System.Drawing.ContentAlignment)
        Me.rtbYRef2.RootElement.AngleTransform = CType(resources.GetObject("rtbYRef2.RootElement.AngleTransform"), Single)
        Me.rtbYRef2.RootElement.FlipText = CType(resources.GetObject("rtbYRef2.RootElement.FlipText"), Boolean)
        Me.rtbYRef2.RootElement.KeyTip = resources.GetString("rtbYRef2.RootElement.KeyTip")
        Me.rtbYRef2.RootElement.Margin = CType(resources.GetObject("rtbYRef2.RootElement.Margin"), System.Windows.Forms.Padding)
        Me.rtbYRef2.RootElement.Text = resources.GetString("rtbYRef2.RootElement.Text")
        Me.rtbYRef2.RootElement.TextOrientation = CType(resources.GetObject("rtbYRef2.RootElement.TextOrientation"), System.Windows.Forms.Orientation)
        Me.rtbYRef2.RootElement.ToolTipText = resources.GetString("rtbYRef2.RootElement.ToolTipText")
        Me.rtbYRef2.TabStop = False
        Me.rtbYRef2.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.rtbYRef2.ThemeName = "Office2010Black"
        Me.ttMain.SetToolTip(Me.rtbYRef2, resources.GetString("rtbYRef2.ToolTip"))
        '
        'rtbTesto1
        '
        resources.ApplyResources(Me.rtbTesto1, "rtbTesto1")
        Me.rtbTesto1.Name = "rtbTesto1"
        '
        '
        '
        Me.rtbTesto1.RootElement.AccessibleDescription = resources.GetString("rtbTesto1.RootElement.AccessibleDescription")
        Me.rtbTesto1.RootElement.AccessibleName = resources.GetString("rtbTesto1.RootElement.AccessibleName")
        Me.rtbTesto1.RootElement.Alignment = CType(resources.GetObject("rtbTesto1.RootElement.Alignment"), System.Drawing.ContentAlignment)
        Me.rtbTesto1.RootElement.AngleTransform = CType(resources.GetObject("rtbTesto1.RootElement.AngleTransform"), Single)
        Me.rtbTesto1.RootElement.FlipText = CType(resources.GetObject("rtbTesto1.RootElement.FlipText"), Boolean)
        Me.rtbTesto1.RootElement.KeyTip = resources.GetString("rtbTesto1.RootElement.KeyTip")
        Me.rtbTesto1.RootElement.Margin = CType(resources.GetObject("rtbTesto1.RootElement.Margin"), System.Windows.Forms.Padding)
        Me.rtbTesto1.RootElement.Text = resources.GetString("rtbTesto1.RootElement.Text")
        Me.rtbTesto1.RootElement.TextOrientation = CType(resources.GetObject("rtbTesto1.RootElement.TextOrientation"), System.Windows.Forms.Orientation)
        Me.rtbTesto1.RootElement.ToolTipText = resources.GetString("rtbTesto1.RootElement.ToolTipText")
        Me.rtbTesto1.TabStop = False
        Me.rtbTesto1.ThemeName = "Office2010Black"
        Me.ttMain.SetToolTip(Me.rtbTesto1, resources.GetString("rtbTesto1.ToolTip"))
        '
        'rtbTesto2
        '
        resources.ApplyResources(Me.rtbTesto2, "rtbTesto2")
        Me.rtbTesto2.Name = "rtbTesto2"
        '
        '
        '
        Me.rtbTesto2.RootElement.AccessibleDescription = resources.GetString("rtbTesto2.RootElement.AccessibleDescription")
        Me.rtbTesto2.RootElement.AccessibleName = resources.GetString("rtbTesto2.RootElement.AccessibleName")
        Me.rtbTesto2.RootElement.Alignment = CType(resources.GetObject("rtbTesto2.RootElement.Alignment"), System.Drawing.ContentAlignment)
        Me.rtbTesto2.RootElement.AngleTransform = CType(resources.GetObject("rtbTesto2.RootElement.AngleTransform"), Single)
        Me.rtbTesto2.RootElement.FlipText = CType(resources.GetObject("rtbTesto2.RootElement.FlipText"), Boolean)
        Me.rtbTesto2.RootElement.KeyTip = resources.GetString("rtbTesto2.RootElement.KeyTip")
        Me.rtbTesto2.RootElement.Margin = CType(resources.GetObject("rtbTesto2.RootElement.Margin"), System.Windows.Forms.Padding)
        Me.rtbTesto2.RootElement.Text = resources.GetString("rtbTesto2.RootElement.Text")
        Me.rtbTesto2.RootElement.TextOrientation = CType(resources.GetObject("rtbTesto2.RootElement.TextOrientation"), System.Windows.Forms.Orientation)
        Me.rtbTesto2.RootElement.ToolTipText = resources.GetString("rtbTesto2.RootElement.ToolTipText")
        Me.rtbTesto2.TabStop = False
        Me.rtbTesto2.ThemeName = "Office2010Black"
        Me.ttMain.SetToolTip(Me.rtbTesto2, resources.GetString("rtbTesto2.ToolTip"))
        '
        'rtbYRef3
        '
        resources.ApplyResources(Me.rtbYRef3, "rtbYRef3")
        Me.rtbYRef3.Name = "rtbYRef3"
        '
        '
        '
        Me.rtbYRef3.RootElement.AccessibleDescription = resources.GetString("rtbYRef3.RootElement.AccessibleDescription")
        Me.rtbYRef3.RootElement.AccessibleName = resources.GetString("rtbYRef3.RootElement.AccessibleName")
        Me.rtbYRef3.RootElement.Alignment = CType(resources.GetObject("rtbYRef3.RootElement.Alignment"), System.Drawing.ContentAlignment)
        Me.rtbYRef3.RootElement.AngleTransform = CType(resources.GetObject("rtbYRef3.RootElement.AngleTransform"), Single)
        Me.rtbYRef3.RootElement.FlipText = CType(resources.GetObject("rtbYRef3.RootElement.FlipText"), Boolean)
        Me.rtbYRef3.RootElement.KeyTip = resources.GetString("rtbYRef3.RootElement.KeyTip")
        Me.rtbYRef3.RootElement.Margin = CType(resources.GetObject("rtbYRef3.RootElement.Margin"), System.Windows.Forms.Padding)
        Me.rtbYRef3.RootElement.Text = resources.GetString("rtbYRef3.RootElement.Text")
        Me.rtbYRef3.RootElement.TextOrientation = CType(resources.GetObject("rtbYRef3.RootElement.TextOrientation"), System.Windows.Forms.Orientation)
        Me.rtbYRef3.RootElement.ToolTipText = resources.GetString("rtbYRef3.RootElement.ToolTipText")
        Me.rtbYRef3.TabStop = False
        Me.rtbYRef3.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.rtbYRef3.ThemeName = "Office2010Black"
        Me.ttMain.SetToolTip(Me.rtbYRef3, resources.GetString("rtbYRef3.ToolTip"))
        '
        'rtbTesto3
        '
        resources.ApplyResources(Me.rtbTesto3, "rtbTesto3")
        Me.rtbTesto3.Name = "rtbTesto3"
        '
        '
        '
        Me.rtbTesto3.RootElement.AccessibleDescription = resources.GetString("rtbTesto3.RootElement.AccessibleDescription")
        Me.rtbTesto3.RootElement.AccessibleName = resources.GetString("rtbTesto3.RootElement.AccessibleName")
        Me.rtbTesto3.RootElement.Alignment = CType(resources.GetObject("rtbTesto3.RootElement.Alignment"), System.Drawing.ContentAlignment)
        Me.rtbTesto3.RootElement.AngleTransform = CType(resources.GetObject("rtbTesto3.RootElement.AngleTransform"), Single)
        Me.rtbTesto3.RootElement.FlipText = CType(resources.GetObject("rtbTesto3.RootElement.FlipText"), Boolean)
        Me.rtbTesto3.RootElement.KeyTip = resources.GetString("rtbTesto3.RootElement.KeyTip")
        Me.rtbTesto3.RootElement.Margin = CType(resources.GetObject("rtbTesto3.RootElement.Margin"), System.Windows.Forms.Padding)
        Me.rtbTesto3.RootElement.Text = resources.GetString("rtbTesto3.RootElement.Text")
        Me.rtbTesto3.RootElement.TextOrientation = CType(resources.GetObject("rtbTesto3.RootElement.TextOrientation"), System.Windows.Forms.Orientation)
        Me.rtbTesto3.RootElement.ToolTipText = resources.GetString("rtbTesto3.RootElement.ToolTipText")
        Me.rtbTesto3.TabStop = False
        Me.rtbTesto3.ThemeName = "Office2010Black"
        Me.ttMain.SetToolTip(Me.rtbTesto3, resources.GetString("rtbTesto3.ToolTip"))
        '
        'rtbYRef4
        '
        resources.ApplyResources(Me.rtbYRef4, "rtbYRef4")
        Me.rtbYRef4.Name = "rtbYRef4"
        '
        '
        '
        Me.rtbYRef4.RootElement.AccessibleDescription = resources.GetString("rtbYRef4.RootElement.AccessibleDescription")
        Me.rtbYRef4.RootElement.AccessibleName = resources.GetString("rtbYRef4.RootElement.AccessibleName")
        Me.rtbYRef4.RootElement.Alignment = CType(resources.GetObject("rtbYRef4.RootElement.Alignment"), System.Drawing.ContentAlignment)
        Me.rtbYRef4.RootElement.AngleTransform = CType(resources.GetObject("rtbYRef4.RootElement.AngleTransform"), Single)
        Me.rtbYRef4.RootElement.FlipText = CType(resources.GetObject("rtbYRef4.RootElement.FlipText"), Boolean)
        Me.rtbYRef4.RootElement.KeyTip = resources.GetString("rtbYRef4.RootElement.KeyTip")
        Me.rtbYRef4.RootElement.Margin = CType(resources.GetObject("rtbYRef4.RootElement.Margin"), System.Windows.Forms.Padding)
        Me.rtbYRef4.RootElement.Text = resources.GetString("rtbYRef4.RootElement.Text")
        Me.rtbYRef4.RootElement.TextOrientation = CType(resources.GetObject("rtbYRef4.RootElement.TextOrientation"), System.Windows.Forms.Orientation)
        Me.rtbYRef4.RootElement.ToolTipText = resources.GetString("rtbYRef4.RootElement.ToolTipText")
        Me.rtbYRef4.TabStop = False
        Me.rtbYRef4.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.rtbYRef4.ThemeName = "Office2010Black"
        Me.ttMain.SetToolTip(Me.rtbYRef4, resources.GetString("rtbYRef4.ToolTip"))
        '
        'rtbTesto4
        '
        resources.ApplyResources(Me.rtbTesto4, "rtbTesto4")
        Me.rtbTesto4.Name = "rtbTesto4"
        '
        '
        '
        Me.rtbTesto4.RootElement.AccessibleDescription = resources.GetString("rtbTesto4.RootElement.AccessibleDescription")
        Me.rtbTesto4.RootElement.AccessibleName = resources.GetString("rtbTesto4.RootElement.AccessibleName")
        Me.rtbTesto4.RootElement.Alignment = CType(resources.GetObject("rtbTesto4.RootElement.Alignment"), System.Drawing.ContentAlignment)
        Me.rtbTesto4.RootElement.AngleTransform = CType(resources.GetObject("rtbTesto4.RootElement.AngleTransform"), Single)
        Me.rtbTesto4.RootElement.FlipText = CType(resources.GetObject("rtbTesto4.RootElement.FlipText"), Boolean)
        Me.rtbTesto4.RootElement.KeyTip = resources.GetString("rtbTesto4.RootElement.KeyTip")
        Me.rtbTesto4.RootElement.Margin = CType(resources.GetObject("rtbTesto4.RootElement.Margin"), System.Windows.Forms.Padding)
        Me.rtbTesto4.RootElement.Text = resources.GetString("rtbTesto4.RootElement.Text")
        Me.rtbTesto4.RootElement.TextOrientation = CType(resources.GetObject("rtbTesto4.RootElement.TextOrientation"), System.Windows.Forms.Orientation)
        Me.rtbTesto4.RootElement.ToolTipText = resources.GetString("rtbTesto4.RootElement.ToolTipText")
        Me.rtbTesto4.TabStop = False
        Me.rtbTesto4.ThemeName = "Office2010Black"
        Me.ttMain.SetToolTip(Me.rtbTesto4, resources.GetString("rtbTesto4.ToolTip"))
        '
        'rtbYRef5
        '
        resources.ApplyResources(Me.rtbYRef5, "rtbYRef5")
        Me.rtbYRef5.Name = "rtbYRef5"
        '
        '
        '
        Me.rtbYRef5.RootElement.AccessibleDescription = resources.GetString("rtbYRef5.RootElement.AccessibleDescription")
        Me.rtbYRef5.RootElement.AccessibleName = resources.GetString("rtbYRef5.RootElement.AccessibleName")
        Me.rtbYRef5.RootElement.Alignment = CType(resources.GetObject("rtbYRef5.RootElement.Alignment"), System.Drawing.ContentAlignment)
        Me.rtbYRef5.RootElement.AngleTransform = CType(resources.GetObject("rtbYRef5.RootElement.AngleTransform"), Single)
        Me.rtbYRef5.RootElement.FlipText = CType(resources.GetObject("rtbYRef5.RootElement.FlipText"), Boolean)
        Me.rtbYRef5.RootElement.KeyTip = resources.GetString("rtbYRef5.RootElement.KeyTip")
        Me.rtbYRef5.RootElement.Margin = CType(resources.GetObject("rtbYRef5.RootElement.Margin"), System.Windows.Forms.Padding)
        Me.rtbYRef5.RootElement.Text = resources.GetString("rtbYRef5.RootElement.Text")
        Me.rtbYRef5.RootElement.TextOrientation = CType(resources.GetObject("rtbYRef5.RootElement.TextOrientation"), System.Windows.Forms.Orientation)
        Me.rtbYRef5.RootElement.ToolTipText = resources.GetString("rtbYRef5.RootElement.ToolTipText")
        Me.rtbYRef5.TabStop = False
        Me.rtbYRef5.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.rtbYRef5.ThemeName = "Office2010Black"
        Me.ttMain.SetToolTip(Me.rtbYRef5, resources.GetString("rtbYRef5.ToolTip"))
        Me.ttMain.ShowAlways = True
        '
        'RadGroupBox1
        '
        resources.ApplyResources(Me.RadGroupBox1, "RadGroupBox1")
        Me.RadGroupBox1.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me.RadGroupBox1.BackColor = System.Drawing.Color.White
        Me.RadGroupBox1.Controls.Add(Me.rlRangeTemp)
        Me.RadGroupBox1.Controls.Add(Me.rtbTemp)
        Me.RadGroupBox1.Controls.Add(Me.rlTemp)
        Me.RadGroupBox1.Controls.Add(Me.rtbXMax)
        Me.RadGroupBox1.Controls.Add(Me.rtbYRef5)
        Me.RadGroupBox1.Controls.Add(Me.rlAvviso)
        Me.RadGroupBox1.Controls.Add(Me.rtbYRef4)
        Me.RadGroupBox1.Controls.Add(Me.pbSampleType)
        Me.RadGroupBox1.Controls.Add(Me.rtbYRef3)
        Me.RadGroupBox1.Controls.Add(Me.rlRangeMCL)
        Me.RadGroupBox1.Controls.Add(Me.rtbYRef2)
        Me.RadGroupBox1.Controls.Add(Me.rtbMCLDuration)
        Me.RadGroupBox1.Controls.Add(Me.rtbYRef1)
        Me.RadGroupBox1.Controls.Add(Me.rlMCLDuration)
        Me.RadGroupBox1.Controls.Add(Me.rbColor1)
        Me.RadGroupBox1.Controls.Add(Me.rbColor2)
        Me.RadGroupBox1.Controls.Add(Me.rbColor3)
        Me.RadGroupBox1.Controls.Add(Me.rbColor4)
        Me.RadGroupBox1.Controls.Add(Me.rlDuration)
        Me.RadGroupBox1.Controls.Add(Me.rlMemories)
        Me.RadGroupBox1.Controls.Add(Me.rlSec)
        Me.RadGroupBox1.Controls.Add(Me.rlSampleType)
        Me.RadGroupBox1.Controls.Add(Me.rtbSampleMemories)
        Me.RadGroupBox1.Controls.Add(Me.rlSampleMemories)
        Me.RadGroupBox1.Controls.Add(Me.rtbSampleTime)
        Me.RadGroupBox1.Controls.Add(Me.rlSampleTime)
        Me.RadGroupBox1.Controls.Add(Me.rlUdm)
        Me.RadGroupBox1.Controls.Add(Me.pbCancel)
        Me.RadGroupBox1.Controls.Add(Me.rtbTesto4)
        Me.RadGroupBox1.Controls.Add(Me.pbAccept)
        Me.RadGroupBox1.Controls.Add(Me.rtbTesto3)
        Me.RadGroupBox1.Controls.Add(Me.rtbP5)
        Me.RadGroupBox1.Controls.Add(Me.rtbTesto2)
        Me.RadGroupBox1.Controls.Add(Me.rtbP4)
        Me.RadGroupBox1.Controls.Add(Me.rtbP3)
        Me.RadGroupBox1.Controls.Add(Me.rtbP2)
        Me.RadGroupBox1.Controls.Add(Me.rtbTesto1)
        Me.RadGroupBox1.Controls.Add(Me.rtbP1)
        Me.RadGroupBox1.Controls.Add(Me.rlMessage)
        Me.RadGroupBox1.Controls.Add(Me.rtbXMin)
        Me.RadGroupBox1.Controls.Add(Me.rlXMin)
        Me.RadGroupBox1.Controls.Add(Me.rlXMax)
        Me.RadGroupBox1.Controls.Add(Me.rlP5)
        Me.RadGroupBox1.Name = "RadGroupBox1"
        '
        '
        '
        Me.RadGroupBox1.RootElement.AccessibleDescription = resources.GetString("RadGroupBox1.RootElement.AccessibleDescription")
        Me.RadGroupBox1.RootElement.AccessibleName = resources.GetString("RadGroupBox1.RootElement.AccessibleName")
        Me.RadGroupBox1.RootElement.Alignment = CType(resources.GetObject("RadGroupBox1.RootElement.Alignment"), System.Drawing.ContentAlignment)
        Me.RadGroupBox1.RootElement.AngleTransform = CType(resources.GetObject("RadGroupBox1.RootElement.AngleTransform"), Single)
        Me.RadGroupBox1.RootElement.FlipText = CType(resources.GetObject("RadGroupBox1.RootElement.FlipText"), Boolean)
        Me.RadGroupBox1.RootElement.KeyTip = resources.GetString("RadGroupBox1.RootElement.KeyTip")
        Me.RadGroupBox1.RootElement.Margin = CType(resources.GetObject("RadGroupBox1.RootElement.Margin"), System.Windows.Forms.Padding)
        Me.RadGroupBox1.RootElement.Text = resources.GetString("RadGroupBox1.RootElement.Text")
        Me.RadGroupBox1.RootElement.TextOrientation = CType(resources.GetObject("RadGroupBox1.RootElement.TextOrientation"), System.Windows.Forms.Orientation)
        Me.RadGroupBox1.RootElement.ToolTipText = resources.GetString("RadGroupBox1.RootElement.ToolTipText")
        Me.RadGroupBox1.ThemeName = "Office2010Black"
        Me.ttMain.SetToolTip(Me.RadGroupBox1, resources.GetString("RadGroupBox1.ToolTip"))
        '
        'rlRangeTemp
        '
        resources.ApplyResources(Me.rlRangeTemp, "rlRangeTemp")
        Me.rlRangeTemp.BackColor = System.Drawing.Color.White
        Me.rlRangeTemp.ForeColor = System.Drawing.Color.Black
        Me.rlRangeTemp.Name = "rlRangeTemp"
        '
        '
        '
        Me.rlRangeTemp.RootElement.AccessibleDescription = resources.GetString("rlRangeTemp.RootElement.AccessibleDescription")
        Me.rlRangeTemp.RootElement.AccessibleName = resources.GetString("rlRangeTemp.RootElement.AccessibleName")
        Me.rlRangeTemp.RootElement.Alignment = CType(resources.GetObject("rlRangeTemp.RootElement.Alignment"), System.Drawing.ContentAlignment)
        Me.rlRangeTemp.RootElement.AngleTransform = CType(resources.GetObject("rlRangeTemp.RootElement.AngleTransform"), Single)
        Me.rlRangeTemp.RootElement.FlipText = CType(resources.GetObject("rlRangeTemp.RootElement.FlipText"), Boolean)
        Me.rlRangeTemp.RootElement.KeyTip = resources.GetString("rlRangeTemp.RootElement.KeyTip")
        Me.rlRangeTemp.RootElement.Margin = CType(resources.GetObject("rlRangeTemp.RootElement.Margin"), System.Windows.Forms.Padding)
        Me.rlRangeTemp.RootElement.Text = resources.GetString("rlRangeTemp.RootElement.Text")
        Me.rlRangeTemp.RootElement.TextOrientation = CType(resources.GetObject("rlRangeTemp.RootElement.TextOrientation"), System.Windows.Forms.Orientation)
        Me.rlRangeTemp.RootElement.ToolTipText = resources.GetString("rlRangeTemp.RootElement.ToolTipText")
        Me.rlRangeTemp.ThemeName = "Office2010Black"
        Me.ttMain.SetToolTip(Me.rlRangeTemp, resources.GetString("rlRangeTemp.ToolTip"))
        '
        'rtbTemp
        '
        resources.ApplyResources(Me.rtbTemp, "rtbTemp")
        Me.rtbTemp.Name = "rtbTemp"
        '
        '
        '
        Me.rtbTemp.RootElement.AccessibleDescription = resources.GetString("rtbTemp.RootElement.AccessibleDescription")
        Me.rtbTemp.RootElement.AccessibleName = resources.GetString("rtbTemp.RootElement.AccessibleName")
        Me.rtbTemp.RootElement.Alignment = CType(resources.GetObject("rtbTemp.RootElement.Alignment"), System.Drawing.ContentAlignment)
        Me.rtbTemp.RootElement.AngleTransform = CType(resources.GetObject("rtbTemp.RootElement.AngleTransform"), Single)
        Me.rtbTemp.RootElement.FlipText = CType(resources.GetObject("rtbTemp.RootElement.FlipText"), Boolean)
        Me.rtbTemp.RootElement.KeyTip = resources.GetString("rtbTemp.RootElement.KeyTip")
        Me.rtbTemp.RootElement.Margin = CType(resources.GetObject("rtbTemp.RootElement.Margin"), System.Windows.Forms.Padding)
        Me.rtbTemp.RootElement.Text = resources.GetString("rtbTemp.RootElement.Text")
        Me.rtbTemp.RootElement.TextOrientation = CType(resources.GetObject("rtbTemp.RootElement.TextOrientation"), System.Windows.Forms.Orientation)
        Me.rtbTemp.RootElement.ToolTipText = resources.GetString("rtbTemp.RootElement.ToolTipText")
        Me.rtbTemp.TabStop = False
        Me.rtbTemp.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.rtbTemp.ThemeName = "Office2010Black"
        Me.ttMain.SetToolTip(Me.rtbTemp, resources.GetString("rtbTemp.ToolTip"))
        '
        'rlTemp
        '
        resources.ApplyResources(Me.rlTemp, "rlTemp")
        Me.rlTemp.BackColor = System.Drawing.Color.White
        Me.rlTemp.ForeColor = System.Drawing.Color.Black
        Me.rlTemp.Name = "rlTemp"
        '
        '
        '
        Me.rlTemp.RootElement.AccessibleDescription = resources.GetString("rlTemp.RootElement.AccessibleDescription")
        Me.rlTemp.RootElement.AccessibleName = resources.GetString("rlTemp.RootElement.AccessibleName")
        Me.rlTemp.RootElement.Alignment = CType(resources.GetObject("rlTemp.RootElement.Alignment"), System.Drawing.ContentAlignment)
        Me.rlTemp.RootElement.AngleTransform = CType(resources.GetObject("rlTemp.RootElement.AngleTransform"), Single)
        Me.rlTemp.RootElement.FlipText = CType(resources.GetObject("rlTemp.RootElement.FlipText"), Boolean)
        Me.rlTemp.RootElement.KeyTip = resources.GetString("rlTemp.RootElement.KeyTip")
        Me.rlTemp.RootElement.Margin = CType(resources.GetObject("rlTemp.RootElement.Margin"), System.Windows.Forms.Padding)
        Me.rlTemp.RootElement.Text = resources.GetString("rlTemp.RootElement.Text")
        Me.rlTemp.RootElement.TextOrientation = CType(resources.GetObject("rlTemp.RootElement.TextOrientation"), System.Windows.Forms.Orientation)
        Me.rlTemp.RootElement.ToolTipText = resources.GetString("rlTemp.RootElement.ToolTipText")
        Me.ttMain.SetToolTip(Me.rlTemp, resources.GetString("rlTemp.ToolTip"))
        '
        'rlAvviso
        '
        resources.ApplyResources(Me.rlAvviso, "rlAvviso")
        Me.rlAvviso.Name = "rlAvviso"
        '
        '
        '
        Me.rlAvviso.RootElement.AccessibleDescription = resources.GetString("rlAvviso.RootElement.AccessibleDescription")
        Me.rlAvviso.RootElement.AccessibleName = resources.GetString("rlAvviso.RootElement.AccessibleName")
        Me.rlAvviso.RootElement.Alignment = CType(resources.GetObject("rlAvviso.RootElement.Alignment"), System.Drawing.ContentAlignment)
        Me.rlAvviso.RootElement.AngleTransform = CType(resources.GetObject("rlAvviso.RootElement.AngleTransform"), Single)
        Me.rlAvviso.RootElement.FlipText = CType(resources.GetObject("rlAvviso.RootElement.FlipText"), Boolean)
        Me.rlAvviso.RootElement.KeyTip = resources.GetString("rlAvviso.RootElement.KeyTip")
        Me.rlAvviso.RootElement.Margin = CType(resources.GetObject("rlAvviso.RootElement.Margin"), System.Windows.Forms.Padding)
        Me.rlAvviso.RootElement.Text = resources.GetString("rlAvviso.RootElement.Text")
        Me.rlAvviso.RootElement.TextOrientation = CType(resources.GetObject("rlAvviso.RootElement.TextOrientation"), System.Windows.Forms.Orientation)
        Me.rlAvviso.RootElement.ToolTipText = resources.GetString("rlAvviso.RootElement.ToolTipText")
        Me.ttMain.SetToolTip(Me.rlAvviso, resources.GetString("rlAvviso.ToolTip"))
        '
        'pbSampleType
        '
        resources.ApplyResources(Me.pbSampleType, "pbSampleType")
        Me.pbSampleType.Name = "pbSampleType"
        Me.pbSampleType.TabStop = False
        Me.ttMain.SetToolTip(Me.pbSampleType, resources.GetString("pbSampleType.ToolTip"))
        '
        'rlRangeMCL
        '
        resources.ApplyResources(Me.rlRangeMCL, "rlRangeMCL")
        Me.rlRangeMCL.BackColor = System.Drawing.Color.White
        Me.rlRangeMCL.ForeColor = System.Drawing.Color.Black
        Me.rlRangeMCL.Name = "rlRangeMCL"
        '
        '
        '
        Me.rlRangeMCL.RootElement.AccessibleDescription = resources.GetString("rlRangeMCL.RootElement.AccessibleDescription")
        Me.rlRangeMCL.RootElement.AccessibleName = resources.GetString("rlRangeMCL.RootElement.AccessibleName")
        Me.rlRangeMCL.RootElement.Alignment = CType(resources.GetObject("rlRangeMCL.RootElement.Alignment"), System.Drawing.ContentAlignment)
        Me.rlRangeMCL.RootElement.AngleTransform = CType(resources.GetObject("rlRangeMCL.RootElement.AngleTransform"), Single)
        Me.rlRangeMCL.RootElement.FlipText = CType(resources.GetObject("rlRangeMCL.RootElement.FlipText"), Boolean)
        Me.rlRangeMCL.RootElement.KeyTip = resources.GetString("rlRangeMCL.RootElement.KeyTip")
        Me.rlRangeMCL.RootElement.Margin = CType(resources.GetObject("rlRangeMCL.RootElement.Margin"), System.Windows.Forms.Padding)
        Me.rlRangeMCL.RootElement.Text = resources.GetString("rlRangeMCL.RootElement.Text")
        Me.rlRangeMCL.RootElement.TextOrientation = CType(resources.GetObject("rlRangeMCL.RootElement.TextOrientation"), System.Windows.Forms.Orientation)
        Me.rlRangeMCL.RootElement.ToolTipText = resources.GetString("rlRangeMCL.RootElement.ToolTipText")
        Me.rlRangeMCL.ThemeName = "Office2010Black"
        Me.ttMain.SetToolTip(Me.rlRangeMCL, resources.GetString("rlRangeMCL.ToolTip"))
        '
        'rtbMCLDuration
        '
        resources.ApplyResources(Me.rtbMCLDuration, "rtbMCLDuration")
        Me.rtbMCLDuration.Name = "rtbMCLDuration"
        '
        '
        '
        Me.rtbMCLDuration.RootElement.AccessibleDescription = resources.GetString("rtbMCLDuration.RootElement.AccessibleDescription")
        Me.rtbMCLDuration.RootElement.AccessibleName = resources.GetString("rtbMCLDuration.RootElement.AccessibleName")
        Me.rtbMCLDuration.RootElement.Alignment = CType(resources.GetObject("rtbMCLDuration.RootElement.Alignment"), System.Drawing.ContentAlignment)
        Me.rtbMCLDuration.RootElement.AngleTransform = CType(resources.GetObject("rtbMCLDuration.RootElement.AngleTransform"), Single)
        Me.rtbMCLDuration.RootElement.FlipText = CType(resources.GetObject("rtbMCLDuration.RootElement.FlipText"), Boolean)
        Me.rtbMCLDuration.RootElement.KeyTip = resources.GetString("rtbMCLDuration.RootElement.KeyTip")
        Me.rtbMCLDuration.RootElement.Margin = CType(resources.GetObject("rtbMCLDuration.RootElement.Margin"), System.Windows.Forms.Padding)
        Me.rtbMCLDuration.RootElement.Text = resources.GetString("rtbMCLDuration.RootElement.Text")
        Me.rtbMCLDuration.RootElement.TextOrientation = CType(resources.GetObject("rtbMCLDuration.RootElement.TextOrientation"), System.Windows.Forms.Orientation)
        Me.rtbMCLDuration.RootElement.ToolTipText = resources.GetString("rtbMCLDuration.RootElement.ToolTipText")
        Me.rtbMCLDuration.TabStop = False
        Me.rtbMCLDuration.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.rtbMCLDuration.ThemeName = "Office2010Black"
        Me.ttMain.SetToolTip(Me.rtbMCLDuration, resources.GetString("rtbMCLDuration.ToolTip"))
        '
        'rlMCLDuration
        '
        resources.ApplyResources(Me.rlMCLDuration, "rlMCLDuration")
        Me.rlMCLDuration.BackColor = System.Drawing.Color.White
        Me.rlMCLDuration.ForeColor = System.Drawing.Color.Black
        Me.rlMCLDuration.Name = "rlMCLDuration"
        '
        '
        '
        Me.rlMCLDuration.RootElement.AccessibleDescription = resources.GetString("rlMCLDuration.RootElement.AccessibleDescription")
        Me.rlMCLDuration.RootElement.AccessibleName = resources.GetString("rlMCLDuration.RootElement.AccessibleName")
        Me.rlMCLDuration.RootElement.Alignment = CType(resources.GetObject("rlMCLDuration.RootElement.Alignment"), System.Drawing.ContentAlignment)
        Me.rlMCLDuration.RootElement.AngleTransform = CType(resources.GetObject("rlMCLDuration.RootElement.AngleTransform"), Single)
        Me.rlMCLDuration.RootElement.FlipText = CType(resources.GetObject("rlMCLDuration.RootElement.FlipText"), Boolean)
        Me.rlMCLDuration.RootElement.KeyTip = resources.GetString("rlMCLDuration.RootElement.KeyTip")
        Me.rlMCLDuration.RootElement.Margin = CType(resources.GetObject("rlMCLDuration.RootElement.Margin"), System.Windows.Forms.Padding)
        Me.rlMCLDuration.RootElement.Text = resources.GetString("rlMCLDuration.RootElement.Text")
        Me.rlMCLDuration.RootElement.TextOrientation = CType(resources.GetObject("rlMCLDuration.RootElement.TextOrientation"), System.Windows.Forms.Orientation)
        Me.rlMCLDuration.RootElement.ToolTipText = resources.GetString("rlMCLDuration.RootElement.ToolTipText")
        Me.ttMain.SetToolTip(Me.rlMCLDuration, resources.GetString("rlMCLDuration.ToolTip"))
        '
        'rbColor1
        '
        resources.ApplyResources(Me.rbColor1, "rbColor1")
        Me.rbColor1.BackColor = System.Drawing.Color.White
        Me.rbColor1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.rbColor1.Name = "rbColor1"
        Me.ttMain.SetToolTip(Me.rbColor1, resources.GetString("rbColor1.ToolTip"))
        '
        'rbColor2
        '
        resources.ApplyResources(Me.rbColor2, "rbColor2")
        Me.rbColor2.BackColor = System.Drawing.Color.White
        Me.rbColor2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.rbColor2.Name = "rbColor2"
        Me.ttMain.SetToolTip(Me.rbColor2, resources.GetString("rbColor2.ToolTip"))
        '
        'rbColor3
        '
        resources.ApplyResources(Me.rbColor3, "rbColor3")
        Me.rbColor3.BackColor = System.Drawing.Color.White
        Me.rbColor3.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.rbColor3.Name = "rbColor3"
        Me.ttMain.SetToolTip(Me.rbColor3, resources.GetString("rbColor3.ToolTip"))
        '
        'rbColor4
        '
        resources.ApplyResources(Me.rbColor4, "rbColor4")
        Me.rbColor4.BackColor = System.Drawing.Color.White
        Me.rbColor4.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.rbColor4.Name = "rbColor4"
        Me.ttMain.SetToolTip(Me.rbColor4, resources.GetString("rbColor4.ToolTip"))
        '
        'rlDuration
        '
        resources.ApplyResources(Me.rlDuration, "rlDuration")
        Me.rlDuration.BackColor = System.Drawing.Color.White
        Me.rlDuration.ForeColor = System.Drawing.Color.Black
        Me.rlDuration.Name = "rlDuration"
        '
        '
        '
        Me.rlDuration.RootElement.AccessibleDescription = resources.GetString("rlDuration.RootElement.AccessibleDescription")
        Me.rlDuration.RootElement.AccessibleName = resources.GetString("rlDuration.RootElement.AccessibleName")
        Me.rlDuration.RootElement.Alignment = CType(resources.GetObject("rlDuration.RootElement.Alignment"), System.Drawing.ContentAlignment)
        Me.rlDuration.RootElement.AngleTransform = CType(resources.GetObject("rlDuration.RootElement.AngleTransform"), Single)
        Me.rlDuration.RootElement.FlipText = CType(resources.GetObject("rlDuration.RootElement.FlipText"), Boolean)
        Me.rlDuration.RootElement.KeyTip = resources.GetString("rlDuration.RootElement.KeyTip")
        Me.rlDuration.RootElement.Margin = CType(resources.GetObject("rlDuration.RootElement.Margin"), System.Windows.Forms.Padding)
        Me.rlDuration.RootElement.Text = resources.GetString("rlDuration.RootElement.Text")
        Me.rlDuration.RootElement.TextOrientation = CType(resources.GetObject("rlDuration.RootElement.TextOrientation"), System.Windows.Forms.Orientation)
        Me.rlDuration.RootElement.ToolTipText = resources.GetString("rlDuration.RootElement.ToolTipText")
        Me.rlDuration.ThemeName = "Office2010Black"
        Me.ttMain.SetToolTip(Me.rlDuration, resources.GetString("rlDuration.ToolTip"))
        '
        'rlMemories
        '
        resources.ApplyResources(Me.rlMemories, "rlMemories")
        Me.rlMemories.BackColor = System.Drawing.Color.White
        Me.rlMemories.ForeColor = System.Drawing.Color.Black
        Me.rlMemories.Name = "rlMemories"
        '
        '
        '
        Me.rlMemories.RootElement.AccessibleDescription = resources.GetString("rlMemories.RootElement.AccessibleDescription")
        Me.rlMemories.RootElement.AccessibleName = resources.GetString("rlMemories.RootElement.AccessibleName")
        Me.rlMemories.RootElement.Alignment = CType(resources.GetObject("rlMemories.RootElement.Alignment"), System.Drawing.ContentAlignment)
        Me.rlMemories.RootElement.AngleTransform = CType(resources.GetObject("rlMemories.RootElement.AngleTransform"), Single)
        Me.rlMemories.RootElement.FlipText = CType(resources.GetObject("rlMemories.RootElement.FlipText"), Boolean)
        Me.rlMemories.RootElement.KeyTip = resources.GetString("rlMemories.RootElement.KeyTip")
        Me.rlMemories.RootElement.Margin = CType(resources.GetObject("rlMemories.RootElement.Margin"), System.Windows.Forms.Padding)
        Me.rlMemories.RootElement.Text = resources.GetString("rlMemories.RootElement.Text")
        Me.rlMemories.RootElement.TextOrientation = CType(resources.GetObject("rlMemories.RootElement.TextOrientation"), System.Windows.Forms.Orientation)
        Me.rlMemories.RootElement.ToolTipText = resources.GetString("rlMemories.RootElement.ToolTipText")
        Me.rlMemories.ThemeName = "Office2010Black"
        Me.ttMain.SetToolTip(Me.rlMemories, resources.GetString("rlMemories.ToolTip"))
        '
        'rlSec
        '
        resources.ApplyResources(Me.rlSec, "rlSec")
        Me.rlSec.BackColor = System.Drawing.Color.White
        Me.rlSec.ForeColor = System.Drawing.Color.Black
        Me.rlSec.Name = "rlSec"
        '
        '
        '
        Me.rlSec.RootElement.AccessibleDescription = resources.GetString("rlSec.RootElement.AccessibleDescription")
        Me.rlSec.RootElement.AccessibleName = resources.GetString("rlSec.RootElement.AccessibleName")
        Me.rlSec.RootElement.Alignment = CType(resources.GetObject("rlSec.RootElement.Alignment"), System.Drawing.ContentAlignment)
        Me.rlSec.RootElement.AngleTransform = CType(resources.GetObject("rlSec.RootElement.AngleTransform"), Single)
        Me.rlSec.RootElement.FlipText = CType(resources.GetObject("rlSec.RootElement.FlipText"), Boolean)
        Me.rlSec.RootElement.KeyTip = resources.GetString("rlSec.RootElement.KeyTip")
        Me.rlSec.RootElement.Margin = CType(resources.GetObject("rlSec.RootElement.Margin"), System.Windows.Forms.Padding)
        Me.rlSec.RootElement.Text = resources.GetString("rlSec.RootElement.Text")
        Me.rlSec.RootElement.TextOrientation = CType(resources.GetObject("rlSec.RootElement.TextOrientation"), System.Windows.Forms.Orientation)
        Me.rlSec.RootElement.ToolTipText = resources.GetString("rlSec.RootElement.ToolTipText")
        Me.rlSec.ThemeName = "Office2010Black"
        Me.ttMain.SetToolTip(Me.rlSec, resources.GetString("rlSec.ToolTip"))
        '
        'rlSampleType
        '
        resources.ApplyResources(Me.rlSampleType, "rlSampleType")
        Me.rlSampleType.BackColor = System.Drawing.Color.White
        Me.rlSampleType.ForeColor = System.Drawing.Color.Black
        Me.rlSampleType.Name = "rlSampleType"
        '
        '
        '
        Me.rlSampleType.RootElement.AccessibleDescription = resources.GetString("rlSampleType.RootElement.AccessibleDescription")
        Me.rlSampleType.RootElement.AccessibleName = resources.GetString("rlSampleType.RootElement.AccessibleName")
        Me.rlSampleType.RootElement.Alignment = CType(resources.GetObject("rlSampleType.RootElement.Alignment"), System.Drawing.ContentAlignment)
        Me.rlSampleType.RootElement.AngleTransform = CType(resources.GetObject("rlSampleType.RootElement.AngleTransform"), Single)
        Me.rlSampleType.RootElement.FlipText = CType(resources.GetObject("rlSampleType.RootElement.FlipText"), Boolean)
        Me.rlSampleType.RootElement.KeyTip = resources.GetString("rlSampleType.RootElement.KeyTip")
        Me.rlSampleType.RootElement.Margin = CType(resources.GetObject("rlSampleType.RootElement.Margin"), System.Windows.Forms.Padding)
        Me.rlSampleType.RootElement.Text = resources.GetString("rlSampleType.RootElement.Text")
        Me.rlSampleType.RootElement.TextOrientation = CType(resources.GetObject("rlSampleType.RootElement.TextOrientation"), System.Windows.Forms.Orientation)
        Me.rlSampleType.RootElement.ToolTipText = resources.GetString("rlSampleType.RootElement.ToolTipText")
        Me.ttMain.SetToolTip(Me.rlSampleType, resources.GetString("rlSampleType.ToolTip"))
        '
        'rtbSampleMemories
        '
        resources.ApplyResources(Me.rtbSampleMemories, "rtbSampleMemories")
        Me.rtbSampleMemories.Name = "rtbSampleMemories"
        '
        '
        '
        Me.rtbSampleMemories.RootElement.AccessibleDescription = resources.GetString("rtbSampleMemories.RootElement.AccessibleDescription")
        Me.rtbSampleMemories.RootElement.AccessibleName = resources.GetString("rtbSampleMemories.RootElement.AccessibleName")
        Me.rtbSampleMemories.RootElement.Alignment = CType(resources.GetObject("rtbSampleMemories.RootElement.Alignment"), System.Drawing.ContentAlignment)
        Me.rtbSampleMemories.RootElement.AngleTransform = CType(resources.GetObject("rtbSampleMemories.RootElement.AngleTransform"), Single)
        Me.rtbSampleMemories.RootElement.FlipText = CType(resources.GetObject("rtbSampleMemories.RootElement.FlipText"), Boolean)
        Me.rtbSampleMemories.RootElement.KeyTip = resources.GetString("rtbSampleMemories.RootElement.KeyTip")
        Me.rtbSampleMemories.RootElement.Margin = CType(resources.GetObject("rtbSampleMemories.RootElement.Margin"), System.Windows.Forms.Padding)
        Me.rtbSampleMemories.RootElement.Text = resources.GetString("rtbSampleMemories.RootElement.Text")
        Me.rtbSampleMemories.RootElement.TextOrientation = CType(resources.GetObject("rtbSampleMemories.RootElement.TextOrientation"), System.Windows.Forms.Orientation)
        Me.rtbSampleMemories.RootElement.ToolTipText = resources.GetString("rtbSampleMemories.RootElement.ToolTipText")
        Me.rtbSampleMemories.TabStop = False
        Me.rtbSampleMemories.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.rtbSampleMemories.ThemeName = "Office2010Black"
        Me.ttMain.SetToolTip(Me.rtbSampleMemories, resources.GetString("rtbSampleMemories.ToolTip"))
        '
        'rlSampleMemories
        '
        resources.ApplyResources(Me.rlSampleMemories, "rlSampleMemories")
        Me.rlSampleMemories.BackColor = System.Drawing.Color.White
        Me.rlSampleMemories.ForeColor = System.Drawing.Color.Black
        Me.rlSampleMemories.Name = "rlSampleMemories"
        '
        '
        '
        Me.rlSampleMemories.RootElement.AccessibleDescription = resources.GetString("rlSampleMemories.RootElement.AccessibleDescription")
        Me.rlSampleMemories.RootElement.AccessibleName = resources.GetString("rlSampleMemories.RootElement.AccessibleName")
        Me.rlSampleMemories.RootElement.Alignment = CType(resources.GetObject("rlSampleMemories.RootElement.Alignment"), System.Drawing.ContentAlignment)
        Me.rlSampleMemories.RootElement.AngleTransform = CType(resources.GetObject("rlSampleMemories.RootElement.AngleTransform"), Single)
        Me.rlSampleMemories.RootElement.FlipText = CType(resources.GetObject("rlSampleMemories.RootElement.FlipText"), Boolean)
        Me.rlSampleMemories.RootElement.KeyTip = resources.GetString("rlSampleMemories.RootElement.KeyTip")
        Me.rlSampleMemories.RootElement.Margin = CType(resources.GetObject("rlSampleMemories.RootElement.Margin"), System.Windows.Forms.Padding)
        Me.rlSampleMemories.RootElement.Text = resources.GetString("rlSampleMemories.RootElement.Text")
        Me.rlSampleMemories.RootElement.TextOrientation = CType(resources.GetObject("rlSampleMemories.RootElement.TextOrientation"), System.Windows.Forms.Orientation)
        Me.rlSampleMemories.RootElement.ToolTipText = resources.GetString("rlSampleMemories.RootElement.ToolTipText")
        Me.ttMain.SetToolTip(Me.rlSampleMemories, resources.GetString("rlSampleMemories.ToolTip"))
        '
        'rtbSampleTime
        '
        resources.ApplyResources(Me.rtbSampleTime, "rtbSampleTime")
        Me.rtbSampleTime.Name = "rtbSampleTime"
        '
        '
        '
        Me.rtbSampleTime.RootElement.AccessibleDescription = resources.GetString("rtbSampleTime.RootElement.AccessibleDescription")
        Me.rtbSampleTime.RootElement.AccessibleName = resources.GetString("rtbSampleTime.RootElement.AccessibleName")
        Me.rtbSampleTime.RootElement.Alignment = CType(resources.GetObject("rtbSampleTime.RootElement.Alignment"), System.Drawing.ContentAlignment)
        Me.rtbSampleTime.RootElement.AngleTransform = CType(resources.GetObject("rtbSampleTime.RootElement.AngleTransform"), Single)
        Me.rtbSampleTime.RootElement.FlipText = CType(resources.GetObject("rtbSampleTime.RootElement.FlipText"), Boolean)
        Me.rtbSampleTime.RootElement.KeyTip = resources.GetString("rtbSampleTime.RootElement.KeyTip")
        Me.rtbSampleTime.RootElement.Margin = CType(resources.GetObject("rtbSampleTime.RootElement.Margin"), System.Windows.Forms.Padding)
        Me.rtbSampleTime.RootElement.Text = resources.GetString("rtbSampleTime.RootElement.Text")
        Me.rtbSampleTime.RootElement.TextOrientation = CType(resources.GetObject("rtbSampleTime.RootElement.TextOrientation"), System.Windows.Forms.Orientation)
        Me.rtbSampleTime.RootElement.ToolTipText = resources.GetString("rtbSampleTime.RootElement.ToolTipText")
        Me.rtbSampleTime.TabStop = False
        Me.rtbSampleTime.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.rtbSampleTime.ThemeName = "Office2010Black"
        Me.ttMain.SetToolTip(Me.rtbSampleTime, resources.GetString("rtbSampleTime.ToolTip"))
        '
        'rlSampleTime
        '
        resources.ApplyResources(Me.rlSampleTime, "rlSampleTime")
        Me.rlSampleTime.BackColor = System.Drawing.Color.White
        Me.rlSampleTime.ForeColor = System.Drawing.Color.Black
        Me.rlSampleTime.Name = "rlSampleTime"
        '
        '
        '
        Me.rlSampleTime.RootElement.AccessibleDescription = resources.GetString("rlSampleTime.RootElement.AccessibleDescription")
        Me.rlSampleTime.RootElement.AccessibleName = resources.GetString("rlSampleTime.RootElement.AccessibleName")
        Me.rlSampleTime.RootElement.Alignment = CType(resources.GetObject("rlSampleTime.RootElement.Alignment"), System.Drawing.ContentAlignment)
        Me.rlSampleTime.RootElement.AngleTransform = CType(resources.GetObject("rlSampleTime.RootElement.AngleTransform"), Single)
        Me.rlSampleTime.RootElement.FlipText = CType(resources.GetObject("rlSampleTime.RootElement.FlipText"), Boolean)
        Me.rlSampleTime.RootElement.KeyTip = resources.GetString("rlSampleTime.RootElement.KeyTip")
        Me.rlSampleTime.RootElement.Margin = CType(resources.GetObject("rlSampleTime.RootElement.Margin"), System.Windows.Forms.Padding)
        Me.rlSampleTime.RootElement.Text = resources.GetString("rlSampleTime.RootElement.Text")
        Me.rlSampleTime.RootElement.TextOrientation = CType(resources.GetObject("rlSampleTime.RootElement.TextOrientation"), System.Windows.Forms.Orientation)
        Me.rlSampleTime.RootElement.ToolTipText = resources.GetString("rlSampleTime.RootElement.ToolTipText")
        Me.ttMain.SetToolTip(Me.rlSampleTime, resources.GetString("rlSampleTime.ToolTip"))
        '
        'rlUdm
        '
        resources.ApplyResources(Me.rlUdm, "rlUdm")
        Me.rlUdm.BackColor = System.Drawing.Color.White
        Me.rlUdm.ForeColor = System.Drawing.Color.Black
        Me.rlUdm.Name = "rlUdm"
        '
        '
        '
        Me.rlUdm.RootElement.AccessibleDescription = resources.GetString("rlUdm.RootElement.AccessibleDescription")
        Me.rlUdm.RootElement.AccessibleName = resources.GetString("rlUdm.RootElement.AccessibleName")
        Me.rlUdm.RootElement.Alignment = CType(resources.GetObject("rlUdm.RootElement.Alignment"), System.Drawing.ContentAlignment)
        Me.rlUdm.RootElement.AngleTransform = CType(resources.GetObject("rlUdm.RootElement.AngleTransform"), Single)
        Me.rlUdm.RootElement.FlipText = CType(resources.GetObject("rlUdm.RootElement.FlipText"), Boolean)
        Me.rlUdm.RootElement.KeyTip = resources.GetString("rlUdm.RootElement.KeyTip")
        Me.rlUdm.RootElement.Margin = CType(resources.GetObject("rlUdm.RootElement.Margin"), System.Windows.Forms.Padding)
        Me.rlUdm.RootElement.Text = resources.GetString("rlUdm.RootElement.Text")
        Me.rlUdm.RootElement.TextOrientation = CType(resources.GetObject("rlUdm.RootElement.TextOrientation"), System.Windows.Forms.Orientation)
        Me.rlUdm.RootElement.ToolTipText = resources.GetString("rlUdm.RootElement.ToolTipText")
        Me.rlUdm.ThemeName = "Office2010Black"
        Me.ttMain.SetToolTip(Me.rlUdm, resources.GetString("rlUdm.ToolTip"))
        '
        'pbCancel
        '
        resources.ApplyResources(Me.pbCancel, "pbCancel")
        Me.pbCancel.BackColor = System.Drawing.Color.WhiteSmoke
        Me.pbCancel.Name = "pbCancel"
        Me.pbCancel.TabStop = False
        Me.ttMain.SetToolTip(Me.pbCancel, resources.GetString("pbCancel.ToolTip"))
        '
        'pbAccept
        '
        resources.ApplyResources(Me.pbAccept, "pbAccept")
        Me.pbAccept.BackColor = System.Drawing.Color.WhiteSmoke
        Me.pbAccept.Name = "pbAccept"
        Me.pbAccept.TabStop = False
        Me.ttMain.SetToolTip(Me.pbAccept, resources.GetString("pbAccept.ToolTip"))
        '
        'rtbP5
        '
        resources.ApplyResources(Me.rtbP5, "rtbP5")
        Me.rtbP5.Name = "rtbP5"
        '
        '
        '
        Me.rtbP5.RootElement.AccessibleDescription = resources.GetString("rtbP5.RootElement.AccessibleDescription")
        Me.rtbP5.RootElement.AccessibleName = resources.GetString("rtbP5.RootElement.AccessibleName")
        Me.rtbP5.RootElement.Alignment = CType(resources.GetObject("rtbP5.RootElement.Alignment"), System.Drawing.ContentAlignment)
        Me.rtbP5.RootElement.AngleTransform = CType(resources.GetObject("rtbP5.RootElement.AngleTransform"), Single)
        Me.rtbP5.RootElement.FlipText = CType(resources.GetObject("rtbP5.RootElement.FlipText"), Boolean)
        Me.rtbP5.RootElement.KeyTip = resources.GetString("rtbP5.RootElement.KeyTip")
        Me.rtbP5.RootElement.Margin = CType(resources.GetObject("rtbP5.RootElement.Margin"), System.Windows.Forms.Padding)
        Me.rtbP5.RootElement.Text = resources.GetString("rtbP5.RootElement.Text")
        Me.rtbP5.RootElement.TextOrientation = CType(resources.GetObject("rtbP5.RootElement.TextOrientation"), System.Windows.Forms.Orientation)
        Me.rtbP5.RootElement.ToolTipText = resources.GetString("rtbP5.RootElement.ToolTipText")
        Me.rtbP5.TabStop = False
        Me.rtbP5.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.rtbP5.ThemeName = "Office2010Black"
        Me.ttMain.SetToolTip(Me.rtbP5, resources.GetString("rtbP5.ToolTip"))
        '
        'rtbP4
        '
        resources.ApplyResources(Me.rtbP4, "rtbP4")
        Me.rtbP4.Name = "rtbP4"
        '
        '
        '
        Me.rtbP4.RootElement.AccessibleDescription = resources.GetString("rtbP4.RootElement.AccessibleDescription")
        Me.rtbP4.RootElement.AccessibleName = resources.GetString("rtbP4.RootElement.AccessibleName")
        Me.rtbP4.RootElement.Alignment = CType(resources.GetObject("rtbP4.RootElement.Alignment"), System.Drawing.ContentAlignment)
        Me.rtbP4.RootElement.AngleTransform = CType(resources.GetObject("rtbP4.RootElement.AngleTransform"), Single)
        Me.rtbP4.RootElement.FlipText = CType(resources.GetObject("rtbP4.RootElement.FlipText"), Boolean)
        Me.rtbP4.RootElement.KeyTip = resources.GetString("rtbP4.RootElement.KeyTip")
        Me.rtbP4.RootElement.Margin = CType(resources.GetObject("rtbP4.RootElement.Margin"), System.Windows.Forms.Padding)
        Me.rtbP4.RootElement.Text = resources.GetString("rtbP4.RootElement.Text")
        Me.rtbP4.RootElement.TextOrientation = CType(resources.GetObject("rtbP4.RootElement.TextOrientation"), System.Windows.Forms.Orientation)
        Me.rtbP4.RootElement.ToolTipText = resources.GetString("rtbP4.RootElement.ToolTipText")
        Me.rtbP4.TabStop = False
        Me.rtbP4.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.rtbP4.ThemeName = "Office2010Black"
        Me.ttMain.SetToolTip(Me.rtbP4, resources.GetString("rtbP4.ToolTip"))
        '
        'rtbP3
        '
        resources.ApplyResources(Me.rtbP3, "rtbP3")
        Me.rtbP3.Name = "rtbP3"
        '
        '
        '
        Me.rtbP3.RootElement.AccessibleDescription = resources.GetString("rtbP3.RootElement.AccessibleDescription")
        Me.rtbP3.RootElement.AccessibleName = resources.GetString("rtbP3.RootElement.AccessibleName")
        Me.rtbP3.RootElement.Alignment = CType(resources.GetObject("rtbP3.RootElement.Alignment"), System.Drawing.ContentAlignment)
        Me.rtbP3.RootElement.AngleTransform = CType(resources.GetObject("rtbP3.RootElement.AngleTransform"), Single)
        Me.rtbP3.RootElement.FlipText = CType(resources.GetObject("rtbP3.RootElement.FlipText"), Boolean)
        Me.rtbP3.RootElement.KeyTip = resources.GetString("rtbP3.RootElement.KeyTip")
        Me.rtbP3.RootElement.Margin = CType(resources.GetObject("rtbP3.RootElement.Margin"), System.Windows.Forms.Padding)
        Me.rtbP3.RootElement.Text = resources.GetString("rtbP3.RootElement.Text")
        Me.rtbP3.RootElement.TextOrientation = CType(resources.GetObject("rtbP3.RootElement.TextOrientation"), System.Windows.Forms.Orientation)
        Me.rtbP3.RootElement.ToolTipText = resources.GetString("rtbP3.RootElement.ToolTipText")
        Me.rtbP3.TabStop = False
        Me.rtbP3.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.rtbP3.ThemeName = "Office2010Black"
        Me.ttMain.SetToolTip(Me.rtbP3, resources.GetString("rtbP3.ToolTip"))
        '
        'rtbP2
        '
        resources.ApplyResources(Me.rtbP2, "rtbP2")
        Me.rtbP2.Name = "rtbP2"
        '
        '
        '
        Me.rtbP2.RootElement.AccessibleDescription = resources.GetString("rtbP2.RootElement.AccessibleDescription")
        Me.rtbP2.RootElement.AccessibleName = resources.GetString("rtbP2.RootElement.AccessibleName")
        Me.rtbP2.RootElement.Alignment = CType(resources.GetObject("rtbP2.RootElement.Alignment"), System.Drawing.ContentAlignment)
        Me.rtbP2.RootElement.AngleTransform = CType(resources.GetObject("rtbP2.RootElement.AngleTransform"), Single)
        Me.rtbP2.RootElement.FlipText = CType(resources.GetObject("rtbP2.RootElement.FlipText"), Boolean)
        Me.rtbP2.RootElement.KeyTip = resources.GetString("rtbP2.RootElement.KeyTip")
        Me.rtbP2.RootElement.Margin = CType(resources.GetObject("rtbP2.RootElement.Margin"), System.Windows.Forms.Padding)
        Me.rtbP2.RootElement.Text = resources.GetString("rtbP2.RootElement.Text")
        Me.rtbP2.RootElement.TextOrientation = CType(resources.GetObject("rtbP2.RootElement.TextOrientation"), System.Windows.Forms.Orientation)
        Me.rtbP2.RootElement.ToolTipText = resources.GetString("rtbP2.RootElement.ToolTipText")
        Me.rtbP2.TabStop = False
        Me.rtbP2.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.rtbP2.ThemeName = "Office2010Black"
        Me.ttMain.SetToolTip(Me.rtbP2, resources.GetString("rtbP2.ToolTip"))
        '
        'rtbP1
        '
        resources.ApplyResources(Me.rtbP1, "rtbP1")
        Me.rtbP1.Name = "rtbP1"
        '
        '
        '
        Me.rtbP1.RootElement.AccessibleDescription = resources.GetString("rtbP1.RootElement.AccessibleDescription")
        Me.rtbP1.RootElement.AccessibleName = resources.GetString("rtbP1.RootElement.AccessibleName")
        Me.rtbP1.RootElement.Alignment = CType(resources.GetObject("rtbP1.RootElement.Alignment"), System.Drawing.ContentAlignment)
        Me.rtbP1.RootElement.AngleTransform = CType(resources.GetObject("rtbP1.RootElement.AngleTransform"), Single)
        Me.rtbP1.RootElement.FlipText = CType(resources.GetObject("rtbP1.RootElement.FlipText"), Boolean)
        Me.rtbP1.RootElement.KeyTip = resources.GetString("rtbP1.RootElement.KeyTip")
        Me.rtbP1.RootElement.Margin = CType(resources.GetObject("rtbP1.RootElement.Margin"), System.Windows.Forms.Padding)
        Me.rtbP1.RootElement.Text = resources.GetString("rtbP1.RootElement.Text")
        Me.rtbP1.RootElement.TextOrientation = CType(resources.GetObject("rtbP1.RootElement.TextOrientation"), System.Windows.Forms.Orientation)
        Me.rtbP1.RootElement.ToolTipText = resources.GetString("rtbP1.RootElement.ToolTipText")
        Me.rtbP1.TabStop = False
        Me.rtbP1.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.rtbP1.ThemeName = "Office2010Black"
        Me.ttMain.SetToolTip(Me.rtbP1, resources.GetString("rtbP1.ToolTip"))
        '
        'rlP5
        '
        resources.ApplyResources(Me.rlP5, "rlP5")
        Me.rlP5.BackColor = System.Drawing.Color.White
        Me.rlP5.ForeColor = System.Drawing.Color.Black
        Me.rlP5.Name = "rlP5"
        '
        '
        '
        Me.rlP5.RootElement.AccessibleDescription = resources.GetString("rlP5.RootElement.AccessibleDescription")
        Me.rlP5.RootElement.AccessibleName = resources.GetString("rlP5.RootElement.AccessibleName")
        Me.rlP5.RootElement.Alignment = CType(resources.GetObject("rlP5.RootElement.Alignment"), System.Drawing.ContentAlignment)
        Me.rlP5.RootElement.AngleTransform = CType(resources.GetObject("rlP5.RootElement.AngleTransform"), Single)
        Me.rlP5.RootElement.FlipText = CType(resources.GetObject("rlP5.RootElement.FlipText"), Boolean)
        Me.rlP5.RootElement.KeyTip = resources.GetString("rlP5.RootElement.KeyTip")
        Me.rlP5.RootElement.Margin = CType(resources.GetObject("rlP5.RootElement.Margin"), System.Windows.Forms.Padding)
        Me.rlP5.RootElement.Text = resources.GetString("rlP5.RootElement.Text")
        Me.rlP5.RootElement.TextOrientation = CType(resources.GetObject("rlP5.RootElement.TextOrientation"), System.Windows.Forms.Orientation)
        Me.rlP5.RootElement.ToolTipText = resources.GetString("rlP5.RootElement.ToolTipText")
        Me.rlP5.ThemeName = "Office2010Black"
        Me.ttMain.SetToolTip(Me.rlP5, resources.GetString("rlP5.ToolTip"))
        '
        'ucDAQSetGraphic
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.Transparent
        Me.Controls.Add(Me.RadGroupBox1)
        Me.DoubleBuffered = True
        Me.Name = "ucDAQSetGraphic"
        Me.ttMain.SetToolTip(Me, resources.GetString("$this.ToolTip"))
        CType(Me.rtbXMin, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.rlXMin, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.rlMessage, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.rtbYRef1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.rtbXMax, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.rlXMax, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.rtbYRef2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.rtbTesto1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.rtbTesto2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.rtbYRef3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.rtbTesto3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.rtbYRef4, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.rtbTesto4, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.rtbYRef5, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RadGroupBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.RadGroupBox1.ResumeLayout(False)
        Me.RadGroupBox1.PerformLayout()
        CType(Me.rlRangeTemp, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.rtbTemp, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.rlTemp, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.rlAvviso, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pbSampleType, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.rlRangeMCL, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.rtbMCLDuration, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.rlMCLDuration, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.rlDuration, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.rlMemories, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.rlSec, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.rlSampleType, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.rtbSampleMemories, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.rlSampleMemories, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.rtbSampleTime, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.rlSampleTime, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.rlUdm, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pbCancel, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pbAccept, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.rtbP5, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.rtbP4, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.rtbP3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.rtbP2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.rtbP1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.rlP5, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

End Class
End Namespace
