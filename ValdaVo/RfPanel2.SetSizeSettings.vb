' Captures a snapshot of the form's layout for later scaling. A single private routine creates a
' new daResize object from a fixed 960 and the form's current height, then registers each listed
' control under its Name with a font size, width, height, top and left read from that control at
' the moment of the call. Some controls pass 0 in place of a font size, while most labels, pages,
' check boxes and list views pass their current Font.Size. Alert and pop-up controls pass -1 for
' top and left instead of their positions. Because every value is read live, the snapshot holds
' whatever geometry the controls have when the routine runs, and running it again replaces
' pr_resizeSettings with a fresh object.
Imports System.Math

Imports Telerik.WinControls
Imports Telerik.WinControls.Data
Imports Telerik.WinControls.UI
Imports Telerik.WinControls.Layouts

Imports TeltaVan.Utilities

Partial Public Class RfPanel2
    Inherits RadForm

#Region "Section variables"


#End Region

#Region "Method Section"

#Region "private"

    ''' <summary>
    ''' Takes no arguments and returns nothing; its only effect is to rebuild pr_resizeSettings.
    ''' Every AddControlDefaults call below uses the same argument order: name, font size, width,
    ''' height, top, left. Nothing is cached between calls, so the entries describe the controls as
    ''' they stand right now. If it ran after the controls had already been moved or resized, the
    ''' recorded defaults would be those changed values rather than the starting ones.
    ''' </summary>
    Private Sub prs_setSizeSettings()

        ' Assigning a new instance drops any entries registered by an earlier call, so they never
        ' pile up across calls. The first argument is the fixed 960 and the second is the form's
        ' live Height. For example, if the form is 720 pixels tall when this runs, the object is
        ' built from 960 and 720, whatever the form's actual width is at that moment.
        pr_resizeSettings = New TeltaVan.Utilities.daResize(960, Me.Height)

        ' Entries are identified by the control's Name string, not by the control object. Renaming
        ' a control later therefore leaves its recorded entry under the old name. The three
        ' containers come first, each with 0 in the font-size slot.
        pr_resizeSettings.AddControlDefaults(Me.rpPanels.Name, 0, Me.rpPanels.Width, Me.rpPanels.Height, Me.rpPanels.Top, Me.rpPanels.Left)
        pr_resizeSettings.AddControlDefaults(Me.rbControlPanel.Name, 0, Me.rbControlPanel.Width, Me.rbControlPanel.Height, Me.rbControlPanel.Top, Me.rbControlPanel.Left)
        pr_resizeSettings.AddControlDefaults(Me.rbGraphicPanel.Name, 0, Me.rbGraphicPanel.Width, Me.rbGraphicPanel.Height, Me.rbGraphicPanel.Top, Me.rbGraphicPanel.Left)

        ' Top and Left are the Windows Forms values relative to the control's own parent, not to
        ' the form. For example, a button at Top 10 inside a panel at Top 100 is recorded as 10,
        ' not 110. The same holds for every nested control below.
        pr_resizeSettings.AddControlDefaults(Me.rbParametersPanel.Name, 0, Me.rbParametersPanel.Width, Me.rbParametersPanel.Height, Me.rbParametersPanel.Top, Me.rbParametersPanel.Left)
        pr_resizeSettings.AddControlDefaults(Me.rbSettingsPanel.Name, 0, Me.rbSettingsPanel.Width, Me.rbSettingsPanel.Height, Me.rbSettingsPanel.Top, Me.rbSettingsPanel.Left)

        '-----------------------------------------------------------------------------------
        pr_resizeSettings.AddControlDefaults(Me.rbStandBy.Name, 0, Me.rbStandBy.Width, Me.rbStandBy.Height, Me.rbStandBy.Top, Me.rbStandBy.Left)
        ' These state buttons pass 0 in the font-size slot, so only their bounds are recorded.
        pr_resizeSettings.AddControlDefaults(Me.rbDefrost.Name, 0, Me.rbDefrost.Width, Me.rbDefrost.Height, Me.rbDefrost.Top, Me.rbDefrost.Left)
        pr_resizeSettings.AddControlDefaults(Me.rbOFF.Name, 0, Me.rbOFF.Width, Me.rbOFF.Height, Me.rbOFF.Top, Me.rbOFF.Left)
        ' Unlike the three buttons above it, this one passes its current Font.Size. That value is
        ' in the font's own unit, which is points unless the font was built with another unit.
        pr_resizeSettings.AddControlDefaults(Me.rbStartStopClean.Name, Me.rbStartStopClean.Font.Size, Me.rbStartStopClean.Width, Me.rbStartStopClean.Height, Me.rbStartStopClean.Top, Me.rbStartStopClean.Left)
        '-----------------------------------------------------------------------------------
        pr_resizeSettings.AddControlDefaults(Me.rlDeviceColor.Name, 0, Me.rlDeviceColor.Width, Me.rlDeviceColor.Height, Me.rlDeviceColor.Top, Me.rlDeviceColor.Left)

        '-----------------------------------------------------------------------------------
        pr_resizeSettings.AddControlDefaults(Me.rpSample.Name, Me.rpSample.Font.Size, Me.rpSample.Width, Me.rpSample.Height, Me.rpSample.Top, Me.rpSample.Left)
        ' The sample group's picture and its two scale buttons record bounds only. The rpSample
        ' page above them is the entry in this group that passes a font size.
        pr_resizeSettings.AddControlDefaults(Me.pbSample.Name, 0, Me.pbSample.Width, Me.pbSample.Height, Me.pbSample.Top, Me.pbSample.Left)
        pr_resizeSettings.AddControlDefaults(Me.rbScaleUp.Name, 0, Me.rbScaleUp.Width, Me.rbScaleUp.Height, Me.rbScaleUp.Top, Me.rbScaleUp.Left)
        pr_resizeSettings.AddControlDefaults(Me.rbScaleDown.Name, 0, Me.rbScaleDown.Width, Me.rbScaleDown.Height, Me.rbScaleDown.Top, Me.rbScaleDown.Left)

        ' Each value label and its L counterpart are registered separately, with their own font
        ' sizes and bounds, so the two can carry different defaults.
        pr_resizeSettings.AddControlDefaults(Me.rlSampleConductivity.Name, Me.rlSampleConductivity.Font.Size, Me.rlSampleConductivity.Width, Me.rlSampleConductivity.Height, Me.rlSampleConductivity.Top, Me.rlSampleConductivity.Left)
        pr_resizeSettings.AddControlDefaults(Me.rlSampleConductivityL.Name, Me.rlSampleConductivityL.Font.Size, Me.rlSampleConductivityL.Width, Me.rlSampleConductivityL.Height, Me.rlSampleConductivityL.Top, Me.rlSampleConductivityL.Left)

        ' The numbered L labels follow the same pattern; each reads its own Font.Size rather than
        ' sharing the one recorded for rlSampleConductivityL.
        pr_resizeSettings.AddControlDefaults(Me.rlSampleConductivityL1.Name, Me.rlSampleConductivityL1.Font.Size, Me.rlSampleConductivityL1.Width, Me.rlSampleConductivityL1.Height, Me.rlSampleConductivityL1.Top, Me.rlSampleConductivityL1.Left)
        pr_resizeSettings.AddControlDefaults(Me.rlSampleConductivityL2.Name, Me.rlSampleConductivityL2.Font.Size, Me.rlSampleConductivityL2.Width, Me.rlSampleConductivityL2.Height, Me.rlSampleConductivityL2.Top, Me.rlSampleConductivityL2.Left)
        pr_resizeSettings.AddControlDefaults(Me.rlSampleTemperature.Name, Me.rlSampleTemperature.Font.Size, Me.rlSampleTemperature.Width, Me.rlSampleTemperature.Height, Me.rlSampleTemperature.Top, Me.rlSampleTemperature.Left)
        pr_resizeSettings.AddControlDefaults(Me.rlSampleTemperatureL.Name, Me.rlSampleTemperatureL.Font.Size, Me.rlSampleTemperatureL.Width, Me.rlSampleTemperatureL.Height, Me.rlSampleTemperatureL.Top, Me.rlSampleTemperatureL.Left)

        ' This label passes its font size like the sample labels around it. Its geometry is read
        ' even if it is not visible at the time.
        pr_resizeSettings.AddControlDefaults(Me.labAdminUser.Name, Me.labAdminUser.Font.Size, Me.labAdminUser.Width, Me.labAdminUser.Height, Me.labAdminUser.Top, Me.labAdminUser.Left)

        ' The two check boxes record their current font size together with their bounds. This
        ' closes the sample part of the snapshot.
        pr_resizeSettings.AddControlDefaults(Me.rcbISTCDissolution.Name, Me.rcbISTCDissolution.Font.Size, Me.rcbISTCDissolution.Width, Me.rcbISTCDissolution.Height, Me.rcbISTCDissolution.Top, Me.rcbISTCDissolution.Left)
        pr_resizeSettings.AddControlDefaults(Me.rcbStabilabSimulation.Name, Me.rcbStabilabSimulation.Font.Size, Me.rcbStabilabSimulation.Width, Me.rcbStabilabSimulation.Height, Me.rcbStabilabSimulation.Top, Me.rcbStabilabSimulation.Left)
        '-----------------------------------------------------------------------------------
        pr_resizeSettings.AddControlDefaults(Me.rpBath.Name, Me.rpBath.Font.Size, Me.rpBath.Width, Me.rpBath.Height, Me.rpBath.Top, Me.rpBath.Left)

        ' A hidden control still reports Width, Height, Top and Left in Windows Forms, so
        ' recording both halves of each On/Off pair does not depend on which one is showing when
        ' this runs.
        pr_resizeSettings.AddControlDefaults(Me.pbLevelOn.Name, 0, Me.pbLevelOn.Width, Me.pbLevelOn.Height, Me.pbLevelOn.Top, Me.pbLevelOn.Left)
        pr_resizeSettings.AddControlDefaults(Me.pbLevelOff.Name, 0, Me.pbLevelOff.Width, Me.pbLevelOff.Height, Me.pbLevelOff.Top, Me.pbLevelOff.Left)

        ' Heater and cooler image pairs are recorded with 0 in the font-size slot, exactly like
        ' the level pair above.
        pr_resizeSettings.AddControlDefaults(Me.pbHeaterOn.Name, 0, Me.pbHeaterOn.Width, Me.pbHeaterOn.Height, Me.pbHeaterOn.Top, Me.pbHeaterOn.Left)
        pr_resizeSettings.AddControlDefaults(Me.pbHeaterOff.Name, 0, Me.pbHeaterOff.Width, Me.pbHeaterOff.Height, Me.pbHeaterOff.Top, Me.pbHeaterOff.Left)
        pr_resizeSettings.AddControlDefaults(Me.pbCoolerOn.Name, 0, Me.pbCoolerOn.Width, Me.pbCoolerOn.Height, Me.pbCoolerOn.Top, Me.pbCoolerOn.Left)
        pr_resizeSettings.AddControlDefaults(Me.pbCoolerOff.Name, 0, Me.pbCoolerOff.Width, Me.pbCoolerOff.Height, Me.pbCoolerOff.Top, Me.pbCoolerOff.Left)

        ' The bath temperature label and rlBathUdm pass their font sizes. This is unlike the
        ' bath's images above, which pass 0.
        pr_resizeSettings.AddControlDefaults(Me.rlBathTemperature.Name, Me.rlBathTemperature.Font.Size, Me.rlBathTemperature.Width, Me.rlBathTemperature.Height, Me.rlBathTemperature.Top, Me.rlBathTemperature.Left)
        pr_resizeSettings.AddControlDefaults(Me.rlBathUdm.Name, Me.rlBathUdm.Font.Size, Me.rlBathUdm.Width, Me.rlBathUdm.Height, Me.rlBathUdm.Top, Me.rlBathUdm.Left)


        '-----------------------------------------------------------------------------------
        pr_resizeSettings.AddControlDefaults(Me.rpBattery.Name, Me.rpBattery.Font.Size, Me.rpBattery.Width, Me.rpBattery.Height, Me.rpBattery.Top, Me.rpBattery.Left)

        ' Inside the battery page, the labels pass a font size while ubBattery passes 0, so the
        ' entries in this group mix both kinds.
        pr_resizeSettings.AddControlDefaults(Me.rlBattery.Name, Me.rlBattery.Font.Size, Me.rlBattery.Width, Me.rlBattery.Height, Me.rlBattery.Top, Me.rlBattery.Left)
        pr_resizeSettings.AddControlDefaults(Me.ubBattery.Name, 0, Me.ubBattery.Width, Me.ubBattery.Height, Me.ubBattery.Top, Me.ubBattery.Left)
        pr_resizeSettings.AddControlDefaults(Me.rlVolt.Name, Me.rlVolt.Font.Size, Me.rlVolt.Width, Me.rlVolt.Height, Me.rlVolt.Top, Me.rlVolt.Left)


        ' pbBluetooth is registered with bounds only, after the battery page's other children.
        pr_resizeSettings.AddControlDefaults(Me.pbBluetooth.Name, 0, Me.pbBluetooth.Width, Me.pbBluetooth.Height, Me.pbBluetooth.Top, Me.pbBluetooth.Left)

        '-----------------------------------------------------------------------------------
        pr_resizeSettings.AddControlDefaults(Me.rpProbe.Name, Me.rpProbe.Font.Size, Me.rpProbe.Width, Me.rpProbe.Height, Me.rpProbe.Top, Me.rpProbe.Left)

        ' The calibrate button passes 0, while the calibration message label next to it passes its
        ' font size.
        pr_resizeSettings.AddControlDefaults(Me.rbCalibrate.Name, 0, Me.rbCalibrate.Width, Me.rbCalibrate.Height, Me.rbCalibrate.Top, Me.rbCalibrate.Left)
        pr_resizeSettings.AddControlDefaults(Me.rlCalibrationMsg.Name, Me.rlCalibrationMsg.Font.Size, Me.rlCalibrationMsg.Width, Me.rlCalibrationMsg.Height, Me.rlCalibrationMsg.Top, Me.rlCalibrationMsg.Left)

        ' The probe-life progress bar passes its Font.Size, whereas utlCommunication in the status
        ' bar group passes 0. Font size is therefore not tied to the kind of control.
        pr_resizeSettings.AddControlDefaults(Me.rpbProbeLife.Name, Me.rpbProbeLife.Font.Size, Me.rpbProbeLife.Width, Me.rpbProbeLife.Height, Me.rpbProbeLife.Top, Me.rpbProbeLife.Left)
        pr_resizeSettings.AddControlDefaults(Me.rlProbeLife.Name, Me.rlProbeLife.Font.Size, Me.rlProbeLife.Width, Me.rlProbeLife.Height, Me.rlProbeLife.Top, Me.rlProbeLife.Left)

        '-----------------------------------------------------------------------------------
        pr_resizeSettings.AddControlDefaults(Me.rpStatus.Name, Me.rpStatus.Font.Size, Me.rpStatus.Width, Me.rpStatus.Height, Me.rpStatus.Top, Me.rpStatus.Left)

        ' Each status value and its L label are recorded as independent entries with their own
        ' fonts and positions.
        pr_resizeSettings.AddControlDefaults(Me.rlDeviceStatus.Name, Me.rlDeviceStatus.Font.Size, Me.rlDeviceStatus.Width, Me.rlDeviceStatus.Height, Me.rlDeviceStatus.Top, Me.rlDeviceStatus.Left)
        pr_resizeSettings.AddControlDefaults(Me.rlDeviceStatusL.Name, Me.rlDeviceStatusL.Font.Size, Me.rlDeviceStatusL.Width, Me.rlDeviceStatusL.Height, Me.rlDeviceStatusL.Top, Me.rlDeviceStatusL.Left)
        pr_resizeSettings.AddControlDefaults(Me.rlCommandStatus.Name, Me.rlCommandStatus.Font.Size, Me.rlCommandStatus.Width, Me.rlCommandStatus.Height, Me.rlCommandStatus.Top, Me.rlCommandStatus.Left)
        pr_resizeSettings.AddControlDefaults(Me.rlCommandStatusL.Name, Me.rlCommandStatusL.Font.Size, Me.rlCommandStatusL.Width, Me.rlCommandStatusL.Height, Me.rlCommandStatusL.Top, Me.rlCommandStatusL.Left)

        ' Six precipitation labels follow, in value/L pairs whose order inside each pair varies.
        ' Each call reads only its own control, so the values stored for a name do not depend on
        ' its neighbour.
        pr_resizeSettings.AddControlDefaults(Me.rlPrecipitationL.Name, Me.rlPrecipitationL.Font.Size, Me.rlPrecipitationL.Width, Me.rlPrecipitationL.Height, Me.rlPrecipitationL.Top, Me.rlPrecipitationL.Left)
        pr_resizeSettings.AddControlDefaults(Me.rlPrecipitation.Name, Me.rlPrecipitation.Font.Size, Me.rlPrecipitation.Width, Me.rlPrecipitation.Height, Me.rlPrecipitation.Top, Me.rlPrecipitation.Left)
        pr_resizeSettings.AddControlDefaults(Me.rlPrecipitation4L.Name, Me.rlPrecipitation4L.Font.Size, Me.rlPrecipitation4L.Width, Me.rlPrecipitation4L.Height, Me.rlPrecipitation4L.Top, Me.rlPrecipitation4L.Left)
        pr_resizeSettings.AddControlDefaults(Me.rlPrecipitation4.Name, Me.rlPrecipitation4.Font.Size, Me.rlPrecipitation4.Width, Me.rlPrecipitation4.Height, Me.rlPrecipitation4.Top, Me.rlPrecipitation4.Left)
        pr_resizeSettings.AddControlDefaults(Me.rlPrecipitation24.Name, Me.rlPrecipitation24.Font.Size, Me.rlPrecipitation24.Width, Me.rlPrecipitation24.Height, Me.rlPrecipitation24.Top, Me.rlPrecipitation24.Left)
        pr_resizeSettings.AddControlDefaults(Me.rlPrecipitation24L.Name, Me.rlPrecipitation24L.Font.Size, Me.rlPrecipitation24L.Width, Me.rlPrecipitation24L.Height, Me.rlPrecipitation24L.Top, Me.rlPrecipitation24L.Left)

        ' The INF pair is recorded the same way as the precipitation pairs above it.
        pr_resizeSettings.AddControlDefaults(Me.rlPrecipitationINFL.Name, Me.rlPrecipitationINFL.Font.Size, Me.rlPrecipitationINFL.Width, Me.rlPrecipitationINFL.Height, Me.rlPrecipitationINFL.Top, Me.rlPrecipitationINFL.Left)
        pr_resizeSettings.AddControlDefaults(Me.rlPrecipitationINF.Name, Me.rlPrecipitationINF.Font.Size, Me.rlPrecipitationINF.Width, Me.rlPrecipitationINF.Height, Me.rlPrecipitationINF.Top, Me.rlPrecipitationINF.Left)

        ' rlStatusStep is the last entry of the status page and passes its font size.
        pr_resizeSettings.AddControlDefaults(Me.rlStatusStep.Name, Me.rlStatusStep.Font.Size, Me.rlStatusStep.Width, Me.rlStatusStep.Height, Me.rlStatusStep.Top, Me.rlStatusStep.Left)


        '----------------------------------------------------------------------------------------
        pr_resizeSettings.AddControlDefaults(Me.dagGraphic.Name, 0, Me.dagGraphic.Width, Me.dagGraphic.Height, Me.dagGraphic.Top, Me.dagGraphic.Left)
        ' dagGraphic records bounds only, while dhcGraphic also records its Font.Size, so the two
        ' graphic controls get different kinds of entry.
        pr_resizeSettings.AddControlDefaults(Me.dhcGraphic.Name, Me.dhcGraphic.Font.Size, Me.dhcGraphic.Width, Me.dhcGraphic.Height, Me.dhcGraphic.Top, Me.dhcGraphic.Left)

        '----------------------------------------------------------------------------------------
        pr_resizeSettings.AddControlDefaults(Me.rpStatusBar.Name, Me.rpStatusBar.Font.Size, Me.rpStatusBar.Width, Me.rpStatusBar.Height, Me.rpStatusBar.Top, Me.rpStatusBar.Left)

        ' utlCommunication passes 0, while the two status bar controls after it pass their font
        ' sizes.
        pr_resizeSettings.AddControlDefaults(Me.utlCommunication.Name, 0, Me.utlCommunication.Width, Me.utlCommunication.Height, Me.utlCommunication.Top, Me.utlCommunication.Left)
        pr_resizeSettings.AddControlDefaults(Me.rlTimeWaited.Name, Me.rlTimeWaited.Font.Size, Me.rlTimeWaited.Width, Me.rlTimeWaited.Height, Me.rlTimeWaited.Top, Me.rlTimeWaited.Left)
        ' The progress bar's font size is captured here, just as it is for rpbProbeLife on the
        ' probe page.
        pr_resizeSettings.AddControlDefaults(Me.rpbProgress.Name, Me.rpbProgress.Font.Size, Me.rpbProgress.Width, Me.rpbProgress.Height, Me.rpbProgress.Top, Me.rpbProgress.Left)


        '-------------------response buttons-----------------------------------
        pr_resizeSettings.AddControlDefaults(Me.rbGraphicSet.Name, 0, Me.rbGraphicSet.Width, Me.rbGraphicSet.Height, Me.rbGraphicSet.Top, Me.rbGraphicSet.Left)
        ' The response buttons pass 0, so only their width, height, top and left are stored.
        pr_resizeSettings.AddControlDefaults(Me.rbNotes.Name, 0, Me.rbNotes.Width, Me.rbNotes.Height, Me.rbNotes.Top, Me.rbNotes.Left)
        pr_resizeSettings.AddControlDefaults(Me.rbReport.Name, 0, Me.rbReport.Width, Me.rbReport.Height, Me.rbReport.Top, Me.rbReport.Left)

        '-------------------RadPageViewPage  rpParameters-----------------------------------
        pr_resizeSettings.AddControlDefaults(Me.rpParameters.Name, Me.rpParameters.Font.Size, Me.rpParameters.Width, Me.rpParameters.Height, Me.rpParameters.Top, Me.rpParameters.Left)
        ' On the parameters page, both list views and their label pass Font.Size, so their text
        ' size is captured along with their bounds.
        pr_resizeSettings.AddControlDefaults(Me.lvParameters.Name, Me.lvParameters.Font.Size, Me.lvParameters.Width, Me.lvParameters.Height, Me.lvParameters.Top, Me.lvParameters.Left)
        pr_resizeSettings.AddControlDefaults(Me.rlParameters.Name, Me.rlParameters.Font.Size, Me.rlParameters.Width, Me.rlParameters.Height, Me.rlParameters.Top, Me.rlParameters.Left)
        pr_resizeSettings.AddControlDefaults(Me.lvReadOnlyPars.Name, Me.lvReadOnlyPars.Font.Size, Me.lvReadOnlyPars.Width, Me.lvReadOnlyPars.Height, Me.lvReadOnlyPars.Top, Me.lvReadOnlyPars.Left)

        ' Parameter check boxes each pass their own current font size and bounds.
        pr_resizeSettings.AddControlDefaults(Me.rcbBekerClosed.Name, Me.rcbBekerClosed.Font.Size, Me.rcbBekerClosed.Width, Me.rcbBekerClosed.Height, Me.rcbBekerClosed.Top, Me.rcbBekerClosed.Left)
        pr_resizeSettings.AddControlDefaults(Me.rcbFreezerON.Name, Me.rcbFreezerON.Font.Size, Me.rcbFreezerON.Width, Me.rcbFreezerON.Height, Me.rcbFreezerON.Top, Me.rcbFreezerON.Left)
        pr_resizeSettings.AddControlDefaults(Me.rcbAcceptFC.Name, Me.rcbAcceptFC.Font.Size, Me.rcbAcceptFC.Width, Me.rcbAcceptFC.Height, Me.rcbAcceptFC.Top, Me.rcbAcceptFC.Left)

        ' Three more check boxes on the same page are registered exactly like the first three.
        pr_resizeSettings.AddControlDefaults(Me.rcbAutomaticOutON.Name, Me.rcbAutomaticOutON.Font.Size, Me.rcbAutomaticOutON.Width, Me.rcbAutomaticOutON.Height, Me.rcbAutomaticOutON.Top, Me.rcbAutomaticOutON.Left)
        pr_resizeSettings.AddControlDefaults(Me.rcbMCLFC.Name, Me.rcbMCLFC.Font.Size, Me.rcbMCLFC.Width, Me.rcbMCLFC.Height, Me.rcbMCLFC.Top, Me.rcbMCLFC.Left)
        pr_resizeSettings.AddControlDefaults(Me.rcbMCLAutoScale.Name, Me.rcbMCLAutoScale.Font.Size, Me.rcbMCLAutoScale.Width, Me.rcbMCLAutoScale.Height, Me.rcbMCLAutoScale.Top, Me.rcbMCLAutoScale.Left)

        ' rcbExportON and rcbCSVON finish the parameters page, with font sizes included.
        pr_resizeSettings.AddControlDefaults(Me.rcbExportON.Name, Me.rcbExportON.Font.Size, Me.rcbExportON.Width, Me.rcbExportON.Height, Me.rcbExportON.Top, Me.rcbExportON.Left)
        pr_resizeSettings.AddControlDefaults(Me.rcbCSVON.Name, Me.rcbCSVON.Font.Size, Me.rcbCSVON.Width, Me.rcbCSVON.Height, Me.rcbCSVON.Top, Me.rcbCSVON.Left)

        '-------------------RadPageViewPage  rpSaturationMode-----------------------------------
        pr_resizeSettings.AddControlDefaults(Me.rpSaturationMode.Name, Me.rpSaturationMode.Font.Size, Me.rpSaturationMode.Width, Me.rpSaturationMode.Height, Me.rpSaturationMode.Top, Me.rpSaturationMode.Left)
        ' The saturation-mode page and its only listed control both pass their font sizes.
        pr_resizeSettings.AddControlDefaults(Me.cbSatMode.Name, Me.cbSatMode.Font.Size, Me.cbSatMode.Width, Me.cbSatMode.Height, Me.cbSatMode.Top, Me.cbSatMode.Left)

        '-------------------RadPageViewPage  rpReports-----------------------------------
        pr_resizeSettings.AddControlDefaults(Me.rpReports.Name, Me.rpReports.Font.Size, Me.rpReports.Width, Me.rpReports.Height, Me.rpReports.Top, Me.rpReports.Left)
        ' The report radio buttons capture their current font size together with their bounds.
        pr_resizeSettings.AddControlDefaults(Me.rrbCellsHistory.Name, Me.rrbCellsHistory.Font.Size, Me.rrbCellsHistory.Width, Me.rrbCellsHistory.Height, Me.rrbCellsHistory.Top, Me.rrbCellsHistory.Left)
        pr_resizeSettings.AddControlDefaults(Me.rrbCalibrations.Name, Me.rrbCalibrations.Font.Size, Me.rrbCalibrations.Width, Me.rrbCalibrations.Height, Me.rrbCalibrations.Top, Me.rrbCalibrations.Left)

        ' These two buttons pass Font.Size, unlike the settings buttons that follow, which pass 0.
        pr_resizeSettings.AddControlDefaults(Me.rbReadAnalysis.Name, Me.rbReadAnalysis.Font.Size, Me.rbReadAnalysis.Width, Me.rbReadAnalysis.Height, Me.rbReadAnalysis.Top, Me.rbReadAnalysis.Left)
        pr_resizeSettings.AddControlDefaults(Me.rbUpgrade.Name, Me.rbUpgrade.Font.Size, Me.rbUpgrade.Width, Me.rbUpgrade.Height, Me.rbUpgrade.Top, Me.rbUpgrade.Left)

        '-------------------RadPageViewPage  rpSettings-----------------------------------
        pr_resizeSettings.AddControlDefaults(Me.rbReportSelect.Name, 0, Me.rbReportSelect.Width, Me.rbReportSelect.Height, Me.rbReportSelect.Top, Me.rbReportSelect.Left)
        ' The password and report-parameter buttons record bounds only, like rbReportSelect above
        ' them.
        pr_resizeSettings.AddControlDefaults(Me.rbPasswd.Name, 0, Me.rbPasswd.Width, Me.rbPasswd.Height, Me.rbPasswd.Top, Me.rbPasswd.Left)
        pr_resizeSettings.AddControlDefaults(Me.rbChangeRepPar.Name, 0, Me.rbChangeRepPar.Width, Me.rbChangeRepPar.Height, Me.rbChangeRepPar.Top, Me.rbChangeRepPar.Left)

        '-------------------RadPageViewPage  rpSettings-----------------------------------
        pr_resizeSettings.AddControlDefaults(Me.rpSettings.Name, Me.rpSettings.Font.Size, Me.rpSettings.Width, Me.rpSettings.Height, Me.rpSettings.Top, Me.rpSettings.Left)

        ' The settings page's list view, label and check boxes all pass their font sizes. The page
        ' entry itself is registered just before them.
        pr_resizeSettings.AddControlDefaults(Me.lvConfiguration.Name, Me.lvConfiguration.Font.Size, Me.lvConfiguration.Width, Me.lvConfiguration.Height, Me.lvConfiguration.Top, Me.lvConfiguration.Left)
        pr_resizeSettings.AddControlDefaults(Me.rlConfiguration.Name, Me.rlConfiguration.Font.Size, Me.rlConfiguration.Width, Me.rlConfiguration.Height, Me.rlConfiguration.Top, Me.rlConfiguration.Left)
        pr_resizeSettings.AddControlDefaults(Me.rcbDispenser.Name, Me.rcbDispenser.Font.Size, Me.rcbDispenser.Width, Me.rcbDispenser.Height, Me.rcbDispenser.Top, Me.rcbDispenser.Left)
        ' rcbDosatore2 is registered under its name as it stands, in the same form as
        ' rcbDispenser.
        pr_resizeSettings.AddControlDefaults(Me.rcbDosatore2.Name, Me.rcbDosatore2.Font.Size, Me.rcbDosatore2.Width, Me.rcbDosatore2.Height, Me.rcbDosatore2.Top, Me.rcbDosatore2.Left)
        pr_resizeSettings.AddControlDefaults(Me.rbTemperatureCalibration.Name, Me.rbTemperatureCalibration.Font.Size, Me.rbTemperatureCalibration.Width, Me.rbTemperatureCalibration.Height, Me.rbTemperatureCalibration.Top, Me.rbTemperatureCalibration.Left)
        pr_resizeSettings.AddControlDefaults(Me.rbCounterReset.Name, Me.rbCounterReset.Font.Size, Me.rbCounterReset.Width, Me.rbCounterReset.Height, Me.rbCounterReset.Top, Me.rbCounterReset.Left)
        ' labAbilitazioni records its font size and bounds, like the other settings labels.
        pr_resizeSettings.AddControlDefaults(Me.labAbilitazioni.Name, Me.labAbilitazioni.Font.Size, Me.labAbilitazioni.Width, Me.labAbilitazioni.Height, Me.labAbilitazioni.Top, Me.labAbilitazioni.Left)


        ' The certification and service buttons on the settings page pass their font sizes, unlike
        ' the settings buttons at the top of that page.
        pr_resizeSettings.AddControlDefaults(Me.rbTemperatureCertification.Name, Me.rbTemperatureCertification.Font.Size, Me.rbTemperatureCertification.Width, Me.rbTemperatureCertification.Height, Me.rbTemperatureCertification.Top, Me.rbTemperatureCertification.Left)
        pr_resizeSettings.AddControlDefaults(Me.rbImportTempCertification.Name, Me.rbImportTempCertification.Font.Size, Me.rbImportTempCertification.Width, Me.rbImportTempCertification.Height, Me.rbImportTempCertification.Top, Me.rbImportTempCertification.Left)
        pr_resizeSettings.AddControlDefaults(Me.rbCheckService.Name, Me.rbCheckService.Font.Size, Me.rbCheckService.Width, Me.rbCheckService.Height, Me.rbCheckService.Top, Me.rbCheckService.Left)
        pr_resizeSettings.AddControlDefaults(Me.rbUpdateTempCertificate.Name, Me.rbUpdateTempCertificate.Font.Size, Me.rbUpdateTempCertificate.Width, Me.rbUpdateTempCertificate.Height, Me.rbUpdateTempCertificate.Top, Me.rbUpdateTempCertificate.Left)
        ' rbDefault is the last settings-page control in the snapshot.
        pr_resizeSettings.AddControlDefaults(Me.rbDefault.Name, Me.rbDefault.Font.Size, Me.rbDefault.Width, Me.rbDefault.Height, Me.rbDefault.Top, Me.rbDefault.Left)


        '-------------------UC_PASSWORD_CONFIRM-----------------------------------
        pr_resizeSettings.AddControlDefaults(Me.rbPasswdC.Name, 0, Me.rbPasswdC.Width, Me.rbPasswdC.Height, Me.rbPasswdC.Top, Me.rbPasswdC.Left)

        '-------------------Alerts-----------------------------------
        pr_resizeSettings.AddControlDefaults(Me.daqAlertClean.Name, 0, Me.daqAlertClean.Width, Me.daqAlertClean.Height, -1, -1)
        ' Like daqAlertClean above it, each alert passes the literal -1 in place of Top and Left,
        ' so no position is captured for these entries. Only their width and height are read from
        ' the control.
        pr_resizeSettings.AddControlDefaults(Me.daqAlertContinueAnalysis.Name, 0, Me.daqAlertContinueAnalysis.Width, Me.daqAlertContinueAnalysis.Height, -1, -1)
        pr_resizeSettings.AddControlDefaults(Me.daqAlertCorrectionFactor.Name, 0, Me.daqAlertCorrectionFactor.Width, Me.daqAlertCorrectionFactor.Height, -1, -1)
        pr_resizeSettings.AddControlDefaults(Me.daqAlertEndAnalysis.Name, 0, Me.daqAlertEndAnalysis.Width, Me.daqAlertEndAnalysis.Height, -1, -1)
        ' The message and error entries follow the same width-and-height-only pattern, with 0 for
        ' font size.
        pr_resizeSettings.AddControlDefaults(Me.daqAlertMessage.Name, 0, Me.daqAlertMessage.Width, Me.daqAlertMessage.Height, -1, -1)
        pr_resizeSettings.AddControlDefaults(Me.daqErrorMessage.Name, 0, Me.daqErrorMessage.Width, Me.daqErrorMessage.Height, -1, -1)

        '-------------------PopUps-----------------------------------
        pr_resizeSettings.AddControlDefaults(Me.daqPopUpExport.Name, 0, Me.daqPopUpExport.Width, Me.daqPopUpExport.Height, -1, -1)
        ' Each pop-up is registered the same way as the alerts: 0 for font size, the live width
        ' and height, and -1 for both top and left.
        pr_resizeSettings.AddControlDefaults(Me.daqPopUpProbeCalibration.Name, 0, Me.daqPopUpProbeCalibration.Width, Me.daqPopUpProbeCalibration.Height, -1, -1)
        pr_resizeSettings.AddControlDefaults(Me.daqPopUpSelectProject.Name, 0, Me.daqPopUpSelectProject.Width, Me.daqPopUpSelectProject.Height, -1, -1)
        pr_resizeSettings.AddControlDefaults(Me.daqPopUpTemperatureCalibration.Name, 0, Me.daqPopUpTemperatureCalibration.Width, Me.daqPopUpTemperatureCalibration.Height, -1, -1)
        pr_resizeSettings.AddControlDefaults(Me.daqPopUpSetGraphic.Name, 0, Me.daqPopUpSetGraphic.Width, Me.daqPopUpSetGraphic.Height, -1, -1)
        pr_resizeSettings.AddControlDefaults(Me.daqPopUpSetNote.Name, 0, Me.daqPopUpSetNote.Width, Me.daqPopUpSetNote.Height, -1, -1)
        pr_resizeSettings.AddControlDefaults(Me.daqPopUpStartAnalysis.Name, 0, Me.daqPopUpStartAnalysis.Width, Me.daqPopUpStartAnalysis.Height, -1, -1)
        pr_resizeSettings.AddControlDefaults(Me.daqPopUpPassword.Name, 0, Me.daqPopUpPassword.Width, Me.daqPopUpPassword.Height, -1, -1)
        ' daqPopUpValue is the last entry; nothing after it adds to pr_resizeSettings in this
        ' routine.
        pr_resizeSettings.AddControlDefaults(Me.daqPopUpValue.Name, 0, Me.daqPopUpValue.Width, Me.daqPopUpValue.Height, -1, -1)


    End Sub
#End Region


#End Region

End Class
