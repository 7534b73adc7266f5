' Rebuilds the analysis graph on the form from the analysis currently held by the data acquisition
' device. It reads the analysis parameters and sample array from the device and thins the samples
' into a DataTable. It then adds one or two labelled curves to udgGrafico, depending on the
' analysis type. The database helper supplies the sample-type lookup tables and the sample-type
' id. The helper is opened at the start and closed at the end of every run that gets past the two
' early exits.
Imports ValdaVo.CommonModule
Imports ValdaVo.DeviceControlModule
Imports TeltaVan.Devices.Controllers
Imports TeltaVan.Devices.Data
Imports DA.Platform.TimeMachine
Imports makShareFunctions

Partial Public Class RfPanel
    Inherits Telerik.WinControls.UI.RadForm

    ''' <summary>
    ''' pUpdate is True when an already shown graph is being refreshed. For most types it then stops
    ''' the method from switching udgGrafico.GraphicType, so a view the user chose survives the
    ''' refresh. The MCC branch switches it in both cases.
    ''' </summary>
    Protected Sub prs_graphic(ByVal pUpdate As Boolean)
        Dim lCOND As Decimal
        Dim lId As Integer
        Dim lNote As String = ""
        Dim lAnalysisNote As String
        Dim lIPTText As String
        Dim lANALYSISPRECIPITATION As Decimal
        Dim lSaturationTemperature As Decimal 'Temperatura di saturazione
        Dim lIPT As Decimal
        Dim lARE As Decimal 'VARIAZIONE di AREA
        Dim lAnalysisSample() As daDAQAnalysisSample
        Dim lAnalysisSampleCount As Integer
        Dim lAnalysisSampleDT As DataTable
        Dim lAnalysisForeCastSampleDT As DataTable

        Dim lSecondRiCala As Integer
        Dim lSecond As Integer
        Dim lSampleTime As Integer
        Dim lNowTime As Date
        Dim lHT As Decimal
        Dim lDBPath As String
        Dim lAnalysisType As Object
        Dim lProject As String
        Dim lStartMeasure As Decimal
        Dim lAnalysisDescription As String
        Dim lSampleType As String
        Dim lStabParam As String
        Dim lSampleTypeWithoutIonizzation As Boolean
        Dim lDatoOK As Boolean
        Dim lScala As String
        Dim lStab As Decimal

        'Leggi dell'analisi dal device

        lDBPath = SharedFunctions.GetDBPath()
        ' The result is passed straight to GetSampleTypesDT, so which sample types the graph can
        ' resolve depends on whether the "claristar" module is enabled.
        lSampleTypeWithoutIonizzation = Not RabInfo.IsModuleEnabled("claristar")

        ' Without a database helper nothing is touched, and the graph keeps whatever it showed
        ' before.
        If pr_dbFunc Is Nothing Then Exit Sub
        ' While pr_alreadyWorking is set, the graph is emptied and shows the not-available
        ' message. This exit comes before OpenDB, so there is nothing to close.
        If pr_alreadyWorking Then
            udgGrafico.ugGraphic.EmptyMessage = My.Resources.PI_ugGraphicNotAvailableMessage
            udgGrafico.GraphicClear()
            Exit Sub
        End If

        ' The lookup tables are loaded only if the database opens. The rest of the method still
        ' runs when it doesn't, and CloseDB at the end is called either way.
        If pr_dbFunc.OpenDB(lDBPath, "", "", "", "") Then
            udgGrafico.SampleTypeDT = pr_dbFunc.GetSampleTypesDT(lSampleTypeWithoutIonizzation)
            udgGrafico.SampleTypeParametersDT = pr_dbFunc.GetSampleTypeParametersDT(0)
        End If
        ' Any exception from here to the end of the block is swallowed. Reading parameters, a
        ' division by a zero start measure, or a failing GraphicAdd can all leave the graph
        ' cleared or only partly filled, with no message.
        Try

            lProject = pr_daqDevice.GetParameter("ANALYSISPROJECT", False)
            lAnalysisType = pr_daqDevice.GetParameter("ANALYSISTYPE", False)
            lSampleType = pr_daqDevice.GetParameter("SAMPLETYPE", False)

            lSampleTime = pr_daqDevice.GetParameter("ANALYSISSAMPLETIME", False)
            lAnalysisDescription = pr_daqDevice.GetParameter("ANALYSISDESCRIPTION", False)
            ' Only the magnitude is kept. The later tests against 88888 and against 5 therefore
            ' see a negative drop as positive.
            lANALYSISPRECIPITATION = Math.Abs(pr_daqDevice.GetParameter("ANALYSISPRECIPITATION", False))
            lSaturationTemperature = pr_daqDevice.GetParameter("SATURATIONTEMPERATURE", False)
            lIPT = pr_daqDevice.GetParameter("IPT", False)
            lARE = pr_daqDevice.GetParameter("AREADIF", False)
            lStartMeasure = pr_daqDevice.GetParameter("ANALYSISSTARTMEASURE", False)
            lId = pr_daqDevice.GetParameter("ANALYSISID", False)
            lAnalysisNote = pr_daqDevice.GetParameter("ANALYSISNOTE", False)

            ' The count and the array are read separately, and the loop below trusts the count to
            ' index the array.
            lAnalysisSampleCount = pr_daqDevice.GetParameter("ANALYSISSAMPLECOUNT", False)
            lAnalysisSample = pr_daqDevice.GetParameter("ANALYSISSAMPLES", False)
            lAnalysisSampleDT = pr_dbFunc.NewAnalysisSampleDT()

            ' One eight-slot buffer is reused for every sample row. Every slot is assigned before
            ' each LoadDataRow, so no value leaks from the previous sample.
            Dim lRow(0 To 7) As Object


            ' lHT and lNowTime hold the measure and time of the last sample accepted by the
            ' thinning rule. These starting values decide what happens to the first sample.
            lHT = 0

            lNowTime = Now
            ' The samples are read from index 1 up to and including the count.
            For lSecondRiCala = 1 To lAnalysisSampleCount
                'Carica DataTable dei campioni
                If lAnalysisType = "MCL" OrElse lAnalysisType = "DIT" Then
                    ' This is the number of seconds from the last accepted sample to this one. For
                    ' types other than MCL and DIT it is forced to 0, so only the type test below
                    ' decides for them.
                    lSecond = DateDiff(DateInterval.Second, lNowTime, lAnalysisSample(lSecondRiCala).SampleDateTime)
                Else
                    lSecond = 0
                End If

                ' For MCL and DIT, a sample is kept only if its measure differs from the last
                ' accepted one or more than 60 seconds have passed. For example, with 150 accepted
                ' at 10:00:00, a 150 at 10:00:30 (30 s) is skipped, a 150 at 10:01:05 (65 s) is
                ' kept, and a 152 at 10:00:10 is kept. For the first sample the reference is Now
                ' with measure 0, so a past sample is kept unless its measure is 0.
                If (lAnalysisType <> "MCL" AndAlso lAnalysisType <> "DIT") OrElse lAnalysisSample(lSecondRiCala).MCMeasure <> lHT OrElse lSecond > 60 Then
                    ' The reference moves here, before the temperature and 8888 test below. A
                    ' sample that is later rejected still becomes the point the next samples are
                    ' compared against.
                    lNowTime = lAnalysisSample(lSecondRiCala).SampleDateTime
                    lHT = lAnalysisSample(lSecondRiCala).MCMeasure
                    lDatoOK = True

                    'Carica Campione sul DataTable
                Else
                    lDatoOK = False
                End If
                If lDatoOK Then
                    lRow(0) = 0 'tipo campione calcolato
                    ' The time axis comes from the sample's ordinal, not its clock time. Sample
                    ' number 12 with a sample time of 5 gives 60.
                    lRow(1) = lAnalysisSample(lSecondRiCala).SampleNumber * lSampleTime 'tempo campione
                    lRow(2) = lAnalysisSample(lSecondRiCala).MCTemperature 'TEMPERATURA di cella
                    lRow(3) = lAnalysisSample(lSecondRiCala).MCMeasure 'Misura della cella
                    lRow(4) = lAnalysisSample(lSecondRiCala).SATMeasureWithKHT 'MISURA già corretta della cella
                    lRow(5) = lAnalysisSample(lSecondRiCala).SATMeasureWithoutKHT
                    lRow(6) = lAnalysisSample(lSecondRiCala).SampleTemperature 'Temperatura campione
                    lRow(7) = lAnalysisSample(lSecondRiCala).SampleDateTime 'Data e Ora campione

                    ' Rows with a cell temperature of 100 or more, or a measure of exactly 8888,
                    ' never reach the table, even when they passed the thinning rule.
                    If lAnalysisSample(lSecondRiCala).MCTemperature < 100 AndAlso lAnalysisSample(lSecondRiCala).MCMeasure <> 8888 Then
                        lAnalysisSampleDT.LoadDataRow(lRow, True)
                    Else
                        lDatoOK = False
                    End If

                End If
            Next

            ' With pr_preset set, the samples are read and thinned, but the graph is left
            ' untouched.
            If Not pr_preset Then
                udgGrafico.ugGraphic.EmptyMessage = My.Resources.PI_ugGraphicEmptyMessage
                ' The graph is emptied before any curve is added, so each call shows only the
                ' current analysis.
                udgGrafico.GraphicClear()

                'ISTC display
                udgGrafico.ISTCDisplay = lAnalysisType = "IST"

                ' The note is stored on the form whatever the analysis type.
                pr_note = lAnalysisNote

                If lAnalysisType = "SAT" Then

                    ' A non-positive IPT gives no IPT text. The label then holds only the drop and
                    ' the saturation temperature.
                    If lIPT <= 0 Then
                        lIPTText = ""
                        lNote = ""

                    Else
                        ' The IPT text combines the saturation value from GetIPTSaturation, shown
                        ' with one decimal, with the stability text from GetSaturationStability.
                        ' lNote is passed to GetSaturationStability along with the two readings.
                        lIPTText = " / IPT SAT:" & Format(pr_dbFunc.GetIPTSaturation(lIPT), "###0.0") & " °C / " & pr_dbFunc.GetSaturationStability(lSaturationTemperature, lIPT, lNote)
                    End If
                    'Check ISS
                    If RabInfo.IsModuleEnabled("iss") Then
                        ' The ISS figure is appended only when the "iss" module is enabled and
                        ' AREADIF is positive and not 88888.
                        If lARE > 0 AndAlso lARE <> 88888 Then
                            lIPTText = lIPTText & " / CHECK ISS:" & Format(lARE, "#####0.00")
                        End If
                    End If
                    ' A drop of exactly 88888 gets a curve labelled with the type alone, with no
                    ' numbers.
                    If lANALYSISPRECIPITATION = 88888 Then
                        udgGrafico.GraphicAdd(CType(pr_daqDevice.GetParameter("ANALYSISID", False), Integer), lAnalysisDescription, lAnalysisType, "", pr_dbFunc.GetSampleTypeId(lSampleType), _
                                              lAnalysisType, lAnalysisSampleDT, pr_filterPointsCount, False, 0)
                    Else
                        ' The label is the type, the drop, and the saturation temperature,
                        ' formatted with resource strings and symbols, followed by the IPT and ISS
                        ' text built above.
                        udgGrafico.GraphicAdd(CType(pr_daqDevice.GetParameter("ANALYSISID", False), Integer), lAnalysisDescription, _
                                          lAnalysisType + "   " + _
                                          Format(lANALYSISPRECIPITATION, My.Resources.PI_daqGraphicGraphicAdd00) + _
                                          My.Resources.PI_daqGraphicGraphicSimb1 + _
                                          Format(lSaturationTemperature, My.Resources.PI_daqGraphicGraphicAdd00) + _
                                          My.Resources.PI_daqGraphicGraphicSimb2 + lIPTText, "", pr_dbFunc.GetSampleTypeId(lSampleType), _
                                          lAnalysisType, lAnalysisSampleDT, pr_filterPointsCount, False, 0)

                    End If


                    ' On a fresh draw a SAT analysis always switches the graph to the SAT view. On
                    ' a refresh the current view is kept.
                    If Not pUpdate Then
                        udgGrafico.GraphicType = "SAT"
                    End If

                Else
                    If lAnalysisType = "MCL" OrElse lAnalysisType = "DIT" Then
                        ' The measured curve never uses id 0, which keeps it distinct from the
                        ' forecast curve added below with id 0.
                        If lId = 0 Then lId = 1
                        ' Only the presence of a period in MEASURESCALE matters. A scale
                        ' containing "." shows values with one decimal, and anything else,
                        ' including Nothing, shows whole numbers.
                        lScala = CType(pr_daqDevice.GetParameter("MEASURESCALE", False), String)
                        If lScala Is Nothing Then
                            lScala = "###0"
                        Else
                            If InStr(lScala, ".") > 0 Then
                                lScala = "###0.0"
                            Else
                                lScala = "###0"
                            End If
                        End If
                        ' lCOND starts as the current drop and then becomes each band value that
                        ' passes. Each band is therefore compared with the one before it.
                        lCOND = lANALYSISPRECIPITATION

                        Dim lBanda As Decimal
                        lStabParam = ""

                        'Check se precipitazione troppo bassa

                        If Math.Abs(lCOND) < 5 Then
                            ' A drop below 5 skips the band checks. The low-precipitation text is
                            ' not the invalid-forecast text, so with forecasts enabled the
                            ' forecast curve is still added.
                            lStabParam = My.Resources.PI_SystemMathAbsLowPrec
                        Else
                            'check banda rumore
                            lBanda = pr_daqDevice.GetParameter("ANALYSISPRECIPITATION4", False) 'banda a 4 ore
                            ' The bands are tried in the order 4 h, 24 h, instrument. Each must be
                            ' at least the value it follows (first the current drop) and below the
                            ' start measure. The first band that fails replaces the whole text
                            ' with the invalid-forecast message, dropping any band text already
                            ' added. For example, drop 20, distance 200, 4 h band 30 gives 15.0%,
                            ' 24 h band 40 gives 20.0%, and an instrument band of 35 is below 40,
                            ' so it fails.
                            If (lBanda >= lCOND) And (lStartMeasure > lBanda) Then
                                lStab = Math.Abs(((lBanda * 100) / lStartMeasure))
                                lStabParam = lStabParam & " At 4h: " & _
                                                Format(lBanda, lScala) & " µS " & _
                                                Format(lStab, "#0.0") & "%"
                                lCOND = lBanda
                                lBanda = pr_daqDevice.GetParameter("ANALYSISPRECIPITATION24", False) 'banda a 24 ore
                                If (lBanda >= lCOND) And (lStartMeasure > lBanda) Then
                                    lStab = Math.Abs(((lBanda * 100) / lStartMeasure))
                                    lStabParam = lStabParam & " At 24h: " & _
                                                    Format(lBanda, lScala) & " µS " & _
                                                    Format(lStab, "#0.0") & "%"
                                    lCOND = lBanda
                                    lBanda = pr_daqDevice.GetParameter("ANALYSISPRECIPITATIONINF", False) 'banda strumentale
                                    If (lBanda >= lCOND) And (lStartMeasure > lBanda) Then
                                        lStab = Math.Abs(((lBanda * 100) / lStartMeasure))
                                        lStabParam = lStabParam & " At INF: " & _
                                                        Format(lBanda, lScala) & " µS " & _
                                                        Format(lStab, "#0.0") & "%"
                                    Else
                                        ' Any failing band replaces lStabParam with exactly this
                                        ' resource string. The forecast test further down depends
                                        ' on that equality.
                                        lStabParam = My.Resources.PP_SystemMathAbsLowInvaFore
                                    End If

                                Else
                                    lStabParam = My.Resources.PP_SystemMathAbsLowInvaFore
                                End If

                            Else
                                lStabParam = My.Resources.PP_SystemMathAbsLowInvaFore
                            End If
                        End If

                        ' This overwrites the band percentage with the current drop over the
                        ' start measure, for example 20 over 200 gives 10.0%. A start measure
                        ' of 0 throws here, the catch swallows it, and no curve is added.
                        lStab = Math.Abs(((lANALYSISPRECIPITATION * 100) / lStartMeasure))

                        ' DisplayForecast decides whether the label carries the band text and
                        ' whether a forecast curve can be added at all.
                        If udgGrafico.DisplayForecast Then
                            udgGrafico.GraphicAdd(lId, lAnalysisDescription, _
                                                My.Resources.PI_Current & Format(lANALYSISPRECIPITATION, lScala) & " µS " & Format(lStab, "#0.0") & "% " & lStabParam, "", pr_dbFunc.GetSampleTypeId(lSampleType), _
                                                lAnalysisType, lAnalysisSampleDT, pr_filterPointsCount, False, 0)

                            ' The forecast curve is added only when no band check failed. It uses
                            ' the device's forecast sample table, id 0, the description with the
                            ' forecast prefix, and a filter count of 1 instead of
                            ' pr_filterPointsCount.
                            If lStabParam <> My.Resources.PP_SystemMathAbsLowInvaFore Then
                                lAnalysisForeCastSampleDT = pr_daqDevice.GetParameter("ANALYSISFORECASTSAMPLES", False)
                                udgGrafico.GraphicAdd(0, My.Resources.PI_Forecast & lAnalysisDescription, My.Resources.PI_Current & Format(lANALYSISPRECIPITATION, lScala) & " µS " & Format(lStab, "#0.0") & "% " & lStabParam, "", pr_dbFunc.GetSampleTypeId(lSampleType), _
                                                lAnalysisType, lAnalysisForeCastSampleDT, 1, False, 0)
                            End If
                        Else
                            ' Without forecasts, the band text is computed but left out of the
                            ' label. Only the current drop and its percentage are shown.
                            udgGrafico.GraphicAdd(lId, lAnalysisDescription, _
                                                My.Resources.PI_Current & Format(lANALYSISPRECIPITATION, lScala) & " µS " & Format(lStab, "#0.0") & "% ", "", pr_dbFunc.GetSampleTypeId(lSampleType), _
                                                lAnalysisType, lAnalysisSampleDT, pr_filterPointsCount, False, 0)
                        End If
                    ElseIf lAnalysisType = "FST" Then
                        ' The percentage is computed before the 88888 test. A zero start measure
                        ' therefore ends the method through the catch even when the label would
                        ' not have shown the percentage.
                        lStab = Math.Abs(((lANALYSISPRECIPITATION * 100) / lStartMeasure))
                        If lANALYSISPRECIPITATION = 88888 Then
                            udgGrafico.GraphicAdd(CType(pr_daqDevice.GetParameter("ANALYSISID", False), Integer), lAnalysisDescription, lAnalysisType, "", pr_dbFunc.GetSampleTypeId(lSampleType), _
                                                  lAnalysisType, lAnalysisSampleDT, pr_filterPointsCount, False, 0)
                        Else
                            udgGrafico.GraphicAdd(CType(pr_daqDevice.GetParameter("ANALYSISID", False), Integer), lAnalysisDescription, _
                                                  lAnalysisType + "   " + _
                                                  Format(lANALYSISPRECIPITATION, "##0.0") + " µS " + Format(lStab, "#0.0") + "% - T.:" + _
                                                  Format(lSaturationTemperature, "##0.00") + " °C", "", pr_dbFunc.GetSampleTypeId(lSampleType), _
                                                  lAnalysisType, lAnalysisSampleDT, pr_filterPointsCount, False, 0)
                        End If

                        ' Only a fresh draw that is showing the SAT or DIF view is moved to the
                        ' REL view. Any other view is left alone.
                        If Not pUpdate And (udgGrafico.GraphicType = "SAT" Or udgGrafico.GraphicType = "DIF") Then
                            udgGrafico.GraphicType = "REL"
                        End If
                    ElseIf lAnalysisType = "MCC" Then
                        lStab = Math.Abs(((lANALYSISPRECIPITATION * 100) / lStartMeasure))
                        If lANALYSISPRECIPITATION = 88888 Then
                            udgGrafico.GraphicAdd(CType(pr_daqDevice.GetParameter("ANALYSISID", False), Integer), lAnalysisDescription, lAnalysisType, "", pr_dbFunc.GetSampleTypeId(lSampleType), _
                                                  lAnalysisType, lAnalysisSampleDT, pr_filterPointsCount, False, 0)
                        Else
                            udgGrafico.GraphicAdd(CType(pr_daqDevice.GetParameter("ANALYSISID", False), Integer), lAnalysisDescription, lAnalysisType + "   " + _
                                                  Format(lANALYSISPRECIPITATION, "##0.0") + " µS " + Format(lStab, "#0.0") + "% - T.:" + Format(lSaturationTemperature, "##0.00") _
                                                  + " °C", "", pr_dbFunc.GetSampleTypeId(lSampleType), _
                                                  lAnalysisType, lAnalysisSampleDT, pr_filterPointsCount, False, 0)
                        End If

                        ' Unlike the other non-SAT branches, MCC makes this switch on refreshes as
                        ' well.
                        If udgGrafico.GraphicType = "SAT" Or udgGrafico.GraphicType = "DIF" Then
                            udgGrafico.GraphicType = "REL"
                        End If

                    ElseIf lAnalysisType = "IST" Then
                        lStab = Math.Abs(((lANALYSISPRECIPITATION * 100) / lStartMeasure))
                        If lANALYSISPRECIPITATION = 88888 Then
                            ' IST curves are labelled "ISTC", and ISTCDisplay was already set
                            ' above for this type.
                            udgGrafico.GraphicAdd(CType(pr_daqDevice.GetParameter("ANALYSISID", False), Integer), lAnalysisDescription, "ISTC", "", pr_dbFunc.GetSampleTypeId(lSampleType), _
                                                  lAnalysisType, lAnalysisSampleDT, pr_filterPointsCount, False, 0)
                        Else
                            ' Two labels are passed, and the second shows half the drop with the
                            ' same percentage. A drop of 30 on a start measure of 200 gives "30.0
                            ' µS 15.0%" and "15.0 µS 15.0%".
                            udgGrafico.GraphicAdd(CType(pr_daqDevice.GetParameter("ANALYSISID", False), Integer), lAnalysisDescription, "ISTC" & "   " & Format(lANALYSISPRECIPITATION, "##0.0") _
                                             & " µS " & Format(lStab, "#0.0") & "%", "ISTC" & "   " & Format((lANALYSISPRECIPITATION / 2), "##0.0") _
                                             & " µS " & Format(lStab, "#0.0") & "%", pr_dbFunc.GetSampleTypeId(lSampleType), _
                                             lAnalysisType, lAnalysisSampleDT, pr_filterPointsCount, False, 0)
                        End If

                        If Not pUpdate And (udgGrafico.GraphicType = "SAT" Or udgGrafico.GraphicType = "DIF") Then
                            udgGrafico.GraphicType = "REL"
                        End If
                    ElseIf lAnalysisType > "" Then
                        lStab = Math.Abs(((lANALYSISPRECIPITATION * 100) / lStartMeasure))
                        If lANALYSISPRECIPITATION = 88888 Then
                            udgGrafico.GraphicAdd(CType(pr_daqDevice.GetParameter("ANALYSISID", False), Integer), lAnalysisDescription, lAnalysisType, "", pr_dbFunc.GetSampleTypeId(lSampleType), _
                                                  lAnalysisType, lAnalysisSampleDT, pr_filterPointsCount, False, 0)
                        Else
                            udgGrafico.GraphicAdd(CType(pr_daqDevice.GetParameter("ANALYSISID", False), Integer), lAnalysisDescription, lAnalysisType + "   " + Format(lANALYSISPRECIPITATION, "##0.0") _
                                                 + " µS " + Format(lStab, "#0.0") + "%", "", pr_dbFunc.GetSampleTypeId(lSampleType), _
                                                 lAnalysisType, lAnalysisSampleDT, pr_filterPointsCount, False, 0)
                        End If


                        If Not pUpdate And (udgGrafico.GraphicType = "SAT" Or udgGrafico.GraphicType = "DIF") Then
                            udgGrafico.GraphicType = "REL"
                        End If
                    Else
                        ' With no analysis type, the graph gets no curve, no title, and the
                        ' device-specific empty message, and is then redrawn.
                        udgGrafico.ugGraphic.Title = ""
                        udgGrafico.ugGraphic.EmptyMessage = My.Resources.PI_daqGraphicEmptyMessage
                        udgGrafico.ugGraphic.UpdateGraphic(True)
                    End If
                End If

            End If

        Catch ex As Exception
        End Try

        ' The database is closed after the Try block, so the handler that swallows exceptions
        ' never stops it. It is called even when OpenDB failed.
        pr_dbFunc.CloseDB()

    End Sub

End Class
