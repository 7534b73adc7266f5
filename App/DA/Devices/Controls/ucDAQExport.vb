' Holds the designer-managed half of a user control: two public events, a private resize helper
' field, the Dispose override and the child control fields that designer-generated setup code
' fills in. Each control field is declared WithEvents, so Handles clauses elsewhere in the class
' attach to whichever instance the field holds. Dispose releases the designer's component
' container before the base control cleans up.
Imports TeltaVan.Utilities
Imports TeltaVan.Extensions

Namespace DA.Devices.Controls

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class ucDAQExport
    Inherits System.Windows.Forms.UserControl

#Region "  VARS "
    ''' <summary>
    ''' Handlers must match the signatures of the named delegate types, and any code holding the
    ''' control can subscribe because both events are Public.
    ''' </summary>
    Public Event OnEmailFind As OnEmailFindEventHandler
    Public Event OnSelect As OnSelectEventHandler

    ''' <summary>
    ''' Dim at class level makes this field private to the class, and it stays Nothing until
    ''' something assigns it.
    ''' </summary>
    Dim pr_resize As daResize
#End Region

    'UserControl overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Try/Finally makes sure the base Dispose still runs if disposing the container throws.
        Try
            ' A False disposing flag means the call came from finalization, where managed objects
            ' must be left alone, and components stays Nothing when the designer created no
            ' container.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            ' The base Dispose also disposes the child controls and releases the window handle.
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents ttMain As System.Windows.Forms.ToolTip
    Friend WithEvents gbMCO As System.Windows.Forms.GroupBox
    ''' <summary>
    ''' If one of these WithEvents fields is reassigned, its Handles-bound handlers move to the new
    ''' instance.
    ''' </summary>
    Friend WithEvents rrbMCOREL As Telerik.WinControls.UI.RadRadioButton
    Friend WithEvents rrbMCOMCO As Telerik.WinControls.UI.RadRadioButton
    Friend WithEvents gbSAT As System.Windows.Forms.GroupBox
    Friend WithEvents rrbSATDIF As Telerik.WinControls.UI.RadRadioButton
    Friend WithEvents rrbSATSAT As Telerik.WinControls.UI.RadRadioButton
    Friend WithEvents gbMCL As System.Windows.Forms.GroupBox
    Friend WithEvents rrbMCLREL As Telerik.WinControls.UI.RadRadioButton
    Friend WithEvents rrbMCLMCO As Telerik.WinControls.UI.RadRadioButton
    Friend WithEvents gbFST As System.Windows.Forms.GroupBox
    Friend WithEvents rrbSATREL As Telerik.WinControls.UI.RadRadioButton

    Friend WithEvents rrbSATMCO As Telerik.WinControls.UI.RadRadioButton
    Friend WithEvents rrbFSTREL As Telerik.WinControls.UI.RadRadioButton
    Friend WithEvents rrbFSTMCO As Telerik.WinControls.UI.RadRadioButton
    Friend WithEvents rrbMCCREL As Telerik.WinControls.UI.RadRadioButton
    Friend WithEvents rrbMCCMCO As Telerik.WinControls.UI.RadRadioButton
    Friend WithEvents gbCAL As System.Windows.Forms.GroupBox
    ''' <summary>
    ''' These four checkboxes share their three-letter codes with the group boxes, but none uses the
    ''' MCC code that the autoscale set further down includes.
    ''' </summary>
    Friend WithEvents chkMCOPerc As System.Windows.Forms.CheckBox
    Friend WithEvents chkSATPerc As System.Windows.Forms.CheckBox
    Friend WithEvents chkMCLPerc As System.Windows.Forms.CheckBox
    Friend WithEvents chkFSTPerc As System.Windows.Forms.CheckBox
    Friend WithEvents RadGroupBox1 As Telerik.WinControls.UI.RadGroupBox
    ''' <summary>
    ''' The email text boxes, picture boxes and buttons come in matched sets numbered 1 to 5.
    ''' </summary>
    Friend WithEvents rtbEmail5 As Telerik.WinControls.UI.RadTextBox
    Friend WithEvents rtbEmail4 As Telerik.WinControls.UI.RadTextBox
    Friend WithEvents rtbEmail3 As Telerik.WinControls.UI.RadTextBox
    Friend WithEvents rtbEmail2 As Telerik.WinControls.UI.RadTextBox
    Friend WithEvents rtbEmail1 As Telerik.WinControls.UI.RadTextBox
    Friend WithEvents chkAttachReport As System.Windows.Forms.CheckBox
    Friend WithEvents Office2010BlackTheme1 As Telerik.WinControls.Themes.Office2010BlackTheme
    Friend WithEvents pbAccept As System.Windows.Forms.PictureBox
    Friend WithEvents rlEmail5 As System.Windows.Forms.PictureBox
    Friend WithEvents rlEmail4 As System.Windows.Forms.PictureBox
    Friend WithEvents rlEmail3 As System.Windows.Forms.PictureBox
    Friend WithEvents rlEmail2 As System.Windows.Forms.PictureBox
    Friend WithEvents rlEmail1 As System.Windows.Forms.PictureBox
    Friend WithEvents rbEmail5 As Telerik.WinControls.UI.RadButton
    Friend WithEvents rbEmail4 As Telerik.WinControls.UI.RadButton
    Friend WithEvents rbEmail3 As Telerik.WinControls.UI.RadButton
    Friend WithEvents rbEmail2 As Telerik.WinControls.UI.RadButton
    Friend WithEvents rbEmail1 As Telerik.WinControls.UI.RadButton
    ''' <summary>
    ''' Unlike the radio buttons, these three checkboxes are independent, so any combination can be
    ''' checked at once.
    ''' </summary>
    Friend WithEvents rcbCsv As Telerik.WinControls.UI.RadCheckBox
    Friend WithEvents rcbXls As Telerik.WinControls.UI.RadCheckBox
    Friend WithEvents rcbPdf As Telerik.WinControls.UI.RadCheckBox
    Friend WithEvents chkMCOAutoScale As System.Windows.Forms.CheckBox
    Friend WithEvents chkSATAutoScale As System.Windows.Forms.CheckBox
    Friend WithEvents chkMCLAutoScale As System.Windows.Forms.CheckBox
    Friend WithEvents chkFSTAutoScale As System.Windows.Forms.CheckBox
    Friend WithEvents chkMCCAutoScale As System.Windows.Forms.CheckBox
End Class
End Namespace
