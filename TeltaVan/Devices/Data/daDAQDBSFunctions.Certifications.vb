' Loads certificate records, their measurement points and the device list from the database into
' caller-supplied DataTables, and builds empty DataTable and DataSet schemas with primary keys and
' relations for callers to fill. It also produces string lists of project codes and sample-type
' parameters for synchronisation. Every database method does nothing unless pr_dbEnabled is True,
' and runs its query through pr_dbDriver on pr_dbConn. Each reader loop copies columns into an
' object array by position and hands it to LoadDataRow, so the array order must match the target
' table's column order.
Imports TeltaVan.DBDrivers

Namespace Devices.Data
Partial Public Class daDAQDBSFunctions

	''' <summary>
	''' Carica le informazioni delle certificazioni precedentemente salvate
	''' </summary>
	''' <param name="pDT">table nella quali carare i punti</param>
	''' <param name="pCertNumber">numero di certificazione da caricare. Se la stringa è vuota, la tabela viene azzerata</param>
	''' <remarks></remarks>
	Protected Sub prs_loadCertification(ByRef pDT As System.Data.DataTable, ByVal pCertNumber As String)
		Dim cmdText As String
		' Holds 23 slots although the query returns 21 columns: slots 19 and 20 are derived from
		' the serial, so reader columns 19 and 20 land in slots 21 and 22.
		Dim row(22) As Object
		Dim dr As IDataReader = Nothing
		Dim temp As Decimal

		If pr_dbEnabled = True Then
			' The string comparison is True for any non-empty text, so this chooses between the
			' filtered and the unfiltered query.
			If pCertNumber > "" Then
				cmdText = "SELECT crt_certificato, crt_fornitore, crt_cliente, crt_indirizzo, crt_tecnico" & _
				 ", crt_tempAmbiente, crt_data, crt_risultatovalido, crt_tipo, crt_primoBagno, crt_primoCampione" & _
				 ", crt_primoPrimario, crt_primoTempo, crt_secondoBagno, crt_secondoCampione, crt_secondoPrimario" & _
				 ", crt_secondoTempo, dev_matricola, ist_modello, istantanea.ist_id, crt_primaryMessage" & _
				 " FROM certificatotemperature" & _
				 " INNER JOIN istantanea ON" & _
					" certificatotemperature.ist_id = istantanea.ist_id" & _
				" WHERE" & _
					" crt_certificato = '" & Replace(pCertNumber, "'", "''") & "'" & _
         " ORDER BY crt_data desc"
			Else
				cmdText = "SELECT crt_certificato, crt_fornitore, crt_cliente, crt_indirizzo, crt_tecnico" & _
				 ", crt_tempAmbiente, crt_data, crt_risultatovalido, crt_tipo, crt_primoBagno, crt_primoCampione" & _
				 ", crt_primoPrimario, crt_primoTempo, crt_secondoBagno, crt_secondoCampione, crt_secondoPrimario" & _
				 ", crt_secondoTempo, dev_matricola, ist_modello, istantanea.ist_id, crt_primaryMessage" & _
				 " FROM certificatotemperature" & _
				 " INNER JOIN istantanea ON" & _
					" certificatotemperature.ist_id = istantanea.ist_id" & _
         " ORDER BY crt_data desc"
			End If
			pr_dbDriver.SelectSql(pr_dbConn, cmdText, Nothing, dr)

			' Finally closes the reader even when a conversion inside the loop throws.
			Try
			Do While dr.Read()
				' Column 0 is read without a null check, so the query must never return a null
				' certificate number.
				row(0) = dr.GetString(0)
				'crt_fornitore, crt_cliente, crt_indirizzo, crt_tecnico, Decimal, crt_data, crt_risultatovalido, crt_tipo, 
				If dr.IsDBNull(1) Then
					row(1) = DBNull.Value
				Else
					row(1) = dr.GetString(1)
				End If
				If dr.IsDBNull(2) Then
					row(2) = DBNull.Value
				Else
					row(2) = dr.GetString(2)
				End If
				If dr.IsDBNull(3) Then
					row(3) = DBNull.Value
				Else
					row(3) = dr.GetString(3)
				End If
				If dr.IsDBNull(4) Then
					row(4) = DBNull.Value
				Else
					row(4) = dr.GetString(4)
				End If
				If dr.IsDBNull(5) Then
					row(5) = DBNull.Value
				Else
					' Assigning GetValue to a Decimal converts whatever numeric type the provider
					' returns, so the row gets a Decimal for every non-null value.
					temp = dr.GetValue(5)
					row(5) = temp
				End If
				If dr.IsDBNull(6) Then
					row(6) = DBNull.Value
				Else
					row(6) = dr.GetDateTime(6)
				End If
				If dr.IsDBNull(7) Then
					row(7) = DBNull.Value
				Else
					row(7) = dr.GetBoolean(7)
				End If
				If dr.IsDBNull(8) Then
					row(8) = DBNull.Value
				Else
					row(8) = dr.GetString(8)
				End If
				' crt_primoBagno, crt_primoCampione, crt_primoPrimario, crt_primoTempo, crt_secondoBagno, crt_secondoCampione
				If dr.IsDBNull(9) Then
					row(9) = DBNull.Value
				Else
					temp = dr.GetValue(9)
					row(9) = temp
				End If
				If dr.IsDBNull(10) Then
					row(10) = DBNull.Value
				Else
					temp = dr.GetValue(10)
					row(10) = temp
				End If
				If dr.IsDBNull(11) Then
					row(11) = DBNull.Value
				Else
					temp = dr.GetValue(11)
					row(11) = temp
				End If
				If dr.IsDBNull(12) Then
					row(12) = DBNull.Value
				Else
					row(12) = dr.GetDateTime(12)
				End If
				If dr.IsDBNull(13) Then
					row(13) = DBNull.Value
				Else
					temp = dr.GetValue(13)
					row(13) = temp
				End If
				' crt_secondoPrimario, crt_secondoTempo
				If dr.IsDBNull(14) Then
					row(14) = DBNull.Value
				Else
					temp = dr.GetValue(14)
					row(14) = temp
				End If
				If dr.IsDBNull(15) Then
					row(15) = DBNull.Value
				Else
					temp = dr.GetValue(15)
					row(15) = temp
				End If
				If dr.IsDBNull(16) Then
					row(16) = DBNull.Value
				Else
					row(16) = dr.GetDateTime(16)
				End If
				If dr.IsDBNull(17) Then
					row(17) = DBNull.Value
				Else
					' The stored serial is parsed as hexadecimal text and stored as decimal text;
					' for example "1A" becomes "26". A value that is not valid hex throws here.
					row(17) = CStr(Convert.ToInt32(dr.GetString(17), 16))
				End If
				If dr.IsDBNull(18) Then
					row(18) = DBNull.Value
				Else
					row(18) = dr.GetString(18)
				End If
				'CertificationWaterSerial
				If dr.IsDBNull(17) Then
					row(19) = DBNull.Value
				Else
					row(19) = Convert.ToInt32(dr.GetString(17), 16) & "/W"
				End If
				'CertificationBoilerSerial
				If dr.IsDBNull(17) Then
					row(20) = DBNull.Value
				Else
					row(20) = Convert.ToInt32(dr.GetString(17), 16) & "/B"
				End If
				If dr.IsDBNull(19) Then
					row(21) = DBNull.Value
				Else
					' Reader column 19 is istantanea.ist_id, shifted into slot 21 because of the
					' two derived serials.
					row(21) = dr.GetInt32(19)
				End If
				If dr.IsDBNull(20) Then
					row(22) = DBNull.Value
				Else
					row(22) = dr.GetString(20)
				End If

				' With True, the row is accepted immediately, so it is not marked as added; if pDT
				' has a primary key, a row with a matching key is updated instead of added.
				pDT.LoadDataRow(row, True)
			Loop
			Finally
			dr.Close()
			End Try
		End If
	End Sub
	''' <summary>
	''' Verifica se lo strumento è stato certificato nell'ultimo anno
	''' </summary>
	''' <param name="pDeviceSerial">Numero di matricola dello strumento da certificare</param>
	''' <param name="poutLastCertificationDate">Data dell'ultima certificazione, se lo strumento è stato certificato, Nothing altrimenti</param>
	''' <returns>True se lo strumento è stato certificato da meno di un anno, False altrimenti</returns>
	''' <remarks></remarks>
	Public Function IsTempCertified(ByVal pDeviceSerial As String, ByRef poutLastCertificationDate As DateTime, ByRef poutLastCertificationNumber As String) As Boolean
		Dim cmdText As String
		Dim dr As IDataReader = Nothing

		poutLastCertificationDate = DateTime.MinValue
		poutLastCertificationNumber = ""

		IsTempCertified = False

		If pr_dbEnabled = True Then
			cmdText = "SELECT crt_certificato, crt_data FROM certificatotemperature" & _
				" INNER JOIN istantanea ON" & _
					" certificatotemperature.ist_id = istantanea.ist_id" & _
				" WHERE" & _
					" dev_matricola = '" & Replace(pDeviceSerial, "'", "''") & "'" & _
         " ORDER BY crt_data desc"


			' SelectSql must return an open reader in dr; the code below assumes it is not
			' Nothing.
			pr_dbDriver.SelectSql(pr_dbConn, cmdText, Nothing, dr)
			If dr.Read Then
				' The number is returned even when the date is null, in which case the result
				' stays False and the date stays MinValue.
				poutLastCertificationNumber = dr.GetString(0)
				If Not dr.IsDBNull(1) Then
					poutLastCertificationDate = dr.GetDateTime(1)
					' DateDiff with DateInterval.Year counts calendar-year boundaries, not elapsed
					' time. A certificate from any day of the previous calendar year gives 1 and
					' passes, and one from the current year gives 0.
					If DateDiff(DateInterval.Year, poutLastCertificationDate, Today) <= 1 Then
						IsTempCertified = True
					End If
				End If
			End If
			dr.Close()
		End If
	End Function
	''' <summary>
	''' Builds the empty schema for certificate points. Its column order matches the SELECT in
	''' prs_loadCertificationPoints, so the positional arrays load into the right columns.
	''' </summary>
	Protected Function prf_newCertificationPointsDT() As DataTable
		Dim dt As DataTable
		Dim keys(1) As DataColumn
		Dim col As DataColumn

		dt = New DataTable
		dt.TableName = "certificationPointsTable"

		col = New DataColumn("crt_certificato", System.Type.GetType("System.String"))
		dt.Columns.Add(col)
		' The key combines certificate and working temperature, so each certificate holds at most
		' one point per working temperature. Reloading the same pair updates that row through
		' LoadDataRow.
		keys(0) = col

		col = New DataColumn("pcr_templavoro", System.Type.GetType("System.Decimal"))
		dt.Columns.Add(col)
		keys(1) = col

		dt.Columns.Add("pcr_tempcampione", System.Type.GetType("System.Decimal"))
		dt.Columns.Add("pcr_tempbagno", System.Type.GetType("System.Decimal"))
		dt.Columns.Add("pcr_tempprimario", System.Type.GetType("System.Decimal"))

		dt.Columns.Add("pcr_incertezzacampione", System.Type.GetType("System.Decimal"))
		dt.Columns.Add("pcr_incertezzabagno", System.Type.GetType("System.Decimal"))
		dt.Columns.Add("pcr_incertezzaprimario", System.Type.GetType("System.Decimal"))

		dt.Columns.Add("pcr_tempo", System.Type.GetType("System.DateTime"))

		dt.Columns.Add("pcr_conduttivitaRif", System.Type.GetType("System.Decimal"))
		dt.Columns.Add("pcr_conduttivita", System.Type.GetType("System.Decimal"))
		dt.Columns.Add("pcr_valido", System.Type.GetType("System.Boolean"))

		dt.PrimaryKey = keys

		Return dt
	End Function
	''' <summary>
	''' Carica le informazioni dei punti usate per una certificazione
	''' </summary>
	''' <param name="pDT">table nella quali carare i punti</param>
	''' <param name="pCertNumber">numero di certificazione da caricare</param>
	''' <remarks></remarks>
	Protected Sub prs_loadCertificationPoints(ByRef pDT As System.Data.DataTable, ByVal pCertNumber As String)
		Dim cmdText As String
		' Twelve slots, one per selected column, in the same order as
		' prf_newCertificationPointsDT.
		Dim row(11) As Object
		Dim dr As IDataReader = Nothing
		Dim temp As Decimal

		If pr_dbEnabled = True Then
			If pCertNumber > "" Then
				cmdText = "SELECT crt_certificato, pcr_templavoro, pcr_tempcampione, pcr_tempbagno, pcr_tempprimario" & _
				 ", pcr_incertezzacampione, pcr_incertezzabagno, pcr_incertezzaprimario, pcr_tempo, pcr_conduttivitaRif" & _
				 ", pcr_conduttivita, pcr_valido" & _
				 " FROM punticertificato" & _
				 " WHERE crt_certificato = '" & Replace(pCertNumber, "'", "''") & "'" & _
         " ORDER BY crt_certificato,pcr_tempLavoro desc"
			Else
				cmdText = "SELECT crt_certificato, pcr_templavoro, pcr_tempcampione, pcr_tempbagno, pcr_tempprimario" & _
				 ", pcr_incertezzacampione, pcr_incertezzabagno, pcr_incertezzaprimario, pcr_tempo, pcr_conduttivitaRif" & _
				 ", pcr_conduttivita, pcr_valido" & _
				 " FROM punticertificato" & _
         " ORDER BY crt_certificato,pcr_tempLavoro desc"
			End If

			pr_dbDriver.SelectSql(pr_dbConn, cmdText, Nothing, dr)

			Do While dr.Read()
				' Column 0 is read without a null check, so every point must carry a certificate
				' number.
				row(0) = dr.GetString(0)

				If dr.IsDBNull(1) Then
					row(1) = DBNull.Value
				Else
					' Converting through the Decimal variable gives the Decimal point columns a
					' matching value type.
					temp = dr.GetValue(1)
					row(1) = temp
				End If
				If dr.IsDBNull(2) Then
					row(2) = DBNull.Value
				Else
					temp = dr.GetValue(2)
					row(2) = temp
				End If
				If dr.IsDBNull(3) Then
					row(3) = DBNull.Value
				Else
					temp = dr.GetValue(3)
					row(3) = temp
				End If
				If dr.IsDBNull(4) Then
					row(4) = DBNull.Value
				Else
					temp = dr.GetValue(4)
					row(4) = temp
				End If
				If dr.IsDBNull(5) Then
					row(5) = DBNull.Value
				Else
					temp = dr.GetValue(5)
					row(5) = temp
				End If
				If dr.IsDBNull(6) Then
					row(6) = DBNull.Value
				Else
					temp = dr.GetValue(6)
					row(6) = temp
				End If
				If dr.IsDBNull(7) Then
					row(7) = DBNull.Value
				Else
					temp = dr.GetValue(7)
					row(7) = temp
				End If
				If dr.IsDBNull(8) Then
					row(8) = DBNull.Value
				Else
					row(8) = dr.GetDateTime(8)
				End If
				If dr.IsDBNull(9) Then
					row(9) = DBNull.Value
				Else
					temp = dr.GetValue(9)
					row(9) = temp
				End If
				If dr.IsDBNull(10) Then
					row(10) = DBNull.Value
				Else
					temp = dr.GetValue(10)
					row(10) = temp
				End If
				If dr.IsDBNull(11) Then
					row(11) = DBNull.Value
				Else
					row(11) = dr.GetBoolean(11)
				End If

				' Rows whose (certificate, working temperature) already exist in pDT are
				' overwritten rather than duplicated, because the table built by
				' prf_newCertificationPointsDT has that primary key.
				pDT.LoadDataRow(row, True)
			Loop
			dr.Close()
		End If
	End Sub

	''' <summary>
	''' Public entry point that returns a new empty table from the protected builder.
	''' </summary>
	Public Function NewAnalysisSampleDT() As DataTable
		Return prf_newAnalysisSampleDT()
	End Function
	Protected Function prf_newAnalysisSampleDT() As DataTable
		Dim dt As DataTable
		Dim keys(1) As DataColumn
		Dim col As DataColumn

		dt = New DataTable
		dt.TableName = "analysisSampleTable"

		col = New DataColumn("anaId", System.Type.GetType("System.Int32"))
		dt.Columns.Add(col)
		' anaId together with Sequence forms the key, so each analysis can hold one sample per
		' sequence number.
		keys(0) = col

		col = New DataColumn("Sequence", System.Type.GetType("System.Int32"))
		dt.Columns.Add(col)
		keys(1) = col

		dt.Columns.Add("MCTemperature", System.Type.GetType("System.Decimal"))
		dt.Columns.Add("MCMeasure", System.Type.GetType("System.Decimal"))
		dt.Columns.Add("InKHTMeasure", System.Type.GetType("System.Decimal"))
		dt.Columns.Add("OutKHTMeasure", System.Type.GetType("System.Decimal"))
		dt.Columns.Add("Temperature", System.Type.GetType("System.Decimal"))
		dt.Columns.Add("SampleTime", System.Type.GetType("System.DateTime"))

		dt.PrimaryKey = keys

		Return dt
	End Function
	Protected Function prf_newSampleTypeParametersDT() As DataTable
		Dim dt As DataTable
		' Three key columns: a sample-type parameter row is unique per type id, display mode and
		' analysis type together.
		Dim keys(2) As DataColumn
		Dim col As DataColumn

		dt = New DataTable
		dt.TableName = "sampleTypeParametersTable"

		col = New DataColumn("typId", System.Type.GetType("System.Int32"))
		dt.Columns.Add(col)
		keys(0) = col

		col = New DataColumn("DisplayMode", System.Type.GetType("System.String"))
		dt.Columns.Add(col)
		keys(1) = col

		col = New DataColumn("anaType", System.Type.GetType("System.String"))
		dt.Columns.Add(col)
		keys(2) = col

		dt.Columns.Add("Measure1", System.Type.GetType("System.Decimal"))
		dt.Columns.Add("Measure2", System.Type.GetType("System.Decimal"))
		dt.Columns.Add("Measure3", System.Type.GetType("System.Decimal"))
		dt.Columns.Add("Measure4", System.Type.GetType("System.Decimal"))
		dt.Columns.Add("Measure5", System.Type.GetType("System.Decimal"))
		dt.Columns.Add("Color1", System.Type.GetType("System.Int32"))
		dt.Columns.Add("Color2", System.Type.GetType("System.Int32"))
		dt.Columns.Add("Color3", System.Type.GetType("System.Int32"))
		dt.Columns.Add("Color4", System.Type.GetType("System.Int32"))
		dt.Columns.Add("Text1", System.Type.GetType("System.String"))
		dt.Columns.Add("Text2", System.Type.GetType("System.String"))
		dt.Columns.Add("Text3", System.Type.GetType("System.String"))
		dt.Columns.Add("Text4", System.Type.GetType("System.String"))
		dt.Columns.Add("StartX", System.Type.GetType("System.Decimal"))
		dt.Columns.Add("EndX", System.Type.GetType("System.Decimal"))
		dt.Columns.Add("SampleTime", System.Type.GetType("System.Int32"))
		dt.Columns.Add("SampleMemories", System.Type.GetType("System.Int32"))
		dt.Columns.Add("Temperature", System.Type.GetType("System.Decimal"))

		dt.PrimaryKey = keys

		Return dt
	End Function

	''' <summary>
	''' Combines four empty tables from the factory methods into one DataSet and links them by
	''' relations. The lookups depend on those factories naming their tables and key columns exactly
	''' as written here.
	''' </summary>
	Protected Function prf_newProjectsDS() As DataSet
		Dim ds As DataSet
		Dim dt As DataTable
		Dim keys(0) As DataColumn
		Dim keysc(0) As DataColumn
		Dim projectKeys(1) As DataColumn
		Dim projectKeysc(1) As DataColumn
		Dim rel As DataRelation

		ds = New DataSet("projectsDS")

		' projectsubproject
		dt = prf_newProjectSubProjectDT()
		ds.Tables.Add(dt)

		' sampletype
		dt = prf_newSampleTypeDT()
		ds.Tables.Add(dt)

		' sampletypeparameters
		dt = prf_newSampleTypeParametersDT()
		ds.Tables.Add(dt)

		' analysis
		dt = prf_newAnalysisDT()
		ds.Tables.Add(dt)

		'projectsubproject_analysis
		projectKeys(0) = ds.Tables("projectSubProjectTable").Columns("proId")
		projectKeys(1) = ds.Tables("projectSubProjectTable").Columns("sprId")
		projectKeysc(0) = ds.Tables("analysisTable").Columns("proId")
		projectKeysc(1) = ds.Tables("analysisTable").Columns("sprId")

		' The relation is built over two columns on each side, so an analysis row points to its
		' project and subproject through the pair proId and sprId.
		rel = New DataRelation("projectsubproject_analysis", projectKeys, projectKeysc)
		' Adding a relation created this way also adds a unique constraint on the parent columns
		' and a foreign-key constraint on the child columns. While constraints are enforced,
		' parent rows must be loaded before child rows that refer to them.
		ds.Relations.Add(rel)

		'sampletype_analysis
		keys(0) = ds.Tables("sampleTypeTable").Columns("typId")
		keysc(0) = ds.Tables("analysisTable").Columns("typId")

		rel = New DataRelation("sampleType_analysis", keys, keysc)
		ds.Relations.Add(rel)

		'sampletype_sampletypeparameters
		keys(0) = ds.Tables("sampleTypeTable").Columns("typId")
		keysc(0) = ds.Tables("sampleTypeParametersTable").Columns("typId")

		rel = New DataRelation("sampleType_sampleTypeParameters", keys, keysc)
		ds.Relations.Add(rel)

		Return ds
	End Function
	''' <summary>
	''' A smaller DataSet with only sample types and their parameters, linked by typId with the same
	''' relation name used in prf_newProjectsDS.
	''' </summary>
	Protected Function prf_newSampleTypeDS() As DataSet
		Dim ds As DataSet
		Dim dt As DataTable
		Dim keys(0) As DataColumn
		Dim keysc(0) As DataColumn
		Dim rel As DataRelation

		ds = New DataSet("sampletypesDS")

		' sampletype
		dt = prf_newSampleTypeDT()
		ds.Tables.Add(dt)

		' sampletypeparameters
		dt = prf_newSampleTypeParametersDT()
		ds.Tables.Add(dt)

		'sampletype_sampletypeparameters
		keys(0) = ds.Tables("sampleTypeTable").Columns("typId")
		keysc(0) = ds.Tables("sampleTypeParametersTable").Columns("typId")

		rel = New DataRelation("sampleType_sampleTypeParameters", keys, keysc)
		ds.Relations.Add(rel)

		Return ds
	End Function

	''' <summary>
	''' Nulls become Nothing or fixed defaults: False for the flags, 3 for the beep count, "REL" for
	''' most mode columns, "SAT" for reader column 14 and "" for reader column 17.
	''' </summary>
	Protected Sub prs_loadDevices(ByRef pDT As DataTable)
		Dim cmdText As String
			Dim row(18) As Object
			Dim dr As IDataReader = Nothing

		If pr_dbEnabled = True Then
			cmdText = "SELECT dev_matricola, dev_nome, dev_tipo, dev_porta, dev_ip, dev_top, " & _
					"dev_left, dev_mclConFC, dev_mclConAutoScala, dev_beepCount, " & _
					"dev_mcoexpmode, dev_mclexpmode, dev_mccexpmode, dev_fstexpmode, dev_satexpmode, dev_mac," & _
					"dev_istexpmode, dev_testmode, dev_simstabilab" & _
         " FROM device" & _
         " ORDER BY dev_ordine"
			Try
				' If the first SELECT fails, the catch block tries to add columns that may be
				' missing and then runs the SELECT again. A failure on that second try is not
				' caught and leaves the method.
				pr_dbDriver.SelectSql(pr_dbConn, cmdText, Nothing, dr)
			Catch ex As Exception
				' Prova ad aggiornare la struttura delle tabelle
				Try
					' Each ALTER that fails, for example because the column already exists, is
					' ignored so that the retry still happens.
					pr_dbDriver.ExecuteSql(pr_dbConn, "alter table device add dev_top decimal(9,2) null")
				Catch ex3 As Exception

				End Try
				Try
					pr_dbDriver.ExecuteSql(pr_dbConn, "alter table device add dev_left decimal(9,2) null")
				Catch ex4 As Exception

				End Try
				Try
					' These four statements share one Try, so if the first one fails the other
					' three in this block are not run.
					pr_dbDriver.ExecuteSql(pr_dbConn, "alter table device add dev_nome varchar(255) null")
					pr_dbDriver.ExecuteSql(pr_dbConn, "alter table device add dev_dosatore bit default 0")
					pr_dbDriver.ExecuteSql(pr_dbConn, "alter table device add dev_fattoreCorrezioneMin decimal(5,2)")
					pr_dbDriver.ExecuteSql(pr_dbConn, "alter table device add dev_fattoreCorrezioneMax decimal(5,2)")
				Catch ex2 As Exception

				End Try
				pr_dbDriver.SelectSql(pr_dbConn, cmdText, Nothing, dr)
			End Try

			Do While dr.Read()
				row(0) = dr.GetString(0)
				If dr.IsDBNull(1) Then
					' Nothing is used rather than DBNull.Value, so for these columns LoadDataRow
					' handles the value as unspecified instead of as an explicit database null.
					row(1) = Nothing
				Else
					row(1) = dr.GetString(1)
				End If
				If dr.IsDBNull(2) Then
					row(2) = Nothing
				Else
					row(2) = dr.GetString(2)
				End If
				If dr.IsDBNull(3) Then
					row(3) = Nothing
				Else
					row(3) = dr.GetString(3)
				End If
				If dr.IsDBNull(4) Then
					row(4) = Nothing
				Else
					row(4) = dr.GetString(4)
				End If
				If dr.IsDBNull(5) Then
					row(5) = Nothing
				Else
					row(5) = dr.GetDecimal(5)
				End If
				If dr.IsDBNull(6) Then
					row(6) = Nothing
				Else
					row(6) = dr.GetDecimal(6)
				End If
				If dr.IsDBNull(7) Then
					' A null flag is stored as False, and a non-null flag copies the database
					' boolean.
					row(7) = False
				ElseIf dr.GetBoolean(7) = True Then
					row(7) = True
				Else
					row(7) = False
				End If
				If dr.IsDBNull(8) Then
					row(8) = False
				ElseIf dr.GetBoolean(8) = True Then
					row(8) = True
				Else
					row(8) = False
				End If
				If dr.IsDBNull(9) Then
					' A null beep count falls back to 3.
					row(9) = 3
				Else
					row(9) = dr.GetInt32(9)
				End If
				If dr.IsDBNull(10) Then
					row(10) = "REL"
				Else
					row(10) = dr.GetString(10)
				End If
				If dr.IsDBNull(11) Then
					row(11) = "REL"
				Else
					row(11) = dr.GetString(11)
				End If
				If dr.IsDBNull(12) Then
					row(12) = "REL"
				Else
					row(12) = dr.GetString(12)
				End If
				If dr.IsDBNull(13) Then
					row(13) = "REL"
				Else
					row(13) = dr.GetString(13)
				End If
				If dr.IsDBNull(14) Then
					row(14) = "SAT"
				Else
					row(14) = dr.GetString(14)
				End If
				If dr.IsDBNull(15) Then
					row(15) = Nothing
				Else
					row(15) = dr.GetString(15)
				End If
				If dr.IsDBNull(16) Then
					row(16) = "REL"
				Else
					row(16) = dr.GetString(16)
				End If
				If dr.IsDBNull(17) Then
					row(17) = ""
				Else
					row(17) = dr.GetString(17)
				End If
				If dr.IsDBNull(18) Then
					row(18) = False
				ElseIf dr.GetBoolean(18) = True Then
					row(18) = True
				Else
					row(18) = False
				End If

				' With True, the loaded device rows are accepted at once and do not show up as
				' pending changes.
				pDT.LoadDataRow(row, True)
			Loop
			dr.Close()
		End If
	End Sub

	''' <summary>
	''' Carica la lista dei progetti da sincronizzare (ultimi progetti con analisi non nascoste)
	''' </summary>
	''' <remarks></remarks>
	Public Sub LoadProjectsToSync(ByRef pProjects() As String)
		Dim cmdText As String = ""
		Dim dr As IDataReader = Nothing
		Dim i As Int16

		' Blanks every slot first, so on a disabled database or a failed query the caller receives
		' an array of empty strings.
		For i = 0 To pProjects.Length - 1
			pProjects(i) = ""
		Next

		If pr_dbEnabled = True Then
			' SQLBoolFormat supplies the driver's literal for False, so the same text works with
			' each driver's boolean representation.
			cmdText = "SELECT  TOP 10 progetto.pro_codice FROM progetto inner join analisi ON analisi.pro_id = progetto.pro_id WHERE pro_nascosto = " & _
								pr_dbDriver.SQLBoolFormat(False) & " GROUP BY progetto.pro_codice ORDER BY MAX(analisi.ana_tempoInserimento) DESC"
			Try
				pr_dbDriver.SelectSql(pr_dbConn, cmdText, Nothing, dr)
			Catch ex As Exception
				Return
			End Try

			i = 0
			' Stops at the array length, so a caller array shorter than 10 gets only that many
			' codes and the remaining rows are left unread.
			Do While dr.Read AndAlso i < pProjects.Length
				pProjects(i) = dr.GetString(0)
				i += 1
			Loop
			dr.Close()
		End If
	End Sub

	''' <summary>
	''' Collects ids of sample types that have MCO parameters, then asks prf_getSampleTypePars for
	''' each id under seven analysis types, packing the non-empty results into pSampleTypes with no
	''' gaps.
	''' </summary>
	Public Sub LoadSampleTypesToSync(ByRef pSampleTypes() As String, ByVal pClaristarEnabled As Boolean)
		Dim cmdText As String = ""
		Dim dr As IDataReader = Nothing
		' Holds 51 ids, but the read loop stores at most 30.
		Dim samplesType(50) As Int32
		Dim i As Int16
		Dim num As Int32 = 0
		Dim idx As Int32 = 0

		For i = 0 To pSampleTypes.Length - 1
			pSampleTypes(i) = ""
		Next

		If pr_dbEnabled = True Then
			cmdText = "SELECT distinct tipologiaCampione.tip_id, tip_codice, tipologiaAnalisiParametri.tip_sampletime," & _
					" tipologiaAnalisiParametri.tip_samplememories, tip_samplemaxmcl, tip_riservato " & _
         " FROM tipologiaCampione" & _
         " INNER JOIN tipologiaAnalisiParametri ON" & _
          " tipologiaCampione.tip_id = tipologiaAnalisiParametri.tip_id " & _
         " WHERE ana_tipo = 'MCO'"


			' When Claristar support is off, sample types whose code starts with "Claristar" are
			' left out.
			If pClaristarEnabled = False Then
				cmdText += " and not (tip_codice like 'Claristar%') "
			End If

			Try
				pr_dbDriver.SelectSql(pr_dbConn, cmdText, Nothing, dr)
			Catch ex As Exception
				' A failed query returns with pSampleTypes already blanked.
				Return
			End Try

			i = 0
			' Ids are buffered and the reader is closed before the per-type lookups run, so no
			' reader from this query is open while prf_getSampleTypePars executes.
			Do While dr.Read AndAlso i < 30
				samplesType(i) = dr.GetInt32(0)
				i += 1
			Loop
			dr.Close()

			' num is the number of ids actually read, from 0 to 30.
			num = i
			' Each id can add up to seven strings, so the caller's array needs up to num × 7
			' slots. At the cap of 30 ids that is 210 slots, and a smaller array throws once idx
			' passes its end.
			For i = 0 To num - 1
				' cmdText is reused to hold the returned parameter string. An empty result means
				' there is no entry for that analysis type and nothing is added.
				cmdText = prf_getSampleTypePars(samplesType(i), "MCO")
				If cmdText > "" Then
					pSampleTypes(idx) = cmdText
					idx += 1
				End If
				cmdText = prf_getSampleTypePars(samplesType(i), "MCL")
				If cmdText > "" Then
					pSampleTypes(idx) = cmdText
					idx += 1
				End If
				cmdText = prf_getSampleTypePars(samplesType(i), "DIT")
				If cmdText > "" Then
					pSampleTypes(idx) = cmdText
					idx += 1
				End If
				cmdText = prf_getSampleTypePars(samplesType(i), "SAT")
				If cmdText > "" Then
					pSampleTypes(idx) = cmdText
					idx += 1
				End If
				cmdText = prf_getSampleTypePars(samplesType(i), "MCC")
				If cmdText > "" Then
					pSampleTypes(idx) = cmdText
					idx += 1
				End If
				cmdText = prf_getSampleTypePars(samplesType(i), "FST")
				If cmdText > "" Then
					pSampleTypes(idx) = cmdText
					idx += 1
				End If
				' The fixed order MCO, MCL, DIT, SAT, MCC, FST, IST decides where each type's
				' strings appear in the output array.
				cmdText = prf_getSampleTypePars(samplesType(i), "IST")
				If cmdText > "" Then
					pSampleTypes(idx) = cmdText
					idx += 1
				End If
			Next
		End If
	End Sub

End Class
End Namespace
