' Persists an analysis run to the database. SaveAnalysisHeader writes one header row into analisi
' and returns its id. SaveAnalysisSample then writes each measured point into analisi_campione
' against that id, so the header must be saved first. Both methods build SQL text by
' concatenation, using the pr_dbDriver helpers to format text, dates, numbers and booleans, and
' they run it over the shared pr_dbConn only when pr_dbEnabled is true. When a plain insert
' throws, the header path retries with an explicit id of the current maximum plus one, creates an
' unknown sample type on the fly, and reads new ids back with max().
Imports System.Data.OleDb
Imports TeltaVan.Utility
Imports TeltaVan.Languages
Imports TeltaVan.Data

Namespace Devices.Data
    Partial Public Class daDAQDBSFunctions

#Region "Dataset DBAnalyzer"
        ''' <summary>
        ''' Returns 0 when the database is disabled or when the project, its id, the analysis type
        ''' or the sample type is missing. Returns -1 when the analysis row cannot be inserted, and
        ''' otherwise the highest ana_id read back inside the insert transaction. A failure while
        ''' creating a new sample type is not turned into a return code: it rolls back and rethrows
        ''' to the caller. The subproject is optional.
        ''' </summary>
        Public Function SaveAnalysisHeader(ByVal pProject As String, ByVal pSubProject As String, ByVal pAnalysis As String, _
                    ByVal pAnalysisType As String, ByVal pSampleType As String, ByVal pAnalysisTime As Date, _
                    ByVal pAnalysisStartTime As Date, ByVal pAnalysisEndTime As Date, ByVal pAnalysisCF As Decimal, _
                    ByVal pAnalysisScaleFormat As String, ByVal pAnalysisStartMeasure As Decimal, ByVal pAnalysisEndMeasure As Decimal, _
                    ByVal pAnalysisPrecipitation As Decimal, ByVal pAnalysisSATTemp As Decimal, _
                    ByVal pAnalysisSampleTime As Integer, ByVal pAnalysisMCLStartTime As Date, ByVal pAnalysisMCLValidForecast As Boolean, _
                    ByVal pAnalysisPrecipitation4 As Decimal, ByVal pAnalysisPrecipitation24 As Decimal, ByVal pAnalysisPrecipitationINF As Decimal, _
                    ByVal pStatusId As Integer, ByVal pSimStabilab As Boolean) As Integer
            ' Stays 0 through every early return, so a result of 0 means no analysis row was
            ' written.
            Dim xAnaId As Integer = 0
            Dim xProjectId As Integer
            Dim xSubProjectId As Integer = 0
            Dim xSampleTypeCode As Integer
            Dim xSQL As String
            Dim xDBRis As System.Data.IDataReader
            Dim xTrans As Object = Nothing
            Dim xDurataTotale As String
            xDBRis = Nothing
            If Me.pr_dbEnabled = True Then
                If pProject = "" Then
                    WriteLog("EXCEPTION", "SaveAnalysisHeader", "project empty")
                    Return xAnaId
                End If
                ' Any non-positive id from SaveProject stops the save before the analysis row is
                ' built.
                xProjectId = Me.SaveProject(pProject)
                If xProjectId <= 0 Then
                    WriteLog("EXCEPTION", "SaveAnalysisHeader", "project ID <= 0")
                    Return xAnaId
                End If
                ' VB string comparison treats Nothing like an empty string, so a null or empty
                ' subproject leaves xSubProjectId at 0, which later becomes a null spr_id.
                If pSubProject > "" Then
                    xSubProjectId = SaveSubProject(xProjectId, pSubProject)
                End If
                If pAnalysisType = "" Then
                    WriteLog("EXCEPTION", "SaveAnalysisHeader", "analysis type empty")
                    Return xAnaId
                End If
                If pSampleType = "" Then
                    WriteLog("EXCEPTION", "SaveAnalysisHeader", "sample type empty")
                    Return xAnaId
                End If

                '->Verifica la tipologia del campione
                Me.pr_dbDriver.SelectSql(pr_dbConn, _
                "SELECT tip_id FROM tipologiaCampione WHERE tip_codice = " & Me.pr_dbDriver.SQLTextFormat(pSampleType), Nothing, xDBRis)
                ' The found tip_id is what the analysis row stores. If no row matches, the value
                ' stays at 0, which signals that the type must be created below.
                If xDBRis.Read Then
                    xSampleTypeCode = xDBRis.GetInt32(0)
                Else
                    xSampleTypeCode = 0
                End If
                xDBRis.Close()
                ' Creating the type and its parameter row happens in one transaction. Either both
                ' exist afterwards or, on any error, neither does and the exception propagates.
                If xSampleTypeCode = 0 Then
                    'scrive la tipologia di campione
                    pr_dbDriver.BeginTransaction(pr_dbConn, xTrans)
                    Try
                    Try
                        ' The pSampleType text fills both the description and the code columns,
                        ' and tip_id is left for the table to assign.
                        Me.pr_dbDriver.ExecuteSql(pr_dbConn, _
                        "INSERT INTO tipologiaCampione (tip_descrizione,tip_codice,tip_tempoInserimento) " & _
                        "VALUES(" & Me.pr_dbDriver.SQLTextFormat(pSampleType) & "," & _
                        Me.pr_dbDriver.SQLTextFormat(pSampleType) & "," & Me.pr_dbDriver.GetFunction("NOW") & ")", _
                        xTrans)
                    Catch ex As Exception
                        '->Jet all'inserimento non va bene prova con '
                        pr_dbDriver.SelectSql(pr_dbConn, _
                        "SELECT max(tip_id) FROM tipologiaCampione", _
                        xTrans, xDBRis)
                        If xDBRis.Read Then
                            xSampleTypeCode = xDBRis.GetInt32(0)
                        End If
                        xDBRis.Close()
                        ' Fallback insert with an explicit id one above the current maximum. For
                        ' example, a maximum of 7 gives the new type tip_id 8.
                        Me.pr_dbDriver.ExecuteSql(pr_dbConn, _
                        "INSERT INTO tipologiaCampione (tip_id,tip_descrizione,tip_codice,tip_tempoInserimento) " & _
                        "VALUES(" & xSampleTypeCode + 1 & "," & Me.pr_dbDriver.SQLTextFormat(pSampleType) & "," & _
                        Me.pr_dbDriver.SQLTextFormat(pSampleType) & "," & Me.pr_dbDriver.GetFunction("NOW") & ")", _
                        xTrans)
                    End Try
                    ' The new type's id is taken as the highest tip_id, read inside the same
                    ' transaction as the insert.
                    pr_dbDriver.SelectSql(pr_dbConn, _
                    "SELECT max(tip_id) FROM tipologiaCampione", _
                    xTrans, xDBRis)
                    If xDBRis.Read Then
                        xSampleTypeCode = xDBRis.GetInt32(0)
                    End If
                    xDBRis.Close()
                    ' Copies every display setting from the parameter row of tip_id 1 to the new
                    ' type, so a newly seen type is shown like type 1. If that row does not exist,
                    ' the INSERT ... SELECT copies nothing and raises no error.
                    Me.pr_dbDriver.ExecuteSql(pr_dbConn, "INSERT INTO tipologiaAnalisiParametri " & _
                    "(tip_id,tip_visualizzazione,ana_tipo,tip_coloreBanda1,tip_coloreBanda2,tip_coloreBanda3,tip_coloreBanda4,tip_YRif1,tip_YRif2,tip_YRif3,tip_YRif4,tip_YRif5,tip_testoBanda1,tip_testoBanda2,tip_testoBanda3,tip_testoBanda4,tip_minX,tip_maxX,tip_sampletime,tip_samplememories)" & _
                    " SELECT " & xSampleTypeCode & ",tip_visualizzazione,ana_tipo,tip_coloreBanda1,tip_coloreBanda2,tip_coloreBanda3,tip_coloreBanda4,tip_YRif1,tip_YRif2,tip_YRif3,tip_YRif4,tip_YRif5,tip_testoBanda1,tip_testoBanda2,tip_testoBanda3,tip_testoBanda4,tip_minX,tip_maxX,tip_sampletime,tip_samplememories FROM tipologiaAnalisiParametri WHERE tip_id = 1", xTrans)
                    pr_dbDriver.CommitTransaction(xTrans)
                    Catch
                        ' Undoes a partly created type before rethrowing, so the analysis insert
                        ' below is never reached with an uncommitted type id.
                        pr_dbDriver.RollbackTransaction(xTrans)
                        Throw
                    End Try
                End If
                '->Continua con l'analisi
                xSQL = "INSERT INTO analisi (ana_codiceCampione,ana_descrizione,ana_tipo,"
                xSQL = xSQL & "ana_tempoInizio,ana_tempoFine,ana_tempoInserimento,"
                xSQL = xSQL & "ana_formatoScala,ana_conduttivitaInizio,ana_conduttivitaFine,"
                xSQL = xSQL & "ana_abbattimentoFinale,ana_abbattimentoPrevisto4,"
                xSQL = xSQL & "ana_abbattimentoPrevisto12,ana_abbattimentoPrevisto24,"
                xSQL = xSQL & "ana_abbattimentoPrevistoINF,ana_temperaturaSaturazione,ana_ipt,ana_frequenza,"
                xSQL = xSQL & "ana_commento,pro_id,tip_id,ist_id,ana_duratatotale,ana_areadif,spr_id,ana_simstabilab) " & _
                    "VALUES("
                ' VALUES are positional and must stay in the same order as the column list above.
                ' ana_codiceCampione, ana_abbattimentoPrevisto12, ana_ipt, ana_commento and
                ' ana_areadif are always written as null.
                xSQL = xSQL & "null,"
                xSQL = xSQL & Me.pr_dbDriver.SQLTextFormat(pAnalysis) & ","
                xSQL = xSQL & Me.pr_dbDriver.SQLTextFormat(pAnalysisType) & ","
                ' Kept as text because it is pasted into the SQL unquoted: either the literal NULL
                ' or the number of seconds converted from DateDiff's result.
                xDurataTotale = "NULL"
                ' MCL and DIT analyses take their start from pAnalysisMCLStartTime. Other types
                ' use pAnalysisStartTime, falling back to pAnalysisTime when the start is unset. A
                ' Date compared with Nothing tests for its default value, midnight of 1 January of
                ' year 1.
                If pAnalysisType = "MCL" OrElse pAnalysisType = "DIT" Then
                    xSQL = xSQL & Me.pr_dbDriver.SQLDateTimeFormat(pAnalysisMCLStartTime) & ","
                Else
                    If pAnalysisStartTime = Nothing Then
                        xSQL = xSQL & Me.pr_dbDriver.SQLDateTimeFormat(pAnalysisTime) & ","
                    Else
                        xSQL = xSQL & Me.pr_dbDriver.SQLDateTimeFormat(pAnalysisStartTime) & ","
                    End If
                End If
                ' Without an end time, ana_tempoFine falls back to pAnalysisTime, the same value
                ' written as the insertion time.
                If pAnalysisEndTime = Nothing Then
                    xSQL = xSQL & Me.pr_dbDriver.SQLDateTimeFormat(pAnalysisTime) & ","
                Else
                    ' The duration is in whole seconds from pAnalysisStartTime, or from the
                    ' analysis time when no start time is given, even for MCL and
                    ' DIT. For example, 10:00:00 to 10:05:30 gives 330. If no end time is given,
                    ' the duration stays NULL.
                    xDurataTotale = DateDiff(DateInterval.Second, If(pAnalysisStartTime = Nothing, pAnalysisTime, pAnalysisStartTime), pAnalysisEndTime)
                    xSQL = xSQL & Me.pr_dbDriver.SQLDateTimeFormat(pAnalysisEndTime) & ","
                End If
                ' ana_tempoInserimento takes the caller's analysis time, not the database clock
                ' that new sample types use.
                xSQL = xSQL & Me.pr_dbDriver.SQLDateTimeFormat(pAnalysisTime) & ","

                xSQL = xSQL & Me.pr_dbDriver.SQLTextFormat(pAnalysisScaleFormat) & ","
                ' pAnalysisPrecipitation fills ana_abbattimentoFinale, and the forecast values
                ' fill the 4, 24 and INF columns. The 12 column between them is always null.
                xSQL = xSQL & Me.pr_dbDriver.SQLValueFormat(pAnalysisStartMeasure, "R") & ","
                xSQL = xSQL & Me.pr_dbDriver.SQLValueFormat(pAnalysisEndMeasure, "R") & ","
                xSQL = xSQL & Me.pr_dbDriver.SQLValueFormat(pAnalysisPrecipitation, "R") & ","

                xSQL = xSQL & Me.pr_dbDriver.SQLValueFormat(pAnalysisPrecipitation4, "R") & ","
                xSQL = xSQL & "null,"
                xSQL = xSQL & Me.pr_dbDriver.SQLValueFormat(pAnalysisPrecipitation24, "R") & ","
                xSQL = xSQL & Me.pr_dbDriver.SQLValueFormat(pAnalysisPrecipitationINF, "R") & ","
                xSQL = xSQL & Me.pr_dbDriver.SQLValueFormat(pAnalysisSATTemp, "R") & ","
                xSQL = xSQL & "null,"
                ' The sample time goes into ana_frequenza as a plain integer.
                xSQL = xSQL & CStr(pAnalysisSampleTime) & ","
                xSQL = xSQL & "null,"
                xSQL = xSQL & xProjectId & ","
                xSQL = xSQL & xSampleTypeCode
                ' A status id of 0 means none and is stored as a null ist_id. The leading comma
                ' closes the tip_id value appended just before.
                If pStatusId = 0 Then
                    xSQL = xSQL & ",null,"
                Else
                    xSQL = xSQL & "," & pStatusId & ","
                End If
                xSQL = xSQL & xDurataTotale & ","
                xSQL = xSQL & "null,"
                ' Only a positive subproject id is stored; a non-positive id becomes null.
                If xSubProjectId > 0 Then
                    xSQL = xSQL & xSubProjectId & ","
                Else
                    xSQL = xSQL & "null,"
                End If
                xSQL = xSQL & pr_dbDriver.SQLBoolFormat(pSimStabilab) & ")"

                ' The analysis insert and the read-back of its id share one transaction, so
                ' max(ana_id) sees this row before the commit.
                pr_dbDriver.BeginTransaction(pr_dbConn, xTrans)
                Try
                    Me.pr_dbDriver.ExecuteSql(pr_dbConn, xSQL, xTrans)
                Catch ex1 As Exception
                    '->Jet all'inserimento non va bene prova con '
                    xAnaId = 0
                    ' Retries with an explicit id equal to the current highest ana_id plus one;
                    ' for example, 41 gives 42. The whole statement is rebuilt because the column
                    ' list gains ana_id.
                    pr_dbDriver.SelectSql(pr_dbConn, "SELECT max(ana_id) FROM analisi", xTrans, xDBRis)
                    If xDBRis.Read Then
                        xAnaId = xDBRis.GetInt32(0)
                    End If
                    xDBRis.Close()
                    ' With no positive maximum there is no id to build on, so the first error is
                    ' logged, the transaction is rolled back and -1 is returned.
                    If xAnaId > 0 Then
                        xSQL = "INSERT INTO analisi (ana_id,ana_codiceCampione,ana_descrizione,ana_tipo,"
                        xSQL = xSQL & "ana_tempoInizio,ana_tempoFine,ana_tempoInserimento,"
                        xSQL = xSQL & "ana_formatoScala,ana_conduttivitaInizio,ana_conduttivitaFine,"
                        xSQL = xSQL & "ana_abbattimentoFinale,ana_abbattimentoPrevisto4,"
                        xSQL = xSQL & "ana_abbattimentoPrevisto12,ana_abbattimentoPrevisto24,"
                        xSQL = xSQL & "ana_abbattimentoPrevistoINF,ana_temperaturaSaturazione,ana_ipt,ana_frequenza,"
                        xSQL = xSQL & "ana_commento,pro_id,tip_id,ist_id,ana_duratatotale,ana_areadif,spr_id,ana_simstabilab) " & _
                            "VALUES("
                        xSQL = xSQL & CStr(xAnaId + 1) & ",null,"
                        xSQL = xSQL & Me.pr_dbDriver.SQLTextFormat(pAnalysis) & ","
                        xSQL = xSQL & Me.pr_dbDriver.SQLTextFormat(pAnalysisType) & ","
                        ' From here the statement mirrors the first one value by value, so any
                        ' change to one must also be made to the other.
                        xDurataTotale = "NULL"
                        If pAnalysisType = "MCL" OrElse pAnalysisType = "DIT" Then
                            xSQL = xSQL & Me.pr_dbDriver.SQLDateTimeFormat(pAnalysisMCLStartTime) & ","
                        Else
                            If pAnalysisStartTime = Nothing Then
                                xSQL = xSQL & Me.pr_dbDriver.SQLDateTimeFormat(pAnalysisTime) & ","
                            Else
                                xSQL = xSQL & Me.pr_dbDriver.SQLDateTimeFormat(pAnalysisStartTime) & ","
                            End If
                        End If
                        If pAnalysisEndTime = Nothing Then
                            xSQL = xSQL & Me.pr_dbDriver.SQLDateTimeFormat(pAnalysisTime) & ","
                        Else
                            xDurataTotale = DateDiff(DateInterval.Second, If(pAnalysisStartTime = Nothing, pAnalysisTime, pAnalysisStartTime), pAnalysisEndTime)
                            xSQL = xSQL & Me.pr_dbDriver.SQLDateTimeFormat(pAnalysisEndTime) & ","
                        End If
                        xSQL = xSQL & Me.pr_dbDriver.SQLDateTimeFormat(pAnalysisTime) & ","

                        xSQL = xSQL & Me.pr_dbDriver.SQLTextFormat(pAnalysisScaleFormat) & ","
                        xSQL = xSQL & Me.pr_dbDriver.SQLValueFormat(pAnalysisStartMeasure, "R") & ","
                        xSQL = xSQL & Me.pr_dbDriver.SQLValueFormat(pAnalysisEndMeasure, "R") & ","
                        xSQL = xSQL & Me.pr_dbDriver.SQLValueFormat(pAnalysisPrecipitation, "R") & ","

                        xSQL = xSQL & Me.pr_dbDriver.SQLValueFormat(pAnalysisPrecipitation4, "R") & ","
                        xSQL = xSQL & "null,"
                        xSQL = xSQL & Me.pr_dbDriver.SQLValueFormat(pAnalysisPrecipitation24, "R") & ","
                        xSQL = xSQL & Me.pr_dbDriver.SQLValueFormat(pAnalysisPrecipitationINF, "R") & ","
                        xSQL = xSQL & Me.pr_dbDriver.SQLValueFormat(pAnalysisSATTemp, "R") & ","
                        xSQL = xSQL & "null,"
                        xSQL = xSQL & CStr(pAnalysisSampleTime) & ","
                        xSQL = xSQL & "null,"
                        xSQL = xSQL & xProjectId & ","
                        xSQL = xSQL & xSampleTypeCode
                        If pStatusId = 0 Then
                            xSQL = xSQL & ",null,"
                        Else
                            xSQL = xSQL & "," & pStatusId & ","
                        End If
                        xSQL = xSQL & xDurataTotale & ","
                        xSQL = xSQL & "null,"
                        If xSubProjectId > 0 Then
                            xSQL = xSQL & xSubProjectId & ","
                        Else
                            xSQL = xSQL & "null,"
                        End If
                        xSQL = xSQL & pr_dbDriver.SQLBoolFormat(pSimStabilab) & ")"
                        Try
                            Me.pr_dbDriver.ExecuteSql(pr_dbConn, xSQL, xTrans)
                        Catch ex As Exception
                            ' The log keeps the first insert's message, not the retry's, and the
                            ' caller gets -1 after the rollback.
                            WriteLog("EXCEPTION", "SaveAnalysisHeader", ex1.Message)
                            pr_dbDriver.RollbackTransaction(xTrans)
                            Return -1
                        End Try
                    Else
                        WriteLog("EXCEPTION", "SaveAnalysisHeader", ex1.Message)
                        pr_dbDriver.RollbackTransaction(xTrans)
                        Return -1
                    End If
                End Try
                ' Both insert paths end here. The highest ana_id is taken as the new analysis id,
                ' so after the retry it equals the explicit id just written.
                pr_dbDriver.SelectSql(pr_dbConn, _
                "SELECT max(ana_id) FROM analisi", _
                xTrans, xDBRis)
                If xDBRis.Read Then
                    xAnaId = xDBRis.GetInt32(0)
                End If
                xDBRis.Close()
                ' Committed only after the id has been read, which keeps the insert and its id
                ' inside one unit of work.
                pr_dbDriver.CommitTransaction(xTrans)
            End If
            ' Reached only on success or when the database is disabled, so a 0 logged here means
            ' pr_dbEnabled was false.
            WriteLog("DEBUG", "SaveAnalysisHeader", "ANALYSIS ID:" & xAnaId)
            Return xAnaId
        End Function

        ''' <summary>
        ''' Writes one measured point for an analysis already saved by SaveAnalysisHeader. Returns
        ''' True only when the insert succeeds, and False when the database is disabled, when pAnaId
        ''' is not positive, or when the insert throws.
        ''' </summary>
        Public Function SaveAnalysisSample(ByVal pAnaId As Integer, ByVal pAnalysisType As String, _
                    ByVal pIndex As Integer, ByVal pMCLStartTime As Date, ByVal pMCLMeasureSec As Integer, _
                    ByVal pMCLMeasure As Decimal, ByVal pMCLTemperature As Decimal, ByVal pMCScaleFormat As String, _
                    ByVal pMCMeasure As Decimal, ByVal pMCTemperature As Decimal, ByVal pSATScaleFormat As String, _
                    ByVal pMeasureWithKHT As Decimal, ByVal pMeasureWithoutKHT As Decimal, _
                    ByVal pSampleTemperature As Decimal) As Boolean
            Dim xStr As String
            Dim xDBRis As System.Data.IDataReader
            xDBRis = Nothing
            ' pAnaId must be positive, so the header's failure codes 0 and -1 are filtered here
            ' and no rows are written for a failed header.
            If Me.pr_dbEnabled = True AndAlso pAnaId > 0 Then
                Try
                    xStr = "INSERT INTO analisi_campione (ana_id,ana_cam_consecutivo,ana_cam_tempo,ana_cam_temperaturaMC,ana_cam_conduttivitaMC,ana_cam_formatoScalaMC,ana_cam_conduttivitaConKHT,ana_cam_conduttivitaSenzaKHT,ana_cam_formatoScalaSAT,ana_cam_temperaturaCampione) " & _
                        "VALUES("
                    ' pIndex fills ana_cam_consecutivo, the point's sequence number within the
                    ' analysis.
                    xStr = xStr & pAnaId & "," & pIndex & ","
                    If pAnalysisType = "MCL" OrElse pAnalysisType = "DIT" Then
                        ' For MCL and DIT the timestamp is the start time plus the measure offset
                        ' in seconds. For example, a start of 10:00:00 with pMCLMeasureSec 90
                        ' gives 10:01:30.
                        xStr = xStr & Me.pr_dbDriver.SQLDateTimeFormat(DateAdd(DateInterval.Second, pMCLMeasureSec, pMCLStartTime)) & ","
                        ' Str formats numbers with a period as the decimal separator regardless of
                        ' culture, and it prefixes a space to non-negative values, which the SQL
                        ' text tolerates.
                        xStr = xStr & Str(pMCLTemperature) & ","
                        xStr = xStr & Str(pMCLMeasure) & ","
                    Else
                        ' Other analysis types take no per-point time, so every row gets the fixed
                        ' date 1 January 2001 along with the MC temperature and measure.
                        xStr = xStr & Me.pr_dbDriver.SQLDateTimeFormat(New Date(2001, 1, 1)) & ","
                        xStr = xStr & Str(pMCTemperature) & ","
                        xStr = xStr & Str(pMCMeasure) & ","
                    End If
                    ' pMCScaleFormat is written in both branches, because no MCL-specific scale
                    ' format is passed in.
                    xStr = xStr & Me.pr_dbDriver.SQLTextFormat(pMCScaleFormat) & ","
                    xStr = xStr & Str(pMeasureWithKHT) & ","
                    xStr = xStr & Str(pMeasureWithoutKHT) & ","
                    xStr = xStr & Me.pr_dbDriver.SQLTextFormat(pSATScaleFormat) & ","
                    xStr = xStr & Str(pSampleTemperature) & ")"

                    ' Passes no transaction, so each point is written independently of the other
                    ' points and of the header.
                    Me.pr_dbDriver.ExecuteSql(pr_dbConn, xStr, Nothing)
                    Return True
                Catch ex As Exception
                    WriteLog("EXCEPTION", "SaveAnalysisSample", ex.Message)
                    Return False
                End Try
            Else
                Return False
            End If
        End Function
#End Region

    End Class
End Namespace
