' Grades a saturation value against a reference, and looks up or creates sample-type, project and
' sub-project rows through pr_dbDriver on pr_dbConn. Each database method does nothing unless
' pr_dbEnabled is True. Each one first searches for an existing row and inserts only when that
' search yields no id. Inserts run in a transaction that is committed at the end, or rolled back
' with the exception rethrown. The new id is read back as the table's maximum id inside that
' transaction. CreateSampleType copies the analysis-parameter rows of tip_id 1 for a new sample
' type, and SaveSampleType later updates those rows and the type's own limit.
Namespace Devices.Data
Partial Public Class daDAQDBSFunctions
    ''' <summary>
    ''' Sets both the return text and poutStability from where pSAT lies relative to the reference
    ''' from GetIPTSaturation, using a band of 1.5 on either side. With a reference of 10: 11.6 is
    ''' INSTABILE, 11 is RISCHIO (unstable side), 9 is RISCHIO (stable side) and 8 is STABILE. When
    ''' pIPT is zero or negative, both results are empty and no reference is computed.
    ''' </summary>
    Public Function GetSaturationStability(ByVal pSAT As Decimal, ByVal pIPT As Decimal, ByRef poutStability As String) As String
        Dim wSatRif As Decimal
        If pIPT > 0 Then
            wSatRif = GetIPTSaturation(pIPT)
            If pSAT > wSatRif + 1.5 Then
                GetSaturationStability = "Vino INSTABILE" : poutStability = "INSTABILE"
            ElseIf pSAT > wSatRif AndAlso pSAT <= wSatRif + 1.5 Then
                GetSaturationStability = "Vino a rischio INSTABILE" : poutStability = "RISCHIO"
            ElseIf pSAT <= wSatRif AndAlso pSAT >= wSatRif - 1.5 Then
                GetSaturationStability = "Vino a rischio STABILE" : poutStability = "RISCHIO"
            Else
                GetSaturationStability = "Vino STABILE" : poutStability = "STABILE"
            End If
        Else
            GetSaturationStability = "" : poutStability = ""
        End If

    End Function

    ''' <summary>
    ''' Returns True only when the database is enabled and the sample-type code already exists.
    ''' Otherwise it returns False and writes nothing.
    ''' </summary>
    Public Function SaveSampleType(ByVal pSampleType As String, ByVal pAnalysisType As String, ByVal pSampleTime As Short, ByVal pSampleMemories As Short, ByVal pSampleMCLMax As Integer) As Boolean
        Dim wDataReader As IDataReader
        Dim wID As Integer
        wID = 0
        wDataReader = Nothing
        If pr_dbEnabled = True Then
            pr_dbDriver.SelectSql(pr_dbConn, "SELECT tip_id FROM tipologiaCampione WHERE tip_codice = " & pr_dbDriver.SQLTextFormat(pSampleType), Nothing, wDataReader)
            If wDataReader.Read Then
                wID = wDataReader.GetInt32(0)
            Else
                wID = 0
            End If
            wDataReader.Close()

            If wID > 0 Then
                ' Time and memories are written to the row for pAnalysisType only when both are
                ' positive, so a zero in either leaves both unchanged.
                If pSampleTime > 0 And pSampleMemories > 0 Then
                    pr_dbDriver.ExecuteSql(pr_dbConn, "UPDATE tipologiaAnalisiParametri SET tip_sampletime = " & CStr(pSampleTime) & ", tip_samplememories = " & CStr(pSampleMemories) & " WHERE tip_id = " & CStr(wID) & " and ana_tipo = " & pr_dbDriver.SQLTextFormat(pAnalysisType), Nothing)
                End If
                ' A negative pSampleMCLMax skips this update, while zero is written. The update
                ' only touches rows with tip_riservato = 0, yet True is still returned for a
                ' reserved type.
                If pSampleMCLMax >= 0 Then
                    pr_dbDriver.ExecuteSql(pr_dbConn, "UPDATE tipologiaCampione SET tip_samplemaxmcl = " & CStr(pSampleMCLMax) & " WHERE tip_riservato = 0 and tip_id = " & CStr(wID), Nothing)
                End If
                Return True
            End If
        End If
        Return False
    End Function

    ''' <summary>
    ''' Returns the existing tip_id unchanged when the code is found, the new tip_id after creating
    ''' it, or 0 when the database is disabled.
    ''' </summary>
    Public Function CreateSampleType(ByRef pData As TeltaVan.Interfaces.daStdDataCommInterface, ByVal pSampleType As String, ByVal pTipoAnalisi As String) As Integer
        Dim wDataReader As IDataReader
        Dim wSampleTime As Short
        Dim wSampleMemories As Short
        Dim wMCLDuration As Integer
        Dim wID As Integer
        Dim wTransaction As Object = Nothing
        wID = 0
        wDataReader = Nothing
        If pr_dbEnabled = True Then
            ' The three defaults are converted before any query runs, so a value that cannot be
            ' converted raises an exception with nothing written.
            wSampleTime = CShort(pData.GetParameter("MCOSAMPLETIME", False))
            wSampleMemories = CShort(pData.GetParameter("MCOMEMORIES", False))
            wMCLDuration = CInt(pData.GetParameter("MCLDURATION", False))
            pr_dbDriver.SelectSql(pr_dbConn, "SELECT tip_id FROM tipologiaCampione WHERE tip_codice = " & pr_dbDriver.SQLTextFormat(pSampleType), Nothing, wDataReader)
            If wDataReader.Read Then
                wID = wDataReader.GetInt32(0)
            Else
                wID = 0
            End If
            wDataReader.Close()
            If wID = 0 Then
                pr_dbDriver.BeginTransaction(pr_dbConn, wTransaction)
                Try
                Try
                    ' The first insert leaves tip_id to the database. If it throws, the catch
                    ' computes the id itself as max(tip_id)+1, so a maximum of 7 inserts 8.
                    pr_dbDriver.ExecuteSql(pr_dbConn, "INSERT INTO tipologiaCampione (tip_descrizione,tip_codice,tip_tempoInserimento,tip_sampletime,tip_samplememories,tip_samplemaxmcl) VALUES(" & pr_dbDriver.SQLTextFormat(pSampleType) & "," & pr_dbDriver.SQLTextFormat(pSampleType) & "," & pr_dbDriver.GetFunction("NOW") & "," & CStr(wSampleTime) & "," & CStr(wSampleMemories) & "," & CStr(wMCLDuration) & ")", wTransaction)
                Catch ex As Exception
                    pr_dbDriver.SelectSql(pr_dbConn, "SELECT max(tip_id) FROM tipologiaCampione", wTransaction, wDataReader)
                    If wDataReader.Read Then
                        wID = wDataReader.GetInt32(0)
                    End If
                    wDataReader.Close()
                    pr_dbDriver.ExecuteSql(pr_dbConn, "INSERT INTO tipologiaCampione (tip_id,tip_descrizione,tip_codice,tip_tempoInserimento,tip_sampletime,tip_samplememories,tip_samplemaxmcl) VALUES(" & CStr(wID + 1) & "," & pr_dbDriver.SQLTextFormat(pSampleType) & "," & pr_dbDriver.SQLTextFormat(pSampleType) & "," & pr_dbDriver.GetFunction("NOW") & "," & CStr(wSampleTime) & "," & CStr(wSampleMemories) & "," & CStr(wMCLDuration) & ")", wTransaction)
                End Try
                ' The row with the highest tip_id is taken as the one just inserted, whichever
                ' insert path succeeded.
                pr_dbDriver.SelectSql(pr_dbConn, "SELECT max(tip_id) FROM tipologiaCampione", wTransaction, wDataReader)
                If wDataReader.Read Then
                    wID = wDataReader.GetInt32(0)
                End If
                wDataReader.Close()
                ' Copies every tipologiaAnalisiParametri row of tip_id 1 under the new id. Each
                ' analysis type therefore starts with the display and sampling settings of tip_id
                ' 1.
                pr_dbDriver.ExecuteSql(pr_dbConn, "INSERT INTO tipologiaAnalisiParametri (tip_id,tip_visualizzazione,ana_tipo,tip_coloreBanda1,tip_coloreBanda2,tip_coloreBanda3,tip_coloreBanda4,tip_YRif1,tip_YRif2,tip_YRif3,tip_YRif4,tip_YRif5,tip_testoBanda1,tip_testoBanda2,tip_testoBanda3,tip_testoBanda4,tip_minX,tip_maxX,tip_sampletime,tip_samplememories) SELECT " & CStr(wID) & ",tip_visualizzazione,ana_tipo,tip_coloreBanda1,tip_coloreBanda2,tip_coloreBanda3,tip_coloreBanda4,tip_YRif1,tip_YRif2,tip_YRif3,tip_YRif4,tip_YRif5,tip_testoBanda1,tip_testoBanda2,tip_testoBanda3,tip_testoBanda4,tip_minX,tip_maxX,tip_sampletime,tip_samplememories FROM tipologiaAnalisiParametri WHERE tip_id = 1", wTransaction)
                ' The string comparison is true for any non-empty pTipoAnalisi. That analysis type
                ' then gets this method's time and memories in place of the copied ones.
                If pTipoAnalisi > "" Then
                    pr_dbDriver.ExecuteSql(pr_dbConn, "UPDATE tipologiaAnalisiParametri SET tip_sampletime = " & CStr(wSampleTime) & ", tip_samplememories = " & CStr(wSampleMemories) & " WHERE tip_id = " & CStr(wID) & " and ana_tipo = " & pr_dbDriver.SQLTextFormat(pTipoAnalisi), wTransaction)
                End If
                ' Commits only after the sample type and its parameter rows are all written. Any
                ' earlier failure reaches the outer catch, which rolls back and rethrows.
                pr_dbDriver.CommitTransaction(wTransaction)
                Catch
                    pr_dbDriver.RollbackTransaction(wTransaction)
                    Throw
                End Try
            End If
        End If
        Return wID
    End Function
    ''' <summary>
    ''' An empty code returns 0 without querying. Otherwise it returns the existing pro_id, or the
    ''' id of the project created here.
    ''' </summary>
    Public Function SaveProject(ByVal pProjectCode As String) As Integer
        Dim wID As Integer
        Dim wDataReader As IDataReader
        Dim wTransaction As Object = Nothing
        wDataReader = Nothing
        If pr_dbEnabled = True Then
            If pProjectCode = "" Then Return 0
            pr_dbDriver.SelectSql(pr_dbConn, "SELECT pro_id FROM progetto WHERE pro_codice = " & pr_dbDriver.SQLTextFormat(pProjectCode), Nothing, wDataReader)
            If wDataReader.Read Then
                wID = wDataReader.GetInt32(0)
            Else
                wID = 0
            End If
            wDataReader.Close()
            If wID = 0 Then
                pr_dbDriver.BeginTransaction(pr_dbConn, wTransaction)
                Try
                Try
                    pr_dbDriver.ExecuteSql(pr_dbConn, "INSERT INTO progetto (pro_descrizione,pro_codice,pro_tempoInserimento) VALUES(" & pr_dbDriver.SQLTextFormat(pProjectCode) & "," & pr_dbDriver.SQLTextFormat(pProjectCode) & "," & pr_dbDriver.GetFunction("NOW") & ")", wTransaction)
                Catch ex As Exception
                    pr_dbDriver.SelectSql(pr_dbConn, "SELECT max(pro_id) FROM progetto", wTransaction, wDataReader)
                    If wDataReader.Read Then
                        wID = wDataReader.GetInt32(0)
                    End If
                    wDataReader.Close()
                    ' The fallback insert runs only when the maximum pro_id read is positive.
                    ' Otherwise no row is added in the catch, and the id read below is still
                    ' returned and committed.
                    If wID > 0 Then
                        pr_dbDriver.ExecuteSql(pr_dbConn, "INSERT INTO progetto (pro_id,pro_descrizione,pro_codice,pro_tempoInserimento) VALUES(" & CStr(wID + 1) & "," & pr_dbDriver.SQLTextFormat(pProjectCode) & "," & pr_dbDriver.SQLTextFormat(pProjectCode) & "," & pr_dbDriver.GetFunction("NOW") & ")", wTransaction)
                    End If
                End Try
                pr_dbDriver.SelectSql(pr_dbConn, "SELECT max(pro_id) FROM progetto", wTransaction, wDataReader)
                If wDataReader.Read Then
                    wID = wDataReader.GetInt32(0)
                End If
                wDataReader.Close()
                pr_dbDriver.CommitTransaction(wTransaction)
                Catch
                    pr_dbDriver.RollbackTransaction(wTransaction)
                    Throw
                End Try
            End If
        End If
        Return wID
    End Function
    ''' <summary>
    ''' The lookup matches the description only within pProId, so the same description under another
    ''' project creates a separate row.
    ''' </summary>
    Public Function SaveSubProject(ByVal pProId As Integer, ByVal pSubProject As String) As Integer
        Dim wDataReader As IDataReader
        Dim wID As Integer
        Dim wTransaction As Object = Nothing
        wDataReader = Nothing
        If pr_dbEnabled = True Then
            If pSubProject = "" Then Return 0
            pr_dbDriver.SelectSql(pr_dbConn, "SELECT spr_id FROM sottoprogetto WHERE spr_descrizione = " & pr_dbDriver.SQLTextFormat(pSubProject) & " and pro_id = " & CStr(pProId), Nothing, wDataReader)
            If wDataReader.Read Then
                wID = wDataReader.GetInt32(0)
            Else
                wID = 0
            End If
            wDataReader.Close()
            If wID = 0 Then
                pr_dbDriver.BeginTransaction(pr_dbConn, wTransaction)
                Try
                ' There is no retry with an explicit id here. A failed insert goes straight to the
                ' rollback and rethrow.
                pr_dbDriver.ExecuteSql(pr_dbConn, "INSERT INTO sottoprogetto (pro_id,spr_descrizione,spr_tempoInserimento) VALUES(" & CStr(pProId) & "," & pr_dbDriver.SQLTextFormat(pSubProject) & "," & pr_dbDriver.GetFunction("NOW") & ")", wTransaction)
                ' The maximum is taken over the whole table, not only over rows of pProId.
                pr_dbDriver.SelectSql(pr_dbConn, "SELECT max(spr_id) FROM sottoprogetto", wTransaction, wDataReader)
                If wDataReader.Read Then
                    wID = wDataReader.GetInt32(0)
                End If
                wDataReader.Close()
                pr_dbDriver.CommitTransaction(wTransaction)
                Catch
                    pr_dbDriver.RollbackTransaction(wTransaction)
                    Throw
                End Try
            End If
        End If
        Return wID
    End Function
End Class

End Namespace
