<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class rfDeviceOn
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
    'Non modificarla nell'editor del codice.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(rfDeviceOn))
        Me.Office2010BlackTheme1 = New Telerik.WinControls.Themes.Office2010BlackTheme()
        Me.pbCancel = New System.Windows.Forms.PictureBox()
        Me.pbAccept = New System.Windows.Forms.PictureBox()
        Me.ttMain = New System.Windows.Forms.ToolTip(Me.components)
        Me.rcbLun = New Telerik.WinControls.UI.RadCheckBox()
        Me.rcbMar = New Telerik.WinControls.UI.RadCheckBox()
        Me.rcbMer = New Telerik.WinControls.UI.RadCheckBox()
        Me.rcbGio = New Telerik.WinControls.UI.RadCheckBox()
        Me.rcbVen = New Telerik.WinControls.UI.RadCheckBox()
        Me.rcbSab = New Telerik.WinControls.UI.RadCheckBox()
        Me.rcbDom = New Telerik.WinControls.UI.RadCheckBox()
        Me.rtpOrario = New Telerik.WinControls.UI.RadTimePicker()
        CType(Me.pbCancel, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pbAccept, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.rcbLun, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.rcbMar, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.rcbMer, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.rcbGio, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.rcbVen, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.rcbSab, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.rcbDom, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.rtpOrario, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Office2010BlackTheme1
        '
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
        'rcbLun
        '
        resources.ApplyResources(Me.rcbLun, "rcbLun")
        Me.rcbLun.Name = "rcbLun"
        '
        '
        '
        Me.rcbLun.RootElement.AccessibleDescription = resources.GetString("rcbLun.RootElement.AccessibleDescription")
        Me.rcbLun.RootElement.AccessibleName = resources.GetString("rcbLun.RootElement.AccessibleName")
        Me.rcbLun.RootElement.Alignment = CType(resources.GetObject("rcbLun.RootElement.Alignment"), System.Drawing.ContentAlignment)
        Me.rcbLun.RootElement.AngleTransform = CType(resources.GetObject("rcbLun.RootElement.AngleTransform"), Single)
        Me.rcbLun.RootElement.FlipText = CType(resources.GetObject("rcbLun.RootElement.FlipText"), Boolean)
        Me.rcbLun.RootElement.KeyTip = resources.GetString("rcbLun.RootElement.KeyTip")
        Me.rcbLun.RootElement.Margin = CType(resources.GetObject("rcbLun.RootElement.Margin"), System.Windows.Forms.Padding)
        Me.rcbLun.RootElement.Text = resources.GetString("rcbLun.RootElement.Text")
        Me.rcbLun.RootElement.TextOrientation = CType(resources.GetObject("rcbLun.RootElement.TextOrientation"), System.Windows.Forms.Orientation)
        Me.rcbLun.RootElement.ToolTipText = resources.GetString("rcbLun.RootElement.ToolTipText")
        Me.rcbLun.ThemeName = "Office2010Black"
        Me.ttMain.SetToolTip(Me.rcbLun, resources.GetString("rcbLun.ToolTip"))
        '
        'rcbMar
        '
        resources.ApplyResources(Me.rcbMar, "rcbMar")
        Me.rcbMar.Name = "rcbMar"
        '
        '
        '
        Me.rcbMar.RootElement.AccessibleDescription = resources.GetString("rcbMar.RootElement.AccessibleDescription")
        Me.rcbMar.RootElement.AccessibleName = resources.GetString("rcbMar.RootElement.AccessibleName")
        Me.rcbMar.RootElement.Alignment = CType(resources.GetObject("rcbMar.RootElement.Alignment"), System.Drawing.ContentAlignment)
        Me.rcbMar.RootElement.AngleTransform = CType(resources.GetObject("rcbMar.RootElement.AngleTransform"), Single)
        Me.rcbMar.RootElement.FlipText = CType(resources.GetObject("rcbMar.RootElement.FlipText"), Boolean)
        Me.rcbMar.RootElement.KeyTip = resources.GetString("rcbMar.RootElement.KeyTip")
        Me.rcbMar.RootElement.Margin = CType(resources.GetObject("rcbMar.RootElement.Margin"), System.Windows.Forms.Padding)
        Me.rcbMar.RootElement.Text = resources.GetString("rcbMar.RootElement.Text")
        Me.rcbMar.RootElement.TextOrientation = CType(resources.GetObject("rcbMar.RootElement.TextOrientation"), System.Windows.Forms.Orientation)
        Me.rcbMar.RootElement.ToolTipText = resources.GetString("rcbMar.RootElement.ToolTipText")
        Me.rcbMar.ThemeName = "Office2010Black"
        Me.ttMain.SetToolTip(Me.rcbMar, resources.GetString("rcbMar.ToolTip"))
        '
        'rcbMer
        '
        resources.ApplyResources(Me.rcbMer, "rcbMer")
        Me.rcbMer.Name = "rcbMer"
        '
        '
        '
        Me.rcbMer.RootElement.AccessibleDescription = resources.GetString("rcbMer.RootElement.AccessibleDescription")
        Me.rcbMer.RootElement.AccessibleName = resources.GetString("rcbMer.RootElement.AccessibleName")
        Me.rcbMer.RootElement.Alignment = CType(resources.GetObject("rcbMer.RootElement.Alignment"), System.Drawing.ContentAlignment)
        Me.rcbMer.RootElement.AngleTransform = CType(resources.GetObject("rcbMer.RootElement.AngleTransform"), Single)
        Me.rcbMer.RootElement.FlipText = CType(resources.GetObject("rcbMer.RootElement.FlipText"), Boolean)
        Me.rcbMer.RootElement.KeyTip = resources.GetString("rcbMer.RootElement.KeyTip")
        Me.rcbMer.RootElement.Margin = CType(resources.GetObject("rcbMer.RootElement.Margin"), System.Windows.Forms.Padding)
        Me.rcbMer.RootElement.Text = resources.GetString("rcbMer.RootElement.Text")
        Me.rcbMer.RootElement.TextOrientation = CType(resources.GetObject("rcbMer.RootElement.TextOrientation"), System.Windows.Forms.Orientation)
        Me.rcbMer.RootElement.ToolTipText = resources.GetString("rcbMer.RootElement.ToolTipText")
        Me.rcbMer.ThemeName = "Office2010Black"
        Me.ttMain.SetToolTip(Me.rcbMer, resources.GetString("rcbMer.ToolTip"))
        '
        'rcbGio
        '
        resources.ApplyResources(Me.rcbGio, "rcbGio")
        Me.rcbGio.Name = "rcbGio"
        '
        '
        '
        Me.rcbGio.RootElement.AccessibleDescription = resources.GetString("rcbGio.RootElement.AccessibleDescription")
        Me.rcbGio.RootElement.AccessibleName = resources.GetString("rcbGio.RootElement.AccessibleName")
        Me.rcbGio.RootElement.Alignment = CType(resources.GetObject("rcbGio.RootElement.Alignment"), System.Drawing.ContentAlignment)
        Me.rcbGio.RootElement.AngleTransform = CType(resources.GetObject("rcbGio.RootElement.AngleTransform"), Single)
        Me.rcbGio.RootElement.FlipText = CType(resources.GetObject("rcbGio.RootElement.FlipText"), Boolean)
        Me.rcbGio.RootElement.KeyTip = resources.GetString("rcbGio.RootElement.KeyTip")
        Me.rcbGio.RootElement.Margin = CType(resources.GetObject("rcbGio.RootElement.Margin"), System.Windows.Forms.Padding)
        Me.rcbGio.RootElement.Text = resources.GetString("rcbGio.RootElement.Text")
        Me.rcbGio.RootElement.TextOrientation = CType(resources.GetObject("rcbGio.RootElement.TextOrientation"), System.Windows.Forms.Orientation)
        Me.rcbGio.RootElement.ToolTipText = resources.GetString("rcbGio.RootElement.ToolTipText")
        Me.rcbGio.ThemeName = "Office2010Black"
        Me.ttMain.SetToolTip(Me.rcbGio, resources.GetString("rcbGio.ToolTip"))
        '
        'rcbVen
        '
        resources.ApplyResources(Me.rcbVen, "rcbVen")
        Me.rcbVen.Name = "rcbVen"
        '
        '
        '
        Me.rcbVen.RootElement.AccessibleDescription = resources.GetString("rcbVen.RootElement.AccessibleDescription")
        Me.rcbVen.RootElement.AccessibleName = resources.GetString("rcbVen.RootElement.AccessibleName")
        Me.rcbVen.RootElement.Alignment = CType(resources.GetObject("rcbVen.RootElement.Alignment"), System.Drawing.ContentAlignment)
        Me.rcbVen.RootElement.AngleTransform = CType(resources.GetObject("rcbVen.RootElement.AngleTransform"), Single)
        Me.rcbVen.RootElement.FlipText = CType(resources.GetObject("rcbVen.RootElement.FlipText"), Boolean)
        Me.rcbVen.RootElement.KeyTip = resources.GetString("rcbVen.RootElement.KeyTip")
        Me.rcbVen.RootElement.Margin = CType(resources.GetObject("rcbVen.RootElement.Margin"), System.Windows.Forms.Padding)
        Me.rcbVen.RootElement.Text = resources.GetString("rcbVen.RootElement.Text")
        Me.rcbVen.RootElement.TextOrientation = CType(resources.GetObject("rcbVen.RootElement.TextOrientation"), System.Windows.Forms.Orientation)
        Me.rcbVen.RootElement.ToolTipText = resources.GetString("rcbVen.RootElement.ToolTipText")
        Me.rcbVen.ThemeName = "Office2010Black"
        Me.ttMain.SetToolTip(Me.rcbVen, resources.GetString("rcbVen.ToolTip"))
        '
        'rcbSab
        '
        resources.ApplyResources(Me.rcbSab, "rcbSab")
        Me.rcbSab.Name = "rcbSab"
        '
        '
        '
        Me.rcbSab.RootElement.AccessibleDescription = resources.GetString("rcbSab.RootElement.AccessibleDescription")
        Me.rcbSab.RootElement.AccessibleName = resources.GetString("rcbSab.RootElement.AccessibleName")
        Me.rcbSab.RootElement.Alignment = CType(resources.GetObject("rcbSab.RootElement.Alignment"), System.Drawing.ContentAlignment)
        Me.rcbSab.RootElement.AngleTransform = CType(resources.GetObject("rcbSab.RootElement.AngleTransform"), Single)
        Me.rcbSab.RootElement.FlipText = CType(resources.GetObject("rcbSab.RootElement.FlipText"), Boolean)
        Me.rcbSab.RootElement.KeyTip = resources.GetString("rcbSab.RootElement.KeyTip")
        Me.rcbSab.RootElement.Margin = CType(resources.GetObject("rcbSab.RootElement.Margin"), System.Windows.Forms.Padding)
        Me.rcbSab.RootElement.Text = resources.GetString("rcbSab.RootElement.Text")
        Me.rcbSab.RootElement.TextOrientation = CType(resources.GetObject("rcbSab.RootElement.TextOrientation"), System.Windows.Forms.Orientation)
        Me.rcbSab.RootElement.ToolTipText = resources.GetString("rcbSab.RootElement.ToolTipText")
        Me.rcbSab.ThemeName = "Office2010Black"
        Me.ttMain.SetToolTip(Me.rcbSab, resources.GetString("rcbSab.ToolTip"))
        '
        'rcbDom
        '
        resources.ApplyResources(Me.rcbDom, "rcbDom")
        Me.rcbDom.Name = "rcbDom"
        '
        '
        '
        Me.rcbDom.RootElement.AccessibleDescription = resources.GetString("rcbDom.RootElement.AccessibleDescription")
        Me.rcbDom.RootElement.AccessibleName = resources.GetString("rcbDom.RootElement.AccessibleName")
        Me.rcbDom.RootElement.Alignment = CType(resources.GetObject("rcbDom.RootElement.Alignment"), System.Drawing.ContentAlignment)
        Me.rcbDom.RootElement.AngleTransform = CType(resources.GetObject("rcbDom.RootElement.AngleTransform"), Single)
        Me.rcbDom.RootElement.FlipText = CType(resources.GetObject("rcbDom.RootElement.FlipText"), Boolean)
        Me.rcbDom.RootElement.KeyTip = resources.GetString("rcbDom.RootElement.KeyTip")
        Me.rcbDom.RootElement.Margin = CType(resources.GetObject("rcbDom.RootElement.Margin"), System.Windows.Forms.Padding)
        Me.rcbDom.RootElement.Text = resources.GetString("rcbDom.RootElement.Text")
        Me.rcbDom.RootElement.TextOrientation = CType(resources.GetObject("rcbDom.RootElement.TextOrientation"), System.Windows.Forms.Orientation)
        Me.rcbDom.RootElement.ToolTipText = resources.GetString("rcbDom.RootElement.ToolTipText")
        Me.rcbDom.ThemeName = "Office2010Black"
        Me.ttMain.SetToolTip(Me.rcbDom, resources.GetString("rcbDom.ToolTip"))
        '
        'rtpOrario
        '
        resources.ApplyResources(Me.rtpOrario, "rtpOrario")
        Me.rtpOrario.Name = "rtpOrario"
        '
        '
        '
        Me.rtpOrario.RootElement.AccessibleDescription = resources.GetString("rtpOrario.RootElement.AccessibleDescription")
        Me.rtpOrario.RootElement.AccessibleName = resources.GetString("rtpOrario.RootElement.AccessibleName")
        Me.rtpOrario.RootElement.Alignment = CType(resources.GetObject("rtpOrario.RootElement.Alignment"), System.Drawing.ContentAlignment)
        Me.rtpOrario.RootElement.AngleTransform = CType(resources.GetObject("rtpOrario.RootElement.AngleTransform"), Single)
        Me.rtpOrario.RootElement.FlipText = CType(resources.GetObject("rtpOrario.RootElement.FlipText"), Boolean)
        Me.rtpOrario.RootElement.KeyTip = resources.GetString("rtpOrario.RootElement.KeyTip")
        Me.rtpOrario.RootElement.Margin = CType(resources.GetObject("rtpOrario.RootElement.Margin"), System.Windows.Forms.Padding)
        Me.rtpOrario.RootElement.Text = resources.GetString("rtpOrario.RootElement.Text")
        Me.rtpOrario.RootElement.TextOrientation = CType(resources.GetObject("rtpOrario.RootElement.TextOrientation"), System.Windows.Forms.Orientation)
        Me.rtpOrario.RootElement.ToolTipText = resources.GetString("rtpOrario.RootElement.ToolTipText")
        Me.rtpOrario.TabStop = False
        Me.rtpOrario.ThemeName = "Office2010Black"
        Me.ttMain.SetToolTip(Me.rtpOrario, resources.GetString("rtpOrario.ToolTip"))
        Me.rtpOrario.Value = New Date(2012, 12, 8, 10, 42, 51, 0)
        '
        'rfDeviceOn
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.ControlBox = False
        Me.Controls.Add(Me.rtpOrario)
        Me.Controls.Add(Me.rcbDom)
        Me.Controls.Add(Me.rcbSab)
        Me.Controls.Add(Me.rcbVen)
        Me.Controls.Add(Me.rcbGio)
        Me.Controls.Add(Me.rcbMer)
        Me.Controls.Add(Me.rcbMar)
        Me.Controls.Add(Me.rcbLun)
        Me.Controls.Add(Me.pbCancel)
        Me.Controls.Add(Me.pbAccept)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Name = "rfDeviceOn"
        '
        '
        '
        Me.RootElement.AccessibleDescription = resources.GetString("rfDeviceOn.RootElement.AccessibleDescription")
        Me.RootElement.AccessibleName = resources.GetString("rfDeviceOn.RootElement.AccessibleName")
        Me.RootElement.Alignment = CType(resources.GetObject("rfDeviceOn.RootElement.Alignment"), System.Drawing.ContentAlignment)
        Me.RootElement.AngleTransform = CType(resources.GetObject("rfDeviceOn.RootElement.AngleTransform"), Single)
        Me.RootElement.ApplyShapeToControl = True
        Me.RootElement.FlipText = CType(resources.GetObject("rfDeviceOn.RootElement.FlipText"), Boolean)
        Me.RootElement.KeyTip = resources.GetString("rfDeviceOn.RootElement.KeyTip")
        Me.RootElement.Margin = CType(resources.GetObject("rfDeviceOn.RootElement.Margin"), System.Windows.Forms.Padding)
        Me.RootElement.Text = resources.GetString("rfDeviceOn.RootElement.Text")
        Me.RootElement.TextOrientation = CType(resources.GetObject("rfDeviceOn.RootElement.TextOrientation"), System.Windows.Forms.Orientation)
        Me.RootElement.ToolTipText = resources.GetString("rfDeviceOn.RootElement.ToolTipText")
        Me.ThemeName = "Office2010Black"
        Me.ttMain.SetToolTip(Me, resources.GetString("$this.ToolTip"))
        Me.TopMost = True
        CType(Me.pbCancel, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pbAccept, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.rcbLun, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.rcbMar, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.rcbMer, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.rcbGio, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.rcbVen, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.rcbSab, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.rcbDom, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.rtpOrario, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Office2010BlackTheme1 As Telerik.WinControls.Themes.Office2010BlackTheme
    Friend WithEvents pbCancel As System.Windows.Forms.PictureBox
    Friend WithEvents pbAccept As System.Windows.Forms.PictureBox
    Friend WithEvents ttMain As System.Windows.Forms.ToolTip
    Friend WithEvents rcbLun As Telerik.WinControls.UI.RadCheckBox
    Friend WithEvents rcbMar As Telerik.WinControls.UI.RadCheckBox
    Friend WithEvents rcbMer As Telerik.WinControls.UI.RadCheckBox
    Friend WithEvents rcbGio As Telerik.WinControls.UI.RadCheckBox
    Friend WithEvents rcbVen As Telerik.WinControls.UI.RadCheckBox
    Friend WithEvents rcbSab As Telerik.WinControls.UI.RadCheckBox
    Friend WithEvents rcbDom As Telerik.WinControls.UI.RadCheckBox
    Friend WithEvents rtpOrario As Telerik.WinControls.UI.RadTimePicker
End Class
