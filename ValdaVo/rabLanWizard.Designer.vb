<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class rabLanWizard
    Inherits Telerik.WinControls.UI.RadForm

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(rabLanWizard))
        Me.Office2010BlackTheme1 = New Telerik.WinControls.Themes.Office2010BlackTheme()
        Me.rpConfigure = New Telerik.WinControls.UI.RadPanel()
        Me.labError = New System.Windows.Forms.Label()
        Me.rcbNewDevices = New Telerik.WinControls.UI.RadCheckBox()
        Me.labSearchLan = New System.Windows.Forms.Label()
        Me.pbExit = New System.Windows.Forms.PictureBox()
        Me.pbAccept = New System.Windows.Forms.PictureBox()
        Me.labDisplay = New System.Windows.Forms.Label()
        Me.rpConnect = New Telerik.WinControls.UI.RadPanel()
        Me.pbCancel = New System.Windows.Forms.PictureBox()
        Me.pbConnected = New System.Windows.Forms.PictureBox()
        Me.labConnect = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.PictureBox6 = New System.Windows.Forms.PictureBox()
        Me.PictureBox5 = New System.Windows.Forms.PictureBox()
        Me.PictureBox4 = New System.Windows.Forms.PictureBox()
        Me.PictureBox3 = New System.Windows.Forms.PictureBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.PictureBox2 = New System.Windows.Forms.PictureBox()
        Me.labConf2 = New System.Windows.Forms.Label()
        Me.labConf1 = New System.Windows.Forms.Label()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        CType(Me.rpConfigure, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.rpConfigure.SuspendLayout()
        CType(Me.rcbNewDevices, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pbExit, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pbAccept, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.rpConnect, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.rpConnect.SuspendLayout()
        CType(Me.pbCancel, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pbConnected, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox6, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox5, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox4, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'rpConfigure
        '
        Me.rpConfigure.Controls.Add(Me.labError)
        Me.rpConfigure.Controls.Add(Me.rcbNewDevices)
        Me.rpConfigure.Controls.Add(Me.labSearchLan)
        Me.rpConfigure.Controls.Add(Me.pbExit)
        Me.rpConfigure.Controls.Add(Me.pbAccept)
        Me.rpConfigure.Controls.Add(Me.labDisplay)
        resources.ApplyResources(Me.rpConfigure, "rpConfigure")
        Me.rpConfigure.Name = "rpConfigure"
        Me.rpConfigure.RootElement.AccessibleDescription = resources.GetString("rpConfigure.RootElement.AccessibleDescription")
        Me.rpConfigure.RootElement.AccessibleName = resources.GetString("rpConfigure.RootElement.AccessibleName")
        Me.rpConfigure.RootElement.Alignment = CType(resources.GetObject("rpConfigure.RootElement.Alignment"), System.Drawing.ContentAlignment)
        Me.rpConfigure.RootElement.AngleTransform = CType(resources.GetObject("rpConfigure.RootElement.AngleTransform"), Single)
        Me.rpConfigure.RootElement.FlipText = CType(resources.GetObject("rpConfigure.RootElement.FlipText"), Boolean)
        Me.rpConfigure.RootElement.Margin = CType(resources.GetObject("rpConfigure.RootElement.Margin"), System.Windows.Forms.Padding)
        Me.rpConfigure.RootElement.Text = resources.GetString("rpConfigure.RootElement.Text")
        Me.rpConfigure.RootElement.TextOrientation = CType(resources.GetObject("rpConfigure.RootElement.TextOrientation"), System.Windows.Forms.Orientation)
        '
        'labError
        '
        resources.ApplyResources(Me.labError, "labError")
        Me.labError.ForeColor = System.Drawing.Color.Red
        Me.labError.Name = "labError"
        '
        'rcbNewDevices
        '
        resources.ApplyResources(Me.rcbNewDevices, "rcbNewDevices")
        Me.rcbNewDevices.Name = "rcbNewDevices"
        Me.rcbNewDevices.RootElement.AccessibleDescription = resources.GetString("rcbNewDevices.RootElement.AccessibleDescription")
        Me.rcbNewDevices.RootElement.AccessibleName = resources.GetString("rcbNewDevices.RootElement.AccessibleName")
        Me.rcbNewDevices.RootElement.Alignment = CType(resources.GetObject("rcbNewDevices.RootElement.Alignment"), System.Drawing.ContentAlignment)
        Me.rcbNewDevices.RootElement.AngleTransform = CType(resources.GetObject("rcbNewDevices.RootElement.AngleTransform"), Single)
        Me.rcbNewDevices.RootElement.FlipText = CType(resources.GetObject("rcbNewDevices.RootElement.FlipText"), Boolean)
        Me.rcbNewDevices.RootElement.Margin = CType(resources.GetObject("rcbNewDevices.RootElement.Margin"), System.Windows.Forms.Padding)
        Me.rcbNewDevices.RootElement.Text = resources.GetString("rcbNewDevices.RootElement.Text")
        Me.rcbNewDevices.RootElement.TextOrientation = CType(resources.GetObject("rcbNewDevices.RootElement.TextOrientation"), System.Windows.Forms.Orientation)
        Me.rcbNewDevices.ToggleState = Telerik.WinControls.Enumerations.ToggleState.On
        '
        'labSearchLan
        '
        resources.ApplyResources(Me.labSearchLan, "labSearchLan")
        Me.labSearchLan.ForeColor = System.Drawing.Color.Blue
        Me.labSearchLan.Name = "labSearchLan"
        '
        'pbExit
        '
        Me.pbExit.BackColor = System.Drawing.Color.WhiteSmoke
        resources.ApplyResources(Me.pbExit, "pbExit")
        Me.pbExit.Name = "pbExit"
        Me.pbExit.TabStop = False
        '
        'pbAccept
        '
        Me.pbAccept.BackColor = System.Drawing.Color.WhiteSmoke
        resources.ApplyResources(Me.pbAccept, "pbAccept")
        Me.pbAccept.Name = "pbAccept"
        Me.pbAccept.TabStop = False
        '
        'labDisplay
        '
        resources.ApplyResources(Me.labDisplay, "labDisplay")
        Me.labDisplay.ForeColor = System.Drawing.Color.DarkGreen
        Me.labDisplay.Name = "labDisplay"
        '
        'rpConnect
        '
        Me.rpConnect.Controls.Add(Me.pbCancel)
        Me.rpConnect.Controls.Add(Me.pbConnected)
        Me.rpConnect.Controls.Add(Me.labConnect)
        Me.rpConnect.Controls.Add(Me.Label5)
        Me.rpConnect.Controls.Add(Me.PictureBox6)
        Me.rpConnect.Controls.Add(Me.PictureBox5)
        Me.rpConnect.Controls.Add(Me.PictureBox4)
        Me.rpConnect.Controls.Add(Me.PictureBox3)
        Me.rpConnect.Controls.Add(Me.Label4)
        Me.rpConnect.Controls.Add(Me.Label3)
        Me.rpConnect.Controls.Add(Me.PictureBox2)
        Me.rpConnect.Controls.Add(Me.labConf2)
        Me.rpConnect.Controls.Add(Me.labConf1)
        Me.rpConnect.Controls.Add(Me.PictureBox1)
        resources.ApplyResources(Me.rpConnect, "rpConnect")
        Me.rpConnect.Name = "rpConnect"
        Me.rpConnect.RootElement.AccessibleDescription = resources.GetString("rpConnect.RootElement.AccessibleDescription")
        Me.rpConnect.RootElement.AccessibleName = resources.GetString("rpConnect.RootElement.AccessibleName")
        Me.rpConnect.RootElement.Alignment = CType(resources.GetObject("rpConnect.RootElement.Alignment"), System.Drawing.ContentAlignment)
        Me.rpConnect.RootElement.AngleTransform = CType(resources.GetObject("rpConnect.RootElement.AngleTransform"), Single)
        Me.rpConnect.RootElement.FlipText = CType(resources.GetObject("rpConnect.RootElement.FlipText"), Boolean)
        Me.rpConnect.RootElement.Margin = CType(resources.GetObject("rpConnect.RootElement.Margin"), System.Windows.Forms.Padding)
        Me.rpConnect.RootElement.Text = resources.GetString("rpConnect.RootElement.Text")
        Me.rpConnect.RootElement.TextOrientation = CType(resources.GetObject("rpConnect.RootElement.TextOrientation"), System.Windows.Forms.Orientation)
        '
        'pbCancel
        '
        Me.pbCancel.BackColor = System.Drawing.Color.WhiteSmoke
        resources.ApplyResources(Me.pbCancel, "pbCancel")
        Me.pbCancel.Name = "pbCancel"
        Me.pbCancel.TabStop = False
        '
        'pbConnected
        '
        Me.pbConnected.BackColor = System.Drawing.Color.WhiteSmoke
        resources.ApplyResources(Me.pbConnected, "pbConnected")
        Me.pbConnected.Name = "pbConnected"
        Me.pbConnected.TabStop = False
        '
        'labConnect
        '
        resources.ApplyResources(Me.labConnect, "labConnect")
        Me.labConnect.ForeColor = System.Drawing.Color.Blue
        Me.labConnect.Name = "labConnect"
        '
        'Label5
        '
        resources.ApplyResources(Me.Label5, "Label5")
        Me.Label5.Name = "Label5"
        '
        'PictureBox6
        '
        Me.PictureBox6.Image = My.Resources.Resources.switch
        resources.ApplyResources(Me.PictureBox6, "PictureBox6")
        Me.PictureBox6.Name = "PictureBox6"
        Me.PictureBox6.TabStop = False
        '
        'PictureBox5
        '
        Me.PictureBox5.Image = My.Resources.Resources.ilife
        resources.ApplyResources(Me.PictureBox5, "PictureBox5")
        Me.PictureBox5.Name = "PictureBox5"
        Me.PictureBox5.TabStop = False
        '
        'PictureBox4
        '
        Me.PictureBox4.Image = My.Resources.Resources.ilife
        resources.ApplyResources(Me.PictureBox4, "PictureBox4")
        Me.PictureBox4.Name = "PictureBox4"
        Me.PictureBox4.TabStop = False
        '
        'PictureBox3
        '
        Me.PictureBox3.Image = My.Resources.Resources.ilife
        resources.ApplyResources(Me.PictureBox3, "PictureBox3")
        Me.PictureBox3.Name = "PictureBox3"
        Me.PictureBox3.TabStop = False
        '
        'Label4
        '
        resources.ApplyResources(Me.Label4, "Label4")
        Me.Label4.Name = "Label4"
        '
        'Label3
        '
        resources.ApplyResources(Me.Label3, "Label3")
        Me.Label3.Name = "Label3"
        '
        'PictureBox2
        '
        Me.PictureBox2.Image = My.Resources.Resources.tplink_adapter
        resources.ApplyResources(Me.PictureBox2, "PictureBox2")
        Me.PictureBox2.Name = "PictureBox2"
        Me.PictureBox2.TabStop = False
        '
        'labConf2
        '
        resources.ApplyResources(Me.labConf2, "labConf2")
        Me.labConf2.Name = "labConf2"
        '
        'labConf1
        '
        resources.ApplyResources(Me.labConf1, "labConf1")
        Me.labConf1.Name = "labConf1"
        '
        'PictureBox1
        '
        Me.PictureBox1.Image = My.Resources.Resources.tplink_adapter
        resources.ApplyResources(Me.PictureBox1, "PictureBox1")
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.TabStop = False
        '
        'rabLanWizard
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.Controls.Add(Me.rpConfigure)
        Me.Controls.Add(Me.rpConnect)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "rabLanWizard"
        Me.RootElement.AccessibleDescription = resources.GetString("rabLanWizard.RootElement.AccessibleDescription")
        Me.RootElement.AccessibleName = resources.GetString("rabLanWizard.RootElement.AccessibleName")
        Me.RootElement.Alignment = CType(resources.GetObject("rabLanWizard.RootElement.Alignment"), System.Drawing.ContentAlignment)
        Me.RootElement.AngleTransform = CType(resources.GetObject("rabLanWizard.RootElement.AngleTransform"), Single)
        Me.RootElement.ApplyShapeToControl = True
        Me.RootElement.FlipText = CType(resources.GetObject("rabLanWizard.RootElement.FlipText"), Boolean)
        Me.RootElement.Margin = CType(resources.GetObject("rabLanWizard.RootElement.Margin"), System.Windows.Forms.Padding)
        Me.RootElement.Text = resources.GetString("rabLanWizard.RootElement.Text")
        Me.RootElement.TextOrientation = CType(resources.GetObject("rabLanWizard.RootElement.TextOrientation"), System.Windows.Forms.Orientation)
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.ThemeName = "Office2010Black"
        CType(Me.rpConfigure, System.ComponentModel.ISupportInitialize).EndInit()
        Me.rpConfigure.ResumeLayout(False)
        Me.rpConfigure.PerformLayout()
        CType(Me.rcbNewDevices, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pbExit, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pbAccept, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.rpConnect, System.ComponentModel.ISupportInitialize).EndInit()
        Me.rpConnect.ResumeLayout(False)
        Me.rpConnect.PerformLayout()
        CType(Me.pbCancel, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pbConnected, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox6, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox5, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox4, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents Office2010BlackTheme1 As Telerik.WinControls.Themes.Office2010BlackTheme
    Friend WithEvents rpConfigure As Telerik.WinControls.UI.RadPanel
    Friend WithEvents rcbNewDevices As Telerik.WinControls.UI.RadCheckBox
    Friend WithEvents labSearchLan As System.Windows.Forms.Label
    Friend WithEvents pbExit As System.Windows.Forms.PictureBox
    Friend WithEvents pbAccept As System.Windows.Forms.PictureBox
    Friend WithEvents labDisplay As System.Windows.Forms.Label
    Friend WithEvents rpConnect As Telerik.WinControls.UI.RadPanel
    Friend WithEvents pbCancel As System.Windows.Forms.PictureBox
    Friend WithEvents pbConnected As System.Windows.Forms.PictureBox
    Friend WithEvents labConnect As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents PictureBox6 As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBox5 As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBox4 As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBox3 As System.Windows.Forms.PictureBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents PictureBox2 As System.Windows.Forms.PictureBox
    Friend WithEvents labConf2 As System.Windows.Forms.Label
    Friend WithEvents labConf1 As System.Windows.Forms.Label
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents labError As System.Windows.Forms.Label
End Class
