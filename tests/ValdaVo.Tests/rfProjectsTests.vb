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

Friend Module TestDatabase

    Friend Function CreateDatabase() As String
        Dim lPath As String = IO.Path.Combine(IO.Path.GetTempPath(), "valdavo-tests-" & Guid.NewGuid().ToString("N") & ".mdb")
        Using conn As New SqliteConnection("Data Source=" & lPath)
            conn.Open()
            Using cmd As New SqliteCommand(IO.File.ReadAllText(IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "daq.sql")), conn)
                cmd.ExecuteNonQuery()
            End Using
        End Using
        Dim lInfo As String = IO.Path.GetDirectoryName(Application.CommonAppDataPath)
        IO.Directory.CreateDirectory(lInfo)
        IO.File.WriteAllText(IO.Path.Combine(lInfo, "dbpath.txt"), lPath)
        Return lPath
    End Function

    ''' <summary>One saved MCL analysis of project pProject, with its sample type; returns its id.</summary>
    Friend Function AddAnalysis(ByVal pDB As String, ByVal pProject As String, ByVal pDescription As String, ByVal pType As String, ByVal pStart As Decimal, ByVal pPrecipitation As Decimal) As Integer
        Using conn As New SqliteConnection("Data Source=" & pDB)
            conn.Open()
            Dim lProId, lTipId As Long
            Using cmd As New SqliteCommand("INSERT INTO progetto (pro_codice, pro_descrizione, pro_tempoInserimento, pro_nascosto) VALUES (@c, @c, @t, 0); SELECT last_insert_rowid();", conn)
                cmd.Parameters.AddWithValue("@c", pProject)
                cmd.Parameters.AddWithValue("@t", "2024-03-01 09:00:00")
                lProId = CLng(cmd.ExecuteScalar())
            End Using
            Using cmd As New SqliteCommand("SELECT min(tip_id) FROM tipologiaCampione", conn)
                lTipId = CLng(cmd.ExecuteScalar())
            End Using
            Using cmd As New SqliteCommand("INSERT INTO analisi (pro_id, tip_id, ana_codiceCampione, ana_descrizione, ana_tipo, ana_tempoInizio, ana_tempoFine, ana_tempoInserimento, ana_conduttivitaInizio, ana_conduttivitaFine, ana_abbattimentoFinale, ana_frequenza, ana_nascosta) VALUES (@p, @t, @c, @d, @y, @s, @e, @e, @m, @f, @a, 30, 0); SELECT last_insert_rowid();", conn)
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
                Return CInt(cmd.ExecuteScalar())
            End Using
        End Using
    End Function

End Module

''' <summary>The projects window lists the saved analyses and hides the selected one.</summary>
<Collection("ValdaVo database")>
Public Class rfProjectsTests

    Private Shared Function prf_grid(ByVal pForm As Object, ByVal pName As String) As Telerik.WinControls.UI.RadGridView
        Return CType(pForm.GetType().GetProperty(pName, Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(pForm, Nothing), Telerik.WinControls.UI.RadGridView)
    End Function

    Private Shared Sub prs_waitRows(ByVal pGrid As Telerik.WinControls.UI.RadGridView, ByVal pCount As Integer)
        Dim lWait As Date = Now.AddSeconds(10)
        Do While pGrid.Rows.Count <> pCount AndAlso Now < lWait
            Application.DoEvents()
            Threading.Thread.Sleep(50)
        Loop
    End Sub

    <Fact>
    Public Sub ProjectsListSavedAnalysesAndHideOne()
        Dim lDB As String = TestDatabase.CreateDatabase()
        Dim lId As Integer = TestDatabase.AddAnalysis(lDB, "CELLAR 7", "WINE 12", "MCL", 1500D, 120.5D)

        Dim lForm As New Global.ValdaVo.rfProjects()
        lForm.Show()
        Dim lProjects = prf_grid(lForm, "rgvProjects")
        Dim lAnalysis = prf_grid(lForm, "rgvAnalysis")
        prs_waitRows(lProjects, 1)
        Assert.Equal(1, lProjects.Rows.Count)
        lProjects.Rows(0).IsSelected = True
        prs_waitRows(lAnalysis, 1)
        Assert.Equal(lId, CInt(lAnalysis.Rows(0).Cells("anaId").Value))
        Assert.Equal("WINE 12", CStr(lAnalysis.Rows(0).Cells("description").Value))

        lAnalysis.Rows(0).IsSelected = True
        GetType(Global.ValdaVo.rfProjects).GetMethod("rmiHideA_Click", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(lForm, New Object() {Nothing, EventArgs.Empty})

        Assert.Equal(0, lAnalysis.Rows.Count)
        Using conn As New Mono.Data.Sqlite.SqliteConnection("Data Source=" & lDB)
            conn.Open()
            Using cmd As New Mono.Data.Sqlite.SqliteCommand("SELECT ana_nascosta FROM analisi WHERE ana_id = @id", conn)
                cmd.Parameters.AddWithValue("@id", lId)
                Assert.NotEqual(0, CInt(cmd.ExecuteScalar()))
            End Using
        End Using
        lForm.Close()
    End Sub

End Class
