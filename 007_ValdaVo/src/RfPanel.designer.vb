Partial Class RfPanel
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
    Friend WithEvents udgGrafico As DA.Controls.ucDAQGrafico
    Friend WithEvents daqAlertContinueAnalysis As DA.Devices.Controls.ucDAQContinueAnalysis
End Class
