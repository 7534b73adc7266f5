' Copies one analysis and the rows it refers to (samples, project, subproject, sample type,
' snapshot, device and probe) from a source database to a destination one, and with pMove deletes
' the analysis and its samples from the source. It first adds the simstabilab columns to both
' databases where missing, then refuses an analysis id already in the destination. Destination
' inserts run in one transaction; a referenced row is inserted only when absent there, and a
' same-key row with different data rolls back everything. Each INSERT is literal SQL text built
' field by field from a source row, formatted by a per-column type code.
Imports System.Data.OleDb
Imports TeltaVan.DBManagement
Imports TeltaVan.DBDrivers
Imports TeltaVan.Devices
Imports TeltaVan.Devices.Data
Imports System.Data.SqlClient

Namespace Devices.Data
Partial Public Class daDAQDBSFunctions

#Region "PRIVATE FUNCTIONS"
    ''' <summary>
    '''  funzione che copia (o sposta) un'analisi e i dati collegati da un database a un altro
    ''' </summary>
    Private Function prf_copyAnalysis(ByVal pAnaId As Integer, _
                                      ByRef pFromDriver As daAccessOle, _
                                      ByRef pFromConn As Object, _
                                      ByRef pToDriver As daAccessOle, _
                                      ByRef pToConn As Object, _
                                      ByVal pMove As Boolean, _
                                      ByRef pExist As Boolean) As Boolean
        ' mType holds one type code per selected column, indexed like the reader's fields, and is
        ' re-dimensioned before each table. T is text, B a boolean read and formatted by the
        ' driver, b a boolean written as literal 1 or 0, D a date-time and R a decimal. Any other
        ' code (I, S) falls to the raw value. Index 0 is filled but never read, because every copy
        ' loop starts at field 1 and writes the key from a variable instead.
        Dim mType() As String
        ' mIstId receives the analysis's ist_id, and mCampioneId receives its snapshot's
        ' son_matricola. Both keep 0 or empty when the source value is null or missing, which
        ' skips the dependent steps.
        Dim mIstId As Integer
        Dim mSql As String
        Dim i As Integer
        Dim mReader As IDataReader
        ' Starts at 0 so that an analysis with a null pro_id skips the project step. It is set
        ' from the analysis row, cleared when the destination already holds the same project, and
        ' later overwritten by the subproject's own pro_id.
        Dim mNewProId As Integer = 0
        Dim mCampioneId As String
        Dim mDevice As String
        ' Holds the analysis's spr_id; it stays 0 when that field is null, and is cleared when the
        ' destination already has a matching subproject, which skips the subproject insert.
        Dim mSprId As Integer
        ' Holds the analysis's tip_id; like the other captured ids, 0 means there is nothing to
        ' copy for the sample type, either because the field was null or because the destination
        ' already has it.
        Dim mTipId As Integer = 0
        ' Destination transaction handle, filled by BeginTransaction and passed to every
        ' destination statement from the analysis insert onward, including the existence checks
        ' for the referenced rows.
        Dim mTrans As Object
        ' Source transaction handle, opened only when pMove is True; its commit at the end is
        ' guarded by the same flag.
        Dim mFromTrans As Object

        mIstId = 0
        mSprId = 0
        ' mReader starts as Nothing; the outer error handler tests for Nothing before closing it.
        mReader = Nothing
        ' Selecting a column with WHERE 1=2 returns no rows but still fails when the column does
        ' not exist, and each of the four probes below uses that failure to add the column with
        ' default 0. They must run before the analysis and device SELECTs further down, which name
        ' ana_simstabilab and dev_simstabilab on both connections.
        mSql = "SELECT dev_simstabilab FROM device WHERE 1=2"
        Try
            ' Any exception from this select, not only a missing column, leads to the ALTER TABLE;
            ' mReader.Close is not reached in that case.
            pToDriver.SelectSql(pToConn, mSql, Nothing, mReader)

            mReader.Close()
        Catch ex As Exception
            ' Runs outside any transaction and before the duplicate check, so the column is added
            ' even when the copy later returns False.
            pToDriver.ExecuteSql(pToConn, "ALTER TABLE device ADD dev_simstabilab bit default 0", Nothing)
        End Try
        Try
            ' The same probe is repeated on the source, because the copy reads the column there
            ' and writes it into the destination.
            pFromDriver.SelectSql(pFromConn, mSql, Nothing, mReader)

            mReader.Close()
        Catch ex As Exception
            pFromDriver.ExecuteSql(pFromConn, "ALTER TABLE device ADD dev_simstabilab bit default 0", Nothing)
        End Try
        ' The second pair of probes does the same for the analisi table, reusing the WHERE 1=2
        ' pattern.
        mSql = "SELECT ana_simstabilab FROM analisi WHERE 1=2"
        Try
            pToDriver.SelectSql(pToConn, mSql, Nothing, mReader)

            mReader.Close()
        Catch ex As Exception
            pToDriver.ExecuteSql(pToConn, "ALTER TABLE analisi ADD ana_simstabilab bit default 0", Nothing)
        End Try
        Try
            pFromDriver.SelectSql(pFromConn, mSql, Nothing, mReader)

            mReader.Close()
        Catch ex As Exception
            pFromDriver.ExecuteSql(pFromConn, "ALTER TABLE analisi ADD ana_simstabilab bit default 0", Nothing)
        End Try

        ' pExist is reset here and set to True only by the duplicate-id branch below, so a caller
        ' can tell an already present analysis apart from other False results such as a missing
        ' source row or a rollback.
        pExist = False

        '*********************************************  analisi ********************************************************************** 
        'controllo se l'analisi già esiste all'interno del db
        mSql = "SELECT 1 FROM analisi WHERE ana_id = " & pAnaId
        ' Runs outside any transaction and only looks for a row with the id; an existing
        ' destination analysis is never compared with the source one.
        pToDriver.SelectSql(pToConn, mSql, Nothing, mReader)
        'se esiste qualcosa
        If mReader.Read Then
            mReader.Close()
            'errore analisi gia presente
            WriteLog("EXCEPTION", "prf_copyAnalysis", "Analysis with id " & pAnaId & " already exist in the destination db")
            pExist = True
            ' Returns before any data is written, so neither database is changed apart from the
            ' column probes above.
            Return False
        Else
            mReader.Close()

            'Analisi
            mSql = "SELECT analisi.ana_id, " & _
                    "analisi.ana_codiceCampione, " & _
                    "analisi.ana_descrizione, " & _
                    "analisi.ana_tipo, " & _
                    "analisi.ana_tempoInizio, " & _
                    "analisi.ana_tempoFine, " & _
                    "analisi.ana_tempoInserimento, " & _
                    "analisi.ana_formatoScala, " & _
                    "analisi.ana_conduttivitaInizio, " & _
                    "analisi.ana_conduttivitaFine, " & _
                    "analisi.ana_abbattimentoFinale, " & _
                    "analisi.ana_abbattimentoPrevisto4, " & _
                    "analisi.ana_abbattimentoPrevisto12, " & _
                    "analisi.ana_abbattimentoPrevisto24, " & _
                    "analisi.ana_abbattimentoPrevistoINF, " & _
                    "analisi.ana_temperaturaSaturazione, " & _
                    "analisi.ana_commento, " & _
                    "analisi.pro_id, " & _
                    "analisi.tip_id, " & _
                    "analisi.ist_id, " & _
                    "analisi.ana_frequenza, " & _
                    "analisi.ana_nascosta, " & _
                    "analisi.ana_ipt, " & _
                    "analisi.ana_startbattery, " & _
                    "analisi.ana_endbattery, " & _
                    "analisi.ana_areadif, " & _
                    "analisi.ana_duratatotale, " & _
                    "analisi.spr_id, " & _
                    "analisi.ana_simstabilab" & _
                   " FROM analisi WHERE ana_id = " & pAnaId

            ' The source analysis row is read and its INSERT text fully built before the
            ' destination transaction starts.
            pFromDriver.SelectSql(pFromConn, mSql, Nothing, mReader)
            If mReader.Read Then
                ' ReDim sizes the array to 29 entries (0 to 28), matching the 29 columns of the
                ' SELECT. The SELECT list, the INSERT list and this array must keep the same
                ' column order, since values are matched by position only.
                ReDim mType(28)
                mType(0) = "I" 'ana_id
                mType(1) = "T" 'ana_codiceCampione
                mType(2) = "T" 'ana_descrizione
                mType(3) = "T" 'ana_tipo
                mType(4) = "D" 'ana_tempoInizio
                mType(5) = "D" 'ana_tempoFine
                mType(6) = "D" 'ana_tempoInserimento
                mType(7) = "T" 'ana_formatoScala
                mType(8) = "R" 'ana_conduttivitaInizio
                mType(9) = "R" 'ana_conduttivitaFine
                mType(10) = "R" 'ana_abbattimentoFinale
                mType(11) = "R" 'ana_abbattimentoPrevisto4
                mType(12) = "R" 'ana_abbattimentoPrevisto12
                mType(13) = "R" 'ana_abbattimentoPrevisto24
                mType(14) = "R" 'ana_abbattimentoPrevistoINF
                mType(15) = "R" 'ana_temperaturaSaturazione
                mType(16) = "T" 'ana_commento
                mType(17) = "I" 'pro_id
                mType(18) = "I" 'tip_id
                mType(19) = "I" 'ist_id
                mType(20) = "I" 'ana_frequenza
                mType(21) = "B" 'ana_nascosta
                mType(22) = "R" 'ana_ipt
                mType(23) = "R" 'ana_startbattery
                mType(24) = "R" 'ana_endbattery
                mType(25) = "R" 'ana_areadif
                mType(26) = "I" 'ana_duratatotale
                mType(27) = "I" 'spr_id
                mType(28) = "B" 'ana_simstabilab

                mSql = "INSERT INTO analisi (" & _
                                    "ana_id, " & _
                                    "ana_codiceCampione, " & _
                                    "ana_descrizione, " & _
                                    "ana_tipo, " & _
                                    "ana_tempoInizio, " & _
                                    "ana_tempoFine, " & _
                                    "ana_tempoInserimento, " & _
                                    "ana_formatoScala, " & _
                                    "ana_conduttivitaInizio, " & _
                                    "ana_conduttivitaFine, " & _
                                    "ana_abbattimentoFinale, " & _
                                    "ana_abbattimentoPrevisto4, " & _
                                    "ana_abbattimentoPrevisto12, " & _
                                    "ana_abbattimentoPrevisto24, " & _
                                    "ana_abbattimentoPrevistoINF, " & _
                                    "ana_temperaturaSaturazione, " & _
                                    "ana_commento, " & _
                                    "pro_id, " & _
                                    "tip_id, " & _
                                    "ist_id, " & _
                                    "ana_frequenza, " & _
                                    "ana_nascosta, " & _
                                    "ana_ipt, " & _
                                    "ana_startbattery, " & _
                                    "ana_endbattery, " & _
                                    "ana_areadif, " & _
                                    "ana_duratatotale, " & _
                                    "spr_id, " & _
                                    "ana_simstabilab" & _
                                       ") VALUES("
                'aggiunger l'ana_id
                i = 0
                ' The key is written from pAnaId instead of from field 0, which is why the loop
                ' starts at 1. Each value is followed by a comma, so the text always ends in one
                ' before the trim below.
                mSql &= pAnaId & ","
                For i = 1 To mReader.FieldCount - 1
                    ' A null field becomes the SQL literal null whatever its type code and skips
                    ' the type branch. For pro_id, tip_id, ist_id and spr_id this leaves the
                    ' captured id at 0, which later skips that table.
                    If mReader.IsDBNull(i) Then
                        mSql &= "null,"
                    Else
                        Select Case mType(i)
                            Case "T"
                                mSql &= pToDriver.SQLTextFormat(mReader.GetValue(i)) & ","
                            Case "B"
                                ' B values are read with GetBoolField and formatted with
                                ' SQLBoolFormat, both from the destination driver, even though the
                                ' reader belongs to the source connection.
                                mSql &= pToDriver.SQLBoolFormat(pToDriver.GetBoolField(mReader, i)) & ","
                            Case "D"
                                mSql &= pToDriver.SQLDateTimeFormat(pToDriver.GetDatetimeField(mReader, i)) & ","
                            Case "R"
                                ' Str formats the decimal with a period as separator whatever the
                                ' current culture, and puts a leading space before non-negative
                                ' numbers, so 3.5 becomes " 3.5" before SQLValueFormat receives it
                                ' with the R marker. GetDecimal requires the provider to return a
                                ' decimal-compatible value.
                                mSql &= pToDriver.SQLValueFormat(Str(mReader.GetDecimal(i)), "R") & ","
                            Case Else
                                ' Fields 17, 18, 19 and 27 are pro_id, tip_id, ist_id and spr_id,
                                ' all typed I, so they land in this branch. Besides being written
                                ' into the statement, their values are kept for the dependent
                                ' copies; GetInt32 requires them to come back as 32-bit integers.
                                If i = 17 Then
                                    mNewProId = mReader.GetInt32(i)
                                    mSql &= mNewProId & ","
                                ElseIf i = 18 Then
                                    mTipId = mReader.GetInt32(i)
                                    mSql &= mTipId & ","
                                ElseIf i = 19 Then
                                    mIstId = mReader.GetInt32(i)
                                    mSql &= mIstId & ","
                                ElseIf i = 27 Then
                                    mSprId = mReader.GetInt32(i)
                                    mSql &= mSprId & ","
                                Else
                                    ' Other I-typed fields, such as ana_frequenza and
                                    ' ana_duratatotale, are appended through implicit string
                                    ' conversion of the raw value.
                                    mSql &= mReader.GetValue(i) & ","
                                End If
                        End Select 'type(i)
                    End If
                Next

                ' Closed before mReader is reused for the next source query.
                mReader.Close()

                ' Drops the trailing comma, then closes the list: for example ...VALUES(42,null,7,
                ' becomes ...VALUES(42,null,7) once the parenthesis is added.
                mSql = mSql.Substring(0, mSql.Length - 1)
                mSql &= ")"

                'eseguo la inserzione dell'analisi
                mTrans = Nothing
                ' Every destination write from here on goes through this single transaction, so
                ' any rollback below also removes the analysis row about to be inserted.
                pToDriver.BeginTransaction(pToConn, mTrans)
                Try

                    ' The analysis row is inserted before its samples and before any referenced
                    ' project, subproject, type, snapshot, device or probe row.
                    pToDriver.ExecuteSql(pToConn, mSql, mTrans)

                    '*********************************************  analisi_campione **********************************************************************
                    mSql = "SELECT analisi_campione.ana_id, " & _
                    "analisi_campione.ana_cam_consecutivo, " & _
                    "analisi_campione.ana_cam_tempo, " & _
                    "analisi_campione.ana_cam_temperaturaMC, " & _
                    "analisi_campione.ana_cam_conduttivitaMC, " & _
                    "analisi_campione.ana_cam_formatoScalaMC, " & _
                    "analisi_campione.ana_cam_conduttivitaConKHT, " & _
                    "analisi_campione.ana_cam_conduttivitaSenzaKHT, " & _
                    "analisi_campione.ana_cam_formatoScalaSAT, " & _
                    "analisi_campione.ana_cam_temperaturaCampione" & _
                   " FROM analisi_campione WHERE ana_id = " & pAnaId

                    ' Ten codes for the ten sample columns; only I, D, R and T occur, so the B
                    ' branch of the loop below is never taken for samples.
                    ReDim mType(9)
                    mType(0) = "I" 'ana_id
                    mType(1) = "I" 'ana_cam_consecutivo
                    mType(2) = "D" 'ana_cam_tempo
                    mType(3) = "R" 'ana_cam_temperaturaMC
                    mType(4) = "R" 'ana_cam_conduttivitaMC
                    mType(5) = "T" 'ana_cam_formatoScalaMC
                    mType(6) = "R" 'ana_cam_conduttivitaConKHT
                    mType(7) = "R" 'ana_cam_conduttivitaSenzaKHT
                    mType(8) = "T" 'ana_cam_formatoScalaSAT
                    mType(9) = "R" 'ana_cam_temperaturaCampione
                    ' Zero sample rows is allowed: the loop simply does not run and the copy
                    ' continues with the project step.
                    pFromDriver.SelectSql(pFromConn, mSql, Nothing, mReader)
                    Try
                        ' Each sample row is inserted while the source reader is still positioned
                        ' on it, one INSERT per row, all inside mTrans.
                        Do While mReader.Read

                            mSql = "INSERT INTO analisi_campione (" & _
                                            "ana_id, " & _
                                            "ana_cam_consecutivo, " & _
                                            "ana_cam_tempo, " & _
                                            "ana_cam_temperaturaMC, " & _
                                            "ana_cam_conduttivitaMC, " & _
                                            "ana_cam_formatoScalaMC, " & _
                                            "ana_cam_conduttivitaConKHT, " & _
                                            "ana_cam_conduttivitaSenzaKHT, " & _
                                            "ana_cam_formatoScalaSAT, " & _
                                            "ana_cam_temperaturaCampione" & _
                                       ") VALUES("
                            'aggiunger l'ana_id
                            i = 0
                            ' The sample's ana_id is written from pAnaId, which equals the source
                            ' value because the query filters on it.
                            mSql &= pAnaId & ","
                            For i = 1 To mReader.FieldCount - 1
                                If mReader.IsDBNull(i) Then
                                    mSql &= "null,"
                                Else
                                    Select Case mType(i)
                                        Case "T"
                                            mSql &= pToDriver.SQLTextFormat(mReader.GetValue(i)) & ","
                                        Case "B"
                                            mSql &= pToDriver.SQLBoolFormat(pToDriver.GetBoolField(mReader, i)) & ","
                                        Case "D"
                                            mSql &= pToDriver.SQLDateTimeFormat(pToDriver.GetDatetimeField(mReader, i)) & ","
                                        Case "R"
                                            mSql &= pToDriver.SQLValueFormat(Str(mReader.GetDecimal(i)), "R") & ","
                                        Case Else
                                            mSql &= mReader.GetValue(i) & ","
                                    End Select 'type(i)
                                End If
                            Next

                            mSql = mSql.Substring(0, mSql.Length - 1)
                            mSql &= ")"

                            ' A failure here, or while reading a sample, jumps to the inner
                            ' handler just below rather than to the outer one.
                            pToDriver.ExecuteSql(pToConn, mSql, mTrans)

                        Loop
                    Catch ex As Exception
                        ' Closes the source reader and rolls back the destination, which also
                        ' removes the analysis already inserted, then logs the exception text with
                        ' the analysis id and returns False.
                        mReader.Close()
                        pToDriver.RollbackTransaction(mTrans)
                        WriteLog("EXCEPTION", "prf_copyAnalysis", "Coping samples of analysis with id " & pAnaId & ": " & ex.Message)
                        Return False
                    End Try
                    ' Closed on the normal path once all samples have been read; the handler above
                    ' closes it on failure.
                    mReader.Close()
                    'FINE ANALISI_CAMPIONE
                    '****************************************************************************
                    '****************************************************************************
                    'recupero il progetto rispetto al pro_id e lo inserisco nel database
                    'se esiste
                    If mNewProId > 0 Then
                        Dim mDescription As String = ""

                        'prendo la descrizione dalla sorgente
                        mSql = "SELECT pro_descrizione FROM progetto WHERE pro_id = " & mNewProId
                        ' Only the description is fetched first; it decides whether a destination
                        ' project with the same id is treated as the same project.
                        pFromDriver.SelectSql(pFromConn, mSql, Nothing, mReader)
                        If mReader.Read Then
                            ' GetString throws on a null description, and the outer handler turns
                            ' that into a rollback of the whole copy.
                            mDescription = mReader.GetString(0)
                        End If
                        mReader.Close()
                        'se ancora non ho trovato una descrizione vuol dire che non esiste  su l'archivio sorgente quindi non devo fare nulla
                        pToDriver.SelectSql(pToConn, mSql, mTrans, mReader)
                        If mReader.Read Then
                            'se esiste verifico che abbia la stessa descrizione
                            If mDescription <> mReader.GetString(0) Then
                                mReader.Close()
                                pToDriver.RollbackTransaction(mTrans)

                                WriteLog("EXCEPTION", "prf_copyAnalysis", "Project id " & mNewProId & " for analysis with id " & pAnaId & " already exist in the destination db with a different description")
                                Return False
                            Else
                                mNewProId = 0
                            End If
                        End If
                        mReader.Close()
                        ' Still positive only when the destination lacked the project; the full
                        ' source row is then read and inserted. If the source lacks it as well,
                        ' nothing is inserted and the copy goes on.
                        If mNewProId > 0 Then
                            mSql = "SELECT progetto.pro_id, " & _
                                        "progetto.pro_descrizione, " & _
                                        "progetto.pro_tempoInserimento, " & _
                                        "progetto.pro_codice, " & _
                                        "progetto.pro_nascosto" & _
                                    " FROM progetto WHERE pro_id = " & mNewProId

                            'inserisco il progetto
                            pFromDriver.SelectSql(pFromConn, mSql, Nothing, mReader)
                            If mReader.Read Then
                                ' Five codes for the five project columns; pro_nascosto uses the
                                ' driver's boolean formatting (B).
                                ReDim mType(4)
                                mType(0) = "I" 'pro_id
                                mType(1) = "T" 'pro_descrizione
                                mType(2) = "D" 'pro_tempoInserimento
                                mType(3) = "T" 'pro_codice
                                mType(4) = "B" 'pro_nascosto
                                mSql = "INSERT INTO progetto (" & _
                                                "pro_id, " & _
                                                "pro_descrizione, " & _
                                                "pro_tempoInserimento, " & _
                                                "pro_codice, " & _
                                                "pro_nascosto" & _
                                            ") VALUES("
                                'aggiunger il pro_id
                                i = 0
                                ' The key comes from mNewProId, which equals field 0 because the
                                ' query filters on it.
                                mSql &= mNewProId & ","
                                For i = 1 To mReader.FieldCount - 1
                                    If mReader.IsDBNull(i) Then
                                        mSql &= "null,"
                                    Else
                                        Select Case mType(i)
                                            Case "T"
                                                mSql &= pToDriver.SQLTextFormat(mReader.GetValue(i)) & ","
                                            Case "B"
                                                mSql &= pToDriver.SQLBoolFormat(pToDriver.GetBoolField(mReader, i)) & ","
                                            Case "D"
                                                mSql &= pToDriver.SQLDateTimeFormat(pToDriver.GetDatetimeField(mReader, i)) & ","
                                            Case "R"
                                                mSql &= pToDriver.SQLValueFormat(Str(mReader.GetDecimal(i)), "R") & ","
                                            Case Else
                                                mSql &= mReader.GetValue(i) & ","
                                        End Select 'type(i)
                                    End If
                                Next

                                mReader.Close()
                                mSql = mSql.Substring(0, mSql.Length - 1)
                                mSql &= ")"
                                ' Inserted inside mTrans, after the analysis that refers to it.
                                pToDriver.ExecuteSql(pToConn, mSql, mTrans)

                            Else
                                mReader.Close()
                            End If
                        End If
                    End If


                    'recupero il sottoprogetto e lo inserisco nel database
                    'se esiste
                    If mSprId > 0 Then
                        Dim mDescription As String = ""

                        'prendo la descrizione dalla sorgente
                        mSql = "SELECT pro_id, spr_descrizione FROM sottoprogetto WHERE spr_id = " & mSprId
                        ' Besides the description, the source subproject's parent pro_id is
                        ' fetched, because the destination row must match on both.
                        pFromDriver.SelectSql(pFromConn, mSql, Nothing, mReader)
                        If mReader.Read Then
                            ' mNewProId is overwritten with the subproject's own pro_id, which may
                            ' differ from the analysis's pro_id. If the source has no such
                            ' subproject, it keeps the value left by the project step: 0 when the
                            ' project was skipped or already present, otherwise the analysis
                            ' pro_id.
                            mNewProId = mReader.GetInt32(0)
                            mDescription = mReader.GetString(1)
                        End If
                        mReader.Close()
                        'se ancora non ho trovato una descrizione vuol dire che non esiste  su l'archivio sorgente quindi non devo fare nulla
                        pToDriver.SelectSql(pToConn, mSql, mTrans, mReader)
                        ' The destination query is the same text, run inside mTrans, returning
                        ' pro_id at index 0 and the description at index 1.
                        If mReader.Read Then
                            'se esiste verifico che abbia la stessa descrizione
                            If mDescription <> mReader.GetString(1) Or mNewProId <> mReader.GetInt32(0) Then
                                mReader.Close()
                                pToDriver.RollbackTransaction(mTrans)
                                WriteLog("EXCEPTION", "prf_copyAnalysis", "SubProject id " & mSprId & " for analysis with id " & pAnaId & " already exist in the destination db with a different description or project")
                                Return False
                            Else
                                ' Clearing mSprId skips the insert because the same subproject is
                                ' already in the destination.
                                mSprId = 0
                            End If
                        End If
                        mReader.Close()
                        If mSprId > 0 Then
                            ' The full row is selected by both spr_id and the parent pro_id read
                            ' above, which matches the row found in the first query.
                            mSql = "SELECT sottoprogetto.spr_id, " & _
                                    "sottoprogetto.pro_id, " & _
                                     "sottoprogetto.spr_descrizione, " & _
                                     "sottoprogetto.spr_tempoInserimento" & _
                                 " FROM sottoprogetto" & _
                                " WHERE spr_id = " & mSprId & " and pro_id = " & mNewProId

                            'inserisco il sottoprogetto
                            pFromDriver.SelectSql(pFromConn, mSql, Nothing, mReader)
                            If mReader.Read Then
                                ' Four codes and no boolean column; pro_id at field 1 is written
                                ' as a raw value through the Else branch.
                                ReDim mType(3)
                                mType(0) = "I" 'spr_id
                                mType(1) = "I" 'pro_id
                                mType(2) = "T" 'spr_descrizione
                                mType(3) = "D" 'spr_tempoInserimento
                                mSql = "INSERT INTO sottoprogetto (" & _
                                                "spr_id, " & _
                                                "pro_id, " & _
                                                 "spr_descrizione, " & _
                                                 "spr_tempoInserimento" & _
                                            ") VALUES("

                                'aggiunger l'spr_id
                                mSql &= mSprId & ","
                                For i = 1 To mReader.FieldCount - 1
                                    If mReader.IsDBNull(i) Then
                                        mSql &= "null,"
                                    Else
                                        Select Case mType(i)
                                            Case "T"
                                                mSql &= pToDriver.SQLTextFormat(mReader.GetValue(i)) & ","
                                            Case "B"
                                                mSql &= pToDriver.SQLBoolFormat(pToDriver.GetBoolField(mReader, i)) & ","
                                            Case "D"
                                                mSql &= pToDriver.SQLDateTimeFormat(pToDriver.GetDatetimeField(mReader, i)) & ","
                                            Case "R"
                                                mSql &= pToDriver.SQLValueFormat(Str(mReader.GetDecimal(i)), "R") & ","
                                            Case Else
                                                mSql &= mReader.GetValue(i) & ","
                                        End Select 'type(i)
                                    End If
                                Next
                                mReader.Close()

                                mSql = mSql.Substring(0, mSql.Length - 1)
                                mSql &= ")"
                                ' The subproject insert follows the project insert in the same
                                ' transaction.
                                pToDriver.ExecuteSql(pToConn, mSql, mTrans)

                            Else
                                mReader.Close()
                            End If
                        End If
                    End If

                    'recupero la tipologia campione e la inserisco nel database
                    'se esiste
                    If mTipId > 0 Then
                        Dim mDescription As String = ""

                        'prendo la descrizione dalla sorgente
                        mSql = "SELECT tip_descrizione FROM tipologiaCampione WHERE tip_id = " & mTipId
                        pFromDriver.SelectSql(pFromConn, mSql, Nothing, mReader)
                        If mReader.Read Then
                            ' mDescription stays empty when the source has no such type, which, as
                            ' for the project, makes any destination row with a non-empty
                            ' description a mismatch.
                            mDescription = mReader.GetString(0)
                        End If
                        mReader.Close()
                        'se ancora non ho trovato una descrizione vuol dire che non esiste  su l'archivio sorgente quindi non devo fare nulla
                        pToDriver.SelectSql(pToConn, mSql, mTrans, mReader)
                        If mReader.Read Then
                            'se esiste verifico che abbia la stessa descrizione
                            If mDescription <> mReader.GetString(0) Then
                                mReader.Close()
                                pToDriver.RollbackTransaction(mTrans)
                                WriteLog("EXCEPTION", "prf_copyAnalysis", "Sample type id " & mTipId & " for analysis with id " & pAnaId & " already exist in the destination db with a different description")
                                Return False
                            Else
                                mTipId = 0
                            End If
                        End If
                        mReader.Close()
                        ' Still positive only when the destination lacks the type; otherwise no
                        ' insert is attempted.
                        If mTipId > 0 Then
                            mSql = "SELECT tipologiaCampione.tip_id, " & _
                                        "tipologiaCampione.tip_descrizione, " & _
                                        "tipologiaCampione.tip_tempoInserimento, " & _
                                        "tipologiaCampione.tip_codice, " & _
                                        "tipologiaCampione.tip_sampletime, " & _
                                        "tipologiaCampione.tip_samplememories, " & _
                                        "tipologiaCampione.tip_samplemaxmcl, " & _
                                        "tipologiaCampione.tip_riservato" & _
                                     " FROM tipologiaCampione WHERE tip_id = " & mTipId

                            'inserisco la tipologia campione
                            pFromDriver.SelectSql(pFromConn, mSql, Nothing, mReader)
                            If mReader.Read Then
                                ' Eight codes. tip_riservato uses the lower-case code b, which the
                                ' loop writes as literal 1 or 0 from GetBoolean instead of going
                                ' through SQLBoolFormat.
                                ReDim mType(7)
                                mType(0) = "I" 'tip_id
                                mType(1) = "T" 'tip_descrizione
                                mType(2) = "D" 'tip_tempoInserimento
                                mType(3) = "T" 'tip_codice
                                mType(4) = "I" 'tip_sampletime
                                mType(5) = "I" 'tip_samplememories
                                mType(6) = "I" 'tip_samplemaxmcl
                                mType(7) = "b" 'tip_riservato
                                mSql = "INSERT INTO tipologiaCampione (" & _
                                                "tip_id, " & _
                                                "tip_descrizione, " & _
                                                "tip_tempoInserimento, " & _
                                                "tip_codice, " & _
                                                 "tip_sampletime, " & _
                                                 "tip_samplememories, " & _
                                                 "tip_samplemaxmcl, " & _
                                                 "tip_riservato" & _
                                            ") VALUES("
                                'aggiunger il tip_id
                                i = 0
                                ' The key comes from mTipId, equal to field 0 because the query
                                ' filters on it.
                                mSql &= mTipId & ","

                                For i = 1 To mReader.FieldCount - 1
                                    If mReader.IsDBNull(i) Then
                                        mSql &= "null,"
                                    Else
                                        Select Case mType(i)
                                            Case "T"
                                                mSql &= pToDriver.SQLTextFormat(mReader.GetValue(i)) & ","
                                            Case "B"
                                                mSql &= pToDriver.SQLBoolFormat(pToDriver.GetBoolField(mReader, i)) & ","
                                            Case "b"
                                                ' GetBoolean requires the provider to return a
                                                ' boolean for this column; True becomes 1 and False
                                                ' becomes 0.
                                                If mReader.GetBoolean(i) Then
                                                    mSql &= "1,"
                                                Else
                                                    mSql &= "0,"
                                                End If
                                            Case "D"
                                                mSql &= pToDriver.SQLDateTimeFormat(pToDriver.GetDatetimeField(mReader, i)) & ","
                                            Case "R"
                                                mSql &= pToDriver.SQLValueFormat(Str(mReader.GetDecimal(i)), "R") & ","
                                            Case Else
                                                mSql &= mReader.GetValue(i) & ","
                                        End Select 'type(i)
                                    End If
                                Next
                                mReader.Close()

                                mSql = mSql.Substring(0, mSql.Length - 1)
                                mSql &= ")"
                                ' Inserted inside mTrans like the earlier referenced rows.
                                pToDriver.ExecuteSql(pToConn, mSql, mTrans)

                            Else
                                mReader.Close()
                            End If
                        End If
                    End If
                    'recupero l'istantanea e la inserisco nel database
                    mCampioneId = ""
                    ' mDevice is reset together with the probe serial just before the snapshot
                    ' step; it stays empty when the analysis has no ist_id, which skips the device
                    ' step as well.
                    mDevice = ""

                    If mIstId > 0 Then
                        Dim lDate As Date
                        Dim mDescription As String = ""

                        ' lDate defaults to the current time and is replaced only when the source
                        ' snapshot exists, so with no source row the destination comparison below
                        ' is made against Now and two empty strings.
                        lDate = Now
                        'prendo i dati dalla sorgente
                        mSql = "SELECT ist_tempoInserimento, dev_matricola, son_matricola FROM istantanea WHERE ist_id = " & mIstId
                        pFromDriver.SelectSql(pFromConn, mSql, Nothing, mReader)
                        If mReader.Read Then
                            ' GetDateTime and GetString throw on null values, so a source snapshot
                            ' with a null time, device serial or probe serial aborts the copy
                            ' through the outer handler.
                            lDate = mReader.GetDateTime(0)
                            ' mDevice and the probe serial come from the source snapshot whether
                            ' or not the snapshot itself is inserted, so the device and probe
                            ' steps still run when the destination already holds an identical
                            ' snapshot.
                            mDevice = mReader.GetString(1)
                            mCampioneId = mReader.GetString(2)
                        End If
                        mReader.Close()
                        ' Same SELECT on the destination, inside mTrans.
                        pToDriver.SelectSql(pToConn, mSql, mTrans, mReader)
                        If mReader.Read Then
                            'se esiste verifico che abbia gli stessi dati
                            If lDate <> mReader.GetDateTime(0) Or mDevice <> mReader.GetString(1) Or mCampioneId <> mReader.GetString(2) Then
                                mReader.Close()
                                pToDriver.RollbackTransaction(mTrans)
                                WriteLog("EXCEPTION", "prf_copyAnalysis", "Timed data with id " & mIstId & " for analysis with id " & pAnaId & " already exist in the destination db with a different datas")
                                Return False
                            Else
                                mIstId = 0
                            End If
                        End If
                        mReader.Close()
                        ' Still positive only when the destination has no snapshot with this id;
                        ' the full 82-column row is then copied.
                        If mIstId > 0 Then

                            'ist_id@1,ist_tempoInserimento@2,
                            'dev_matricola@3,dev_meseCostruzione@4,dev_annoCostruzione@5,dev_firmware@6,dev_porta@7,dev_ip@8,dev_tipo@9,
                            'son_matricola@10,ist_usuraSonda@11,ist_sondaCalibrata@12,ist_dataCalibrazione@13,son_costanteCella@14,cal_id@15,
                            'ist_numeroAnalisiMCsonda@16,ist_numeroAnalisiSATsonda@17,ist_numeroAnalisiMCLsonda@18,
                            'ist_numeroAnalisiMCdevice@19,ist_numeroAnalisiSATdevice@20,ist_numeroAnalisiMCLdevice@21,
                            'ist_temperaturaLavoro@22,ist_temperaturaStandBy@23,ist_fattoreCorrezione@24,ist_memorieMC@25,ist_campionamentoMC@26,
                            'ist_biasSondaCampione@27,ist_slopeSondaCampione@28,ist_offsetSondaCampione@29,ist_biasSondaBagno@30,ist_slopeSondaBagno@31,
                            'ist_offsetSondaBagno@32,ist_offsetNTC@33,ist_temperaturaInfSAT@34,ist_temperaturaSupSAT@35,ist_fattore0SAT@36,ist_fattore4SAT@37,
                            'ist_primoPuntoCalSondaCampione@38,ist_secondoPuntoCalSondaCampione@39,ist_primoPuntoCalSondaBagno@40,ist_secondoPuntoCalSondaBagno@41,
                            'ist_heater@42,ist_cooler@43,ist_liquidLevel@44,ist_stabilitaTemperaturaCampione@45,ist_temperaturaCampione@46,ist_temperaturaBagno@47,
                            'ist_temperaturaAmbiente@48,ist_conduttivita@49,ist_formatoScala@50,ist_posizioneSonda@51,
                            'ist_deviceStatus@52,ist_step@53,ist_procedureStatus@54,ist_dosatore@55,ist_memorieMCL@56,
                            'ist_campionamentiMCL@57,ist_durataCalibrazione@58,ist_scadenzaCalibrazione@59,ist_satDifLimit@60,ist_mclConFC@61,ist_mclConAutoScala@62,
                            'ist_esportazioneabilitata@63,ist_csvabilitato@64,ist_mclStabTime@65,ist_mclStabRange@66,ist_mclStabEnd@67,
                            'ist_email1@68,ist_email2@69,ist_email3@70,ist_email4@71,ist_email5@72,ist_attachreport@73,
                            'ist_modello@74,ist_esportatipi@75,dev_mac@76,ist_bathspeed@77,ist_chiusurabeker@78,
                            'ist_istcupenabled@79,ist_istcwaitingtime@80,ist_istcuptemp@81,ist_istcdowntemp@82
                            mSql = "SELECT istantanea.ist_id, " & _
                                                    "istantanea.ist_tempoInserimento, " & _
                                                    "istantanea.dev_matricola, " & _
                                                    "istantanea.dev_meseCostruzione, " & _
                                                    "istantanea.dev_annoCostruzione, " & _
                                                    "istantanea.dev_firmware, " & _
                                                    "istantanea.dev_porta, " & _
                                                    "istantanea.dev_ip, " & _
                                                    "istantanea.dev_tipo, " & _
                                                    "istantanea.son_matricola, " & _
                                                    "istantanea.ist_usuraSonda, " & _
                                                    "istantanea.ist_sondaCalibrata, " & _
                                                    "istantanea.ist_dataCalibrazione, " & _
                                                    "istantanea.son_costanteCella, " & _
                                                    "istantanea.cal_id, " & _
                                                    "istantanea.ist_numeroAnalisiMCsonda, " & _
                                                    "istantanea.ist_numeroAnalisiSATsonda, " & _
                                                    "istantanea.ist_numeroAnalisiMCLsonda, " & _
                                                    "istantanea.ist_numeroAnalisiMCdevice, " & _
                                                    "istantanea.ist_numeroAnalisiSATdevice, " & _
                                                    "istantanea.ist_numeroAnalisiMCLdevice, " & _
                                                    "istantanea.ist_temperaturaLavoro, " & _
                                                    "istantanea.ist_temperaturaStandBy, " & _
                                                    "istantanea.ist_fattoreCorrezione, " & _
                                                    "istantanea.ist_memorieMC, " & _
                                                    "istantanea.ist_campionamentoMC, " & _
                                                    "istantanea.ist_biasSondaCampione, " & _
                                                    "istantanea.ist_slopeSondaCampione, " & _
                                                    "istantanea.ist_offsetSondaCampione, " & _
                                                    "istantanea.ist_biasSondaBagno, " & _
                                                    "istantanea.ist_slopeSondaBagno, " & _
                                                    "istantanea.ist_offsetSondaBagno, " & _
                                                    "istantanea.ist_offsetNTC, " & _
                                                    "istantanea.ist_temperaturaInfSAT, " & _
                                                    "istantanea.ist_temperaturaSupSAT, " & _
                                                    "istantanea.ist_fattore0SAT, " & _
                                                    "istantanea.ist_fattore4SAT, " & _
                                                    "istantanea.ist_primoPuntoCalSondaCampione, " & _
                                                    "istantanea.ist_secondoPuntoCalSondaCampione, " & _
                                                    "istantanea.ist_primoPuntoCalSondaBagno, " & _
                                                    "istantanea.ist_secondoPuntoCalSondaBagno, " & _
                                                    "istantanea.ist_heater, " & _
                                                    "istantanea.ist_cooler, " & _
                                                    "istantanea.ist_liquidLevel, " & _
                                                    "istantanea.ist_stabilitaTemperaturaCampione, " & _
                                                    "istantanea.ist_temperaturaCampione, " & _
                                                    "istantanea.ist_temperaturaBagno, " & _
                                                    "istantanea.ist_temperaturaAmbiente, " & _
                                                    "istantanea.ist_conduttivita, " & _
                                                    "istantanea.ist_formatoScala, " & _
                                                    "istantanea.ist_posizioneSonda, " & _
                                                    "istantanea.ist_deviceStatus, " & _
                                                    "istantanea.ist_step, " & _
                                                    "istantanea.ist_procedureStatus, " & _
                                                    "istantanea.ist_dosatore, " & _
                                                    "istantanea.ist_memorieMCL, " & _
                                                    "istantanea.ist_campionamentiMCL, " & _
                                                    "istantanea.ist_durataCalibrazione, " & _
                                                    "istantanea.ist_scadenzaCalibrazione, " & _
                                                    "istantanea.ist_satDifLimit, " & _
                                                    "istantanea.ist_mclConFC, " & _
                                                    "istantanea.ist_mclConAutoScala, " & _
                                                    "istantanea.ist_esportazioneabilitata, " & _
                                                    "istantanea.ist_csvabilitato, " & _
                                                    "istantanea.ist_mclStabTime, " & _
                                                    "istantanea.ist_mclStabRange, " & _
                                                    "istantanea.ist_mclStabEnd, " & _
                                                    "istantanea.ist_email1, " & _
                                                    "istantanea.ist_email2, " & _
                                                    "istantanea.ist_email3, " & _
                                                    "istantanea.ist_email4, " & _
                                                    "istantanea.ist_email5, " & _
                                                    "istantanea.ist_attachreport, " & _
                                                    "istantanea.ist_modello, " & _
                                                    "istantanea.ist_esportatipi, " & _
                                                    "istantanea.dev_mac, " & _
                                                    "istantanea.ist_bathspeed, " & _
                                                    "istantanea.ist_chiusurabeker, " & _
                                                    "istantanea.ist_istcupenabled, " & _
                                                    "istantanea.ist_istcwaitingtime, " & _
                                                    "istantanea.ist_istcuptemp, " & _
                                                    "istantanea.ist_istcdowntemp" & _
                                                " FROM istantanea" & _
                                               " WHERE ist_id = " & mIstId

                            'inserisco l'istantanea
                            pFromDriver.SelectSql(pFromConn, mSql, Nothing, mReader)
                            If mReader.Read Then
                                ' 82 codes (0 to 81) for the 82 selected columns. The S code, used
                                ' for dev_meseCostruzione, dev_annoCostruzione and ist_usuraSonda,
                                ' has no branch of its own and is written as a raw value like I.
                                ReDim mType(81)
                                mType(0) = "I" 'ist_id
                                mType(1) = "D" 'ist_tempoInserimento
                                mType(2) = "T" 'dev_matricola
                                mType(3) = "S" 'dev_meseCostruzione
                                mType(4) = "S" 'dev_annoCostruzione
                                mType(5) = "T" 'dev_firmware
                                mType(6) = "T" 'dev_porta
                                mType(7) = "T" 'dev_ip
                                mType(8) = "T" 'dev_tipo
                                mType(9) = "T" 'son_matricola
                                mType(10) = "S" 'ist_usuraSonda
                                mType(11) = "b" 'ist_sondaCalibrata
                                mType(12) = "D" 'ist_dataCalibrazione
                                mType(13) = "R" 'son_costanteCella
                                mType(14) = "I" 'cal_id
                                mType(15) = "I" 'ist_numeroAnalisiMCsonda
                                mType(16) = "I" 'ist_numeroAnalisiSATsonda
                                mType(17) = "I" 'ist_numeroAnalisiMCLsonda
                                mType(18) = "I" 'ist_numeroAnalisiMCdevice
                                mType(19) = "I" 'ist_numeroAnalisiSATdevice
                                mType(20) = "I" 'ist_numeroAnalisiMCLdevice
                                mType(21) = "R" 'ist_temperaturaLavoro
                                mType(22) = "R" 'ist_temperaturaStandBy
                                mType(23) = "R" 'ist_fattoreCorrezione
                                mType(24) = "I" 'ist_memorieMC
                                mType(25) = "I" 'ist_campionamentoMC
                                mType(26) = "I" 'ist_biasSondaCampione
                                mType(27) = "I" 'ist_slopeSondaCampione
                                mType(28) = "R" 'ist_offsetSondaCampione
                                mType(29) = "I" 'ist_biasSondaBagno
                                mType(30) = "I" 'ist_slopeSondaBagno
                                mType(31) = "R" 'ist_offsetSondaBagno
                                mType(32) = "R" 'ist_offsetNTC
                                mType(33) = "R" 'ist_temperaturaInfSAT
                                mType(34) = "R" 'ist_temperaturaSupSAT
                                mType(35) = "I" 'ist_fattore0SAT
                                mType(36) = "I" 'ist_fattore4SAT
                                mType(37) = "R" 'ist_primoPuntoCalSondaCampione
                                mType(38) = "R" 'ist_secondoPuntoCalSondaCampione
                                mType(39) = "R" 'ist_primoPuntoCalSondaBagno
                                mType(40) = "R" 'ist_secondoPuntoCalSondaBagno
                                mType(41) = "b" 'ist_heater
                                mType(42) = "b" 'ist_cooler
                                mType(43) = "b" 'ist_liquidLevel
                                mType(44) = "b" 'ist_stabilitaTemperaturaCampione
                                mType(45) = "R" 'ist_temperaturaCampione
                                mType(46) = "R" 'ist_temperaturaBagno
                                mType(47) = "R" 'ist_temperaturaAmbiente
                                mType(48) = "R" 'ist_conduttivita
                                mType(49) = "T" 'ist_formatoScala
                                mType(50) = "T" 'ist_posizioneSonda
                                mType(51) = "T" 'ist_deviceStatus
                                mType(52) = "T" 'ist_step
                                mType(53) = "T" 'ist_procedureStatus
                                mType(54) = "b" 'ist_dosatore
                                mType(55) = "I" 'ist_memorieMCL
                                mType(56) = "I" 'ist_campionamentiMCL
                                mType(57) = "I" 'ist_durataCalibrazione
                                mType(58) = "D" 'ist_scadenzaCalibrazione
                                mType(59) = "R" 'ist_satDifLimit
                                mType(60) = "b" 'ist_mclConFC
                                mType(61) = "b" 'ist_mclConAutoScala
                                mType(62) = "b" 'ist_esportazioneabilitata
                                mType(63) = "b" 'ist_csvabilitato
                                mType(64) = "I" 'ist_mclStabTime
                                mType(65) = "R" 'ist_mclStabRange
                                mType(66) = "b" 'ist_mclStabEnd
                                mType(67) = "T" 'ist_email1
                                mType(68) = "T" 'ist_email2
                                mType(69) = "T" 'ist_email3
                                mType(70) = "T" 'ist_email4
                                mType(71) = "T" 'ist_email5
                                mType(72) = "b" 'ist_attachreport
                                mType(73) = "T" 'ist_modello
                                mType(74) = "T" 'ist_esportatipi
                                mType(75) = "T" 'dev_mac
                                mType(76) = "I" 'ist_bathspeed
                                mType(77) = "b" 'ist_chiusurabeker
                                mType(78) = "b" 'ist_istcupenabled
                                mType(79) = "I" 'ist_istcwaitingtime
                                mType(80) = "R" 'ist_istcuptemp
                                mType(81) = "R" 'ist_istcdowntemp

                                mSql = "INSERT INTO istantanea (" & _
                                                "ist_id, " & _
                                                "ist_tempoInserimento, " & _
                                                "dev_matricola, " & _
                                                "dev_meseCostruzione, " & _
                                                "dev_annoCostruzione, " & _
                                                "dev_firmware, " & _
                                                "dev_porta, " & _
                                                "dev_ip, " & _
                                                "dev_tipo, " & _
                                                "son_matricola, " & _
                                                "ist_usuraSonda, " & _
                                                "ist_sondaCalibrata, " & _
                                                "ist_dataCalibrazione, " & _
                                                "son_costanteCella, " & _
                                                "cal_id, " & _
                                                "ist_numeroAnalisiMCsonda, " & _
                                                "ist_numeroAnalisiSATsonda, " & _
                                                "ist_numeroAnalisiMCLsonda, " & _
                                                "ist_numeroAnalisiMCdevice, " & _
                                                "ist_numeroAnalisiSATdevice, " & _
                                                "ist_numeroAnalisiMCLdevice, " & _
                                                "ist_temperaturaLavoro, " & _
                                                "ist_temperaturaStandBy, " & _
                                                "ist_fattoreCorrezione, " & _
                                                "ist_memorieMC, " & _
                                                "ist_campionamentoMC, " & _
                                                "ist_biasSondaCampione, " & _
                                                "ist_slopeSondaCampione, " & _
                                                "ist_offsetSondaCampione, " & _
                                                "ist_biasSondaBagno, " & _
                                                "ist_slopeSondaBagno, " & _
                                                "ist_offsetSondaBagno, " & _
                                                "ist_offsetNTC, " & _
                                                "ist_temperaturaInfSAT, " & _
                                                "ist_temperaturaSupSAT, " & _
                                                "ist_fattore0SAT, " & _
                                                "ist_fattore4SAT, " & _
                                                "ist_primoPuntoCalSondaCampione, " & _
                                                "ist_secondoPuntoCalSondaCampione, " & _
                                                "ist_primoPuntoCalSondaBagno, " & _
                                                "ist_secondoPuntoCalSondaBagno, " & _
                                                "ist_heater, " & _
                                                "ist_cooler, " & _
                                                "ist_liquidLevel, " & _
                                                "ist_stabilitaTemperaturaCampione, " & _
                                                "ist_temperaturaCampione, " & _
                                                "ist_temperaturaBagno, " & _
                                                "ist_temperaturaAmbiente, " & _
                                                "ist_conduttivita, " & _
                                                "ist_formatoScala, " & _
                                                "ist_posizioneSonda, " & _
                                                "ist_deviceStatus, " & _
                                                "ist_step, " & _
                                                "ist_procedureStatus, " & _
                                                "ist_dosatore, " & _
                                                "ist_memorieMCL, " & _
                                                "ist_campionamentiMCL, " & _
                                                "ist_durataCalibrazione, " & _
                                                "ist_scadenzaCalibrazione, " & _
                                                "ist_satDifLimit, " & _
                                                "ist_mclConFC, " & _
                                                "ist_mclConAutoScala, " & _
                                                "ist_esportazioneabilitata, " & _
                                                "ist_csvabilitato, " & _
                                                "ist_mclStabTime, " & _
                                                "ist_mclStabRange, " & _
                                                "ist_mclStabEnd, " & _
                                                "ist_email1, " & _
                                                "ist_email2, " & _
                                                "ist_email3, " & _
                                                "ist_email4, " & _
                                                "ist_email5, " & _
                                                "ist_attachreport, " & _
                                                "ist_modello, " & _
                                                "ist_esportatipi, " & _
                                                "dev_mac, " & _
                                                "ist_bathspeed, " & _
                                                "ist_chiusurabeker, " & _
                                                "ist_istcupenabled, " & _
                                                "ist_istcwaitingtime, " & _
                                                "ist_istcuptemp, " & _
                                                "ist_istcdowntemp" & _
                                            ") VALUES("


                                'aggiunger l'ist_id
                                mSql &= mIstId & ","
                                ' The same field loop as for the other tables, here with the b
                                ' branch for the flag columns such as ist_heater and ist_mclConFC.
                                For i = 1 To mReader.FieldCount - 1
                                    If mReader.IsDBNull(i) Then
                                        mSql &= "null,"
                                    Else
                                        Select Case mType(i)
                                            Case "T"
                                                mSql &= pToDriver.SQLTextFormat(mReader.GetValue(i)) & ","
                                            Case "B"
                                                mSql &= pToDriver.SQLBoolFormat(pToDriver.GetBoolField(mReader, i)) & ","
                                            Case "b"
                                                If mReader.GetBoolean(i) Then
                                                    mSql &= "1,"
                                                Else
                                                    mSql &= "0,"
                                                End If
                                            Case "D"
                                                mSql &= pToDriver.SQLDateTimeFormat(pToDriver.GetDatetimeField(mReader, i)) & ","
                                            Case "R"
                                                mSql &= pToDriver.SQLValueFormat(Str(mReader.GetDecimal(i)), "R") & ","
                                            Case Else
                                                mSql &= mReader.GetValue(i) & ","
                                        End Select 'type(i)
                                    End If
                                Next
                                mReader.Close()

                                ' Drops the trailing comma left by the last field before closing
                                ' the VALUES list.
                                mSql = mSql.Substring(0, mSql.Length - 1)
                                mSql &= ")"
                                pToDriver.ExecuteSql(pToConn, mSql, mTrans)

                            Else
                                mReader.Close()
                            End If
                        End If
                    End If
                    'inserisco il device
                    If mDevice > "" Then
                        ' The device step runs only when the source snapshot supplied a serial,
                        ' since mDevice > "" holds for any non-empty string. Here mDescription
                        ' receives the serial as found in the source device table and stays empty
                        ' when the source has no such device.
                        Dim mDescription As String = ""

                        'prendo la matricola dalla sorgente
                        mSql = "SELECT dev_matricola FROM device WHERE dev_matricola = " & pFromDriver.SQLTextFormat(mDevice)
                        pFromDriver.SelectSql(pFromConn, mSql, Nothing, mReader)
                        If mReader.Read Then
                            mDescription = mReader.GetString(0)
                        End If
                        mReader.Close()
                        'se ancora non ho trovato una descrizione vuol dire che non esiste  su l'archivio sorgente quindi non devo fare nulla
                        pToDriver.SelectSql(pToConn, mSql, mTrans, mReader)
                        ' Unlike the project and type steps, an existing destination device is not
                        ' compared: any row with that serial counts as present and no insert
                        ' happens.
                        If mReader.Read Then
                            'se esiste già non lo inserisco
                            mDevice = ""
                        End If
                        mReader.Close()
                        ' Inserts only when the destination lacks the device and the source has
                        ' it; And evaluates both string comparisons.
                        If mDevice > "" And mDescription > "" Then

                            mSql = "SELECT " & _
                                    "device.dev_matricola, " & _
                                     "device.dev_meseCostruzione, " & _
                                     "device.dev_annoCostruzione, " & _
                                     "device.dev_porta, " & _
                                     "device.dev_ip, " & _
                                     "device.dev_tipo, " & _
                                     "device.dev_nome, " & _
                                     "device.dev_dosatore, " & _
                                    "device.dev_fattoreCorrezioneMin, " & _
                                    "device.dev_fattoreCorrezioneMax, " & _
                                    "device.dev_top, " & _
                                    "device.dev_left, " & _
                                    "device.dev_mclConFC, " & _
                                    "device.dev_mclConAutoScala, " & _
                                    "device.dev_beepCount, " & _
                                    "device.dev_mcoexpmode, " & _
                                    "device.dev_mclexpmode, " & _
                                    "device.dev_mccexpmode, " & _
                                    "device.dev_fstexpmode, " & _
                                    "device.dev_satexpmode, " & _
                                    "device.dev_mac, " & _
                                    "device.dev_ordine, " & _
                                    "device.dev_lun, " & _
                                    "device.dev_mar, " & _
                                    "device.dev_mer, " & _
                                    "device.dev_gio, " & _
                                    "device.dev_ven, " & _
                                    "device.dev_sab, " & _
                                    "device.dev_dom, " & _
                                    "device.dev_istexpmode, " & _
                                    "device.dev_testmode, " & _
                                    "device.dev_chiusurabeker, " & _
                                    "device.dev_errors, " & _
                                    "device.dev_txOk, " & _
                                    "device.dev_simstabilab" & _
                                    " FROM device" & _
                                    " WHERE dev_matricola = " & pFromDriver.SQLTextFormat(mDevice)

                            'dev_matricola@1,dev_meseCostruzione@2,dev_annoCostruzione@3,dev_porta@4,dev_ip@5,dev_tipo@6,
                            'dev_nome@7,dev_dosatore@8,dev_fattoreCorrezioneMin@9,dev_fattoreCorrezioneMax@10,dev_top@11,dev_left@12,
                            'dev_mclConFC@13,dev_mclConAutoScala@14,dev_beepCount@15,dev_mcoexpmode@16,dev_mclexpmode@17,dev_mccexpmode@18,
                            'dev_fstexpmode@19,dev_satexpmode@20,dev_mac@21,dev_ordine@22,
                            'dev_lun@23,dev_mar@24,dev_mer@25,dev_gio@26,dev_ven@27,dev_sab@28,dev_dom@29,
                            'dev_istexpmode@30,dev_testmode@31,
                            'dev_chiusurabeker@32,
                            'dev_errors@33,
                            'dev_txOk@34
                            'dev_simstabilab@35

                            pFromDriver.SelectSql(pFromConn, mSql, Nothing, mReader)
                            If mReader.Read Then
                                ' 35 codes for the 35 device columns. The weekday columns dev_lun
                                ' to dev_dom are written as date-times, and dev_dosatore, the two
                                ' mcl flags, dev_chiusurabeker and dev_simstabilab use the literal
                                ' 1 or 0 form.
                                ReDim mType(34)
                                mType(0) = "T" 'dev_matricola
                                mType(1) = "S" 'dev_meseCostruzione
                                mType(2) = "S" 'dev_annoCostruzione
                                mType(3) = "T" 'dev_porta
                                mType(4) = "T" 'dev_ip
                                mType(5) = "T" 'dev_tipo
                                mType(6) = "T" 'dev_nome
                                mType(7) = "b" 'dev_dosatore
                                mType(8) = "R" 'dev_fattoreCorrezioneMin
                                mType(9) = "R" 'dev_fattoreCorrezioneMax
                                mType(10) = "R" 'dev_top
                                mType(11) = "R" 'dev_left
                                mType(12) = "b" 'dev_mclConFC
                                mType(13) = "b" 'dev_mclConAutoScala
                                mType(14) = "I" 'dev_beepCount
                                mType(15) = "T" 'dev_mcoexpmode
                                mType(16) = "T" 'dev_mclexpmode
                                mType(17) = "T" 'dev_mccexpmode
                                mType(18) = "T" 'dev_fstexpmode
                                mType(19) = "T" 'dev_satexpmode
                                mType(20) = "T" 'dev_mac
                                mType(21) = "I" 'dev_ordine
                                mType(22) = "D" 'dev_lun
                                mType(23) = "D" 'dev_mar
                                mType(24) = "D" 'dev_mer
                                mType(25) = "D" 'dev_gio
                                mType(26) = "D" 'dev_ven
                                mType(27) = "D" 'dev_sab
                                mType(28) = "D" 'dev_dom
                                mType(29) = "T" 'dev_istexpmode
                                mType(30) = "T" 'dev_testmode
                                mType(31) = "b" 'dev_chiusurabeker
                                mType(32) = "I" 'dev_errors
                                mType(33) = "I" 'dev_txOk
                                mType(34) = "b" 'dev_simstabilab
                                mSql = "INSERT INTO device (" & _
                                                "dev_matricola, " & _
                                                "dev_meseCostruzione, " & _
                                                "dev_annoCostruzione, " & _
                                                "dev_porta, " & _
                                                "dev_ip, " & _
                                                "dev_tipo, " & _
                                                "dev_nome, " & _
                                                "dev_dosatore, " & _
                                                "dev_fattoreCorrezioneMin, " & _
                                                "dev_fattoreCorrezioneMax, " & _
                                                "dev_top, " & _
                                                "dev_left, " & _
                                                "dev_mclConFC, " & _
                                                "dev_mclConAutoScala, " & _
                                                "dev_beepCount, " & _
                                                "dev_mcoexpmode, " & _
                                                "dev_mclexpmode, " & _
                                                "dev_mccexpmode, " & _
                                                "dev_fstexpmode, " & _
                                                "dev_satexpmode, " & _
                                                "dev_mac, " & _
                                                "dev_ordine, " & _
                                                "dev_lun, " & _
                                                "dev_mar, " & _
                                                "dev_mer, " & _
                                                "dev_gio, " & _
                                                "dev_ven, " & _
                                                "dev_sab, " & _
                                                "dev_dom, " & _
                                                "dev_istexpmode, " & _
                                                "dev_testmode, " & _
                                                 "dev_chiusurabeker, " & _
                                                "dev_errors, " & _
                                                "dev_txOk, " & _
                                                "dev_simstabilab" & _
                                            ") VALUES("
                                'aggiunger la dev_matricola
                                mSql &= pFromDriver.SQLTextFormat(mDevice) & ","

                                ' The first value is the serial formatted by the source driver,
                                ' while every later text value uses the destination driver's
                                ' SQLTextFormat.
                                For i = 1 To mReader.FieldCount - 1
                                    If mReader.IsDBNull(i) Then
                                        mSql &= "null,"
                                    Else
                                        Select Case mType(i)
                                            Case "T"
                                                mSql &= pToDriver.SQLTextFormat(mReader.GetValue(i)) & ","
                                            Case "B"
                                                mSql &= pToDriver.SQLBoolFormat(pToDriver.GetBoolField(mReader, i)) & ","
                                            Case "b"
                                                If mReader.GetBoolean(i) Then
                                                    mSql &= "1,"
                                                Else
                                                    mSql &= "0,"
                                                End If
                                            Case "D"
                                                mSql &= pToDriver.SQLDateTimeFormat(pToDriver.GetDatetimeField(mReader, i)) & ","
                                            Case "R"
                                                mSql &= pToDriver.SQLValueFormat(Str(mReader.GetDecimal(i)), "R") & ","
                                            Case Else
                                                mSql &= mReader.GetValue(i) & ","
                                        End Select 'type(i)
                                    End If
                                Next
                                mReader.Close()

                                mSql = mSql.Substring(0, mSql.Length - 1)
                                mSql &= ")"

                                ' The device row is inserted after the snapshot that names it,
                                ' inside the same destination transaction.
                                pToDriver.ExecuteSql(pToConn, mSql, mTrans)
                            Else
                                mReader.Close()
                            End If

                        End If
                    End If
                    'inserisco la sonda
                    If mCampioneId > "" Then
                        ' The probe step mirrors the device step: mDescription receives the probe
                        ' serial from the source sonda table, and an existing destination probe
                        ' with that serial is accepted without comparing its columns.
                        Dim mDescription As String = ""

                        'prendo la matricola dalla sorgente
                        mSql = "SELECT son_matricola FROM sonda WHERE son_matricola = " & pFromDriver.SQLTextFormat(mCampioneId)
                        pFromDriver.SelectSql(pFromConn, mSql, Nothing, mReader)
                        If mReader.Read Then
                            mDescription = mReader.GetString(0)
                        End If
                        mReader.Close()
                        'se ancora non ho trovato una descrizione vuol dire che non esiste  su l'archivio sorgente quindi non devo fare nulla
                        pToDriver.SelectSql(pToConn, mSql, mTrans, mReader)
                        If mReader.Read Then
                            'se esiste già non la inserisco
                            mCampioneId = ""
                        End If
                        mReader.Close()
                        ' Inserts only when the destination lacks the probe and the source has it.
                        If mCampioneId > "" And mDescription > "" Then

                            mSql = "SELECT sonda.son_matricola, " & _
                                     "sonda.son_dataInserimento, " & _
                                     "sonda.son_costanteCella, " & _
                                     "sonda.son_numeroAnalisiMC, " & _
                                     "sonda.son_numeroAnalisiMCL, " & _
                                     "sonda.son_numeroAnalisiSAT, " & _
                                     "sonda.dev_matricola, " & _
                                     "sonda.son_dataSostituzione, " & _
                                     "sonda.son_versione" & _
                                    " FROM sonda" & _
                                   " WHERE son_matricola = " & pFromDriver.SQLTextFormat(mCampioneId)



                            pFromDriver.SelectSql(pFromConn, mSql, Nothing, mReader)
                            If mReader.Read Then
                                'son_matricola@1, son_dataInserimento@2, son_costanteCella@3, son_numeroAnalisiMC@4, son_numeroAnalisiMCL@5,
                                'son_numeroAnalisiSAT@6, dev_matricola@7, son_dataSostituzione@8, son_versione@9
                                ReDim mType(8)
                                ' Nine codes; none is b, and this loop has no b branch, so
                                ' booleans would only go through B.
                                mType(0) = "T" 'son_matricola
                                mType(1) = "D" 'son_dataInserimento
                                mType(2) = "R" 'son_costanteCella
                                mType(3) = "I" 'son_numeroAnalisiMC
                                mType(4) = "I" 'son_numeroAnalisiMCL
                                mType(5) = "I" 'son_numeroAnalisiSAT
                                mType(6) = "T" 'dev_matricola
                                mType(7) = "D" 'son_dataSostituzione
                                mType(8) = "T" 'son_versione
                                mSql = "INSERT INTO sonda (" & _
                                                "son_matricola, " & _
                                                "son_dataInserimento, " & _
                                                "son_costanteCella, " & _
                                                "son_numeroAnalisiMC, " & _
                                                "son_numeroAnalisiMCL, " & _
                                                "son_numeroAnalisiSAT, " & _
                                                "dev_matricola, " & _
                                                "son_dataSostituzione, " & _
                                                "son_versione" & _
                                            ") VALUES("
                                'aggiunger la son_matricola
                                mSql &= pFromDriver.SQLTextFormat(mCampioneId) & ","

                                For i = 1 To mReader.FieldCount - 1
                                    If mReader.IsDBNull(i) Then
                                        mSql &= "null,"
                                    Else
                                        Select Case mType(i)
                                            Case "T"
                                                mSql &= pToDriver.SQLTextFormat(mReader.GetValue(i)) & ","
                                            Case "B"
                                                mSql &= pToDriver.SQLBoolFormat(pToDriver.GetBoolField(mReader, i)) & ","
                                            Case "D"
                                                mSql &= pToDriver.SQLDateTimeFormat(pToDriver.GetDatetimeField(mReader, i)) & ","
                                            Case "R"
                                                mSql &= pToDriver.SQLValueFormat(Str(mReader.GetDecimal(i)), "R") & ","
                                            Case Else
                                                mSql &= mReader.GetValue(i) & ","
                                        End Select 'type(i)
                                    End If
                                Next
                                mReader.Close()

                                mSql = mSql.Substring(0, mSql.Length - 1)
                                mSql &= ")"

                                ' The probe is the last row inserted; at this point the
                                ' destination transaction holds every copied row and is still
                                ' uncommitted.
                                pToDriver.ExecuteSql(pToConn, mSql, mTrans)

                            Else
                                mReader.Close()
                            End If

                        End If
                    End If

                    ' Source deletions start only after every destination insert has succeeded;
                    ' without pMove, mFromTrans stays Nothing and the source is left as it was.
                    mFromTrans = Nothing
                    If pMove Then
                        pFromDriver.BeginTransaction(pFromConn, mFromTrans)
                        Try
                            'cancello le sample analysis
                            mSql = pFromDriver.GetDeleteQuery("analisi_campione", "analisi_campione", "ana_id = " & pAnaId)
                            pFromDriver.ExecuteSql(pFromConn, mSql, mFromTrans)

                            'cancello le analisi
                            mSql = pFromDriver.GetDeleteQuery("analisi", "analisi", "ana_id = " & pAnaId)
                            pFromDriver.ExecuteSql(pFromConn, mSql, mFromTrans)
                        Catch ex As Exception
                            ' A delete failure rolls back both sides, so the destination loses the
                            ' copy and the source keeps the analysis, and the function returns
                            ' False from here without reaching the outer handler.
                            pToDriver.RollbackTransaction(mTrans)
                            pFromDriver.RollbackTransaction(mFromTrans)
                            WriteLog("EXCEPTION", "prf_copyAnalysis", "Analysis with id " & pAnaId & ": " & ex.Message)
                            Return False
                        End Try
                    End If

                Catch ex As Exception
                    ' Handles any other failure after the destination transaction started, such as
                    ' GetString or GetInt32 on a null or a failed insert. mReader may still be
                    ' open from whichever step threw, so it is closed first.
                    If mReader IsNot Nothing AndAlso Not mReader.IsClosed Then
                        mReader.Close()
                    End If
                    pToDriver.RollbackTransaction(mTrans)
                    WriteLog("EXCEPTION", "prf_copyAnalysis", "Analysis with id " & pAnaId & ": " & ex.Message)
                    Return False
                End Try

                'su tutto il database di stampa commit
                pToDriver.CommitTransaction(mTrans)

                ' The destination is committed before the source, so the source deletions become
                ' final only after the copied rows are. Neither commit sits inside a Try, so an
                ' exception from either reaches the caller.
                If pMove Then
                    pFromDriver.CommitTransaction(mFromTrans)
                End If
            Else
                ' No source analysis has this id: no transaction was opened, nothing was written
                ' and pExist stays False.
                mReader.Close()
                WriteLog("EXCEPTION", "prf_copyAnalysis", "Analysis with id " & pAnaId & " not found")
                Return False

            End If
        End If
        ' Reached only after a complete copy or move; every failure path above returns False
        ' earlier.
        Return True
    End Function
#End Region

    End Class
End Namespace
