Imports Xunit

''' <summary>
''' The simulated-analysis report: its layouts ship beside the program, and GetReport renders
''' the saved analysis with the layout's sample table and graph for the e-mail.
''' </summary>
<Collection("ValdaVo database")>
Public Class RfRDLCReportsTests

    ''' <summary>A simulated analysis (DIT unless pType says) of the default sample type, rendered in pDisplayMode.</summary>
    Private Shared Function prf_renderDIT(ByVal pDisplayMode As String, Optional ByVal pSql As String = "", Optional ByVal pType As String = "DIT") As String
        Dim lDB As String = TestDatabase.CreateDatabase()
        Dim lId As Integer = TestDatabase.AddAnalysis(lDB, "TANK 3", "WINE " & pType, pType, 1500D, 80D)
        ' A simulated analysis saved by a device: its device snapshot and the device itself.
        Using conn As New Mono.Data.Sqlite.SqliteConnection("Data Source=" & lDB)
            conn.Open()
            Using cmd As New Mono.Data.Sqlite.SqliteCommand("INSERT INTO istantanea (dev_matricola, dev_firmware, ist_modello, son_matricola, ist_usuraSonda, ist_sondaCalibrata, ist_dataCalibrazione, son_costanteCella, ist_scadenzaCalibrazione, ist_fattoreCorrezione) VALUES ('1A2D', '4.8.0', '6', '0B11', 10, 1, '2024-01-10 08:00:00', 1.05, '2025-01-10 08:00:00', 1); INSERT INTO device (dev_matricola, dev_nome) VALUES ('1A2D', 'LAB9'); UPDATE analisi SET ist_id = (SELECT max(ist_id) FROM istantanea), ana_simstabilab = 1, ana_duratatotale = 90 WHERE ana_id = @id;" & pSql, conn)
                cmd.Parameters.AddWithValue("@id", lId)
                cmd.ExecuteNonQuery()
            End Using
        End Using
        ' The build puts the layouts beside the program (here the test's folder); the running
        ' program here is the test runner, so they are put beside it for the test.
        Dim lProgramDir As String = AppDomain.CurrentDomain.BaseDirectory
        Dim lExeDir As String = IO.Path.GetDirectoryName(Application.ExecutablePath)
        Dim lCopied As New List(Of String)
        For Each lName As String In {"reportStabilabDITAnalysis.rdlc", "reportStabilabDITAnalysisREL.rdlc", "reportStabilabISTCAnalysis.rdlc"}
            Assert.True(IO.File.Exists(IO.Path.Combine(lProgramDir, lName)), lName)
            If Not IO.File.Exists(IO.Path.Combine(lExeDir, lName)) Then
                IO.File.Copy(IO.Path.Combine(lProgramDir, lName), IO.Path.Combine(lExeDir, lName))
                lCopied.Add(IO.Path.Combine(lExeDir, lName))
            End If
        Next
        Try
            Dim lReport As New Global.ValdaVo.RfRDLCReports
            lReport.AnalysisIds = New ArrayList From {lId}
            lReport.AnalysisType = pType
            lReport.DisplayMode = pDisplayMode
            Dim lText As String = Text.Encoding.GetEncoding("iso-8859-1").GetString(lReport.GetReport("PDF"))
            lReport.Close()
            Return lText
        Finally
            For Each f As String In lCopied
                IO.File.Delete(f)
            Next
        End Try
    End Function

    <Fact>
    Public Sub SimulatedAnalysisRendersWithLayoutBesideProgram()
        Dim lText As String = prf_renderDIT("MCO")

        Assert.StartsWith("%PDF", lText)
        Assert.Contains("WINE DIT", lText)
        ' The layout's sub-reports: the sample table and the graph's series.
        Assert.Contains("DASamples", lText)
        Assert.Contains("DSDatas", lText)
    End Sub

    ' The relative view's chart takes its axis and band limits from the sample type's REL row,
    ' here as the set-graphic pop-up saves it with only levels 1 and 5 (empty levels and labels
    ' are stored as NULL).
    <Fact>
    Public Sub RelativeChartDrawsWithLevels2To4Empty()
        Dim lText As String = prf_renderDIT("REL", "UPDATE tipologiaAnalisiParametri SET tip_YRif2 = NULL, tip_YRif3 = NULL, tip_YRif4 = NULL, tip_testoBanda1 = NULL, tip_testoBanda2 = NULL, tip_testoBanda3 = NULL, tip_testoBanda4 = NULL WHERE tip_visualizzazione = 'REL'")

        Assert.Contains("DSParameters", lText)
        Assert.Contains("DSDatas", lText)
    End Sub

    ' An IST analysis shorter than 41 samples still gets its sample table.
    <Fact>
    Public Sub ShortISTAnalysisRendersItsSamples()
        Dim lText As String = prf_renderDIT("MCO", "", "IST")

        Assert.Contains("WINE IST", lText)
        Assert.Contains("DASamples", lText)
    End Sub

End Class
