' Captures the layout of the RfPanel form into one daResize object kept in the field
' pr_resizeGraphic, so that the form's controls can later be handled from this stored set of
' figures. The single method, prs_setSizeGraphic, sets no control property itself. It reads each
' listed control's Name, Width, Height, Top and Left, and for controls that take part in font
' handling their Font.Size, then passes them to AddControlDefaults. Every value is read at the
' moment of the call. The method therefore has to run after the designer layout exists and before
' other code alters any size, position or font, or the altered values become the recorded
' baseline.
Imports System.Management
Imports Telerik.WinControls
Imports Telerik.WinControls.UI
Imports Telerik.WinControls.Data
Imports Telerik.WinControls.Primitives

Imports System.Data.SqlClient

Imports DA.BaseServiceObjects.Objects.DeviceCollections
Imports DA.BaseServiceObjects.Objects.CommContainers
Imports DA.BaseServiceObjects.Utilities.Devices
Imports DA.BaseServiceObjects.Constants.Devices
Imports daTemp70Interfaces.Classes.DataObjects
Imports daTemp70Interfaces.Constants.Operations.DeviceSetPoints
Imports daTemp70Interfaces.Constants.Operations.Device_FastTelemetry

Imports daDeviceControls.Controls.RadControls
Imports TeltaVan.Controls.RadControls
Imports TeltaVan.Controls
Imports TeltaVan.Utilities
Imports TeltaVan.ExtensionMethods
Imports TeltaVan.TypeExtensionMethods
Imports DA.GraphicControls.Utilities
Imports daDAQGraphics.Classes.UIObjects
Imports daDAQGraphics.Controls
Imports daTemp70Interfaces
Imports daTemp70Interfaces.Classes.DataObjects.Telemetry
Imports daTemp70Interfaces.Classes.DeviceInterfaces

Imports daCheckStabMonitorClient.Classes.Media
Imports daCheckStabMonitorClient.Classes
Imports daCheckStabMonitorClient.Constants
Imports TeltaVan.Classes
Imports TeltaVan.Converters
Imports TeltaVan.Classes.Devices
Imports TeltaVan
Imports daCheckStabMonitorClient.Classes.CheckStabMonitorProgressDescr
Imports DA.BaseServiceObjects.Communications
Imports daCheckStabMonitorClient.Classes.CheckStabMonitorDevice
Imports System.ServiceModel


Partial Class RfPanel
    Inherits Telerik.WinControls.UI.RadForm

    ''' <summary>
    ''' Creates a new daResize and registers one entry per control through AddControlDefaults. Every
    ''' call uses the same argument order: name, font size, width, height, top, left. Controls with
    ''' a font entry pass their current Font.Size converted to Decimal. Others, such as pbSample,
    ''' udgGrafico and rbScaleUp, pass 0 in that slot. The pop-up controls at the end pass -1 for
    ''' both top and left, so only their size is captured. To include a new control, add one call
    ''' that follows the pattern of the nearest control of the same kind.
    ''' </summary>
    Private Sub prs_setSizeGraphic()

        ' Assigning a new instance drops any earlier daResize and everything registered in it, so
        ' a repeated call starts the baseline over instead of adding to it. The first argument is
        ' the fixed 960. The second is the form's Height at this instant, so a form already
        ' stretched to 1080 pixels would produce New daResize(960, 1080). The field is set before
        ' any registration, so an exception further down leaves it holding a partly filled object.
        pr_resizeGraphic = New daResize(960, Me.Height)


        ' The two outer containers are registered first, with 0 as the font value. In Windows
        ' Forms, Top and Left are measured from the parent's client area. Every position recorded
        ' in this method is therefore relative to the control's own container, not to the form.
        ' Moving a control into a different parent in the designer changes the numbers captured
        ' here. The empty parentheses after Width, Height, Top and Left are plain property reads.
        pr_resizeGraphic.AddControlDefaults(Me.rpPanels.Name, 0, Me.rpPanels.Width(), Me.rpPanels.Height(), Me.rpPanels.Top(), Me.rpPanels.Left())
        pr_resizeGraphic.AddControlDefaults(Me.rbControlPanel.Name, 0, Me.rbControlPanel.Width(), Me.rbControlPanel.Height(), Me.rbControlPanel.Top(), Me.rbControlPanel.Left())

        ' The three inner panels also pass 0 for the font, so only their bounds go into the
        ' baseline, like the two containers above.
        pr_resizeGraphic.AddControlDefaults(Me.rbGraphicPanel.Name, 0, Me.rbGraphicPanel.Width(), Me.rbGraphicPanel.Height(), Me.rbGraphicPanel.Top(), Me.rbGraphicPanel.Left())
        pr_resizeGraphic.AddControlDefaults(Me.rbParametersPanel.Name, 0, Me.rbParametersPanel.Width(), Me.rbParametersPanel.Height(), Me.rbParametersPanel.Top(), Me.rbParametersPanel.Left())
        pr_resizeGraphic.AddControlDefaults(Me.rbSettingsPanel.Name, 0, Me.rbSettingsPanel.Width(), Me.rbSettingsPanel.Height(), Me.rbSettingsPanel.Top(), Me.rbSettingsPanel.Left())


        ' rbStandBy, rbDefrost and rbOFF pass 0, while rbStartStopClean on the following line
        ' passes its font size. That second argument is the only thing that differs between the
        ' two kinds of call. Moving a control from one kind to the other means changing just that
        ' argument.
        pr_resizeGraphic.AddControlDefaults(Me.rbStandBy.Name, 0, Me.rbStandBy.Width(), Me.rbStandBy.Height(), Me.rbStandBy.Top(), Me.rbStandBy.Left())
        pr_resizeGraphic.AddControlDefaults(Me.rbDefrost.Name, 0, Me.rbDefrost.Width(), Me.rbDefrost.Height(), Me.rbDefrost.Top(), Me.rbDefrost.Left())
        pr_resizeGraphic.AddControlDefaults(Me.rbOFF.Name, 0, Me.rbOFF.Width(), Me.rbOFF.Height(), Me.rbOFF.Top(), Me.rbOFF.Left())
        ' Convert.ToDecimal turns the Single returned by Font.Size into a Decimal. A 9.75 point
        ' font is passed as 9.75D, and a 12 point font as 12D. Font.Size is expressed in the
        ' font's own Unit. A font defined in pixels would therefore pass a pixel count rather than
        ' a point size.
        pr_resizeGraphic.AddControlDefaults(Me.rbStartStopClean.Name, Convert.ToDecimal(Me.rbStartStopClean.Font.Size), Me.rbStartStopClean.Width(), Me.rbStartStopClean.Height(), Me.rbStartStopClean.Top(), Me.rbStartStopClean.Left())
        ' rlDeviceColor passes 0 for the font, unlike the other rl-prefixed controls further down,
        ' so no font size is recorded for it.
        pr_resizeGraphic.AddControlDefaults(Me.rlDeviceColor.Name, 0, Me.rlDeviceColor.Width(), Me.rlDeviceColor.Height(), Me.rlDeviceColor.Top(), Me.rlDeviceColor.Left())

        ' In this group, rpSample and rlStabilab pass their font sizes, while pbSample, rbScaleUp
        ' and rbScaleDown pass 0. The choice between the two kinds of entry is made control by
        ' control, not per group, so each call has to be checked on its own when editing.
        pr_resizeGraphic.AddControlDefaults(Me.rpSample.Name, Convert.ToDecimal(Me.rpSample.Font.Size), Me.rpSample.Width(), Me.rpSample.Height(), Me.rpSample.Top(), Me.rpSample.Left())
        pr_resizeGraphic.AddControlDefaults(Me.pbSample.Name, 0, Me.pbSample.Width(), Me.pbSample.Height(), Me.pbSample.Top(), Me.pbSample.Left())
        pr_resizeGraphic.AddControlDefaults(Me.rbScaleUp.Name, 0, Me.rbScaleUp.Width(), Me.rbScaleUp.Height(), Me.rbScaleUp.Top(), Me.rbScaleUp.Left())
        pr_resizeGraphic.AddControlDefaults(Me.rbScaleDown.Name, 0, Me.rbScaleDown.Width(), Me.rbScaleDown.Height(), Me.rbScaleDown.Top(), Me.rbScaleDown.Left())
        pr_resizeGraphic.AddControlDefaults(Me.rlStabilab.Name, Convert.ToDecimal(Me.rlStabilab.Font.Size), Me.rlStabilab.Width(), Me.rlStabilab.Height(), Me.rlStabilab.Top(), Me.rlStabilab.Left())

        ' Each label and its companions with an L, L1 or L2 suffix are separate controls, each
        ' with its own entry. Each call reads that control's own font size, so a font change made
        ' in the designer to only one of them is picked up here without touching the code.
        pr_resizeGraphic.AddControlDefaults(Me.rlSampleConductivity.Name, Convert.ToDecimal(Me.rlSampleConductivity.Font.Size), Me.rlSampleConductivity.Width(), Me.rlSampleConductivity.Height(), Me.rlSampleConductivity.Top(), Me.rlSampleConductivity.Left())
        pr_resizeGraphic.AddControlDefaults(Me.rlSampleConductivityL.Name, Convert.ToDecimal(Me.rlSampleConductivityL.Font.Size), Me.rlSampleConductivityL.Width(), Me.rlSampleConductivityL.Height(), Me.rlSampleConductivityL.Top(), Me.rlSampleConductivityL.Left())
        pr_resizeGraphic.AddControlDefaults(Me.rlSampleConductivityL1.Name, Convert.ToDecimal(Me.rlSampleConductivityL1.Font.Size), Me.rlSampleConductivityL1.Width(), Me.rlSampleConductivityL1.Height(), Me.rlSampleConductivityL1.Top(), Me.rlSampleConductivityL1.Left())
        pr_resizeGraphic.AddControlDefaults(Me.rlSampleConductivityL2.Name, Convert.ToDecimal(Me.rlSampleConductivityL2.Font.Size), Me.rlSampleConductivityL2.Width(), Me.rlSampleConductivityL2.Height(), Me.rlSampleConductivityL2.Top(), Me.rlSampleConductivityL2.Left())
        pr_resizeGraphic.AddControlDefaults(Me.rlSampleTemperature.Name, Convert.ToDecimal(Me.rlSampleTemperature.Font.Size), Me.rlSampleTemperature.Width(), Me.rlSampleTemperature.Height(), Me.rlSampleTemperature.Top(), Me.rlSampleTemperature.Left())
        pr_resizeGraphic.AddControlDefaults(Me.rlSampleTemperatureL.Name, Convert.ToDecimal(Me.rlSampleTemperatureL.Font.Size), Me.rlSampleTemperatureL.Width(), Me.rlSampleTemperatureL.Height(), Me.rlSampleTemperatureL.Top(), Me.rlSampleTemperatureL.Left())
        ' labAdminUser sits among the sample readouts and registers its own font size along with
        ' its bounds.
        pr_resizeGraphic.AddControlDefaults(Me.labAdminUser.Name, Convert.ToDecimal(Me.labAdminUser.Font.Size), Me.labAdminUser.Width(), Me.labAdminUser.Height(), Me.labAdminUser.Top(), Me.labAdminUser.Left())

        ' Both rcb controls pass their font sizes as well as their bounds.
        pr_resizeGraphic.AddControlDefaults(Me.rcbISTCDissolution.Name, Convert.ToDecimal(Me.rcbISTCDissolution.Font.Size), Me.rcbISTCDissolution.Width(), Me.rcbISTCDissolution.Height(), Me.rcbISTCDissolution.Top(), Me.rcbISTCDissolution.Left())
        pr_resizeGraphic.AddControlDefaults(Me.rcbStabilabSimulation.Name, Convert.ToDecimal(Me.rcbStabilabSimulation.Font.Size), Me.rcbStabilabSimulation.Width(), Me.rcbStabilabSimulation.Height(), Me.rcbStabilabSimulation.Top(), Me.rcbStabilabSimulation.Left())



        ' rpBath registers its font size. The six pb controls after it are registered one by one
        ' with 0. Each On/Off member is a distinct control with its own recorded bounds, so moving
        ' one image in the designer changes only that image's entry.
        pr_resizeGraphic.AddControlDefaults(Me.rpBath.Name, Convert.ToDecimal(Me.rpBath.Font.Size), Me.rpBath.Width(), Me.rpBath.Height(), Me.rpBath.Top(), Me.rpBath.Left())
        pr_resizeGraphic.AddControlDefaults(Me.pbLevelOn.Name, 0, Me.pbLevelOn.Width(), Me.pbLevelOn.Height(), Me.pbLevelOn.Top(), Me.pbLevelOn.Left())
        pr_resizeGraphic.AddControlDefaults(Me.pbLevelOff.Name, 0, Me.pbLevelOff.Width(), Me.pbLevelOff.Height(), Me.pbLevelOff.Top(), Me.pbLevelOff.Left())
        pr_resizeGraphic.AddControlDefaults(Me.pbHeaterOn.Name, 0, Me.pbHeaterOn.Width(), Me.pbHeaterOn.Height(), Me.pbHeaterOn.Top(), Me.pbHeaterOn.Left())
        pr_resizeGraphic.AddControlDefaults(Me.pbHeaterOff.Name, 0, Me.pbHeaterOff.Width(), Me.pbHeaterOff.Height(), Me.pbHeaterOff.Top(), Me.pbHeaterOff.Left())
        pr_resizeGraphic.AddControlDefaults(Me.pbCoolerOn.Name, 0, Me.pbCoolerOn.Width(), Me.pbCoolerOn.Height(), Me.pbCoolerOn.Top(), Me.pbCoolerOn.Left())
        pr_resizeGraphic.AddControlDefaults(Me.pbCoolerOff.Name, 0, Me.pbCoolerOff.Width(), Me.pbCoolerOff.Height(), Me.pbCoolerOff.Top(), Me.pbCoolerOff.Left())

        ' rlBathTemperature and rlBathUdm each pass their own font size, so the two may differ.
        pr_resizeGraphic.AddControlDefaults(Me.rlBathTemperature.Name, Convert.ToDecimal(Me.rlBathTemperature.Font.Size), Me.rlBathTemperature.Width(), Me.rlBathTemperature.Height(), Me.rlBathTemperature.Top(), Me.rlBathTemperature.Left())
        pr_resizeGraphic.AddControlDefaults(Me.rlBathUdm.Name, Convert.ToDecimal(Me.rlBathUdm.Font.Size), Me.rlBathUdm.Width(), Me.rlBathUdm.Height(), Me.rlBathUdm.Top(), Me.rlBathUdm.Left())

        ' In the battery group, rpBattery, rlBattery and rlVolt pass font sizes, while ubBattery
        ' and pbBluetooth, registered on the following lines, pass 0.
        pr_resizeGraphic.AddControlDefaults(Me.rpBattery.Name, Convert.ToDecimal(Me.rpBattery.Font.Size), Me.rpBattery.Width(), Me.rpBattery.Height(), Me.rpBattery.Top(), Me.rpBattery.Left())
        pr_resizeGraphic.AddControlDefaults(Me.rlBattery.Name, Convert.ToDecimal(Me.rlBattery.Font.Size), Me.rlBattery.Width(), Me.rlBattery.Height(), Me.rlBattery.Top(), Me.rlBattery.Left())
        pr_resizeGraphic.AddControlDefaults(Me.ubBattery.Name, 0, Me.ubBattery.Width(), Me.ubBattery.Height(), Me.ubBattery.Top(), Me.ubBattery.Left())
        pr_resizeGraphic.AddControlDefaults(Me.rlVolt.Name, Convert.ToDecimal(Me.rlVolt.Font.Size), Me.rlVolt.Width(), Me.rlVolt.Height(), Me.rlVolt.Top(), Me.rlVolt.Left())
        pr_resizeGraphic.AddControlDefaults(Me.pbBluetooth.Name, 0, Me.pbBluetooth.Width(), Me.pbBluetooth.Height(), Me.pbBluetooth.Top(), Me.pbBluetooth.Left())

        ' rpProbe and rlCalibrationMsg pass font sizes. rbCalibrate, between them, passes 0 and
        ' contributes only its bounds.
        pr_resizeGraphic.AddControlDefaults(Me.rpProbe.Name, Convert.ToDecimal(Me.rpProbe.Font.Size), Me.rpProbe.Width(), Me.rpProbe.Height(), Me.rpProbe.Top(), Me.rpProbe.Left())
        pr_resizeGraphic.AddControlDefaults(Me.rbCalibrate.Name, 0, Me.rbCalibrate.Width(), Me.rbCalibrate.Height(), Me.rbCalibrate.Top(), Me.rbCalibrate.Left())
        pr_resizeGraphic.AddControlDefaults(Me.rlCalibrationMsg.Name, Convert.ToDecimal(Me.rlCalibrationMsg.Font.Size), Me.rlCalibrationMsg.Width(), Me.rlCalibrationMsg.Height(), Me.rlCalibrationMsg.Top(), Me.rlCalibrationMsg.Left())

        ' rpbProbeLife reads Font.Size just as the labels do. Any control that exposes a Font
        ' property can use this form of call, whatever its kind.
        pr_resizeGraphic.AddControlDefaults(Me.rpbProbeLife.Name, Convert.ToDecimal(Me.rpbProbeLife.Font.Size), Me.rpbProbeLife.Width(), Me.rpbProbeLife.Height(), Me.rpbProbeLife.Top(), Me.rpbProbeLife.Left())
        pr_resizeGraphic.AddControlDefaults(Me.rlProbeLife.Name, Convert.ToDecimal(Me.rlProbeLife.Font.Size), Me.rlProbeLife.Width(), Me.rlProbeLife.Height(), Me.rlProbeLife.Top(), Me.rlProbeLife.Left())

        ' The status group has four labels, each paired with an L-suffixed companion. All of them,
        ' together with rpStatus, pass their own font sizes.
        pr_resizeGraphic.AddControlDefaults(Me.rpStatus.Name, Convert.ToDecimal(Me.rpStatus.Font.Size), Me.rpStatus.Width(), Me.rpStatus.Height(), Me.rpStatus.Top(), Me.rpStatus.Left())
        pr_resizeGraphic.AddControlDefaults(Me.rlDeviceStatus.Name, Convert.ToDecimal(Me.rlDeviceStatus.Font.Size), Me.rlDeviceStatus.Width(), Me.rlDeviceStatus.Height(), Me.rlDeviceStatus.Top(), Me.rlDeviceStatus.Left())
        pr_resizeGraphic.AddControlDefaults(Me.rlDeviceStatusL.Name, Convert.ToDecimal(Me.rlDeviceStatusL.Font.Size), Me.rlDeviceStatusL.Width(), Me.rlDeviceStatusL.Height(), Me.rlDeviceStatusL.Top(), Me.rlDeviceStatusL.Left())
        pr_resizeGraphic.AddControlDefaults(Me.rlCommandStatus.Name, Convert.ToDecimal(Me.rlCommandStatus.Font.Size), Me.rlCommandStatus.Width(), Me.rlCommandStatus.Height(), Me.rlCommandStatus.Top(), Me.rlCommandStatus.Left())
        pr_resizeGraphic.AddControlDefaults(Me.rlCommandStatusL.Name, Convert.ToDecimal(Me.rlCommandStatusL.Font.Size), Me.rlCommandStatusL.Width(), Me.rlCommandStatusL.Height(), Me.rlCommandStatusL.Top(), Me.rlCommandStatusL.Left())

        ' The precipitation readouts come in pairs: one control with an L suffix and one without.
        ' The listing order inside a pair is not consistent; for example, the L control comes
        ' first for rlPrecipitation and second for rlPrecipitation24. Each of these calls reads
        ' its own control's font, so the members of a pair need not share a size.
        pr_resizeGraphic.AddControlDefaults(Me.rlPrecipitationL.Name, Convert.ToDecimal(Me.rlPrecipitationL.Font.Size), Me.rlPrecipitationL.Width(), Me.rlPrecipitationL.Height(), Me.rlPrecipitationL.Top(), Me.rlPrecipitationL.Left())
        pr_resizeGraphic.AddControlDefaults(Me.rlPrecipitation.Name, Convert.ToDecimal(Me.rlPrecipitation.Font.Size), Me.rlPrecipitation.Width(), Me.rlPrecipitation.Height(), Me.rlPrecipitation.Top(), Me.rlPrecipitation.Left())
        pr_resizeGraphic.AddControlDefaults(Me.rlPrecipitation4L.Name, Convert.ToDecimal(Me.rlPrecipitation4L.Font.Size), Me.rlPrecipitation4L.Width(), Me.rlPrecipitation4L.Height(), Me.rlPrecipitation4L.Top(), Me.rlPrecipitation4L.Left())
        pr_resizeGraphic.AddControlDefaults(Me.rlPrecipitation4.Name, Convert.ToDecimal(Me.rlPrecipitation4.Font.Size), Me.rlPrecipitation4.Width(), Me.rlPrecipitation4.Height(), Me.rlPrecipitation4.Top(), Me.rlPrecipitation4.Left())
        pr_resizeGraphic.AddControlDefaults(Me.rlPrecipitation24.Name, Convert.ToDecimal(Me.rlPrecipitation24.Font.Size), Me.rlPrecipitation24.Width(), Me.rlPrecipitation24.Height(), Me.rlPrecipitation24.Top(), Me.rlPrecipitation24.Left())
        pr_resizeGraphic.AddControlDefaults(Me.rlPrecipitation24L.Name, Convert.ToDecimal(Me.rlPrecipitation24L.Font.Size), Me.rlPrecipitation24L.Width(), Me.rlPrecipitation24L.Height(), Me.rlPrecipitation24L.Top(), Me.rlPrecipitation24L.Left())
        pr_resizeGraphic.AddControlDefaults(Me.rlPrecipitationINFL.Name, Convert.ToDecimal(Me.rlPrecipitationINFL.Font.Size), Me.rlPrecipitationINFL.Width(), Me.rlPrecipitationINFL.Height(), Me.rlPrecipitationINFL.Top(), Me.rlPrecipitationINFL.Left())
        pr_resizeGraphic.AddControlDefaults(Me.rlPrecipitationINF.Name, Convert.ToDecimal(Me.rlPrecipitationINF.Font.Size), Me.rlPrecipitationINF.Width(), Me.rlPrecipitationINF.Height(), Me.rlPrecipitationINF.Top(), Me.rlPrecipitationINF.Left())


        pr_resizeGraphic.AddControlDefaults(Me.rlStatusStep.Name, Convert.ToDecimal(Me.rlStatusStep.Font.Size), Me.rlStatusStep.Width(), Me.rlStatusStep.Height(), Me.rlStatusStep.Top(), Me.rlStatusStep.Left())
        ' udgGrafico passes 0 for the font, so only its width, height and position are recorded.
        pr_resizeGraphic.AddControlDefaults(Me.udgGrafico.Name, 0, Me.udgGrafico.Width(), Me.udgGrafico.Height(), Me.udgGrafico.Top(), Me.udgGrafico.Left())
        ' rpStatusBar, rlTimeWaited and rpbProgress pass their font sizes. utlCommunication, on
        ' the following line, passes 0.
        pr_resizeGraphic.AddControlDefaults(Me.rpStatusBar.Name, Convert.ToDecimal(Me.rpStatusBar.Font.Size), Me.rpStatusBar.Width(), Me.rpStatusBar.Height(), Me.rpStatusBar.Top(), Me.rpStatusBar.Left())
        pr_resizeGraphic.AddControlDefaults(Me.utlCommunication.Name, 0, Me.utlCommunication.Width(), Me.utlCommunication.Height(), Me.utlCommunication.Top(), Me.utlCommunication.Left())
        pr_resizeGraphic.AddControlDefaults(Me.rlTimeWaited.Name, Convert.ToDecimal(Me.rlTimeWaited.Font.Size), Me.rlTimeWaited.Width(), Me.rlTimeWaited.Height(), Me.rlTimeWaited.Top(), Me.rlTimeWaited.Left())
        pr_resizeGraphic.AddControlDefaults(Me.rpbProgress.Name, Convert.ToDecimal(Me.rpbProgress.Font.Size), Me.rpbProgress.Width(), Me.rpbProgress.Height(), Me.rpbProgress.Top(), Me.rpbProgress.Left())
        ' rbGraphicSet, rbNotes and rbReport all pass 0, which matches the other rb buttons in the
        ' panel group near the top. It differs from the rb buttons on the reports and settings
        ' pages, which pass a font size.
        pr_resizeGraphic.AddControlDefaults(Me.rbGraphicSet.Name, 0, Me.rbGraphicSet.Width(), Me.rbGraphicSet.Height(), Me.rbGraphicSet.Top(), Me.rbGraphicSet.Left())
        pr_resizeGraphic.AddControlDefaults(Me.rbNotes.Name, 0, Me.rbNotes.Width(), Me.rbNotes.Height(), Me.rbNotes.Top(), Me.rbNotes.Left())
        pr_resizeGraphic.AddControlDefaults(Me.rbReport.Name, 0, Me.rbReport.Width(), Me.rbReport.Height(), Me.rbReport.Top(), Me.rbReport.Left())

        ' Both list views, lvParameters and lvReadOnlyPars, register their font sizes together
        ' with rpParameters and rlParameters.
        pr_resizeGraphic.AddControlDefaults(Me.rpParameters.Name, Convert.ToDecimal(Me.rpParameters.Font.Size), Me.rpParameters.Width(), Me.rpParameters.Height(), Me.rpParameters.Top(), Me.rpParameters.Left())
        pr_resizeGraphic.AddControlDefaults(Me.lvParameters.Name, Convert.ToDecimal(Me.lvParameters.Font.Size), Me.lvParameters.Width(), Me.lvParameters.Height(), Me.lvParameters.Top(), Me.lvParameters.Left())
        pr_resizeGraphic.AddControlDefaults(Me.rlParameters.Name, Convert.ToDecimal(Me.rlParameters.Font.Size), Me.rlParameters.Width(), Me.rlParameters.Height(), Me.rlParameters.Top(), Me.rlParameters.Left())
        pr_resizeGraphic.AddControlDefaults(Me.lvReadOnlyPars.Name, Convert.ToDecimal(Me.lvReadOnlyPars.Font.Size), Me.lvReadOnlyPars.Width(), Me.lvReadOnlyPars.Height(), Me.lvReadOnlyPars.Top(), Me.lvReadOnlyPars.Left())

        ' Each rcb control in this block passes its own font size, so the settings in the designer
        ' are captured one by one rather than taken from a shared value.
        pr_resizeGraphic.AddControlDefaults(Me.rcbBekerClosed.Name, Convert.ToDecimal(Me.rcbBekerClosed.Font.Size), Me.rcbBekerClosed.Width(), Me.rcbBekerClosed.Height(), Me.rcbBekerClosed.Top(), Me.rcbBekerClosed.Left())
        pr_resizeGraphic.AddControlDefaults(Me.rcbFreezerON.Name, Convert.ToDecimal(Me.rcbFreezerON.Font.Size), Me.rcbFreezerON.Width(), Me.rcbFreezerON.Height(), Me.rcbFreezerON.Top(), Me.rcbFreezerON.Left())
        pr_resizeGraphic.AddControlDefaults(Me.rcbAcceptFC.Name, Convert.ToDecimal(Me.rcbAcceptFC.Font.Size), Me.rcbAcceptFC.Width(), Me.rcbAcceptFC.Height(), Me.rcbAcceptFC.Top(), Me.rcbAcceptFC.Left())
        pr_resizeGraphic.AddControlDefaults(Me.rcbAutomaticOutON.Name, Convert.ToDecimal(Me.rcbAutomaticOutON.Font.Size), Me.rcbAutomaticOutON.Width(), Me.rcbAutomaticOutON.Height(), Me.rcbAutomaticOutON.Top(), Me.rcbAutomaticOutON.Left())
        pr_resizeGraphic.AddControlDefaults(Me.rcbMCLFC.Name, Convert.ToDecimal(Me.rcbMCLFC.Font.Size), Me.rcbMCLFC.Width(), Me.rcbMCLFC.Height(), Me.rcbMCLFC.Top(), Me.rcbMCLFC.Left())
        pr_resizeGraphic.AddControlDefaults(Me.rcbMCLAutoScale.Name, Convert.ToDecimal(Me.rcbMCLAutoScale.Font.Size), Me.rcbMCLAutoScale.Width(), Me.rcbMCLAutoScale.Height(), Me.rcbMCLAutoScale.Top(), Me.rcbMCLAutoScale.Left())
        pr_resizeGraphic.AddControlDefaults(Me.rcbExportON.Name, Convert.ToDecimal(Me.rcbExportON.Font.Size), Me.rcbExportON.Width(), Me.rcbExportON.Height(), Me.rcbExportON.Top(), Me.rcbExportON.Left())
        pr_resizeGraphic.AddControlDefaults(Me.rcbCSVON.Name, Convert.ToDecimal(Me.rcbCSVON.Font.Size), Me.rcbCSVON.Width(), Me.rcbCSVON.Height(), Me.rcbCSVON.Top(), Me.rcbCSVON.Left())
        ' rpSaturationMode and cbSatMode close the parameters block and also register their font
        ' sizes.
        pr_resizeGraphic.AddControlDefaults(Me.rpSaturationMode.Name, Convert.ToDecimal(Me.rpSaturationMode.Font.Size), Me.rpSaturationMode.Width(), Me.rpSaturationMode.Height(), Me.rpSaturationMode.Top(), Me.rpSaturationMode.Left())
        pr_resizeGraphic.AddControlDefaults(Me.cbSatMode.Name, Convert.ToDecimal(Me.cbSatMode.Font.Size), Me.cbSatMode.Width(), Me.cbSatMode.Height(), Me.cbSatMode.Top(), Me.cbSatMode.Left())

        ' On the reports page, rpReports, rrbCellsHistory, rrbCalibrations, rbReadAnalysis and
        ' rbUpgrade pass their font sizes.
        pr_resizeGraphic.AddControlDefaults(Me.rpReports.Name, Convert.ToDecimal(Me.rpReports.Font.Size), Me.rpReports.Width(), Me.rpReports.Height(), Me.rpReports.Top(), Me.rpReports.Left())
        pr_resizeGraphic.AddControlDefaults(Me.rrbCellsHistory.Name, Convert.ToDecimal(Me.rrbCellsHistory.Font.Size), Me.rrbCellsHistory.Width(), Me.rrbCellsHistory.Height(), Me.rrbCellsHistory.Top(), Me.rrbCellsHistory.Left())
        pr_resizeGraphic.AddControlDefaults(Me.rrbCalibrations.Name, Convert.ToDecimal(Me.rrbCalibrations.Font.Size), Me.rrbCalibrations.Width(), Me.rrbCalibrations.Height(), Me.rrbCalibrations.Top(), Me.rrbCalibrations.Left())
        pr_resizeGraphic.AddControlDefaults(Me.rbReadAnalysis.Name, Convert.ToDecimal(Me.rbReadAnalysis.Font.Size), Me.rbReadAnalysis.Width(), Me.rbReadAnalysis.Height(), Me.rbReadAnalysis.Top(), Me.rbReadAnalysis.Left())
        pr_resizeGraphic.AddControlDefaults(Me.rbUpgrade.Name, Convert.ToDecimal(Me.rbUpgrade.Font.Size), Me.rbUpgrade.Width(), Me.rbUpgrade.Height(), Me.rbUpgrade.Top(), Me.rbUpgrade.Left())
        ' rbReportSelect, rbPasswd and rbChangeRepPar pass 0, unlike rbReadAnalysis and rbUpgrade
        ' just above them in the same block.
        pr_resizeGraphic.AddControlDefaults(Me.rbReportSelect.Name, 0, Me.rbReportSelect.Width(), Me.rbReportSelect.Height(), Me.rbReportSelect.Top(), Me.rbReportSelect.Left())
        pr_resizeGraphic.AddControlDefaults(Me.rbPasswd.Name, 0, Me.rbPasswd.Width(), Me.rbPasswd.Height(), Me.rbPasswd.Top(), Me.rbPasswd.Left())
        pr_resizeGraphic.AddControlDefaults(Me.rbChangeRepPar.Name, 0, Me.rbChangeRepPar.Width(), Me.rbChangeRepPar.Height(), Me.rbChangeRepPar.Top(), Me.rbChangeRepPar.Left())

        ' In the settings block, every control from rpSettings down to rbDefault passes its own
        ' font size along with its bounds.
        pr_resizeGraphic.AddControlDefaults(Me.rpSettings.Name, Convert.ToDecimal(Me.rpSettings.Font.Size), Me.rpSettings.Width(), Me.rpSettings.Height(), Me.rpSettings.Top(), Me.rpSettings.Left())
        pr_resizeGraphic.AddControlDefaults(Me.lvConfiguration.Name, Convert.ToDecimal(Me.lvConfiguration.Font.Size), Me.lvConfiguration.Width(), Me.lvConfiguration.Height(), Me.lvConfiguration.Top(), Me.lvConfiguration.Left())
        pr_resizeGraphic.AddControlDefaults(Me.rlConfiguration.Name, Convert.ToDecimal(Me.rlConfiguration.Font.Size), Me.rlConfiguration.Width(), Me.rlConfiguration.Height(), Me.rlConfiguration.Top(), Me.rlConfiguration.Left())
        pr_resizeGraphic.AddControlDefaults(Me.rcbDispenser.Name, Convert.ToDecimal(Me.rcbDispenser.Font.Size), Me.rcbDispenser.Width(), Me.rcbDispenser.Height(), Me.rcbDispenser.Top(), Me.rcbDispenser.Left())
        pr_resizeGraphic.AddControlDefaults(Me.rcbDosatore2.Name, Convert.ToDecimal(Me.rcbDosatore2.Font.Size), Me.rcbDosatore2.Width(), Me.rcbDosatore2.Height(), Me.rcbDosatore2.Top(), Me.rcbDosatore2.Left())
        pr_resizeGraphic.AddControlDefaults(Me.rbTemperatureCalibration.Name, Convert.ToDecimal(Me.rbTemperatureCalibration.Font.Size), Me.rbTemperatureCalibration.Width(), Me.rbTemperatureCalibration.Height(), Me.rbTemperatureCalibration.Top(), Me.rbTemperatureCalibration.Left())
        pr_resizeGraphic.AddControlDefaults(Me.rbCounterReset.Name, Convert.ToDecimal(Me.rbCounterReset.Font.Size), Me.rbCounterReset.Width(), Me.rbCounterReset.Height(), Me.rbCounterReset.Top(), Me.rbCounterReset.Left())
        pr_resizeGraphic.AddControlDefaults(Me.labAbilitazioni.Name, Convert.ToDecimal(Me.labAbilitazioni.Font.Size), Me.labAbilitazioni.Width(), Me.labAbilitazioni.Height(), Me.labAbilitazioni.Top(), Me.labAbilitazioni.Left())
        pr_resizeGraphic.AddControlDefaults(Me.rbTemperatureCertification.Name, Convert.ToDecimal(Me.rbTemperatureCertification.Font.Size), Me.rbTemperatureCertification.Width(), Me.rbTemperatureCertification.Height(), Me.rbTemperatureCertification.Top(), Me.rbTemperatureCertification.Left())
        pr_resizeGraphic.AddControlDefaults(Me.rbImportTempCertification.Name, Convert.ToDecimal(Me.rbImportTempCertification.Font.Size), Me.rbImportTempCertification.Width(), Me.rbImportTempCertification.Height(), Me.rbImportTempCertification.Top(), Me.rbImportTempCertification.Left())
        pr_resizeGraphic.AddControlDefaults(Me.rbCheckService.Name, Convert.ToDecimal(Me.rbCheckService.Font.Size), Me.rbCheckService.Width(), Me.rbCheckService.Height(), Me.rbCheckService.Top(), Me.rbCheckService.Left())
        pr_resizeGraphic.AddControlDefaults(Me.rbUpdateTempCertificate.Name, Convert.ToDecimal(Me.rbUpdateTempCertificate.Font.Size), Me.rbUpdateTempCertificate.Width(), Me.rbUpdateTempCertificate.Height(), Me.rbUpdateTempCertificate.Top(), Me.rbUpdateTempCertificate.Left())
        pr_resizeGraphic.AddControlDefaults(Me.rbDefault.Name, Convert.ToDecimal(Me.rbDefault.Font.Size), Me.rbDefault.Width(), Me.rbDefault.Height(), Me.rbDefault.Top(), Me.rbDefault.Left())
        ' rbPasswdC is the one entry in the settings block that passes 0. This matches rbPasswd in
        ' the reports block.
        pr_resizeGraphic.AddControlDefaults(Me.rbPasswdC.Name, 0, Me.rbPasswdC.Width(), Me.rbPasswdC.Height(), Me.rbPasswdC.Top(), Me.rbPasswdC.Left())

        ' The pop-up controls pass 0 for the font and -1 in place of both Top and Left, so their
        ' designer position is never read; only Width and Height are taken. For example, a
        ' daqAlertClean that is 400 by 250 would be registered as (name, 0, 400, 250, -1, -1).
        pr_resizeGraphic.AddControlDefaults(Me.daqAlertClean.Name, 0, Me.daqAlertClean.Width(), Me.daqAlertClean.Height(), -1, -1)
        pr_resizeGraphic.AddControlDefaults(Me.daqAlertContinueAnalysis.Name, 0, Me.daqAlertContinueAnalysis.Width(), Me.daqAlertContinueAnalysis.Height(), -1, -1)
        pr_resizeGraphic.AddControlDefaults(Me.daqAlertCorrectionFactor.Name, 0, Me.daqAlertCorrectionFactor.Width(), Me.daqAlertCorrectionFactor.Height(), -1, -1)
        pr_resizeGraphic.AddControlDefaults(Me.daqAlertEndAnalysis.Name, 0, Me.daqAlertEndAnalysis.Width(), Me.daqAlertEndAnalysis.Height(), -1, -1)
        pr_resizeGraphic.AddControlDefaults(Me.daqAlertMessage.Name, 0, Me.daqAlertMessage.Width(), Me.daqAlertMessage.Height(), -1, -1)
        pr_resizeGraphic.AddControlDefaults(Me.daqErrorMessage.Name, 0, Me.daqErrorMessage.Width(), Me.daqErrorMessage.Height(), -1, -1)
        pr_resizeGraphic.AddControlDefaults(Me.daqPopUpExport.Name, 0, Me.daqPopUpExport.Width(), Me.daqPopUpExport.Height(), -1, -1)

        ' The second run of pop-ups follows exactly the same pattern as the alerts above: font 0,
        ' real width and height, and -1 for both position values.
        pr_resizeGraphic.AddControlDefaults(Me.daqPopUpProbeCalibration.Name, 0, Me.daqPopUpProbeCalibration.Width(), Me.daqPopUpProbeCalibration.Height(), -1, -1)
        pr_resizeGraphic.AddControlDefaults(Me.daqPopUpSelectProject.Name, 0, Me.daqPopUpSelectProject.Width(), Me.daqPopUpSelectProject.Height(), -1, -1)
        pr_resizeGraphic.AddControlDefaults(Me.daqPopUpTemperatureCalibration.Name, 0, Me.daqPopUpTemperatureCalibration.Width(), Me.daqPopUpTemperatureCalibration.Height(), -1, -1)
        pr_resizeGraphic.AddControlDefaults(Me.daqPopUpSetGraphic.Name, 0, Me.daqPopUpSetGraphic.Width(), Me.daqPopUpSetGraphic.Height(), -1, -1)
        pr_resizeGraphic.AddControlDefaults(Me.daqPopUpSetNote.Name, 0, Me.daqPopUpSetNote.Width(), Me.daqPopUpSetNote.Height(), -1, -1)
        pr_resizeGraphic.AddControlDefaults(Me.daqPopUpStartAnalysis.Name, 0, Me.daqPopUpStartAnalysis.Width(), Me.daqPopUpStartAnalysis.Height(), -1, -1)
        pr_resizeGraphic.AddControlDefaults(Me.daqPopUpPassword.Name, 0, Me.daqPopUpPassword.Width(), Me.daqPopUpPassword.Height(), -1, -1)
        ' If any control field referenced in this method is Nothing, reading its Name throws a
        ' NullReferenceException. The method then stops at that line, and pr_resizeGraphic keeps
        ' only the entries added before it, including none of those below the failing call.
        pr_resizeGraphic.AddControlDefaults(Me.daqPopUpValue.Name, 0, Me.daqPopUpValue.Width(), Me.daqPopUpValue.Height(), -1, -1)

    End Sub

End Class
