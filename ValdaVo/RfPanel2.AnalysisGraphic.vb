' Refreshes the form's analysis graphic from the current state of the data-acquisition device.
' prs_graphic first loads the sample-type tables from the database into dhcGraphic. It then reads
' the analysis parameters and the sample array from pr_daqDevice, filters the samples into a
' DataTable, and hands that table to dagGraphic with a title built for the analysis type. The
' shared fields pr_dbFunc, pr_alreadyWorking and pr_preset decide which path runs, and pr_note
' receives the analysis note. The database is closed after the work whether or not the device
' reads succeed, because the Catch absorbs every exception.
Imports ValdaVo.CheckStabMonitorService
Imports TeltaVan.Device
Imports TeltaVan.Devices.Controllers
Imports TeltaVan.Devices.Data
Imports TeltaVan.Devices.DeviceData
Imports TeltaVan.Devices.DeviceTools
Imports TeltaVan.Devices.DeviceTypes.RFIDDevice
Imports DA.GraphicControls
Imports DA.ServiceObjects.Client
Imports DA.Temp70.Core
Imports DA.Communication
Imports DA.Temp70.Client
Imports Telerik.ReportViewer.Common
Imports Telerik.WinControls.Enumerations
Imports Telerik.WinControls.Themes

Partial Public Class RfPanel2
    Inherits Telerik.WinControls.UI.RadForm

#Region "Private Fields"

#End Region

#Region "Private Properties"

#End Region

#Region "Graphic"
    ''' <summary>
    ''' Show graphic analysis panel
    ''' </summary>
    Protected Sub prs_graphic(ByVal pUpdate As Boolean)

        Dim intAnalysisID As Integer
        Dim dblPrecipitation As Decimal
        Dim dblIPT As Decimal
        Dim dblAreaDif As Decimal
        Dim dblStartMeasure As Decimal
        Dim strNote As String = ""
        Dim strError As String = ""
        Dim strIPT As String
        Dim dblSaturationTemperature As Decimal
        Dim intDescriptionColumnIndex As Integer
        Dim strAnalysisNote As String
        Dim sampleCount As Integer
        Dim analysisSamples() As TeltaVan.Devices.Data.daDAQAnalysisSample
        Dim i As Integer
        Dim dtSamples As DataTable
        Dim dt As DataTable
        Dim error2 As String = ""
        Dim keepSample As Boolean
        Dim sat As Integer
        Dim mcMeasure As Decimal
        Dim mcTimeMeasure As Date
        Dim sampleTime As Integer
        Dim sampleDescription As String
        Dim sampleType As String
        Dim startMeasure As Decimal
        Dim analysisProject As String
        Dim precipitation As Decimal
        Dim precPerc4 As Decimal
        Dim DBPath As String

        Dim paramNameTemp4 As String
        Dim paramNameTemp24 As String
        Dim paramNameInf As String

        Dim paramArr(7) As Object
        Dim analysisType As Object
        Dim analysisTypeGraphic As String

        DBPath = SharedFunctions.GetDBPath()

        ' The flag passed to GetSampleTypesDT is True when the "claristar" module is not enabled.
        Dim blnIsClaristar As Boolean = Not RabInfo.IsModuleEnabled("claristar")

        ' With no database helper nothing is done at all; while a previous run is still working,
        ' the graphic is only cleared and nothing is redrawn.
        If pr_dbFunc Is Nothing Then
        ElseIf pr_alreadyWorking Then
            dagGraphic.AnalysisClear()
        Else
            ' The sample-type tables are loaded only when the database opens, but the device reads
            ' below run either way.
            If pr_dbFunc.OpenDB(DBPath, "", "", "", "") Then
                dhcGraphic.SampleTypeParameters = pr_dbFunc.GetSampleTypeParametersDT(0)
                dhcGraphic.SampleTypes = pr_dbFunc.GetSampleTypesDT(blnIsClaristar)
            End If

            Try
                analysisProject = pr_daqDevice.GetParameter("ANALYSISPROJECT", False)
                analysisType = pr_daqDevice.GetParameter("ANALYSISTYPE", False)
                sampleType = pr_daqDevice.GetParameter("SAMPLETYPE", False)
                sampleTime = pr_daqDevice.GetParameter("ANALYSISSAMPLETIME", False)
                sampleDescription = pr_daqDevice.GetParameter("ANALYSISDESCRIPTION", False)
                precipitation = Math.Abs(pr_daqDevice.GetParameter("ANALYSISPRECIPITATION", False))
                dblSaturationTemperature = pr_daqDevice.GetParameter("SATURATIONTEMPERATURE", False)
                dblIPT = pr_daqDevice.GetParameter("IPT", False)
                dblAreaDif = pr_daqDevice.GetParameter("AREADIF", False)
                dblStartMeasure = pr_daqDevice.GetParameter("ANALYSISSTARTMEASURE", False)
                intAnalysisID = pr_daqDevice.GetParameter("ANALYSISID", False)
                strAnalysisNote = pr_daqDevice.GetParameter("ANALYSISNOTE", False)
                sampleCount = pr_daqDevice.GetParameter("ANALYSISSAMPLECOUNT", False)
                ' The sample array is read starting at index 1 below, so it needs at least
                ' sampleCount + 1 elements; index 0 is never used.
                analysisSamples = pr_daqDevice.GetParameter("ANALYSISSAMPLES", False)

                dtSamples = pr_dbFunc.NewAnalysisSampleDT

                ' These two values hold the reference reading for MCL de-duplication; Nothing
                ' gives a Decimal zero, so the first MCL sample is kept unless its measure is also
                ' zero and it lies within 60 seconds of now.
                mcMeasure = Nothing
                mcTimeMeasure = Now()

                For i = 1 To sampleCount

                    If analysisType = "MCL" Then
                        ' For MCL only, sat is the seconds elapsed since the last kept reading;
                        ' other analysis types skip the de-duplication and keep every sample.
                        sat = DateDiff(DateInterval.Second, mcTimeMeasure, analysisSamples(i).SampleDateTime)
                    Else
                        sat = 0
                    End If

                    ' An MCL sample is kept only when its measure changed or more than 60 seconds
                    ' passed since the reference. Example: measures 500, 500, 500, 510 at 0, 30,
                    ' 70 and 80 s keep the first, drop the second, keep the third (70 > 60) and
                    ' keep the fourth.
                    If analysisType <> "MCL" OrElse analysisSamples(i).MCMeasure <> mcMeasure OrElse sat > 60 Then
                        ' The reference moves here even when the range check below later rejects
                        ' the row, so a rejected reading still governs the next comparison.
                        mcMeasure = analysisSamples(i).MCMeasure
                        mcTimeMeasure = analysisSamples(i).SampleDateTime
                        keepSample = True
                    Else
                        keepSample = False
                    End If

                    If keepSample Then

                        paramArr(0) = 0
                        ' The second column is elapsed time, the sample number multiplied by the
                        ' sample interval; for example, sample 12 at 5 s gives 60.
                        paramArr(1) = analysisSamples(i).SampleNumber * sampleTime
                        paramArr(2) = analysisSamples(i).MCTemperature
                        paramArr(3) = analysisSamples(i).MCMeasure
                        paramArr(4) = analysisSamples(i).SATMeasureWithKHT
                        paramArr(5) = analysisSamples(i).SATMeasureWithoutKHT
                        paramArr(6) = analysisSamples(i).SampleTemperature
                        paramArr(7) = analysisSamples(i).SampleDateTime

                        ' Rows with MCTemperature of 100 or more, or an MCMeasure of exactly 8888,
                        ' are left out of the table; LoadDataRow with True adds each row as
                        ' already accepted.
                        If analysisSamples(i).MCTemperature < 100 AndAlso Not analysisSamples(i).MCMeasure = 8888 Then
                            dtSamples.LoadDataRow(paramArr, True)
                        Else
                            keepSample = False
                        End If

                    End If

                Next

                ' When pr_preset is set, the sample table is still built but the graphic, its type
                ' and pr_note are left untouched.
                If Not pr_preset Then

                    dagGraphic.AnalysisClear()

                    dhcGraphic.AnalysisType = prf_getAnalysisGraphicType(analysisType, True)

                    pr_note = strAnalysisNote

                    If analysisType = "SAT" Then

                        ' A non-positive IPT leaves the IPT part of the title empty; otherwise it
                        ' adds the IPT saturation to one decimal and the stability text from the
                        ' database helper.
                        If dblIPT <= 0 Then
                            strIPT = ""
                            strError = ""
                        Else
                            strIPT = " / IPT SAT:" & Format(pr_dbFunc.GetIPTSaturation(dblIPT), "###0.0") & " °C / " & pr_dbFunc.GetSaturationStability(dblSaturationTemperature, dblIPT, strError)
                        End If

                        If RabInfo.IsModuleEnabled("iss") Then
                            ' The ISS check value is appended only when the "iss" module is
                            ' enabled and the value is positive and not 88888.
                            If dblAreaDif > 0 AndAlso dblAreaDif <> 88888 Then
                                strIPT = strIPT & " / CHECK ISS:" & Format(dblAreaDif, "#####0.00")
                            End If
                        End If

                        dagGraphic.AddAnalysis(pr_daqDevice.GetParameter("ANALYSISID", False), sampleDescription, daAnalysisGraphic.AnalysisType.SAT, dtSamples)

                        ' With a precipitation of 88888 no title is assigned in this branch.
                        If precipitation = 88888 Then
                        Else
                            dagGraphic.GraphicTitle = analysisType + "   " + Format(precipitation, My.Resources.PI_daqGraphicGraphicAdd00) + My.Resources.PI_daqGraphicGraphicSimb1 + Format(dblSaturationTemperature, My.Resources.PI_daqGraphicGraphicAdd00) + My.Resources.PI_daqGraphicGraphicSimb2 + strIPT
                        End If

                    ElseIf analysisType = "MCL" Then

                        ' An analysis ID of zero is replaced with 1 before the curves are added.
                        If intAnalysisID = 0 Then
                            intAnalysisID = 1
                        End If

                        Dim str As String = pr_daqDevice.GetParameter("MEASURESCALE", False)
                        Dim strMeasureFormat As String
                        If str Is Nothing Then
                            strMeasureFormat = "###0"
                        Else
                            ' Any "." in the measure scale switches the displayed measures from
                            ' whole numbers to one decimal place.
                            If InStr(str, ".") > 0 Then
                                strMeasureFormat = "###0.0"
                            Else
                                strMeasureFormat = "###0"
                            End If
                        End If

                        Dim strInvaFore As String
                        Dim msApp1 As Decimal
                        Dim msApp2 As Decimal

                        msApp1 = precipitation
                        strInvaFore = ""

                        ' A precipitation below 5 in magnitude gives the low-precipitation text
                        ' and skips the forecast checks.
                        If Math.Abs(msApp1) < 5 Then
                            strInvaFore = My.Resources.PI_SystemMathAbsLowPrec
                        Else
                            msApp2 = pr_daqDevice.GetParameter("ANALYSISPRECIPITATION4", False)
                            ' The 4h, 24h and INF forecasts are accepted in turn only while each
                            ' is at least the previous value and below the start measure. Any
                            ' failure replaces the whole text with the invalid-forecast message,
                            ' discarding earlier parts. Example: start 1000, current 400, 4h 450
                            ' (45.0%), 24h 500, INF 480 ends as invalid because 480 < 500.
                            If msApp1 <= msApp2 And dblStartMeasure > msApp2 Then
                                precPerc4 = Math.Abs(msApp2 * 100 / dblStartMeasure)
                                strInvaFore = strInvaFore & " At 4h: " & Format(msApp2, strMeasureFormat) & " µS " & Format(precPerc4, "#0.0") & "%"
                                msApp1 = msApp2
                                msApp2 = pr_daqDevice.GetParameter("ANALYSISPRECIPITATION24", False)
                                If msApp1 <= msApp2 And dblStartMeasure > msApp2 Then
                                    precPerc4 = Math.Abs(msApp2 * 100 / dblStartMeasure)
                                    strInvaFore = strInvaFore & " At 24h: " & Format(msApp2, strMeasureFormat) & " µS " & Format(precPerc4, "#0.0") & "%"
                                    msApp1 = msApp2
                                    msApp2 = pr_daqDevice.GetParameter("ANALYSISPRECIPITATIONINF", False)
                                    If msApp1 <= msApp2 And dblStartMeasure > msApp2 Then
                                        precPerc4 = Math.Abs(msApp2 * 100 / dblStartMeasure)
                                        strInvaFore = strInvaFore & " At INF: " & Format(msApp2, strMeasureFormat) & " µS " & Format(precPerc4, "#0.0") & "%"
                                    Else
                                        strInvaFore = My.Resources.PP_SystemMathAbsLowInvaFore
                                    End If
                                Else
                                    strInvaFore = My.Resources.PP_SystemMathAbsLowInvaFore
                                End If
                            Else
                                strInvaFore = My.Resources.PP_SystemMathAbsLowInvaFore
                            End If
                        End If

                        ' The percentage is the precipitation relative to the start measure. With
                        ' a start measure of zero the Decimal division throws, the Catch absorbs
                        ' it, and no curve is added for this run.
                        precPerc4 = Math.Abs(precipitation * 100 / dblStartMeasure)

                        dagGraphic.AddAnalysis(intAnalysisID, sampleDescription, daAnalysisGraphic.AnalysisType.MCL, dtSamples)
                        If dagGraphic.ForecastEnabled Then
                            dagGraphic.GraphicTitle = My.Resources.PI_Current & Format(precipitation, strMeasureFormat) & " µS " & Format(precPerc4, "#0.0") & "% " & strInvaFore
                            ' The forecast curve is drawn unless the forecast is invalid.
                            If strInvaFore <> My.Resources.PP_SystemMathAbsLowInvaFore Then
                                dt = pr_daqDevice.GetParameter("ANALYSISFORECASTSAMPLES", False)
                                dagGraphic.AddAnalysis(intAnalysisID, sampleDescription, daAnalysisGraphic.AnalysisType.MCLFORECAST, dt)
                            End If
                        Else
                            ' Without forecasting, the title carries only the current value and
                            ' its percentage.
                            dagGraphic.GraphicTitle = My.Resources.PI_Current & Format(precipitation, strMeasureFormat) & " µS " & Format(precPerc4, "#0.0") & "% "
                        End If
                    ElseIf analysisType = "FST" Then

                        precPerc4 = Math.Abs(precipitation * 100 / dblStartMeasure)

                        dagGraphic.AddAnalysis(pr_daqDevice.GetParameter("ANALYSISID", False), sampleDescription, daAnalysisGraphic.AnalysisType.FST, dtSamples)

                        ' A precipitation of 88888 reduces the title to the bare analysis type
                        ' name.
                        If precipitation = 88888 Then
                            dagGraphic.GraphicTitle = analysisType
                        Else
                            dagGraphic.GraphicTitle = analysisType + "   " + Format(precipitation, "##0.0") + " µS " + Format(precPerc4, "#0.0") + "% - T.:" + Format(dblSaturationTemperature, "##0.00") + " °C"
                        End If

                    ElseIf analysisType = "MCC" Then

                        precPerc4 = Math.Abs(precipitation * 100 / dblStartMeasure)

                        dagGraphic.AddAnalysis(pr_daqDevice.GetParameter("ANALYSISID", False), sampleDescription, daAnalysisGraphic.AnalysisType.MCC, dtSamples)

                        If precipitation = 88888 Then
                            dagGraphic.GraphicTitle = analysisType
                        Else
                            ' MCC uses the same title layout as FST: precipitation, percentage of
                            ' the start measure, and temperature to two decimals.
                            dagGraphic.GraphicTitle = analysisType + "   " + Format(precipitation, "##0.0") + " µS " + Format(precPerc4, "#0.0") + "% - T.:" + Format(dblSaturationTemperature, "##0.00") + " °C"
                        End If
                    ElseIf analysisType = "IST" Then
                        precPerc4 = Math.Abs(precipitation * 100 / dblStartMeasure)
                        dagGraphic.AddAnalysis(pr_daqDevice.GetParameter("ANALYSISID", False), sampleDescription, daAnalysisGraphic.AnalysisType.ISTC, dtSamples)
                        If precipitation = 88888 Then
                            dagGraphic.GraphicTitle = "ISTC"
                        Else
                            ' In ISTC4 mode the title shows half the precipitation, but the
                            ' percentage still comes from the full value. Example: precipitation
                            ' 40 and start 800 give "ISTC   20.0 µS 5.0%".
                            If dagGraphic.ISTC4 Then
                                dagGraphic.GraphicTitle = "ISTC   " & Format(precipitation / 2, "##0.0") & " µS " & Format(precPerc4, "#0.0") & "%"
                            Else
                                dagGraphic.GraphicTitle = "ISTC   " & Format(precipitation, "##0.0") & " µS " & Format(precPerc4, "#0.0") & "%"
                            End If
                        End If
                    ElseIf analysisType > "" Then
                        precPerc4 = Math.Abs(precipitation * 100 / dblStartMeasure)
                        dagGraphic.AddAnalysis(pr_daqDevice.GetParameter("ANALYSISID", False), sampleDescription, prf_getAnalysisGraphicType(analysisType, False), dtSamples)
                        If precipitation = 88888 Then
                            dagGraphic.GraphicTitle = analysisType
                        Else
                            dagGraphic.GraphicTitle = analysisType + "   " + Format(precipitation, "##0.0") + " µS " + Format(precPerc4, "#0.0") + "%"
                        End If
                    Else
                        ' An empty analysis type blanks the title and adds no curve.
                        dagGraphic.GraphicTitle = ""
                    End If

                End If
            Catch ex2 As Exception

            End Try

            ' CloseDB runs after the Try even when OpenDB returned False or a device read failed.
            pr_dbFunc.CloseDB()

        End If

    End Sub
#End Region

End Class
