Namespace DA.Devices.Controls
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ucDAQSelectProject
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ucDAQSelectProject))
        Me.rlProjectL = New Telerik.WinControls.UI.RadLabel()
        Me.rcbProject = New System.Windows.Forms.ComboBox()
        Me.ttMain = New System.Windows.Forms.ToolTip(Me.components)
        Me.rlMessage = New Telerik.WinControls.UI.RadLabel()
        Me.RadGroupBox1 = New Telerik.WinControls.UI.RadGroupBox()
        Me.pbCancel = New System.Windows.Forms.PictureBox()
        Me.pbAccept = New System.Windows.Forms.PictureBox()
        Me.Office2010BlackTheme1 = New Telerik.WinControls.Themes.Office2010BlackTheme()
        CType(Me.rlProjectL, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.rlMessage, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RadGroupBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.RadGroupBox1.SuspendLayout()
        CType(Me.pbCancel, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pbAccept, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'rlProjectL
        '
        resources.ApplyResources(Me.rlProjectL, "rlProjectL")
        Me.rlProjectL.BackColor = System.Drawing.Color.White
        Me.rlProjectL.ForeColor = System.Drawing.Color.Black
        Me.rlProjectL.Name = "rlProjectL"
        '
        '
        '
        Me.rlProjectL.RootElement.AccessibleDescription = resources.GetString("rlProjectL.RootElement.AccessibleDescription")
        Me.rlProjectL.RootElement.AccessibleName = resources.GetString("rlProjectL.RootElement.AccessibleName")
        Me.rlProjectL.RootElement.Alignment = CType(resources.GetObject("rlProjectL.RootElement.Alignment"), System.Drawing.ContentAlignment)
        Me.rlProjectL.RootElement.AngleTransform = CType(resources.GetObject("rlProjectL.RootElement.AngleTransform"), Single)
        Me.rlProjectL.RootElement.FlipText = CType(resources.GetObject("rlProjectL.RootElement.FlipText"), Boolean)
        Me.rlProjectL.RootElement.KeyTip = resources.GetString("rlProjectL.RootElement.KeyTip")
        Me.rlProjectL.RootElement.Margin = CType(resources.GetObject("rlProjectL.RootElement.Margin"), System.Windows.Forms.Padding)
        Me.rlProjectL.RootElement.Text = resources.GetString("rlProjectL.RootElement.Text")
        Me.rlProjectL.RootElement.TextOrientation = CType(resources.GetObject("rlProjectL.RootElement.TextOrientation"), System.Windows.Forms.Orientation)
        Me.rlProjectL.RootElement.ToolTipText = resources.GetString("rlProjectL.RootElement.ToolTipText")
        Me.ttMain.SetToolTip(Me.rlProjectL, resources.GetString("rlProjectL.ToolTip"))
        '
        'rcbProject
        '
        resources.ApplyResources(Me.rcbProject, "rcbProject")
        Me.rcbProject.DisplayMember = "Code"
        Me.rcbProject.FormattingEnabled = True
        Me.rcbProject.Name = "rcbProject"
        Me.ttMain.SetToolTip(Me.rcbProject, resources.GetString("rcbProject.ToolTip"))
        Me.rcbProject.ValueMember = "proId"
        Me.ttMain.ShowAlways = True
        '
        'rlMessage
        '
        resources.ApplyResources(Me.rlMessage, "rlMessage")
        Me.rlMessage.BackColor = System.Drawing.Color.White
        Me.rlMessage.ForeColor = System.Drawing.Color.Red
        Me.rlMessage.Name = "rlMessage"
        '
        '
        '
        Me.rlMessage.RootElement.AccessibleDescription = resources.GetString("rlMessage.RootElement.AccessibleDescription")
        Me.rlMessage.RootElement.AccessibleName = resources.GetString("rlMessage.RootElement.AccessibleName")
        Me.rlMessage.RootElement.Alignment = CType(resources.GetObject("rlMessage.RootElement.Alignment"), System.Drawing.ContentAlignment)
        Me.rlMessage.RootElement.AngleTransform = CType(resources.GetObject("rlMessage.RootElement.AngleTransform"), Single)
        Me.rlMessage.RootElement.FlipText = CType(resources.GetObject("rlMessage.RootElement.FlipText"), Boolean)
        Me.rlMessage.RootElement.KeyTip = resources.GetString("rlMessage.RootElement.KeyTip")
        Me.rlMessage.RootElement.Margin = CType(resources.GetObject("rlMessage.RootElement.Margin"), System.Windows.Forms.Padding)
        Me.rlMessage.RootElement.Text = resources.GetString("rlMessage.RootElement.Text")
        Me.rlMessage.RootElement.TextOrientation = CType(resources.GetObject("rlMessage.RootElement.TextOrientation"), System.Windows.Forms.Orientation)
        Me.rlMessage.RootElement.ToolTipText = resources.GetString("rlMessage.RootElement.ToolTipText")
        Me.ttMain.SetToolTip(Me.rlMessage, resources.GetString("rlMessage.ToolTip"))
        '
        'RadGroupBox1
        '
        resources.ApplyResources(Me.RadGroupBox1, "RadGroupBox1")
        Me.RadGroupBox1.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me.RadGroupBox1.BackColor = System.Drawing.Color.White
        Me.RadGroupBox1.Controls.Add(Me.pbCancel)
        Me.RadGroupBox1.Controls.Add(Me.pbAccept)
        Me.RadGroupBox1.Controls.Add(Me.rlProjectL)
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
        'ucDAQSelectProject
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.Transparent
        Me.Controls.Add(Me.rlMessage)
        Me.Controls.Add(Me.rcbProject)
        Me.Controls.Add(Me.RadGroupBox1)
        Me.DoubleBuffered = True
        Me.Name = "ucDAQSelectProject"
        Me.ttMain.SetToolTip(Me, resources.GetString("$this.ToolTip"))
        CType(Me.rlProjectL, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.rlMessage, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RadGroupBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.RadGroupBox1.ResumeLayout(False)
        CType(Me.pbCancel, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pbAccept, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents rlProjectL As Telerik.WinControls.UI.RadLabel
    Friend WithEvents rcbProject As System.Windows.Forms.ComboBox
    Friend WithEvents ttMain As System.Windows.Forms.ToolTip
    Friend WithEvents rlMessage As Telerik.WinControls.UI.RadLabel
    Friend WithEvents RadGroupBox1 As Telerik.WinControls.UI.RadGroupBox
    Friend WithEvents pbCancel As System.Windows.Forms.PictureBox
    Friend WithEvents pbAccept As System.Windows.Forms.PictureBox
    Friend WithEvents Office2010BlackTheme1 As Telerik.WinControls.Themes.Office2010BlackTheme

End Class
End Namespace
