Imports TeltaVan.DBDrivers

Namespace Devices.Data
Partial Public Class daDAQDBSFunctions

    ''' <summary>
    ''' Loads analyses into pDT, one row per analysis record that matches the caller's condition.
    ''' The rows are added to whatever pDT already holds, so pDT must already have at least 45
    ''' columns in the slot order used below. pWhere is raw SQL inserted as written into the WHERE
    ''' clause. pVisibility "H" keeps only rows with ana_nascosta true, "V" keeps only rows with it
    ''' false, and any other value applies no such filter. pSubProject0 makes a missing subproject
    ''' load as 0 instead of DBNull. The method does nothing when pr_dbEnabled is false.
    ''' </summary>
    Protected Sub prs_loadAnalysis(ByRef pDT As DataTable, pWhere As String, Optional ByVal pVisibility As String = "", Optional ByVal pSubProject0 As Boolean = False)
        Dim mSQL As String
        Dim mDR As IDataReader
        ' Holds exactly 45 values, indices 0 to 44, one per target column. It is reused for every
        ' record, but each slot is reassigned before LoadDataRow, so no value carries over from
        ' the previous record.
        Dim mDRec(44) As Object
        Dim mI As Integer

        mDR = Nothing
        If pr_dbEnabled Then
            ' This is a string comparison. An empty string or Nothing counts as "no condition" and
            ' sends the code to the WHERE 1=2 queries below.
            If pWhere > "" Then
                If pVisibility = "H" Then
                    ' All six queries share this 46-column list, and the reader loop addresses
                    ' columns only by ordinal. A change to the list must therefore be made in
                    ' every branch and matched in the mapping below. istantanea.dev_matricola and
                    ' dev_firmware each appear twice, at ordinals 17/29 and 26/30. Here the True
                    ' literal comes from the driver's SQLBoolFormat, and the caller's condition is
                    ' wrapped in parentheses so an OR inside it stays under the AND.
                    mSQL = "SELECT analisi.ana_id, analisi.pro_id, analisi.tip_id, progetto.pro_codice, progetto.pro_descrizione, tipologiaCampione.tip_codice, tipologiaCampione.tip_descrizione, analisi.ana_codiceCampione, analisi.ana_descrizione, analisi.ana_tipo, analisi.ana_conduttivitaInizio, analisi.ana_conduttivitaFine, analisi.ana_abbattimentoFinale, analisi.ana_temperaturaSaturazione, analisi.ana_ipt, analisi.ana_tempoInserimento, analisi.ist_id,istantanea.dev_matricola,device.dev_nome, analisi.ana_commento,ana_abbattimentoPrevisto4,ana_abbattimentoPrevisto12,ana_abbattimentoPrevisto24,ana_abbattimentoPrevistoINF,ana_frequenza,ist_fattoreCorrezione,istantanea.dev_firmware,ana_areadif,ana_duratatotale,istantanea.dev_matricola, istantanea.dev_firmware, istantanea.ist_modello,istantanea.son_matricola, istantanea.ist_usuraSonda, istantanea.ist_sondaCalibrata,istantanea.ist_dataCalibrazione, istantanea.son_costanteCella,istantanea.ist_scadenzaCalibrazione,analisi.ana_tempoInizio,analisi.ana_tempoFine,analisi.ana_tempoInserimento,analisi.ana_startbattery,analisi.ana_endbattery, analisi.spr_id, sottoprogetto.spr_descrizione, analisi.ana_simstabilab" &
                    " FROM ((((analisi INNER JOIN progetto ON analisi.pro_id = progetto.pro_id)" &
                    " INNER JOIN tipologiaCampione ON analisi.tip_id = tipologiaCampione.tip_id)" &
                    " LEFT JOIN istantanea ON analisi.ist_id = istantanea.ist_id)" &
                    " LEFT JOIN device ON istantanea.dev_matricola = device.dev_matricola)" &
                    "      LEFT JOIN sottoprogetto ON analisi.spr_id = sottoprogetto.spr_id" &
                    " WHERE ana_nascosta = " & pr_dbDriver.SQLBoolFormat(True) & " and (" & pWhere & ")" &
                    " ORDER BY analisi.ana_codiceCampione, analisi.ana_descrizione"
                ElseIf pVisibility = "V" Then
                    ' Same as the hidden-only query, but the flag is compared with the driver's
                    ' False literal.
                    mSQL = "SELECT analisi.ana_id, analisi.pro_id, analisi.tip_id, progetto.pro_codice, progetto.pro_descrizione, tipologiaCampione.tip_codice, tipologiaCampione.tip_descrizione, analisi.ana_codiceCampione, analisi.ana_descrizione, analisi.ana_tipo, analisi.ana_conduttivitaInizio, analisi.ana_conduttivitaFine, analisi.ana_abbattimentoFinale, analisi.ana_temperaturaSaturazione, analisi.ana_ipt, analisi.ana_tempoInserimento, analisi.ist_id,istantanea.dev_matricola,device.dev_nome, analisi.ana_commento,ana_abbattimentoPrevisto4,ana_abbattimentoPrevisto12,ana_abbattimentoPrevisto24,ana_abbattimentoPrevistoINF,ana_frequenza,ist_fattoreCorrezione,istantanea.dev_firmware,ana_areadif,ana_duratatotale,istantanea.dev_matricola, istantanea.dev_firmware, istantanea.ist_modello,istantanea.son_matricola, istantanea.ist_usuraSonda, istantanea.ist_sondaCalibrata,istantanea.ist_dataCalibrazione, istantanea.son_costanteCella,istantanea.ist_scadenzaCalibrazione,analisi.ana_tempoInizio,analisi.ana_tempoFine,analisi.ana_tempoInserimento,analisi.ana_startbattery,analisi.ana_endbattery, analisi.spr_id, sottoprogetto.spr_descrizione, analisi.ana_simstabilab" &
                    " FROM ((((analisi INNER JOIN progetto ON analisi.pro_id = progetto.pro_id)" &
                    " INNER JOIN tipologiaCampione ON analisi.tip_id = tipologiaCampione.tip_id)" &
                    " LEFT JOIN istantanea ON analisi.ist_id = istantanea.ist_id)" &
                    " LEFT JOIN device ON istantanea.dev_matricola = device.dev_matricola)" &
                    "      LEFT JOIN sottoprogetto ON analisi.spr_id = sottoprogetto.spr_id" &
                    " WHERE ana_nascosta = " & pr_dbDriver.SQLBoolFormat(False) & " and (" & pWhere & ")" &
                    " ORDER BY analisi.ana_codiceCampione, analisi.ana_descrizione"
                Else
                    ' No visibility filter, so pWhere is used on its own, without surrounding
                    ' parentheses.
                    mSQL = "SELECT analisi.ana_id, analisi.pro_id, analisi.tip_id, progetto.pro_codice, progetto.pro_descrizione, tipologiaCampione.tip_codice, tipologiaCampione.tip_descrizione, analisi.ana_codiceCampione, analisi.ana_descrizione, analisi.ana_tipo, analisi.ana_conduttivitaInizio, analisi.ana_conduttivitaFine, analisi.ana_abbattimentoFinale, analisi.ana_temperaturaSaturazione, analisi.ana_ipt, analisi.ana_tempoInserimento, analisi.ist_id,istantanea.dev_matricola,device.dev_nome, analisi.ana_commento,ana_abbattimentoPrevisto4,ana_abbattimentoPrevisto12,ana_abbattimentoPrevisto24,ana_abbattimentoPrevistoINF,ana_frequenza,ist_fattoreCorrezione,istantanea.dev_firmware,ana_areadif,ana_duratatotale,istantanea.dev_matricola, istantanea.dev_firmware, istantanea.ist_modello,istantanea.son_matricola, istantanea.ist_usuraSonda, istantanea.ist_sondaCalibrata,istantanea.ist_dataCalibrazione, istantanea.son_costanteCella,istantanea.ist_scadenzaCalibrazione,analisi.ana_tempoInizio,analisi.ana_tempoFine,analisi.ana_tempoInserimento,analisi.ana_startbattery,analisi.ana_endbattery, analisi.spr_id, sottoprogetto.spr_descrizione, analisi.ana_simstabilab" &
                    " FROM ((((analisi INNER JOIN progetto ON analisi.pro_id = progetto.pro_id)" &
                    " INNER JOIN tipologiaCampione ON analisi.tip_id = tipologiaCampione.tip_id)" &
                    " LEFT JOIN istantanea ON analisi.ist_id = istantanea.ist_id)" &
                    " LEFT JOIN device ON istantanea.dev_matricola = device.dev_matricola)" &
                    "      LEFT JOIN sottoprogetto ON analisi.spr_id = sottoprogetto.spr_id" &
                    " WHERE " & pWhere &
                    " ORDER BY analisi.ana_codiceCampione, analisi.ana_descrizione"
                End If
            Else
                ' With no condition, every branch uses WHERE 1=2, which matches no rows. The loop
                ' then adds nothing, but the area pass and AcceptChanges below still run on
                ' whatever pDT already holds.
                If pVisibility = "H" Then
                    mSQL = "SELECT analisi.ana_id, analisi.pro_id, analisi.tip_id, progetto.pro_codice, progetto.pro_descrizione, tipologiaCampione.tip_codice, tipologiaCampione.tip_descrizione, analisi.ana_codiceCampione, analisi.ana_descrizione, analisi.ana_tipo, analisi.ana_conduttivitaInizio, analisi.ana_conduttivitaFine, analisi.ana_abbattimentoFinale, analisi.ana_temperaturaSaturazione, analisi.ana_ipt, analisi.ana_tempoInserimento, analisi.ist_id,istantanea.dev_matricola,device.dev_nome, analisi.ana_commento,ana_abbattimentoPrevisto4,ana_abbattimentoPrevisto12,ana_abbattimentoPrevisto24,ana_abbattimentoPrevistoINF,ana_frequenza,ist_fattoreCorrezione,istantanea.dev_firmware,ana_areadif,ana_duratatotale,istantanea.dev_matricola, istantanea.dev_firmware, istantanea.ist_modello,istantanea.son_matricola, istantanea.ist_usuraSonda, istantanea.ist_sondaCalibrata,istantanea.ist_dataCalibrazione, istantanea.son_costanteCella,istantanea.ist_scadenzaCalibrazione,analisi.ana_tempoInizio,analisi.ana_tempoFine,analisi.ana_tempoInserimento,analisi.ana_startbattery,analisi.ana_endbattery, analisi.spr_id, sottoprogetto.spr_descrizione, analisi.ana_simstabilab" &
                    " FROM ((((analisi INNER JOIN progetto ON analisi.pro_id = progetto.pro_id)" &
                    " INNER JOIN tipologiaCampione ON analisi.tip_id = tipologiaCampione.tip_id)" &
                    " LEFT JOIN istantanea ON analisi.ist_id = istantanea.ist_id)" &
                    " LEFT JOIN device ON istantanea.dev_matricola = device.dev_matricola)" &
                    "      LEFT JOIN sottoprogetto ON analisi.spr_id = sottoprogetto.spr_id" &
                    " WHERE 1=2 and ana_nascosta = " & pr_dbDriver.SQLBoolFormat(True) &
                    " ORDER BY analisi.ana_codiceCampione, analisi.ana_descrizione"
                ElseIf pVisibility = "V" Then
                    mSQL = "SELECT analisi.ana_id, analisi.pro_id, analisi.tip_id, progetto.pro_codice, progetto.pro_descrizione, tipologiaCampione.tip_codice, tipologiaCampione.tip_descrizione, analisi.ana_codiceCampione, analisi.ana_descrizione, analisi.ana_tipo, analisi.ana_conduttivitaInizio, analisi.ana_conduttivitaFine, analisi.ana_abbattimentoFinale, analisi.ana_temperaturaSaturazione, analisi.ana_ipt, analisi.ana_tempoInserimento, analisi.ist_id,istantanea.dev_matricola,device.dev_nome, analisi.ana_commento,ana_abbattimentoPrevisto4,ana_abbattimentoPrevisto12,ana_abbattimentoPrevisto24,ana_abbattimentoPrevistoINF,ana_frequenza,ist_fattoreCorrezione,istantanea.dev_firmware,ana_areadif,ana_duratatotale,istantanea.dev_matricola, istantanea.dev_firmware, istantanea.ist_modello,istantanea.son_matricola, istantanea.ist_usuraSonda, istantanea.ist_sondaCalibrata,istantanea.ist_dataCalibrazione, istantanea.son_costanteCella,istantanea.ist_scadenzaCalibrazione,analisi.ana_tempoInizio,analisi.ana_tempoFine,analisi.ana_tempoInserimento,analisi.ana_startbattery,analisi.ana_endbattery, analisi.spr_id, sottoprogetto.spr_descrizione, analisi.ana_simstabilab" &
                    " FROM ((((analisi INNER JOIN progetto ON analisi.pro_id = progetto.pro_id)" &
                    " INNER JOIN tipologiaCampione ON analisi.tip_id = tipologiaCampione.tip_id)" &
                    " LEFT JOIN istantanea ON analisi.ist_id = istantanea.ist_id)" &
                    " LEFT JOIN device ON istantanea.dev_matricola = device.dev_matricola)" &
                    "      LEFT JOIN sottoprogetto ON analisi.spr_id = sottoprogetto.spr_id" &
                    " WHERE 1=2 and ana_nascosta = " & pr_dbDriver.SQLBoolFormat(False) &
                    " ORDER BY analisi.ana_codiceCampione, analisi.ana_descrizione"
                Else
                    mSQL = "SELECT analisi.ana_id, analisi.pro_id, analisi.tip_id, progetto.pro_codice, progetto.pro_descrizione, tipologiaCampione.tip_codice, tipologiaCampione.tip_descrizione, analisi.ana_codiceCampione, analisi.ana_descrizione, analisi.ana_tipo, analisi.ana_conduttivitaInizio, analisi.ana_conduttivitaFine, analisi.ana_abbattimentoFinale, analisi.ana_temperaturaSaturazione, analisi.ana_ipt, analisi.ana_tempoInserimento, analisi.ist_id,istantanea.dev_matricola,device.dev_nome, analisi.ana_commento,ana_abbattimentoPrevisto4,ana_abbattimentoPrevisto12,ana_abbattimentoPrevisto24,ana_abbattimentoPrevistoINF,ana_frequenza,ist_fattoreCorrezione,istantanea.dev_firmware,ana_areadif,ana_duratatotale,istantanea.dev_matricola, istantanea.dev_firmware, istantanea.ist_modello,istantanea.son_matricola, istantanea.ist_usuraSonda, istantanea.ist_sondaCalibrata,istantanea.ist_dataCalibrazione, istantanea.son_costanteCella,istantanea.ist_scadenzaCalibrazione,analisi.ana_tempoInizio,analisi.ana_tempoFine,analisi.ana_tempoInserimento,analisi.ana_startbattery,analisi.ana_endbattery, analisi.spr_id, sottoprogetto.spr_descrizione, analisi.ana_simstabilab" &
                    " FROM ((((analisi INNER JOIN progetto ON analisi.pro_id = progetto.pro_id)" &
                    " INNER JOIN tipologiaCampione ON analisi.tip_id = tipologiaCampione.tip_id)" &
                    " LEFT JOIN istantanea ON analisi.ist_id = istantanea.ist_id)" &
                    " LEFT JOIN device ON istantanea.dev_matricola = device.dev_matricola)" &
                    "      LEFT JOIN sottoprogetto ON analisi.spr_id = sottoprogetto.spr_id" &
                    " WHERE 1=2" &
                    " ORDER BY analisi.ana_codiceCampione, analisi.ana_descrizione"
                End If
            End If
            ' Any failure of the first query is handled as if the ana_nascosta column were missing
            ' from analisi.
            Try
                pr_dbDriver.SelectSql(pr_dbConn, mSQL, , mDR)
            Catch ex As Exception
                Try
                    ' Adds the flag as a smallint that is not null and defaults to 0. The UPDATE
                    ' then explicitly sets 0 on every existing row, and the same query is retried
                    ' once.
                    pr_dbDriver.ExecuteSql(pr_dbConn, "ALTER TABLE analisi ADD ana_nascosta smallint not null default 0" _
                                           )
                    pr_dbDriver.ExecuteSql(pr_dbConn, "UPDATE analisi SET ana_nascosta = 0")
                    pr_dbDriver.SelectSql(pr_dbConn, mSQL, , mDR)
                Catch ex2 As Exception
                    ' If the ALTER, the UPDATE or the retry throws, the reader stays Nothing. The
                    ' load then adds no rows, and the error is not raised to the caller.
                    mDR = Nothing
                End Try
            End Try
            ' With no reader the record loop is skipped, but the area backfill and AcceptChanges
            ' below still run.
            If Not mDR Is Nothing Then
                ' The Finally closes the reader even when a typed Get call throws on an unexpected
                ' column type. That exception still propagates to the caller.
                Try
                Do While mDR.Read
                    ' Records with a null ana_id are skipped entirely.
                    If Not mDR.IsDBNull(0) Then
                        ' pro_id and tip_id are read without null checks. The inner joins only
                        ' match rows where those keys are equal to a joined key, so they cannot be
                        ' null here.
                        mDRec(0) = mDR.GetInt32(0) 'ANA_ID
                        mDRec(1) = mDR.GetInt32(1) 'PRO_ID
                        mDRec(2) = mDR.GetInt32(2) 'TIP_ID
                        If mDR.IsDBNull(3) Then 'PRO_CODICE
                            mDRec(3) = DBNull.Value
                        Else
                            mDRec(3) = mDR.GetString(3)
                        End If
                        If mDR.IsDBNull(4) Then 'PRO_DESCRIZIONE
                            mDRec(4) = DBNull.Value
                        Else
                            mDRec(4) = mDR.GetString(4)
                        End If
                        If mDR.IsDBNull(5) Then 'TIP_CODICE
                            mDRec(5) = DBNull.Value
                        Else
                            mDRec(5) = mDR.GetString(5)
                        End If
                        If mDR.IsDBNull(6) Then 'TIP_DESCRIZIONE
                            mDRec(6) = DBNull.Value
                        Else
                            mDRec(6) = mDR.GetString(6)
                        End If
                        If mDR.IsDBNull(7) Then 'ANA_CODICECAMPIONE
                            mDRec(7) = DBNull.Value
                        Else
                            mDRec(7) = mDR.GetString(7)
                        End If
                        If mDR.IsDBNull(8) Then 'ANA_DESCRIZIONE
                            mDRec(8) = DBNull.Value
                        Else
                            mDRec(8) = mDR.GetString(8)
                        End If
                        If mDR.IsDBNull(9) Then 'ANA_TIPO
                            mDRec(9) = DBNull.Value
                        Else
                            mDRec(9) = mDR.GetString(9)
                        End If
                        If mDR.IsDBNull(10) Then 'ANA_COND_INIZIO
                            mDRec(10) = DBNull.Value
                        Else
                            mDRec(10) = mDR.GetDecimal(10)
                        End If
                        If mDR.IsDBNull(11) Then 'ANA_COND_FINE
                            mDRec(11) = DBNull.Value
                        Else
                            mDRec(11) = mDR.GetDecimal(11)
                        End If
                        If mDR.IsDBNull(12) Then 'ANA_ABB_FINALE
                            mDRec(12) = DBNull.Value
                        Else
                            mDRec(12) = mDR.GetDecimal(12)
                        End If
                        ' A null ana_tipo leaves slot 9 as DBNull, whose ToString is empty. None
                        ' of the type tests below then match, so every type-specific value is set
                        ' to DBNull.
                        If mDRec(9).ToString = "SAT" Or mDRec(9).ToString = "FST" Or mDRec(9).ToString = "MCC" Then
                            If mDR.IsDBNull(13) Then 'TEMP_SAT
                                mDRec(13) = DBNull.Value
                            Else
                                mDRec(13) = mDR.GetDecimal(13)
                            End If
                        Else
                            mDRec(13) = DBNull.Value
                        End If
                        ' The IPT and its derived saturation are filled only for SAT records. Slot
                        ' 26 takes GetIPTSaturation of the IPT, which is why reader ordinal 26
                        ' goes to slot 25 further down.
                        If mDRec(9).ToString = "SAT" Then
                            If mDR.IsDBNull(14) Then 'IPT
                                mDRec(14) = DBNull.Value
                                mDRec(26) = DBNull.Value 'SAT
                            Else
                                mDRec(14) = mDR.GetDecimal(14)
                                mDRec(26) = GetIPTSaturation(CDec(mDRec(14)))
                            End If
                        Else
                            mDRec(14) = DBNull.Value
                            mDRec(26) = DBNull.Value
                        End If
                        If mDR.IsDBNull(15) Then 'DATA INS
                            mDRec(15) = DBNull.Value
                        Else
                            mDRec(15) = mDR.GetDateTime(15)
                        End If
                        ' Reader ordinal 16 (ist_id) is never copied. From here up to the firmware
                        ' column, each slot is one lower than its reader ordinal: 17 goes to 16,
                        ' and so on to 26 going to 25.
                        If mDR.IsDBNull(17) Then 'ID_myJazz
                            mDRec(16) = DBNull.Value
                        Else
                            mDRec(16) = mDR.GetString(17)
                        End If
                        If mDR.IsDBNull(18) Then 'DEV_NOME
                            mDRec(17) = DBNull.Value
                        Else
                            mDRec(17) = mDR.GetString(18)
                        End If
                        If mDR.IsDBNull(19) Then 'COMMENTO ANALISI
                            mDRec(18) = DBNull.Value
                        Else
                            mDRec(18) = mDR.GetString(19)
                        End If
                        If mDR.IsDBNull(20) Then 'PREV 4
                            mDRec(19) = DBNull.Value
                        Else
                            mDRec(19) = mDR.GetDecimal(20)
                        End If
                        If mDR.IsDBNull(21) Then 'PREV 12
                            mDRec(20) = DBNull.Value
                        Else
                            mDRec(20) = mDR.GetDecimal(21)
                        End If
                        If mDR.IsDBNull(22) Then 'PREV24
                            mDRec(21) = DBNull.Value
                        Else
                            mDRec(21) = mDR.GetDecimal(22)
                        End If
                        If mDR.IsDBNull(23) Then 'PREVINF
                            mDRec(22) = DBNull.Value
                        Else
                            mDRec(22) = mDR.GetDecimal(23)
                        End If
                        ' The frequency is never below 1. A null loads as 1, and a stored 0 or -3
                        ' becomes 1, while a stored 5 stays 5.
                        If mDR.IsDBNull(24) Then 'FREQUENZA
                            mDRec(23) = 1
                        Else
                            mDRec(23) = mDR.GetInt32(24)
                            If mDRec(23) < 1 Then
                                mDRec(23) = 1
                            End If
                        End If
                        ' MCC and FST records always get a correction factor of 0, whatever is
                        ' stored. Other types keep the stored value or DBNull.
                        If mDRec(9).ToString = "MCC" OrElse mDRec(9).ToString = "FST" Then
                            mDRec(24) = 0
                        Else
                            If mDR.IsDBNull(25) Then 'FATTORE CORREZIONE
                                mDRec(24) = DBNull.Value
                            Else
                                mDRec(24) = mDR.GetDecimal(25)
                            End If
                        End If
                        If mDR.IsDBNull(26) Then 'FW ISTANTANEA
                            mDRec(25) = DBNull.Value
                        Else
                            mDRec(25) = mDR.GetString(26)
                        End If
                        ' From ordinal 27 through ordinal 37, the slot number equals the reader
                        ' ordinal again.
                        If mDR.IsDBNull(27) Then 'AREADIF
                            mDRec(27) = DBNull.Value
                        Else
                            mDRec(27) = mDR.GetDecimal(27)
                        End If
                        If mDR.IsDBNull(28) Then 'DURATA TOTALE
                            mDRec(28) = DBNull.Value
                        Else
                            mDRec(28) = mDR.GetInt32(28)
                        End If
                        If mDR.IsDBNull(29) Then 'DEV_MATRICOLA
                            mDRec(29) = DBNull.Value
                        Else
                            mDRec(29) = mDR.GetString(29)
                        End If

                        If mDR.IsDBNull(30) Then 'DEV_FIRMWARE
                            mDRec(30) = DBNull.Value
                        Else
                            mDRec(30) = mDR.GetString(30)
                        End If

                        If mDR.IsDBNull(31) Then 'DEV_MODELLO
                            mDRec(31) = DBNull.Value
                        Else
                            mDRec(31) = mDR.GetString(31)
                        End If

                        If mDR.IsDBNull(32) Then 'SON_MATRICOLA
                            mDRec(32) = DBNull.Value
                        Else
                            mDRec(32) = mDR.GetString(32)
                        End If

                        If mDR.IsDBNull(33) Then 'ist_usuraSonda
                            mDRec(33) = DBNull.Value
                        Else
                            ' The probe wear value is read with GetInt16, so it must be a 16-bit
                            ' integer column.
                            mDRec(33) = mDR.GetInt16(33)
                        End If
                        If mDR.IsDBNull(34) Then 'ist_calibrata
                            ' Unlike most fields, a null calibrated flag becomes False rather than
                            ' DBNull.
                            mDRec(34) = False
                        Else
                            mDRec(34) = mDR.GetBoolean(34)
                        End If
                        If mDR.IsDBNull(35) Then 'ist_data calibrazione
                            mDRec(35) = DBNull.Value
                        Else
                            mDRec(35) = mDR.GetDateTime(35)
                        End If
                        If mDR.IsDBNull(36) Then 'SON_COSTANTE CELLA
                            mDRec(36) = DBNull.Value
                        Else
                            mDRec(36) = mDR.GetDecimal(36)
                        End If
                        If mDR.IsDBNull(37) Then 'data scadenza calibrazione
                            mDRec(37) = DBNull.Value
                        Else
                            mDRec(37) = mDR.GetDateTime(37)
                        End If
                        ' The start time depends on ist_modello and the type. For iLIFE or iDRY
                        ' records whose type is neither MCL nor DIT, slot 38 takes
                        ' ana_tempoInserimento (ordinal 40). The GoTo then jumps past the default
                        ' read of ana_tempoInizio (ordinal 38). For example, an iDRY SAT record
                        ' uses ordinal 40, while an iDRY DIT record or a null model uses ordinal
                        ' 38.
                        If Not IsDBNull(mDRec(31)) Then
                            ' This is a late-bound comparison of the Object in slot 31 with a
                            ' string.
                            If mDRec(31) = "iLIFE" OrElse mDRec(31) = "iDRY" Then
                                If mDRec(9).ToString <> "MCL" AndAlso mDRec(9).ToString <> "DIT" Then
                                    If mDR.IsDBNull(40) Then 'start tempo
                                        mDRec(38) = DBNull.Value
                                    Else
                                        mDRec(38) = mDR.GetDateTime(40)
                                    End If
                                    GoTo skOldStart
                                End If
                            End If
                        End If
                        If mDR.IsDBNull(38) Then 'start tempo
                            mDRec(38) = DBNull.Value
                        Else
                            mDRec(38) = mDR.GetDateTime(38)
                        End If
' Both start-time paths meet here. The end time is always read from ordinal 39.
skOldStart:
                        If mDR.IsDBNull(39) Then 'end tempo
                            mDRec(39) = DBNull.Value
                        Else
                            mDRec(39) = mDR.GetDateTime(39)
                        End If
                        ' From here the slot is again one lower than the reader ordinal: 41 goes
                        ' to 40, and so on to 45 going to 44.
                        If IsDBNull(mDR.Item(41)) Then
                            mDRec(40) = DBNull.Value
                        Else
                            mDRec(40) = mDR.GetDecimal(41)
                        End If
                        If IsDBNull(mDR.Item(42)) Then
                            mDRec(41) = DBNull.Value
                        Else
                            mDRec(41) = mDR.GetDecimal(42)
                        End If
                        ' A null spr_id (no subproject, or no matching sottoprogetto row through
                        ' the left join) loads as 0 when pSubProject0 is set, and as DBNull
                        ' otherwise.
                        If mDR.IsDBNull(43) Then 'SUBPROJECT ID
                            If pSubProject0 Then
                                mDRec(42) = 0
                            Else
                                mDRec(42) = DBNull.Value
                            End If
                        Else
                            mDRec(42) = mDR.GetInt32(43)
                        End If
                        If mDR.IsDBNull(44) Then 'SUBPROJECT DESCRIZIONE
                            mDRec(43) = DBNull.Value
                        Else
                            mDRec(43) = mDR.GetString(44)
                        End If
                        ' Ordinal 45 (ana_simstabilab) is read as a Boolean, and a null loads as
                        ' False.
                        If mDR.IsDBNull(45) Then 'VISIBILITY
                            mDRec(44) = False
                        Else
                            mDRec(44) = mDR.GetBoolean(45)
                        End If
                        ' With fAcceptChanges set to True, rows arrive Unchanged. If pDT has a
                        ' primary key and a row with the same key exists, that row is overwritten
                        ' instead of a new one being added.
                        pDT.LoadDataRow(mDRec, True)
                    End If
                Loop
                Finally
                    mDR.Close()
                End Try
            End If
            ' Backfills the area for SAT rows whose area (slot 27) is still DBNull. The loop
            ' covers every row in pDT, including rows that were there before this call. By this
            ' point the reader is already closed, so the extra queries run on a connection with no
            ' open reader.
            If pr_areaEnabled Then
                For mI = 0 To pDT.Rows.Count - 1
                    If pDT.Rows(mI).Item(9).ToString = "SAT" Then
                        If IsDBNull(pDT.Rows(mI).Item(27)) Then
                            ' prf_getAreaDif gets the row's ana_id and runs its own queries to
                            ' compute the value, which is stored in the table cell and in the
                            ' database.
                            pDT.Rows(mI).Item(27) = prf_getAreaDif(pDT.Rows(mI).Item(0))
                            ' Str always uses a period as the decimal separator and puts a leading
                            ' space before non-negative values, so the SQL gets text such as "
                            ' 180". A failure here is not caught and propagates to the caller.
                            Call pr_dbDriver.ExecuteSql(pr_dbConn, "UPDATE analisi SET ana_areadif = " & Str(pDT.Rows(mI).Item(27)) & " WHERE ana_id = " & pDT.Rows(mI).Item(0))
                        End If
                    End If
                Next
            End If
            ' Marks the backfilled area cells, and any earlier pending edits in pDT, as unchanged.
            pDT.AcceptChanges()
        End If
    End Sub

    ''' <summary>
    ''' Returns the ana_id of every SAT analysis whose ana_areadif is null. It returns Nothing when
    ''' the database or area feature is disabled, when either query throws, or when the count is 0.
    ''' ConvertSATdb computes and stores the area for one such id.
    ''' </summary>
    Public Function GetSATToDBConvert() As Integer()
        Dim mDR As IDataReader
        Dim mCount As Integer
        Dim mAnaId() As Integer
        Dim mI As Integer
        Dim mSQL As String

        mDR = Nothing
        mAnaId = Nothing
        If pr_dbEnabled Then
            If pr_areaEnabled Then
                mSQL = "SELECT count(ana_id) FROM analisi WHERE ana_tipo = 'SAT' and ana_areadif is null "
                Try
                    pr_dbDriver.SelectSql(pr_dbConn, mSQL, , mDR)
                Catch ex As Exception
                    Return Nothing
                End Try
                ' The count is read first so that the array can be sized before the ids are
                ' fetched.
                If mDR.Read Then
                    mCount = mDR.GetInt32(0)
                Else
                    mCount = 0
                End If
                mDR.Close()
                If mCount > 0 Then
                    ' For example, a count of 3 gives indices 0 to 2, which the loop below fills
                    ' in query order.
                    ReDim mAnaId(mCount - 1)
                    mSQL = "SELECT ana_id FROM analisi WHERE ana_tipo = 'SAT' and ana_areadif is null "
                    Try
                        pr_dbDriver.SelectSql(pr_dbConn, mSQL, , mDR)
                    Catch ex As Exception
                        Return Nothing
                    End Try
                    mI = 0
                    Do While mDR.Read
                        mAnaId(mI) = mDR.GetInt32(0)
                        mI = mI + 1
                    Loop
                    mDR.Close()
                End If
            End If
        End If
        Return mAnaId
    End Function
    ''' <summary>
    ''' Computes the area for one analysis and writes it to ana_areadif. It does not check the type
    ''' or any existing value, so a stored area is overwritten. It does nothing unless both
    ''' pr_dbEnabled and pr_areaEnabled are set.
    ''' </summary>
    Public Sub ConvertSATdb(pId As Integer)
        Dim mDif As Decimal

        If pr_dbEnabled Then
            If pr_areaEnabled Then
                mDif = prf_getAreaDif(pId)
                ' Str formats the decimal with a period and a leading space for non-negative
                ' values, as in the load backfill.
                Call pr_dbDriver.ExecuteSql(pr_dbConn, "UPDATE analisi SET ana_areadif = " & Str(mDif) & " WHERE ana_id = " & pId)
            End If
        End If
    End Sub
    ''' <summary>
    ''' Sums, over the samples of one analysis, the positive difference between two stored
    ''' conductivity readings, each weighted by a temperature step. It returns 0 when the database
    ''' is disabled, when there are no samples, or when the step is not positive. Query failures
    ''' propagate to the caller.
    ''' </summary>
    Protected Function prf_getAreaDif(pAnaId As Integer) As Decimal
        Dim mSQL As String
        Dim mCount As Integer
        Dim mExit As Boolean = False
        Dim mDR As IDataReader = Nothing
        Dim mI As Integer
        Dim mFC As Decimal
        Dim mTemp As Decimal
        Dim mTF As Decimal
        Dim mTI As Decimal
        Dim mKT As Decimal

        ' A Decimal set to Nothing is 0, so both temperatures and the step start at 0.
        mTI = Nothing
        mTF = Nothing
        mKT = Nothing
        If pr_dbEnabled = True Then
            mSQL = "SELECT ist_temperaturaInfSAT,ist_temperaturaSupSAT" &
              " FROM analisi left join istantanea on analisi.ist_id=istantanea.ist_id" &
              " WHERE ana_id = " & pAnaId

            pr_dbDriver.SelectSql(pr_dbConn, mSQL, , mDR)
            ' When the lower temperature is null, both values stay 0. When the upper one is null,
            ' both are zeroed. With no matching row, both remain 0. In each of these cases the
            ' step stays 0 and the result is 0.
            If mDR.Read Then
                If mDR.IsDBNull(0) Then
                    mTI = 0
                Else
                    mTI = mDR.GetDecimal(0)
                    If mDR.IsDBNull(1) Then
                        mTI = 0
                        mTF = 0
                    Else
                        mTF = mDR.GetDecimal(1)
                    End If
                End If
            End If
            mDR.Close()
            mCount = 0
            ' The loop below assumes ana_cam_consecutivo runs from 1 to this count. A number with
            ' no row contributes nothing.
            mSQL = "SELECT count(*)" &
                    " FROM analisi_campione" &
                    " WHERE ana_id = " & pAnaId
            pr_dbDriver.SelectSql(pr_dbConn, mSQL, , mDR)
            If mDR.Read Then
                If Not mDR.IsDBNull(0) Then
                    mCount = mDR.GetInt32(0)
                End If
            End If
            mDR.Close()
            prf_getAreaDif = 0
            If mCount > 0 Then
                ' The temperature span is split evenly across the samples: a lower value of 20, an
                ' upper of 80 and 3 samples give a step of 20. Equal temperatures leave the step
                ' at 0, and an upper below the lower gives a negative step. Either way the check
                ' below adds nothing.
                If mTI <> mTF Then
                    mKT = (mTF - mTI) / mCount
                End If
                For mI = 1 To mCount
                    mSQL = "SELECT ana_cam_tempo,ana_cam_temperaturaMC,ana_cam_conduttivitaMC,ana_cam_formatoScalaMC,ana_cam_conduttivitaConKHT,ana_cam_conduttivitaSenzaKHT,ana_cam_formatoScalaSAT,ana_cam_temperaturaCampione" &
                            " FROM analisi_campione" &
                            " WHERE ana_id = " & pAnaId &
                            " and ana_cam_consecutivo = " & mI
                    pr_dbDriver.SelectSql(pr_dbConn, mSQL, , mDR)
                    If mDR.Read Then
                        mFC = 0
                        mTemp = 0
                        ' mFC takes ordinal 4 (ana_cam_conduttivitaConKHT) and mTemp takes ordinal
                        ' 5 (ana_cam_conduttivitaSenzaKHT). Each is reset to 0 per sample, so a
                        ' null counts as 0.
                        If Not mDR.IsDBNull(4) Then
                            mFC = mDR.GetDecimal(4)
                        End If
                        If Not mDR.IsDBNull(5) Then
                            mTemp = mDR.GetDecimal(5)
                        End If
                        If mKT > 0 Then
                            ' Only samples where mTemp exceeds mFC add to the result. With a step
                            ' of 20 and (mFC, mTemp) pairs of (5,8), (9,7) and (4,10), the total
                            ' is 60 + 0 + 120 = 180.
                            If mFC < mTemp Then
                                prf_getAreaDif = ((mTemp - mFC) * mKT) + prf_getAreaDif
                            End If
                        End If
                    End If
                    ' Each sample's reader is closed before the next query is issued on the same
                    ' connection.
                    mDR.Close()
                Next
            End If
        End If
    End Function

End Class
End Namespace
