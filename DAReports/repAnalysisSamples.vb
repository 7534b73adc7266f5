' Renders the samples of one analysis as a Telerik report, with rows read from a database.
' SetPaths must run first: it stores both paths, opens the database through a new
' daDAQDBSFunctions instance and enables loading only if OpenDB returns True. When the engine
' raises NeedDataSource, the handler applies the "Type" visibility rules and binds the table that
' GetAnalysisSamples returns for the "Id" parameter. If the database did not open, the handler
' does nothing and no data source is bound.
Imports System.Windows.Forms
Imports System.Data.SqlClient


Partial Public Class repAnalysisSamples
    Inherits Telerik.Reporting.Report
#Region "Variables"


    ''' <summary>
    ''' Set to True only by SetPaths after a successful OpenDB; NeedDataSource checks it before
    ''' touching the database.
    ''' </summary>
    Protected pr_enabled As Boolean
    ''' <summary>
    ''' SetPaths replaces this with a new instance on each call.
    ''' </summary>
    Protected pr_dbFunctions As TeltaVan.Devices.Data.daDAQDBSFunctions
    Protected pr_dbPath As String
    Protected pr_claristarPath As String

#End Region

#Region "Methods"
    Public Sub SetPaths(ByVal pDBPath As String, ByVal pClaristarPath As String)
        pr_dbPath = pDBPath
        pr_claristarPath = pClaristarPath
        ' Leaving the data source empty lets the engine raise NeedDataSource, where the rows are
        ' bound.
        Me.Report.DataSource = Nothing
        pr_enabled = False
        pr_dbFunctions = New TeltaVan.Devices.Data.daDAQDBSFunctions
        If pr_dbFunctions.OpenDB(pr_dbPath, "", "", "", "") = True Then
            pr_enabled = True
        End If

        ' "SAT" shows the KHT measure fields, their captions and the percentage; "MCC" hides all
        ' six; any other value hides the KHT items but keeps the percentage.
        If Me.ReportParameters("Type").Value = "SAT" Then
            Me.InKHTMeasureData.Visible = True
            Me.OutKHTMeasureData.Visible = True
            Me.ana_cam_conduttivitaConKHTCaptionTextBox.Visible = True
            Me.ana_cam_conduttivitaSenzaKHTCaptionTextBox.Visible = True
            Me.txtCaptionPerc.Visible = True
            Me.txtPerc.Visible = True
        ElseIf Me.ReportParameters("Type").Value = "MCC" Then
            Me.InKHTMeasureData.Visible = False
            Me.OutKHTMeasureData.Visible = False
            Me.ana_cam_conduttivitaConKHTCaptionTextBox.Visible = False
            Me.ana_cam_conduttivitaSenzaKHTCaptionTextBox.Visible = False
            Me.txtCaptionPerc.Visible = False
            Me.txtPerc.Visible = False
        Else
            Me.InKHTMeasureData.Visible = False
            Me.OutKHTMeasureData.Visible = False
            Me.ana_cam_conduttivitaConKHTCaptionTextBox.Visible = False
            Me.ana_cam_conduttivitaSenzaKHTCaptionTextBox.Visible = False
            Me.txtCaptionPerc.Visible = True
            Me.txtPerc.Visible = True
        End If
    End Sub

#End Region
Public Sub New()
    InitializeComponent()
End Sub

    Private Sub repAnalysisSamples_NeedDataSource(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.NeedDataSource
        If pr_enabled = True Then

            ' Uses the same three cases as SetPaths, read from the processing report that
            ' rendering passes as sender.
            If CType(sender, Telerik.Reporting.Processing.Report).Parameters("Type").Value = "SAT" Then
                Me.InKHTMeasureData.Visible = True
                Me.OutKHTMeasureData.Visible = True
                Me.ana_cam_conduttivitaConKHTCaptionTextBox.Visible = True
                Me.ana_cam_conduttivitaSenzaKHTCaptionTextBox.Visible = True
                Me.txtCaptionPerc.Visible = True
                Me.txtPerc.Visible = True
            ElseIf CType(sender, Telerik.Reporting.Processing.Report).Parameters("Type").Value = "MCC" Then
                Me.InKHTMeasureData.Visible = False
                Me.OutKHTMeasureData.Visible = False
                Me.ana_cam_conduttivitaConKHTCaptionTextBox.Visible = False
                Me.ana_cam_conduttivitaSenzaKHTCaptionTextBox.Visible = False
                Me.txtCaptionPerc.Visible = False
                Me.txtPerc.Visible = False
            Else
                Me.InKHTMeasureData.Visible = False
                Me.OutKHTMeasureData.Visible = False
                Me.ana_cam_conduttivitaConKHTCaptionTextBox.Visible = False
                Me.ana_cam_conduttivitaSenzaKHTCaptionTextBox.Visible = False
                Me.txtCaptionPerc.Visible = True
                Me.txtPerc.Visible = True
            End If
            

            ' CInt raises an error if the "Id" value cannot convert to an integer.
            Dim nAnalysisId As Integer = CInt(CType(sender, Telerik.Reporting.Processing.Report).Parameters("Id").Value)
            Dim dtAllSamples As DataTable = Nothing
            Dim dtSamples As DataTable = Nothing
            ' dtAllSamples goes in as Nothing and is never bound; only the returned table reaches
            ' the report.
            dtSamples = pr_dbFunctions.GetAnalysisSamples(nAnalysisId, dtAllSamples)

            ' Set on the processing instance, so it feeds this rendering.
            CType(sender, Telerik.Reporting.Processing.Report).DataSource = dtSamples

        End If

    End Sub
End Class
