' Captures the form's current layout as a baseline for a resizing helper. It builds a fresh
' TeltaVan.Utilities.daResize object from the form's present width and height. It then hands that
' object one entry per control: the control's name, font size, width, height, top and left. Every
' value is read from live properties at the moment of the call, so whatever sizes, positions and
' fonts the controls hold then are what gets recorded. Controls whose text is not registered get 0
' in the font size slot. The daq pop-up controls at the end get -1 for both top and left instead
' of their real coordinates.
Imports System.ServiceModel
Imports Telerik.WinControls
Imports Telerik.WinControls.UI
Imports DA.Temp70Interfaces
Imports DA.BaseServiceObjects
Imports TeltaVan
Imports DA.Communications
Imports System.Management
Imports <xmlns:ns="DaHealthCheck.xsd">
Imports DA.Device
Imports System.Security.AccessControl
Imports Telerik.Reporting
Partial Public Class RfPanel
    Inherits RadForm

#Region "Size"

    ''' <summary>
    ''' Fills pr_resize with the reference size of the form and of each listed control. The result
    ''' lives entirely in the helper object, not in a return value. A control only takes part in
    ''' whatever the helper later does if it has an AddControlDefaults call here. Adding a control
    ''' to the form therefore also means adding a line to this method, following the same
    ''' six-argument pattern.
    ''' </summary>
    Private Sub prs_setSizeNormal()
        ' Assigning a new instance to pr_resize discards any registrations made by an earlier
        ' call, so running this method twice does not add duplicate entries to the same object.
        ' The form's Width and Height are its outer dimensions, including border and title bar.
        ' For example, a form that is 1024 by 768 when this runs passes exactly 1024 and 768 as
        ' the reference size.
        pr_resize = New TeltaVan.Utilities.daResize(Me.Width, Me.Height)

        ' The arguments always follow the order name, font size, width, height, top, left: width
        ' comes before height and top before left. Swapping either pair would silently record
        ' wrong numbers. For example, a control at Left 10 and Top 50 that is 200 wide and 40 tall
        ' is registered as (name, 0, 200, 40, 50, 10). This first block covers the top-level
        ' rpPanels container and the row of mode buttons, all with 0 for font size.
        pr_resize.AddControlDefaults(Me.rpPanels.Name, 0, Me.rpPanels.Width, Me.rpPanels.Height, Me.rpPanels.Top, Me.rpPanels.Left)
        pr_resize.AddControlDefaults(Me.rbControlPanel.Name, 0, Me.rbControlPanel.Width, Me.rbControlPanel.Height, Me.rbControlPanel.Top, Me.rbControlPanel.Left)
        pr_resize.AddControlDefaults(Me.rbGraphicPanel.Name, 0, Me.rbGraphicPanel.Width, Me.rbGraphicPanel.Height, Me.rbGraphicPanel.Top, Me.rbGraphicPanel.Left)
        pr_resize.AddControlDefaults(Me.rbParametersPanel.Name, 0, Me.rbParametersPanel.Width, Me.rbParametersPanel.Height, Me.rbParametersPanel.Top, Me.rbParametersPanel.Left)
        pr_resize.AddControlDefaults(Me.rbSettingsPanel.Name, 0, Me.rbSettingsPanel.Width, Me.rbSettingsPanel.Height, Me.rbSettingsPanel.Top, Me.rbSettingsPanel.Left)
        pr_resize.AddControlDefaults(Me.rbStandBy.Name, 0, Me.rbStandBy.Width, Me.rbStandBy.Height, Me.rbStandBy.Top, Me.rbStandBy.Left)
        pr_resize.AddControlDefaults(Me.rbDefrost.Name, 0, Me.rbDefrost.Width, Me.rbDefrost.Height, Me.rbDefrost.Top, Me.rbDefrost.Left)
        pr_resize.AddControlDefaults(Me.rbOFF.Name, 0, Me.rbOFF.Width, Me.rbOFF.Height, Me.rbOFF.Top, Me.rbOFF.Left)

        ' rbStartStopClean is the only button in this block that passes its real Font.Size rather
        ' than 0. Font.Size is a Single in points, so a 12-point font passes 12. rlDeviceColor on
        ' the next line passes 0 like the panel buttons above it.
        pr_resize.AddControlDefaults(Me.rbStartStopClean.Name, Me.rbStartStopClean.Font.Size, Me.rbStartStopClean.Width, Me.rbStartStopClean.Height, Me.rbStartStopClean.Top, Me.rbStartStopClean.Left)
        pr_resize.AddControlDefaults(Me.rlDeviceColor.Name, 0, Me.rlDeviceColor.Width, Me.rlDeviceColor.Height, Me.rlDeviceColor.Top, Me.rlDeviceColor.Left)

        ' Sample block. rpSample, the labels and the check boxes pass their font sizes, while the
        ' picture box pbSample and the two scale buttons pass 0. Each caption label ending in L is
        ' a separate control from the value label it sits beside, so both need their own entry.
        ' Leaving out one of a pair would record only half of it.
        pr_resize.AddControlDefaults(Me.rpSample.Name, Me.rpSample.Font.Size, Me.rpSample.Width, Me.rpSample.Height, Me.rpSample.Top, Me.rpSample.Left)
        pr_resize.AddControlDefaults(Me.pbSample.Name, 0, Me.pbSample.Width, Me.pbSample.Height, Me.pbSample.Top, Me.pbSample.Left)
        pr_resize.AddControlDefaults(Me.rbScaleUp.Name, 0, Me.rbScaleUp.Width, Me.rbScaleUp.Height, Me.rbScaleUp.Top, Me.rbScaleUp.Left)
        pr_resize.AddControlDefaults(Me.rbScaleDown.Name, 0, Me.rbScaleDown.Width, Me.rbScaleDown.Height, Me.rbScaleDown.Top, Me.rbScaleDown.Left)
        pr_resize.AddControlDefaults(Me.rlStabilab.Name, Me.rlStabilab.Font.Size, Me.rlStabilab.Width, Me.rlStabilab.Height, Me.rlStabilab.Top, Me.rlStabilab.Left)
        pr_resize.AddControlDefaults(Me.rlSampleConductivity.Name, Me.rlSampleConductivity.Font.Size, Me.rlSampleConductivity.Width, Me.rlSampleConductivity.Height, Me.rlSampleConductivity.Top, Me.rlSampleConductivity.Left)
        pr_resize.AddControlDefaults(Me.rlSampleConductivityL.Name, Me.rlSampleConductivityL.Font.Size, Me.rlSampleConductivityL.Width, Me.rlSampleConductivityL.Height, Me.rlSampleConductivityL.Top, Me.rlSampleConductivityL.Left)
        pr_resize.AddControlDefaults(Me.rlSampleConductivityL1.Name, Me.rlSampleConductivityL1.Font.Size, Me.rlSampleConductivityL1.Width, Me.rlSampleConductivityL1.Height, Me.rlSampleConductivityL1.Top, Me.rlSampleConductivityL1.Left)
        pr_resize.AddControlDefaults(Me.rlSampleConductivityL2.Name, Me.rlSampleConductivityL2.Font.Size, Me.rlSampleConductivityL2.Width, Me.rlSampleConductivityL2.Height, Me.rlSampleConductivityL2.Top, Me.rlSampleConductivityL2.Left)
        pr_resize.AddControlDefaults(Me.rlSampleTemperature.Name, Me.rlSampleTemperature.Font.Size, Me.rlSampleTemperature.Width, Me.rlSampleTemperature.Height, Me.rlSampleTemperature.Top, Me.rlSampleTemperature.Left)
        pr_resize.AddControlDefaults(Me.rlSampleTemperatureL.Name, Me.rlSampleTemperatureL.Font.Size, Me.rlSampleTemperatureL.Width, Me.rlSampleTemperatureL.Height, Me.rlSampleTemperatureL.Top, Me.rlSampleTemperatureL.Left)
        pr_resize.AddControlDefaults(Me.rcbISTCDissolution.Name, Me.rcbISTCDissolution.Font.Size, Me.rcbISTCDissolution.Width, Me.rcbISTCDissolution.Height, Me.rcbISTCDissolution.Top, Me.rcbISTCDissolution.Left)
        pr_resize.AddControlDefaults(Me.rcbStabilabSimulation.Name, Me.rcbStabilabSimulation.Font.Size, Me.rcbStabilabSimulation.Width, Me.rcbStabilabSimulation.Height, Me.rcbStabilabSimulation.Top, Me.rcbStabilabSimulation.Left)
        ' labAdminUser is registered along with the sample controls, using its own font size like
        ' the labels around it.
        pr_resize.AddControlDefaults(Me.labAdminUser.Name, Me.labAdminUser.Font.Size, Me.labAdminUser.Width, Me.labAdminUser.Height, Me.labAdminUser.Top, Me.labAdminUser.Left)

        ' Bath block. The On and Off pictures for level, heater and cooler are separate controls,
        ' so each of the six gets its own entry with 0 for font size. Only rpBath and the two
        ' temperature labels record a font size.
        pr_resize.AddControlDefaults(Me.rpBath.Name, Me.rpBath.Font.Size, Me.rpBath.Width, Me.rpBath.Height, Me.rpBath.Top, Me.rpBath.Left)
        pr_resize.AddControlDefaults(Me.pbLevelOn.Name, 0, Me.pbLevelOn.Width, Me.pbLevelOn.Height, Me.pbLevelOn.Top, Me.pbLevelOn.Left)
        pr_resize.AddControlDefaults(Me.pbLevelOff.Name, 0, Me.pbLevelOff.Width, Me.pbLevelOff.Height, Me.pbLevelOff.Top, Me.pbLevelOff.Left)
        pr_resize.AddControlDefaults(Me.pbHeaterOn.Name, 0, Me.pbHeaterOn.Width, Me.pbHeaterOn.Height, Me.pbHeaterOn.Top, Me.pbHeaterOn.Left)
        pr_resize.AddControlDefaults(Me.pbHeaterOff.Name, 0, Me.pbHeaterOff.Width, Me.pbHeaterOff.Height, Me.pbHeaterOff.Top, Me.pbHeaterOff.Left)
        pr_resize.AddControlDefaults(Me.pbCoolerOn.Name, 0, Me.pbCoolerOn.Width, Me.pbCoolerOn.Height, Me.pbCoolerOn.Top, Me.pbCoolerOn.Left)
        pr_resize.AddControlDefaults(Me.pbCoolerOff.Name, 0, Me.pbCoolerOff.Width, Me.pbCoolerOff.Height, Me.pbCoolerOff.Top, Me.pbCoolerOff.Left)
        pr_resize.AddControlDefaults(Me.rlBathTemperature.Name, Me.rlBathTemperature.Font.Size, Me.rlBathTemperature.Width, Me.rlBathTemperature.Height, Me.rlBathTemperature.Top, Me.rlBathTemperature.Left)
        pr_resize.AddControlDefaults(Me.rlBathUdm.Name, Me.rlBathUdm.Font.Size, Me.rlBathUdm.Width, Me.rlBathUdm.Height, Me.rlBathUdm.Top, Me.rlBathUdm.Left)

        ' Battery block. The panel and the two text labels pass font sizes, while ubBattery and
        ' pbBluetooth pass 0.
        pr_resize.AddControlDefaults(Me.rpBattery.Name, Me.rpBattery.Font.Size, Me.rpBattery.Width, Me.rpBattery.Height, Me.rpBattery.Top, Me.rpBattery.Left)
        pr_resize.AddControlDefaults(Me.rlBattery.Name, Me.rlBattery.Font.Size, Me.rlBattery.Width, Me.rlBattery.Height, Me.rlBattery.Top, Me.rlBattery.Left)
        pr_resize.AddControlDefaults(Me.ubBattery.Name, 0, Me.ubBattery.Width, Me.ubBattery.Height, Me.ubBattery.Top, Me.ubBattery.Left)
        pr_resize.AddControlDefaults(Me.rlVolt.Name, Me.rlVolt.Font.Size, Me.rlVolt.Width, Me.rlVolt.Height, Me.rlVolt.Top, Me.rlVolt.Left)
        pr_resize.AddControlDefaults(Me.pbBluetooth.Name, 0, Me.pbBluetooth.Width, Me.pbBluetooth.Height, Me.pbBluetooth.Top, Me.pbBluetooth.Left)

        ' Probe block. rbCalibrate passes 0, whereas the message label, the rpbProbeLife progress
        ' bar and its label all pass their font sizes. That means the progress bar's font is
        ' captured here as well as its size and position.
        pr_resize.AddControlDefaults(Me.rpProbe.Name, Me.rpProbe.Font.Size, Me.rpProbe.Width, Me.rpProbe.Height, Me.rpProbe.Top, Me.rpProbe.Left)
        pr_resize.AddControlDefaults(Me.rbCalibrate.Name, 0, Me.rbCalibrate.Width, Me.rbCalibrate.Height, Me.rbCalibrate.Top, Me.rbCalibrate.Left)
        pr_resize.AddControlDefaults(Me.rlCalibrationMsg.Name, Me.rlCalibrationMsg.Font.Size, Me.rlCalibrationMsg.Width, Me.rlCalibrationMsg.Height, Me.rlCalibrationMsg.Top, Me.rlCalibrationMsg.Left)
        pr_resize.AddControlDefaults(Me.rpbProbeLife.Name, Me.rpbProbeLife.Font.Size, Me.rpbProbeLife.Width, Me.rpbProbeLife.Height, Me.rpbProbeLife.Top, Me.rpbProbeLife.Left)
        pr_resize.AddControlDefaults(Me.rlProbeLife.Name, Me.rlProbeLife.Font.Size, Me.rlProbeLife.Width, Me.rlProbeLife.Height, Me.rlProbeLife.Top, Me.rlProbeLife.Left)

        ' Status block. Every entry passes its font size, and each value label is registered next
        ' to its caption label (the L suffix). The three precipitation pairs follow that pattern:
        ' the plain one, the 4 one and the 24 one, plus the INF pair. rlStatusStep closes the
        ' block.
        pr_resize.AddControlDefaults(Me.rpStatus.Name, Me.rpStatus.Font.Size, Me.rpStatus.Width, Me.rpStatus.Height, Me.rpStatus.Top, Me.rpStatus.Left)
        pr_resize.AddControlDefaults(Me.rlDeviceStatus.Name, Me.rlDeviceStatus.Font.Size, Me.rlDeviceStatus.Width, Me.rlDeviceStatus.Height, Me.rlDeviceStatus.Top, Me.rlDeviceStatus.Left)
        pr_resize.AddControlDefaults(Me.rlDeviceStatusL.Name, Me.rlDeviceStatusL.Font.Size, Me.rlDeviceStatusL.Width, Me.rlDeviceStatusL.Height, Me.rlDeviceStatusL.Top, Me.rlDeviceStatusL.Left)
        pr_resize.AddControlDefaults(Me.rlCommandStatus.Name, Me.rlCommandStatus.Font.Size, Me.rlCommandStatus.Width, Me.rlCommandStatus.Height, Me.rlCommandStatus.Top, Me.rlCommandStatus.Left)
        pr_resize.AddControlDefaults(Me.rlCommandStatusL.Name, Me.rlCommandStatusL.Font.Size, Me.rlCommandStatusL.Width, Me.rlCommandStatusL.Height, Me.rlCommandStatusL.Top, Me.rlCommandStatusL.Left)
        pr_resize.AddControlDefaults(Me.rlPrecipitationL.Name, Me.rlPrecipitationL.Font.Size, Me.rlPrecipitationL.Width, Me.rlPrecipitationL.Height, Me.rlPrecipitationL.Top, Me.rlPrecipitationL.Left)
        pr_resize.AddControlDefaults(Me.rlPrecipitation.Name, Me.rlPrecipitation.Font.Size, Me.rlPrecipitation.Width, Me.rlPrecipitation.Height, Me.rlPrecipitation.Top, Me.rlPrecipitation.Left)
        pr_resize.AddControlDefaults(Me.rlPrecipitation4L.Name, Me.rlPrecipitation4L.Font.Size, Me.rlPrecipitation4L.Width, Me.rlPrecipitation4L.Height, Me.rlPrecipitation4L.Top, Me.rlPrecipitation4L.Left)
        pr_resize.AddControlDefaults(Me.rlPrecipitation4.Name, Me.rlPrecipitation4.Font.Size, Me.rlPrecipitation4.Width, Me.rlPrecipitation4.Height, Me.rlPrecipitation4.Top, Me.rlPrecipitation4.Left)
        pr_resize.AddControlDefaults(Me.rlPrecipitation24.Name, Me.rlPrecipitation24.Font.Size, Me.rlPrecipitation24.Width, Me.rlPrecipitation24.Height, Me.rlPrecipitation24.Top, Me.rlPrecipitation24.Left)
        pr_resize.AddControlDefaults(Me.rlPrecipitation24L.Name, Me.rlPrecipitation24L.Font.Size, Me.rlPrecipitation24L.Width, Me.rlPrecipitation24L.Height, Me.rlPrecipitation24L.Top, Me.rlPrecipitation24L.Left)
        pr_resize.AddControlDefaults(Me.rlPrecipitationINFL.Name, Me.rlPrecipitationINFL.Font.Size, Me.rlPrecipitationINFL.Width, Me.rlPrecipitationINFL.Height, Me.rlPrecipitationINFL.Top, Me.rlPrecipitationINFL.Left)
        pr_resize.AddControlDefaults(Me.rlPrecipitationINF.Name, Me.rlPrecipitationINF.Font.Size, Me.rlPrecipitationINF.Width, Me.rlPrecipitationINF.Height, Me.rlPrecipitationINF.Top, Me.rlPrecipitationINF.Left)
        pr_resize.AddControlDefaults(Me.rlStatusStep.Name, Me.rlStatusStep.Font.Size, Me.rlStatusStep.Width, Me.rlStatusStep.Height, Me.rlStatusStep.Top, Me.rlStatusStep.Left)

        ' udgGrafico and utlCommunication pass 0 for font size. rpStatusBar, which sits between
        ' them, passes its real font size.
        pr_resize.AddControlDefaults(Me.udgGrafico.Name, 0, Me.udgGrafico.Width, Me.udgGrafico.Height, Me.udgGrafico.Top, Me.udgGrafico.Left)
        pr_resize.AddControlDefaults(Me.rpStatusBar.Name, Me.rpStatusBar.Font.Size, Me.rpStatusBar.Width, Me.rpStatusBar.Height, Me.rpStatusBar.Top, Me.rpStatusBar.Left)
        pr_resize.AddControlDefaults(Me.utlCommunication.Name, 0, Me.utlCommunication.Width, Me.utlCommunication.Height, Me.utlCommunication.Top, Me.utlCommunication.Left)

        ' The waiting-time label and the rpbProgress bar both pass font sizes. As with any entry,
        ' the width here is whatever the bar is at the time of the call, not a fixed design value.
        pr_resize.AddControlDefaults(Me.rlTimeWaited.Name, Me.rlTimeWaited.Font.Size, Me.rlTimeWaited.Width, Me.rlTimeWaited.Height, Me.rlTimeWaited.Top, Me.rlTimeWaited.Left)
        pr_resize.AddControlDefaults(Me.rpbProgress.Name, Me.rpbProgress.Font.Size, Me.rpbProgress.Width, Me.rpbProgress.Height, Me.rpbProgress.Top, Me.rpbProgress.Left)

        ' These three buttons pass 0 for font size, matching the earlier mode buttons rather than
        ' the text-bearing buttons further down.
        pr_resize.AddControlDefaults(Me.rbGraphicSet.Name, 0, Me.rbGraphicSet.Width, Me.rbGraphicSet.Height, Me.rbGraphicSet.Top, Me.rbGraphicSet.Left)
        pr_resize.AddControlDefaults(Me.rbNotes.Name, 0, Me.rbNotes.Width, Me.rbNotes.Height, Me.rbNotes.Top, Me.rbNotes.Left)
        pr_resize.AddControlDefaults(Me.rbReport.Name, 0, Me.rbReport.Width, Me.rbReport.Height, Me.rbReport.Top, Me.rbReport.Left)

        ' Parameters block. The rpParameters panel, both list views, their label and the rcb check
        ' boxes all pass font sizes. The two list views are registered separately, one editable
        ' and one read-only, with each control's own dimensions.
        pr_resize.AddControlDefaults(Me.rpParameters.Name, Me.rpParameters.Font.Size, Me.rpParameters.Width, Me.rpParameters.Height, Me.rpParameters.Top, Me.rpParameters.Left)
        pr_resize.AddControlDefaults(Me.lvParameters.Name, Me.lvParameters.Font.Size, Me.lvParameters.Width, Me.lvParameters.Height, Me.lvParameters.Top, Me.lvParameters.Left)
        pr_resize.AddControlDefaults(Me.rlParameters.Name, Me.rlParameters.Font.Size, Me.rlParameters.Width, Me.rlParameters.Height, Me.rlParameters.Top, Me.rlParameters.Left)
        pr_resize.AddControlDefaults(Me.lvReadOnlyPars.Name, Me.lvReadOnlyPars.Font.Size, Me.lvReadOnlyPars.Width, Me.lvReadOnlyPars.Height, Me.lvReadOnlyPars.Top, Me.lvReadOnlyPars.Left)
        pr_resize.AddControlDefaults(Me.rcbBekerClosed.Name, Me.rcbBekerClosed.Font.Size, Me.rcbBekerClosed.Width, Me.rcbBekerClosed.Height, Me.rcbBekerClosed.Top, Me.rcbBekerClosed.Left)
        pr_resize.AddControlDefaults(Me.rcbFreezerON.Name, Me.rcbFreezerON.Font.Size, Me.rcbFreezerON.Width, Me.rcbFreezerON.Height, Me.rcbFreezerON.Top, Me.rcbFreezerON.Left)
        pr_resize.AddControlDefaults(Me.rcbAcceptFC.Name, Me.rcbAcceptFC.Font.Size, Me.rcbAcceptFC.Width, Me.rcbAcceptFC.Height, Me.rcbAcceptFC.Top, Me.rcbAcceptFC.Left)
        pr_resize.AddControlDefaults(Me.rcbAutomaticOutON.Name, Me.rcbAutomaticOutON.Font.Size, Me.rcbAutomaticOutON.Width, Me.rcbAutomaticOutON.Height, Me.rcbAutomaticOutON.Top, Me.rcbAutomaticOutON.Left)
        pr_resize.AddControlDefaults(Me.rcbMCLFC.Name, Me.rcbMCLFC.Font.Size, Me.rcbMCLFC.Width, Me.rcbMCLFC.Height, Me.rcbMCLFC.Top, Me.rcbMCLFC.Left)
        pr_resize.AddControlDefaults(Me.rcbMCLAutoScale.Name, Me.rcbMCLAutoScale.Font.Size, Me.rcbMCLAutoScale.Width, Me.rcbMCLAutoScale.Height, Me.rcbMCLAutoScale.Top, Me.rcbMCLAutoScale.Left)
        pr_resize.AddControlDefaults(Me.rcbExportON.Name, Me.rcbExportON.Font.Size, Me.rcbExportON.Width, Me.rcbExportON.Height, Me.rcbExportON.Top, Me.rcbExportON.Left)
        pr_resize.AddControlDefaults(Me.rcbCSVON.Name, Me.rcbCSVON.Font.Size, Me.rcbCSVON.Width, Me.rcbCSVON.Height, Me.rcbCSVON.Top, Me.rcbCSVON.Left)
        ' rpSaturationMode and its cbSatMode combo box are registered inside the parameters block,
        ' after the export check boxes.
        pr_resize.AddControlDefaults(Me.rpSaturationMode.Name, Me.rpSaturationMode.Font.Size, Me.rpSaturationMode.Width, Me.rpSaturationMode.Height, Me.rpSaturationMode.Top, Me.rpSaturationMode.Left)
        pr_resize.AddControlDefaults(Me.cbSatMode.Name, Me.cbSatMode.Font.Size, Me.cbSatMode.Width, Me.cbSatMode.Height, Me.cbSatMode.Top, Me.cbSatMode.Left)
        ' Report block. The rrb radio buttons and the rbReadAnalysis and rbUpgrade buttons pass
        ' their font sizes.
        pr_resize.AddControlDefaults(Me.rpReports.Name, Me.rpReports.Font.Size, Me.rpReports.Width, Me.rpReports.Height, Me.rpReports.Top, Me.rpReports.Left)
        pr_resize.AddControlDefaults(Me.rrbCellsHistory.Name, Me.rrbCellsHistory.Font.Size, Me.rrbCellsHistory.Width, Me.rrbCellsHistory.Height, Me.rrbCellsHistory.Top, Me.rrbCellsHistory.Left)
        pr_resize.AddControlDefaults(Me.rrbCalibrations.Name, Me.rrbCalibrations.Font.Size, Me.rrbCalibrations.Width, Me.rrbCalibrations.Height, Me.rrbCalibrations.Top, Me.rrbCalibrations.Left)
        pr_resize.AddControlDefaults(Me.rbReadAnalysis.Name, Me.rbReadAnalysis.Font.Size, Me.rbReadAnalysis.Width, Me.rbReadAnalysis.Height, Me.rbReadAnalysis.Top, Me.rbReadAnalysis.Left)
        pr_resize.AddControlDefaults(Me.rbUpgrade.Name, Me.rbUpgrade.Font.Size, Me.rbUpgrade.Width, Me.rbUpgrade.Height, Me.rbUpgrade.Top, Me.rbUpgrade.Left)
        ' rbReportSelect, rbPasswd and rbChangeRepPar pass 0 for font size, unlike rbReadAnalysis
        ' and rbUpgrade just above. Within this block, only the buttons before this line have
        ' their fonts recorded.
        pr_resize.AddControlDefaults(Me.rbReportSelect.Name, 0, Me.rbReportSelect.Width, Me.rbReportSelect.Height, Me.rbReportSelect.Top, Me.rbReportSelect.Left)
        pr_resize.AddControlDefaults(Me.rbPasswd.Name, 0, Me.rbPasswd.Width, Me.rbPasswd.Height, Me.rbPasswd.Top, Me.rbPasswd.Left)
        pr_resize.AddControlDefaults(Me.rbChangeRepPar.Name, 0, Me.rbChangeRepPar.Width, Me.rbChangeRepPar.Height, Me.rbChangeRepPar.Top, Me.rbChangeRepPar.Left)

        ' Settings block. It mirrors the parameters block, with the panel, list view, label and
        ' check boxes all passing font sizes.
        pr_resize.AddControlDefaults(Me.rpSettings.Name, Me.rpSettings.Font.Size, Me.rpSettings.Width, Me.rpSettings.Height, Me.rpSettings.Top, Me.rpSettings.Left)
        pr_resize.AddControlDefaults(Me.lvConfiguration.Name, Me.lvConfiguration.Font.Size, Me.lvConfiguration.Width, Me.lvConfiguration.Height, Me.lvConfiguration.Top, Me.lvConfiguration.Left)
        pr_resize.AddControlDefaults(Me.rlConfiguration.Name, Me.rlConfiguration.Font.Size, Me.rlConfiguration.Width, Me.rlConfiguration.Height, Me.rlConfiguration.Top, Me.rlConfiguration.Left)
        pr_resize.AddControlDefaults(Me.rcbDispenser.Name, Me.rcbDispenser.Font.Size, Me.rcbDispenser.Width, Me.rcbDispenser.Height, Me.rcbDispenser.Top, Me.rcbDispenser.Left)
        pr_resize.AddControlDefaults(Me.rcbDosatore2.Name, Me.rcbDosatore2.Font.Size, Me.rcbDosatore2.Width, Me.rcbDosatore2.Height, Me.rcbDosatore2.Top, Me.rcbDosatore2.Left)
        ' All of the settings action buttons from here through rbDefault pass their real
        ' Font.Size. The labAbilitazioni label is registered in the middle of them.
        pr_resize.AddControlDefaults(Me.rbTemperatureCalibration.Name, Me.rbTemperatureCalibration.Font.Size, Me.rbTemperatureCalibration.Width, Me.rbTemperatureCalibration.Height, Me.rbTemperatureCalibration.Top, Me.rbTemperatureCalibration.Left)
        pr_resize.AddControlDefaults(Me.rbCounterReset.Name, Me.rbCounterReset.Font.Size, Me.rbCounterReset.Width, Me.rbCounterReset.Height, Me.rbCounterReset.Top, Me.rbCounterReset.Left)
        pr_resize.AddControlDefaults(Me.rbTemperatureCertification.Name, Me.rbTemperatureCertification.Font.Size, Me.rbTemperatureCertification.Width, Me.rbTemperatureCertification.Height, Me.rbTemperatureCertification.Top, Me.rbTemperatureCertification.Left)
        pr_resize.AddControlDefaults(Me.rbImportTempCertification.Name, Me.rbImportTempCertification.Font.Size, Me.rbImportTempCertification.Width, Me.rbImportTempCertification.Height, Me.rbImportTempCertification.Top, Me.rbImportTempCertification.Left)
        pr_resize.AddControlDefaults(Me.rbCheckService.Name, Me.rbCheckService.Font.Size, Me.rbCheckService.Width, Me.rbCheckService.Height, Me.rbCheckService.Top, Me.rbCheckService.Left)
        pr_resize.AddControlDefaults(Me.rbUpdateTempCertificate.Name, Me.rbUpdateTempCertificate.Font.Size, Me.rbUpdateTempCertificate.Width, Me.rbUpdateTempCertificate.Height, Me.rbUpdateTempCertificate.Top, Me.rbUpdateTempCertificate.Left)
        pr_resize.AddControlDefaults(Me.labAbilitazioni.Name, Me.labAbilitazioni.Font.Size, Me.labAbilitazioni.Width, Me.labAbilitazioni.Height, Me.labAbilitazioni.Top, Me.labAbilitazioni.Left)
        pr_resize.AddControlDefaults(Me.rbDefault.Name, Me.rbDefault.Font.Size, Me.rbDefault.Width, Me.rbDefault.Height, Me.rbDefault.Top, Me.rbDefault.Left)
        ' rbPasswdC passes 0 for font size, like rbPasswd in the report block. It is the last
        ' control whose top and left are read from its properties.
        pr_resize.AddControlDefaults(Me.rbPasswdC.Name, 0, Me.rbPasswdC.Width, Me.rbPasswdC.Height, Me.rbPasswdC.Top, Me.rbPasswdC.Left)

        ' From here to the end, each daq control passes 0 for font size and -1 for both top and
        ' left instead of reading its Top and Left. As a result, no current position is recorded
        ' for any of them; only their width and height come from the control. A daq control at
        ' Left 300, Top 200, 400 wide and 250 tall is registered as (name, 0, 400, 250, -1, -1).
        pr_resize.AddControlDefaults(Me.daqAlertClean.Name, 0, Me.daqAlertClean.Width, Me.daqAlertClean.Height, -1, -1)
        pr_resize.AddControlDefaults(Me.daqAlertContinueAnalysis.Name, 0, Me.daqAlertContinueAnalysis.Width, Me.daqAlertContinueAnalysis.Height, -1, -1)
        pr_resize.AddControlDefaults(Me.daqAlertCorrectionFactor.Name, 0, Me.daqAlertCorrectionFactor.Width, Me.daqAlertCorrectionFactor.Height, -1, -1)
        pr_resize.AddControlDefaults(Me.daqAlertEndAnalysis.Name, 0, Me.daqAlertEndAnalysis.Width, Me.daqAlertEndAnalysis.Height, -1, -1)
        pr_resize.AddControlDefaults(Me.daqAlertMessage.Name, 0, Me.daqAlertMessage.Width, Me.daqAlertMessage.Height, -1, -1)
        pr_resize.AddControlDefaults(Me.daqErrorMessage.Name, 0, Me.daqErrorMessage.Width, Me.daqErrorMessage.Height, -1, -1)
        ' The PopUp controls follow the same pattern as the Alert and Error controls above. Each
        ' one's live width and height are recorded, with -1 for top and left.
        pr_resize.AddControlDefaults(Me.daqPopUpExport.Name, 0, Me.daqPopUpExport.Width, Me.daqPopUpExport.Height, -1, -1)
        pr_resize.AddControlDefaults(Me.daqPopUpProbeCalibration.Name, 0, Me.daqPopUpProbeCalibration.Width, Me.daqPopUpProbeCalibration.Height, -1, -1)
        pr_resize.AddControlDefaults(Me.daqPopUpSelectProject.Name, 0, Me.daqPopUpSelectProject.Width, Me.daqPopUpSelectProject.Height, -1, -1)
        pr_resize.AddControlDefaults(Me.daqPopUpTemperatureCalibration.Name, 0, Me.daqPopUpTemperatureCalibration.Width, Me.daqPopUpTemperatureCalibration.Height, -1, -1)
        pr_resize.AddControlDefaults(Me.daqPopUpSetGraphic.Name, 0, Me.daqPopUpSetGraphic.Width, Me.daqPopUpSetGraphic.Height, -1, -1)
        pr_resize.AddControlDefaults(Me.daqPopUpSetNote.Name, 0, Me.daqPopUpSetNote.Width, Me.daqPopUpSetNote.Height, -1, -1)
        pr_resize.AddControlDefaults(Me.daqPopUpStartAnalysis.Name, 0, Me.daqPopUpStartAnalysis.Width, Me.daqPopUpStartAnalysis.Height, -1, -1)
        pr_resize.AddControlDefaults(Me.daqPopUpPassword.Name, 0, Me.daqPopUpPassword.Width, Me.daqPopUpPassword.Height, -1, -1)
        ' daqPopUpValue is the last registration. Any control added to the form after this list
        ' was written is unknown to pr_resize until a matching AddControlDefaults call is appended
        ' here.
        pr_resize.AddControlDefaults(Me.daqPopUpValue.Name, 0, Me.daqPopUpValue.Width, Me.daqPopUpValue.Height, -1, -1)

    End Sub

#End Region


End Class
