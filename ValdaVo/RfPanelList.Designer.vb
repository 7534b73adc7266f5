<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class RfPanelList
    Inherits Telerik.WinControls.UI.RadForm

    'Form esegue l'override del metodo Dispose per pulire l'elenco dei componenti.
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
    Private components As System.ComponentModel.IContainer

    'NOTA: la procedura che segue è richiesta da Progettazione Windows Form
    'Può essere modificata in Progettazione Windows Form.  
    'Non modificarla mediante l'editor del codice.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(RfPanelList))
        Me.Office2010BlackTheme1 = New Telerik.WinControls.Themes.Office2010BlackTheme()
        Me.rlIP = New Telerik.WinControls.UI.RadLabel()
        Me.rtbIP = New Telerik.WinControls.UI.RadTextBox()
        Me.rddlDevice = New Telerik.WinControls.UI.RadDropDownList()
        Me.pbCancel = New System.Windows.Forms.PictureBox()
        Me.pbAccept = New System.Windows.Forms.PictureBox()
        Me.ttMain = New System.Windows.Forms.ToolTip(Me.components)
        Me.rbIPSet = New Telerik.WinControls.UI.RadButton()
        Me.rbService = New Telerik.WinControls.UI.RadButton()
        Me.rbRestore = New Telerik.WinControls.UI.RadButton()
        Me.rtbGateway = New Telerik.WinControls.UI.RadTextBox()
        Me.rlGateway = New Telerik.WinControls.UI.RadLabel()
        Me.rtbNetMask = New Telerik.WinControls.UI.RadTextBox()
        Me.rlNetMask = New Telerik.WinControls.UI.RadLabel()
        Me.rtbPassword = New Telerik.WinControls.UI.RadTextBox()
        Me.rlPassword = New Telerik.WinControls.UI.RadLabel()
        CType(Me.rlIP, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.rtbIP, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.rddlDevice, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pbCancel, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pbAccept, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.rbIPSet, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.rbService, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.rbRestore, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.rtbGateway, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.rlGateway, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.rtbNetMask, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.rlNetMask, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.rtbPassword, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.rlPassword, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'rlIP
        '
        resources.ApplyResources(Me.rlIP, "rlIP")
        Me.rlIP.Name = "rlIP"
        '
        'rlIP.RootElement
        '
        Me.rlIP.RootElement.AccessibleDescription = resources.GetString("rlIP.RootElement.AccessibleDescription")
        Me.rlIP.RootElement.AccessibleName = resources.GetString("rlIP.RootElement.AccessibleName")
        Me.rlIP.RootElement.Alignment = CType(resources.GetObject("rlIP.RootElement.Alignment"), System.Drawing.ContentAlignment)
        Me.rlIP.RootElement.AngleTransform = CType(resources.GetObject("rlIP.RootElement.AngleTransform"), Single)
        Me.rlIP.RootElement.FlipText = CType(resources.GetObject("rlIP.RootElement.FlipText"), Boolean)
        Me.rlIP.RootElement.Margin = CType(resources.GetObject("rlIP.RootElement.Margin"), System.Windows.Forms.Padding)
        Me.rlIP.RootElement.Text = resources.GetString("rlIP.RootElement.Text")
        Me.rlIP.RootElement.TextOrientation = CType(resources.GetObject("rlIP.RootElement.TextOrientation"), System.Windows.Forms.Orientation)
        '
        'rtbIP
        '
        resources.ApplyResources(Me.rtbIP, "rtbIP")
        Me.rtbIP.Name = "rtbIP"
        '
        'rtbIP.RootElement
        '
        Me.rtbIP.RootElement.AccessibleDescription = resources.GetString("rtbIP.RootElement.AccessibleDescription")
        Me.rtbIP.RootElement.AccessibleName = resources.GetString("rtbIP.RootElement.AccessibleName")
        Me.rtbIP.RootElement.Alignment = CType(resources.GetObject("rtbIP.RootElement.Alignment"), System.Drawing.ContentAlignment)
        Me.rtbIP.RootElement.AngleTransform = CType(resources.GetObject("rtbIP.RootElement.AngleTransform"), Single)
        Me.rtbIP.RootElement.FlipText = CType(resources.GetObject("rtbIP.RootElement.FlipText"), Boolean)
        Me.rtbIP.RootElement.Margin = CType(resources.GetObject("rtbIP.RootElement.Margin"), System.Windows.Forms.Padding)
        Me.rtbIP.RootElement.Text = resources.GetString("rtbIP.RootElement.Text")
        Me.rtbIP.RootElement.TextOrientation = CType(resources.GetObject("rtbIP.RootElement.TextOrientation"), System.Windows.Forms.Orientation)
        Me.rtbIP.TabStop = False
        Me.rtbIP.ThemeName = "Office2010Black"
        '
        'rddlDevice
        '
        resources.ApplyResources(Me.rddlDevice, "rddlDevice")
        Me.rddlDevice.Name = "rddlDevice"
        '
        'rddlDevice.RootElement
        '
        Me.rddlDevice.RootElement.AccessibleDescription = resources.GetString("rddlDevice.RootElement.AccessibleDescription")
        Me.rddlDevice.RootElement.AccessibleName = resources.GetString("rddlDevice.RootElement.AccessibleName")
        Me.rddlDevice.RootElement.Alignment = CType(resources.GetObject("rddlDevice.RootElement.Alignment"), System.Drawing.ContentAlignment)
        Me.rddlDevice.RootElement.AngleTransform = CType(resources.GetObject("rddlDevice.RootElement.AngleTransform"), Single)
        Me.rddlDevice.RootElement.FlipText = CType(resources.GetObject("rddlDevice.RootElement.FlipText"), Boolean)
        Me.rddlDevice.RootElement.Margin = CType(resources.GetObject("rddlDevice.RootElement.Margin"), System.Windows.Forms.Padding)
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
        'rbIPSet
        '
        resources.ApplyResources(Me.rbIPSet, "rbIPSet")
        Me.rbIPSet.Name = "rbIPSet"
        '
        'rbIPSet.RootElement
        '
        Me.rbIPSet.RootElement.AccessibleDescription = resources.GetString("rbIPSet.RootElement.AccessibleDescription")
        Me.rbIPSet.RootElement.AccessibleName = resources.GetString("rbIPSet.RootElement.AccessibleName")
        Me.rbIPSet.RootElement.Alignment = CType(resources.GetObject("rbIPSet.RootElement.Alignment"), System.Drawing.ContentAlignment)
        Me.rbIPSet.RootElement.AngleTransform = CType(resources.GetObject("rbIPSet.RootElement.AngleTransform"), Single)
        Me.rbIPSet.RootElement.FlipText = CType(resources.GetObject("rbIPSet.RootElement.FlipText"), Boolean)
        Me.rbIPSet.RootElement.Margin = CType(resources.GetObject("rbIPSet.RootElement.Margin"), System.Windows.Forms.Padding)
        Me.rbIPSet.RootElement.Text = resources.GetString("rbIPSet.RootElement.Text")
        Me.rbIPSet.RootElement.TextOrientation = CType(resources.GetObject("rbIPSet.RootElement.TextOrientation"), System.Windows.Forms.Orientation)
        Me.rbIPSet.ThemeName = "Office2010Black"
        Me.ttMain.SetToolTip(Me.rbIPSet, resources.GetString("rbIPSet.ToolTip"))
        '
        'rbService
        '
        resources.ApplyResources(Me.rbService, "rbService")
        Me.rbService.Image = My.Resources.Resources.Configura_small
        Me.rbService.Name = "rbService"
        '
        'rbService.RootElement
        '
        Me.rbService.RootElement.AccessibleDescription = resources.GetString("rbService.RootElement.AccessibleDescription")
        Me.rbService.RootElement.AccessibleName = resources.GetString("rbService.RootElement.AccessibleName")
        Me.rbService.RootElement.Alignment = CType(resources.GetObject("rbService.RootElement.Alignment"), System.Drawing.ContentAlignment)
        Me.rbService.RootElement.AngleTransform = CType(resources.GetObject("rbService.RootElement.AngleTransform"), Single)
        Me.rbService.RootElement.FlipText = CType(resources.GetObject("rbService.RootElement.FlipText"), Boolean)
        Me.rbService.RootElement.Margin = CType(resources.GetObject("rbService.RootElement.Margin"), System.Windows.Forms.Padding)
        Me.rbService.RootElement.Text = resources.GetString("rbService.RootElement.Text")
        Me.rbService.RootElement.TextOrientation = CType(resources.GetObject("rbService.RootElement.TextOrientation"), System.Windows.Forms.Orientation)
        Me.rbService.ThemeName = "Office2010Black"
        Me.ttMain.SetToolTip(Me.rbService, resources.GetString("rbService.ToolTip"))
        '
        'rbRestore
        '
        resources.ApplyResources(Me.rbRestore, "rbRestore")
        Me.rbRestore.Image = My.Resources.Resources.restore
        Me.rbRestore.Name = "rbRestore"
        '
        'rbRestore.RootElement
        '
        Me.rbRestore.RootElement.AccessibleDescription = resources.GetString("rbRestore.RootElement.AccessibleDescription")
        Me.rbRestore.RootElement.AccessibleName = resources.GetString("rbRestore.RootElement.AccessibleName")
        Me.rbRestore.RootElement.Alignment = CType(resources.GetObject("rbRestore.RootElement.Alignment"), System.Drawing.ContentAlignment)
        Me.rbRestore.RootElement.AngleTransform = CType(resources.GetObject("rbRestore.RootElement.AngleTransform"), Single)
        Me.rbRestore.RootElement.FlipText = CType(resources.GetObject("rbRestore.RootElement.FlipText"), Boolean)
        Me.rbRestore.RootElement.Margin = CType(resources.GetObject("rbRestore.RootElement.Margin"), System.Windows.Forms.Padding)
        Me.rbRestore.RootElement.Text = resources.GetString("rbRestore.RootElement.Text")
        Me.rbRestore.RootElement.TextOrientation = CType(resources.GetObject("rbRestore.RootElement.TextOrientation"), System.Windows.Forms.Orientation)
        Me.rbRestore.ThemeName = "Office2010Black"
        Me.ttMain.SetToolTip(Me.rbRestore, resources.GetString("rbRestore.ToolTip"))
        '
        'rtbGateway
        '
        resources.ApplyResources(Me.rtbGateway, "rtbGateway")
        Me.rtbGateway.Name = "rtbGateway"
        '
        'rtbGateway.RootElement
        '
        Me.rtbGateway.RootElement.AccessibleDescription = resources.GetString("rtbGateway.RootElement.AccessibleDescription")
        Me.rtbGateway.RootElement.AccessibleName = resources.GetString("rtbGateway.RootElement.AccessibleName")
        Me.rtbGateway.RootElement.Alignment = CType(resources.GetObject("rtbGateway.RootElement.Alignment"), System.Drawing.ContentAlignment)
        Me.rtbGateway.RootElement.AngleTransform = CType(resources.GetObject("rtbGateway.RootElement.AngleTransform"), Single)
        Me.rtbGateway.RootElement.FlipText = CType(resources.GetObject("rtbGateway.RootElement.FlipText"), Boolean)
        Me.rtbGateway.RootElement.Margin = CType(resources.GetObject("rtbGateway.RootElement.Margin"), System.Windows.Forms.Padding)
        Me.rtbGateway.RootElement.Text = resources.GetString("rtbGateway.RootElement.Text")
        Me.rtbGateway.RootElement.TextOrientation = CType(resources.GetObject("rtbGateway.RootElement.TextOrientation"), System.Windows.Forms.Orientation)
        Me.rtbGateway.TabStop = False
        Me.rtbGateway.ThemeName = "Office2010Black"
        '
        'rlGateway
        '
        resources.ApplyResources(Me.rlGateway, "rlGateway")
        Me.rlGateway.Name = "rlGateway"
        '
        'rlGateway.RootElement
        '
        Me.rlGateway.RootElement.AccessibleDescription = resources.GetString("rlGateway.RootElement.AccessibleDescription")
        Me.rlGateway.RootElement.AccessibleName = resources.GetString("rlGateway.RootElement.AccessibleName")
        Me.rlGateway.RootElement.Alignment = CType(resources.GetObject("rlGateway.RootElement.Alignment"), System.Drawing.ContentAlignment)
        Me.rlGateway.RootElement.AngleTransform = CType(resources.GetObject("rlGateway.RootElement.AngleTransform"), Single)
        Me.rlGateway.RootElement.FlipText = CType(resources.GetObject("rlGateway.RootElement.FlipText"), Boolean)
        Me.rlGateway.RootElement.Margin = CType(resources.GetObject("rlGateway.RootElement.Margin"), System.Windows.Forms.Padding)
        Me.rlGateway.RootElement.Text = resources.GetString("rlGateway.RootElement.Text")
        Me.rlGateway.RootElement.TextOrientation = CType(resources.GetObject("rlGateway.RootElement.TextOrientation"), System.Windows.Forms.Orientation)
        '
        'rtbNetMask
        '
        resources.ApplyResources(Me.rtbNetMask, "rtbNetMask")
        Me.rtbNetMask.Name = "rtbNetMask"
        '
        'rtbNetMask.RootElement
        '
        Me.rtbNetMask.RootElement.AccessibleDescription = resources.GetString("rtbNetMask.RootElement.AccessibleDescription")
        Me.rtbNetMask.RootElement.AccessibleName = resources.GetString("rtbNetMask.RootElement.AccessibleName")
        Me.rtbNetMask.RootElement.Alignment = CType(resources.GetObject("rtbNetMask.RootElement.Alignment"), System.Drawing.ContentAlignment)
        Me.rtbNetMask.RootElement.AngleTransform = CType(resources.GetObject("rtbNetMask.RootElement.AngleTransform"), Single)
        Me.rtbNetMask.RootElement.FlipText = CType(resources.GetObject("rtbNetMask.RootElement.FlipText"), Boolean)
        Me.rtbNetMask.RootElement.Margin = CType(resources.GetObject("rtbNetMask.RootElement.Margin"), System.Windows.Forms.Padding)
        Me.rtbNetMask.RootElement.Text = resources.GetString("rtbNetMask.RootElement.Text")
        Me.rtbNetMask.RootElement.TextOrientation = CType(resources.GetObject("rtbNetMask.RootElement.TextOrientation"), System.Windows.Forms.Orientation)
        Me.rtbNetMask.TabStop = False
        Me.rtbNetMask.ThemeName = "Office2010Black"
        '
        'rlNetMask
        '
        resources.ApplyResources(Me.rlNetMask, "rlNetMask")
        Me.rlNetMask.Name = "rlNetMask"
        '
        'rlNetMask.RootElement
        '
        Me.rlNetMask.RootElement.AccessibleDescription = resources.GetString("rlNetMask.RootElement.AccessibleDescription")
        Me.rlNetMask.RootElement.AccessibleName = resources.GetString("rlNetMask.RootElement.AccessibleName")
        Me.rlNetMask.RootElement.Alignment = CType(resources.GetObject("rlNetMask.RootElement.Alignment"), System.Drawing.ContentAlignment)
        Me.rlNetMask.RootElement.AngleTransform = CType(resources.GetObject("rlNetMask.RootElement.AngleTransform"), Single)
        Me.rlNetMask.RootElement.FlipText = CType(resources.GetObject("rlNetMask.RootElement.FlipText"), Boolean)
        Me.rlNetMask.RootElement.Margin = CType(resources.GetObject("rlNetMask.RootElement.Margin"), System.Windows.Forms.Padding)
        Me.rlNetMask.RootElement.Text = resources.GetString("rlNetMask.RootElement.Text")
        Me.rlNetMask.RootElement.TextOrientation = CType(resources.GetObject("rlNetMask.RootElement.TextOrientation"), System.Windows.Forms.Orientation)
        '
        'rtbPassword
        '
        resources.ApplyResources(Me.rtbPassword, "rtbPassword")
        Me.rtbPassword.Name = "rtbPassword"
        Me.rtbPassword.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        '
        'rtbPassword.RootElement
        '
        Me.rtbPassword.RootElement.AccessibleDescription = resources.GetString("rtbPassword.RootElement.AccessibleDescription")
        Me.rtbPassword.RootElement.AccessibleName = resources.GetString("rtbPassword.RootElement.AccessibleName")
        Me.rtbPassword.RootElement.Alignment = CType(resources.GetObject("rtbPassword.RootElement.Alignment"), System.Drawing.ContentAlignment)
        Me.rtbPassword.RootElement.AngleTransform = CType(resources.GetObject("rtbPassword.RootElement.AngleTransform"), Single)
        Me.rtbPassword.RootElement.FlipText = CType(resources.GetObject("rtbPassword.RootElement.FlipText"), Boolean)
        Me.rtbPassword.RootElement.Margin = CType(resources.GetObject("rtbPassword.RootElement.Margin"), System.Windows.Forms.Padding)
        Me.rtbPassword.RootElement.Text = resources.GetString("rtbPassword.RootElement.Text")
        Me.rtbPassword.RootElement.TextOrientation = CType(resources.GetObject("rtbPassword.RootElement.TextOrientation"), System.Windows.Forms.Orientation)
        Me.rtbPassword.TabStop = False
        Me.rtbPassword.ThemeName = "Office2010Black"
        '
        'rlPassword
        '
        resources.ApplyResources(Me.rlPassword, "rlPassword")
        Me.rlPassword.Name = "rlPassword"
        '
        'rlPassword.RootElement
        '
        Me.rlPassword.RootElement.AccessibleDescription = resources.GetString("rlPassword.RootElement.AccessibleDescription")
        Me.rlPassword.RootElement.AccessibleName = resources.GetString("rlPassword.RootElement.AccessibleName")
        Me.rlPassword.RootElement.Alignment = CType(resources.GetObject("rlPassword.RootElement.Alignment"), System.Drawing.ContentAlignment)
        Me.rlPassword.RootElement.AngleTransform = CType(resources.GetObject("rlPassword.RootElement.AngleTransform"), Single)
        Me.rlPassword.RootElement.FlipText = CType(resources.GetObject("rlPassword.RootElement.FlipText"), Boolean)
        Me.rlPassword.RootElement.Margin = CType(resources.GetObject("rlPassword.RootElement.Margin"), System.Windows.Forms.Padding)
        Me.rlPassword.RootElement.Text = resources.GetString("rlPassword.RootElement.Text")
        Me.rlPassword.RootElement.TextOrientation = CType(resources.GetObject("rlPassword.RootElement.TextOrientation"), System.Windows.Forms.Orientation)
        '
        'RfPanelList
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.ControlBox = False
        Me.Controls.Add(Me.rtbPassword)
        Me.Controls.Add(Me.rlPassword)
        Me.Controls.Add(Me.rbRestore)
        Me.Controls.Add(Me.rbService)
        Me.Controls.Add(Me.rbIPSet)
        Me.Controls.Add(Me.rtbNetMask)
        Me.Controls.Add(Me.rlNetMask)
        Me.Controls.Add(Me.rtbGateway)
        Me.Controls.Add(Me.rlGateway)
        Me.Controls.Add(Me.pbCancel)
        Me.Controls.Add(Me.pbAccept)
        Me.Controls.Add(Me.rddlDevice)
        Me.Controls.Add(Me.rtbIP)
        Me.Controls.Add(Me.rlIP)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Name = "RfPanelList"
        '
        'RfPanelList.RootElement
        '
        Me.RootElement.AccessibleDescription = resources.GetString("RfPanelList.RootElement.AccessibleDescription")
        Me.RootElement.AccessibleName = resources.GetString("RfPanelList.RootElement.AccessibleName")
        Me.RootElement.Alignment = CType(resources.GetObject("RfPanelList.RootElement.Alignment"), System.Drawing.ContentAlignment)
        Me.RootElement.AngleTransform = CType(resources.GetObject("RfPanelList.RootElement.AngleTransform"), Single)
        Me.RootElement.ApplyShapeToControl = True
        Me.RootElement.FlipText = CType(resources.GetObject("RfPanelList.RootElement.FlipText"), Boolean)
        Me.RootElement.Margin = CType(resources.GetObject("RfPanelList.RootElement.Margin"), System.Windows.Forms.Padding)
        Me.RootElement.Text = resources.GetString("RfPanelList.RootElement.Text")
        Me.RootElement.TextOrientation = CType(resources.GetObject("RfPanelList.RootElement.TextOrientation"), System.Windows.Forms.Orientation)
        Me.ThemeName = "Office2010Black"
        Me.TopMost = True
        CType(Me.rlIP, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.rtbIP, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.rddlDevice, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pbCancel, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pbAccept, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.rbIPSet, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.rbService, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.rbRestore, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.rtbGateway, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.rlGateway, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.rtbNetMask, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.rlNetMask, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.rtbPassword, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.rlPassword, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Office2010BlackTheme1 As Telerik.WinControls.Themes.Office2010BlackTheme
    Friend WithEvents rlIP As Telerik.WinControls.UI.RadLabel
    Friend WithEvents rtbIP As Telerik.WinControls.UI.RadTextBox
    Friend WithEvents rddlDevice As Telerik.WinControls.UI.RadDropDownList
    Friend WithEvents pbCancel As System.Windows.Forms.PictureBox
    Friend WithEvents pbAccept As System.Windows.Forms.PictureBox
    Friend WithEvents ttMain As System.Windows.Forms.ToolTip
    Friend WithEvents rtbGateway As Telerik.WinControls.UI.RadTextBox
    Friend WithEvents rlGateway As Telerik.WinControls.UI.RadLabel
    Friend WithEvents rtbNetMask As Telerik.WinControls.UI.RadTextBox
    Friend WithEvents rlNetMask As Telerik.WinControls.UI.RadLabel
    Friend WithEvents rbIPSet As Telerik.WinControls.UI.RadButton
    Friend WithEvents rbService As Telerik.WinControls.UI.RadButton
    Friend WithEvents rbRestore As Telerik.WinControls.UI.RadButton
    Friend WithEvents rtbPassword As Telerik.WinControls.UI.RadTextBox
    Friend WithEvents rlPassword As Telerik.WinControls.UI.RadLabel
End Class
