Imports Xunit

''' <summary>The program's reports render from saved data through the report processor.</summary>
<Collection("ValdaVo database")>
Public Class RfReportsTests

    ''' <summary>
    ''' The report is given only ids and options, so the location, sample name and value it prints
    ''' must come from the analysis row written to the fresh database on the next lines.
    ''' </summary>
    <Fact>
    Public Sub AnalysisReportRendersSavedAnalysis()
        Dim lDB As String = TestDatabase.CreateDatabase()
        Dim lId As Integer = TestDatabase.AddAnalysis(lDB, "CELLAR 7", "WINE 12", "MCL", 1500D, 120.5D)

        ' An InstanceReportSource wraps a report object created in code, so its parameters can be
        ' filled before processing without a report file.
        Dim lSource As New Telerik.Reporting.InstanceReportSource()
        lSource.ReportDocument = New Global.ValdaVo.repAnalysis()
        ' Ids takes a list even when only one analysis is shown; here it holds just the id
        ' returned by AddAnalysis.
        lSource.Parameters.Add(New Telerik.Reporting.Parameter("Ids", New ArrayList From {lId}))
        lSource.Parameters.Add(New Telerik.Reporting.Parameter("typId", 1))
        lSource.Parameters.Add(New Telerik.Reporting.Parameter("DisplayType", "MCO"))
        lSource.Parameters.Add(New Telerik.Reporting.Parameter("DisplayDetails", True))
        ' Rendering to TXT gives plain text that the assertions can search with Contains; no
        ' device info is passed.
        Dim lResult = New Telerik.Reporting.Processing.ReportProcessor().RenderReport("TXT", lSource, Nothing)
        Dim lText As String = Text.Encoding.UTF8.GetString(lResult.DocumentBytes)

        ' This guards against a report that prints an error message in place of its data and would
        ' otherwise still yield a document.
        Assert.DoesNotContain("An error has occurred", lText)
        Assert.Contains("CELLAR 7", lText)
        Assert.Contains("WINE 12", lText)
        ' The expected text is formatted with N1 in the current culture, as the report formats it,
        ' so 120.5 is looked for as 120.5 or 120,5 depending on the machine.
        Assert.Contains((120.5D).ToString("N1"), lText)
    End Sub

    ' A SAT run is shown from 15 minutes on.
    <Theory>
    <InlineData("MCL")>
    <InlineData("SAT")>
    Public Sub AnalysisReportShowsTheAnalysisTimeInMinutes(ByVal pType As String)
        ' One fresh database per case, so the MCL and SAT runs each see only their own analysis.
        Dim lDB As String = TestDatabase.CreateDatabase()
        ' Saved from 10:00 to 10:30.
        Dim lId As Integer = TestDatabase.AddAnalysis(lDB, "CELLAR 9", "WINE 13", pType, 1500D, 120.5D)

        ' Same source as in the test above, but DisplayDetails is not given here.
        Dim lSource As New Telerik.Reporting.InstanceReportSource()
        lSource.ReportDocument = New Global.ValdaVo.repAnalysis()
        lSource.Parameters.Add(New Telerik.Reporting.Parameter("Ids", New ArrayList From {lId}))
        lSource.Parameters.Add(New Telerik.Reporting.Parameter("typId", 1))
        lSource.Parameters.Add(New Telerik.Reporting.Parameter("DisplayType", "MCO"))
        ' The render result is decoded in one expression; only its bytes are needed.
        Dim lText As String = Text.Encoding.UTF8.GetString(New Telerik.Reporting.Processing.ReportProcessor().RenderReport("TXT", lSource, Nothing).DocumentBytes)

        ' The same 00:30:00 text is expected for both MCL and SAT.
        Assert.Contains("00:30:00", lText)
    End Sub

    ''' <summary>
    ''' Renders a device report filtered only by its Serial parameter to text; it serves both the
    ''' calibration report and the cells report below.
    ''' </summary>
    Private Shared Function prf_render(ByVal pReport As Telerik.Reporting.Report, ByVal pSerial As String) As String
        Dim lSource As New Telerik.Reporting.InstanceReportSource()
        lSource.ReportDocument = pReport
        lSource.Parameters.Add(New Telerik.Reporting.Parameter("Serial", pSerial))
        Return Text.Encoding.UTF8.GetString(New Telerik.Reporting.Processing.ReportProcessor().RenderReport("TXT", lSource, Nothing).DocumentBytes)
    End Function

    <Fact>
    Public Sub DeviceReportsListCalibrationsAndCellsOfTheSerial()
        Dim lDB As String = TestDatabase.CreateDatabase()
        Using conn As New Mono.Data.Sqlite.SqliteConnection("Data Source=" & lDB)
            conn.Open()
            ' Device and cell serials are stored in hexadecimal and shown in decimal.
            For Each lPair As String() In {New String() {"0A1B", "BEEF"}, New String() {"0C2D", "CAFE"}}
                ' Each pair yields one calibration and one cell for the same device, so each
                ' report must keep its own serial's rows and drop the other device's.
                Using cmd As New Mono.Data.Sqlite.SqliteCommand("INSERT INTO calibrazione (cal_data, cal_valida, cal_scadenza, cal_usuracella, cal_temperaturacampione, cal_conduttivitaPrec, cal_conduttivitaSucc, cal_sonmatricola, cal_devmatricola) VALUES ('2024-02-01 08:00:00', 1, '2025-02-01 08:00:00', 37, 25, 1401.5, 1412.5, @c, @s); INSERT INTO sonda (son_matricola, dev_matricola, son_dataInserimento, son_costanteCella, son_numeroAnalisiSAT, son_numeroAnalisiMC, son_numeroAnalisiMCL) VALUES (@c, @s, '2023-01-01 08:00:00', 0.98, 11, 22, 33)", conn)
                    ' lPair(1) is the cell serial and lPair(0) the device serial, as hexadecimal
                    ' text.
                    cmd.Parameters.AddWithValue("@c", lPair(1))
                    cmd.Parameters.AddWithValue("@s", lPair(0))
                    cmd.ExecuteNonQuery()
                End Using
            Next
        End Using

        ' Device 0A1B owns cell BEEF, printed in decimal as 48879; cell CAFE (51966) belongs to
        ' the other device and must not appear.
        Dim lCalibrations As String = prf_render(New Global.ValdaVo.repCalibration(), "0A1B")
        Assert.Contains("48879", lCalibrations)
        ' 1412.5 is the value stored in cal_conduttivitaSucc, matched with one decimal in the
        ' current culture.
        Assert.Contains((1412.5D).ToString("N1"), lCalibrations)
        Assert.DoesNotContain("51966", lCalibrations)

        ' For device 0C2D the cells report lists cell CAFE as 51966, with its cell constant 0.98
        ' formatted to two decimals.
        Dim lCells As String = prf_render(New Global.ValdaVo.repCells(), "0C2D")
        Assert.Contains("51966", lCells)
        Assert.Contains((0.98D).ToString("N2"), lCells)
        Assert.DoesNotContain("48879", lCells)
    End Sub

    <Fact>
    Public Sub TemperatureCertificateRendersByItsNumber()
        Dim lDB As String = TestDatabase.CreateDatabase()
        Using conn As New Mono.Data.Sqlite.SqliteConnection("Data Source=" & lDB)
            conn.Open()
            ' A certificate belongs to the snapshot of the instrument it was made on.
            Using cmd As New Mono.Data.Sqlite.SqliteCommand("INSERT INTO istantanea (ist_id, dev_matricola, ist_modello) VALUES (5, '0A1B', 'iLAB')", conn)
                cmd.ExecuteNonQuery()
            End Using
            ' Both certificates point to the same snapshot, so only the certificate number can
            ' tell them apart in the report.
            For Each lPair As String() In {New String() {"C-0001", "FIRST WINERY"}, New String() {"C-0002", "SECOND WINERY"}}
                Using cmd As New Mono.Data.Sqlite.SqliteCommand("INSERT INTO certificatotemperature (crt_certificato, crt_cliente, crt_tecnico, crt_tempAmbiente, crt_data, crt_risultatovalido, crt_tipo, ist_id) VALUES (@n, @c, 'TECH', 21.5, '2024-03-01 09:00:00', 1, 'WTC', 5)", conn)
                    cmd.Parameters.AddWithValue("@n", lPair(0))
                    cmd.Parameters.AddWithValue("@c", lPair(1))
                    cmd.ExecuteNonQuery()
                End Using
            Next
        End Using

        Dim lSource As New Telerik.Reporting.InstanceReportSource()
        lSource.ReportDocument = New Global.ValdaVo.repCertTemp()
        ' C-0002 is the second certificate, made for SECOND WINERY.
        lSource.Parameters.Add(New Telerik.Reporting.Parameter("CertNumber", "C-0002"))
        lSource.Parameters.Add(New Telerik.Reporting.Parameter("UserPwd", ""))
        Dim lText As String = Text.Encoding.UTF8.GetString(New Telerik.Reporting.Processing.ReportProcessor().RenderReport("TXT", lSource, Nothing).DocumentBytes)

        Assert.Contains("SECOND WINERY", lText)
        ' A crt_risultatovalido of 1 is expected to print as the text "Result: valid".
        Assert.Contains("Result: valid", lText)
        Assert.DoesNotContain("FIRST WINERY", lText)
    End Sub

End Class
