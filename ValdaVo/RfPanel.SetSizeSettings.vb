' Captures, for many controls on the form, a snapshot of the name, font size, width, height, top
' and left into a TeltaVan.Utilities.daResize object kept in pr_resizeSettings. The one method
' first builds a new daResize from the fixed number 960 and the form's current height. It then
' calls AddControlDefaults once per control, always with arguments in the order name, font size,
' width, height, top, left. Some controls pass their Font.Size and others pass 0, and the daq
' controls near the end pass -1 for both top and left. Every value is read at the moment of the
' call, so what is stored depends on when the method runs.
Partial Class RfPanel
    Inherits Telerik.WinControls.UI.RadForm

    ''' <summary>
    ''' Reads live properties from each control field, so it must run only after every field named
    ''' here has been assigned a control. If any field is still Nothing, reading its Name raises a
    ''' NullReferenceException and the entries after it are never added. If the method runs after
    ''' the form or its controls have already been moved or resized, it stores those altered values
    ''' rather than the designer layout.
    ''' </summary>
    Private Sub prs_setSizeSettings()

        ' The first argument is the literal 960, not Me.Width, while the second follows the form's
        ' current height. Whatever daResize derives from these two is therefore tied to a width of
        ' 960 whatever the form's real width is. A form 700 pixels tall, for example, produces a
        ' helper built from 960 and 700. Assigning a New instance also throws away every entry
        ' from any earlier call, so running this twice starts the list over.
        pr_resizeSettings = New TeltaVan.Utilities.daResize(960, Me.Height)
        ' Each control is entered under its Name string, taken from the control itself. The first
        ' few entries cover the outer containers, and each passes 0 where later labels pass their
        ' font size.
        pr_resizeSettings.AddControlDefaults(rpPanels.Name, 0, rpPanels.Width, rpPanels.Height, rpPanels.Top, rpPanels.Left)
        pr_resizeSettings.AddControlDefaults(rbControlPanel.Name, 0, rbControlPanel.Width, rbControlPanel.Height, rbControlPanel.Top, rbControlPanel.Left)
        pr_resizeSettings.AddControlDefaults(rbGraphicPanel.Name, 0, rbGraphicPanel.Width, rbGraphicPanel.Height, rbGraphicPanel.Top, rbGraphicPanel.Left)
        pr_resizeSettings.AddControlDefaults(rbParametersPanel.Name, 0, rbParametersPanel.Width, rbParametersPanel.Height, rbParametersPanel.Top, rbParametersPanel.Left)
        pr_resizeSettings.AddControlDefaults(rbSettingsPanel.Name, 0, rbSettingsPanel.Width, rbSettingsPanel.Height, rbSettingsPanel.Top, rbSettingsPanel.Left)


        ' These entries pass 0 as the font size but their real width, height, top and left, the
        ' same pattern as the outer containers above.
        pr_resizeSettings.AddControlDefaults(rbStandBy.Name, 0, rbStandBy.Width, rbStandBy.Height, rbStandBy.Top, rbStandBy.Left)
        pr_resizeSettings.AddControlDefaults(rbDefrost.Name, 0, rbDefrost.Width, rbDefrost.Height, rbDefrost.Top, rbDefrost.Left)
        pr_resizeSettings.AddControlDefaults(rbOFF.Name, 0, rbOFF.Width, rbOFF.Height, rbOFF.Top, rbOFF.Left)
        ' Here rbStartStopClean passes its Font.Size, unlike the neighbouring rb entries that pass
        ' 0. A control whose font is 9 points, for example, is recorded with 9, and a change of
        ' font in the designer changes this recorded value too.
        pr_resizeSettings.AddControlDefaults(rbStartStopClean.Name, rbStartStopClean.Font.Size, rbStartStopClean.Width, rbStartStopClean.Height, rbStartStopClean.Top, rbStartStopClean.Left)
        pr_resizeSettings.AddControlDefaults(rlDeviceColor.Name, 0, rlDeviceColor.Width, rlDeviceColor.Height, rlDeviceColor.Top, rlDeviceColor.Left)

        ' rpSample records its font size while pbSample, on the next line, records 0. Within each
        ' group of related controls the font argument can differ from one entry to the next, so a
        ' control added to a group should have its font argument chosen on its own, not copied
        ' from the line above.
        pr_resizeSettings.AddControlDefaults(rpSample.Name, rpSample.Font.Size, rpSample.Width, rpSample.Height, rpSample.Top, rpSample.Left)
        pr_resizeSettings.AddControlDefaults(pbSample.Name, 0, pbSample.Width, pbSample.Height, pbSample.Top, pbSample.Left)

        pr_resizeSettings.AddControlDefaults(rbScaleUp.Name, 0, rbScaleUp.Width, rbScaleUp.Height, rbScaleUp.Top, rbScaleUp.Left)
        pr_resizeSettings.AddControlDefaults(rbScaleDown.Name, 0, rbScaleDown.Width, rbScaleDown.Height, rbScaleDown.Top, rbScaleDown.Left)
        ' rlStabilab records its Font.Size, while the two rbScale entries just above it pass 0 for
        ' the font.
        pr_resizeSettings.AddControlDefaults(rlStabilab.Name, rlStabilab.Font.Size, rlStabilab.Width, rlStabilab.Height, rlStabilab.Top, rlStabilab.Left)

        ' The six rlSample entries that follow all record their current font size along with their
        ' bounds, in the same argument order as every other call.
        pr_resizeSettings.AddControlDefaults(rlSampleConductivity.Name, rlSampleConductivity.Font.Size, rlSampleConductivity.Width, rlSampleConductivity.Height, rlSampleConductivity.Top, rlSampleConductivity.Left)
        pr_resizeSettings.AddControlDefaults(rlSampleConductivityL.Name, rlSampleConductivityL.Font.Size, rlSampleConductivityL.Width, rlSampleConductivityL.Height, rlSampleConductivityL.Top, rlSampleConductivityL.Left)
        pr_resizeSettings.AddControlDefaults(rlSampleConductivityL1.Name, rlSampleConductivityL1.Font.Size, rlSampleConductivityL1.Width, rlSampleConductivityL1.Height, rlSampleConductivityL1.Top, rlSampleConductivityL1.Left)
        pr_resizeSettings.AddControlDefaults(rlSampleConductivityL2.Name, rlSampleConductivityL2.Font.Size, rlSampleConductivityL2.Width, rlSampleConductivityL2.Height, rlSampleConductivityL2.Top, rlSampleConductivityL2.Left)
        pr_resizeSettings.AddControlDefaults(rlSampleTemperature.Name, rlSampleTemperature.Font.Size, rlSampleTemperature.Width, rlSampleTemperature.Height, rlSampleTemperature.Top, rlSampleTemperature.Left)
        pr_resizeSettings.AddControlDefaults(rlSampleTemperatureL.Name, rlSampleTemperatureL.Font.Size, rlSampleTemperatureL.Width, rlSampleTemperatureL.Height, rlSampleTemperatureL.Top, rlSampleTemperatureL.Left)

        ' labAdminUser and the two rcb entries after it each pass their own Font.Size as the
        ' second argument.
        pr_resizeSettings.AddControlDefaults(labAdminUser.Name, labAdminUser.Font.Size, labAdminUser.Width, labAdminUser.Height, labAdminUser.Top, labAdminUser.Left)
        pr_resizeSettings.AddControlDefaults(rcbISTCDissolution.Name, rcbISTCDissolution.Font.Size, rcbISTCDissolution.Width, rcbISTCDissolution.Height, rcbISTCDissolution.Top, rcbISTCDissolution.Left)
        pr_resizeSettings.AddControlDefaults(rcbStabilabSimulation.Name, rcbStabilabSimulation.Font.Size, rcbStabilabSimulation.Width, rcbStabilabSimulation.Height, rcbStabilabSimulation.Top, rcbStabilabSimulation.Left)

        ' rpBath records its font size, while the six pb entries under it pass 0. The two rl
        ' entries at the end of the group record their font size again.
        pr_resizeSettings.AddControlDefaults(rpBath.Name, rpBath.Font.Size, rpBath.Width, rpBath.Height, rpBath.Top, rpBath.Left)
        pr_resizeSettings.AddControlDefaults(pbLevelOn.Name, 0, pbLevelOn.Width, pbLevelOn.Height, pbLevelOn.Top, pbLevelOn.Left)
        pr_resizeSettings.AddControlDefaults(pbLevelOff.Name, 0, pbLevelOff.Width, pbLevelOff.Height, pbLevelOff.Top, pbLevelOff.Left)
        pr_resizeSettings.AddControlDefaults(pbHeaterOn.Name, 0, pbHeaterOn.Width, pbHeaterOn.Height, pbHeaterOn.Top, pbHeaterOn.Left)
        pr_resizeSettings.AddControlDefaults(pbHeaterOff.Name, 0, pbHeaterOff.Width, pbHeaterOff.Height, pbHeaterOff.Top, pbHeaterOff.Left)
        pr_resizeSettings.AddControlDefaults(pbCoolerOn.Name, 0, pbCoolerOn.Width, pbCoolerOn.Height, pbCoolerOn.Top, pbCoolerOn.Left)
        pr_resizeSettings.AddControlDefaults(pbCoolerOff.Name, 0, pbCoolerOff.Width, pbCoolerOff.Height, pbCoolerOff.Top, pbCoolerOff.Left)
        pr_resizeSettings.AddControlDefaults(rlBathTemperature.Name, rlBathTemperature.Font.Size, rlBathTemperature.Width, rlBathTemperature.Height, rlBathTemperature.Top, rlBathTemperature.Left)
        pr_resizeSettings.AddControlDefaults(rlBathUdm.Name, rlBathUdm.Font.Size, rlBathUdm.Width, rlBathUdm.Height, rlBathUdm.Top, rlBathUdm.Left)

        ' Both rpBattery and the two rl entries record font sizes, while ubBattery passes 0 in the
        ' font position.
        pr_resizeSettings.AddControlDefaults(rpBattery.Name, rpBattery.Font.Size, rpBattery.Width, rpBattery.Height, rpBattery.Top, rpBattery.Left)
        pr_resizeSettings.AddControlDefaults(rlBattery.Name, rlBattery.Font.Size, rlBattery.Width, rlBattery.Height, rlBattery.Top, rlBattery.Left)
        pr_resizeSettings.AddControlDefaults(ubBattery.Name, 0, ubBattery.Width, ubBattery.Height, ubBattery.Top, ubBattery.Left)
        pr_resizeSettings.AddControlDefaults(rlVolt.Name, rlVolt.Font.Size, rlVolt.Width, rlVolt.Height, rlVolt.Top, rlVolt.Left)

        ' pbBluetooth stands alone and passes 0 for the font, like the other pb entries.
        pr_resizeSettings.AddControlDefaults(pbBluetooth.Name, 0, pbBluetooth.Width, pbBluetooth.Height, pbBluetooth.Top, pbBluetooth.Left)

        ' rpProbe records its font size. The entries below it mix 0 for rbCalibrate with real font
        ' sizes for the two rl entries and rpbProbeLife.
        pr_resizeSettings.AddControlDefaults(rpProbe.Name, rpProbe.Font.Size, rpProbe.Width, rpProbe.Height, rpProbe.Top, rpProbe.Left)


        pr_resizeSettings.AddControlDefaults(rbCalibrate.Name, 0, rbCalibrate.Width, rbCalibrate.Height, rbCalibrate.Top, rbCalibrate.Left)
        pr_resizeSettings.AddControlDefaults(rlCalibrationMsg.Name, rlCalibrationMsg.Font.Size, rlCalibrationMsg.Width, rlCalibrationMsg.Height, rlCalibrationMsg.Top, rlCalibrationMsg.Left)
        pr_resizeSettings.AddControlDefaults(rpbProbeLife.Name, rpbProbeLife.Font.Size, rpbProbeLife.Width, rpbProbeLife.Height, rpbProbeLife.Top, rpbProbeLife.Left)
        pr_resizeSettings.AddControlDefaults(rlProbeLife.Name, rlProbeLife.Font.Size, rlProbeLife.Width, rlProbeLife.Height, rlProbeLife.Top, rlProbeLife.Left)

        ' The rpStatus group records a font size for every entry. The same applies to the eight
        ' rlPrecipitation entries below.
        pr_resizeSettings.AddControlDefaults(rpStatus.Name, rpStatus.Font.Size, rpStatus.Width, rpStatus.Height, rpStatus.Top, rpStatus.Left)
        pr_resizeSettings.AddControlDefaults(rlDeviceStatus.Name, rlDeviceStatus.Font.Size, rlDeviceStatus.Width, rlDeviceStatus.Height, rlDeviceStatus.Top, rlDeviceStatus.Left)
        pr_resizeSettings.AddControlDefaults(rlDeviceStatusL.Name, rlDeviceStatusL.Font.Size, rlDeviceStatusL.Width, rlDeviceStatusL.Height, rlDeviceStatusL.Top, rlDeviceStatusL.Left)
        pr_resizeSettings.AddControlDefaults(rlCommandStatus.Name, rlCommandStatus.Font.Size, rlCommandStatus.Width, rlCommandStatus.Height, rlCommandStatus.Top, rlCommandStatus.Left)
        pr_resizeSettings.AddControlDefaults(rlCommandStatusL.Name, rlCommandStatusL.Font.Size, rlCommandStatusL.Width, rlCommandStatusL.Height, rlCommandStatusL.Top, rlCommandStatusL.Left)

        ' These entries are not in strict label-then-value order: rlPrecipitationL comes before
        ' rlPrecipitation, but rlPrecipitation24 comes before rlPrecipitation24L. Nothing in this
        ' method depends on the order between entries, since each call passes only its own
        ' control's values.
        pr_resizeSettings.AddControlDefaults(rlPrecipitationL.Name, rlPrecipitationL.Font.Size, rlPrecipitationL.Width, rlPrecipitationL.Height, rlPrecipitationL.Top, rlPrecipitationL.Left)
        pr_resizeSettings.AddControlDefaults(rlPrecipitation.Name, rlPrecipitation.Font.Size, rlPrecipitation.Width, rlPrecipitation.Height, rlPrecipitation.Top, rlPrecipitation.Left)
        pr_resizeSettings.AddControlDefaults(rlPrecipitation4L.Name, rlPrecipitation4L.Font.Size, rlPrecipitation4L.Width, rlPrecipitation4L.Height, rlPrecipitation4L.Top, rlPrecipitation4L.Left)
        pr_resizeSettings.AddControlDefaults(rlPrecipitation4.Name, rlPrecipitation4.Font.Size, rlPrecipitation4.Width, rlPrecipitation4.Height, rlPrecipitation4.Top, rlPrecipitation4.Left)
        pr_resizeSettings.AddControlDefaults(rlPrecipitation24.Name, rlPrecipitation24.Font.Size, rlPrecipitation24.Width, rlPrecipitation24.Height, rlPrecipitation24.Top, rlPrecipitation24.Left)
        pr_resizeSettings.AddControlDefaults(rlPrecipitation24L.Name, rlPrecipitation24L.Font.Size, rlPrecipitation24L.Width, rlPrecipitation24L.Height, rlPrecipitation24L.Top, rlPrecipitation24L.Left)
        pr_resizeSettings.AddControlDefaults(rlPrecipitationINFL.Name, rlPrecipitationINFL.Font.Size, rlPrecipitationINFL.Width, rlPrecipitationINFL.Height, rlPrecipitationINFL.Top, rlPrecipitationINFL.Left)
        pr_resizeSettings.AddControlDefaults(rlPrecipitationINF.Name, rlPrecipitationINF.Font.Size, rlPrecipitationINF.Width, rlPrecipitationINF.Height, rlPrecipitationINF.Top, rlPrecipitationINF.Left)

        ' rlStatusStep records its font size, but udgGrafico on the next line passes 0.
        pr_resizeSettings.AddControlDefaults(rlStatusStep.Name, rlStatusStep.Font.Size, rlStatusStep.Width, rlStatusStep.Height, rlStatusStep.Top, rlStatusStep.Left)
        pr_resizeSettings.AddControlDefaults(udgGrafico.Name, 0, udgGrafico.Width, udgGrafico.Height, udgGrafico.Top, udgGrafico.Left)

        ' In the rpStatusBar group, utlCommunication is the only entry passing 0. The others,
        ' including rpbProgress, pass their Font.Size.
        pr_resizeSettings.AddControlDefaults(rpStatusBar.Name, rpStatusBar.Font.Size, rpStatusBar.Width, rpStatusBar.Height, rpStatusBar.Top, rpStatusBar.Left)
        pr_resizeSettings.AddControlDefaults(utlCommunication.Name, 0, utlCommunication.Width, utlCommunication.Height, utlCommunication.Top, utlCommunication.Left)
        pr_resizeSettings.AddControlDefaults(rlTimeWaited.Name, rlTimeWaited.Font.Size, rlTimeWaited.Width, rlTimeWaited.Height, rlTimeWaited.Top, rlTimeWaited.Left)
        pr_resizeSettings.AddControlDefaults(rpbProgress.Name, rpbProgress.Font.Size, rpbProgress.Width, rpbProgress.Height, rpbProgress.Top, rpbProgress.Left)

        ' These three rb entries pass 0 for the font, while most later rb entries such as
        ' rbReadAnalysis and rbTemperatureCalibration pass their Font.Size. The choice is made
        ' line by line, not by name prefix.
        pr_resizeSettings.AddControlDefaults(rbGraphicSet.Name, 0, rbGraphicSet.Width, rbGraphicSet.Height, rbGraphicSet.Top, rbGraphicSet.Left)
        pr_resizeSettings.AddControlDefaults(rbNotes.Name, 0, rbNotes.Width, rbNotes.Height, rbNotes.Top, rbNotes.Left)
        pr_resizeSettings.AddControlDefaults(rbReport.Name, 0, rbReport.Width, rbReport.Height, rbReport.Top, rbReport.Left)

        ' Both list entries, lvParameters here and lvConfiguration further down, pass their
        ' Font.Size, the same as the labels around them.
        pr_resizeSettings.AddControlDefaults(rpParameters.Name, rpParameters.Font.Size, rpParameters.Width, rpParameters.Height, rpParameters.Top, rpParameters.Left)
        pr_resizeSettings.AddControlDefaults(lvParameters.Name, lvParameters.Font.Size, lvParameters.Width, lvParameters.Height, lvParameters.Top, lvParameters.Left)
        pr_resizeSettings.AddControlDefaults(rlParameters.Name, rlParameters.Font.Size, rlParameters.Width, rlParameters.Height, rlParameters.Top, rlParameters.Left)
        pr_resizeSettings.AddControlDefaults(lvReadOnlyPars.Name, lvReadOnlyPars.Font.Size, lvReadOnlyPars.Width, lvReadOnlyPars.Height, lvReadOnlyPars.Top, lvReadOnlyPars.Left)

        ' Every rcb entry in this run records its font size, including those for rpSaturationMode
        ' and cbSatMode at its end.
        pr_resizeSettings.AddControlDefaults(rcbBekerClosed.Name, rcbBekerClosed.Font.Size, rcbBekerClosed.Width, rcbBekerClosed.Height, rcbBekerClosed.Top, rcbBekerClosed.Left)
        pr_resizeSettings.AddControlDefaults(rcbFreezerON.Name, rcbFreezerON.Font.Size, rcbFreezerON.Width, rcbFreezerON.Height, rcbFreezerON.Top, rcbFreezerON.Left)
        pr_resizeSettings.AddControlDefaults(rcbAcceptFC.Name, rcbAcceptFC.Font.Size, rcbAcceptFC.Width, rcbAcceptFC.Height, rcbAcceptFC.Top, rcbAcceptFC.Left)
        pr_resizeSettings.AddControlDefaults(rcbAutomaticOutON.Name, rcbAutomaticOutON.Font.Size, rcbAutomaticOutON.Width, rcbAutomaticOutON.Height, rcbAutomaticOutON.Top, rcbAutomaticOutON.Left)
        pr_resizeSettings.AddControlDefaults(rcbMCLFC.Name, rcbMCLFC.Font.Size, rcbMCLFC.Width, rcbMCLFC.Height, rcbMCLFC.Top, rcbMCLFC.Left)
        pr_resizeSettings.AddControlDefaults(rcbMCLAutoScale.Name, rcbMCLAutoScale.Font.Size, rcbMCLAutoScale.Width, rcbMCLAutoScale.Height, rcbMCLAutoScale.Top, rcbMCLAutoScale.Left)
        pr_resizeSettings.AddControlDefaults(rcbExportON.Name, rcbExportON.Font.Size, rcbExportON.Width, rcbExportON.Height, rcbExportON.Top, rcbExportON.Left)
        pr_resizeSettings.AddControlDefaults(rcbCSVON.Name, rcbCSVON.Font.Size, rcbCSVON.Width, rcbCSVON.Height, rcbCSVON.Top, rcbCSVON.Left)
        pr_resizeSettings.AddControlDefaults(rpSaturationMode.Name, rpSaturationMode.Font.Size, rpSaturationMode.Width, rpSaturationMode.Height, rpSaturationMode.Top, rpSaturationMode.Left)
        pr_resizeSettings.AddControlDefaults(cbSatMode.Name, cbSatMode.Font.Size, cbSatMode.Width, cbSatMode.Height, cbSatMode.Top, cbSatMode.Left)

        ' In the rpReports group, the first five entries pass Font.Size and the last three pass 0.
        ' rbReportSelect, rbPasswd and rbChangeRepPar are the three that pass 0.
        pr_resizeSettings.AddControlDefaults(rpReports.Name, rpReports.Font.Size, rpReports.Width, rpReports.Height, rpReports.Top, rpReports.Left)
        pr_resizeSettings.AddControlDefaults(rrbCellsHistory.Name, rrbCellsHistory.Font.Size, rrbCellsHistory.Width, rrbCellsHistory.Height, rrbCellsHistory.Top, rrbCellsHistory.Left)
        pr_resizeSettings.AddControlDefaults(rrbCalibrations.Name, rrbCalibrations.Font.Size, rrbCalibrations.Width, rrbCalibrations.Height, rrbCalibrations.Top, rrbCalibrations.Left)
        pr_resizeSettings.AddControlDefaults(rbReadAnalysis.Name, rbReadAnalysis.Font.Size, rbReadAnalysis.Width, rbReadAnalysis.Height, rbReadAnalysis.Top, rbReadAnalysis.Left)
        pr_resizeSettings.AddControlDefaults(rbUpgrade.Name, rbUpgrade.Font.Size, rbUpgrade.Width, rbUpgrade.Height, rbUpgrade.Top, rbUpgrade.Left)
        pr_resizeSettings.AddControlDefaults(rbReportSelect.Name, 0, rbReportSelect.Width, rbReportSelect.Height, rbReportSelect.Top, rbReportSelect.Left)
        pr_resizeSettings.AddControlDefaults(rbPasswd.Name, 0, rbPasswd.Width, rbPasswd.Height, rbPasswd.Top, rbPasswd.Left)
        pr_resizeSettings.AddControlDefaults(rbChangeRepPar.Name, 0, rbChangeRepPar.Width, rbChangeRepPar.Height, rbChangeRepPar.Top, rbChangeRepPar.Left)


        'rpSettings
        pr_resizeSettings.AddControlDefaults(rpSettings.Name, rpSettings.Font.Size, rpSettings.Width, rpSettings.Height, rpSettings.Top, rpSettings.Left)
        ' lvConfiguration and rlConfiguration follow rpSettings and record their font sizes in the
        ' same way.
        pr_resizeSettings.AddControlDefaults(lvConfiguration.Name, lvConfiguration.Font.Size, lvConfiguration.Width, lvConfiguration.Height, lvConfiguration.Top, lvConfiguration.Left)
        pr_resizeSettings.AddControlDefaults(rlConfiguration.Name, rlConfiguration.Font.Size, rlConfiguration.Width, rlConfiguration.Height, rlConfiguration.Top, rlConfiguration.Left)

        ' rcbDispenser and rcbDosatore2 each record their font size along with their bounds.
        pr_resizeSettings.AddControlDefaults(rcbDispenser.Name, rcbDispenser.Font.Size, rcbDispenser.Width, rcbDispenser.Height, rcbDispenser.Top, rcbDispenser.Left)
        pr_resizeSettings.AddControlDefaults(rcbDosatore2.Name, rcbDosatore2.Font.Size, rcbDosatore2.Width, rcbDosatore2.Height, rcbDosatore2.Top, rcbDosatore2.Left)

        ' rbTemperatureCalibration, rbCounterReset and labAbilitazioni each pass their Font.Size,
        ' unlike the earlier rb entries that pass 0.
        pr_resizeSettings.AddControlDefaults(rbTemperatureCalibration.Name, rbTemperatureCalibration.Font.Size, rbTemperatureCalibration.Width, rbTemperatureCalibration.Height, rbTemperatureCalibration.Top, rbTemperatureCalibration.Left)
        pr_resizeSettings.AddControlDefaults(rbCounterReset.Name, rbCounterReset.Font.Size, rbCounterReset.Width, rbCounterReset.Height, rbCounterReset.Top, rbCounterReset.Left)

        pr_resizeSettings.AddControlDefaults(labAbilitazioni.Name, labAbilitazioni.Font.Size, labAbilitazioni.Width, labAbilitazioni.Height, labAbilitazioni.Top, labAbilitazioni.Left)


        ' Every entry in this block passes the control's Font.Size together with its current
        ' width, height, top and left.
        pr_resizeSettings.AddControlDefaults(rbTemperatureCertification.Name, rbTemperatureCertification.Font.Size, rbTemperatureCertification.Width, rbTemperatureCertification.Height, rbTemperatureCertification.Top, rbTemperatureCertification.Left)
        pr_resizeSettings.AddControlDefaults(rbImportTempCertification.Name, rbImportTempCertification.Font.Size, rbImportTempCertification.Width, rbImportTempCertification.Height, rbImportTempCertification.Top, rbImportTempCertification.Left)
        pr_resizeSettings.AddControlDefaults(rbCheckService.Name, rbCheckService.Font.Size, rbCheckService.Width, rbCheckService.Height, rbCheckService.Top, rbCheckService.Left)
        pr_resizeSettings.AddControlDefaults(rbUpdateTempCertificate.Name, rbUpdateTempCertificate.Font.Size, rbUpdateTempCertificate.Width, rbUpdateTempCertificate.Height, rbUpdateTempCertificate.Top, rbUpdateTempCertificate.Left)
        pr_resizeSettings.AddControlDefaults(rbDefault.Name, rbDefault.Font.Size, rbDefault.Width, rbDefault.Height, rbDefault.Top, rbDefault.Left)

        'daqMessage's'
        pr_resizeSettings.AddControlDefaults(rbPasswdC.Name, 0, rbPasswdC.Width, rbPasswdC.Height, rbPasswdC.Top, rbPasswdC.Left)
        ' From here to the end, each entry passes -1 for both top and left instead of the
        ' control's current Top and Left. Only the width and height come from the control itself,
        ' together with 0 for the font.
        pr_resizeSettings.AddControlDefaults(daqAlertClean.Name, 0, daqAlertClean.Width, daqAlertClean.Height, -1, -1)
        pr_resizeSettings.AddControlDefaults(daqAlertContinueAnalysis.Name, 0, daqAlertContinueAnalysis.Width, daqAlertContinueAnalysis.Height, -1, -1)
        pr_resizeSettings.AddControlDefaults(daqAlertCorrectionFactor.Name, 0, daqAlertCorrectionFactor.Width, daqAlertCorrectionFactor.Height, -1, -1)
        pr_resizeSettings.AddControlDefaults(daqAlertEndAnalysis.Name, 0, daqAlertEndAnalysis.Width, daqAlertEndAnalysis.Height, -1, -1)
        pr_resizeSettings.AddControlDefaults(daqAlertMessage.Name, 0, daqAlertMessage.Width, daqAlertMessage.Height, -1, -1)
        pr_resizeSettings.AddControlDefaults(daqErrorMessage.Name, 0, daqErrorMessage.Width, daqErrorMessage.Height, -1, -1)
        pr_resizeSettings.AddControlDefaults(daqPopUpExport.Name, 0, daqPopUpExport.Width, daqPopUpExport.Height, -1, -1)
        pr_resizeSettings.AddControlDefaults(daqPopUpProbeCalibration.Name, 0, daqPopUpProbeCalibration.Width, daqPopUpProbeCalibration.Height, -1, -1)
        pr_resizeSettings.AddControlDefaults(daqPopUpSelectProject.Name, 0, daqPopUpSelectProject.Width, daqPopUpSelectProject.Height, -1, -1)
        pr_resizeSettings.AddControlDefaults(daqPopUpTemperatureCalibration.Name, 0, daqPopUpTemperatureCalibration.Width, daqPopUpTemperatureCalibration.Height, -1, -1)
        pr_resizeSettings.AddControlDefaults(daqPopUpSetGraphic.Name, 0, daqPopUpSetGraphic.Width, daqPopUpSetGraphic.Height, -1, -1)
        pr_resizeSettings.AddControlDefaults(daqPopUpSetNote.Name, 0, daqPopUpSetNote.Width, daqPopUpSetNote.Height, -1, -1)
        pr_resizeSettings.AddControlDefaults(daqPopUpStartAnalysis.Name, 0, daqPopUpStartAnalysis.Width, daqPopUpStartAnalysis.Height, -1, -1)
        pr_resizeSettings.AddControlDefaults(daqPopUpPassword.Name, 0, daqPopUpPassword.Width, daqPopUpPassword.Height, -1, -1)
        ' This is the final entry. Any control added to the form must get its own
        ' AddControlDefaults call somewhere in this method to be included in the snapshot, since
        ' the method covers only the controls named here.
        pr_resizeSettings.AddControlDefaults(daqPopUpValue.Name, 0, daqPopUpValue.Width, daqPopUpValue.Height, -1, -1)

    End Sub

End Class
