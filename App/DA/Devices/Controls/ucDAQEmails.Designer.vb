Namespace DA.Devices.Controls
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ucDAQEmails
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
        Dim Name_column As Telerik.WinControls.UI.GridViewTextBoxColumn = New Telerik.WinControls.UI.GridViewTextBoxColumn()
        Dim GridViewTextBoxColumn2 As Telerik.WinControls.UI.GridViewTextBoxColumn = New Telerik.WinControls.UI.GridViewTextBoxColumn()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ucDAQEmails))
        Me.RadGroupBox1 = New Telerik.WinControls.UI.RadGroupBox()
        Me.rgvEmails = New Telerik.WinControls.UI.RadGridView()
        Me.pbCancel = New System.Windows.Forms.PictureBox()
        Me.pbAccept = New System.Windows.Forms.PictureBox()
        CType(Me.RadGroupBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.RadGroupBox1.SuspendLayout()
        CType(Me.rgvEmails, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.rgvEmails.MasterTemplate, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pbCancel, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pbAccept, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'RadGroupBox1
        '
        Me.RadGroupBox1.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me.RadGroupBox1.BackColor = System.Drawing.Color.White
        Me.RadGroupBox1.Controls.Add(Me.rgvEmails)
        Me.RadGroupBox1.Controls.Add(Me.pbCancel)
        Me.RadGroupBox1.Controls.Add(Me.pbAccept)
        Me.RadGroupBox1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.RadGroupBox1.FooterImageIndex = -1
        Me.RadGroupBox1.FooterImageKey = ""
        Me.RadGroupBox1.HeaderImageIndex = -1
        Me.RadGroupBox1.HeaderImageKey = ""
        Me.RadGroupBox1.HeaderMargin = New System.Windows.Forms.Padding(0)
        Me.RadGroupBox1.HeaderText = ""
        Me.RadGroupBox1.Location = New System.Drawing.Point(0, 0)
        Me.RadGroupBox1.Name = "RadGroupBox1"
        Me.RadGroupBox1.Padding = New System.Windows.Forms.Padding(10, 20, 10, 10)
        '
        '
        '
        Me.RadGroupBox1.RootElement.AccessibleDescription = Nothing
        Me.RadGroupBox1.RootElement.AccessibleName = Nothing
        Me.RadGroupBox1.RootElement.Alignment = System.Drawing.ContentAlignment.TopLeft
        Me.RadGroupBox1.RootElement.AngleTransform = 0!
        Me.RadGroupBox1.RootElement.FlipText = False
        Me.RadGroupBox1.RootElement.Margin = New System.Windows.Forms.Padding(0)
        Me.RadGroupBox1.RootElement.Padding = New System.Windows.Forms.Padding(10, 20, 10, 10)
        Me.RadGroupBox1.RootElement.Text = Nothing
        Me.RadGroupBox1.RootElement.TextOrientation = System.Windows.Forms.Orientation.Horizontal
        Me.RadGroupBox1.Size = New System.Drawing.Size(280, 450)
        Me.RadGroupBox1.TabIndex = 62
        Me.RadGroupBox1.ThemeName = "Office2010Black"
        '
        'rgvEmails
        '
        Me.rgvEmails.AutoSizeRows = True
        Me.rgvEmails.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Bold)
        Me.rgvEmails.Location = New System.Drawing.Point(3, 3)
        Me.rgvEmails.MasterTemplate.AllowColumnChooser = False
        Me.rgvEmails.MasterTemplate.AllowColumnReorder = False
        Me.rgvEmails.MasterTemplate.AllowDragToGroup = False
        Me.rgvEmails.MasterTemplate.AutoSizeColumnsMode = Telerik.WinControls.UI.GridViewAutoSizeColumnsMode.Fill
        Name_column.FieldName = "ema_name"
        Name_column.FormatString = ""
        Name_column.HeaderText = "Name"
        Name_column.Name = "cName"
        Name_column.Width = 124
        GridViewTextBoxColumn2.FieldName = "ema_email"
        GridViewTextBoxColumn2.FormatString = ""
        GridViewTextBoxColumn2.HeaderText = "E-Mail"
        GridViewTextBoxColumn2.Name = "cEmail"
        GridViewTextBoxColumn2.Width = 130
        Me.rgvEmails.MasterTemplate.Columns.AddRange(New Telerik.WinControls.UI.GridViewDataColumn() {Name_column, GridViewTextBoxColumn2})
        Me.rgvEmails.MasterTemplate.DataMember = "emails"
        Me.rgvEmails.MasterTemplate.EnableFiltering = True
        Me.rgvEmails.MasterTemplate.EnableGrouping = False
        Me.rgvEmails.Name = "rgvEmails"
        Me.rgvEmails.ShowGroupPanel = False
        Me.rgvEmails.Size = New System.Drawing.Size(274, 362)
        Me.rgvEmails.TabIndex = 92
        Me.rgvEmails.Text = "RadGridView1"
        Me.rgvEmails.ThemeName = "Office2010Black"
        '
        'pbCancel
        '
        Me.pbCancel.BackColor = System.Drawing.Color.WhiteSmoke
        Me.pbCancel.Image = CType(resources.GetObject("pbCancel.Image"), System.Drawing.Image)
        Me.pbCancel.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.pbCancel.Location = New System.Drawing.Point(172, 371)
        Me.pbCancel.Name = "pbCancel"
        Me.pbCancel.Size = New System.Drawing.Size(49, 50)
        Me.pbCancel.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.pbCancel.TabIndex = 91
        Me.pbCancel.TabStop = False
        '
        'pbAccept
        '
        Me.pbAccept.BackColor = System.Drawing.Color.WhiteSmoke
        Me.pbAccept.Image = CType(resources.GetObject("pbAccept.Image"), System.Drawing.Image)
        Me.pbAccept.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.pbAccept.Location = New System.Drawing.Point(226, 371)
        Me.pbAccept.Name = "pbAccept"
        Me.pbAccept.Size = New System.Drawing.Size(49, 50)
        Me.pbAccept.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.pbAccept.TabIndex = 88
        Me.pbAccept.TabStop = False
        '
        'ucDAQEmails
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        ' Mono measures this font as the 6 x 13 above, as the device panel's, so the pop-up is not
        ' auto-scaled after its Resize has recorded the grid and accept button's layout.
        Me.Font = New System.Drawing.Font("DejaVu Sans", 7.5!)
        Me.Controls.Add(Me.RadGroupBox1)
        Me.Name = "ucDAQEmails"
        Me.Size = New System.Drawing.Size(280, 450)
        CType(Me.RadGroupBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.RadGroupBox1.ResumeLayout(False)
        CType(Me.rgvEmails.MasterTemplate, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.rgvEmails, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pbCancel, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pbAccept, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents RadGroupBox1 As Telerik.WinControls.UI.RadGroupBox
    Friend WithEvents pbAccept As System.Windows.Forms.PictureBox
    Friend WithEvents pbCancel As System.Windows.Forms.PictureBox
    Friend WithEvents rgvEmails As Telerik.WinControls.UI.RadGridView

End Class
End Namespace
