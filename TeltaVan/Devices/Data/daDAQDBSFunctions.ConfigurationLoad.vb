' Reads and writes device configuration kept in a database through pr_dbDriver and pr_dbConn,
' copying result columns into named parameters of a daStdDataCommInterface through the
' prs_set*Parameter helpers. Every method tests pr_dbEnabled first and skips all database work
' when it is false. LoadConfiguration is the main path: it finds the highest istantanea snapshot
' id for the device, copies that snapshot, may replace calibration dates from calibrazione, clamps
' some durations, overlays settings from the device and sonda tables, and finally adds SMTP
' settings from LoadSMTP. LoadDevice reads only the device table, keyed by the SERIAL already
' stored in pData. The remaining methods update or delete device rows, store analysis notes and
' switch test mode.
#Region "Imports"

Imports System
Imports System.Data
Imports System.Data.OleDb
Imports System.Xml.XPath
Imports Microsoft.VisualBasic
Imports System.Text

Imports TeltaVan.Devices
Imports TeltaVan.Interfaces
Imports TeltaVan.DBDrivers
#End Region

Namespace Devices.Data

    Partial Public Class daDAQDBSFunctions

#Region "Properties"

#End Region

#Region "Public function"

        ''' <summary>
        ''' Salva la posizione del device
        ''' </summary>
        Public Sub SaveDevicePosition(ByVal pName As String, ByVal pPosition As Short)
            ' Writes dev_ordine, the column LoadDevice sorts by. Any exception from the update is
            ' caught and dropped, and the Sub has no return value, so the caller cannot tell
            ' whether the row changed.
            If pr_dbEnabled Then
                Dim strSql As String
                Try
                    ' The only filter is dev_nome, so every row with that name gets the same
                    ' position; the name goes through SQLTextFormat, while the Short is
                    ' concatenated as a number.
                    strSql = "UPDATE device SET dev_ordine=" & pPosition & " WHERE dev_nome = " & pr_dbDriver.SQLTextFormat(pName)
                    pr_dbDriver.ExecuteSql(pr_dbConn, strSql, Nothing)
                Catch ex As Exception

                End Try
            End If
        End Sub

        ''' <summary>
        ''' Carica le informazioni salvate nel database del sistema corrente
        ''' </summary>
        ''' <param name="pData">I dati di ritorno</param>
        ''' <param name="pDeviceType">Il tipo del device</param>
        ''' <param name="pDeviceConnection">Il tipo di connessione utilizzata</param>
        ''' <param name="pDeviceAddress">L'indirizzo del device</param>
        ''' <param name="pDevicePort">La porta del device</param>
        Public Function LoadDevice(ByRef pData As daStdDataCommInterface, ByVal pDeviceType As String, ByVal pDeviceConnection As String, ByVal pDeviceAddress As String, ByVal pDevicePort As String) As Boolean
            ' Returns True only when a device row was found; the defaults branch leaves it False.
            Dim blnRet As Boolean = False
            Dim strSql As String
            Dim rdr As IDataReader = Nothing

            If pr_dbEnabled Then
                ' The serial comes from pData, not from the arguments, so SERIAL must already be
                ' set there, for example by a previous LoadConfiguration.
                Dim strSerial As String = pData.GetParameter("SERIAL", False)
                ' Carica i dati del device
                strSql = "SELECT dev_dosatore, dev_fattoreCorrezioneMin, dev_fattoreCorrezioneMax, dev_mclConFC, dev_mclConAutoScala, dev_beepCount, dev_mcoexpmode, dev_mclexpmode, dev_mccexpmode, dev_fstexpmode, dev_satexpmode, dev_istexpmode, dev_testmode, dev_chiusurabeker "
                strSql &= "FROM device WHERE dev_matricola = " & pr_dbDriver.SQLTextFormat(strSerial)
                ' If several rows share the serial, only the first one read is used, which is the
                ' one with the lowest dev_ordine.
                strSql &= " ORDER BY dev_ordine"

                pr_dbDriver.SelectSql(pr_dbConn, strSql, Nothing, rdr)
                ' The indexes 0 to 13 passed below are positions in the SELECT list above, so
                ' adding or reordering a column means shifting every later index.
                If rdr.Read() Then

                    prs_setBoolParameter(rdr, 0, pData, "DISPENSERENABLED")
                    prs_setDecParameter(rdr, 1, pData, "CORRECTIONFACTORMIN")
                    prs_setDecParameter(rdr, 2, pData, "CORRECTIONFACTORMAX")
                    prs_setBoolParameter(rdr, 3, pData, "MCLWITHFC")
                    prs_setBoolParameter(rdr, 4, pData, "MCLWITHAUTOSCALE")
                    prs_setInt32Parameter(rdr, 5, pData, "BEEPCOUNT")
                    prs_setTextParameter(rdr, 6, pData, "MCOEXPMODE")
                    prs_setTextParameter(rdr, 7, pData, "MCLEXPMODE")
                    prs_setTextParameter(rdr, 8, pData, "MCCEXPMODE")
                    prs_setTextParameter(rdr, 9, pData, "FSTEXPMODE")
                    prs_setTextParameter(rdr, 10, pData, "SATEXPMODE")
                    prs_setTextParameter(rdr, 11, pData, "ISTEXPMODE")
                    prs_setTextParameter(rdr, 12, pData, "TESTMODE")
                    prs_setBoolParameter(rdr, 13, pData, "BEKERCLOSED")
                    blnRet = True

                Else
                    ' With no row, fixed defaults are written instead, for example
                    ' CORRECTIONFACTORMIN 2.5 and CORRECTIONFACTORMAX 5.5, "SAT" for SATEXPMODE
                    ' and "REL" for the other export modes. DISPENSERENABLED is not set in this
                    ' branch and keeps whatever value pData already holds.
                    pData.SetParameter("CORRECTIONFACTORMIN", 2.5, False)
                    pData.SetParameter("CORRECTIONFACTORMAX", 5.5, False)
                    pData.SetParameter("MCLWITHFC", False, False)
                    pData.SetParameter("MCLWITHAUTOSCALE", True, False)
                    pData.SetParameter("BEEPCOUNT", 3, False)
                    pData.SetParameter("MCOEXPMODE", "REL", False)
                    pData.SetParameter("MCLEXPMODE", "REL", False)
                    pData.SetParameter("MCCEXPMODE", "REL", False)
                    pData.SetParameter("FSTEXPMODE", "REL", False)
                    pData.SetParameter("SATEXPMODE", "SAT", False)
                    pData.SetParameter("ISTEXPMODE", "REL", False)
                    pData.SetParameter("TESTMODE", "", False)
                    pData.SetParameter("BEKERCLOSED", False, False)
                End If

                ' The reader is closed on both branches. There is no Try here, so an exception
                ' from SelectSql or Read reaches the caller and skips this Close.
                rdr.Close()
            End If
            Return blnRet

        End Function

        ''' <summary>
        ''' Rimuove il device cercato
        ''' </summary>
        ''' <param name="pDeviceAddress">L'indirizzo del device</param>
        ''' <param name="pDevicePort">La porta del device</param>
        ''' <param name="pDeviceName">Il nome del device</param>
        ''' <param name="pDeviceMAC">L'indirizzo MAC del device se cercato in LAN</param>
        Public Function RemoveDevice(ByVal pDeviceAddress As String, ByVal pDevicePort As String, ByVal pDeviceName As String, ByVal pDeviceMAC As String) As Boolean
            Dim strSql As String
            Dim blnRet As Boolean = False

            ' When the database is disabled, nothing is deleted and False is returned.
            If pr_dbEnabled Then
                Try
                    ' Picks one of three filters. With no address, name and port are matched. With
                    ' an address but no MAC, the row must have the same IP and a null dev_mac.
                    ' With both, MAC and IP must both match. Example: address "", name "A", port
                    ' "P" deletes by dev_nome and dev_porta only.
                    If pDeviceAddress = "" Then
                        ' GetDeleteQuery receives the table name twice plus the WHERE condition
                        ' built here and returns the statement that ExecuteSql runs.
                        strSql = pr_dbDriver.GetDeleteQuery("device", "device", "dev_nome = " & pr_dbDriver.SQLTextFormat(pDeviceName) & " and dev_porta = " & pr_dbDriver.SQLTextFormat(pDevicePort))
                    Else
                        If pDeviceMAC = "" Then
                            strSql = pr_dbDriver.GetDeleteQuery("device", "device", "dev_nome = " & pr_dbDriver.SQLTextFormat(pDeviceName) & " and dev_mac is null and dev_porta = " & pr_dbDriver.SQLTextFormat(pDevicePort) & " and dev_ip = " & pr_dbDriver.SQLTextFormat(pDeviceAddress))
                        Else
                            strSql = pr_dbDriver.GetDeleteQuery("device", "device", "dev_nome = " & pr_dbDriver.SQLTextFormat(pDeviceName) & " and dev_mac = " & pr_dbDriver.SQLTextFormat(pDeviceMAC) & " and dev_porta = " & pr_dbDriver.SQLTextFormat(pDevicePort) & " and dev_ip = " & pr_dbDriver.SQLTextFormat(pDeviceAddress))
                        End If
                    End If
                    pr_dbDriver.ExecuteSql(pr_dbConn, strSql, Nothing)
                    ' True means ExecuteSql did not throw, even when no row matched. Any exception
                    ' leaves False.
                    blnRet = True

                Catch ex As Exception

                End Try
            End If
            Return blnRet

        End Function

        ''' <summary>
        ''' Carica le informazioni della configurazione dal database
        ''' </summary>
        ''' <param name="pData">I dati ricevuti</param>
        ''' <param name="pDeviceType">Il tipo di device.</param>
        ''' <param name="pDeviceConnection">La connessione.</param>
        ''' <param name="pDeviceAddress">L'indirizzo del device.</param>
        ''' <param name="pDevicePort">La porta seriale.</param>
        Public Function LoadConfiguration(ByRef pData As daStdDataCommInterface, ByVal pDeviceType As String, ByVal pDeviceConnection As String, ByVal pDeviceAddress As String, ByVal pDevicePort As String, ByVal pDeviceMAC As String) As Boolean
            ' This overload always passes pLastCalib = False, so snapshots are not filtered by
            ' calibration date.
            Return LoadConfiguration(pData, pDeviceType, pDeviceConnection, pDeviceAddress, pDevicePort, pDeviceMAC, False)
        End Function
        ''' <summary>
        ''' Fills pData and returns True only when a snapshot row was read; the SMTP settings at the
        ''' end are applied even when it returns False.
        ''' </summary>
        Public Function LoadConfiguration(ByRef pData As daStdDataCommInterface, ByVal pDeviceType As String, ByVal pDeviceConnection As String, ByVal pDeviceAddress As String, ByVal pDevicePort As String, ByVal pDeviceMAC As String, ByVal pLastCalib As Boolean) As Boolean
            Dim blnRet As Boolean = False
            Dim strSql As String
            Dim dbrdr As IDataReader = Nothing
            Dim strSerial As String = ""
            Dim lngId As Integer
            Dim lngCalId As Integer
            Dim strMailUser As String
            Dim strMailPwd As String
            Dim strMailServer As String
            Dim strMailEmail As String
            Dim dtCurDate As Date
            Dim strTemp As String
            Dim shrMailPort As Short
            Dim blnMailSSL As Boolean
            Dim strMailNotify As String

            ' 0 marks "no snapshot found", and the later lngId > 0 test depends on it; real ids
            ' are expected to be positive.
            lngId = 0
            dbrdr = Nothing
            WriteLog("DEBUG", "LoadConfiguration", "Start")

            If pr_dbEnabled Then

                WriteLog("DEBUG", "LoadConfiguration", "DB Enabled")
                ' max(ist_id) selects the snapshot with the highest id among those whose port and
                ' device type match.
                strSql = "SELECT max(ist_id) FROM istantanea WHERE "
                strSql &= "dev_porta = " & pr_dbDriver.SQLTextFormat(pDevicePort)
                strSql &= " AND "
                strSql &= "dev_tipo = " & pr_dbDriver.SQLTextFormat(pDeviceType)

                If pLastCalib Then
                    ' With pLastCalib, only snapshots whose ist_dataCalibrazione is after a fixed
                    ' cutoff date are considered.
                    strSql &= " AND ist_dataCalibrazione > " & pr_dbDriver.SQLDateFormat(New Date(2021, 1, 1))
                End If

                ' For LAN the MAC is tried first; other connection types match on port and type
                ' alone.
                Select Case pDeviceConnection
                    Case "LAN"
                        ' String ">" against "" is true for any non-empty MAC, so an empty MAC
                        ' skips straight to the IP lookup.
                        If pDeviceMAC > "" Then
                            pr_dbDriver.SelectSql(pr_dbConn, strSql & " AND dev_mac = " & pr_dbDriver.SQLTextFormat(pDeviceMAC), Nothing, dbrdr)
                            If dbrdr.Read Then
                                ' An aggregate over zero rows still returns one row holding NULL,
                                ' so the IsDBNull check is what keeps GetInt32 from throwing and
                                ' lngId at 0.
                                If Not dbrdr.IsDBNull(0) Then
                                    lngId = dbrdr.GetInt32(0)
                                End If
                            End If
                            dbrdr.Close()
                        End If
                        ' Fallback used when no MAC was given or no snapshot had that MAC: it
                        ' matches on IP and accepts only snapshots saved without a MAC. Example:
                        ' MAC given but unknown, so the second query runs with dev_ip and "dev_mac
                        ' is null".
                        If lngId = 0 Then
                            ' strSql is extended in place here; it is replaced by a new query
                            ' before its next use, so the extra conditions do not leak into later
                            ' statements.
                            strSql &= " AND dev_ip = " & pr_dbDriver.SQLTextFormat(pDeviceAddress) & " AND dev_mac is null"
                            pr_dbDriver.SelectSql(pr_dbConn, strSql, Nothing, dbrdr)
                            If dbrdr.Read Then
                                If Not dbrdr.IsDBNull(0) Then
                                    lngId = dbrdr.GetInt32(0)
                                End If
                            End If
                            dbrdr.Close()
                        End If
                    Case Else
                        pr_dbDriver.SelectSql(pr_dbConn, strSql, Nothing, dbrdr)
                        If dbrdr.Read Then
                            If Not dbrdr.IsDBNull(0) Then
                                lngId = dbrdr.GetInt32(0)
                            End If
                        End If
                        dbrdr.Close()
                End Select

                ' With no snapshot, everything down to the clamps is skipped and blnRet stays
                ' False.
                If lngId > 0 Then

                    strSql = "SELECT "
                    strSql &= "ist_tempoInserimento,dev_matricola,dev_meseCostruzione,dev_annoCostruzione,"
                    strSql &= "dev_firmware,dev_porta,dev_ip,dev_tipo,son_matricola,ist_usuraSonda,ist_sondaCalibrata,"
                    strSql &= "ist_dataCalibrazione,son_costanteCella,cal_id,ist_numeroAnalisiMCsonda,ist_numeroAnalisiSATsonda,"
                    strSql &= "ist_numeroAnalisiMCLsonda,ist_numeroAnalisiMCdevice,ist_numeroAnalisiSATdevice,ist_numeroAnalisiMCLdevice,"
                    strSql &= "ist_temperaturaLavoro,ist_temperaturaStandBy,ist_fattoreCorrezione,ist_memorieMC,"
                    strSql &= "ist_campionamentoMC,ist_biasSondaCampione,ist_slopeSondaCampione,ist_offsetSondaCampione,"
                    strSql &= "ist_biasSondaBagno,ist_slopeSondaBagno,ist_offsetSondaBagno,ist_offsetNTC,ist_temperaturaInfSAT,"
                    strSql &= "ist_temperaturaSupSAT,ist_fattore0SAT,ist_fattore4SAT,ist_primoPuntoCalSondaCampione,"
                    strSql &= "ist_secondoPuntoCalSondaCampione,ist_primoPuntoCalSondaBagno,ist_secondoPuntoCalSondaBagno,"
                    strSql &= "ist_heater,ist_cooler,ist_liquidLevel,ist_stabilitaTemperaturaCampione,ist_temperaturaCampione,"
                    strSql &= "ist_temperaturaBagno,ist_temperaturaAmbiente,ist_conduttivita,ist_formatoScala,"
                    strSql &= "ist_posizioneSonda,ist_deviceStatus,ist_step,ist_procedureStatus,ist_dosatore,"
                    strSql &= "ist_memorieMCL,ist_campionamentiMCL,ist_durataCalibrazione,ist_scadenzaCalibrazione,"
                    strSql &= "ist_satDifLimit,ist_mclConFC,ist_mclConAutoScala,ist_esportazioneabilitata,ist_csvabilitato,"
                    strSql &= "ist_mclStabTime,ist_mclStabRange,ist_mclStabEnd,ist_esportatipi,"
                    strSql &= "ist_attachreport,ist_email1,ist_email2,ist_email3,ist_email4,ist_email5,ist_modello,ist_bathspeed,"
                    strSql &= "ist_chiusurabeker,ist_istcupenabled,ist_istcwaitingtime,ist_istcuptemp,ist_istcdowntemp"
                    ' The 80 columns are read by position, 0 to 79. For example 53 is
                    ' ist_dosatore, feeding DISPENSERENABLED, 57 is ist_scadenzaCalibrazione,
                    ' feeding PROBECALIBRATIONENDTIME, and 79 is ist_istcdowntemp. Inserting a
                    ' column shifts every index after it.
                    strSql &= " FROM istantanea WHERE ist_id = " & lngId

                    pr_dbDriver.SelectSql(pr_dbConn, strSql, Nothing, dbrdr)

                    If dbrdr.Read Then

                        ' The serial is also kept in strSerial because the later device and sonda
                        ' queries are keyed on it; a NULL serial leaves it "".
                        If Not dbrdr.IsDBNull(1) Then
                            strSerial = dbrdr.Item(1)
                        End If
                        prs_setTextParameter(dbrdr, 1, pData, "SERIAL")
                        prs_setInt16Parameter(dbrdr, 2, pData, "CREATINGMONTH")
                        prs_setInt16Parameter(dbrdr, 3, pData, "CREATINGYEAR")
                        prs_setTextParameter(dbrdr, 8, pData, "CELLSERIAL")
                        prs_setInt16Parameter(dbrdr, 9, pData, "CELLLIFEPERC")
                        ' Column 9, ist_usuraSonda, is copied into both CELLLIFEPERC and
                        ' ISERIESLIFE.
                        prs_setInt16Parameter(dbrdr, 9, pData, "ISERIESLIFE")
                        prs_setBoolParameter(dbrdr, 10, pData, "PROBECALIBRATIONOK")
                        prs_setDatetimeParameter(dbrdr, 11, pData, "PROBECALIBRATIONDATETIME")
                        prs_setDecParameter(dbrdr, 12, pData, "CELLCONSTANT")
                        prs_setInt32Parameter(dbrdr, 14, pData, "PROBEMCOANALYSISNUMBER")
                        prs_setInt32Parameter(dbrdr, 15, pData, "PROBESATANALYSISNUMBER")
                        prs_setInt32Parameter(dbrdr, 16, pData, "PROBEMCLANALYSISNUMBER")
                        prs_setInt32Parameter(dbrdr, 17, pData, "DEVICEMCOANALYSISNUMBER")
                        prs_setInt32Parameter(dbrdr, 18, pData, "DEVICESATANALYSISNUMBER")
                        prs_setInt32Parameter(dbrdr, 19, pData, "DEVICEMCLANALYSISNUMBER")
                        prs_setDecParameter(dbrdr, 20, pData, "WORKINGTEMPERATURE")
                        prs_setDecParameter(dbrdr, 21, pData, "STANDBYTEMPERATURE")
                        prs_setDecParameter(dbrdr, 22, pData, "CORRECTIONFACTOR")
                        prs_setInt16Parameter(dbrdr, 23, pData, "MCOMEMORIES")
                        prs_setInt16Parameter(dbrdr, 24, pData, "MCOSAMPLETIME")
                        prs_setInt16Parameter(dbrdr, 25, pData, "SAMPLEPROBEBIAS")
                        prs_setInt16Parameter(dbrdr, 26, pData, "SAMPLEPROBESLOPE")
                        prs_setDecParameter(dbrdr, 27, pData, "SAMPLEPROBEOFFSET")
                        prs_setInt16Parameter(dbrdr, 28, pData, "BATHPROBEBIAS")
                        prs_setInt16Parameter(dbrdr, 29, pData, "BATHPROBESLOPE")
                        prs_setDecParameter(dbrdr, 30, pData, "BATHPROBEOFFSET")
                        prs_setDecParameter(dbrdr, 31, pData, "NTCOFFSET")
                        prs_setDecParameter(dbrdr, 32, pData, "SATURATIONBOTTOMTEMPERATURE")
                        prs_setDecParameter(dbrdr, 33, pData, "SATURATIONTOPTEMPERATURE")
                        prs_setInt16Parameter(dbrdr, 34, pData, "SATURATION0FACTOR")
                        prs_setInt16Parameter(dbrdr, 35, pData, "SATURATION4FACTOR")
                        prs_setDecParameter(dbrdr, 36, pData, "SAMPLEPROBEFIRSTCALPOINT")
                        prs_setDecParameter(dbrdr, 37, pData, "SAMPLEPROBESECONDCALPOINT")
                        prs_setDecParameter(dbrdr, 38, pData, "BATHPROBEFIRSTCALPOINT")
                        prs_setDecParameter(dbrdr, 39, pData, "BATHPROBESECONDCALPOINT")
                        prs_setBoolParameter(dbrdr, 53, pData, "DISPENSERENABLED")
                        prs_setInt32Parameter(dbrdr, 54, pData, "MCLDURATION")
                        prs_setInt16Parameter(dbrdr, 55, pData, "MCLSAMPLETIME")
                        prs_setInt16Parameter(dbrdr, 56, pData, "PROBECALIBRATIONDURATION")
                        prs_setDatetimeParameter(dbrdr, 57, pData, "PROBECALIBRATIONENDTIME")
                        prs_setDecParameter(dbrdr, 58, pData, "SATDIFLIMIT")
                        prs_setBoolParameter(dbrdr, 59, pData, "MCLWITHFC")
                        prs_setBoolParameter(dbrdr, 60, pData, "MCLWITHAUTOSCALE")
                        prs_setBoolParameter(dbrdr, 61, pData, "EXPORTENABLED")
                        prs_setBoolParameter(dbrdr, 62, pData, "CSVENABLED")
                        prs_setInt32Parameter(dbrdr, 63, pData, "MCLSTABILITYTIME")
                        prs_setDecParameter(dbrdr, 64, pData, "MCLSTABILITYRANGE")
                        prs_setBoolParameter(dbrdr, 65, pData, "MCLSTABILITYEND")
                        prs_setTextParameter(dbrdr, 66, pData, "EXPORTTYPE")
                        prs_setBoolParameter(dbrdr, 67, pData, "EXPORTATTACH")
                        prs_setTextParameter(dbrdr, 68, pData, "EXPORTEMAIL1")
                        prs_setTextParameter(dbrdr, 69, pData, "EXPORTEMAIL2")
                        prs_setTextParameter(dbrdr, 70, pData, "EXPORTEMAIL3")
                        prs_setTextParameter(dbrdr, 71, pData, "EXPORTEMAIL4")
                        prs_setTextParameter(dbrdr, 72, pData, "EXPORTEMAIL5")
                        prs_setTextParameter(dbrdr, 73, pData, "DEVICEMODEL")
                        prs_setInt32Parameter(dbrdr, 74, pData, "BATHSPEED")
                        prs_setBoolParameter(dbrdr, 75, pData, "BEKERCLOSED")
                        prs_setBoolParameter(dbrdr, 76, pData, "ISTCUPENABLED")
                        prs_setInt32Parameter(dbrdr, 77, pData, "ISTCWAITINGTIME")
                        prs_setDecParameter(dbrdr, 78, pData, "ISTCUPTEMP")
                        prs_setDecParameter(dbrdr, 79, pData, "ISTCDOWNTEMP")

                        blnRet = True
                        WriteLog("DEBUG", "LoadConfiguration", "OK")
                    End If

                    dbrdr.Close()

                    ' The calibration lookup runs only after a snapshot was read, because it
                    ' filters on the SERIAL and CELLSERIAL just stored. Those values are inserted
                    ' through prf_getTextField rather than SQLTextFormat.
                    If blnRet Then
                        ' Ricerca la sonda calibrata selezionata
                        pr_dbDriver.SelectSql(pr_dbConn, "select max(cal_id) from calibrazione where cal_tipo = " & _
                                              pr_dbDriver.SQLTextFormat("PROBECALIBRATION") & _
                                              " and cal_sonmatricola = " & prf_getTextField(pData, "CELLSERIAL") & _
                                              " and cal_devmatricola = " & prf_getTextField(pData, "SERIAL"), Nothing, dbrdr)
                        If dbrdr.Read Then
                            ' A missing row or NULL max both give 0, which skips the detail query
                            ' below.
                            If dbrdr.IsDBNull(0) Then
                                lngCalId = 0
                            Else
                                lngCalId = dbrdr.GetInt32(0)
                            End If
                        Else
                            lngCalId = 0
                        End If
                        dbrdr.Close()

                        ' Recupera gli altri dati della calibrazione
                        If lngCalId > 0 Then
                            pr_dbDriver.SelectSql(pr_dbConn, "select cal_data, cal_valida, cal_scadenza from calibrazione where cal_id = " & lngCalId, Nothing, dbrdr)
                            If dbrdr.Read Then
                                Dim dtCal As Object = pData.GetParameter("PROBECALIBRATIONDATETIME", False)
                                ' The override happens only when both cal_data and cal_scadenza
                                ' are present, and only when the snapshot has no calibration date
                                ' or an older one. Example: snapshot date earlier than cal_data
                                ' means the date, end time and validity flag (cal_valida) all come
                                ' from calibrazione; if the snapshot date is the same or later,
                                ' all three snapshot values are kept.
                                If Not dbrdr.IsDBNull(0) AndAlso Not dbrdr.IsDBNull(2) Then
                                    dtCurDate = dbrdr.GetDateTime(0)
                                    If dtCal Is Nothing Or dtCal < dtCurDate Then
                                        pData.SetParameter("PROBECALIBRATIONDATETIME", dtCurDate, False)
                                        dtCurDate = dbrdr.GetDateTime(2)
                                        pData.SetParameter("PROBECALIBRATIONENDTIME", dtCurDate, False)
                                        prs_setBoolParameter(dbrdr, 1, pData, "PROBECALIBRATIONOK")
                                    End If
                                End If
                            End If
                            dbrdr.Close()
                        End If
                    End If
                End If

                ' The clamps run whenever the database is enabled, even without a snapshot, and
                ' act on whatever pData holds. Example: MCLDURATION 30 becomes 240, while 60
                ' stays; MCLSTABILITYTIME below 30 becomes 300, MCLSAMPLETIME below 1 becomes 5,
                ' and PROBECALIBRATIONDURATION below 1 becomes 14.
                If pData.GetParameter("MCLDURATION", False) < 60 Then
                    pData.SetParameter("MCLDURATION", 240, False)
                End If
                If pData.GetParameter("MCLSTABILITYTIME", False) < 30 Then
                    pData.SetParameter("MCLSTABILITYTIME", 300, False)
                End If
                If pData.GetParameter("MCLSAMPLETIME", False) < 1 Then
                    pData.SetParameter("MCLSAMPLETIME", 5, False)
                End If
                If pData.GetParameter("PROBECALIBRATIONDURATION", False) < 1 Then
                    pData.SetParameter("PROBECALIBRATIONDURATION", 14, False)
                End If
                ' An end time before a fixed cutoff date is treated as meaningless and cleared to
                ' Nothing.
                If pData.GetParameter("PROBECALIBRATIONENDTIME", False) < New Date(2009, 1, 1) Then
                    pData.SetParameter("PROBECALIBRATIONENDTIME", Nothing, False)
                End If

                ' Legge i valori esterni della sonda
                If blnRet Then
                    ' Runs after the snapshot copy, so for keys set by both (DISPENSERENABLED,
                    ' MCLWITHFC, MCLWITHAUTOSCALE, BEKERCLOSED) the device table wins. Columns are
                    ' read by position 0 to 19.
                    strSql = "SELECT dev_nome, dev_dosatore, dev_fattoreCorrezioneMin, dev_fattoreCorrezioneMax, dev_top, dev_left, dev_mclConFC, dev_mclConAutoScala, dev_beepCount, dev_mcoexpmode, dev_mclexpmode, dev_mccexpmode, dev_fstexpmode, dev_satexpmode, dev_istexpmode, dev_testmode, dev_chiusurabeker, dev_errors, dev_txOk, dev_simstabilab "
                    strSql &= "FROM device WHERE dev_matricola = " & pr_dbDriver.SQLTextFormat(strSerial)
                    pr_dbDriver.SelectSql(pr_dbConn, strSql, Nothing, dbrdr)
                    If dbrdr.Read Then
                        strTemp = ""
                        ' A non-empty DEVICENAME already in pData takes precedence over dev_nome;
                        ' the database name is used only when none is set.
                        If pData.IsParameter("DEVICENAME") Then
                            strTemp = pData.GetParameter("DEVICENAME", False)
                        End If
                        If strTemp = "" AndAlso Not dbrdr.IsDBNull(0) Then
                            strTemp = dbrdr.GetString(0)
                        End If
                        pData.SetParameter("DEVICENAME", strTemp, False)
                        prs_setBoolParameter(dbrdr, 1, pData, "DISPENSERENABLED")
                        prs_setDecParameter(dbrdr, 2, pData, "CORRECTIONFACTORMIN")
                        prs_setDecParameter(dbrdr, 3, pData, "CORRECTIONFACTORMAX")
                        prs_setDecParameter(dbrdr, 4, pData, "DEVICETOP")
                        prs_setDecParameter(dbrdr, 5, pData, "DEVICELEFT")
                        prs_setBoolParameter(dbrdr, 6, pData, "MCLWITHFC")
                        prs_setBoolParameter(dbrdr, 7, pData, "MCLWITHAUTOSCALE")
                        prs_setInt32Parameter(dbrdr, 8, pData, "BEEPCOUNT")
                        prs_setTextParameter(dbrdr, 9, pData, "MCOEXPMODE")
                        prs_setTextParameter(dbrdr, 10, pData, "MCLEXPMODE")
                        prs_setTextParameter(dbrdr, 11, pData, "MCCEXPMODE")
                        prs_setTextParameter(dbrdr, 12, pData, "FSTEXPMODE")
                        prs_setTextParameter(dbrdr, 13, pData, "SATEXPMODE")
                        prs_setTextParameter(dbrdr, 14, pData, "ISTEXPMODE")
                        prs_setTextParameter(dbrdr, 15, pData, "TESTMODE")
                        prs_setBoolParameter(dbrdr, 16, pData, "BEKERCLOSED")
                        prs_setInt32Parameter(dbrdr, 17, pData, "TXERRORS")
                        prs_setInt32Parameter(dbrdr, 18, pData, "DEVICETX")
                        prs_setBoolParameter(dbrdr, 19, pData, "SIMSTABILAB")
                    Else
                        ' These defaults differ from LoadDevice's: MCLWITHFC, MCLWITHAUTOSCALE and
                        ' DISPENSERENABLED are not touched, so the snapshot values remain.
                        ' TXERRORS, DEVICETX and SIMSTABILAB are reset, and DEVICETOP and
                        ' DEVICELEFT are left unset.
                        pData.SetParameter("CORRECTIONFACTORMIN", 2.5, False)
                        pData.SetParameter("CORRECTIONFACTORMAX", 5.5, False)
                        pData.SetParameter("BEEPCOUNT", 3, False)
                        pData.SetParameter("MCOEXPMODE", "REL", False)
                        pData.SetParameter("MCLEXPMODE", "REL", False)
                        pData.SetParameter("MCCEXPMODE", "REL", False)
                        pData.SetParameter("FSTEXPMODE", "REL", False)
                        pData.SetParameter("SATEXPMODE", "SAT", False)
                        pData.SetParameter("ISTEXPMODE", "REL", False)
                        pData.SetParameter("TESTMODE", "", False)
                        pData.SetParameter("BEKERCLOSED", False, False)
                        pData.SetParameter("TXERRORS", 0, False)
                        pData.SetParameter("DEVICETX", 0, False)
                        pData.SetParameter("SIMSTABILAB", False, False)
                    End If
                    dbrdr.Close()

                    ' Probe details are looked up only when a cell serial is known. Sorting on
                    ' son_dataInserimento descending means the most recently inserted matching
                    ' probe row is the one read.
                    If pData.GetParameter("CELLSERIAL", False) > "" Then
                        ' Legge gli altri dati della sonda
                        strSql = "SELECT son_dataInserimento,son_versione FROM sonda WHERE dev_matricola = " & pr_dbDriver.SQLTextFormat(strSerial)
                        strSql &= " and son_matricola = " & pr_dbDriver.SQLTextFormat(pData.GetParameter("CELLSERIAL", False))
                        strSql &= " ORDER BY son_dataInserimento desc"
                        pr_dbDriver.SelectSql(pr_dbConn, strSql, Nothing, dbrdr)
                        If dbrdr.Read Then
                            prs_setDatetimeParameter(dbrdr, 0, pData, "CELLSTARTDATETIME")
                            prs_setTextParameter(dbrdr, 1, pData, "CELLVERSION")
                        End If
                        dbrdr.Close()
                    End If
                End If
            End If

            ' This part runs even when the database is disabled or no snapshot was found. The
            ' locals start with defined values, including port 25, so the copy below uses these
            ' values for anything LoadSMTP leaves unset.
            strMailEmail = ""
            strMailServer = ""
            strMailUser = ""
            strMailPwd = ""
            blnMailSSL = False
            shrMailPort = 25
            strMailNotify = ""
            LoadSMTP(strMailEmail, strMailServer, strMailUser, strMailPwd, shrMailPort, blnMailSSL, strMailNotify)
            ' The SMTP parameters, including port, SSL and notify address, are written only when
            ' email, server, login and password are all non-empty; otherwise none of them are set.
            If strMailEmail > "" And strMailServer > "" And strMailUser > "" And strMailPwd > "" Then
                pData.SetParameter("SMTPEMAIL", strMailEmail, False)
                pData.SetParameter("SMTPSERVER", strMailServer, False)
                pData.SetParameter("SMTPLOGIN", strMailUser, False)
                pData.SetParameter("SMTPPWD", strMailPwd, False)
                pData.SetParameter("SMTPPORT", shrMailPort, False)
                pData.SetParameter("SMTPSSL", blnMailSSL, False)
                pData.SetParameter("NOTIFYEMAIL", strMailNotify, False)
            End If
            ' The result reflects only whether the istantanea row was read, not the device, probe
            ' or SMTP steps.
            Return blnRet

        End Function

        ''' <summary>
        ''' Overwrites ana_comment for one analysis id. There is no Try, so an exception from
        ''' ExecuteSql reaches the caller.
        ''' </summary>
        Public Sub SaveAnalysisNote(ByVal pAnaId As Integer, ByVal pNote As String)
            If pr_dbEnabled Then
                pr_dbDriver.ExecuteSql(pr_dbConn, "update analisi set ana_commento = " & pr_dbDriver.SQLTextFormat(pNote) & " where ana_id = " & pAnaId, Nothing)
            End If
        End Sub

        ''' <summary>
        ''' Returns "" when the database is disabled, no analysis has that id, or the comment is
        ''' NULL, so callers cannot tell these cases apart.
        ''' </summary>
        Public Function LoadAnalysisNote(ByVal pAnaId As Integer) As String
            Dim strRet As String = ""
            Dim dbrdr As System.Data.IDataReader = Nothing

            If pr_dbEnabled Then
                pr_dbDriver.SelectSql(pr_dbConn, "select ana_commento from analisi where ana_id = " & pAnaId, Nothing, dbrdr)
                If dbrdr.Read Then
                    If Not dbrdr.IsDBNull(0) Then
                        strRet = dbrdr.GetString(0)
                    End If
                End If
                dbrdr.Close()
            End If
            Return strRet
        End Function

        ''' <summary>
        ''' Only "TOTESTMODE" and "TONORMAL" are handled: the first stores 'ON' and the second NULL
        ''' in dev_testmode, which LoadDevice and LoadConfiguration later read as TESTMODE. Every
        ''' row with the serial is updated, and any other mode returns False without touching the
        ''' database.
        ''' </summary>
        Public Function SetDeviceMode(ByVal pSerial As String, ByVal pMode As String) As Boolean
            Dim blnRet As Boolean = False

            If pr_dbEnabled Then
                If pMode = "TOTESTMODE" Then
                    Try
                        pr_dbDriver.ExecuteSql(pr_dbConn, "update device set dev_testmode = 'ON' where dev_matricola = " & pr_dbDriver.SQLTextFormat(pSerial), Nothing)
                        ' True is returned only when the update ran without an exception; a caught
                        ' exception leaves False.
                        blnRet = True
                    Catch ex As Exception

                    End Try
                ElseIf pMode = "TONORMAL" Then
                    Try
                        pr_dbDriver.ExecuteSql(pr_dbConn, "update device set dev_testmode = NULL where dev_matricola = " & pr_dbDriver.SQLTextFormat(pSerial), Nothing)
                        blnRet = True
                    Catch ex As Exception

                    End Try
                End If
            End If
            Return blnRet
        End Function

#End Region

    End Class


End Namespace
