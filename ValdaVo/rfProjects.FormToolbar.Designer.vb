Partial Class rfProjects
    Inherits Telerik.WinControls.UI.RadForm

    Friend WithEvents DesertTheme1 As Telerik.WinControls.Themes.DesertTheme
    Friend WithEvents Office2010BlackTheme1 As Telerik.WinControls.Themes.Office2010BlackTheme
    Friend WithEvents rmiProjects As Telerik.WinControls.UI.RadMenuItem
    Friend WithEvents rmiAnalysis As Telerik.WinControls.UI.RadMenuItem
    Friend WithEvents rpPanels As Telerik.WinControls.UI.RadPanel
    Friend WithEvents rbClear As Telerik.WinControls.UI.RadButton
    Friend WithEvents rbReport As Telerik.WinControls.UI.RadButton
    Friend WithEvents rbGraphicSet As Telerik.WinControls.UI.RadButton
    Friend WithEvents rbNotes As Telerik.WinControls.UI.RadButton
    Friend WithEvents rbLogo As Telerik.WinControls.UI.RadButton
    Friend WithEvents rbMaximizeGraphic As Telerik.WinControls.UI.RadButton
    Friend WithEvents rbProjects As Telerik.WinControls.UI.RadButton
    Friend WithEvents labHelpAnalysis As System.Windows.Forms.Label
    Friend WithEvents labHelpProjects As System.Windows.Forms.Label
    Friend WithEvents rgvProjects As Telerik.WinControls.UI.RadGridView
    Friend WithEvents rgvAnalysisSamples As Telerik.WinControls.UI.RadGridView
    Friend WithEvents rgvAnalysis As Telerik.WinControls.UI.RadGridView
    Friend WithEvents udgGrafico As DA.Controls.ucDAQGrafico
    Friend WithEvents uctProject As DA.Devices.Controls.ucDAQSelectProject
    Friend WithEvents daqPopUpSetGraphic As DA.Devices.Controls.ucDAQSetGraphic
    Friend WithEvents daqPopUpSetNote As DA.Devices.Controls.ucDAQSetNote
    Friend WithEvents ofdLogo As System.Windows.Forms.OpenFileDialog
    Friend WithEvents rmiRename As Telerik.WinControls.UI.RadMenuItem
    Friend WithEvents rmiHide As Telerik.WinControls.UI.RadMenuItem
    Friend WithEvents rmiShow As Telerik.WinControls.UI.RadMenuItem
    Friend WithEvents rmiDelete As Telerik.WinControls.UI.RadMenuItem
    Friend WithEvents rmiRenameA As Telerik.WinControls.UI.RadMenuItem
    Friend WithEvents rmiViewA As Telerik.WinControls.UI.RadMenuItem
    Friend WithEvents rmiClearA As Telerik.WinControls.UI.RadMenuItem
    Friend WithEvents rmiHideA As Telerik.WinControls.UI.RadMenuItem
    Friend WithEvents rmiShowA As Telerik.WinControls.UI.RadMenuItem
    Friend WithEvents rmiDeleteA As Telerik.WinControls.UI.RadMenuItem
    Friend WithEvents rmiChangeProject As Telerik.WinControls.UI.RadMenuItem
    Friend WithEvents daqAlertMessage As DA.Devices.Controls.ucMessage
    Friend WithEvents ttMain As System.Windows.Forms.ToolTip
    Friend WithEvents rmiRefresh As Telerik.WinControls.UI.RadMenuItem
    Friend WithEvents rbSendEmail As Telerik.WinControls.UI.RadButton
    Friend WithEvents uctDescription As DA.Devices.Controls.ucValue
    Friend WithEvents daqEmails As DA.Devices.Controls.ucDAQEmails

End Class
