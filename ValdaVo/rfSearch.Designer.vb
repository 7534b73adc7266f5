<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class rfSearch
    Inherits Telerik.WinControls.UI.RadForm

    'Form reemplaza a Dispose para limpiar la lista de componentes.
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

    'Requerido por el Diseñador de Windows Forms
    Private components As System.ComponentModel.IContainer

    'NOTA: el Diseñador de Windows Forms necesita el siguiente procedimiento
    'Se puede modificar usando el Diseñador de Windows Forms.  
    'No lo modifique con el editor de código.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(rfSearch))
        Me.Office2010BlackTheme1 = New Telerik.WinControls.Themes.Office2010BlackTheme()
        Me.rtbSampleName = New Telerik.WinControls.UI.RadTextBox()
        Me.pbCancel = New System.Windows.Forms.PictureBox()
        Me.pbAccept = New System.Windows.Forms.PictureBox()
        Me.ttMain = New System.Windows.Forms.ToolTip(Me.components)
        Me.rlPassword = New Telerik.WinControls.UI.RadLabel()
        CType(Me.rtbSampleName, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pbCancel, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pbAccept, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.rlPassword, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'rtbSampleName
        '
        resources.ApplyResources(Me.rtbSampleName, "rtbSampleName")
        Me.rtbSampleName.Name = "rtbSampleName"
        Me.rtbSampleName.RootElement.AccessibleDescription = resources.GetString("rtbSampleName.RootElement.AccessibleDescription")
        Me.rtbSampleName.RootElement.AccessibleName = resources.GetString("rtbSampleName.RootElement.AccessibleName")
        Me.rtbSampleName.RootElement.Alignment = CType(resources.GetObject("rtbSampleName.RootElement.Alignment"), System.Drawing.ContentAlignment)
        Me.rtbSampleName.RootElement.AngleTransform = CType(resources.GetObject("rtbSampleName.RootElement.AngleTransform"), Single)
        Me.rtbSampleName.RootElement.FlipText = CType(resources.GetObject("rtbSampleName.RootElement.FlipText"), Boolean)
        Me.rtbSampleName.RootElement.Margin = CType(resources.GetObject("rtbSampleName.RootElement.Margin"), System.Windows.Forms.Padding)
        Me.rtbSampleName.RootElement.Text = resources.GetString("rtbSampleName.RootElement.Text")
        Me.rtbSampleName.RootElement.TextOrientation = CType(resources.GetObject("rtbSampleName.RootElement.TextOrientation"), System.Windows.Forms.Orientation)
        Me.rtbSampleName.TabStop = False
        Me.rtbSampleName.ThemeName = "Office2010Black"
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
        'rlPassword
        '
        resources.ApplyResources(Me.rlPassword, "rlPassword")
        Me.rlPassword.Name = "rlPassword"
        Me.rlPassword.RootElement.AccessibleDescription = resources.GetString("rlPassword.RootElement.AccessibleDescription")
        Me.rlPassword.RootElement.AccessibleName = resources.GetString("rlPassword.RootElement.AccessibleName")
        Me.rlPassword.RootElement.Alignment = CType(resources.GetObject("rlPassword.RootElement.Alignment"), System.Drawing.ContentAlignment)
        Me.rlPassword.RootElement.AngleTransform = CType(resources.GetObject("rlPassword.RootElement.AngleTransform"), Single)
        Me.rlPassword.RootElement.FlipText = CType(resources.GetObject("rlPassword.RootElement.FlipText"), Boolean)
        Me.rlPassword.RootElement.Margin = CType(resources.GetObject("rlPassword.RootElement.Margin"), System.Windows.Forms.Padding)
        Me.rlPassword.RootElement.Text = resources.GetString("rlPassword.RootElement.Text")
        Me.rlPassword.RootElement.TextOrientation = CType(resources.GetObject("rlPassword.RootElement.TextOrientation"), System.Windows.Forms.Orientation)
        '
        'rfSearch
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.ControlBox = False
        Me.Controls.Add(Me.rlPassword)
        Me.Controls.Add(Me.pbCancel)
        Me.Controls.Add(Me.pbAccept)
        Me.Controls.Add(Me.rtbSampleName)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Name = "rfSearch"
        Me.RootElement.AccessibleDescription = resources.GetString("rfSearch.RootElement.AccessibleDescription")
        Me.RootElement.AccessibleName = resources.GetString("rfSearch.RootElement.AccessibleName")
        Me.RootElement.Alignment = CType(resources.GetObject("rfSearch.RootElement.Alignment"), System.Drawing.ContentAlignment)
        Me.RootElement.AngleTransform = CType(resources.GetObject("rfSearch.RootElement.AngleTransform"), Single)
        Me.RootElement.ApplyShapeToControl = True
        Me.RootElement.FlipText = CType(resources.GetObject("rfSearch.RootElement.FlipText"), Boolean)
        Me.RootElement.Margin = CType(resources.GetObject("rfSearch.RootElement.Margin"), System.Windows.Forms.Padding)
        Me.RootElement.Text = resources.GetString("rfSearch.RootElement.Text")
        Me.RootElement.TextOrientation = CType(resources.GetObject("rfSearch.RootElement.TextOrientation"), System.Windows.Forms.Orientation)
        Me.ThemeName = "Office2010Black"
        Me.TopMost = True
        CType(Me.rtbSampleName, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pbCancel, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pbAccept, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.rlPassword, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Office2010BlackTheme1 As Telerik.WinControls.Themes.Office2010BlackTheme
    Friend WithEvents rtbSampleName As Telerik.WinControls.UI.RadTextBox
    Friend WithEvents pbCancel As System.Windows.Forms.PictureBox
    Friend WithEvents pbAccept As System.Windows.Forms.PictureBox
    Friend WithEvents ttMain As System.Windows.Forms.ToolTip
    Friend WithEvents rlPassword As Telerik.WinControls.UI.RadLabel
End Class
