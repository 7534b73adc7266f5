' Manages startup, shutdown and toolbar commands for a projects form with three grids and a chart.
' On load it sets tooltips and creates the database helper. It then opens the database and starts
' a background thread that may convert analyses behind a progress window before refreshing the
' project list. Finally it restores each grid's sorts and filters from settings, and closing saves
' them back under the same keys. Panels are shown by disabling the menu, grids and chart and are
' hidden by re-enabling them. The background thread reaches the UI only through Invoke with
' callback delegates.
Imports DA.BaseServiceObjects.Temp70
Imports TeltaVan.Devices.Data
Imports System.Drawing.Printing
Imports Telerik.Reporting
Imports Telerik.WinControls.UI.Export
Imports Telerik.WinControls.UI
Imports DA.Controls


Partial Public Class rfProjects2
    Inherits Telerik.WinControls.UI.RadForm

    Public Sub EmailError(ByVal pSubject As String, ByVal pToEmail As String, ByVal pError As String)
    End Sub

    Public Sub EmailSent(ByVal pSubject As String, ByVal pToEmail As String)

    End Sub

#Region "ROUTINES GESTIONE COMANDI FORM"
    Protected Sub prs_showAnalysisConfiguration(ByVal pAnaId As Integer)
        Dim fm As rfAnalysisConfig

        ' The filter is built by appending the integer id to the SQL-style condition; only the
        ' first returned row is loaded, and no window opens when nothing matches.
        Dim dt As DataTable = pr_dbFunctions.GetAnalysisDT("analisi.ana_id = " & pAnaId, "")
        If Not dt Is Nothing AndAlso dt.Rows.Count > 0 Then
            fm = New rfAnalysisConfig
            fm.LoadConfiguration(dt.Rows(0))
            fm.Show()
        End If
    End Sub

    Protected Sub prs_showDialog(ByRef pUC As UserControl)
        ' Returning early for an already visible control keeps show and hide paired, since
        ' prs_hideDialog re-enables the same five controls.
        If pUC.Visible Then
            Exit Sub
        End If
        ' Centres the control in the form; CInt rounds halves to even, so a height of 601 with a
        ' 200 control gives 200.5 and Top 200.
        pUC.Top = CInt((Me.Height - pUC.Height) / 2)
        pUC.Left = CInt((Me.Width - pUC.Width) / 2)
        Me.rmProjects.Enabled = False
        Me.rgvProjects.Enabled = False
        Me.rgvAnalysis.Enabled = False
        Me.rgvAnalysisSamples.Enabled = False
        Me.udgGrafico.Enabled = False
        pUC.Visible = True
    End Sub

    Protected Sub prs_hideDialog(ByRef pUC As UserControl)
        If Not pUC.Visible Then Exit Sub
        Me.rmProjects.Enabled = True
        Me.rgvProjects.Enabled = True
        Me.rgvAnalysis.Enabled = True
        Me.rgvAnalysisSamples.Enabled = True
        Me.udgGrafico.Enabled = True
        pUC.Visible = False
    End Sub

    ''' <summary>
    ''' Runs on the thread started by InitializeDB, so each UI step goes through the Invoke wrappers
    ''' below.
    ''' </summary>
    Private Sub prs_checkDBThread()
        Dim arrAnalysis As Integer()

        arrAnalysis = pr_dbFunctions.GetSATToDBConvert()

        ' Conversion runs only for more than ten pending ids, so a result of zero to ten ids, or
        ' Nothing, goes straight to refreshing the projects.
        If Not arrAnalysis Is Nothing AndAlso arrAnalysis.Length > 10 Then
            prs_showProgressForm("CONVERTING DB - WAIT PLEASE", arrAnalysis.Length)
            For i As Integer = 0 To arrAnalysis.Length - 1
                ' The value is set before each conversion, so with 12 ids the bar goes from 0 to
                ' 11 against a maximum of 12.
                prs_setProgressFormValue(i)
                pr_dbFunctions.ConvertSATdb(arrAnalysis(i))
            Next
            prs_hideProgressForm()
        End If
        ' This runs whether or not conversion happened, and it is what re-enables the form after
        ' prs_showProgressForm disabled it.
        prs_showprojectsForm()
    End Sub

    Private Sub prs_setProgressFormValue(ByVal pValue As Integer)
        ' When called from the worker thread, the call is re-issued on the UI thread; Invoke
        ' blocks the worker until the UI thread has run it.
        If Me.InvokeRequired Then
            Dim d As New SetProgressFormValueCallback(AddressOf prs_setProgressFormValue)
            Me.Invoke(d, New Object() {pValue})
        Else
            rfProgress.ProgressValue = pValue
        End If
    End Sub

    Private Sub prs_hideProgressForm()
        If Me.InvokeRequired Then
            Dim d As New HideProgressFormCallback(AddressOf prs_hideProgressForm)
            Me.Invoke(d, New Object() {})
        Else
            rfProgress.Hide()
        End If
    End Sub

    Private Sub prs_showProgressForm(ByVal pMsg As String, ByVal pMax As Integer)
        If Me.InvokeRequired Then
            Dim d As New ShowProgressFormCallback(AddressOf prs_showProgressForm)
            Me.Invoke(d, New Object() {pMsg, pMax})
        Else
            ' The form stays disabled until prs_showprojectsForm sets Enabled back to True.
            Me.Enabled = False
            rfProgress.ProgressMessage = pMsg
            rfProgress.ProgressMax = pMax
            rfProgress.ProgressValue = 0
            rfProgress.Show()
        End If
    End Sub

    Private Sub prs_showprojectsForm()
        If Me.InvokeRequired Then
            Dim d As New ShowProjectsFormCallback(AddressOf prs_showprojectsForm)
            Me.Invoke(d)
        Else
            Me.Enabled = True
            Me.Focus()
            Call prs_refreshProjects(False)
        End If
    End Sub

    Private Sub InitializeDB(ByVal pPath As String)
        ' Any open database is closed first so the helper never holds two connections.
        If pr_dbEnabled Then pr_dbFunctions.CloseDB()

        ' pr_dbEnabled becomes True only when OpenDB succeeds, yet the check thread below is
        ' started either way.
        If pr_dbFunctions.OpenDB(pPath, "", "", "", "") Then pr_dbEnabled = True

        ' The thread's Invoke calls cannot run until the UI thread is free, so during Load they
        ' wait for the rest of the load sequence.
        pr_checkDBThread = New System.Threading.Thread(AddressOf Me.prs_checkDBThread)
        pr_checkDBThread.Start()

    End Sub

    Private Sub rfProjects_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' These six keys must match the ones read in rfProjects_Load, including the differing
        ' spellings SampleSorts and SamplesFilters.
        RabInfo.SaveSetting("ProjectsSorts", DASorts.SortSerialize(Me.rgvProjects.SortDescriptors))
        RabInfo.SaveSetting("AnalysisSorts", DASorts.SortSerialize(Me.rgvAnalysis.SortDescriptors))
        RabInfo.SaveSetting("SampleSorts", DASorts.SortSerialize(Me.rgvAnalysisSamples.SortDescriptors))
        RabInfo.SaveSetting("ProjectsFilters", DAFilters.FilterSerialize(Me.rgvProjects.FilterDescriptors))
        RabInfo.SaveSetting("AnalysisFilters", DAFilters.FilterSerialize(Me.rgvAnalysis.FilterDescriptors))
        RabInfo.SaveSetting("SamplesFilters", DAFilters.FilterSerialize(Me.rgvAnalysisSamples.FilterDescriptors))
    End Sub

    Private Sub rfProjects_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim magic As Boolean
        Dim dbPath As String
        Dim sorts As String
        Dim ok As Boolean

        pr_dbEnabled = False

        Me.ttMain.SetToolTip(rbClear, My.Resources.TT_ClearGraphic)
        Me.ttMain.SetToolTip(rbGraphicSet, My.Resources.TT_SetGraphicParameters)
        Me.ttMain.SetToolTip(rbLogo, My.Resources.TT_SelectLogoImage)
        Me.ttMain.SetToolTip(rbMaximizeGraphic, My.Resources.TT_GraphicView)
        Me.ttMain.SetToolTip(rbNotes, My.Resources.TT_AnalysisNotes)
        Me.ttMain.SetToolTip(rbProjects, My.Resources.TT_ProjectsView)
        Me.ttMain.SetToolTip(rbReport, My.Resources.TT_AnalysisReportPreview)
        Me.ttMain.SetToolTip(rbSendEmail, My.Resources.TT_SendAnalysisReport)
        Me.ttMain.SetToolTip(rbCSV, My.Resources.TT_ExportAnalysisCSV)

        pr_dbFunctions = New daDAQDBSFunctions()
        magic = RabInfo.IsModuleEnabled("magic")
        ' When the "magic" module is enabled, the helper's AreaEnabled flag is turned off before
        ' the database is opened.
        If (magic) Then pr_dbFunctions.AreaEnabled = False

        ' Grid columns are not generated automatically, so only the columns defined at design time
        ' are shown.
        Me.rgvAnalysis.MasterTemplate.AutoGenerateColumns = False
        Me.rgvProjects.MasterTemplate.AutoGenerateColumns = False
        Me.rgvAnalysisSamples.MasterTemplate.AutoGenerateColumns = False

        dbPath = SharedFunctions.GetDBPath()
        Call Me.InitializeDB(dbPath)

        ' ok is False when the key is missing; the value then falls back to My.Settings, or to an
        ' empty string if reading that fails, and is saved so later loads find it.
        sorts = RabInfo.GetSetting("ProjectsSorts", ok)
        If Not ok Then
            Try
                sorts = My.Settings.ProjectsSorts
            Catch ex As Exception
                sorts = ""
            End Try
            RabInfo.SaveSetting("ProjectsSorts", sorts)
        End If
        Try
            ' For a String, > "" is True for any non-empty value; a rehydrate failure is
            ' swallowed, leaving the grid with whatever sorts were added before the failure.
            If sorts > "" Then DASorts.SortsRehydrate(Me.rgvProjects.SortDescriptors, sorts)
        Catch ex As Exception

        End Try

        sorts = RabInfo.GetSetting("AnalysisSorts", ok)
        If Not ok Then
            Try
                sorts = My.Settings.AnalysisSorts
            Catch ex As Exception
                sorts = ""
            End Try
            RabInfo.SaveSetting("AnalysisSorts", sorts)
        End If
        Try
            If sorts > "" Then DASorts.SortsRehydrate(Me.rgvAnalysis.SortDescriptors, sorts)
        Catch ex As Exception

        End Try

        sorts = RabInfo.GetSetting("SampleSorts", ok)
        If Not ok Then
            Try
                sorts = My.Settings.SampleSorts
            Catch ex As Exception
                sorts = ""
            End Try
            RabInfo.SaveSetting("SampleSorts", sorts)
        End If
        Try
            If sorts > "" Then DASorts.SortsRehydrate(Me.rgvAnalysisSamples.SortDescriptors, sorts)
        Catch ex As Exception

        End Try

        ' The variable sorts is reused here to hold serialized filter strings; the same
        ' fallback-and-save pattern applies to each remaining key.
        sorts = RabInfo.GetSetting("ProjectsFilters", ok)
        If Not ok Then
            Try
                sorts = My.Settings.ProjectsFilters
            Catch ex As Exception
                sorts = ""
            End Try
            RabInfo.SaveSetting("ProjectsFilters", sorts)
        End If
        Try
            If sorts > "" Then DAFilters.FiltersRehydrate(Me.rgvProjects.FilterDescriptors, sorts)
        Catch ex As Exception

        End Try

        sorts = RabInfo.GetSetting("AnalysisFilters", ok)
        If Not ok Then
            Try
                sorts = My.Settings.AnalysisFilters
            Catch ex As Exception
                sorts = ""
            End Try
            RabInfo.SaveSetting("AnalysisFilters", sorts)
        End If
        Try
            If sorts > "" Then DAFilters.FiltersRehydrate(Me.rgvAnalysis.FilterDescriptors, sorts)
        Catch ex As Exception

        End Try

        sorts = RabInfo.GetSetting("SamplesFilters", ok)
        If Not ok Then
            Try
                sorts = My.Settings.SamplesFilters
            Catch ex As Exception
                sorts = ""
            End Try
            RabInfo.SaveSetting("SamplesFilters", sorts)
        End If
        Try
            If sorts > "" Then DAFilters.FiltersRehydrate(Me.rgvAnalysisSamples.FilterDescriptors, sorts)
        Catch ex As Exception

        End Try
    End Sub

#End Region


#Region "ROUTINES GESTIONE COMANDI TOOLBAR"

#Region "MAXIMIZE BUTTON HANDLER"

    Private Sub rbMaximizeGraphic_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles rbMaximizeGraphic.Click
        ' Clicking when the graphic panel is already active does nothing; otherwise the layout is
        ' switched before the chart is resized to it.
        If pr_panelType = PanelType.GraphicPanel Then Exit Sub
        Call prs_setGraphicPanel()
        Call prs_resizeGraphic()
    End Sub

    Private Sub rbProjects_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles rbProjects.Click
        ' Mirrors rbMaximizeGraphic_Click, restoring the normal layout only when it is not already
        ' active.
        If pr_panelType = PanelType.NormalPanel Then Exit Sub
        Call prs_setNormalPanel()
        Call prs_resizeNormal()
    End Sub

#End Region

#Region "REPORT BUTTON HANDLER"

    Private Sub rbReport_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles rbReport.Click
        Dim displayMode As String
        Dim Ids As ArrayList

        Dim printerSettings As PrinterSettings
        Dim fm As RfReports
        Dim rs As Telerik.Reporting.InstanceReportSource
        Dim objReportPageSettings As Telerik.Reporting.Drawing.PageSettings

        Try
            Ids = Me.udgGrafico.AnalysisIds

            ' With no analyses on the chart, no report is built and no window opens.
            If (Ids.Count > 0) Then
                displayMode = Me.udgGrafico.DisplayMode

                ' Percentage mode maps the chart's mode to its percentage counterpart, so "MCO"
                ' becomes "MCP" and "REL" becomes "REP"; any other mode passes through unchanged.
                If (Me.udgGrafico.PercentageMode) Then
                    If (displayMode = "MCO") Then
                        displayMode = "MCP"
                    ElseIf (displayMode = "REL") Then
                        displayMode = "REP"
                    End If
                End If

                fm = New RfReports()
                rs = New Telerik.Reporting.InstanceReportSource

                rs.ReportDocument = New repAnalysis2

                ' The source is assigned to the viewer before its parameters are filled in;
                ' RefreshReport below is what renders the report with them.
                fm.rpvReports.ReportSource = rs
                rs.Parameters.Add(New Telerik.Reporting.Parameter("Ids", Ids))
                rs.Parameters.Add(New Telerik.Reporting.Parameter("typId", Me.udgGrafico.SampleTypeId))
                rs.Parameters.Add(New Telerik.Reporting.Parameter("DisplayType", displayMode))
                rs.Parameters.Add(New Telerik.Reporting.Parameter("DisplayForecast", Me.udgGrafico.DisplayForecast))
                rs.Parameters.Add(New Telerik.Reporting.Parameter("AutomaticX", Me.udgGrafico.AutomaticScaleX))
                rs.Parameters.Add(New Telerik.Reporting.Parameter("AutomaticY", Me.udgGrafico.AutomaticScaleY))
                rs.Parameters.Add(New Telerik.Reporting.Parameter("Extrapolation", ""))
                rs.Parameters.Add(New Telerik.Reporting.Parameter("FilterPointsCount", pr_filterPointsCount))
                ' The legend position is copied from the on-screen chart so the report matches
                ' what the user sees.
                rs.Parameters.Add(New Telerik.Reporting.Parameter("LegendPosition", Me.udgGrafico.ugGraphic.rchGraphic.Legend.Appearance.Position.AlignedPosition))
                printerSettings = New PrinterSettings()
                ' Margins are in hundredths of an inch in left, right, top, bottom order, giving
                ' 0.59 inch on the left and 0.39 inch elsewhere.
                printerSettings.DefaultPageSettings.Margins = New Margins(59, 39, 39, 39)
                objReportPageSettings = New Telerik.Reporting.Drawing.PageSettings(printerSettings.DefaultPageSettings, printerSettings)
                fm.rpvReports.Report.PageSettings = objReportPageSettings
                fm.rpvReports.RefreshReport()
                fm.Show()
            End If

        Catch ex As Exception
            ' Any failure while building the report is shown to the user as a critical message
            ' instead of propagating.
            MsgBox(ex.Message, MsgBoxStyle.Critical)
        End Try

    End Sub

#End Region
#Region "NOTES BUTTON HANDLER"
    Private Sub rbNotes_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbNotes.Click
        ' The notes popup opens only after an analysis id greater than zero has been recorded, and
        ' it is pre-filled with that analysis's description and current note.
        If pr_lastAnaId <= 0 Then Exit Sub
        Me.daqPopUpSetNote.SetSampleName(pr_lastAnaDescr)
        Me.daqPopUpSetNote.SetParameter(pr_note)
        Call Me.prs_showDialog(Me.daqPopUpSetNote)
    End Sub
#End Region

#Region "LOGO BUTTON HANDLER"

    Private Sub rbLogo_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles rbLogo.Click

        ofdLogo.Filter = My.Resources.G_rbLogoClickLogoFilter
        ofdLogo.CheckFileExists = True
        If ofdLogo.ShowDialog <> Windows.Forms.DialogResult.OK Then
            Exit Sub
        End If
        ' Only files ending in .gif, in any letter case, are copied; other files chosen in the
        ' dialog are silently ignored.
        If LCase(ofdLogo.FileName).EndsWith(".gif") Then
            Try
                ' GetDirectoryName strips the last folder from CommonAppDataPath, so logo.gif goes
                ' one level above it and overwrites any existing copy.
                System.IO.File.Copy(ofdLogo.FileName, System.IO.Path.Combine(System.IO.Path.GetDirectoryName(System.Windows.Forms.Application.CommonAppDataPath), "logo.gif"), True)
            Catch ex As Exception
                MsgBox(My.Resources.G_rbLogoClickMsgBox & ex.Message, MsgBoxStyle.Critical)
            End Try
        End If
    End Sub

#End Region

#Region "CLEAR BUTTON HANDLER"
    Private Sub rbClear_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles rbClear.Click
        ' The chart is cleared first, and ISTCDisplay is then switched off.
        Me.udgGrafico.GraphicClear()
        Me.udgGrafico.ISTCDisplay = False
    End Sub


#End Region
#End Region

End Class
