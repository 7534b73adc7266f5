Namespace DA.Devices.Controls
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ucDAQTemperatureCalibration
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

    Friend WithEvents rrbSample As Telerik.WinControls.UI.RadRadioButton
    Friend WithEvents rrbBothProbes As Telerik.WinControls.UI.RadRadioButton
    Friend WithEvents rrbBathProbe As Telerik.WinControls.UI.RadRadioButton
    Friend WithEvents daqValue As DA.Devices.Controls.ucValue
    Friend WithEvents ttMain As System.Windows.Forms.ToolTip
    Friend WithEvents RadGroupBox1 As Telerik.WinControls.UI.RadGroupBox
    Friend WithEvents timAlert As System.Windows.Forms.Timer
    Friend WithEvents pbCancel As System.Windows.Forms.PictureBox
    Friend WithEvents pbAccept As System.Windows.Forms.PictureBox
    Friend WithEvents rpWorking As Telerik.WinControls.UI.RadPanel
    Friend WithEvents rlUdm As Telerik.WinControls.UI.RadLabel
    Friend WithEvents rlWorkingTemperature As Telerik.WinControls.UI.RadLabel
    Friend WithEvents rtbWorkingTmp As Telerik.WinControls.UI.RadTextBox
    Friend WithEvents rbSetTmp As Telerik.WinControls.UI.RadButton
    Friend WithEvents rlMessage As Telerik.WinControls.UI.RadLabel
    Friend WithEvents rpSample As Telerik.WinControls.UI.RadPanel
    Friend WithEvents rlUdm2 As Telerik.WinControls.UI.RadLabel
    Friend WithEvents pbSample As System.Windows.Forms.PictureBox
    Friend WithEvents rlSampleTemperature As Telerik.WinControls.UI.RadLabel
    Friend WithEvents rpCalibration As Telerik.WinControls.UI.RadPanel
    Friend WithEvents rpBath As Telerik.WinControls.UI.RadPanel
    Friend WithEvents rlUdm3 As Telerik.WinControls.UI.RadLabel
    Friend WithEvents rlBathTemperature As Telerik.WinControls.UI.RadLabel
    Friend WithEvents rcb9 As Telerik.WinControls.UI.RadCheckBox
    Friend WithEvents rcb8 As Telerik.WinControls.UI.RadCheckBox
    Friend WithEvents rcb7 As Telerik.WinControls.UI.RadCheckBox
    Friend WithEvents rcb6 As Telerik.WinControls.UI.RadCheckBox
    Friend WithEvents rcb4 As Telerik.WinControls.UI.RadCheckBox
    Friend WithEvents rcb3 As Telerik.WinControls.UI.RadCheckBox
    Friend WithEvents rcb2 As Telerik.WinControls.UI.RadCheckBox
    Friend WithEvents rcb1 As Telerik.WinControls.UI.RadCheckBox
    Friend WithEvents rcbPuntiCert As Telerik.WinControls.UI.RadCheckBox
    Friend WithEvents rpSpeed As Telerik.WinControls.UI.RadPanel
    Friend WithEvents rbSpeed As Telerik.WinControls.UI.RadButton
    Friend WithEvents rlUDMSpeed As Telerik.WinControls.UI.RadLabel
    Friend WithEvents rlSpeed As Telerik.WinControls.UI.RadLabel
End Class
End Namespace
