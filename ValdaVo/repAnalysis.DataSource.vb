' Builds an analysis report from a results database. The constructor loads an optional logo, opens
' the database and records in pr_enabled whether that worked. The NeedDataSource handler then
' reads the report parameters, passes paths and display settings to the graphic and samples
' subreports, and binds rows for the selected analysis ids. The handler relies on the pr_enabled
' and pr_dbFunctions values set by the constructor, so no data is loaded when the database failed
' to open. The handler also stores the forecast flag and extrapolation name in the shared fields
' pr_displayForecast and pr_function.
Partial Public Class repAnalysis
    Inherits Telerik.Reporting.Report

    Public Sub New()
        Dim DB_path As String = GetDBPath()

        ' This call is required by the report designer.
        InitializeComponent()

        txtSW.Value = Application.ProductName & " " & Application.ProductVersion

        'the logo is in the user application data folder, if exists it does override the BIN folder logo
        Dim fileExists As Boolean
        ' Four places are tried in order: a gif, then a png, in the parent folder of the common
        ' application data path, then a gif, then a png, next to the executable. The first file
        ' found is used, and if none exists pbLogo is left unchanged.
        fileExists = System.IO.File.Exists(IO.Path.Combine(System.IO.Path.GetDirectoryName(Application.CommonAppDataPath) & "", "logo.gif"))
        If fileExists Then
            pbLogo.Value = Image.FromFile(IO.Path.Combine(System.IO.Path.GetDirectoryName(Application.CommonAppDataPath) & "", "logo.gif"))
        Else
            fileExists = System.IO.File.Exists(IO.Path.Combine(System.IO.Path.GetDirectoryName(Application.CommonAppDataPath) & "", "logo.png"))
            If fileExists Then
                pbLogo.Value = Image.FromFile(IO.Path.Combine(System.IO.Path.GetDirectoryName(Application.CommonAppDataPath) & "", "logo.png"))
            Else
                'the logo is in the program folder
                fileExists = System.IO.File.Exists(IO.Path.Combine(System.IO.Path.GetDirectoryName(Application.ExecutablePath) & "", "logo.gif"))
                If fileExists Then
                    pbLogo.Value = Image.FromFile(IO.Path.Combine(System.IO.Path.GetDirectoryName(Application.ExecutablePath) & "", "logo.gif"))
                Else
                    fileExists = System.IO.File.Exists(IO.Path.Combine(System.IO.Path.GetDirectoryName(Application.ExecutablePath) & "", "logo.png"))
                    If fileExists Then
                        pbLogo.Value = Image.FromFile(IO.Path.Combine(System.IO.Path.GetDirectoryName(Application.ExecutablePath) & "", "logo.png"))
                    End If
                End If
            End If
        End If

        pr_enabled = False
        pr_dbFunctions = New TeltaVan.Devices.Data.daDAQDBSFunctions
        ' When the "magic" module is enabled, AreaEnabled is switched off before the database is
        ' opened.
        If RabInfo.IsModuleEnabled("magic") Then pr_dbFunctions.AreaEnabled = False
        ' pr_enabled becomes True only when OpenDB succeeds, and both this constructor and the
        ' NeedDataSource handler skip all data work otherwise.
        If pr_dbFunctions.OpenDB(DB_path, "", "", "", "") Then
            pr_enabled = True
        End If

        ' The report starts with no data source, so its rows come only from the NeedDataSource
        ' handler.
        Me.Report.DataSource = Nothing
        pr_resultdt = Nothing
        If pr_enabled Then
            pr_resultdt = pr_dbFunctions.GetResultsDT()
            ' The "Ids" choices show their Description and return their anaId, so the values the
            ' handler reads from "Ids" are analysis ids.
            Me.Report.ReportParameters("Ids").AvailableValues.DisplayMember = "Description"
            Me.Report.ReportParameters("Ids").AvailableValues.ValueMember = "anaId"
        End If
    End Sub


    Private Sub repAnalysis_NeedDataSource(sender As Object, e As System.EventArgs) Handles Me.NeedDataSource
        Dim DB_path As String = GetDBPath()
        Dim processingReport = TryCast(sender, Telerik.Reporting.Processing.Report)
        Dim studyPath As String
        ' The study path stays empty unless the "claristar" module is enabled. Both subreports
        ' receive it, together with the database path, on every data request, even when pr_enabled
        ' is False.
        If RabInfo.IsModuleEnabled("claristar") Then
            studyPath = RabInfo.GetModulePath("claristar", True)
        Else
            studyPath = ""
        End If

        RepAnalysisGraphic1.SetPaths(DB_path, studyPath)
        RepAnalysisSamples1.SetPaths(DB_path, studyPath)

        If pr_enabled Then
            Try
                ' "Ids" is a multi-value parameter read as an object array. A failed cast here
                ' reaches the caller, because the Catch only rethrows.
                Dim selected() As Object = CType(processingReport.Parameters("Ids").Value, Object())
                Dim typId As Integer = CType(processingReport.Parameters("typId").Value, Integer)
                Dim display As String = CType(processingReport.Parameters("DisplayType").Value, String)

                Dim DisplayGraphic As Boolean = CType(processingReport.Parameters("DisplayGraphic").Value, Boolean)
                Dim DisplayDetail As Boolean = CType(processingReport.Parameters("DisplayDetails").Value, Boolean)
                pr_displayForecast = CType(processingReport.Parameters("DisplayForecast").Value, Boolean)
                Dim AutomaticX As Boolean = CType(processingReport.Parameters("AutomaticX").Value, Boolean)
                Dim AutomaticY As Boolean = CType(processingReport.Parameters("AutomaticY").Value, Boolean)
                Dim LegendPosition As Integer = CType(processingReport.Parameters("LegendPosition").Value, Integer)
                pr_function = CType(processingReport.Parameters("Extrapolation").Value, String)

                Me.ReportHeaderSection1.Visible = DisplayGraphic
                ' With the graphic hidden, its subreport still gets neutral values (empty display
                ' type, empty id list, type 0) and no forecast flag. The axis and legend settings
                ' are passed either way.
                If DisplayGraphic Then
                    Me.RepAnalysisGraphic1.ReportParameters("DisplayType").Value = display
                    Me.RepAnalysisGraphic1.ReportParameters("Ids").Value = selected
                    Me.RepAnalysisGraphic1.ReportParameters("typId").Value = typId
                    Me.RepAnalysisGraphic1.ReportParameters("DisplayForecast").Value = pr_displayForecast

                    Me.RepAnalysisGraphic1.ReportParameters("AutomaticX").Value = AutomaticX
                    Me.RepAnalysisGraphic1.ReportParameters("AutomaticY").Value = AutomaticY

                Else
                    Me.RepAnalysisGraphic1.ReportParameters("DisplayType").Value = ""
                    Me.RepAnalysisGraphic1.ReportParameters("Ids").Value = New ArrayList
                    Me.RepAnalysisGraphic1.ReportParameters("typId").Value = 0

                    Me.RepAnalysisGraphic1.ReportParameters("AutomaticX").Value = AutomaticX
                    Me.RepAnalysisGraphic1.ReportParameters("AutomaticY").Value = AutomaticY

                End If
                Me.RepAnalysisGraphic1.ReportParameters("LegendPosition").Value = LegendPosition

                Me.RepAnalysisSamples1.Visible = DisplayDetail
                ' Showing details puts a page break before the group header. Without details the
                ' group continues on the same page.
                If DisplayDetail Then
                    Me.GroupHeaderSection1.PageBreak = Telerik.Reporting.PageBreak.Before
                Else
                    Me.GroupHeaderSection1.PageBreak = Telerik.Reporting.PageBreak.None
                End If

                Dim dt As DataTable
                Dim tmp As String = ""
                ' Builds a comma-separated id list. For example, a selection of 3 and 7 gives
                ' "3,7,", which after trimming the last comma becomes "analisi.ana_id in (3,7)".
                ' Each id passes through CInt, so only integers reach the filter text.
                For i As Integer = 0 To selected.Count - 1
                    tmp = tmp & CStr(CInt(selected(i))) & ","
                Next
                ' With nothing selected tmp stays empty, and the report gets no data source
                ' instead of an "in ()" filter.
                If tmp > "" Then
                    tmp = Microsoft.VisualBasic.Left(tmp, Len(tmp) - 1)
                    tmp = "analisi.ana_id in (" & tmp & ")"
                    dt = pr_dbFunctions.GetAnalysisDT(tmp, "")

                    processingReport.DataSource = dt
                Else
                    processingReport.DataSource = Nothing
                End If

            Catch ex As Exception
                Throw

            End Try
        End If
    End Sub

End Class
