Imports System.Reflection
Imports Xunit
<Collection("ValdaVo database")>
Public Class ZzScratch
    <Fact>
    Public Sub Probe()
        Dim lDB As String = TestDatabase.CreateDatabase()
        Dim lId As Integer = TestDatabase.AddAnalysis(lDB, "CELLAR 5", "WINE 5", "MCL", 1500D, 120.5D)
        Dim lForm As New Global.ValdaVo.rfProjects()
        lForm.Show()
        Dim lEnd = Now.AddSeconds(4)
        Do While Now < lEnd : Application.DoEvents() : Threading.Thread.Sleep(50) : Loop
        Dim bf = BindingFlags.NonPublic Or BindingFlags.Instance Or BindingFlags.Public
        Dim p As Telerik.WinControls.UI.RadGridView = lForm.GetType().GetProperty("rgvProjects", bf).GetValue(lForm, Nothing)
        p.Rows(0).IsSelected = True
        Dim a As Telerik.WinControls.UI.RadGridView = lForm.GetType().GetProperty("rgvAnalysis", bf).GetValue(lForm, Nothing)
        lEnd = Now.AddSeconds(2)
        Do While Now < lEnd : Application.DoEvents() : Threading.Thread.Sleep(50) : Loop
        For Each c In {"precipitation", "precipitation4", "precipitation24", "precipitationINF", "StartMeasure", "Type"}
            Try
                Console.WriteLine(c & "=" & CStr(a.Rows(0).Cells(c).Value))
            Catch ex As Exception
                Console.WriteLine(c & " EX " & ex.Message)
            End Try
        Next
        Dim g = lForm.GetType().GetProperty("udgGrafico", bf).GetValue(lForm, Nothing)
        a.Rows(0).Cells("graphic").Value = True
        lForm.GetType().GetMethod("prs_graphicRefresh", bf).Invoke(lForm, Nothing)
        g.DisplayForecast = True
        Console.WriteLine("A title0=" & CStr(g.GetType().GetField("pr_title", bf).GetValue(g)(0)))
        lForm.GetType().GetMethod("prs_graphicRefresh", bf).Invoke(lForm, Nothing)
        Console.WriteLine("B title0=" & CStr(g.GetType().GetField("pr_title", bf).GetValue(g)(0)) & " n=" & CStr(g.GetType().GetField("pr_numAnalysis", bf).GetValue(g)))
        Dim ids = g.GetType().GetField("pr_analysisId", bf).GetValue(g)
        Console.WriteLine("n=" & CStr(g.GetType().GetField("pr_numAnalysis", bf).GetValue(g)) & " id0=" & CStr(ids(0)) & " id1=" & CStr(ids(1)) & " df=" & CStr(g.DisplayForecast))
        Console.WriteLine("title0=" & CStr(g.GetType().GetField("pr_title", bf).GetValue(g)(0)))
        Dim db = lForm.GetType().GetField("pr_dbFunctions", bf).GetValue(lForm)
        Dim dt As DataTable = Nothing
        db.GetAnalysisSamples(lId, dt)
        Dim ex2 As DataTable = lForm.GetType().GetMethod("prf_newExtrapolation", bf).Invoke(lForm, New Object() {dt, 14400})
        Console.WriteLine("cols=" & String.Join(",", ex2.Columns.Cast(Of DataColumn).Select(Function(c) c.ColumnName)))
        Console.WriteLine("scols=" & String.Join(",", CType(CType(lForm.GetType().GetProperty("rgvAnalysisSamples", bf).GetValue(lForm, Nothing), Telerik.WinControls.UI.RadGridView).DataSource, DataTable).Columns.Cast(Of DataColumn).Select(Function(c) c.ColumnName)))
        Try
            g.GraphicAdd(-lId, "Forecast", "t", "", 1, "MCL", ex2, 1, False)
            Console.WriteLine("added n=" & CStr(g.GetType().GetField("pr_numAnalysis", bf).GetValue(g)))
        Catch ex As Exception
            Console.WriteLine("GEX " & ex.ToString().Substring(0, 1500))
        End Try
    End Sub
End Class
