' Runs the projects form's startup, shutdown and toolbar actions. On load it creates the database
' helper and opens the database. It then starts a worker thread that converts pending analyses
' behind a progress window before re-enabling the form and refreshing the projects list. Meanwhile
' the load goes on to restore each grid's sorts and filters from stored settings, which
' FormClosing writes back under the same keys. Worker-thread UI updates are marshalled through
' InvokeRequired and Invoke. Popup user controls are shown centered while the menu, grids and
' graphic are disabled, and the report button picks one of two report viewers for the analyses
' plotted in the graphic.
Imports TeltaVan.Devices
Imports TeltaVan.Devices.Data
Imports DA.Devices.Controls
Imports System.Threading
Imports makShareFunctions
Imports Telerik.WinControls.Data


Partial Public Class rfProjects
    Inherits Telerik.WinControls.UI.RadForm

#Region "Private variables"
#End Region
    Public Sub EmailError(ByVal pSubject As String, ByVal pToEmail As String, ByVal pError As String)

    End Sub

    Public Sub EmailSent(ByVal pSubject As String, ByVal pToEmail As String)

    End Sub

#Region "Protected Subs"
    ''' <summary>
    ''' Builds a filter expression from the id to find one analysis and opens a non-modal
    ''' configuration window loaded from its first row. If no row comes back, nothing is shown.
    ''' </summary>
    Protected Sub prs_showAnalysisConfiguration(ByVal pAnaId As Integer)
        Dim lDT As DataTable
        Dim lRFA As rfAnalysisConfig
        lDT = pr_dbFunctions.GetAnalysisDT("analisi.ana_id = " & pAnaId, "")
        If lDT IsNot Nothing AndAlso lDT.Rows.Count > 0 Then
            lRFA = New rfAnalysisConfig
            lRFA.LoadConfiguration(lDT.Rows(0))
            lRFA.Show()
        End If
    End Sub

#End Region

#Region "Events and delegate definition"

#End Region

#Region "Protected Subs"


    ''' <summary>
    ''' Returns early if the control is already visible, so a second call neither re-centers it nor
    ''' repeats the disabling. Centering divides with "/", which yields a Double that is rounded
    ''' when assigned. For example, a form 600 high and a control 201 high give 199.5, which rounds
    ''' to 200. The controls disabled here must match the ones prs_hideDialog re-enables, or some
    ''' will stay locked after the popup closes.
    ''' </summary>
    Protected Sub prs_showDialog(ByRef pUC As UserControl)
        If pUC.Visible Then Exit Sub

        pUC.Top = (Me.Height - pUC.Height) / 2
        pUC.Left = (Me.Width - pUC.Width) / 2
        rmProjects.Enabled = False
        rgvProjects.Enabled = False
        rgvAnalysis.Enabled = False
        rgvAnalysisSamples.Enabled = False
        udgGrafico.Enabled = False
        pUC.Visible = True
    End Sub
    ''' <summary>
    ''' Undoes prs_showDialog by re-enabling the same menu, grids and graphic. It does nothing when
    ''' the control is already hidden.
    ''' </summary>
    Protected Sub prs_hideDialog(ByRef pUC As UserControl)
        If Not pUC.Visible Then Exit Sub

        rmProjects.Enabled = True
        rgvProjects.Enabled = True
        rgvAnalysis.Enabled = True
        rgvAnalysisSamples.Enabled = True
        udgGrafico.Enabled = True
        pUC.Visible = False
    End Sub
#End Region

    ''' <summary>
    ''' Runs on the worker thread that InitializeDB starts. Conversion and the progress window
    ''' happen only when more than 10 ids come back. With Nothing or 1 to 10 ids, the loop is
    ''' skipped and only prs_showprojectsForm runs.
    ''' </summary>
    Private Sub prs_checkDBThread()
        Dim lAnaIds() As Integer
        lAnaIds = pr_dbFunctions.GetSATToDBConvert

        If lAnaIds IsNot Nothing AndAlso lAnaIds.Length > 10 Then
            prs_showProgressForm("CONVERTING DB - WAIT PLEASE", lAnaIds.Length)

            For lInd As Integer = 0 To lAnaIds.Length - 1
                ' The value is set before each conversion, so it shows the index of the item in
                ' progress. With 25 ids the bar goes from 0 to 24 and is hidden before reaching
                ' the maximum of 25.
                prs_setProgressFormValue(lInd)
                pr_dbFunctions.ConvertSATdb(lAnaIds(lInd))
            Next
            prs_hideProgressForm()
        End If
        prs_showprojectsForm()
    End Sub

    ''' <summary>
    ''' Called from the worker thread. Invoke re-enters this same method on the UI thread with the
    ''' value boxed in the argument array, and blocks the worker until the bar is updated.
    ''' </summary>
    Private Sub prs_setProgressFormValue(ByVal pValue As Integer)
        If Me.InvokeRequired Then
            Dim lProgressFormGetValueCallback As New SetProgressFormValueCallback(AddressOf prs_setProgressFormValue)
            Me.Invoke(lProgressFormGetValueCallback, New Object() {pValue})
        Else
            rfProgress.ProgressValue = pValue
        End If
    End Sub

    ''' <summary>
    ''' Marshalled the same way as prs_setProgressFormValue, with an empty argument array because
    ''' the method takes no parameters.
    ''' </summary>
    Private Sub prs_hideProgressForm()
        If Me.InvokeRequired Then
            Dim lProgressFormHideCallback As New HideProgressFormCallback(AddressOf prs_hideProgressForm)
            Me.Invoke(lProgressFormHideCallback, New Object() {})
        Else
            rfProgress.Hide()
        End If
    End Sub

    ''' <summary>
    ''' Disables the whole form while conversion runs, so the user cannot act on data being
    ''' rewritten. The value is reset to 0 so a reused progress window does not show a stale
    ''' position.
    ''' </summary>
    Private Sub prs_showProgressForm(ByVal pMsg As String, ByVal pMax As Integer)
        If Me.InvokeRequired Then
            Dim lProgressFormShowCallback As New ShowProgressFormCallback(AddressOf prs_showProgressForm)
            Me.Invoke(lProgressFormShowCallback, New Object() {pMsg, pMax})
        Else
            Me.Enabled = False
            rfProgress.ProgressMessage = pMsg
            rfProgress.ProgressMax = pMax
            rfProgress.ProgressValue = 0
            rfProgress.Show()
        End If
    End Sub


    ''' <summary>
    ''' Always reached at the end of the worker thread, whether or not a conversion ran. It
    ''' re-enables the form that prs_showProgressForm may have disabled, focuses it and reloads the
    ''' projects.
    ''' </summary>
    Private Sub prs_showprojectsForm()
        If Me.InvokeRequired Then
            Dim lProgressFormShowCallback As New ShowProjectsFormCallback(AddressOf prs_showprojectsForm)
            Me.Invoke(lProgressFormShowCallback)
        Else
            Me.Enabled = True
            Me.Focus()
            prs_refreshProjects(False)
        End If
    End Sub


    ''' <summary>
    ''' Closes any database already open before opening the new path. pr_dbEnabled becomes True only
    ''' if OpenDB succeeds.
    ''' </summary>
    Private Sub InitializeDB(ByVal pPath As String)
        If pr_dbEnabled Then
            pr_dbFunctions.CloseDB()
        End If

        If pr_dbFunctions.OpenDB(pPath, "", "", "", "") Then
            pr_dbEnabled = True
        End If

        ' The worker starts even when OpenDB returned False. It runs alongside the rest of
        ' rfProjects_Load, so sorts and filters may be restored while conversion is still going
        ' on.
        pr_checkDBThread = New Thread(AddressOf prs_checkDBThread)
        pr_checkDBThread.Start()

    End Sub

    ''' <summary>
    ''' Saves each grid's sort and filter descriptors as strings. The six keys must match those read
    ''' in rfProjects_Load, including the differing "SampleSorts" and "SamplesFilters".
    ''' </summary>
    Private Sub rfProjects_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        RabInfo.SaveSetting("ProjectsSorts", DASorts.SortSerialize(rgvProjects.SortDescriptors))
        RabInfo.SaveSetting("AnalysisSorts", DASorts.SortSerialize(rgvAnalysis.SortDescriptors))
        RabInfo.SaveSetting("SampleSorts", DASorts.SortSerialize(rgvAnalysisSamples.SortDescriptors))

        RabInfo.SaveSetting("ProjectsFilters", DAFilters.FilterSerialize(rgvProjects.FilterDescriptors))
        RabInfo.SaveSetting("AnalysisFilters", DAFilters.FilterSerialize(rgvAnalysis.FilterDescriptors))
        RabInfo.SaveSetting("SamplesFilters", DAFilters.FilterSerialize(rgvAnalysisSamples.FilterDescriptors))
    End Sub

    ''' <summary>
    ''' pr_dbFunctions must be created before InitializeDB, which uses it at once. Turning off
    ''' AutoGenerateColumns keeps each grid to its designer-defined columns when data is bound.
    ''' </summary>
    Private Sub rfProjects_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim lPath As String

        pr_dbEnabled = False

        ttMain.SetToolTip(rbClear, My.Resources.TT_ClearGraphic)
        ttMain.SetToolTip(rbGraphicSet, My.Resources.TT_SetGraphicParameters)
        ttMain.SetToolTip(rbLogo, My.Resources.TT_SelectLogoImage)
        ttMain.SetToolTip(rbMaximizeGraphic, My.Resources.TT_GraphicView)
        ttMain.SetToolTip(rbNotes, My.Resources.TT_AnalysisNotes)
        ttMain.SetToolTip(rbProjects, My.Resources.TT_ProjectsView)
        ttMain.SetToolTip(rbReport, My.Resources.TT_AnalysisReportPreview)
        ttMain.SetToolTip(rbSendEmail, My.Resources.TT_SendAnalysisReport)
        ttMain.SetToolTip(rbCSV, My.Resources.TT_ExportAnalysisCSV)

        pr_dbFunctions = New daDAQDBSFunctions

        If RabInfo.IsModuleEnabled("magic") Then
            pr_dbFunctions.AreaEnabled = False
        End If

        CType(Me.rgvAnalysis.MasterTemplate, Telerik.WinControls.UI.GridViewTemplate).AutoGenerateColumns = False
        CType(Me.rgvProjects.MasterTemplate, Telerik.WinControls.UI.GridViewTemplate).AutoGenerateColumns = False
        CType(Me.rgvAnalysisSamples.MasterTemplate, Telerik.WinControls.UI.GridViewTemplate).AutoGenerateColumns = False

        lPath = SharedFunctions.GetDBPath
        InitializeDB(lPath)

        Dim lSortStr As String
        Dim lSortFound As Boolean
        Dim lFilterStr As String
        Dim lFilterFound As Boolean

        ' For each key, the stored setting is read first. If it is missing, the application
        ' settings value is used (empty on any exception) and saved back, so later loads find it.
        ' The string is applied only when non-empty, since "> """ is True for any non-empty
        ' string. Exceptions from rehydrating are swallowed, so an unreadable saved layout leaves
        ' that grid unsorted instead of stopping the load. The two blocks that follow repeat this
        ' for the analysis and sample grids.
        lSortStr = RabInfo.GetSetting("ProjectsSorts", lSortFound)
        If Not lSortFound Then
            Try
                lSortStr = My.Settings.ProjectsSorts
            Catch ex As Exception
                lSortStr = ""
            End Try
            RabInfo.SaveSetting("ProjectsSorts", lSortStr)
        End If
        Try
            If lSortStr > "" Then
                DASorts.SortsRehydrate(rgvProjects.SortDescriptors, lSortStr)
            End If
        Catch ex As Exception

        End Try

        lSortStr = RabInfo.GetSetting("AnalysisSorts", lSortFound)
        If Not lSortFound Then
            Try
                lSortStr = My.Settings.AnalysisSorts
            Catch ex As Exception
                lSortStr = ""
            End Try
            RabInfo.SaveSetting("AnalysisSorts", lSortStr)
        End If
        Try
            If lSortStr > "" Then
                DASorts.SortsRehydrate(rgvAnalysis.SortDescriptors, lSortStr)
            End If
        Catch ex As Exception

        End Try

        lSortStr = RabInfo.GetSetting("SampleSorts", lSortFound)
        If Not lSortFound Then
            Try
                lSortStr = My.Settings.SampleSorts
            Catch ex As Exception
                lSortStr = ""
            End Try
            RabInfo.SaveSetting("SampleSorts", lSortStr)
        End If
        Try
            If lSortStr > "" Then
                DASorts.SortsRehydrate(rgvAnalysisSamples.SortDescriptors, lSortStr)
            End If
        Catch ex As Exception

        End Try


        ' Filters follow the same read, fall back, save back and rehydrate steps as the sorts
        ' above. Failures likewise leave the grid unfiltered.
        lFilterStr = RabInfo.GetSetting("ProjectsFilters", lFilterFound)
        If Not lFilterFound Then
            Try
                lFilterStr = My.Settings.ProjectsFilters
            Catch ex As Exception
                lFilterStr = ""
            End Try
            RabInfo.SaveSetting("ProjectsFilters", lFilterStr)
        End If
        Try
            If lFilterStr > "" Then
                DAFilters.FiltersRehydrate(rgvProjects.FilterDescriptors, lFilterStr)
            End If
        Catch ex As Exception

        End Try


        lFilterStr = RabInfo.GetSetting("AnalysisFilters", lFilterFound)
        If Not lFilterFound Then
            Try
                lFilterStr = My.Settings.AnalysisFilters
            Catch ex As Exception
                lFilterStr = ""
            End Try
            RabInfo.SaveSetting("AnalysisFilters", lFilterStr)
        End If
        Try
            If lFilterStr > "" Then
                DAFilters.FiltersRehydrate(rgvAnalysis.FilterDescriptors, lFilterStr)
            End If
        Catch ex As Exception

        End Try

        lFilterStr = RabInfo.GetSetting("SamplesFilters", lFilterFound)
        If Not lFilterFound Then
            Try
                lFilterStr = My.Settings.SamplesFilters
            Catch ex As Exception
                lFilterStr = ""
            End Try
            RabInfo.SaveSetting("SamplesFilters", lFilterStr)
        End If
        Try
            If lFilterStr > "" Then
                DAFilters.FiltersRehydrate(rgvAnalysisSamples.FilterDescriptors, lFilterStr)
            End If
        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' Does nothing when the graphic panel is already active. Otherwise it switches panels and then
    ''' resizes for the new layout.
    ''' </summary>
    Private Sub rbMaximizeGraphic_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbMaximizeGraphic.Click
        If pr_panelType = PanelType.GraphicPanel Then Exit Sub
        prs_setGraphicPanel()
        prs_resizeGraphic()
    End Sub

    ''' <summary>
    ''' The mirror of rbMaximizeGraphic_Click, returning to the normal panel only when it is not
    ''' already shown.
    ''' </summary>
    Private Sub rbProjects_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbProjects.Click
        If pr_panelType = PanelType.NormalPanel Then Exit Sub
        prs_setNormalPanel()
        prs_resizeNormal()
    End Sub

    ''' <summary>
    ''' Chooses the viewer for the analyses currently plotted. lOnlyMedie stays True only if every
    ''' id has an analysis row of type IST or DIT with simstabilab set. Otherwise the loop stops at
    ''' the first failing id. For example, with ids {5, 7}, where 5 is IST with simstabilab True and
    ''' 7 is DIT with it False, the loop stops at 7 and the Telerik report is used.
    ''' </summary>
    Private Sub rbReport_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbReport.Click
        Dim lIds As ArrayList
        Dim lDT As DataTable
        Dim lType As String = Nothing
        Dim lDisplayMode As String
        Dim lSimSta As Boolean
        Dim lOnlyMedie As Boolean

        Try
            lIds = udgGrafico.AnalysisIds
            ' With no plotted analyses, no report is opened.
            If lIds.Count <= 0 Then Exit Sub
            lOnlyMedie = True

            For Each lItem As Object In lIds
                lDT = pr_dbFunctions.GetAnalysisDT("ana_id = " & lItem, "")
                If lDT Is Nothing OrElse lDT.Rows.Count <= 0 Then
                    lOnlyMedie = False
                    Exit For
                End If
                ' lType keeps the type of the last row checked. On the RDLC path every row passed,
                ' so it is IST or DIT from the final id.
                lType = lDT.Rows(0)("type")
                lSimSta = lDT.Rows(0)("simstabilab")
                If lType = "IST" OrElse lType = "DIT" Then
                    If lSimSta Then
                    Else
                        lOnlyMedie = False
                        Exit For
                    End If
                Else
                    lOnlyMedie = False
                    Exit For
                End If
            Next

            lDisplayMode = udgGrafico.DisplayMode
            ' In percentage mode, MCO becomes MCP and REL becomes REP. Any other display mode
            ' passes through unchanged.
            If udgGrafico.PercentageMode Then
                If lDisplayMode = "MCO" Then
                    lDisplayMode = "MCP"
                ElseIf lDisplayMode = "REL" Then
                    lDisplayMode = "REP"
                End If
            End If

            If lOnlyMedie Then
                Dim lRDLCReport As New RfRDLCReports

                lRDLCReport.AnalysisIds = lIds
                lRDLCReport.AnalysisType = lType
                lRDLCReport.DisplayMode = lDisplayMode
                lRDLCReport.DisplayForecast = udgGrafico.DisplayForecast
                lRDLCReport.AutomaticX = udgGrafico.AutomaticScaleX
                lRDLCReport.AutomaticY = udgGrafico.AutomaticScaleY
                lRDLCReport.Show()
            Else
                ' The Telerik path passes the graphic's state as report parameters, including the
                ' sample type, the filter point count and the legend position. Extrapolation is
                ' always sent empty.
                Dim lRFReports As New RfReports
                Dim lReportSource As New Telerik.Reporting.InstanceReportSource

                lReportSource.ReportDocument = New repAnalysis

                lRFReports.rpvReports.ReportSource = lReportSource
                lReportSource.Parameters.Add(New Telerik.Reporting.Parameter("Ids", lIds))
                lReportSource.Parameters.Add(New Telerik.Reporting.Parameter("typId", udgGrafico.SampleTypeId))
                lReportSource.Parameters.Add(New Telerik.Reporting.Parameter("DisplayType", lDisplayMode))
                lReportSource.Parameters.Add(New Telerik.Reporting.Parameter("DisplayForecast", udgGrafico.DisplayForecast))
                lReportSource.Parameters.Add(New Telerik.Reporting.Parameter("AutomaticX", udgGrafico.AutomaticScaleX))
                lReportSource.Parameters.Add(New Telerik.Reporting.Parameter("AutomaticY", udgGrafico.AutomaticScaleY))
                lReportSource.Parameters.Add(New Telerik.Reporting.Parameter("Extrapolation", ""))
                lReportSource.Parameters.Add(New Telerik.Reporting.Parameter("FilterPointsCount", pr_filterPointsCount))
                lReportSource.Parameters.Add(New Telerik.Reporting.Parameter("LegendPosition", udgGrafico.ugGraphic.rchGraphic.Legend.Appearance.Position.AlignedPosition))


                Dim printSettings As New System.Drawing.Printing.PrinterSettings()

                'set the page margins
                printSettings.DefaultPageSettings.Margins = New System.Drawing.Printing.Margins(59, 39, 39, 39)

                Dim pageSetup As New Telerik.Reporting.Drawing.PageSettings(printSettings.DefaultPageSettings, printSettings)
                lRFReports.rpvReports.Report.PageSettings = pageSetup
                lRFReports.rpvReports.RefreshReport()

                lRFReports.Show()
            End If
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical)
        End Try
    End Sub

    ''' <summary>
    ''' Requires a current analysis id above zero. The note popup is filled with that analysis's
    ''' description and existing note, then shown through prs_showDialog, so the grids stay disabled
    ''' until it is hidden.
    ''' </summary>
    Private Sub rbNotes_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbNotes.Click
        If pr_lastAnaId <= 0 Then Exit Sub
        daqPopUpSetNote.SetSampleName(pr_lastAnaDescr)
        daqPopUpSetNote.SetParameter(pr_note)
        prs_showDialog(daqPopUpSetNote)
    End Sub

    Private Sub rbLogo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbLogo.Click
        Dim lDestName As String
        ofdLogo.Filter = My.Resources.G_rbLogoClickLogoFilter
        ofdLogo.CheckFileExists = True

        ' Only a file whose name ends in .gif, in any letter case, is copied. Other selections are
        ' ignored without a message.
        If ofdLogo.ShowDialog() = Windows.Forms.DialogResult.OK Then
            If LCase(ofdLogo.FileName).EndsWith(".gif") Then
                Try
                    ' The destination is logo.gif in the parent of the common application data
                    ' path, not in the version-specific folder itself. An existing logo is
                    ' overwritten.
                    lDestName = IO.Path.Combine(IO.Path.GetDirectoryName(Application.CommonAppDataPath), "logo.gif")
                    IO.File.Copy(ofdLogo.FileName, lDestName, True)
                Catch ex As Exception
                    MsgBox(My.Resources.G_rbLogoClickMsgBox & ex.Message, MsgBoxStyle.Critical)
                End Try
            End If
        End If
    End Sub

    ''' <summary>
    ''' Clears the plotted series and switches off the ISTC display flag, so the next plot starts
    ''' without it.
    ''' </summary>
    Private Sub rbClear_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbClear.Click
        udgGrafico.GraphicClear()
        udgGrafico.ISTCDisplay = False
    End Sub

End Class
