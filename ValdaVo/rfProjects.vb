Imports TeltaVan.Devices.Data.daDAQDBSFunctions
Imports TeltaVan
Imports Telerik.WinControls

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class rfProjects
    Inherits Telerik.WinControls.UI.RadForm

    'Form esegue l'override del metodo Dispose per pulire l'elenco dei componenti.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Try/Finally makes sure the base Dispose still runs even if disposing the components
        ' throws.
        Try
            ' When disposing is False the call comes from the finalizer, and managed objects must
            ' not be touched. components stays Nothing when the designer added no components.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Richiesto da Progettazione Windows Form
    Private components As System.ComponentModel.IContainer

    Friend WithEvents rbSearch As Telerik.WinControls.UI.RadButton
    Friend WithEvents rbCSV As Telerik.WinControls.UI.RadButton
    Friend WithEvents cmsAnalisi As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents iInfo As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents rmiArchiveProjects As Telerik.WinControls.UI.RadMenuItem
    Friend WithEvents rmiArchiveAnalysis As Telerik.WinControls.UI.RadMenuItem
    Friend WithEvents rmiRestore As Telerik.WinControls.UI.RadMenuItem
    Friend WithEvents rmProjects As Telerik.WinControls.UI.RadMenu

    Private pr_dbEnabled As Boolean
    Private pr_note As String
    Private pr_lastAnaId As Integer
    Private pr_lastAnaDescr As String
    'variabile che contiene la classe utilizzata ns le funzionnalità del DB
    Private pr_dbFunctions As TeltaVan.Devices.Data.daDAQDBSFunctions
    'variabile che memorizza il n° di punti da abriviare
    'variabile che memorizza la funzione abbreviata
    Private pr_function As String
    ''' <summary>
    ''' Raised for each e-mail request; the main window queues and sends it.
    ''' </summary>
    Public Event OnEmail As OnEmailEventHandler

    ''' <summary>
    ''' This thread is not the UI thread, so code running on it must not touch the form's controls
    ''' directly. Windows Forms controls may only be used from the thread that created them.
    ''' </summary>
    Private pr_checkDBThread As System.Threading.Thread
    'var used for DB serch
    Private pr_searchdata As SearchData
    'var that memorize the aktive project
    'var used for memorize if the size of samples grid is modifed by user
    'var used for memorize the dimension and position data
    Private pr_resize As TeltaVan.Utilities.daResize
    Private pr_resizeGraphic As TeltaVan.Utilities.daResize
    Private pr_lastWindowsState As FormWindowState
    Private pr_smtpemail As String
    Private pr_smtpserver As String
    Private pr_smtplogin As String
    Private pr_smtppwd As String
    Private pr_smtpssl As Boolean
    Private pr_smtpport As Short
    Private pr_notifyemail As String

    'var usated for the archiviation of the analysis
    Private pr_archiveIds() As Integer
    Private pr_archiveCount As Integer
    Private pr_archiveErrorsCount As Integer
    Private pr_archiveFilename As String

    'Threads to archive data and to restore
    Private pr_archiveAnalysisThread As System.Threading.Thread
    Private pr_archiveProjectsThread As System.Threading.Thread

End Class
