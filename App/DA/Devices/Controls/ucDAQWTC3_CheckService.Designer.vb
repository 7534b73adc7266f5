Namespace DA.Devices.Controls
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ucDAQWTC3_CheckService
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ucDAQWTC3_CheckService))
        Me.rlTitle = New Telerik.WinControls.UI.RadLabel()
        Me.cdSet = New System.Windows.Forms.ColorDialog()
        Me.ttMain = New System.Windows.Forms.ToolTip(Me.components)
        Me.RadGroupBox1 = New Telerik.WinControls.UI.RadGroupBox()
        Me.rbCheckService = New Telerik.WinControls.UI.RadButton()
        Me.labInfo = New System.Windows.Forms.Label()
        Me.pbCancel = New System.Windows.Forms.PictureBox()
        Me.pbAccept = New System.Windows.Forms.PictureBox()
        Me.Office2010BlackTheme1 = New Telerik.WinControls.Themes.Office2010BlackTheme()
        CType(Me.rlTitle, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RadGroupBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.RadGroupBox1.SuspendLayout()
        CType(Me.rbCheckService, System.ComponentModel.ISupportInitialize).BeginInit()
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
        'rlTitle.RootElement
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
        Me.RadGroupBox1.Controls.Add(Me.rbCheckService)
        Me.RadGroupBox1.Controls.Add(Me.labInfo)
        Me.RadGroupBox1.Controls.Add(Me.pbCancel)
        Me.RadGroupBox1.Controls.Add(Me.pbAccept)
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
        'rbCheckService
        '
        resources.ApplyResources(Me.rbCheckService, "rbCheckService")
        Me.rbCheckService.Image = My.Resources.Resources.SERVER_OFF
        Me.rbCheckService.Name = "rbCheckService"
        '
        'rbCheckService.RootElement
        '
        Me.rbCheckService.RootElement.AccessibleDescription = resources.GetString("rbCheckService.RootElement.AccessibleDescription")
        Me.rbCheckService.RootElement.AccessibleName = resources.GetString("rbCheckService.RootElement.AccessibleName")
        Me.rbCheckService.RootElement.Alignment = CType(resources.GetObject("rbCheckService.RootElement.Alignment"), System.Drawing.ContentAlignment)
        Me.rbCheckService.RootElement.AngleTransform = CType(resources.GetObject("rbCheckService.RootElement.AngleTransform"), Single)
        Me.rbCheckService.RootElement.FlipText = CType(resources.GetObject("rbCheckService.RootElement.FlipText"), Boolean)
        Me.rbCheckService.RootElement.Margin = CType(resources.GetObject("rbCheckService.RootElement.Margin"), System.Windows.Forms.Padding)
        Me.rbCheckService.RootElement.Text = resources.GetString("rbCheckService.RootElement.Text")
        Me.rbCheckService.RootElement.TextOrientation = CType(resources.GetObject("rbCheckService.RootElement.TextOrientation"), System.Windows.Forms.Orientation)
        Me.rbCheckService.ThemeName = "Office2010Black"
        '
        'labInfo
        '
        resources.ApplyResources(Me.labInfo, "labInfo")
        Me.labInfo.Name = "labInfo"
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
        'ucDAQWTC3_CheckService
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.Transparent
        Me.Controls.Add(Me.rlTitle)
        Me.Controls.Add(Me.RadGroupBox1)
        Me.DoubleBuffered = True
        Me.Name = "ucDAQWTC3_CheckService"
        CType(Me.rlTitle, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RadGroupBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.RadGroupBox1.ResumeLayout(False)
        CType(Me.rbCheckService, System.ComponentModel.ISupportInitialize).EndInit()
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
    Friend WithEvents rbCheckService As Telerik.WinControls.UI.RadButton
    Friend WithEvents labInfo As System.Windows.Forms.Label
End Class
End Namespace
