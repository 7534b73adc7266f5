' Sets up a report over analysis records read from a database. The constructor stamps the software
' name and version, loads a logo if one is found, and opens the database. Only if the database
' opens does it fetch pr_resultdt and set how the "Ids" parameter shows and returns its choices.
' When the engine asks for data, the handler reads the user's parameters, passes them to the
' graphic and samples subreports, and turns the chosen ids into a filter for the analysis query.
' pr_enabled, set in the constructor, gates every query, and both methods use the pr_dbFunctions
' object on which the database was opened.
Partial Public Class repAnalysis2
    Inherits Telerik.Reporting.Report

    Public Sub New()
        MyBase.New()

        Dim dbpath As String = GetDBPath()

        'Chiamata richiesta da Progettazione Report
        InitializeComponent()
        txtSW.Value = Application.ProductName & " " & Application.ProductVersion
        ' The logo is looked for in a fixed order: gif, then png, in the parent of the common
        ' application data folder, then gif, then png, beside the executable. The first file found
        ' is used, and if none exists pbLogo keeps its designer value.
        If System.IO.File.Exists(IO.Path.Combine(IO.Path.GetDirectoryName(Application.CommonAppDataPath), "logo.gif")) Then
            pbLogo.Value = Image.FromFile(IO.Path.Combine(IO.Path.GetDirectoryName(Application.CommonAppDataPath), "logo.gif"))
        ElseIf System.IO.File.Exists(IO.Path.Combine(IO.Path.GetDirectoryName(Application.CommonAppDataPath), "logo.png")) Then
            pbLogo.Value = Image.FromFile(IO.Path.Combine(IO.Path.GetDirectoryName(Application.CommonAppDataPath), "logo.png"))
        ElseIf System.IO.File.Exists(IO.Path.Combine(IO.Path.GetDirectoryName(Application.ExecutablePath), "logo.gif")) Then
            pbLogo.Value = Image.FromFile(IO.Path.Combine(IO.Path.GetDirectoryName(Application.ExecutablePath), "logo.gif"))
        ElseIf System.IO.File.Exists(IO.Path.Combine(IO.Path.GetDirectoryName(Application.ExecutablePath), "logo.png")) Then
            pbLogo.Value = Image.FromFile(IO.Path.Combine(IO.Path.GetDirectoryName(Application.ExecutablePath), "logo.png"))
        End If


        ' pr_enabled becomes True only when OpenDB returns True; while it stays False, no query
        ' runs here or in the data handler.
        pr_enabled = False

        pr_dbFunctions = New TeltaVan.Devices.Data.daDAQDBSFunctions
        ' AreaEnabled is cleared before OpenDB is called, and only when the "magic" module is
        ' enabled.
        Dim magicEnabled As Boolean = RabInfo.IsModuleEnabled("magic")
        If magicEnabled Then
            pr_dbFunctions.AreaEnabled = False
        End If
        If pr_dbFunctions.OpenDB(dbpath, "", "", "", "") = True Then
            pr_enabled = True
        End If

        Me.Report.DataSource = Nothing
        pr_resultdt = Nothing
        ' When the database did not open, pr_resultdt stays Nothing and the "Ids" members are left
        ' unset.
        If pr_enabled Then
            pr_resultdt = pr_dbFunctions.GetResultsDT()
            Me.Report.ReportParameters("Ids").AvailableValues.DisplayMember = "Description"
            Me.Report.ReportParameters("Ids").AvailableValues.ValueMember = "anaId"
        End If


    End Sub

    Private Sub repAnalysis_NeedDataSource(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.NeedDataSource
        Dim dbpath As String = GetDBPath()

        Dim repPath As String
        ' repPath stays empty unless the "claristar" module is enabled. Both subreports get these
        ' paths on every request, before pr_enabled is checked.
        If RabInfo.IsModuleEnabled("claristar") Then
            repPath = RabInfo.GetModulePath("claristar", True)
        Else
            repPath = ""
        End If
        RepAnalysisGraphic1.SetPaths(dbpath, repPath)
        RepAnalysisSamples1.SetPaths(dbpath, repPath)

        If pr_enabled Then
            ' Any failure below, including a bad parameter cast, is passed on to the report
            ' engine, which reports the error instead of rendering the report.
            Try
                Dim legendPosition As Integer
                Dim automaticX As Boolean
                Dim automaticY As Boolean
                Dim dt As DataTable
                Dim res As String
                Dim values As Object()
                Dim typId As Integer
                Dim displayType As String
                Dim displayGraphic As Boolean
                Dim displayDetails As Boolean

                ' Parameters are read from the processing report passed as sender, not from the
                ' report definition, and "Ids" is cast to an object array of the selected values.
                values = CType(CType(sender, Telerik.Reporting.Processing.Report).Parameters("Ids").Value, Object())
                typId = CType(sender, Telerik.Reporting.Processing.Report).Parameters("typId").Value
                displayType = CType(sender, Telerik.Reporting.Processing.Report).Parameters("DisplayType").Value
                displayGraphic = CType(sender, Telerik.Reporting.Processing.Report).Parameters("DisplayGraphic").Value
                displayDetails = CType(sender, Telerik.Reporting.Processing.Report).Parameters("DisplayDetails").Value
                pr_displayForecast = CType(sender, Telerik.Reporting.Processing.Report).Parameters("DisplayForecast").Value

                automaticX = CType(sender, Telerik.Reporting.Processing.Report).Parameters("AutomaticX").Value
                automaticY = CType(sender, Telerik.Reporting.Processing.Report).Parameters("AutomaticY").Value
                legendPosition = CType(sender, Telerik.Reporting.Processing.Report).Parameters("LegendPosition").Value
                pr_function = CType(sender, Telerik.Reporting.Processing.Report).Parameters("Extrapolation").Value
                ReportHeaderSection1.Visible = displayGraphic

                If displayGraphic Then
                    RepAnalysisGraphic1.ReportParameters("DisplayType").Value = displayType
                    RepAnalysisGraphic1.ReportParameters("Ids").Value = values
                    RepAnalysisGraphic1.ReportParameters("typId").Value = typId
                    RepAnalysisGraphic1.ReportParameters("DisplayForecast").Value = pr_displayForecast
                    RepAnalysisGraphic1.ReportParameters("AutomaticX").Value = automaticX
                    RepAnalysisGraphic1.ReportParameters("AutomaticY").Value = automaticY
                Else
                    ' With the graphic hidden, the subreport still gets an empty DisplayType, an
                    ' empty Ids list and typId 0. Its DisplayForecast is not reset.
                    RepAnalysisGraphic1.ReportParameters("DisplayType").Value = ""
                    RepAnalysisGraphic1.ReportParameters("Ids").Value = New ArrayList()
                    RepAnalysisGraphic1.ReportParameters("typId").Value = 0
                    RepAnalysisGraphic1.ReportParameters("AutomaticX").Value = automaticX
                    RepAnalysisGraphic1.ReportParameters("AutomaticY").Value = automaticY
                End If
                RepAnalysisGraphic1.ReportParameters("LegendPosition").Value = legendPosition

                RepAnalysisSamples1.Visible = displayDetails
                If displayDetails Then
                    ' When details are shown, the group header starts on a new page; otherwise it
                    ' follows on without a break.
                    GroupHeaderSection1.PageBreak = Telerik.Reporting.PageBreak.Before
                Else
                    GroupHeaderSection1.PageBreak = Telerik.Reporting.PageBreak.None
                End If


                res = ""
                ' Each id is turned into a Long and followed by a comma, so ids 3 and 7 give
                ' "3,7,". A value that cannot convert makes CLng throw.
                For key = 0 To values.Count - 1
                    res = res & CStr(CLng(values(key))) & ","
                Next

                ' res > "" holds for any non-empty string. The trailing comma is cut, giving the
                ' filter "analisi.ana_id in (3,7)". With no ids chosen, the data source is cleared
                ' and no query with an empty list is sent.
                If res > "" Then
                    res = Microsoft.VisualBasic.Left(res, Microsoft.VisualBasic.Len(res) - 1)
                    res = "analisi.ana_id in (" & res & ")"
                    dt = pr_dbFunctions.GetAnalysisDT(res, "")
                    CType(sender, Telerik.Reporting.Processing.Report).DataSource = dt
                Else
                    CType(sender, Telerik.Reporting.Processing.Report).DataSource = Nothing
                End If

            Catch ex As Exception
                Throw
            End Try

        End If

    End Sub

End Class
