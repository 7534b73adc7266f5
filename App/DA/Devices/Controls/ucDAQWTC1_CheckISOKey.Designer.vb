Namespace DA.Devices.Controls
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ucDAQWTC1_CheckISOKey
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ucDAQWTC1_CheckISOKey))
        Me.rlTitle = New Telerik.WinControls.UI.RadLabel()
        Me.cdSet = New System.Windows.Forms.ColorDialog()
        Me.ttMain = New System.Windows.Forms.ToolTip(Me.components)
        Me.RadGroupBox1 = New Telerik.WinControls.UI.RadGroupBox()
        Me.labInfo = New System.Windows.Forms.Label()
        Me.pbISOKey = New Telerik.WinControls.UI.RadButton()
        Me.pbCancel = New System.Windows.Forms.PictureBox()
        Me.pbAccept = New System.Windows.Forms.PictureBox()
        Me.Office2010BlackTheme1 = New Telerik.WinControls.Themes.Office2010BlackTheme()
        Me.pbInsertISOKey = New System.Windows.Forms.PictureBox()
        CType(Me.rlTitle, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RadGroupBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.RadGroupBox1.SuspendLayout()
        CType(Me.pbISOKey, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pbCancel, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pbAccept, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pbInsertISOKey, System.ComponentModel.ISupportInitialize).BeginInit()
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
        Me.RadGroupBox1.Controls.Add(Me.pbISOKey)
        Me.RadGroupBox1.Controls.Add(Me.pbCancel)
        Me.RadGroupBox1.Controls.Add(Me.pbAccept)
        Me.RadGroupBox1.Controls.Add(Me.pbInsertISOKey)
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
        'pbISOKey
        '
        resources.ApplyResources(Me.pbISOKey, "pbISOKey")
        Me.pbISOKey.Image = My.Resources.Resources.chiavetta_usata
        Me.pbISOKey.Name = "pbISOKey"
        '
        '
        '
        Me.pbISOKey.RootElement.AccessibleDescription = resources.GetString("pbISOKey.RootElement.AccessibleDescription")
        Me.pbISOKey.RootElement.AccessibleName = resources.GetString("pbISOKey.RootElement.AccessibleName")
        Me.pbISOKey.RootElement.Alignment = CType(resources.GetObject("pbISOKey.RootElement.Alignment"), System.Drawing.ContentAlignment)
        Me.pbISOKey.RootElement.AngleTransform = CType(resources.GetObject("pbISOKey.RootElement.AngleTransform"), Single)
        Me.pbISOKey.RootElement.FlipText = CType(resources.GetObject("pbISOKey.RootElement.FlipText"), Boolean)
        Me.pbISOKey.RootElement.Margin = CType(resources.GetObject("pbISOKey.RootElement.Margin"), System.Windows.Forms.Padding)
        Me.pbISOKey.RootElement.Text = resources.GetString("pbISOKey.RootElement.Text")
        Me.pbISOKey.RootElement.TextOrientation = CType(resources.GetObject("pbISOKey.RootElement.TextOrientation"), System.Windows.Forms.Orientation)
        Me.pbISOKey.ThemeName = "Office2010Black"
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
        Me.pbInsertISOKey.Image = My.Resources.Resources.insertflashkey
        resources.ApplyResources(Me.pbInsertISOKey, "pbInsertISOKey")
        Me.pbInsertISOKey.Name = "pbInsertISOKey"
        Me.pbInsertISOKey.TabStop = False
        '
        'ucDAQWTC1_CheckISOKey
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.Transparent
        Me.Controls.Add(Me.rlTitle)
        Me.Controls.Add(Me.RadGroupBox1)
        Me.DoubleBuffered = True
        Me.Name = "ucDAQWTC1_CheckISOKey"
        CType(Me.rlTitle, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RadGroupBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.RadGroupBox1.ResumeLayout(False)
        CType(Me.pbISOKey, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pbCancel, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pbAccept, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pbInsertISOKey, System.ComponentModel.ISupportInitialize).EndInit()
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
    Friend WithEvents labInfo As System.Windows.Forms.Label
    Friend WithEvents pbISOKey As Telerik.WinControls.UI.RadButton
    Friend WithEvents pbInsertISOKey As System.Windows.Forms.PictureBox

End Class
End Namespace
