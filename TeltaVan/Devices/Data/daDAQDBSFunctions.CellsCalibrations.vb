' Writes calibration certificates, certified measurement points and probe records to a database,
' and reads probes and calibrations back into DataTables. Each Save method works the same way: it
' runs a SELECT on the record's key, builds either an UPDATE or an INSERT from the result, closes
' the reader and then executes the statement through pr_dbDriver on pr_dbConn. Every method does
' nothing when pr_dbEnabled is false. The loaders copy reader columns by position into an object
' array and pass it to LoadDataRow, so the SELECT column order must match the column order of the
' target DataTable. The prf_new…DT functions create tables whose columns line up with those
' readers.
Namespace Devices.Data
    Partial Public Class daDAQDBSFunctions

#Region "Cell"

        ''' <summary>
        ''' Inserts or updates one certificatotemperature row keyed on pCertNumber, so calling it
        ''' twice with the same number overwrites the first save instead of adding a second row.
        ''' Text values go through SQLTextFormat, decimals through CStr and then SQLValueFormat with
        ''' "R", and dates through SQLDateTimeFormat before being concatenated into the statement.
        ''' </summary>
        Public Sub SaveTemperatureCalibration(ByVal pCertNumber As String, ByVal pCertFornitore As String, ByVal pCertCliente As String, ByVal pCertIndirizzo As String, ByVal pCertTecnico As String, ByVal pTempAmbiente As Decimal, ByVal pCalType As String, ByVal pBathFirstPoint As Decimal, ByVal pSampleFirstPoint As Decimal, ByVal pPrimaryFirstPoint As Decimal, ByVal pTimeFirstPoint As Date, ByVal pBathSecondPoint As Decimal, ByVal pSampleSecondPoint As Decimal, ByVal pPrimarySecondPoint As Decimal, ByVal pTimeSecondPoint As Date, ByVal pStatusId As Int32, ByVal pPrimaryMessage As String)
            Dim wSQL As String
            Dim wOleRead As IDataReader

            ' The reader is set to Nothing before the ByRef call so that it has a defined value
            ' when SelectSql fills it.
            wOleRead = Nothing
            If pr_dbEnabled Then
                ' Only the presence of a row matters here, so the query selects a constant instead
                ' of real columns.
                wSQL = "SELECT 1 FROM certificatotemperature WHERE crt_certificato = " & pr_dbDriver.SQLTextFormat(pCertNumber)
                pr_dbDriver.SelectSql(pr_dbConn, wSQL, Nothing, wOleRead)
                ' Read returning True means a certificate with this number already exists, so its
                ' row is updated; otherwise a new row is inserted.
                If wOleRead.Read Then
                    wSQL = "UPDATE certificatotemperature SET "
                    wSQL = wSQL & "crt_fornitore = " & pr_dbDriver.SQLTextFormat(pCertFornitore) & ","
                    wSQL = wSQL & "crt_cliente = " & pr_dbDriver.SQLTextFormat(pCertCliente) & ","
                    wSQL = wSQL & "crt_indirizzo = " & pr_dbDriver.SQLTextFormat(pCertIndirizzo) & ","
                    wSQL = wSQL & "crt_tecnico = " & pr_dbDriver.SQLTextFormat(pCertTecnico) & ","
                    wSQL = wSQL & "crt_primaryMessage = " & pr_dbDriver.SQLTextFormat(pPrimaryMessage) & ","
                    wSQL = wSQL & "crt_tempAmbiente = " & pr_dbDriver.SQLValueFormat(CStr(pTempAmbiente), "R") & ","
                    ' crt_data is stamped with the current time on every save, so it records the
                    ' last save and not the first one.
                    wSQL = wSQL & "crt_data = " & pr_dbDriver.SQLDateTimeFormat(Now) & ","
                    ' crt_risultatovalido is written as True on both the update and the insert
                    ' path, whatever the other arguments are.
                    wSQL = wSQL & "crt_risultatovalido = " & pr_dbDriver.SQLBoolFormat(True) & ","
                    wSQL = wSQL & "crt_tipo = " & pr_dbDriver.SQLTextFormat(pCalType) & ","
                    wSQL = wSQL & "crt_primoBagno = " & pr_dbDriver.SQLValueFormat(CStr(pBathFirstPoint), "R") & ","
                    wSQL = wSQL & "crt_primoCampione = " & pr_dbDriver.SQLValueFormat(CStr(pSampleFirstPoint), "R") & ","
                    wSQL = wSQL & "crt_primoPrimario = " & pr_dbDriver.SQLValueFormat(CStr(pPrimaryFirstPoint), "R") & ","
                    wSQL = wSQL & "crt_primoTempo = " & pr_dbDriver.SQLDateTimeFormat(pTimeFirstPoint) & ","
                    wSQL = wSQL & "crt_secondoBagno = " & pr_dbDriver.SQLValueFormat(CStr(pBathSecondPoint), "R") & ","
                    wSQL = wSQL & "crt_secondoCampione = " & pr_dbDriver.SQLValueFormat(CStr(pSampleSecondPoint), "R") & ","
                    wSQL = wSQL & "crt_secondoPrimario = " & pr_dbDriver.SQLValueFormat(CStr(pPrimarySecondPoint), "R") & ","
                    wSQL = wSQL & "crt_secondoTempo = " & pr_dbDriver.SQLDateTimeFormat(pTimeSecondPoint) & ","
                    ' pStatusId is an Int32 and is appended without a formatter; it is the last
                    ' SET item, so it has no trailing comma before the WHERE.
                    wSQL = wSQL & "ist_id = " & pStatusId
                    wSQL = wSQL & " WHERE crt_certificato = " & pr_dbDriver.SQLTextFormat(pCertNumber)
                Else
                    ' The column list and the VALUES sequence below must stay in the same order;
                    ' crt_primaryMessage is last here even though the UPDATE sets it near the
                    ' start.
                    wSQL = "INSERT INTO certificatotemperature (crt_certificato,crt_fornitore,crt_cliente,crt_indirizzo,crt_tecnico,crt_tempAmbiente,crt_data,crt_risultatovalido,crt_tipo,crt_primoBagno,crt_primoCampione,crt_primoPrimario,crt_primoTempo,crt_secondoBagno,crt_secondoCampione,crt_secondoPrimario,crt_secondoTempo,ist_id,crt_primaryMessage) VALUES("
                    wSQL = wSQL & pr_dbDriver.SQLTextFormat(pCertNumber) & ","
                    wSQL = wSQL & pr_dbDriver.SQLTextFormat(pCertFornitore) & ","
                    wSQL = wSQL & pr_dbDriver.SQLTextFormat(pCertCliente) & ","
                    wSQL = wSQL & pr_dbDriver.SQLTextFormat(pCertIndirizzo) & ","
                    wSQL = wSQL & pr_dbDriver.SQLTextFormat(pCertTecnico) & ","
                    wSQL = wSQL & pr_dbDriver.SQLValueFormat(CStr(pTempAmbiente), "R") & ","
                    wSQL = wSQL & pr_dbDriver.SQLDateTimeFormat(Now) & ","
                    wSQL = wSQL & pr_dbDriver.SQLBoolFormat(True) & ","
                    wSQL = wSQL & pr_dbDriver.SQLTextFormat(pCalType) & ","
                    wSQL = wSQL & pr_dbDriver.SQLValueFormat(CStr(pBathFirstPoint), "R") & ","
                    wSQL = wSQL & pr_dbDriver.SQLValueFormat(CStr(pSampleFirstPoint), "R") & ","
                    wSQL = wSQL & pr_dbDriver.SQLValueFormat(CStr(pPrimaryFirstPoint), "R") & ","
                    wSQL = wSQL & pr_dbDriver.SQLDateTimeFormat(pTimeFirstPoint) & ","
                    wSQL = wSQL & pr_dbDriver.SQLValueFormat(CStr(pBathSecondPoint), "R") & ","
                    wSQL = wSQL & pr_dbDriver.SQLValueFormat(CStr(pSampleSecondPoint), "R") & ","
                    wSQL = wSQL & pr_dbDriver.SQLValueFormat(CStr(pPrimarySecondPoint), "R") & ","
                    wSQL = wSQL & pr_dbDriver.SQLDateTimeFormat(pTimeSecondPoint) & ","
                    wSQL = wSQL & pStatusId & ","
                    wSQL = wSQL & pr_dbDriver.SQLTextFormat(pPrimaryMessage) & ")"
                End If
                ' The existence-check reader is closed before the write runs, so no reader is
                ' still open on pr_dbConn when ExecuteSql is called.
                wOleRead.Close()
                pr_dbDriver.ExecuteSql(pr_dbConn, wSQL, Nothing)
            End If
        End Sub
        ''' <summary>
        ''' Inserts or updates one punticertificato row identified by the pair pCertNumber and
        ''' pWorkPoint, so a certificate can hold one row per distinct work point. pValid is stored
        ''' as given, unlike the fixed True in SaveTemperatureCalibration.
        ''' </summary>
        Public Sub SaveTemperatureCertifiedPoint(ByVal pCertNumber As String, ByVal pPointTime As Date, ByVal pWorkPoint As Decimal, ByVal pBathPoint As Decimal, ByVal pSamplePoint As Decimal, ByVal pPrimaryPoint As Decimal, ByVal pBathIncertezza As Decimal, ByVal pSampleIncertezza As Decimal, ByVal pPrimaryIncertezza As Decimal, ByVal pMeasureRef As Decimal, ByVal pMeasure As Decimal, ByVal pValid As Boolean)
            Dim wSQL As String
            Dim wOleRead As IDataReader

            wOleRead = Nothing
            If pr_dbEnabled Then
                ' The work point is formatted the same way here as in the UPDATE's WHERE and in
                ' the INSERT, so the same decimal always produces the same key text.
                wSQL = "SELECT 1 FROM punticertificato WHERE crt_certificato = " & pr_dbDriver.SQLTextFormat(pCertNumber) & " and pcr_templavoro = " & pr_dbDriver.SQLValueFormat(CStr(pWorkPoint), "R")
                pr_dbDriver.SelectSql(pr_dbConn, wSQL, Nothing, wOleRead)
                ' On a match, the key columns crt_certificato and pcr_templavoro appear only in
                ' the WHERE clause, so an update never changes which point the row belongs to.
                If wOleRead.Read Then
                    wSQL = "UPDATE punticertificato SET "
                    wSQL = wSQL & "pcr_tempo = " & pr_dbDriver.SQLDateTimeFormat(pPointTime) & ","
                    wSQL = wSQL & "pcr_tempbagno = " & pr_dbDriver.SQLValueFormat(CStr(pBathPoint), "R") & ","
                    wSQL = wSQL & "pcr_tempcampione = " & pr_dbDriver.SQLValueFormat(CStr(pSamplePoint), "R") & ","
                    wSQL = wSQL & "pcr_tempprimario = " & pr_dbDriver.SQLValueFormat(CStr(pPrimaryPoint), "R") & ","
                    wSQL = wSQL & "pcr_incertezzabagno = " & pr_dbDriver.SQLValueFormat(CStr(pBathIncertezza), "R") & ","
                    wSQL = wSQL & "pcr_incertezzacampione = " & pr_dbDriver.SQLValueFormat(CStr(pSampleIncertezza), "R") & ","
                    wSQL = wSQL & "pcr_incertezzaprimario = " & pr_dbDriver.SQLValueFormat(CStr(pPrimaryIncertezza), "R") & ","
                    wSQL = wSQL & "pcr_conduttivitaRif = " & pr_dbDriver.SQLValueFormat(CStr(pMeasureRef), "R") & ","
                    wSQL = wSQL & "pcr_conduttivita = " & pr_dbDriver.SQLValueFormat(CStr(pMeasure), "R") & ","
                    wSQL = wSQL & "pcr_valido = " & pr_dbDriver.SQLBoolFormat(pValid)
                    wSQL = wSQL & " WHERE crt_certificato = " & pr_dbDriver.SQLTextFormat(pCertNumber) & " and pcr_templavoro = " & pr_dbDriver.SQLValueFormat(CStr(pWorkPoint), "R")
                Else
                    ' The INSERT includes pcr_templavoro as the third value, which the UPDATE
                    ' leaves out because that column is part of the key.
                    wSQL = "INSERT INTO punticertificato (crt_certificato,pcr_tempo,pcr_templavoro,pcr_tempbagno,pcr_tempcampione,pcr_tempprimario,pcr_incertezzabagno,pcr_incertezzacampione,pcr_incertezzaprimario,pcr_conduttivitaRif,pcr_conduttivita,pcr_valido) VALUES("
                    wSQL = wSQL & pr_dbDriver.SQLTextFormat(pCertNumber) & ","
                    wSQL = wSQL & pr_dbDriver.SQLDateTimeFormat(pPointTime) & ","
                    wSQL = wSQL & pr_dbDriver.SQLValueFormat(CStr(pWorkPoint), "R") & ","
                    wSQL = wSQL & pr_dbDriver.SQLValueFormat(CStr(pBathPoint), "R") & ","
                    wSQL = wSQL & pr_dbDriver.SQLValueFormat(CStr(pSamplePoint), "R") & ","
                    wSQL = wSQL & pr_dbDriver.SQLValueFormat(CStr(pPrimaryPoint), "R") & ","
                    wSQL = wSQL & pr_dbDriver.SQLValueFormat(CStr(pBathIncertezza), "R") & ","
                    wSQL = wSQL & pr_dbDriver.SQLValueFormat(CStr(pSampleIncertezza), "R") & ","
                    wSQL = wSQL & pr_dbDriver.SQLValueFormat(CStr(pPrimaryIncertezza), "R") & ","
                    wSQL = wSQL & pr_dbDriver.SQLValueFormat(CStr(pMeasureRef), "R") & ","
                    wSQL = wSQL & pr_dbDriver.SQLValueFormat(CStr(pMeasure), "R") & ","
                    wSQL = wSQL & pr_dbDriver.SQLBoolFormat(pValid) & ")"
                End If
                ' The reader is closed before ExecuteSql for the same reason as in
                ' SaveTemperatureCalibration.
                wOleRead.Close()
                pr_dbDriver.ExecuteSql(pr_dbConn, wSQL, Nothing)
            End If
        End Sub
        ''' <summary>
        ''' Inserts or updates one sonda row identified by the pair pSerialProbe and pStartDate,
        ''' storing the analysis counters, the constant, the owning device serial and the version.
        ''' The same probe serial with a different start date creates a separate row.
        ''' </summary>
        Public Sub SaveCell(ByVal pSerialDevice As String, ByVal pSerialProbe As String, ByVal pStartDate As Date, ByVal pEndDate As Date, ByVal pMCOCont As Integer, ByVal pMCLCont As Integer, ByVal pSATCont As Integer, ByVal pConstant As Decimal, ByVal pVersion As String)
            Dim wSQL As String
            Dim wSQLEndate As String
            Dim wOleRead As IDataReader

            wOleRead = Nothing
            If pr_dbEnabled Then
                ' The end date is stored only if it is strictly later than the start date; an
                ' equal or earlier end date writes SQL null. For example, start 10:00 and end
                ' 10:00 gives null.
                If pEndDate > pStartDate Then
                    wSQLEndate = pr_dbDriver.SQLDateTimeFormat(pEndDate)
                Else
                    wSQLEndate = "null"
                End If
                ' The lookup uses the same formatted start date that the UPDATE's WHERE and the
                ' INSERT write, so a later save with identical arguments finds the row again.
                wSQL = "SELECT 1 FROM sonda WHERE son_matricola = "
                wSQL = wSQL & pr_dbDriver.SQLTextFormat(pSerialProbe)
                wSQL = wSQL & " and son_dataInserimento = "
                wSQL = wSQL & pr_dbDriver.SQLDateTimeFormat(pStartDate)
                pr_dbDriver.SelectSql(pr_dbConn, wSQL, Nothing, wOleRead)
                ' On a match, son_matricola and son_dataInserimento are left out of the SET list
                ' and used only to select the row.
                If wOleRead.Read Then
                    wSQL = "UPDATE sonda SET "
                    wSQL = wSQL & "son_dataSostituzione = " & wSQLEndate & ","
                    wSQL = wSQL & "son_costanteCella = "
                    wSQL = wSQL & pr_dbDriver.SQLValueFormat(CStr(pConstant), "R") & ","
                    wSQL = wSQL & "dev_matricola = "
                    wSQL = wSQL & pr_dbDriver.SQLTextFormat(pSerialDevice) & ","
                    wSQL = wSQL & "son_numeroAnalisiMC = "
                    wSQL = wSQL & pMCOCont & ","
                    wSQL = wSQL & "son_numeroAnalisiMCL = "
                    wSQL = wSQL & pMCLCont & ","
                    wSQL = wSQL & "son_numeroAnalisiSAT = "
                    wSQL = wSQL & pSATCont & ","
                    wSQL = wSQL & "son_versione = "
                    wSQL = wSQL & pr_dbDriver.SQLTextFormat(pVersion) & " "
                    wSQL = wSQL & "WHERE son_matricola = "
                    wSQL = wSQL & pr_dbDriver.SQLTextFormat(pSerialProbe)
                    wSQL = wSQL & " and son_dataInserimento = "
                    wSQL = wSQL & pr_dbDriver.SQLDateTimeFormat(pStartDate)
                Else
                    ' The VALUES list below must follow this column order: probe serial, start
                    ' date, the three counters, constant, device serial, end date and version.
                    wSQL = "INSERT INTO sonda (son_matricola,son_dataInserimento,"
                    wSQL = wSQL & "son_numeroAnalisiMC,son_numeroAnalisiMCL,son_numeroAnalisiSAT,"
                    wSQL = wSQL & "son_costanteCella,dev_matricola,son_dataSostituzione,son_versione) VALUES("
                    wSQL = wSQL & pr_dbDriver.SQLTextFormat(pSerialProbe) & ","
                    wSQL = wSQL & pr_dbDriver.SQLDateTimeFormat(pStartDate) & ","
                    wSQL = wSQL & pMCOCont & ","
                    wSQL = wSQL & pMCLCont & ","
                    wSQL = wSQL & pSATCont & ","
                    wSQL = wSQL & pr_dbDriver.SQLValueFormat(CStr(pConstant), "R") & ","
                    wSQL = wSQL & pr_dbDriver.SQLTextFormat(pSerialDevice) & "," & wSQLEndate & "," & pr_dbDriver.SQLTextFormat(pVersion) & ")"
                End If
                wOleRead.Close()
                pr_dbDriver.ExecuteSql(pr_dbConn, wSQL, Nothing)
            End If
        End Sub
        ''' <summary>
        ''' Appends or refreshes rows in pDT from sonda, for one device when pSerial is given and
        ''' for every device otherwise. Each row is filled into a nine-slot array in SELECT order
        ''' and handed to LoadDataRow.
        ''' </summary>
        Protected Sub prs_loadCells(ByRef pDT As DataTable, ByVal pSerial As String)
            Dim wSQL As String
            Dim wOleRead As IDataReader
            ' An untyped array sized 8 holds nine Object slots (0 to 8), one per selected column;
            ' every slot is overwritten on each loop, so values never carry over from an earlier
            ' row.
            Dim wNewRow(8)

            wOleRead = Nothing
            If pr_dbEnabled Then
                ' Any non-empty pSerial filters by dev_matricola; an empty string or Nothing
                ' selects all sonda rows.
                If pSerial > "" Then
                    wSQL = "SELECT son_matricola,dev_matricola,son_dataInserimento,son_dataSostituzione,son_costanteCella,son_numeroAnalisiSAT,son_numeroAnalisiMC,son_numeroAnalisiMCL,son_versione FROM sonda where dev_matricola = " & pr_dbDriver.SQLTextFormat(pSerial)
                Else
                    wSQL = "SELECT son_matricola,dev_matricola,son_dataInserimento,son_dataSostituzione,son_costanteCella,son_numeroAnalisiSAT,son_numeroAnalisiMC,son_numeroAnalisiMCL,son_versione FROM sonda"
                End If
                pr_dbDriver.SelectSql(pr_dbConn, wSQL, Nothing, wOleRead)
                While wOleRead.Read()
                    ' The probe serial is read as a hexadecimal string and stored as its decimal
                    ' text, for example "1A2B" becomes "6699". This slot has no null check, unlike
                    ' the others.
                    wNewRow(0) = CStr(Convert.ToInt32(wOleRead.GetString(0), 16))
                    ' Every other column is null-checked, so DBNull reaches the DataTable as
                    ' DBNull instead of throwing from a typed getter.
                    If wOleRead.IsDBNull(1) Then
                        wNewRow(1) = DBNull.Value
                    Else
                        wNewRow(1) = CStr(Convert.ToInt32(wOleRead.GetString(1), 16))
                    End If
                    If wOleRead.IsDBNull(2) Then
                        wNewRow(2) = DBNull.Value
                    Else
                        wNewRow(2) = wOleRead.GetDateTime(2)
                    End If
                    If wOleRead.IsDBNull(3) Then
                        wNewRow(3) = DBNull.Value
                    Else
                        wNewRow(3) = wOleRead.GetDateTime(3)
                    End If
                    If wOleRead.IsDBNull(4) Then
                        wNewRow(4) = DBNull.Value
                    Else
                        wNewRow(4) = wOleRead.GetDecimal(4)
                    End If
                    If wOleRead.IsDBNull(5) Then
                        wNewRow(5) = DBNull.Value
                    Else
                        wNewRow(5) = wOleRead.GetInt32(5)
                    End If
                    If wOleRead.IsDBNull(6) Then
                        wNewRow(6) = DBNull.Value
                    Else
                        wNewRow(6) = wOleRead.GetInt32(6)
                    End If
                    If wOleRead.IsDBNull(7) Then
                        wNewRow(7) = DBNull.Value
                    Else
                        wNewRow(7) = wOleRead.GetInt32(7)
                    End If
                    If wOleRead.IsDBNull(8) Then
                        wNewRow(8) = DBNull.Value
                    Else
                        wNewRow(8) = wOleRead.GetString(8)
                    End If
                    ' With fAcceptChanges True, the row is matched on pDT's primary key if it has
                    ' one, so reloading updates rows in place; the row is left unchanged rather
                    ' than marked as added.
                    pDT.LoadDataRow(wNewRow, True)
                End While
                wOleRead.Close()
            End If
        End Sub

#End Region


        ''' <summary>
        ''' Builds the empty table that prs_loadCalibrations fills, with ten columns in the same
        ''' order as its SELECT and Id as the single-column primary key.
        ''' </summary>
        Protected Function prf_newCalibrationsDT() As DataTable
            Dim wDC As DataColumn
            Dim wDT As DataTable
            Dim wDCs(0) As DataColumn

            wDT = New DataTable
            wDT.TableName = "calibrationsTable"
            ' The Id column is kept in wDC so it can also be placed in wDCs, which becomes the
            ' primary key below.
            wDC = New DataColumn("Id", Type.GetType("System.Int32"))
            wDT.Columns.Add(wDC)
            wDCs(0) = wDC
            wDT.Columns.Add("Serial", Type.GetType("System.String"))
            wDT.Columns.Add("StartDate", Type.GetType("System.DateTime"))
            wDT.Columns.Add("EndDate", Type.GetType("System.DateTime"))
            wDT.Columns.Add("CellSerial", Type.GetType("System.String"))
            wDT.Columns.Add("CellPercentage", Type.GetType("System.Decimal"))
            wDT.Columns.Add("CalibrationOK", Type.GetType("System.Boolean"))
            wDT.Columns.Add("SampleTemperature", Type.GetType("System.Decimal"))
            wDT.Columns.Add("SampleCalBefore", Type.GetType("System.Decimal"))
            wDT.Columns.Add("SampleCalAfter", Type.GetType("System.Decimal"))
            ' Setting the primary key makes LoadDataRow replace rows that share an Id instead of
            ' adding duplicates.
            wDT.PrimaryKey = wDCs
            Return wDT
        End Function
        ''' <summary>
        ''' Fills pDT from calibrazione, newest cal_data first, filtered by device when pSerial is
        ''' non-empty. The two serial columns are converted from hexadecimal text to decimal text,
        ''' and three numeric columns go through CDec.
        ''' </summary>
        Protected Sub prs_loadCalibrations(ByRef pDT As DataTable, ByVal pSerial As String)
            Dim wSQL As String
            Dim wOleRead As IDataReader
            ' Ten Object slots (0 to 9), matching the ten columns of prf_newCalibrationsDT.
            Dim wNewRow(9)
            Dim wDecimalValue As Decimal

            wOleRead = Nothing
            If pr_dbEnabled Then
                If pSerial > "" Then
                    wSQL = "SELECT calibrazione.cal_id,cal_devmatricola,cal_data,cal_scadenza,cal_sonmatricola,cal_usuracella,cal_valida,cal_temperaturaCampione,cal_conduttivitaPrec,cal_conduttivitaSucc FROM calibrazione WHERE cal_devmatricola = " & pr_dbDriver.SQLTextFormat(pSerial) & " ORDER BY cal_data desc"
                Else
                    wSQL = "SELECT calibrazione.cal_id,cal_devmatricola,cal_data,cal_scadenza,cal_sonmatricola,cal_usuracella,cal_valida,cal_temperaturaCampione,cal_conduttivitaPrec,cal_conduttivitaSucc FROM calibrazione ORDER BY cal_data desc"
                End If
                ' If the first SELECT throws for any reason, the handler adds cal_conduttivitaPrec
                ' and cal_conduttivitaSucc as nullable decimal(9,2) columns and runs the query
                ' again.
                Try
                    pr_dbDriver.SelectSql(pr_dbConn, wSQL, Nothing, wOleRead)
                Catch ex As Exception
                    pr_dbDriver.ExecuteSql(pr_dbConn, "alter table calibrazione add cal_conduttivitaPrec decimal(9,2) null", Nothing)
                    pr_dbDriver.ExecuteSql(pr_dbConn, "alter table calibrazione add cal_conduttivitaSucc decimal(9,2) null", Nothing)
                    ' The retry is outside the Try, so if the query fails a second time the
                    ' exception goes to the caller.
                    pr_dbDriver.SelectSql(pr_dbConn, wSQL, Nothing, wOleRead)
                End Try
                While wOleRead.Read()
                    wNewRow(0) = wOleRead.GetInt32(0)
                    If wOleRead.IsDBNull(1) Then
                        wNewRow(1) = DBNull.Value
                    Else
                        ' Both the device serial here and the probe serial in slot 4 are parsed as
                        ' hexadecimal and stored as decimal text, in the same way as in
                        ' prs_loadCells.
                        wNewRow(1) = CStr(Convert.ToInt32(wOleRead.GetString(1), 16))
                    End If
                    If wOleRead.IsDBNull(2) Then
                        wNewRow(2) = DBNull.Value
                    Else
                        wNewRow(2) = wOleRead.GetDateTime(2)
                    End If
                    If wOleRead.IsDBNull(3) Then
                        wNewRow(3) = DBNull.Value
                    Else
                        wNewRow(3) = wOleRead.GetDateTime(3)
                    End If
                    If wOleRead.IsDBNull(4) Then
                        wNewRow(4) = DBNull.Value
                    Else
                        wNewRow(4) = CStr(Convert.ToInt32(wOleRead.GetString(4), 16))
                    End If
                    If wOleRead.IsDBNull(5) Then
                        wNewRow(5) = DBNull.Value
                    Else
                        ' CDec on GetValue accepts any numeric type the provider returns for this
                        ' column, while slot 7 uses GetDecimal and so needs a Decimal value.
                        wDecimalValue = CDec(wOleRead.GetValue(5))
                        wNewRow(5) = wDecimalValue
                    End If
                    If wOleRead.IsDBNull(6) Then
                        wNewRow(6) = DBNull.Value
                    Else
                        wNewRow(6) = wOleRead.GetBoolean(6)
                    End If
                    If wOleRead.IsDBNull(7) Then
                        wNewRow(7) = DBNull.Value
                    Else
                        wNewRow(7) = wOleRead.GetDecimal(7)
                    End If
                    If wOleRead.IsDBNull(8) Then
                        wNewRow(8) = DBNull.Value
                    Else
                        wDecimalValue = CDec(wOleRead.GetValue(8))
                        wNewRow(8) = wDecimalValue
                    End If
                    If wOleRead.IsDBNull(9) Then
                        wNewRow(9) = DBNull.Value
                    Else
                        wDecimalValue = CDec(wOleRead.GetValue(9))
                        wNewRow(9) = wDecimalValue
                    End If
                    ' Because Id is the primary key, a calibration already in pDT is overwritten
                    ' with the fresh values and accepted instead of being added twice.
                    pDT.LoadDataRow(wNewRow, True)
                End While
                wOleRead.Close()
            End If
        End Sub

#Region "data certifications"
        ''' <summary>
        ''' Builds an empty table for certificate rows, keyed on crt_certificato, with the columns
        ''' that SaveTemperatureCalibration writes plus four serial and model columns that it does
        ''' not set.
        ''' </summary>
        Protected Function prf_newCertificationDT() As DataTable
            Dim wDC As DataColumn
            Dim wDT As DataTable
            Dim wDCs(0) As DataColumn

            wDT = New DataTable
            wDT.TableName = "certificationTable"
            ' Certificate numbers are text, so the primary key column here is a String, unlike the
            ' Int32 Id used by prf_newCalibrationsDT.
            wDC = New DataColumn("crt_certificato", Type.GetType("System.String"))
            wDT.Columns.Add(wDC)
            wDCs(0) = wDC
            wDT.Columns.Add("crt_fornitore", Type.GetType("System.String"))
            wDT.Columns.Add("crt_cliente", Type.GetType("System.String"))
            wDT.Columns.Add("crt_indirizzo", Type.GetType("System.String"))
            wDT.Columns.Add("crt_tecnico", Type.GetType("System.String"))
            wDT.Columns.Add("crt_tempAmbiente", Type.GetType("System.Decimal"))
            wDT.Columns.Add("crt_data", Type.GetType("System.DateTime"))
            wDT.Columns.Add("crt_risultatovalido", Type.GetType("System.Boolean"))
            wDT.Columns.Add("crt_tipo", Type.GetType("System.String"))
            wDT.Columns.Add("crt_primoBagno", Type.GetType("System.Decimal"))
            wDT.Columns.Add("crt_primoCampione", Type.GetType("System.Decimal"))
            wDT.Columns.Add("crt_primoPrimario", Type.GetType("System.Decimal"))
            wDT.Columns.Add("crt_primoTempo", Type.GetType("System.DateTime"))
            wDT.Columns.Add("crt_secondoBagno", Type.GetType("System.Decimal"))
            wDT.Columns.Add("crt_secondoCampione", Type.GetType("System.Decimal"))
            wDT.Columns.Add("crt_secondoPrimario", Type.GetType("System.Decimal"))
            wDT.Columns.Add("crt_secondoTempo", Type.GetType("System.DateTime"))
            ' crt_serial, crt_model, crt_sampleserial and crt_bathserial are declared here but are
            ' not written by the certificate saves in this class.
            wDT.Columns.Add("crt_serial", Type.GetType("System.String"))
            wDT.Columns.Add("crt_model", Type.GetType("System.String"))
            wDT.Columns.Add("crt_sampleserial", Type.GetType("System.String"))
            wDT.Columns.Add("crt_bathserial", Type.GetType("System.String"))
            wDT.Columns.Add("ist_id", Type.GetType("System.Int32"))
            wDT.Columns.Add("crt_primaryMessage", Type.GetType("System.String"))
            ' With crt_certificato as the key, the table can hold at most one row per certificate
            ' number, which matches the one-row-per-number rule of SaveTemperatureCalibration.
            wDT.PrimaryKey = wDCs
            Return wDT
        End Function
#End Region
    End Class
End Namespace
