<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class RfNewPanel
    Inherits Telerik.WinControls.UI.RadForm

    'Form istanzia l'override del metodo Dispose per pulire l'elenco dei componenti.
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
    'Non modificarla all'interno dell'editor del codice.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(RfNewPanel))
        Me.Office2010BlackTheme1 = New Telerik.WinControls.Themes.Office2010BlackTheme()
        Me.RadLabel2 = New Telerik.WinControls.UI.RadLabel()
        Me.RadLabel1 = New Telerik.WinControls.UI.RadLabel()
        Me.rtbNome = New Telerik.WinControls.UI.RadTextBox()
        Me.rtbIP = New Telerik.WinControls.UI.RadTextBox()
        Me.rddlComType = New Telerik.WinControls.UI.RadDropDownList()
        Me.rcbTraces = New Telerik.WinControls.UI.RadCheckBox()
        Me.pbCancel = New System.Windows.Forms.PictureBox()
        Me.pbAccept = New System.Windows.Forms.PictureBox()
        Me.ttMain = New System.Windows.Forms.ToolTip(Me.components)
        CType(Me.RadLabel2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RadLabel1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.rtbNome, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.rtbIP, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.rddlComType, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.rcbTraces, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pbCancel, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pbAccept, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        'RadLabel2
        resources.ApplyResources(Me.RadLabel2, "RadLabel2")
        Me.RadLabel2.Name = "RadLabel2"
        Me.RadLabel2.RootElement.AccessibleDescription = resources.GetString("RadLabel2.RootElement.AccessibleDescription")
        Me.RadLabel2.RootElement.AccessibleName = resources.GetString("RadLabel2.RootElement.AccessibleName")
        Me.RadLabel2.RootElement.Alignment = CType(resources.GetObject("RadLabel2.RootElement.Alignment"), System.Drawing.ContentAlignment)
        Me.RadLabel2.RootElement.AngleTransform = CType(resources.GetObject("RadLabel2.RootElement.AngleTransform"), Single)
        Me.RadLabel2.RootElement.FlipText = CType(resources.GetObject("RadLabel2.RootElement.FlipText"), Boolean)
        Me.RadLabel2.RootElement.Margin = CType(resources.GetObject("RadLabel2.RootElement.Margin"), System.Windows.Forms.Padding)
        Me.RadLabel2.RootElement.Text = resources.GetString("RadLabel2.RootElement.Text")
        Me.RadLabel2.RootElement.TextOrientation = CType(resources.GetObject("RadLabel2.RootElement.TextOrientation"), System.Windows.Forms.Orientation)
        'RadLabel1
        resources.ApplyResources(Me.RadLabel1, "RadLabel1")
        Me.RadLabel1.Name = "RadLabel1"
        Me.RadLabel1.RootElement.AccessibleDescription = resources.GetString("RadLabel1.RootElement.AccessibleDescription")
        Me.RadLabel1.RootElement.AccessibleName = resources.GetString("RadLabel1.RootElement.AccessibleName")
        Me.RadLabel1.RootElement.Alignment = CType(resources.GetObject("RadLabel1.RootElement.Alignment"), System.Drawing.ContentAlignment)
        Me.RadLabel1.RootElement.AngleTransform = CType(resources.GetObject("RadLabel1.RootElement.AngleTransform"), Single)
        Me.RadLabel1.RootElement.FlipText = CType(resources.GetObject("RadLabel1.RootElement.FlipText"), Boolean)
        Me.RadLabel1.RootElement.Margin = CType(resources.GetObject("RadLabel1.RootElement.Margin"), System.Windows.Forms.Padding)
        Me.RadLabel1.RootElement.Text = resources.GetString("RadLabel1.RootElement.Text")
        Me.RadLabel1.RootElement.TextOrientation = CType(resources.GetObject("RadLabel1.RootElement.TextOrientation"), System.Windows.Forms.Orientation)
        'rtbNome
        resources.ApplyResources(Me.rtbNome, "rtbNome")
        Me.rtbNome.Name = "rtbNome"
        Me.rtbNome.RootElement.AccessibleDescription = resources.GetString("rtbNome.RootElement.AccessibleDescription")
        Me.rtbNome.RootElement.AccessibleName = resources.GetString("rtbNome.RootElement.AccessibleName")
        Me.rtbNome.RootElement.Alignment = CType(resources.GetObject("rtbNome.RootElement.Alignment"), System.Drawing.ContentAlignment)
        Me.rtbNome.RootElement.AngleTransform = CType(resources.GetObject("rtbNome.RootElement.AngleTransform"), Single)
        Me.rtbNome.RootElement.FlipText = CType(resources.GetObject("rtbNome.RootElement.FlipText"), Boolean)
        Me.rtbNome.RootElement.Margin = CType(resources.GetObject("rtbNome.RootElement.Margin"), System.Windows.Forms.Padding)
        Me.rtbNome.RootElement.Text = resources.GetString("rtbNome.RootElement.Text")
        Me.rtbNome.RootElement.TextOrientation = CType(resources.GetObject("rtbNome.RootElement.TextOrientation"), System.Windows.Forms.Orientation)
        Me.rtbNome.TabStop = False
        Me.rtbNome.ThemeName = "Office2010Black"
        'rtbIP
        resources.ApplyResources(Me.rtbIP, "rtbIP")
        Me.rtbIP.Name = "rtbIP"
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
        'rddlComType
        resources.ApplyResources(Me.rddlComType, "rddlComType")
        Me.rddlComType.Name = "rddlComType"
        Me.rddlComType.RootElement.AccessibleDescription = resources.GetString("rddlComType.RootElement.AccessibleDescription")
        Me.rddlComType.RootElement.AccessibleName = resources.GetString("rddlComType.RootElement.AccessibleName")
        Me.rddlComType.RootElement.Alignment = CType(resources.GetObject("rddlComType.RootElement.Alignment"), System.Drawing.ContentAlignment)
        Me.rddlComType.RootElement.AngleTransform = CType(resources.GetObject("rddlComType.RootElement.AngleTransform"), Single)
        Me.rddlComType.RootElement.FlipText = CType(resources.GetObject("rddlComType.RootElement.FlipText"), Boolean)
        Me.rddlComType.RootElement.Margin = CType(resources.GetObject("rddlComType.RootElement.Margin"), System.Windows.Forms.Padding)
        Me.rddlComType.RootElement.Text = resources.GetString("rddlComType.RootElement.Text")
        Me.rddlComType.RootElement.TextOrientation = CType(resources.GetObject("rddlComType.RootElement.TextOrientation"), System.Windows.Forms.Orientation)
        Me.rddlComType.ThemeName = "Office2010Black"
        'rcbTraces
        resources.ApplyResources(Me.rcbTraces, "rcbTraces")
        Me.rcbTraces.Name = "rcbTraces"
        Me.rcbTraces.RootElement.AccessibleDescription = resources.GetString("rcbTraces.RootElement.AccessibleDescription")
        Me.rcbTraces.RootElement.AccessibleName = resources.GetString("rcbTraces.RootElement.AccessibleName")
        Me.rcbTraces.RootElement.Alignment = CType(resources.GetObject("rcbTraces.RootElement.Alignment"), System.Drawing.ContentAlignment)
        Me.rcbTraces.RootElement.AngleTransform = CType(resources.GetObject("rcbTraces.RootElement.AngleTransform"), Single)
        Me.rcbTraces.RootElement.FlipText = CType(resources.GetObject("rcbTraces.RootElement.FlipText"), Boolean)
        Me.rcbTraces.RootElement.Margin = CType(resources.GetObject("rcbTraces.RootElement.Margin"), System.Windows.Forms.Padding)
        Me.rcbTraces.RootElement.Text = resources.GetString("rcbTraces.RootElement.Text")
        Me.rcbTraces.RootElement.TextOrientation = CType(resources.GetObject("rcbTraces.RootElement.TextOrientation"), System.Windows.Forms.Orientation)
        'pbCancel
        Me.pbCancel.BackColor = System.Drawing.Color.WhiteSmoke
        resources.ApplyResources(Me.pbCancel, "pbCancel")
        Me.pbCancel.Name = "pbCancel"
        Me.pbCancel.TabStop = False
        'pbAccept
        Me.pbAccept.BackColor = System.Drawing.Color.WhiteSmoke
        resources.ApplyResources(Me.pbAccept, "pbAccept")
        Me.pbAccept.Name = "pbAccept"
        Me.pbAccept.TabStop = False
        'RfNewPanel
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.ControlBox = False
        Me.Controls.Add(Me.pbCancel)
        Me.Controls.Add(Me.pbAccept)
        Me.Controls.Add(Me.rcbTraces)
        Me.Controls.Add(Me.rddlComType)
        Me.Controls.Add(Me.rtbNome)
        Me.Controls.Add(Me.rtbIP)
        Me.Controls.Add(Me.RadLabel2)
        Me.Controls.Add(Me.RadLabel1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Name = "RfNewPanel"
        Me.RootElement.AccessibleDescription = resources.GetString("RfNewPanel.RootElement.AccessibleDescription")
        Me.RootElement.AccessibleName = resources.GetString("RfNewPanel.RootElement.AccessibleName")
        Me.RootElement.Alignment = CType(resources.GetObject("RfNewPanel.RootElement.Alignment"), System.Drawing.ContentAlignment)
        Me.RootElement.AngleTransform = CType(resources.GetObject("RfNewPanel.RootElement.AngleTransform"), Single)
        Me.RootElement.ApplyShapeToControl = True
        Me.RootElement.FlipText = CType(resources.GetObject("RfNewPanel.RootElement.FlipText"), Boolean)
        Me.RootElement.Margin = CType(resources.GetObject("RfNewPanel.RootElement.Margin"), System.Windows.Forms.Padding)
        Me.RootElement.Text = resources.GetString("RfNewPanel.RootElement.Text")
        Me.RootElement.TextOrientation = CType(resources.GetObject("RfNewPanel.RootElement.TextOrientation"), System.Windows.Forms.Orientation)
        Me.ThemeName = "Office2010Black"
        Me.TopMost = True
        CType(Me.RadLabel2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RadLabel1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.rtbNome, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.rtbIP, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.rddlComType, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.rcbTraces, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pbCancel, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pbAccept, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Office2010BlackTheme1 As Telerik.WinControls.Themes.Office2010BlackTheme
    Friend WithEvents RadLabel2 As Telerik.WinControls.UI.RadLabel
    Friend WithEvents RadLabel1 As Telerik.WinControls.UI.RadLabel
    Friend WithEvents rtbNome As Telerik.WinControls.UI.RadTextBox
    Friend WithEvents rtbIP As Telerik.WinControls.UI.RadTextBox
    Friend WithEvents rddlComType As Telerik.WinControls.UI.RadDropDownList
    Friend WithEvents rcbTraces As Telerik.WinControls.UI.RadCheckBox
    Friend WithEvents pbCancel As System.Windows.Forms.PictureBox
    Friend WithEvents pbAccept As System.Windows.Forms.PictureBox
    Friend WithEvents ttMain As System.Windows.Forms.ToolTip
End Class
