Namespace DA.Devices.Controls
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ucDAQTemperatureCalibration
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ucDAQTemperatureCalibration))
        Me.RadGroupBox1 = New Telerik.WinControls.UI.RadGroupBox()
        Me.daqValue = New DA.Devices.Controls.ucValue()
        Me.rrbBathProbe = New Telerik.WinControls.UI.RadRadioButton()
        Me.rrbBothProbes = New Telerik.WinControls.UI.RadRadioButton()
        Me.rrbSample = New Telerik.WinControls.UI.RadRadioButton()
        Me.rpSample = New Telerik.WinControls.UI.RadPanel()
        Me.pbSample = New System.Windows.Forms.PictureBox()
        Me.rlSampleTemperature = New Telerik.WinControls.UI.RadLabel()
        Me.rlUdm2 = New Telerik.WinControls.UI.RadLabel()
        Me.rpBath = New Telerik.WinControls.UI.RadPanel()
        Me.rlBathTemperature = New Telerik.WinControls.UI.RadLabel()
        Me.rlUdm3 = New Telerik.WinControls.UI.RadLabel()
        Me.rpWorking = New Telerik.WinControls.UI.RadPanel()
        Me.rlWorkingTemperature = New Telerik.WinControls.UI.RadLabel()
        Me.rlUdm = New Telerik.WinControls.UI.RadLabel()
        Me.rtbWorkingTmp = New Telerik.WinControls.UI.RadTextBox()
        Me.rbSetTmp = New Telerik.WinControls.UI.RadButton()
        Me.rpSpeed = New Telerik.WinControls.UI.RadPanel()
        Me.rlSpeed = New Telerik.WinControls.UI.RadLabel()
        Me.rlUDMSpeed = New Telerik.WinControls.UI.RadLabel()
        Me.rbSpeed = New Telerik.WinControls.UI.RadButton()
        Me.rpCalibration = New Telerik.WinControls.UI.RadPanel()
        Me.rcbPuntiCert = New Telerik.WinControls.UI.RadCheckBox()
        Me.rcb1 = New Telerik.WinControls.UI.RadCheckBox()
        Me.rcb2 = New Telerik.WinControls.UI.RadCheckBox()
        Me.rcb3 = New Telerik.WinControls.UI.RadCheckBox()
        Me.rcb4 = New Telerik.WinControls.UI.RadCheckBox()
        Me.rcb6 = New Telerik.WinControls.UI.RadCheckBox()
        Me.rcb7 = New Telerik.WinControls.UI.RadCheckBox()
        Me.rcb8 = New Telerik.WinControls.UI.RadCheckBox()
        Me.rcb9 = New Telerik.WinControls.UI.RadCheckBox()
        Me.rlMessage = New Telerik.WinControls.UI.RadLabel()
        Me.pbCancel = New System.Windows.Forms.PictureBox()
        Me.pbAccept = New System.Windows.Forms.PictureBox()
        Me.ttMain = New System.Windows.Forms.ToolTip(Me.components)
        Me.timAlert = New System.Windows.Forms.Timer(Me.components)
        Me.timAlert.Interval = 1000
        CType(Me.RadGroupBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.rrbBathProbe, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.rrbBothProbes, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.rrbSample, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.rpSample, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pbSample, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.rlSampleTemperature, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.rlUdm2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.rpBath, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.rlBathTemperature, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.rlUdm3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.rpWorking, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.rlWorkingTemperature, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.rlUdm, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.rtbWorkingTmp, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.rbSetTmp, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.rpSpeed, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.rlSpeed, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.rlUDMSpeed, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.rbSpeed, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.rpCalibration, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.rcbPuntiCert, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.rcb1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.rcb2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.rcb3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.rcb4, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.rcb6, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.rcb7, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.rcb8, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.rcb9, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.rlMessage, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pbCancel, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pbAccept, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.RadGroupBox1.SuspendLayout()
        Me.rpSample.SuspendLayout()
        Me.rpBath.SuspendLayout()
        Me.rpWorking.SuspendLayout()
        Me.rpSpeed.SuspendLayout()
        Me.rpCalibration.SuspendLayout()
        Me.SuspendLayout()
        '
        'RadGroupBox1
        '
        Me.RadGroupBox1.Controls.Add(Me.daqValue)
        Me.RadGroupBox1.Controls.Add(Me.rrbBathProbe)
        Me.RadGroupBox1.Controls.Add(Me.rrbBothProbes)
        Me.RadGroupBox1.Controls.Add(Me.rrbSample)
        Me.RadGroupBox1.Controls.Add(Me.rpSample)
        Me.RadGroupBox1.Controls.Add(Me.rpBath)
        Me.RadGroupBox1.Controls.Add(Me.rpWorking)
        Me.RadGroupBox1.Controls.Add(Me.rpSpeed)
        Me.RadGroupBox1.Controls.Add(Me.rpCalibration)
        Me.RadGroupBox1.Controls.Add(Me.rlMessage)
        Me.RadGroupBox1.Controls.Add(Me.pbCancel)
        Me.RadGroupBox1.Controls.Add(Me.pbAccept)
        Me.RadGroupBox1.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me.RadGroupBox1.BackColor = System.Drawing.Color.White
        Me.RadGroupBox1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.RadGroupBox1.HeaderText = ""
        Me.RadGroupBox1.Location = New System.Drawing.Point(0, 0)
        Me.RadGroupBox1.Name = "RadGroupBox1"
        Me.RadGroupBox1.Size = New System.Drawing.Size(440, 440)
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
        'rrbBathProbe
        '
        Me.rrbBathProbe.BackColor = System.Drawing.Color.White
        Me.rrbBathProbe.ForeColor = System.Drawing.Color.Black
        Me.rrbBathProbe.Location = New System.Drawing.Point(10, 25)
        Me.rrbBathProbe.Name = "rrbBathProbe"
        Me.rrbBathProbe.Size = New System.Drawing.Size(130, 18)
        Me.rrbBathProbe.TabIndex = 2
        resources.ApplyResources(Me.rrbBathProbe, "rrbBathProbe")
        Me.rrbBathProbe.ThemeName = "Office2010Black"
        '
        'rrbBothProbes
        '
        Me.rrbBothProbes.BackColor = System.Drawing.Color.White
        Me.rrbBothProbes.ForeColor = System.Drawing.Color.Black
        Me.rrbBothProbes.Location = New System.Drawing.Point(145, 25)
        Me.rrbBothProbes.Name = "rrbBothProbes"
        Me.rrbBothProbes.Size = New System.Drawing.Size(130, 18)
        Me.rrbBothProbes.TabIndex = 3
        resources.ApplyResources(Me.rrbBothProbes, "rrbBothProbes")
        Me.rrbBothProbes.ThemeName = "Office2010Black"
        '
        'rrbSample
        '
        Me.rrbSample.BackColor = System.Drawing.Color.White
        Me.rrbSample.ForeColor = System.Drawing.Color.Black
        Me.rrbSample.Location = New System.Drawing.Point(280, 25)
        Me.rrbSample.Name = "rrbSample"
        Me.rrbSample.Size = New System.Drawing.Size(130, 18)
        Me.rrbSample.TabIndex = 4
        resources.ApplyResources(Me.rrbSample, "rrbSample")
        Me.rrbSample.ThemeName = "Office2010Black"
        '
        'rpSample
        '
        Me.rpSample.Controls.Add(Me.pbSample)
        Me.rpSample.Controls.Add(Me.rlSampleTemperature)
        Me.rpSample.Controls.Add(Me.rlUdm2)
        Me.rpSample.BackColor = System.Drawing.Color.White
        Me.rpSample.ForeColor = System.Drawing.Color.Black
        Me.rpSample.Location = New System.Drawing.Point(10, 50)
        Me.rpSample.Name = "rpSample"
        Me.rpSample.Size = New System.Drawing.Size(205, 60)
        Me.rpSample.TabIndex = 5
        Me.rpSample.ThemeName = "Office2010Black"
        '
        'pbSample
        '
        Me.pbSample.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.pbSample.Location = New System.Drawing.Point(5, 5)
        Me.pbSample.Name = "pbSample"
        Me.pbSample.Size = New System.Drawing.Size(48, 48)
        Me.pbSample.TabIndex = 6
        Me.pbSample.TabStop = False
        '
        'rlSampleTemperature
        '
        Me.rlSampleTemperature.AutoSize = False
        Me.rlSampleTemperature.BackColor = System.Drawing.Color.White
        Me.rlSampleTemperature.ForeColor = System.Drawing.Color.Black
        Me.rlSampleTemperature.Location = New System.Drawing.Point(58, 15)
        Me.rlSampleTemperature.Name = "rlSampleTemperature"
        Me.rlSampleTemperature.Size = New System.Drawing.Size(100, 24)
        Me.rlSampleTemperature.TabIndex = 7
        Me.rlSampleTemperature.Text = "0.00"
        Me.rlSampleTemperature.ThemeName = "Office2010Black"
        '
        'rlUdm2
        '
        Me.rlUdm2.AutoSize = False
        Me.rlUdm2.BackColor = System.Drawing.Color.White
        Me.rlUdm2.ForeColor = System.Drawing.Color.Black
        Me.rlUdm2.Location = New System.Drawing.Point(160, 15)
        Me.rlUdm2.Name = "rlUdm2"
        Me.rlUdm2.Size = New System.Drawing.Size(35, 24)
        Me.rlUdm2.TabIndex = 8
        Me.rlUdm2.Text = "°C"
        Me.rlUdm2.ThemeName = "Office2010Black"
        '
        'rpBath
        '
        Me.rpBath.Controls.Add(Me.rlBathTemperature)
        Me.rpBath.Controls.Add(Me.rlUdm3)
        Me.rpBath.BackColor = System.Drawing.Color.White
        Me.rpBath.ForeColor = System.Drawing.Color.Black
        Me.rpBath.Location = New System.Drawing.Point(225, 50)
        Me.rpBath.Name = "rpBath"
        Me.rpBath.Size = New System.Drawing.Size(205, 60)
        Me.rpBath.TabIndex = 9
        resources.ApplyResources(Me.rpBath, "rpBath")
        Me.rpBath.ThemeName = "Office2010Black"
        '
        'rlBathTemperature
        '
        Me.rlBathTemperature.AutoSize = False
        Me.rlBathTemperature.BackColor = System.Drawing.Color.White
        Me.rlBathTemperature.ForeColor = System.Drawing.Color.Black
        Me.rlBathTemperature.Location = New System.Drawing.Point(58, 15)
        Me.rlBathTemperature.Name = "rlBathTemperature"
        Me.rlBathTemperature.Size = New System.Drawing.Size(100, 24)
        Me.rlBathTemperature.TabIndex = 10
        Me.rlBathTemperature.Text = "0.00"
        Me.rlBathTemperature.ThemeName = "Office2010Black"
        '
        'rlUdm3
        '
        Me.rlUdm3.AutoSize = False
        Me.rlUdm3.BackColor = System.Drawing.Color.White
        Me.rlUdm3.ForeColor = System.Drawing.Color.Black
        Me.rlUdm3.Location = New System.Drawing.Point(160, 15)
        Me.rlUdm3.Name = "rlUdm3"
        Me.rlUdm3.Size = New System.Drawing.Size(35, 24)
        Me.rlUdm3.TabIndex = 11
        Me.rlUdm3.Text = "°C"
        Me.rlUdm3.ThemeName = "Office2010Black"
        '
        'rpWorking
        '
        Me.rpWorking.Controls.Add(Me.rlWorkingTemperature)
        Me.rpWorking.Controls.Add(Me.rlUdm)
        Me.rpWorking.Controls.Add(Me.rtbWorkingTmp)
        Me.rpWorking.Controls.Add(Me.rbSetTmp)
        Me.rpWorking.BackColor = System.Drawing.Color.White
        Me.rpWorking.ForeColor = System.Drawing.Color.Black
        Me.rpWorking.Location = New System.Drawing.Point(10, 115)
        Me.rpWorking.Name = "rpWorking"
        Me.rpWorking.Size = New System.Drawing.Size(420, 40)
        Me.rpWorking.TabIndex = 12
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
        Me.rlWorkingTemperature.TabIndex = 13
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
        Me.rlUdm.TabIndex = 14
        Me.rlUdm.Text = "°C"
        Me.rlUdm.ThemeName = "Office2010Black"
        '
        'rtbWorkingTmp
        '
        Me.rtbWorkingTmp.Location = New System.Drawing.Point(130, 10)
        Me.rtbWorkingTmp.Name = "rtbWorkingTmp"
        Me.rtbWorkingTmp.Size = New System.Drawing.Size(80, 20)
        Me.rtbWorkingTmp.TabIndex = 15
        Me.rtbWorkingTmp.Text = ""
        Me.rtbWorkingTmp.ThemeName = "Office2010Black"
        '
        'rbSetTmp
        '
        Me.rbSetTmp.Location = New System.Drawing.Point(240, 7)
        Me.rbSetTmp.Name = "rbSetTmp"
        Me.rbSetTmp.Size = New System.Drawing.Size(170, 26)
        Me.rbSetTmp.TabIndex = 16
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
        Me.rpSpeed.Location = New System.Drawing.Point(10, 160)
        Me.rpSpeed.Name = "rpSpeed"
        Me.rpSpeed.Size = New System.Drawing.Size(420, 40)
        Me.rpSpeed.TabIndex = 17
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
        Me.rlSpeed.TabIndex = 18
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
        Me.rlUDMSpeed.TabIndex = 19
        resources.ApplyResources(Me.rlUDMSpeed, "rlUDMSpeed")
        Me.rlUDMSpeed.ThemeName = "Office2010Black"
        '
        'rbSpeed
        '
        Me.rbSpeed.Location = New System.Drawing.Point(240, 7)
        Me.rbSpeed.Name = "rbSpeed"
        Me.rbSpeed.Size = New System.Drawing.Size(170, 26)
        Me.rbSpeed.TabIndex = 20
        resources.ApplyResources(Me.rbSpeed, "rbSpeed")
        Me.rbSpeed.ThemeName = "Office2010Black"
        '
        'rpCalibration
        '
        Me.rpCalibration.Controls.Add(Me.rcbPuntiCert)
        Me.rpCalibration.Controls.Add(Me.rcb1)
        Me.rpCalibration.Controls.Add(Me.rcb2)
        Me.rpCalibration.Controls.Add(Me.rcb3)
        Me.rpCalibration.Controls.Add(Me.rcb4)
        Me.rpCalibration.Controls.Add(Me.rcb6)
        Me.rpCalibration.Controls.Add(Me.rcb7)
        Me.rpCalibration.Controls.Add(Me.rcb8)
        Me.rpCalibration.Controls.Add(Me.rcb9)
        Me.rpCalibration.BackColor = System.Drawing.Color.White
        Me.rpCalibration.ForeColor = System.Drawing.Color.Black
        Me.rpCalibration.Location = New System.Drawing.Point(10, 205)
        Me.rpCalibration.Name = "rpCalibration"
        Me.rpCalibration.Size = New System.Drawing.Size(420, 80)
        Me.rpCalibration.TabIndex = 21
        Me.rpCalibration.ThemeName = "Office2010Black"
        '
        'rcbPuntiCert
        '
        Me.rcbPuntiCert.BackColor = System.Drawing.Color.White
        Me.rcbPuntiCert.ForeColor = System.Drawing.Color.Black
        Me.rcbPuntiCert.Location = New System.Drawing.Point(5, 5)
        Me.rcbPuntiCert.Name = "rcbPuntiCert"
        Me.rcbPuntiCert.Size = New System.Drawing.Size(200, 18)
        Me.rcbPuntiCert.TabIndex = 22
        resources.ApplyResources(Me.rcbPuntiCert, "rcbPuntiCert")
        Me.rcbPuntiCert.ThemeName = "Office2010Black"
        '
        'rcb1
        '
        Me.rcb1.BackColor = System.Drawing.Color.White
        Me.rcb1.ForeColor = System.Drawing.Color.Black
        Me.rcb1.Location = New System.Drawing.Point(5, 30)
        Me.rcb1.Name = "rcb1"
        Me.rcb1.Size = New System.Drawing.Size(95, 18)
        Me.rcb1.TabIndex = 23
        resources.ApplyResources(Me.rcb1, "rcb1")
        Me.rcb1.ThemeName = "Office2010Black"
        '
        'rcb2
        '
        Me.rcb2.BackColor = System.Drawing.Color.White
        Me.rcb2.ForeColor = System.Drawing.Color.Black
        Me.rcb2.Location = New System.Drawing.Point(105, 30)
        Me.rcb2.Name = "rcb2"
        Me.rcb2.Size = New System.Drawing.Size(95, 18)
        Me.rcb2.TabIndex = 24
        resources.ApplyResources(Me.rcb2, "rcb2")
        Me.rcb2.ThemeName = "Office2010Black"
        '
        'rcb3
        '
        Me.rcb3.BackColor = System.Drawing.Color.White
        Me.rcb3.ForeColor = System.Drawing.Color.Black
        Me.rcb3.Location = New System.Drawing.Point(205, 30)
        Me.rcb3.Name = "rcb3"
        Me.rcb3.Size = New System.Drawing.Size(95, 18)
        Me.rcb3.TabIndex = 25
        resources.ApplyResources(Me.rcb3, "rcb3")
        Me.rcb3.ThemeName = "Office2010Black"
        '
        'rcb4
        '
        Me.rcb4.BackColor = System.Drawing.Color.White
        Me.rcb4.ForeColor = System.Drawing.Color.Black
        Me.rcb4.Location = New System.Drawing.Point(305, 30)
        Me.rcb4.Name = "rcb4"
        Me.rcb4.Size = New System.Drawing.Size(95, 18)
        Me.rcb4.TabIndex = 26
        resources.ApplyResources(Me.rcb4, "rcb4")
        Me.rcb4.ThemeName = "Office2010Black"
        '
        'rcb6
        '
        Me.rcb6.BackColor = System.Drawing.Color.White
        Me.rcb6.ForeColor = System.Drawing.Color.Black
        Me.rcb6.Location = New System.Drawing.Point(5, 54)
        Me.rcb6.Name = "rcb6"
        Me.rcb6.Size = New System.Drawing.Size(95, 18)
        Me.rcb6.TabIndex = 27
        resources.ApplyResources(Me.rcb6, "rcb6")
        Me.rcb6.ThemeName = "Office2010Black"
        '
        'rcb7
        '
        Me.rcb7.BackColor = System.Drawing.Color.White
        Me.rcb7.ForeColor = System.Drawing.Color.Black
        Me.rcb7.Location = New System.Drawing.Point(105, 54)
        Me.rcb7.Name = "rcb7"
        Me.rcb7.Size = New System.Drawing.Size(95, 18)
        Me.rcb7.TabIndex = 28
        resources.ApplyResources(Me.rcb7, "rcb7")
        Me.rcb7.ThemeName = "Office2010Black"
        '
        'rcb8
        '
        Me.rcb8.BackColor = System.Drawing.Color.White
        Me.rcb8.ForeColor = System.Drawing.Color.Black
        Me.rcb8.Location = New System.Drawing.Point(205, 54)
        Me.rcb8.Name = "rcb8"
        Me.rcb8.Size = New System.Drawing.Size(95, 18)
        Me.rcb8.TabIndex = 29
        resources.ApplyResources(Me.rcb8, "rcb8")
        Me.rcb8.ThemeName = "Office2010Black"
        '
        'rcb9
        '
        Me.rcb9.BackColor = System.Drawing.Color.White
        Me.rcb9.ForeColor = System.Drawing.Color.Black
        Me.rcb9.Location = New System.Drawing.Point(305, 54)
        Me.rcb9.Name = "rcb9"
        Me.rcb9.Size = New System.Drawing.Size(95, 18)
        Me.rcb9.TabIndex = 30
        resources.ApplyResources(Me.rcb9, "rcb9")
        Me.rcb9.ThemeName = "Office2010Black"
        '
        'rlMessage
        '
        Me.rlMessage.AutoSize = False
        Me.rlMessage.BackColor = System.Drawing.Color.White
        Me.rlMessage.ForeColor = System.Drawing.Color.Black
        Me.rlMessage.Location = New System.Drawing.Point(10, 290)
        Me.rlMessage.Name = "rlMessage"
        Me.rlMessage.Size = New System.Drawing.Size(420, 50)
        Me.rlMessage.TabIndex = 31
        Me.rlMessage.Text = ""
        Me.rlMessage.ThemeName = "Office2010Black"
        '
        'pbCancel
        '
        Me.pbCancel.BackColor = System.Drawing.Color.WhiteSmoke
        Me.pbCancel.Image = My.Resources.CANCEL
        Me.pbCancel.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.pbCancel.Location = New System.Drawing.Point(326, 380)
        Me.pbCancel.Name = "pbCancel"
        Me.pbCancel.Size = New System.Drawing.Size(48, 48)
        Me.pbCancel.TabIndex = 32
        Me.pbCancel.TabStop = False
        '
        'pbAccept
        '
        Me.pbAccept.BackColor = System.Drawing.Color.WhiteSmoke
        Me.pbAccept.Image = My.Resources.Ok
        Me.pbAccept.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.pbAccept.Location = New System.Drawing.Point(382, 380)
        Me.pbAccept.Name = "pbAccept"
        Me.pbAccept.Size = New System.Drawing.Size(48, 48)
        Me.pbAccept.TabIndex = 33
        Me.pbAccept.TabStop = False
        '
        'ucDAQTemperatureCalibration
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        ' Mono measures this font as the 6 x 13 above, as the device panel's, so the pop-up is not
        ' auto-scaled after its Resize has recorded its layout.
        Me.Font = New System.Drawing.Font("DejaVu Sans", 7.5!)
        Me.Controls.Add(Me.RadGroupBox1)
        Me.Name = "ucDAQTemperatureCalibration"
        Me.Size = New System.Drawing.Size(440, 440)
        CType(Me.pbAccept, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pbCancel, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.rlMessage, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.rcb9, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.rcb8, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.rcb7, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.rcb6, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.rcb4, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.rcb3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.rcb2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.rcb1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.rcbPuntiCert, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.rpCalibration, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.rbSpeed, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.rlUDMSpeed, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.rlSpeed, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.rpSpeed, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.rbSetTmp, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.rtbWorkingTmp, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.rlUdm, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.rlWorkingTemperature, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.rpWorking, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.rlUdm3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.rlBathTemperature, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.rpBath, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.rlUdm2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.rlSampleTemperature, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pbSample, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.rpSample, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.rrbSample, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.rrbBothProbes, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.rrbBathProbe, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RadGroupBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.rpCalibration.ResumeLayout(False)
        Me.rpSpeed.ResumeLayout(False)
        Me.rpWorking.ResumeLayout(False)
        Me.rpBath.ResumeLayout(False)
        Me.rpSample.ResumeLayout(False)
        Me.RadGroupBox1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents rrbSample As Telerik.WinControls.UI.RadRadioButton
    Friend WithEvents rrbBothProbes As Telerik.WinControls.UI.RadRadioButton
    Friend WithEvents rrbBathProbe As Telerik.WinControls.UI.RadRadioButton
    Friend WithEvents daqValue As DA.Devices.Controls.ucValue
    Friend WithEvents ttMain As System.Windows.Forms.ToolTip
    Friend WithEvents RadGroupBox1 As Telerik.WinControls.UI.RadGroupBox
    Friend WithEvents timAlert As System.Windows.Forms.Timer
    Friend WithEvents pbCancel As System.Windows.Forms.PictureBox
    Friend WithEvents pbAccept As System.Windows.Forms.PictureBox
    Friend WithEvents rpWorking As Telerik.WinControls.UI.RadPanel
    Friend WithEvents rlUdm As Telerik.WinControls.UI.RadLabel
    Friend WithEvents rlWorkingTemperature As Telerik.WinControls.UI.RadLabel
    Friend WithEvents rtbWorkingTmp As Telerik.WinControls.UI.RadTextBox
    Friend WithEvents rbSetTmp As Telerik.WinControls.UI.RadButton
    Friend WithEvents rlMessage As Telerik.WinControls.UI.RadLabel
    Friend WithEvents rpSample As Telerik.WinControls.UI.RadPanel
    Friend WithEvents rlUdm2 As Telerik.WinControls.UI.RadLabel
    Friend WithEvents pbSample As System.Windows.Forms.PictureBox
    Friend WithEvents rlSampleTemperature As Telerik.WinControls.UI.RadLabel
    Friend WithEvents rpCalibration As Telerik.WinControls.UI.RadPanel
    Friend WithEvents rpBath As Telerik.WinControls.UI.RadPanel
    Friend WithEvents rlUdm3 As Telerik.WinControls.UI.RadLabel
    Friend WithEvents rlBathTemperature As Telerik.WinControls.UI.RadLabel
    Friend WithEvents rcb9 As Telerik.WinControls.UI.RadCheckBox
    Friend WithEvents rcb8 As Telerik.WinControls.UI.RadCheckBox
    Friend WithEvents rcb7 As Telerik.WinControls.UI.RadCheckBox
    Friend WithEvents rcb6 As Telerik.WinControls.UI.RadCheckBox
    Friend WithEvents rcb4 As Telerik.WinControls.UI.RadCheckBox
    Friend WithEvents rcb3 As Telerik.WinControls.UI.RadCheckBox
    Friend WithEvents rcb2 As Telerik.WinControls.UI.RadCheckBox
    Friend WithEvents rcb1 As Telerik.WinControls.UI.RadCheckBox
    Friend WithEvents rcbPuntiCert As Telerik.WinControls.UI.RadCheckBox
    Friend WithEvents rpSpeed As Telerik.WinControls.UI.RadPanel
    Friend WithEvents rbSpeed As Telerik.WinControls.UI.RadButton
    Friend WithEvents rlUDMSpeed As Telerik.WinControls.UI.RadLabel
    Friend WithEvents rlSpeed As Telerik.WinControls.UI.RadLabel
End Class
End Namespace
