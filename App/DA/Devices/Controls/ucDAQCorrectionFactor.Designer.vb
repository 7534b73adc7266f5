Namespace DA.Devices.Controls
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ucDAQCorrectionFactor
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ucDAQCorrectionFactor))
        Me.rlCorrectionFactorL = New Telerik.WinControls.UI.RadLabel()
        Me.ttMain = New System.Windows.Forms.ToolTip(Me.components)
        Me.RadGroupBox1 = New Telerik.WinControls.UI.RadGroupBox()
        Me.rlCorrectionFactor = New Telerik.WinControls.UI.RadLabel()
        Me.pbCancel = New System.Windows.Forms.PictureBox()
        Me.pbAccept = New System.Windows.Forms.PictureBox()
        Me.rlUdm = New Telerik.WinControls.UI.RadLabel()
        Me.picAlert = New System.Windows.Forms.PictureBox()
        Me.Office2010BlackTheme1 = New Telerik.WinControls.Themes.Office2010BlackTheme()
        CType(Me.rlCorrectionFactorL, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RadGroupBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.RadGroupBox1.SuspendLayout()
        CType(Me.rlCorrectionFactor, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pbCancel, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pbAccept, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.rlUdm, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picAlert, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'rlCorrectionFactorL
        '
        resources.ApplyResources(Me.rlCorrectionFactorL, "rlCorrectionFactorL")
        Me.rlCorrectionFactorL.BackColor = System.Drawing.Color.White
        Me.rlCorrectionFactorL.ForeColor = System.Drawing.Color.Black
        Me.rlCorrectionFactorL.Name = "rlCorrectionFactorL"
        '
        '
        '
        Me.rlCorrectionFactorL.RootElement.AccessibleDescription = resources.GetString("rlCorrectionFactorL.RootElement.AccessibleDescription")
        Me.rlCorrectionFactorL.RootElement.AccessibleName = resources.GetString("rlCorrectionFactorL.RootElement.AccessibleName")
        Me.rlCorrectionFactorL.RootElement.Alignment = CType(resources.GetObject("rlCorrectionFactorL.RootElement.Alignment"), System.Drawing.ContentAlignment)
        Me.rlCorrectionFactorL.RootElement.AngleTransform = CType(resources.GetObject("rlCorrectionFactorL.RootElement.AngleTransform"), Single)
        Me.rlCorrectionFactorL.RootElement.FlipText = CType(resources.GetObject("rlCorrectionFactorL.RootElement.FlipText"), Boolean)
        Me.rlCorrectionFactorL.RootElement.KeyTip = resources.GetString("rlCorrectionFactorL.RootElement.KeyTip")
        Me.rlCorrectionFactorL.RootElement.Margin = CType(resources.GetObject("rlCorrectionFactorL.RootElement.Margin"), System.Windows.Forms.Padding)
        Me.rlCorrectionFactorL.RootElement.Text = resources.GetString("rlCorrectionFactorL.RootElement.Text")
        Me.rlCorrectionFactorL.RootElement.TextOrientation = CType(resources.GetObject("rlCorrectionFactorL.RootElement.TextOrientation"), System.Windows.Forms.Orientation)
        Me.rlCorrectionFactorL.RootElement.ToolTipText = resources.GetString("rlCorrectionFactorL.RootElement.ToolTipText")
        Me.ttMain.SetToolTip(Me.rlCorrectionFactorL, resources.GetString("rlCorrectionFactorL.ToolTip"))
        Me.ttMain.ShowAlways = True
        '
        'RadGroupBox1
        '
        resources.ApplyResources(Me.RadGroupBox1, "RadGroupBox1")
        Me.RadGroupBox1.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me.RadGroupBox1.BackColor = System.Drawing.Color.White
        Me.RadGroupBox1.Controls.Add(Me.rlCorrectionFactor)
        Me.RadGroupBox1.Controls.Add(Me.pbCancel)
        Me.RadGroupBox1.Controls.Add(Me.pbAccept)
        Me.RadGroupBox1.Controls.Add(Me.rlUdm)
        Me.RadGroupBox1.Controls.Add(Me.picAlert)
        Me.RadGroupBox1.Controls.Add(Me.rlCorrectionFactorL)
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
        'rlCorrectionFactor
        '
        resources.ApplyResources(Me.rlCorrectionFactor, "rlCorrectionFactor")
        Me.rlCorrectionFactor.BackColor = System.Drawing.Color.White
        Me.rlCorrectionFactor.ForeColor = System.Drawing.Color.Black
        Me.rlCorrectionFactor.Name = "rlCorrectionFactor"
        '
        '
        '
        Me.rlCorrectionFactor.RootElement.AccessibleDescription = resources.GetString("rlCorrectionFactor.RootElement.AccessibleDescription")
        Me.rlCorrectionFactor.RootElement.AccessibleName = resources.GetString("rlCorrectionFactor.RootElement.AccessibleName")
        Me.rlCorrectionFactor.RootElement.Alignment = CType(resources.GetObject("rlCorrectionFactor.RootElement.Alignment"), System.Drawing.ContentAlignment)
        Me.rlCorrectionFactor.RootElement.AngleTransform = CType(resources.GetObject("rlCorrectionFactor.RootElement.AngleTransform"), Single)
        Me.rlCorrectionFactor.RootElement.FlipText = CType(resources.GetObject("rlCorrectionFactor.RootElement.FlipText"), Boolean)
        Me.rlCorrectionFactor.RootElement.KeyTip = resources.GetString("rlCorrectionFactor.RootElement.KeyTip")
        Me.rlCorrectionFactor.RootElement.Margin = CType(resources.GetObject("rlCorrectionFactor.RootElement.Margin"), System.Windows.Forms.Padding)
        Me.rlCorrectionFactor.RootElement.Text = resources.GetString("rlCorrectionFactor.RootElement.Text")
        Me.rlCorrectionFactor.RootElement.TextOrientation = CType(resources.GetObject("rlCorrectionFactor.RootElement.TextOrientation"), System.Windows.Forms.Orientation)
        Me.rlCorrectionFactor.RootElement.ToolTipText = resources.GetString("rlCorrectionFactor.RootElement.ToolTipText")
        Me.ttMain.SetToolTip(Me.rlCorrectionFactor, resources.GetString("rlCorrectionFactor.ToolTip"))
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
        'rlUdm
        '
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
        Me.rlUdm.RootElement.KeyTip = resources.GetString("rlUdm.RootElement.KeyTip")
        Me.rlUdm.RootElement.Margin = CType(resources.GetObject("rlUdm.RootElement.Margin"), System.Windows.Forms.Padding)
        Me.rlUdm.RootElement.Text = resources.GetString("rlUdm.RootElement.Text")
        Me.rlUdm.RootElement.TextOrientation = CType(resources.GetObject("rlUdm.RootElement.TextOrientation"), System.Windows.Forms.Orientation)
        Me.rlUdm.RootElement.ToolTipText = resources.GetString("rlUdm.RootElement.ToolTipText")
        Me.rlUdm.ThemeName = "Office2010Black"
        Me.ttMain.SetToolTip(Me.rlUdm, resources.GetString("rlUdm.ToolTip"))
        '
        'picAlert
        '
        resources.ApplyResources(Me.picAlert, "picAlert")
        Me.picAlert.Name = "picAlert"
        Me.picAlert.TabStop = False
        Me.ttMain.SetToolTip(Me.picAlert, resources.GetString("picAlert.ToolTip"))
        '
        'Office2010BlackTheme1
        '
        '
        'ucDAQCorrectionFactor
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.Transparent
        Me.Controls.Add(Me.RadGroupBox1)
        Me.DoubleBuffered = True
        Me.Name = "ucDAQCorrectionFactor"
        Me.ttMain.SetToolTip(Me, resources.GetString("$this.ToolTip"))
        CType(Me.rlCorrectionFactorL, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RadGroupBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.RadGroupBox1.ResumeLayout(False)
        Me.RadGroupBox1.PerformLayout()
        CType(Me.rlCorrectionFactor, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pbCancel, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pbAccept, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.rlUdm, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picAlert, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents rlCorrectionFactorL As Telerik.WinControls.UI.RadLabel
    Friend WithEvents ttMain As System.Windows.Forms.ToolTip
    Friend WithEvents RadGroupBox1 As Telerik.WinControls.UI.RadGroupBox
    Friend WithEvents Office2010BlackTheme1 As Telerik.WinControls.Themes.Office2010BlackTheme
    Friend WithEvents rlCorrectionFactor As Telerik.WinControls.UI.RadLabel
    Friend WithEvents rlUdm As Telerik.WinControls.UI.RadLabel
    Friend WithEvents picAlert As System.Windows.Forms.PictureBox
    Friend WithEvents pbCancel As System.Windows.Forms.PictureBox
    Friend WithEvents pbAccept As System.Windows.Forms.PictureBox
End Class
End Namespace
