Imports Telerik.WinControls.UI
Imports Telerik.WinControls

Partial Class ucDAQGrafico
    Inherits System.Windows.Forms.UserControl

    'NOTA: il file che segue è richiesto da Progettazione componenti.
    'Può essere modificato in Progettazione componenti.  
    'Non modificarlo nell'editor del codice.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ucDAQGrafico))
        Me.rpHeader = New Telerik.WinControls.UI.RadPanel()
        Me.btnMoveLegend = New System.Windows.Forms.Button()
        Me.rcbISTC4 = New Telerik.WinControls.UI.RadCheckBox()
        Me.rcbISTC20 = New Telerik.WinControls.UI.RadCheckBox()
        Me.rcbScaleY = New Telerik.WinControls.UI.RadCheckBox()
        Me.rddlSampleType = New Telerik.WinControls.UI.RadDropDownList()
        Me.rcbScaleX = New Telerik.WinControls.UI.RadCheckBox()
        Me.rcbPerc = New Telerik.WinControls.UI.RadCheckBox()
        Me.rcbForecast = New Telerik.WinControls.UI.RadCheckBox()
        Me.rrbDifferential = New Telerik.WinControls.UI.RadRadioButton()
        Me.rrbSaturation = New Telerik.WinControls.UI.RadRadioButton()
        Me.rrbRelative = New Telerik.WinControls.UI.RadRadioButton()
        Me.rrbMinicontact = New Telerik.WinControls.UI.RadRadioButton()
        Me.ugGraphic = New ucGraphicXY()
        CType(Me.rpHeader, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.rpHeader.SuspendLayout()
        CType(Me.rcbISTC4, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.rcbISTC20, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.rcbScaleY, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.rddlSampleType, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.rcbScaleX, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.rcbPerc, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.rcbForecast, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.rrbDifferential, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.rrbSaturation, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.rrbRelative, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.rrbMinicontact, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'rpHeader
        '
        Me.rpHeader.Controls.Add(Me.btnMoveLegend)
        Me.rpHeader.Controls.Add(Me.rcbISTC4)
        Me.rpHeader.Controls.Add(Me.rcbISTC20)
        Me.rpHeader.Controls.Add(Me.rcbScaleY)
        Me.rpHeader.Controls.Add(Me.rddlSampleType)
        Me.rpHeader.Controls.Add(Me.rcbScaleX)
        Me.rpHeader.Controls.Add(Me.rcbPerc)
        Me.rpHeader.Controls.Add(Me.rcbForecast)
        Me.rpHeader.Controls.Add(Me.rrbDifferential)
        Me.rpHeader.Controls.Add(Me.rrbSaturation)
        Me.rpHeader.Controls.Add(Me.rrbRelative)
        Me.rpHeader.Controls.Add(Me.rrbMinicontact)
        resources.ApplyResources(Me.rpHeader, "rpHeader")
        Me.rpHeader.Name = "rpHeader"
        '
        '
        '
        Me.rpHeader.RootElement.AccessibleDescription = resources.GetString("rpHeader.RootElement.AccessibleDescription")
        Me.rpHeader.RootElement.AccessibleName = resources.GetString("rpHeader.RootElement.AccessibleName")
        Me.rpHeader.RootElement.Alignment = CType(resources.GetObject("rpHeader.RootElement.Alignment"), System.Drawing.ContentAlignment)
        Me.rpHeader.RootElement.AngleTransform = CType(resources.GetObject("rpHeader.RootElement.AngleTransform"), Single)
        Me.rpHeader.RootElement.FlipText = CType(resources.GetObject("rpHeader.RootElement.FlipText"), Boolean)
        Me.rpHeader.RootElement.Margin = CType(resources.GetObject("rpHeader.RootElement.Margin"), System.Windows.Forms.Padding)
        Me.rpHeader.RootElement.Text = resources.GetString("rpHeader.RootElement.Text")
        Me.rpHeader.RootElement.TextOrientation = CType(resources.GetObject("rpHeader.RootElement.TextOrientation"), System.Windows.Forms.Orientation)
        Me.rpHeader.ThemeName = "Office2010Black"
        '
        'btnMoveLegend
        '
        resources.ApplyResources(Me.btnMoveLegend, "btnMoveLegend")
        Me.btnMoveLegend.Name = "btnMoveLegend"
        Me.btnMoveLegend.UseVisualStyleBackColor = True
        '
        'rcbISTC4
        '
        resources.ApplyResources(Me.rcbISTC4, "rcbISTC4")
        Me.rcbISTC4.Name = "rcbISTC4"
        '
        '
        '
        Me.rcbISTC4.RootElement.AccessibleDescription = resources.GetString("rcbISTC4.RootElement.AccessibleDescription")
        Me.rcbISTC4.RootElement.AccessibleName = resources.GetString("rcbISTC4.RootElement.AccessibleName")
        Me.rcbISTC4.RootElement.Alignment = CType(resources.GetObject("rcbISTC4.RootElement.Alignment"), System.Drawing.ContentAlignment)
        Me.rcbISTC4.RootElement.AngleTransform = CType(resources.GetObject("rcbISTC4.RootElement.AngleTransform"), Single)
        Me.rcbISTC4.RootElement.FlipText = CType(resources.GetObject("rcbISTC4.RootElement.FlipText"), Boolean)
        Me.rcbISTC4.RootElement.Margin = CType(resources.GetObject("rcbISTC4.RootElement.Margin"), System.Windows.Forms.Padding)
        Me.rcbISTC4.RootElement.Text = resources.GetString("rcbISTC4.RootElement.Text")
        Me.rcbISTC4.RootElement.TextOrientation = CType(resources.GetObject("rcbISTC4.RootElement.TextOrientation"), System.Windows.Forms.Orientation)
        Me.rcbISTC4.ThemeName = "Office2010Black"
        '
        'rcbISTC20
        '
        resources.ApplyResources(Me.rcbISTC20, "rcbISTC20")
        Me.rcbISTC20.Name = "rcbISTC20"
        '
        '
        '
        Me.rcbISTC20.RootElement.AccessibleDescription = resources.GetString("rcbISTC20.RootElement.AccessibleDescription")
        Me.rcbISTC20.RootElement.AccessibleName = resources.GetString("rcbISTC20.RootElement.AccessibleName")
        Me.rcbISTC20.RootElement.Alignment = CType(resources.GetObject("rcbISTC20.RootElement.Alignment"), System.Drawing.ContentAlignment)
        Me.rcbISTC20.RootElement.AngleTransform = CType(resources.GetObject("rcbISTC20.RootElement.AngleTransform"), Single)
        Me.rcbISTC20.RootElement.FlipText = CType(resources.GetObject("rcbISTC20.RootElement.FlipText"), Boolean)
        Me.rcbISTC20.RootElement.Margin = CType(resources.GetObject("rcbISTC20.RootElement.Margin"), System.Windows.Forms.Padding)
        Me.rcbISTC20.RootElement.Text = resources.GetString("rcbISTC20.RootElement.Text")
        Me.rcbISTC20.RootElement.TextOrientation = CType(resources.GetObject("rcbISTC20.RootElement.TextOrientation"), System.Windows.Forms.Orientation)
        Me.rcbISTC20.ThemeName = "Office2010Black"
        Me.rcbISTC20.ToggleState = Telerik.WinControls.Enumerations.ToggleState.[On]
        '
        'rcbScaleY
        '
        resources.ApplyResources(Me.rcbScaleY, "rcbScaleY")
        Me.rcbScaleY.Name = "rcbScaleY"
        '
        '
        '
        Me.rcbScaleY.RootElement.AccessibleDescription = resources.GetString("rcbScaleY.RootElement.AccessibleDescription")
        Me.rcbScaleY.RootElement.AccessibleName = resources.GetString("rcbScaleY.RootElement.AccessibleName")
        Me.rcbScaleY.RootElement.Alignment = CType(resources.GetObject("rcbScaleY.RootElement.Alignment"), System.Drawing.ContentAlignment)
        Me.rcbScaleY.RootElement.AngleTransform = CType(resources.GetObject("rcbScaleY.RootElement.AngleTransform"), Single)
        Me.rcbScaleY.RootElement.FlipText = CType(resources.GetObject("rcbScaleY.RootElement.FlipText"), Boolean)
        Me.rcbScaleY.RootElement.Margin = CType(resources.GetObject("rcbScaleY.RootElement.Margin"), System.Windows.Forms.Padding)
        Me.rcbScaleY.RootElement.Text = resources.GetString("rcbScaleY.RootElement.Text")
        Me.rcbScaleY.RootElement.TextOrientation = CType(resources.GetObject("rcbScaleY.RootElement.TextOrientation"), System.Windows.Forms.Orientation)
        Me.rcbScaleY.ThemeName = "Office2010Black"
        '
        'rddlSampleType
        '
        Me.rddlSampleType.AutoCompleteDisplayMember = "Code"
        Me.rddlSampleType.AutoCompleteValueMember = "TypId"
        Me.rddlSampleType.DisplayMember = "Code"
        resources.ApplyResources(Me.rddlSampleType, "rddlSampleType")
        Me.rddlSampleType.Name = "rddlSampleType"
        '
        '
        '
        Me.rddlSampleType.RootElement.AccessibleDescription = resources.GetString("rddlSampleType.RootElement.AccessibleDescription")
        Me.rddlSampleType.RootElement.AccessibleName = resources.GetString("rddlSampleType.RootElement.AccessibleName")
        Me.rddlSampleType.RootElement.Alignment = CType(resources.GetObject("rddlSampleType.RootElement.Alignment"), System.Drawing.ContentAlignment)
        Me.rddlSampleType.RootElement.AngleTransform = CType(resources.GetObject("rddlSampleType.RootElement.AngleTransform"), Single)
        Me.rddlSampleType.RootElement.FlipText = CType(resources.GetObject("rddlSampleType.RootElement.FlipText"), Boolean)
        Me.rddlSampleType.RootElement.Margin = CType(resources.GetObject("rddlSampleType.RootElement.Margin"), System.Windows.Forms.Padding)
        Me.rddlSampleType.RootElement.Text = resources.GetString("rddlSampleType.RootElement.Text")
        Me.rddlSampleType.RootElement.TextOrientation = CType(resources.GetObject("rddlSampleType.RootElement.TextOrientation"), System.Windows.Forms.Orientation)
        Me.rddlSampleType.ThemeName = "Office2010Black"
        Me.rddlSampleType.ValueMember = "TypId"
        '
        'rcbScaleX
        '
        resources.ApplyResources(Me.rcbScaleX, "rcbScaleX")
        Me.rcbScaleX.Name = "rcbScaleX"
        '
        '
        '
        Me.rcbScaleX.RootElement.AccessibleDescription = resources.GetString("rcbScaleX.RootElement.AccessibleDescription")
        Me.rcbScaleX.RootElement.AccessibleName = resources.GetString("rcbScaleX.RootElement.AccessibleName")
        Me.rcbScaleX.RootElement.Alignment = CType(resources.GetObject("rcbScaleX.RootElement.Alignment"), System.Drawing.ContentAlignment)
        Me.rcbScaleX.RootElement.AngleTransform = CType(resources.GetObject("rcbScaleX.RootElement.AngleTransform"), Single)
        Me.rcbScaleX.RootElement.FlipText = CType(resources.GetObject("rcbScaleX.RootElement.FlipText"), Boolean)
        Me.rcbScaleX.RootElement.Margin = CType(resources.GetObject("rcbScaleX.RootElement.Margin"), System.Windows.Forms.Padding)
        Me.rcbScaleX.RootElement.Text = resources.GetString("rcbScaleX.RootElement.Text")
        Me.rcbScaleX.RootElement.TextOrientation = CType(resources.GetObject("rcbScaleX.RootElement.TextOrientation"), System.Windows.Forms.Orientation)
        Me.rcbScaleX.ThemeName = "Office2010Black"
        '
        'rcbPerc
        '
        resources.ApplyResources(Me.rcbPerc, "rcbPerc")
        Me.rcbPerc.Name = "rcbPerc"
        '
        '
        '
        Me.rcbPerc.RootElement.AccessibleDescription = resources.GetString("rcbPerc.RootElement.AccessibleDescription")
        Me.rcbPerc.RootElement.AccessibleName = resources.GetString("rcbPerc.RootElement.AccessibleName")
        Me.rcbPerc.RootElement.Alignment = CType(resources.GetObject("rcbPerc.RootElement.Alignment"), System.Drawing.ContentAlignment)
        Me.rcbPerc.RootElement.AngleTransform = CType(resources.GetObject("rcbPerc.RootElement.AngleTransform"), Single)
        Me.rcbPerc.RootElement.FlipText = CType(resources.GetObject("rcbPerc.RootElement.FlipText"), Boolean)
        Me.rcbPerc.RootElement.Margin = CType(resources.GetObject("rcbPerc.RootElement.Margin"), System.Windows.Forms.Padding)
        Me.rcbPerc.RootElement.Text = resources.GetString("rcbPerc.RootElement.Text")
        Me.rcbPerc.RootElement.TextOrientation = CType(resources.GetObject("rcbPerc.RootElement.TextOrientation"), System.Windows.Forms.Orientation)
        Me.rcbPerc.ThemeName = "Office2010Black"
        '
        'rcbForecast
        '
        resources.ApplyResources(Me.rcbForecast, "rcbForecast")
        Me.rcbForecast.Name = "rcbForecast"
        '
        '
        '
        Me.rcbForecast.RootElement.AccessibleDescription = resources.GetString("rcbForecast.RootElement.AccessibleDescription")
        Me.rcbForecast.RootElement.AccessibleName = resources.GetString("rcbForecast.RootElement.AccessibleName")
        Me.rcbForecast.RootElement.Alignment = CType(resources.GetObject("rcbForecast.RootElement.Alignment"), System.Drawing.ContentAlignment)
        Me.rcbForecast.RootElement.AngleTransform = CType(resources.GetObject("rcbForecast.RootElement.AngleTransform"), Single)
        Me.rcbForecast.RootElement.FlipText = CType(resources.GetObject("rcbForecast.RootElement.FlipText"), Boolean)
        Me.rcbForecast.RootElement.Margin = CType(resources.GetObject("rcbForecast.RootElement.Margin"), System.Windows.Forms.Padding)
        Me.rcbForecast.RootElement.Text = resources.GetString("rcbForecast.RootElement.Text")
        Me.rcbForecast.RootElement.TextOrientation = CType(resources.GetObject("rcbForecast.RootElement.TextOrientation"), System.Windows.Forms.Orientation)
        Me.rcbForecast.ThemeName = "Office2010Black"
        '
        'rrbDifferential
        '
        resources.ApplyResources(Me.rrbDifferential, "rrbDifferential")
        Me.rrbDifferential.Name = "rrbDifferential"
        '
        '
        '
        Me.rrbDifferential.RootElement.AccessibleDescription = resources.GetString("rrbDifferential.RootElement.AccessibleDescription")
        Me.rrbDifferential.RootElement.AccessibleName = resources.GetString("rrbDifferential.RootElement.AccessibleName")
        Me.rrbDifferential.RootElement.Alignment = CType(resources.GetObject("rrbDifferential.RootElement.Alignment"), System.Drawing.ContentAlignment)
        Me.rrbDifferential.RootElement.AngleTransform = CType(resources.GetObject("rrbDifferential.RootElement.AngleTransform"), Single)
        Me.rrbDifferential.RootElement.FlipText = CType(resources.GetObject("rrbDifferential.RootElement.FlipText"), Boolean)
        Me.rrbDifferential.RootElement.Margin = CType(resources.GetObject("rrbDifferential.RootElement.Margin"), System.Windows.Forms.Padding)
        Me.rrbDifferential.RootElement.Text = resources.GetString("rrbDifferential.RootElement.Text")
        Me.rrbDifferential.RootElement.TextOrientation = CType(resources.GetObject("rrbDifferential.RootElement.TextOrientation"), System.Windows.Forms.Orientation)
        Me.rrbDifferential.ThemeName = "Office2010Black"
        '
        'rrbSaturation
        '
        resources.ApplyResources(Me.rrbSaturation, "rrbSaturation")
        Me.rrbSaturation.Name = "rrbSaturation"
        '
        '
        '
        Me.rrbSaturation.RootElement.AccessibleDescription = resources.GetString("rrbSaturation.RootElement.AccessibleDescription")
        Me.rrbSaturation.RootElement.AccessibleName = resources.GetString("rrbSaturation.RootElement.AccessibleName")
        Me.rrbSaturation.RootElement.Alignment = CType(resources.GetObject("rrbSaturation.RootElement.Alignment"), System.Drawing.ContentAlignment)
        Me.rrbSaturation.RootElement.AngleTransform = CType(resources.GetObject("rrbSaturation.RootElement.AngleTransform"), Single)
        Me.rrbSaturation.RootElement.FlipText = CType(resources.GetObject("rrbSaturation.RootElement.FlipText"), Boolean)
        Me.rrbSaturation.RootElement.Margin = CType(resources.GetObject("rrbSaturation.RootElement.Margin"), System.Windows.Forms.Padding)
        Me.rrbSaturation.RootElement.Text = resources.GetString("rrbSaturation.RootElement.Text")
        Me.rrbSaturation.RootElement.TextOrientation = CType(resources.GetObject("rrbSaturation.RootElement.TextOrientation"), System.Windows.Forms.Orientation)
        Me.rrbSaturation.ThemeName = "Office2010Black"
        '
        'rrbRelative
        '
        resources.ApplyResources(Me.rrbRelative, "rrbRelative")
        Me.rrbRelative.Name = "rrbRelative"
        '
        '
        '
        Me.rrbRelative.RootElement.AccessibleDescription = resources.GetString("rrbRelative.RootElement.AccessibleDescription")
        Me.rrbRelative.RootElement.AccessibleName = resources.GetString("rrbRelative.RootElement.AccessibleName")
        Me.rrbRelative.RootElement.Alignment = CType(resources.GetObject("rrbRelative.RootElement.Alignment"), System.Drawing.ContentAlignment)
        Me.rrbRelative.RootElement.AngleTransform = CType(resources.GetObject("rrbRelative.RootElement.AngleTransform"), Single)
        Me.rrbRelative.RootElement.FlipText = CType(resources.GetObject("rrbRelative.RootElement.FlipText"), Boolean)
        Me.rrbRelative.RootElement.Margin = CType(resources.GetObject("rrbRelative.RootElement.Margin"), System.Windows.Forms.Padding)
        Me.rrbRelative.RootElement.Text = resources.GetString("rrbRelative.RootElement.Text")
        Me.rrbRelative.RootElement.TextOrientation = CType(resources.GetObject("rrbRelative.RootElement.TextOrientation"), System.Windows.Forms.Orientation)
        Me.rrbRelative.ThemeName = "Office2010Black"
        '
        'rrbMinicontact
        '
        resources.ApplyResources(Me.rrbMinicontact, "rrbMinicontact")
        Me.rrbMinicontact.Name = "rrbMinicontact"
        '
        '
        '
        Me.rrbMinicontact.RootElement.AccessibleDescription = resources.GetString("rrbMinicontact.RootElement.AccessibleDescription")
        Me.rrbMinicontact.RootElement.AccessibleName = resources.GetString("rrbMinicontact.RootElement.AccessibleName")
        Me.rrbMinicontact.RootElement.Alignment = CType(resources.GetObject("rrbMinicontact.RootElement.Alignment"), System.Drawing.ContentAlignment)
        Me.rrbMinicontact.RootElement.AngleTransform = CType(resources.GetObject("rrbMinicontact.RootElement.AngleTransform"), Single)
        Me.rrbMinicontact.RootElement.FlipText = CType(resources.GetObject("rrbMinicontact.RootElement.FlipText"), Boolean)
        Me.rrbMinicontact.RootElement.Margin = CType(resources.GetObject("rrbMinicontact.RootElement.Margin"), System.Windows.Forms.Padding)
        Me.rrbMinicontact.RootElement.Text = resources.GetString("rrbMinicontact.RootElement.Text")
        Me.rrbMinicontact.RootElement.TextOrientation = CType(resources.GetObject("rrbMinicontact.RootElement.TextOrientation"), System.Windows.Forms.Orientation)
        Me.rrbMinicontact.ThemeName = "Office2010Black"
        '
        'ugGraphic
        '
        Me.ugGraphic.AutoXScale = False
        Me.ugGraphic.AutoYScale = False
        resources.ApplyResources(Me.ugGraphic, "ugGraphic")
        Me.ugGraphic.EmptyMessage = "There is no data to show   "
        Me.ugGraphic.Name = "ugGraphic"
        Me.ugGraphic.Title = "Chart Title"
        '
        'ucDAQGrafico
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.ugGraphic)
        Me.Controls.Add(Me.rpHeader)
        Me.Name = "ucDAQGrafico"
        CType(Me.rpHeader, System.ComponentModel.ISupportInitialize).EndInit()
        Me.rpHeader.ResumeLayout(False)
        Me.rpHeader.PerformLayout()
        CType(Me.rcbISTC4, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.rcbISTC20, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.rcbScaleY, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.rddlSampleType, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.rcbScaleX, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.rcbPerc, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.rcbForecast, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.rrbDifferential, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.rrbSaturation, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.rrbRelative, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.rrbMinicontact, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
End Class
