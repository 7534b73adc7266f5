Imports Xunit

''' <summary>The analysis report renders a saved analysis through the report processor.</summary>
<Collection("ValdaVo database")>
Public Class RfReportsTests

    <Fact>
    Public Sub AnalysisReportRendersSavedAnalysis()
        Dim lDB As String = TestDatabase.CreateDatabase()
        Dim lId As Integer = TestDatabase.AddAnalysis(lDB, "CELLAR 7", "WINE 12", "MCL", 1500D, 120.5D)

        Dim lSource As New Telerik.Reporting.InstanceReportSource()
        lSource.ReportDocument = New Global.ValdaVo.repAnalysis()
        lSource.Parameters.Add(New Telerik.Reporting.Parameter("Ids", New ArrayList From {lId}))
        lSource.Parameters.Add(New Telerik.Reporting.Parameter("typId", 0))
        lSource.Parameters.Add(New Telerik.Reporting.Parameter("DisplayType", "ABS"))
        lSource.Parameters.Add(New Telerik.Reporting.Parameter("DisplayGraphic", False))
        Dim lResult = New Telerik.Reporting.Processing.ReportProcessor().RenderReport("TXT", lSource, Nothing)
        Dim lText As String = Text.Encoding.UTF8.GetString(lResult.DocumentBytes)
        IO.File.WriteAllText("/tmp/h007b/report.txt", lText)

        Assert.Contains("CELLAR 7", lText)
        Assert.Contains("WINE 12", lText)
        Assert.Contains((120.5D).ToString("N1"), lText)
    End Sub

End Class
