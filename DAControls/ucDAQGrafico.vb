' Part of a user control that releases its designer component container when disposed and declares
' the Telerik header controls: a panel, four radio buttons, five check boxes, a sample-type
' drop-down and a legend button. It also holds the protected axis bounds, manual ranges, axis
' texts and selection flags that other parts of the class share, plus the public events it can
' raise.
Imports DA.Costanti
Imports DA.Graph

Imports Telerik.WinControls.UI
Imports DA.Utility.Functions
Imports DA.Graph.Graphic
Imports TeltaVan.Utilities
Imports TeltaVan

<Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class ucDAQGrafico
    Inherits System.Windows.Forms.UserControl

    'UserControl esegue l'override del metodo Dispose per pulire l'elenco dei componenti.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Try/Finally makes the base UserControl disposal run even if disposing the components
        ' container throws.
        Try
            ' components is Nothing when no designer components were created, and it is disposed
            ' only on an explicit Dispose, not on the finalizer path where disposing is False.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Richiesto da Progettazione Windows Form
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents lets methods in other parts of the class attach to these controls with Handles
    ''' clauses.
    ''' </summary>
    Friend WithEvents rpHeader As Telerik.WinControls.UI.RadPanel
    Friend WithEvents rrbMinicontact As Telerik.WinControls.UI.RadRadioButton
    Friend WithEvents rrbRelative As Telerik.WinControls.UI.RadRadioButton
    Friend WithEvents rrbSaturation As Telerik.WinControls.UI.RadRadioButton
    Friend WithEvents rrbDifferential As Telerik.WinControls.UI.RadRadioButton
    Friend WithEvents rcbForecast As Telerik.WinControls.UI.RadCheckBox
    Friend WithEvents rcbScaleX As Telerik.WinControls.UI.RadCheckBox
    Friend WithEvents rcbPerc As Telerik.WinControls.UI.RadCheckBox
    Friend WithEvents rddlSampleType As Telerik.WinControls.UI.RadDropDownList
    Friend WithEvents rcbScaleY As Telerik.WinControls.UI.RadCheckBox
    Friend WithEvents rcbISTC20 As Telerik.WinControls.UI.RadCheckBox
    Friend WithEvents rcbISTC4 As Telerik.WinControls.UI.RadCheckBox
    Friend WithEvents btnMoveLegend As System.Windows.Forms.Button

#Region " Declarations "

    ''' <summary>
    ''' Fixed upper bound of 16 analyses.
    ''' </summary>
    Private Const CO_MAX_ANALYSIS As Integer = 16

    'analysis
    Protected pr_numAnalysis As Object

    ' sample types
    Protected pr_sampleTypesDT As DataTable
    Protected pr_sampleTypesParametersDT As DataTable

    ''' <summary>
    ''' Axis limits are Decimal, so base-10 values keep their exact value with no binary rounding.
    ''' </summary>
    Protected pr_minX As Decimal ' min x
    Protected pr_maxX As Decimal ' max x
    Protected pr_manualStartX As Decimal
    Protected pr_manualEndX As Decimal
    Protected pr_manualStartY As Decimal
    Protected pr_manualEndY As Decimal
    Protected pr_textX As String
    Protected pr_textY As String
    Protected pr_minY As Decimal ' min y
    Protected pr_maxY As Decimal ' max y
    Protected pr_noTypeRefresh As Boolean
    Protected pr_perc As Boolean
    Protected pr_typId As Integer
    Protected pr_analysisTypeDisplay As String
    Protected pr_warning As Boolean
    Protected pr_typeIdSelected As Integer

    ''' <summary>
    ''' Each event uses a named delegate type, so subscribers must match that delegate's signature.
    ''' </summary>
    Public Event OnAnalysisClear As OnAnalysisClearEventHandler
    Public Event OnAnalysisSet As OnAnalysisSetEventHandler
    Public Event OnExtrapolationOn As OnExtrapolationOnEventHandler
    Public Event OnExtrapolationOff As OnExtrapolationOffEventHandler
    Public Event OnPercOn As OnPercOnEventHandler
    Public Event OnPercOff As OnPercOffEventHandler
    Public Event OnTypeWarning As OnTypeWarningEventHandler
    Public Event OnResizeRefresh As OnResizeRefreshEventHandler

    ''' <summary>
    ''' These are Private, unlike the Protected fields above, so derived classes cannot reach them.
    ''' </summary>
    Private pr_toggle As Boolean
    Private pr_resize As daResize
    Private pr_resize2 As daResize

#End Region

End Class
