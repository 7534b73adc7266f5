Namespace DA.Devices.Controls
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ucErrorMessage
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
    Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ucErrorMessage))
    Me.rlMessage = New Telerik.WinControls.UI.RadLabel()
    Me.ttMain = New System.Windows.Forms.ToolTip(Me.components)
    Me.RadGroupBox1 = New Telerik.WinControls.UI.RadGroupBox()
    Me.rtbMsg = New Telerik.WinControls.UI.RadTextBox()
    Me.pbCancel = New System.Windows.Forms.PictureBox()
    Me.pbAccept = New System.Windows.Forms.PictureBox()
    Me.picAlert = New System.Windows.Forms.PictureBox()
    Me.Office2010BlackTheme1 = New Telerik.WinControls.Themes.Office2010BlackTheme()
    CType(Me.rlMessage, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.RadGroupBox1, System.ComponentModel.ISupportInitialize).BeginInit()
    Me.RadGroupBox1.SuspendLayout()
    CType(Me.rtbMsg, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.pbCancel, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.pbAccept, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.picAlert, System.ComponentModel.ISupportInitialize).BeginInit()
    Me.SuspendLayout()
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
    Me.rlMessage.RootElement.Margin = CType(resources.GetObject("rlMessage.RootElement.Margin"), System.Windows.Forms.Padding)
    Me.rlMessage.RootElement.Text = resources.GetString("rlMessage.RootElement.Text")
    Me.rlMessage.RootElement.TextOrientation = CType(resources.GetObject("rlMessage.RootElement.TextOrientation"), System.Windows.Forms.Orientation)
    '
    'ttMain
    '
    Me.ttMain.ShowAlways = True
    '
    'RadGroupBox1
    '
    Me.RadGroupBox1.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
    Me.RadGroupBox1.BackColor = System.Drawing.Color.White
    Me.RadGroupBox1.Controls.Add(Me.rtbMsg)
    Me.RadGroupBox1.Controls.Add(Me.pbCancel)
    Me.RadGroupBox1.Controls.Add(Me.pbAccept)
    Me.RadGroupBox1.Controls.Add(Me.picAlert)
    Me.RadGroupBox1.Controls.Add(Me.rlMessage)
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
    'rtbMsg
    '
    resources.ApplyResources(Me.rtbMsg, "rtbMsg")
    Me.rtbMsg.Multiline = True
    Me.rtbMsg.Name = "rtbMsg"
    Me.rtbMsg.ReadOnly = True
    '
    '
    '
    Me.rtbMsg.RootElement.AccessibleDescription = resources.GetString("rtbMsg.RootElement.AccessibleDescription")
    Me.rtbMsg.RootElement.AccessibleName = resources.GetString("rtbMsg.RootElement.AccessibleName")
    Me.rtbMsg.RootElement.Alignment = CType(resources.GetObject("rtbMsg.RootElement.Alignment"), System.Drawing.ContentAlignment)
    Me.rtbMsg.RootElement.AngleTransform = CType(resources.GetObject("rtbMsg.RootElement.AngleTransform"), Single)
    Me.rtbMsg.RootElement.FlipText = CType(resources.GetObject("rtbMsg.RootElement.FlipText"), Boolean)
    Me.rtbMsg.RootElement.Margin = CType(resources.GetObject("rtbMsg.RootElement.Margin"), System.Windows.Forms.Padding)
    Me.rtbMsg.RootElement.Text = resources.GetString("rtbMsg.RootElement.Text")
    Me.rtbMsg.RootElement.TextOrientation = CType(resources.GetObject("rtbMsg.RootElement.TextOrientation"), System.Windows.Forms.Orientation)
    Me.rtbMsg.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
    Me.rtbMsg.TabStop = False
    Me.rtbMsg.ThemeName = "Office2010Black"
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
    'picAlert
    '
    resources.ApplyResources(Me.picAlert, "picAlert")
    Me.picAlert.Name = "picAlert"
    Me.picAlert.TabStop = False
    '
    'Office2010BlackTheme1
    '
    '
    'ucErrorMessage
    '
    resources.ApplyResources(Me, "$this")
    Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
    Me.BackColor = System.Drawing.Color.Transparent
    Me.Controls.Add(Me.RadGroupBox1)
    Me.DoubleBuffered = True
    Me.Name = "ucErrorMessage"
    CType(Me.rlMessage, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.RadGroupBox1, System.ComponentModel.ISupportInitialize).EndInit()
    Me.RadGroupBox1.ResumeLayout(False)
    CType(Me.rtbMsg, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.pbCancel, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.pbAccept, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.picAlert, System.ComponentModel.ISupportInitialize).EndInit()
    Me.ResumeLayout(False)

  End Sub
  Friend WithEvents rlMessage As Telerik.WinControls.UI.RadLabel
  Friend WithEvents ttMain As System.Windows.Forms.ToolTip
  Friend WithEvents RadGroupBox1 As Telerik.WinControls.UI.RadGroupBox
  Friend WithEvents Office2010BlackTheme1 As Telerik.WinControls.Themes.Office2010BlackTheme
  Friend WithEvents picAlert As System.Windows.Forms.PictureBox
  Friend WithEvents pbCancel As System.Windows.Forms.PictureBox
  Friend WithEvents pbAccept As System.Windows.Forms.PictureBox
  Friend WithEvents rtbMsg As Telerik.WinControls.UI.RadTextBox
End Class
End Namespace
