Namespace DA.Devices.Controls
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ucDAQWTC2_CheckTermometer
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
    'Non modificarla nell'editor del codice.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ucDAQWTC2_CheckTermometer))
        Me.rlTitle = New Telerik.WinControls.UI.RadLabel()
        Me.cdSet = New System.Windows.Forms.ColorDialog()
        Me.ttMain = New System.Windows.Forms.ToolTip(Me.components)
        Me.RadGroupBox1 = New Telerik.WinControls.UI.RadGroupBox()
        Me.rlUdm = New Telerik.WinControls.UI.RadLabel()
        Me.rlTemperature = New Telerik.WinControls.UI.RadLabel()
        Me.labInfo = New System.Windows.Forms.Label()
        Me.pbTermometer = New System.Windows.Forms.PictureBox()
        Me.pbTermometerKey = New Telerik.WinControls.UI.RadButton()
        Me.pbCancel = New System.Windows.Forms.PictureBox()
        Me.pbAccept = New System.Windows.Forms.PictureBox()
        Me.pbInsertISOKey = New System.Windows.Forms.PictureBox()
        Me.Office2010BlackTheme1 = New Telerik.WinControls.Themes.Office2010BlackTheme()
        Me.rcbShared = New Telerik.WinControls.UI.RadCheckBox()
        CType(Me.rlTitle, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RadGroupBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.RadGroupBox1.SuspendLayout()
        CType(Me.rlUdm, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.rlTemperature, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pbTermometer, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pbTermometerKey, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pbCancel, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pbAccept, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pbInsertISOKey, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.rcbShared, System.ComponentModel.ISupportInitialize).BeginInit()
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
        Me.RadGroupBox1.Controls.Add(Me.rcbShared)
        Me.RadGroupBox1.Controls.Add(Me.rlUdm)
        Me.RadGroupBox1.Controls.Add(Me.rlTemperature)
        Me.RadGroupBox1.Controls.Add(Me.labInfo)
        Me.RadGroupBox1.Controls.Add(Me.pbTermometer)
        Me.RadGroupBox1.Controls.Add(Me.pbTermometerKey)
        Me.RadGroupBox1.Controls.Add(Me.pbCancel)
        Me.RadGroupBox1.Controls.Add(Me.pbAccept)
        Me.RadGroupBox1.Controls.Add(Me.pbInsertISOKey)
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
        'rlUdm
        '
        resources.ApplyResources(Me.rlUdm, "rlUdm")
        Me.rlUdm.ForeColor = System.Drawing.Color.Black
        Me.rlUdm.Name = "rlUdm"
        '
        'rlUdm.RootElement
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
        'rlTemperature
        '
        resources.ApplyResources(Me.rlTemperature, "rlTemperature")
        Me.rlTemperature.BackColor = System.Drawing.Color.Transparent
        Me.rlTemperature.ForeColor = System.Drawing.Color.Black
        Me.rlTemperature.Name = "rlTemperature"
        '
        'rlTemperature.RootElement
        '
        Me.rlTemperature.RootElement.AccessibleDescription = resources.GetString("rlTemperature.RootElement.AccessibleDescription")
        Me.rlTemperature.RootElement.AccessibleName = resources.GetString("rlTemperature.RootElement.AccessibleName")
        Me.rlTemperature.RootElement.Alignment = CType(resources.GetObject("rlTemperature.RootElement.Alignment"), System.Drawing.ContentAlignment)
        Me.rlTemperature.RootElement.AngleTransform = CType(resources.GetObject("rlTemperature.RootElement.AngleTransform"), Single)
        Me.rlTemperature.RootElement.FlipText = CType(resources.GetObject("rlTemperature.RootElement.FlipText"), Boolean)
        Me.rlTemperature.RootElement.Margin = CType(resources.GetObject("rlTemperature.RootElement.Margin"), System.Windows.Forms.Padding)
        Me.rlTemperature.RootElement.Text = resources.GetString("rlTemperature.RootElement.Text")
        Me.rlTemperature.RootElement.TextOrientation = CType(resources.GetObject("rlTemperature.RootElement.TextOrientation"), System.Windows.Forms.Orientation)
        Me.rlTemperature.ThemeName = "Office2010Black"
        '
        'labInfo
        '
        resources.ApplyResources(Me.labInfo, "labInfo")
        Me.labInfo.Name = "labInfo"
        '
        'pbTermometer
        '
        Me.pbTermometer.Image = My.Resources.termometro
        resources.ApplyResources(Me.pbTermometer, "pbTermometer")
        Me.pbTermometer.Name = "pbTermometer"
        Me.pbTermometer.TabStop = False
        '
        'pbTermometerKey
        '
        resources.ApplyResources(Me.pbTermometerKey, "pbTermometerKey")
        Me.pbTermometerKey.Name = "pbTermometerKey"
        '
        'pbTermometerKey.RootElement
        '
        Me.pbTermometerKey.RootElement.AccessibleDescription = resources.GetString("pbTermometerKey.RootElement.AccessibleDescription")
        Me.pbTermometerKey.RootElement.AccessibleName = resources.GetString("pbTermometerKey.RootElement.AccessibleName")
        Me.pbTermometerKey.RootElement.Alignment = CType(resources.GetObject("pbTermometerKey.RootElement.Alignment"), System.Drawing.ContentAlignment)
        Me.pbTermometerKey.RootElement.AngleTransform = CType(resources.GetObject("pbTermometerKey.RootElement.AngleTransform"), Single)
        Me.pbTermometerKey.RootElement.FlipText = CType(resources.GetObject("pbTermometerKey.RootElement.FlipText"), Boolean)
        Me.pbTermometerKey.RootElement.Margin = CType(resources.GetObject("pbTermometerKey.RootElement.Margin"), System.Windows.Forms.Padding)
        Me.pbTermometerKey.RootElement.Text = resources.GetString("pbTermometerKey.RootElement.Text")
        Me.pbTermometerKey.RootElement.TextOrientation = CType(resources.GetObject("pbTermometerKey.RootElement.TextOrientation"), System.Windows.Forms.Orientation)
        Me.pbTermometerKey.ThemeName = "Office2010Black"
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
        'pbInsertISOKey
        '
        Me.pbInsertISOKey.Image = My.Resources.insertflashkey
        resources.ApplyResources(Me.pbInsertISOKey, "pbInsertISOKey")
        Me.pbInsertISOKey.Name = "pbInsertISOKey"
        Me.pbInsertISOKey.TabStop = False
        '
        'rcbShared
        '
        resources.ApplyResources(Me.rcbShared, "rcbShared")
        Me.rcbShared.Name = "rcbShared"
        '
        'rcbShared.RootElement
        '
        Me.rcbShared.RootElement.AccessibleDescription = resources.GetString("rcb1.RootElement.AccessibleDescription")
        Me.rcbShared.RootElement.AccessibleName = resources.GetString("rcb1.RootElement.AccessibleName")
        Me.rcbShared.RootElement.Alignment = CType(resources.GetObject("rcb1.RootElement.Alignment"), System.Drawing.ContentAlignment)
        Me.rcbShared.RootElement.AngleTransform = CType(resources.GetObject("rcb1.RootElement.AngleTransform"), Single)
        Me.rcbShared.RootElement.FlipText = CType(resources.GetObject("rcb1.RootElement.FlipText"), Boolean)
        Me.rcbShared.RootElement.Margin = CType(resources.GetObject("rcb1.RootElement.Margin"), System.Windows.Forms.Padding)
        Me.rcbShared.RootElement.Text = resources.GetString("rcb1.RootElement.Text")
        Me.rcbShared.RootElement.TextOrientation = CType(resources.GetObject("rcb1.RootElement.TextOrientation"), System.Windows.Forms.Orientation)
        '
        'ucDAQWTC2_CheckTermometer
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.Transparent
        Me.Controls.Add(Me.rlTitle)
        Me.Controls.Add(Me.RadGroupBox1)
        Me.DoubleBuffered = True
        Me.Name = "ucDAQWTC2_CheckTermometer"
        CType(Me.rlTitle, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RadGroupBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.RadGroupBox1.ResumeLayout(False)
        Me.RadGroupBox1.PerformLayout()
        CType(Me.rlUdm, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.rlTemperature, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pbTermometer, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pbTermometerKey, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pbCancel, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pbAccept, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pbInsertISOKey, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.rcbShared, System.ComponentModel.ISupportInitialize).EndInit()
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
    Friend WithEvents pbTermometerKey As Telerik.WinControls.UI.RadButton
    Friend WithEvents pbTermometer As System.Windows.Forms.PictureBox
    Friend WithEvents rlUdm As Telerik.WinControls.UI.RadLabel
    Friend WithEvents rlTemperature As Telerik.WinControls.UI.RadLabel
    Friend WithEvents labInfo As System.Windows.Forms.Label
    Friend WithEvents pbInsertISOKey As System.Windows.Forms.PictureBox
    Friend WithEvents rcbShared As Telerik.WinControls.UI.RadCheckBox

End Class
End Namespace
