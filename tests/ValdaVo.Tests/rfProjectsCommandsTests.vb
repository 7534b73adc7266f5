Imports System.Reflection
Imports Xunit

''' <summary>
''' The projects window's commands on saved analyses, each through the method its button or menu
''' item calls; modal dialogs are answered from a timer, as a user would.
''' </summary>
<Collection("ValdaVo database")>
Public Class rfProjectsCommandsTests

    ''' <summary>
    ''' Public and non-public together, so the helpers find designer controls, handlers and private
    ''' fields by name alike.
    ''' </summary>
    Private Const PR_FLAGS As BindingFlags = BindingFlags.NonPublic Or BindingFlags.Public Or BindingFlags.Instance

    ''' <summary>
    ''' Looks for a property of that name first, then for a field. If neither exists, GetField gives
    ''' Nothing and the call throws, which fails the test at that line.
    ''' </summary>
    Private Shared Function prf_get(ByVal pObject As Object, ByVal pName As String) As Object
        Dim lProperty As PropertyInfo = pObject.GetType().GetProperty(pName, PR_FLAGS)
        If lProperty IsNot Nothing Then Return lProperty.GetValue(pObject, Nothing)
        Return pObject.GetType().GetField(pName, PR_FLAGS).GetValue(pObject)
    End Function

    ''' <summary>
    ''' Sets a field only; a property of that name is not looked for.
    ''' </summary>
    Private Shared Sub prs_set(ByVal pObject As Object, ByVal pName As String, ByVal pValue As Object)
        pObject.GetType().GetField(pName, PR_FLAGS).SetValue(pObject, pValue)
    End Sub

    ''' <summary>
    ''' Calls a method by name with the arguments as given: two for click handlers (sender and e),
    ''' none for parameterless methods, where pArgs is an empty array.
    ''' </summary>
    Private Shared Sub prs_invoke(ByVal pObject As Object, ByVal pMethod As String, ParamArray pArgs() As Object)
        pObject.GetType().GetMethod(pMethod, PR_FLAGS).Invoke(pObject, pArgs)
    End Sub

    ''' <summary>
    ''' Pumps messages so that timers, grid rebinding and work posted to the UI thread can run while
    ''' it waits. It gives up silently after ten seconds, leaving the caller's next assertion to
    ''' fail.
    ''' </summary>
    Private Shared Sub prs_wait(ByVal pDone As Func(Of Boolean))
        Dim lEnd As Date = Now.AddSeconds(10)
        Do While Now < lEnd AndAlso Not pDone()
            Application.DoEvents()
            Threading.Thread.Sleep(50)
        Loop
    End Sub

    Private Shared Function prf_scalar(ByVal pDB As String, ByVal pSql As String, ByVal pId As Integer) As Object
        Using conn As New Mono.Data.Sqlite.SqliteConnection("Data Source=" & pDB)
            conn.Open()
            Using cmd As New Mono.Data.Sqlite.SqliteCommand(pSql, conn)
                cmd.Parameters.AddWithValue("@id", pId)
                Return cmd.ExecuteScalar()
            End Using
        End Using
    End Function

    ''' <summary>The projects window on the database, all projects selected and their analyses listed.</summary>
    Private Shared Function prf_open(ByVal pAnalyses As Integer, Optional ByVal pSelect As Boolean = True) As Global.ValdaVo.rfProjects
        ' pAnalyses is the number of analysis rows awaited after the first project row is
        ' selected; it is not used when pSelect is False.
        Dim lForm As New Global.ValdaVo.rfProjects()
        lForm.Show()
        Dim lProjects As Telerik.WinControls.UI.RadGridView = prf_get(lForm, "rgvProjects")
        Dim lAnalysis As Telerik.WinControls.UI.RadGridView = prf_get(lForm, "rgvAnalysis")
        ' The window lists the projects again when its database check ends on its thread.
        prs_wait(Function() Not CType(prf_get(lForm, "pr_checkDBThread"), Threading.Thread).IsAlive AndAlso lProjects.Rows.Count > 0)
        ' One more pass of the message queue after the wait, so whatever the window queued as its
        ' check ended is handled before any row is selected.
        Application.DoEvents()
        If Not pSelect Then Return lForm
        ' Selecting the first project makes the window list that project's analyses; in tests with
        ' two projects, only the first one's analysis is awaited.
        lProjects.Rows(0).IsSelected = True
        prs_wait(Function() lAnalysis.Rows.Count = pAnalyses)
        Return lForm
    End Function

    Private Shared Function prf_row(ByVal pForm As Global.ValdaVo.rfProjects, ByVal pId As Integer) As Telerik.WinControls.UI.GridViewRowInfo
        Dim lAnalysis As Telerik.WinControls.UI.RadGridView = prf_get(pForm, "rgvAnalysis")
        ' First throws if no listed row carries the id, so a missing analysis fails here rather
        ' than later.
        Return lAnalysis.Rows.First(Function(r) CInt(r.Cells("anaId").Value) = pId)
    End Function

    ''' <summary>Ticks the analysis for the graph and redraws it, as a click in its first cell does.</summary>
    Private Shared Sub prs_graph(ByVal pForm As Global.ValdaVo.rfProjects, ByVal pId As Integer)
        prf_row(pForm, pId).Cells("graphic").Value = True
        ' Ticking the cell alone does not redraw the graph; the refresh reads the ticked rows, and
        ' the later checks on the graph's AnalysisIds depend on this call.
        prs_invoke(pForm, "prs_graphicRefresh")
    End Sub

    <Fact>
    Public Sub SearchListsOnlyAnalysesOfTheSampleName()
        Dim lDB As String = TestDatabase.CreateDatabase()
        TestDatabase.AddAnalysis(lDB, "CELLAR 1", "WINE RED", "MCL", 1500D, 120.5D)
        Dim lWhite As Integer = TestDatabase.AddAnalysis(lDB, "CELLAR 2", "WINE WHITE", "MCL", 1400D, 90D)
        ' No selection yet: both analyses are listed only once every project is selected below.
        Dim lForm = prf_open(2, False)
        Dim lAnalysis As Telerik.WinControls.UI.RadGridView = prf_get(lForm, "rgvAnalysis")
        ' Every project selected: the search binds both lists again under the selection.
        CType(prf_get(lForm, "rgvProjects"), Telerik.WinControls.UI.RadGridView).SelectAll()
        prs_wait(Function() lAnalysis.Rows.Count = 2)
        ' rbSearch_Click shows the search window modally and returns only when it closes, so a
        ' timer, which keeps ticking inside the modal loop, fills it in. The timer stops itself
        ' before typing so that it cannot act twice.
        Dim lTimer As New Timer With {.Interval = 200}
        AddHandler lTimer.Tick, Sub()
                                    Dim lSearch = Application.OpenForms.OfType(Of Global.ValdaVo.rfSearch)().FirstOrDefault(Function(f) f.Visible)
                                    If lSearch Is Nothing Then Return
                                    lTimer.Stop()
                                    CType(prf_get(lSearch, "rtbSampleName"), Control).Text = "WHITE"
                                    prs_invoke(lSearch, "pbAccept_Click", Nothing, EventArgs.Empty)
                                End Sub
        lTimer.Start()
        ' Returns only after the search window is accepted and closed.
        prs_invoke(lForm, "rbSearch_Click", Nothing, EventArgs.Empty)
        lTimer.Dispose()

        ' "WHITE" is part of the second analysis's description only, so exactly one row, lWhite,
        ' is expected.
        prs_wait(Function() lAnalysis.Rows.Count = 1)
        Assert.Equal(1, lAnalysis.Rows.Count)
        Assert.Equal(lWhite, CInt(lAnalysis.Rows(0).Cells("anaId").Value))
        lForm.Close()
    End Sub

    <Fact>
    Public Sub CsvExportWritesEachGraphedAnalysis()
        Dim lDB As String = TestDatabase.CreateDatabase()
        ' A random uppercase suffix makes the exported file name unique to this run.
        Dim lName As String = "WINE CSV " & Guid.NewGuid().ToString("N").Substring(0, 6).ToUpper()
        Dim lId As Integer = TestDatabase.AddAnalysis(lDB, "CELLAR 3", lName, "MCL", 1500D, 120.5D)
        Dim lForm = prf_open(1)
        prs_graph(lForm, lId)
        prs_invoke(lForm, "rbCSV_Click", Nothing, EventArgs.Empty)
        ' The confirmation is the window's own message panel; its YES runs the export.
        Assert.Equal("CSV", CStr(prf_get(prf_get(lForm, "daqAlertMessage"), "Action")))
        ' Calls the YES handler directly, as pressing the panel's YES would.
        prs_invoke(lForm, "daqAlertMessage_OnYES")

        ' Expected name: description, the id padded to five digits (id 7 gives 00007), and the
        ' current day in yyyy-MM-dd form.
        Dim lFile As String = IO.Path.Combine(Global.ValdaVo.RabInfo.GetExportPath(), lName & "_" & Format(lId, "00000") & "_" & Format(Now, "yyyy-MM-dd") & ".csv")
        Try
            Assert.True(IO.File.Exists(lFile), lFile)
            Assert.Contains(lName, IO.File.ReadAllText(lFile))
            ' The export opens and closes a database object of its own: the window's stays open,
            ' and Refresh lists the projects again.
            prs_invoke(lForm, "rmiRefresh_Click", Nothing, EventArgs.Empty)
            ' The database holds a single project, so one row shows that the window still reads it
            ' after the export.
            Assert.Equal(1, CType(prf_get(lForm, "rgvProjects"), Telerik.WinControls.UI.RadGridView).Rows.Count)
        Finally
            ' Deletes the file and closes the window even when an assertion fails.
            If IO.File.Exists(lFile) Then IO.File.Delete(lFile)
            lForm.Close()
        End Try
    End Sub

    <Fact>
    Public Sub NoteIsSavedWithTheViewedAnalysis()
        Dim lDB As String = TestDatabase.CreateDatabase()
        Dim lId As Integer = TestDatabase.AddAnalysis(lDB, "CELLAR 4", "WINE 4", "MCL", 1500D, 120.5D)
        Dim lForm = prf_open(1)
        ' The note belongs to the analysis ticked for the graph, so it is ticked before the notes
        ' button is pressed.
        prs_graph(lForm, lId)
        prs_invoke(lForm, "rbNotes_Click", Nothing, EventArgs.Empty)
        Assert.True(CType(prf_get(lForm, "daqPopUpSetNote"), Control).Visible)
        ' The popup's configure handler receives the note text and writes it to ana_commento of
        ' that analysis.
        prs_invoke(lForm, "daqPopUpSetNote_OnConfigure", "FILTERED BEFORE TEST")
        Assert.Equal("FILTERED BEFORE TEST", CStr(prf_scalar(lDB, "SELECT ana_commento FROM analisi WHERE ana_id = @id", lId)))
        lForm.Close()
    End Sub

    <Fact>
    Public Sub GraphShowsAnalysisWithItsForecast()
        Dim lDB As String = TestDatabase.CreateDatabase()
        Dim lId As Integer = TestDatabase.AddAnalysis(lDB, "CELLAR 5", "WINE 5", "MCL", 1500D, 120.5D)
        Dim lForm = prf_open(1)
        ' Declared as Object, so AnalysisIds and DisplayForecast are reached through late binding.
        Dim lGraph As Object = prf_get(lForm, "udgGrafico")
        prs_graph(lForm, lId)
        Assert.Equal({lId}, CType(lGraph.AnalysisIds, ArrayList).Cast(Of Integer)().ToArray())
        ' Ticking the forecast redraws the graph with the forecast series beside the measured one.
        ' A click on the graph's forecast box redraws it with the forecast series, kept under
        ' the negated id (which AnalysisIds leaves out).
        Dim lForecast As CheckBox = prf_get(lGraph, "rcbForecast")
        ' OnClick is protected, hence reflection. On a CheckBox that checks itself, it toggles the
        ' box and raises Click, as a mouse click does.
        lForecast.GetType().GetMethod("OnClick", PR_FLAGS).Invoke(lForecast, New Object() {EventArgs.Empty})
        Assert.True(lGraph.DisplayForecast)
        ' Two series: the measured curve and its forecast.
        Assert.Equal(2, CInt(prf_get(lGraph, "pr_numAnalysis")))
        ' Only the first two entries are compared: the measured id, then its negation for the
        ' forecast.
        Assert.Equal({lId, -lId}, CType(prf_get(lGraph, "pr_analysisId"), IEnumerable).Cast(Of Object)().Take(2).Select(Function(i) CInt(i)).ToArray())
        ' A 4 h forecast below the drop measured is invalid: no forecast series.
        prf_row(lForm, lId).Cells("precipitation4").Value = 100D
        prs_invoke(lForm, "prs_graphicRefresh")
        Assert.Equal(1, CInt(prf_get(lGraph, "pr_numAnalysis")))
        lForm.Close()
    End Sub

    ' Two analyses ticked for the graph, as clicks in their first cells tick them, are drawn as two curves.
    <Fact>
    Public Sub GraphComparesTheTickedAnalyses()
        Dim lDB As String = TestDatabase.CreateDatabase()
        Dim lFirst As Integer = TestDatabase.AddAnalysis(lDB, "CELLAR 11", "WINE 11", "MCL", 1500D, 120.5D)
        Dim lSecond As Integer = TestDatabase.AddAnalysis(lDB, "CELLAR 12", "WINE 12", "MCL", 1400D, 90D)
        ' Nothing is selected in prf_open, so the expected row count passed there is not used.
        Dim lForm = prf_open(0, False)
        Dim lProjects As Telerik.WinControls.UI.RadGridView = prf_get(lForm, "rgvProjects")
        Dim lAnalysis As Telerik.WinControls.UI.RadGridView = prf_get(lForm, "rgvAnalysis")
        lProjects.SelectAll()
        prs_wait(Function() lAnalysis.Rows.Count = 2)
        prs_graph(lForm, lFirst)
        prs_graph(lForm, lSecond)
        ' Sorted before comparing, so the order in which the graph keeps the ids does not matter.
        Assert.Equal({lFirst, lSecond}, CType(prf_get(lForm, "udgGrafico").AnalysisIds, ArrayList).Cast(Of Integer)().OrderBy(Function(i) i).ToArray())
        lForm.Close()
    End Sub

    <Fact>
    Public Sub AnalysisMovesToAnotherProjectAndIsDeleted()
        Dim lDB As String = TestDatabase.CreateDatabase()
        Dim lId As Integer = TestDatabase.AddAnalysis(lDB, "CELLAR 6", "WINE 6", "MCL", 1500D, 120.5D)
        Dim lOther As Integer = TestDatabase.AddAnalysis(lDB, "CELLAR 7", "WINE 7", "MCL", 1400D, 90D)
        ' The first project row holds lId, the only analysis awaited.
        Dim lForm = prf_open(1)
        Dim lAnalysis As Telerik.WinControls.UI.RadGridView = prf_get(lForm, "rgvAnalysis")

        ' Clearing the selection first leaves lId as the only analysis the command acts on.
        lAnalysis.ClearSelection()
        prf_row(lForm, lId).IsSelected = True
        prs_invoke(lForm, "rmiChangeProject_Click", Nothing, EventArgs.Empty)
        Assert.True(CType(prf_get(lForm, "uctProject"), Control).Visible)
        ' The chooser's select handler is given the target project's code, and the analysis is
        ' moved there.
        prs_invoke(lForm, "uctProject_OnSelect", "CELLAR 7")
        ' Both analyses now carry the same project id.
        Assert.Equal(prf_scalar(lDB, "SELECT pro_id FROM analisi WHERE ana_id = @id", lOther), prf_scalar(lDB, "SELECT pro_id FROM analisi WHERE ana_id = @id", lId))

        ' Delete asks in a message box; it is answered Yes.
        Dim lProjects As Telerik.WinControls.UI.RadGridView = prf_get(lForm, "rgvProjects")
        lProjects.Rows.First(Function(r) CStr(r.Cells("Code").Value) = "CELLAR 7").IsSelected = True
        ' CELLAR 7 now lists two analyses: its own and the moved one.
        prs_wait(Function() lAnalysis.Rows.Count = 2)
        lAnalysis.ClearSelection()
        prf_row(lForm, lId).IsSelected = True
        ' The confirmation box is modal, so prs_answering answers it Yes while the delete handler
        ' runs.
        prs_answering(DialogResult.Yes, Sub() prs_invoke(lForm, "rmiDeleteA_Click", Nothing, EventArgs.Empty))
        Assert.Equal(0L, CLng(prf_scalar(lDB, "SELECT count(*) FROM analisi WHERE ana_id = @id", lId)))
        ' Only the selected analysis is deleted; the other analysis of the same project stays.
        Assert.Equal(1L, CLng(prf_scalar(lDB, "SELECT count(*) FROM analisi WHERE ana_id = @id", lOther)))
        lForm.Close()
    End Sub

    ''' <summary>Answers every message box with pResult while pAction runs (message boxes are modal).</summary>
    Friend Shared Sub prs_answering(ByVal pResult As DialogResult, ByVal pAction As Action)
        ' The timer ticks every 200 ms inside the modal loop. Setting DialogResult on a form shown
        ' modally closes it with that result. The timer is not stopped after an answer, so every
        ' box that opens during pAction is answered, and ToList copies the open forms before any
        ' of them closes.
        Dim lTimer As New Timer With {.Interval = 200}
        AddHandler lTimer.Tick, Sub()
                                    For Each lBox As Form In Application.OpenForms.Cast(Of Form)().Where(Function(f) f.Visible AndAlso f.GetType().Name.Contains("MessageBox")).ToList()
                                        lBox.DialogResult = pResult
                                    Next
                                End Sub
        lTimer.Start()
        Try
            pAction()
        Finally
            ' Disposing the timer in Finally stops it even if pAction throws, so it cannot answer
            ' boxes in later code.
            lTimer.Dispose()
        End Try
    End Sub

    ''' <summary>Types pFile into the open file dialog's name box and presses pButton, as a user does.</summary>
    Private Shared Sub prs_fileDialog(ByVal pFile As String, ByVal pButton As String, ByVal pAction As Action)
        Dim lTimer As New Timer With {.Interval = 200}
        AddHandler lTimer.Tick, Sub()
                                    ' The file dialog is found by its type name and nothing else.
                                    Dim lDialog = Application.OpenForms.Cast(Of Form)().FirstOrDefault(Function(f) f.Visible AndAlso f.GetType().Name = "DialogForm")
                                    If lDialog Is Nothing Then Return
                                    Dim lControls As New List(Of Control)
                                    ' Declared as Nothing first so that the lambda can call itself
                                    ' and collect every nested control of the dialog.
                                    Dim lAdd As Action(Of Control) = Nothing
                                    lAdd = Sub(c)
                                               lControls.Add(c)
                                               For Each lChild As Control In c.Controls
                                                   lAdd(lChild)
                                               Next
                                           End Sub
                                    lAdd(lDialog)
                                    ' The name box is taken to be the first editable ComboBox, and
                                    ' the button is matched by its exact text.
                                    Dim lName = lControls.OfType(Of ComboBox)().FirstOrDefault(Function(c) c.DropDownStyle = ComboBoxStyle.DropDown)
                                    Dim lButton = lControls.OfType(Of Button)().FirstOrDefault(Function(b) b.Text = pButton)
                                    ' The dialog's controls may not exist yet on the first ticks,
                                    ' so the timer keeps trying until both are found, then stops
                                    ' before typing so the click happens only once.
                                    If lName Is Nothing OrElse lButton Is Nothing Then Return
                                    lTimer.Stop()
                                    lName.Text = pFile
                                    lButton.PerformClick()
                                End Sub
        lTimer.Start()
        Try
            ' Wrapped in prs_answering, so any message box the action shows, such as the one
            ' ending the archive, is answered OK while the dialog timer runs beside it.
            prs_answering(DialogResult.OK, pAction)
        Finally
            lTimer.Dispose()
        End Try
    End Sub

    <Fact>
    Public Sub AnalysisIsArchivedAndRestored()
        Dim lDB As String = TestDatabase.CreateDatabase()
        Dim lId As Integer = TestDatabase.AddAnalysis(lDB, "CELLAR 8", "WINE 8", "MCL", 1500D, 120.5D)
        ' The archive: an empty database of the program's schema, as daqArchive.mdb is.
        Dim lArchive As String = IO.Path.Combine(IO.Path.GetTempPath(), "valdavo-archive-" & Guid.NewGuid().ToString("N") & ".mdb")
        Using conn As New Mono.Data.Sqlite.SqliteConnection("Data Source=" & lArchive)
            conn.Open()
            ' The whole schema script runs as one command, giving an archive with the program's
            ' tables.
            Using cmd As New Mono.Data.Sqlite.SqliteCommand(IO.File.ReadAllText(IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "daq.sql")), conn)
                cmd.ExecuteNonQuery()
            End Using
        End Using
        Dim lForm = prf_open(1)
        Dim lAnalysis As Telerik.WinControls.UI.RadGridView = prf_get(lForm, "rgvAnalysis")

        ' Archive: the analysis selected, the archive chosen in the save dialog; a worker moves it.
        prf_row(lForm, lId).IsSelected = True
        prs_fileDialog(lArchive, "Save", Sub() prs_invoke(lForm, "rmiArchiveAnalysis_Click", Nothing, EventArgs.Empty))
        ' The archive runs on a worker thread. The wait is wrapped so that message boxes it shows
        ' while running or when done are answered OK.
        prs_answering(DialogResult.OK, Sub() prs_wait(Function() Not CType(prf_get(lForm, "pr_archiveAnalysisThread"), Threading.Thread).IsAlive))
        prs_wait(Function() lAnalysis.Rows.Count = 0)
        Assert.Equal(0L, CLng(prf_scalar(lDB, "SELECT count(*) FROM analisi WHERE ana_id = @id", lId)))
        ' Found in the archive by description, since its id there need not match; the @id
        ' parameter is bound but not used by this query.
        Assert.Equal(1L, CLng(prf_scalar(lArchive, "SELECT count(*) FROM analisi WHERE ana_descrizione = 'WINE 8'", lId)))
        Assert.Equal(0, lAnalysis.Rows.Count)

        ' Restore: the archive chosen in the open dialog gives its analyses back.
        prs_fileDialog(lArchive, "Open", Sub() prs_invoke(lForm, "rmiRestore_Click", Nothing, EventArgs.Empty))
        ' After the restore the description is back in the working database.
        Assert.Equal(1L, CLng(prf_scalar(lDB, "SELECT count(*) FROM analisi WHERE ana_descrizione = 'WINE 8'", lId)))
        lForm.Close()
        IO.File.Delete(lArchive)
    End Sub

End Class
