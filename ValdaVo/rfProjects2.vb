' Partial designer class for a Telerik RadForm that releases the form's component container on
' disposal. It also declares the private state the rest of the class shares: database-check and
' archive worker threads, SMTP settings, and the current analysis note and identity.
Imports TeltaVan.Devices
Imports DA.Devices.Controls
Imports TeltaVan.Devices.Data
Imports DA.Communications
Imports System.Threading
Imports Telerik.WinControls.UI
Imports TeltaVan.Utilities
Imports ValdaVo.rfReport

Imports Telerik.Reporting
Imports Telerik.Reporting.Processing

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class rfProjects2
    Inherits Telerik.WinControls.UI.RadForm

    'Form esegue l'override del metodo Dispose per pulire l'elenco dei componenti.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The Finally block makes the base RadForm dispose run even if releasing the component
        ' container throws.
        Try
            ' Components are released only on an explicit dispose; when disposing is False or no
            ' container exists, only the base cleanup runs.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Richiesto da Progettazione Windows Form
    Private components As System.ComponentModel.IContainer

    'variabili private
    Private pr_dbEnabled As Boolean
    Private pr_note As String               'nota analisi corrente!
    Private pr_lastAnaId As Integer
    Private pr_lastAnaDescr As String
    Private pr_dbFunctions As daDAQDBSFunctions
    Private pr_function As String
    ''' <summary>
    ''' Because the event is Private, only code inside this class can raise it or subscribe to it.
    ''' </summary>
    Private Event OnEmail As OnEmailEventHandler
    Private pr_checkDBThread As Thread  'thread per check delle analisi in db
    Private pr_searchdata As daDAQDBSFunctions.SearchData
#Region " ************* PRIVATE DA BACK UP *************** "
    Private pr_resize As daResize
    Private pr_resizeGraphic As daResize
    Private pr_lastWindowsState As FormWindowState
#End Region
#Region " EMAIL "
    Private pr_smtpemail As String
    Private pr_smtpserver As String
    Private pr_smtplogin As String
    Private pr_smtppwd As String
    Private pr_smtpssl As Boolean
    ''' <summary>
    ''' Int16 limits the stored port to 32767.
    ''' </summary>
    Private pr_smtpport As Int16
    Private pr_notifyemail As String
#End Region
#Region " ARCHIVE "
    Private pr_archiveAnalysisThread As Thread
    Private pr_archiveProjectsThread As Thread
    Private pr_archiveIds() As Integer
    Private pr_archiveCount As Integer
    Private pr_archiveErrorsCount As Integer
    Private pr_archiveFilename As String
#End Region

End Class
