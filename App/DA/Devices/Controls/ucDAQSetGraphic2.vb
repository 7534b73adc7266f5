' Declares the designer-side half of a Telerik-based Windows Forms user control: its labels, text
' boxes, picture boxes, colour labels, colour dialog, tooltip and theme fields, plus private state
' and two public events. Control fields are Friend WithEvents, so other code in the assembly can
' reach them and attach handlers. Dispose releases the shared components container before the base
' control tears itself down.
Namespace DA.Devices.Controls
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class ucDAQSetGraphic2
    Inherits System.Windows.Forms.UserControl

#Region "Declarations"
    ''' <summary>
    ''' WithEvents lets other parts of this partial class handle this control's events with Handles
    ''' clauses; renaming a field breaks those clauses.
    ''' </summary>
    Friend WithEvents rlMessage As Telerik.WinControls.UI.RadLabel

    Friend WithEvents rtbYRef2 As Telerik.WinControls.UI.RadTextBox
    Friend WithEvents rtbTesto1 As Telerik.WinControls.UI.RadTextBox
    Friend WithEvents cdSet As System.Windows.Forms.ColorDialog
    Friend WithEvents rtbTesto2 As Telerik.WinControls.UI.RadTextBox
    Friend WithEvents rtbYRef3 As Telerik.WinControls.UI.RadTextBox
    Friend WithEvents rtbTesto3 As Telerik.WinControls.UI.RadTextBox
    Friend WithEvents rtbYRef4 As Telerik.WinControls.UI.RadTextBox
    Friend WithEvents rtbTesto4 As Telerik.WinControls.UI.RadTextBox
    ''' <summary>
    ''' Container for non-visual components; it may stay Nothing, which Dispose checks for.
    ''' </summary>
    Private components As System.ComponentModel.IContainer
    Friend WithEvents ttMain As System.Windows.Forms.ToolTip
    Friend WithEvents RadGroupBox1 As Telerik.WinControls.UI.RadGroupBox
    Friend WithEvents rtbP4 As Telerik.WinControls.UI.RadTextBox
    Friend WithEvents rtbP3 As Telerik.WinControls.UI.RadTextBox
    Friend WithEvents rtbP2 As Telerik.WinControls.UI.RadTextBox
    Friend WithEvents rlP5 As Telerik.WinControls.UI.RadLabel
    Friend WithEvents pbCancel As System.Windows.Forms.PictureBox
    Friend WithEvents pbAccept As System.Windows.Forms.PictureBox
    Friend WithEvents Office2010BlackTheme1 As Telerik.WinControls.Themes.Office2010BlackTheme
    Friend WithEvents rlUdm As Telerik.WinControls.UI.RadLabel
    Friend WithEvents rtbSampleTime As Telerik.WinControls.UI.RadTextBox
    Friend WithEvents rlSampleTime As Telerik.WinControls.UI.RadLabel
    Friend WithEvents rlSampleType As Telerik.WinControls.UI.RadLabel
    Friend WithEvents rtbSampleMemories As Telerik.WinControls.UI.RadTextBox
    Friend WithEvents rlSampleMemories As Telerik.WinControls.UI.RadLabel
    Friend WithEvents rlSec As Telerik.WinControls.UI.RadLabel
    Friend WithEvents rlMemories As Telerik.WinControls.UI.RadLabel
    Friend WithEvents rlDuration As Telerik.WinControls.UI.RadLabel
    Friend WithEvents rbColor4 As System.Windows.Forms.Label
    Friend WithEvents rbColor2 As System.Windows.Forms.Label
    Friend WithEvents rbColor3 As System.Windows.Forms.Label
    Friend WithEvents rbColor1 As System.Windows.Forms.Label
    Friend WithEvents rlRangeMCL As Telerik.WinControls.UI.RadLabel
    Friend WithEvents rtbMCLDuration As Telerik.WinControls.UI.RadTextBox
    Friend WithEvents rlMCLDuration As Telerik.WinControls.UI.RadLabel
    Friend WithEvents pbSampleType As System.Windows.Forms.PictureBox
    Friend WithEvents rlAvviso As Telerik.WinControls.UI.RadLabel
    Friend WithEvents rlRangeTemp As Telerik.WinControls.UI.RadLabel
    Friend WithEvents rtbTemp As Telerik.WinControls.UI.RadTextBox
    Friend WithEvents rlTemp As Telerik.WinControls.UI.RadLabel
    ''' <summary>
    ''' Private state read and written outside the declarations shown here, so its meaning comes
    ''' from the code that uses it.
    ''' </summary>
    Private pr_displayMode As String
    Private pr_reserved As Boolean
    Private pr_new As Boolean
    ''' <summary>
    ''' Subscribers attach with AddHandler or Handles; the delegate types fix each event's argument
    ''' list.
    ''' </summary>
    Public Event OnCancel As OnCancelEventHandler
    Public Event OnConfigure As OnConfigureEventHandler
    Private pr_analysisType As String

    Private pr_resize As TeltaVan.Utilities.daResize

#End Region

    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            ' When disposing is False (finalizer path), other managed objects are left untouched,
            ' as they may already be finalized.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            ' The Finally block ensures base cleanup still runs if disposing the components
            ' throws.
            MyBase.Dispose(disposing)
        End Try
    End Sub

End Class
End Namespace
