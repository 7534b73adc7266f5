Imports Telerik.WinControls
Imports Telerik.WinControls.UI
Namespace DA.Devices.Controls
Partial Class ucDAQSetGraphic2
    Inherits System.Windows.Forms.UserControl

    'NOTA: la procedura che segue è richiesta da Progettazione Windows Form
    'Può essere modificata in Progettazione Windows Form.  
    'Non modificarla mediante l'editor del codice.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ucDAQSetGraphic2))
        Me.rlMessage = New Telerik.WinControls.UI.RadLabel()
        Me.rtbYRef2 = New Telerik.WinControls.UI.RadTextBox()
        Me.rtbTesto1 = New Telerik.WinControls.UI.RadTextBox()
        Me.cdSet = New System.Windows.Forms.ColorDialog()
        Me.rtbTesto2 = New Telerik.WinControls.UI.RadTextBox()
        Me.rtbYRef3 = New Telerik.WinControls.UI.RadTextBox()
        Me.rtbTesto3 = New Telerik.WinControls.UI.RadTextBox()
        Me.rtbYRef4 = New Telerik.WinControls.UI.RadTextBox()
        Me.rtbTesto4 = New Telerik.WinControls.UI.RadTextBox()
        Me.ttMain = New System.Windows.Forms.ToolTip(Me.components)
        Me.RadGroupBox1 = New Telerik.WinControls.UI.RadGroupBox()
        Me.rlRangeTemp = New Telerik.WinControls.UI.RadLabel()
        Me.rtbTemp = New Telerik.WinControls.UI.RadTextBox()
        Me.rlTemp = New Telerik.WinControls.UI.RadLabel()
        Me.rlAvviso = New Telerik.WinControls.UI.RadLabel()
        Me.pbSampleType = New System.Windows.Forms.PictureBox()
        Me.rlRangeMCL = New Telerik.WinControls.UI.RadLabel()
        Me.rtbMCLDuration = New Telerik.WinControls.UI.RadTextBox()
        Me.rlMCLDuration = New Telerik.WinControls.UI.RadLabel()
        Me.rbColor1 = New System.Windows.Forms.Label()
        Me.rbColor2 = New System.Windows.Forms.Label()
        Me.rbColor3 = New System.Windows.Forms.Label()
        Me.rbColor4 = New System.Windows.Forms.Label()
        Me.rlDuration = New Telerik.WinControls.UI.RadLabel()
        Me.rlMemories = New Telerik.WinControls.UI.RadLabel()
        Me.rlSec = New Telerik.WinControls.UI.RadLabel()
        Me.rlSampleType = New Telerik.WinControls.UI.RadLabel()
        Me.rtbSampleMemories = New Telerik.WinControls.UI.RadTextBox()
        Me.rlSampleMemories = New Telerik.WinControls.UI.RadLabel()
        Me.rtbSampleTime = New Telerik.WinControls.UI.RadTextBox()
        Me.rlSampleTime = New Telerik.WinControls.UI.RadLabel()
        Me.rlUdm = New Telerik.WinControls.UI.RadLabel()
        Me.pbCancel = New System.Windows.Forms.PictureBox()
        Me.pbAccept = New System.Windows.Forms.PictureBox()
        Me.rtbP4 = New Telerik.WinControls.UI.RadTextBox()
        Me.rtbP3 = New Telerik.WinControls.UI.RadTextBox()
        Me.rtbP2 = New Telerik.WinControls.UI.RadTextBox()
        Me.rlP5 = New Telerik.WinControls.UI.RadLabel()
        Me.Office2010BlackTheme1 = New Telerik.WinControls.Themes.Office2010BlackTheme()
        CType(Me.rlMessage, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.rtbYRef2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.rtbTesto1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.rtbTesto2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.rtbYRef3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.rtbTesto3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.rtbYRef4, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.rtbTesto4, System.ComponentModel.ISupportInitialize).BeginInit()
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
        CType(Me.rtbP4, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.rtbP3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.rtbP2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.rlP5, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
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
        Me.rlMessage.RootElement.Margin = CType(resources.GetObject("rlMessage.RootElement.Margin"), System.Windows.Forms.Padding)
        Me.rlMessage.RootElement.Text = resources.GetString("rlMessage.RootElement.Text")
        Me.rlMessage.RootElement.TextOrientation = CType(resources.GetObject("rlMessage.RootElement.TextOrientation"), System.Windows.Forms.Orientation)
        Me.rlMessage.ThemeName = "Office2010Black"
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
        Me.rtbYRef2.RootElement.Margin = CType(resources.GetObject("rtbYRef2.RootElement.Margin"), System.Windows.Forms.Padding)
        Me.rtbYRef2.RootElement.Text = resources.GetString("rtbYRef2.RootElement.Text")
        Me.rtbYRef2.RootElement.TextOrientation = CType(resources.GetObject("rtbYRef2.RootElement.TextOrientation"), System.Windows.Forms.Orientation)
        Me.rtbYRef2.TabStop = False
        Me.rtbYRef2.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.rtbYRef2.ThemeName = "Office2010Black"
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
        Me.rtbTesto1.RootElement.Margin = CType(resources.GetObject("rtbTesto1.RootElement.Margin"), System.Windows.Forms.Padding)
        Me.rtbTesto1.RootElement.Text = resources.GetString("rtbTesto1.RootElement.Text")
        Me.rtbTesto1.RootElement.TextOrientation = CType(resources.GetObject("rtbTesto1.RootElement.TextOrientation"), System.Windows.Forms.Orientation)
        Me.rtbTesto1.TabStop = False
        Me.rtbTesto1.ThemeName = "Office2010Black"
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
        Me.rtbTesto2.RootElement.Margin = CType(resources.GetObject("rtbTesto2.RootElement.Margin"), System.Windows.Forms.Padding)
        Me.rtbTesto2.RootElement.Text = resources.GetString("rtbTesto2.RootElement.Text")
        Me.rtbTesto2.RootElement.TextOrientation = CType(resources.GetObject("rtbTesto2.RootElement.TextOrientation"), System.Windows.Forms.Orientation)
        Me.rtbTesto2.TabStop = False
        Me.rtbTesto2.ThemeName = "Office2010Black"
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
        Me.rtbYRef3.RootElement.Margin = CType(resources.GetObject("rtbYRef3.RootElement.Margin"), System.Windows.Forms.Padding)
        Me.rtbYRef3.RootElement.Text = resources.GetString("rtbYRef3.RootElement.Text")
        Me.rtbYRef3.RootElement.TextOrientation = CType(resources.GetObject("rtbYRef3.RootElement.TextOrientation"), System.Windows.Forms.Orientation)
        Me.rtbYRef3.TabStop = False
        Me.rtbYRef3.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.rtbYRef3.ThemeName = "Office2010Black"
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
        Me.rtbTesto3.RootElement.Margin = CType(resources.GetObject("rtbTesto3.RootElement.Margin"), System.Windows.Forms.Padding)
        Me.rtbTesto3.RootElement.Text = resources.GetString("rtbTesto3.RootElement.Text")
        Me.rtbTesto3.RootElement.TextOrientation = CType(resources.GetObject("rtbTesto3.RootElement.TextOrientation"), System.Windows.Forms.Orientation)
        Me.rtbTesto3.TabStop = False
        Me.rtbTesto3.ThemeName = "Office2010Black"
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
        Me.rtbYRef4.RootElement.Margin = CType(resources.GetObject("rtbYRef4.RootElement.Margin"), System.Windows.Forms.Padding)
        Me.rtbYRef4.RootElement.Text = resources.GetString("rtbYRef4.RootElement.Text")
        Me.rtbYRef4.RootElement.TextOrientation = CType(resources.GetObject("rtbYRef4.RootElement.TextOrientation"), System.Windows.Forms.Orientation)
        Me.rtbYRef4.TabStop = False
        Me.rtbYRef4.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.rtbYRef4.ThemeName = "Office2010Black"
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
        Me.rtbTesto4.RootElement.Margin = CType(resources.GetObject("rtbTesto4.RootElement.Margin"), System.Windows.Forms.Padding)
        Me.rtbTesto4.RootElement.Text = resources.GetString("rtbTesto4.RootElement.Text")
        Me.rtbTesto4.RootElement.TextOrientation = CType(resources.GetObject("rtbTesto4.RootElement.TextOrientation"), System.Windows.Forms.Orientation)
        Me.rtbTesto4.TabStop = False
        Me.rtbTesto4.ThemeName = "Office2010Black"
        '
        'ttMain
        '
        Me.ttMain.ShowAlways = True
        '
        'RadGroupBox1
        '
        Me.RadGroupBox1.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me.RadGroupBox1.BackColor = System.Drawing.Color.White
        Me.RadGroupBox1.Controls.Add(Me.rlRangeTemp)
        Me.RadGroupBox1.Controls.Add(Me.rtbTemp)
        Me.RadGroupBox1.Controls.Add(Me.rlTemp)
        Me.RadGroupBox1.Controls.Add(Me.rlAvviso)
        Me.RadGroupBox1.Controls.Add(Me.rtbYRef4)
        Me.RadGroupBox1.Controls.Add(Me.pbSampleType)
        Me.RadGroupBox1.Controls.Add(Me.rtbYRef3)
        Me.RadGroupBox1.Controls.Add(Me.rlRangeMCL)
        Me.RadGroupBox1.Controls.Add(Me.rtbYRef2)
        Me.RadGroupBox1.Controls.Add(Me.rtbMCLDuration)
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
        Me.RadGroupBox1.Controls.Add(Me.rtbTesto2)
        Me.RadGroupBox1.Controls.Add(Me.rtbP4)
        Me.RadGroupBox1.Controls.Add(Me.rtbP3)
        Me.RadGroupBox1.Controls.Add(Me.rtbP2)
        Me.RadGroupBox1.Controls.Add(Me.rtbTesto1)
        Me.RadGroupBox1.Controls.Add(Me.rlMessage)
        Me.RadGroupBox1.Controls.Add(Me.rlP5)
        resources.ApplyResources(Me.RadGroupBox1, "RadGroupBox1")
        Me.RadGroupBox1.Name = "RadGroupBox1"
        '
        '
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
        'rlRangeTemp
        '
        Me.rlRangeTemp.BackColor = System.Drawing.Color.White
        resources.ApplyResources(Me.rlRangeTemp, "rlRangeTemp")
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
        Me.rlRangeTemp.RootElement.Margin = CType(resources.GetObject("rlRangeTemp.RootElement.Margin"), System.Windows.Forms.Padding)
        Me.rlRangeTemp.RootElement.Text = resources.GetString("rlRangeTemp.RootElement.Text")
        Me.rlRangeTemp.RootElement.TextOrientation = CType(resources.GetObject("rlRangeTemp.RootElement.TextOrientation"), System.Windows.Forms.Orientation)
        Me.rlRangeTemp.ThemeName = "Office2010Black"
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
        Me.rtbTemp.RootElement.Margin = CType(resources.GetObject("rtbTemp.RootElement.Margin"), System.Windows.Forms.Padding)
        Me.rtbTemp.RootElement.Text = resources.GetString("rtbTemp.RootElement.Text")
        Me.rtbTemp.RootElement.TextOrientation = CType(resources.GetObject("rtbTemp.RootElement.TextOrientation"), System.Windows.Forms.Orientation)
        Me.rtbTemp.TabStop = False
        Me.rtbTemp.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.rtbTemp.ThemeName = "Office2010Black"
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
        Me.rlTemp.RootElement.Margin = CType(resources.GetObject("rlTemp.RootElement.Margin"), System.Windows.Forms.Padding)
        Me.rlTemp.RootElement.Text = resources.GetString("rlTemp.RootElement.Text")
        Me.rlTemp.RootElement.TextOrientation = CType(resources.GetObject("rlTemp.RootElement.TextOrientation"), System.Windows.Forms.Orientation)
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
        Me.rlAvviso.RootElement.Margin = CType(resources.GetObject("rlAvviso.RootElement.Margin"), System.Windows.Forms.Padding)
        Me.rlAvviso.RootElement.Text = resources.GetString("rlAvviso.RootElement.Text")
        Me.rlAvviso.RootElement.TextOrientation = CType(resources.GetObject("rlAvviso.RootElement.TextOrientation"), System.Windows.Forms.Orientation)
        '
        'pbSampleType
        '
        resources.ApplyResources(Me.pbSampleType, "pbSampleType")
        Me.pbSampleType.Name = "pbSampleType"
        Me.pbSampleType.TabStop = False
        '
        'rlRangeMCL
        '
        Me.rlRangeMCL.BackColor = System.Drawing.Color.White
        resources.ApplyResources(Me.rlRangeMCL, "rlRangeMCL")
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
        Me.rlRangeMCL.RootElement.Margin = CType(resources.GetObject("rlRangeMCL.RootElement.Margin"), System.Windows.Forms.Padding)
        Me.rlRangeMCL.RootElement.Text = resources.GetString("rlRangeMCL.RootElement.Text")
        Me.rlRangeMCL.RootElement.TextOrientation = CType(resources.GetObject("rlRangeMCL.RootElement.TextOrientation"), System.Windows.Forms.Orientation)
        Me.rlRangeMCL.ThemeName = "Office2010Black"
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
        Me.rtbMCLDuration.RootElement.Margin = CType(resources.GetObject("rtbMCLDuration.RootElement.Margin"), System.Windows.Forms.Padding)
        Me.rtbMCLDuration.RootElement.Text = resources.GetString("rtbMCLDuration.RootElement.Text")
        Me.rtbMCLDuration.RootElement.TextOrientation = CType(resources.GetObject("rtbMCLDuration.RootElement.TextOrientation"), System.Windows.Forms.Orientation)
        Me.rtbMCLDuration.TabStop = False
        Me.rtbMCLDuration.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.rtbMCLDuration.ThemeName = "Office2010Black"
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
        Me.rlMCLDuration.RootElement.Margin = CType(resources.GetObject("rlMCLDuration.RootElement.Margin"), System.Windows.Forms.Padding)
        Me.rlMCLDuration.RootElement.Text = resources.GetString("rlMCLDuration.RootElement.Text")
        Me.rlMCLDuration.RootElement.TextOrientation = CType(resources.GetObject("rlMCLDuration.RootElement.TextOrientation"), System.Windows.Forms.Orientation)
        '
        'rbColor1
        '
        Me.rbColor1.BackColor = System.Drawing.Color.White
        Me.rbColor1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        resources.ApplyResources(Me.rbColor1, "rbColor1")
        Me.rbColor1.Name = "rbColor1"
        '
        'rbColor2
        '
        Me.rbColor2.BackColor = System.Drawing.Color.White
        Me.rbColor2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        resources.ApplyResources(Me.rbColor2, "rbColor2")
        Me.rbColor2.Name = "rbColor2"
        '
        'rbColor3
        '
        Me.rbColor3.BackColor = System.Drawing.Color.White
        Me.rbColor3.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        resources.ApplyResources(Me.rbColor3, "rbColor3")
        Me.rbColor3.Name = "rbColor3"
        '
        'rbColor4
        '
        Me.rbColor4.BackColor = System.Drawing.Color.White
        Me.rbColor4.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        resources.ApplyResources(Me.rbColor4, "rbColor4")
        Me.rbColor4.Name = "rbColor4"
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
        Me.rlDuration.RootElement.Margin = CType(resources.GetObject("rlDuration.RootElement.Margin"), System.Windows.Forms.Padding)
        Me.rlDuration.RootElement.Text = resources.GetString("rlDuration.RootElement.Text")
        Me.rlDuration.RootElement.TextOrientation = CType(resources.GetObject("rlDuration.RootElement.TextOrientation"), System.Windows.Forms.Orientation)
        Me.rlDuration.ThemeName = "Office2010Black"
        '
        'rlMemories
        '
        Me.rlMemories.BackColor = System.Drawing.Color.White
        resources.ApplyResources(Me.rlMemories, "rlMemories")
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
        Me.rlMemories.RootElement.Margin = CType(resources.GetObject("rlMemories.RootElement.Margin"), System.Windows.Forms.Padding)
        Me.rlMemories.RootElement.Text = resources.GetString("rlMemories.RootElement.Text")
        Me.rlMemories.RootElement.TextOrientation = CType(resources.GetObject("rlMemories.RootElement.TextOrientation"), System.Windows.Forms.Orientation)
        Me.rlMemories.ThemeName = "Office2010Black"
        '
        'rlSec
        '
        Me.rlSec.BackColor = System.Drawing.Color.White
        resources.ApplyResources(Me.rlSec, "rlSec")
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
        Me.rlSec.RootElement.Margin = CType(resources.GetObject("rlSec.RootElement.Margin"), System.Windows.Forms.Padding)
        Me.rlSec.RootElement.Text = resources.GetString("rlSec.RootElement.Text")
        Me.rlSec.RootElement.TextOrientation = CType(resources.GetObject("rlSec.RootElement.TextOrientation"), System.Windows.Forms.Orientation)
        Me.rlSec.ThemeName = "Office2010Black"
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
        Me.rlSampleType.RootElement.Margin = CType(resources.GetObject("rlSampleType.RootElement.Margin"), System.Windows.Forms.Padding)
        Me.rlSampleType.RootElement.Text = resources.GetString("rlSampleType.RootElement.Text")
        Me.rlSampleType.RootElement.TextOrientation = CType(resources.GetObject("rlSampleType.RootElement.TextOrientation"), System.Windows.Forms.Orientation)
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
        Me.rtbSampleMemories.RootElement.Margin = CType(resources.GetObject("rtbSampleMemories.RootElement.Margin"), System.Windows.Forms.Padding)
        Me.rtbSampleMemories.RootElement.Text = resources.GetString("rtbSampleMemories.RootElement.Text")
        Me.rtbSampleMemories.RootElement.TextOrientation = CType(resources.GetObject("rtbSampleMemories.RootElement.TextOrientation"), System.Windows.Forms.Orientation)
        Me.rtbSampleMemories.TabStop = False
        Me.rtbSampleMemories.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.rtbSampleMemories.ThemeName = "Office2010Black"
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
        Me.rlSampleMemories.RootElement.Margin = CType(resources.GetObject("rlSampleMemories.RootElement.Margin"), System.Windows.Forms.Padding)
        Me.rlSampleMemories.RootElement.Text = resources.GetString("rlSampleMemories.RootElement.Text")
        Me.rlSampleMemories.RootElement.TextOrientation = CType(resources.GetObject("rlSampleMemories.RootElement.TextOrientation"), System.Windows.Forms.Orientation)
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
        Me.rtbSampleTime.RootElement.Margin = CType(resources.GetObject("rtbSampleTime.RootElement.Margin"), System.Windows.Forms.Padding)
        Me.rtbSampleTime.RootElement.Text = resources.GetString("rtbSampleTime.RootElement.Text")
        Me.rtbSampleTime.RootElement.TextOrientation = CType(resources.GetObject("rtbSampleTime.RootElement.TextOrientation"), System.Windows.Forms.Orientation)
        Me.rtbSampleTime.TabStop = False
        Me.rtbSampleTime.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.rtbSampleTime.ThemeName = "Office2010Black"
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
        Me.rlSampleTime.RootElement.Margin = CType(resources.GetObject("rlSampleTime.RootElement.Margin"), System.Windows.Forms.Padding)
        Me.rlSampleTime.RootElement.Text = resources.GetString("rlSampleTime.RootElement.Text")
        Me.rlSampleTime.RootElement.TextOrientation = CType(resources.GetObject("rlSampleTime.RootElement.TextOrientation"), System.Windows.Forms.Orientation)
        '
        'rlUdm
        '
        Me.rlUdm.BackColor = System.Drawing.Color.White
        resources.ApplyResources(Me.rlUdm, "rlUdm")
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
        Me.rlUdm.RootElement.Margin = CType(resources.GetObject("rlUdm.RootElement.Margin"), System.Windows.Forms.Padding)
        Me.rlUdm.RootElement.Text = resources.GetString("rlUdm.RootElement.Text")
        Me.rlUdm.RootElement.TextOrientation = CType(resources.GetObject("rlUdm.RootElement.TextOrientation"), System.Windows.Forms.Orientation)
        Me.rlUdm.ThemeName = "Office2010Black"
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
        Me.rtbP4.RootElement.Margin = CType(resources.GetObject("rtbP4.RootElement.Margin"), System.Windows.Forms.Padding)
        Me.rtbP4.RootElement.Text = resources.GetString("rtbP4.RootElement.Text")
        Me.rtbP4.RootElement.TextOrientation = CType(resources.GetObject("rtbP4.RootElement.TextOrientation"), System.Windows.Forms.Orientation)
        Me.rtbP4.TabStop = False
        Me.rtbP4.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.rtbP4.ThemeName = "Office2010Black"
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
        Me.rtbP3.RootElement.Margin = CType(resources.GetObject("rtbP3.RootElement.Margin"), System.Windows.Forms.Padding)
        Me.rtbP3.RootElement.Text = resources.GetString("rtbP3.RootElement.Text")
        Me.rtbP3.RootElement.TextOrientation = CType(resources.GetObject("rtbP3.RootElement.TextOrientation"), System.Windows.Forms.Orientation)
        Me.rtbP3.TabStop = False
        Me.rtbP3.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.rtbP3.ThemeName = "Office2010Black"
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
        Me.rtbP2.RootElement.Margin = CType(resources.GetObject("rtbP2.RootElement.Margin"), System.Windows.Forms.Padding)
        Me.rtbP2.RootElement.Text = resources.GetString("rtbP2.RootElement.Text")
        Me.rtbP2.RootElement.TextOrientation = CType(resources.GetObject("rtbP2.RootElement.TextOrientation"), System.Windows.Forms.Orientation)
        Me.rtbP2.TabStop = False
        Me.rtbP2.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.rtbP2.ThemeName = "Office2010Black"
        '
        'rlP5
        '
        Me.rlP5.BackColor = System.Drawing.Color.White
        resources.ApplyResources(Me.rlP5, "rlP5")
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
        Me.rlP5.RootElement.Margin = CType(resources.GetObject("rlP5.RootElement.Margin"), System.Windows.Forms.Padding)
        Me.rlP5.RootElement.Text = resources.GetString("rlP5.RootElement.Text")
        Me.rlP5.RootElement.TextOrientation = CType(resources.GetObject("rlP5.RootElement.TextOrientation"), System.Windows.Forms.Orientation)
        Me.rlP5.ThemeName = "Office2010Black"
        '
        'ucDAQSetGraphic2
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.Transparent
        Me.Controls.Add(Me.RadGroupBox1)
        Me.DoubleBuffered = True
        Me.Name = "ucDAQSetGraphic2"
        CType(Me.rlMessage, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.rtbYRef2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.rtbTesto1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.rtbTesto2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.rtbYRef3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.rtbTesto3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.rtbYRef4, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.rtbTesto4, System.ComponentModel.ISupportInitialize).EndInit()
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
        CType(Me.rtbP4, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.rtbP3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.rtbP2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.rlP5, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

End Class
End Namespace
