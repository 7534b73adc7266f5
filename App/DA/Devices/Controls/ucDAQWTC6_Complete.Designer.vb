Namespace DA.Devices.Controls
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ucDAQWTC6_Complete
    Inherits System.Windows.Forms.UserControl

    'UserControl reemplaza a Dispose para limpiar la lista de componentes.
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ucDAQWTC6_Complete))
        Me.rlTitle = New Telerik.WinControls.UI.RadLabel()
        Me.cdSet = New System.Windows.Forms.ColorDialog()
        Me.ttMain = New System.Windows.Forms.ToolTip(Me.components)
        Me.RadGroupBox1 = New Telerik.WinControls.UI.RadGroupBox()
        Me.labReportSavedToISOKey = New System.Windows.Forms.Label()
        Me.pbReportSavedToISOKey = New System.Windows.Forms.PictureBox()
        Me.pbCertification = New System.Windows.Forms.PictureBox()
        Me.labSentToService = New System.Windows.Forms.Label()
        Me.pbSentToService = New System.Windows.Forms.PictureBox()
        Me.labSavedToISOKey = New System.Windows.Forms.Label()
        Me.pbSavedToISOKey = New System.Windows.Forms.PictureBox()
        Me.labSentToDevice = New System.Windows.Forms.Label()
        Me.pbSentToDevice = New System.Windows.Forms.PictureBox()
        Me.labSavedToDB = New System.Windows.Forms.Label()
        Me.pbSavedToDB = New System.Windows.Forms.PictureBox()
        Me.labInfo = New System.Windows.Forms.Label()
        Me.pbAccept = New System.Windows.Forms.PictureBox()
        Me.Office2010BlackTheme1 = New Telerik.WinControls.Themes.Office2010BlackTheme()
        CType(Me.rlTitle, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RadGroupBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.RadGroupBox1.SuspendLayout()
        CType(Me.pbReportSavedToISOKey, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pbCertification, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pbSentToService, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pbSavedToISOKey, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pbSentToDevice, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pbSavedToDB, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pbAccept, System.ComponentModel.ISupportInitialize).BeginInit()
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
        Me.RadGroupBox1.Controls.Add(Me.labReportSavedToISOKey)
        Me.RadGroupBox1.Controls.Add(Me.pbReportSavedToISOKey)
        Me.RadGroupBox1.Controls.Add(Me.pbCertification)
        Me.RadGroupBox1.Controls.Add(Me.labSentToService)
        Me.RadGroupBox1.Controls.Add(Me.pbSentToService)
        Me.RadGroupBox1.Controls.Add(Me.labSavedToISOKey)
        Me.RadGroupBox1.Controls.Add(Me.pbSavedToISOKey)
        Me.RadGroupBox1.Controls.Add(Me.labSentToDevice)
        Me.RadGroupBox1.Controls.Add(Me.pbSentToDevice)
        Me.RadGroupBox1.Controls.Add(Me.labSavedToDB)
        Me.RadGroupBox1.Controls.Add(Me.pbSavedToDB)
        Me.RadGroupBox1.Controls.Add(Me.labInfo)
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
        'labReportSavedToISOKey
        '
        resources.ApplyResources(Me.labReportSavedToISOKey, "labReportSavedToISOKey")
        Me.labReportSavedToISOKey.Name = "labReportSavedToISOKey"
        '
        'pbReportSavedToISOKey
        '
        Me.pbReportSavedToISOKey.Image = Global.My.Resources.Resources.CANCEL
        resources.ApplyResources(Me.pbReportSavedToISOKey, "pbReportSavedToISOKey")
        Me.pbReportSavedToISOKey.Name = "pbReportSavedToISOKey"
        Me.pbReportSavedToISOKey.TabStop = False
        '
        'pbCertification
        '
        Me.pbCertification.BackColor = System.Drawing.Color.WhiteSmoke
        Me.pbCertification.Image = Global.My.Resources.Resources.pdf1
        resources.ApplyResources(Me.pbCertification, "pbCertification")
        Me.pbCertification.Name = "pbCertification"
        Me.pbCertification.TabStop = False
        '
        'labSentToService
        '
        resources.ApplyResources(Me.labSentToService, "labSentToService")
        Me.labSentToService.Name = "labSentToService"
        '
        'pbSentToService
        '
        Me.pbSentToService.Image = Global.My.Resources.Resources.CANCEL
        resources.ApplyResources(Me.pbSentToService, "pbSentToService")
        Me.pbSentToService.Name = "pbSentToService"
        Me.pbSentToService.TabStop = False
        '
        'labSavedToISOKey
        '
        resources.ApplyResources(Me.labSavedToISOKey, "labSavedToISOKey")
        Me.labSavedToISOKey.Name = "labSavedToISOKey"
        '
        'pbSavedToISOKey
        '
        Me.pbSavedToISOKey.Image = Global.My.Resources.Resources.CANCEL
        resources.ApplyResources(Me.pbSavedToISOKey, "pbSavedToISOKey")
        Me.pbSavedToISOKey.Name = "pbSavedToISOKey"
        Me.pbSavedToISOKey.TabStop = False
        '
        'labSentToDevice
        '
        resources.ApplyResources(Me.labSentToDevice, "labSentToDevice")
        Me.labSentToDevice.Name = "labSentToDevice"
        '
        'pbSentToDevice
        '
        Me.pbSentToDevice.Image = Global.My.Resources.Resources.CANCEL
        resources.ApplyResources(Me.pbSentToDevice, "pbSentToDevice")
        Me.pbSentToDevice.Name = "pbSentToDevice"
        Me.pbSentToDevice.TabStop = False
        '
        'labSavedToDB
        '
        resources.ApplyResources(Me.labSavedToDB, "labSavedToDB")
        Me.labSavedToDB.Name = "labSavedToDB"
        '
        'pbSavedToDB
        '
        Me.pbSavedToDB.Image = Global.My.Resources.Resources.CANCEL
        resources.ApplyResources(Me.pbSavedToDB, "pbSavedToDB")
        Me.pbSavedToDB.Name = "pbSavedToDB"
        Me.pbSavedToDB.TabStop = False
        '
        'labInfo
        '
        resources.ApplyResources(Me.labInfo, "labInfo")
        Me.labInfo.Name = "labInfo"
        '
        'pbAccept
        '
        Me.pbAccept.BackColor = System.Drawing.Color.WhiteSmoke
        resources.ApplyResources(Me.pbAccept, "pbAccept")
        Me.pbAccept.Name = "pbAccept"
        Me.pbAccept.TabStop = False
        '
        'ucDAQWTC6_Complete
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.Transparent
        Me.Controls.Add(Me.rlTitle)
        Me.Controls.Add(Me.RadGroupBox1)
        Me.DoubleBuffered = True
        Me.Name = "ucDAQWTC6_Complete"
        CType(Me.rlTitle, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RadGroupBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.RadGroupBox1.ResumeLayout(False)
        Me.RadGroupBox1.PerformLayout()
        CType(Me.pbReportSavedToISOKey, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pbCertification, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pbSentToService, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pbSavedToISOKey, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pbSentToDevice, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pbSavedToDB, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pbAccept, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents rlTitle As Telerik.WinControls.UI.RadLabel
    Friend WithEvents cdSet As System.Windows.Forms.ColorDialog
    Friend WithEvents ttMain As System.Windows.Forms.ToolTip
    Friend WithEvents RadGroupBox1 As Telerik.WinControls.UI.RadGroupBox
    Friend WithEvents Office2010BlackTheme1 As Telerik.WinControls.Themes.Office2010BlackTheme
    Friend WithEvents pbAccept As System.Windows.Forms.PictureBox
    Friend WithEvents labInfo As System.Windows.Forms.Label
    Friend WithEvents pbSavedToDB As System.Windows.Forms.PictureBox
    Friend WithEvents labSavedToDB As System.Windows.Forms.Label
    Friend WithEvents labSentToService As System.Windows.Forms.Label
    Friend WithEvents pbSentToService As System.Windows.Forms.PictureBox
    Friend WithEvents labSavedToISOKey As System.Windows.Forms.Label
    Friend WithEvents pbSavedToISOKey As System.Windows.Forms.PictureBox
    Friend WithEvents labSentToDevice As System.Windows.Forms.Label
    Friend WithEvents pbSentToDevice As System.Windows.Forms.PictureBox
    Friend WithEvents pbCertification As System.Windows.Forms.PictureBox
    Friend WithEvents labReportSavedToISOKey As System.Windows.Forms.Label
    Friend WithEvents pbReportSavedToISOKey As System.Windows.Forms.PictureBox

End Class
End Namespace
