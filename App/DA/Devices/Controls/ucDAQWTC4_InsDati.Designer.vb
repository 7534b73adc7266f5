Namespace DA.Devices.Controls
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ucDAQWTC4_InsDati
    Inherits System.Windows.Forms.UserControl

    'UserControl esegue l'override del metodo Dispose per pulire l'elenco dei componenti.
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ucDAQWTC4_InsDati))
        Me.rlTitle = New Telerik.WinControls.UI.RadLabel()
        Me.cdSet = New System.Windows.Forms.ColorDialog()
        Me.ttMain = New System.Windows.Forms.ToolTip(Me.components)
        Me.RadGroupBox1 = New Telerik.WinControls.UI.RadGroupBox()
        Me.labInfo = New System.Windows.Forms.Label()
        Me.rtbRoomTemperature = New Telerik.WinControls.UI.RadTextBox()
        Me.rlRoomTemperature = New Telerik.WinControls.UI.RadLabel()
        Me.rtbTechnician = New Telerik.WinControls.UI.RadTextBox()
        Me.rlTechnician = New Telerik.WinControls.UI.RadLabel()
        Me.rtbAddress = New Telerik.WinControls.UI.RadTextBox()
        Me.rlAddress = New Telerik.WinControls.UI.RadLabel()
        Me.rtbCustomer = New Telerik.WinControls.UI.RadTextBox()
        Me.rlCustomer = New Telerik.WinControls.UI.RadLabel()
        Me.pbCancel = New System.Windows.Forms.PictureBox()
        Me.pbAccept = New System.Windows.Forms.PictureBox()
        Me.Office2010BlackTheme1 = New Telerik.WinControls.Themes.Office2010BlackTheme()
        CType(Me.rlTitle, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RadGroupBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.RadGroupBox1.SuspendLayout()
        CType(Me.rtbRoomTemperature, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.rlRoomTemperature, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.rtbTechnician, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.rlTechnician, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.rtbAddress, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.rlAddress, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.rtbCustomer, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.rlCustomer, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pbCancel, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pbAccept, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'rlTitle
        '
        Me.rlTitle.BackColor = System.Drawing.Color.White
        resources.ApplyResources(Me.rlTitle, "rlTitle")
        Me.rlTitle.ForeColor = System.Drawing.Color.Black
        Me.rlTitle.Name = "rlTitle"
        '
        '
        '
        Me.rlTitle.RootElement.AccessibleDescription = resources.GetString("rlTitle.RootElement.AccessibleDescription")
        Me.rlTitle.RootElement.AccessibleName = resources.GetString("rlTitle.RootElement.AccessibleName")
        Me.rlTitle.RootElement.Alignment = CType(resources.GetObject("rlTitle.RootElement.Alignment"), System.Drawing.ContentAlignment)
        Me.rlTitle.RootElement.AngleTransform = CType(resources.GetObject("rlTitle.RootElement.AngleTransform"), Single)
        Me.rlTitle.RootElement.FlipText = CType(resources.GetObject("rlTitle.RootElement.FlipText"), Boolean)
        Me.rlTitle.RootElement.Margin = CType(resources.GetObject("rlTitle.RootElement.Margin"), System.Windows.Forms.Padding)
        Me.rlTitle.RootElement.Text = resources.GetString("rlTitle.RootElement.Text")
        Me.rlTitle.RootElement.TextOrientation = CType(resources.GetObject("rlTitle.RootElement.TextOrientation"), System.Windows.Forms.Orientation)
        '
        'ttMain
        '
        Me.ttMain.ShowAlways = True
        '
        'RadGroupBox1
        '
        Me.RadGroupBox1.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me.RadGroupBox1.BackColor = System.Drawing.Color.White
        Me.RadGroupBox1.Controls.Add(Me.labInfo)
        Me.RadGroupBox1.Controls.Add(Me.rtbRoomTemperature)
        Me.RadGroupBox1.Controls.Add(Me.rlRoomTemperature)
        Me.RadGroupBox1.Controls.Add(Me.rtbTechnician)
        Me.RadGroupBox1.Controls.Add(Me.rlTechnician)
        Me.RadGroupBox1.Controls.Add(Me.rtbAddress)
        Me.RadGroupBox1.Controls.Add(Me.rlAddress)
        Me.RadGroupBox1.Controls.Add(Me.rtbCustomer)
        Me.RadGroupBox1.Controls.Add(Me.rlCustomer)
        Me.RadGroupBox1.Controls.Add(Me.pbCancel)
        Me.RadGroupBox1.Controls.Add(Me.pbAccept)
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
        'labInfo
        '
        resources.ApplyResources(Me.labInfo, "labInfo")
        Me.labInfo.Name = "labInfo"
        '
        'rtbRoomTemperature
        '
        resources.ApplyResources(Me.rtbRoomTemperature, "rtbRoomTemperature")
        Me.rtbRoomTemperature.Name = "rtbRoomTemperature"
        '
        '
        '
        Me.rtbRoomTemperature.RootElement.AccessibleDescription = resources.GetString("rtbRoomTemperature.RootElement.AccessibleDescription")
        Me.rtbRoomTemperature.RootElement.AccessibleName = resources.GetString("rtbRoomTemperature.RootElement.AccessibleName")
        Me.rtbRoomTemperature.RootElement.Alignment = CType(resources.GetObject("rtbRoomTemperature.RootElement.Alignment"), System.Drawing.ContentAlignment)
        Me.rtbRoomTemperature.RootElement.AngleTransform = CType(resources.GetObject("rtbRoomTemperature.RootElement.AngleTransform"), Single)
        Me.rtbRoomTemperature.RootElement.FlipText = CType(resources.GetObject("rtbRoomTemperature.RootElement.FlipText"), Boolean)
        Me.rtbRoomTemperature.RootElement.Margin = CType(resources.GetObject("rtbRoomTemperature.RootElement.Margin"), System.Windows.Forms.Padding)
        Me.rtbRoomTemperature.RootElement.Text = resources.GetString("rtbRoomTemperature.RootElement.Text")
        Me.rtbRoomTemperature.RootElement.TextOrientation = CType(resources.GetObject("rtbRoomTemperature.RootElement.TextOrientation"), System.Windows.Forms.Orientation)
        Me.rtbRoomTemperature.TabStop = False
        Me.rtbRoomTemperature.ThemeName = "Office2010Black"
        '
        'rlRoomTemperature
        '
        resources.ApplyResources(Me.rlRoomTemperature, "rlRoomTemperature")
        Me.rlRoomTemperature.BackColor = System.Drawing.Color.White
        Me.rlRoomTemperature.ForeColor = System.Drawing.Color.Black
        Me.rlRoomTemperature.Name = "rlRoomTemperature"
        '
        '
        '
        Me.rlRoomTemperature.RootElement.AccessibleDescription = resources.GetString("rlRoomTemperature.RootElement.AccessibleDescription")
        Me.rlRoomTemperature.RootElement.AccessibleName = resources.GetString("rlRoomTemperature.RootElement.AccessibleName")
        Me.rlRoomTemperature.RootElement.Alignment = CType(resources.GetObject("rlRoomTemperature.RootElement.Alignment"), System.Drawing.ContentAlignment)
        Me.rlRoomTemperature.RootElement.AngleTransform = CType(resources.GetObject("rlRoomTemperature.RootElement.AngleTransform"), Single)
        Me.rlRoomTemperature.RootElement.FlipText = CType(resources.GetObject("rlRoomTemperature.RootElement.FlipText"), Boolean)
        Me.rlRoomTemperature.RootElement.Margin = CType(resources.GetObject("rlRoomTemperature.RootElement.Margin"), System.Windows.Forms.Padding)
        Me.rlRoomTemperature.RootElement.Text = resources.GetString("rlRoomTemperature.RootElement.Text")
        Me.rlRoomTemperature.RootElement.TextOrientation = CType(resources.GetObject("rlRoomTemperature.RootElement.TextOrientation"), System.Windows.Forms.Orientation)
        '
        'rtbTechnician
        '
        resources.ApplyResources(Me.rtbTechnician, "rtbTechnician")
        Me.rtbTechnician.Name = "rtbTechnician"
        Me.rtbTechnician.ReadOnly = True
        '
        '
        '
        Me.rtbTechnician.RootElement.AccessibleDescription = resources.GetString("rtbTechnician.RootElement.AccessibleDescription")
        Me.rtbTechnician.RootElement.AccessibleName = resources.GetString("rtbTechnician.RootElement.AccessibleName")
        Me.rtbTechnician.RootElement.Alignment = CType(resources.GetObject("rtbTechnician.RootElement.Alignment"), System.Drawing.ContentAlignment)
        Me.rtbTechnician.RootElement.AngleTransform = CType(resources.GetObject("rtbTechnician.RootElement.AngleTransform"), Single)
        Me.rtbTechnician.RootElement.FlipText = CType(resources.GetObject("rtbTechnician.RootElement.FlipText"), Boolean)
        Me.rtbTechnician.RootElement.Margin = CType(resources.GetObject("rtbTechnician.RootElement.Margin"), System.Windows.Forms.Padding)
        Me.rtbTechnician.RootElement.Text = resources.GetString("rtbTechnician.RootElement.Text")
        Me.rtbTechnician.RootElement.TextOrientation = CType(resources.GetObject("rtbTechnician.RootElement.TextOrientation"), System.Windows.Forms.Orientation)
        Me.rtbTechnician.TabStop = False
        Me.rtbTechnician.ThemeName = "Office2010Black"
        '
        'rlTechnician
        '
        resources.ApplyResources(Me.rlTechnician, "rlTechnician")
        Me.rlTechnician.BackColor = System.Drawing.Color.White
        Me.rlTechnician.ForeColor = System.Drawing.Color.Black
        Me.rlTechnician.Name = "rlTechnician"
        '
        '
        '
        Me.rlTechnician.RootElement.AccessibleDescription = resources.GetString("rlTechnician.RootElement.AccessibleDescription")
        Me.rlTechnician.RootElement.AccessibleName = resources.GetString("rlTechnician.RootElement.AccessibleName")
        Me.rlTechnician.RootElement.Alignment = CType(resources.GetObject("rlTechnician.RootElement.Alignment"), System.Drawing.ContentAlignment)
        Me.rlTechnician.RootElement.AngleTransform = CType(resources.GetObject("rlTechnician.RootElement.AngleTransform"), Single)
        Me.rlTechnician.RootElement.FlipText = CType(resources.GetObject("rlTechnician.RootElement.FlipText"), Boolean)
        Me.rlTechnician.RootElement.Margin = CType(resources.GetObject("rlTechnician.RootElement.Margin"), System.Windows.Forms.Padding)
        Me.rlTechnician.RootElement.Text = resources.GetString("rlTechnician.RootElement.Text")
        Me.rlTechnician.RootElement.TextOrientation = CType(resources.GetObject("rlTechnician.RootElement.TextOrientation"), System.Windows.Forms.Orientation)
        '
        'rtbAddress
        '
        resources.ApplyResources(Me.rtbAddress, "rtbAddress")
        Me.rtbAddress.Name = "rtbAddress"
        '
        '
        '
        Me.rtbAddress.RootElement.AccessibleDescription = resources.GetString("rtbAddress.RootElement.AccessibleDescription")
        Me.rtbAddress.RootElement.AccessibleName = resources.GetString("rtbAddress.RootElement.AccessibleName")
        Me.rtbAddress.RootElement.Alignment = CType(resources.GetObject("rtbAddress.RootElement.Alignment"), System.Drawing.ContentAlignment)
        Me.rtbAddress.RootElement.AngleTransform = CType(resources.GetObject("rtbAddress.RootElement.AngleTransform"), Single)
        Me.rtbAddress.RootElement.FlipText = CType(resources.GetObject("rtbAddress.RootElement.FlipText"), Boolean)
        Me.rtbAddress.RootElement.Margin = CType(resources.GetObject("rtbAddress.RootElement.Margin"), System.Windows.Forms.Padding)
        Me.rtbAddress.RootElement.Text = resources.GetString("rtbAddress.RootElement.Text")
        Me.rtbAddress.RootElement.TextOrientation = CType(resources.GetObject("rtbAddress.RootElement.TextOrientation"), System.Windows.Forms.Orientation)
        Me.rtbAddress.TabStop = False
        Me.rtbAddress.ThemeName = "Office2010Black"
        '
        'rlAddress
        '
        resources.ApplyResources(Me.rlAddress, "rlAddress")
        Me.rlAddress.BackColor = System.Drawing.Color.White
        Me.rlAddress.ForeColor = System.Drawing.Color.Black
        Me.rlAddress.Name = "rlAddress"
        '
        '
        '
        Me.rlAddress.RootElement.AccessibleDescription = resources.GetString("rlAddress.RootElement.AccessibleDescription")
        Me.rlAddress.RootElement.AccessibleName = resources.GetString("rlAddress.RootElement.AccessibleName")
        Me.rlAddress.RootElement.Alignment = CType(resources.GetObject("rlAddress.RootElement.Alignment"), System.Drawing.ContentAlignment)
        Me.rlAddress.RootElement.AngleTransform = CType(resources.GetObject("rlAddress.RootElement.AngleTransform"), Single)
        Me.rlAddress.RootElement.FlipText = CType(resources.GetObject("rlAddress.RootElement.FlipText"), Boolean)
        Me.rlAddress.RootElement.Margin = CType(resources.GetObject("rlAddress.RootElement.Margin"), System.Windows.Forms.Padding)
        Me.rlAddress.RootElement.Text = resources.GetString("rlAddress.RootElement.Text")
        Me.rlAddress.RootElement.TextOrientation = CType(resources.GetObject("rlAddress.RootElement.TextOrientation"), System.Windows.Forms.Orientation)
        '
        'rtbCustomer
        '
        resources.ApplyResources(Me.rtbCustomer, "rtbCustomer")
        Me.rtbCustomer.Name = "rtbCustomer"
        '
        '
        '
        Me.rtbCustomer.RootElement.AccessibleDescription = resources.GetString("rtbCustomer.RootElement.AccessibleDescription")
        Me.rtbCustomer.RootElement.AccessibleName = resources.GetString("rtbCustomer.RootElement.AccessibleName")
        Me.rtbCustomer.RootElement.Alignment = CType(resources.GetObject("rtbCustomer.RootElement.Alignment"), System.Drawing.ContentAlignment)
        Me.rtbCustomer.RootElement.AngleTransform = CType(resources.GetObject("rtbCustomer.RootElement.AngleTransform"), Single)
        Me.rtbCustomer.RootElement.FlipText = CType(resources.GetObject("rtbCustomer.RootElement.FlipText"), Boolean)
        Me.rtbCustomer.RootElement.Margin = CType(resources.GetObject("rtbCustomer.RootElement.Margin"), System.Windows.Forms.Padding)
        Me.rtbCustomer.RootElement.Text = resources.GetString("rtbCustomer.RootElement.Text")
        Me.rtbCustomer.RootElement.TextOrientation = CType(resources.GetObject("rtbCustomer.RootElement.TextOrientation"), System.Windows.Forms.Orientation)
        Me.rtbCustomer.TabStop = False
        Me.rtbCustomer.ThemeName = "Office2010Black"
        '
        'rlCustomer
        '
        resources.ApplyResources(Me.rlCustomer, "rlCustomer")
        Me.rlCustomer.BackColor = System.Drawing.Color.White
        Me.rlCustomer.ForeColor = System.Drawing.Color.Black
        Me.rlCustomer.Name = "rlCustomer"
        '
        '
        '
        Me.rlCustomer.RootElement.AccessibleDescription = resources.GetString("rlCustomer.RootElement.AccessibleDescription")
        Me.rlCustomer.RootElement.AccessibleName = resources.GetString("rlCustomer.RootElement.AccessibleName")
        Me.rlCustomer.RootElement.Alignment = CType(resources.GetObject("rlCustomer.RootElement.Alignment"), System.Drawing.ContentAlignment)
        Me.rlCustomer.RootElement.AngleTransform = CType(resources.GetObject("rlCustomer.RootElement.AngleTransform"), Single)
        Me.rlCustomer.RootElement.FlipText = CType(resources.GetObject("rlCustomer.RootElement.FlipText"), Boolean)
        Me.rlCustomer.RootElement.Margin = CType(resources.GetObject("rlCustomer.RootElement.Margin"), System.Windows.Forms.Padding)
        Me.rlCustomer.RootElement.Text = resources.GetString("rlCustomer.RootElement.Text")
        Me.rlCustomer.RootElement.TextOrientation = CType(resources.GetObject("rlCustomer.RootElement.TextOrientation"), System.Windows.Forms.Orientation)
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
        'ucDAQWTC4_InsDati
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.Transparent
        Me.Controls.Add(Me.rlTitle)
        Me.Controls.Add(Me.RadGroupBox1)
        Me.DoubleBuffered = True
        Me.Name = "ucDAQWTC4_InsDati"
        CType(Me.rlTitle, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RadGroupBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.RadGroupBox1.ResumeLayout(False)
        Me.RadGroupBox1.PerformLayout()
        CType(Me.rtbRoomTemperature, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.rlRoomTemperature, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.rtbTechnician, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.rlTechnician, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.rtbAddress, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.rlAddress, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.rtbCustomer, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.rlCustomer, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pbCancel, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pbAccept, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents rlTitle As Telerik.WinControls.UI.RadLabel
    Friend WithEvents cdSet As System.Windows.Forms.ColorDialog
    Friend WithEvents ttMain As System.Windows.Forms.ToolTip
    Friend WithEvents RadGroupBox1 As Telerik.WinControls.UI.RadGroupBox
    Friend WithEvents Office2010BlackTheme1 As Telerik.WinControls.Themes.Office2010BlackTheme
    Friend WithEvents pbCancel As System.Windows.Forms.PictureBox
    Friend WithEvents pbAccept As System.Windows.Forms.PictureBox
    Friend WithEvents rtbRoomTemperature As Telerik.WinControls.UI.RadTextBox
    Friend WithEvents rlRoomTemperature As Telerik.WinControls.UI.RadLabel
    Friend WithEvents rtbTechnician As Telerik.WinControls.UI.RadTextBox
    Friend WithEvents rlTechnician As Telerik.WinControls.UI.RadLabel
    Friend WithEvents rtbAddress As Telerik.WinControls.UI.RadTextBox
    Friend WithEvents rlAddress As Telerik.WinControls.UI.RadLabel
    Friend WithEvents rtbCustomer As Telerik.WinControls.UI.RadTextBox
    Friend WithEvents rlCustomer As Telerik.WinControls.UI.RadLabel
    Friend WithEvents labInfo As System.Windows.Forms.Label

End Class
End Namespace
