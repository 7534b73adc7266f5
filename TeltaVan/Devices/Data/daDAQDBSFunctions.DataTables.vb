' Moves analysis, sample-type, e-mail and related records between the database and in-memory
' DataTables through pr_dbDriver and pr_dbConn. Each method does nothing while pr_dbEnabled is
' False, so tables come back empty and DeleteAnalysis returns False. The public Get functions
' build an empty table with a prf_new method, pass it to the matching prs_load method and return
' it. The save methods delete the target rows and insert the table's rows again inside one
' transaction. Several reads call prs_checkDB after a failed select and then retry it once.
Imports System.Text
Imports TeltaVan.Devices.Data
Imports TeltaVan.Devices
Imports TeltaVan.Math
Imports TeltaVan.Charts
Imports TeltaVan.Base
Imports DA.Lib.Win

Namespace Devices.Data
Partial Public Class daDAQDBSFunctions


    ''' <summary>
    ''' Fills two tables from one pass over the samples joined to their analysis, ordered by
    ''' consecutive number. pAnaId 0 reads every analysis and any other value reads just that one.
    ''' pDTAll receives each row whose ana_id is not null. pDT receives only the rows that pass the
    ''' loading filter applied to MCL and DIT analyses. Both tables are filled with fAcceptChanges
    ''' False and accepted together once the reader has closed.
    ''' </summary>
    Protected Sub prs_loadAnalysisSamples(pAnaId As Integer, ByRef pDT As DataTable, ByRef pDTAll As DataTable)
        Dim row(7) As Object
        Dim sql As String
        Dim reader As IDataReader = Nothing
        ' Set only from the first row read, so when pAnaId is 0 the first analysis's type decides
        ' the filter for every later row.
        Dim ana_tipo As String = ""
        Dim ana_frequenza As Integer
        ' Last column-2 value of a row that passed the filter. A new row is compared with it to
        ' detect a reading that has not changed.
        Dim tempMassPrec As Decimal = 0.0
        ' tempo is the timestamp of sample 1. tempoPrec is the timestamp of the last row that
        ' passed the filter.
        Dim tempo, tempoPrec As DateTime
        Dim condizioneLoading As Boolean

        If pAnaId = 0 Then
            sql = "SELECT analisi_campione.ana_id, analisi_campione.ana_cam_consecutivo, analisi_campione.ana_cam_temperaturaMC, analisi_campione.ana_cam_conduttivitaMC, analisi_campione.ana_cam_conduttivitaConKHT, analisi_campione.ana_cam_conduttivitaSenzaKHT, analisi_campione.ana_cam_temperaturaCampione,ana_cam_tempo,ana_tipo,ana_frequenza FROM analisi inner join analisi_campione on analisi.ana_id = analisi_campione.ana_id ORDER BY analisi.ana_id,ana_cam_consecutivo"
        Else
            sql = "SELECT analisi_campione.ana_id, analisi_campione.ana_cam_consecutivo, analisi_campione.ana_cam_temperaturaMC, analisi_campione.ana_cam_conduttivitaMC, analisi_campione.ana_cam_conduttivitaConKHT, analisi_campione.ana_cam_conduttivitaSenzaKHT, analisi_campione.ana_cam_temperaturaCampione,ana_cam_tempo,ana_tipo,ana_frequenza FROM analisi inner join analisi_campione on analisi.ana_id = analisi_campione.ana_id WHERE analisi.ana_id = " & pAnaId & " ORDER BY ana_cam_consecutivo"
        End If


        ' Gives tempoPrec a starting value when no sample 1 row with a timestamp has been read
        ' yet.
        tempoPrec = Now
        If pr_dbEnabled Then
            Me.pr_dbDriver.SelectSql(Me.pr_dbConn, sql,, reader)
            Try
            Do While reader.Read
                If Not reader.IsDBNull(0) Then
                    ' A null or non-positive frequency counts as 1, so row(1) then stays the bare
                    ' consecutive number. For example, consecutive 5 with frequency 10 gives 50.
                    If reader.IsDBNull(9) OrElse reader.GetInt32(9) < 1 Then
                        ana_frequenza = 1
                    Else
                        ana_frequenza = reader.GetInt32(9)
                    End If
                    If ana_tipo = "" Then
                        ana_tipo = reader.GetString(8)
                    End If
                    row(0) = reader.GetInt32(0)
                    row(1) = reader.GetInt32(1) * ana_frequenza

                    If reader.IsDBNull(2) Then
                        row(2) = Nothing
                    Else
                        row(2) = reader.GetDecimal(2)
                    End If


                    ' For MCL and DIT, a row leaves pDT when three things hold: it is at least 600
                    ' s after sample 1, its column-2 value equals the last kept value, and it is
                    ' at most 10 s after the last kept row. tempoPrec does not move on a dropped
                    ' row. With sample 1 at t=0 and a kept row at t=600, a row at t=605 with the
                    ' same value is dropped. A row at t=620 with the same value is kept, because
                    ' 20 s > 10 s, and it becomes the new reference.
                    If ana_tipo = "MCL" OrElse ana_tipo = "DIT" Then
                        ' Sample 1 restarts the reference values, so each analysis begins with a
                        ' kept row.
                        If reader.GetInt32(1) = 1 Then
                            tempMassPrec = row(2)
                            If Not reader.IsDBNull(7) Then tempoPrec = reader.GetDateTime(7)
                            If Not reader.IsDBNull(7) Then tempo = reader.GetDateTime(7)
                            condizioneLoading = True
                        ElseIf Not reader.IsDBNull(7) AndAlso DateDiff(DateInterval.Second, tempo, reader.GetDateTime(7)) >= 600 AndAlso row(2) = tempMassPrec AndAlso DateDiff(DateInterval.Second, tempoPrec, reader.GetDateTime(7)) <= 10 Then
                            condizioneLoading = False
                        Else
                            tempMassPrec = row(2)
                            If Not reader.IsDBNull(7) Then tempoPrec = reader.GetDateTime(7)
                            condizioneLoading = True
                        End If
                    Else
                        tempMassPrec = row(2)
                        If Not reader.IsDBNull(7) Then tempoPrec = reader.GetDateTime(7)
                        condizioneLoading = True
                    End If


                    ' Columns 3 to 6 copy straight through, with a database null becoming Nothing
                    ' in the row array.
                    If reader.IsDBNull(3) Then
                        row(3) = Nothing
                    Else
                        row(3) = reader.GetDecimal(3)
                    End If

                    If reader.IsDBNull(4) Then
                        row(4) = Nothing
                    Else
                        row(4) = reader.GetDecimal(4)
                    End If


                    If reader.IsDBNull(5) Then
                        row(5) = Nothing
                    Else
                        row(5) = reader.GetDecimal(5)
                    End If

                    If reader.IsDBNull(6) Then
                        row(6) = Nothing
                    Else
                        row(6) = reader.GetDecimal(6)
                    End If

                    If reader.IsDBNull(7) Then
                        row(7) = Nothing
                    Else
                        row(7) = reader.GetDateTime(7)
                    End If

                    ' Kept rows go to both tables. Filtered rows go only to pDTAll, so pDTAll
                    ' always holds at least as many rows as pDT.
                    If condizioneLoading Then
                        pDT.LoadDataRow(row, False)
                        pDTAll.LoadDataRow(row, False)
                    Else
                        pDTAll.LoadDataRow(row, False)
                    End If

                End If
            Loop
            Finally
                ' The Finally closes the reader even when a conversion inside the loop throws.
                reader.Close()
            End Try
            ' The rows were loaded without accepting changes, so they sit as pending until this
            ' AcceptChanges marks both tables unchanged.
            pDT.AcceptChanges()
            pDTAll.AcceptChanges()
        End If
    End Sub

    ''' <summary>
    ''' Loads the 20 display-parameter columns for sample types whose sample time is above 0. pTypId
    ''' 0 loads all of them. When pExcludeClaristar is set, the query joins tipologiacampione so
    ''' that types whose code starts with 'Claristar' are left out.
    ''' </summary>
    Protected Sub prs_loadSampleTypeParameters(pTypId As Integer, ByRef pDT As DataTable, pExcludeClaristar As Boolean)
        Dim sqlString As String
        Dim row(19) As Object
        Dim reader As IDataReader = Nothing

        If pExcludeClaristar Then
            If pTypId = 0 Then
                sqlString = "SELECT tap.tip_id, tip_visualizzazione, ana_tipo, tip_YRif1, tip_YRif2, tip_YRif3, tip_YRif4, tip_YRif5, tip_coloreBanda1, tip_coloreBanda2, tip_coloreBanda3, tip_coloreBanda4, tip_testoBanda1, tip_testoBanda2, tip_testoBanda3, tip_testoBanda4, tip_minX, tip_maxX, tap.tip_sampletime, tap.tip_samplememories FROM tipologiaAnalisiParametri tap inner join tipologiacampione tc on tap.tip_id=tc.tip_id WHERE not (tip_codice like 'Claristar%') and tap.tip_sampletime > 0 "
            Else
                sqlString = "SELECT tap.tip_id, tip_visualizzazione, ana_tipo, tip_YRif1, tip_YRif2, tip_YRif3, tip_YRif4, tip_YRif5, tip_coloreBanda1, tip_coloreBanda2, tip_coloreBanda3, tip_coloreBanda4, tip_testoBanda1, tip_testoBanda2, tip_testoBanda3, tip_testoBanda4, tip_minX, tip_maxX, tap.tip_sampletime, tap.tip_samplememories FROM tipologiaAnalisiParametri tap inner join tipologiacampione tc on tap.tip_id=tc.tip_id WHERE not (tip_codice like 'Claristar%') and tap.tip_sampletime > 0  and tap.tip_id = " & pTypId
            End If
        Else
            If pTypId = 0 Then
                sqlString = "SELECT tip_id, tip_visualizzazione, ana_tipo, tip_YRif1, tip_YRif2, tip_YRif3, tip_YRif4, tip_YRif5, tip_coloreBanda1, tip_coloreBanda2, tip_coloreBanda3, tip_coloreBanda4, tip_testoBanda1, tip_testoBanda2, tip_testoBanda3, tip_testoBanda4, tip_minX, tip_maxX, tip_sampletime, tip_samplememories FROM tipologiaAnalisiParametri WHERE tip_sampletime > 0 "
            Else
                sqlString = "SELECT tip_id, tip_visualizzazione, ana_tipo, tip_YRif1, tip_YRif2, tip_YRif3, tip_YRif4, tip_YRif5, tip_coloreBanda1, tip_coloreBanda2, tip_coloreBanda3, tip_coloreBanda4, tip_testoBanda1, tip_testoBanda2, tip_testoBanda3, tip_testoBanda4, tip_minX, tip_maxX, tip_sampletime, tip_samplememories FROM tipologiaAnalisiParametri WHERE tip_sampletime > 0 and tip_id = " & pTypId
            End If
        End If

        If pr_dbEnabled Then
            Try
                ' A failed select is retried once after prs_checkDB. A second failure propagates
                ' to the caller.
                Me.pr_dbDriver.SelectSql(Me.pr_dbConn, sqlString,, reader)
            Catch ex As Exception
                prs_checkDB()
                Me.pr_dbDriver.SelectSql(Me.pr_dbConn, sqlString,, reader)
            End Try

            Try
            Do While reader.Read
                If Not reader.IsDBNull(0) Then
                    row(0) = reader.GetInt32(0)
                    ' Display and analysis type are read as strings with no null check, so both
                    ' columns must hold values.
                    row(1) = reader.GetString(1)
                    row(2) = reader.GetString(2)
                    If reader.IsDBNull(3) Then
                        row(3) = Nothing
                    Else
                        row(3) = reader.GetDecimal(3)
                    End If
                    If reader.IsDBNull(4) Then
                        row(4) = Nothing
                    Else
                        row(4) = reader.GetDecimal(4)
                    End If
                    If reader.IsDBNull(5) Then
                        row(5) = Nothing
                    Else
                        row(5) = reader.GetDecimal(5)
                    End If
                    If reader.IsDBNull(6) Then
                        row(6) = Nothing
                    Else
                        row(6) = reader.GetDecimal(6)
                    End If
                    If reader.IsDBNull(7) Then
                        row(7) = Nothing
                    Else
                        row(7) = reader.GetDecimal(7)
                    End If
                    ' Columns 8 to 11 are read as Int32 and columns 12 to 15 as strings.
                    If reader.IsDBNull(8) Then
                        row(8) = Nothing
                    Else
                        row(8) = reader.GetInt32(8)
                    End If
                    If reader.IsDBNull(9) Then
                        row(9) = Nothing
                    Else
                        row(9) = reader.GetInt32(9)
                    End If
                    If reader.IsDBNull(10) Then
                        row(10) = Nothing
                    Else
                        row(10) = reader.GetInt32(10)
                    End If
                    If reader.IsDBNull(11) Then
                        row(11) = Nothing
                    Else
                        row(11) = reader.GetInt32(11)
                    End If
                    If reader.IsDBNull(12) Then
                        row(12) = Nothing
                    Else
                        row(12) = reader.GetString(12)
                    End If
                    If reader.IsDBNull(13) Then
                        row(13) = Nothing
                    Else
                        row(13) = reader.GetString(13)
                    End If
                    If reader.IsDBNull(14) Then
                        row(14) = Nothing
                    Else
                        row(14) = reader.GetString(14)
                    End If
                    If reader.IsDBNull(15) Then
                        row(15) = Nothing
                    Else
                        row(15) = reader.GetString(15)
                    End If
                    If reader.IsDBNull(16) Then
                        row(16) = Nothing
                    Else
                        ' Columns 16 and 17 are decimal X-axis limits. Columns 18 and 19 are
                        ' integer sample time and sample memories.
                        row(16) = reader.GetDecimal(16)
                    End If
                    If reader.IsDBNull(17) Then
                        row(17) = Nothing
                    Else
                        row(17) = reader.GetDecimal(17)
                    End If

                    If reader.IsDBNull(18) Then
                        row(18) = Nothing
                    Else
                        row(18) = reader.GetInt32(18)
                    End If

                    If reader.IsDBNull(19) Then
                        row(19) = Nothing
                    Else
                        row(19) = reader.GetInt32(19)
                    End If

                    ' Loading with fAcceptChanges True leaves each row unchanged, so the table has
                    ' no pending edits after the load.
                    pDT.LoadDataRow(row, True)
                End If
            Loop
            Finally
                reader.Close()
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Replaces stored sample-type parameters with the rows of pDT inside one transaction. pTypId 0
    ''' deletes the whole table and reinserts every row. Any other value deletes and reinserts only
    ''' the rows with that tip_id. Any failure rolls everything back and rethrows, so the old rows
    ''' stay in place.
    ''' </summary>
    Protected Sub prs_saveSampleTypeParameters(pTypId As Integer, ByRef pDT As DataTable)
        Dim sql As String
        Dim sqlIns As String
        Dim row As DataRow
        Dim result As Object
        Dim iLength As Integer
        Dim last As String
        Dim row_values(16) As Object


        iLength = -1
        last = ""
        If pr_dbEnabled Then
            result = Nothing
            Me.pr_dbDriver.BeginTransaction(Me.pr_dbConn, result)
            Try
                If pTypId = 0 Then
                    ' The 1=1 condition makes the delete match every row.
                    sql = Me.pr_dbDriver.GetDeleteQuery("tipologiaAnalisiParametri", "tipologiaAnalisiParametri", "1=1")
                Else
                    sql = Me.pr_dbDriver.GetDeleteQuery("tipologiaAnalisiParametri", "tipologiaAnalisiParametri", "tip_id = " & pTypId)
                End If
                Me.pr_dbDriver.ExecuteSql(Me.pr_dbConn, sql, result)
                sqlIns = "INSERT INTO tipologiaAnalisiParametri (tip_id, tip_visualizzazione, ana_tipo, tip_YRif1, tip_YRif2, tip_YRif3, tip_YRif4, tip_YRif5, tip_coloreBanda1, tip_coloreBanda2, tip_coloreBanda3, tip_coloreBanda4, tip_testoBanda1, tip_testoBanda2, tip_testoBanda3, tip_testoBanda4, tip_minX, tip_maxX, tip_sampletime, tip_samplememories) VALUES("
                For Each row In pDT.Rows
                    ' The insert filter matches the delete scope above, so rows for other ids in
                    ' pDT are not duplicated.
                    If (pTypId > 0 AndAlso row(0) = pTypId) Or pTypId = 0 Then

                        ' The id goes in through CStr and text columns through SQLTextFormat.
                        ' Decimals use Str, which always writes a period as the decimal separator
                        ' whatever the culture, and adds a leading space for non-negative values:
                        ' 12.5 becomes " 12.5".
                        sql = sqlIns & CStr(row(0)) & ","
                        sql = sql & Me.pr_dbDriver.SQLTextFormat(row(1)) & ","
                        sql = sql & Me.pr_dbDriver.SQLTextFormat(row(2)) & ","
                        ' Each null column is written as the SQL literal null so the column order
                        ' of the VALUES list stays fixed.
                        If row.IsNull(3) Then sql = sql & "null," Else sql = sql & Str(row(3)) & ","
                        If row.IsNull(4) Then sql = sql & "null," Else sql = sql & Str(row(4)) & ","
                        If row.IsNull(5) Then sql = sql & "null," Else sql = sql & Str(row(5)) & ","
                        If row.IsNull(6) Then sql = sql & "null," Else sql = sql & Str(row(6)) & ","
                        If row.IsNull(7) Then sql = sql & "null," Else sql = sql & Str(row(7)) & ","
                        If row.IsNull(8) Then sql = sql & "null," Else sql = sql & CStr(row(8)) & ","
                        If row.IsNull(9) Then sql = sql & "null," Else sql = sql & CStr(row(9)) & ","
                        If row.IsNull(10) Then sql = sql & "null," Else sql = sql & CStr(row(10)) & ","
                        If row.IsNull(11) Then sql = sql & "null," Else sql = sql & CStr(row(11)) & ","
                        If row.IsNull(12) Then sql = sql & "null," Else sql = sql & Me.pr_dbDriver.SQLTextFormat(row(12)) & ","
                        If row.IsNull(13) Then sql = sql & "null," Else sql = sql & Me.pr_dbDriver.SQLTextFormat(row(13)) & ","
                        If row.IsNull(14) Then sql = sql & "null," Else sql = sql & Me.pr_dbDriver.SQLTextFormat(row(14)) & ","
                        If row.IsNull(15) Then sql = sql & "null," Else sql = sql & Me.pr_dbDriver.SQLTextFormat(row(15)) & ","
                        If row.IsNull(16) Then sql = sql & "null," Else sql = sql & Str(row(16)) & ","
                        If row.IsNull(17) Then sql = sql & "null," Else sql = sql & Str(row(17)) & ","
                        If row.IsNull(18) Then sql = sql & "null," Else sql = sql & CStr(row(18)) & ","
                        ' The last column closes the VALUES list instead of adding a comma.
                        If row.IsNull(19) Then sql = sql & "null)" Else sql = sql & CStr(row(19)) & ")"

                        Me.pr_dbDriver.ExecuteSql(Me.pr_dbConn, sql, result)
                    End If
                Next
                Me.pr_dbDriver.CommitTransaction(result)
            Catch ex As Exception
                Me.pr_dbDriver.RollbackTransaction(result)
                ' Throw rethrows the original exception after the rollback, so callers still see
                ' the failure.
                Throw
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Appends every stored e-mail address to pDT. Rows with a null address are skipped and a null
    ''' name becomes an empty string. A failed select is retried once after prs_checkDB.
    ''' </summary>
    Protected Sub prs_loadEmails(ByRef pDT As DataTable)
        Dim sql As String
        Dim row(1) As Object
        Dim reader As IDataReader = Nothing

        sql = "SELECT ema_email,ema_name FROM emails"
        If pr_dbEnabled Then

            Try
                Me.pr_dbDriver.SelectSql(Me.pr_dbConn, sql,, reader)
            Catch ex As Exception
                prs_checkDB()
                Me.pr_dbDriver.SelectSql(Me.pr_dbConn, sql,, reader)
            End Try

            Do While reader.Read
                If Not reader.IsDBNull(0) Then
                    row(0) = reader.GetString(0)
                    If reader.IsDBNull(1) Then
                        row(1) = ""
                    Else
                        row(1) = reader.GetString(1)
                    End If
                    pDT.LoadDataRow(row, True)
                End If
            Loop
            reader.Close()
        End If
    End Sub

    ''' <summary>
    ''' Replaces the whole emails table with the rows of pDT in one transaction. On any exception
    ''' the transaction is rolled back and the exception is not rethrown. The caller gets no signal,
    ''' and the previous contents remain.
    ''' </summary>
    Protected Sub prs_saveEmails(ByRef pDT As DataTable)
        Dim sql As String
        Dim sqlIns As String
        Dim row As DataRow
        Dim result As Object
        Dim row_values(1) As Object


        If pr_dbEnabled Then
            result = Nothing
            Me.pr_dbDriver.BeginTransaction(Me.pr_dbConn, result)
            Try
                sql = Me.pr_dbDriver.GetDeleteQuery("emails", "emails", "1=1")
                Me.pr_dbDriver.ExecuteSql(Me.pr_dbConn, sql, result)

                sqlIns = "INSERT INTO emails (ema_email,ema_name) VALUES("
                For Each row In pDT.Rows

                    ' A null in column 1 is written as SQL null rather than an empty string.
                    sql = sqlIns & Me.pr_dbDriver.SQLTextFormat(row(0)) & ","
                    If row.IsNull(1) Then
                        sql = sql & "null"
                    Else
                        sql = sql & Me.pr_dbDriver.SQLTextFormat(row(1))
                    End If
                    sql = sql & ")"
                    Me.pr_dbDriver.ExecuteSql(Me.pr_dbConn, sql, result)
                Next
                Me.pr_dbDriver.CommitTransaction(result)
            Catch ex As Exception
                Me.pr_dbDriver.RollbackTransaction(result)
            End Try
        End If
    End Sub


    ''' <summary>
    ''' Inserts an address if it is not stored, or updates its name if it is. An existing name is
    ''' overwritten only when pName is non-empty and differs, so an empty pName never clears a
    ''' stored name. These statements run outside any transaction.
    ''' </summary>
    Public Sub InsertEmail(pEmail As String, pName As String)
        Dim sql As String
        Dim name As String
        Dim reader As IDataReader = Nothing

        If pr_dbEnabled Then
            ' The address passes through SQLTextFormat before being placed in the query text.
            sql = "SELECT ema_email,ema_name FROM emails WHERE ema_email = " & Me.pr_dbDriver.SQLTextFormat(pEmail)

            Try
                Me.pr_dbDriver.SelectSql(Me.pr_dbConn, sql,, reader)
            Catch ex As Exception
                prs_checkDB()
                Me.pr_dbDriver.SelectSql(Me.pr_dbConn, sql,, reader)
            End Try

            If reader.Read Then
                If reader.IsDBNull(1) Then
                    name = ""
                Else
                    name = reader.GetString(1)
                End If
                ' The reader is closed in both branches before the next command runs, so the
                ' connection has no open reader when the UPDATE or INSERT executes.
                reader.Close()
                If pName > "" AndAlso pName <> name Then
                    sql = "UPDATE emails SET ema_name = " & Me.pr_dbDriver.SQLTextFormat(pName) & " WHERE ema_email = " & Me.pr_dbDriver.SQLTextFormat(pEmail)
                    Me.pr_dbDriver.ExecuteSql(Me.pr_dbConn, sql)
                End If
            Else
                reader.Close()
                sql = "INSERT INTO emails (ema_email,ema_name) VALUES(" & Me.pr_dbDriver.SQLTextFormat(pEmail) & ","
                sql = sql & Me.pr_dbDriver.SQLTextFormat(pName)
                sql = sql & ")"
                Me.pr_dbDriver.ExecuteSql(Me.pr_dbConn, sql)
            End If

        End If
    End Sub

    ''' <summary>
    ''' Returns the loading-filtered samples and, through pDTAll, a newly created table with every
    ''' sample. pDTAll is replaced even if the caller passed in a table. pAnaId 0 loads all
    ''' analyses.
    ''' </summary>
    Public Function GetAnalysisSamples(pAnaId As Integer, ByRef pDTAll As DataTable) As DataTable
        Dim dt As DataTable = prf_newAnalysisSampleDT()

        pDTAll = prf_newAnalysisSampleDT()

        prs_loadAnalysisSamples(pAnaId, dt, pDTAll)

        Return dt

    End Function

    Public Function GetDevicesDT() As DataTable
        Dim dt As DataTable = prf_newDevicesDT()


        prs_loadDevices(dt)

        Return dt
    End Function

    ''' <summary>
    ''' The visibility string goes to prs_loadProjects together with the other arguments shown, and
    ''' an empty string is the default.
    ''' </summary>
    Public Function GetProjectDT(Optional pVisibility As String = "") As DataTable
        Dim dt As DataTable = prf_newProjectDT()

        prs_loadProjects(dt, Nothing, pVisibility, 0, Nothing)

        Return dt
    End Function

    Public Function GetSubProjectDT(Optional pProId As Integer = 0) As DataTable
        Dim dt As DataTable = prf_newSubProjectDT()
        prs_loadSubProjects(dt, pProId)
        Return dt
    End Function

    Public Function GetCalibrationsDT(pSerial As String) As DataTable
        Dim dt As DataTable = prf_newCalibrationsDT()

        prs_loadCalibrations(dt, pSerial)

        Return dt
    End Function

    Public Function GetCertification(pCertNumber As String) As DataTable
        Dim dt As DataTable = prf_newCertificationDT()

        prs_loadCertification(dt, pCertNumber)

        Return dt
    End Function

    Public Function GetCertificationPoints(pCertNumber As String) As DataTable
        Dim dt As DataTable = prf_newCertificationPointsDT()

        prs_loadCertificationPoints(dt, pCertNumber)

        Return dt
    End Function

    Public Function GetCellsDT(pSerial As String) As DataTable
        Dim dt As DataTable = prf_newCellsDT()

        prs_loadCells(dt, pSerial)

        Return dt
    End Function

    Public Function GetResultsDT() As DataTable
        Dim dt As DataTable = prf_newResultsDT()

        prs_loadResults(dt)

        Return dt
    End Function

    ''' <summary>
    ''' Builds a WHERE fragment for prs_loadAnalysis. Positive project and sub-project ids are
    ''' joined with OR, and ids of 0 or less are ignored. For example, pIds {3,0,7}, pSubIds {2} and
    ''' search text abc give "( analisi.pro_id = 3 or  analisi.pro_id = 7 or  analisi.spr_id = 2)
    ''' and ana_descrizione like '%abc%'". Both arrays must be non-Nothing, because Count is read on
    ''' them.
    ''' </summary>
    Public Function GetAnalysisByProjectsDT(pIds() As Integer, pSubIds() As Integer, Optional pVisibility As String = "", Optional ByVal pSearchData As SearchData = Nothing) As DataTable
        Dim dt As DataTable = prf_newAnalysisDT()
        Dim i, j As Integer
        Dim sSql As String = ""

        If pIds.Count > 0 Then
            For i = 0 To pIds.Count - 1
                If pIds(i) > 0 Then
                    ' The separator is added only once the fragment is non-empty, so the first
                    ' term has no leading OR.
                    If sSql > "" Then sSql = sSql & " or "
                    sSql = sSql & " analisi.pro_id = " & pIds(i)
                End If
            Next
        End If
        If pSubIds.Count > 0 Then
            For j = 0 To pSubIds.Count - 1
                If pSubIds(j) > 0 Then
                    If sSql > "" Then sSql = sSql & " or "
                    sSql = sSql & " analisi.spr_id = " & pSubIds(j)
                End If
            Next
        End If

        If Not pSearchData Is Nothing AndAlso pSearchData.IsSearchSet Then
            ' The parentheses keep the OR terms grouped before AND is applied, so the name filter
            ' applies to every matching project.
            If sSql > "" Then sSql = "(" & sSql & ") and "
            ' note: mantengo ana_descrizione nella get analisi per compatibilita inversa (programmi unita individuaz 3.6 e db access vers.2.2)
            sSql = sSql & "ana_descrizione like '%" & Replace(pSearchData.SampleName, "'", "''") & "%'"
        End If

        ' With no positive ids and no search, an empty fragment is passed on.
        prs_loadAnalysis(dt, sSql, pVisibility, False)

        Return dt
    End Function

    ''' <summary>
    ''' Removes one analysis and its samples in a single transaction. It returns True only after the
    ''' commit succeeds. It returns False when the database is disabled, when the transaction cannot
    ''' start, or when either delete fails, in which case both deletes are rolled back.
    ''' </summary>
    Public Function DeleteAnalysis(ByVal pAnaId As Integer) As Boolean
        Dim result As Object
        Dim mystr As String
        Dim retValue As Boolean = False

        result = Nothing
        If pr_dbEnabled Then
            Try
                Me.pr_dbDriver.BeginTransaction(Me.pr_dbConn, result)
            Catch ex As Exception
                Return retValue
            End Try

            Try
                ' Samples are deleted before the analysis row, so no sample is left referring to
                ' an analysis that no longer exists.
                mystr = Me.pr_dbDriver.GetDeleteQuery("analisi_campione", "analisi_campione", "ana_id = " & pAnaId)
                Me.pr_dbDriver.ExecuteSql(Me.pr_dbConn, mystr, result)
                mystr = Me.pr_dbDriver.GetDeleteQuery("analisi", "analisi", "ana_id = " & pAnaId)
                Me.pr_dbDriver.ExecuteSql(Me.pr_dbConn, mystr, result)
                Me.pr_dbDriver.CommitTransaction(result)
                retValue = True
            Catch ex As Exception
                Me.pr_dbDriver.RollbackTransaction(result)
                Return False
            End Try

        End If

        Return retValue

    End Function

End Class
End Namespace
