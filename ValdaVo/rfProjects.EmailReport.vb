' Renders the analyses selected in udgGrafico to an optional PDF, builds an HTML summary of each
' one, and mails both to every address in a semicolon-separated list. The PDF comes from
' RfRDLCReports when every selected analysis is an IST or DIT row with simstabilab set. Otherwise
' it comes from the Telerik repAnalysis report rendered through ReportProcessor. Display options
' come from udgGrafico, analysis rows come from pr_dbFunctions, and the labels follow the current
' thread culture's language. The PDF stage runs first because the one-element path array it fills
' is the attachment list that SendEmail receives at the end.
Imports System.Threading
Imports System.IO
Imports System.ServiceModel
Imports System.Drawing.Printing
Imports Telerik.Reporting
Imports Telerik.Reporting.Processing

Partial Public Class rfProjects
    Inherits Telerik.WinControls.UI.RadForm

#Region "Impostazioni Stampanti"

    ''' <summary>
    ''' pEmailTo may hold several addresses separated by semicolons. With pSendPDF False no file is
    ''' rendered or written, and pathPDF keeps its single empty entry when it is handed to
    ''' SendEmail.
    ''' </summary>
    Private Sub prs_sendEmail(pEmailTo As String, Optional pSendPDF As Boolean = True)
        ' VB string equality treats Nothing as equal to "", so a null or empty recipient list
        ' makes the whole method do nothing, including the PDF rendering.
        If pEmailTo = "" Then
        Else
            ' Splitting "a@x; b@y;" gives "a@x", " b@y" and "". The send loop at the end trims
            ' each entry and skips empty ones, so stray spaces and a trailing semicolon are
            ' harmless.
            Dim arEmailTo As String() = pEmailTo.Split(";")
            Dim bodyS As String = ""
            Dim dettReport As System.Data.DataTable
            Dim indEmail As String = ""
            ' The same id list drives the template check, the report parameters and the body loop,
            ' so the PDF and the e-mail text always cover the same analyses.
            Dim AnaIdsMultireport As ArrayList = udgGrafico.AnalysisIds
            ' A one-element array is used because SendEmail takes an array of attachment paths.
            ' Element 0 is first the folder, then the full file name.
            Dim pathPDF As String() = {""}
            Dim aType, displayMode As String
            ' Starts True and is switched off by the first analysis that fails the check below.
            ' With an empty id list the loop never runs and the flag stays True.
            Dim useTemplateRDLC As Boolean = True
            If pSendPDF Then
                ' Ids {5, 8}, where 5 is an IST with simstabilab set and 8 is a SAT, stop at 8 and
                ' send the whole PDF through repAnalysis.
                For Each paId In AnaIdsMultireport
                    ' This filter names ana_id without a table prefix, while the body loop further
                    ' down filters on analisi.ana_id.
                    dettReport = pr_dbFunctions.GetAnalysisDT("ana_id = " & paId, "")
                    ' A missing row is handled like a non-matching type: the RDLC path is dropped
                    ' and the loop stops.
                    If dettReport Is Nothing OrElse dettReport.Rows.Count <= 0 Then
                        useTemplateRDLC = False
                        Exit For
                    End If
                    ' aType is overwritten on each pass, so after a full loop it holds the type of
                    ' the last id. RfRDLCReports then receives that single type even when the list
                    ' mixes IST and DIT analyses.
                    aType = CType(dettReport.Rows(0)("type"), String)
                    Dim simStabiLab As Boolean = CType(dettReport.Rows(0)("simstabilab"), Boolean)
                    ' Only IST and DIT analyses flagged simstabilab qualify. The empty Then branch
                    ' exists so the Else can do the rejecting.
                    If (aType = "IST" OrElse aType = "DIT") AndAlso simStabiLab Then
                        ' ok
                    Else
                        useTemplateRDLC = False
                        Exit For
                    End If
                Next
                ' The display mode is copied from the chart so the PDF matches what the user sees.
                ' Percentage mode swaps the absolute codes for their percentage twins: MCO becomes
                ' MCP, REL becomes REP, and any other code passes through unchanged.
                displayMode = udgGrafico.DisplayMode
                If udgGrafico.PercentageMode Then
                    If displayMode = "MCO" Then
                        displayMode = "MCP"
                    ElseIf displayMode = "REL" Then
                        displayMode = "REP"
                    End If
                End If

                ' ''copia attach
                pathPDF(0) = IO.Path.Combine(My.Computer.FileSystem.SpecialDirectories.Desktop, "ValdaVo\emails")
                ' CreateDirectory also creates the ValdaVo folder when it is missing, so one
                ' call covers both levels.
                If Not Directory.Exists(pathPDF(0)) Then
                    ' CreateDirectory returns without error when the folder already exists, so the
                    ' Exists check only skips a needless call.
                    Directory.CreateDirectory(pathPDF(0))
                End If

                ' Filled by exactly one of the two branches below and written to disk afterwards.
                Dim reportPDF() As Byte
                If useTemplateRDLC Then
                    ' The RDLC path gets the ids, the type and the chart options as properties
                    ' instead of named report parameters.
                    Dim rep As New RfRDLCReports
                    rep.AnalysisIds = AnaIdsMultireport
                    rep.AnalysisType = aType
                    rep.DisplayMode = displayMode
                    rep.DisplayForecast = udgGrafico.DisplayForecast
                    rep.AutomaticX = udgGrafico.AutomaticScaleX
                    rep.AutomaticY = udgGrafico.AutomaticScaleY

                    ' The rendered bytes are taken before Close, so closing rep does not affect
                    ' the PDF content.
                    reportPDF = rep.GetReport("PDF")
                    rep.Close()
                Else
                    ' InstanceReportSource wraps a new repAnalysis instance. The Telerik
                    ' parameters below are matched to the report's own parameters by name, so the
                    ' strings must keep their exact spelling.
                    Dim aInstanceReportSource As New Telerik.Reporting.InstanceReportSource()
                    aInstanceReportSource.ReportDocument = New repAnalysis()
                    aInstanceReportSource.Parameters.Add(New Telerik.Reporting.Parameter("Ids", AnaIdsMultireport))
                    ' Unlike the RDLC path, this report receives the sample type id instead of the
                    ' analysis type.
                    aInstanceReportSource.Parameters.Add(New Telerik.Reporting.Parameter("typId", udgGrafico.SampleTypeId))
                    aInstanceReportSource.Parameters.Add(New Telerik.Reporting.Parameter("DisplayType", displayMode))
                    aInstanceReportSource.Parameters.Add(New Telerik.Reporting.Parameter("DisplayForecast", udgGrafico.DisplayForecast))
                    aInstanceReportSource.Parameters.Add(New Telerik.Reporting.Parameter("AutomaticX", udgGrafico.AutomaticScaleX))
                    aInstanceReportSource.Parameters.Add(New Telerik.Reporting.Parameter("AutomaticY", udgGrafico.AutomaticScaleY))

                    ' Extrapolation is always empty and DisplayDetails always False for e-mailed
                    ' reports, whatever the chart currently shows.
                    aInstanceReportSource.Parameters.Add(New Telerik.Reporting.Parameter("Extrapolation", ""))
                    aInstanceReportSource.Parameters.Add(New Telerik.Reporting.Parameter("DisplayDetails", False))
                    ' pr_filterPointsCount is a form-level value passed through unchanged.
                    aInstanceReportSource.Parameters.Add(New Telerik.Reporting.Parameter("FilterPointsCount", pr_filterPointsCount))
                    ' The legend position is read from the chart control on screen, so the PDF
                    ' legend sits where the user placed it.
                    aInstanceReportSource.Parameters.Add(New Telerik.Reporting.Parameter("LegendPosition", udgGrafico.ugGraphic.rchGraphic.Legend.Appearance.Position.AlignedPosition))

                    ' ReportProcessor renders the source in memory, and no printer is involved
                    ' despite the PrinterSettings below.
                    Dim reportProcessor As New ReportProcessor

                    ' PrinterSettings is only a carrier for default page settings, which the
                    ' Telerik PageSettings constructor copies from.
                    Dim aPrinterSettings As New PrinterSettings
                    ' System.Drawing.Printing.Margins are in hundredths of an inch, in the order
                    ' left, right, top, bottom. Here the left margin is 0.59 inch and the other
                    ' three are 0.39 inch.
                    aPrinterSettings.DefaultPageSettings.Margins = New Margins(59, 39, 39, 39)
                    Dim aPageSettings As New Telerik.Reporting.Drawing.PageSettings(aPrinterSettings.DefaultPageSettings, aPrinterSettings)
                    ' The page settings are set on the report document itself, so they apply to
                    ' this one render only.
                    aInstanceReportSource.ReportDocument.PageSettings = aPageSettings

                    ' Passing Nothing as device info renders the PDF with the exporter's default
                    ' settings. DocumentBytes is the whole file in memory.
                    reportPDF = reportProcessor.RenderReport("PDF", aInstanceReportSource, Nothing).DocumentBytes
                End If

                ' The timestamp goes down to the second. Two reports produced within the same
                ' second get the same name, and FileMode.Create then replaces the earlier file.
                pathPDF(0) = pathPDF(0) & "\report_" & Format(Now, "yyyy-MM-dd-HH-mm-ss") & ".pdf"

                ' FileMode.Create makes a new file or truncates an existing one, so the write
                ' below always starts from an empty file.
                Dim fileStream As New FileStream(pathPDF(0), FileMode.Create)

                'Write the contents of the stream to disk
                fileStream.Write(reportPDF, 0, reportPDF.Length)

                ' Flush pushes the buffered bytes to disk before Close releases the handle. After
                ' this, pathPDF(0) holds the full file path used as the attachment.
                fileStream.Flush()
                fileStream.Close()
            End If

            ' The body is rebuilt from scratch on each call. indEmail starts empty so the first
            ' analysis can name the subject.
            bodyS = ""
            indEmail = ""
            ' This second pass over the same ids reads each analysis again with the
            ' table-qualified filter. Ids with no row are skipped silently and add nothing to the
            ' body.
            For Each paId In AnaIdsMultireport
                dettReport = pr_dbFunctions.GetAnalysisDT("analisi.ana_id = " & paId, "")
                If dettReport IsNot Nothing AndAlso dettReport.Rows.Count > 0 Then
                    ' -100 marks "no saturation temperature". Only the SAT, MCC and FST branches
                    ' below replace it, and the body prints the temperature line only when it has
                    ' changed.
                    Dim fin_value As Decimal = -100
                    Dim model As String = ""
                    ' tMaxSamp and tSamp stay 0 unless the configuration lookup fills them. The
                    ' body shows them only when positive.
                    Dim tMaxSamp As Integer = 0
                    Dim tSamp As Integer = 0
                    Dim note As String = ""
                    Dim versSis As String = ""
                    Dim correctionFactor As Decimal
                    Dim areadif As Decimal = 0
                    ' The variables are passed in for the call to fill. When it returns False the
                    ' note stays empty and the timing values keep their zero defaults.
                    If Not pr_dbFunctions.GetAnalysisConfiguration(paId, model, versSis, tMaxSamp, tSamp, correctionFactor) Then
                        note = ""
                    Else
                        ' The model text is parsed as hexadecimal, so "FF" prints as Serial: 255
                        ' and "1A" as Serial: 26. Text that is not hex makes Convert.ToInt32
                        ' throw.
                        note = "Serial: " & Convert.ToInt32(model, 16) & " Firmware " & versSis
                    End If

                    ' A null Type becomes "". That matches none of the branches below and falls to
                    ' the "Minicontact Analysis" heading.
                    If Not dettReport.Rows(0).IsNull("Type") Then
                        aType = CType(dettReport.Rows(0)("Type"), String)
                    Else
                        aType = ""
                    End If
                    ' Stays empty unless the SAT branch builds a stability line with a recognised
                    ' verdict.
                    Dim stabInfo = ""
                    If aType = "SAT" Then
                        ' ipt keeps 0 when the column is null. The check further down also
                        ' requires both Ipt and SaturationTemperature to be present.
                        Dim ipt As Decimal
                        If Not dettReport.Rows(0).IsNull("Ipt") Then
                            ipt = CType(dettReport.Rows(0)("Ipt"), Decimal)
                        End If
                        If Not dettReport.Rows(0).IsNull("SaturationTemperature") Then
                            fin_value = CType(dettReport.Rows(0)("SaturationTemperature"), Decimal)
                        End If
                        If Not dettReport.Rows(0).IsNull("areadif") Then
                            areadif = CType(dettReport.Rows(0)("areadif"), Decimal)
                        End If
                        ' GetSaturationStability returns the visible stability text and reports
                        ' its verdict through this string, which then chooses the colour.
                        Dim stabComplianceApprox As String = ""
                        If Not dettReport.Rows(0).IsNull("Ipt") AndAlso Not dettReport.Rows(0).IsNull("SaturationTemperature") Then
                            If ipt > 0 Then
                                ' Format "###0.0" gives one decimal: an ipt of 12.34 prints as
                                ' "12.3". The line shows the raw IPT, the saturation value that
                                ' GetIPTSaturation derives from it, and the stability text for
                                ' fin_value and ipt. An ipt of 0 or below produces no line.
                                stabInfo = "IPT: " & Format(ipt, "###0.0") & " IPT SAT:" & Format(pr_dbFunctions.GetIPTSaturation(ipt), "###0.0") & " °C / " & pr_dbFunctions.GetSaturationStability(fin_value, ipt, stabComplianceApprox)

                                ' The verdict sets the background colour: STABILE green, RISCHIO
                                ' orange, INSTABILE red. Any other verdict, including an empty
                                ' one, drops the stability line completely instead of showing it
                                ' uncoloured.
                                Select Case stabComplianceApprox
                                    Case "STABILE"
                                        stabInfo = "<span style=""background-color:Green; color:White"">" & stabInfo & "</span>"
                                    Case "RISCHIO"
                                        stabInfo = "<span style=""background-color:Orange; color:White"">" & stabInfo & "</span>"
                                    Case "INSTABILE"
                                        stabInfo = "<span style=""background-color:Red; color:White"">" & stabInfo & "</span>"
                                    Case Else
                                        stabInfo = ""
                                End Select
                            End If
                        End If
                    ElseIf (aType = "MCL" OrElse aType = "DIT") Then
                    ElseIf aType = "MCC" Then
                        If Not dettReport.Rows(0).IsNull("SaturationTemperature") Then
                            fin_value = CType(dettReport.Rows(0)("SaturationTemperature"), Decimal)
                        End If
                    ElseIf aType = "FST" Then
                        If Not dettReport.Rows(0).IsNull("SaturationTemperature") Then
                            fin_value = CType(dettReport.Rows(0)("SaturationTemperature"), Decimal)
                        End If
                    End If
                    ' Three line breaks separate one analysis from the next. The first analysis
                    ' gets none because the body is still empty.
                    If bodyS > "" Then
                        bodyS += "<br><br><br>"
                    End If
                    ' The label language follows CurrentCulture, not CurrentUICulture. Only fr,
                    ' de, es, pt and it have their own blocks, and every other language gets the
                    ' English block at the end. All six blocks append the same fields in the same
                    ' order under the same conditions.
                    Dim langType As String = Thread.CurrentThread.CurrentCulture.TwoLetterISOLanguageName
                    If langType = "fr" Then
                        ' The heading stays in English in every language. The nested IIf maps IST,
                        ' SAT, FST, MCC, MCL and DIT to their titles, and any other type,
                        ' including "", becomes "Minicontact Analysis".
                        bodyS = bodyS +
                            IIf(aType = "IST", "ISTC-CHECK Analysis", IIf(aType = "SAT", "Saturation Analysis", IIf(aType = "FST", "Würdig Saturation", IIf(aType = "MCC", "Calcium Analysis", IIf(aType = "MCL", "Long Minicontact Analysis", IIf(aType = "DIT", "DIT Analysis", "Minicontact Analysis")))))) & "<br>" & vbCrLf
                        ' SaveTime is the second line of each analysis and is appended without a
                        ' null check.
                        bodyS = bodyS & dettReport.Rows(0)("SaveTime") & "<br>" & vbCrLf
                        If Not dettReport.Rows(0).IsNull("ProjectDescription") Then
                            bodyS = bodyS & "Project: " + dettReport.Rows(0)("ProjectDescription") & "<br>" & vbCrLf
                        End If
                        If Not dettReport.Rows(0).IsNull("Description") Then
                            bodyS = bodyS & "Échantillon: " + dettReport.Rows(0)("Description") & "<br>" & vbCrLf
                        End If
                        If Not dettReport.Rows(0).IsNull("SampleTypeDescription") Then
                            bodyS = bodyS & "Type d'échantillon: " + dettReport.Rows(0)("SampleTypeDescription") & "<br>" & vbCrLf
                        End If
                        If Not dettReport.Rows(0).IsNull("StartMeasure") Then
                            ' Start and end conductivity are printed as stored, with no rounding
                            ' or sign change.
                            bodyS = bodyS & "Conductivité départ (µS): " + CType(dettReport.Rows(0)("StartMeasure"), String) & "<br>" & vbCrLf
                        End If
                        If Not dettReport.Rows(0).IsNull("EndMeasure") Then
                            bodyS = bodyS & "Conductivité finale (µS): " + CType(dettReport.Rows(0)("EndMeasure"), String) & "<br>" & vbCrLf
                        End If
                        If Not dettReport.Rows(0).IsNull("Precipitation") Then
                            ' Precipitation is printed as an absolute value: a stored -37 appears
                            ' as 37.
                            bodyS = bodyS & "Précipitation finale (µS): " + CType(IIf(dettReport.Rows(0)("Precipitation") < 0, -dettReport.Rows(0)("Precipitation"), dettReport.Rows(0)("Precipitation")), String) & "<br>" & vbCrLf
                            ' This is a percentage of the start value with two decimals. For 37
                            ' and 1200: 37 * 100 / 1200 = 3.0833, times 100 is 308.33, CInt rounds
                            ' to 308, and dividing by 100 gives 3.08. The line is left out when
                            ' StartMeasure is null or zero.
                            If Not dettReport.Rows(0).IsNull("StartMeasure") AndAlso dettReport.Rows(0)("StartMeasure") <> 0 Then bodyS = bodyS & "Précipitation finale (%): " + CType(CInt(IIf(dettReport.Rows(0)("Precipitation") < 0, -dettReport.Rows(0)("Precipitation"), dettReport.Rows(0)("Precipitation")) * 100 / dettReport.Rows(0)("StartMeasure") * 100) / 100, String) & "<br>" & vbCrLf
                        End If
                        ' Only these two types get the time-point rows. Each row has a µS line
                        ' and, when StartMeasure is non-zero, a percentage line built the same way
                        ' as the final precipitation percentage.
                        If aType = "MCL" OrElse aType = "DIT" Then
                            ' Precipitation4, Precipitation24 and PrecipitationINF are read
                            ' without a null check. MCL and DIT rows need all three.
                            bodyS = bodyS & "Précipitation à 4h(µS): " + CType(IIf(dettReport.Rows(0)("Precipitation4") < 0, -dettReport.Rows(0)("Precipitation4"), dettReport.Rows(0)("Precipitation4")), String) & "<br>" & vbCrLf
                            ' With Precipitation4 = -24 and StartMeasure = 800: 24 * 100 / 800 =
                            ' 3, times 100 is 300, CInt gives 300, and dividing by 100 shows 3.
                            If Not dettReport.Rows(0).IsNull("StartMeasure") AndAlso dettReport.Rows(0)("StartMeasure") <> 0 Then bodyS = bodyS & "Précipitation à 4h(%): " + CType(CInt(IIf(dettReport.Rows(0)("Precipitation4") < 0, -dettReport.Rows(0)("Precipitation4"), dettReport.Rows(0)("Precipitation4")) * 100 / dettReport.Rows(0)("StartMeasure") * 100) / 100, String) & "<br>" & vbCrLf
                            bodyS = bodyS & "Précipitation à 24h(µS): " + CType(IIf(dettReport.Rows(0)("Precipitation24") < 0, -dettReport.Rows(0)("Precipitation24"), dettReport.Rows(0)("Precipitation24")), String) & "<br>" & vbCrLf
                            If Not dettReport.Rows(0).IsNull("StartMeasure") AndAlso dettReport.Rows(0)("StartMeasure") <> 0 Then bodyS = bodyS & "Précipitation à 24h(%): " + CType(CInt(IIf(dettReport.Rows(0)("Precipitation24") < 0, -dettReport.Rows(0)("Precipitation24"), dettReport.Rows(0)("Precipitation24")) * 100 / dettReport.Rows(0)("StartMeasure") * 100) / 100, String) & "<br>" & vbCrLf
                            bodyS = bodyS & "Précipitation à INF(µS): " + CType(IIf(dettReport.Rows(0)("PrecipitationINF") < 0, -dettReport.Rows(0)("PrecipitationINF"), dettReport.Rows(0)("PrecipitationINF")), String) & "<br>" & vbCrLf
                            If Not dettReport.Rows(0).IsNull("StartMeasure") AndAlso dettReport.Rows(0)("StartMeasure") <> 0 Then bodyS = bodyS & "Précipitation à INF(%): " + CType(CInt(IIf(dettReport.Rows(0)("PrecipitationINF") < 0, -dettReport.Rows(0)("PrecipitationINF"), dettReport.Rows(0)("PrecipitationINF")) * 100 / dettReport.Rows(0)("StartMeasure") * 100) / 100, String) & "<br>" & vbCrLf
                        End If

                        ' The temperature line appears only for SAT, MCC and FST rows that had a
                        ' non-null SaturationTemperature. CHECK ISS is nested inside it and also
                        ' needs the iss module enabled in RabInfo.
                        If fin_value <> -100 Then
                            bodyS = bodyS & "Température de saturation (°C): " + CType(fin_value, String) & "<br>" & vbCrLf
                            If RabInfo.IsModuleEnabled("iss") Then
                                bodyS = bodyS & "CHECK ISS: " + CType(areadif, String) & "<br>" & vbCrLf
                            End If
                        End If
                        ' Placed after the temperature so the coloured stability verdict follows
                        ' the value it refers to.
                        If stabInfo > "" Then
                            bodyS = bodyS & stabInfo & "<br>" & vbCrLf
                        End If
                        ' CorrectionFactor comes from the analysis row, not from the
                        ' correctionFactor variable that the configuration call fills.
                        If Not dettReport.Rows(0).IsNull("CorrectionFactor") Then
                            bodyS = bodyS & "Facteur de correction (%/°C): " + CType(dettReport.Rows(0)("CorrectionFactor"), String) & "<br>" & vbCrLf
                        End If
                        ' Zero or negative sample times are omitted, which also hides them when
                        ' the configuration lookup failed.
                        If tSamp > 0 Then
                            bodyS = bodyS & "Temps échantillon (Sec): " + CType(tSamp, String) & "<br>" & vbCrLf
                        End If
                        If tMaxSamp > 0 Then
                            bodyS = bodyS & "Temps Max (Sec): " + CType(tMaxSamp, String) & "<br>" & vbCrLf
                        End If
                        ' Appended even when empty, so an analysis without configuration still
                        ' gets a blank line here.
                        bodyS = bodyS & note & "<br>" & vbCrLf
                        If Not dettReport.Rows(0).IsNull("Note") Then
                            ' Free-text notes start on their own line under the "Notes:" label and
                            ' are inserted into the HTML as stored.
                            bodyS = bodyS + "Notes: " + "<br>" + dettReport.Rows(0)("Note") + "<br>" + vbCrLf
                        End If
                    ElseIf langType = "de" Then
                        ' German block. It matches the French one except that the INF figures are
                        ' labelled "Abnahme Maximal" and precipitation is called "Abnahme".
                        bodyS = bodyS +
                            IIf(aType = "IST", "ISTC-CHECK Analysis", IIf(aType = "SAT", "Saturation Analysis", IIf(aType = "FST", "Würdig Saturation", IIf(aType = "MCC", "Calcium Analysis", IIf(aType = "MCL", "Long Minicontact Analysis", IIf(aType = "DIT", "DIT Analysis", "Minicontact Analysis")))))) & "<br>" & vbCrLf
                        bodyS = bodyS & dettReport.Rows(0)("SaveTime") & "<br>" & vbCrLf
                        If Not dettReport.Rows(0).IsNull("ProjectDescription") Then
                            bodyS = bodyS & "Projekt: " + dettReport.Rows(0)("ProjectDescription") & "<br>" & vbCrLf
                        End If
                        If Not dettReport.Rows(0).IsNull("Description") Then
                            bodyS = bodyS & "Probe: " + dettReport.Rows(0)("Description") & "<br>" & vbCrLf
                        End If
                        If Not dettReport.Rows(0).IsNull("SampleTypeDescription") Then
                            bodyS = bodyS & "Probentyp: " + dettReport.Rows(0)("SampleTypeDescription") & "<br>" & vbCrLf
                        End If
                        If Not dettReport.Rows(0).IsNull("StartMeasure") Then
                            bodyS = bodyS & "Anfangs-Leitfähigkeit (µS): " + CType(dettReport.Rows(0)("StartMeasure"), String) & "<br>" & vbCrLf
                        End If
                        If Not dettReport.Rows(0).IsNull("EndMeasure") Then
                            bodyS = bodyS & "End-Leitfähigkeit (µS): " + CType(dettReport.Rows(0)("EndMeasure"), String) & "<br>" & vbCrLf
                        End If
                        If Not dettReport.Rows(0).IsNull("Precipitation") Then
                            bodyS = bodyS & "Gesamte Abnahme (µS): " + CType(IIf(dettReport.Rows(0)("Precipitation") < 0, -dettReport.Rows(0)("Precipitation"), dettReport.Rows(0)("Precipitation")), String) & "<br>" & vbCrLf
                            If Not dettReport.Rows(0).IsNull("StartMeasure") AndAlso dettReport.Rows(0)("StartMeasure") <> 0 Then bodyS = bodyS & "Gesamte Abnahme (%): " + CType(CInt(IIf(dettReport.Rows(0)("Precipitation") < 0, -dettReport.Rows(0)("Precipitation"), dettReport.Rows(0)("Precipitation")) * 100 / dettReport.Rows(0)("StartMeasure") * 100) / 100, String) & "<br>" & vbCrLf
                        End If
                        If aType = "MCL" OrElse aType = "DIT" Then
                            bodyS = bodyS & "Abnahme nach 4h(µS): " + CType(IIf(dettReport.Rows(0)("Precipitation4") < 0, -dettReport.Rows(0)("Precipitation4"), dettReport.Rows(0)("Precipitation4")), String) & "<br>" & vbCrLf
                            If Not dettReport.Rows(0).IsNull("StartMeasure") AndAlso dettReport.Rows(0)("StartMeasure") <> 0 Then bodyS = bodyS & "Abnahme nach 4h(%): " + CType(CInt(IIf(dettReport.Rows(0)("Precipitation4") < 0, -dettReport.Rows(0)("Precipitation4"), dettReport.Rows(0)("Precipitation4")) * 100 / dettReport.Rows(0)("StartMeasure") * 100) / 100, String) & "<br>" & vbCrLf
                            bodyS = bodyS & "Abnahme nach 24h(µS): " + CType(IIf(dettReport.Rows(0)("Precipitation24") < 0, -dettReport.Rows(0)("Precipitation24"), dettReport.Rows(0)("Precipitation24")), String) & "<br>" & vbCrLf
                            If Not dettReport.Rows(0).IsNull("StartMeasure") AndAlso dettReport.Rows(0)("StartMeasure") <> 0 Then bodyS = bodyS & "Abnahme nach 24h(%): " + CType(CInt(IIf(dettReport.Rows(0)("Precipitation24") < 0, -dettReport.Rows(0)("Precipitation24"), dettReport.Rows(0)("Precipitation24")) * 100 / dettReport.Rows(0)("StartMeasure") * 100) / 100, String) & "<br>" & vbCrLf
                            bodyS = bodyS & "Abnahme Maximal (µS): " + CType(IIf(dettReport.Rows(0)("PrecipitationINF") < 0, -dettReport.Rows(0)("PrecipitationINF"), dettReport.Rows(0)("PrecipitationINF")), String) & "<br>" & vbCrLf
                            If Not dettReport.Rows(0).IsNull("StartMeasure") AndAlso dettReport.Rows(0)("StartMeasure") <> 0 Then bodyS = bodyS & "Abnahme Maximal (%): " + CType(CInt(IIf(dettReport.Rows(0)("PrecipitationINF") < 0, -dettReport.Rows(0)("PrecipitationINF"), dettReport.Rows(0)("PrecipitationINF")) * 100 / dettReport.Rows(0)("StartMeasure") * 100) / 100, String) & "<br>" & vbCrLf
                        End If

                        If fin_value <> -100 Then
                            ' Same rule as the French block: shown only when fin_value is no
                            ' longer the -100 marker.
                            bodyS = bodyS & "Sättigungstemperatur (°C): " + CType(fin_value, String) & "<br>" & vbCrLf
                            If RabInfo.IsModuleEnabled("iss") Then
                                bodyS = bodyS & "CHECK ISS: " + CType(areadif, String) & "<br>" & vbCrLf
                            End If
                        End If
                        If stabInfo > "" Then
                            bodyS = bodyS & stabInfo & "<br>" & vbCrLf
                        End If
                        If Not dettReport.Rows(0).IsNull("CorrectionFactor") Then
                            bodyS = bodyS & "Korrekturfaktor (%/°C): " + CType(dettReport.Rows(0)("CorrectionFactor"), String) & "<br>" & vbCrLf
                        End If
                        If tSamp > 0 Then
                            bodyS = bodyS & "Probenzeit (Sek): " + CType(tSamp, String) & "<br>" & vbCrLf
                        End If
                        If tMaxSamp > 0 Then
                            bodyS = bodyS & "Maximale Zeit (Sek): " + CType(tMaxSamp, String) & "<br>" & vbCrLf
                        End If
                        bodyS = bodyS & note & "<br>" & vbCrLf
                        If Not dettReport.Rows(0).IsNull("Note") Then
                            bodyS = bodyS + "Notes: " + "<br>" + dettReport.Rows(0)("Note") + "<br>" + vbCrLf
                        End If
                    ElseIf langType = "es" Then
                        ' Spanish block, with the same fields, conditions and order as the others.
                        ' Its notes label is "Notas".
                        bodyS = bodyS +
                           IIf(aType = "IST", "ISTC-CHECK Analysis", IIf(aType = "SAT", "Saturation Analysis", IIf(aType = "FST", "Würdig Saturation", IIf(aType = "MCC", "Calcium Analysis", IIf(aType = "MCL", "Long Minicontact Analysis", IIf(aType = "DIT", "DIT Analysis", "Minicontact Analysis")))))) & "<br>" & vbCrLf
                        bodyS = bodyS & dettReport.Rows(0)("SaveTime") & "<br>" & vbCrLf
                        If Not dettReport.Rows(0).IsNull("ProjectDescription") Then
                            bodyS = bodyS & "Proyecto: " + dettReport.Rows(0)("ProjectDescription") & "<br>" & vbCrLf
                        End If
                        If Not dettReport.Rows(0).IsNull("Description") Then
                            bodyS = bodyS & "Muestra: " + dettReport.Rows(0)("Description") & "<br>" & vbCrLf
                        End If
                        If Not dettReport.Rows(0).IsNull("SampleTypeDescription") Then
                            bodyS = bodyS & "Tipo de muestra: " + dettReport.Rows(0)("SampleTypeDescription") & "<br>" & vbCrLf
                        End If
                        If Not dettReport.Rows(0).IsNull("StartMeasure") Then
                            bodyS = bodyS & "Condutividad Inicial (µS): " + CType(dettReport.Rows(0)("StartMeasure"), String) & "<br>" & vbCrLf
                        End If
                        If Not dettReport.Rows(0).IsNull("EndMeasure") Then
                            bodyS = bodyS & "Condutividad Final (µS): " + CType(dettReport.Rows(0)("EndMeasure"), String) & "<br>" & vbCrLf
                        End If
                        If Not dettReport.Rows(0).IsNull("Precipitation") Then
                            bodyS = bodyS & "Precipitación Final (µS): " + CType(IIf(dettReport.Rows(0)("Precipitation") < 0, -dettReport.Rows(0)("Precipitation"), dettReport.Rows(0)("Precipitation")), String) & "<br>" & vbCrLf
                            If Not dettReport.Rows(0).IsNull("StartMeasure") AndAlso dettReport.Rows(0)("StartMeasure") <> 0 Then bodyS = bodyS & "Precipitación Final (%): " + CType(CInt(IIf(dettReport.Rows(0)("Precipitation") < 0, -dettReport.Rows(0)("Precipitation"), dettReport.Rows(0)("Precipitation")) * 100 / dettReport.Rows(0)("StartMeasure") * 100) / 100, String) & "<br>" & vbCrLf
                        End If
                        If aType = "MCL" OrElse aType = "DIT" Then
                            bodyS = bodyS & "Precipitación a las 4h(µS): " + CType(IIf(dettReport.Rows(0)("Precipitation4") < 0, -dettReport.Rows(0)("Precipitation4"), dettReport.Rows(0)("Precipitation4")), String) & "<br>" & vbCrLf
                            If Not dettReport.Rows(0).IsNull("StartMeasure") AndAlso dettReport.Rows(0)("StartMeasure") <> 0 Then bodyS = bodyS & "Precipitación a las 4h(%): " + CType(CInt(IIf(dettReport.Rows(0)("Precipitation4") < 0, -dettReport.Rows(0)("Precipitation4"), dettReport.Rows(0)("Precipitation4")) * 100 / dettReport.Rows(0)("StartMeasure") * 100) / 100, String) & "<br>" & vbCrLf
                            bodyS = bodyS & "Precipitación a las 24h(µS): " + CType(IIf(dettReport.Rows(0)("Precipitation24") < 0, -dettReport.Rows(0)("Precipitation24"), dettReport.Rows(0)("Precipitation24")), String) & "<br>" & vbCrLf
                            If Not dettReport.Rows(0).IsNull("StartMeasure") AndAlso dettReport.Rows(0)("StartMeasure") <> 0 Then bodyS = bodyS & "Precipitación a las 24h(%): " + CType(CInt(IIf(dettReport.Rows(0)("Precipitation24") < 0, -dettReport.Rows(0)("Precipitation24"), dettReport.Rows(0)("Precipitation24")) * 100 / dettReport.Rows(0)("StartMeasure") * 100) / 100, String) & "<br>" & vbCrLf
                            bodyS = bodyS & "Precipitación al INF(µS): " + CType(IIf(dettReport.Rows(0)("PrecipitationINF") < 0, -dettReport.Rows(0)("PrecipitationINF"), dettReport.Rows(0)("PrecipitationINF")), String) & "<br>" & vbCrLf
                            If Not dettReport.Rows(0).IsNull("StartMeasure") AndAlso dettReport.Rows(0)("StartMeasure") <> 0 Then bodyS = bodyS & "Precipitación al INF(%): " + CType(CInt(IIf(dettReport.Rows(0)("PrecipitationINF") < 0, -dettReport.Rows(0)("PrecipitationINF"), dettReport.Rows(0)("PrecipitationINF")) * 100 / dettReport.Rows(0)("StartMeasure") * 100) / 100, String) & "<br>" & vbCrLf
                        End If
                        ' The temperature and CHECK ISS lines follow the same conditions as in the
                        ' other language blocks.
                        If fin_value <> -100 Then
                            bodyS = bodyS & "Temperatura de Saturación (°C): " + CType(fin_value, String) & "<br>" & vbCrLf
                            If RabInfo.IsModuleEnabled("iss") Then
                                bodyS = bodyS & "CHECK ISS: " + CType(areadif, String) & "<br>" & vbCrLf
                            End If
                        End If
                        If stabInfo > "" Then
                            bodyS = bodyS & stabInfo & "<br>" & vbCrLf
                        End If
                        If Not dettReport.Rows(0).IsNull("CorrectionFactor") Then
                            bodyS = bodyS & "Factor de corrección (%/°C): " + CType(dettReport.Rows(0)("CorrectionFactor"), String) & "<br>" & vbCrLf
                        End If
                        If tSamp > 0 Then
                            bodyS = bodyS & "Tiempo de muestra (Seg): " + CType(tSamp, String) & "<br>" & vbCrLf
                        End If
                        If tMaxSamp > 0 Then
                            bodyS = bodyS & "Tiempo máximo (Seg): " + CType(tMaxSamp, String) & "<br>" & vbCrLf
                        End If
                        bodyS = bodyS & note & "<br>" & vbCrLf
                        If Not dettReport.Rows(0).IsNull("Note") Then
                            bodyS = bodyS + "Notas: " + "<br>" + dettReport.Rows(0)("Note") + "<br>" + vbCrLf
                        End If
                    ElseIf langType = "pt" Then
                        ' Portuguese block. Its project label reads "Projectado" and its notes
                        ' label "Notas". Everything else matches the other blocks.
                        bodyS = bodyS +
                            IIf(aType = "IST", "ISTC-CHECK Analysis", IIf(aType = "SAT", "Saturation Analysis", IIf(aType = "FST", "Würdig Saturation", IIf(aType = "MCC", "Calcium Analysis", IIf(aType = "MCL", "Long Minicontact Analysis", IIf(aType = "DIT", "DIT Analysis", "Minicontact Analysis")))))) & "<br>" & vbCrLf
                        bodyS = bodyS & dettReport.Rows(0)("SaveTime") & "<br>" & vbCrLf
                        If Not dettReport.Rows(0).IsNull("ProjectDescription") Then
                            bodyS = bodyS & "Projectado: " + dettReport.Rows(0)("ProjectDescription") & "<br>" & vbCrLf
                        End If
                        If Not dettReport.Rows(0).IsNull("Description") Then
                            bodyS = bodyS & "Amostra: " + dettReport.Rows(0)("Description") & "<br>" & vbCrLf
                        End If
                        If Not dettReport.Rows(0).IsNull("SampleTypeDescription") Then
                            bodyS = bodyS & "Tipo de Amostra: " + dettReport.Rows(0)("SampleTypeDescription") & "<br>" & vbCrLf
                        End If
                        If Not dettReport.Rows(0).IsNull("StartMeasure") Then
                            bodyS = bodyS & "Condutividade Inicial (µS): " + CType(dettReport.Rows(0)("StartMeasure"), String) & "<br>" & vbCrLf
                        End If
                        If Not dettReport.Rows(0).IsNull("EndMeasure") Then
                            bodyS = bodyS & "Condutividade Final (µS): " + CType(dettReport.Rows(0)("EndMeasure"), String) & "<br>" & vbCrLf
                        End If
                        If Not dettReport.Rows(0).IsNull("Precipitation") Then
                            bodyS = bodyS & "Precipitação Final (µS): " + CType(IIf(dettReport.Rows(0)("Precipitation") < 0, -dettReport.Rows(0)("Precipitation"), dettReport.Rows(0)("Precipitation")), String) & "<br>" & vbCrLf
                            If Not dettReport.Rows(0).IsNull("StartMeasure") AndAlso dettReport.Rows(0)("StartMeasure") <> 0 Then bodyS = bodyS & "Precipitação Final (%): " + CType(CInt(IIf(dettReport.Rows(0)("Precipitation") < 0, -dettReport.Rows(0)("Precipitation"), dettReport.Rows(0)("Precipitation")) * 100 / dettReport.Rows(0)("StartMeasure") * 100) / 100, String) & "<br>" & vbCrLf
                        End If
                        If aType = "MCL" OrElse aType = "DIT" Then
                            bodyS = bodyS & "Precipitação ao fim de 4h(µS): " + CType(IIf(dettReport.Rows(0)("Precipitation4") < 0, -dettReport.Rows(0)("Precipitation4"), dettReport.Rows(0)("Precipitation4")), String) & "<br>" & vbCrLf
                            If Not dettReport.Rows(0).IsNull("StartMeasure") AndAlso dettReport.Rows(0)("StartMeasure") <> 0 Then bodyS = bodyS & "Precipitação ao fim de 4h(%): " + CType(CInt(IIf(dettReport.Rows(0)("Precipitation4") < 0, -dettReport.Rows(0)("Precipitation4"), dettReport.Rows(0)("Precipitation4")) * 100 / dettReport.Rows(0)("StartMeasure") * 100) / 100, String) & "<br>" & vbCrLf
                            bodyS = bodyS & "Precipitação ao fim de 24h(µS): " + CType(IIf(dettReport.Rows(0)("Precipitation24") < 0, -dettReport.Rows(0)("Precipitation24"), dettReport.Rows(0)("Precipitation24")), String) & "<br>" & vbCrLf
                            If Not dettReport.Rows(0).IsNull("StartMeasure") AndAlso dettReport.Rows(0)("StartMeasure") <> 0 Then bodyS = bodyS & "Precipitação ao fim de 24h(%): " + CType(CInt(IIf(dettReport.Rows(0)("Precipitation24") < 0, -dettReport.Rows(0)("Precipitation24"), dettReport.Rows(0)("Precipitation24")) * 100 / dettReport.Rows(0)("StartMeasure") * 100) / 100, String) & "<br>" & vbCrLf
                            bodyS = bodyS & "Precipitação em INF(µS): " + CType(IIf(dettReport.Rows(0)("PrecipitationINF") < 0, -dettReport.Rows(0)("PrecipitationINF"), dettReport.Rows(0)("PrecipitationINF")), String) & "<br>" & vbCrLf
                            If Not dettReport.Rows(0).IsNull("StartMeasure") AndAlso dettReport.Rows(0)("StartMeasure") <> 0 Then bodyS = bodyS & "Precipitação em INF(%): " + CType(CInt(IIf(dettReport.Rows(0)("PrecipitationINF") < 0, -dettReport.Rows(0)("PrecipitationINF"), dettReport.Rows(0)("PrecipitationINF")) * 100 / dettReport.Rows(0)("StartMeasure") * 100) / 100, String) & "<br>" & vbCrLf
                        End If
                        If fin_value <> -100 Then
                            bodyS = bodyS & "Temperatura de Saturação (°C): " + CType(fin_value, String) & "<br>" & vbCrLf
                            If RabInfo.IsModuleEnabled("iss") Then
                                bodyS = bodyS & "CHECK ISS: " + CType(areadif, String) & "<br>" & vbCrLf
                            End If
                        End If
                        If stabInfo > "" Then
                            bodyS = bodyS & stabInfo & "<br>" & vbCrLf
                        End If
                        If Not dettReport.Rows(0).IsNull("CorrectionFactor") Then
                            bodyS = bodyS & "Factor de correcção (%/°C): " + CType(dettReport.Rows(0)("CorrectionFactor"), String) & "<br>" & vbCrLf
                        End If
                        If tSamp > 0 Then
                            bodyS = bodyS & "Tempo da amostra (segundos): " + CType(tSamp, String) & "<br>" & vbCrLf
                        End If
                        If tMaxSamp > 0 Then
                            bodyS = bodyS & "Tempo máximo (segundos): " + CType(tMaxSamp, String) & "<br>" & vbCrLf
                        End If
                        bodyS = bodyS & note & "<br>" & vbCrLf
                        If Not dettReport.Rows(0).IsNull("Note") Then
                            bodyS = bodyS + "Notas: " + "<br>" + dettReport.Rows(0)("Note") + "<br>" + vbCrLf
                        End If
                    ElseIf langType = "it" Then
                        ' Italian block, identical in structure to the others. Its notes label is
                        ' "Note".
                        bodyS = bodyS +
                            IIf(aType = "IST", "ISTC-CHECK Analysis", IIf(aType = "SAT", "Saturation Analysis", IIf(aType = "FST", "Würdig Saturation", IIf(aType = "MCC", "Calcium Analysis", IIf(aType = "MCL", "Long Minicontact Analysis", IIf(aType = "DIT", "DIT Analysis", "Minicontact Analysis")))))) & "<br>" & vbCrLf
                        bodyS = bodyS & dettReport.Rows(0)("SaveTime") & "<br>" & vbCrLf
                        If Not dettReport.Rows(0).IsNull("ProjectDescription") Then
                            bodyS = bodyS & "Progetto: " + dettReport.Rows(0)("ProjectDescription") & "<br>" & vbCrLf
                        End If
                        If Not dettReport.Rows(0).IsNull("Description") Then
                            bodyS = bodyS & "Campione: " + dettReport.Rows(0)("Description") & "<br>" & vbCrLf
                        End If
                        If Not dettReport.Rows(0).IsNull("SampleTypeDescription") Then
                            bodyS = bodyS & "Tipo di campione: " + dettReport.Rows(0)("SampleTypeDescription") & "<br>" & vbCrLf
                        End If
                        If Not dettReport.Rows(0).IsNull("StartMeasure") Then
                            bodyS = bodyS & "Conduttività Iniziale (µS): " + CType(dettReport.Rows(0)("StartMeasure"), String) & "<br>" & vbCrLf
                        End If
                        If Not dettReport.Rows(0).IsNull("EndMeasure") Then
                            bodyS = bodyS & "Conduttività Finale (µS): " + CType(dettReport.Rows(0)("EndMeasure"), String) & "<br>" & vbCrLf
                        End If
                        If Not dettReport.Rows(0).IsNull("Precipitation") Then
                            ' This label contains a double space before the unit, which appears as
                            ' written in the HTML source.
                            bodyS = bodyS & "Precipitazione finale  (µS): " + CType(IIf(dettReport.Rows(0)("Precipitation") < 0, -dettReport.Rows(0)("Precipitation"), dettReport.Rows(0)("Precipitation")), String) & "<br>" & vbCrLf
                            If Not dettReport.Rows(0).IsNull("StartMeasure") AndAlso dettReport.Rows(0)("StartMeasure") <> 0 Then bodyS = bodyS & "Precipitazione finale (%): " + CType(CInt(IIf(dettReport.Rows(0)("Precipitation") < 0, -dettReport.Rows(0)("Precipitation"), dettReport.Rows(0)("Precipitation")) * 100 / dettReport.Rows(0)("StartMeasure") * 100) / 100, String) & "<br>" & vbCrLf
                        End If
                        If aType = "MCL" OrElse aType = "DIT" Then
                            bodyS = bodyS & "Precipitazione a 4h(µS): " + CType(IIf(dettReport.Rows(0)("Precipitation4") < 0, -dettReport.Rows(0)("Precipitation4"), dettReport.Rows(0)("Precipitation4")), String) & "<br>" & vbCrLf
                            If Not dettReport.Rows(0).IsNull("StartMeasure") AndAlso dettReport.Rows(0)("StartMeasure") <> 0 Then bodyS = bodyS & "Precipitazione a 4h(%): " + CType(CInt(IIf(dettReport.Rows(0)("Precipitation4") < 0, -dettReport.Rows(0)("Precipitation4"), dettReport.Rows(0)("Precipitation4")) * 100 / dettReport.Rows(0)("StartMeasure") * 100) / 100, String) & "<br>" & vbCrLf
                            bodyS = bodyS & "Precipitazione a 24h(µS): " + CType(IIf(dettReport.Rows(0)("Precipitation24") < 0, -dettReport.Rows(0)("Precipitation24"), dettReport.Rows(0)("Precipitation24")), String) & "<br>" & vbCrLf
                            If Not dettReport.Rows(0).IsNull("StartMeasure") AndAlso dettReport.Rows(0)("StartMeasure") <> 0 Then bodyS = bodyS & "Precipitazione a 24h(%): " + CType(CInt(IIf(dettReport.Rows(0)("Precipitation24") < 0, -dettReport.Rows(0)("Precipitation24"), dettReport.Rows(0)("Precipitation24")) * 100 / dettReport.Rows(0)("StartMeasure") * 100) / 100, String) & "<br>" & vbCrLf
                            bodyS = bodyS & "Precipitazione a INF(µS): " + CType(IIf(dettReport.Rows(0)("PrecipitationINF") < 0, -dettReport.Rows(0)("PrecipitationINF"), dettReport.Rows(0)("PrecipitationINF")), String) & "<br>" & vbCrLf
                            If Not dettReport.Rows(0).IsNull("StartMeasure") AndAlso dettReport.Rows(0)("StartMeasure") <> 0 Then bodyS = bodyS & "Precipitazione a INF(%): " + CType(CInt(IIf(dettReport.Rows(0)("PrecipitationINF") < 0, -dettReport.Rows(0)("PrecipitationINF"), dettReport.Rows(0)("PrecipitationINF")) * 100 / dettReport.Rows(0)("StartMeasure") * 100) / 100, String) & "<br>" & vbCrLf
                        End If
                        If fin_value <> -100 Then
                            bodyS = bodyS & "Temperatura di saturazione (°C): " + CType(fin_value, String) & "<br>" & vbCrLf
                            If RabInfo.IsModuleEnabled("iss") Then
                                bodyS = bodyS & "CHECK ISS: " + CType(areadif, String) & "<br>" & vbCrLf
                            End If
                        End If
                        If stabInfo > "" Then
                            bodyS = bodyS & stabInfo & "<br>" & vbCrLf
                        End If
                        If Not dettReport.Rows(0).IsNull("CorrectionFactor") Then
                            bodyS = bodyS & "Fattore di correzione (%/°C): " + CType(dettReport.Rows(0)("CorrectionFactor"), String) & "<br>" & vbCrLf
                        End If
                        If tSamp > 0 Then
                            bodyS = bodyS & "Tempo di campionamento (Sec): " + CType(tSamp, String) & "<br>" & vbCrLf
                        End If
                        If tMaxSamp > 0 Then
                            bodyS = bodyS & "Tempo Massimo (Sec): " + CType(tMaxSamp, String) & "<br>" & vbCrLf
                        End If
                        bodyS = bodyS & note & "<br>" & vbCrLf
                        If Not dettReport.Rows(0).IsNull("Note") Then
                            bodyS = bodyS + "Note: " + "<br>" + dettReport.Rows(0)("Note") + "<br>" + vbCrLf
                        End If
                    Else
                        ' Fallback for every culture not listed above, including English itself,
                        ' so adding a language means adding another ElseIf before this Else.
                        bodyS = bodyS +
                            IIf(aType = "IST", "ISTC-CHECK Analysis", IIf(aType = "SAT", "Saturation Analysis", IIf(aType = "FST", "Würdig Saturation", IIf(aType = "MCC", "Calcium Analysis", IIf(aType = "MCL", "Long Minicontact Analysis", IIf(aType = "DIT", "DIT Analysis", "Minicontact Analysis")))))) & "<br>" & vbCrLf
                        bodyS = bodyS & dettReport.Rows(0)("SaveTime") & "<br>" & vbCrLf
                        If Not dettReport.Rows(0).IsNull("ProjectDescription") Then
                            bodyS = bodyS & "Project: " + dettReport.Rows(0)("ProjectDescription") & "<br>" & vbCrLf
                        End If
                        If Not dettReport.Rows(0).IsNull("Description") Then
                            bodyS = bodyS & "Sample: " + dettReport.Rows(0)("Description") & "<br>" & vbCrLf
                        End If
                        If Not dettReport.Rows(0).IsNull("SampleTypeDescription") Then
                            bodyS = bodyS & "Sample Type: " + dettReport.Rows(0)("SampleTypeDescription") & "<br>" & vbCrLf
                        End If
                        If Not dettReport.Rows(0).IsNull("StartMeasure") Then
                            bodyS = bodyS & "Start conductivity (µS): " + CType(dettReport.Rows(0)("StartMeasure"), String) & "<br>" & vbCrLf
                        End If
                        If Not dettReport.Rows(0).IsNull("EndMeasure") Then
                            bodyS = bodyS & "End conductivity (µS): " + CType(dettReport.Rows(0)("EndMeasure"), String) & "<br>" & vbCrLf
                        End If
                        If Not dettReport.Rows(0).IsNull("Precipitation") Then
                            bodyS = bodyS & "Final precipitation (µS): " + CType(IIf(dettReport.Rows(0)("Precipitation") < 0, -dettReport.Rows(0)("Precipitation"), dettReport.Rows(0)("Precipitation")), String) & "<br>" & vbCrLf
                            If Not dettReport.Rows(0).IsNull("StartMeasure") AndAlso dettReport.Rows(0)("StartMeasure") <> 0 Then bodyS = bodyS & "Final precipitation (%): " + CType(CInt(IIf(dettReport.Rows(0)("Precipitation") < 0, -dettReport.Rows(0)("Precipitation"), dettReport.Rows(0)("Precipitation")) * 100 / dettReport.Rows(0)("StartMeasure") * 100) / 100, String) & "<br>" & vbCrLf
                        End If
                        ' The English labels for the 4h, 24h and INF figures. Like every other
                        ' block, they read the three columns without a null check.
                        If aType = "MCL" OrElse aType = "DIT" Then
                            bodyS = bodyS & "Precipitation at 4h(µS): " + CType(IIf(dettReport.Rows(0)("Precipitation4") < 0, -dettReport.Rows(0)("Precipitation4"), dettReport.Rows(0)("Precipitation4")), String) & "<br>" & vbCrLf
                            If Not dettReport.Rows(0).IsNull("StartMeasure") AndAlso dettReport.Rows(0)("StartMeasure") <> 0 Then bodyS = bodyS & "Precipitation at 4h(%): " + CType(CInt(IIf(dettReport.Rows(0)("Precipitation4") < 0, -dettReport.Rows(0)("Precipitation4"), dettReport.Rows(0)("Precipitation4")) * 100 / dettReport.Rows(0)("StartMeasure") * 100) / 100, String) & "<br>" & vbCrLf
                            bodyS = bodyS & "Precipitation at 24h(µS): " + CType(IIf(dettReport.Rows(0)("Precipitation24") < 0, -dettReport.Rows(0)("Precipitation24"), dettReport.Rows(0)("Precipitation24")), String) & "<br>" & vbCrLf
                            If Not dettReport.Rows(0).IsNull("StartMeasure") AndAlso dettReport.Rows(0)("StartMeasure") <> 0 Then bodyS = bodyS & "Precipitation at 24h(%): " + CType(CInt(IIf(dettReport.Rows(0)("Precipitation24") < 0, -dettReport.Rows(0)("Precipitation24"), dettReport.Rows(0)("Precipitation24")) * 100 / dettReport.Rows(0)("StartMeasure") * 100) / 100, String) & "<br>" & vbCrLf
                            bodyS = bodyS & "Precipitation at INF(µS): " + CType(IIf(dettReport.Rows(0)("PrecipitationINF") < 0, -dettReport.Rows(0)("PrecipitationINF"), dettReport.Rows(0)("PrecipitationINF")), String) & "<br>" & vbCrLf
                            If Not dettReport.Rows(0).IsNull("StartMeasure") AndAlso dettReport.Rows(0)("StartMeasure") <> 0 Then bodyS = bodyS & "Precipitation at INF(%): " + CType(CInt(IIf(dettReport.Rows(0)("PrecipitationINF") < 0, -dettReport.Rows(0)("PrecipitationINF"), dettReport.Rows(0)("PrecipitationINF")) * 100 / dettReport.Rows(0)("StartMeasure") * 100) / 100, String) & "<br>" & vbCrLf
                        End If
                        ' The saturation temperature is printed as the Decimal converted to text,
                        ' with no fixed number of decimals.
                        If fin_value <> -100 Then
                            bodyS = bodyS & "Saturation Temperature (°C): " + CType(fin_value, String) & "<br>" & vbCrLf
                            If RabInfo.IsModuleEnabled("iss") Then
                                bodyS = bodyS & "CHECK ISS: " + CType(areadif, String) & "<br>" & vbCrLf
                            End If
                        End If
                        If stabInfo > "" Then
                            bodyS = bodyS & stabInfo & "<br>" & vbCrLf
                        End If
                        If Not dettReport.Rows(0).IsNull("CorrectionFactor") Then
                            bodyS = bodyS & "Correction Factor (%/°C): " + CType(dettReport.Rows(0)("CorrectionFactor"), String) & "<br>" & vbCrLf
                        End If
                        If tSamp > 0 Then
                            bodyS = bodyS & "Sample Time (Sec): " + CType(tSamp, String) & "<br>" & vbCrLf
                        End If
                        If tMaxSamp > 0 Then
                            bodyS = bodyS & "Max Time (Sec): " + CType(tMaxSamp, String) & "<br>" & vbCrLf
                        End If
                        ' The configuration note (serial and firmware) comes just before the
                        ' user's notes in every language.
                        bodyS = bodyS & note & "<br>" & vbCrLf
                        If Not dettReport.Rows(0).IsNull("Note") Then
                            bodyS = bodyS + "Notes: " + "<br>" + dettReport.Rows(0)("Note") + "<br>" + vbCrLf
                        End If
                    End If
                    ' The first analysis found names the subject after its Description, with \ and
                    ' / turned into _. Any later analysis replaces that with the generic subject.
                    ' A null Description gives an empty name after "Report ".
                    If indEmail = "" Then
                        indEmail = "Report " & Replace(Replace(dettReport.Rows(0)("Description").ToString(), "\", "_"), "/", "_")
                    Else
                        indEmail = "CheckStab Report"
                    End If
                End If
            Next


            ' No e-mail is sent when no id produced a row. A PDF written above then stays on disk
            ' without being sent.
            If bodyS > "" Then
                ' The accumulated fragments already contain HTML spans and br tags. Wrapping them
                ' in html and body tags completes a minimal document for the message.
                bodyS = "<html><body>" & vbCrLf & bodyS            ' invio email
                bodyS = bodyS & "</body></html>" & vbCrLf

                ' Each address gets its own message with the same subject, body and attachment
                ' array. pr_smtpemail is passed twice and the trimmed address is passed twice,
                ' followed by the SMTP server, login, password, port and SSL settings held by the
                ' form.
                For Each item In arEmailTo
                    ' Trim removes spaces around addresses. An entry that is empty after trimming
                    ' sends nothing.
                    If Trim(item) > "" Then
                        SendEmail(indEmail, bodyS, pathPDF, pr_smtpemail, pr_smtpemail, Trim(item), Trim(item), pr_smtpserver, pr_smtplogin, pr_smtppwd, pr_smtpport, pr_smtpssl)
                    End If
                Next

            End If
        End If
    End Sub

#End Region

End Class
