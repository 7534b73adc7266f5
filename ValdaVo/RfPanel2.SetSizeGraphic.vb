' Records the starting geometry of the RfPanel2 form's controls in one resizing helper, so they
' can later be rescaled from a single baseline. prs_setSizeGraphic builds a new daResize from a
' fixed width of 960 and the form's current height. It then registers each control by its Name,
' with a font value, width, height, top and left, all read from that control at the moment of the
' call. Controls whose text is scaled pass their current Font.Size and the others pass 0, while
' the pop-up windows pass -1 for top and left so that only their size comes from the control. The
' helper is kept in the form's pr_resizeGraphic field and is rebuilt every time the method runs.
Imports System.IO.Ports
Imports Telerik.WinControls


Imports Telerik.WinControls.Styles


Imports DA.CheckStabMonitor.Interface
Imports DA.TemperatureCertification.Interface
Imports DA.Base.ServiceObjects
Imports DA.Temp70.Interface

Partial Public Class RfPanel2
    Inherits Telerik.WinControls.UI.RadForm

#Region "setSizeGraphic"
    ''' <summary>
    ''' configura le dimenzioni x il ridimensionamento
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub prs_setSizeGraphic()
        ' The baseline width is the constant 960, not Me.Width, while the height is the form's
        ' current Height; a form 720 pixels high gives a helper built from (960, 720). Assigning a
        ' New object discards every entry from an earlier call, so each control below must be
        ' registered again in this same run. Because all values are read live, this must run
        ' before anything moves or resizes the controls, or the changed geometry is what gets
        ' recorded as the starting point.
        pr_resizeGraphic = New TeltaVan.Utilities.daResize(CShort(960), CShort(Me.Height))

        '' Finestre Base

        pr_resizeGraphic.AddControlDefaults(rpPanels.Name, New Decimal(CDec(0.0)), CShort(rpPanels.Width), CShort(rpPanels.Height), CShort(rpPanels.Top), CShort(rpPanels.Left))
        ' Every call passes its arguments in the order name, font value, width, height, top, left.
        ' Width comes before height but top comes before left, so an entry copied with either pair
        ' swapped records a transposed rectangle. CShort on an Integer above 32767 or below -32768
        ' throws OverflowException, which ends the method and leaves the controls after that point
        ' unregistered.
        pr_resizeGraphic.AddControlDefaults(rbControlPanel.Name, New Decimal(CDec(0.0)), CShort(rbControlPanel.Width), CShort(rbControlPanel.Height), CShort(rbControlPanel.Top), CShort(rbControlPanel.Left))

        ' The graphic, parameters and settings panels pass 0 in the font slot, like the outer
        ' panels, so only their rectangles are recorded. Top and Left are read relative to each
        ' control's own container, so a child registered later inside one of these panels records
        ' its offset within that panel, not within the form.
        pr_resizeGraphic.AddControlDefaults(rbGraphicPanel.Name, New Decimal(CDec(0.0)), CShort(rbGraphicPanel.Width), CShort(rbGraphicPanel.Height), CShort(rbGraphicPanel.Top), CShort(rbGraphicPanel.Left))
        pr_resizeGraphic.AddControlDefaults(rbParametersPanel.Name, New Decimal(CDec(0.0)), CShort(rbParametersPanel.Width), CShort(rbParametersPanel.Height), CShort(rbParametersPanel.Top), CShort(rbParametersPanel.Left))
        pr_resizeGraphic.AddControlDefaults(rbSettingsPanel.Name, New Decimal(CDec(0.0)), CShort(rbSettingsPanel.Width), CShort(rbSettingsPanel.Height), CShort(rbSettingsPanel.Top), CShort(rbSettingsPanel.Left))

        ' The three mode buttons pass 0 in the font slot, so their entries carry geometry alone; a
        ' font change on these buttons is not captured here.
        pr_resizeGraphic.AddControlDefaults(rbStandBy.Name, New Decimal(CDec(0.0)), CShort(rbStandBy.Width), CShort(rbStandBy.Height), CShort(rbStandBy.Top), CShort(rbStandBy.Left))
        pr_resizeGraphic.AddControlDefaults(rbDefrost.Name, New Decimal(CDec(0.0)), CShort(rbDefrost.Width), CShort(rbDefrost.Height), CShort(rbDefrost.Top), CShort(rbDefrost.Left))
        pr_resizeGraphic.AddControlDefaults(rbOFF.Name, New Decimal(CDec(0.0)), CShort(rbOFF.Width), CShort(rbOFF.Height), CShort(rbOFF.Top), CShort(rbOFF.Left))

        ' Unlike the mode buttons, rbStartStopClean passes its Font.Size, so its entry carries a
        ' font value next to its rectangle. CDec turns the Single point size into a Decimal, so a
        ' 12.5 point font is recorded as 12.5, and New Decimal wraps that same value unchanged.
        pr_resizeGraphic.AddControlDefaults(rbStartStopClean.Name, New Decimal(CDec(rbStartStopClean.Font.Size)), CShort(rbStartStopClean.Width), CShort(rbStartStopClean.Height), CShort(rbStartStopClean.Top), CShort(rbStartStopClean.Left))
        ' rlDeviceColor is a label but passes 0 rather than its font size, so its entry carries no
        ' font value even though its neighbours do.
        pr_resizeGraphic.AddControlDefaults(rlDeviceColor.Name, New Decimal(CDec(0.0)), CShort(rlDeviceColor.Width), CShort(rlDeviceColor.Height), CShort(rlDeviceColor.Top), CShort(rlDeviceColor.Left))

        ' The sample group mixes both kinds of entry: the panel rpSample passes its font size,
        ' while the picture box and the two scale buttons below pass 0.
        pr_resizeGraphic.AddControlDefaults(rpSample.Name, New Decimal(CDec(rpSample.Font.Size)), CShort(rpSample.Width), CShort(rpSample.Height), CShort(rpSample.Top), CShort(rpSample.Left))
        pr_resizeGraphic.AddControlDefaults(pbSample.Name, New Decimal(CDec(0.0)), CShort(pbSample.Width), CShort(pbSample.Height), CShort(pbSample.Top), CShort(pbSample.Left))
        pr_resizeGraphic.AddControlDefaults(rbScaleUp.Name, New Decimal(CDec(0.0)), CShort(rbScaleUp.Width), CShort(rbScaleUp.Height), CShort(rbScaleUp.Top), CShort(rbScaleUp.Left))
        pr_resizeGraphic.AddControlDefaults(rbScaleDown.Name, New Decimal(CDec(0.0)), CShort(rbScaleDown.Width), CShort(rbScaleDown.Height), CShort(rbScaleDown.Top), CShort(rbScaleDown.Left))

        ' Each value label and its companion L label are registered separately, each with its own
        ' Font.Size read now. As a result, the sizes of a pair are recorded independently, and
        ' neither is worked out from the other.
        pr_resizeGraphic.AddControlDefaults(rlSampleConductivity.Name, New Decimal(CDec(rlSampleConductivity.Font.Size)), CShort(rlSampleConductivity.Width), CShort(rlSampleConductivity.Height), CShort(rlSampleConductivity.Top), CShort(rlSampleConductivity.Left))
        pr_resizeGraphic.AddControlDefaults(rlSampleConductivityL.Name, New Decimal(CDec(rlSampleConductivityL.Font.Size)), CShort(rlSampleConductivityL.Width), CShort(rlSampleConductivityL.Height), CShort(rlSampleConductivityL.Top), CShort(rlSampleConductivityL.Left))
        pr_resizeGraphic.AddControlDefaults(rlSampleConductivityL1.Name, New Decimal(CDec(rlSampleConductivityL1.Font.Size)), CShort(rlSampleConductivityL1.Width), CShort(rlSampleConductivityL1.Height), CShort(rlSampleConductivityL1.Top), CShort(rlSampleConductivityL1.Left))
        pr_resizeGraphic.AddControlDefaults(rlSampleConductivityL2.Name, New Decimal(CDec(rlSampleConductivityL2.Font.Size)), CShort(rlSampleConductivityL2.Width), CShort(rlSampleConductivityL2.Height), CShort(rlSampleConductivityL2.Top), CShort(rlSampleConductivityL2.Left))
        ' The temperature pair follows the same pattern as the conductivity labels above, with
        ' both the value and its L label passing their current font sizes.
        pr_resizeGraphic.AddControlDefaults(rlSampleTemperature.Name, New Decimal(CDec(rlSampleTemperature.Font.Size)), CShort(rlSampleTemperature.Width), CShort(rlSampleTemperature.Height), CShort(rlSampleTemperature.Top), CShort(rlSampleTemperature.Left))
        pr_resizeGraphic.AddControlDefaults(rlSampleTemperatureL.Name, New Decimal(CDec(rlSampleTemperatureL.Font.Size)), CShort(rlSampleTemperatureL.Width), CShort(rlSampleTemperatureL.Height), CShort(rlSampleTemperatureL.Top), CShort(rlSampleTemperatureL.Left))

        ' The admin label and the two check boxes take their font size at call time, so a font
        ' changed in code before this method runs is the one recorded, not the designer's.
        pr_resizeGraphic.AddControlDefaults(labAdminUser.Name, New Decimal(CDec(labAdminUser.Font.Size)), CShort(labAdminUser.Width), CShort(labAdminUser.Height), CShort(labAdminUser.Top), CShort(labAdminUser.Left))
        pr_resizeGraphic.AddControlDefaults(rcbISTCDissolution.Name, New Decimal(CDec(rcbISTCDissolution.Font.Size)), CShort(rcbISTCDissolution.Width), CShort(rcbISTCDissolution.Height), CShort(rcbISTCDissolution.Top), CShort(rcbISTCDissolution.Left))
        pr_resizeGraphic.AddControlDefaults(rcbStabilabSimulation.Name, New Decimal(CDec(rcbStabilabSimulation.Font.Size)), CShort(rcbStabilabSimulation.Width), CShort(rcbStabilabSimulation.Height), CShort(rcbStabilabSimulation.Top), CShort(rcbStabilabSimulation.Left))

        ' rpBath and its two text labels record font sizes, while the six state pictures for
        ' level, heater and cooler, each in an on and an off version, pass 0. Both images of every
        ' on/off pair get their own entry with their own rectangle.
        pr_resizeGraphic.AddControlDefaults(rpBath.Name, New Decimal(CDec(rpBath.Font.Size)), CShort(rpBath.Width), CShort(rpBath.Height), CShort(rpBath.Top), CShort(rpBath.Left))
        pr_resizeGraphic.AddControlDefaults(pbLevelOn.Name, New Decimal(CDec(0.0)), CShort(pbLevelOn.Width), CShort(pbLevelOn.Height), CShort(pbLevelOn.Top), CShort(pbLevelOn.Left))
        pr_resizeGraphic.AddControlDefaults(pbLevelOff.Name, New Decimal(CDec(0.0)), CShort(pbLevelOff.Width), CShort(pbLevelOff.Height), CShort(pbLevelOff.Top), CShort(pbLevelOff.Left))
        pr_resizeGraphic.AddControlDefaults(pbHeaterOn.Name, New Decimal(CDec(0.0)), CShort(pbHeaterOn.Width), CShort(pbHeaterOn.Height), CShort(pbHeaterOn.Top), CShort(pbHeaterOn.Left))
        pr_resizeGraphic.AddControlDefaults(pbHeaterOff.Name, New Decimal(CDec(0.0)), CShort(pbHeaterOff.Width), CShort(pbHeaterOff.Height), CShort(pbHeaterOff.Top), CShort(pbHeaterOff.Left))
        pr_resizeGraphic.AddControlDefaults(pbCoolerOn.Name, New Decimal(CDec(0.0)), CShort(pbCoolerOn.Width), CShort(pbCoolerOn.Height), CShort(pbCoolerOn.Top), CShort(pbCoolerOn.Left))
        pr_resizeGraphic.AddControlDefaults(pbCoolerOff.Name, New Decimal(CDec(0.0)), CShort(pbCoolerOff.Width), CShort(pbCoolerOff.Height), CShort(pbCoolerOff.Top), CShort(pbCoolerOff.Left))
        ' rlBathTemperature and rlBathUdm sit inside rpBath, so their Top and Left are offsets
        ' within that panel.
        pr_resizeGraphic.AddControlDefaults(rlBathTemperature.Name, New Decimal(CDec(rlBathTemperature.Font.Size)), CShort(rlBathTemperature.Width), CShort(rlBathTemperature.Height), CShort(rlBathTemperature.Top), CShort(rlBathTemperature.Left))
        pr_resizeGraphic.AddControlDefaults(rlBathUdm.Name, New Decimal(CDec(rlBathUdm.Font.Size)), CShort(rlBathUdm.Width), CShort(rlBathUdm.Height), CShort(rlBathUdm.Top), CShort(rlBathUdm.Left))

        ' In the battery group, rpBattery, rlBattery and rlVolt pass font sizes, while the image
        ' control ubBattery passes 0.
        pr_resizeGraphic.AddControlDefaults(rpBattery.Name, New Decimal(CDec(rpBattery.Font.Size)), CShort(rpBattery.Width), CShort(rpBattery.Height), CShort(rpBattery.Top), CShort(rpBattery.Left))
        pr_resizeGraphic.AddControlDefaults(rlBattery.Name, New Decimal(CDec(rlBattery.Font.Size)), CShort(rlBattery.Width), CShort(rlBattery.Height), CShort(rlBattery.Top), CShort(rlBattery.Left))
        pr_resizeGraphic.AddControlDefaults(ubBattery.Name, New Decimal(CDec(0.0)), CShort(ubBattery.Width), CShort(ubBattery.Height), CShort(ubBattery.Top), CShort(ubBattery.Left))
        pr_resizeGraphic.AddControlDefaults(rlVolt.Name, New Decimal(CDec(rlVolt.Font.Size)), CShort(rlVolt.Width), CShort(rlVolt.Height), CShort(rlVolt.Top), CShort(rlVolt.Left))

        ' pbBluetooth is registered by itself with font 0, so only its rectangle is recorded.
        pr_resizeGraphic.AddControlDefaults(pbBluetooth.Name, New Decimal(CDec(0.0)), CShort(pbBluetooth.Width), CShort(pbBluetooth.Height), CShort(pbBluetooth.Top), CShort(pbBluetooth.Left))

        ' rpProbe passes its font size, while the calibrate button inside it passes 0 and records
        ' only its rectangle.
        pr_resizeGraphic.AddControlDefaults(rpProbe.Name, New Decimal(CDec(rpProbe.Font.Size)), CShort(rpProbe.Width), CShort(rpProbe.Height), CShort(rpProbe.Top), CShort(rpProbe.Left))
        pr_resizeGraphic.AddControlDefaults(rbCalibrate.Name, New Decimal(CDec(0.0)), CShort(rbCalibrate.Width), CShort(rbCalibrate.Height), CShort(rbCalibrate.Top), CShort(rbCalibrate.Left))

        ' rlCalibrationMsg records its current font size, which is the size in effect when this
        ' method runs.
        pr_resizeGraphic.AddControlDefaults(rlCalibrationMsg.Name, New Decimal(CDec(rlCalibrationMsg.Font.Size)), CShort(rlCalibrationMsg.Width), CShort(rlCalibrationMsg.Height), CShort(rlCalibrationMsg.Top), CShort(rlCalibrationMsg.Left))

        ' The progress bar rpbProbeLife passes its Font.Size like a label, and its text label
        ' rlProbeLife is registered as a separate entry.
        pr_resizeGraphic.AddControlDefaults(rpbProbeLife.Name, New Decimal(CDec(rpbProbeLife.Font.Size)), CShort(rpbProbeLife.Width), CShort(rpbProbeLife.Height), CShort(rpbProbeLife.Top), CShort(rpbProbeLife.Left))
        pr_resizeGraphic.AddControlDefaults(rlProbeLife.Name, New Decimal(CDec(rlProbeLife.Font.Size)), CShort(rlProbeLife.Width), CShort(rlProbeLife.Height), CShort(rlProbeLife.Top), CShort(rlProbeLife.Left))

        ' The status panel holds the longest run of text labels in the form. Every entry from here
        ' through rlStatusStep passes its Font.Size, with value and L labels listed in pairs.
        pr_resizeGraphic.AddControlDefaults(rpStatus.Name, New Decimal(CDec(rpStatus.Font.Size)), CShort(rpStatus.Width), CShort(rpStatus.Height), CShort(rpStatus.Top), CShort(rpStatus.Left))
        pr_resizeGraphic.AddControlDefaults(rlDeviceStatus.Name, New Decimal(CDec(rlDeviceStatus.Font.Size)), CShort(rlDeviceStatus.Width), CShort(rlDeviceStatus.Height), CShort(rlDeviceStatus.Top), CShort(rlDeviceStatus.Left))
        pr_resizeGraphic.AddControlDefaults(rlDeviceStatusL.Name, New Decimal(CDec(rlDeviceStatusL.Font.Size)), CShort(rlDeviceStatusL.Width), CShort(rlDeviceStatusL.Height), CShort(rlDeviceStatusL.Top), CShort(rlDeviceStatusL.Left))
        pr_resizeGraphic.AddControlDefaults(rlCommandStatus.Name, New Decimal(CDec(rlCommandStatus.Font.Size)), CShort(rlCommandStatus.Width), CShort(rlCommandStatus.Height), CShort(rlCommandStatus.Top), CShort(rlCommandStatus.Left))
        pr_resizeGraphic.AddControlDefaults(rlCommandStatusL.Name, New Decimal(CDec(rlCommandStatusL.Font.Size)), CShort(rlCommandStatusL.Width), CShort(rlCommandStatusL.Height), CShort(rlCommandStatusL.Top), CShort(rlCommandStatusL.Left))
        pr_resizeGraphic.AddControlDefaults(rlPrecipitationL.Name, New Decimal(CDec(rlPrecipitationL.Font.Size)), CShort(rlPrecipitationL.Width), CShort(rlPrecipitationL.Height), CShort(rlPrecipitationL.Top), CShort(rlPrecipitationL.Left))
        pr_resizeGraphic.AddControlDefaults(rlPrecipitation.Name, New Decimal(CDec(rlPrecipitation.Font.Size)), CShort(rlPrecipitation.Width), CShort(rlPrecipitation.Height), CShort(rlPrecipitation.Top), CShort(rlPrecipitation.Left))
        ' The 4 and 24 precipitation labels list the value before its L label in one pair and
        ' after it in the other. The order of calls does not affect any single entry, since each
        ' call names its control explicitly.
        pr_resizeGraphic.AddControlDefaults(rlPrecipitation4L.Name, New Decimal(CDec(rlPrecipitation4L.Font.Size)), CShort(rlPrecipitation4L.Width), CShort(rlPrecipitation4L.Height), CShort(rlPrecipitation4L.Top), CShort(rlPrecipitation4L.Left))
        pr_resizeGraphic.AddControlDefaults(rlPrecipitation4.Name, New Decimal(CDec(rlPrecipitation4.Font.Size)), CShort(rlPrecipitation4.Width), CShort(rlPrecipitation4.Height), CShort(rlPrecipitation4.Top), CShort(rlPrecipitation4.Left))
        pr_resizeGraphic.AddControlDefaults(rlPrecipitation24.Name, New Decimal(CDec(rlPrecipitation24.Font.Size)), CShort(rlPrecipitation24.Width), CShort(rlPrecipitation24.Height), CShort(rlPrecipitation24.Top), CShort(rlPrecipitation24.Left))
        pr_resizeGraphic.AddControlDefaults(rlPrecipitation24L.Name, New Decimal(CDec(rlPrecipitation24L.Font.Size)), CShort(rlPrecipitation24L.Width), CShort(rlPrecipitation24L.Height), CShort(rlPrecipitation24L.Top), CShort(rlPrecipitation24L.Left))
        pr_resizeGraphic.AddControlDefaults(rlPrecipitationINFL.Name, New Decimal(CDec(rlPrecipitationINFL.Font.Size)), CShort(rlPrecipitationINFL.Width), CShort(rlPrecipitationINFL.Height), CShort(rlPrecipitationINFL.Top), CShort(rlPrecipitationINFL.Left))
        pr_resizeGraphic.AddControlDefaults(rlPrecipitationINF.Name, New Decimal(CDec(rlPrecipitationINF.Font.Size)), CShort(rlPrecipitationINF.Width), CShort(rlPrecipitationINF.Height), CShort(rlPrecipitationINF.Top), CShort(rlPrecipitationINF.Left))
        pr_resizeGraphic.AddControlDefaults(rlStatusStep.Name, New Decimal(CDec(rlStatusStep.Font.Size)), CShort(rlStatusStep.Width), CShort(rlStatusStep.Height), CShort(rlStatusStep.Top), CShort(rlStatusStep.Left))

        ' The chart dagGraphic passes 0, whereas dhcGraphic passes its font size, so only the
        ' second of the two graphic controls carries a font value.
        pr_resizeGraphic.AddControlDefaults(dagGraphic.Name, New Decimal(CDec(0.0)), CShort(dagGraphic.Width), CShort(dagGraphic.Height), CShort(dagGraphic.Top), CShort(dagGraphic.Left))
        pr_resizeGraphic.AddControlDefaults(dhcGraphic.Name, New Decimal(CDec(dhcGraphic.Font.Size)), CShort(dhcGraphic.Width), CShort(dhcGraphic.Height), CShort(dhcGraphic.Top), CShort(dhcGraphic.Left))

        ' In the status bar, rpStatusBar, rlTimeWaited and rpbProgress pass font sizes, while
        ' utlCommunication passes 0.
        pr_resizeGraphic.AddControlDefaults(rpStatusBar.Name, New Decimal(CDec(rpStatusBar.Font.Size)), CShort(rpStatusBar.Width), CShort(rpStatusBar.Height), CShort(rpStatusBar.Top), CShort(rpStatusBar.Left))
        pr_resizeGraphic.AddControlDefaults(utlCommunication.Name, New Decimal(CDec(0.0)), CShort(utlCommunication.Width), CShort(utlCommunication.Height), CShort(utlCommunication.Top), CShort(utlCommunication.Left))
        pr_resizeGraphic.AddControlDefaults(rlTimeWaited.Name, New Decimal(CDec(rlTimeWaited.Font.Size)), CShort(rlTimeWaited.Width), CShort(rlTimeWaited.Height), CShort(rlTimeWaited.Top), CShort(rlTimeWaited.Left))
        pr_resizeGraphic.AddControlDefaults(rpbProgress.Name, New Decimal(CDec(rpbProgress.Font.Size)), CShort(rpbProgress.Width), CShort(rpbProgress.Height), CShort(rpbProgress.Top), CShort(rpbProgress.Left))

        '' Graphic
        pr_resizeGraphic.AddControlDefaults(rbGraphicSet.Name, New Decimal(CDec(0.0)), CShort(rbGraphicSet.Width), CShort(rbGraphicSet.Height), CShort(rbGraphicSet.Top), CShort(rbGraphicSet.Left))
        ' The graphic section's three buttons, rbGraphicSet, rbNotes and rbReport, all pass 0 and
        ' record geometry only.
        pr_resizeGraphic.AddControlDefaults(rbNotes.Name, New Decimal(CDec(0.0)), CShort(rbNotes.Width), CShort(rbNotes.Height), CShort(rbNotes.Top), CShort(rbNotes.Left))
        pr_resizeGraphic.AddControlDefaults(rbReport.Name, New Decimal(CDec(0.0)), CShort(rbReport.Width), CShort(rbReport.Height), CShort(rbReport.Top), CShort(rbReport.Left))

        '' Parameters
        pr_resizeGraphic.AddControlDefaults(rpParameters.Name, New Decimal(CDec(rpParameters.Font.Size)), CShort(rpParameters.Width), CShort(rpParameters.Height), CShort(rpParameters.Top), CShort(rpParameters.Left))
        ' In the parameters section, the two list views and their labels each pass their
        ' Font.Size, so the text in both lists has a recorded starting size.
        pr_resizeGraphic.AddControlDefaults(lvParameters.Name, New Decimal(CDec(lvParameters.Font.Size)), CShort(lvParameters.Width), CShort(lvParameters.Height), CShort(lvParameters.Top), CShort(lvParameters.Left))
        pr_resizeGraphic.AddControlDefaults(rlParameters.Name, New Decimal(CDec(rlParameters.Font.Size)), CShort(rlParameters.Width), CShort(rlParameters.Height), CShort(rlParameters.Top), CShort(rlParameters.Left))
        pr_resizeGraphic.AddControlDefaults(lvReadOnlyPars.Name, New Decimal(CDec(lvReadOnlyPars.Font.Size)), CShort(lvReadOnlyPars.Width), CShort(lvReadOnlyPars.Height), CShort(lvReadOnlyPars.Top), CShort(lvReadOnlyPars.Left))

        ' The parameter check boxes all pass their current font size. Their Top and Left are
        ' offsets inside the parameters container they sit in.
        pr_resizeGraphic.AddControlDefaults(rcbBekerClosed.Name, New Decimal(CDec(rcbBekerClosed.Font.Size)), CShort(rcbBekerClosed.Width), CShort(rcbBekerClosed.Height), CShort(rcbBekerClosed.Top), CShort(rcbBekerClosed.Left))
        pr_resizeGraphic.AddControlDefaults(rcbFreezerON.Name, New Decimal(CDec(rcbFreezerON.Font.Size)), CShort(rcbFreezerON.Width), CShort(rcbFreezerON.Height), CShort(rcbFreezerON.Top), CShort(rcbFreezerON.Left))
        pr_resizeGraphic.AddControlDefaults(rcbAcceptFC.Name, New Decimal(CDec(rcbAcceptFC.Font.Size)), CShort(rcbAcceptFC.Width), CShort(rcbAcceptFC.Height), CShort(rcbAcceptFC.Top), CShort(rcbAcceptFC.Left))
        pr_resizeGraphic.AddControlDefaults(rcbAutomaticOutON.Name, New Decimal(CDec(rcbAutomaticOutON.Font.Size)), CShort(rcbAutomaticOutON.Width), CShort(rcbAutomaticOutON.Height), CShort(rcbAutomaticOutON.Top), CShort(rcbAutomaticOutON.Left))
        pr_resizeGraphic.AddControlDefaults(rcbMCLFC.Name, New Decimal(CDec(rcbMCLFC.Font.Size)), CShort(rcbMCLFC.Width), CShort(rcbMCLFC.Height), CShort(rcbMCLFC.Top), CShort(rcbMCLFC.Left))
        pr_resizeGraphic.AddControlDefaults(rcbMCLAutoScale.Name, New Decimal(CDec(rcbMCLAutoScale.Font.Size)), CShort(rcbMCLAutoScale.Width), CShort(rcbMCLAutoScale.Height), CShort(rcbMCLAutoScale.Top), CShort(rcbMCLAutoScale.Left))

        ' The two export check boxes follow the same pattern, each recording its own font size and
        ' rectangle.
        pr_resizeGraphic.AddControlDefaults(rcbExportON.Name, New Decimal(CDec(rcbExportON.Font.Size)), CShort(rcbExportON.Width), CShort(rcbExportON.Height), CShort(rcbExportON.Top), CShort(rcbExportON.Left))
        pr_resizeGraphic.AddControlDefaults(rcbCSVON.Name, New Decimal(CDec(rcbCSVON.Font.Size)), CShort(rcbCSVON.Width), CShort(rcbCSVON.Height), CShort(rcbCSVON.Top), CShort(rcbCSVON.Left))

        ' The saturation-mode panel and its combo box both pass font sizes. The combo box's Height
        ' is whatever the control reports at call time.
        pr_resizeGraphic.AddControlDefaults(rpSaturationMode.Name, New Decimal(CDec(rpSaturationMode.Font.Size)), CShort(rpSaturationMode.Width), CShort(rpSaturationMode.Height), CShort(rpSaturationMode.Top), CShort(rpSaturationMode.Left))
        pr_resizeGraphic.AddControlDefaults(cbSatMode.Name, New Decimal(CDec(cbSatMode.Font.Size)), CShort(cbSatMode.Width), CShort(cbSatMode.Height), CShort(cbSatMode.Top), CShort(cbSatMode.Left))

        '' Report
        pr_resizeGraphic.AddControlDefaults(rpReports.Name, New Decimal(CDec(rpReports.Font.Size)), CShort(rpReports.Width), CShort(rpReports.Height), CShort(rpReports.Top), CShort(rpReports.Left))
        ' In the report section, the two radio buttons and the read and upgrade buttons pass font
        ' sizes, while the last three buttons pass 0.
        pr_resizeGraphic.AddControlDefaults(rrbCellsHistory.Name, New Decimal(CDec(rrbCellsHistory.Font.Size)), CShort(rrbCellsHistory.Width), CShort(rrbCellsHistory.Height), CShort(rrbCellsHistory.Top), CShort(rrbCellsHistory.Left))
        pr_resizeGraphic.AddControlDefaults(rrbCalibrations.Name, New Decimal(CDec(rrbCalibrations.Font.Size)), CShort(rrbCalibrations.Width), CShort(rrbCalibrations.Height), CShort(rrbCalibrations.Top), CShort(rrbCalibrations.Left))
        pr_resizeGraphic.AddControlDefaults(rbReadAnalysis.Name, New Decimal(CDec(rbReadAnalysis.Font.Size)), CShort(rbReadAnalysis.Width), CShort(rbReadAnalysis.Height), CShort(rbReadAnalysis.Top), CShort(rbReadAnalysis.Left))
        pr_resizeGraphic.AddControlDefaults(rbUpgrade.Name, New Decimal(CDec(rbUpgrade.Font.Size)), CShort(rbUpgrade.Width), CShort(rbUpgrade.Height), CShort(rbUpgrade.Top), CShort(rbUpgrade.Left))
        ' rbReportSelect, rbPasswd and rbChangeRepPar pass 0 in the font slot, so these three
        ' report buttons keep no recorded font value.
        pr_resizeGraphic.AddControlDefaults(rbReportSelect.Name, New Decimal(CDec(0.0)), CShort(rbReportSelect.Width), CShort(rbReportSelect.Height), CShort(rbReportSelect.Top), CShort(rbReportSelect.Left))
        pr_resizeGraphic.AddControlDefaults(rbPasswd.Name, New Decimal(CDec(0.0)), CShort(rbPasswd.Width), CShort(rbPasswd.Height), CShort(rbPasswd.Top), CShort(rbPasswd.Left))
        pr_resizeGraphic.AddControlDefaults(rbChangeRepPar.Name, New Decimal(CDec(0.0)), CShort(rbChangeRepPar.Width), CShort(rbChangeRepPar.Height), CShort(rbChangeRepPar.Top), CShort(rbChangeRepPar.Left))

        '' Settings

        pr_resizeGraphic.AddControlDefaults(rpSettings.Name, New Decimal(CDec(rpSettings.Font.Size)), CShort(rpSettings.Width), CShort(rpSettings.Height), CShort(rpSettings.Top), CShort(rpSettings.Left))
        ' In the settings section, the list view, its label, the two check boxes and the
        ' calibration and reset buttons all pass their Font.Size.
        pr_resizeGraphic.AddControlDefaults(lvConfiguration.Name, New Decimal(CDec(lvConfiguration.Font.Size)), CShort(lvConfiguration.Width), CShort(lvConfiguration.Height), CShort(lvConfiguration.Top), CShort(lvConfiguration.Left))
        pr_resizeGraphic.AddControlDefaults(rlConfiguration.Name, New Decimal(CDec(rlConfiguration.Font.Size)), CShort(rlConfiguration.Width), CShort(rlConfiguration.Height), CShort(rlConfiguration.Top), CShort(rlConfiguration.Left))
        pr_resizeGraphic.AddControlDefaults(rcbDispenser.Name, New Decimal(CDec(rcbDispenser.Font.Size)), CShort(rcbDispenser.Width), CShort(rcbDispenser.Height), CShort(rcbDispenser.Top), CShort(rcbDispenser.Left))
        pr_resizeGraphic.AddControlDefaults(rcbDosatore2.Name, New Decimal(CDec(rcbDosatore2.Font.Size)), CShort(rcbDosatore2.Width), CShort(rcbDosatore2.Height), CShort(rcbDosatore2.Top), CShort(rcbDosatore2.Left))
        pr_resizeGraphic.AddControlDefaults(rbTemperatureCalibration.Name, New Decimal(CDec(rbTemperatureCalibration.Font.Size)), CShort(rbTemperatureCalibration.Width), CShort(rbTemperatureCalibration.Height), CShort(rbTemperatureCalibration.Top), CShort(rbTemperatureCalibration.Left))
        pr_resizeGraphic.AddControlDefaults(rbCounterReset.Name, New Decimal(CDec(rbCounterReset.Font.Size)), CShort(rbCounterReset.Width), CShort(rbCounterReset.Height), CShort(rbCounterReset.Top), CShort(rbCounterReset.Left))
        ' labAbilitazioni is registered with its font size like the other settings labels.
        pr_resizeGraphic.AddControlDefaults(labAbilitazioni.Name, New Decimal(CDec(labAbilitazioni.Font.Size)), CShort(labAbilitazioni.Width), CShort(labAbilitazioni.Height), CShort(labAbilitazioni.Top), CShort(labAbilitazioni.Left))

        ' All four certification and service buttons pass their current font sizes.
        pr_resizeGraphic.AddControlDefaults(rbTemperatureCertification.Name, New Decimal(CDec(rbTemperatureCertification.Font.Size)), CShort(rbTemperatureCertification.Width), CShort(rbTemperatureCertification.Height), CShort(rbTemperatureCertification.Top), CShort(rbTemperatureCertification.Left))
        pr_resizeGraphic.AddControlDefaults(rbImportTempCertification.Name, New Decimal(CDec(rbImportTempCertification.Font.Size)), CShort(rbImportTempCertification.Width), CShort(rbImportTempCertification.Height), CShort(rbImportTempCertification.Top), CShort(rbImportTempCertification.Left))
        pr_resizeGraphic.AddControlDefaults(rbCheckService.Name, New Decimal(CDec(rbCheckService.Font.Size)), CShort(rbCheckService.Width), CShort(rbCheckService.Height), CShort(rbCheckService.Top), CShort(rbCheckService.Left))
        pr_resizeGraphic.AddControlDefaults(rbUpdateTempCertificate.Name, New Decimal(CDec(rbUpdateTempCertificate.Font.Size)), CShort(rbUpdateTempCertificate.Width), CShort(rbUpdateTempCertificate.Height), CShort(rbUpdateTempCertificate.Top), CShort(rbUpdateTempCertificate.Left))

        ' rbDefault passes its font size, while rbPasswdC passes 0, matching the password button
        ' in the report section.
        pr_resizeGraphic.AddControlDefaults(rbDefault.Name, New Decimal(CDec(rbDefault.Font.Size)), CShort(rbDefault.Width), CShort(rbDefault.Height), CShort(rbDefault.Top), CShort(rbDefault.Left))
        pr_resizeGraphic.AddControlDefaults(rbPasswdC.Name, New Decimal(CDec(0.0)), CShort(rbPasswdC.Width), CShort(rbPasswdC.Height), CShort(rbPasswdC.Top), CShort(rbPasswdC.Left))

        '' Altre Finestre
        pr_resizeGraphic.AddControlDefaults(daqAlertClean.Name, New Decimal(CDec(0.0)), CShort(daqAlertClean.Width), CShort(daqAlertClean.Height), CShort(-1), CShort(-1))
        ' From here on, each pop-up entry passes CShort(-1) for top and left instead of the
        ' control's position, so only width and height come from the control. Since -1 fits in
        ' Short, those two arguments cannot overflow. Every pop-up passes 0 in the font slot.
        pr_resizeGraphic.AddControlDefaults(daqAlertContinueAnalysis.Name, New Decimal(CDec(0.0)), CShort(daqAlertContinueAnalysis.Width), CShort(daqAlertContinueAnalysis.Height), CShort(-1), CShort(-1))
        pr_resizeGraphic.AddControlDefaults(daqAlertCorrectionFactor.Name, New Decimal(CDec(0.0)), CShort(daqAlertCorrectionFactor.Width), CShort(daqAlertCorrectionFactor.Height), CShort(-1), CShort(-1))
        pr_resizeGraphic.AddControlDefaults(daqAlertEndAnalysis.Name, New Decimal(CDec(0.0)), CShort(daqAlertEndAnalysis.Width), CShort(daqAlertEndAnalysis.Height), CShort(-1), CShort(-1))
        pr_resizeGraphic.AddControlDefaults(daqAlertMessage.Name, New Decimal(CDec(0.0)), CShort(daqAlertMessage.Width), CShort(daqAlertMessage.Height), CShort(-1), CShort(-1))
        pr_resizeGraphic.AddControlDefaults(daqErrorMessage.Name, New Decimal(CDec(0.0)), CShort(daqErrorMessage.Width), CShort(daqErrorMessage.Height), CShort(-1), CShort(-1))
        ' The export and calibration pop-ups are recorded in the same way as the alerts above:
        ' their own width and height, with -1 for both top and left.
        pr_resizeGraphic.AddControlDefaults(daqPopUpExport.Name, New Decimal(CDec(0.0)), CShort(daqPopUpExport.Width), CShort(daqPopUpExport.Height), CShort(-1), CShort(-1))
        pr_resizeGraphic.AddControlDefaults(daqPopUpProbeCalibration.Name, New Decimal(CDec(0.0)), CShort(daqPopUpProbeCalibration.Width), CShort(daqPopUpProbeCalibration.Height), CShort(-1), CShort(-1))
        pr_resizeGraphic.AddControlDefaults(daqPopUpSelectProject.Name, New Decimal(CDec(0.0)), CShort(daqPopUpSelectProject.Width), CShort(daqPopUpSelectProject.Height), CShort(-1), CShort(-1))
        pr_resizeGraphic.AddControlDefaults(daqPopUpTemperatureCalibration.Name, New Decimal(CDec(0.0)), CShort(daqPopUpTemperatureCalibration.Width), CShort(daqPopUpTemperatureCalibration.Height), CShort(-1), CShort(-1))
        ' The graphic, note and start-analysis pop-ups follow the same pattern, and their Width
        ' and Height are read at the moment of the call.
        pr_resizeGraphic.AddControlDefaults(daqPopUpSetGraphic.Name, New Decimal(CDec(0.0)), CShort(daqPopUpSetGraphic.Width), CShort(daqPopUpSetGraphic.Height), CShort(-1), CShort(-1))
        pr_resizeGraphic.AddControlDefaults(daqPopUpSetNote.Name, New Decimal(CDec(0.0)), CShort(daqPopUpSetNote.Width), CShort(daqPopUpSetNote.Height), CShort(-1), CShort(-1))
        pr_resizeGraphic.AddControlDefaults(daqPopUpStartAnalysis.Name, New Decimal(CDec(0.0)), CShort(daqPopUpStartAnalysis.Width), CShort(daqPopUpStartAnalysis.Height), CShort(-1), CShort(-1))
        pr_resizeGraphic.AddControlDefaults(daqPopUpPassword.Name, New Decimal(CDec(0.0)), CShort(daqPopUpPassword.Width), CShort(daqPopUpPassword.Height), CShort(-1), CShort(-1))
        ' daqPopUpValue is the last registration. Any control of the form that is not listed in
        ' this method gets no entry in the rebuilt helper.
        pr_resizeGraphic.AddControlDefaults(daqPopUpValue.Name, New Decimal(CDec(0.0)), CShort(daqPopUpValue.Width), CShort(daqPopUpValue.Height), CShort(-1), CShort(-1))
    End Sub
#End Region

End Class
