Partial Class RfPanel2
    Inherits Telerik.WinControls.UI.RadForm

    Friend WithEvents daqPopUpTemperatureCalibration As DA.Devices.Controls.ucDAQTemperatureCalibration
    Friend WithEvents daqPopUpProbeCalibration As DA.Devices.Controls.ucDAQProbeCalibration
    Friend WithEvents daqPopUpSelectProject As DA.Devices.Controls.ucDAQSelectProject
    Friend WithEvents daqPopUpSetNote As DA.Devices.Controls.ucDAQSetNote
    Friend WithEvents daqPopUpStartAnalysis As DA.Devices.Controls.ucDAQStartAnalysis
    Friend WithEvents rpParameters As Telerik.WinControls.UI.RadPanel
    Friend WithEvents rpSettings As Telerik.WinControls.UI.RadPanel
    Friend WithEvents rcbCSVON As Telerik.WinControls.UI.RadCheckBox
    Friend WithEvents rcbExportON As Telerik.WinControls.UI.RadCheckBox
    Friend WithEvents rcbMCLAutoScale As Telerik.WinControls.UI.RadCheckBox
    Friend WithEvents rcbMCLFC As Telerik.WinControls.UI.RadCheckBox
    Friend WithEvents lvReadOnlyPars As System.Windows.Forms.ListView
    Friend WithEvents ColumnHeader5 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader6 As System.Windows.Forms.ColumnHeader
    Friend WithEvents rcbAcceptFC As Telerik.WinControls.UI.RadCheckBox
    Friend WithEvents rlParameters As Telerik.WinControls.UI.RadLabel
    Friend WithEvents lvParameters As System.Windows.Forms.ListView
    Friend WithEvents chSetValue As System.Windows.Forms.ColumnHeader
    Friend WithEvents chDescription As System.Windows.Forms.ColumnHeader
    Friend WithEvents chDisplayValue As System.Windows.Forms.ColumnHeader
    Friend WithEvents rcbAutomaticOutON As Telerik.WinControls.UI.RadCheckBox
    Friend WithEvents rcbFreezerON As Telerik.WinControls.UI.RadCheckBox
    Friend WithEvents rbChangeRepPar As Telerik.WinControls.UI.RadButton
    Friend WithEvents rpSaturationMode As Telerik.WinControls.UI.RadPanel
    Friend WithEvents rpReports As Telerik.WinControls.UI.RadPanel
    Friend WithEvents rbReportSelect As Telerik.WinControls.UI.RadButton
    Friend WithEvents rrbCellsHistory As Telerik.WinControls.UI.RadRadioButton
    Friend WithEvents rrbCalibrations As Telerik.WinControls.UI.RadRadioButton
    Friend WithEvents rbPasswd As Telerik.WinControls.UI.RadButton
    Friend WithEvents rbReadAnalysis As Telerik.WinControls.UI.RadButton
    Friend WithEvents lvConfiguration As System.Windows.Forms.ListView
    Friend WithEvents ColumnHeader1 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader2 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader3 As System.Windows.Forms.ColumnHeader
    Friend WithEvents rcbDispenser As Telerik.WinControls.UI.RadCheckBox
    Friend WithEvents rbPasswdC As Telerik.WinControls.UI.RadButton
    Friend WithEvents rbDefault As Telerik.WinControls.UI.RadButton
End Class
