Namespace DA.Devices.Controls
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ucDAQProbeCalibration
    Inherits System.Windows.Forms.UserControl

    'UserControl esegue l'override del metodo Dispose per pulire l'elenco dei componenti.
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
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ucDAQProbeCalibration))
        Me.RadGroupBox1 = New Telerik.WinControls.UI.RadGroupBox()
        Me.daqValue = New DA.Devices.Controls.ucValue()
        Me.rpSample = New Telerik.WinControls.UI.RadPanel()
        Me.pbSample = New System.Windows.Forms.PictureBox()
        Me.rlSampleTemperature = New Telerik.WinControls.UI.RadLabel()
        Me.rlUdm1 = New Telerik.WinControls.UI.RadLabel()
        Me.rlSampleConductivity = New Telerik.WinControls.UI.RadLabel()
        Me.rlUdm2 = New Telerik.WinControls.UI.RadLabel()
        Me.rpWorking = New Telerik.WinControls.UI.RadPanel()
        Me.rlWorkingTemperature = New Telerik.WinControls.UI.RadLabel()
        Me.rlUdm = New Telerik.WinControls.UI.RadLabel()
        Me.rtbWorkingTmp = New Telerik.WinControls.UI.RadTextBox()
        Me.rbSetTmp = New Telerik.WinControls.UI.RadButton()
        Me.rpSpeed = New Telerik.WinControls.UI.RadPanel()
        Me.rlSpeed = New Telerik.WinControls.UI.RadLabel()
        Me.rlUDMSpeed = New Telerik.WinControls.UI.RadLabel()
        Me.rbSpeed = New Telerik.WinControls.UI.RadButton()
        Me.rpLast = New Telerik.WinControls.UI.RadPanel()
        Me.rlLastCalibrationDate = New Telerik.WinControls.UI.RadLabel()
        Me.rlUdm3 = New Telerik.WinControls.UI.RadLabel()
        Me.rlUdm4 = New Telerik.WinControls.UI.RadLabel()
        Me.chkAutomaticStart = New System.Windows.Forms.CheckBox()
        Me.rlMessage = New Telerik.WinControls.UI.RadLabel()
        Me.pbCancel = New System.Windows.Forms.PictureBox()
        Me.pbAccept = New System.Windows.Forms.PictureBox()
        Me.ttMain = New System.Windows.Forms.ToolTip(Me.components)
        Me.Office2010BlackTheme1 = New Telerik.WinControls.Themes.Office2010BlackTheme()
        CType(Me.RadGroupBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.rpSample, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pbSample, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.rlSampleTemperature, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.rlUdm1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.rlSampleConductivity, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.rlUdm2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.rpWorking, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.rlWorkingTemperature, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.rlUdm, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.rtbWorkingTmp, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.rbSetTmp, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.rpSpeed, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.rlSpeed, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.rlUDMSpeed, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.rbSpeed, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.rpLast, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.rlLastCalibrationDate, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.rlUdm3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.rlUdm4, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.rlMessage, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pbCancel, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pbAccept, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.RadGroupBox1.SuspendLayout()
        Me.rpSample.SuspendLayout()
        Me.rpWorking.SuspendLayout()
        Me.rpSpeed.SuspendLayout()
        Me.rpLast.SuspendLayout()
        Me.SuspendLayout()
        '
        'RadGroupBox1
        '
        Me.RadGroupBox1.Controls.Add(Me.daqValue)
        Me.RadGroupBox1.Controls.Add(Me.rpSample)
        Me.RadGroupBox1.Controls.Add(Me.rpWorking)
        Me.RadGroupBox1.Controls.Add(Me.rpSpeed)
        Me.RadGroupBox1.Controls.Add(Me.rpLast)
        Me.RadGroupBox1.Controls.Add(Me.chkAutomaticStart)
        Me.RadGroupBox1.Controls.Add(Me.rlMessage)
        Me.RadGroupBox1.Controls.Add(Me.pbCancel)
        Me.RadGroupBox1.Controls.Add(Me.pbAccept)
        Me.RadGroupBox1.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me.RadGroupBox1.BackColor = System.Drawing.Color.White
        Me.RadGroupBox1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.RadGroupBox1.HeaderText = ""
        Me.RadGroupBox1.Location = New System.Drawing.Point(0, 0)
        Me.RadGroupBox1.Name = "RadGroupBox1"
        Me.RadGroupBox1.Size = New System.Drawing.Size(440, 380)
        Me.RadGroupBox1.TabIndex = 0
        Me.RadGroupBox1.ThemeName = "Office2010Black"
        '
        'daqValue
        '
        Me.daqValue.Visible = False
        Me.daqValue.Location = New System.Drawing.Point(110, 60)
        Me.daqValue.Name = "daqValue"
        Me.daqValue.Size = New System.Drawing.Size(220, 176)
        Me.daqValue.TabIndex = 1
        '
        'rpSample
        '
        Me.rpSample.Controls.Add(Me.pbSample)
        Me.rpSample.Controls.Add(Me.rlSampleTemperature)
        Me.rpSample.Controls.Add(Me.rlUdm1)
        Me.rpSample.Controls.Add(Me.rlSampleConductivity)
        Me.rpSample.Controls.Add(Me.rlUdm2)
        Me.rpSample.BackColor = System.Drawing.Color.White
        Me.rpSample.ForeColor = System.Drawing.Color.Black
        Me.rpSample.Location = New System.Drawing.Point(10, 25)
        Me.rpSample.Name = "rpSample"
        Me.rpSample.Size = New System.Drawing.Size(420, 70)
        Me.rpSample.TabIndex = 2
        Me.rpSample.ThemeName = "Office2010Black"
        '
        'pbSample
        '
        Me.pbSample.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.pbSample.Location = New System.Drawing.Point(5, 5)
        Me.pbSample.Name = "pbSample"
        Me.pbSample.Size = New System.Drawing.Size(60, 60)
        Me.pbSample.TabIndex = 3
        Me.pbSample.TabStop = False
        '
        'rlSampleTemperature
        '
        Me.rlSampleTemperature.AutoSize = False
        Me.rlSampleTemperature.BackColor = System.Drawing.Color.White
        Me.rlSampleTemperature.ForeColor = System.Drawing.Color.Black
        Me.rlSampleTemperature.Location = New System.Drawing.Point(75, 8)
        Me.rlSampleTemperature.Name = "rlSampleTemperature"
        Me.rlSampleTemperature.Size = New System.Drawing.Size(110, 24)
        Me.rlSampleTemperature.TabIndex = 4
        Me.rlSampleTemperature.Text = "0.00"
        Me.rlSampleTemperature.ThemeName = "Office2010Black"
        '
        'rlUdm1
        '
        Me.rlUdm1.AutoSize = False
        Me.rlUdm1.BackColor = System.Drawing.Color.White
        Me.rlUdm1.ForeColor = System.Drawing.Color.Black
        Me.rlUdm1.Location = New System.Drawing.Point(190, 8)
        Me.rlUdm1.Name = "rlUdm1"
        Me.rlUdm1.Size = New System.Drawing.Size(40, 24)
        Me.rlUdm1.TabIndex = 5
        Me.rlUdm1.Text = "°C"
        Me.rlUdm1.ThemeName = "Office2010Black"
        '
        'rlSampleConductivity
        '
        Me.rlSampleConductivity.AutoSize = False
        Me.rlSampleConductivity.BackColor = System.Drawing.Color.White
        Me.rlSampleConductivity.ForeColor = System.Drawing.Color.Black
        Me.rlSampleConductivity.Location = New System.Drawing.Point(75, 38)
        Me.rlSampleConductivity.Name = "rlSampleConductivity"
        Me.rlSampleConductivity.Size = New System.Drawing.Size(110, 24)
        Me.rlSampleConductivity.TabIndex = 6
        Me.rlSampleConductivity.Text = "0.0"
        Me.rlSampleConductivity.ThemeName = "Office2010Black"
        '
        'rlUdm2
        '
        Me.rlUdm2.AutoSize = False
        Me.rlUdm2.BackColor = System.Drawing.Color.White
        Me.rlUdm2.ForeColor = System.Drawing.Color.Black
        Me.rlUdm2.Location = New System.Drawing.Point(190, 38)
        Me.rlUdm2.Name = "rlUdm2"
        Me.rlUdm2.Size = New System.Drawing.Size(40, 24)
        Me.rlUdm2.TabIndex = 7
        Me.rlUdm2.Text = "µS"
        Me.rlUdm2.ThemeName = "Office2010Black"
        '
        'rpWorking
        '
        Me.rpWorking.Controls.Add(Me.rlWorkingTemperature)
        Me.rpWorking.Controls.Add(Me.rlUdm)
        Me.rpWorking.Controls.Add(Me.rtbWorkingTmp)
        Me.rpWorking.Controls.Add(Me.rbSetTmp)
        Me.rpWorking.BackColor = System.Drawing.Color.White
        Me.rpWorking.ForeColor = System.Drawing.Color.Black
        Me.rpWorking.Location = New System.Drawing.Point(10, 100)
        Me.rpWorking.Name = "rpWorking"
        Me.rpWorking.Size = New System.Drawing.Size(420, 40)
        Me.rpWorking.TabIndex = 8
        Me.rpWorking.ThemeName = "Office2010Black"
        '
        'rlWorkingTemperature
        '
        Me.rlWorkingTemperature.AutoSize = False
        Me.rlWorkingTemperature.BackColor = System.Drawing.Color.White
        Me.rlWorkingTemperature.ForeColor = System.Drawing.Color.Black
        Me.rlWorkingTemperature.Location = New System.Drawing.Point(10, 8)
        Me.rlWorkingTemperature.Name = "rlWorkingTemperature"
        Me.rlWorkingTemperature.Size = New System.Drawing.Size(80, 24)
        Me.rlWorkingTemperature.TabIndex = 9
        Me.rlWorkingTemperature.Text = "0.0"
        Me.rlWorkingTemperature.ThemeName = "Office2010Black"
        '
        'rlUdm
        '
        Me.rlUdm.AutoSize = False
        Me.rlUdm.BackColor = System.Drawing.Color.White
        Me.rlUdm.ForeColor = System.Drawing.Color.Black
        Me.rlUdm.Location = New System.Drawing.Point(95, 8)
        Me.rlUdm.Name = "rlUdm"
        Me.rlUdm.Size = New System.Drawing.Size(30, 24)
        Me.rlUdm.TabIndex = 10
        Me.rlUdm.Text = "°C"
        Me.rlUdm.ThemeName = "Office2010Black"
        '
        'rtbWorkingTmp
        '
        Me.rtbWorkingTmp.Location = New System.Drawing.Point(130, 10)
        Me.rtbWorkingTmp.Name = "rtbWorkingTmp"
        Me.rtbWorkingTmp.Size = New System.Drawing.Size(80, 20)
        Me.rtbWorkingTmp.TabIndex = 11
        Me.rtbWorkingTmp.Text = ""
        Me.rtbWorkingTmp.ThemeName = "Office2010Black"
        '
        'rbSetTmp
        '
        Me.rbSetTmp.Location = New System.Drawing.Point(240, 7)
        Me.rbSetTmp.Name = "rbSetTmp"
        Me.rbSetTmp.Size = New System.Drawing.Size(170, 26)
        Me.rbSetTmp.TabIndex = 12
        resources.ApplyResources(Me.rbSetTmp, "rbSetTmp")
        Me.rbSetTmp.ThemeName = "Office2010Black"
        '
        'rpSpeed
        '
        Me.rpSpeed.Controls.Add(Me.rlSpeed)
        Me.rpSpeed.Controls.Add(Me.rlUDMSpeed)
        Me.rpSpeed.Controls.Add(Me.rbSpeed)
        Me.rpSpeed.BackColor = System.Drawing.Color.White
        Me.rpSpeed.ForeColor = System.Drawing.Color.Black
        Me.rpSpeed.Location = New System.Drawing.Point(10, 145)
        Me.rpSpeed.Name = "rpSpeed"
        Me.rpSpeed.Size = New System.Drawing.Size(420, 40)
        Me.rpSpeed.TabIndex = 13
        Me.rpSpeed.ThemeName = "Office2010Black"
        '
        'rlSpeed
        '
        Me.rlSpeed.AutoSize = False
        Me.rlSpeed.BackColor = System.Drawing.Color.White
        Me.rlSpeed.ForeColor = System.Drawing.Color.Black
        Me.rlSpeed.Location = New System.Drawing.Point(10, 8)
        Me.rlSpeed.Name = "rlSpeed"
        Me.rlSpeed.Size = New System.Drawing.Size(80, 24)
        Me.rlSpeed.TabIndex = 14
        Me.rlSpeed.Text = "0"
        Me.rlSpeed.ThemeName = "Office2010Black"
        '
        'rlUDMSpeed
        '
        Me.rlUDMSpeed.AutoSize = False
        Me.rlUDMSpeed.BackColor = System.Drawing.Color.White
        Me.rlUDMSpeed.ForeColor = System.Drawing.Color.Black
        Me.rlUDMSpeed.Location = New System.Drawing.Point(95, 8)
        Me.rlUDMSpeed.Name = "rlUDMSpeed"
        Me.rlUDMSpeed.Size = New System.Drawing.Size(40, 24)
        Me.rlUDMSpeed.TabIndex = 15
        resources.ApplyResources(Me.rlUDMSpeed, "rlUDMSpeed")
        Me.rlUDMSpeed.ThemeName = "Office2010Black"
        '
        'rbSpeed
        '
        Me.rbSpeed.Location = New System.Drawing.Point(240, 7)
        Me.rbSpeed.Name = "rbSpeed"
        Me.rbSpeed.Size = New System.Drawing.Size(170, 26)
        Me.rbSpeed.TabIndex = 16
        resources.ApplyResources(Me.rbSpeed, "rbSpeed")
        Me.rbSpeed.ThemeName = "Office2010Black"
        '
        'rpLast
        '
        Me.rpLast.Controls.Add(Me.rlLastCalibrationDate)
        Me.rpLast.Controls.Add(Me.rlUdm3)
        Me.rpLast.Controls.Add(Me.rlUdm4)
        Me.rpLast.BackColor = System.Drawing.Color.White
        Me.rpLast.ForeColor = System.Drawing.Color.Black
        Me.rpLast.Location = New System.Drawing.Point(10, 190)
        Me.rpLast.Name = "rpLast"
        Me.rpLast.Size = New System.Drawing.Size(420, 36)
        Me.rpLast.TabIndex = 17
        Me.rpLast.ThemeName = "Office2010Black"
        '
        'rlLastCalibrationDate
        '
        Me.rlLastCalibrationDate.AutoSize = False
        Me.rlLastCalibrationDate.BackColor = System.Drawing.Color.White
        Me.rlLastCalibrationDate.ForeColor = System.Drawing.Color.Black
        Me.rlLastCalibrationDate.Location = New System.Drawing.Point(10, 6)
        Me.rlLastCalibrationDate.Name = "rlLastCalibrationDate"
        Me.rlLastCalibrationDate.Size = New System.Drawing.Size(260, 24)
        Me.rlLastCalibrationDate.TabIndex = 18
        Me.rlLastCalibrationDate.Text = ""
        Me.rlLastCalibrationDate.ThemeName = "Office2010Black"
        '
        'rlUdm3
        '
        Me.rlUdm3.AutoSize = False
        Me.rlUdm3.BackColor = System.Drawing.Color.White
        Me.rlUdm3.ForeColor = System.Drawing.Color.Black
        Me.rlUdm3.Location = New System.Drawing.Point(275, 6)
        Me.rlUdm3.Name = "rlUdm3"
        Me.rlUdm3.Size = New System.Drawing.Size(60, 24)
        Me.rlUdm3.TabIndex = 19
        Me.rlUdm3.Text = ""
        Me.rlUdm3.ThemeName = "Office2010Black"
        '
        'rlUdm4
        '
        Me.rlUdm4.AutoSize = False
        Me.rlUdm4.BackColor = System.Drawing.Color.White
        Me.rlUdm4.ForeColor = System.Drawing.Color.Black
        Me.rlUdm4.Location = New System.Drawing.Point(340, 6)
        Me.rlUdm4.Name = "rlUdm4"
        Me.rlUdm4.Size = New System.Drawing.Size(60, 24)
        Me.rlUdm4.TabIndex = 20
        Me.rlUdm4.Text = ""
        Me.rlUdm4.ThemeName = "Office2010Black"
        '
        'chkAutomaticStart
        '
        Me.chkAutomaticStart.BackColor = System.Drawing.Color.White
        Me.chkAutomaticStart.ForeColor = System.Drawing.Color.Black
        Me.chkAutomaticStart.Location = New System.Drawing.Point(10, 232)
        Me.chkAutomaticStart.Name = "chkAutomaticStart"
        Me.chkAutomaticStart.Size = New System.Drawing.Size(200, 20)
        Me.chkAutomaticStart.TabIndex = 21
        resources.ApplyResources(Me.chkAutomaticStart, "chkAutomaticStart")
        '
        'rlMessage
        '
        Me.rlMessage.AutoSize = False
        Me.rlMessage.BackColor = System.Drawing.Color.White
        Me.rlMessage.ForeColor = System.Drawing.Color.Black
        Me.rlMessage.Location = New System.Drawing.Point(10, 258)
        Me.rlMessage.Name = "rlMessage"
        Me.rlMessage.Size = New System.Drawing.Size(420, 50)
        Me.rlMessage.TabIndex = 22
        Me.rlMessage.Text = ""
        Me.rlMessage.ThemeName = "Office2010Black"
        '
        'pbCancel
        '
        Me.pbCancel.BackColor = System.Drawing.Color.WhiteSmoke
        Me.pbCancel.Image = My.Resources.CANCEL
        Me.pbCancel.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.pbCancel.Location = New System.Drawing.Point(326, 318)
        Me.pbCancel.Name = "pbCancel"
        Me.pbCancel.Size = New System.Drawing.Size(48, 48)
        Me.pbCancel.TabIndex = 23
        Me.pbCancel.TabStop = False
        '
        'pbAccept
        '
        Me.pbAccept.BackColor = System.Drawing.Color.WhiteSmoke
        Me.pbAccept.Image = My.Resources.Ok
        Me.pbAccept.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.pbAccept.Location = New System.Drawing.Point(382, 318)
        Me.pbAccept.Name = "pbAccept"
        Me.pbAccept.Size = New System.Drawing.Size(48, 48)
        Me.pbAccept.TabIndex = 24
        Me.pbAccept.TabStop = False
        '
        'ucDAQProbeCalibration
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        ' Mono measures this font as the 6 x 13 above, as the device panel's, so the pop-up is not
        ' auto-scaled after its Resize has recorded its layout.
        Me.Font = New System.Drawing.Font("DejaVu Sans", 7.5!)
        Me.Controls.Add(Me.RadGroupBox1)
        Me.Name = "ucDAQProbeCalibration"
        Me.Size = New System.Drawing.Size(440, 380)
        CType(Me.pbAccept, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pbCancel, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.rlMessage, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.rlUdm4, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.rlUdm3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.rlLastCalibrationDate, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.rpLast, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.rbSpeed, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.rlUDMSpeed, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.rlSpeed, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.rpSpeed, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.rbSetTmp, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.rtbWorkingTmp, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.rlUdm, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.rlWorkingTemperature, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.rpWorking, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.rlUdm2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.rlSampleConductivity, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.rlUdm1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.rlSampleTemperature, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pbSample, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.rpSample, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RadGroupBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.rpLast.ResumeLayout(False)
        Me.rpSpeed.ResumeLayout(False)
        Me.rpWorking.ResumeLayout(False)
        Me.rpSample.ResumeLayout(False)
        Me.RadGroupBox1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents rlMessage As Telerik.WinControls.UI.RadLabel
    Friend WithEvents ttMain As System.Windows.Forms.ToolTip
    Friend WithEvents RadGroupBox1 As Telerik.WinControls.UI.RadGroupBox
    Friend WithEvents daqValue As DA.Devices.Controls.ucValue
    Friend WithEvents Office2010BlackTheme1 As Telerik.WinControls.Themes.Office2010BlackTheme
    Friend WithEvents rpSample As Telerik.WinControls.UI.RadPanel
    Friend WithEvents pbSample As System.Windows.Forms.PictureBox
    Friend WithEvents rlSampleTemperature As Telerik.WinControls.UI.RadLabel
    Friend WithEvents rlUdm1 As Telerik.WinControls.UI.RadLabel
    Friend WithEvents rlUdm3 As Telerik.WinControls.UI.RadLabel
    Friend WithEvents rlUdm4 As Telerik.WinControls.UI.RadLabel
    Friend WithEvents rlSampleConductivity As Telerik.WinControls.UI.RadLabel
    Friend WithEvents rlUdm2 As Telerik.WinControls.UI.RadLabel
    Friend WithEvents rpLast As Telerik.WinControls.UI.RadPanel
    Friend WithEvents rlLastCalibrationDate As Telerik.WinControls.UI.RadLabel
    Friend WithEvents rpWorking As Telerik.WinControls.UI.RadPanel
    Friend WithEvents rlUdm As Telerik.WinControls.UI.RadLabel
    Friend WithEvents rlWorkingTemperature As Telerik.WinControls.UI.RadLabel
    Friend WithEvents rtbWorkingTmp As Telerik.WinControls.UI.RadTextBox
    Friend WithEvents rbSetTmp As Telerik.WinControls.UI.RadButton
    Friend WithEvents pbCancel As System.Windows.Forms.PictureBox
    Friend WithEvents pbAccept As System.Windows.Forms.PictureBox
    Friend WithEvents chkAutomaticStart As System.Windows.Forms.CheckBox
    Friend WithEvents rpSpeed As Telerik.WinControls.UI.RadPanel
    Friend WithEvents rbSpeed As Telerik.WinControls.UI.RadButton
    Friend WithEvents rlUDMSpeed As Telerik.WinControls.UI.RadLabel
    Friend WithEvents rlSpeed As Telerik.WinControls.UI.RadLabel
End Class
End Namespace
