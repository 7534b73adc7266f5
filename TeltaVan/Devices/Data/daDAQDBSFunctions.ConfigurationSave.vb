' Persists one device's configuration and live readings from the parameter set pData into a
' database, then returns the id of the newest snapshot row. It first updates or inserts the device
' row keyed by SERIAL. Then, for models other than iDRY and iLIFE, it updates or inserts the probe
' row and closes an earlier probe. Next it looks up the latest probe calibration and may copy its
' dates back into pData, and only then builds the snapshot insert, because the snapshot reads the
' pData values those earlier steps set. Last, it clears port, IP and MAC on other device rows that
' hold the same connection; every step shares pr_dbDriver, pr_dbConn and one reader variable.
Imports TeltaVan.Devices.Exceptions
Imports TeltaVan.Interfaces
Imports DA.FileConfig
Imports TeltaVan.Base
Imports TeltaVan.DBDrivers
Imports TeltaVan.Devices.AnalyticToolCmds
Imports TeltaVan.Lists

Namespace Devices.Data
    Partial Public Class daDAQDBSFunctions


        ''' <summary>
        ''' Returns the highest ist_id in the snapshot table after the snapshot insert, or 0 when
        ''' pr_dbEnabled is False or the table holds no rows. pData is both read and written: for a
        ''' new device, and when the database holds a newer calibration, parameters are set on it
        ''' before the snapshot reads them. pDeviceConnection decides how port, address and MAC are
        ''' stored; only "LAN" and "SERIAL" are recognised, and any other value stores nulls and
        ''' skips the final cleanup.
        ''' </summary>
        Public Function SaveConfiguration(ByRef pData As TeltaVan.Interfaces.daStdDataCommInterface, _
                                          ByVal pDeviceType As String, _
                                          ByVal pDeviceConnection As String, _
                                          ByVal pDeviceAddress As String, _
                                          ByVal pDevicePort As String, _
                                          ByVal pDeviceMAC As String) As Integer

            ' lgcProbeInsert records whether the device already had a probe row when a new probe
            ' row is inserted, which is what triggers closing the earlier probe; lgiIdIstSonda
            ' carries the snapshot id that the method returns.
            Dim lgcProbeInsert As Boolean : Dim lgiIdIstSonda As Integer = 0
            Dim lgsSQL As String
            ' One reader variable is reused by every query; each SelectSql refills it, and the
            ' code closes it before issuing the next statement on the connection.
            Dim lgrDBRead As IDataReader = Nothing

            Dim lgsDeviceSerial As String
            Dim lgsProbeSerial As String, lgsProbeStartTime As String

            Dim lgiProbeCalibrationId As Integer
            Dim lgdCalibrationDate As Date

            ' Declared without a type, so it holds whatever GetParameter returns for
            ' PROBECALIBRATIONDATETIME, including Nothing, and can still be compared with a Date
            ' below.
            Dim lgParamCalibrationDate = Nothing
            ' Filled by BeginTransaction and passed only to the snapshot statements and the
            ' commit; every other statement passes Nothing and runs outside it.
            Dim lgTransaction As Object = Nothing

            ' Read before the pr_dbEnabled check; the model decides whether the probe step runs
            ' and which life value the snapshot stores.
            Dim lgsDeviceModel As String = pData.GetParameter("DEVICEMODEL", False)

            WriteLog("DEBUG", "SaveConfiguration", "Start")

            ' With the database disabled, nothing is read or written and the method returns 0.
            If pr_dbEnabled = True Then

                WriteLog("DEBUG", "SaveConfiguration", "DB Enabled")

                ' SERIAL keys the device row; here it is formatted with SQLTextFormat, while later
                ' statements take the same value through prf_getTextField.
                lgsDeviceSerial = CType(pData.GetParameter("SERIAL", False), String)

                'verifica predisposizione al dosaggio
                lgsSQL = "SELECT dev_dosatore FROM device WHERE dev_matricola = "
                lgsSQL = lgsSQL & pr_dbDriver.SQLTextFormat(lgsDeviceSerial)
                ' Only the presence of a row matters: a row leads to UPDATE and no row to INSERT;
                ' the dev_dosatore value returned is never read.
                pr_dbDriver.SelectSql(pr_dbConn, lgsSQL, Nothing, lgrDBRead)

                If lgrDBRead.Read Then

                    'aggiornamento strumento
                    lgsSQL = "UPDATE device SET dev_meseCostruzione = " & prf_getNumberField(pData, "CREATINGMONTH")
                    lgsSQL = lgsSQL & ", dev_annoCostruzione = " & prf_getNumberField(pData, "CREATINGYEAR")

                    ' Connection fields follow the connection kind: LAN stores port, IP and MAC,
                    ' SERIAL stores only the port, and any other kind clears all three. The INSERT
                    ' branch and both snapshot inserts repeat the same rule, so a change here
                    ' belongs in all four places.
                    Select Case pDeviceConnection
                        Case "LAN"
                            lgsSQL = lgsSQL & ", dev_porta = " & pr_dbDriver.SQLTextFormat(pDevicePort)
                            lgsSQL = lgsSQL & ", dev_ip = " & pr_dbDriver.SQLTextFormat(pDeviceAddress)
                            ' Visual Basic string comparison treats Nothing like an empty string,
                            ' so both an empty and a missing MAC store null.
                            If pDeviceMAC > "" Then
                                lgsSQL = lgsSQL & ", dev_mac = " & pr_dbDriver.SQLTextFormat(pDeviceMAC)
                            Else
                                lgsSQL = lgsSQL & ", dev_mac = null"
                            End If
                        Case "SERIAL"
                            lgsSQL = lgsSQL & ", dev_porta = " & pr_dbDriver.SQLTextFormat(pDevicePort)
                            lgsSQL = lgsSQL & ", dev_ip = null"
                            lgsSQL = lgsSQL & ", dev_mac = null"
                        Case Else
                            lgsSQL = lgsSQL & ", dev_porta = null"
                            lgsSQL = lgsSQL & ", dev_ip = null"
                            lgsSQL = lgsSQL & ", dev_mac = null"
                    End Select

                    ' dev_tipo comes from the pDeviceType argument on both paths, not from pData.
                    lgsSQL = lgsSQL & ", dev_tipo = " & pr_dbDriver.SQLTextFormat(pDeviceType)
                    lgsSQL = lgsSQL & ", dev_nome = " & prf_getTextField(pData, "DEVICENAME")
                    lgsSQL = lgsSQL & ", dev_top = " & prf_getNumberField(pData, "DEVICETOP")
                    lgsSQL = lgsSQL & ", dev_left = " & prf_getNumberField(pData, "DEVICELEFT")
                    ' On update, the dispenser and beaker flags come from pData as sent; on insert
                    ' they are forced to fixed values instead.
                    lgsSQL = lgsSQL & ", dev_dosatore = " & prf_getBoolField(pData, "DISPENSERENABLED")
                    lgsSQL = lgsSQL & ", dev_chiusurabeker = " & prf_getBoolField(pData, "BEKERCLOSED")

                    ' These two flags are written only on update; the INSERT column list has no
                    ' dev_mclConFC or dev_mclConAutoScala.
                    lgsSQL = lgsSQL & ", dev_mclConFC = " & prf_getBoolField(pData, "MCLWITHFC")
                    lgsSQL = lgsSQL & ", dev_mclConAutoScala = " & prf_getBoolField(pData, "MCLWITHAUTOSCALE")

                    lgsSQL = lgsSQL & ", dev_fattoreCorrezioneMin = " & prf_getNumberField(pData, "CORRECTIONFACTORMIN")
                    lgsSQL = lgsSQL & ", dev_fattoreCorrezioneMax = " & prf_getNumberField(pData, "CORRECTIONFACTORMAX")

                    lgsSQL = lgsSQL & ", dev_beepCount = " & prf_getNumberField(pData, "BEEPCOUNT")

                    lgsSQL = lgsSQL & ", dev_mcoexpmode = " & prf_getTextField(pData, "MCOEXPMODE")
                    lgsSQL = lgsSQL & ", dev_mclexpmode = " & prf_getTextField(pData, "MCLEXPMODE")
                    lgsSQL = lgsSQL & ", dev_mccexpmode = " & prf_getTextField(pData, "MCCEXPMODE")
                    lgsSQL = lgsSQL & ", dev_fstexpmode = " & prf_getTextField(pData, "FSTEXPMODE")
                    lgsSQL = lgsSQL & ", dev_satexpmode = " & prf_getTextField(pData, "SATEXPMODE")
                    lgsSQL = lgsSQL & ", dev_istexpmode = " & prf_getTextField(pData, "ISTEXPMODE")
                    lgsSQL = lgsSQL & ", dev_testmode = " & prf_getTextField(pData, "TESTMODE")

                    lgsSQL = lgsSQL & ", dev_errors = " & prf_getNumberField(pData, "TXERRORS")
                    lgsSQL = lgsSQL & ", dev_txOk = " & prf_getNumberField(pData, "DEVICETX")

                    lgsSQL = lgsSQL & ", dev_simstabilab = " & prf_getBoolField(pData, "SIMSTABILAB")

                    ' The WHERE clause uses the same formatted serial as the existence check, so
                    ' the update touches the row that check found.
                    lgsSQL = lgsSQL & " WHERE dev_matricola = "
                    lgsSQL = lgsSQL & pr_dbDriver.SQLTextFormat(lgsDeviceSerial)

                Else
                    'inserimento strumento
                    lgsSQL = "INSERT INTO device (dev_matricola, dev_meseCostruzione, dev_annoCostruzione, "
                    lgsSQL = lgsSQL & "dev_porta, dev_ip, dev_mac, dev_tipo, dev_nome, dev_top, dev_left, dev_dosatore, "
                    lgsSQL = lgsSQL & "dev_fattoreCorrezioneMin, dev_fattoreCorrezioneMax, dev_beepCount, "
                    lgsSQL = lgsSQL & "dev_mcoexpmode, dev_mclexpmode, dev_mccexpmode, dev_fstexpmode, dev_satexpmode, "
                    lgsSQL = lgsSQL & "dev_istexpmode, dev_testmode, dev_chiusurabeker, dev_errors, dev_txOk, dev_simstabilab) "
                    lgsSQL = lgsSQL & "VALUES("
                    ' A new row starts with SERIAL, followed by build month and year and then the
                    ' three connection fields chosen by pDeviceConnection.
                    lgsSQL = lgsSQL & pr_dbDriver.SQLTextFormat(lgsDeviceSerial) & ","
                    lgsSQL = lgsSQL & prf_getNumberField(pData, "CREATINGMONTH") & ","
                    lgsSQL = lgsSQL & prf_getNumberField(pData, "CREATINGYEAR") & ","
                    Select Case pDeviceConnection
                        Case "LAN"
                            lgsSQL = lgsSQL & pr_dbDriver.SQLTextFormat(pDevicePort) & ","
                            lgsSQL = lgsSQL & pr_dbDriver.SQLTextFormat(pDeviceAddress) & ","
                            ' This is the same rule as the update branch with the test reversed:
                            ' an empty MAC stores null.
                            If pDeviceMAC = "" Then
                                lgsSQL = lgsSQL & "null,"
                            Else
                                lgsSQL = lgsSQL & pr_dbDriver.SQLTextFormat(pDeviceMAC) & ","
                            End If
                        Case "SERIAL"
                            lgsSQL = lgsSQL & pr_dbDriver.SQLTextFormat(pDevicePort) & ","
                            lgsSQL = lgsSQL & "null,"
                            lgsSQL = lgsSQL & "null,"
                        Case Else
                            lgsSQL = lgsSQL & "null,"
                            lgsSQL = lgsSQL & "null,"
                            lgsSQL = lgsSQL & "null,"
                    End Select
                    ' Position 7 of the values, matching dev_tipo in the column list.
                    lgsSQL = lgsSQL & pr_dbDriver.SQLTextFormat(pDeviceType) & ","
                    lgsSQL = lgsSQL & prf_getTextField(pData, "DEVICENAME") & ","
                    lgsSQL = lgsSQL & prf_getNumberField(pData, "DEVICETOP") & ","
                    lgsSQL = lgsSQL & prf_getNumberField(pData, "DEVICELEFT") & ","
                    ' For a new device, the dispenser is stored as enabled whatever pData held,
                    ' and pData is set to match, so the snapshot written later in this call
                    ' reports the same value.
                    pData.SetParameter("DISPENSERENABLED", True, False)
                    lgsSQL = lgsSQL & pr_dbDriver.SQLBoolFormat(True) & ","
                    lgsSQL = lgsSQL & prf_getNumberField(pData, "CORRECTIONFACTORMIN") & ","
                    lgsSQL = lgsSQL & prf_getNumberField(pData, "CORRECTIONFACTORMAX")
                    lgsSQL = lgsSQL & "," & prf_getNumberField(pData, "BEEPCOUNT")
                    lgsSQL = lgsSQL & "," & prf_getTextField(pData, "MCOEXPMODE")
                    lgsSQL = lgsSQL & "," & prf_getTextField(pData, "MCLEXPMODE")
                    lgsSQL = lgsSQL & "," & prf_getTextField(pData, "MCCEXPMODE")
                    lgsSQL = lgsSQL & "," & prf_getTextField(pData, "FSTEXPMODE")
                    lgsSQL = lgsSQL & "," & prf_getTextField(pData, "SATEXPMODE")
                    lgsSQL = lgsSQL & "," & prf_getTextField(pData, "ISTEXPMODE")
                    lgsSQL = lgsSQL & "," & prf_getTextField(pData, "TESTMODE")
                    ' In the same way, a new device starts with the beaker not closed, both in the
                    ' row and in pData.
                    pData.SetParameter("BEKERCLOSED", False, False)
                    lgsSQL = lgsSQL & "," & pr_dbDriver.SQLBoolFormat(False)
                    lgsSQL = lgsSQL & "," & prf_getNumberField(pData, "TXERRORS")
                    lgsSQL = lgsSQL & "," & prf_getNumberField(pData, "DEVICETX")
                    lgsSQL = lgsSQL & "," & prf_getBoolField(pData, "SIMSTABILAB")
                    lgsSQL = lgsSQL & ")"
                    ' These two parameters are set only in pData; the INSERT does not store them,
                    ' but the snapshot reads them for ist_mclConFC and ist_mclConAutoScala.
                    pData.SetParameter("MCLWITHFC", False, False)
                    pData.SetParameter("MCLWITHAUTOSCALE", True, False)
                End If
                ' The existence-check reader is closed before the device statement runs on the
                ' same connection.
                lgrDBRead.Close()
                ' A failed device write is only logged; the method goes on to the probe,
                ' calibration and snapshot steps anyway.
                Try
                    pr_dbDriver.ExecuteSql(pr_dbConn, lgsSQL, Nothing)
                    WriteLog("DEBUG", "SaveConfiguration", "OK")
                Catch lgExc As Exception
                    WriteLog("EXCEPTION", "SaveConfiguration", lgExc.Message)
                End Try

                ' CELLSTARTDATETIME is cast to Date before formatting, so this line needs the
                ' parameter to be convertible to a date.
                lgsProbeSerial = CType(pData.GetParameter("CELLSERIAL", False), String)
                lgsProbeStartTime = pr_dbDriver.SQLDateTimeFormat(CType(pData.GetParameter("CELLSTARTDATETIME", False), Date))

                ' The probe step runs only when both the probe serial and its formatted start time
                ' are non-empty.
                If lgsProbeSerial > "" AndAlso lgsProbeStartTime > "" Then
                    ' iDRY and iLIFE devices never touch the probe table; in the snapshot their
                    ' probe life can come from ISERIESLIFE instead.
                    If (lgsDeviceModel <> "iDRY") AndAlso (lgsDeviceModel <> "iLIFE") Then
                        ' A probe is identified by serial plus insertion time, so the same serial
                        ' with a new start time counts as a new probe row.
                        lgsSQL = "SELECT 1 FROM sonda WHERE son_matricola = "
                        lgsSQL = lgsSQL & pr_dbDriver.SQLTextFormat(lgsProbeSerial)
                        lgsSQL = lgsSQL & " and son_dataInserimento = " & lgsProbeStartTime
                        pr_dbDriver.SelectSql(pr_dbConn, lgsSQL, Nothing, lgrDBRead)
                        ' A row here means this exact probe, by serial and start time, is already
                        ' stored.
                        If lgrDBRead.Read Then
                            ' An existing probe row gets its cell constant, counters and version
                            ' refreshed. lgcProbeInsert is False, so no earlier probe is closed
                            ' afterwards.
                            lgsSQL = "UPDATE sonda SET "
                            lgsSQL = lgsSQL & "son_costanteCella = "
                            lgsSQL = lgsSQL & prf_getNumberField(pData, "CELLCONSTANT") & ","
                            lgsSQL = lgsSQL & "dev_matricola = "
                            ' Setting dev_matricola to SERIAL reassigns the probe to the current
                            ' device if it was recorded under another one.
                            lgsSQL = lgsSQL & prf_getTextField(pData, "SERIAL") & ","
                            lgsSQL = lgsSQL & "son_numeroAnalisiMC = "
                            lgsSQL = lgsSQL & prf_getNumberField(pData, "PROBEMCOANALYSISNUMBER") & ","
                            lgsSQL = lgsSQL & "son_numeroAnalisiMCL = "
                            lgsSQL = lgsSQL & prf_getNumberField(pData, "PROBEMCLANALYSISNUMBER") & ","
                            lgsSQL = lgsSQL & "son_numeroAnalisiSAT = "
                            lgsSQL = lgsSQL & prf_getNumberField(pData, "PROBESATANALYSISNUMBER") & ","
                            lgsSQL = lgsSQL & "son_versione = "
                            lgsSQL = lgsSQL & prf_getTextField(pData, "CELLVERSION") & " "
                            lgsSQL = lgsSQL & "WHERE son_matricola = "
                            lgsSQL = lgsSQL & pr_dbDriver.SQLTextFormat(lgsProbeSerial)
                            lgsSQL = lgsSQL & " and son_dataInserimento = " & lgsProbeStartTime
                            lgcProbeInsert = False
                        Else
                            ' Closed here because the next query refills the same reader.
                            lgrDBRead.Close()
                            lgsSQL = "SELECT 1 FROM sonda WHERE dev_matricola = "
                            lgsSQL = lgsSQL & prf_getTextField(pData, "SERIAL")
                            pr_dbDriver.SelectSql(pr_dbConn, lgsSQL, Nothing, lgrDBRead)
                            ' Checks whether this device already has any probe row. For the first
                            ' probe of a device this gives False, and nothing is closed after the
                            ' insert. For a second probe serial on the same device it gives True,
                            ' and an open earlier probe is then closed.
                            If lgrDBRead.Read Then
                                'aggiorno la sonda
                                lgcProbeInsert = True
                            Else
                                lgcProbeInsert = False
                            End If
                            'inserisco una nuova sonda
                            lgsSQL = "INSERT INTO sonda (son_matricola,son_dataInserimento,"
                            lgsSQL = lgsSQL & "son_numeroAnalisiMC,son_numeroAnalisiMCL,son_numeroAnalisiSAT,"
                            lgsSQL = lgsSQL & "son_costanteCella,dev_matricola,son_dataSostituzione,son_versione) VALUES("
                            lgsSQL = lgsSQL & pr_dbDriver.SQLTextFormat(lgsProbeSerial) & ","
                            ' The start time is formatted again from CELLSTARTDATETIME, giving the
                            ' same text as lgsProbeStartTime.
                            lgsSQL = lgsSQL & pr_dbDriver.SQLDateTimeFormat(CType(pData.GetParameter("CELLSTARTDATETIME", False), Date)) & ","
                            lgsSQL = lgsSQL & prf_getNumberField(pData, "PROBEMCOANALYSISNUMBER") & ","
                            lgsSQL = lgsSQL & prf_getNumberField(pData, "PROBEMCLANALYSISNUMBER") & ","
                            lgsSQL = lgsSQL & prf_getNumberField(pData, "PROBESATANALYSISNUMBER") & ","
                            lgsSQL = lgsSQL & prf_getNumberField(pData, "CELLCONSTANT") & ","
                            ' On insert the probe version comes from SWVERSION, whereas the update
                            ' path uses CELLVERSION.
                            lgsSQL = lgsSQL & prf_getTextField(pData, "SERIAL") & ",null," & prf_getTextField(pData, "SWVERSION") & ")"
                        End If
                        ' Whichever branch ran, the reader is closed before the probe statement
                        ' executes. Unlike the device write, a failure here is not caught and
                        ' leaves the method.
                        lgrDBRead.Close()
                        pr_dbDriver.ExecuteSql(pr_dbConn, lgsSQL, Nothing)
                        ' Runs only after a new probe insert on a device that already had probe
                        ' rows.
                        If lgsSQL > "" And lgcProbeInsert = True Then
                            'aggiorno eventuale sonda precedente registrata per questo strumento
                            lgsProbeSerial = ""
                            ' Looks for a probe of this device with no replacement date and takes
                            ' the first row the reader returns. lgsProbeSerial is cleared first,
                            ' so no match leaves it empty and skips the update.
                            pr_dbDriver.SelectSql(pr_dbConn, "SELECT son_matricola, son_dataInserimento FROM sonda WHERE dev_matricola = " & prf_getTextField(pData, "SERIAL") & " and son_dataSostituzione is null", Nothing, lgrDBRead)
                            If lgrDBRead.Read Then
                                ' The insertion time is reformatted through GetDatetimeField and
                                ' SQLDateTimeFormat, so the WHERE clause below compares it in the
                                ' same text form used by the other probe statements.
                                lgsProbeSerial = lgrDBRead.GetString(0)
                                lgsProbeStartTime = pr_dbDriver.SQLDateTimeFormat(pr_dbDriver.GetDatetimeField(lgrDBRead, 1))
                            End If
                            lgrDBRead.Close()
                            If lgsProbeSerial > "" Then
                                ' Stamps the database's current time, from GetFunction("NOW"), as
                                ' that probe's replacement date, matching the row by serial and
                                ' insertion time.
                                lgsSQL = "UPDATE sonda SET son_dataSostituzione = " & pr_dbDriver.GetFunction("NOW") & " WHERE son_matricola = "
                                lgsSQL = lgsSQL & pr_dbDriver.SQLTextFormat(lgsProbeSerial)
                                lgsSQL = lgsSQL & " and son_dataInserimento = " & lgsProbeStartTime
                                pr_dbDriver.ExecuteSql(pr_dbConn, lgsSQL, Nothing)
                            End If
                        End If
                    End If
                End If
                'calcolo eventuale Id della calibrazione della sonda
                pr_dbDriver.SelectSql(pr_dbConn, "select max(cal_id) from calibrazione where cal_tipo = " & pr_dbDriver.SQLTextFormat("PROBECALIBRATION") & " and cal_sonmatricola = " & pr_dbDriver.SQLTextFormat(lgsProbeSerial) & " and cal_devmatricola = " & prf_getTextField(pData, "SERIAL"), Nothing, lgrDBRead)
                If lgrDBRead.Read Then
                    If lgrDBRead.IsDBNull(0) Then
                        lgiProbeCalibrationId = 0
                    Else
                        lgiProbeCalibrationId = lgrDBRead.GetInt32(0)
                    End If
                Else
                    lgiProbeCalibrationId = 0
                End If
                lgrDBRead.Close()
                ' An id of 0 means no calibration was found; the snapshot then stores null for
                ' cal_id.
                If lgiProbeCalibrationId > 0 Then
                    pr_dbDriver.SelectSql(pr_dbConn, "select cal_data, cal_valida, cal_scadenza from calibrazione where cal_id = " & lgiProbeCalibrationId, Nothing, lgrDBRead)
                    If lgrDBRead.Read Then
                        ' Read only when the calibration row exists; it decides whether the
                        ' database holds a newer calibration than pData.
                        lgParamCalibrationDate = pData.GetParameter("PROBECALIBRATIONDATETIME", False)
                        ' cal_data and cal_scadenza must both be non-null; a row missing either
                        ' leaves pData untouched.
                        If lgrDBRead.IsDBNull(0) = False And lgrDBRead.IsDBNull(2) = False Then
                            lgdCalibrationDate = lgrDBRead.GetDateTime(0)
                            ' pData is overwritten only when it has no calibration date, or one
                            ' earlier than cal_data. In that case the row's date, expiry and
                            ' validity replace the three parameters; if pData's date is equal or
                            ' later, all three stay as they were.
                            If (lgParamCalibrationDate Is Nothing) Or (lgParamCalibrationDate < lgdCalibrationDate) Then
                                pData.SetParameter("PROBECALIBRATIONDATETIME", lgdCalibrationDate, False)
                                ' The same variable is reused for cal_scadenza, which becomes
                                ' PROBECALIBRATIONENDTIME.
                                lgdCalibrationDate = lgrDBRead.GetDateTime(2)
                                pData.SetParameter("PROBECALIBRATIONENDTIME", lgdCalibrationDate, False)
                                ' Passes column 1, cal_valida, together with the key
                                ' PROBECALIBRATIONOK to prs_setBoolParameter.
                                prs_setBoolParameter(lgrDBRead, 1, pData, "PROBECALIBRATIONOK")
                            End If
                        End If
                    End If
                    lgrDBRead.Close()
                End If
                'istantanea
                lgsSQL = "INSERT INTO istantanea ("
                lgsSQL = lgsSQL & "ist_tempoInserimento,dev_matricola,dev_meseCostruzione,dev_annoCostruzione,"
                lgsSQL = lgsSQL & "dev_firmware,dev_porta,dev_ip,dev_mac,dev_tipo,son_matricola,ist_usuraSonda,ist_sondaCalibrata,"
                lgsSQL = lgsSQL & "ist_dataCalibrazione,son_costanteCella,cal_id,ist_numeroAnalisiMCsonda,ist_numeroAnalisiSATsonda,"
                lgsSQL = lgsSQL & "ist_numeroAnalisiMCLsonda,ist_numeroAnalisiMCdevice,ist_numeroAnalisiSATdevice,ist_numeroAnalisiMCLdevice,"
                lgsSQL = lgsSQL & "ist_temperaturaLavoro,ist_temperaturaStandBy,ist_fattoreCorrezione,ist_memorieMC,"
                lgsSQL = lgsSQL & "ist_campionamentoMC,ist_biasSondaCampione,ist_slopeSondaCampione,ist_offsetSondaCampione,"
                lgsSQL = lgsSQL & "ist_biasSondaBagno,ist_slopeSondaBagno,ist_offsetSondaBagno,ist_offsetNTC,ist_temperaturaInfSAT,"
                lgsSQL = lgsSQL & "ist_temperaturaSupSAT,ist_fattore0SAT,ist_fattore4SAT,ist_primoPuntoCalSondaCampione,"
                lgsSQL = lgsSQL & "ist_secondoPuntoCalSondaCampione,ist_primoPuntoCalSondaBagno,ist_secondoPuntoCalSondaBagno,"
                lgsSQL = lgsSQL & "ist_heater,ist_cooler,ist_liquidLevel,ist_stabilitaTemperaturaCampione,ist_temperaturaCampione,"
                lgsSQL = lgsSQL & "ist_temperaturaBagno,ist_temperaturaAmbiente,ist_conduttivita,ist_formatoScala,"
                lgsSQL = lgsSQL & "ist_posizioneSonda,ist_deviceStatus,ist_step,ist_procedureStatus,ist_dosatore,"
                lgsSQL = lgsSQL & "ist_memorieMCL,ist_campionamentiMCL,ist_durataCalibrazione,ist_scadenzaCalibrazione,ist_satDifLimit,"
                lgsSQL = lgsSQL & "ist_mclConFC,ist_mclConAutoScala,ist_esportazioneabilitata,ist_csvabilitato,ist_mclStabTime,ist_mclStabRange,"
                lgsSQL = lgsSQL & "ist_mclStabEnd,ist_esportatipi,ist_attachreport,ist_email1,ist_email2,ist_email3,ist_email4,ist_email5,"
                lgsSQL = lgsSQL & "ist_modello,ist_bathspeed,ist_chiusurabeker,ist_istcupenabled,ist_istcwaitingtime,ist_istcuptemp,ist_istcdowntemp"
                lgsSQL = lgsSQL & ") VALUES("
                ' ist_tempoInserimento takes the database's current time; this first attempt does
                ' not supply ist_id.
                lgsSQL = lgsSQL & pr_dbDriver.GetFunction("NOW") & ","
                lgsSQL = lgsSQL & prf_getTextField(pData, "SERIAL") & "," & prf_getNumberField(pData, "CREATINGMONTH") & "," & prf_getNumberField(pData, "CREATINGYEAR") & ","
                ' dev_firmware is VERSION and REVISION joined with a dot; for example, version 2
                ' and revision 7 give "2.7".
                lgsSQL = lgsSQL & pr_dbDriver.SQLTextFormat(CType(pData.GetParameter("VERSION", False), String) & "." & CType(pData.GetParameter("REVISION", False), String)) & ","

                Select Case pDeviceConnection
                    Case "LAN"
                        lgsSQL = lgsSQL & pr_dbDriver.SQLTextFormat(pDevicePort) & ","
                        lgsSQL = lgsSQL & pr_dbDriver.SQLTextFormat(pDeviceAddress) & ","
                        If pDeviceMAC = "" Then
                            lgsSQL = lgsSQL & "null,"
                        Else
                            lgsSQL = lgsSQL & pr_dbDriver.SQLTextFormat(pDeviceMAC) & ","
                        End If
                    Case "SERIAL"
                        lgsSQL = lgsSQL & pr_dbDriver.SQLTextFormat(pDevicePort) & ","
                        lgsSQL = lgsSQL & "null,"
                        lgsSQL = lgsSQL & "null,"
                    Case Else
                        lgsSQL = lgsSQL & "null,"
                        lgsSQL = lgsSQL & "null,"
                        lgsSQL = lgsSQL & "null,"
                End Select

                ' son_matricola takes CELLSERIAL directly, even for models that skipped the probe
                ' step.
                lgsSQL = lgsSQL & pr_dbDriver.SQLTextFormat(pDeviceType) & "," & prf_getTextField(pData, "CELLSERIAL") & ","

                ' ist_usuraSonda comes from ISERIESLIFE only for iDRY or iLIFE when VersionAtLeast
                ' reports ISERIESVER at 4.3.5 or later; every other case, including those models
                ' on an older ISERIESVER, stores CELLLIFEPERC.
                If (lgsDeviceModel = "iDRY" Or lgsDeviceModel = "iLIFE") AndAlso daDAQConfiguration.VersionAtLeast(pData.GetParameter("ISERIESVER", False), "4.3.5") Then
                    lgsSQL = lgsSQL & prf_getNumberField(pData, "ISERIESLIFE") & ","
                Else
                    lgsSQL = lgsSQL & prf_getNumberField(pData, "CELLLIFEPERC") & ","
                End If

                ' These calibration values may have just been replaced from the calibration table
                ' above.
                lgsSQL = lgsSQL & prf_getBoolField(pData, "PROBECALIBRATIONOK") & "," & prf_getDateTimeField(pData, "PROBECALIBRATIONDATETIME") & ","
                lgsSQL = lgsSQL & prf_getNumberField(pData, "CELLCONSTANT") & ","
                ' The found calibration id links the snapshot to that row; 0 stores null.
                If lgiProbeCalibrationId > 0 Then
                    lgsSQL = lgsSQL & CType(lgiProbeCalibrationId, String) & ","
                Else
                    lgsSQL = lgsSQL & "null,"
                End If

                ' Probe counters go in MC, SAT, MCL order to match this column list, which differs
                ' from the MC, MCL, SAT order used by the probe table statements.
                lgsSQL = lgsSQL & prf_getNumberField(pData, "PROBEMCOANALYSISNUMBER") & ","
                lgsSQL = lgsSQL & prf_getNumberField(pData, "PROBESATANALYSISNUMBER") & ","
                lgsSQL = lgsSQL & prf_getNumberField(pData, "PROBEMCLANALYSISNUMBER") & ","
                lgsSQL = lgsSQL & prf_getNumberField(pData, "DEVICEMCOANALYSISNUMBER") & ","
                lgsSQL = lgsSQL & prf_getNumberField(pData, "DEVICESATANALYSISNUMBER") & ","
                lgsSQL = lgsSQL & prf_getNumberField(pData, "DEVICEMCLANALYSISNUMBER") & ","
                lgsSQL = lgsSQL & prf_getNumberField(pData, "WORKINGTEMPERATURE") & ","
                lgsSQL = lgsSQL & prf_getNumberField(pData, "STANDBYTEMPERATURE") & ","
                lgsSQL = lgsSQL & prf_getNumberField(pData, "CORRECTIONFACTOR") & ","
                lgsSQL = lgsSQL & prf_getNumberField(pData, "MCOMEMORIES") & ","
                lgsSQL = lgsSQL & prf_getNumberField(pData, "MCOSAMPLETIME") & ","
                lgsSQL = lgsSQL & prf_getNumberField(pData, "SAMPLEPROBEBIAS") & ","
                lgsSQL = lgsSQL & prf_getNumberField(pData, "SAMPLEPROBESLOPE") & ","
                lgsSQL = lgsSQL & prf_getNumberField(pData, "SAMPLEPROBEOFFSET") & ","
                lgsSQL = lgsSQL & prf_getNumberField(pData, "BATHPROBEBIAS") & ","
                lgsSQL = lgsSQL & prf_getNumberField(pData, "BATHPROBESLOPE") & ","
                lgsSQL = lgsSQL & prf_getNumberField(pData, "BATHPROBEOFFSET") & ","
                lgsSQL = lgsSQL & prf_getNumberField(pData, "NTCOFFSET") & ","
                lgsSQL = lgsSQL & prf_getNumberField(pData, "SATURATIONBOTTOMTEMPERATURE") & ","
                lgsSQL = lgsSQL & prf_getNumberField(pData, "SATURATIONTOPTEMPERATURE") & ","
                lgsSQL = lgsSQL & prf_getNumberField(pData, "SATURATION0FACTOR") & ","
                lgsSQL = lgsSQL & prf_getNumberField(pData, "SATURATION4FACTOR") & ","
                lgsSQL = lgsSQL & prf_getNumberField(pData, "SAMPLEPROBEFIRSTCALPOINT") & ","
                lgsSQL = lgsSQL & prf_getNumberField(pData, "SAMPLEPROBESECONDCALPOINT") & ","
                lgsSQL = lgsSQL & prf_getNumberField(pData, "BATHPROBEFIRSTCALPOINT") & ","
                lgsSQL = lgsSQL & prf_getNumberField(pData, "BATHPROBESECONDCALPOINT") & ","
                ' Heater, cooler, level and stability are stored as booleans through
                ' prf_getBoolField, in the same order as their four columns.
                lgsSQL = lgsSQL & prf_getBoolField(pData, "HEATERON") & ","
                lgsSQL = lgsSQL & prf_getBoolField(pData, "COOLERON") & ","
                lgsSQL = lgsSQL & prf_getBoolField(pData, "LEVELON") & ","
                lgsSQL = lgsSQL & prf_getBoolField(pData, "SAMPLETEMPERATURESTABILITY") & ","
                lgsSQL = lgsSQL & prf_getNumberField(pData, "SAMPLETEMPERATURE") & ","
                lgsSQL = lgsSQL & prf_getNumberField(pData, "BATHTEMPERATURE") & ","
                lgsSQL = lgsSQL & prf_getNumberField(pData, "ROOMTEMPERATURE") & ","
                ' By position, MEASURE fills ist_conduttivita and MEASURESCALE fills
                ' ist_formatoScala.
                lgsSQL = lgsSQL & prf_getNumberField(pData, "MEASURE") & ","
                lgsSQL = lgsSQL & prf_getTextField(pData, "MEASURESCALE") & ","
                lgsSQL = lgsSQL & prf_getTextField(pData, "PROBEPOSITION") & ","
                lgsSQL = lgsSQL & prf_getTextField(pData, "DEVICESTATUS") & ","
                lgsSQL = lgsSQL & prf_getTextField(pData, "DEVICESTATUSSTEP") & ","
                lgsSQL = lgsSQL & prf_getTextField(pData, "PROCEDURESTATUS") & ","
                ' For a new device this reads the True set in the insert branch above.
                lgsSQL = lgsSQL & prf_getBoolField(pData, "DISPENSERENABLED") & ","
                ' By position, MCLDURATION fills ist_memorieMCL and MCLSAMPLETIME fills
                ' ist_campionamentiMCL. PROBECALIBRATIONDURATION and PROBECALIBRATIONENDTIME then
                ' fill ist_durataCalibrazione and ist_scadenzaCalibrazione.
                lgsSQL = lgsSQL & prf_getNumberField(pData, "MCLDURATION") & ","
                lgsSQL = lgsSQL & prf_getNumberField(pData, "MCLSAMPLETIME") & ","
                lgsSQL = lgsSQL & prf_getNumberField(pData, "PROBECALIBRATIONDURATION") & ","
                lgsSQL = lgsSQL & prf_getDateTimeField(pData, "PROBECALIBRATIONENDTIME") & ","
                lgsSQL = lgsSQL & prf_getNumberField(pData, "SATDIFLIMIT") & ","
                lgsSQL = lgsSQL & prf_getBoolField(pData, "MCLWITHFC") & ","
                lgsSQL = lgsSQL & prf_getBoolField(pData, "MCLWITHAUTOSCALE") & ","
                lgsSQL = lgsSQL & prf_getBoolField(pData, "EXPORTENABLED") & ","
                lgsSQL = lgsSQL & prf_getBoolField(pData, "CSVENABLED") & ","
                lgsSQL = lgsSQL & prf_getNumberField(pData, "MCLSTABILITYTIME") & ","
                lgsSQL = lgsSQL & prf_getNumberField(pData, "MCLSTABILITYRANGE") & ","
                lgsSQL = lgsSQL & prf_getBoolField(pData, "MCLSTABILITYEND") & ","
                lgsSQL = lgsSQL & prf_getTextField(pData, "EXPORTTYPE") & ","
                lgsSQL = lgsSQL & prf_getBoolField(pData, "EXPORTATTACH") & ","
                lgsSQL = lgsSQL & prf_getTextField(pData, "EXPORTEMAIL1") & ","
                lgsSQL = lgsSQL & prf_getTextField(pData, "EXPORTEMAIL2") & ","
                lgsSQL = lgsSQL & prf_getTextField(pData, "EXPORTEMAIL3") & ","
                lgsSQL = lgsSQL & prf_getTextField(pData, "EXPORTEMAIL4") & ","
                lgsSQL = lgsSQL & prf_getTextField(pData, "EXPORTEMAIL5") & ","
                ' ist_modello takes DEVICEMODEL through prf_getTextField, the same parameter held
                ' in lgsDeviceModel.
                lgsSQL = lgsSQL & prf_getTextField(pData, "DEVICEMODEL") & ","
                lgsSQL = lgsSQL & prf_getNumberField(pData, "BATHSPEED") & ","
                lgsSQL = lgsSQL & prf_getBoolField(pData, "BEKERCLOSED") & ","
                lgsSQL = lgsSQL & prf_getBoolField(pData, "ISTCUPENABLED") & ","
                lgsSQL = lgsSQL & prf_getNumberField(pData, "ISTCWAITINGTIME") & ","
                lgsSQL = lgsSQL & prf_getNumberField(pData, "ISTCUPTEMP") & ","
                lgsSQL = lgsSQL & prf_getNumberField(pData, "ISTCDOWNTEMP") & ")"
                ' The insert, any fallback insert and the id read share this transaction, so the
                ' id read at the end sees this call's row before the commit.
                pr_dbDriver.BeginTransaction(pr_dbConn, lgTransaction)
                ' A failure of the first insert is not re-thrown; control passes to the fallback
                ' below.
                Try
                    pr_dbDriver.ExecuteSql(pr_dbConn, lgsSQL, lgTransaction)
                Catch lgExc As Exception
                    ' Reads the current highest ist_id inside the same transaction to choose an
                    ' explicit id for a second attempt. A null result from an empty table and a
                    ' missing row both give 0.
                    pr_dbDriver.SelectSql(pr_dbConn, "select max(ist_id) from istantanea", lgTransaction, lgrDBRead)
                    If lgrDBRead.Read Then
                        If lgrDBRead.IsDBNull(0) Then
                            lgiIdIstSonda = 0
                        Else
                            lgiIdIstSonda = lgrDBRead.GetInt32(0)
                        End If
                    Else
                        lgiIdIstSonda = 0
                    End If
                    lgrDBRead.Close()
                    ' With 0 there is no second attempt: the first error is dropped, and the
                    ' method goes on to read the id and commit.
                    If lgiIdIstSonda > 0 Then
                        'una eccezione che gi siamo aspettati  che esista gi una istantanea con lo stesso id
                        lgsSQL = "INSERT INTO istantanea ("
                        lgsSQL = lgsSQL & "ist_id,ist_tempoInserimento,dev_matricola,dev_meseCostruzione,dev_annoCostruzione,"
                        lgsSQL = lgsSQL & "dev_firmware,dev_porta,dev_ip,dev_mac,dev_tipo,son_matricola,ist_usuraSonda,ist_sondaCalibrata,"
                        lgsSQL = lgsSQL & "ist_dataCalibrazione,son_costanteCella,cal_id,ist_numeroAnalisiMCsonda,ist_numeroAnalisiSATsonda,"
                        lgsSQL = lgsSQL & "ist_numeroAnalisiMCLsonda,ist_numeroAnalisiMCdevice,ist_numeroAnalisiSATdevice,ist_numeroAnalisiMCLdevice,"
                        lgsSQL = lgsSQL & "ist_temperaturaLavoro,ist_temperaturaStandBy,ist_fattoreCorrezione,ist_memorieMC,"
                        lgsSQL = lgsSQL & "ist_campionamentoMC,ist_biasSondaCampione,ist_slopeSondaCampione,ist_offsetSondaCampione,"
                        lgsSQL = lgsSQL & "ist_biasSondaBagno,ist_slopeSondaBagno,ist_offsetSondaBagno,ist_offsetNTC,ist_temperaturaInfSAT,"
                        lgsSQL = lgsSQL & "ist_temperaturaSupSAT,ist_fattore0SAT,ist_fattore4SAT,ist_primoPuntoCalSondaCampione,"
                        lgsSQL = lgsSQL & "ist_secondoPuntoCalSondaCampione,ist_primoPuntoCalSondaBagno,ist_secondoPuntoCalSondaBagno,"
                        lgsSQL = lgsSQL & "ist_heater,ist_cooler,ist_liquidLevel,ist_stabilitaTemperaturaCampione,ist_temperaturaCampione,"
                        lgsSQL = lgsSQL & "ist_temperaturaBagno,ist_temperaturaAmbiente,ist_conduttivita,ist_formatoScala,"
                        lgsSQL = lgsSQL & "ist_posizioneSonda,ist_deviceStatus,ist_step,ist_procedureStatus,ist_dosatore,"
                        lgsSQL = lgsSQL & "ist_memorieMCL,ist_campionamentiMCL,ist_durataCalibrazione,ist_scadenzaCalibrazione,ist_satDifLimit,"
                        lgsSQL = lgsSQL & "ist_mclConFC,ist_mclConAutoScala,ist_esportazioneabilitata,ist_csvabilitato,ist_mclStabTime,ist_mclStabRange,"
                        lgsSQL = lgsSQL & "ist_mclStabEnd,ist_esportatipi,ist_attachreport,ist_email1,ist_email2,ist_email3,ist_email4,ist_email5,"
                        lgsSQL = lgsSQL & "ist_modello,ist_bathspeed,ist_chiusurabeker,ist_istcupenabled,ist_istcwaitingtime,ist_istcuptemp,ist_istcdowntemp"
                        lgsSQL = lgsSQL & ") VALUES("
                        ' The explicit id comes first, then the current time as in the first
                        ' attempt.
                        lgsSQL = lgsSQL & CStr(lgiIdIstSonda + 1) & "," & pr_dbDriver.GetFunction("NOW") & ","
                        lgsSQL = lgsSQL & prf_getTextField(pData, "SERIAL") & "," & prf_getNumberField(pData, "CREATINGMONTH") & "," & prf_getNumberField(pData, "CREATINGYEAR") & ","
                        lgsSQL = lgsSQL & pr_dbDriver.SQLTextFormat(CType(pData.GetParameter("VERSION", False), String) & "." & CType(pData.GetParameter("REVISION", False), String)) & ","
                        Select Case pDeviceConnection
                            Case "LAN"
                                lgsSQL = lgsSQL & pr_dbDriver.SQLTextFormat(pDevicePort) & ","
                                lgsSQL = lgsSQL & pr_dbDriver.SQLTextFormat(pDeviceAddress) & ","
                                If pDeviceMAC = "" Then
                                    lgsSQL = lgsSQL & "null,"
                                Else
                                    lgsSQL = lgsSQL & pr_dbDriver.SQLTextFormat(pDeviceMAC) & ","
                                End If
                            Case "SERIAL"
                                lgsSQL = lgsSQL & pr_dbDriver.SQLTextFormat(pDevicePort) & ","
                                lgsSQL = lgsSQL & "null,"
                                lgsSQL = lgsSQL & "null,"
                            Case Else
                                lgsSQL = lgsSQL & "null,"
                                lgsSQL = lgsSQL & "null,"
                                lgsSQL = lgsSQL & "null,"
                        End Select
                        lgsSQL = lgsSQL & pr_dbDriver.SQLTextFormat(pDeviceType) & "," & prf_getTextField(pData, "CELLSERIAL") & ","
                        ' Same life-value rule as the first attempt.
                        If (lgsDeviceModel = "iDRY" Or lgsDeviceModel = "iLIFE") AndAlso daDAQConfiguration.VersionAtLeast(pData.GetParameter("ISERIESVER", False), "4.3.5") Then
                            lgsSQL = lgsSQL & prf_getNumberField(pData, "ISERIESLIFE") & ","
                        Else
                            lgsSQL = lgsSQL & prf_getNumberField(pData, "CELLLIFEPERC") & ","
                        End If
                        lgsSQL = lgsSQL & prf_getBoolField(pData, "PROBECALIBRATIONOK") & "," & prf_getDateTimeField(pData, "PROBECALIBRATIONDATETIME") & ","
                        lgsSQL = lgsSQL & prf_getNumberField(pData, "CELLCONSTANT") & ","
                        If lgiProbeCalibrationId > 0 Then
                            lgsSQL = lgsSQL & CType(lgiProbeCalibrationId, String) & ","
                        Else
                            lgsSQL = lgsSQL & "null,"
                        End If
                        lgsSQL = lgsSQL & prf_getNumberField(pData, "PROBEMCOANALYSISNUMBER") & ","
                        lgsSQL = lgsSQL & prf_getNumberField(pData, "PROBESATANALYSISNUMBER") & ","
                        lgsSQL = lgsSQL & prf_getNumberField(pData, "PROBEMCLANALYSISNUMBER") & ","
                        lgsSQL = lgsSQL & prf_getNumberField(pData, "DEVICEMCOANALYSISNUMBER") & ","
                        lgsSQL = lgsSQL & prf_getNumberField(pData, "DEVICESATANALYSISNUMBER") & ","
                        lgsSQL = lgsSQL & prf_getNumberField(pData, "DEVICEMCLANALYSISNUMBER") & ","
                        lgsSQL = lgsSQL & prf_getNumberField(pData, "WORKINGTEMPERATURE") & ","
                        lgsSQL = lgsSQL & prf_getNumberField(pData, "STANDBYTEMPERATURE") & ","
                        lgsSQL = lgsSQL & prf_getNumberField(pData, "CORRECTIONFACTOR") & ","
                        lgsSQL = lgsSQL & prf_getNumberField(pData, "MCOMEMORIES") & ","
                        lgsSQL = lgsSQL & prf_getNumberField(pData, "MCOSAMPLETIME") & ","
                        lgsSQL = lgsSQL & prf_getNumberField(pData, "SAMPLEPROBEBIAS") & ","
                        lgsSQL = lgsSQL & prf_getNumberField(pData, "SAMPLEPROBESLOPE") & ","
                        lgsSQL = lgsSQL & prf_getNumberField(pData, "SAMPLEPROBEOFFSET") & ","
                        lgsSQL = lgsSQL & prf_getNumberField(pData, "BATHPROBEBIAS") & ","
                        lgsSQL = lgsSQL & prf_getNumberField(pData, "BATHPROBESLOPE") & ","
                        lgsSQL = lgsSQL & prf_getNumberField(pData, "BATHPROBEOFFSET") & ","
                        lgsSQL = lgsSQL & prf_getNumberField(pData, "NTCOFFSET") & ","
                        lgsSQL = lgsSQL & prf_getNumberField(pData, "SATURATIONBOTTOMTEMPERATURE") & ","
                        lgsSQL = lgsSQL & prf_getNumberField(pData, "SATURATIONTOPTEMPERATURE") & ","
                        lgsSQL = lgsSQL & prf_getNumberField(pData, "SATURATION0FACTOR") & ","
                        lgsSQL = lgsSQL & prf_getNumberField(pData, "SATURATION4FACTOR") & ","
                        lgsSQL = lgsSQL & prf_getNumberField(pData, "SAMPLEPROBEFIRSTCALPOINT") & ","
                        lgsSQL = lgsSQL & prf_getNumberField(pData, "SAMPLEPROBESECONDCALPOINT") & ","
                        lgsSQL = lgsSQL & prf_getNumberField(pData, "BATHPROBEFIRSTCALPOINT") & ","
                        lgsSQL = lgsSQL & prf_getNumberField(pData, "BATHPROBESECONDCALPOINT") & ","
                        lgsSQL = lgsSQL & prf_getBoolField(pData, "HEATERON") & ","
                        lgsSQL = lgsSQL & prf_getBoolField(pData, "COOLERON") & ","
                        lgsSQL = lgsSQL & prf_getBoolField(pData, "LEVELON") & ","
                        lgsSQL = lgsSQL & prf_getBoolField(pData, "SAMPLETEMPERATURESTABILITY") & ","
                        lgsSQL = lgsSQL & prf_getNumberField(pData, "SAMPLETEMPERATURE") & ","
                        lgsSQL = lgsSQL & prf_getNumberField(pData, "BATHTEMPERATURE") & ","
                        lgsSQL = lgsSQL & prf_getNumberField(pData, "ROOMTEMPERATURE") & ","
                        lgsSQL = lgsSQL & prf_getNumberField(pData, "MEASURE") & ","
                        lgsSQL = lgsSQL & prf_getTextField(pData, "MEASURESCALE") & ","
                        lgsSQL = lgsSQL & prf_getTextField(pData, "PROBEPOSITION") & ","
                        lgsSQL = lgsSQL & prf_getTextField(pData, "DEVICESTATUS") & ","
                        lgsSQL = lgsSQL & prf_getTextField(pData, "DEVICESTATUSSTEP") & ","
                        lgsSQL = lgsSQL & prf_getTextField(pData, "PROCEDURESTATUS") & ","
                        lgsSQL = lgsSQL & prf_getBoolField(pData, "DISPENSERENABLED") & ","
                        lgsSQL = lgsSQL & prf_getNumberField(pData, "MCLDURATION") & ","
                        lgsSQL = lgsSQL & prf_getNumberField(pData, "MCLSAMPLETIME") & ","
                        lgsSQL = lgsSQL & prf_getNumberField(pData, "PROBECALIBRATIONDURATION") & ","
                        lgsSQL = lgsSQL & prf_getDateTimeField(pData, "PROBECALIBRATIONENDTIME") & ","
                        lgsSQL = lgsSQL & prf_getNumberField(pData, "SATDIFLIMIT") & ","
                        lgsSQL = lgsSQL & prf_getBoolField(pData, "MCLWITHFC") & ","
                        lgsSQL = lgsSQL & prf_getBoolField(pData, "MCLWITHAUTOSCALE") & ","
                        lgsSQL = lgsSQL & prf_getBoolField(pData, "EXPORTENABLED") & ","
                        lgsSQL = lgsSQL & prf_getBoolField(pData, "CSVENABLED") & ","
                        lgsSQL = lgsSQL & prf_getNumberField(pData, "MCLSTABILITYTIME") & ","
                        lgsSQL = lgsSQL & prf_getNumberField(pData, "MCLSTABILITYRANGE") & ","
                        lgsSQL = lgsSQL & prf_getBoolField(pData, "MCLSTABILITYEND") & ","
                        lgsSQL = lgsSQL & prf_getTextField(pData, "EXPORTTYPE") & ","
                        lgsSQL = lgsSQL & prf_getBoolField(pData, "EXPORTATTACH") & ","
                        lgsSQL = lgsSQL & prf_getTextField(pData, "EXPORTEMAIL1") & ","
                        lgsSQL = lgsSQL & prf_getTextField(pData, "EXPORTEMAIL2") & ","
                        lgsSQL = lgsSQL & prf_getTextField(pData, "EXPORTEMAIL3") & ","
                        lgsSQL = lgsSQL & prf_getTextField(pData, "EXPORTEMAIL4") & ","
                        lgsSQL = lgsSQL & prf_getTextField(pData, "EXPORTEMAIL5") & ","
                        lgsSQL = lgsSQL & prf_getTextField(pData, "DEVICEMODEL") & ","
                        lgsSQL = lgsSQL & prf_getNumberField(pData, "BATHSPEED") & ","
                        lgsSQL = lgsSQL & prf_getBoolField(pData, "BEKERCLOSED") & ","
                        lgsSQL = lgsSQL & prf_getBoolField(pData, "ISTCUPENABLED") & ","
                        lgsSQL = lgsSQL & prf_getNumberField(pData, "ISTCWAITINGTIME") & ","
                        lgsSQL = lgsSQL & prf_getNumberField(pData, "ISTCUPTEMP") & ","
                        lgsSQL = lgsSQL & prf_getNumberField(pData, "ISTCDOWNTEMP") & ")"
                        ' Unlike the first attempt, a failure here is not caught, so it leaves the
                        ' method before the commit.
                        pr_dbDriver.ExecuteSql(pr_dbConn, lgsSQL, lgTransaction)
                    End If
                End Try
                ' The returned id is the highest ist_id visible inside the transaction after the
                ' insert attempts, or 0 when the table is empty.
                pr_dbDriver.SelectSql(pr_dbConn, "select max(ist_id) from istantanea", lgTransaction, lgrDBRead)
                If lgrDBRead.Read Then
                    If lgrDBRead.IsDBNull(0) Then
                        lgiIdIstSonda = 0
                    Else
                        lgiIdIstSonda = lgrDBRead.GetInt32(0)
                    End If
                Else
                    lgiIdIstSonda = 0
                End If
                lgrDBRead.Close()
                ' Committed only after the id is read; none of the later statements belong to the
                ' transaction.
                pr_dbDriver.CommitTransaction(lgTransaction)

                ' Nulls MAC, port and IP on other device rows that match this connection, so those
                ' rows no longer show it. Connection kinds other than LAN and SERIAL do nothing
                ' here.
                Select Case pDeviceConnection
                    Case "LAN"
                        lgsSQL = "UPDATE device SET "
                        lgsSQL = lgsSQL & "dev_mac = null,"
                        lgsSQL = lgsSQL & "dev_porta = null,"
                        lgsSQL = lgsSQL & "dev_ip = null WHERE "
                        ' With a MAC, a row matches on the same MAC, or on the same port and IP
                        ' together; without one, only the port and IP pair matches. For example,
                        ' another row that shares only the IP, with a different port and MAC, is
                        ' left alone.
                        If pDeviceMAC > "" Then
                            lgsSQL = lgsSQL & " (dev_mac = " & pr_dbDriver.SQLTextFormat(pDeviceMAC)
                            lgsSQL = lgsSQL & " or (dev_porta = " & pr_dbDriver.SQLTextFormat(pDevicePort)
                            lgsSQL = lgsSQL & " and dev_ip = " & pr_dbDriver.SQLTextFormat(pDeviceAddress) & "))"
                        Else
                            lgsSQL = lgsSQL & " dev_porta = " & pr_dbDriver.SQLTextFormat(pDevicePort)
                            lgsSQL = lgsSQL & " and dev_ip = " & pr_dbDriver.SQLTextFormat(pDeviceAddress)
                        End If
                        ' The device just saved is excluded by serial, so its own connection
                        ' fields stay.
                        lgsSQL = lgsSQL & " and dev_matricola <> "
                        lgsSQL = lgsSQL & pr_dbDriver.SQLTextFormat(lgsDeviceSerial)
                        pr_dbDriver.ExecuteSql(pr_dbConn, lgsSQL, Nothing)
                    Case "SERIAL"
                        lgsSQL = "UPDATE device SET "
                        lgsSQL = lgsSQL & "dev_mac = null,"
                        lgsSQL = lgsSQL & "dev_porta = null,"
                        lgsSQL = lgsSQL & "dev_ip = null WHERE "
                        lgsSQL = lgsSQL & " dev_porta = " & pr_dbDriver.SQLTextFormat(pDevicePort)
                        ' For a serial port, only rows with that port and no IP are cleared, so a
                        ' LAN row that stores the same port text is untouched.
                        lgsSQL = lgsSQL & " and dev_ip is null"
                        lgsSQL = lgsSQL & " and dev_matricola <> "
                        lgsSQL = lgsSQL & pr_dbDriver.SQLTextFormat(lgsDeviceSerial)
                        pr_dbDriver.ExecuteSql(pr_dbConn, lgsSQL, Nothing)
                End Select
            End If

            ' 0 when the database is disabled; otherwise the id read just before the commit.
            Return lgiIdIstSonda
        End Function

    End Class
End Namespace
