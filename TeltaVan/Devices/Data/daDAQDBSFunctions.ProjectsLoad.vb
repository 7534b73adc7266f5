' Reads projects, subprojects, sample types and per-analysis settings from the database into
' DataTables or ByRef outputs, and deletes sample types. Each method builds a SQL string, runs it
' through pr_dbDriver on pr_dbConn, and walks the returned reader, copying each row whose first
' column is not null into the target with LoadDataRow. Every method returns at once, leaving its
' outputs untouched, when pr_dbEnabled is False. prs_loadProjects fills a project table and then
' calls prs_loadSubProjects once per project row to fill a second table. Both project loaders
' share a fallback that adds the pro_nascosto column when their first select fails.
Namespace Devices.Data
Partial Public Class daDAQDBSFunctions

#Region " Internal Functions "

    ''' <summary>
    ''' Fills pDT with one row per project/subproject pair that has analyses, laid out as pro_id,
    ''' spr_id, pro_codice, spr_descrizione. Three choices pick one of twelve query texts: whether a
    ''' search is active, whether pLastCount is positive, and pVisibility. Rows are appended to
    ''' whatever pDT already holds; if pDT has a primary key, a repeated key updates the existing
    ''' row instead of adding a new one.
    ''' </summary>
    Protected Sub prs_loadProjectsSubprojects(ByRef pDT As DataTable, _
                                    Optional ByVal pVisibility As String = "", _
                                    Optional ByVal pLastCount As Short = 0, _
                                    Optional ByVal pSearchData As SearchData = Nothing)
        Dim _sql As String
        Dim _rd As IDataReader = Nothing
        ' Reused for every row: its four slots are overwritten before each LoadDataRow, which
        ' copies the values into the table.
        Dim _data(3) As Object

        If pr_dbEnabled = False Then Exit Sub

        ' With no SearchData, or one whose IsSearchSet is False, no filter is applied to the
        ' analysis description.
        If pSearchData Is Nothing OrElse pSearchData.IsSearchSet = False Then
            ' A positive pLastCount takes the N most recently inserted analyses, newest first,
            ' with no DISTINCT, so one pair can appear once per analysis. Zero or less gives each
            ' distinct pair, sorted by project code.
            If pLastCount > 0 Then
                ' "H" keeps only projects whose pro_nascosto is true and "V" only those where it
                ' is false. Any other value, including the default empty string, applies no
                ' visibility filter.
                If pVisibility = "H" Then
                    _sql = "SELECT TOP " & pLastCount & " progetto.pro_id, sottoprogetto.spr_id, progetto.pro_codice, sottoprogetto.spr_descrizione FROM (analisi INNER JOIN progetto ON analisi.pro_id = progetto.pro_id) LEFT JOIN sottoprogetto ON analisi.spr_id = sottoprogetto.spr_id" & _
                    " WHERE pro_nascosto = " & pr_dbDriver.SQLBoolFormat(True) & " ORDER BY analisi.ana_tempoInserimento DESC"
                ElseIf pVisibility = "V" Then
                    _sql = "SELECT  TOP " & pLastCount & " progetto.pro_id, sottoprogetto.spr_id, progetto.pro_codice, sottoprogetto.spr_descrizione FROM (analisi INNER JOIN progetto ON analisi.pro_id = progetto.pro_id) LEFT JOIN sottoprogetto ON analisi.spr_id = sottoprogetto.spr_id" & _
                    " WHERE pro_nascosto = " & pr_dbDriver.SQLBoolFormat(False) & " ORDER BY analisi.ana_tempoInserimento DESC"
                Else
                    _sql = "SELECT  TOP " & pLastCount & " progetto.pro_id, sottoprogetto.spr_id, progetto.pro_codice, sottoprogetto.spr_descrizione FROM (analisi INNER JOIN progetto ON analisi.pro_id = progetto.pro_id) LEFT JOIN sottoprogetto ON analisi.spr_id = sottoprogetto.spr_id" & _
                    " ORDER BY analisi.ana_tempoInserimento DESC"
                End If
            Else
                If pVisibility = "H" Then
                    _sql = "SELECT distinct progetto.pro_id, sottoprogetto.spr_id, progetto.pro_codice, sottoprogetto.spr_descrizione FROM (analisi INNER JOIN progetto ON analisi.pro_id = progetto.pro_id) LEFT JOIN sottoprogetto ON analisi.spr_id = sottoprogetto.spr_id" & _
                    " WHERE pro_nascosto = " & pr_dbDriver.SQLBoolFormat(True) & " ORDER BY pro_codice"
                ElseIf pVisibility = "V" Then
                    _sql = "SELECT distinct progetto.pro_id, sottoprogetto.spr_id, progetto.pro_codice, sottoprogetto.spr_descrizione FROM (analisi INNER JOIN progetto ON analisi.pro_id = progetto.pro_id) LEFT JOIN sottoprogetto ON analisi.spr_id = sottoprogetto.spr_id" & _
                    " WHERE pro_nascosto = " & pr_dbDriver.SQLBoolFormat(False) & " ORDER BY pro_codice"
                Else
                    _sql = "SELECT distinct progetto.pro_id, sottoprogetto.spr_id, progetto.pro_codice, sottoprogetto.spr_descrizione FROM (analisi INNER JOIN progetto ON analisi.pro_id = progetto.pro_id) LEFT JOIN sottoprogetto ON analisi.spr_id = sottoprogetto.spr_id" & _
                    " ORDER BY pro_codice"
                End If
            End If
        Else
            ' Single quotes are doubled so the name stays a valid SQL string literal inside the
            ' LIKE pattern. For example, O'Neil becomes '%O''Neil%', which matches any description
            ' containing O'Neil.
            Dim _sampleName As String = Replace(pSearchData.SampleName, "'", "''")
            If pLastCount > 0 Then
                If pVisibility = "H" Then
                    _sql = "SELECT TOP " & pLastCount & " progetto.pro_id, sottoprogetto.spr_id, progetto.pro_codice, sottoprogetto.spr_descrizione FROM (analisi INNER JOIN progetto ON analisi.pro_id = progetto.pro_id) LEFT JOIN sottoprogetto ON analisi.spr_id = sottoprogetto.spr_id" & _
                    " WHERE pro_nascosto = " & pr_dbDriver.SQLBoolFormat(True) & " and analisi.ana_descrizione like '%" & _sampleName & "%' ORDER BY analisi.ana_tempoInserimento DESC"
                ElseIf pVisibility = "V" Then
                    _sql = "SELECT  TOP " & pLastCount & " progetto.pro_id, sottoprogetto.spr_id, progetto.pro_codice, sottoprogetto.spr_descrizione FROM (analisi INNER JOIN progetto ON analisi.pro_id = progetto.pro_id) LEFT JOIN sottoprogetto ON analisi.spr_id = sottoprogetto.spr_id" & _
                    " WHERE pro_nascosto = " & pr_dbDriver.SQLBoolFormat(False) & " and analisi.ana_descrizione like '%" & _sampleName & "%' ORDER BY analisi.ana_tempoInserimento DESC"
                Else
                    _sql = "SELECT  TOP " & pLastCount & " progetto.pro_id, sottoprogetto.spr_id, progetto.pro_codice, sottoprogetto.spr_descrizione FROM (analisi INNER JOIN progetto ON analisi.pro_id = progetto.pro_id) LEFT JOIN sottoprogetto ON analisi.spr_id = sottoprogetto.spr_id" & _
                    " WHERE analisi.ana_descrizione like '%" & _sampleName & "%' ORDER BY analisi.ana_tempoInserimento DESC"
                End If
            Else
                If pVisibility = "H" Then
                    _sql = "SELECT  distinct progetto.pro_id, sottoprogetto.spr_id, progetto.pro_codice, sottoprogetto.spr_descrizione FROM (analisi INNER JOIN progetto ON analisi.pro_id = progetto.pro_id) LEFT JOIN sottoprogetto ON analisi.spr_id = sottoprogetto.spr_id" & _
                    " WHERE pro_nascosto = " & pr_dbDriver.SQLBoolFormat(True) & " and analisi.ana_descrizione like '%" & _sampleName & "%' ORDER BY pro_codice"
                ElseIf pVisibility = "V" Then
                    _sql = "SELECT  distinct progetto.pro_id, sottoprogetto.spr_id, progetto.pro_codice, sottoprogetto.spr_descrizione FROM (analisi INNER JOIN progetto ON analisi.pro_id = progetto.pro_id) LEFT JOIN sottoprogetto ON analisi.spr_id = sottoprogetto.spr_id" & _
                    " WHERE pro_nascosto = " & pr_dbDriver.SQLBoolFormat(False) & " and analisi.ana_descrizione like '%" & _sampleName & "%' ORDER BY pro_codice"
                Else
                    _sql = "SELECT  distinct progetto.pro_id, sottoprogetto.spr_id, progetto.pro_codice, sottoprogetto.spr_descrizione FROM (analisi INNER JOIN progetto ON analisi.pro_id = progetto.pro_id) LEFT JOIN sottoprogetto ON analisi.spr_id = sottoprogetto.spr_id" & _
                    " WHERE analisi.ana_descrizione like '%" & _sampleName & "%' ORDER BY pro_codice"
                End If
            End If
        End If

        ' If the select throws, for example on a database with no pro_nascosto column yet, the
        ' column is added with default 0, every project is marked 0, and the same query runs once
        ' more. A second failure, or a failure of either repair statement, propagates to the
        ' caller.
        Try
            pr_dbDriver.SelectSql(pr_dbConn, _sql, Nothing, _rd)
        Catch ex As Exception
            pr_dbDriver.ExecuteSql(pr_dbConn, "ALTER TABLE progetto ADD pro_nascosto smallint not null default 0", Nothing)
            pr_dbDriver.ExecuteSql(pr_dbConn, "UPDATE progetto SET pro_nascosto = 0", Nothing)
            pr_dbDriver.SelectSql(pr_dbConn, _sql, Nothing, _rd)
        End Try


        ' Rows with a null pro_id are skipped entirely.
        Do While _rd.Read
            If _rd.IsDBNull(0) = False Then
                _data(0) = _rd.GetInt32(0)
                ' The LEFT JOIN leaves the subproject columns null for analyses with no
                ' subproject. spr_id then becomes 0 and the description Nothing, so such analyses
                ' show under their project with subproject 0.
                If _rd.IsDBNull(1) = False Then
                    _data(1) = _rd.GetInt32(1)
                Else
                    _data(1) = 0
                End If
                If _rd.IsDBNull(2) = False Then
                    _data(2) = _rd.GetString(2)
                Else
                    _data(2) = Nothing
                End If
                If _rd.IsDBNull(3) = False Then
                    _data(3) = _rd.GetString(3)
                Else
                    _data(3) = Nothing
                End If

                pDT.LoadDataRow(_data, True)
            End If
        Loop
        ' The reader is closed only on normal completion; an exception inside the loop leaves it
        ' open.
        _rd.Close()

    End Sub

    ''' <summary>
    ''' Fills pDT with projects as pro_id, pro_codice, pro_descrizione. When pSubDT is given, it
    ''' then loads the subprojects of every project row into pSubDT. Parameters mean the same as in
    ''' prs_loadProjectsSubprojects.
    ''' </summary>
    Protected Sub prs_loadProjects(ByRef pDT As DataTable, ByRef pSubDT As DataTable, _
                                    Optional ByVal pVisibility As String = "", _
                                    Optional ByVal pLastCount As Short = 0, _
                                    Optional ByVal pSearchData As SearchData = Nothing)
        Dim _sql As String
        Dim _rd As IDataReader = Nothing
        Dim _data(2) As Object

        If pr_dbEnabled = False Then Exit Sub

        If pSearchData Is Nothing OrElse pSearchData.IsSearchSet = False Then
            ' GROUP BY returns each project once and orders it by its newest analysis. For
            ' example, with pLastCount = 3, the three projects that have the most recent
            ' ana_tempoInserimento values are returned, latest first.
            If pLastCount > 0 Then
                If pVisibility = "H" Then
                    _sql = "SELECT TOP " & pLastCount & " progetto.pro_id, progetto.pro_codice, progetto.pro_descrizione FROM progetto inner join analisi ON analisi.pro_id = progetto.pro_id" & _
                    " WHERE pro_nascosto = " & pr_dbDriver.SQLBoolFormat(True) & " GROUP BY progetto.pro_id, progetto.pro_codice, progetto.pro_descrizione ORDER BY MAX(analisi.ana_tempoInserimento) DESC"
                ElseIf pVisibility = "V" Then
                    _sql = "SELECT  TOP " & pLastCount & " progetto.pro_id, progetto.pro_codice, progetto.pro_descrizione FROM progetto inner join analisi ON analisi.pro_id = progetto.pro_id" & _
                    " WHERE pro_nascosto = " & pr_dbDriver.SQLBoolFormat(False) & " GROUP BY progetto.pro_id, progetto.pro_codice, progetto.pro_descrizione ORDER BY MAX(analisi.ana_tempoInserimento) DESC"
                Else
                    _sql = "SELECT  TOP " & pLastCount & " progetto.pro_id, progetto.pro_codice, progetto.pro_descrizione FROM progetto inner join analisi ON analisi.pro_id = progetto.pro_id" & _
                    " GROUP BY progetto.pro_id, progetto.pro_codice, progetto.pro_descrizione ORDER BY MAX(analisi.ana_tempoInserimento) DESC"
                End If
            Else
                ' This branch reads progetto alone, so projects without any analysis are included.
                ' Every other branch inner-joins analisi and drops them.
                If pVisibility = "H" Then
                    _sql = "SELECT pro_id, pro_codice, pro_descrizione FROM progetto WHERE pro_nascosto = " & pr_dbDriver.SQLBoolFormat(True) & " ORDER BY pro_codice"
                ElseIf pVisibility = "V" Then
                    _sql = "SELECT pro_id, pro_codice, pro_descrizione FROM progetto WHERE pro_nascosto = " & pr_dbDriver.SQLBoolFormat(False) & " ORDER BY pro_codice"
                Else
                    _sql = "SELECT pro_id, pro_codice, pro_descrizione FROM progetto ORDER BY pro_codice"
                End If
            End If
        Else
            Dim _sampleName As String = Replace(pSearchData.SampleName, "'", "''")
            If pLastCount > 0 Then
                If pVisibility = "H" Then
                    _sql = "SELECT TOP " & pLastCount & " progetto.pro_id, progetto.pro_codice, progetto.pro_descrizione FROM progetto inner join analisi ON analisi.pro_id = progetto.pro_id" & _
                    " WHERE pro_nascosto = " & pr_dbDriver.SQLBoolFormat(True) & " and analisi.ana_descrizione like '%" & _sampleName & "%' GROUP BY progetto.pro_id, progetto.pro_codice, progetto.pro_descrizione ORDER BY MAX(analisi.ana_tempoInserimento) DESC"
                ElseIf pVisibility = "V" Then
                    _sql = "SELECT  TOP " & pLastCount & " progetto.pro_id, progetto.pro_codice, progetto.pro_descrizione FROM progetto inner join analisi ON analisi.pro_id = progetto.pro_id" & _
                    " WHERE pro_nascosto = " & pr_dbDriver.SQLBoolFormat(False) & " and analisi.ana_descrizione like '%" & _sampleName & "%' GROUP BY progetto.pro_id, progetto.pro_codice, progetto.pro_descrizione ORDER BY MAX(analisi.ana_tempoInserimento) DESC"
                Else
                    _sql = "SELECT  TOP " & pLastCount & " progetto.pro_id, progetto.pro_codice, progetto.pro_descrizione FROM progetto inner join analisi ON analisi.pro_id = progetto.pro_id" & _
                    " WHERE analisi.ana_descrizione like '%" & _sampleName & "%' GROUP BY progetto.pro_id, progetto.pro_codice, progetto.pro_descrizione ORDER BY MAX(analisi.ana_tempoInserimento) DESC"
                End If
            Else
                ' With a search but no count, DISTINCT collapses the join back to one row per
                ' project that has at least one matching analysis description.
                If pVisibility = "H" Then
                    _sql = "SELECT distinct progetto.pro_id, progetto.pro_codice, progetto.pro_descrizione FROM progetto inner join analisi ON analisi.pro_id = progetto.pro_id" & _
                    " WHERE pro_nascosto = " & pr_dbDriver.SQLBoolFormat(True) & " and analisi.ana_descrizione like '%" & _sampleName & "%' ORDER BY pro_codice"
                ElseIf pVisibility = "V" Then
                    _sql = "SELECT distinct progetto.pro_id, progetto.pro_codice, progetto.pro_descrizione FROM progetto inner join analisi ON analisi.pro_id = progetto.pro_id" & _
                    " WHERE pro_nascosto = " & pr_dbDriver.SQLBoolFormat(False) & " and analisi.ana_descrizione like '%" & _sampleName & "%' ORDER BY pro_codice"
                Else
                    _sql = "SELECT distinct progetto.pro_id, progetto.pro_codice, progetto.pro_descrizione FROM progetto inner join analisi ON analisi.pro_id = progetto.pro_id" & _
                    " WHERE analisi.ana_descrizione like '%" & _sampleName & "%' ORDER BY pro_codice"
                End If
            End If
        End If

        ' Same one-time schema repair and retry as in prs_loadProjectsSubprojects.
        Try
            pr_dbDriver.SelectSql(pr_dbConn, _sql, Nothing, _rd)
        Catch ex As Exception
            pr_dbDriver.ExecuteSql(pr_dbConn, "ALTER TABLE progetto ADD pro_nascosto smallint not null default 0", Nothing)
            pr_dbDriver.ExecuteSql(pr_dbConn, "UPDATE progetto SET pro_nascosto = 0", Nothing)
            pr_dbDriver.SelectSql(pr_dbConn, _sql, Nothing, _rd)
        End Try

        Do While _rd.Read
            If _rd.IsDBNull(0) = False Then
                _data(0) = _rd.GetInt32(0)
                If _rd.IsDBNull(1) = False Then
                    _data(1) = _rd.GetString(1)
                Else
                    _data(1) = Nothing
                End If
                If _rd.IsDBNull(2) = False Then
                    _data(2) = _rd.GetString(2)
                Else
                    _data(2) = Nothing
                End If
                pDT.LoadDataRow(_data, True)
            End If
        Loop
        _rd.Close()

        ' The loop walks every row in pDT, including rows present before this call. Each project
        ' issues its own subproject query, so N projects mean N extra round trips.
        If pSubDT IsNot Nothing Then
            For i As Integer = 0 To pDT.Rows.Count - 1
                prs_loadSubProjects(pSubDT, CInt(pDT.Rows(i).Item(0)))
            Next
        End If

    End Sub

    ''' <summary>
    ''' Appends subprojects to pDT as spr_id, pro_id, spr_descrizione, newest first by
    ''' spr_tempoInserimento. A pProId of 0, the default, or any negative value loads subprojects of
    ''' all projects.
    ''' </summary>
    Protected Sub prs_loadSubProjects(ByRef pDT As DataTable, Optional ByVal pProId As Integer = 0)
        Dim _sql As String
        Dim _rd As IDataReader = Nothing
        Dim _data(2) As Object

        If pr_dbEnabled = False Then Exit Sub

        If pProId > 0 Then
            _sql = "SELECT spr_id, pro_id, spr_descrizione FROM sottoprogetto WHERE pro_id = " & pProId & " ORDER BY spr_tempoInserimento DESC"
        Else
            _sql = "SELECT spr_id, pro_id, spr_descrizione FROM sottoprogetto ORDER BY spr_tempoInserimento DESC"
        End If
        pr_dbDriver.SelectSql(pr_dbConn, _sql, Nothing, _rd)

        Do While _rd.Read
            ' Only the id column is checked for null; pro_id and spr_descrizione are read directly
            ' as Int32 and String.
            If _rd.IsDBNull(0) = False Then
                _data(0) = _rd.GetInt32(0)
                _data(1) = _rd.GetInt32(1)
                _data(2) = _rd.GetString(2)
                pDT.LoadDataRow(_data, True)
            End If
        Loop
        _rd.Close()

    End Sub

    ''' <summary>
    ''' Deletes sample type pTypeId together with its parameter rows. With pDeleteAnalysis False, it
    ''' deletes nothing if any analysis still uses the type, and the caller is not told which case
    ''' happened.
    ''' </summary>
    Public Sub DeleteSampleType(pTypeId As Integer, Optional pDeleteAnalysis As Boolean = False)
        If pr_dbEnabled = False Then Exit Sub

        Dim _sql As String
        Dim _rd As IDataReader = Nothing

        ' Children go before parents: sample rows of the type's analyses first, then the analyses,
        ' so no analisi_campione row points at a removed analysis. The joined delete text comes
        ' from GetDeleteQuery, which takes the alias to delete from, the FROM clause and the
        ' condition.
        If pDeleteAnalysis Then
            _sql = pr_dbDriver.GetDeleteQuery("ac", "analisi_campione ac inner join analisi a on ac.ana_id = a.ana_id", "tip_id = " & pTypeId)
            pr_dbDriver.ExecuteSql(pr_dbConn, _sql, Nothing)

            _sql = pr_dbDriver.GetDeleteQuery("analisi", "analisi", "tip_id = " & pTypeId)
            pr_dbDriver.ExecuteSql(pr_dbConn, _sql, Nothing)
        Else
            ' Only existence matters, so the query returns the constant 1, and reading a single
            ' row is enough.
            _sql = "SELECT 1 FROM analisi WHERE tip_id = " & pTypeId

            pr_dbDriver.SelectSql(pr_dbConn, _sql, Nothing, _rd)
            If _rd.Read Then ' Non è stato possibile eliminare i parametri 
                _rd.Close()
                Exit Sub
            Else
                _rd.Close()
            End If
        End If

        ' Parameter rows are removed before the type row that they reference.
        _sql = "DELETE * FROM tipologiaAnalisiParametri WHERE tip_id = " & pTypeId
        pr_dbDriver.ExecuteSql(pr_dbConn, _sql, Nothing)

        _sql = "DELETE * FROM tipologiaCampione WHERE tip_id = " & pTypeId
        pr_dbDriver.ExecuteSql(pr_dbConn, _sql, Nothing)
    End Sub

    ''' <summary>
    ''' Fills pDT with sample types as id, code, description, three integer settings and the
    ''' tip_riservato flag, ordered by code. With pExcludeClaristar, types whose code starts with
    ''' Claristar are left out.
    ''' </summary>
    Protected Sub prs_loadSampleTypes(ByRef pDT As DataTable, Optional ByVal pExcludeClaristar As Boolean = False)
        Dim _sql As String
        Dim _rd As IDataReader = Nothing
        Dim _data(6) As Object

        Dim _claristarSQL As String = " WHERE not (tip_codice like 'Claristar%') "

        If pr_dbEnabled = False Then Exit Sub

        If pExcludeClaristar Then
            _sql = "SELECT tip_id, tip_codice, tip_descrizione, tip_sampletime, tip_samplememories, tip_samplemaxmcl, tip_riservato" & _
                        " FROM tipologiaCampione " & _claristarSQL & " ORDER BY tip_codice"
        Else
            _sql = "SELECT tip_id, tip_codice, tip_descrizione, tip_sampletime, tip_samplememories, tip_samplemaxmcl, tip_riservato" & _
              " FROM tipologiaCampione ORDER BY tip_codice"
        End If

        pr_dbDriver.SelectSql(pr_dbConn, _sql, Nothing, _rd)

        Do While _rd.Read
            If _rd.IsDBNull(0) = False Then
                _data(0) = _rd.GetInt32(0)
                If _rd.IsDBNull(1) = False Then _data(1) = _rd.GetString(1) Else _data(1) = Nothing
                If _rd.IsDBNull(2) = False Then _data(2) = _rd.GetString(2) Else _data(2) = Nothing
                ' Null integer settings are stored as DBNull.Value, whereas null code or
                ' description is passed as Nothing.
                If _rd.IsDBNull(3) = False Then _data(3) = _rd.GetInt32(3) Else _data(3) = DBNull.Value
                If _rd.IsDBNull(4) = False Then _data(4) = _rd.GetInt32(4) Else _data(4) = DBNull.Value
                If _rd.IsDBNull(5) = False Then _data(5) = _rd.GetInt32(5) Else _data(5) = DBNull.Value
                ' tip_riservato is read without a null check.
                _data(6) = _rd.GetBoolean(6)
                pDT.LoadDataRow(_data, True)
            End If
        Loop
        _rd.Close()

    End Sub

    ''' <summary>
    ''' Looks up analysis pAnaId and returns its device serial, firmware, sample interval, maximum
    ''' time and temperature through the ByRef parameters. Returns True only when the analysis row
    ''' exists and has a matching istantanea row; otherwise pSerial, pFirmware, pMaxTime and
    ''' pSampleTime keep the values the caller passed in.
    ''' </summary>
    Public Function GetAnalysisConfiguration(ByVal pAnaId As Integer, _
                                             ByRef pSerial As String, ByRef pFirmware As String, _
                                             ByRef pMaxTime As Integer, ByRef pSampleTime As Integer, ByRef pMCOTemperature As Decimal) As Boolean
        Dim _sql As String
        Dim _rd As IDataReader = Nothing

        GetAnalysisConfiguration = False

        If pr_dbEnabled = False Then Exit Function

        ' Columns by index: 0 ana_tipo, 1 serial, 2 firmware, 3 frequency, 4 ist_memorieMC, 5
        ' ist_memorieMCL. The INNER JOIN means an analysis without a matching istantanea row gives
        ' no result.
        _sql = "SELECT ana_tipo,dev_matricola,dev_firmware,ana_frequenza,ist_memorieMC,ist_memorieMCL FROM " & _
                "analisi INNER JOIN istantanea ON analisi.ist_id = istantanea.ist_id " & _
                "WHERE ana_id = " & pAnaId

        pr_dbDriver.SelectSql(pr_dbConn, _sql, Nothing, _rd)

        If _rd.Read Then
            ' Null serial or firmware is reported as "----" rather than left empty.
            If _rd.IsDBNull(1) = False Then pSerial = _rd.GetString(1) Else pSerial = "----"
            If _rd.IsDBNull(2) = False Then pFirmware = _rd.GetString(2) Else pFirmware = "----"
            ' A null ana_frequenza falls back to 1. pSampleTime is set before the branch below
            ' because the non-MCL case multiplies by it.
            If _rd.IsDBNull(3) = False Then pSampleTime = CInt(_rd.GetValue(3)) Else pSampleTime = 1

            ' For MCL and DIT analyses the maximum time ignores pSampleTime. DIT always gets 4 *
            ' 3600 = 14400, whether or not ist_memorieMCL is null. MCL takes ist_memorieMCL as is,
            ' or 14400 when it is null.
            If _rd.IsDBNull(0) = False AndAlso (_rd.GetString(0) = "MCL" OrElse _rd.GetString(0) = "DIT") Then
                If _rd.IsDBNull(5) = False Then
                    If _rd.GetString(0) = "DIT" Then
                        pMaxTime = 4 * 3600
                    Else
                        pMaxTime = CInt(_rd.GetValue(5))
                    End If
                Else
                    pMaxTime = 4 * 3600
                End If
            Else
                ' Every other type, including a null ana_tipo, multiplies the MC memory count by
                ' the sample interval. For example, 120 memories at interval 2 gives 240; a null
                ' count gives 240 directly.
                If _rd.IsDBNull(4) = False Then pMaxTime = CInt(_rd.GetValue(4)) * pSampleTime Else pMaxTime = 240
            End If

            GetAnalysisConfiguration = True
        End If
        _rd.Close()

        ' The temperature is reset and looked up even when no analysis row was found above, so it
        ' ends as 0 whenever no sample row of that analysis has a temperature.
        pMCOTemperature = 0
        ' The query carries no ORDER BY, so when several sample rows have a temperature, which one
        ' is read first depends on the database.
        _sql = "SELECT ana_cam_temperaturaMC FROM analisi_campione WHERE not (ana_cam_temperaturaMC is null) and ana_id = " & pAnaId

        pr_dbDriver.SelectSql(pr_dbConn, _sql, Nothing, _rd)

        If _rd.Read Then
            If _rd.IsDBNull(0) = False Then
                pMCOTemperature = _rd.GetDecimal(0)
            End If
        End If
        _rd.Close()

    End Function

#End Region

End Class
End Namespace
