' Saves one finished analysis cycle, reading everything from the pData parameter bag, and returns
' the new analysis id. It returns 0 when the database is disabled or a required parameter is
' missing, and -1 on any database error. It resolves the project and optional subproject, then
' finds or creates the sample type (tipologiaCampione) and updates its stored parameters. It then
' inserts the analisi row in its own transaction and reads back its id. After that commit it
' writes ANALYSISID into pData, inserts each acquired sample, and stores the differential area
' computed from those samples. The order matters because the sample rows and the area update need
' the committed analysis id.
Imports TeltaVan.Interfaces
Imports TeltaVan.Devices.Data

Namespace Devices.Data
Partial Public Class daDAQDBSFunctions

    ''' <summary>
    ''' Salva i risultati di un ciclo di analisi. In caso di analisi terminata prematuramente settare il campo pTruncated = True.
    ''' </summary>
    Public Function SaveAnalysis(ByRef pData As daStdDataCommInterface, ByVal pStatusId As Integer, Optional ByVal pTruncated As Boolean = False) As Integer
        Dim mSQL, mStrValue, mStrProject As String
        Dim mAnalysisId, i, mProjectId, mTipID As Integer
        Dim mRS As IDataReader = Nothing
        Dim mSampleTime As Short
        Dim mMemories As Short
        Dim mMclDuration As Integer
        Dim mTime As Integer = 0
        Dim mAreaDif As Decimal = 0
        Dim mTipFisso As Boolean = False
        Dim mSubProject As String
        Dim mSubProjectID As Integer
        ' Declared as Object so the Is Nothing test can run before the string comparisons; those
        ' comparisons and the later CStr calls rely on late binding.
        Dim mAnalysisType As Object
        ' Filled by BeginTransaction and reused for both transactions: first the optional
        ' sample-type creation, then the analysis insert.
        Dim mTran As Object = Nothing

        ' 0 means nothing was saved because a prerequisite is missing; -1 is returned for database
        ' failures from here on.
        SaveAnalysis = 0

        ' With the database disabled the call does nothing and returns 0.
        If Not pr_dbEnabled Then Exit Function
        mStrProject = pData.GetParameter("ANALYSISPROJECT", False)
        If mStrProject = "" Then Exit Function
        ' A non-positive id from SaveProject is treated as "no project" and also returns 0.
        mProjectId = SaveProject(mStrProject)
        If mProjectId <= 0 Then Exit Function
        '
        ' Elaborazione del sottoprogetto
        '
        mSubProjectID = 0
        mSubProject = pData.GetParameter("ANALYSISSUBPROJECT", False)
        ' String comparison that is true for any non-empty name; otherwise mSubProjectID stays 0
        ' and spr_id is written as null.
        If mSubProject > "" Then
            mSubProjectID = SaveSubProject(mProjectId, mSubProject)
        End If
        ' Elaborazione del parametro tip_id
        mAnalysisType = pData.GetParameter("ANALYSISTYPE", False)
        ' Both checks are needed: a missing parameter comes back as Nothing, and an empty type
        ' also aborts with 0.
        If mAnalysisType Is Nothing Then Exit Function
        If mAnalysisType = "" Then Exit Function
        ' SAMPLETYPE is the code matched against tip_codice and used as both code and description
        ' when a new type is created.
        mStrValue = pData.GetParameter("SAMPLETYPE", False)
        If mStrValue = "" Then Exit Function

        '
        ' Legge l'elapsed time dell'analisi
        '
        mTime = pData.GetParameter("ELAPSEDTIME", False)
        ' The elapsed time is copied under a second name for other readers of pData, and mTime is
        ' later stored as ana_duratatotale.
        pData.SetParameter("ANALYSISELAPSEDTIME", mTime, False)
        '
        ' Parametri digeri tipologia
        '
        mSampleTime = pData.GetParameter("MCOSAMPLETIME", False)
        mMemories = pData.GetParameter("MCOMEMORIES", False)
        mMclDuration = pData.GetParameter("MCLDURATION", False)

        '
        ' Cerca se il campione esiste già nella tabella
        '
        Try
            ' tip_riservato is read as a flag; when true, the Else branch below leaves the
            ' existing type's parameters untouched.
            pr_dbDriver.SelectSql(pr_dbConn, "SELECT tip_id,tip_riservato FROM tipologiaCampione WHERE tip_codice = " & pr_dbDriver.SQLTextFormat(mStrValue), Nothing, mRS)
        Catch e As Exception
            WriteLog("EXCEPTION", "SaveAnalysis q1", e.Message)
            Return -1
        End Try
        Try
            ' Only the first matching row is used; no row leaves mTipID at 0, which selects the
            ' creation branch.
            If mRS.Read Then
                mTipID = mRS.GetInt32(0)
                mTipFisso = mRS.GetBoolean(1)
            Else
                mTipID = 0
            End If
        Catch e As Exception
            WriteLog("EXCEPTION", "SaveAnalysis q2", e.Message)
            Try
                mRS.Close()
            Catch ex As Exception
                WriteLog("EXCEPTION", "SaveAnalysis q3", ex.Message)
            End Try
            Return -1
        End Try
        ' The reader is closed before any transaction is opened on the same connection.
        Try
            mRS.Close()
        Catch e As Exception
            WriteLog("EXCEPTION", "SaveAnalysis q4", e.Message)
            Return -1
        End Try
        '
        ' Se non c'è, crea un nuovo campione e la rela matrice
        '
        If mTipID = 0 Then
            '
            ' Crea nuovo campione
            '
            Try
                ' The transaction groups the new type row with its copied parameter rows, so a
                ' failure rolls back both.
                pr_dbDriver.BeginTransaction(pr_dbConn, mTran)
            Catch e As Exception
                WriteLog("EXCEPTION", "SaveAnalysis q5", e.Message)
                Return -1
            End Try
            Try
                ' First attempt lets the database assign tip_id.
                pr_dbDriver.ExecuteSql(pr_dbConn, "INSERT INTO tipologiaCampione (tip_descrizione,tip_codice,tip_tempoInserimento,tip_sampletime,tip_samplememories,tip_samplemaxmcl) VALUES(" & pr_dbDriver.SQLTextFormat(mStrValue) & "," & pr_dbDriver.SQLTextFormat(mStrValue) & "," & pr_dbDriver.GetFunction("NOW") & "," & mSampleTime & "," & mMemories & "," & mMclDuration & ")", mTran)
            Catch e As Exception
                ' Fallback when the first insert fails: reads max(tip_id) inside the transaction
                ' and inserts with that value plus one, e.g. a max of 41 gives tip_id 42.
                Try
                    ' Per Access senza GUID
                    pr_dbDriver.SelectSql(pr_dbConn, "SELECT max(tip_id) FROM tipologiaCampione", mTran, mRS)
                    If mRS.Read Then
                        mTipID = mRS.GetInt32(0)
                    End If
                    mRS.Close()
                    pr_dbDriver.ExecuteSql(pr_dbConn, "INSERT INTO tipologiaCampione (tip_id,tip_descrizione,tip_codice,tip_tempoInserimento,tip_sampletime,tip_samplememories,tip_samplemaxmcl) VALUES(" & mTipID + 1 & "," & pr_dbDriver.SQLTextFormat(mStrValue) & "," & pr_dbDriver.SQLTextFormat(mStrValue) & "," & pr_dbDriver.GetFunction("NOW") & "," & mSampleTime & "," & mMemories & "," & mMclDuration & ")", mTran)
                Catch ex As Exception
                    WriteLog("EXCEPTION", "SaveAnalysis q6", e.Message)
                    Try
                        pr_dbDriver.RollbackTransaction(mTran)
                    Catch ex2 As Exception
                    End Try
                    Return -1
                End Try
            End Try
            '
            ' Identifica la tipologia_ID
            '
            Try
                ' The new id is taken as the highest tip_id within the same transaction, so the
                ' row just inserted is assumed to be the largest.
                pr_dbDriver.SelectSql(pr_dbConn, "SELECT max(tip_id) FROM tipologiaCampione", mTran, mRS)
            Catch e As Exception
                WriteLog("EXCEPTION", "SaveAnalysis q6", e.Message)
                Try
                    pr_dbDriver.RollbackTransaction(mTran)
                Catch ex As Exception
                End Try
                Return -1
            End Try
            Try
                If mRS.Read Then
                    mTipID = mRS.GetInt32(0)
                End If
            Catch e As Exception
                WriteLog("EXCEPTION", "SaveAnalysis q7", e.Message)
                Try
                    mRS.Close()
                Catch ex As Exception
                    WriteLog("EXCEPTION", "SaveAnalysis q8", ex.Message)
                End Try
                Try
                    pr_dbDriver.RollbackTransaction(mTran)
                Catch ex As Exception
                End Try
                Return -1
            End Try
            Try
                mRS.Close()
            Catch e As Exception
                WriteLog("EXCEPTION", "SaveAnalysis q9", e.Message)
                Try
                    pr_dbDriver.RollbackTransaction(mTran)
                Catch ex As Exception
                End Try
                Return -1
            End Try
            '
            ' Copia i valori dell'analisi precedente
            '
            Try
                ' Every tipologiaAnalisiParametri row of tip_id 1 is duplicated under the new id,
                ' then only the row for the current analysis type receives the acquired sample
                ' time and memories.
                pr_dbDriver.ExecuteSql(pr_dbConn, "INSERT INTO tipologiaAnalisiParametri (tip_id,tip_visualizzazione,ana_tipo,tip_coloreBanda1,tip_coloreBanda2,tip_coloreBanda3,tip_coloreBanda4,tip_YRif1,tip_YRif2,tip_YRif3,tip_YRif4,tip_YRif5,tip_testoBanda1,tip_testoBanda2,tip_testoBanda3,tip_testoBanda4,tip_minX,tip_maxX,tip_sampletime,tip_samplememories) SELECT " & mTipID & ",tip_visualizzazione,ana_tipo,tip_coloreBanda1,tip_coloreBanda2,tip_coloreBanda3,tip_coloreBanda4,tip_YRif1,tip_YRif2,tip_YRif3,tip_YRif4,tip_YRif5,tip_testoBanda1,tip_testoBanda2,tip_testoBanda3,tip_testoBanda4,tip_minX,tip_maxX,tip_sampletime,tip_samplememories FROM tipologiaAnalisiParametri WHERE tip_id = 1", mTran)
                pr_dbDriver.ExecuteSql(pr_dbConn, "UPDATE tipologiaAnalisiParametri SET tip_sampletime = " & mSampleTime & ", tip_samplememories = " & mMemories & " WHERE tip_id = " & mTipID & " and ana_tipo = " & pr_dbDriver.SQLTextFormat(CStr(mAnalysisType)), mTran)
            Catch e As Exception
                WriteLog("EXCEPTION", "SaveAnalysis q10", e.Message)
                Try
                    pr_dbDriver.RollbackTransaction(mTran)
                Catch ex As Exception
                End Try
                Return -1
            End Try
            Try
                ' Committed separately, so the new sample type stays in the database even if the
                ' analysis insert below fails.
                pr_dbDriver.CommitTransaction(mTran)
            Catch e As Exception
                WriteLog("EXCEPTION", "SaveAnalysis q11", e.Message)
                Try
                    pr_dbDriver.RollbackTransaction(mTran)
                Catch ex As Exception
                End Try
                Return -1
            End Try
        Else  ' Campione già esisteva
            ' For an existing, non-reserved type and a SAT, MCO or IST analysis, the parameter row
            ' for this analysis type is refreshed without a transaction.
            If Not mTipFisso AndAlso (mAnalysisType = "SAT" OrElse mAnalysisType = "MCO" OrElse mAnalysisType = "IST") Then
                '
                ' Aggiorna i parametri std sul tm se richiesto
                '
                Try
                    pr_dbDriver.ExecuteSql(pr_dbConn, "UPDATE tipologiaAnalisiParametri SET tip_sampletime = " & mSampleTime & ", tip_samplememories = " & mMemories & " WHERE tip_id = " & mTipID & " and ana_tipo = " & pr_dbDriver.SQLTextFormat(CStr(mAnalysisType)), Nothing)
                Catch e As Exception
                    WriteLog("EXCEPTION", "SaveAnalysis q12", e.Message)
                    Return -1
                End Try
            ElseIf Not mTipFisso Then
                '
                ' Aggiorna i parametri
                '
                If mAnalysisType = "MCL" OrElse mAnalysisType = "DIT" Then
                    Try
                        ' For MCL and DIT only the maximum MCL duration on the type itself
                        ' changes; the query also requires tip_riservato = 0, and reserved types
                        ' skip both branches.
                        pr_dbDriver.ExecuteSql(pr_dbConn, "UPDATE tipologiaCampione SET tip_samplemaxmcl = " & mMclDuration & " WHERE tip_riservato = 0 and tip_id = " & mTipID, Nothing)
                    Catch e As Exception
                        WriteLog("EXCEPTION", "SaveAnalysis q13", e.Message)
                        Return -1
                    End Try
                End If
            End If
        End If
        '
        ' Tento l'insert 
        '
        Try
            ' The statement is built before the transaction opens, so a failure in the prf_
            ' helpers returns -1 with nothing to roll back. Values follow the column list in
            ' order; note that ist_id receives pStatusId.
            mSQL = "INSERT INTO analisi (ana_codiceCampione,ana_descrizione,ana_tipo,"
            mSQL = mSQL & "ana_tempoInizio,ana_tempoFine,ana_tempoInserimento,"
            mSQL = mSQL & "ana_formatoScala,ana_conduttivitaInizio,ana_conduttivitaFine,"
            mSQL = mSQL & "ana_abbattimentoFinale,ana_abbattimentoPrevisto4,"
            mSQL = mSQL & "ana_abbattimentoPrevisto12,ana_abbattimentoPrevisto24,"
            mSQL = mSQL & "ana_abbattimentoPrevistoINF,ana_temperaturaSaturazione,ana_ipt,ana_frequenza,"
            mSQL = mSQL & "ana_commento,pro_id,tip_id,ist_id,ana_duratatotale,ana_areadif,"
            mSQL = mSQL & "ana_startbattery,ana_endbattery,ana_interrotta,spr_id,ana_simstabilab) VALUES("
            ' ana_codiceCampione is always stored as null.
            mSQL = mSQL & "null,"    ' ana_codiceCampione
            mSQL = mSQL & prf_getTextField(pData, "ANALYSISDESCRIPTION") & ","
            mSQL = mSQL & prf_getTextField(pData, "ANALYSISTYPE") & ","
            mSQL = mSQL & prf_getDateTimeField(pData, "ANALYSISSTARTDATETIME") & ","
            mSQL = mSQL & prf_getDateTimeField(pData, "ANALYSISENDDATETIME") & ","
            mSQL = mSQL & pr_dbDriver.GetFunction("NOW") & ","
            mSQL = mSQL & prf_getTextField(pData, "MEASURESCALE") & ","
            mSQL = mSQL & prf_getNumberField(pData, "ANALYSISSTARTMEASURE") & ","
            mSQL = mSQL & prf_getNumberField(pData, "ANALYSISENDMEASURE") & ","
            mSQL = mSQL & prf_getNumberField(pData, "ANALYSISPRECIPITATION") & ","
            mSQL = mSQL & prf_getNumberField(pData, "ANALYSISPRECIPITATION4") & ","
            mSQL = mSQL & prf_getNumberField(pData, "ANALYSISPRECIPITATION12") & ","
            mSQL = mSQL & prf_getNumberField(pData, "ANALYSISPRECIPITATION24") & ","
            mSQL = mSQL & prf_getNumberField(pData, "ANALYSISPRECIPITATIONINF") & ","
            mSQL = mSQL & prf_getNumberField(pData, "SATURATIONTEMPERATURE") & ","
            mSQL = mSQL & prf_getNumberField(pData, "IPT") & ","
            mSQL = mSQL & prf_getNumberField(pData, "ANALYSISSAMPLETIME") & ","
            mSQL = mSQL & prf_getTextField(pData, "ANALYSISNOTE") & ","
            mSQL = mSQL & mProjectId & ","
            mSQL = mSQL & mTipID & ","
            mSQL = mSQL & pStatusId & ","
            ' Str always uses a period as decimal separator and prefixes non-negative numbers with
            ' a space, which is only whitespace inside the SQL text.
            mSQL = mSQL & Str(mTime) & ","
            ' With area tracking on, the AREADIF value already in pData is stored here, but it is
            ' overwritten after the samples are saved by the recomputed area.
            If pr_areaEnabled Then
                mSQL = mSQL & prf_getNumberField(pData, "AREADIF") & ","
            Else
                mSQL = mSQL & "0,"
            End If
            mSQL = mSQL & prf_getNumberField(pData, "ANALYSISSTARTBATTERY") & ","
            mSQL = mSQL & prf_getNumberField(pData, "ANALYSISENDBATTERY") & ","
            ' pTruncated marks an analysis that ended prematurely.
            mSQL = mSQL & pr_dbDriver.SQLBoolFormat(pTruncated) & ","
            If mSubProjectID > 0 Then
                mSQL = mSQL & mSubProjectID & ","
            Else
                mSQL = mSQL & "null,"
            End If
            mSQL = mSQL & prf_getBoolField(pData, "ANALYSISSIMSTABILAB") & ")"
        Catch e As Exception
            WriteLog("EXCEPTION", "SaveAnalysis q14", e.Message)
            Return -1
        End Try
        Try
            ' The second transaction covers the analysis insert and the read-back of its id.
            pr_dbDriver.BeginTransaction(pr_dbConn, mTran)
        Catch e As Exception
            WriteLog("EXCEPTION", "SaveAnalysis q15", e.Message)
            Return -1
        End Try
        Try
            ' First attempt lets the database assign ana_id.
            pr_dbDriver.ExecuteSql(pr_dbConn, mSQL, mTran)
        Catch e As Exception
            '
            ' Fallito una prima volta. Provo con ANA_ID esplicito
            '
            Try
                mAnalysisId = 0
                ' Fallback with an explicit ana_id of max plus one, e.g. 1057 becomes 1058; it is
                ' only tried when the current max is positive, otherwise the transaction is rolled
                ' back and -1 returned.
                pr_dbDriver.SelectSql(pr_dbConn, "SELECT max(ana_id) FROM analisi", mTran, mRS)
                If mRS.Read Then
                    mAnalysisId = mRS.GetInt32(0)
                End If
                mRS.Close()
                If mAnalysisId > 0 Then
                    ' Same statement as above with ana_id prepended; any column change must be
                    ' made in both places to keep the values aligned.
                    mSQL = "INSERT INTO analisi (ana_id,ana_codiceCampione,ana_descrizione,ana_tipo,"
                    mSQL = mSQL & "ana_tempoInizio,ana_tempoFine,ana_tempoInserimento,"
                    mSQL = mSQL & "ana_formatoScala,ana_conduttivitaInizio,ana_conduttivitaFine,"
                    mSQL = mSQL & "ana_abbattimentoFinale,ana_abbattimentoPrevisto4,"
                    mSQL = mSQL & "ana_abbattimentoPrevisto12,ana_abbattimentoPrevisto24,"
                    mSQL = mSQL & "ana_abbattimentoPrevistoINF,ana_temperaturaSaturazione,ana_ipt,ana_frequenza,"
                    mSQL = mSQL & "ana_commento,pro_id,tip_id,ist_id,ana_duratatotale,ana_areadif,"
                    mSQL = mSQL & "ana_startbattery,ana_endbattery,ana_interrotta,spr_id,ana_simstabilab) VALUES("
                    mSQL = mSQL & mAnalysisId + 1 & ","
                    mSQL = mSQL & "null,"    ' ana_codiceCampione
                    mSQL = mSQL & prf_getTextField(pData, "ANALYSISDESCRIPTION") & ","
                    mSQL = mSQL & prf_getTextField(pData, "ANALYSISTYPE") & ","
                    mSQL = mSQL & prf_getDateTimeField(pData, "ANALYSISSTARTDATETIME") & ","
                    mSQL = mSQL & prf_getDateTimeField(pData, "ANALYSISENDDATETIME") & ","
                    mSQL = mSQL & pr_dbDriver.GetFunction("NOW") & ","
                    mSQL = mSQL & prf_getTextField(pData, "MEASURESCALE") & ","
                    mSQL = mSQL & prf_getNumberField(pData, "ANALYSISSTARTMEASURE") & ","
                    mSQL = mSQL & prf_getNumberField(pData, "ANALYSISENDMEASURE") & ","
                    mSQL = mSQL & prf_getNumberField(pData, "ANALYSISPRECIPITATION") & ","
                    mSQL = mSQL & prf_getNumberField(pData, "ANALYSISPRECIPITATION4") & ","
                    mSQL = mSQL & prf_getNumberField(pData, "ANALYSISPRECIPITATION12") & ","
                    mSQL = mSQL & prf_getNumberField(pData, "ANALYSISPRECIPITATION24") & ","
                    mSQL = mSQL & prf_getNumberField(pData, "ANALYSISPRECIPITATIONINF") & ","
                    mSQL = mSQL & prf_getNumberField(pData, "SATURATIONTEMPERATURE") & ","
                    mSQL = mSQL & prf_getNumberField(pData, "IPT") & ","
                    mSQL = mSQL & prf_getNumberField(pData, "ANALYSISSAMPLETIME") & ","
                    mSQL = mSQL & prf_getTextField(pData, "ANALYSISNOTE") & ","
                    mSQL = mSQL & mProjectId & ","
                    mSQL = mSQL & mTipID & ","
                    mSQL = mSQL & pStatusId & ","
                    mSQL = mSQL & Str(mTime) & ","
                    If pr_areaEnabled Then
                        mSQL = mSQL & prf_getNumberField(pData, "AREADIF") & ","
                    Else
                        mSQL = mSQL & "0,"
                    End If
                    mSQL = mSQL & prf_getNumberField(pData, "ANALYSISSTARTBATTERY") & ","
                    mSQL = mSQL & prf_getNumberField(pData, "ANALYSISENDBATTERY") & ","
                    mSQL = mSQL & pr_dbDriver.SQLBoolFormat(pTruncated) & ","
                    If mSubProjectID > 0 Then
                        mSQL = mSQL & mSubProjectID & ","
                    Else
                        mSQL = mSQL & "null,"
                    End If
                    mSQL = mSQL & prf_getBoolField(pData, "ANALYSISSIMSTABILAB") & ")"
                    pr_dbDriver.ExecuteSql(pr_dbConn, mSQL, mTran)
                Else
                    WriteLog("EXCEPTION", "SaveAnalysis q16", e.Message)
                    Try
                        pr_dbDriver.RollbackTransaction(mTran)
                    Catch ex As Exception
                    End Try
                    Return -1
                End If
            Catch e2 As Exception
                WriteLog("EXCEPTION", "SaveAnalysis q16", e.Message)
                Try
                    pr_dbDriver.RollbackTransaction(mTran)
                Catch ex As Exception
                End Try
                Return -1
            End Try
        End Try
        '
        ' Identifica l'ana_ID
        '
        Try
            ' The id is read back inside the transaction as max(ana_id), taken to be the row just
            ' inserted.
            pr_dbDriver.SelectSql(pr_dbConn, "SELECT max(ana_id) FROM analisi", mTran, mRS)
        Catch e As Exception
            WriteLog("EXCEPTION", "SaveAnalysis q17", e.Message)
            Try
                pr_dbDriver.RollbackTransaction(mTran)
            Catch ex As Exception
            End Try
            Return -1
        End Try
        Try
            If mRS.Read Then
                mAnalysisId = mRS.GetInt32(0)
            End If
        Catch e As Exception
            WriteLog("EXCEPTION", "SaveAnalysis q18", e.Message)
            Try
                mRS.Close()
            Catch ex As Exception
                WriteLog("EXCEPTION", "SaveAnalysis q19", e.Message)
            End Try
            Try
                pr_dbDriver.RollbackTransaction(mTran)
            Catch ex As Exception
            End Try
            Return -1
        End Try
        Try
            mRS.Close()
        Catch e As Exception
            WriteLog("EXCEPTION", "SaveAnalysis q20", e.Message)
            Try
                pr_dbDriver.RollbackTransaction(mTran)
            Catch ex As Exception
            End Try
            Return -1
        End Try
        '
        ' Conclude la transazione
        '
        Try
            ' After this commit the analysis row exists; later failures return -1 but leave that
            ' row in place.
            pr_dbDriver.CommitTransaction(mTran)
        Catch e As Exception
            WriteLog("EXCEPTION", "SaveAnalysis q21", e.Message)
            Try
                pr_dbDriver.RollbackTransaction(mTran)
            Catch ex As Exception
            End Try
            Return -1
        End Try
        '
        ' Salvataggio dei campioni acquisiti durante l'analisi
        '
        Try
            ' Inserisce l'analisi id
            pData.SetParameter("ANALYSISID", mAnalysisId, False)
            ' Stays 0 when area tracking is off or no positive increment is computed, and that 0
            ' is then written to ana_areadif.
            mAreaDif = 0
            ' Samples are saved only when a positive analysis id was read back.
            If mAnalysisId > 0 Then
                Dim mSATBottomTemperature As Decimal = 0
                Dim mSATTopTemperature As Decimal = 0
                Dim mIncrement As Decimal = 0
                Dim mCount As Integer
                Dim mSamples As daDAQAnalysisSample()

                ' Calcola il fattore correttivo per la temperatura
                If mAnalysisType = "SAT" Then
                    mSATBottomTemperature = pData.GetParameter("SATURATIONBOTTOMTEMPERATURE", False)
                    mSATTopTemperature = pData.GetParameter("SATURATIONTOPTEMPERATURE", False)
                End If
                '
                ' Legge il numero campioni
                '
                mCount = pData.GetParameter("ANALYSISSAMPLECOUNT", False)
                ' The sample array is read from index 1 to mCount, so it needs at least mCount + 1
                ' slots and slot 0 is ignored.
                mSamples = pData.GetParameter("ANALYSISSAMPLES", False)
                ' Spreads the temperature span evenly over the samples, e.g. bottom 20, top 80 and
                ' 120 samples give an increment of 0.5 per sample.
                If mSATBottomTemperature <> mSATTopTemperature And mCount > 0 Then
                    mIncrement = (mSATTopTemperature - mSATBottomTemperature) / mCount
                End If
                '
                ' Inserisce un ciclo le singole linee
                '
                For i = 1 To mCount
                    ' Empty slots are skipped: they produce no row and add nothing to the area.
                    If Not mSamples(i) Is Nothing Then
                        mSQL = "INSERT INTO analisi_campione (ana_id,ana_cam_consecutivo,ana_cam_tempo,ana_cam_temperaturaMC,ana_cam_conduttivitaMC,ana_cam_formatoScalaMC,ana_cam_conduttivitaConKHT,ana_cam_conduttivitaSenzaKHT,ana_cam_formatoScalaSAT,ana_cam_temperaturaCampione) VALUES("
                        mSQL = mSQL & mAnalysisId & ","
                        mSQL = mSQL & mSamples(i).SampleNumber & ","
                        ' Sample rows are inserted without a transaction; a failure returns -1 and
                        ' leaves the rows already inserted and the analysis row in place.
                        mSQL = mSQL & pr_dbDriver.SQLDateTimeFormat(mSamples(i).SampleDateTime) & ","
                        mSQL = mSQL & Str(mSamples(i).MCTemperature) & ","
                        mSQL = mSQL & Str(mSamples(i).MCMeasure) & ","
                        mSQL = mSQL & pr_dbDriver.SQLTextFormat(mSamples(i).MCScaleFormat) & ","
                        mSQL = mSQL & Str(mSamples(i).SATMeasureWithKHT) & ","
                        mSQL = mSQL & Str(mSamples(i).SATMeasureWithoutKHT) & ","
                        mSQL = mSQL & pr_dbDriver.SQLTextFormat(mSamples(i).SATScaleFormat) & ","
                        mSQL = mSQL & Str(mSamples(i).SampleTemperature) & ")"
                        ' Tracciamento dell'area per il differenziale
                        If pr_areaEnabled Then
                            ' A negative increment (top below bottom) or zero disables the
                            ' accumulation.
                            If mIncrement > 0 Then
                                ' Only samples where the reading without KHT exceeds the one with
                                ' KHT add area, e.g. 5.2 against 4.7 with an increment of 0.5 adds
                                ' 0.25.
                                If mSamples(i).SATMeasureWithKHT < mSamples(i).SATMeasureWithoutKHT Then
                                    mAreaDif = (mSamples(i).SATMeasureWithoutKHT - mSamples(i).SATMeasureWithKHT) * mIncrement + mAreaDif
                                End If
                            End If
                        End If
                        Try
                            pr_dbDriver.ExecuteSql(pr_dbConn, mSQL, Nothing)
                        Catch e As Exception
                            WriteLog("EXCEPTION", "SaveAnalysis q22", e.Message)
                            Return -1
                        End Try
                    End If
                Next
            End If
            ' The computed area is written back into pData and replaces the ana_areadif value
            ' stored by the insert.
            pData.SetParameter("AREADIF", mAreaDif, False)
            Try
                pr_dbDriver.ExecuteSql(pr_dbConn, "UPDATE analisi SET ana_areadif = " & Str(mAreaDif) & " WHERE ana_id = " & mAnalysisId, Nothing)
            Catch e As Exception
                WriteLog("EXCEPTION", "SaveAnalysis q23", e.Message)
                Return -1
            End Try
        Catch e As Exception
            WriteLog("EXCEPTION", "SaveAnalysis q24", e.Message)
            Return -1
        End Try

        ' Returns the id read back; on success it is positive and also available in pData as
        ' ANALYSISID.
        Return mAnalysisId

    End Function
End Class
End Namespace
