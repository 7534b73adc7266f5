' Holds the designer-side half of a WinForms user control: the Telerik and standard WinForms
' controls kept as WithEvents fields, a Dispose override that releases the designer's component
' container, and a small set of private state fields alongside two public events. WithEvents lets
' Handles clauses anywhere in the partial class bind to these controls, and the private fields
' carry state shared with the rest of the class.
Imports TeltaVan.Utilities

Namespace DA.Devices.Controls
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class ucDAQSetGraphic
    Inherits System.Windows.Forms.UserControl

    'UserControl esegue l'override del metodo Dispose per pulire l'elenco dei componenti.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The Try/Finally makes sure the base Dispose still runs even if disposing the component
        ' container throws.
        Try
            ' Components are released only on explicit disposal (disposing True), not on the
            ' finalizer path, and components stays Nothing when the designer added nothing to it.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            ' The base call tears down the control itself, including its handle and child
            ' controls, so it must always run last.
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Richiesto da Progettazione Windows Form
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Being WithEvents, assigning a new instance to any of these fields moves Handles-based
    ''' handlers onto that instance, and Friend exposes them to the whole assembly.
    ''' </summary>
    Friend WithEvents rtbXMin As Telerik.WinControls.UI.RadTextBox
    Friend WithEvents rlXMin As Telerik.WinControls.UI.RadLabel
    Friend WithEvents rlMessage As Telerik.WinControls.UI.RadLabel
    Friend WithEvents rtbYRef1 As Telerik.WinControls.UI.RadTextBox
    Friend WithEvents rtbXMax As Telerik.WinControls.UI.RadTextBox
    Friend WithEvents rlXMax As Telerik.WinControls.UI.RadLabel
    Friend WithEvents rtbYRef2 As Telerik.WinControls.UI.RadTextBox
    Friend WithEvents rtbTesto1 As Telerik.WinControls.UI.RadTextBox
    Friend WithEvents cdSet As System.Windows.Forms.ColorDialog
    Friend WithEvents rtbTesto2 As Telerik.WinControls.UI.RadTextBox
    Friend WithEvents rtbYRef3 As Telerik.WinControls.UI.RadTextBox
    Friend WithEvents rtbTesto3 As Telerik.WinControls.UI.RadTextBox
    Friend WithEvents rtbYRef4 As Telerik.WinControls.UI.RadTextBox
    Friend WithEvents rtbTesto4 As Telerik.WinControls.UI.RadTextBox
    Friend WithEvents rtbYRef5 As Telerik.WinControls.UI.RadTextBox
    Friend WithEvents ttMain As System.Windows.Forms.ToolTip
    Friend WithEvents RadGroupBox1 As Telerik.WinControls.UI.RadGroupBox
    Friend WithEvents rtbP5 As Telerik.WinControls.UI.RadTextBox
    Friend WithEvents rtbP4 As Telerik.WinControls.UI.RadTextBox
    Friend WithEvents rtbP3 As Telerik.WinControls.UI.RadTextBox
    Friend WithEvents rtbP2 As Telerik.WinControls.UI.RadTextBox
    Friend WithEvents rtbP1 As Telerik.WinControls.UI.RadTextBox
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
    ''' <summary>
    ''' These four colour fields are plain WinForms Labels, not Telerik RadLabels, so they use the
    ''' standard Label properties and events.
    ''' </summary>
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

#Region "Private Properties"
    ''' <summary>
    ''' These fields start at Nothing or False until other code of the class assigns them.
    ''' </summary>
    Private pr_displayMode As String
    Private pr_reserved As Boolean
    Private pr_new As Boolean
    ''' <summary>
    ''' Only code inside this class can raise these events, and subscribers attach with AddHandler
    ''' or Handles using the signatures of the two delegate types.
    ''' </summary>
    Public Event OnCancel As OnCancelEventHandler
    Public Event OnConfigure As OnConfigureEventHandler
    Private pr_analysisType As String
    Private pr_resizeSet As Boolean
    ''' <summary>
    ''' pr_resize stays Nothing until it is assigned.
    ''' </summary>
    Private pr_resize As daResize
#End Region

End Class
End Namespace
