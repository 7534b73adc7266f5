' Reads analysis records and their samples from the database into a parameter bag, detects a
' device's recently interrupted analysis, keeps per-device transmission error counters, and builds
' small row lists for report graphs. Every database method first checks pr_dbEnabled, which starts
' False, so on a new instance they do nothing and return 0 or False until it is switched on.
' CheckTruncatedAnalysis yields an analysis id that a caller can pass to LoadAnalysis, which fills
' pData with header fields, lookup codes, the sample array and an accumulated area, or to
' ResetTruncatedAnalysis, which clears the interruption flag. SetCommError and ResetCommError
' update the TXERRORS and DEVICETX parameters together with the matching device row. The nested
' Report classes copy plain arguments into IList rows: one row per point for series, and a single
' row for each graph layout.
Imports TeltaVan.GeneralFunctions
Imports TeltaVan.Utilities
Imports System.Text

Namespace Devices.Data

    Partial Public Class daDAQDBSFunctions

        ''' <summary>
        ''' When False, LoadAnalysis still reads every sample but never adds to the area sum, so
        ''' AREADIF is published as 0.
        ''' </summary>
        Protected pr_areaEnabled As Boolean = True
        ''' <summary>
        ''' Master switch for all database access in these methods; while False they skip every
        ''' query and update.
        ''' </summary>
        Protected pr_dbEnabled As Boolean = False

        ''' <summary>
        ''' Returns the device's newest analysis id only if that analysis has a nonzero
        ''' ana_interrotta with type MCL or DIT, and its latest sample is less than pTimeRange
        ''' seconds old; in every other case it returns 0.
        ''' </summary>
        Public Function CheckTruncatedAnalysis(pDeviceSerial As String, pTimeRange As Integer) As Integer
            Dim anaId As Integer = 0
            Dim trunc As Boolean = False
            Dim camDate As Date
            Dim sqlStr As String
            Dim rd As IDataReader = Nothing

            If pr_dbEnabled Then

                'Check for last analysis taken by device and if is truncated
                sqlStr = "SELECT max(ana_id) FROM analisi INNER JOIN istantanea ON analisi.ist_id = istantanea.ist_id WHERE dev_matricola = " & pr_dbDriver.SQLTextFormat(pDeviceSerial)
                ' The reader comes back through rd. Each reader is closed before the next
                ' SelectSql call reuses rd and pr_dbConn.
                pr_dbDriver.SelectSql(pr_dbConn, sqlStr, , rd)
                ' max() over no matching rows still returns one row holding NULL, which is why the
                ' IsDBNull check is needed; anaId then stays 0 and all later checks are skipped.
                If rd.Read AndAlso Not rd.IsDBNull(0) Then
                    anaId = rd.GetInt32(0)
                End If
                rd.Close()
                If anaId > 0 Then
                    ' The MCL and DIT checks are separate queries, and either one finding a row is
                    ' enough to set trunc; the second query never clears it.
                    sqlStr = "SELECT 1 FROM analisi WHERE ana_interrotta <> 0 and ana_tipo = 'MCL' and ana_id = " & anaId
                    pr_dbDriver.SelectSql(pr_dbConn, sqlStr, , rd)
                    If rd.Read Then
                        trunc = True
                    End If
                    rd.Close()
                    sqlStr = "SELECT 1 FROM analisi WHERE ana_interrotta <> 0 and ana_tipo = 'DIT' and ana_id = " & anaId
                    pr_dbDriver.SelectSql(pr_dbConn, sqlStr, , rd)
                    If rd.Read Then
                        trunc = True
                    End If
                    rd.Close()
                End If

                If trunc Then
                    'Check for last sample time
                    camDate = Date.MinValue
                    ' Date.MinValue marks that no usable sample time was found, and the test below
                    ' requires a later value before it returns an id.
                    sqlStr = "SELECT max(ana_cam_tempo) FROM analisi_campione WHERE ana_id = " & anaId
                    pr_dbDriver.SelectSql(pr_dbConn, sqlStr, , rd)
                    If rd.Read Then
                        camDate = pr_dbDriver.GetDatetimeField(rd, 0)
                    End If
                    rd.Close()
                    ' DateDiff counts second boundaries between camDate and Now, and the
                    ' comparison is strict. Example: last sample at 10:00:00 and Now 10:04:00
                    ' gives 240, so pTimeRange 300 returns the id and 200 returns 0. A sample time
                    ' later than Now gives a negative difference and also passes.
                    If camDate > Date.MinValue AndAlso DateDiff(DateInterval.Second, camDate, Now) < pTimeRange Then
                        Return anaId
                    End If
                End If

            End If

            Return 0

        End Function

        ''' <summary>
        ''' Sets ana_interrotta back to 0, so CheckTruncatedAnalysis stops returning this id for the
        ''' device; it does nothing while pr_dbEnabled is False.
        ''' </summary>
        Public Sub ResetTruncatedAnalysis(pAnaId As Integer)

            Dim i As Integer = 0
            Dim sqlStr As String
            Dim rd As IDataReader = Nothing

            If pr_dbEnabled Then
                sqlStr = "UPDATE analisi SET ana_interrotta = 0 WHERE ana_id = " & pAnaId
                pr_dbDriver.ExecuteSql(pr_dbConn, sqlStr)
            End If

        End Sub

        ''' <summary>
        ''' Increments TXERRORS in pData by one. On the device row it increments dev_errors and adds
        ''' the current DEVICETX value to dev_txOk. Example: TXERRORS 2 and DEVICETX 5 give TXERRORS
        ''' 3, dev_errors +1 and dev_txOk +5. DEVICETX itself is left unchanged here.
        ''' </summary>
        Public Sub SetCommError(ByRef pData As TeltaVan.Interfaces.daStdDataCommInterface,
                         pDeviceSerial As String)

            If pr_dbEnabled Then
                pData.SetParameter("TXERRORS", pData.GetParameter("TXERRORS", False) + 1, False)
                ' The DEVICETX value is placed directly into the statement text, so it must render
                ' as a number for the UPDATE to run.
                Dim sqlStr As String = "UPDATE device SET dev_errors = dev_errors + 1, dev_txOk = dev_txOk + " & pData.GetParameter("DEVICETX", False) & " WHERE dev_matricola = " & pr_dbDriver.SQLTextFormat(pDeviceSerial)
                pr_dbDriver.ExecuteSql(pr_dbConn, sqlStr)
            End If

        End Sub

        ''' <summary>
        ''' Zeroes both counters in pData and on the device row, so the next SetCommError starts
        ''' counting again from zero.
        ''' </summary>
        Public Sub ResetCommError(ByRef pData As TeltaVan.Interfaces.daStdDataCommInterface,
                         pDeviceSerial As String)

            If pr_dbEnabled Then
                pData.SetParameter("TXERRORS", 0, False)
                pData.SetParameter("DEVICETX", 0, False)
                Dim sqlStr As String = "UPDATE device SET dev_errors = 0, dev_txOk = 0 WHERE dev_matricola = " & pr_dbDriver.SQLTextFormat(pDeviceSerial)
                pr_dbDriver.ExecuteSql(pr_dbConn, sqlStr)
            End If

        End Sub

        ''' <summary>
        ''' Returns True only when an analisi row exists for pAnaId. The project, subproject, type
        ''' and sample queries still run when it does not, using ids of 0, and ANALYSISSAMPLECOUNT,
        ''' ANALYSISSAMPLES and AREADIF are written in either case.
        ''' </summary>
        Public Function LoadAnalysis(ByRef pData As TeltaVan.Interfaces.daStdDataCommInterface,
                         pAnaId As Integer) As Boolean

            Dim ret As Boolean = False
            Dim sqlStr As String
            Dim rd As IDataReader = Nothing
            Dim pro, tip, samples As Integer
            Dim spr_id As Integer
            Dim area As Decimal
            Dim ist_id As Integer
            Dim dev_poup, son_poup, sst_kht As Decimal
            Dim samp() As TeltaVan.Devices.Data.daDAQAnalysisSample

            ' These zero defaults are the ids the lookup queries use when the header row is
            ' missing or its foreign keys are NULL.
            pro = 0
            spr_id = 0
            tip = 0
            ist_id = 0

            'default value for poup = 0
            dev_poup = 0
            son_poup = 0
            ' sst_kht stays 0 unless the type is SAT, which sets it to -1 to mean it must still be
            ' derived from the two poup values. Any value of 0 or below disables the area sum.
            sst_kht = 0
            'Get data only if locally present to avoid sending of wrong data
            If pr_dbEnabled Then
                'Get analysis
                pData.SetParameter("ANALYSISID", 0, False)
                ' Values below are read by column position, so adding or reordering columns here
                ' shifts every index used afterwards. Positions 5 and 24 to 32 are selected but
                ' not read in this method.
                sqlStr = "SELECT ana_codiceCampione,ana_descrizione,ana_tipo,"
                sqlStr &= "ana_tempoInizio,ana_tempoFine,ana_tempoInserimento,"
                sqlStr &= "ana_formatoScala,ana_conduttivitaInizio,ana_conduttivitaFine,"
                sqlStr &= "ana_abbattimentoFinale,ana_abbattimentoPrevisto4,"
                sqlStr &= "ana_abbattimentoPrevisto12,ana_abbattimentoPrevisto24,"
                sqlStr &= "ana_abbattimentoPrevistoINF,ana_temperaturaSaturazione,ana_ipt,"
                sqlStr &= "ana_commento,pro_id,tip_id,analisi.ist_id,ana_frequenza,ist_temperaturaInfSAT,ist_temperaturaSupSAT,ana_duratatotale,istantanea.dev_matricola, istantanea.dev_firmware, istantanea.ist_modello,istantanea.son_matricola, istantanea.ist_usuraSonda, istantanea.ist_sondaCalibrata,"
                sqlStr &= "istantanea.ist_dataCalibrazione, istantanea.son_costanteCella,"
                sqlStr &= "istantanea.ist_scadenzaCalibrazione, ana_startbattery, ana_endbattery, spr_id, ana_simstabilab "
                ' The left join keeps analyses that have no istantanea row. Columns 21 and 22 are
                ' then NULL, so both poup values stay 0.
                sqlStr &= "FROM analisi left join istantanea on analisi.ist_id=istantanea.ist_id WHERE ana_id = " & pAnaId
                pr_dbDriver.SelectSql(pr_dbConn, sqlStr, , rd)
                If rd.Read Then
                    prs_setTextParameter(rd, 0, pData, "SAMPLECODE")
                    prs_setTextParameter(rd, 1, pData, "ANALYSISDESCRIPTION")
                    prs_setTextParameter(rd, 2, pData, "ANALYSISTYPE")
                    prs_setDatetimeParameter(rd, 3, pData, "ANALYSISSTARTDATETIME")
                    prs_setDatetimeParameter(rd, 4, pData, "ANALYSISENDDATETIME")
                    prs_setTextParameter(rd, 6, pData, "MEASURESCALE")
                    prs_setDecParameter(rd, 7, pData, "ANALYSISSTARTMEASURE")
                    prs_setDecParameter(rd, 8, pData, "ANALYSISENDMEASURE")
                    prs_setDecParameter(rd, 9, pData, "ANALYSISPRECIPITATION")
                    prs_setDecParameter(rd, 10, pData, "ANALYSISPRECIPITATION4")
                    prs_setDecParameter(rd, 11, pData, "ANALYSISPRECIPITATION12")
                    prs_setDecParameter(rd, 12, pData, "ANALYSISPRECIPITATION24")
                    prs_setDecParameter(rd, 13, pData, "ANALYSISPRECIPITATIONINF")
                    ' Only SAT, FST and MCC analyses carry a saturation temperature; other types
                    ' get an explicit 0 rather than keeping a value left from an earlier load.
                    If rd.GetString(2) = "SAT" Or rd.GetString(2) = "FST" Or rd.GetString(2) = "MCC" Then
                        prs_setDecParameter(rd, 14, pData, "SATURATIONTEMPERATURE")
                    Else
                        pData.SetParameter("SATURATIONTEMPERATURE", 0, False)
                    End If
                    ' SAT is the only type that sets IPT and marks sst_kht for computation, which
                    ' makes it the only type that can produce a nonzero AREADIF.
                    If rd.GetString(2) = "SAT" Then
                        sst_kht = -1
                        prs_setDecParameter(rd, 15, pData, "IPT")
                    Else
                        pData.SetParameter("IPT", 0, False)
                    End If
                    prs_setTextParameter(rd, 16, pData, "ANALYSISNOTE")
                    If Not rd.IsDBNull(17) Then pro = rd.GetInt32(17)
                    If Not rd.IsDBNull(18) Then tip = rd.GetInt32(18)
                    If Not rd.IsDBNull(19) Then ist_id = rd.GetInt32(19)
                    ' A NULL or sub-1 frequency falls back to 1, so a stored 0 or -5 becomes 1,
                    ' while 30 is kept as 30.
                    If rd.IsDBNull(20) OrElse rd.GetInt32(20) < 1 Then
                        pData.SetParameter("ANALYSISSAMPLETIME", 1, False)
                    Else
                        pData.SetParameter("ANALYSISSAMPLETIME", rd.GetInt32(20), False)
                    End If
                    ' Both limits must be present. If column 22 is NULL, both are reset to 0, so
                    ' they compare equal and no sst_kht is derived.
                    If rd.IsDBNull(21) Then
                        dev_poup = 0
                    Else
                        dev_poup = rd.GetDecimal(21)
                        If rd.IsDBNull(22) Then
                            dev_poup = 0
                            son_poup = 0
                        Else
                            son_poup = rd.GetDecimal(22)
                        End If
                    End If
                    ' A NULL duration or one below 1 is published as 0 elapsed time.
                    If rd.IsDBNull(23) OrElse rd.GetInt32(23) < 1 Then
                        pData.SetParameter("ANALYSISELAPSEDTIME", 0, False)
                    Else
                        pData.SetParameter("ANALYSISELAPSEDTIME", rd.GetInt32(23), False)
                    End If
                    prs_setDecParameter(rd, 33, pData, "ANALYSISSTARTBATTERY")
                    prs_setDecParameter(rd, 34, pData, "ANALYSISENDBATTERY")
                    If Not rd.IsDBNull(35) Then spr_id = rd.GetInt32(35)
                    prs_setBoolParameter(rd, 36, pData, "ANALYSISSIMSTABILAB")

                    'if analysis found, set id
                    pData.SetParameter("ANALYSISID", pAnaId, False)
                    ret = True
                End If
                rd.Close()
                'Project
                sqlStr = "SELECT pro_descrizione,pro_codice,pro_tempoInserimento FROM progetto WHERE pro_id = " & pro
                pr_dbDriver.SelectSql(pr_dbConn, sqlStr, , rd)
                If rd.Read Then
                    prs_setTextParameter(rd, 1, pData, "ANALYSISPROJECT")
                End If
                rd.Close()
                'Subproject
                pData.SetParameter("ANALYSISSUBPROJECT", "", False)
                pData.SetParameter("ANALYSISSUBPROJECTSET", "", False)
                sqlStr = "SELECT spr_descrizione,spr_tempoInserimento FROM sottoprogetto WHERE spr_id = " & spr_id
                pr_dbDriver.SelectSql(pr_dbConn, sqlStr, , rd)
                If rd.Read Then
                    prs_setTextParameter(rd, 0, pData, "ANALYSISSUBPROJECT")
                End If
                rd.Close()
                'Sample Type
                sqlStr = "SELECT tip_descrizione,tip_codice,tip_tempoInserimento FROM tipologiaCampione WHERE tip_id = " & tip
                pr_dbDriver.SelectSql(pr_dbConn, sqlStr, , rd)
                If rd.Read Then
                    prs_setTextParameter(rd, 1, pData, "SAMPLETYPE")
                End If
                rd.Close()
                'Samples
                samples = 0
                ' The row count is used as the sample total. The loop below then looks up
                ' ana_cam_consecutivo values 1 through that count.
                sqlStr = "SELECT count(*) FROM analisi_campione WHERE ana_id = " & pAnaId
                pr_dbDriver.SelectSql(pr_dbConn, sqlStr, , rd)
                If rd.Read AndAlso Not rd.IsDBNull(0) Then
                    samples = rd.GetInt32(0)
                End If
                rd.Close()

                area = 0

                ' Per-sample factor used for the area. Example: dev_poup 2.0, son_poup 5.0 and 10
                ' samples give sst_kht = 0.3. If son_poup is below dev_poup the result is
                ' negative, and no area is added.
                If sst_kht < 0 AndAlso dev_poup <> son_poup AndAlso samples > 0 Then

                    sst_kht = (son_poup - dev_poup) / samples

                End If

                ' The array gets indices 0 to samples. Slot 0 stays Nothing and each sample sits
                ' at its consecutive number. With no samples the array holds a single Nothing
                ' element.
                ReDim samp(samples)
                For i As Integer = 1 To samples
                    samp(i) = New daDAQAnalysisSample
                    sqlStr = "SELECT ana_cam_tempo,ana_cam_temperaturaMC,ana_cam_conduttivitaMC,ana_cam_formatoScalaMC,ana_cam_conduttivitaConKHT,"
                    sqlStr &= "ana_cam_conduttivitaSenzaKHT,ana_cam_formatoScalaSAT,ana_cam_temperaturaCampione FROM analisi_campione "
                    sqlStr &= "WHERE ana_id = " & pAnaId & " and ana_cam_consecutivo = " & i
                    pr_dbDriver.SelectSql(pr_dbConn, sqlStr, , rd)
                    ' If a consecutive number has no row, that element keeps its default values
                    ' and its SampleNumber is not set.
                    If rd.Read Then
                        samp(i).SampleNumber = i
                        If Not rd.IsDBNull(0) Then
                            samp(i).SampleDateTime = rd.GetDateTime(0)
                        End If
                        If Not rd.IsDBNull(1) Then
                            samp(i).MCTemperature = rd.GetDecimal(1)
                        End If
                        If Not rd.IsDBNull(2) Then
                            samp(i).MCMeasure = rd.GetDecimal(2)
                        End If
                        If Not rd.IsDBNull(3) Then
                            samp(i).MCScaleFormat = rd.GetString(3)
                        End If
                        If Not rd.IsDBNull(4) Then
                            samp(i).SATMeasureWithKHT = rd.GetDecimal(4)
                        End If
                        If Not rd.IsDBNull(5) Then
                            samp(i).SATMeasureWithoutKHT = rd.GetDecimal(5)
                        End If
                        If Not rd.IsDBNull(6) Then
                            samp(i).SATScaleFormat = rd.GetString(6)
                        End If
                        If Not rd.IsDBNull(7) Then
                            samp(i).SampleTemperature = rd.GetDecimal(7)
                        End If
                        'Calculating area based on previous samples
                        If pr_areaEnabled AndAlso sst_kht > 0 AndAlso samp(i).SATMeasureWithKHT < samp(i).SATMeasureWithoutKHT Then
                            area = (samp(i).SATMeasureWithoutKHT - samp(i).SATMeasureWithKHT) * sst_kht + area
                        End If

                    End If
                    rd.Close()
                Next

                ' The count, the full array including slot 0, and the summed area are published
                ' together after the loop.
                pData.SetParameter("ANALYSISSAMPLECOUNT", samples, False)
                pData.SetParameter("ANALYSISSAMPLES", samp, False)
                pData.SetParameter("AREADIF", area, False)

            End If

            Return ret

        End Function

        ''' <summary>
        ''' Flattens several point series into one row list where each row repeats its series title,
        ''' a form that report series bindings can consume.
        ''' </summary>
        Public Class ReportGraphicSeries

            Public Property Title As String
            Public Property X As Decimal
            Public Property Y As Decimal

            ''' <summary>
            ''' For each series i from 0 to pCount - 1, the inner loop runs inclusively from 0 to
            ''' pXYCount(i), emitting pXYCount(i) + 1 rows. For example, pXYCount(0) = 2 yields
            ''' three rows. pX and pY therefore need a second dimension of at least pXYCount(i) + 1.
            ''' </summary>
            Public Shared Function GetReportGraphicSeries(pTitle() As String, pX(,) As Decimal, pY(,) As Decimal, pXYCount() As Integer, pCount As Integer) As IList
                Dim i As Integer
                Dim item As daDAQDBSFunctions.ReportGraphicSeries
                Dim list As New List(Of daDAQDBSFunctions.ReportGraphicSeries)

                For i = 0 To pCount - 1
                    Dim j As Integer
                    For j = 0 To pXYCount(i)
                        ' A new item is created for each point because the list stores references,
                        ' and reusing one item would make every row show the last point.
                        item = New daDAQDBSFunctions.ReportGraphicSeries
                        item.Title = pTitle(i)
                        item.X = pX(i, j)
                        item.Y = pY(i, j)
                        list.Add(item)
                    Next
                Next

                Return list
            End Function

        End Class

        ''' <summary>
        ''' Holds axis titles and ranges for one graph and returns them as a one-row list, so they
        ''' can be bound the same way as the series rows.
        ''' </summary>
        Public Class ReportABSGraphic

            Public Property xTitle As String
            Public Property xStart As Decimal
            Public Property xEnd As Decimal
            Public Property yTitle As String
            Public Property yStart As Decimal
            Public Property yEnd As Decimal

            Public Shared Function GetReportABSGraphic(pXTitle As String, pXStart As Decimal, pXEnd As Decimal, pYTitle As String, pYStart As Decimal, pYEnd As Decimal) As IList
                Dim item As daDAQDBSFunctions.ReportABSGraphic
                Dim list As New List(Of daDAQDBSFunctions.ReportABSGraphic)

                item = New daDAQDBSFunctions.ReportABSGraphic
                item.xTitle = pXTitle
                item.xStart = pXStart
                item.xEnd = pXEnd
                item.yTitle = pYTitle
                item.yStart = pYStart
                item.yEnd = pYEnd
                list.Add(item)

                Return list
            End Function

        End Class

        ''' <summary>
        ''' Same axis data as the ABS layout plus four horizontal y bands, each with its own title,
        ''' start, end and colour string, returned as a single row.
        ''' </summary>
        Public Class ReportRELGraphic

            Public Property xTitle As String
            Public Property xStart As Decimal
            Public Property xEnd As Decimal
            Public Property yTitle As String
            Public Property yStart As Decimal
            Public Property yEnd As Decimal
            Public Property yArea1Title As String
            Public Property yArea1Start As Decimal
            Public Property yArea1End As Decimal
            Public Property yArea1Color As String
            Public Property yArea2Title As String
            Public Property yArea2Start As Decimal
            Public Property yArea2End As Decimal
            Public Property yArea2Color As String
            Public Property yArea3Title As String
            Public Property yArea3Start As Decimal
            Public Property yArea3End As Decimal
            Public Property yArea3Color As String
            Public Property yArea4Title As String
            Public Property yArea4Start As Decimal
            Public Property yArea4End As Decimal
            Public Property yArea4Color As String

            Public Shared Function GetReportRELGraphic(pXTitle As String, pXStart As Decimal, pXEnd As Decimal, pYTitle As String, pYStart As Decimal, pYEnd As Decimal,
                                                       pYArea1Title As String, pYArea1Start As Decimal, pYArea1End As Decimal, pYArea1Color As String,
                                                       pYArea2Title As String, pYArea2Start As Decimal, pYArea2End As Decimal, pYArea2Color As String,
                                                       pYArea3Title As String, pYArea3Start As Decimal, pYArea3End As Decimal, pYArea3Color As String,
                                                       pYArea4Title As String, pYArea4Start As Decimal, pYArea4End As Decimal, pYArea4Color As String) As IList
                Dim item As daDAQDBSFunctions.ReportRELGraphic
                Dim list As New List(Of daDAQDBSFunctions.ReportRELGraphic)

                item = New daDAQDBSFunctions.ReportRELGraphic
                item.xTitle = pXTitle
                item.xStart = pXStart
                item.xEnd = pXEnd
                item.yTitle = pYTitle
                item.yStart = pYStart
                item.yEnd = pYEnd
                item.yArea1Title = pYArea1Title
                item.yArea1Start = pYArea1Start
                item.yArea1End = pYArea1End
                item.yArea1Color = pYArea1Color
                item.yArea2Title = pYArea2Title
                item.yArea2Start = pYArea2Start
                item.yArea2End = pYArea2End
                item.yArea2Color = pYArea2Color
                item.yArea3Title = pYArea3Title
                item.yArea3Start = pYArea3Start
                item.yArea3End = pYArea3End
                item.yArea3Color = pYArea3Color
                item.yArea4Title = pYArea4Title
                item.yArea4Start = pYArea4Start
                item.yArea4End = pYArea4End
                item.yArea4Color = pYArea4Color
                list.Add(item)

                Return list
            End Function

        End Class

        ''' <summary>
        ''' Axis data plus two y bands. GetReportDIFGraphic does not assign anaId, so it stays 0
        ''' unless the caller sets it on the returned item.
        ''' </summary>
        Public Class ReportDIFGraphic

            Public Property anaId As Integer
            Public Property xTitle As String
            Public Property xStart As Decimal
            Public Property xEnd As Decimal
            Public Property yTitle As String
            Public Property yStart As Decimal
            Public Property yEnd As Decimal
            Public Property yArea1Title As String
            Public Property yArea1Start As Decimal
            Public Property yArea1End As Decimal
            Public Property yArea1Color As String
            Public Property yArea2Title As String
            Public Property yArea2Start As Decimal
            Public Property yArea2End As Decimal
            Public Property yArea2Color As String

            ''' <summary>
            ''' Copies every argument into one new item and returns it as a one-row list.
            ''' </summary>
            Public Shared Function GetReportDIFGraphic(pXTitle As String, pXStart As Decimal, pXEnd As Decimal, pYTitle As String, pYStart As Decimal, pYEnd As Decimal,
                                                      pYArea1Title As String, pYArea1Start As Decimal, pYArea1End As Decimal, pYArea1Color As String,
                                                      pYArea2Title As String, pYArea2Start As Decimal, pYArea2End As Decimal, pYArea2Color As String) As IList
                Dim item As daDAQDBSFunctions.ReportDIFGraphic
                Dim list As New List(Of daDAQDBSFunctions.ReportDIFGraphic)

                item = New daDAQDBSFunctions.ReportDIFGraphic
                item.xTitle = pXTitle
                item.xStart = pXStart
                item.xEnd = pXEnd
                item.yTitle = pYTitle
                item.yStart = pYStart
                item.yEnd = pYEnd
                item.yArea1Title = pYArea1Title
                item.yArea1Start = pYArea1Start
                item.yArea1End = pYArea1End
                item.yArea1Color = pYArea1Color
                item.yArea2Title = pYArea2Title
                item.yArea2Start = pYArea2Start
                item.yArea2End = pYArea2End
                item.yArea2Color = pYArea2Color
                list.Add(item)

                Return list
            End Function

        End Class

    End Class

End Namespace
