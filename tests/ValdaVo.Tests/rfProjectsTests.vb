Imports Mono.Data.Sqlite
Imports Xunit

''' <summary>
''' The program's database for the tests of the projects window, the reports and the e-mail
''' settings: a new file built from the shipped schema, which GetDBPath finds through dbpath.txt
''' as the program does. Tests using it run one at a time.
''' </summary>
<CollectionDefinition("ValdaVo database", DisableParallelization:=True)>
Public Class ValdaVoDatabaseCollection
End Class

''' <summary>
''' Shared by the test classes: it builds each test database, fills it with a project and its
''' analysis, and closes the panels' device links.
''' </summary>
Friend Module TestDatabase

    ''' <summary>
    ''' Closes the device link of each panel of pMain as the panel's own close does, and waits up
    ''' to ten seconds for the links to go down: a panel left linked keeps reconnecting after its
    ''' instrument stops, on into later tests and the unloading of the test assembly.
    ''' </summary>
    Friend Sub CloseDeviceLinks(ByVal pMain As Form)
        ' The devices are collected before each ClosePanel so that their link state can still be
        ' polled after the panels are closed.
        Dim lDevices As New List(Of TeltaVan.Devices.Controllers.daDAQDevice)
        ' Only MDI children of the two panel types are closed; other child windows are left open.
        For Each lPanel As Form In pMain.MdiChildren.Where(Function(f) TypeOf f Is Global.ValdaVo.RfPanel OrElse TypeOf f Is Global.ValdaVo.RfPanel2)
            lDevices.Add(RfPanelAnalysisTests.prf_get(lPanel, "pr_daqDevice"))
            CallByName(lPanel, "ClosePanel", CallType.Method)
        Next
        RfPanelAnalysisTests.prf_wait(10, Function() Not lDevices.Any(Function(d) d.IsOpened()))
    End Sub

    Friend Function CreateDatabase() As String
        ' A unique file per call in the temp folder; Mono.Data.Sqlite creates it as an SQLite
        ' database whatever its extension.
        Dim lPath As String = IO.Path.Combine(IO.Path.GetTempPath(), "valdavo-tests-" & Guid.NewGuid().ToString("N") & ".mdb")
        Using conn As New SqliteConnection("Data Source=" & lPath)
            conn.Open()
            ' The schema script is read from the test output folder and run as a single command.
            Using cmd As New SqliteCommand(IO.File.ReadAllText(IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "daq.sql")), conn)
                cmd.ExecuteNonQuery()
            End Using
        End Using
        ' The parent of CommonAppDataPath, the common data folder without its version level, is
        ' where dbpath.txt is written.
        Dim lInfo As String = IO.Path.GetDirectoryName(Application.CommonAppDataPath)
        IO.Directory.CreateDirectory(lInfo)
        ' Each call overwrites dbpath.txt, so a window opened afterwards uses the most recently
        ' created database. This is why tests sharing it must not run in parallel.
        IO.File.WriteAllText(IO.Path.Combine(lInfo, "dbpath.txt"), lPath)
        Return lPath
    End Function

    ''' <summary>One saved analysis of three readings in a new project pProject; returns its id.</summary>
    Friend Function AddAnalysis(ByVal pDB As String, ByVal pProject As String, ByVal pDescription As String, ByVal pType As String, ByVal pStart As Decimal, ByVal pPrecipitation As Decimal) As Integer
        Using conn As New SqliteConnection("Data Source=" & pDB)
            conn.Open()
            Dim lProId, lTipId As Long
            Dim lAnaId As Integer
            ' The project's code and description are both pProject, and it is not hidden.
            ' last_insert_rowid in the same command returns the new project's id.
            Using cmd As New SqliteCommand("INSERT INTO progetto (pro_codice, pro_descrizione, pro_tempoInserimento, pro_nascosto) VALUES (@c, @c, @t, 0); SELECT last_insert_rowid();", conn)
                cmd.Parameters.AddWithValue("@c", pProject)
                cmd.Parameters.AddWithValue("@t", "2024-03-01 09:00:00")
                lProId = CLng(cmd.ExecuteScalar())
            End Using
            ' Uses the lowest sample type id in the schema; with no rows, the scalar is null and
            ' CLng throws.
            Using cmd As New SqliteCommand("SELECT min(tip_id) FROM tipologiaCampione", conn)
                lTipId = CLng(cmd.ExecuteScalar())
            End Using
            ' With pStart 1500 and pPrecipitation 120.5, the start conductivity is 1500 and the
            ' end 1379.5, and 120.5 fills the final drop and all four forecasts. The run spans
            ' 10:00 to 10:30 with a frequency of 30.
            Using cmd As New SqliteCommand("INSERT INTO analisi (pro_id, tip_id, ana_codiceCampione, ana_descrizione, ana_tipo, ana_tempoInizio, ana_tempoFine, ana_tempoInserimento, ana_conduttivitaInizio, ana_conduttivitaFine, ana_abbattimentoFinale, ana_abbattimentoPrevisto4, ana_abbattimentoPrevisto12, ana_abbattimentoPrevisto24, ana_abbattimentoPrevistoINF, ana_temperaturaSaturazione, ana_ipt, ana_frequenza, ana_nascosta) VALUES (@p, @t, @c, @d, @y, @s, @e, @e, @m, @f, @a, @a, @a, @a, @a, 0, 0, 30, 0); SELECT last_insert_rowid();", conn)
                cmd.Parameters.AddWithValue("@p", lProId)
                cmd.Parameters.AddWithValue("@t", lTipId)
                cmd.Parameters.AddWithValue("@c", "S1")
                cmd.Parameters.AddWithValue("@d", pDescription)
                cmd.Parameters.AddWithValue("@y", pType)
                cmd.Parameters.AddWithValue("@s", "2024-03-01 10:00:00")
                cmd.Parameters.AddWithValue("@e", "2024-03-01 10:30:00")
                cmd.Parameters.AddWithValue("@m", pStart)
                cmd.Parameters.AddWithValue("@f", pStart - pPrecipitation)
                cmd.Parameters.AddWithValue("@a", pPrecipitation)
                lAnaId = CInt(cmd.ExecuteScalar())
            End Using
            ' Three readings 30, 60 and 90 s after the start, numbered 1 to 3. The conductivity
            ' falls by half the drop each time: 1500, 1439.75, 1379.5, so the last reading equals
            ' the end conductivity.
            For i As Integer = 0 To 2
                Using cmd As New SqliteCommand("INSERT INTO analisi_campione (ana_id, ana_cam_consecutivo, ana_cam_tempo, ana_cam_temperaturaMC, ana_cam_conduttivitaMC, ana_cam_conduttivitaConKHT, ana_cam_conduttivitaSenzaKHT, ana_cam_temperaturaCampione) VALUES (@a, @c, @t, -4, @m, 0, 0, 20)", conn)
                    cmd.Parameters.AddWithValue("@a", lAnaId)
                    cmd.Parameters.AddWithValue("@c", i + 1)
                    cmd.Parameters.AddWithValue("@t", New Date(2024, 3, 1, 10, 0, 0).AddSeconds(30 * (i + 1)).ToString("yyyy-MM-dd HH:mm:ss"))
                    cmd.Parameters.AddWithValue("@m", pStart - pPrecipitation * i / 2)
                    cmd.ExecuteNonQuery()
                End Using
            Next
            ' Returning inside Using still disposes the connection.
            Return lAnaId
        End Using
    End Function

End Module

''' <summary>The projects window renames a saved analysis, shows its report and hides it.</summary>
<Collection("ValdaVo database")>
Public Class rfProjectsTests

    Private Shared Function prf_grid(ByVal pForm As Object, ByVal pName As String) As Telerik.WinControls.UI.RadGridView
        ' Finds only non-public instance properties; a missing one gives Nothing, and the call
        ' then throws.
        Return CType(pForm.GetType().GetProperty(pName, Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(pForm, Nothing), Telerik.WinControls.UI.RadGridView)
    End Function

    Private Shared Sub prs_invoke(ByVal pForm As Object, ByVal pMethod As String, ParamArray pArgs() As Object)
        ' Finds only non-public methods, unlike the helper of the commands tests.
        pForm.GetType().GetMethod(pMethod, Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(pForm, pArgs)
    End Sub

    ''' <summary>
    ''' Waits for an exact row count, pumping messages, for up to ten seconds. It does not fail on
    ''' timeout, so the caller's next step shows the problem.
    ''' </summary>
    Private Shared Sub prs_waitRows(ByVal pGrid As Telerik.WinControls.UI.RadGridView, ByVal pCount As Integer)
        Dim lWait As Date = Now.AddSeconds(10)
        Do While pGrid.Rows.Count <> pCount AndAlso Now < lWait
            Application.DoEvents()
            Threading.Thread.Sleep(50)
        Loop
    End Sub

    ''' <summary>The window on a new database of one analysis "WINE 12", its project and the analysis selected.</summary>
    Private Shared Function prf_open(ByRef pDB As String, ByRef pId As Integer) As Global.ValdaVo.rfProjects
        ' The database must exist before the window is created, since CreateDatabase writes the
        ' path the window reads.
        pDB = TestDatabase.CreateDatabase()
        pId = TestDatabase.AddAnalysis(pDB, "CELLAR 7", "WINE 12", "MCL", 1500D, 120.5D)
        Dim lForm As New Global.ValdaVo.rfProjects()
        lForm.Show()
        Dim lProjects = prf_grid(lForm, "rgvProjects")
        Dim lAnalysis = prf_grid(lForm, "rgvAnalysis")
        ' The project list is filled as the window opens, so selection waits for its row; the
        ' analysis row appears only after the project is selected.
        prs_waitRows(lProjects, 1)
        lProjects.Rows(0).IsSelected = True
        prs_waitRows(lAnalysis, 1)
        lAnalysis.Rows(0).IsSelected = True
        Return lForm
    End Function

    ' The description dialog opens on the selected analysis and its OK renames it.
    <Fact>
    Public Sub AnalysisIsRenamed()
        Dim lDB As String = Nothing, lId As Integer
        Dim lForm = prf_open(lDB, lId)
        Dim lAnalysis = prf_grid(lForm, "rgvAnalysis")
        ' Opens the description control filled with the selected analysis's description.
        prs_invoke(lForm, "rmiRenameA_Click", Nothing, EventArgs.Empty)
        Dim lDescription = lForm.GetType().GetProperty("uctDescription", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(lForm, Nothing)
        ' Value is reached by CallByName, through late binding on the control.
        Assert.Equal("WINE 12", CStr(CallByName(lDescription, "Value", CallType.Get)))
        CallByName(lDescription, "Value", CallType.Let, "WINE 13")
        prs_invoke(lForm, "uctDescription_OnOK", "rename analysis")
        ' The list is refilled after the rename; it still has one row, now showing the new name.
        prs_waitRows(lAnalysis, 1)
        Assert.Equal("WINE 13", CStr(lAnalysis.Rows(0).Cells("description").Value))
        lForm.Close()
    End Sub

    ' The analysis ticked for the graph opens in the report viewer.
    <Fact>
    Public Sub ReportShowsTheGraphedAnalysis()
        Dim lDB As String = Nothing, lId As Integer
        Dim lForm = prf_open(lDB, lId)
        ' The report covers the analyses ticked for the graph, so the row is ticked and the graph
        ' refreshed first.
        prf_grid(lForm, "rgvAnalysis").Rows(0).Cells("graphic").Value = True
        prs_invoke(lForm, "prs_graphicRefresh")
        prs_invoke(lForm, "rbReport_Click", Nothing, EventArgs.Empty)
        ' The viewer opened last is taken, in case other report windows are still open.
        Dim lViewer = Application.OpenForms.OfType(Of Global.ValdaVo.RfReports)().Last()
        Dim lShown = CType(lViewer.GetType().GetProperty("rpvReports", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(lViewer, Nothing), Telerik.ReportViewer.WinForms.ReportViewer)
        Assert.Contains("WINE 12", lShown.DisplayedText)
        lViewer.Close()
        lForm.Close()
    End Sub

    ' A hidden analysis leaves the list and is marked hidden in the database.
    <Fact>
    Public Sub AnalysisIsHidden()
        Dim lDB As String = Nothing, lId As Integer
        Dim lForm = prf_open(lDB, lId)
        prs_invoke(lForm, "rmiHideA_Click", Nothing, EventArgs.Empty)
        ' The row is gone as soon as the handler returns, with no wait.
        Assert.Equal(0, prf_grid(lForm, "rgvAnalysis").Rows.Count)
        Using conn As New Mono.Data.Sqlite.SqliteConnection("Data Source=" & lDB)
            conn.Open()
            Using cmd As New Mono.Data.Sqlite.SqliteCommand("SELECT ana_nascosta FROM analisi WHERE ana_id = @id", conn)
                cmd.Parameters.AddWithValue("@id", lId)
                ' Any nonzero ana_nascosta counts as hidden.
                Assert.NotEqual(0, CInt(cmd.ExecuteScalar()))
            End Using
        End Using
        lForm.Close()
    End Sub

    ' An analysis saved without a start conductivity is still mailed, without its percentage lines.
    <Fact>
    Public Sub EmailIsSentForAnAnalysisWithoutStartConductivity()
        Dim lDB As String = Nothing, lId As Integer
        Dim lForm = prf_open(lDB, lId)
        Dim lBody As String = Nothing
        ' The handler keeps the mail body so it can be checked; nothing is sent by this test.
        AddHandler lForm.OnEmail, Sub(ByRef pSource As Object, pSubject As String, pBody As String, pAttach() As String, pFrom As String, pFromDisplay As String, pTo As String, pToDisplay As String, pServer As String, pLogin As String, pPwd As String, pPort As String, pSSL As Boolean, pNotify As Boolean)
                                      lBody = pBody
                                  End Sub
        prf_grid(lForm, "rgvAnalysis").Rows(0).Cells("graphic").Value = True
        prs_invoke(lForm, "prs_graphicRefresh")
        Using conn As New Mono.Data.Sqlite.SqliteConnection("Data Source=" & lDB)
            conn.Open()
            ' The start conductivity is cleared after the graph refresh, so the mail has to read
            ' the stored analysis to see the null.
            Using cmd As New Mono.Data.Sqlite.SqliteCommand("UPDATE analisi SET ana_conduttivitaInizio = NULL WHERE ana_id = @id", conn)
                cmd.Parameters.AddWithValue("@id", lId)
                cmd.ExecuteNonQuery()
            End Using
        End Using
        prs_invoke(lForm, "prs_sendEmail", "boss@example.org", False)
        Assert.Contains("WINE 12", lBody)
        ' The percentage lines, marked "(%)", need a start conductivity and are left out.
        Assert.DoesNotContain("(%)", lBody)
        lForm.Close()
    End Sub

End Class
