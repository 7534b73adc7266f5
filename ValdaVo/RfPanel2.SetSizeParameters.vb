' Records the current layout of the form's controls into a daResize object held in the
' pr_resizeParameters field. One private method creates a new daResize from a fixed literal and
' the form's current height. It then makes one AddControlDefaults call per control, passing the
' control's Name as the key, followed by font size, width, height, top and left, all read live
' from the controls. Controls whose text size is recorded pass their Font.Size, while panels,
' picture boxes and several buttons pass 0 instead. A final block of daq controls passes -1 for
' both top and left, so only their width and height come from the controls themselves.
Imports makLib
Imports System.ServiceModel
Imports Telerik.WinControls
Imports System.IO.Ports
Imports TeltaVan.Utilities.SystemMessage
Imports TeltaVan.Utilities
Imports DA.BaseServiceObjects.DataSources
Imports DA.View.Utilities
Imports makShareFunctions.Functions.Analisys

Partial Public Class RfPanel2
    Inherits Telerik.WinControls.UI.RadForm

    ''' <summary>
    ''' Rebuilds pr_resizeParameters from scratch: the field is reassigned with New on entry, so
    ''' every registration from an earlier call is dropped and the object holds only the entries
    ''' added below. Every measurement is read from the controls at the moment this runs. It must
    ''' therefore be called while the controls still have the layout that should be stored; calling
    ''' it after they have been moved or resized records the altered values instead.
    ''' </summary>
    Private Sub prs_setSizeParameters()
        ' The first constructor argument is a fixed literal that does not follow the form at all,
        ' while the second is Me.Height read now. If the form's height has already changed by the
        ' time this runs, that changed height is what gets passed.
        pr_resizeParameters = New TeltaVan.Utilities.daResize(960, Me.Height)
        ' Argument order for every call is name, font size, width, height, top, left. Top comes
        ' before left, so a new line written with the two swapped would record a transposed
        ' position without any error. The key is the control's Name as it is at run time, so it
        ' follows whatever the designer named the control.
        pr_resizeParameters.AddControlDefaults(rpPanels.Name, 0, rpPanels.Width, rpPanels.Height, rpPanels.Top, rpPanels.Left)
        pr_resizeParameters.AddControlDefaults(rbControlPanel.Name, 0, rbControlPanel.Width, rbControlPanel.Height, rbControlPanel.Top, rbControlPanel.Left)
        pr_resizeParameters.AddControlDefaults(rbGraphicPanel.Name, 0, rbGraphicPanel.Width, rbGraphicPanel.Height, rbGraphicPanel.Top, rbGraphicPanel.Left)
        pr_resizeParameters.AddControlDefaults(rbParametersPanel.Name, 0, rbParametersPanel.Width, rbParametersPanel.Height, rbParametersPanel.Top, rbParametersPanel.Left)
        pr_resizeParameters.AddControlDefaults(rbSettingsPanel.Name, 0, rbSettingsPanel.Width, rbSettingsPanel.Height, rbSettingsPanel.Top, rbSettingsPanel.Left)
        ' rbStandBy, rbDefrost and rbOFF pass 0 in the font slot, like the rb...Panel entries
        ' above, whereas rbStartStopClean on the next line passes its real font size. A control
        ' switched from one style to the other needs that argument changed by hand.
        pr_resizeParameters.AddControlDefaults(rbStandBy.Name, 0, rbStandBy.Width, rbStandBy.Height, rbStandBy.Top, rbStandBy.Left)
        pr_resizeParameters.AddControlDefaults(rbDefrost.Name, 0, rbDefrost.Width, rbDefrost.Height, rbDefrost.Top, rbDefrost.Left)
        pr_resizeParameters.AddControlDefaults(rbOFF.Name, 0, rbOFF.Width, rbOFF.Height, rbOFF.Top, rbOFF.Left)
        pr_resizeParameters.AddControlDefaults(rbStartStopClean.Name, rbStartStopClean.Font.Size, rbStartStopClean.Width, rbStartStopClean.Height, rbStartStopClean.Top, rbStartStopClean.Left)
        ' rlDeviceColor is the only rl-prefixed entry in the list that passes 0 instead of its
        ' Font.Size.
        pr_resizeParameters.AddControlDefaults(rlDeviceColor.Name, 0, rlDeviceColor.Width, rlDeviceColor.Height, rlDeviceColor.Top, rlDeviceColor.Left)
        ' The numbers are whatever the designer left on each control. For example, a control at
        ' Top 40 and Left 12 that is 120 wide and 24 high, with a 9pt font, is passed as (name, 9,
        ' 120, 24, 40, 12). Its picture box and the two rbScale buttons pass 0 in place of the 9.
        pr_resizeParameters.AddControlDefaults(rpSample.Name, rpSample.Font.Size, rpSample.Width, rpSample.Height, rpSample.Top, rpSample.Left)
        pr_resizeParameters.AddControlDefaults(pbSample.Name, 0, pbSample.Width, pbSample.Height, pbSample.Top, pbSample.Left)
        pr_resizeParameters.AddControlDefaults(rbScaleUp.Name, 0, rbScaleUp.Width, rbScaleUp.Height, rbScaleUp.Top, rbScaleUp.Left)
        pr_resizeParameters.AddControlDefaults(rbScaleDown.Name, 0, rbScaleDown.Width, rbScaleDown.Height, rbScaleDown.Top, rbScaleDown.Left)
        ' The four conductivity labels differ only by suffix (none, L, L1, L2). Every Name in this
        ' method is distinct, so no two calls share a key.
        pr_resizeParameters.AddControlDefaults(rlSampleConductivity.Name, rlSampleConductivity.Font.Size, rlSampleConductivity.Width, rlSampleConductivity.Height, rlSampleConductivity.Top, rlSampleConductivity.Left)
        pr_resizeParameters.AddControlDefaults(rlSampleConductivityL.Name, rlSampleConductivityL.Font.Size, rlSampleConductivityL.Width, rlSampleConductivityL.Height, rlSampleConductivityL.Top, rlSampleConductivityL.Left)
        pr_resizeParameters.AddControlDefaults(rlSampleConductivityL1.Name, rlSampleConductivityL1.Font.Size, rlSampleConductivityL1.Width, rlSampleConductivityL1.Height, rlSampleConductivityL1.Top, rlSampleConductivityL1.Left)
        pr_resizeParameters.AddControlDefaults(rlSampleConductivityL2.Name, rlSampleConductivityL2.Font.Size, rlSampleConductivityL2.Width, rlSampleConductivityL2.Height, rlSampleConductivityL2.Top, rlSampleConductivityL2.Left)
        pr_resizeParameters.AddControlDefaults(rlSampleTemperature.Name, rlSampleTemperature.Font.Size, rlSampleTemperature.Width, rlSampleTemperature.Height, rlSampleTemperature.Top, rlSampleTemperature.Left)
        pr_resizeParameters.AddControlDefaults(rlSampleTemperatureL.Name, rlSampleTemperatureL.Font.Size, rlSampleTemperatureL.Width, rlSampleTemperatureL.Height, rlSampleTemperatureL.Top, rlSampleTemperatureL.Left)
        ' The check boxes and labAdminUser pass their font size like the labels. They are
        ' registered whatever their visibility, since nothing in this method tests Visible or
        ' Enabled.
        pr_resizeParameters.AddControlDefaults(rcbISTCDissolution.Name, rcbISTCDissolution.Font.Size, rcbISTCDissolution.Width, rcbISTCDissolution.Height, rcbISTCDissolution.Top, rcbISTCDissolution.Left)
        pr_resizeParameters.AddControlDefaults(labAdminUser.Name, labAdminUser.Font.Size, labAdminUser.Width, labAdminUser.Height, labAdminUser.Top, labAdminUser.Left)
        pr_resizeParameters.AddControlDefaults(rcbStabilabSimulation.Name, rcbStabilabSimulation.Font.Size, rcbStabilabSimulation.Width, rcbStabilabSimulation.Height, rcbStabilabSimulation.Top, rcbStabilabSimulation.Left)
        ' rpBath passes its font size, while the six On/Off picture boxes after it pass 0. Each
        ' On/Off pair is two separate entries with their own measurements, so if the designer
        ' stacks a pair in one place, both positions are still recorded independently.
        pr_resizeParameters.AddControlDefaults(rpBath.Name, rpBath.Font.Size, rpBath.Width, rpBath.Height, rpBath.Top, rpBath.Left)
        pr_resizeParameters.AddControlDefaults(pbLevelOn.Name, 0, pbLevelOn.Width, pbLevelOn.Height, pbLevelOn.Top, pbLevelOn.Left)
        pr_resizeParameters.AddControlDefaults(pbLevelOff.Name, 0, pbLevelOff.Width, pbLevelOff.Height, pbLevelOff.Top, pbLevelOff.Left)
        pr_resizeParameters.AddControlDefaults(pbHeaterOn.Name, 0, pbHeaterOn.Width, pbHeaterOn.Height, pbHeaterOn.Top, pbHeaterOn.Left)
        pr_resizeParameters.AddControlDefaults(pbHeaterOff.Name, 0, pbHeaterOff.Width, pbHeaterOff.Height, pbHeaterOff.Top, pbHeaterOff.Left)
        pr_resizeParameters.AddControlDefaults(pbCoolerOn.Name, 0, pbCoolerOn.Width, pbCoolerOn.Height, pbCoolerOn.Top, pbCoolerOn.Left)
        pr_resizeParameters.AddControlDefaults(pbCoolerOff.Name, 0, pbCoolerOff.Width, pbCoolerOff.Height, pbCoolerOff.Top, pbCoolerOff.Left)
        pr_resizeParameters.AddControlDefaults(rlBathTemperature.Name, rlBathTemperature.Font.Size, rlBathTemperature.Width, rlBathTemperature.Height, rlBathTemperature.Top, rlBathTemperature.Left)
        pr_resizeParameters.AddControlDefaults(rlBathUdm.Name, rlBathUdm.Font.Size, rlBathUdm.Width, rlBathUdm.Height, rlBathUdm.Top, rlBathUdm.Left)
        ' The battery entries mix both styles: rpBattery, rlBattery and rlVolt pass font sizes,
        ' while ubBattery and pbBluetooth pass 0.
        pr_resizeParameters.AddControlDefaults(rpBattery.Name, rpBattery.Font.Size, rpBattery.Width, rpBattery.Height, rpBattery.Top, rpBattery.Left)
        pr_resizeParameters.AddControlDefaults(rlBattery.Name, rlBattery.Font.Size, rlBattery.Width, rlBattery.Height, rlBattery.Top, rlBattery.Left)
        pr_resizeParameters.AddControlDefaults(ubBattery.Name, 0, ubBattery.Width, ubBattery.Height, ubBattery.Top, ubBattery.Left)
        pr_resizeParameters.AddControlDefaults(rlVolt.Name, rlVolt.Font.Size, rlVolt.Width, rlVolt.Height, rlVolt.Top, rlVolt.Left)
        pr_resizeParameters.AddControlDefaults(pbBluetooth.Name, 0, pbBluetooth.Width, pbBluetooth.Height, pbBluetooth.Top, pbBluetooth.Left)
        ' rbCalibrate passes 0, but rlCalibrationMsg, the progress bar rpbProbeLife and
        ' rlProbeLife pass their font sizes. A progress bar's Font.Size is recorded the same way
        ' as a label's.
        pr_resizeParameters.AddControlDefaults(rpProbe.Name, rpProbe.Font.Size, rpProbe.Width, rpProbe.Height, rpProbe.Top, rpProbe.Left)
        pr_resizeParameters.AddControlDefaults(rbCalibrate.Name, 0, rbCalibrate.Width, rbCalibrate.Height, rbCalibrate.Top, rbCalibrate.Left)
        pr_resizeParameters.AddControlDefaults(rlCalibrationMsg.Name, rlCalibrationMsg.Font.Size, rlCalibrationMsg.Width, rlCalibrationMsg.Height, rlCalibrationMsg.Top, rlCalibrationMsg.Left)
        pr_resizeParameters.AddControlDefaults(rpbProbeLife.Name, rpbProbeLife.Font.Size, rpbProbeLife.Width, rpbProbeLife.Height, rpbProbeLife.Top, rpbProbeLife.Left)
        pr_resizeParameters.AddControlDefaults(rlProbeLife.Name, rlProbeLife.Font.Size, rlProbeLife.Width, rlProbeLife.Height, rlProbeLife.Top, rlProbeLife.Left)
        ' The status labels come as unsuffixed and L-suffixed entries. Each half is a separate
        ' call, so both halves of a pair must stay in this list for both positions to be stored.
        pr_resizeParameters.AddControlDefaults(rpStatus.Name, rpStatus.Font.Size, rpStatus.Width, rpStatus.Height, rpStatus.Top, rpStatus.Left)
        pr_resizeParameters.AddControlDefaults(rlDeviceStatus.Name, rlDeviceStatus.Font.Size, rlDeviceStatus.Width, rlDeviceStatus.Height, rlDeviceStatus.Top, rlDeviceStatus.Left)
        pr_resizeParameters.AddControlDefaults(rlDeviceStatusL.Name, rlDeviceStatusL.Font.Size, rlDeviceStatusL.Width, rlDeviceStatusL.Height, rlDeviceStatusL.Top, rlDeviceStatusL.Left)
        pr_resizeParameters.AddControlDefaults(rlCommandStatus.Name, rlCommandStatus.Font.Size, rlCommandStatus.Width, rlCommandStatus.Height, rlCommandStatus.Top, rlCommandStatus.Left)
        pr_resizeParameters.AddControlDefaults(rlCommandStatusL.Name, rlCommandStatusL.Font.Size, rlCommandStatusL.Width, rlCommandStatusL.Height, rlCommandStatusL.Top, rlCommandStatusL.Left)
        ' Three of the four precipitation pairs list the L label before its unsuffixed partner,
        ' while the 24 pair lists the unsuffixed label first. Each call carries its own key and
        ' measurements either way.
        pr_resizeParameters.AddControlDefaults(rlPrecipitationL.Name, rlPrecipitationL.Font.Size, rlPrecipitationL.Width, rlPrecipitationL.Height, rlPrecipitationL.Top, rlPrecipitationL.Left)
        pr_resizeParameters.AddControlDefaults(rlPrecipitation.Name, rlPrecipitation.Font.Size, rlPrecipitation.Width, rlPrecipitation.Height, rlPrecipitation.Top, rlPrecipitation.Left)
        pr_resizeParameters.AddControlDefaults(rlPrecipitation4L.Name, rlPrecipitation4L.Font.Size, rlPrecipitation4L.Width, rlPrecipitation4L.Height, rlPrecipitation4L.Top, rlPrecipitation4L.Left)
        pr_resizeParameters.AddControlDefaults(rlPrecipitation4.Name, rlPrecipitation4.Font.Size, rlPrecipitation4.Width, rlPrecipitation4.Height, rlPrecipitation4.Top, rlPrecipitation4.Left)
        pr_resizeParameters.AddControlDefaults(rlPrecipitation24.Name, rlPrecipitation24.Font.Size, rlPrecipitation24.Width, rlPrecipitation24.Height, rlPrecipitation24.Top, rlPrecipitation24.Left)
        pr_resizeParameters.AddControlDefaults(rlPrecipitation24L.Name, rlPrecipitation24L.Font.Size, rlPrecipitation24L.Width, rlPrecipitation24L.Height, rlPrecipitation24L.Top, rlPrecipitation24L.Left)
        pr_resizeParameters.AddControlDefaults(rlPrecipitationINFL.Name, rlPrecipitationINFL.Font.Size, rlPrecipitationINFL.Width, rlPrecipitationINFL.Height, rlPrecipitationINFL.Top, rlPrecipitationINFL.Left)
        pr_resizeParameters.AddControlDefaults(rlPrecipitationINF.Name, rlPrecipitationINF.Font.Size, rlPrecipitationINF.Width, rlPrecipitationINF.Height, rlPrecipitationINF.Top, rlPrecipitationINF.Left)
        pr_resizeParameters.AddControlDefaults(rlStatusStep.Name, rlStatusStep.Font.Size, rlStatusStep.Width, rlStatusStep.Height, rlStatusStep.Top, rlStatusStep.Left)
        ' dagGraphic passes 0 for its font size, while dhcGraphic on the next line passes its
        ' Font.Size, so only the second of the two has a font value recorded.
        pr_resizeParameters.AddControlDefaults(dagGraphic.Name, 0, dagGraphic.Width, dagGraphic.Height, dagGraphic.Top, dagGraphic.Left)
        pr_resizeParameters.AddControlDefaults(dhcGraphic.Name, dhcGraphic.Font.Size, dhcGraphic.Width, dhcGraphic.Height, dhcGraphic.Top, dhcGraphic.Left)
        ' rpStatusBar, rlTimeWaited and rpbProgress pass their font sizes, while utlCommunication
        ' between them passes 0.
        pr_resizeParameters.AddControlDefaults(rpStatusBar.Name, rpStatusBar.Font.Size, rpStatusBar.Width, rpStatusBar.Height, rpStatusBar.Top, rpStatusBar.Left)
        pr_resizeParameters.AddControlDefaults(utlCommunication.Name, 0, utlCommunication.Width, utlCommunication.Height, utlCommunication.Top, utlCommunication.Left)
        pr_resizeParameters.AddControlDefaults(rlTimeWaited.Name, rlTimeWaited.Font.Size, rlTimeWaited.Width, rlTimeWaited.Height, rlTimeWaited.Top, rlTimeWaited.Left)
        pr_resizeParameters.AddControlDefaults(rpbProgress.Name, rpbProgress.Font.Size, rpbProgress.Width, rpbProgress.Height, rpbProgress.Top, rpbProgress.Left)
        ' rbGraphicSet, rbNotes and rbReport all pass 0 for the font size.
        pr_resizeParameters.AddControlDefaults(rbGraphicSet.Name, 0, rbGraphicSet.Width, rbGraphicSet.Height, rbGraphicSet.Top, rbGraphicSet.Left)
        pr_resizeParameters.AddControlDefaults(rbNotes.Name, 0, rbNotes.Width, rbNotes.Height, rbNotes.Top, rbNotes.Left)
        pr_resizeParameters.AddControlDefaults(rbReport.Name, 0, rbReport.Width, rbReport.Height, rbReport.Top, rbReport.Left)
        ' rpParameters, rlParameters and the list views lvParameters and lvReadOnlyPars pass their
        ' font sizes. Any text size set on those list views in the designer is therefore the value
        ' recorded.
        pr_resizeParameters.AddControlDefaults(rpParameters.Name, rpParameters.Font.Size, rpParameters.Width, rpParameters.Height, rpParameters.Top, rpParameters.Left)
        pr_resizeParameters.AddControlDefaults(lvParameters.Name, lvParameters.Font.Size, lvParameters.Width, lvParameters.Height, lvParameters.Top, lvParameters.Left)
        pr_resizeParameters.AddControlDefaults(rlParameters.Name, rlParameters.Font.Size, rlParameters.Width, rlParameters.Height, rlParameters.Top, rlParameters.Left)
        pr_resizeParameters.AddControlDefaults(lvReadOnlyPars.Name, lvReadOnlyPars.Font.Size, lvReadOnlyPars.Width, lvReadOnlyPars.Height, lvReadOnlyPars.Top, lvReadOnlyPars.Left)
        ' The rcb check boxes from here down to rcbCSVON all pass their font sizes. A check box
        ' added to this set needs its own line here, or it gets no entry at all.
        pr_resizeParameters.AddControlDefaults(rcbBekerClosed.Name, rcbBekerClosed.Font.Size, rcbBekerClosed.Width, rcbBekerClosed.Height, rcbBekerClosed.Top, rcbBekerClosed.Left)
        pr_resizeParameters.AddControlDefaults(rcbFreezerON.Name, rcbFreezerON.Font.Size, rcbFreezerON.Width, rcbFreezerON.Height, rcbFreezerON.Top, rcbFreezerON.Left)
        pr_resizeParameters.AddControlDefaults(rcbAcceptFC.Name, rcbAcceptFC.Font.Size, rcbAcceptFC.Width, rcbAcceptFC.Height, rcbAcceptFC.Top, rcbAcceptFC.Left)
        pr_resizeParameters.AddControlDefaults(rcbAutomaticOutON.Name, rcbAutomaticOutON.Font.Size, rcbAutomaticOutON.Width, rcbAutomaticOutON.Height, rcbAutomaticOutON.Top, rcbAutomaticOutON.Left)
        pr_resizeParameters.AddControlDefaults(rcbMCLFC.Name, rcbMCLFC.Font.Size, rcbMCLFC.Width, rcbMCLFC.Height, rcbMCLFC.Top, rcbMCLFC.Left)
        pr_resizeParameters.AddControlDefaults(rcbMCLAutoScale.Name, rcbMCLAutoScale.Font.Size, rcbMCLAutoScale.Width, rcbMCLAutoScale.Height, rcbMCLAutoScale.Top, rcbMCLAutoScale.Left)
        pr_resizeParameters.AddControlDefaults(rcbExportON.Name, rcbExportON.Font.Size, rcbExportON.Width, rcbExportON.Height, rcbExportON.Top, rcbExportON.Left)
        pr_resizeParameters.AddControlDefaults(rcbCSVON.Name, rcbCSVON.Font.Size, rcbCSVON.Width, rcbCSVON.Height, rcbCSVON.Top, rcbCSVON.Left)
        ' rpSaturationMode and cbSatMode both pass font sizes. cbSatMode is the only entry with a
        ' cb prefix rather than rcb.
        pr_resizeParameters.AddControlDefaults(rpSaturationMode.Name, rpSaturationMode.Font.Size, rpSaturationMode.Width, rpSaturationMode.Height, rpSaturationMode.Top, rpSaturationMode.Left)
        pr_resizeParameters.AddControlDefaults(cbSatMode.Name, cbSatMode.Font.Size, cbSatMode.Width, cbSatMode.Height, cbSatMode.Top, cbSatMode.Left)
        ' rrbCellsHistory, rrbCalibrations, rbReadAnalysis and rbUpgrade pass font sizes, while
        ' rbReportSelect, rbPasswd and rbChangeRepPar after them pass 0.
        pr_resizeParameters.AddControlDefaults(rpReports.Name, rpReports.Font.Size, rpReports.Width, rpReports.Height, rpReports.Top, rpReports.Left)
        pr_resizeParameters.AddControlDefaults(rrbCellsHistory.Name, rrbCellsHistory.Font.Size, rrbCellsHistory.Width, rrbCellsHistory.Height, rrbCellsHistory.Top, rrbCellsHistory.Left)
        pr_resizeParameters.AddControlDefaults(rrbCalibrations.Name, rrbCalibrations.Font.Size, rrbCalibrations.Width, rrbCalibrations.Height, rrbCalibrations.Top, rrbCalibrations.Left)
        pr_resizeParameters.AddControlDefaults(rbReadAnalysis.Name, rbReadAnalysis.Font.Size, rbReadAnalysis.Width, rbReadAnalysis.Height, rbReadAnalysis.Top, rbReadAnalysis.Left)
        pr_resizeParameters.AddControlDefaults(rbUpgrade.Name, rbUpgrade.Font.Size, rbUpgrade.Width, rbUpgrade.Height, rbUpgrade.Top, rbUpgrade.Left)
        pr_resizeParameters.AddControlDefaults(rbReportSelect.Name, 0, rbReportSelect.Width, rbReportSelect.Height, rbReportSelect.Top, rbReportSelect.Left)
        pr_resizeParameters.AddControlDefaults(rbPasswd.Name, 0, rbPasswd.Width, rbPasswd.Height, rbPasswd.Top, rbPasswd.Left)
        pr_resizeParameters.AddControlDefaults(rbChangeRepPar.Name, 0, rbChangeRepPar.Width, rbChangeRepPar.Height, rbChangeRepPar.Top, rbChangeRepPar.Left)
        ' From rpSettings through rbDefault every entry passes its font size. rbPasswdC, after
        ' them, passes 0 like rbPasswd.
        pr_resizeParameters.AddControlDefaults(rpSettings.Name, rpSettings.Font.Size, rpSettings.Width, rpSettings.Height, rpSettings.Top, rpSettings.Left)
        pr_resizeParameters.AddControlDefaults(lvConfiguration.Name, lvConfiguration.Font.Size, lvConfiguration.Width, lvConfiguration.Height, lvConfiguration.Top, lvConfiguration.Left)
        pr_resizeParameters.AddControlDefaults(rlConfiguration.Name, rlConfiguration.Font.Size, rlConfiguration.Width, rlConfiguration.Height, rlConfiguration.Top, rlConfiguration.Left)
        pr_resizeParameters.AddControlDefaults(rcbDispenser.Name, rcbDispenser.Font.Size, rcbDispenser.Width, rcbDispenser.Height, rcbDispenser.Top, rcbDispenser.Left)
        pr_resizeParameters.AddControlDefaults(rcbDosatore2.Name, rcbDosatore2.Font.Size, rcbDosatore2.Width, rcbDosatore2.Height, rcbDosatore2.Top, rcbDosatore2.Left)
        pr_resizeParameters.AddControlDefaults(rbTemperatureCalibration.Name, rbTemperatureCalibration.Font.Size, rbTemperatureCalibration.Width, rbTemperatureCalibration.Height, rbTemperatureCalibration.Top, rbTemperatureCalibration.Left)
        pr_resizeParameters.AddControlDefaults(rbCounterReset.Name, rbCounterReset.Font.Size, rbCounterReset.Width, rbCounterReset.Height, rbCounterReset.Top, rbCounterReset.Left)
        pr_resizeParameters.AddControlDefaults(rbTemperatureCertification.Name, rbTemperatureCertification.Font.Size, rbTemperatureCertification.Width, rbTemperatureCertification.Height, rbTemperatureCertification.Top, rbTemperatureCertification.Left)
        pr_resizeParameters.AddControlDefaults(rbImportTempCertification.Name, rbImportTempCertification.Font.Size, rbImportTempCertification.Width, rbImportTempCertification.Height, rbImportTempCertification.Top, rbImportTempCertification.Left)
        pr_resizeParameters.AddControlDefaults(rbCheckService.Name, rbCheckService.Font.Size, rbCheckService.Width, rbCheckService.Height, rbCheckService.Top, rbCheckService.Left)
        pr_resizeParameters.AddControlDefaults(rbUpdateTempCertificate.Name, rbUpdateTempCertificate.Font.Size, rbUpdateTempCertificate.Width, rbUpdateTempCertificate.Height, rbUpdateTempCertificate.Top, rbUpdateTempCertificate.Left)
        pr_resizeParameters.AddControlDefaults(labAbilitazioni.Name, labAbilitazioni.Font.Size, labAbilitazioni.Width, labAbilitazioni.Height, labAbilitazioni.Top, labAbilitazioni.Left)
        pr_resizeParameters.AddControlDefaults(rbDefault.Name, rbDefault.Font.Size, rbDefault.Width, rbDefault.Height, rbDefault.Top, rbDefault.Left)
        pr_resizeParameters.AddControlDefaults(rbPasswdC.Name, 0, rbPasswdC.Width, rbPasswdC.Height, rbPasswdC.Top, rbPasswdC.Left)
        ' daq
        pr_resizeParameters.AddControlDefaults(daqAlertClean.Name, 0, daqAlertClean.Width, daqAlertClean.Height, -1, -1)
        ' From daqAlertClean onward, every entry passes 0 for the font size and the literal -1 for
        ' both top and left instead of reading the control's position. Only width and height are
        ' measured from these controls, and the same -1 pair is passed wherever the control
        ' actually sits.
        pr_resizeParameters.AddControlDefaults(daqAlertContinueAnalysis.Name, 0, daqAlertContinueAnalysis.Width, daqAlertContinueAnalysis.Height, -1, -1)
        pr_resizeParameters.AddControlDefaults(daqAlertCorrectionFactor.Name, 0, daqAlertCorrectionFactor.Width, daqAlertCorrectionFactor.Height, -1, -1)
        pr_resizeParameters.AddControlDefaults(daqAlertEndAnalysis.Name, 0, daqAlertEndAnalysis.Width, daqAlertEndAnalysis.Height, -1, -1)
        pr_resizeParameters.AddControlDefaults(daqAlertMessage.Name, 0, daqAlertMessage.Width, daqAlertMessage.Height, -1, -1)
        pr_resizeParameters.AddControlDefaults(daqErrorMessage.Name, 0, daqErrorMessage.Width, daqErrorMessage.Height, -1, -1)
        ' The daqPopUp controls follow the same pattern as the alerts: 0, current width, current
        ' height, -1, -1.
        pr_resizeParameters.AddControlDefaults(daqPopUpExport.Name, 0, daqPopUpExport.Width, daqPopUpExport.Height, -1, -1)
        pr_resizeParameters.AddControlDefaults(daqPopUpProbeCalibration.Name, 0, daqPopUpProbeCalibration.Width, daqPopUpProbeCalibration.Height, -1, -1)
        pr_resizeParameters.AddControlDefaults(daqPopUpSelectProject.Name, 0, daqPopUpSelectProject.Width, daqPopUpSelectProject.Height, -1, -1)
        pr_resizeParameters.AddControlDefaults(daqPopUpTemperatureCalibration.Name, 0, daqPopUpTemperatureCalibration.Width, daqPopUpTemperatureCalibration.Height, -1, -1)
        pr_resizeParameters.AddControlDefaults(daqPopUpSetGraphic.Name, 0, daqPopUpSetGraphic.Width, daqPopUpSetGraphic.Height, -1, -1)
        pr_resizeParameters.AddControlDefaults(daqPopUpSetNote.Name, 0, daqPopUpSetNote.Width, daqPopUpSetNote.Height, -1, -1)
        pr_resizeParameters.AddControlDefaults(daqPopUpStartAnalysis.Name, 0, daqPopUpStartAnalysis.Width, daqPopUpStartAnalysis.Height, -1, -1)
        pr_resizeParameters.AddControlDefaults(daqPopUpPassword.Name, 0, daqPopUpPassword.Width, daqPopUpPassword.Height, -1, -1)
        ' daqPopUpValue is the last registration. Any control not listed in this method gets no
        ' entry in the newly created pr_resizeParameters.
        pr_resizeParameters.AddControlDefaults(daqPopUpValue.Name, 0, daqPopUpValue.Width, daqPopUpValue.Height, -1, -1)
    End Sub

End Class
