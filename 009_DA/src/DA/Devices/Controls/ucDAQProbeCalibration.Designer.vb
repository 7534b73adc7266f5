Namespace DA.Devices.Controls
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ucDAQProbeCalibration
    Inherits System.Windows.Forms.UserControl

    'UserControl esegue l'override del metodo Dispose per pulire l'elenco dei componenti.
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

    'Richiesto da Progettazione Windows Form
    Private components As System.ComponentModel.IContainer

    Friend WithEvents rlMessage As Telerik.WinControls.UI.RadLabel
    Friend WithEvents ttMain As System.Windows.Forms.ToolTip
    Friend WithEvents RadGroupBox1 As Telerik.WinControls.UI.RadGroupBox
    Friend WithEvents daqValue As DA.Devices.Controls.ucValue
    Friend WithEvents Office2010BlackTheme1 As Telerik.WinControls.Themes.Office2010BlackTheme
    Friend WithEvents rpSample As Telerik.WinControls.UI.RadPanel
    Friend WithEvents pbSample As System.Windows.Forms.PictureBox
    Friend WithEvents rlSampleTemperature As Telerik.WinControls.UI.RadLabel
    Friend WithEvents rlUdm1 As Telerik.WinControls.UI.RadLabel
    Friend WithEvents rlUdm3 As Telerik.WinControls.UI.RadLabel
    Friend WithEvents rlUdm4 As Telerik.WinControls.UI.RadLabel
    Friend WithEvents rlSampleConductivity As Telerik.WinControls.UI.RadLabel
    Friend WithEvents rlUdm2 As Telerik.WinControls.UI.RadLabel
    Friend WithEvents rpLast As Telerik.WinControls.UI.RadPanel
    Friend WithEvents rlLastCalibrationDate As Telerik.WinControls.UI.RadLabel
    Friend WithEvents rpWorking As Telerik.WinControls.UI.RadPanel
    Friend WithEvents rlUdm As Telerik.WinControls.UI.RadLabel
    Friend WithEvents rlWorkingTemperature As Telerik.WinControls.UI.RadLabel
    Friend WithEvents rtbWorkingTmp As Telerik.WinControls.UI.RadTextBox
    Friend WithEvents rbSetTmp As Telerik.WinControls.UI.RadButton
    Friend WithEvents pbCancel As System.Windows.Forms.PictureBox
    Friend WithEvents pbAccept As System.Windows.Forms.PictureBox
    Friend WithEvents chkAutomaticStart As System.Windows.Forms.CheckBox
    Friend WithEvents rpSpeed As Telerik.WinControls.UI.RadPanel
    Friend WithEvents rbSpeed As Telerik.WinControls.UI.RadButton
    Friend WithEvents rlUDMSpeed As Telerik.WinControls.UI.RadLabel
    Friend WithEvents rlSpeed As Telerik.WinControls.UI.RadLabel
End Class
End Namespace
