Namespace DA.Devices.Controls
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ucDAQSetNote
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ucDAQSetNote))
        Me.rtbNote = New Telerik.WinControls.UI.RadTextBox()
        Me.rlNote = New Telerik.WinControls.UI.RadLabel()
        Me.cdSet = New System.Windows.Forms.ColorDialog()
        Me.ttMain = New System.Windows.Forms.ToolTip(Me.components)
        Me.RadGroupBox1 = New Telerik.WinControls.UI.RadGroupBox()
        Me.pbCancel = New System.Windows.Forms.PictureBox()
        Me.pbAccept = New System.Windows.Forms.PictureBox()
        Me.Office2010BlackTheme1 = New Telerik.WinControls.Themes.Office2010BlackTheme()
        Me.rlSampleName = New Telerik.WinControls.UI.RadLabel()
        CType(Me.rtbNote, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.rlNote, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RadGroupBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.RadGroupBox1.SuspendLayout()
        CType(Me.pbCancel, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pbAccept, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.rlSampleName, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'rtbNote
        '
        resources.ApplyResources(Me.rtbNote, "rtbNote")
        Me.rtbNote.Multiline = True
        Me.rtbNote.Name = "rtbNote"
        '
        '
        '
        Me.rtbNote.RootElement.AccessibleDescription = resources.GetString("rtbNote.RootElement.AccessibleDescription")
        Me.rtbNote.RootElement.AccessibleName = resources.GetString("rtbNote.RootElement.AccessibleName")
        Me.rtbNote.RootElement.Alignment = CType(resources.GetObject("rtbNote.RootElement.Alignment"), System.Drawing.ContentAlignment)
        Me.rtbNote.RootElement.AngleTransform = CType(resources.GetObject("rtbNote.RootElement.AngleTransform"), Single)
        Me.rtbNote.RootElement.FlipText = CType(resources.GetObject("rtbNote.RootElement.FlipText"), Boolean)
        Me.rtbNote.RootElement.Margin = CType(resources.GetObject("rtbNote.RootElement.Margin"), System.Windows.Forms.Padding)
        Me.rtbNote.RootElement.Text = resources.GetString("rtbNote.RootElement.Text")
        Me.rtbNote.RootElement.TextOrientation = CType(resources.GetObject("rtbNote.RootElement.TextOrientation"), System.Windows.Forms.Orientation)
        Me.rtbNote.TabStop = False
        Me.rtbNote.ThemeName = "Office2010Black"
        '
        'rlNote
        '
        Me.rlNote.BackColor = System.Drawing.Color.White
        resources.ApplyResources(Me.rlNote, "rlNote")
        Me.rlNote.ForeColor = System.Drawing.Color.Black
        Me.rlNote.Name = "rlNote"
        '
        '
        '
        Me.rlNote.RootElement.AccessibleDescription = resources.GetString("rlNote.RootElement.AccessibleDescription")
        Me.rlNote.RootElement.AccessibleName = resources.GetString("rlNote.RootElement.AccessibleName")
        Me.rlNote.RootElement.Alignment = CType(resources.GetObject("rlNote.RootElement.Alignment"), System.Drawing.ContentAlignment)
        Me.rlNote.RootElement.AngleTransform = CType(resources.GetObject("rlNote.RootElement.AngleTransform"), Single)
        Me.rlNote.RootElement.FlipText = CType(resources.GetObject("rlNote.RootElement.FlipText"), Boolean)
        Me.rlNote.RootElement.Margin = CType(resources.GetObject("rlNote.RootElement.Margin"), System.Windows.Forms.Padding)
        Me.rlNote.RootElement.Text = resources.GetString("rlNote.RootElement.Text")
        Me.rlNote.RootElement.TextOrientation = CType(resources.GetObject("rlNote.RootElement.TextOrientation"), System.Windows.Forms.Orientation)
        '
        'cdSet
        '
        '
        'ttMain
        '
        Me.ttMain.ShowAlways = True
        '
        'RadGroupBox1
        '
        Me.RadGroupBox1.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me.RadGroupBox1.BackColor = System.Drawing.Color.White
        Me.RadGroupBox1.Controls.Add(Me.rlSampleName)
        Me.RadGroupBox1.Controls.Add(Me.pbCancel)
        Me.RadGroupBox1.Controls.Add(Me.pbAccept)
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
        'rlSampleName
        '
        Me.rlSampleName.BackColor = System.Drawing.Color.White
        resources.ApplyResources(Me.rlSampleName, "rlSampleName")
        Me.rlSampleName.ForeColor = System.Drawing.Color.Black
        Me.rlSampleName.Name = "rlSampleName"
        '
        '
        '
        Me.rlSampleName.RootElement.AccessibleDescription = resources.GetString("RadLabel1.RootElement.AccessibleDescription")
        Me.rlSampleName.RootElement.AccessibleName = resources.GetString("RadLabel1.RootElement.AccessibleName")
        Me.rlSampleName.RootElement.Alignment = CType(resources.GetObject("RadLabel1.RootElement.Alignment"), System.Drawing.ContentAlignment)
        Me.rlSampleName.RootElement.AngleTransform = CType(resources.GetObject("RadLabel1.RootElement.AngleTransform"), Single)
        Me.rlSampleName.RootElement.FlipText = CType(resources.GetObject("RadLabel1.RootElement.FlipText"), Boolean)
        Me.rlSampleName.RootElement.Margin = CType(resources.GetObject("RadLabel1.RootElement.Margin"), System.Windows.Forms.Padding)
        Me.rlSampleName.RootElement.Text = resources.GetString("RadLabel1.RootElement.Text")
        Me.rlSampleName.RootElement.TextOrientation = CType(resources.GetObject("RadLabel1.RootElement.TextOrientation"), System.Windows.Forms.Orientation)
        '
        'ucDAQSetNote
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.Transparent
        Me.Controls.Add(Me.rtbNote)
        Me.Controls.Add(Me.rlNote)
        Me.Controls.Add(Me.RadGroupBox1)
        Me.DoubleBuffered = True
        Me.Name = "ucDAQSetNote"
        CType(Me.rtbNote, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.rlNote, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RadGroupBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.RadGroupBox1.ResumeLayout(False)
        Me.RadGroupBox1.PerformLayout()
        CType(Me.pbCancel, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pbAccept, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.rlSampleName, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents rtbNote As Telerik.WinControls.UI.RadTextBox
    Friend WithEvents rlNote As Telerik.WinControls.UI.RadLabel
    Friend WithEvents cdSet As System.Windows.Forms.ColorDialog
    Friend WithEvents ttMain As System.Windows.Forms.ToolTip
    Friend WithEvents RadGroupBox1 As Telerik.WinControls.UI.RadGroupBox
    Friend WithEvents Office2010BlackTheme1 As Telerik.WinControls.Themes.Office2010BlackTheme
    Friend WithEvents pbCancel As System.Windows.Forms.PictureBox
    Friend WithEvents pbAccept As System.Windows.Forms.PictureBox
    Friend WithEvents rlSampleName As Telerik.WinControls.UI.RadLabel
End Class
End Namespace
