<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class rfAnalysisConfig
    Inherits Telerik.WinControls.UI.RadForm

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(rfAnalysisConfig))
        Me.Office2010BlackTheme1 = New Telerik.WinControls.Themes.Office2010BlackTheme()
        Me.rlDeviceSerial = New Telerik.WinControls.UI.RadLabel()
        Me.pbAccept = New System.Windows.Forms.PictureBox()
        Me.ttMain = New System.Windows.Forms.ToolTip(Me.components)
        Me.rlDeviceType = New Telerik.WinControls.UI.RadLabel()
        Me.rlDeviceFirmware = New Telerik.WinControls.UI.RadLabel()
        Me.rlProbeSerial = New Telerik.WinControls.UI.RadLabel()
        Me.rlProbeLife = New Telerik.WinControls.UI.RadLabel()
        Me.rlProbeCalibrated = New Telerik.WinControls.UI.RadLabel()
        Me.rlCalibrationDate = New Telerik.WinControls.UI.RadLabel()
        Me.rlCalibrationEnd = New Telerik.WinControls.UI.RadLabel()
        Me.pbDeviceSerial = New System.Windows.Forms.PictureBox()
        Me.pbDeviceFirmware = New System.Windows.Forms.PictureBox()
        Me.pbDeviceType = New System.Windows.Forms.PictureBox()
        Me.pbProbeSerial = New System.Windows.Forms.PictureBox()
        Me.pbProbeLife = New System.Windows.Forms.PictureBox()
        Me.pbProbeCalibrated = New System.Windows.Forms.PictureBox()
        Me.pbCalibrationDate = New System.Windows.Forms.PictureBox()
        Me.pbCalibrationEnd = New System.Windows.Forms.PictureBox()
        Me.rlCalibrationEndData = New Telerik.WinControls.UI.RadLabel()
        Me.rlCalibrationDateData = New Telerik.WinControls.UI.RadLabel()
        Me.rlProbeCalibratedData = New Telerik.WinControls.UI.RadLabel()
        Me.rlProbeLifeData = New Telerik.WinControls.UI.RadLabel()
        Me.rlProbeSerialData = New Telerik.WinControls.UI.RadLabel()
        Me.rlDeviceFirmwareData = New Telerik.WinControls.UI.RadLabel()
        Me.rlDeviceTypeData = New Telerik.WinControls.UI.RadLabel()
        Me.rlDeviceSerialData = New Telerik.WinControls.UI.RadLabel()
        CType(Me.rlDeviceSerial, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pbAccept, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.rlDeviceType, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.rlDeviceFirmware, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.rlProbeSerial, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.rlProbeLife, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.rlProbeCalibrated, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.rlCalibrationDate, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.rlCalibrationEnd, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pbDeviceSerial, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pbDeviceFirmware, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pbDeviceType, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pbProbeSerial, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pbProbeLife, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pbProbeCalibrated, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pbCalibrationDate, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pbCalibrationEnd, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.rlCalibrationEndData, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.rlCalibrationDateData, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.rlProbeCalibratedData, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.rlProbeLifeData, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.rlProbeSerialData, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.rlDeviceFirmwareData, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.rlDeviceTypeData, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.rlDeviceSerialData, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        'rlDeviceSerial
        resources.ApplyResources(Me.rlDeviceSerial, "rlDeviceSerial")
        Me.rlDeviceSerial.Name = "rlDeviceSerial"
        Me.rlDeviceSerial.RootElement.AccessibleDescription = resources.GetString("rlDeviceSerial.RootElement.AccessibleDescription")
        Me.rlDeviceSerial.RootElement.AccessibleName = resources.GetString("rlDeviceSerial.RootElement.AccessibleName")
        Me.rlDeviceSerial.RootElement.Alignment = CType(resources.GetObject("rlDeviceSerial.RootElement.Alignment"), System.Drawing.ContentAlignment)
        Me.rlDeviceSerial.RootElement.AngleTransform = CType(resources.GetObject("rlDeviceSerial.RootElement.AngleTransform"), Single)
        Me.rlDeviceSerial.RootElement.FlipText = CType(resources.GetObject("rlDeviceSerial.RootElement.FlipText"), Boolean)
        Me.rlDeviceSerial.RootElement.KeyTip = resources.GetString("rlDeviceSerial.RootElement.KeyTip")
        Me.rlDeviceSerial.RootElement.Margin = CType(resources.GetObject("rlDeviceSerial.RootElement.Margin"), System.Windows.Forms.Padding)
        Me.rlDeviceSerial.RootElement.Text = resources.GetString("rlDeviceSerial.RootElement.Text")
        Me.rlDeviceSerial.RootElement.TextOrientation = CType(resources.GetObject("rlDeviceSerial.RootElement.TextOrientation"), System.Windows.Forms.Orientation)
        Me.rlDeviceSerial.RootElement.ToolTipText = resources.GetString("rlDeviceSerial.RootElement.ToolTipText")
        Me.ttMain.SetToolTip(Me.rlDeviceSerial, resources.GetString("rlDeviceSerial.ToolTip"))
        'pbAccept
        resources.ApplyResources(Me.pbAccept, "pbAccept")
        Me.pbAccept.BackColor = System.Drawing.Color.WhiteSmoke
        Me.pbAccept.Name = "pbAccept"
        Me.pbAccept.TabStop = False
        Me.ttMain.SetToolTip(Me.pbAccept, resources.GetString("pbAccept.ToolTip"))
        'rlDeviceType
        resources.ApplyResources(Me.rlDeviceType, "rlDeviceType")
        Me.rlDeviceType.Name = "rlDeviceType"
        Me.rlDeviceType.RootElement.AccessibleDescription = resources.GetString("rlDeviceType.RootElement.AccessibleDescription")
        Me.rlDeviceType.RootElement.AccessibleName = resources.GetString("rlDeviceType.RootElement.AccessibleName")
        Me.rlDeviceType.RootElement.Alignment = CType(resources.GetObject("rlDeviceType.RootElement.Alignment"), System.Drawing.ContentAlignment)
        Me.rlDeviceType.RootElement.AngleTransform = CType(resources.GetObject("rlDeviceType.RootElement.AngleTransform"), Single)
        Me.rlDeviceType.RootElement.FlipText = CType(resources.GetObject("rlDeviceType.RootElement.FlipText"), Boolean)
        Me.rlDeviceType.RootElement.KeyTip = resources.GetString("rlDeviceType.RootElement.KeyTip")
        Me.rlDeviceType.RootElement.Margin = CType(resources.GetObject("rlDeviceType.RootElement.Margin"), System.Windows.Forms.Padding)
        Me.rlDeviceType.RootElement.Text = resources.GetString("rlDeviceType.RootElement.Text")
        Me.rlDeviceType.RootElement.TextOrientation = CType(resources.GetObject("rlDeviceType.RootElement.TextOrientation"), System.Windows.Forms.Orientation)
        Me.rlDeviceType.RootElement.ToolTipText = resources.GetString("rlDeviceType.RootElement.ToolTipText")
        Me.ttMain.SetToolTip(Me.rlDeviceType, resources.GetString("rlDeviceType.ToolTip"))
        'rlDeviceFirmware
        resources.ApplyResources(Me.rlDeviceFirmware, "rlDeviceFirmware")
        Me.rlDeviceFirmware.Name = "rlDeviceFirmware"
        Me.rlDeviceFirmware.RootElement.AccessibleDescription = resources.GetString("rlDeviceFirmware.RootElement.AccessibleDescription")
        Me.rlDeviceFirmware.RootElement.AccessibleName = resources.GetString("rlDeviceFirmware.RootElement.AccessibleName")
        Me.rlDeviceFirmware.RootElement.Alignment = CType(resources.GetObject("rlDeviceFirmware.RootElement.Alignment"), System.Drawing.ContentAlignment)
        Me.rlDeviceFirmware.RootElement.AngleTransform = CType(resources.GetObject("rlDeviceFirmware.RootElement.AngleTransform"), Single)
        Me.rlDeviceFirmware.RootElement.FlipText = CType(resources.GetObject("rlDeviceFirmware.RootElement.FlipText"), Boolean)
        Me.rlDeviceFirmware.RootElement.KeyTip = resources.GetString("rlDeviceFirmware.RootElement.KeyTip")
        Me.rlDeviceFirmware.RootElement.Margin = CType(resources.GetObject("rlDeviceFirmware.RootElement.Margin"), System.Windows.Forms.Padding)
        Me.rlDeviceFirmware.RootElement.Text = resources.GetString("rlDeviceFirmware.RootElement.Text")
        Me.rlDeviceFirmware.RootElement.TextOrientation = CType(resources.GetObject("rlDeviceFirmware.RootElement.TextOrientation"), System.Windows.Forms.Orientation)
        Me.rlDeviceFirmware.RootElement.ToolTipText = resources.GetString("rlDeviceFirmware.RootElement.ToolTipText")
        Me.ttMain.SetToolTip(Me.rlDeviceFirmware, resources.GetString("rlDeviceFirmware.ToolTip"))
        'rlProbeSerial
        resources.ApplyResources(Me.rlProbeSerial, "rlProbeSerial")
        Me.rlProbeSerial.Name = "rlProbeSerial"
        Me.rlProbeSerial.RootElement.AccessibleDescription = resources.GetString("rlProbeSerial.RootElement.AccessibleDescription")
        Me.rlProbeSerial.RootElement.AccessibleName = resources.GetString("rlProbeSerial.RootElement.AccessibleName")
        Me.rlProbeSerial.RootElement.Alignment = CType(resources.GetObject("rlProbeSerial.RootElement.Alignment"), System.Drawing.ContentAlignment)
        Me.rlProbeSerial.RootElement.AngleTransform = CType(resources.GetObject("rlProbeSerial.RootElement.AngleTransform"), Single)
        Me.rlProbeSerial.RootElement.FlipText = CType(resources.GetObject("rlProbeSerial.RootElement.FlipText"), Boolean)
        Me.rlProbeSerial.RootElement.KeyTip = resources.GetString("rlProbeSerial.RootElement.KeyTip")
        Me.rlProbeSerial.RootElement.Margin = CType(resources.GetObject("rlProbeSerial.RootElement.Margin"), System.Windows.Forms.Padding)
        Me.rlProbeSerial.RootElement.Text = resources.GetString("rlProbeSerial.RootElement.Text")
        Me.rlProbeSerial.RootElement.TextOrientation = CType(resources.GetObject("rlProbeSerial.RootElement.TextOrientation"), System.Windows.Forms.Orientation)
        Me.rlProbeSerial.RootElement.ToolTipText = resources.GetString("rlProbeSerial.RootElement.ToolTipText")
        Me.ttMain.SetToolTip(Me.rlProbeSerial, resources.GetString("rlProbeSerial.ToolTip"))
        'rlProbeLife
        resources.ApplyResources(Me.rlProbeLife, "rlProbeLife")
        Me.rlProbeLife.Name = "rlProbeLife"
        Me.rlProbeLife.RootElement.AccessibleDescription = resources.GetString("rlProbeLife.RootElement.AccessibleDescription")
        Me.rlProbeLife.RootElement.AccessibleName = resources.GetString("rlProbeLife.RootElement.AccessibleName")
        Me.rlProbeLife.RootElement.Alignment = CType(resources.GetObject("rlProbeLife.RootElement.Alignment"), System.Drawing.ContentAlignment)
        Me.rlProbeLife.RootElement.AngleTransform = CType(resources.GetObject("rlProbeLife.RootElement.AngleTransform"), Single)
        Me.rlProbeLife.RootElement.FlipText = CType(resources.GetObject("rlProbeLife.RootElement.FlipText"), Boolean)
        Me.rlProbeLife.RootElement.KeyTip = resources.GetString("rlProbeLife.RootElement.KeyTip")
        Me.rlProbeLife.RootElement.Margin = CType(resources.GetObject("rlProbeLife.RootElement.Margin"), System.Windows.Forms.Padding)
        Me.rlProbeLife.RootElement.Text = resources.GetString("rlProbeLife.RootElement.Text")
        Me.rlProbeLife.RootElement.TextOrientation = CType(resources.GetObject("rlProbeLife.RootElement.TextOrientation"), System.Windows.Forms.Orientation)
        Me.rlProbeLife.RootElement.ToolTipText = resources.GetString("rlProbeLife.RootElement.ToolTipText")
        Me.ttMain.SetToolTip(Me.rlProbeLife, resources.GetString("rlProbeLife.ToolTip"))
        'rlProbeCalibrated
        resources.ApplyResources(Me.rlProbeCalibrated, "rlProbeCalibrated")
        Me.rlProbeCalibrated.Name = "rlProbeCalibrated"
        Me.rlProbeCalibrated.RootElement.AccessibleDescription = resources.GetString("rlProbeCalibrated.RootElement.AccessibleDescription")
        Me.rlProbeCalibrated.RootElement.AccessibleName = resources.GetString("rlProbeCalibrated.RootElement.AccessibleName")
        Me.rlProbeCalibrated.RootElement.Alignment = CType(resources.GetObject("rlProbeCalibrated.RootElement.Alignment"), System.Drawing.ContentAlignment)
        Me.rlProbeCalibrated.RootElement.AngleTransform = CType(resources.GetObject("rlProbeCalibrated.RootElement.AngleTransform"), Single)
        Me.rlProbeCalibrated.RootElement.FlipText = CType(resources.GetObject("rlProbeCalibrated.RootElement.FlipText"), Boolean)
        Me.rlProbeCalibrated.RootElement.KeyTip = resources.GetString("rlProbeCalibrated.RootElement.KeyTip")
        Me.rlProbeCalibrated.RootElement.Margin = CType(resources.GetObject("rlProbeCalibrated.RootElement.Margin"), System.Windows.Forms.Padding)
        Me.rlProbeCalibrated.RootElement.Text = resources.GetString("rlProbeCalibrated.RootElement.Text")
        Me.rlProbeCalibrated.RootElement.TextOrientation = CType(resources.GetObject("rlProbeCalibrated.RootElement.TextOrientation"), System.Windows.Forms.Orientation)
        Me.rlProbeCalibrated.RootElement.ToolTipText = resources.GetString("rlProbeCalibrated.RootElement.ToolTipText")
        Me.ttMain.SetToolTip(Me.rlProbeCalibrated, resources.GetString("rlProbeCalibrated.ToolTip"))
        'rlCalibrationDate
        resources.ApplyResources(Me.rlCalibrationDate, "rlCalibrationDate")
        Me.rlCalibrationDate.Name = "rlCalibrationDate"
        Me.rlCalibrationDate.RootElement.AccessibleDescription = resources.GetString("rlCalibrationDate.RootElement.AccessibleDescription")
        Me.rlCalibrationDate.RootElement.AccessibleName = resources.GetString("rlCalibrationDate.RootElement.AccessibleName")
        Me.rlCalibrationDate.RootElement.Alignment = CType(resources.GetObject("rlCalibrationDate.RootElement.Alignment"), System.Drawing.ContentAlignment)
        Me.rlCalibrationDate.RootElement.AngleTransform = CType(resources.GetObject("rlCalibrationDate.RootElement.AngleTransform"), Single)
        Me.rlCalibrationDate.RootElement.FlipText = CType(resources.GetObject("rlCalibrationDate.RootElement.FlipText"), Boolean)
        Me.rlCalibrationDate.RootElement.KeyTip = resources.GetString("rlCalibrationDate.RootElement.KeyTip")
        Me.rlCalibrationDate.RootElement.Margin = CType(resources.GetObject("rlCalibrationDate.RootElement.Margin"), System.Windows.Forms.Padding)
        Me.rlCalibrationDate.RootElement.Text = resources.GetString("rlCalibrationDate.RootElement.Text")
        Me.rlCalibrationDate.RootElement.TextOrientation = CType(resources.GetObject("rlCalibrationDate.RootElement.TextOrientation"), System.Windows.Forms.Orientation)
        Me.rlCalibrationDate.RootElement.ToolTipText = resources.GetString("rlCalibrationDate.RootElement.ToolTipText")
        Me.ttMain.SetToolTip(Me.rlCalibrationDate, resources.GetString("rlCalibrationDate.ToolTip"))
        'rlCalibrationEnd
        resources.ApplyResources(Me.rlCalibrationEnd, "rlCalibrationEnd")
        Me.rlCalibrationEnd.Name = "rlCalibrationEnd"
        Me.rlCalibrationEnd.RootElement.AccessibleDescription = resources.GetString("rlCalibrationEnd.RootElement.AccessibleDescription")
        Me.rlCalibrationEnd.RootElement.AccessibleName = resources.GetString("rlCalibrationEnd.RootElement.AccessibleName")
        Me.rlCalibrationEnd.RootElement.Alignment = CType(resources.GetObject("rlCalibrationEnd.RootElement.Alignment"), System.Drawing.ContentAlignment)
        Me.rlCalibrationEnd.RootElement.AngleTransform = CType(resources.GetObject("rlCalibrationEnd.RootElement.AngleTransform"), Single)
        Me.rlCalibrationEnd.RootElement.FlipText = CType(resources.GetObject("rlCalibrationEnd.RootElement.FlipText"), Boolean)
        Me.rlCalibrationEnd.RootElement.KeyTip = resources.GetString("rlCalibrationEnd.RootElement.KeyTip")
        Me.rlCalibrationEnd.RootElement.Margin = CType(resources.GetObject("rlCalibrationEnd.RootElement.Margin"), System.Windows.Forms.Padding)
        Me.rlCalibrationEnd.RootElement.Text = resources.GetString("rlCalibrationEnd.RootElement.Text")
        Me.rlCalibrationEnd.RootElement.TextOrientation = CType(resources.GetObject("rlCalibrationEnd.RootElement.TextOrientation"), System.Windows.Forms.Orientation)
        Me.rlCalibrationEnd.RootElement.ToolTipText = resources.GetString("rlCalibrationEnd.RootElement.ToolTipText")
        Me.ttMain.SetToolTip(Me.rlCalibrationEnd, resources.GetString("rlCalibrationEnd.ToolTip"))
        'pbDeviceSerial
        resources.ApplyResources(Me.pbDeviceSerial, "pbDeviceSerial")
        Me.pbDeviceSerial.Image = My.Resources.Resources.Ok
        Me.pbDeviceSerial.Name = "pbDeviceSerial"
        Me.pbDeviceSerial.TabStop = False
        Me.ttMain.SetToolTip(Me.pbDeviceSerial, resources.GetString("pbDeviceSerial.ToolTip"))
        'pbDeviceFirmware
        resources.ApplyResources(Me.pbDeviceFirmware, "pbDeviceFirmware")
        Me.pbDeviceFirmware.Image = My.Resources.Resources.Ok
        Me.pbDeviceFirmware.Name = "pbDeviceFirmware"
        Me.pbDeviceFirmware.TabStop = False
        Me.ttMain.SetToolTip(Me.pbDeviceFirmware, resources.GetString("pbDeviceFirmware.ToolTip"))
        'pbDeviceType
        resources.ApplyResources(Me.pbDeviceType, "pbDeviceType")
        Me.pbDeviceType.Image = My.Resources.Resources.Ok
        Me.pbDeviceType.Name = "pbDeviceType"
        Me.pbDeviceType.TabStop = False
        Me.ttMain.SetToolTip(Me.pbDeviceType, resources.GetString("pbDeviceType.ToolTip"))
        'pbProbeSerial
        resources.ApplyResources(Me.pbProbeSerial, "pbProbeSerial")
        Me.pbProbeSerial.Image = My.Resources.Resources.Ok
        Me.pbProbeSerial.Name = "pbProbeSerial"
        Me.pbProbeSerial.TabStop = False
        Me.ttMain.SetToolTip(Me.pbProbeSerial, resources.GetString("pbProbeSerial.ToolTip"))
        'pbProbeLife
        resources.ApplyResources(Me.pbProbeLife, "pbProbeLife")
        Me.pbProbeLife.Image = My.Resources.Resources.Ok
        Me.pbProbeLife.Name = "pbProbeLife"
        Me.pbProbeLife.TabStop = False
        Me.ttMain.SetToolTip(Me.pbProbeLife, resources.GetString("pbProbeLife.ToolTip"))
        'pbProbeCalibrated
        resources.ApplyResources(Me.pbProbeCalibrated, "pbProbeCalibrated")
        Me.pbProbeCalibrated.Image = My.Resources.Resources.Ok
        Me.pbProbeCalibrated.Name = "pbProbeCalibrated"
        Me.pbProbeCalibrated.TabStop = False
        Me.ttMain.SetToolTip(Me.pbProbeCalibrated, resources.GetString("pbProbeCalibrated.ToolTip"))
        'pbCalibrationDate
        resources.ApplyResources(Me.pbCalibrationDate, "pbCalibrationDate")
        Me.pbCalibrationDate.Image = My.Resources.Resources.Ok
        Me.pbCalibrationDate.Name = "pbCalibrationDate"
        Me.pbCalibrationDate.TabStop = False
        Me.ttMain.SetToolTip(Me.pbCalibrationDate, resources.GetString("pbCalibrationDate.ToolTip"))
        'pbCalibrationEnd
        resources.ApplyResources(Me.pbCalibrationEnd, "pbCalibrationEnd")
        Me.pbCalibrationEnd.Image = My.Resources.Resources.CANCEL
        Me.pbCalibrationEnd.Name = "pbCalibrationEnd"
        Me.pbCalibrationEnd.TabStop = False
        Me.ttMain.SetToolTip(Me.pbCalibrationEnd, resources.GetString("pbCalibrationEnd.ToolTip"))
        'rlCalibrationEndData
        resources.ApplyResources(Me.rlCalibrationEndData, "rlCalibrationEndData")
        Me.rlCalibrationEndData.BorderVisible = True
        Me.rlCalibrationEndData.Name = "rlCalibrationEndData"
        Me.rlCalibrationEndData.RootElement.AccessibleDescription = resources.GetString("rlCalibrationEndData.RootElement.AccessibleDescription")
        Me.rlCalibrationEndData.RootElement.AccessibleName = resources.GetString("rlCalibrationEndData.RootElement.AccessibleName")
        Me.rlCalibrationEndData.RootElement.Alignment = CType(resources.GetObject("rlCalibrationEndData.RootElement.Alignment"), System.Drawing.ContentAlignment)
        Me.rlCalibrationEndData.RootElement.AngleTransform = CType(resources.GetObject("rlCalibrationEndData.RootElement.AngleTransform"), Single)
        Me.rlCalibrationEndData.RootElement.FlipText = CType(resources.GetObject("rlCalibrationEndData.RootElement.FlipText"), Boolean)
        Me.rlCalibrationEndData.RootElement.KeyTip = resources.GetString("rlCalibrationEndData.RootElement.KeyTip")
        Me.rlCalibrationEndData.RootElement.Margin = CType(resources.GetObject("rlCalibrationEndData.RootElement.Margin"), System.Windows.Forms.Padding)
        Me.rlCalibrationEndData.RootElement.Text = resources.GetString("rlCalibrationEndData.RootElement.Text")
        Me.rlCalibrationEndData.RootElement.TextOrientation = CType(resources.GetObject("rlCalibrationEndData.RootElement.TextOrientation"), System.Windows.Forms.Orientation)
        Me.rlCalibrationEndData.RootElement.ToolTipText = resources.GetString("rlCalibrationEndData.RootElement.ToolTipText")
        Me.ttMain.SetToolTip(Me.rlCalibrationEndData, resources.GetString("rlCalibrationEndData.ToolTip"))
        'rlCalibrationDateData
        resources.ApplyResources(Me.rlCalibrationDateData, "rlCalibrationDateData")
        Me.rlCalibrationDateData.BorderVisible = True
        Me.rlCalibrationDateData.Name = "rlCalibrationDateData"
        Me.rlCalibrationDateData.RootElement.AccessibleDescription = resources.GetString("rlCalibrationDateData.RootElement.AccessibleDescription")
        Me.rlCalibrationDateData.RootElement.AccessibleName = resources.GetString("rlCalibrationDateData.RootElement.AccessibleName")
        Me.rlCalibrationDateData.RootElement.Alignment = CType(resources.GetObject("rlCalibrationDateData.RootElement.Alignment"), System.Drawing.ContentAlignment)
        Me.rlCalibrationDateData.RootElement.AngleTransform = CType(resources.GetObject("rlCalibrationDateData.RootElement.AngleTransform"), Single)
        Me.rlCalibrationDateData.RootElement.FlipText = CType(resources.GetObject("rlCalibrationDateData.RootElement.FlipText"), Boolean)
        Me.rlCalibrationDateData.RootElement.KeyTip = resources.GetString("rlCalibrationDateData.RootElement.KeyTip")
        Me.rlCalibrationDateData.RootElement.Margin = CType(resources.GetObject("rlCalibrationDateData.RootElement.Margin"), System.Windows.Forms.Padding)
        Me.rlCalibrationDateData.RootElement.Text = resources.GetString("rlCalibrationDateData.RootElement.Text")
        Me.rlCalibrationDateData.RootElement.TextOrientation = CType(resources.GetObject("rlCalibrationDateData.RootElement.TextOrientation"), System.Windows.Forms.Orientation)
        Me.rlCalibrationDateData.RootElement.ToolTipText = resources.GetString("rlCalibrationDateData.RootElement.ToolTipText")
        Me.ttMain.SetToolTip(Me.rlCalibrationDateData, resources.GetString("rlCalibrationDateData.ToolTip"))
        'rlProbeCalibratedData
        resources.ApplyResources(Me.rlProbeCalibratedData, "rlProbeCalibratedData")
        Me.rlProbeCalibratedData.BorderVisible = True
        Me.rlProbeCalibratedData.Name = "rlProbeCalibratedData"
        Me.rlProbeCalibratedData.RootElement.AccessibleDescription = resources.GetString("rlProbeCalibratedData.RootElement.AccessibleDescription")
        Me.rlProbeCalibratedData.RootElement.AccessibleName = resources.GetString("rlProbeCalibratedData.RootElement.AccessibleName")
        Me.rlProbeCalibratedData.RootElement.Alignment = CType(resources.GetObject("rlProbeCalibratedData.RootElement.Alignment"), System.Drawing.ContentAlignment)
        Me.rlProbeCalibratedData.RootElement.AngleTransform = CType(resources.GetObject("rlProbeCalibratedData.RootElement.AngleTransform"), Single)
        Me.rlProbeCalibratedData.RootElement.FlipText = CType(resources.GetObject("rlProbeCalibratedData.RootElement.FlipText"), Boolean)
        Me.rlProbeCalibratedData.RootElement.KeyTip = resources.GetString("rlProbeCalibratedData.RootElement.KeyTip")
        Me.rlProbeCalibratedData.RootElement.Margin = CType(resources.GetObject("rlProbeCalibratedData.RootElement.Margin"), System.Windows.Forms.Padding)
        Me.rlProbeCalibratedData.RootElement.Text = resources.GetString("rlProbeCalibratedData.RootElement.Text")
        Me.rlProbeCalibratedData.RootElement.TextOrientation = CType(resources.GetObject("rlProbeCalibratedData.RootElement.TextOrientation"), System.Windows.Forms.Orientation)
        Me.rlProbeCalibratedData.RootElement.ToolTipText = resources.GetString("rlProbeCalibratedData.RootElement.ToolTipText")
        Me.ttMain.SetToolTip(Me.rlProbeCalibratedData, resources.GetString("rlProbeCalibratedData.ToolTip"))
        'rlProbeLifeData
        resources.ApplyResources(Me.rlProbeLifeData, "rlProbeLifeData")
        Me.rlProbeLifeData.BorderVisible = True
        Me.rlProbeLifeData.Name = "rlProbeLifeData"
        Me.rlProbeLifeData.RootElement.AccessibleDescription = resources.GetString("rlProbeLifeData.RootElement.AccessibleDescription")
        Me.rlProbeLifeData.RootElement.AccessibleName = resources.GetString("rlProbeLifeData.RootElement.AccessibleName")
        Me.rlProbeLifeData.RootElement.Alignment = CType(resources.GetObject("rlProbeLifeData.RootElement.Alignment"), System.Drawing.ContentAlignment)
        Me.rlProbeLifeData.RootElement.AngleTransform = CType(resources.GetObject("rlProbeLifeData.RootElement.AngleTransform"), Single)
        Me.rlProbeLifeData.RootElement.FlipText = CType(resources.GetObject("rlProbeLifeData.RootElement.FlipText"), Boolean)
        Me.rlProbeLifeData.RootElement.KeyTip = resources.GetString("rlProbeLifeData.RootElement.KeyTip")
        Me.rlProbeLifeData.RootElement.Margin = CType(resources.GetObject("rlProbeLifeData.RootElement.Margin"), System.Windows.Forms.Padding)
        Me.rlProbeLifeData.RootElement.Text = resources.GetString("rlProbeLifeData.RootElement.Text")
        Me.rlProbeLifeData.RootElement.TextOrientation = CType(resources.GetObject("rlProbeLifeData.RootElement.TextOrientation"), System.Windows.Forms.Orientation)
        Me.rlProbeLifeData.RootElement.ToolTipText = resources.GetString("rlProbeLifeData.RootElement.ToolTipText")
        Me.ttMain.SetToolTip(Me.rlProbeLifeData, resources.GetString("rlProbeLifeData.ToolTip"))
        'rlProbeSerialData
        resources.ApplyResources(Me.rlProbeSerialData, "rlProbeSerialData")
        Me.rlProbeSerialData.BorderVisible = True
        Me.rlProbeSerialData.Name = "rlProbeSerialData"
        Me.rlProbeSerialData.RootElement.AccessibleDescription = resources.GetString("rlProbeSerialData.RootElement.AccessibleDescription")
        Me.rlProbeSerialData.RootElement.AccessibleName = resources.GetString("rlProbeSerialData.RootElement.AccessibleName")
        Me.rlProbeSerialData.RootElement.Alignment = CType(resources.GetObject("rlProbeSerialData.RootElement.Alignment"), System.Drawing.ContentAlignment)
        Me.rlProbeSerialData.RootElement.AngleTransform = CType(resources.GetObject("rlProbeSerialData.RootElement.AngleTransform"), Single)
        Me.rlProbeSerialData.RootElement.FlipText = CType(resources.GetObject("rlProbeSerialData.RootElement.FlipText"), Boolean)
        Me.rlProbeSerialData.RootElement.KeyTip = resources.GetString("rlProbeSerialData.RootElement.KeyTip")
        Me.rlProbeSerialData.RootElement.Margin = CType(resources.GetObject("rlProbeSerialData.RootElement.Margin"), System.Windows.Forms.Padding)
        Me.rlProbeSerialData.RootElement.Text = resources.GetString("rlProbeSerialData.RootElement.Text")
        Me.rlProbeSerialData.RootElement.TextOrientation = CType(resources.GetObject("rlProbeSerialData.RootElement.TextOrientation"), System.Windows.Forms.Orientation)
        Me.rlProbeSerialData.RootElement.ToolTipText = resources.GetString("rlProbeSerialData.RootElement.ToolTipText")
        Me.ttMain.SetToolTip(Me.rlProbeSerialData, resources.GetString("rlProbeSerialData.ToolTip"))
        'rlDeviceFirmwareData
        resources.ApplyResources(Me.rlDeviceFirmwareData, "rlDeviceFirmwareData")
        Me.rlDeviceFirmwareData.BorderVisible = True
        Me.rlDeviceFirmwareData.Name = "rlDeviceFirmwareData"
        Me.rlDeviceFirmwareData.RootElement.AccessibleDescription = resources.GetString("rlDeviceFirmwareData.RootElement.AccessibleDescription")
        Me.rlDeviceFirmwareData.RootElement.AccessibleName = resources.GetString("rlDeviceFirmwareData.RootElement.AccessibleName")
        Me.rlDeviceFirmwareData.RootElement.Alignment = CType(resources.GetObject("rlDeviceFirmwareData.RootElement.Alignment"), System.Drawing.ContentAlignment)
        Me.rlDeviceFirmwareData.RootElement.AngleTransform = CType(resources.GetObject("rlDeviceFirmwareData.RootElement.AngleTransform"), Single)
        Me.rlDeviceFirmwareData.RootElement.FlipText = CType(resources.GetObject("rlDeviceFirmwareData.RootElement.FlipText"), Boolean)
        Me.rlDeviceFirmwareData.RootElement.KeyTip = resources.GetString("rlDeviceFirmwareData.RootElement.KeyTip")
        Me.rlDeviceFirmwareData.RootElement.Margin = CType(resources.GetObject("rlDeviceFirmwareData.RootElement.Margin"), System.Windows.Forms.Padding)
        Me.rlDeviceFirmwareData.RootElement.Text = resources.GetString("rlDeviceFirmwareData.RootElement.Text")
        Me.rlDeviceFirmwareData.RootElement.TextOrientation = CType(resources.GetObject("rlDeviceFirmwareData.RootElement.TextOrientation"), System.Windows.Forms.Orientation)
        Me.rlDeviceFirmwareData.RootElement.ToolTipText = resources.GetString("rlDeviceFirmwareData.RootElement.ToolTipText")
        Me.ttMain.SetToolTip(Me.rlDeviceFirmwareData, resources.GetString("rlDeviceFirmwareData.ToolTip"))
        'rlDeviceTypeData
        resources.ApplyResources(Me.rlDeviceTypeData, "rlDeviceTypeData")
        Me.rlDeviceTypeData.BorderVisible = True
        Me.rlDeviceTypeData.Name = "rlDeviceTypeData"
        Me.rlDeviceTypeData.RootElement.AccessibleDescription = resources.GetString("rlDeviceTypeData.RootElement.AccessibleDescription")
        Me.rlDeviceTypeData.RootElement.AccessibleName = resources.GetString("rlDeviceTypeData.RootElement.AccessibleName")
        Me.rlDeviceTypeData.RootElement.Alignment = CType(resources.GetObject("rlDeviceTypeData.RootElement.Alignment"), System.Drawing.ContentAlignment)
        Me.rlDeviceTypeData.RootElement.AngleTransform = CType(resources.GetObject("rlDeviceTypeData.RootElement.AngleTransform"), Single)
        Me.rlDeviceTypeData.RootElement.FlipText = CType(resources.GetObject("rlDeviceTypeData.RootElement.FlipText"), Boolean)
        Me.rlDeviceTypeData.RootElement.KeyTip = resources.GetString("rlDeviceTypeData.RootElement.KeyTip")
        Me.rlDeviceTypeData.RootElement.Margin = CType(resources.GetObject("rlDeviceTypeData.RootElement.Margin"), System.Windows.Forms.Padding)
        Me.rlDeviceTypeData.RootElement.Text = resources.GetString("rlDeviceTypeData.RootElement.Text")
        Me.rlDeviceTypeData.RootElement.TextOrientation = CType(resources.GetObject("rlDeviceTypeData.RootElement.TextOrientation"), System.Windows.Forms.Orientation)
        Me.rlDeviceTypeData.RootElement.ToolTipText = resources.GetString("rlDeviceTypeData.RootElement.ToolTipText")
        Me.ttMain.SetToolTip(Me.rlDeviceTypeData, resources.GetString("rlDeviceTypeData.ToolTip"))
        'rlDeviceSerialData
        resources.ApplyResources(Me.rlDeviceSerialData, "rlDeviceSerialData")
        Me.rlDeviceSerialData.BorderVisible = True
        Me.rlDeviceSerialData.Name = "rlDeviceSerialData"
        Me.rlDeviceSerialData.RootElement.AccessibleDescription = resources.GetString("rlDeviceSerialData.RootElement.AccessibleDescription")
        Me.rlDeviceSerialData.RootElement.AccessibleName = resources.GetString("rlDeviceSerialData.RootElement.AccessibleName")
        Me.rlDeviceSerialData.RootElement.Alignment = CType(resources.GetObject("rlDeviceSerialData.RootElement.Alignment"), System.Drawing.ContentAlignment)
        Me.rlDeviceSerialData.RootElement.AngleTransform = CType(resources.GetObject("rlDeviceSerialData.RootElement.AngleTransform"), Single)
        Me.rlDeviceSerialData.RootElement.FlipText = CType(resources.GetObject("rlDeviceSerialData.RootElement.FlipText"), Boolean)
        Me.rlDeviceSerialData.RootElement.KeyTip = resources.GetString("rlDeviceSerialData.RootElement.KeyTip")
        Me.rlDeviceSerialData.RootElement.Margin = CType(resources.GetObject("rlDeviceSerialData.RootElement.Margin"), System.Windows.Forms.Padding)
        Me.rlDeviceSerialData.RootElement.Text = resources.GetString("rlDeviceSerialData.RootElement.Text")
        Me.rlDeviceSerialData.RootElement.TextOrientation = CType(resources.GetObject("rlDeviceSerialData.RootElement.TextOrientation"), System.Windows.Forms.Orientation)
        Me.rlDeviceSerialData.RootElement.ToolTipText = resources.GetString("rlDeviceSerialData.RootElement.ToolTipText")
        Me.ttMain.SetToolTip(Me.rlDeviceSerialData, resources.GetString("rlDeviceSerialData.ToolTip"))
        'rfAnalysisConfig
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.ControlBox = False
        Me.Controls.Add(Me.rlCalibrationEndData)
        Me.Controls.Add(Me.rlCalibrationDateData)
        Me.Controls.Add(Me.rlProbeCalibratedData)
        Me.Controls.Add(Me.rlProbeLifeData)
        Me.Controls.Add(Me.rlProbeSerialData)
        Me.Controls.Add(Me.rlDeviceFirmwareData)
        Me.Controls.Add(Me.rlDeviceTypeData)
        Me.Controls.Add(Me.rlDeviceSerialData)
        Me.Controls.Add(Me.pbCalibrationEnd)
        Me.Controls.Add(Me.pbCalibrationDate)
        Me.Controls.Add(Me.pbProbeCalibrated)
        Me.Controls.Add(Me.pbProbeLife)
        Me.Controls.Add(Me.pbProbeSerial)
        Me.Controls.Add(Me.pbDeviceType)
        Me.Controls.Add(Me.pbDeviceFirmware)
        Me.Controls.Add(Me.pbDeviceSerial)
        Me.Controls.Add(Me.rlCalibrationEnd)
        Me.Controls.Add(Me.rlCalibrationDate)
        Me.Controls.Add(Me.rlProbeCalibrated)
        Me.Controls.Add(Me.rlProbeLife)
        Me.Controls.Add(Me.rlProbeSerial)
        Me.Controls.Add(Me.rlDeviceFirmware)
        Me.Controls.Add(Me.rlDeviceType)
        Me.Controls.Add(Me.pbAccept)
        Me.Controls.Add(Me.rlDeviceSerial)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Name = "rfAnalysisConfig"
        Me.RootElement.AccessibleDescription = resources.GetString("rfAnalysisConfig.RootElement.AccessibleDescription")
        Me.RootElement.AccessibleName = resources.GetString("rfAnalysisConfig.RootElement.AccessibleName")
        Me.RootElement.Alignment = CType(resources.GetObject("rfAnalysisConfig.RootElement.Alignment"), System.Drawing.ContentAlignment)
        Me.RootElement.AngleTransform = CType(resources.GetObject("rfAnalysisConfig.RootElement.AngleTransform"), Single)
        Me.RootElement.ApplyShapeToControl = True
        Me.RootElement.FlipText = CType(resources.GetObject("rfAnalysisConfig.RootElement.FlipText"), Boolean)
        Me.RootElement.KeyTip = resources.GetString("rfAnalysisConfig.RootElement.KeyTip")
        Me.RootElement.Margin = CType(resources.GetObject("rfAnalysisConfig.RootElement.Margin"), System.Windows.Forms.Padding)
        Me.RootElement.Text = resources.GetString("rfAnalysisConfig.RootElement.Text")
        Me.RootElement.TextOrientation = CType(resources.GetObject("rfAnalysisConfig.RootElement.TextOrientation"), System.Windows.Forms.Orientation)
        Me.RootElement.ToolTipText = resources.GetString("rfAnalysisConfig.RootElement.ToolTipText")
        Me.ThemeName = "Office2010Black"
        Me.ttMain.SetToolTip(Me, resources.GetString("$this.ToolTip"))
        Me.TopMost = True
        CType(Me.rlDeviceSerial, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pbAccept, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.rlDeviceType, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.rlDeviceFirmware, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.rlProbeSerial, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.rlProbeLife, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.rlProbeCalibrated, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.rlCalibrationDate, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.rlCalibrationEnd, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pbDeviceSerial, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pbDeviceFirmware, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pbDeviceType, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pbProbeSerial, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pbProbeLife, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pbProbeCalibrated, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pbCalibrationDate, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pbCalibrationEnd, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.rlCalibrationEndData, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.rlCalibrationDateData, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.rlProbeCalibratedData, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.rlProbeLifeData, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.rlProbeSerialData, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.rlDeviceFirmwareData, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.rlDeviceTypeData, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.rlDeviceSerialData, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents Office2010BlackTheme1 As Telerik.WinControls.Themes.Office2010BlackTheme
    Friend WithEvents rlDeviceSerial As Telerik.WinControls.UI.RadLabel
    Friend WithEvents pbAccept As System.Windows.Forms.PictureBox
    Friend WithEvents ttMain As System.Windows.Forms.ToolTip
    Friend WithEvents rlDeviceType As Telerik.WinControls.UI.RadLabel
    Friend WithEvents rlDeviceFirmware As Telerik.WinControls.UI.RadLabel
    Friend WithEvents rlProbeSerial As Telerik.WinControls.UI.RadLabel
    Friend WithEvents rlProbeLife As Telerik.WinControls.UI.RadLabel
    Friend WithEvents rlProbeCalibrated As Telerik.WinControls.UI.RadLabel
    Friend WithEvents rlCalibrationDate As Telerik.WinControls.UI.RadLabel
    Friend WithEvents rlCalibrationEnd As Telerik.WinControls.UI.RadLabel
    Friend WithEvents pbDeviceSerial As System.Windows.Forms.PictureBox
    Friend WithEvents pbDeviceFirmware As System.Windows.Forms.PictureBox
    Friend WithEvents pbDeviceType As System.Windows.Forms.PictureBox
    Friend WithEvents pbProbeSerial As System.Windows.Forms.PictureBox
    Friend WithEvents pbProbeLife As System.Windows.Forms.PictureBox
    Friend WithEvents pbProbeCalibrated As System.Windows.Forms.PictureBox
    Friend WithEvents pbCalibrationDate As System.Windows.Forms.PictureBox
    Friend WithEvents pbCalibrationEnd As System.Windows.Forms.PictureBox
    Friend WithEvents rlCalibrationEndData As Telerik.WinControls.UI.RadLabel
    Friend WithEvents rlCalibrationDateData As Telerik.WinControls.UI.RadLabel
    Friend WithEvents rlProbeCalibratedData As Telerik.WinControls.UI.RadLabel
    Friend WithEvents rlProbeLifeData As Telerik.WinControls.UI.RadLabel
    Friend WithEvents rlProbeSerialData As Telerik.WinControls.UI.RadLabel
    Friend WithEvents rlDeviceFirmwareData As Telerik.WinControls.UI.RadLabel
    Friend WithEvents rlDeviceTypeData As Telerik.WinControls.UI.RadLabel
    Friend WithEvents rlDeviceSerialData As Telerik.WinControls.UI.RadLabel
End Class
