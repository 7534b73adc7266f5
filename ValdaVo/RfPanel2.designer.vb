Partial Class RfPanel2
    Inherits Telerik.WinControls.UI.RadForm

    'Form overrides dispose to clean up the component list.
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
    'NOTE: The following procedure is required by the Windows Form Designer
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.daqAlertCorrectionFactor = New DA.Devices.Controls.ucDAQCorrectionFactor()
        Me.daqPopUpExport = New DA.Devices.Controls.ucDAQExport()
        Me.daqPopUpTemperatureCalibration = New DA.Devices.Controls.ucDAQTemperatureCalibration()
        Me.daqPopUpProbeCalibration = New DA.Devices.Controls.ucDAQProbeCalibration()
        Me.daqPopUpSelectProject = New DA.Devices.Controls.ucDAQSelectProject()
        Me.daqPopUpSetGraphic = New DA.Devices.Controls.ucDAQSetGraphic2()
        Me.daqPopUpSetNote = New DA.Devices.Controls.ucDAQSetNote()
        Me.daqPopUpStartAnalysis = New DA.Devices.Controls.ucDAQStartAnalysis()
        Me.rpParameters = New Telerik.WinControls.UI.RadPanel()
        Me.rpSettings = New Telerik.WinControls.UI.RadPanel()
        Me.rcbCSVON = New Telerik.WinControls.UI.RadCheckBox()
        Me.rcbExportON = New Telerik.WinControls.UI.RadCheckBox()
        Me.rcbMCLAutoScale = New Telerik.WinControls.UI.RadCheckBox()
        Me.rcbMCLFC = New Telerik.WinControls.UI.RadCheckBox()
        Me.lvReadOnlyPars = New System.Windows.Forms.ListView()
        Me.ColumnHeader5 = New System.Windows.Forms.ColumnHeader()
        Me.ColumnHeader6 = New System.Windows.Forms.ColumnHeader()
        Me.rcbAcceptFC = New Telerik.WinControls.UI.RadCheckBox()
        Me.rlParameters = New Telerik.WinControls.UI.RadLabel()
        Me.lvParameters = New System.Windows.Forms.ListView()
        Me.chSetValue = New System.Windows.Forms.ColumnHeader()
        Me.chDescription = New System.Windows.Forms.ColumnHeader()
        Me.chDisplayValue = New System.Windows.Forms.ColumnHeader()
        Me.rcbAutomaticOutON = New Telerik.WinControls.UI.RadCheckBox()
        Me.rcbFreezerON = New Telerik.WinControls.UI.RadCheckBox()
        Me.rbChangeRepPar = New Telerik.WinControls.UI.RadButton()
        Me.rpSaturationMode = New Telerik.WinControls.UI.RadPanel()
        Me.rpReports = New Telerik.WinControls.UI.RadPanel()
        Me.rbReportSelect = New Telerik.WinControls.UI.RadButton()
        Me.rrbCellsHistory = New Telerik.WinControls.UI.RadRadioButton()
        Me.rrbCalibrations = New Telerik.WinControls.UI.RadRadioButton()
        Me.rbPasswd = New Telerik.WinControls.UI.RadButton()
        Me.rbReadAnalysis = New Telerik.WinControls.UI.RadButton()
        Me.lvConfiguration = New System.Windows.Forms.ListView()
        Me.ColumnHeader1 = New System.Windows.Forms.ColumnHeader()
        Me.ColumnHeader2 = New System.Windows.Forms.ColumnHeader()
        Me.ColumnHeader3 = New System.Windows.Forms.ColumnHeader()
        Me.rcbDispenser = New Telerik.WinControls.UI.RadCheckBox()
        Me.rbPasswdC = New Telerik.WinControls.UI.RadButton()
        Me.rbDefault = New Telerik.WinControls.UI.RadButton()
        Me.rbCounterReset = New Telerik.WinControls.UI.RadButton()
        Me.rbTemperatureCalibration = New Telerik.WinControls.UI.RadButton()
        Me.rlConfiguration = New Telerik.WinControls.UI.RadLabel()
        Me.daqAlertMessage = New DA.Devices.Controls.ucMessage()
        Me.daqAlertEndAnalysis = New DA.Devices.Controls.ucMessage()
        Me.rlStatusStep = New Telerik.WinControls.UI.RadLabel()
        Me.daqPopUpPassword = New DA.Devices.Controls.ucText()
        Me.ttMain = New System.Windows.Forms.ToolTip(Me.components)
        Me.rpBattery = New Telerik.WinControls.UI.RadPanel()
        Me.rlVolt = New Telerik.WinControls.UI.RadLabel()
        Me.rlBattery = New Telerik.WinControls.UI.RadLabel()
        Me.ubBattery = New DA.Devices.Controls.ucBattery()
        Me.pbBluetooth = New System.Windows.Forms.PictureBox()
        Me.rlProbeLife = New Telerik.WinControls.UI.RadLabel()
        Me.daqPopUpText = New DA.Devices.Controls.ucText()
        Me.daqEmails = New DA.Devices.Controls.ucDAQEmails()
        Me.daqErrorMessage = New DA.Devices.Controls.ucErrorMessage()
        Me.rlTimeWaited = New Telerik.WinControls.UI.RadLabel()
        Me.rcbDosatore2 = New Telerik.WinControls.UI.RadCheckBox()
        Me.pbLightFail = New System.Windows.Forms.PictureBox()
        Me.rbDefrost = New Telerik.WinControls.UI.RadButton()
        Me.rbUpgrade = New Telerik.WinControls.UI.RadButton()
        Me.labAdminUser = New System.Windows.Forms.Label()
        Me.labAbilitazioni = New System.Windows.Forms.Label()
        Me.rbUpdateTempCertificate = New Telerik.WinControls.UI.RadButton()
        Me.rcbBekerClosed = New Telerik.WinControls.UI.RadCheckBox()
        Me.rbTemperatureCertification = New Telerik.WinControls.UI.RadButton()
        Me.rcbISTCDissolution = New Telerik.WinControls.UI.RadCheckBox()
        Me.rbCheckService = New Telerik.WinControls.UI.RadButton()
        Me.rbImportTempCertification = New Telerik.WinControls.UI.RadButton()
        Me.cbSatMode = New System.Windows.Forms.ComboBox()
        Me.pbISOKey = New Telerik.WinControls.UI.RadButton()
        Me.daqWTC_CheckISOKey = New DA.Devices.Controls.ucDAQWTC1_CheckISOKey()
        Me.daqWTC_CheckTermometer = New DA.Devices.Controls.ucDAQWTC2_CheckTermometer()
        Me.daqWTC_CheckService = New DA.Devices.Controls.ucDAQWTC3_CheckService()
        Me.daqWTC_InsDati = New DA.Devices.Controls.ucDAQWTC4_InsDati()
        Me.DesertTheme1 = New Telerik.WinControls.Themes.DesertTheme()
        Me.rpPanels = New Telerik.WinControls.UI.RadPanel()
        Me.rbControlPanel = New Telerik.WinControls.UI.RadButton()
        Me.rbSettingsPanel = New Telerik.WinControls.UI.RadButton()
        Me.rbParametersPanel = New Telerik.WinControls.UI.RadButton()
        Me.rbGraphicPanel = New Telerik.WinControls.UI.RadButton()
        Me.rlBathTemperature = New Telerik.WinControls.UI.RadLabel()
        Me.Office2010BlackTheme1 = New Telerik.WinControls.Themes.Office2010BlackTheme()
        Me.rbStandBy = New Telerik.WinControls.UI.RadButton()
        Me.rbOFF = New Telerik.WinControls.UI.RadButton()
        Me.rbStartStopClean = New Telerik.WinControls.UI.RadButton()
        Me.rpSample = New Telerik.WinControls.UI.RadPanel()
        Me.rlSampleTemperatureL = New Telerik.WinControls.UI.RadLabel()
        Me.pbSample = New System.Windows.Forms.PictureBox()
        Me.rbScaleUp = New Telerik.WinControls.UI.RadButton()
        Me.rbScaleDown = New Telerik.WinControls.UI.RadButton()
        Me.rlSampleTemperature = New Telerik.WinControls.UI.RadLabel()
        Me.rlSampleConductivityL = New Telerik.WinControls.UI.RadLabel()
        Me.rlSampleConductivityL2 = New Telerik.WinControls.UI.RadLabel()
        Me.rlSampleConductivityL1 = New Telerik.WinControls.UI.RadLabel()
        Me.rlSampleConductivity = New Telerik.WinControls.UI.RadLabel()
        Me.rpBath = New Telerik.WinControls.UI.RadPanel()
        Me.rlBathUdm = New Telerik.WinControls.UI.RadLabel()
        Me.pbCoolerOff = New System.Windows.Forms.PictureBox()
        Me.pbHeaterOff = New System.Windows.Forms.PictureBox()
        Me.pbCoolerOn = New System.Windows.Forms.PictureBox()
        Me.pbHeaterOn = New System.Windows.Forms.PictureBox()
        Me.pbLevelOff = New System.Windows.Forms.PictureBox()
        Me.pbLevelOn = New System.Windows.Forms.PictureBox()
        Me.rpProbe = New Telerik.WinControls.UI.RadPanel()
        Me.rpbProbeLife = New Telerik.WinControls.UI.RadProgressBar()
        Me.rlCalibrationMsg = New Telerik.WinControls.UI.RadLabel()
        Me.rbCalibrate = New Telerik.WinControls.UI.RadButton()
        Me.rpStatus = New Telerik.WinControls.UI.RadPanel()
        Me.rlDeviceStatus = New Telerik.WinControls.UI.RadLabel()
        Me.rlDeviceStatusL = New Telerik.WinControls.UI.RadLabel()
        Me.rlPrecipitation4L = New Telerik.WinControls.UI.RadLabel()
        Me.rlPrecipitation = New Telerik.WinControls.UI.RadLabel()
        Me.rlPrecipitationL = New Telerik.WinControls.UI.RadLabel()
        Me.rlCommandStatus = New Telerik.WinControls.UI.RadLabel()
        Me.rlCommandStatusL = New Telerik.WinControls.UI.RadLabel()
        Me.rlPrecipitationINF = New Telerik.WinControls.UI.RadLabel()
        Me.rlPrecipitationINFL = New Telerik.WinControls.UI.RadLabel()
        Me.rlPrecipitation24 = New Telerik.WinControls.UI.RadLabel()
        Me.rlPrecipitation24L = New Telerik.WinControls.UI.RadLabel()
        Me.rlPrecipitation4 = New Telerik.WinControls.UI.RadLabel()
        Me.rpStatusBar = New Telerik.WinControls.UI.RadPanel()
        Me.rbNotes = New Telerik.WinControls.UI.RadButton()
        Me.rbReport = New Telerik.WinControls.UI.RadButton()
        Me.utlCommunication = New DA.Controls.ucTouchLed()
        Me.rbGraphicSet = New Telerik.WinControls.UI.RadButton()
        Me.rpbProgress = New Telerik.WinControls.UI.RadProgressBar()
        Me.daqAlertClean = New DA.Devices.Controls.ucCleanMessage()
        Me.dagGraphic = New DA.GraphicControls.daAnalysisGraphic()
        Me.dhcGraphic = New DA.GraphicControls.daAGHorizontalControl()
        Me.daqAlertContinueAnalysis = New DA.Devices.Controls.ucDAQContinueAnalysis()
        Me.daqWTC_Complete = New DA.Devices.Controls.ucDAQWTC6_Complete()
        Me.daqPopUpValue = New DA.Devices.Controls.ucValue()
        Me.rlDeviceColor = New Telerik.WinControls.UI.RadLabel()
        Me.rcbStabilabSimulation = New Telerik.WinControls.UI.RadCheckBox()
        Me.rpPanels.SuspendLayout()
        Me.rpSample.SuspendLayout()
        Me.rpBath.SuspendLayout()
        Me.rpBattery.SuspendLayout()
        Me.rpProbe.SuspendLayout()
        Me.rpStatus.SuspendLayout()
        Me.rpStatusBar.SuspendLayout()
        Me.rpParameters.SuspendLayout()
        Me.rpSaturationMode.SuspendLayout()
        Me.rpReports.SuspendLayout()
        Me.rpSettings.SuspendLayout()
        Me.SuspendLayout()
        '
        'daqAlertCorrectionFactor
        '
        Me.daqAlertCorrectionFactor.Location = New System.Drawing.Point(20, 60)
        Me.daqAlertCorrectionFactor.Name = "daqAlertCorrectionFactor"
        Me.daqAlertCorrectionFactor.Visible = False
        '
        'daqPopUpExport
        '
        Me.daqPopUpExport.Location = New System.Drawing.Point(20, 60)
        Me.daqPopUpExport.Name = "daqPopUpExport"
        Me.daqPopUpExport.Visible = False
        '
        'daqPopUpTemperatureCalibration
        '
        Me.daqPopUpTemperatureCalibration.Location = New System.Drawing.Point(20, 60)
        Me.daqPopUpTemperatureCalibration.Name = "daqPopUpTemperatureCalibration"
        Me.daqPopUpTemperatureCalibration.Visible = False
        '
        'daqPopUpProbeCalibration
        '
        Me.daqPopUpProbeCalibration.Location = New System.Drawing.Point(20, 60)
        Me.daqPopUpProbeCalibration.Name = "daqPopUpProbeCalibration"
        Me.daqPopUpProbeCalibration.Visible = False
        '
        'daqPopUpSelectProject
        '
        Me.daqPopUpSelectProject.Location = New System.Drawing.Point(20, 60)
        Me.daqPopUpSelectProject.Name = "daqPopUpSelectProject"
        Me.daqPopUpSelectProject.Visible = False
        '
        'daqPopUpSetGraphic
        '
        Me.daqPopUpSetGraphic.Location = New System.Drawing.Point(20, 60)
        Me.daqPopUpSetGraphic.Name = "daqPopUpSetGraphic"
        Me.daqPopUpSetGraphic.Visible = False
        '
        'daqPopUpSetNote
        '
        Me.daqPopUpSetNote.Location = New System.Drawing.Point(20, 60)
        Me.daqPopUpSetNote.Name = "daqPopUpSetNote"
        Me.daqPopUpSetNote.Visible = False
        '
        'daqPopUpStartAnalysis
        '
        Me.daqPopUpStartAnalysis.Location = New System.Drawing.Point(20, 60)
        Me.daqPopUpStartAnalysis.Name = "daqPopUpStartAnalysis"
        Me.daqPopUpStartAnalysis.Visible = False
        '
        'rpParameters
        '
        Me.rpParameters.Controls.Add(Me.rlParameters)
        Me.rpParameters.Controls.Add(Me.lvParameters)
        Me.rpParameters.Controls.Add(Me.lvReadOnlyPars)
        Me.rpParameters.Controls.Add(Me.rcbBekerClosed)
        Me.rpParameters.Controls.Add(Me.rcbFreezerON)
        Me.rpParameters.Controls.Add(Me.rcbAcceptFC)
        Me.rpParameters.Controls.Add(Me.rcbAutomaticOutON)
        Me.rpParameters.Controls.Add(Me.rcbMCLFC)
        Me.rpParameters.Controls.Add(Me.rcbMCLAutoScale)
        Me.rpParameters.Controls.Add(Me.rcbExportON)
        Me.rpParameters.Controls.Add(Me.rcbCSVON)
        Me.rpParameters.Controls.Add(Me.rpSaturationMode)
        Me.rpParameters.Controls.Add(Me.rpReports)
        Me.rpParameters.Controls.Add(Me.rbPasswd)
        Me.rpParameters.Controls.Add(Me.rbChangeRepPar)
        Me.rpParameters.Location = New System.Drawing.Point(310, 14)
        Me.rpParameters.Name = "rpParameters"
        Me.rpParameters.Size = New System.Drawing.Size(640, 586)
        Me.rpParameters.Visible = False
        '
        'rpSettings
        '
        Me.rpSettings.Controls.Add(Me.rlConfiguration)
        Me.rpSettings.Controls.Add(Me.lvConfiguration)
        Me.rpSettings.Controls.Add(Me.rcbDispenser)
        Me.rpSettings.Controls.Add(Me.rcbDosatore2)
        Me.rpSettings.Controls.Add(Me.rbTemperatureCalibration)
        Me.rpSettings.Controls.Add(Me.rbCounterReset)
        Me.rpSettings.Controls.Add(Me.rbTemperatureCertification)
        Me.rpSettings.Controls.Add(Me.rbImportTempCertification)
        Me.rpSettings.Controls.Add(Me.rbCheckService)
        Me.rpSettings.Controls.Add(Me.rbUpdateTempCertificate)
        Me.rpSettings.Controls.Add(Me.rbDefault)
        Me.rpSettings.Controls.Add(Me.rbPasswdC)
        Me.rpSettings.Controls.Add(Me.labAbilitazioni)
        Me.rpSettings.Location = New System.Drawing.Point(310, 14)
        Me.rpSettings.Name = "rpSettings"
        Me.rpSettings.Size = New System.Drawing.Size(640, 586)
        Me.rpSettings.Visible = False
        '
        'rcbCSVON
        '
        Me.rcbCSVON.Location = New System.Drawing.Point(435, 179)
        Me.rcbCSVON.Name = "rcbCSVON"
        Me.rcbCSVON.Size = New System.Drawing.Size(200, 18)
        Me.rcbCSVON.Text = "CSV"
        '
        'rcbExportON
        '
        Me.rcbExportON.Location = New System.Drawing.Point(435, 157)
        Me.rcbExportON.Name = "rcbExportON"
        Me.rcbExportON.Size = New System.Drawing.Size(200, 18)
        Me.rcbExportON.Text = "Export"
        '
        'rcbMCLAutoScale
        '
        Me.rcbMCLAutoScale.Location = New System.Drawing.Point(435, 135)
        Me.rcbMCLAutoScale.Name = "rcbMCLAutoScale"
        Me.rcbMCLAutoScale.Size = New System.Drawing.Size(200, 18)
        Me.rcbMCLAutoScale.Text = "MCL auto scale"
        '
        'rcbMCLFC
        '
        Me.rcbMCLFC.Location = New System.Drawing.Point(435, 113)
        Me.rcbMCLFC.Name = "rcbMCLFC"
        Me.rcbMCLFC.Size = New System.Drawing.Size(200, 18)
        Me.rcbMCLFC.Text = "MCL with correction factor"
        '
        'lvReadOnlyPars
        '
        Me.lvReadOnlyPars.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader5, Me.ColumnHeader6})
        Me.lvReadOnlyPars.FullRowSelect = True
        Me.lvReadOnlyPars.HideSelection = False
        Me.lvReadOnlyPars.MultiSelect = False
        Me.lvReadOnlyPars.View = System.Windows.Forms.View.Details
        Me.lvReadOnlyPars.Location = New System.Drawing.Point(5, 360)
        Me.lvReadOnlyPars.Name = "lvReadOnlyPars"
        Me.lvReadOnlyPars.Size = New System.Drawing.Size(420, 220)
        '
        'ColumnHeader5
        '
        Me.ColumnHeader5.Text = "Description"
        Me.ColumnHeader5.Width = 260
        '
        'ColumnHeader6
        '
        Me.ColumnHeader6.Text = "Value"
        Me.ColumnHeader6.Width = 150
        '
        'rcbAcceptFC
        '
        Me.rcbAcceptFC.Location = New System.Drawing.Point(435, 69)
        Me.rcbAcceptFC.Name = "rcbAcceptFC"
        Me.rcbAcceptFC.Size = New System.Drawing.Size(200, 18)
        Me.rcbAcceptFC.Text = "Accept correction factor"
        '
        'rlParameters
        '
        Me.rlParameters.Location = New System.Drawing.Point(5, 5)
        Me.rlParameters.Name = "rlParameters"
        Me.rlParameters.Size = New System.Drawing.Size(400, 18)
        Me.rlParameters.Text = "Parameters"
        '
        'lvParameters
        '
        Me.lvParameters.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.chDescription, Me.chDisplayValue, Me.chSetValue})
        Me.lvParameters.FullRowSelect = True
        Me.lvParameters.HideSelection = False
        Me.lvParameters.MultiSelect = False
        Me.lvParameters.View = System.Windows.Forms.View.Details
        Me.lvParameters.Location = New System.Drawing.Point(5, 25)
        Me.lvParameters.Name = "lvParameters"
        Me.lvParameters.Size = New System.Drawing.Size(420, 330)
        '
        'chSetValue
        '
        Me.chSetValue.Text = "Set"
        Me.chSetValue.Width = 70
        '
        'chDescription
        '
        Me.chDescription.Text = "Description"
        Me.chDescription.Width = 220
        '
        'chDisplayValue
        '
        Me.chDisplayValue.Text = "Value"
        Me.chDisplayValue.Width = 120
        '
        'rcbAutomaticOutON
        '
        Me.rcbAutomaticOutON.Location = New System.Drawing.Point(435, 91)
        Me.rcbAutomaticOutON.Name = "rcbAutomaticOutON"
        Me.rcbAutomaticOutON.Size = New System.Drawing.Size(200, 18)
        Me.rcbAutomaticOutON.Text = "Automatic out"
        '
        'rcbFreezerON
        '
        Me.rcbFreezerON.Location = New System.Drawing.Point(435, 47)
        Me.rcbFreezerON.Name = "rcbFreezerON"
        Me.rcbFreezerON.Size = New System.Drawing.Size(200, 18)
        Me.rcbFreezerON.Text = "Freezer"
        '
        'rbChangeRepPar
        '
        Me.rbChangeRepPar.Location = New System.Drawing.Point(540, 420)
        Me.rbChangeRepPar.Name = "rbChangeRepPar"
        Me.rbChangeRepPar.Size = New System.Drawing.Size(95, 30)
        Me.rbChangeRepPar.Text = "Export"
        '
        'rpSaturationMode
        '
        Me.rpSaturationMode.Controls.Add(Me.cbSatMode)
        Me.rpSaturationMode.Location = New System.Drawing.Point(435, 205)
        Me.rpSaturationMode.Name = "rpSaturationMode"
        Me.rpSaturationMode.Size = New System.Drawing.Size(200, 50)
        Me.rpSaturationMode.Text = "Saturation mode"
        '
        'rpReports
        '
        Me.rpReports.Controls.Add(Me.rrbCellsHistory)
        Me.rpReports.Controls.Add(Me.rrbCalibrations)
        Me.rpReports.Controls.Add(Me.rbReportSelect)
        Me.rpReports.Controls.Add(Me.rbReadAnalysis)
        Me.rpReports.Controls.Add(Me.rbUpgrade)
        Me.rpReports.Location = New System.Drawing.Point(435, 260)
        Me.rpReports.Name = "rpReports"
        Me.rpReports.Size = New System.Drawing.Size(200, 150)
        Me.rpReports.Text = "Reports"
        '
        'rbReportSelect
        '
        Me.rbReportSelect.Location = New System.Drawing.Point(5, 62)
        Me.rbReportSelect.Name = "rbReportSelect"
        Me.rbReportSelect.Size = New System.Drawing.Size(190, 24)
        Me.rbReportSelect.Text = "Report"
        '
        'rrbCellsHistory
        '
        Me.rrbCellsHistory.Location = New System.Drawing.Point(5, 20)
        Me.rrbCellsHistory.Name = "rrbCellsHistory"
        Me.rrbCellsHistory.Size = New System.Drawing.Size(190, 18)
        Me.rrbCellsHistory.Text = "Cells history"
        '
        'rrbCalibrations
        '
        Me.rrbCalibrations.Location = New System.Drawing.Point(5, 40)
        Me.rrbCalibrations.Name = "rrbCalibrations"
        Me.rrbCalibrations.Size = New System.Drawing.Size(190, 18)
        Me.rrbCalibrations.Text = "Calibrations"
        '
        'rbPasswd
        '
        Me.rbPasswd.Location = New System.Drawing.Point(435, 420)
        Me.rbPasswd.Name = "rbPasswd"
        Me.rbPasswd.Size = New System.Drawing.Size(95, 30)
        Me.rbPasswd.Text = "Password"
        '
        'rbReadAnalysis
        '
        Me.rbReadAnalysis.Location = New System.Drawing.Point(5, 90)
        Me.rbReadAnalysis.Name = "rbReadAnalysis"
        Me.rbReadAnalysis.Size = New System.Drawing.Size(190, 24)
        Me.rbReadAnalysis.Text = "Read analysis"
        '
        'lvConfiguration
        '
        Me.lvConfiguration.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader1, Me.ColumnHeader2, Me.ColumnHeader3})
        Me.lvConfiguration.FullRowSelect = True
        Me.lvConfiguration.HideSelection = False
        Me.lvConfiguration.MultiSelect = False
        Me.lvConfiguration.View = System.Windows.Forms.View.Details
        Me.lvConfiguration.Location = New System.Drawing.Point(5, 25)
        Me.lvConfiguration.Name = "lvConfiguration"
        Me.lvConfiguration.Size = New System.Drawing.Size(420, 555)
        '
        'ColumnHeader1
        '
        Me.ColumnHeader1.Text = "Description"
        Me.ColumnHeader1.Width = 220
        '
        'ColumnHeader2
        '
        Me.ColumnHeader2.Text = "Value"
        Me.ColumnHeader2.Width = 120
        '
        'ColumnHeader3
        '
        Me.ColumnHeader3.Text = "Set"
        Me.ColumnHeader3.Width = 70
        '
        'rcbDispenser
        '
        Me.rcbDispenser.Location = New System.Drawing.Point(435, 25)
        Me.rcbDispenser.Name = "rcbDispenser"
        Me.rcbDispenser.Size = New System.Drawing.Size(200, 18)
        Me.rcbDispenser.Text = "Dispenser"
        '
        'rbPasswdC
        '
        Me.rbPasswdC.Location = New System.Drawing.Point(435, 313)
        Me.rbPasswdC.Name = "rbPasswdC"
        Me.rbPasswdC.Size = New System.Drawing.Size(200, 30)
        Me.rbPasswdC.Text = "Password"
        '
        'rbDefault
        '
        Me.rbDefault.Location = New System.Drawing.Point(435, 279)
        Me.rbDefault.Name = "rbDefault"
        Me.rbDefault.Size = New System.Drawing.Size(200, 30)
        Me.rbDefault.Text = "Default"
        '
        'rbCounterReset
        '
        Me.rbCounterReset.Location = New System.Drawing.Point(435, 109)
        Me.rbCounterReset.Name = "rbCounterReset"
        Me.rbCounterReset.Size = New System.Drawing.Size(200, 30)
        Me.rbCounterReset.Text = "Counter reset"
        '
        'rbTemperatureCalibration
        '
        Me.rbTemperatureCalibration.Location = New System.Drawing.Point(435, 75)
        Me.rbTemperatureCalibration.Name = "rbTemperatureCalibration"
        Me.rbTemperatureCalibration.Size = New System.Drawing.Size(200, 30)
        Me.rbTemperatureCalibration.Text = "Temperature calibration"
        '
        'rlConfiguration
        '
        Me.rlConfiguration.Location = New System.Drawing.Point(5, 5)
        Me.rlConfiguration.Name = "rlConfiguration"
        Me.rlConfiguration.Size = New System.Drawing.Size(400, 18)
        Me.rlConfiguration.Text = "Configuration"
        '
        'daqAlertMessage
        '
        Me.daqAlertMessage.Location = New System.Drawing.Point(20, 60)
        Me.daqAlertMessage.Name = "daqAlertMessage"
        Me.daqAlertMessage.Visible = False
        '
        'daqAlertEndAnalysis
        '
        Me.daqAlertEndAnalysis.Location = New System.Drawing.Point(20, 60)
        Me.daqAlertEndAnalysis.Name = "daqAlertEndAnalysis"
        Me.daqAlertEndAnalysis.Visible = False
        '
        'rlStatusStep
        '
        Me.rlStatusStep.Location = New System.Drawing.Point(5, 115)
        Me.rlStatusStep.Name = "rlStatusStep"
        Me.rlStatusStep.Size = New System.Drawing.Size(290, 16)
        Me.rlStatusStep.Text = ""
        '
        'daqPopUpPassword
        '
        Me.daqPopUpPassword.Location = New System.Drawing.Point(20, 60)
        Me.daqPopUpPassword.Name = "daqPopUpPassword"
        Me.daqPopUpPassword.Visible = False
        '
        'rpBattery
        '
        Me.rpBattery.Controls.Add(Me.pbBluetooth)
        Me.rpBattery.Controls.Add(Me.ubBattery)
        Me.rpBattery.Controls.Add(Me.rlBattery)
        Me.rpBattery.Controls.Add(Me.rlVolt)
        Me.rpBattery.Location = New System.Drawing.Point(5, 235)
        Me.rpBattery.Name = "rpBattery"
        Me.rpBattery.Size = New System.Drawing.Size(300, 80)
        Me.rpBattery.Text = "Battery"
        Me.rpBattery.Visible = False
        '
        'rlVolt
        '
        Me.rlVolt.Location = New System.Drawing.Point(275, 40)
        Me.rlVolt.Name = "rlVolt"
        Me.rlVolt.Size = New System.Drawing.Size(20, 16)
        Me.rlVolt.Text = "V"
        '
        'rlBattery
        '
        Me.rlBattery.Location = New System.Drawing.Point(205, 35)
        Me.rlBattery.Name = "rlBattery"
        Me.rlBattery.Size = New System.Drawing.Size(65, 25)
        Me.rlBattery.Text = ""
        '
        'ubBattery
        '
        Me.ubBattery.Location = New System.Drawing.Point(45, 25)
        Me.ubBattery.Name = "ubBattery"
        Me.ubBattery.Size = New System.Drawing.Size(150, 48)
        '
        'pbBluetooth
        '
        Me.pbBluetooth.Location = New System.Drawing.Point(4, 31)
        Me.pbBluetooth.Name = "pbBluetooth"
        Me.pbBluetooth.Size = New System.Drawing.Size(36, 36)
        Me.pbBluetooth.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.pbBluetooth.TabStop = False
        '
        'rlProbeLife
        '
        Me.rlProbeLife.Location = New System.Drawing.Point(100, 10)
        Me.rlProbeLife.Name = "rlProbeLife"
        Me.rlProbeLife.Size = New System.Drawing.Size(120, 16)
        Me.rlProbeLife.Text = "Probe life"
        '
        'daqPopUpText
        '
        Me.daqPopUpText.Location = New System.Drawing.Point(20, 60)
        Me.daqPopUpText.Name = "daqPopUpText"
        Me.daqPopUpText.Visible = False
        '
        'daqEmails
        '
        Me.daqEmails.Location = New System.Drawing.Point(20, 60)
        Me.daqEmails.Name = "daqEmails"
        Me.daqEmails.Visible = False
        '
        'daqErrorMessage
        '
        Me.daqErrorMessage.Location = New System.Drawing.Point(20, 60)
        Me.daqErrorMessage.Name = "daqErrorMessage"
        Me.daqErrorMessage.Visible = False
        '
        'rlTimeWaited
        '
        Me.rlTimeWaited.Location = New System.Drawing.Point(5, 131)
        Me.rlTimeWaited.Name = "rlTimeWaited"
        Me.rlTimeWaited.Size = New System.Drawing.Size(290, 16)
        Me.rlTimeWaited.Text = ""
        '
        'rcbDosatore2
        '
        Me.rcbDosatore2.Location = New System.Drawing.Point(435, 47)
        Me.rcbDosatore2.Name = "rcbDosatore2"
        Me.rcbDosatore2.Size = New System.Drawing.Size(200, 18)
        Me.rcbDosatore2.Text = "Dispenser 2"
        '
        'pbLightFail
        '
        Me.pbLightFail.Location = New System.Drawing.Point(276, 8)
        Me.pbLightFail.Name = "pbLightFail"
        Me.pbLightFail.Size = New System.Drawing.Size(20, 20)
        Me.pbLightFail.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.pbLightFail.TabStop = False
        '
        'rbDefrost
        '
        Me.rbDefrost.Location = New System.Drawing.Point(80, 58)
        Me.rbDefrost.Name = "rbDefrost"
        Me.rbDefrost.Size = New System.Drawing.Size(71, 40)
        Me.rbDefrost.Text = "Defrost"
        '
        'rbUpgrade
        '
        Me.rbUpgrade.Location = New System.Drawing.Point(5, 118)
        Me.rbUpgrade.Name = "rbUpgrade"
        Me.rbUpgrade.Size = New System.Drawing.Size(190, 24)
        Me.rbUpgrade.Text = "Upgrade"
        '
        'labAdminUser
        '
        Me.labAdminUser.Location = New System.Drawing.Point(5, 102)
        Me.labAdminUser.Name = "labAdminUser"
        Me.labAdminUser.Size = New System.Drawing.Size(150, 15)
        Me.labAdminUser.Text = ""
        '
        'labAbilitazioni
        '
        Me.labAbilitazioni.Location = New System.Drawing.Point(435, 355)
        Me.labAbilitazioni.Name = "labAbilitazioni"
        Me.labAbilitazioni.Size = New System.Drawing.Size(200, 40)
        Me.labAbilitazioni.Text = ""
        '
        'rbUpdateTempCertificate
        '
        Me.rbUpdateTempCertificate.Location = New System.Drawing.Point(435, 245)
        Me.rbUpdateTempCertificate.Name = "rbUpdateTempCertificate"
        Me.rbUpdateTempCertificate.Size = New System.Drawing.Size(200, 30)
        Me.rbUpdateTempCertificate.Text = "Update certificate"
        '
        'rcbBekerClosed
        '
        Me.rcbBekerClosed.Location = New System.Drawing.Point(435, 25)
        Me.rcbBekerClosed.Name = "rcbBekerClosed"
        Me.rcbBekerClosed.Size = New System.Drawing.Size(200, 18)
        Me.rcbBekerClosed.Text = "Beaker closed"
        '
        'rbTemperatureCertification
        '
        Me.rbTemperatureCertification.Location = New System.Drawing.Point(435, 143)
        Me.rbTemperatureCertification.Name = "rbTemperatureCertification"
        Me.rbTemperatureCertification.Size = New System.Drawing.Size(200, 30)
        Me.rbTemperatureCertification.Text = "Temperature certification"
        '
        'rcbISTCDissolution
        '
        Me.rcbISTCDissolution.Location = New System.Drawing.Point(5, 92)
        Me.rcbISTCDissolution.Name = "rcbISTCDissolution"
        Me.rcbISTCDissolution.Size = New System.Drawing.Size(85, 16)
        Me.rcbISTCDissolution.Text = "Dissolution"
        '
        'rbCheckService
        '
        Me.rbCheckService.Location = New System.Drawing.Point(435, 211)
        Me.rbCheckService.Name = "rbCheckService"
        Me.rbCheckService.Size = New System.Drawing.Size(200, 30)
        Me.rbCheckService.Text = "Check service"
        '
        'rbImportTempCertification
        '
        Me.rbImportTempCertification.Location = New System.Drawing.Point(435, 177)
        Me.rbImportTempCertification.Name = "rbImportTempCertification"
        Me.rbImportTempCertification.Size = New System.Drawing.Size(200, 30)
        Me.rbImportTempCertification.Text = "Import certification"
        '
        'cbSatMode
        '
        Me.cbSatMode.Location = New System.Drawing.Point(5, 20)
        Me.cbSatMode.Name = "cbSatMode"
        Me.cbSatMode.Size = New System.Drawing.Size(190, 21)
        Me.cbSatMode.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        '
        'pbISOKey
        '
        Me.pbISOKey.Location = New System.Drawing.Point(230, 5)
        Me.pbISOKey.Name = "pbISOKey"
        Me.pbISOKey.Size = New System.Drawing.Size(65, 52)
        Me.pbISOKey.Text = ""
        '
        'daqWTC_CheckISOKey
        '
        Me.daqWTC_CheckISOKey.Location = New System.Drawing.Point(20, 60)
        Me.daqWTC_CheckISOKey.Name = "daqWTC_CheckISOKey"
        Me.daqWTC_CheckISOKey.Visible = False
        '
        'daqWTC_CheckTermometer
        '
        Me.daqWTC_CheckTermometer.Location = New System.Drawing.Point(20, 60)
        Me.daqWTC_CheckTermometer.Name = "daqWTC_CheckTermometer"
        Me.daqWTC_CheckTermometer.Visible = False
        '
        'daqWTC_CheckService
        '
        Me.daqWTC_CheckService.Location = New System.Drawing.Point(20, 60)
        Me.daqWTC_CheckService.Name = "daqWTC_CheckService"
        Me.daqWTC_CheckService.Visible = False
        '
        'daqWTC_InsDati
        '
        Me.daqWTC_InsDati.Location = New System.Drawing.Point(20, 60)
        Me.daqWTC_InsDati.Name = "daqWTC_InsDati"
        Me.daqWTC_InsDati.Visible = False
        '
        'rpPanels
        '
        Me.rpPanels.Controls.Add(Me.rbControlPanel)
        Me.rpPanels.Controls.Add(Me.rbGraphicPanel)
        Me.rpPanels.Controls.Add(Me.rbParametersPanel)
        Me.rpPanels.Controls.Add(Me.rbSettingsPanel)
        Me.rpPanels.Location = New System.Drawing.Point(5, 14)
        Me.rpPanels.Name = "rpPanels"
        Me.rpPanels.Size = New System.Drawing.Size(300, 40)
        '
        'rbControlPanel
        '
        Me.rbControlPanel.Location = New System.Drawing.Point(3, 3)
        Me.rbControlPanel.Name = "rbControlPanel"
        Me.rbControlPanel.Size = New System.Drawing.Size(70, 34)
        Me.rbControlPanel.Text = "Control"
        '
        'rbSettingsPanel
        '
        Me.rbSettingsPanel.Location = New System.Drawing.Point(225, 3)
        Me.rbSettingsPanel.Name = "rbSettingsPanel"
        Me.rbSettingsPanel.Size = New System.Drawing.Size(70, 34)
        Me.rbSettingsPanel.Text = "Settings"
        '
        'rbParametersPanel
        '
        Me.rbParametersPanel.Location = New System.Drawing.Point(151, 3)
        Me.rbParametersPanel.Name = "rbParametersPanel"
        Me.rbParametersPanel.Size = New System.Drawing.Size(70, 34)
        Me.rbParametersPanel.Text = "Parameters"
        '
        'rbGraphicPanel
        '
        Me.rbGraphicPanel.Location = New System.Drawing.Point(77, 3)
        Me.rbGraphicPanel.Name = "rbGraphicPanel"
        Me.rbGraphicPanel.Size = New System.Drawing.Size(70, 34)
        Me.rbGraphicPanel.Text = "Graphic"
        '
        'rlBathTemperature
        '
        Me.rlBathTemperature.Location = New System.Drawing.Point(205, 35)
        Me.rlBathTemperature.Name = "rlBathTemperature"
        Me.rlBathTemperature.Size = New System.Drawing.Size(65, 25)
        Me.rlBathTemperature.Text = ""
        '
        'rbStandBy
        '
        Me.rbStandBy.Location = New System.Drawing.Point(5, 58)
        Me.rbStandBy.Name = "rbStandBy"
        Me.rbStandBy.Size = New System.Drawing.Size(71, 40)
        Me.rbStandBy.Text = "Stand-by"
        '
        'rbOFF
        '
        Me.rbOFF.Location = New System.Drawing.Point(155, 58)
        Me.rbOFF.Name = "rbOFF"
        Me.rbOFF.Size = New System.Drawing.Size(71, 40)
        Me.rbOFF.Text = "OFF"
        '
        'rbStartStopClean
        '
        Me.rbStartStopClean.Location = New System.Drawing.Point(230, 58)
        Me.rbStartStopClean.Name = "rbStartStopClean"
        Me.rbStartStopClean.Size = New System.Drawing.Size(71, 40)
        Me.rbStartStopClean.Text = "Start"
        '
        'rpSample
        '
        Me.rpSample.Controls.Add(Me.pbSample)
        Me.rpSample.Controls.Add(Me.rbScaleUp)
        Me.rpSample.Controls.Add(Me.rbScaleDown)
        Me.rpSample.Controls.Add(Me.rlSampleConductivityL)
        Me.rpSample.Controls.Add(Me.rlSampleConductivity)
        Me.rpSample.Controls.Add(Me.rlSampleConductivityL1)
        Me.rpSample.Controls.Add(Me.rlSampleConductivityL2)
        Me.rpSample.Controls.Add(Me.rlSampleTemperatureL)
        Me.rpSample.Controls.Add(Me.rlSampleTemperature)
        Me.rpSample.Controls.Add(Me.rcbISTCDissolution)
        Me.rpSample.Location = New System.Drawing.Point(5, 120)
        Me.rpSample.Name = "rpSample"
        Me.rpSample.Size = New System.Drawing.Size(300, 110)
        Me.rpSample.Text = "Sample"
        '
        'rlSampleTemperatureL
        '
        Me.rlSampleTemperatureL.Location = New System.Drawing.Point(95, 56)
        Me.rlSampleTemperatureL.Name = "rlSampleTemperatureL"
        Me.rlSampleTemperatureL.Size = New System.Drawing.Size(120, 16)
        Me.rlSampleTemperatureL.Text = "Temperature"
        '
        'pbSample
        '
        Me.pbSample.Location = New System.Drawing.Point(5, 20)
        Me.pbSample.Name = "pbSample"
        Me.pbSample.Size = New System.Drawing.Size(50, 50)
        Me.pbSample.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.pbSample.TabStop = False
        '
        'rbScaleUp
        '
        Me.rbScaleUp.Location = New System.Drawing.Point(60, 20)
        Me.rbScaleUp.Name = "rbScaleUp"
        Me.rbScaleUp.Size = New System.Drawing.Size(30, 25)
        Me.rbScaleUp.Text = "+"
        '
        'rbScaleDown
        '
        Me.rbScaleDown.Location = New System.Drawing.Point(60, 48)
        Me.rbScaleDown.Name = "rbScaleDown"
        Me.rbScaleDown.Size = New System.Drawing.Size(30, 25)
        Me.rbScaleDown.Text = "-"
        '
        'rlSampleTemperature
        '
        Me.rlSampleTemperature.Location = New System.Drawing.Point(95, 72)
        Me.rlSampleTemperature.Name = "rlSampleTemperature"
        Me.rlSampleTemperature.Size = New System.Drawing.Size(130, 30)
        Me.rlSampleTemperature.Text = ""
        '
        'rlSampleConductivityL
        '
        Me.rlSampleConductivityL.Location = New System.Drawing.Point(95, 5)
        Me.rlSampleConductivityL.Name = "rlSampleConductivityL"
        Me.rlSampleConductivityL.Size = New System.Drawing.Size(120, 16)
        Me.rlSampleConductivityL.Text = "Conductivity"
        '
        'rlSampleConductivityL2
        '
        Me.rlSampleConductivityL2.Location = New System.Drawing.Point(230, 38)
        Me.rlSampleConductivityL2.Name = "rlSampleConductivityL2"
        Me.rlSampleConductivityL2.Size = New System.Drawing.Size(60, 16)
        Me.rlSampleConductivityL2.Text = ""
        '
        'rlSampleConductivityL1
        '
        Me.rlSampleConductivityL1.Location = New System.Drawing.Point(230, 22)
        Me.rlSampleConductivityL1.Name = "rlSampleConductivityL1"
        Me.rlSampleConductivityL1.Size = New System.Drawing.Size(60, 16)
        Me.rlSampleConductivityL1.Text = "µS"
        '
        'rlSampleConductivity
        '
        Me.rlSampleConductivity.Location = New System.Drawing.Point(95, 22)
        Me.rlSampleConductivity.Name = "rlSampleConductivity"
        Me.rlSampleConductivity.Size = New System.Drawing.Size(130, 30)
        Me.rlSampleConductivity.Text = ""
        '
        'rpBath
        '
        Me.rpBath.Controls.Add(Me.pbLevelOff)
        Me.rpBath.Controls.Add(Me.pbLevelOn)
        Me.rpBath.Controls.Add(Me.pbHeaterOff)
        Me.rpBath.Controls.Add(Me.pbHeaterOn)
        Me.rpBath.Controls.Add(Me.pbCoolerOff)
        Me.rpBath.Controls.Add(Me.pbCoolerOn)
        Me.rpBath.Controls.Add(Me.rlBathTemperature)
        Me.rpBath.Controls.Add(Me.rlBathUdm)
        Me.rpBath.Location = New System.Drawing.Point(5, 235)
        Me.rpBath.Name = "rpBath"
        Me.rpBath.Size = New System.Drawing.Size(300, 80)
        Me.rpBath.Text = "Bath"
        '
        'rlBathUdm
        '
        Me.rlBathUdm.Location = New System.Drawing.Point(275, 40)
        Me.rlBathUdm.Name = "rlBathUdm"
        Me.rlBathUdm.Size = New System.Drawing.Size(20, 16)
        Me.rlBathUdm.Text = "°C"
        '
        'pbCoolerOff
        '
        Me.pbCoolerOff.Location = New System.Drawing.Point(145, 20)
        Me.pbCoolerOff.Name = "pbCoolerOff"
        Me.pbCoolerOff.Size = New System.Drawing.Size(50, 50)
        Me.pbCoolerOff.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.pbCoolerOff.TabStop = False
        '
        'pbHeaterOff
        '
        Me.pbHeaterOff.Location = New System.Drawing.Point(80, 20)
        Me.pbHeaterOff.Name = "pbHeaterOff"
        Me.pbHeaterOff.Size = New System.Drawing.Size(50, 50)
        Me.pbHeaterOff.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.pbHeaterOff.TabStop = False
        '
        'pbCoolerOn
        '
        Me.pbCoolerOn.Location = New System.Drawing.Point(145, 20)
        Me.pbCoolerOn.Name = "pbCoolerOn"
        Me.pbCoolerOn.Size = New System.Drawing.Size(50, 50)
        Me.pbCoolerOn.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.pbCoolerOn.TabStop = False
        '
        'pbHeaterOn
        '
        Me.pbHeaterOn.Location = New System.Drawing.Point(80, 20)
        Me.pbHeaterOn.Name = "pbHeaterOn"
        Me.pbHeaterOn.Size = New System.Drawing.Size(50, 50)
        Me.pbHeaterOn.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.pbHeaterOn.TabStop = False
        '
        'pbLevelOff
        '
        Me.pbLevelOff.Location = New System.Drawing.Point(15, 20)
        Me.pbLevelOff.Name = "pbLevelOff"
        Me.pbLevelOff.Size = New System.Drawing.Size(50, 50)
        Me.pbLevelOff.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.pbLevelOff.TabStop = False
        '
        'pbLevelOn
        '
        Me.pbLevelOn.Location = New System.Drawing.Point(15, 20)
        Me.pbLevelOn.Name = "pbLevelOn"
        Me.pbLevelOn.Size = New System.Drawing.Size(50, 50)
        Me.pbLevelOn.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.pbLevelOn.TabStop = False
        '
        'rpProbe
        '
        Me.rpProbe.Controls.Add(Me.rbCalibrate)
        Me.rpProbe.Controls.Add(Me.rlProbeLife)
        Me.rpProbe.Controls.Add(Me.rpbProbeLife)
        Me.rpProbe.Controls.Add(Me.pbISOKey)
        Me.rpProbe.Controls.Add(Me.rlCalibrationMsg)
        Me.rpProbe.Location = New System.Drawing.Point(5, 320)
        Me.rpProbe.Name = "rpProbe"
        Me.rpProbe.Size = New System.Drawing.Size(300, 80)
        Me.rpProbe.Text = "Probe"
        '
        'rpbProbeLife
        '
        Me.rpbProbeLife.Location = New System.Drawing.Point(100, 28)
        Me.rpbProbeLife.Name = "rpbProbeLife"
        Me.rpbProbeLife.Size = New System.Drawing.Size(150, 16)
        '
        'rlCalibrationMsg
        '
        Me.rlCalibrationMsg.Location = New System.Drawing.Point(5, 60)
        Me.rlCalibrationMsg.Name = "rlCalibrationMsg"
        Me.rlCalibrationMsg.Size = New System.Drawing.Size(290, 16)
        Me.rlCalibrationMsg.Text = ""
        '
        'rbCalibrate
        '
        Me.rbCalibrate.Location = New System.Drawing.Point(5, 5)
        Me.rbCalibrate.Name = "rbCalibrate"
        Me.rbCalibrate.Size = New System.Drawing.Size(55, 52)
        Me.rbCalibrate.Text = "Cal"
        '
        'rpStatus
        '
        Me.rpStatus.Controls.Add(Me.rlDeviceStatusL)
        Me.rpStatus.Controls.Add(Me.rlDeviceStatus)
        Me.rpStatus.Controls.Add(Me.rlCommandStatusL)
        Me.rpStatus.Controls.Add(Me.rlCommandStatus)
        Me.rpStatus.Controls.Add(Me.rlPrecipitationL)
        Me.rpStatus.Controls.Add(Me.rlPrecipitation)
        Me.rpStatus.Controls.Add(Me.rlPrecipitation4L)
        Me.rpStatus.Controls.Add(Me.rlPrecipitation4)
        Me.rpStatus.Controls.Add(Me.rlPrecipitation24L)
        Me.rpStatus.Controls.Add(Me.rlPrecipitation24)
        Me.rpStatus.Controls.Add(Me.rlPrecipitationINFL)
        Me.rpStatus.Controls.Add(Me.rlPrecipitationINF)
        Me.rpStatus.Controls.Add(Me.rlStatusStep)
        Me.rpStatus.Controls.Add(Me.rlTimeWaited)
        Me.rpStatus.Location = New System.Drawing.Point(5, 405)
        Me.rpStatus.Name = "rpStatus"
        Me.rpStatus.Size = New System.Drawing.Size(300, 150)
        Me.rpStatus.Text = "Status"
        '
        'rlDeviceStatus
        '
        Me.rlDeviceStatus.Location = New System.Drawing.Point(100, 5)
        Me.rlDeviceStatus.Name = "rlDeviceStatus"
        Me.rlDeviceStatus.Size = New System.Drawing.Size(195, 16)
        Me.rlDeviceStatus.Text = ""
        '
        'rlDeviceStatusL
        '
        Me.rlDeviceStatusL.Location = New System.Drawing.Point(5, 5)
        Me.rlDeviceStatusL.Name = "rlDeviceStatusL"
        Me.rlDeviceStatusL.Size = New System.Drawing.Size(90, 16)
        Me.rlDeviceStatusL.Text = "Device"
        '
        'rlPrecipitation4L
        '
        Me.rlPrecipitation4L.Location = New System.Drawing.Point(5, 59)
        Me.rlPrecipitation4L.Name = "rlPrecipitation4L"
        Me.rlPrecipitation4L.Size = New System.Drawing.Size(90, 16)
        Me.rlPrecipitation4L.Text = "4 h"
        '
        'rlPrecipitation
        '
        Me.rlPrecipitation.Location = New System.Drawing.Point(100, 41)
        Me.rlPrecipitation.Name = "rlPrecipitation"
        Me.rlPrecipitation.Size = New System.Drawing.Size(195, 16)
        Me.rlPrecipitation.Text = ""
        '
        'rlPrecipitationL
        '
        Me.rlPrecipitationL.Location = New System.Drawing.Point(5, 41)
        Me.rlPrecipitationL.Name = "rlPrecipitationL"
        Me.rlPrecipitationL.Size = New System.Drawing.Size(90, 16)
        Me.rlPrecipitationL.Text = "Precipitation"
        '
        'rlCommandStatus
        '
        Me.rlCommandStatus.Location = New System.Drawing.Point(100, 23)
        Me.rlCommandStatus.Name = "rlCommandStatus"
        Me.rlCommandStatus.Size = New System.Drawing.Size(195, 16)
        Me.rlCommandStatus.Text = ""
        '
        'rlCommandStatusL
        '
        Me.rlCommandStatusL.Location = New System.Drawing.Point(5, 23)
        Me.rlCommandStatusL.Name = "rlCommandStatusL"
        Me.rlCommandStatusL.Size = New System.Drawing.Size(90, 16)
        Me.rlCommandStatusL.Text = "Command"
        '
        'rlPrecipitationINF
        '
        Me.rlPrecipitationINF.Location = New System.Drawing.Point(100, 95)
        Me.rlPrecipitationINF.Name = "rlPrecipitationINF"
        Me.rlPrecipitationINF.Size = New System.Drawing.Size(195, 16)
        Me.rlPrecipitationINF.Text = ""
        '
        'rlPrecipitationINFL
        '
        Me.rlPrecipitationINFL.Location = New System.Drawing.Point(5, 95)
        Me.rlPrecipitationINFL.Name = "rlPrecipitationINFL"
        Me.rlPrecipitationINFL.Size = New System.Drawing.Size(90, 16)
        Me.rlPrecipitationINFL.Text = "Infinite"
        '
        'rlPrecipitation24
        '
        Me.rlPrecipitation24.Location = New System.Drawing.Point(100, 77)
        Me.rlPrecipitation24.Name = "rlPrecipitation24"
        Me.rlPrecipitation24.Size = New System.Drawing.Size(195, 16)
        Me.rlPrecipitation24.Text = ""
        '
        'rlPrecipitation24L
        '
        Me.rlPrecipitation24L.Location = New System.Drawing.Point(5, 77)
        Me.rlPrecipitation24L.Name = "rlPrecipitation24L"
        Me.rlPrecipitation24L.Size = New System.Drawing.Size(90, 16)
        Me.rlPrecipitation24L.Text = "24 h"
        '
        'rlPrecipitation4
        '
        Me.rlPrecipitation4.Location = New System.Drawing.Point(100, 59)
        Me.rlPrecipitation4.Name = "rlPrecipitation4"
        Me.rlPrecipitation4.Size = New System.Drawing.Size(195, 16)
        Me.rlPrecipitation4.Text = ""
        '
        'rpStatusBar
        '
        Me.rpStatusBar.Controls.Add(Me.utlCommunication)
        Me.rpStatusBar.Controls.Add(Me.rbNotes)
        Me.rpStatusBar.Controls.Add(Me.rbReport)
        Me.rpStatusBar.Controls.Add(Me.rbGraphicSet)
        Me.rpStatusBar.Controls.Add(Me.rpbProgress)
        Me.rpStatusBar.Controls.Add(Me.pbLightFail)
        Me.rpStatusBar.Location = New System.Drawing.Point(5, 560)
        Me.rpStatusBar.Name = "rpStatusBar"
        Me.rpStatusBar.Size = New System.Drawing.Size(300, 40)
        '
        'rbNotes
        '
        Me.rbNotes.Location = New System.Drawing.Point(40, 4)
        Me.rbNotes.Name = "rbNotes"
        Me.rbNotes.Size = New System.Drawing.Size(40, 32)
        Me.rbNotes.Text = "Notes"
        '
        'rbReport
        '
        Me.rbReport.Location = New System.Drawing.Point(84, 4)
        Me.rbReport.Name = "rbReport"
        Me.rbReport.Size = New System.Drawing.Size(40, 32)
        Me.rbReport.Text = "Report"
        '
        'utlCommunication
        '
        Me.utlCommunication.Location = New System.Drawing.Point(5, 5)
        Me.utlCommunication.Name = "utlCommunication"
        '
        'rbGraphicSet
        '
        Me.rbGraphicSet.Location = New System.Drawing.Point(128, 4)
        Me.rbGraphicSet.Name = "rbGraphicSet"
        Me.rbGraphicSet.Size = New System.Drawing.Size(40, 32)
        Me.rbGraphicSet.Text = "Graph"
        '
        'rpbProgress
        '
        Me.rpbProgress.Location = New System.Drawing.Point(172, 12)
        Me.rpbProgress.Name = "rpbProgress"
        Me.rpbProgress.Size = New System.Drawing.Size(100, 16)
        '
        'daqAlertClean
        '
        Me.daqAlertClean.Location = New System.Drawing.Point(20, 60)
        Me.daqAlertClean.Name = "daqAlertClean"
        Me.daqAlertClean.Visible = False
        '
        'dagGraphic
        '
        Me.dagGraphic.Location = New System.Drawing.Point(310, 14)
        Me.dagGraphic.Name = "dagGraphic"
        Me.dagGraphic.Size = New System.Drawing.Size(10, 10)
        '
        'dhcGraphic
        '
        Me.dhcGraphic.Location = New System.Drawing.Point(310, 24)
        Me.dhcGraphic.Name = "dhcGraphic"
        Me.dhcGraphic.Size = New System.Drawing.Size(10, 10)
        Me.dhcGraphic.Visible = False
        '
        'daqAlertContinueAnalysis
        '
        Me.daqAlertContinueAnalysis.Location = New System.Drawing.Point(20, 60)
        Me.daqAlertContinueAnalysis.Name = "daqAlertContinueAnalysis"
        Me.daqAlertContinueAnalysis.Visible = False
        '
        'daqWTC_Complete
        '
        Me.daqWTC_Complete.Location = New System.Drawing.Point(20, 60)
        Me.daqWTC_Complete.Name = "daqWTC_Complete"
        Me.daqWTC_Complete.Visible = False
        '
        'daqPopUpValue
        '
        Me.daqPopUpValue.Location = New System.Drawing.Point(20, 60)
        Me.daqPopUpValue.Name = "daqPopUpValue"
        Me.daqPopUpValue.Visible = False
        '
        'rlDeviceColor
        '
        Me.rlDeviceColor.Location = New System.Drawing.Point(0, 0)
        Me.rlDeviceColor.Name = "rlDeviceColor"
        Me.rlDeviceColor.Size = New System.Drawing.Size(310, 10)
        Me.rlDeviceColor.Text = ""
        '
        'rcbStabilabSimulation
        '
        Me.rcbStabilabSimulation.Location = New System.Drawing.Point(155, 100)
        Me.rcbStabilabSimulation.Name = "rcbStabilabSimulation"
        Me.rcbStabilabSimulation.Size = New System.Drawing.Size(150, 18)
        Me.rcbStabilabSimulation.Text = "Simulation"
        '
        'ttMain
        '
        Me.ttMain.ShowAlways = True
        '
        'RfPanel
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(310, 605)
        Me.Controls.Add(Me.daqAlertClean)
        Me.Controls.Add(Me.daqAlertContinueAnalysis)
        Me.Controls.Add(Me.daqAlertCorrectionFactor)
        Me.Controls.Add(Me.daqAlertEndAnalysis)
        Me.Controls.Add(Me.daqAlertMessage)
        Me.Controls.Add(Me.daqErrorMessage)
        Me.Controls.Add(Me.daqPopUpExport)
        Me.Controls.Add(Me.daqPopUpProbeCalibration)
        Me.Controls.Add(Me.daqPopUpSelectProject)
        Me.Controls.Add(Me.daqPopUpTemperatureCalibration)
        Me.Controls.Add(Me.daqPopUpSetGraphic)
        Me.Controls.Add(Me.daqPopUpSetNote)
        Me.Controls.Add(Me.daqPopUpStartAnalysis)
        Me.Controls.Add(Me.daqPopUpPassword)
        Me.Controls.Add(Me.daqPopUpValue)
        Me.Controls.Add(Me.daqPopUpText)
        Me.Controls.Add(Me.daqEmails)
        Me.Controls.Add(Me.daqWTC_CheckISOKey)
        Me.Controls.Add(Me.daqWTC_CheckTermometer)
        Me.Controls.Add(Me.daqWTC_CheckService)
        Me.Controls.Add(Me.daqWTC_InsDati)
        Me.Controls.Add(Me.daqWTC_Complete)
        Me.Controls.Add(Me.rlDeviceColor)
        Me.Controls.Add(Me.rpPanels)
        Me.Controls.Add(Me.rbStandBy)
        Me.Controls.Add(Me.rbDefrost)
        Me.Controls.Add(Me.rbOFF)
        Me.Controls.Add(Me.rbStartStopClean)
        Me.Controls.Add(Me.labAdminUser)
        Me.Controls.Add(Me.rcbStabilabSimulation)
        Me.Controls.Add(Me.rpSample)
        Me.Controls.Add(Me.rpBath)
        Me.Controls.Add(Me.rpBattery)
        Me.Controls.Add(Me.rpProbe)
        Me.Controls.Add(Me.rpStatus)
        Me.Controls.Add(Me.rpStatusBar)
        Me.Controls.Add(Me.dhcGraphic)
        Me.Controls.Add(Me.dagGraphic)
        Me.Controls.Add(Me.rpParameters)
        Me.Controls.Add(Me.rpSettings)
        Me.Name = "RfPanel2"
        Me.Text = "RfPanel2"
        Me.rpPanels.ResumeLayout(False)
        Me.rpSample.ResumeLayout(False)
        Me.rpBath.ResumeLayout(False)
        Me.rpBattery.ResumeLayout(False)
        Me.rpProbe.ResumeLayout(False)
        Me.rpStatus.ResumeLayout(False)
        Me.rpStatusBar.ResumeLayout(False)
        Me.rpParameters.ResumeLayout(False)
        Me.rpSaturationMode.ResumeLayout(False)
        Me.rpReports.ResumeLayout(False)
        Me.rpSettings.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents DesertTheme1 As Telerik.WinControls.Themes.DesertTheme
    Friend WithEvents rpPanels As Telerik.WinControls.UI.RadPanel
    Friend WithEvents rbControlPanel As Telerik.WinControls.UI.RadButton
    Friend WithEvents rbSettingsPanel As Telerik.WinControls.UI.RadButton
    Friend WithEvents rbParametersPanel As Telerik.WinControls.UI.RadButton
    Friend WithEvents rbGraphicPanel As Telerik.WinControls.UI.RadButton
    Friend WithEvents rlBathTemperature As Telerik.WinControls.UI.RadLabel
    Friend WithEvents Office2010BlackTheme1 As Telerik.WinControls.Themes.Office2010BlackTheme
    Friend WithEvents rbStandBy As Telerik.WinControls.UI.RadButton
    Friend WithEvents rbOFF As Telerik.WinControls.UI.RadButton
    Friend WithEvents rbStartStopClean As Telerik.WinControls.UI.RadButton
    Friend WithEvents rpSample As Telerik.WinControls.UI.RadPanel
    Friend WithEvents rlSampleTemperatureL As Telerik.WinControls.UI.RadLabel
    Friend WithEvents pbSample As System.Windows.Forms.PictureBox
    Friend WithEvents rbScaleUp As Telerik.WinControls.UI.RadButton
    Friend WithEvents rbScaleDown As Telerik.WinControls.UI.RadButton
    Friend WithEvents rlSampleTemperature As Telerik.WinControls.UI.RadLabel
    Friend WithEvents rlSampleConductivityL As Telerik.WinControls.UI.RadLabel
    Friend WithEvents rlSampleConductivityL2 As Telerik.WinControls.UI.RadLabel
    Friend WithEvents rlSampleConductivityL1 As Telerik.WinControls.UI.RadLabel
    Friend WithEvents rlSampleConductivity As Telerik.WinControls.UI.RadLabel
    Friend WithEvents rpBath As Telerik.WinControls.UI.RadPanel
    Friend WithEvents rlBathUdm As Telerik.WinControls.UI.RadLabel
    Friend WithEvents pbCoolerOff As System.Windows.Forms.PictureBox
    Friend WithEvents pbHeaterOff As System.Windows.Forms.PictureBox
    Friend WithEvents pbCoolerOn As System.Windows.Forms.PictureBox
    Friend WithEvents pbHeaterOn As System.Windows.Forms.PictureBox
    Friend WithEvents pbLevelOff As System.Windows.Forms.PictureBox
    Friend WithEvents pbLevelOn As System.Windows.Forms.PictureBox
    Friend WithEvents rpProbe As Telerik.WinControls.UI.RadPanel
    Friend WithEvents rpbProbeLife As Telerik.WinControls.UI.RadProgressBar
    Friend WithEvents rlCalibrationMsg As Telerik.WinControls.UI.RadLabel
    Friend WithEvents rbCalibrate As Telerik.WinControls.UI.RadButton
    Friend WithEvents rpStatus As Telerik.WinControls.UI.RadPanel
    Friend WithEvents rlDeviceStatus As Telerik.WinControls.UI.RadLabel
    Friend WithEvents rlDeviceStatusL As Telerik.WinControls.UI.RadLabel
    Friend WithEvents rlPrecipitation4L As Telerik.WinControls.UI.RadLabel
    Friend WithEvents rlPrecipitation As Telerik.WinControls.UI.RadLabel
    Friend WithEvents rlPrecipitationL As Telerik.WinControls.UI.RadLabel
    Friend WithEvents rlCommandStatus As Telerik.WinControls.UI.RadLabel
    Friend WithEvents rlCommandStatusL As Telerik.WinControls.UI.RadLabel
    Friend WithEvents rlPrecipitationINF As Telerik.WinControls.UI.RadLabel
    Friend WithEvents rlPrecipitationINFL As Telerik.WinControls.UI.RadLabel
    Friend WithEvents rlPrecipitation24 As Telerik.WinControls.UI.RadLabel
    Friend WithEvents rlPrecipitation24L As Telerik.WinControls.UI.RadLabel
    Friend WithEvents rlPrecipitation4 As Telerik.WinControls.UI.RadLabel
    Friend WithEvents rpStatusBar As Telerik.WinControls.UI.RadPanel
    Friend WithEvents rbNotes As Telerik.WinControls.UI.RadButton
    Friend WithEvents rbReport As Telerik.WinControls.UI.RadButton
    Friend WithEvents utlCommunication As DA.Controls.ucTouchLed
    Friend WithEvents rbGraphicSet As Telerik.WinControls.UI.RadButton
    Friend WithEvents rpbProgress As Telerik.WinControls.UI.RadProgressBar
    Friend WithEvents daqAlertClean As DA.Devices.Controls.ucCleanMessage
    Friend WithEvents daqAlertContinueAnalysis As DA.Devices.Controls.ucDAQContinueAnalysis
    Friend WithEvents daqAlertCorrectionFactor As DA.Devices.Controls.ucDAQCorrectionFactor
    Friend WithEvents daqPopUpExport As DA.Devices.Controls.ucDAQExport
End Class
