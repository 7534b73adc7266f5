Imports TeltaVan.DBDrivers
Imports TeltaVan.Devices
Imports TeltaVan.Types
Imports TeltaVan.Net


Namespace Devices.Data
    Partial Public Class daDAQDBSFunctions

#Region "Database Definitions"



#End Region


        ''' <summary>
        ''' Database
        ''' </summary>
        Public Function SaveProbeCalibration(ByRef pData As Interfaces.daStdDataCommInterface, ByVal pDate As Date, ByVal pStatusId As Integer) As Integer
            Dim sql As String
            Dim dr As System.Data.IDataReader = Nothing
            Dim newid As Integer
            Dim tmpDate As Date
            Dim tmpValue As Object
            Dim trans As Object = Nothing

            ' The model string picks which parameter fills cal_usuracella further down, and it is
            ' compared by exact, case-sensitive equality with the names tested there.
            Dim deviceModel As String = pData.GetParameter("DEVICEMODEL", False)
            newid = 0

            WriteLog("DEBUG", "SaveProbeCalibration", pDate.ToString)
            ' The calibration time is stored on pData before the pr_dbEnabled check, so callers
            ' see it even when nothing is written; with the database disabled the method returns 0
            ' right after.
            pData.SetParameter("PROBECALIBRATIONDATETIME", pDate, False)

            If Not pr_dbEnabled Then Return newid
            ' Values are appended in the same order as this column list. cal_operatore is always
            ' null, ist_id takes pStatusId, CELLSERIAL goes into cal_sonmatricola and SERIAL into
            ' cal_devmatricola.
            sql = "INSERT INTO calibrazione (cal_data,cal_valida,cal_operatore,cal_tipo,cal_scadenza,ist_id,cal_conduttivitaPrec,cal_conduttivitaSucc,cal_costantecella,cal_usuracella,cal_stabilitatemperatura,cal_temperaturacampione,cal_sonmatricola,cal_devmatricola) VALUES("
            sql += pr_dbDriver.SQLDateTimeFormat(pDate) + ","
            sql += prf_getBoolField(pData, "PROBECALIBRATIONOK") & ",null," & pr_dbDriver.SQLTextFormat("PROBECALIBRATION") & ","

            'scadenza SOSPESA da UO e' la data di inserimento + 14 GG passata come parametro = software
            tmpValue = pData.GetParameter("PROBECALIBRATIONDURATION", False)
            ' The expiry is counted in days from Now, not from pDate. A missing, non-numeric, zero
            ' or negative PROBECALIBRATIONDURATION falls back to 14, so a duration of 30 gives Now
            ' plus 30 days and -5 gives Now plus 14 days.
            If tmpValue Is Nothing OrElse
               Not IsNumeric(tmpValue) Then
                tmpValue = 14
            ElseIf tmpValue <= 0 Then
                tmpValue = 14
            End If
            tmpDate = DateAdd("d", tmpValue, Now)

            ' The computed expiry goes back into pData as well as into cal_scadenza, so the caller
            ' and the stored row share the same end time.
            pData.SetParameter("PROBECALIBRATIONENDTIME", tmpDate, False)

            'pDate = data esito
            sql += pr_dbDriver.SQLDateTimeFormat(tmpDate) & "," & pStatusId & "," _
                & prf_getNumberField(pData, "SAMPLECALBEFORE") & "," _
                & prf_getNumberField(pData, "SAMPLECALAFTER") & ","
            'costante di cella
            sql += prf_getNumberField(pData, "CELLCONSTANT") & ","

            'usura della cella = friabilita' 100-X
            If deviceModel = "iDRY" Or deviceModel = "iLIFE" AndAlso daDAQConfiguration.VersionAtLeast(pData.GetParameter("ISERIESVER", False), "4.3.5") Then
                ' AndAlso binds tighter than Or here, so any "iDRY" device uses ISERIESLIFE, while
                ' "iLIFE" uses it only when ISERIESVER is at least 4.3.5. Every other case,
                ' including an older iLIFE, uses CELLLIFEPERC.
                sql += prf_getNumberField(pData, "ISERIESLIFE") & ","
            Else
                sql += prf_getNumberField(pData, "CELLLIFEPERC") & ","
            End If

            'stabilita' temperatura
            sql += prf_getBoolField(pData, "SAMPLETEMPERATURESTABILITY") & ","
            'valore temperatura
            sql += prf_getNumberField(pData, "SAMPLETEMPERATURE") & ","

            'Serial BdC, Serial Sonda
            sql += pr_dbDriver.SQLTextFormat(pData.GetParameter("CELLSERIAL", False)) & ","
            sql += pr_dbDriver.SQLTextFormat(pData.GetParameter("SERIAL", False)) & ")"

            ' The insert and the read-back of its id share one transaction, so the max(cal_id)
            ' below sees this connection's new row before the commit.
            pr_dbDriver.BeginTransaction(pr_dbConn, trans)

            Try

                pr_dbDriver.ExecuteSql(pr_dbConn, sql, trans)

            Catch ex As Exception

                ' On a failed insert the transaction is rolled back and both conductivity columns
                ' are added outside it before one retry. Errors from the ALTERs or from the
                ' retried insert are not caught here and reach the caller.
                pr_dbDriver.RollbackTransaction(trans)

                pr_dbDriver.ExecuteSql(pr_dbConn, "alter table calibrazione add cal_conduttivitaPrec decimal(9,2) null", Nothing)
                pr_dbDriver.ExecuteSql(pr_dbConn, "alter table calibrazione add cal_conduttivitaSucc decimal(9,2) null", Nothing)

                pr_dbDriver.BeginTransaction(pr_dbConn, trans)

                pr_dbDriver.ExecuteSql(pr_dbConn, sql, trans)

            End Try
            ' The new id is taken as the highest cal_id. A NULL maximum, from an empty table, and
            ' a missing row both give 0.
            pr_dbDriver.SelectSql(pr_dbConn, "select max(cal_id) from calibrazione", trans, dr)
            If dr.Read Then
                If dr.IsDBNull(0) Then
                    newid = 0
                Else
                    newid = dr.GetInt32(0)
                End If
            Else
                newid = 0
            End If
            dr.Close()
            pr_dbDriver.CommitTransaction(trans)

            Return newid

        End Function

        ''' <summary>
        ''' This overload writes a calibration from explicit values, without a transaction, and
        ''' returns nothing. A row with the same probe serial and the same exact cal_data is updated
        ''' in place; otherwise a new row is inserted.
        ''' </summary>
        Public Sub SaveProbeCalibration(ByVal pSerialDevice As String, _
                                        ByVal pSerialProbe As String, _
                                        ByVal pDate As Date, _
                                        ByVal pEndDate As Date, _
                                        ByVal pCellLife As Int16, _
                                        ByVal pMCOCont As Integer, _
                                        ByVal pMCLCont As Integer, _
                                        ByVal pSATCont As Integer, _
                                        ByVal pConstant As Decimal, _
                                        ByVal pTemperatureStability As Boolean, _
                                        ByVal pTemperature As Decimal, _
                                        ByVal pPrevMeasure As Decimal, _
                                        ByVal pPostMeasure As Decimal, _
                                        ByVal pResult As Boolean, _
                                        ByVal pStatusId As Integer)
            Dim sql As String
            Dim newid As Integer
            Dim dr As IDataReader = Nothing
            If pr_dbEnabled Then
                ' The match needs both the probe serial and a cal_data equal to pDate as formatted
                ' by the driver, so another time for the same probe makes a new row.
                sql = "SELECT cal_id FROM calibrazione WHERE cal_sonmatricola = " & pr_dbDriver.SQLTextFormat(pSerialProbe) & " and cal_data = " & pr_dbDriver.SQLDateTimeFormat(pDate)
                pr_dbDriver.SelectSql(pr_dbConn, sql, Nothing, dr)
                If dr.Read Then
                    newid = dr.GetInt32(0)
                    ' The update rewrites every measured field but leaves ist_id as it was, so
                    ' pStatusId only takes effect when a row is inserted.
                    sql = "UPDATE calibrazione SET "
                    sql &= "cal_data = " & pr_dbDriver.SQLDateTimeFormat(pDate) & ","
                    sql &= "cal_valida = " & pr_dbDriver.SQLBoolFormat(pResult) & ","
                    sql &= "cal_tipo = " & pr_dbDriver.SQLTextFormat("PROBECALIBRATION") & ","
                    sql &= "cal_scadenza = " & pr_dbDriver.SQLDateTimeFormat(pEndDate) & ","
                    sql &= "cal_conduttivitaPrec = " & pr_dbDriver.SQLValueFormat(CStr(pPrevMeasure), "R") & ","
                    sql &= "cal_conduttivitaSucc = " & pr_dbDriver.SQLValueFormat(CStr(pPostMeasure), "R") & ","
                    sql &= "cal_costantecella = " & pr_dbDriver.SQLValueFormat(CStr(pConstant), "R") & ","
                    ' The stored wear is 100 minus pCellLife, so a cell life of 80 is saved as 20.
                    ' The insert branch below applies the same rule.
                    sql &= "cal_usuracella = " & pr_dbDriver.SQLValueFormat(CStr(100 - pCellLife), "R") & ","
                    sql &= "cal_stabilitatemperatura = " & pr_dbDriver.SQLBoolFormat(pTemperatureStability) & ","
                    sql &= "cal_temperaturacampione = " & pr_dbDriver.SQLValueFormat(CStr(pTemperature), "R") & ","
                    sql &= "cal_devmatricola = " & pr_dbDriver.SQLTextFormat(pSerialDevice) & ","
                    sql &= "cal_sonmatricola = " & pr_dbDriver.SQLTextFormat(pSerialProbe)
                    sql &= " WHERE cal_id = " & newid
                Else
                    sql = "INSERT INTO calibrazione (cal_data,cal_valida,cal_tipo,cal_scadenza,cal_conduttivitaPrec,cal_conduttivitaSucc,cal_costantecella,cal_usuracella,cal_stabilitatemperatura,cal_temperaturacampione,cal_devmatricola,cal_sonmatricola,ist_id) VALUES(" & pr_dbDriver.SQLDateTimeFormat(pDate) & ","
                    sql &= pr_dbDriver.SQLBoolFormat(pResult) & ","
                    sql &= pr_dbDriver.SQLTextFormat("PROBECALIBRATION") & ","
                    sql &= pr_dbDriver.SQLDateTimeFormat(pEndDate) & ","
                    sql &= pr_dbDriver.SQLValueFormat(CStr(pPrevMeasure), "R") & ","
                    sql &= pr_dbDriver.SQLValueFormat(CStr(pPostMeasure), "R") & ","
                    sql &= pr_dbDriver.SQLValueFormat(CStr(pConstant), "R") & ","
                    sql &= pr_dbDriver.SQLValueFormat(CStr(100 - pCellLife), "R") & ","
                    sql &= pr_dbDriver.SQLBoolFormat(pTemperatureStability) & ","
                    sql &= pr_dbDriver.SQLValueFormat(CStr(pTemperature), "R") & ","
                    sql &= pr_dbDriver.SQLTextFormat(pSerialDevice) & ","
                    sql &= pr_dbDriver.SQLTextFormat(pSerialProbe) & ","
                    sql &= pStatusId & ")"
                End If
                ' The reader is closed only after the SQL is built from its id, and before the
                ' write runs, so the connection is free for ExecuteSql.
                dr.Close()
                pr_dbDriver.ExecuteSql(pr_dbConn, sql, Nothing)
            End If
        End Sub

        ''' <summary>
        ''' The device is found by name and port plus the MAC when given, else plus the IP when
        ''' given, else by name and port alone. pDay is appended to "dev_" to name the column that
        ''' is read.
        ''' </summary>
        Public Function GetStartUpTime(ByVal pDeviceAddress As String, ByVal pDevicePort As String, ByVal pDeviceName As String, ByVal pDeviceMAC As String, ByVal pDay As String) As Date
            Dim dr As IDataReader
            Dim tmpDate As Date
            Dim pSqlWhere As String
            If pDeviceMAC > "" Then
                pSqlWhere = "dev_nome = " & pr_dbDriver.SQLTextFormat(pDeviceName) & " and dev_porta = " & pr_dbDriver.SQLTextFormat(pDevicePort) & " and dev_mac = " & pr_dbDriver.SQLTextFormat(pDeviceMAC)
            ElseIf pDeviceAddress > "" Then
                pSqlWhere = "dev_nome = " & pr_dbDriver.SQLTextFormat(pDeviceName) & " and dev_porta = " & pr_dbDriver.SQLTextFormat(pDevicePort) & " and dev_ip = " & pr_dbDriver.SQLTextFormat(pDeviceAddress)
            Else
                pSqlWhere = "dev_nome = " & pr_dbDriver.SQLTextFormat(pDeviceName) & " and dev_porta = " & pr_dbDriver.SQLTextFormat(pDevicePort)
            End If
            dr = Nothing
            pr_dbDriver.SelectSql(pr_dbConn, "SELECT dev_" & pDay & " FROM device WHERE " & pSqlWhere, Nothing, dr)
            If dr.Read Then
                ' A NULL column and a missing device both return Nothing, which is the default
                ' Date.
                If dr.IsDBNull(0) Then
                    tmpDate = Nothing
                Else
                    tmpDate = dr.GetDateTime(0)
                End If
            Else
                tmpDate = Nothing
            End If
            dr.Close()
            Return tmpDate
        End Function

        ''' <summary>
        ''' The device is located with the same three-way WHERE rule as GetStartUpTime, and pDay
        ''' again completes the "dev_" column name.
        ''' </summary>
        Public Sub SetStartUpTime(ByVal pDeviceAddress As String, ByVal pDevicePort As String, ByVal pDeviceName As String, ByVal pDeviceMAC As String, ByVal pDay As String, ByVal pTime As Date)
            Dim pSqlWhere As String
            If pDeviceMAC > "" Then
                pSqlWhere = "dev_nome = " & pr_dbDriver.SQLTextFormat(pDeviceName) & " and dev_porta = " & pr_dbDriver.SQLTextFormat(pDevicePort) & " and dev_mac = " & pr_dbDriver.SQLTextFormat(pDeviceMAC)
            ElseIf pDeviceAddress > "" Then
                pSqlWhere = "dev_nome = " & pr_dbDriver.SQLTextFormat(pDeviceName) & " and dev_porta = " & pr_dbDriver.SQLTextFormat(pDevicePort) & " and dev_ip = " & pr_dbDriver.SQLTextFormat(pDeviceAddress)
            Else
                pSqlWhere = "dev_nome = " & pr_dbDriver.SQLTextFormat(pDeviceName) & " and dev_porta = " & pr_dbDriver.SQLTextFormat(pDevicePort)
            End If
            ' IsDate holds for any Date, so the test comes down to pTime being later than the
            ' default Date. Passing Nothing writes NULL, which GetStartUpTime reads back as
            ' Nothing.
            If IsDate(pTime) AndAlso pTime > Nothing Then
                pr_dbDriver.ExecuteSql(pr_dbConn, "UPDATE device SET dev_" & pDay & " = " & pr_dbDriver.SQLDateTimeFormat(pTime) & " WHERE " & pSqlWhere, Nothing)
            Else
                pr_dbDriver.ExecuteSql(pr_dbConn, "UPDATE device SET dev_" & pDay & " = NULL WHERE " & pSqlWhere, Nothing)
            End If
        End Sub
        ''' <summary>
        ''' The low byte comes first in the output, then the middle and high bytes. &amp;H123456
        ''' gives b=86, g=52, r=18 and returns "86 52 18". The divisions are exact because the
        ''' masked values are multiples of 256 and 65536.
        ''' </summary>
        Private Function prf_decodeColor(ByVal pColor As Int32) As String
            Dim r, g, b As Int32
            b = pColor And &HFF
            g = (pColor And &HFF00L) / 256
            r = (pColor And &HFF0000L) / 65536
            Return b & " " & g & " " & r
        End Function
        ''' <summary>
        ''' The first part becomes the low byte, the second the middle byte and the third the high
        ''' byte, which reverses prf_decodeColor: "86 52 18" gives 18*65536 + 52*256 + 86 = 1193046.
        ''' Fewer than three parts, a non-numeric part or an empty part from a double space throws.
        ''' </summary>
        Private Function prf_getColor(ByVal pColors As String) As String
            Dim colors() As String
            Dim red, green, blue As Integer
            colors = pColors.Split(" "c)
            red = colors(0)
            green = colors(1)
            blue = colors(2)

            Return CStr(blue * 65536L + green * 256L + red)
        End Function
        ''' <summary>
        ''' The value is validated and then returned as trimmed text for direct use in SQL. "null"
        ''' in any case becomes the SQL keyword, and " 12.5 " becomes "12.5". Nothing, "", "1,5" and
        ''' NaN all throw, because the parse uses the invariant culture and forbids thousands
        ''' separators.
        ''' </summary>
        Private Function prf_numberValue(ByVal pValue As String) As String
            Dim tmpNumber As Double
            If pValue IsNot Nothing Then
                If String.Equals(pValue.Trim(), "null", StringComparison.OrdinalIgnoreCase) Then Return "null"
                If Double.TryParse(pValue, System.Globalization.NumberStyles.Float, System.Globalization.CultureInfo.InvariantCulture, tmpNumber) _
                   AndAlso Not Double.IsNaN(tmpNumber) AndAlso Not Double.IsInfinity(tmpNumber) Then
                    Return pValue.Trim()
                End If
            End If
            Throw New ArgumentException("Invalid numeric value: " & pValue)
        End Function
        ''' <summary>
        ''' The project is looked up by pro_codice and created only when no row matches, with the
        ''' code also used as description. The returned id is 0 when the database is disabled.
        ''' </summary>
        Public Function ImportProject(ByVal pProject As String) As Integer
            Dim tmpId As Integer = 0
            Dim dr As IDataReader
            Dim trans As Object = Nothing
            dr = Nothing
            If pr_dbEnabled Then

                'check existing project
                pr_dbDriver.SelectSql(pr_dbConn, "SELECT pro_id FROM progetto WHERE pro_codice = " & pr_dbDriver.SQLTextFormat(pProject), Nothing, dr)
                If dr.Read Then
                    tmpId = dr.GetInt32(0)
                Else
                    tmpId = 0
                End If
                dr.Close()

                If tmpId = 0 Then
                    pr_dbDriver.BeginTransaction(pr_dbConn, trans)
                    Try
                        pr_dbDriver.ExecuteSql(pr_dbConn, "INSERT INTO progetto (pro_descrizione,pro_codice,pro_tempoInserimento) VALUES(" _
                                              & pr_dbDriver.SQLTextFormat(pProject) & "," _
                                              & pr_dbDriver.SQLTextFormat(pProject) & "," _
                                              & pr_dbDriver.GetFunction("NOW") & ")", trans)
                    Catch ex As Exception
                        ' This fallback runs when the plain insert fails: it sets pro_id
                        ' explicitly to max(pro_id) + 1, so 41 gives 42. A maximum that is not
                        ' positive inserts nothing.
                        Try
                            pr_dbDriver.SelectSql(pr_dbConn, "SELECT max(pro_id) FROM progetto", trans, dr)
                            If dr.Read Then
                                tmpId = dr.GetInt32(0)
                            End If
                            dr.Close()
                            If tmpId > 0 Then
                                pr_dbDriver.ExecuteSql(pr_dbConn, "INSERT INTO progetto (pro_id,pro_descrizione,pro_codice,pro_tempoInserimento) VALUES(" _
                                                      & tmpId + 1 & "," _
                                                      & pr_dbDriver.SQLTextFormat(pProject) & "," _
                                                      & pr_dbDriver.SQLTextFormat(pProject) & "," _
                                                      & pr_dbDriver.GetFunction("NOW") & ")", trans)
                            End If
                        Catch
                            ' The reader is closed before the rollback, and the original error is
                            ' then rethrown to the caller.
                            If dr IsNot Nothing AndAlso Not dr.IsClosed Then dr.Close()
                            pr_dbDriver.RollbackTransaction(trans)
                            Throw
                        End Try
                    End Try

                    ' The id is read back as the highest pro_id inside the transaction, which
                    ' depends on the new row holding it.
                    pr_dbDriver.SelectSql(pr_dbConn, "SELECT max(pro_id) FROM progetto", trans, dr)
                    If dr.Read Then
                        tmpId = dr.GetInt32(0)
                    End If
                    dr.Close()
                    pr_dbDriver.CommitTransaction(trans)
                End If


            End If
            Return tmpId
        End Function

        ''' <summary>
        ''' A sample type is found by tip_codice or created. Unless it is reserved, its four display
        ''' rows MCO, REL, SAT and DIF for pAnalysisType then get their axes, reference lines, band
        ''' colours and texts.
        ''' </summary>
        Public Function ImportSampleType(ByVal pSampleType As String, ByVal pAnalysisType As String, ByVal pMCOxMin As String, ByVal pMCOxMax As String, ByVal pMCOyMin As String, ByVal pMCOyMax As String, _
                                         ByVal pRELColor1 As String, ByVal pRELColor2 As String, ByVal pRELColor3 As String, ByVal pRELColor4 As String, ByVal pRELxMin As String, _
                                         ByVal pRELxMax As String, ByVal pRELy1 As String, ByVal pRELy2 As String, ByVal pRELy3 As String, ByVal pRELy4 As String, ByVal pRELy5 As String, _
                                         ByVal pRELText1 As String, ByVal pRELText2 As String, ByVal pRELText3 As String, ByVal pRELText4 As String, _
                                         ByVal pSATxMin As String, ByVal pSATxMax As String, ByVal pSATyMin As String, ByVal pSATyMax As String, _
                                         ByVal pDIFColor1 As String, ByVal pDIFColor2 As String, ByVal pDIFxMin As String, ByVal pDIFxMax As String, ByVal pDIFyMin As String, ByVal pDIFyMax As String, _
                                         ByVal pDIFText1 As String, ByVal pDIFText2 As String _
                                         ) As Integer
            Dim tmpId As Integer = 0
            Dim tmpReserved As Boolean
            Dim dr As IDataReader
            Dim trans As Object = Nothing
            dr = Nothing
            If pr_dbEnabled Then

                'check old sampletype and set field
                pr_dbDriver.SelectSql(pr_dbConn, "SELECT tip_id,tip_riservato FROM tipologiaCampione WHERE tip_codice = " & pr_dbDriver.SQLTextFormat(pSampleType), Nothing, dr)
                If dr.Read Then
                    tmpId = dr.GetInt32(0)
                    ' tip_riservato is read only for an existing type. A new type keeps the
                    ' default False, so it always receives the updates below.
                    tmpReserved = dr.GetBoolean(1)
                Else
                    tmpId = 0
                End If
                dr.Close()

                If tmpId = 0 Then
                    pr_dbDriver.BeginTransaction(pr_dbConn, trans)
                    Try
                        ' A new type gets 1, 240 and 14400 as its sample time, sample memories and
                        ' maximum MCL.
                        pr_dbDriver.ExecuteSql(pr_dbConn, "INSERT INTO tipologiaCampione (tip_descrizione,tip_codice,tip_tempoInserimento,tip_sampletime,tip_samplememories,tip_samplemaxmcl) VALUES(" _
                                              & pr_dbDriver.SQLTextFormat(pSampleType) & "," _
                                              & pr_dbDriver.SQLTextFormat(pSampleType) & "," _
                                              & pr_dbDriver.GetFunction("NOW") _
                                              & ",1,240,14400)", trans)
                    Catch ex As Exception
                        ' Unlike ImportProject, this fallback inserts with max(tip_id) + 1 without
                        ' checking that the maximum is positive.
                        Try
                            pr_dbDriver.SelectSql(pr_dbConn, "SELECT max(tip_id) FROM tipologiaCampione", trans, dr)
                            If dr.Read Then
                                tmpId = dr.GetInt32(0)
                            End If
                            dr.Close()
                            pr_dbDriver.ExecuteSql(pr_dbConn, "INSERT INTO tipologiaCampione (tip_id,tip_descrizione,tip_codice,tip_tempoInserimento,tip_sampletime,tip_samplememories,tip_samplemaxmcl) VALUES(" _
                                                  & tmpId + 1 & "," _
                                                  & pr_dbDriver.SQLTextFormat(pSampleType) & "," _
                                                  & pr_dbDriver.SQLTextFormat(pSampleType) & "," _
                                                  & pr_dbDriver.GetFunction("NOW") _
                                                  & ",1,240,14400)", trans)
                        Catch
                            If dr IsNot Nothing AndAlso Not dr.IsClosed Then dr.Close()
                            pr_dbDriver.RollbackTransaction(trans)
                            Throw
                        End Try
                    End Try
                    pr_dbDriver.SelectSql(pr_dbConn, "SELECT max(tip_id) FROM tipologiaCampione", trans, dr)
                    If dr.Read Then
                        tmpId = dr.GetInt32(0)
                    End If
                    dr.Close()
                    ' The new type copies every parameter row of tip_id 1 in the same transaction.
                    ' If tip_id 1 has no rows, nothing is copied, and the updates below match no
                    ' row.
                    pr_dbDriver.ExecuteSql(pr_dbConn, "INSERT INTO tipologiaAnalisiParametri (tip_id,tip_visualizzazione,ana_tipo,tip_coloreBanda1,tip_coloreBanda2,tip_coloreBanda3,tip_coloreBanda4,tip_YRif1,tip_YRif2,tip_YRif3,tip_YRif4,tip_YRif5,tip_testoBanda1,tip_testoBanda2,tip_testoBanda3,tip_testoBanda4,tip_minX,tip_maxX,tip_sampletime,tip_samplememories) SELECT " & tmpId & ",tip_visualizzazione,ana_tipo,tip_coloreBanda1,tip_coloreBanda2,tip_coloreBanda3,tip_coloreBanda4,tip_YRif1,tip_YRif2,tip_YRif3,tip_YRif4,tip_YRif5,tip_testoBanda1,tip_testoBanda2,tip_testoBanda3,tip_testoBanda4,tip_minX,tip_maxX,tip_sampletime,tip_samplememories FROM tipologiaAnalisiParametri WHERE tip_id = 1", trans)

                    pr_dbDriver.CommitTransaction(trans)
                End If

                ' Each update runs on its own outside any transaction, and its SQL is built before
                ' it runs. A bad number or colour throws before that update runs, and the updates
                ' already run stay applied. pAnalysisType is quoted by doubling its single quotes.
                If tmpId > 0 AndAlso tmpReserved = False Then
                    ' MCO uses only its range: yMin goes into tip_YRif1, yMax into tip_YRif5, and
                    ' the colours, texts and middle references are cleared.
                    pr_dbDriver.ExecuteSql(pr_dbConn, "UPDATE tipologiaAnalisiParametri SET " _
                                          & "tip_coloreBanda1 = null,tip_coloreBanda2 = null,tip_coloreBanda3 = null,tip_coloreBanda4 = null," _
                                          & "tip_YRif1 = " & prf_numberValue(pMCOyMin) & ",tip_YRif2 = null,tip_YRif3 = null,tip_YRif4 = null,tip_YRif5 = " & prf_numberValue(pMCOyMax) & "," _
                                          & "tip_testoBanda1 = null,tip_testoBanda2 = null,tip_testoBanda3 = null,tip_testoBanda4 = null," _
                                          & "tip_minX = " & prf_numberValue(pMCOxMin) & ",tip_maxX = " & prf_numberValue(pMCOxMax) _
                                          & " WHERE tip_id = " & tmpId & " AND tip_visualizzazione = '" & "MCO" & "'AND ana_tipo = '" & Replace(pAnalysisType, "'", "''") & "'", Nothing)
                    ' REL is the only view that fills all four band colours, all five Y references
                    ' and all four band texts.
                    pr_dbDriver.ExecuteSql(pr_dbConn, "UPDATE tipologiaAnalisiParametri SET " _
                                          & "tip_coloreBanda1 = " & prf_getColor(pRELColor1) & ",tip_coloreBanda2 = " & prf_getColor(pRELColor2) & ",tip_coloreBanda3 = " & prf_getColor(pRELColor3) & ",tip_coloreBanda4 = " & prf_getColor(pRELColor4) & "," _
                                          & "tip_YRif1 = " & prf_numberValue(pRELy1) & ",tip_YRif2 = " & prf_numberValue(pRELy2) & ",tip_YRif3 = " & prf_numberValue(pRELy3) & ",tip_YRif4 = " & prf_numberValue(pRELy4) & ",tip_YRif5 = " & prf_numberValue(pRELy5) & "," _
                                          & "tip_testoBanda1 = " & pr_dbDriver.SQLTextFormat(pRELText1) & ",tip_testoBanda2 = " & pr_dbDriver.SQLTextFormat(pRELText2) & ",tip_testoBanda3 = " & pr_dbDriver.SQLTextFormat(pRELText3) & ",tip_testoBanda4 = " & pr_dbDriver.SQLTextFormat(pRELText4) & "," _
                                          & "tip_minX = " & prf_numberValue(pRELxMin) & ",tip_maxX = " & prf_numberValue(pRELxMax) _
                                          & " WHERE tip_id = " & tmpId & " AND tip_visualizzazione = '" & "REL" & "'AND ana_tipo = '" & Replace(pAnalysisType, "'", "''") & "'", Nothing)
                    ' SAT follows the same range-only layout as MCO.
                    pr_dbDriver.ExecuteSql(pr_dbConn, "UPDATE tipologiaAnalisiParametri SET " _
                                          & "tip_coloreBanda1 = null,tip_coloreBanda2 = null,tip_coloreBanda3 = null,tip_coloreBanda4 = null," _
                                          & "tip_YRif1 = " & prf_numberValue(pSATyMin) & ",tip_YRif2 = null,tip_YRif3 = null,tip_YRif4 = null,tip_YRif5 = " & prf_numberValue(pSATyMax) & "," _
                                          & "tip_testoBanda1 = null,tip_testoBanda2 = null,tip_testoBanda3 = null,tip_testoBanda4 = null," _
                                          & "tip_minX = " & prf_numberValue(pSATxMin) & ",tip_maxX = " & prf_numberValue(pSATxMax) _
                                          & " WHERE tip_id = " & tmpId & " AND tip_visualizzazione = '" & "SAT" & "'AND ana_tipo = '" & Replace(pAnalysisType, "'", "''") & "'", Nothing)
                    ' DIF sets two bands with colours and texts, and fixes tip_YRif2 at 0 between
                    ' yMin and yMax.
                    pr_dbDriver.ExecuteSql(pr_dbConn, "UPDATE tipologiaAnalisiParametri SET " _
                                          & "tip_coloreBanda1 = " & prf_getColor(pDIFColor1) & ",tip_coloreBanda2 = " & prf_getColor(pDIFColor2) & ",tip_coloreBanda3 = null,tip_coloreBanda4 = null," _
                                          & "tip_YRif1 = " & prf_numberValue(pDIFyMin) & ",tip_YRif2 = 0,tip_YRif3 = null,tip_YRif4 = null,tip_YRif5 = " & prf_numberValue(pDIFyMax) & "," _
                                          & "tip_testoBanda1 = " & pr_dbDriver.SQLTextFormat(pDIFText1) & ",tip_testoBanda2 = " & pr_dbDriver.SQLTextFormat(pDIFText2) & ",tip_testoBanda3 = null,tip_testoBanda4 = null," _
                                          & "tip_minX = " & prf_numberValue(pDIFxMin) & ",tip_maxX = " & prf_numberValue(pDIFxMax) _
                                          & " WHERE tip_id = " & tmpId & " AND tip_visualizzazione = '" & "DIF" & "'AND ana_tipo = '" & Replace(pAnalysisType, "'", "''") & "'", Nothing)
                End If

            End If
            Return tmpId
        End Function
        ''' <summary>
        ''' This returns 0 when no sample type has the code; otherwise it returns the first tip_id
        ''' the reader yields.
        ''' </summary>
        Public Function GetSampleTypeId(ByVal pSampleType As String) As Integer
            Dim dr As IDataReader = Nothing
            Dim tmpId As Integer
            pr_dbDriver.SelectSql(pr_dbConn, "SELECT tip_id FROM tipologiaCampione WHERE tip_codice = " & pr_dbDriver.SQLTextFormat(pSampleType), Nothing, dr)
            If dr.Read Then
                tmpId = dr.GetInt32(0)
            Else
                tmpId = 0
            End If
            dr.Close()
            Return tmpId
        End Function

        ''' <summary>
        ''' This is a linear formula for positive input, so an IPT of 10 gives 10.81 + 2.97 = 13.78.
        ''' Zero or a negative IPT returns 0. The Double result is converted back to Decimal on
        ''' return.
        ''' </summary>
        Public Function GetIPTSaturation(ByVal pIPT As Decimal) As Decimal
            If pIPT > 0 Then
                Return (10.81 + 0.297 * CDbl(pIPT))
            Else
                Return 0
            End If
        End Function


    End Class
End Namespace
