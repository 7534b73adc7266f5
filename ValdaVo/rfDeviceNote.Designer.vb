<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class rfDeviceNote
    Inherits Telerik.WinControls.UI.RadForm

    'Form esegue l'override del metodo Dispose per pulire l'elenco dei componenti.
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
    'Non modificarla mediante l'editor del codice.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(rfDeviceNote))
        Me.Office2010BlackTheme1 = New Telerik.WinControls.Themes.Office2010BlackTheme()
        Me.rtbNote = New Telerik.WinControls.UI.RadTextBox()
        Me.rddlDevice = New Telerik.WinControls.UI.RadDropDownList()
        Me.pbCancel = New System.Windows.Forms.PictureBox()
        Me.pbAccept = New System.Windows.Forms.PictureBox()
        Me.ttMain = New System.Windows.Forms.ToolTip(Me.components)
        CType(Me.rtbNote, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.rddlDevice, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pbCancel, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pbAccept, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me, System.ComponentModel.ISupportInitialize).BeginInit()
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
        'rddlDevice
        '
        resources.ApplyResources(Me.rddlDevice, "rddlDevice")
        Me.rddlDevice.Name = "rddlDevice"
        '
        '
        '
        Me.rddlDevice.RootElement.AccessibleDescription = resources.GetString("rddlDevice.RootElement.AccessibleDescription")
        Me.rddlDevice.RootElement.AccessibleName = resources.GetString("rddlDevice.RootElement.AccessibleName")
        Me.rddlDevice.RootElement.Alignment = CType(resources.GetObject("rddlDevice.RootElement.Alignment"), System.Drawing.ContentAlignment)
        Me.rddlDevice.RootElement.AngleTransform = CType(resources.GetObject("rddlDevice.RootElement.AngleTransform"), Single)
        Me.rddlDevice.RootElement.FlipText = CType(resources.GetObject("rddlDevice.RootElement.FlipText"), Boolean)
        Me.rddlDevice.RootElement.Margin = CType(resources.GetObject("rddlDevice.RootElement.Margin"), System.Windows.Forms.Padding)
        Me.rddlDevice.RootElement.Text = resources.GetString("rddlDevice.RootElement.Text")
        Me.rddlDevice.RootElement.TextOrientation = CType(resources.GetObject("rddlDevice.RootElement.TextOrientation"), System.Windows.Forms.Orientation)
        Me.rddlDevice.ThemeName = "Office2010Black"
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
        'rfDeviceNote
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.ControlBox = False
        Me.Controls.Add(Me.pbCancel)
        Me.Controls.Add(Me.pbAccept)
        Me.Controls.Add(Me.rddlDevice)
        Me.Controls.Add(Me.rtbNote)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Name = "rfDeviceNote"
        '
        '
        '
        Me.RootElement.AccessibleDescription = resources.GetString("rfDeviceNote.RootElement.AccessibleDescription")
        Me.RootElement.AccessibleName = resources.GetString("rfDeviceNote.RootElement.AccessibleName")
        Me.RootElement.Alignment = CType(resources.GetObject("rfDeviceNote.RootElement.Alignment"), System.Drawing.ContentAlignment)
        Me.RootElement.AngleTransform = CType(resources.GetObject("rfDeviceNote.RootElement.AngleTransform"), Single)
        Me.RootElement.ApplyShapeToControl = True
        Me.RootElement.FlipText = CType(resources.GetObject("rfDeviceNote.RootElement.FlipText"), Boolean)
        Me.RootElement.Margin = CType(resources.GetObject("rfDeviceNote.RootElement.Margin"), System.Windows.Forms.Padding)
        Me.RootElement.Text = resources.GetString("rfDeviceNote.RootElement.Text")
        Me.RootElement.TextOrientation = CType(resources.GetObject("rfDeviceNote.RootElement.TextOrientation"), System.Windows.Forms.Orientation)
        Me.ThemeName = "Office2010Black"
        Me.TopMost = True
        CType(Me.rtbNote, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.rddlDevice, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pbCancel, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pbAccept, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Office2010BlackTheme1 As Telerik.WinControls.Themes.Office2010BlackTheme
    Friend WithEvents rtbNote As Telerik.WinControls.UI.RadTextBox
    Friend WithEvents rddlDevice As Telerik.WinControls.UI.RadDropDownList
    Friend WithEvents pbCancel As System.Windows.Forms.PictureBox
    Friend WithEvents pbAccept As System.Windows.Forms.PictureBox
    Friend WithEvents ttMain As System.Windows.Forms.ToolTip
End Class
