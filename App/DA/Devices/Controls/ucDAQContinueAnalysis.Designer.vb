Namespace DA.Devices.Controls
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ucDAQContinueAnalysis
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ucDAQContinueAnalysis))
        Me.rlDisplayL = New Telerik.WinControls.UI.RadLabel()
        Me.ttMain = New System.Windows.Forms.ToolTip(Me.components)
        Me.RadGroupBox1 = New Telerik.WinControls.UI.RadGroupBox()
        Me.picAlert = New System.Windows.Forms.PictureBox()
        Me.pbAccept = New System.Windows.Forms.PictureBox()
        Me.Office2010BlackTheme1 = New Telerik.WinControls.Themes.Office2010BlackTheme()
        CType(Me.rlDisplayL, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RadGroupBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.RadGroupBox1.SuspendLayout()
        CType(Me.picAlert, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pbAccept, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'rlDisplayL
        '
        resources.ApplyResources(Me.rlDisplayL, "rlDisplayL")
        Me.rlDisplayL.BackColor = System.Drawing.Color.White
        Me.rlDisplayL.ForeColor = System.Drawing.Color.Black
        Me.rlDisplayL.Name = "rlDisplayL"
        '
        'rlDisplayL.RootElement
        '
        Me.rlDisplayL.RootElement.AccessibleDescription = Nothing
        Me.rlDisplayL.RootElement.AccessibleName = Nothing
        Me.rlDisplayL.RootElement.Alignment = CType(resources.GetObject("rlDisplayL.RootElement.Alignment"), System.Drawing.ContentAlignment)
        Me.rlDisplayL.RootElement.AngleTransform = CType(resources.GetObject("rlDisplayL.RootElement.AngleTransform"), Single)
        Me.rlDisplayL.RootElement.FlipText = CType(resources.GetObject("rlDisplayL.RootElement.FlipText"), Boolean)
        Me.rlDisplayL.RootElement.Margin = CType(resources.GetObject("rlDisplayL.RootElement.Margin"), System.Windows.Forms.Padding)
        Me.rlDisplayL.RootElement.Padding = CType(resources.GetObject("rlDisplayL.RootElement.Padding"), System.Windows.Forms.Padding)
        Me.rlDisplayL.RootElement.Text = Nothing
        Me.rlDisplayL.RootElement.TextOrientation = CType(resources.GetObject("rlDisplayL.RootElement.TextOrientation"), System.Windows.Forms.Orientation)
        '
        'ttMain
        '
        Me.ttMain.ShowAlways = True
        '
        'RadGroupBox1
        '
        Me.RadGroupBox1.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me.RadGroupBox1.BackColor = System.Drawing.Color.White
        Me.RadGroupBox1.Controls.Add(Me.picAlert)
        Me.RadGroupBox1.Controls.Add(Me.rlDisplayL)
        Me.RadGroupBox1.Controls.Add(Me.pbAccept)
        resources.ApplyResources(Me.RadGroupBox1, "RadGroupBox1")
        Me.RadGroupBox1.HeaderMargin = New System.Windows.Forms.Padding(0)
        Me.RadGroupBox1.Name = "RadGroupBox1"
        '
        'RadGroupBox1.RootElement
        '
        Me.RadGroupBox1.RootElement.AccessibleDescription = Nothing
        Me.RadGroupBox1.RootElement.AccessibleName = Nothing
        Me.RadGroupBox1.RootElement.Alignment = CType(resources.GetObject("RadGroupBox1.RootElement.Alignment"), System.Drawing.ContentAlignment)
        Me.RadGroupBox1.RootElement.AngleTransform = CType(resources.GetObject("RadGroupBox1.RootElement.AngleTransform"), Single)
        Me.RadGroupBox1.RootElement.FlipText = CType(resources.GetObject("RadGroupBox1.RootElement.FlipText"), Boolean)
        Me.RadGroupBox1.RootElement.Margin = CType(resources.GetObject("RadGroupBox1.RootElement.Margin"), System.Windows.Forms.Padding)
        Me.RadGroupBox1.RootElement.Padding = CType(resources.GetObject("RadGroupBox1.RootElement.Padding"), System.Windows.Forms.Padding)
        Me.RadGroupBox1.RootElement.Text = Nothing
        Me.RadGroupBox1.RootElement.TextOrientation = CType(resources.GetObject("RadGroupBox1.RootElement.TextOrientation"), System.Windows.Forms.Orientation)
        Me.RadGroupBox1.ThemeName = "Office2010Black"
        '
        'picAlert
        '
        resources.ApplyResources(Me.picAlert, "picAlert")
        Me.picAlert.Name = "picAlert"
        Me.picAlert.TabStop = False
        '
        'pbAccept
        '
        Me.pbAccept.BackColor = System.Drawing.Color.WhiteSmoke
        resources.ApplyResources(Me.pbAccept, "pbAccept")
        Me.pbAccept.Name = "pbAccept"
        Me.pbAccept.TabStop = False
        '
        'ucDAQContinueAnalysis
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.Transparent
        Me.Controls.Add(Me.RadGroupBox1)
        Me.DoubleBuffered = True
        Me.Name = "ucDAQContinueAnalysis"
        CType(Me.rlDisplayL, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RadGroupBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.RadGroupBox1.ResumeLayout(False)
        CType(Me.picAlert, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pbAccept, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents rlDisplayL As Telerik.WinControls.UI.RadLabel
    Friend WithEvents ttMain As System.Windows.Forms.ToolTip
    Friend WithEvents RadGroupBox1 As Telerik.WinControls.UI.RadGroupBox
    Friend WithEvents Office2010BlackTheme1 As Telerik.WinControls.Themes.Office2010BlackTheme
    Friend WithEvents picAlert As System.Windows.Forms.PictureBox
    Friend WithEvents pbAccept As System.Windows.Forms.PictureBox
End Class
End Namespace
