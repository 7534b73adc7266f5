' Telerik report that lists the samples of one analysis read from a database, and shows or hides
' the KHT measurement items and the percentage fields according to the "Type" report parameter.
' SetPaths must run before the report is rendered: it stores the paths, opens the database and
' sets pr_enabled. NeedDataSource loads rows only when that flag is set. Both SetPaths and
' NeedDataSource apply the same visibility rules, so a change to one set of rules must be repeated
' in the other.
Partial Public Class repAnalysisSamples2
    Inherits Telerik.Reporting.Report

    ''' <summary>
    ''' True only after OpenDB succeeds, so a failed open leaves the report rendering without data.
    ''' </summary>
    Protected pr_enabled As Boolean
    Protected pr_dbFunctions As TeltaVan.Devices.Data.daDAQDBSFunctions
    Protected pr_dbPath As String
    Protected pr_claristarPath As String

    Public Sub SetPaths(ByVal pDBPath As String, ByVal pClaristarPath As String)

        pr_dbPath = pDBPath
        pr_claristarPath = pClaristarPath

        ' With no data source assigned, Telerik raises NeedDataSource at render time, which is
        ' where the rows are loaded.
        Me.Report.DataSource = Nothing
        pr_enabled = False
        pr_dbFunctions = New TeltaVan.Devices.Data.daDAQDBSFunctions()
        If pr_dbFunctions.OpenDB(pr_dbPath, "", "", "", "") Then
            pr_enabled = True
        End If
        ' "SAT" shows all six items, "MCC" hides all six, and any other value hides only the four
        ' KHT items while keeping the percentage caption and value visible.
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
    Public Sub New()

        ' This call is required by the report designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
    End Sub

    Private Sub repAnalysisSamples_NeedDataSource(sender As Object, e As System.EventArgs) Handles Me.NeedDataSource

        If pr_enabled Then
            ' Parameters are read from the processing instance passed as sender, so the values in
            ' effect at render time drive visibility.
            If (TryCast(sender, Telerik.Reporting.Processing.Report)).Parameters("Type").Value = "SAT" Then
                Me.InKHTMeasureData.Visible = True
                Me.OutKHTMeasureData.Visible = True
                Me.ana_cam_conduttivitaConKHTCaptionTextBox.Visible = True
                Me.ana_cam_conduttivitaSenzaKHTCaptionTextBox.Visible = True
                Me.txtCaptionPerc.Visible = True
                Me.txtPerc.Visible = True
            ElseIf (TryCast(sender, Telerik.Reporting.Processing.Report)).Parameters("Type").Value = "MCC" Then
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

            Dim tSamplesDataTable As DataTable, tAllSamples As DataTable
            Dim tAnalysisId As Integer

            tAllSamples = Nothing

            ' CType raises an exception when the Id parameter value cannot be converted to
            ' Integer.
            tAnalysisId = CType((TryCast(sender, Telerik.Reporting.Processing.Report)).Parameters("Id").Value, Integer)

            tSamplesDataTable = pr_dbFunctions.GetAnalysisSamples(tAnalysisId, tAllSamples)
            ' Rows are bound to the processing instance rather than to the report definition.
            TryCast(sender, Telerik.Reporting.Processing.Report).DataSource = tSamplesDataTable

        End If
    End Sub


End Class
