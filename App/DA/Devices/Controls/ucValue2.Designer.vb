Namespace DA.Devices.Controls
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ucValue
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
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

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ucValue))
        Me.ttMain = New System.Windows.Forms.ToolTip(Me.components)
        Me.RadGroupBox1 = New Telerik.WinControls.UI.RadGroupBox()
        Me.lbSubtitle = New System.Windows.Forms.Label()
        Me.labTitle = New System.Windows.Forms.Label()
        Me.pbCancel = New System.Windows.Forms.PictureBox()
        Me.pbAccept = New System.Windows.Forms.PictureBox()
        Me.rtbValue = New Telerik.WinControls.UI.RadTextBox()
        Me.Office2010BlackTheme1 = New Telerik.WinControls.Themes.Office2010BlackTheme()
        CType(Me.RadGroupBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.RadGroupBox1.SuspendLayout()
        CType(Me.pbCancel, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pbAccept, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.rtbValue, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'ttMain
        '
        Me.ttMain.ShowAlways = True
        '
        'RadGroupBox1
        '
        Me.RadGroupBox1.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me.RadGroupBox1.BackColor = System.Drawing.Color.White
        Me.RadGroupBox1.Controls.Add(Me.lbSubtitle)
        Me.RadGroupBox1.Controls.Add(Me.labTitle)
        Me.RadGroupBox1.Controls.Add(Me.pbCancel)
        Me.RadGroupBox1.Controls.Add(Me.pbAccept)
        Me.RadGroupBox1.Controls.Add(Me.rtbValue)
        resources.ApplyResources(Me.RadGroupBox1, "RadGroupBox1")
        Me.RadGroupBox1.Name = "RadGroupBox1"
        '
        '
        '
        Me.RadGroupBox1.RootElement.AccessibleDescription = resources.GetString("RadGroupBox1.RootElement.AccessibleDescription")
        Me.RadGroupBox1.RootElement.AccessibleName = resources.GetString("RadGroupBox1.RootElement.AccessibleName")
        Me.RadGroupBox1.RootElement.Alignment = CType(resources.GetObject("RadGroupBox1.RootElement.Alignment"),System.Drawing.ContentAlignment)
        Me.RadGroupBox1.RootElement.AngleTransform = CType(resources.GetObject("RadGroupBox1.RootElement.AngleTransform"),Single)
        Me.RadGroupBox1.RootElement.FlipText = CType(resources.GetObject("RadGroupBox1.RootElement.FlipText"),Boolean)
        Me.RadGroupBox1.RootElement.Margin = CType(resources.GetObject("RadGroupBox1.RootElement.Margin"),System.Windows.Forms.Padding)
        Me.RadGroupBox1.RootElement.Text = resources.GetString("RadGroupBox1.RootElement.Text")
        Me.RadGroupBox1.RootElement.TextOrientation = CType(resources.GetObject("RadGroupBox1.RootElement.TextOrientation"),System.Windows.Forms.Orientation)
        Me.RadGroupBox1.ThemeName = "Office2010Black"
        '
        'lbSubtitle
        '
        resources.ApplyResources(Me.lbSubtitle, "lbSubtitle")
        Me.lbSubtitle.BackColor = System.Drawing.Color.White
        Me.lbSubtitle.Name = "lbSubtitle"
        '
        'labTitle
        '
        Me.labTitle.BackColor = System.Drawing.Color.White
        resources.ApplyResources(Me.labTitle, "labTitle")
        Me.labTitle.Name = "labTitle"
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
        'rtbValue
        '
        resources.ApplyResources(Me.rtbValue, "rtbValue")
        Me.rtbValue.Name = "rtbValue"
        '
        '
        '
        Me.rtbValue.RootElement.AccessibleDescription = resources.GetString("rtbValue.RootElement.AccessibleDescription")
        Me.rtbValue.RootElement.AccessibleName = resources.GetString("rtbValue.RootElement.AccessibleName")
        Me.rtbValue.RootElement.Alignment = CType(resources.GetObject("rtbValue.RootElement.Alignment"),System.Drawing.ContentAlignment)
        Me.rtbValue.RootElement.AngleTransform = CType(resources.GetObject("rtbValue.RootElement.AngleTransform"),Single)
        Me.rtbValue.RootElement.FlipText = CType(resources.GetObject("rtbValue.RootElement.FlipText"),Boolean)
        Me.rtbValue.RootElement.Margin = CType(resources.GetObject("rtbValue.RootElement.Margin"),System.Windows.Forms.Padding)
        Me.rtbValue.RootElement.Text = resources.GetString("rtbValue.RootElement.Text")
        Me.rtbValue.RootElement.TextOrientation = CType(resources.GetObject("rtbValue.RootElement.TextOrientation"),System.Windows.Forms.Orientation)
        Me.rtbValue.TabStop = False
        Me.rtbValue.ThemeName = "Office2010Black"
        '
        'ucValue
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.Transparent
        Me.Controls.Add(Me.RadGroupBox1)
        Me.DoubleBuffered = True
        Me.Name = "ucValue"
        CType(Me.RadGroupBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.RadGroupBox1.ResumeLayout(False)
        Me.RadGroupBox1.PerformLayout()
        CType(Me.pbCancel, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pbAccept, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.rtbValue, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents ttMain As System.Windows.Forms.ToolTip
    Friend WithEvents Office2010BlackTheme1 As Telerik.WinControls.Themes.Office2010BlackTheme
    Friend WithEvents RadGroupBox1 As Telerik.WinControls.UI.RadGroupBox
    Friend WithEvents rtbValue As Telerik.WinControls.UI.RadTextBox
    Friend WithEvents pbCancel As System.Windows.Forms.PictureBox
    Friend WithEvents pbAccept As System.Windows.Forms.PictureBox
    Friend WithEvents labTitle As System.Windows.Forms.Label
    Friend WithEvents lbSubtitle As System.Windows.Forms.Label

End Class
End Namespace
