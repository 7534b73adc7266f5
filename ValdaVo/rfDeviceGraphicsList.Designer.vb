<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class rfDeviceGraphicsList
    Inherits Telerik.WinControls.UI.RadForm

    'Dichiarazione richiesta da Progettazione Windows Form
    Private components As System.ComponentModel.IContainer

    'NOTA: la procedura che segue è richiesta da Progettazione Windows Form
    'Può essere modificata in Progettazione Windows Form.  
    'Non modificarla nell'editor del codice.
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

    'Richiesto da Progettazione Windows Form
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(rfDeviceGraphicsList))
        Me.Office2010BlackTheme1 = New Telerik.WinControls.Themes.Office2010BlackTheme()
        Me.rddlDevice = New Telerik.WinControls.UI.RadDropDownList()
        Me.pbCancel = New System.Windows.Forms.PictureBox()
        Me.pbAccept = New System.Windows.Forms.PictureBox()
        Me.ttMain = New System.Windows.Forms.ToolTip(Me.components)
        Me.rlcGraphics = New Telerik.WinControls.UI.RadListControl()
        Me.rbAddGraphic = New Telerik.WinControls.UI.RadButton()
        Me.rtpStart = New Telerik.WinControls.UI.RadTimePicker()
        Me.rdtpStart = New Telerik.WinControls.UI.RadDateTimePicker()
        Me.rtpEnd = New Telerik.WinControls.UI.RadTimePicker()
        Me.rlcFiles = New Telerik.WinControls.UI.RadListControl()
        CType(Me.rddlDevice, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pbCancel, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pbAccept, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.rlcGraphics, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.rbAddGraphic, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.rtpStart, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.rdtpStart, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.rtpEnd, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.rlcFiles, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'rddlDevice
        '
        resources.ApplyResources(Me.rddlDevice, "rddlDevice")
        Me.rddlDevice.Name = "rddlDevice"
        '
        '
        '
        Me.rddlDevice.RootElement.AccessibleDescription = resources.GetString("rddlDevice.RootElement.AccessibleDescription")
        Me.rddlDevice.RootElement.AccessibleName = resources.GetString("rddlDevice.RootElement.AccessibleName")
        Me.rddlDevice.RootElement.Alignment = CType(resources.GetObject("rddlDevice.RootElement.Alignment"), System.Drawing.ContentAlignment)
        Me.rddlDevice.RootElement.AngleTransform = CType(resources.GetObject("rddlDevice.RootElement.AngleTransform"), Single)
        Me.rddlDevice.RootElement.FlipText = CType(resources.GetObject("rddlDevice.RootElement.FlipText"), Boolean)
        Dim margin1 As System.Windows.Forms.Padding = Nothing
        Dim resources2 As Object = resources.GetObject("rddlDevice.RootElement.Margin")
        If resources2 IsNot Nothing Then
            margin1 = CType(resources2, System.Windows.Forms.Padding)
        End If
        Me.rddlDevice.RootElement.Margin = margin1
        Me.rddlDevice.RootElement.Text = resources.GetString("rddlDevice.RootElement.Text")
        Me.rddlDevice.RootElement.TextOrientation = CType(resources.GetObject("rddlDevice.RootElement.TextOrientation"), System.Windows.Forms.Orientation)
        Me.rddlDevice.ThemeName = "Office2010Black"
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
        'rlcGraphics
        '
        resources.ApplyResources(Me.rlcGraphics, "rlcGraphics")
        Me.rlcGraphics.Name = "rlcGraphics"
        Me.rlcGraphics.ThemeName = "Office2010Black"
        '
        'rbAddGraphic
        '
        resources.ApplyResources(Me.rbAddGraphic, "rbAddGraphic")
        Me.rbAddGraphic.Name = "rbAddGraphic"
        Me.rbAddGraphic.ThemeName = "Office2010Black"
        '
        'rtpStart
        '
        resources.ApplyResources(Me.rtpStart, "rtpStart")
        Me.rtpStart.Name = "rtpStart"
        Me.rtpStart.TabStop = False
        Me.rtpStart.ThemeName = "Office2010Black"
        Me.rtpStart.Value = New Date(2014, 5, 23, 12, 27, 53, 0)
        '
        'rdtpStart
        '
        resources.ApplyResources(Me.rdtpStart, "rdtpStart")
        Me.rdtpStart.Name = "rdtpStart"
        Me.rdtpStart.TabStop = False
        Me.rdtpStart.ThemeName = "Office2010Black"
        Me.rdtpStart.Value = New Date(2014, 5, 23, 12, 28, 45, 167)
        '
        'rtpEnd
        '
        resources.ApplyResources(Me.rtpEnd, "rtpEnd")
        Me.rtpEnd.Name = "rtpEnd"
        '
        '
        '
        Me.rtpEnd.RootElement.AccessibleDescription = resources.GetString("rtpEnd.RootElement.AccessibleDescription")
        Me.rtpEnd.RootElement.AccessibleName = resources.GetString("rtpEnd.RootElement.AccessibleName")
        Me.rtpEnd.RootElement.Alignment = CType(resources.GetObject("rtpEnd.RootElement.Alignment"), System.Drawing.ContentAlignment)
        Me.rtpEnd.RootElement.AngleTransform = CType(resources.GetObject("rtpEnd.RootElement.AngleTransform"), Single)
        Me.rtpEnd.RootElement.FlipText = CType(resources.GetObject("rtpEnd.RootElement.FlipText"), Boolean)
        Dim margin2 As System.Windows.Forms.Padding = Nothing
        Dim resources1 As Object = resources.GetObject("rtpEnd.RootElement.Margin")
        If resources1 IsNot Nothing Then
            margin2 = CType(resources1, System.Windows.Forms.Padding)
        End If
        Me.rtpEnd.RootElement.Margin = margin2
        Me.rtpEnd.RootElement.Text = resources.GetString("rtpEnd.RootElement.Text")
        Me.rtpEnd.RootElement.TextOrientation = CType(resources.GetObject("rtpEnd.RootElement.TextOrientation"), System.Windows.Forms.Orientation)
        Me.rtpEnd.TabStop = False
        Me.rtpEnd.ThemeName = "Office2010Black"
        Me.rtpEnd.Value = New Date(2014, 5, 23, 12, 27, 53, 0)
        '
        'rlcFiles
        '
        resources.ApplyResources(Me.rlcFiles, "rlcFiles")
        Me.rlcFiles.Name = "rlcFiles"
        '
        '
        '
        Me.rlcFiles.RootElement.AccessibleDescription = resources.GetString("rlcFiles.RootElement.AccessibleDescription")
        Me.rlcFiles.RootElement.AccessibleName = resources.GetString("rlcFiles.RootElement.AccessibleName")
        Me.rlcFiles.RootElement.Alignment = CType(resources.GetObject("rlcFiles.RootElement.Alignment"), System.Drawing.ContentAlignment)
        Me.rlcFiles.RootElement.AngleTransform = CType(resources.GetObject("rlcFiles.RootElement.AngleTransform"), Single)
        Me.rlcFiles.RootElement.FlipText = CType(resources.GetObject("rlcFiles.RootElement.FlipText"), Boolean)
        Dim margin3 As System.Windows.Forms.Padding = Nothing
        Dim resources3 As Object = resources.GetObject("rlcFiles.RootElement.Margin")
        If resources3 IsNot Nothing Then
            margin3 = CType(resources3, System.Windows.Forms.Padding)
        End If
        Me.rlcFiles.RootElement.Margin = margin3
        Me.rlcFiles.RootElement.Text = resources.GetString("rlcFiles.RootElement.Text")
        Me.rlcFiles.RootElement.TextOrientation = CType(resources.GetObject("rlcFiles.RootElement.TextOrientation"), System.Windows.Forms.Orientation)
        Me.rlcFiles.SelectionMode = System.Windows.Forms.SelectionMode.MultiSimple
        Me.rlcFiles.ThemeName = "Office2010Black"
        '
        'rfDeviceGraphicsList
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.ControlBox = False
        Me.Controls.Add(Me.rlcFiles)
        Me.Controls.Add(Me.rtpEnd)
        Me.Controls.Add(Me.rdtpStart)
        Me.Controls.Add(Me.rtpStart)
        Me.Controls.Add(Me.rbAddGraphic)
        Me.Controls.Add(Me.rlcGraphics)
        Me.Controls.Add(Me.pbCancel)
        Me.Controls.Add(Me.pbAccept)
        Me.Controls.Add(Me.rddlDevice)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Name = "rfDeviceGraphicsList"
        '
        '
        '
        Me.RootElement.AccessibleDescription = resources.GetString("rfDeviceGraphicsList.RootElement.AccessibleDescription")
        Me.RootElement.AccessibleName = resources.GetString("rfDeviceGraphicsList.RootElement.AccessibleName")
        Me.RootElement.Alignment = CType(resources.GetObject("rfDeviceGraphicsList.RootElement.Alignment"), System.Drawing.ContentAlignment)
        Me.RootElement.AngleTransform = CType(resources.GetObject("rfDeviceGraphicsList.RootElement.AngleTransform"), Single)
        Me.RootElement.ApplyShapeToControl = True
        Me.RootElement.FlipText = CType(resources.GetObject("rfDeviceGraphicsList.RootElement.FlipText"), Boolean)
        Dim margin4 As System.Windows.Forms.Padding = Nothing
        Dim resources4 As Object = resources.GetObject("rfDeviceGraphicsList.RootElement.Margin")
        If resources4 IsNot Nothing Then
            margin4 = CType(resources4, System.Windows.Forms.Padding)
        End If
        Me.RootElement.Margin = margin4
        Me.RootElement.Text = resources.GetString("rfDeviceGraphicsList.RootElement.Text")
        Me.RootElement.TextOrientation = CType(resources.GetObject("rfDeviceGraphicsList.RootElement.TextOrientation"), System.Windows.Forms.Orientation)
        Me.ThemeName = "Office2010Black"
        Me.TopMost = True
        CType(Me.rddlDevice, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pbCancel, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pbAccept, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.rlcGraphics, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.rbAddGraphic, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.rtpStart, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.rdtpStart, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.rtpEnd, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.rlcFiles, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Office2010BlackTheme1 As Telerik.WinControls.Themes.Office2010BlackTheme
    Friend WithEvents rddlDevice As Telerik.WinControls.UI.RadDropDownList
    Friend WithEvents pbCancel As System.Windows.Forms.PictureBox
    Friend WithEvents pbAccept As System.Windows.Forms.PictureBox
    Friend WithEvents ttMain As System.Windows.Forms.ToolTip
    Friend WithEvents rlcGraphics As Telerik.WinControls.UI.RadListControl
    Friend WithEvents rbAddGraphic As Telerik.WinControls.UI.RadButton
    Friend WithEvents rtpStart As Telerik.WinControls.UI.RadTimePicker
    Friend WithEvents rtpEnd As Telerik.WinControls.UI.RadTimePicker
    Friend WithEvents rdtpStart As Telerik.WinControls.UI.RadDateTimePicker
    Friend WithEvents rlcFiles As Telerik.WinControls.UI.RadListControl
End Class
