Partial Class RfPanel
    Inherits Telerik.WinControls.UI.RadForm

    Friend WithEvents ColumnHeader1 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader2 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader3 As System.Windows.Forms.ColumnHeader
    Friend WithEvents rcbDispenser As Telerik.WinControls.UI.RadCheckBox
    Friend WithEvents rbPasswdC As Telerik.WinControls.UI.RadButton
    Friend WithEvents rbDefault As Telerik.WinControls.UI.RadButton
    Friend WithEvents rbCounterReset As Telerik.WinControls.UI.RadButton
    Friend WithEvents rbTemperatureCalibration As Telerik.WinControls.UI.RadButton
    Friend WithEvents rlConfiguration As Telerik.WinControls.UI.RadLabel
    Friend WithEvents daqAlertMessage As DA.Devices.Controls.ucMessage
    Friend WithEvents daqAlertEndAnalysis As DA.Devices.Controls.ucMessage
    Friend WithEvents rlStatusStep As Telerik.WinControls.UI.RadLabel
    Friend WithEvents daqPopUpPassword As DA.Devices.Controls.ucText
    Friend WithEvents ttMain As System.Windows.Forms.ToolTip
    Friend WithEvents rpBattery As Telerik.WinControls.UI.RadPanel
    Friend WithEvents rlVolt As Telerik.WinControls.UI.RadLabel
    Friend WithEvents rlBattery As Telerik.WinControls.UI.RadLabel
    Friend WithEvents ubBattery As DA.Devices.Controls.ucBattery
    Friend WithEvents pbBluetooth As System.Windows.Forms.PictureBox
    Friend WithEvents rlProbeLife As Telerik.WinControls.UI.RadLabel
    Friend WithEvents daqPopUpText As DA.Devices.Controls.ucText
    Friend WithEvents daqEmails As DA.Devices.Controls.ucDAQEmails
    Friend WithEvents daqErrorMessage As DA.Devices.Controls.ucErrorMessage
    Friend WithEvents rlTimeWaited As Telerik.WinControls.UI.RadLabel
    Friend WithEvents rcbDosatore2 As Telerik.WinControls.UI.RadCheckBox
    Friend WithEvents pbLightFail As System.Windows.Forms.PictureBox
    Friend WithEvents rbDefrost As Telerik.WinControls.UI.RadButton
    Friend WithEvents rbUpgrade As Telerik.WinControls.UI.RadButton
    Friend WithEvents labAdminUser As System.Windows.Forms.Label
    Friend WithEvents labAbilitazioni As System.Windows.Forms.Label
    Friend WithEvents rbUpdateTempCertificate As Telerik.WinControls.UI.RadButton
    Friend WithEvents rcbBekerClosed As Telerik.WinControls.UI.RadCheckBox
    Friend WithEvents rbTemperatureCertification As Telerik.WinControls.UI.RadButton
    Friend WithEvents rcbISTCDissolution As Telerik.WinControls.UI.RadCheckBox
    Friend WithEvents rbCheckService As Telerik.WinControls.UI.RadButton
    Friend WithEvents rbImportTempCertification As Telerik.WinControls.UI.RadButton
    Friend WithEvents cbSatMode As System.Windows.Forms.ComboBox
    Friend WithEvents pbISOKey As Telerik.WinControls.UI.RadButton
    Friend WithEvents daqWTC_CheckISOKey As DA.Devices.Controls.ucDAQWTC1_CheckISOKey
    Friend WithEvents daqWTC_CheckTermometer As DA.Devices.Controls.ucDAQWTC2_CheckTermometer
    Friend WithEvents daqWTC_CheckService As DA.Devices.Controls.ucDAQWTC3_CheckService
    Friend WithEvents daqWTC_InsDati As DA.Devices.Controls.ucDAQWTC4_InsDati
End Class
