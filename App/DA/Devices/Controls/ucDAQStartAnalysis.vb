' Declares the designer-managed half of a partial Windows Forms user control that is built from
' Telerik and standard controls. Here it holds the child-control fields, six public events and the
' protected and private state fields that the other half of the class reads and writes. Dispose
' releases the designer's component container before the base control, and nothing in this half
' assigns any field or raises any event.
Namespace DA.Devices.Controls
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class ucDAQStartAnalysis
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Try/Finally makes sure the base UserControl still disposes even if disposing the
        ' component container throws.
        Try
            ' Disposing is False on the finalizer path, so managed components are released only on
            ' an explicit Dispose call.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            ' The base call runs last, after the components owned by this control are gone.
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents lets methods in the other partial half attach through Handles clauses, and
    ''' assigning a new instance to one of these fields moves those handlers to it.
    ''' </summary>
    Friend WithEvents rlSampleTypeL As Telerik.WinControls.UI.RadLabel
    Friend WithEvents rrbMCL As Telerik.WinControls.UI.RadRadioButton
    Friend WithEvents rrbSAT As Telerik.WinControls.UI.RadRadioButton
    Friend WithEvents rlProjectL As Telerik.WinControls.UI.RadLabel
    Friend WithEvents rtbSample As Telerik.WinControls.UI.RadTextBox
    Friend WithEvents rlSample As Telerik.WinControls.UI.RadLabel
    Friend WithEvents rlMessage As Telerik.WinControls.UI.RadLabel
    Friend WithEvents rcbProject As System.Windows.Forms.ComboBox
    Friend WithEvents rcbSampleType As System.Windows.Forms.ComboBox
    Friend WithEvents ttMain As System.Windows.Forms.ToolTip
    Friend WithEvents rrbMCC As Telerik.WinControls.UI.RadRadioButton
    Friend WithEvents rrbFST As Telerik.WinControls.UI.RadRadioButton
    Friend WithEvents chkMCLEndStability As System.Windows.Forms.CheckBox
    Friend WithEvents rtbIPT As Telerik.WinControls.UI.RadTextBox
    Friend WithEvents rlIPT As Telerik.WinControls.UI.RadLabel
    Friend WithEvents RadGroupBox1 As Telerik.WinControls.UI.RadGroupBox
    Friend WithEvents rlDuration As Telerik.WinControls.UI.RadLabel
    Friend WithEvents Office2010BlackTheme1 As Telerik.WinControls.Themes.Office2010BlackTheme
    Friend WithEvents pbCancel As System.Windows.Forms.PictureBox
    Friend WithEvents pbAccept As System.Windows.Forms.PictureBox
    Friend WithEvents rbGraphicSet As Telerik.WinControls.UI.RadButton
    Friend WithEvents rbNewSampleType As Telerik.WinControls.UI.RadButton
    Friend WithEvents rrbMCO As Telerik.WinControls.UI.RadRadioButton
    Friend WithEvents pbSampleType As System.Windows.Forms.PictureBox
    Friend WithEvents rbSampleTypeDelete As Telerik.WinControls.UI.RadButton
    Friend WithEvents rrbIST As Telerik.WinControls.UI.RadRadioButton
    Friend WithEvents rgbCalcium As Telerik.WinControls.UI.RadGroupBox
    Friend WithEvents rrb30 As Telerik.WinControls.UI.RadRadioButton
    Friend WithEvents rrb25 As Telerik.WinControls.UI.RadRadioButton
    Friend WithEvents rcbSubProject As System.Windows.Forms.ComboBox
    Friend WithEvents pbFreccia As System.Windows.Forms.PictureBox
    Friend WithEvents rrbDIT As Telerik.WinControls.UI.RadRadioButton

    ''' <summary>
    ''' Shadows hides any inherited member with the same name instead of overriding it, so code
    ''' holding only a base-class reference will not reach these events.
    ''' </summary>
    Public Shadows Event OnCancel As OnCancelEventHandler
    Public Shadows Event OnStart As OnStartEventHandler
    Public Shadows Event OnEditSampleType As OnEditSampleTypeEventHandler
    Public Shadows Event OnNewSampleType As OnNewSampleTypeEventHandler
    Public Shadows Event OnDeleteSampleType As OnDeleteSampleTypeEventHandler
    Public Shadows Event OnProjectChange As OnProjectChangeEventHandler

#Region " Declarations"

    ''' <summary>
    ''' String fields stay Nothing until assigned, so readers must allow for Nothing as well as
    ''' empty text.
    ''' </summary>
    Protected pr_projectText As String
    Protected pr_subprojectText As String
    Protected pr_sampleTypeText As String
    Protected pr_analysisType As String
    Protected pr_analysisTypeSampleType As DataTable
    Protected pr_sampleTime As String
    Protected pr_sampleMemories As String
    Protected pr_sampleMCLMax As String

    ''' <summary>
    ''' Kept separate from the pr_sample fields above, so the two copies of time, memories and
    ''' MCL-max text can hold different values, while the two temperatures are Decimal rather than
    ''' text.
    ''' </summary>
    Protected pr_currentSampleTime As String
    Protected pr_currentSampleMemories As String
    Protected pr_currentSampleMCLMax As String
    Protected pr_currentMCCTemperature As Decimal
    Protected pr_currentWorkingTemperature As Decimal

    Protected pr_read As Boolean
    Protected pr_preset As Boolean

    ''' <summary>
    ''' No array is allocated here, so it is Nothing until assigned.
    ''' </summary>
    Protected pr_codes As String()

    Protected pr_filterNames As Boolean

    ''' <summary>
    ''' Private, unlike the Protected fields, so derived controls cannot reach this table or the
    ''' fields below.
    ''' </summary>
    Private pr_sampletypesDT As DataTable

    Private pr_mclEnabled As Boolean
    Private pr_iptEnabled As Boolean

    ''' <summary>
    ''' Declared but not created here, so it is Nothing until another part assigns it.
    ''' </summary>
    Private pr_resize As TeltaVan.Utilities.daResize

    Private pr_mcoduration As String
    Private pr_mclduration As String

#End Region

End Class
End Namespace
