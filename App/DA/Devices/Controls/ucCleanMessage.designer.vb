Namespace DA.Devices.Controls
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ucCleanMessage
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
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ucCleanMessage))
        Me.ttMain = New System.Windows.Forms.ToolTip(Me.components)
        Me.RadGroupBox1 = New Telerik.WinControls.UI.RadGroupBox
        Me.rtbMsg = New Telerik.WinControls.UI.RadTextBox
        Me.rlMsg = New Telerik.WinControls.UI.RadLabel
        Me.pbInfo = New System.Windows.Forms.PictureBox
        Me.pbAccept = New System.Windows.Forms.PictureBox
        Me.picAlert = New System.Windows.Forms.PictureBox
        Me.Office2010BlackTheme1 = New Telerik.WinControls.Themes.Office2010BlackTheme
        CType(Me.RadGroupBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.RadGroupBox1.SuspendLayout()
        CType(Me.rtbMsg, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.rlMsg, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pbInfo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pbAccept, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picAlert, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'ttMain
        '
        Me.ttMain.ShowAlways = True
        '
        'RadGroupBox1
        '
        resources.ApplyResources(Me.RadGroupBox1, "RadGroupBox1")
        Me.RadGroupBox1.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me.RadGroupBox1.BackColor = System.Drawing.Color.White
        Me.RadGroupBox1.Controls.Add(Me.rtbMsg)
        Me.RadGroupBox1.Controls.Add(Me.rlMsg)
        Me.RadGroupBox1.Controls.Add(Me.pbInfo)
        Me.RadGroupBox1.Controls.Add(Me.pbAccept)
        Me.RadGroupBox1.Controls.Add(Me.picAlert)
        Me.RadGroupBox1.Name = "RadGroupBox1"
        '
        'RadGroupBox1.RootElement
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
        'rtbMsg
        '
        resources.ApplyResources(Me.rtbMsg, "rtbMsg")
        Me.rtbMsg.Multiline = True
        Me.rtbMsg.Name = "rtbMsg"
        Me.rtbMsg.ReadOnly = True
        '
        'rtbMsg.RootElement
        '
        Me.rtbMsg.RootElement.AccessibleDescription = resources.GetString("rtbMsg.RootElement.AccessibleDescription")
        Me.rtbMsg.RootElement.AccessibleName = resources.GetString("rtbMsg.RootElement.AccessibleName")
        Me.rtbMsg.RootElement.Alignment = CType(resources.GetObject("rtbMsg.RootElement.Alignment"), System.Drawing.ContentAlignment)
        Me.rtbMsg.RootElement.AngleTransform = CType(resources.GetObject("rtbMsg.RootElement.AngleTransform"), Single)
        Me.rtbMsg.RootElement.FlipText = CType(resources.GetObject("rtbMsg.RootElement.FlipText"), Boolean)
        Me.rtbMsg.RootElement.KeyTip = resources.GetString("rtbMsg.RootElement.KeyTip")
        Me.rtbMsg.RootElement.Margin = CType(resources.GetObject("rtbMsg.RootElement.Margin"), System.Windows.Forms.Padding)
        Me.rtbMsg.RootElement.Text = resources.GetString("rtbMsg.RootElement.Text")
        Me.rtbMsg.RootElement.TextOrientation = CType(resources.GetObject("rtbMsg.RootElement.TextOrientation"), System.Windows.Forms.Orientation)
        Me.rtbMsg.RootElement.ToolTipText = resources.GetString("rtbMsg.RootElement.ToolTipText")
        Me.rtbMsg.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.rtbMsg.TabStop = False
        Me.rtbMsg.ThemeName = "Office2010Black"
        Me.ttMain.SetToolTip(Me.rtbMsg, resources.GetString("rtbMsg.ToolTip"))
        '
        'rlMsg
        '
        resources.ApplyResources(Me.rlMsg, "rlMsg")
        Me.rlMsg.Name = "rlMsg"
        '
        'rlMsg.RootElement
        '
        Me.rlMsg.RootElement.AccessibleDescription = resources.GetString("rlMsg.RootElement.AccessibleDescription")
        Me.rlMsg.RootElement.AccessibleName = resources.GetString("rlMsg.RootElement.AccessibleName")
        Me.rlMsg.RootElement.Alignment = CType(resources.GetObject("rlMsg.RootElement.Alignment"), System.Drawing.ContentAlignment)
        Me.rlMsg.RootElement.AngleTransform = CType(resources.GetObject("rlMsg.RootElement.AngleTransform"), Single)
        Me.rlMsg.RootElement.FlipText = CType(resources.GetObject("rlMsg.RootElement.FlipText"), Boolean)
        Me.rlMsg.RootElement.KeyTip = resources.GetString("rlMsg.RootElement.KeyTip")
        Me.rlMsg.RootElement.Margin = CType(resources.GetObject("rlMsg.RootElement.Margin"), System.Windows.Forms.Padding)
        Me.rlMsg.RootElement.Text = resources.GetString("rlMsg.RootElement.Text")
        Me.rlMsg.RootElement.TextOrientation = CType(resources.GetObject("rlMsg.RootElement.TextOrientation"), System.Windows.Forms.Orientation)
        Me.rlMsg.RootElement.ToolTipText = resources.GetString("rlMsg.RootElement.ToolTipText")
        Me.ttMain.SetToolTip(Me.rlMsg, resources.GetString("rlMsg.ToolTip"))
        '
        'pbInfo
        '
        resources.ApplyResources(Me.pbInfo, "pbInfo")
        Me.pbInfo.BackColor = System.Drawing.Color.WhiteSmoke
        Me.pbInfo.Name = "pbInfo"
        Me.pbInfo.TabStop = False
        Me.ttMain.SetToolTip(Me.pbInfo, resources.GetString("pbInfo.ToolTip"))
        '
        'pbAccept
        '
        resources.ApplyResources(Me.pbAccept, "pbAccept")
        Me.pbAccept.BackColor = System.Drawing.Color.WhiteSmoke
        Me.pbAccept.Name = "pbAccept"
        Me.pbAccept.TabStop = False
        Me.ttMain.SetToolTip(Me.pbAccept, resources.GetString("pbAccept.ToolTip"))
        '
        'picAlert
        '
        resources.ApplyResources(Me.picAlert, "picAlert")
        Me.picAlert.Name = "picAlert"
        Me.picAlert.TabStop = False
        Me.ttMain.SetToolTip(Me.picAlert, resources.GetString("picAlert.ToolTip"))
        '
        'ucCleanMessage
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.Transparent
        Me.Controls.Add(Me.RadGroupBox1)
        Me.DoubleBuffered = True
        Me.Name = "ucCleanMessage"
        Me.ttMain.SetToolTip(Me, resources.GetString("$this.ToolTip"))
        CType(Me.RadGroupBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.RadGroupBox1.ResumeLayout(False)
        CType(Me.rtbMsg, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.rlMsg, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pbInfo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pbAccept, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picAlert, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents ttMain As System.Windows.Forms.ToolTip
    Friend WithEvents Office2010BlackTheme1 As Telerik.WinControls.Themes.Office2010BlackTheme
    Friend WithEvents RadGroupBox1 As Telerik.WinControls.UI.RadGroupBox
    Friend WithEvents picAlert As System.Windows.Forms.PictureBox
    Friend WithEvents rlMsg As Telerik.WinControls.UI.RadLabel
    Friend WithEvents rtbMsg As Telerik.WinControls.UI.RadTextBox
    Friend WithEvents pbAccept As System.Windows.Forms.PictureBox
    Friend WithEvents pbInfo As System.Windows.Forms.PictureBox

End Class
End Namespace
