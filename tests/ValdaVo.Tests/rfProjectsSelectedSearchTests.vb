Imports System.Reflection
Imports Xunit

''' <summary>The projects window's search while all project rows are selected: both lists are bound again under the selection.</summary>
<Collection("ValdaVo database")>
Public Class rfProjectsSelectedSearchTests

    Private Const PR_FLAGS As BindingFlags = BindingFlags.NonPublic Or BindingFlags.Public Or BindingFlags.Instance

    Private Shared Function prf_get(ByVal pObject As Object, ByVal pName As String) As Object
        Dim lProperty As PropertyInfo = pObject.GetType().GetProperty(pName, PR_FLAGS)
        If lProperty IsNot Nothing Then Return lProperty.GetValue(pObject, Nothing)
        Return pObject.GetType().GetField(pName, PR_FLAGS).GetValue(pObject)
    End Function

    Private Shared Sub prs_wait(ByVal pDone As Func(Of Boolean))
        Dim lEnd As Date = Now.AddSeconds(10)
        Do While Now < lEnd AndAlso Not pDone()
            Application.DoEvents()
            Threading.Thread.Sleep(50)
        Loop
    End Sub

    <Fact>
    Public Sub SearchWithAllProjectsSelectedListsTheFoundAnalysis()
        Dim lDB As String = TestDatabase.CreateDatabase()
        TestDatabase.AddAnalysis(lDB, "CELLAR 11", "WINE RED", "MCL", 1500D, 120.5D)
        Dim lWhite As Integer = TestDatabase.AddAnalysis(lDB, "CELLAR 12", "WINE WHITE", "MCL", 1400D, 90D)
        Dim lForm As New Global.ValdaVo.rfProjects()
        lForm.Show()
        Dim lProjects As Telerik.WinControls.UI.RadGridView = prf_get(lForm, "rgvProjects")
        Dim lAnalysis As Telerik.WinControls.UI.RadGridView = prf_get(lForm, "rgvAnalysis")
        prs_wait(Function() Not CType(prf_get(lForm, "pr_checkDBThread"), Threading.Thread).IsAlive AndAlso lProjects.Rows.Count > 0)
        lProjects.SelectAll()
        prs_wait(Function() lAnalysis.Rows.Count = 2)
        Dim lTimer As New Timer With {.Interval = 200}
        AddHandler lTimer.Tick, Sub()
                                    Dim lSearch = Application.OpenForms.OfType(Of Global.ValdaVo.rfSearch)().FirstOrDefault(Function(f) f.Visible)
                                    If lSearch Is Nothing Then Return
                                    lTimer.Stop()
                                    CType(prf_get(lSearch, "rtbSampleName"), Control).Text = "WHITE"
                                    lSearch.GetType().GetMethod("pbAccept_Click", PR_FLAGS).Invoke(lSearch, {Nothing, EventArgs.Empty})
                                End Sub
        lTimer.Start()
        Try
            lForm.GetType().GetMethod("rbSearch_Click", PR_FLAGS).Invoke(lForm, {Nothing, EventArgs.Empty})
        Finally
            lTimer.Dispose()
        End Try
        prs_wait(Function() lAnalysis.Rows.Count = 1 AndAlso CInt(lAnalysis.Rows(0).Cells("anaId").Value) = lWhite)
        Assert.Equal({lWhite}, lAnalysis.Rows.Select(Function(r) CInt(r.Cells("anaId").Value)).ToArray())
        lForm.Close()
    End Sub

End Class
