Imports Mono.Data.Sqlite
Imports Xunit

' 012: a report rendered through the report stand-in from an analysis saved in the program's database.
Public Class ReportTests

    ' A database built from the shipped schema, holding one saved MCO analysis of three readings.
    Private Shared Function prf_database(ByRef poutAnaId As Integer) As String
        ' A new GUID in the file name gives each run its own temporary database file, so parallel
        ' or repeated runs do not share data.
        Dim path As String = IO.Path.Combine(IO.Path.GetTempPath(), "graphics-tests-" & Guid.NewGuid().ToString("N") & ".mdb")
        ' The schema script is read from the test output folder and executed as a single command,
        ' so daq.sql must be there at run time.
        Dim schema As String = IO.File.ReadAllText(IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "daq.sql"))
        Using conn As New SqliteConnection("Data Source=" & path)
            conn.Open()
            Using cmd As New SqliteCommand(schema, conn)
                cmd.ExecuteNonQuery()
            End Using
            ' ExecuteScalar returns the first column of the first row of the last result, which is
            ' the rowid of the new analisi row; the samples below use it as their ana_id.
            Using cmd As New SqliteCommand("INSERT INTO analisi (ana_descrizione, ana_tipo, ana_frequenza, ana_conduttivitaInizio, ana_tempoInizio) VALUES (@d, @t, @f, @s, @i); SELECT last_insert_rowid();", conn)
                cmd.Parameters.AddWithValue("@d", "ACQUA 1")
                cmd.Parameters.AddWithValue("@t", "MCO")
                cmd.Parameters.AddWithValue("@f", 30)
                cmd.Parameters.AddWithValue("@s", 1200)
                cmd.Parameters.AddWithValue("@i", "2020-05-04 10:00:00")
                poutAnaId = CInt(cmd.ExecuteScalar())
            End Using
            Dim readings = {1200D, 1180D, 1150D}
            For i = 0 To 2
                Using cmd As New SqliteCommand("INSERT INTO analisi_campione (ana_id, ana_cam_consecutivo, ana_cam_tempo, ana_cam_temperaturaMC, ana_cam_conduttivitaMC, ana_cam_conduttivitaConKHT, ana_cam_conduttivitaSenzaKHT, ana_cam_temperaturaCampione) VALUES (@a, @c, @t, @tm, @m, 0, 0, @tc)", conn)
                    cmd.Parameters.AddWithValue("@a", poutAnaId)
                    cmd.Parameters.AddWithValue("@c", i + 1)
                    ' Sample times are stored as text, 30, 60 and 90 s after the start time.
                    cmd.Parameters.AddWithValue("@t", New Date(2020, 5, 4, 10, 0, 0).AddSeconds(30 * (i + 1)).ToString("yyyy-MM-dd HH:mm:ss"))
                    ' The MC temperatures 20.5, 21.5 and 22.5 are the ones the report should
                    ' print; the sample temperature column stays at 20.
                    cmd.Parameters.AddWithValue("@tm", 20.5D + i)
                    cmd.Parameters.AddWithValue("@m", readings(i))
                    cmd.Parameters.AddWithValue("@tc", 20D)
                    cmd.ExecuteNonQuery()
                End Using
            Next
        End Using
        Return path
    End Function

    <Fact>
    Public Sub SamplesReportRendersTheSavedReadings()
        Dim anaId As Integer
        Dim db As String = prf_database(anaId)
        Try
            Dim rep As New DA.Reports.repAnalysisSamples()
            rep.SetPaths(db, "")
            Dim src As New Telerik.Reporting.InstanceReportSource With {.ReportDocument = rep}
            src.Parameters.Add(New Telerik.Reporting.Parameter("Type", "MCO"))
            src.Parameters.Add(New Telerik.Reporting.Parameter("Id", anaId))
            ' StartMeasure is the base for the drop column: (1200 - 1180) / 1200 * 100 = 1.67 and
            ' (1200 - 1150) / 1200 * 100 = 4.17.
            src.Parameters.Add(New Telerik.Reporting.Parameter("StartMeasure", 1200D))
            ' The report is rendered to plain text so its lines can be compared as strings.
            Dim result = New Telerik.Reporting.Processing.ReportProcessor().RenderReport("TXT", src, Nothing)
            ' Lines are split on LF and trimmed, so a trailing CR or padding does not stop a
            ' match.
            Dim lines = Text.Encoding.UTF8.GetString(result.DocumentBytes).Split({vbLf}, StringSplitOptions.RemoveEmptyEntries).Select(Function(l) l.Trim()).ToList()

            ' The expected numbers use the current culture because the report formats them with
            ' it.
            Dim c = Globalization.CultureInfo.CurrentCulture
            ' Sequence (consecutivo times the sampling frequency), temperature, reading, drop in %.
            Dim expected = {"30  " & (20.5D).ToString("N1", c) & "  " & (1200D).ToString("N1", c) & "  " & (0D).ToString("N2", c),
                            "60  " & (21.5D).ToString("N1", c) & "  " & (1180D).ToString("N1", c) & "  " & (1.6666D).ToString("N2", c),
                            "90  " & (22.5D).ToString("N1", c) & "  " & (1150D).ToString("N1", c) & "  " & (4.1666D).ToString("N2", c)}
            For Each e In expected
                Assert.Contains(e, lines)
            Next
        Finally
            ' The temporary database is deleted in Finally, so it is removed even when an
            ' assertion fails.
            IO.File.Delete(db)
        End Try
    End Sub

End Class
