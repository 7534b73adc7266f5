' Holds one analysis run's header values, samples, forecast results and machine configuration
' behind a string-keyed parameter interface, where each key maps to one Protected field. Callers
' read and write through GetParameter and SetParameter, check names with IsParameter, and Copy
' pulls every known key from another instance of the same interface. Setting the
' ANALYSISSAMPLESRUN key on an MCL or DIT analysis runs prs_elaboraMCL. That method fits an
' extrapolation to the falling part of the sample curve, fills the predicted drops and builds a
' chart table. The type, sample count and sample array must be set before that run, since it reads
' them from the fields.
Imports TeltaVan.Maths


Namespace Devices.Data
    Public Class daDAQAnalysis
        Implements Interfaces.daStdDataCommInterface

        ''' <summary>
        ''' Start value given to the measured and predicted Decimal fields in New; it stays until
        ''' Copy, SetParameter or prs_elaboraMCL replaces it. When prs_elaboraMCL runs but cannot
        ''' fit, it writes 0, not this value, into the four predicted drops.
        ''' </summary>
        Protected Const CO_INVALID As Integer = 88888

        ' INTERFACE

        Public Sub Copy(pStdDataComm As Interfaces.daStdDataCommInterface) Implements Interfaces.daStdDataCommInterface.Copy
            ' Copies key by key, and only keys the source reports through IsParameter, so a key
            ' the source lacks leaves this instance's field as it was. The forecast table and
            ' extrapolation keys are not read here. If any read or conversion throws, fields
            ' already assigned stay changed and the error is rethrown wrapped.
            Try
                If (pStdDataComm.IsParameter("ANALYSISID")) Then
                    pr_anaId = pStdDataComm.GetParameter("ANALYSISID", False)
                End If
                If (pStdDataComm.IsParameter("PRESETFCO")) Then
                    pr_presetFCO = pStdDataComm.GetParameter("PRESETFCO", False)
                End If
                If (pStdDataComm.IsParameter("ANALYSISSIMSTABILAB")) Then
                    pr_simstabilab = pStdDataComm.GetParameter("ANALYSISSIMSTABILAB", False)
                End If
                If (pStdDataComm.IsParameter("ANALYSISSAMPLETIME")) Then
                    pr_frequenza = pStdDataComm.GetParameter("ANALYSISSAMPLETIME", False)
                End If
                If (pStdDataComm.IsParameter("ANALYSISPROJECT")) Then
                    pr_progetto = pStdDataComm.GetParameter("ANALYSISPROJECT", False)
                End If
                If (pStdDataComm.IsParameter("ANALYSISSUBPROJECT")) Then
                    pr_sottoprogetto = pStdDataComm.GetParameter("ANALYSISSUBPROJECT", False)
                End If
                If (pStdDataComm.IsParameter("ANALYSISSUBPROJECTSET")) Then
                    pr_sottoprogettoImpostato = pStdDataComm.GetParameter("ANALYSISSUBPROJECTSET", False)
                End If
                ' ANALYSISTYPE has to be stored before the sample block below, because the MCL/DIT
                ' test there reads pr_tipoAnalisi, not the source.
                If (pStdDataComm.IsParameter("ANALYSISTYPE")) Then
                    pr_tipoAnalisi = pStdDataComm.GetParameter("ANALYSISTYPE", False)
                End If
                If (pStdDataComm.IsParameter("ANALYSISSTARTDATETIME")) Then
                    pr_inizioAnalisi = pStdDataComm.GetParameter("ANALYSISSTARTDATETIME", False)
                End If
                If (pStdDataComm.IsParameter("ANALYSISENDDATETIME")) Then
                    pr_fineAnalisi = pStdDataComm.GetParameter("ANALYSISENDDATETIME", False)
                End If
                If (pStdDataComm.IsParameter("SAMPLETYPE")) Then
                    pr_tipoCampione = pStdDataComm.GetParameter("SAMPLETYPE", False)
                End If
                If (pStdDataComm.IsParameter("SAMPLECODE")) Then
                    pr_codiceCampione = pStdDataComm.GetParameter("SAMPLECODE", False)
                End If

                If (pStdDataComm.IsParameter("ANALYSISDESCRIPTION")) Then
                    pr_descrizione = pStdDataComm.GetParameter("ANALYSISDESCRIPTION", False)
                End If

                If (pStdDataComm.IsParameter("ANALYSISNOTE")) Then
                    pr_note = pStdDataComm.GetParameter("ANALYSISNOTE", False)
                End If

                If (pStdDataComm.IsParameter("ANALYSISSTARTMEASURE")) Then
                    pr_misuraIniziale = pStdDataComm.GetParameter("ANALYSISSTARTMEASURE", False)
                End If

                If (pStdDataComm.IsParameter("ANALYSISENDMEASURE")) Then
                    pr_misuraFinale = pStdDataComm.GetParameter("ANALYSISENDMEASURE", False)
                End If

                If (pStdDataComm.IsParameter("ANALYSISPRECIPITATION")) Then
                    pr_abbattimentoMisura = pStdDataComm.GetParameter("ANALYSISPRECIPITATION", False)
                End If

                If (pStdDataComm.IsParameter("ANALYSISPRECIPITATION4")) Then
                    pr_abbattimentoPrevisto4h = pStdDataComm.GetParameter("ANALYSISPRECIPITATION4", False)
                End If

                If (pStdDataComm.IsParameter("ANALYSISPRECIPITATION12")) Then
                    pr_abbattimentoPrevisto12h = pStdDataComm.GetParameter("ANALYSISPRECIPITATION12", False)
                End If

                If (pStdDataComm.IsParameter("ANALYSISPRECIPITATION24")) Then
                    pr_abbattimentoPrevisto24h = pStdDataComm.GetParameter("ANALYSISPRECIPITATION24", False)
                End If

                If (pStdDataComm.IsParameter("ANALYSISPRECIPITATIONINF")) Then
                    pr_abbattimentoPrevistoINF = pStdDataComm.GetParameter("ANALYSISPRECIPITATIONINF", False)
                End If

                If (pStdDataComm.IsParameter("SATURATIONTEMPERATURE")) Then
                    pr_temperaturaSaturazione = pStdDataComm.GetParameter("SATURATIONTEMPERATURE", False)
                End If


                If (pStdDataComm.IsParameter("ANALYSISSTARTBATTERY")) Then
                    pr_startBattery = pStdDataComm.GetParameter("ANALYSISSTARTBATTERY", False)
                End If

                If (pStdDataComm.IsParameter("ANALYSISENDBATTERY")) Then
                    pr_endBattery = pStdDataComm.GetParameter("ANALYSISENDBATTERY", False)
                End If


                If (pStdDataComm.IsParameter("IPT")) Then
                    pr_ipt = pStdDataComm.GetParameter("IPT", False)
                End If

                If (pStdDataComm.IsParameter("AREADIF")) Then
                    pr_areadifferenziale = pStdDataComm.GetParameter("AREADIF", False)
                End If

                If (pStdDataComm.IsParameter("ANALYSISELAPSEDTIME")) Then
                    pr_duratatotale = pStdDataComm.GetParameter("ANALYSISELAPSEDTIME", False)
                End If

                ' The forecast points are emptied on every Copy, so earlier points are dropped
                ' even when the source carries no ANALYSISMCLSAMPLES or no sample count.
                pr_campioniPrevisione = New daSamples


                If (pStdDataComm.IsParameter("ANALYSISSAMPLECOUNT")) Then
                    pr_numeroCampioni = pStdDataComm.GetParameter("ANALYSISSAMPLECOUNT", False)
                    If (pr_numeroCampioni > 0) Then
                        ' ReDim to the count gives indices 0 to count; index 0 stays Nothing and
                        ' samples live at 1 to count, the same convention prs_elaboraMCL uses.
                        ' Example: a count of 3 gives four slots, filled at 1, 2 and 3.
                        ReDim pr_campioni(pr_numeroCampioni)
                        If (pStdDataComm.IsParameter("ANALYSISSAMPLES")) Then
                            Dim pCampioni() As daDAQAnalysisSample
                            pCampioni = pStdDataComm.GetParameter("ANALYSISSAMPLES", False)
                            If (pCampioni Is Nothing) Then
                                ' With no source array, the slots are filled with new blank
                                ' samples so later code can read their members without a null
                                ' check.
                                For i = 1 To pr_numeroCampioni
                                    pr_campioni(i) = New daDAQAnalysisSample
                                Next
                            Else
                                ' Each slot gets a new sample object with its members copied one
                                ' by one, so this instance does not hold the source's sample
                                ' objects. The source array must reach index count, or the index
                                ' error is wrapped by the Catch below; a Nothing entry leaves a
                                ' blank sample.
                                For i = 1 To pr_numeroCampioni
                                    pr_campioni(i) = New daDAQAnalysisSample
                                    If (Not pCampioni(i) Is Nothing) Then
                                        pr_campioni(i).AnalysisType = pCampioni(i).AnalysisType
                                        pr_campioni(i).MCScaleFormat = pCampioni(i).MCScaleFormat
                                        pr_campioni(i).MCTemperature = pCampioni(i).MCTemperature
                                        pr_campioni(i).MCMeasure = pCampioni(i).MCMeasure
                                        pr_campioni(i).SATScaleFormat = pCampioni(i).SATScaleFormat
                                        pr_campioni(i).SATMeasureWithKHT = pCampioni(i).SATMeasureWithKHT
                                        pr_campioni(i).SATMeasureWithoutKHT = pCampioni(i).SATMeasureWithoutKHT
                                        pr_campioni(i).SampleDateTime = pCampioni(i).SampleDateTime
                                        pr_campioni(i).SampleNumber = pCampioni(i).SampleNumber
                                        pr_campioni(i).SampleTemperature = pCampioni(i).SampleTemperature
                                    End If
                                Next
                            End If
                        Else
                            For i = 1 To pr_numeroCampioni
                                pr_campioni(i) = New daDAQAnalysisSample
                            Next
                        End If
                    Else
                        ' A count of zero or less leaves no sample array at all, while the count
                        ' itself is still stored.
                        pr_campioni = Nothing
                    End If

                    ' Forecast points are copied only for MCL and DIT analyses, and only when the
                    ' source also gave a sample count; x comes from the collection's default
                    ' indexer and y from SampleY, both over 1 to Count.
                    If pr_tipoAnalisi = "MCL" OrElse pr_tipoAnalisi = "DIT" Then
                        If pStdDataComm.IsParameter("ANALYSISMCLSAMPLES") Then

                            Dim pCampioniPrevisione As daSamples
                            pCampioniPrevisione = pStdDataComm.GetParameter("ANALYSISMCLSAMPLES", False)
                            pr_campioniPrevisione = New daSamples
                            If Not pCampioniPrevisione Is Nothing Then
                                For i = 1 To pCampioniPrevisione.Count
                                    pr_campioniPrevisione.AddPoint(pCampioniPrevisione(i), pCampioniPrevisione.SampleY(i))

                                Next


                            End If

                        End If
                    End If
                End If


                ' A Nothing configuration in the source clears this one; otherwise the existing
                ' object is reused, or created on first use, and filled through its own Copy, so a
                ' reference a caller got earlier from GetParameter sees the new values.
                If (pStdDataComm.IsParameter("ANALYSISCONFIGURATION")) Then

                    Dim pConfigurazioneMacchina As daDAQConfiguration
                    pConfigurazioneMacchina = pStdDataComm.GetParameter("ANALYSISCONFIGURATION", False)
                    If (pConfigurazioneMacchina Is Nothing) Then
                        pr_configurazioneMacchina = Nothing
                    Else

                        If (pr_configurazioneMacchina Is Nothing) Then
                            pr_configurazioneMacchina = New daDAQConfiguration
                        End If
                        pr_configurazioneMacchina.Copy(pConfigurazioneMacchina)
                    End If
                End If

            Catch ex As Exception
                ' The class name from DevCommType prefixes the message so it tells which data type
                ' failed; the original exception is kept as the inner one.
                Throw New ApplicationException(DevCommType & "::: Copy ::: Catched Error", ex)
            End Try

        End Sub


        ''' <summary>
        ''' Fixed type name, also used as the prefix of every error message this class throws.
        ''' </summary>
        Public ReadOnly Property DevCommType As String Implements Interfaces.daStdDataCommInterface.DevCommType
            Get
                Return "daDAQAnalysis"
            End Get
        End Property

        ''' <summary>
        ''' Maps each key to its field and returns it boxed; the sample array, point set, table and
        ''' configuration come back as the same objects this instance holds, so a caller's changes
        ''' reach this instance. pTxRequest is not used. A name with no case falls through to the
        ''' exception after the Select.
        ''' </summary>
        Public Function GetParameter(pParameter As String, pTxRequest As Boolean) As Object Implements Interfaces.daStdDataCommInterface.GetParameter
            Select Case pParameter
                Case "ANALYSISID" : Return pr_anaId
                Case "ANALYSISSIMSTABILAB" : Return pr_simstabilab
                Case "ANALYSISSAMPLETIME" : Return pr_frequenza
                Case "PRESETFCO" : Return pr_presetFCO
                Case "ANALYSISPROJECT" : Return pr_progetto
                Case "ANALYSISSUBPROJECT" : Return pr_sottoprogetto
                Case "ANALYSISSUBPROJECTSET" : Return pr_sottoprogettoImpostato
                Case "ANALYSISTYPE" : Return pr_tipoAnalisi
                Case "ANALYSISSTARTDATETIME" : Return pr_inizioAnalisi
                Case "ANALYSISENDDATETIME" : Return pr_fineAnalisi
                Case "SAMPLETYPE" : Return pr_tipoCampione
                Case "SAMPLECODE" : Return pr_codiceCampione
                Case "ANALYSISDESCRIPTION" : Return pr_descrizione
                Case "ANALYSISNOTE" : Return pr_note
                Case "ANALYSISSTARTMEASURE" : Return pr_misuraIniziale
                Case "ANALYSISENDMEASURE" : Return pr_misuraFinale
                Case "ANALYSISPRECIPITATION" : Return pr_abbattimentoMisura
                Case "ANALYSISPRECIPITATION4" : Return pr_abbattimentoPrevisto4h
                Case "ANALYSISPRECIPITATION12" : Return pr_abbattimentoPrevisto12h
                Case "ANALYSISPRECIPITATION24" : Return pr_abbattimentoPrevisto24h
                Case "ANALYSISPRECIPITATIONINF" : Return pr_abbattimentoPrevistoINF
                Case "SATURATIONTEMPERATURE" : Return pr_temperaturaSaturazione
                Case "ANALYSISSTARTBATTERY" : Return pr_startBattery
                Case "ANALYSISENDBATTERY" : Return pr_endBattery
                Case "IPT" : Return pr_ipt
                Case "AREADIF" : Return pr_areadifferenziale
                Case "ANALYSISELAPSEDTIME" : Return pr_duratatotale
                Case "ANALYSISSAMPLECOUNT" : Return pr_numeroCampioni
                Case "ANALYSISSAMPLES" : Return pr_campioni
                Case "ANALYSISFORECASTSAMPLES" : Return pr_dtForecast
                Case "ANALYSISMCLSAMPLES" : Return pr_campioniPrevisione
                ' Stays Nothing until prs_elaboraMCL runs or a caller sets it.
                Case "ANALYSISEXTRAPOLATION" : Return pr_extrapolation
                Case "ANALYSISCONFIGURATION" : Return pr_configurazioneMacchina
            End Select
            Throw New ApplicationException(DevCommType & "::: GetParameter ::: Parameter Name:" & pParameter)
        End Function

        ''' <summary>
        ''' Lists the keys this type accepts, matched on the exact string. It includes
        ''' ANALYSISSAMPLESRUN, which SetParameter treats as a command, not a stored value.
        ''' </summary>
        Public Function IsParameter(pParameter As String) As Boolean Implements Interfaces.daStdDataCommInterface.IsParameter
            Select Case pParameter
                Case "ANALYSISID",
                     "ANALYSISSIMSTABILAB",
                     "ANALYSISSAMPLETIME",
                     "PRESETFCO",
                     "ANALYSISPROJECT",
                     "ANALYSISSUBPROJECT",
                     "ANALYSISSUBPROJECTSET",
                     "ANALYSISTYPE",
                     "ANALYSISSTARTDATETIME",
                     "ANALYSISENDDATETIME",
                     "SAMPLECODE",
                     "SAMPLETYPE",
                     "ANALYSISDESCRIPTION",
                     "ANALYSISNOTE",
                     "ANALYSISSTARTMEASURE",
                     "ANALYSISENDMEASURE",
                     "ANALYSISPRECIPITATION",
                     "ANALYSISPRECIPITATION4",
                     "ANALYSISPRECIPITATION12",
                     "ANALYSISPRECIPITATION24",
                     "ANALYSISPRECIPITATIONINF",
                     "SATURATIONTEMPERATURE",
                     "ANALYSISSTARTBATTERY",
                     "ANALYSISENDBATTERY",
                     "IPT",
                     "AREADIF",
                     "ANALYSISELAPSEDTIME",
                     "ANALYSISSAMPLECOUNT",
                     "ANALYSISSAMPLES",
                     "ANALYSISSAMPLESRUN",
                     "ANALYSISFORECASTSAMPLES",
                     "ANALYSISMCLSAMPLES",
                     "ANALYSISCONFIGURATION",
                     "ANALYSISEXTRAPOLATION"
                    Return True
            End Select
            Return False
        End Function

        ''' <summary>
        ''' Returns a fresh instance with constructor defaults, not a copy of this one; a caller
        ''' wanting the same data follows it with Copy.
        ''' </summary>
        Public Function NewDataComm() As Interfaces.daStdDataCommInterface Implements Interfaces.daStdDataCommInterface.NewDataComm
            Return New daDAQAnalysis
        End Function


        ''' <summary>
        ''' Stores pData into the field for the key, converting it to the field's type on
        ''' assignment; a failed conversion is caught and rethrown with the key and the data. ec
        ''' records whether the key matched, and an unknown key throws after the Try, so its message
        ''' carries only the name.
        ''' </summary>
        Public Sub SetParameter(pParameter As String, pData As Object, pTxRequest As Boolean) Implements Interfaces.daStdDataCommInterface.SetParameter
            Dim ec As Boolean = True
            Try
                Select Case pParameter
                    Case "ANALYSISID" : pr_anaId = pData
                    Case "ANALYSISSIMSTABILAB" : pr_simstabilab = pData
                    Case "ANALYSISSAMPLETIME" : pr_frequenza = pData
                    Case "PRESETFCO" : pr_presetFCO = pData
                    Case "ANALYSISPROJECT" : pr_progetto = pData
                    Case "ANALYSISSUBPROJECT" : pr_sottoprogetto = pData
                    Case "ANALYSISSUBPROJECTSET" : pr_sottoprogettoImpostato = pData
                    Case "ANALYSISTYPE" : pr_tipoAnalisi = pData
                    Case "ANALYSISSTARTDATETIME" : pr_inizioAnalisi = pData
                    Case "ANALYSISENDDATETIME" : pr_fineAnalisi = pData
                    Case "SAMPLETYPE" : pr_tipoCampione = pData
                    Case "SAMPLECODE" : pr_codiceCampione = pData
                    Case "ANALYSISDESCRIPTION" : pr_descrizione = pData
                    Case "ANALYSISNOTE" : pr_note = pData
                    Case "ANALYSISSTARTMEASURE" : pr_misuraIniziale = pData
                    Case "ANALYSISENDMEASURE" : pr_misuraFinale = pData
                    Case "ANALYSISPRECIPITATION" : pr_abbattimentoMisura = pData
                    Case "ANALYSISPRECIPITATION4" : pr_abbattimentoPrevisto4h = pData
                    Case "ANALYSISPRECIPITATION12" : pr_abbattimentoPrevisto12h = pData
                    Case "ANALYSISPRECIPITATION24" : pr_abbattimentoPrevisto24h = pData
                    Case "ANALYSISPRECIPITATIONINF" : pr_abbattimentoPrevistoINF = pData
                    Case "SATURATIONTEMPERATURE" : pr_temperaturaSaturazione = pData
                    Case "ANALYSISSTARTBATTERY" : pr_startBattery = pData
                    Case "ANALYSISENDBATTERY" : pr_endBattery = pData
                    Case "IPT" : pr_ipt = pData
                    Case "AREADIF" : pr_areadifferenziale = pData
                    Case "ANALYSISELAPSEDTIME" : pr_duratatotale = pData
                    ' Only the count changes and the sample array is not resized, so callers must
                    ' keep count and array (indices 1 to count) in step before a run.
                    Case "ANALYSISSAMPLECOUNT" : pr_numeroCampioni = pData
                    ' The array is stored as given, not rebuilt item by item as Copy does.
                    Case "ANALYSISSAMPLES" : pr_campioni = pData
                    ' A trigger: pData is ignored and nothing is stored, and for types other than
                    ' MCL and DIT nothing happens. For those two, ANALYSISTYPE,
                    ' ANALYSISSAMPLECOUNT and ANALYSISSAMPLES must already be set, since the run
                    ' reads the fields.
                    Case "ANALYSISSAMPLESRUN"
                        If pr_tipoAnalisi = "MCL" OrElse pr_tipoAnalisi = "DIT" Then
                            prs_elaboraMCL()
                        End If
                    Case "ANALYSISFORECASTSAMPLES" : pr_dtForecast = pData
                    Case "ANALYSISMCLSAMPLES" : pr_campioniPrevisione = pData
                    Case "ANALYSISEXTRAPOLATION" : pr_extrapolation = pData
                    Case "ANALYSISCONFIGURATION" : pr_configurazioneMacchina = pData
                    Case Else
                        ec = False
                End Select
            Catch ex As Exception
                ' Turning pData into text can itself fail for objects with no string conversion,
                ' so a second Try falls back to a fixed marker and the original error is still
                ' rethrown.
                Dim data As String
                Try
                    data = pData
                Catch ex2 As Exception
                    data = "[Object]"
                End Try
                Throw New ApplicationException(DevCommType & "::: SetParameter ::: Parameter Name:" & pParameter & " - Data: " & data, ex)
            End Try
            If Not ec Then
                Throw New ApplicationException(DevCommType & "::: SetParameter ::: Parameter Name:" & pParameter)
            End If

        End Sub

        ''' <summary>
        ''' Rebuilds all forecast output from pr_campioni. It finds where the measure first drops
        ''' below the first sample's and fits pr_extrapolation to the samples from there on. It then
        ''' computes the predicted drops and writes the measured head of the curve and the fitted
        ''' curve into pr_dtForecast. The four predictions start at 0 and stay 0 unless there are
        ''' more than 10 samples and the fit validates.
        ''' </summary>
        Private Sub prs_elaboraMCL()
            Dim i As Integer
            Dim dbs As New daDAQDBSFunctions
            Dim rIndex2, rIndex1 As Integer
            Dim k4 As Decimal
            Dim S1 As Integer
            Dim RowData(7) As Object

            ' Each run starts from a new table, point set and extrapolation, so a repeated run
            ' does not add to earlier results.
            pr_dtForecast = dbs.NewAnalysisSampleDT
            pr_campioniPrevisione = New daSamples
            pr_extrapolation = New daLogExtrapolation

            S1 = 0
            pr_abbattimentoPrevisto4h = 0
            pr_abbattimentoPrevisto12h = 0
            pr_abbattimentoPrevisto24h = 0
            pr_abbattimentoPrevistoINF = 0


            ' With 10 or fewer samples the method ends here, leaving an empty table, no points and
            ' zero predictions.
            If pr_numeroCampioni > 10 Then
                For i = 1 To pr_numeroCampioni
                    ' ricerco il punto massimo della curva come inizio della fase di analisi
                    ' se un punto successivo dell'ultima analisi [1] è minore del punto corrente ho trovato il punto
                    If (S1 = 0 And i > 1 AndAlso pr_campioni(1).MCMeasure > pr_campioni(i).MCMeasure) Then S1 = i
                    ' From S1 onward every sample, S1 included, becomes a fit point whose x is
                    ' seconds after sample S1, so the first point has x = 0; y is its measure.
                    If (S1 > 0) Then
                        ' Se il campione in esame è maggiore del punto massimo trovato, lo inserisco tra i campioni dati alla regressione
                        pr_campioniPrevisione.AddPoint(DateDiff(DateInterval.Second, pr_campioni(S1).SampleDateTime, pr_campioni(i).SampleDateTime), pr_campioni(i).MCMeasure)
                    End If
                Next i

                ' ricopio i dati da inviare al grafico  x = Tempo in secondi, y = FCO
                For i = 1 To S1
                    ' Samples 1 to S1 go into the table as measured rows, x being seconds after
                    ' sample 1; with S1 = 0 the loop does not run. A row that fails to load is
                    ' skipped by the empty Catch.
                    Try
                        k4 = pr_campioni(i).MCMeasure
                        rIndex1 = DateDiff(DateInterval.Second, pr_campioni(1).SampleDateTime, pr_campioni(i).SampleDateTime)
                        ' Columns 1 and 3 carry x and y, columns 0 and 2 are 0, and 4 to 7 are
                        ' null. LoadDataRow with True updates a row matching the table's primary
                        ' key or else adds one, and accepts the change.
                        RowData(0) = 0
                        RowData(1) = rIndex1 ' rif alla data del campione
                        RowData(2) = 0
                        RowData(3) = k4
                        RowData(4) = System.DBNull.Value
                        RowData(5) = System.DBNull.Value
                        RowData(6) = System.DBNull.Value
                        RowData(7) = System.DBNull.Value
                        pr_dtForecast.LoadDataRow(RowData, True)
                    Catch
                    End Try
                Next i
                ' rIndex2 keeps the offset of sample S1 from sample 1 (0 when S1 is 0). It shifts
                ' the fitted curve, whose x counts from S1, onto the table's time axis. Example:
                ' S1 at 600 s after sample 1 puts the fitted value for x = 1 into the row with x =
                ' 601.
                rIndex2 = rIndex1

                ' Logs the point count and every x y pair under COEFFICIENTS before fitting.
                daDAQDBSFunctions.WriteLog("COEFFICIENTS", "COUNT", CStr(pr_campioniPrevisione.Count))
                For i = 1 To pr_campioniPrevisione.Count
                    daDAQDBSFunctions.WriteLog("COEFFICIENTS", "X Y", CStr(pr_campioniPrevisione(i)) & "    " & CStr(pr_campioniPrevisione.SampleY(i)))
                Next

                Try
                    ' A fit that throws is only logged; whether any result is used is decided
                    ' afterwards by FunctionValidated.
                    pr_extrapolation.CalculateCoefficients(pr_campioniPrevisione, 80)
                Catch ex As Exception
                    daDAQDBSFunctions.WriteLog("COEFFICIENTS", "CALCULATE EXCEPTION", ex.Message)
                End Try
                daDAQDBSFunctions.WriteLog("COEFFICIENTS", "CALCULATE DOPO", "")

                If (pr_extrapolation.FunctionValidated) Then
                    Try
                        ' Predicted drops are the first sample's measure minus the fitted value 4,
                        ' 12 and 24 hours (in seconds) after sample S1. The infinite case
                        ' subtracts the curve's limit.
                        pr_abbattimentoPrevisto4h = pr_campioni(1).MCMeasure - pr_extrapolation.GetY(14400)
                        pr_abbattimentoPrevisto12h = pr_campioni(1).MCMeasure - pr_extrapolation.GetY(43200)
                        pr_abbattimentoPrevisto24h = pr_campioni(1).MCMeasure - pr_extrapolation.GetY(86400)
                        pr_abbattimentoPrevistoINF = pr_campioni(1).MCMeasure - pr_extrapolation.GetLimit

                        ' Writes the fitted curve every 10 s from x = 1 to 14391, 1440 rows, each
                        ' shifted by rIndex2; a failing point or row is skipped on its own.
                        For i = 1 To 14400 Step 10
                            Try
                                k4 = pr_extrapolation.GetY(i)

                                RowData(0) = 0
                                RowData(1) = i + rIndex2
                                RowData(2) = 0
                                RowData(3) = k4
                                RowData(4) = System.DBNull.Value
                                RowData(5) = System.DBNull.Value
                                RowData(6) = System.DBNull.Value
                                RowData(7) = System.DBNull.Value
                                pr_dtForecast.LoadDataRow(RowData, True)
                            Catch
                            End Try
                        Next i
                    Catch ex As Exception
                        ' If any of the four drops throws, all four go back to 0; the measured
                        ' rows already in the table stay.
                        pr_abbattimentoPrevisto4h = 0
                        pr_abbattimentoPrevisto12h = 0
                        pr_abbattimentoPrevisto24h = 0
                        pr_abbattimentoPrevistoINF = 0
                    End Try
                End If
            End If

        End Sub

        Protected pr_anaId As Integer
        Protected pr_progetto As String
        Protected pr_sottoprogetto As String
        Protected pr_sottoprogettoImpostato As String
        Protected pr_codiceCampione As String
        Protected pr_tipoAnalisi As String
        Protected pr_inizioAnalisi As Date
        Protected pr_fineAnalisi As Date
        Protected pr_tipoCampione As String
        Protected pr_descrizione As String
        Protected pr_note As String
        Protected pr_misuraIniziale As Decimal
        Protected pr_misuraFinale As Decimal
        Protected pr_abbattimentoMisura As Decimal
        ''' <summary>
        ''' Predicted drops: set by prs_elaboraMCL, 0 when it runs but cannot fit, and CO_INVALID
        ''' before any run, set or copy.
        ''' </summary>
        Protected pr_abbattimentoPrevisto4h As Decimal
        Protected pr_abbattimentoPrevisto12h As Decimal
        Protected pr_abbattimentoPrevisto24h As Decimal
        Protected pr_abbattimentoPrevistoINF As Decimal
        Protected pr_temperaturaSaturazione As Decimal
        Protected pr_startBattery As Decimal
        Protected pr_endBattery As Decimal
        ''' <summary>
        ''' Nothing until set; Copy fills an existing object in place instead of replacing it.
        ''' </summary>
        Protected pr_configurazioneMacchina As daDAQConfiguration
        ''' <summary>
        ''' Sample count and 1-based sample array; both must agree, since prs_elaboraMCL reads
        ''' indices 1 to the count.
        ''' </summary>
        Protected pr_numeroCampioni As Integer
        Protected pr_campioni() As daDAQAnalysisSample
        ''' <summary>
        ''' Fit points: x in seconds after the first sample whose measure fell below the first
        ''' sample's, y the measure.
        ''' </summary>
        Protected pr_campioniPrevisione As daSamples
        ''' <summary>
        ''' Eight-column chart table filled by prs_elaboraMCL with measured rows and then fitted
        ''' rows.
        ''' </summary>
        Protected pr_dtForecast As DataTable
        Protected pr_extrapolation As daLogExtrapolation
        Protected pr_frequenza As Integer
        Protected pr_ipt As Decimal
        Protected pr_areadifferenziale As Decimal
        Protected pr_duratatotale As Integer
        Protected pr_presetFCO As Boolean
        Protected pr_simstabilab As Boolean



        ''' <summary>
        ''' Sets the defaults: empty strings, both dates at the current time, the measured and
        ''' predicted values at CO_INVALID, batteries at 0, a sample time of 1, and an empty
        ''' forecast table and point set. pr_campioni and pr_extrapolation stay Nothing, and
        ''' pr_duratatotale keeps its 0 default.
        ''' </summary>
        Public Sub New()
            Dim dbs As New daDAQDBSFunctions
            pr_anaId = 0
            pr_frequenza = 1
            pr_progetto = ""
            pr_sottoprogetto = ""
            pr_sottoprogettoImpostato = ""
            pr_presetFCO = False
            pr_tipoAnalisi = ""
            pr_inizioAnalisi = Now
            pr_fineAnalisi = Now
            pr_tipoCampione = ""
            pr_codiceCampione = ""
            pr_descrizione = ""
            pr_note = ""
            pr_misuraIniziale = CO_INVALID
            pr_misuraFinale = CO_INVALID
            pr_abbattimentoMisura = CO_INVALID
            pr_abbattimentoPrevisto4h = CO_INVALID
            pr_abbattimentoPrevisto12h = CO_INVALID
            pr_abbattimentoPrevisto24h = CO_INVALID
            pr_abbattimentoPrevistoINF = CO_INVALID
            pr_temperaturaSaturazione = CO_INVALID
            pr_ipt = CO_INVALID
            pr_areadifferenziale = CO_INVALID
            pr_configurazioneMacchina = Nothing
            pr_numeroCampioni = 0
            pr_dtForecast = dbs.NewAnalysisSampleDT
            pr_campioniPrevisione = New daSamples
            pr_startBattery = 0
            pr_endBattery = 0
            pr_simstabilab = False
        End Sub

    End Class
End Namespace
