Imports System.Data.SqlClient
Imports System.IO
Imports Telerik.WinControls
Imports Telerik.WinControls.UI
Imports Telerik.WinControls.UI.Docking
Imports Telerik.WinControls.Data
Imports daBaseServiceObjects

Imports System.Drawing
Imports System.Drawing.Printing

Partial Public Class rfProjects2
    Inherits Telerik.WinControls.UI.RadForm

    ''' <summary>
    ''' Builds one HTML body covering every analysis shown in the graph. When pSendPDF is set, it
    ''' first renders the displayed graph to a PDF on the desktop. It then sends one message to each
    ''' address in the semicolon-separated pEmailTo.
    ''' </summary>
    Private Sub prs_sendEmail(ByVal pEmailTo As String, Optional ByVal pSendPDF As Boolean = True)
        ' After the split each element is one recipient exactly as typed, surrounding spaces
        ' included; empty pieces from doubled or trailing semicolons stay in the array and are
        ' only filtered out when the messages are sent.
        Dim aEmailStrings() As String
        ' Starts empty, and whether it is still empty tells the loop below if an analysis has
        ' already contributed a title.
        Dim sEmailTitle As String
        ' The whole HTML body is built by appending to this one string, analysis after analysis,
        ' and it is wrapped in html and body tags only once all analyses are in.
        Dim sEmailBody As String
        ' Refilled for each analysis id in the loop; only its first row is ever read.
        Dim dtAnalysis As DataTable
        ' In Visual Basic the 0 is the upper bound, so the array has exactly one slot, index 0,
        ' which later holds the folder path and then the full PDF path.
        Dim aAttachments(0) As String
        ' Filled from the graph control once and read twice, first for the report parameters and
        ' then by the body loop.
        Dim aAnalysisIds As ArrayList

        ' Visual Basic treats Nothing as equal to "", so a null list also leaves here without
        ' making a PDF or sending anything.
        If pEmailTo = "" Then
            Exit Sub
        End If


        'divide la stringa delle mail
        aEmailStrings = pEmailTo.Split(";")


        ' Both strings are emptied again just before the loop, so nothing done during the PDF step
        ' reaches the title or the body.
        sEmailBody = ""
        sEmailTitle = ""

        ' The same id list feeds the report and the e-mail body, so the attachment and the text
        ' cover the same analyses, in the list's order.
        aAnalysisIds = udgGrafico.AnalysisIds

        ' The attachment array always holds exactly one entry. It stays an empty string when no
        ' PDF is made and is passed to SendEmail as it is.
        aAttachments(0) = ""

        ' The PDF is written before any analysis is read. It is left on the desktop even when no
        ' body is built and nothing is sent, because this method never deletes it.
        If pSendPDF Then
        ' crea il pdf del grafico attualmente visualizzato
            Dim sDisplayMode As String

            ' The report source wraps a report object created in memory, which lets the parameters
            ' below be attached to it before rendering.
            Dim rp As Telerik.Reporting.InstanceReportSource = New Telerik.Reporting.InstanceReportSource()
            ' A new report instance is made on every call, so the page settings assigned to it
            ' further down do not carry over to a later send.
            rp.ReportDocument = New repAnalysis2()
            ' The ArrayList is handed to the report under the name Ids; the body loop later walks
            ' the same variable.
            rp.Parameters.Add(New Telerik.Reporting.Parameter("Ids", aAnalysisIds))
            ' The sample type id is read from the graph control and reaches the report as typId.
            rp.Parameters.Add(New Telerik.Reporting.Parameter("typId", udgGrafico.SampleTypeId))
            ' In percentage mode MCO is handed to the report as MCP and REL as REP; every other
            ' display mode goes through unchanged.
            sDisplayMode = udgGrafico.DisplayMode()
            ' The renaming applies only while the graph is in percentage mode. Example: a display
            ' mode of MCO reaches the report as MCP when percentage mode is on, and as MCO when it
            ' is off.
            If udgGrafico.PercentageMode Then
                If sDisplayMode = "MCO" Then sDisplayMode = "MCP"
                If sDisplayMode = "REL" Then sDisplayMode = "REP"
            End If
            ' The report receives the possibly renamed mode, not the raw value read from the
            ' control.
            rp.Parameters.Add(New Telerik.Reporting.Parameter("DisplayType", sDisplayMode))
            ' The forecast flag is copied from the graph control so the PDF shows or hides the
            ' forecast as the screen does.
            rp.Parameters.Add(New Telerik.Reporting.Parameter("DisplayForecast", udgGrafico.DisplayForecast))
            ' Automatic scaling is read separately for X and Y, so one axis can be automatic in
            ' the PDF while the other is not.
            rp.Parameters.Add(New Telerik.Reporting.Parameter("AutomaticX", udgGrafico.AutomaticScaleX))
            rp.Parameters.Add(New Telerik.Reporting.Parameter("AutomaticY", udgGrafico.AutomaticScaleY))
            ' Extrapolation and details are fixed here rather than taken from the screen.
            rp.Parameters.Add(New Telerik.Reporting.Parameter("Extrapolation", ""))
            rp.Parameters.Add(New Telerik.Reporting.Parameter("DisplayDetails", False))
            ' pr_filterPointsCount is a form field, not a graph property, and is passed with
            ' whatever value it holds at the moment of sending.
            rp.Parameters.Add(New Telerik.Reporting.Parameter("FilterPointsCount", pr_filterPointsCount))
            ' The legend position and the other graph options come from the chart on screen, so
            ' the PDF shows the graph as it is currently displayed.
            rp.Parameters.Add(New Telerik.Reporting.Parameter("LegendPosition", udgGrafico.ugGraphic.rchGraphic.Legend.Appearance.Position.AlignedPosition))
            ' CreateDirectory also makes the ValdaVo folder when it is missing.
            aAttachments(0) = System.IO.Path.Combine(My.Computer.FileSystem.SpecialDirectories.Desktop, "ValdaVo\emails")
            ' At this point the attachment slot holds only the folder path; the file name is
            ' appended to it after rendering.
            If Not System.IO.Directory.Exists(aAttachments(0)) Then
                System.IO.Directory.CreateDirectory(aAttachments(0))
            End If

            ' Rendering is done in memory: the processor returns the finished document as bytes,
            ' and this method writes them to disk itself.
            Dim reportProcessor As New Telerik.Reporting.Processing.ReportProcessor()
            ' A new PrinterSettings describes the default printer, so the paper size used below
            ' comes from whichever printer is the default on this machine.
            Dim pSettings As New System.Drawing.Printing.PrinterSettings()

            ' Margins take whole hundredths of an inch, so the products are converted to Integer.
            ' 9 * 6.56 = 59.04 gives 59 on the left, and 6 * 6.56 = 39.36 gives 39 on the right,
            ' top and bottom, about 0.59 and 0.39 inch.
            pSettings.DefaultPageSettings.Margins = New System.Drawing.Printing.Margins(9 * 6.56, 6 * 6.56, 6 * 6.56, 6 * 6.56)
            ' The Telerik page settings are built from the printer's default page settings, which
            ' by now already carry the margins set above.
            Dim pageSettings As Telerik.Reporting.Drawing.PageSettings = New _
            Telerik.Reporting.Drawing.PageSettings(pSettings.DefaultPageSettings, pSettings)
            ' These page settings replace the report's own, so the PDF uses the default printer's
            ' page with the margins set above.
            rp.ReportDocument.PageSettings = pageSettings

            ' PDF names the rendering format; Nothing is passed for device info, so no extra
            ' rendering options are supplied.
            Dim result As Telerik.Reporting.Processing.RenderingResult = reportProcessor.RenderReport("PDF", rp, Nothing)

            ' The rendered PDF is held as one byte array and written out in a single call below.
            Dim pdfbytes() As Byte
            pdfbytes = result.DocumentBytes
            ' scrive il file pdf
            aAttachments(0) = aAttachments(0) & "\report_" & Format(Now(), "yyyy-MM-dd-HH-mm-ss") & ".pdf"
            ' FileMode.Create replaces any file already at that path. The name carries the time to
            ' the second, so two PDFs made within the same second share a name and the later one
            ' replaces the earlier.
            Dim fs As New System.IO.FileStream(aAttachments(0), System.IO.FileMode.Create)
            ' The whole byte array is written from offset 0, so the file holds the complete
            ' rendered document.
            fs.Write(pdfbytes, 0, pdfbytes.Length)
            fs.Flush()
            ' The stream is flushed and closed before any message is sent, so the file is fully
            ' written and released by this method when its path is passed to SendEmail.
            fs.Close()
        End If

        ' Second clearing of body and title; the loop relies on both being empty at its start,
        ' since an empty body and an empty title are what mark the first analysis.
        sEmailBody = ""
        sEmailTitle = ""
        ' Ids are processed in the list's order, which becomes the order of the sections in the
        ' body. Each id is used twice: converted to Integer for the filter text, and passed
        ' unconverted to GetAnalysisConfiguration.
        For Each sAnalysisId In aAnalysisIds

            ' The id is converted to Integer before it enters the filter text, so only a number
            ' reaches the filter. An id that is not numeric throws here.
            dtAnalysis = pr_dbFunctions.GetAnalysisDT("analisi.ana_id = " & CInt(sAnalysisId), "")
            ' An id with no row is skipped without a message and adds neither text nor title.
            If Not dtAnalysis Is Nothing AndAlso dtAnalysis.Rows.Count > 0 Then
                ' Locals declared in this loop without an initializer keep their value from the
                ' previous analysis, as Visual Basic allows. ipt_sat is overwritten only when its
                ' column is non-null. sat_temp, analysis_time, saturationText, the times and the
                ' serial strings are reset on each pass.
                Dim ipt_sat As Decimal
                ' sat_temp starts at -100 on every pass and stays there unless a
                ' SaturationTemperature is read. Every language branch tests for -100 to decide
                ' whether to print the saturation lines, so a stored temperature of exactly -100
                ' is printed as if it were missing.
                Dim sat_temp As Decimal = -100
                ' With no areadif value, or for any type other than SAT, the CHECK ISS line prints
                ' 0.
                Dim analysis_time As Decimal = 0
                ' Holds the row's Type code, which picks the title, decides which columns are
                ' read, and whether the 4h, 24h and INF lines are printed.
                Dim ss As String
                ' Holds the serial and firmware line, or stays empty when no configuration is
                ' found.
                Dim str As String
                ' Only the SAT branch can fill this, and only with a coloured IPT line.
                Dim saturationText As String = ""
                ' stab is given to GetSaturationStability and tested right after it, so only a
                ' value that call leaves in it can choose a colour; while it stays empty, no IPT
                ' line is printed.
                Dim stab As String
                ' Maximum time taken from the configuration; printed only when above zero.
                Dim analysisTime As Int32 = 0
                ' Sample time taken from the configuration; printed only when above zero, and
                ' always before the maximum time.
                Dim cleaningTime As Int32 = 0
                ' Serial and firmware start empty on each pass and are filled only through
                ' GetAnalysisConfiguration.
                Dim analysis_serial As String = ""
                Dim analysis_fw As String = ""
                Dim mdcVelocity As Decimal


                ' str is emptied on every pass even though it has no initializer, so a serial from
                ' the previous analysis never shows under the next one.
                str = ""
                ' The serial is stored as a hexadecimal string and shown in decimal, e.g. "1A"
                ' becomes 26. A value with non-hex characters makes Convert.ToInt32 throw. When no
                ' configuration is found, str stays empty.
                If pr_dbFunctions.GetAnalysisConfiguration(sAnalysisId, analysis_serial, analysis_fw, analysisTime, cleaningTime, mdcVelocity) Then
                    ' Convert.ToInt32 with base 16 takes at most eight hex digits; a longer serial
                    ' throws an overflow, which leaves this method before any mail is sent, after
                    ' the PDF has already been written.
                    str = "Serial: " & Convert.ToInt32(analysis_serial, 16) & " Firmware " & analysis_fw
                End If

                ' legge il tipo di analisi
                If Not dtAnalysis.Rows(0).IsNull("Type") Then
                    ' The Type value is converted to String here; the tests below compare it with
                    ' the exact codes SAT, MCC, FST, MCL, DIT and IST.
                    ss = dtAnalysis.Rows(0).Item("Type")
                Else
                    ' An analysis with no Type enters none of the type branches below and gets the
                    ' default title Minicontact Analysis.
                    ss = ""
                End If
                ' Cleared again though already empty at its declaration, so every analysis starts
                ' with no IPT line.
                saturationText = ""
                ' Only SAT reads Ipt and areadif; MCC and FST read just the saturation
                ' temperature, and MCL and DIT read nothing at this step.
                If ss = "SAT" Then
                    If Not dtAnalysis.Rows(0).IsNull("Ipt") Then
                        ' ipt_sat is assigned only when Ipt is present; the IPT line below tests
                        ' the column again rather than relying on this variable.
                        ipt_sat = dtAnalysis.Rows(0).Item("Ipt")
                    End If
                    ' legge la temperatura saturata
                    If Not dtAnalysis.Rows(0).IsNull("SaturationTemperature") Then
                        ' Reading a temperature here is what makes the saturation temperature line
                        ' appear further down, since sat_temp otherwise stays at -100.
                        sat_temp = dtAnalysis.Rows(0).Item("SaturationTemperature")
                    End If
                    If Not dtAnalysis.Rows(0).IsNull("areadif") Then
                        ' areadif is kept in analysis_time and shows up only on the CHECK ISS
                        ' line.
                        analysis_time = dtAnalysis.Rows(0).Item("areadif")
                    End If
                    ' ricalcola la temperatura saturata e la stabilita
                    stab = ""
                    ' The coloured IPT line is built only when Ipt and SaturationTemperature are
                    ' both present and Ipt is above zero. Only STABILE, RISCHIO and INSTABILE give
                    ' a line, each with its own background colour; any other result drops the
                    ' line.
                    If Not dtAnalysis.Rows(0).IsNull("Ipt") AndAlso Not dtAnalysis.Rows(0).IsNull("SaturationTemperature") _
                                AndAlso ipt_sat > 0 Then
                        ' "###0.0" keeps at least one integer digit and exactly one decimal, e.g.
                        ' 12.34 as "12.3" and 0.46 as "0.5". The decimal separator follows the
                        ' current culture.
                        saturationText = "IPT: " & Format(ipt_sat, "###0.0") & " IPT SAT:" & Format(pr_dbFunctions.GetIPTSaturation(ipt_sat), "###0.0") & " °C / " & _
                                        pr_dbFunctions.GetSaturationStability(sat_temp, ipt_sat, stab)
                        If stab = "STABILE" Then
                            ' The whole IPT text, including the stability result appended to it,
                            ' goes inside one span whose inline style sets the background colour
                            ' and white text.
                            saturationText = "<span style=""background-color:Green; color:White"">" & saturationText & "</span>"
                        ElseIf stab = "RISCHIO" Then
                            saturationText = "<span style=""background-color:Orange; color:White"">" & saturationText & "</span>"
                        ElseIf stab = "INSTABILE" Then
                            saturationText = "<span style=""background-color:Red; color:White"">" & saturationText & "</span>"
                        Else
                            saturationText = ""
                        End If
                    End If
                ElseIf ss = "MCL" OrElse ss = "DIT" Then
                ElseIf ss = "MCC" Then
                    ' legge la temperatura saturata
                    If Not dtAnalysis.Rows(0).IsNull("SaturationTemperature") Then
                        ' MCC reads only the saturation temperature, so its section can show the
                        ' temperature line but never the IPT line.
                        sat_temp = dtAnalysis.Rows(0).Item("SaturationTemperature")
                    End If
                ElseIf ss = "FST" Then
                    ' legge la temperatura saturata
                    If Not dtAnalysis.Rows(0).IsNull("SaturationTemperature") Then
                        ' FST is handled like MCC: only the saturation temperature is read, and no
                        ' IPT line is built.
                        sat_temp = dtAnalysis.Rows(0).Item("SaturationTemperature")
                    End If
                End If
                ' Three breaks separate each analysis from the one before; the first analysis gets
                ' none.
                If sEmailBody > "" Then sEmailBody = sEmailBody + "<br><br><br>"
                ' The language comes from the thread's CurrentCulture, not its UI culture, and any
                ' culture other than fr, de, es, pt or it gets the English branch. The five
                ' branches print the same fields in the same order and differ only in labels, so a
                ' field added, moved or removed in one has to change in all of them. The analysis
                ' type titles stay in English in every branch.
                If Threading.Thread.CurrentThread.CurrentCulture.TwoLetterISOLanguageName = "fr" Then
                    ' The nested IIf picks the title from ss; every code not listed, the empty one
                    ' included, falls through to Minicontact Analysis. IIf evaluates all its
                    ' arguments, which here are only constant strings.
                    sEmailBody = sEmailBody + IIf(ss = "IST", "ISTC-CHECK Analysis", IIf(ss = "SAT", "Saturation Analysis", _
                                                     IIf(ss = "FST", "Würdig Saturation", _
                                                     IIf(ss = "MCC", "Calcium Analysis", _
                                                     IIf(ss = "MCL", "Long Minicontact Analysis", _
                                                     IIf(ss = "DIT", "DIT Analysis", "Minicontact Analysis")))))) + "<br>" + vbCrLf
                    ' SaveTime is read without a null check and printed in its default string
                    ' form, which for a date value follows the current culture.
                    sEmailBody = sEmailBody & dtAnalysis.Rows(0).Item("SaveTime") & "<br>" & vbCrLf
                    ' Each descriptive field appears only when its column is not null; an empty
                    ' but non-null value still prints its label followed by nothing.
                    If Not dtAnalysis.Rows(0).IsNull("ProjectDescription") Then
                        sEmailBody = sEmailBody + "Project: " + dtAnalysis.Rows(0).Item("ProjectDescription") + "<br>" + vbCrLf
                    End If
                    If Not dtAnalysis.Rows(0).IsNull("Description") Then
                        sEmailBody = sEmailBody + "Échantillon: " + dtAnalysis.Rows(0).Item("Description") + "<br>" + vbCrLf
                    End If
                    If Not dtAnalysis.Rows(0).IsNull("SampleTypeDescription") Then
                        sEmailBody = sEmailBody + "Type d'échantillon: " + dtAnalysis.Rows(0).Item("SampleTypeDescription") + "<br>" + vbCrLf
                    End If
                    If Not dtAnalysis.Rows(0).IsNull("StartMeasure") Then
                        ' Start and end conductivity are printed as stored, with no rounding,
                        ' unlike the percentages below.
                        sEmailBody = sEmailBody & "Conductivité départ (µS): " & dtAnalysis.Rows(0).Item("StartMeasure") & "<br>" & vbCrLf
                    End If
                    If Not dtAnalysis.Rows(0).IsNull("EndMeasure") Then
                        sEmailBody = sEmailBody & "Conductivité finale (µS): " & dtAnalysis.Rows(0).Item("EndMeasure") & "<br>" & vbCrLf
                    End If
                    If Not dtAnalysis.Rows(0).IsNull("Precipitation") Then
                        ' Negative values are printed without their sign, so the body always shows
                        ' the size of the drop.
                        sEmailBody = sEmailBody + "Précipitation finale (µS): " & IIf(dtAnalysis.Rows(0).Item("Precipitation") < 0, -dtAnalysis.Rows(0).Item("Precipitation"), dtAnalysis.Rows(0).Item("Precipitation")) & "<br>" & vbCrLf
                        ' The percentage is the absolute precipitation over the start
                        ' conductivity, cut to two decimals by CInt(x * 100) / 100. Example:
                        ' Precipitation -37 and StartMeasure 450 give 37 * 100 / 450 = 8.2222;
                        ' times 100 is 822.22, CInt gives 822, and the line shows 8.22. CInt
                        ' rounds an exact .5 to the even integer. The line is left out when
                        ' StartMeasure is null or zero.
                        If Not dtAnalysis.Rows(0).IsNull("StartMeasure") AndAlso dtAnalysis.Rows(0).Item("StartMeasure") <> 0 Then sEmailBody = sEmailBody + "Précipitation finale (%): " & CInt((IIf(dtAnalysis.Rows(0).Item("Precipitation") < 0, -dtAnalysis.Rows(0).Item("Precipitation"), dtAnalysis.Rows(0).Item("Precipitation")) * 100 / dtAnalysis.Rows(0).Item("StartMeasure")) * 100) / 100 & "<br>" & vbCrLf
                    End If
                    ' The 4h, 24h and INF lines depend only on the type code, not on whether the
                    ' overall precipitation line above was printed.
                    If ss = "MCL" OrElse ss = "DIT" Then
                        ' For MCL and DIT the 4h, 24h and INF columns are read with no null check,
                        ' so they must be filled for these types. The same absolute-value and
                        ' two-decimal percentage rule applies to each of them.
                        sEmailBody = sEmailBody & "Précipitation à 4h(µS): " & IIf(dtAnalysis.Rows(0).Item("Precipitation4") < 0, -dtAnalysis.Rows(0).Item("Precipitation4"), dtAnalysis.Rows(0).Item("Precipitation4")) & "<br>" & vbCrLf
                        ' Example of a tie: Precipitation4 of -12.5 and StartMeasure of 400 give
                        ' 12.5 * 100 / 400 = 3.125; times 100 is 312.5, CInt rounds it to the even
                        ' 312, and the line shows 3.12.
                        If Not dtAnalysis.Rows(0).IsNull("StartMeasure") AndAlso dtAnalysis.Rows(0).Item("StartMeasure") <> 0 Then sEmailBody = sEmailBody & "Précipitation à 4h(%): " & CInt((IIf(dtAnalysis.Rows(0).Item("Precipitation4") < 0, -dtAnalysis.Rows(0).Item("Precipitation4"), dtAnalysis.Rows(0).Item("Precipitation4")) * 100 / dtAnalysis.Rows(0).Item("StartMeasure")) * 100) / 100 & "<br>" & vbCrLf
                        ' Precipitation24 gets the same absolute value; its percentage line still
                        ' needs a StartMeasure that is neither null nor zero.
                        sEmailBody = sEmailBody & "Précipitation à 24h(µS): " & IIf(dtAnalysis.Rows(0).Item("Precipitation24") < 0, -dtAnalysis.Rows(0).Item("Precipitation24"), dtAnalysis.Rows(0).Item("Precipitation24")) & "<br>" & vbCrLf
                        If Not dtAnalysis.Rows(0).IsNull("StartMeasure") AndAlso dtAnalysis.Rows(0).Item("StartMeasure") <> 0 Then sEmailBody = sEmailBody & "Précipitation à 24h(%): " & CInt((IIf(dtAnalysis.Rows(0).Item("Precipitation24") < 0, -dtAnalysis.Rows(0).Item("Precipitation24"), dtAnalysis.Rows(0).Item("Precipitation24")) * 100 / dtAnalysis.Rows(0).Item("StartMeasure")) * 100) / 100 & "<br>" & vbCrLf
                        ' The INF value is labelled with the column's own name in this branch; the
                        ' German branch labels the same column as a maximum.
                        sEmailBody = sEmailBody & "Précipitation à INF(µS): " & IIf(dtAnalysis.Rows(0).Item("PrecipitationINF") < 0, -dtAnalysis.Rows(0).Item("PrecipitationINF"), dtAnalysis.Rows(0).Item("PrecipitationINF")) & "<br>" & vbCrLf
                        If Not dtAnalysis.Rows(0).IsNull("StartMeasure") AndAlso dtAnalysis.Rows(0).Item("StartMeasure") <> 0 Then sEmailBody = sEmailBody & "Précipitation à INF(%): " & CInt((IIf(dtAnalysis.Rows(0).Item("PrecipitationINF") < 0, -dtAnalysis.Rows(0).Item("PrecipitationINF"), dtAnalysis.Rows(0).Item("PrecipitationINF")) * 100 / dtAnalysis.Rows(0).Item("StartMeasure")) * 100) / 100 & "<br>" & vbCrLf
                    End If
                    ' The ISS line shows the areadif value. It appears only when the iss module is
                    ' enabled and a saturation temperature was read.
                    If Not sat_temp = -100 Then
                        ' sat_temp is printed without a format string, so it keeps the decimals it
                        ' was read with and uses the culture's separator, unlike the IPT values
                        ' that use ###0.0.
                        sEmailBody = sEmailBody & "Température de saturation (°C): " & sat_temp & "<br>" & vbCrLf
                        If RabInfo.IsModuleEnabled("iss") Then sEmailBody = sEmailBody & "CHECK ISS: " & analysis_time & "<br>" & vbCrLf
                    End If
                    ' saturationText is already HTML and comes after the temperature lines; only a
                    ' SAT analysis can have it non-empty.
                    If saturationText > "" Then sEmailBody = sEmailBody & saturationText & "<br>" & vbCrLf
                    If Not dtAnalysis.Rows(0).IsNull("CorrectionFactor") Then
                        ' CorrectionFactor is printed as stored, followed by its unit in percent
                        ' per degree.
                        sEmailBody = sEmailBody & "Facteur de correction (%/°C): " & dtAnalysis.Rows(0).Item("CorrectionFactor") & "<br>" & vbCrLf
                    End If
                    ' The times are printed only when above zero, and both stay 0 when no
                    ' configuration is found.
                    If cleaningTime > 0 Then sEmailBody = sEmailBody & "Temps échantillon (Sec): " & cleaningTime & "<br>" & vbCrLf
                    ' The maximum time follows the sample time; both come from the same
                    ' configuration call and both stay 0 when it fails.
                    If analysisTime > 0 Then sEmailBody = sEmailBody & "Temps Max (Sec): " & analysisTime & "<br>" & vbCrLf

                    ' This is added even when str is empty, which leaves a bare break where the
                    ' serial line would be.
                    sEmailBody = sEmailBody & str & "<br>" & vbCrLf
                    If Not dtAnalysis.Rows(0).IsNull("Note") Then
                        ' The note gets its own label line and is inserted into the HTML as it is;
                        ' plain line breaks inside it are not HTML breaks, so a mail client runs
                        ' its lines together.
                        sEmailBody = sEmailBody + "Notes: " + "<br>" + dtAnalysis.Rows(0).Item("Note") + "<br>" + vbCrLf
                    End If

                ElseIf Threading.Thread.CurrentThread.CurrentCulture.TwoLetterISOLanguageName = "de" Then
                    ' German section: the same fields in the same order as the French one, with
                    ' the analysis title still in English.
                    sEmailBody = sEmailBody + IIf(ss = "IST", "ISTC-CHECK Analysis", IIf(ss = "SAT", "Saturation Analysis", _
                                                     IIf(ss = "FST", "Würdig Saturation", _
                                                     IIf(ss = "MCC", "Calcium Analysis", _
                                                     IIf(ss = "MCL", "Long Minicontact Analysis", _
                                                     IIf(ss = "DIT", "DIT Analysis", "Minicontact Analysis")))))) + "<br>" + vbCrLf
                    sEmailBody = sEmailBody & dtAnalysis.Rows(0).Item("SaveTime") & "<br>" & vbCrLf
                    If Not dtAnalysis.Rows(0).IsNull("ProjectDescription") Then
                        ' Projekt, Probe and Probentyp label the project, the sample description
                        ' and the sample type.
                        sEmailBody = sEmailBody + "Projekt: " + dtAnalysis.Rows(0).Item("ProjectDescription") + "<br>" + vbCrLf
                    End If
                    If Not dtAnalysis.Rows(0).IsNull("Description") Then
                        sEmailBody = sEmailBody + "Probe: " + dtAnalysis.Rows(0).Item("Description") + "<br>" + vbCrLf
                    End If
                    If Not dtAnalysis.Rows(0).IsNull("SampleTypeDescription") Then
                        sEmailBody = sEmailBody + "Probentyp: " + dtAnalysis.Rows(0).Item("SampleTypeDescription") + "<br>" + vbCrLf
                    End If
                    If Not dtAnalysis.Rows(0).IsNull("StartMeasure") Then
                        ' Start and end conductivity are labelled Anfangs- and End-Leitfähigkeit;
                        ' the values are printed as stored.
                        sEmailBody = sEmailBody & "Anfangs-Leitfähigkeit (µS): " & dtAnalysis.Rows(0).Item("StartMeasure") & "<br>" & vbCrLf
                    End If
                    If Not dtAnalysis.Rows(0).IsNull("EndMeasure") Then
                        sEmailBody = sEmailBody & "End-Leitfähigkeit (µS): " & dtAnalysis.Rows(0).Item("EndMeasure") & "<br>" & vbCrLf
                    End If
                    If Not dtAnalysis.Rows(0).IsNull("Precipitation") Then
                        ' The overall precipitation is labelled Gesamte Abnahme here; the absolute
                        ' value and the two-decimal percentage follow the same rule as in every
                        ' other branch.
                        sEmailBody = sEmailBody + "Gesamte Abnahme (µS): " & IIf(dtAnalysis.Rows(0).Item("Precipitation") < 0, -dtAnalysis.Rows(0).Item("Precipitation"), dtAnalysis.Rows(0).Item("Precipitation")) & "<br>" & vbCrLf
                        If Not dtAnalysis.Rows(0).IsNull("StartMeasure") AndAlso dtAnalysis.Rows(0).Item("StartMeasure") <> 0 Then sEmailBody = sEmailBody + "Gesamte Abnahme (%): " & CInt((IIf(dtAnalysis.Rows(0).Item("Precipitation") < 0, -dtAnalysis.Rows(0).Item("Precipitation"), dtAnalysis.Rows(0).Item("Precipitation")) * 100 / dtAnalysis.Rows(0).Item("StartMeasure")) * 100) / 100 & "<br>" & vbCrLf
                    End If
                    If ss = "MCL" OrElse ss = "DIT" Then
                        ' The 4h and 24h lines use Abnahme nach and, as in the other branches,
                        ' read their columns with no null check.
                        sEmailBody = sEmailBody & "Abnahme nach 4h(µS): " & IIf(dtAnalysis.Rows(0).Item("Precipitation4") < 0, -dtAnalysis.Rows(0).Item("Precipitation4"), dtAnalysis.Rows(0).Item("Precipitation4")) & "<br>" & vbCrLf
                        If Not dtAnalysis.Rows(0).IsNull("StartMeasure") AndAlso dtAnalysis.Rows(0).Item("StartMeasure") <> 0 Then sEmailBody = sEmailBody & "Abnahme nach 4h(%): " & CInt((IIf(dtAnalysis.Rows(0).Item("Precipitation4") < 0, -dtAnalysis.Rows(0).Item("Precipitation4"), dtAnalysis.Rows(0).Item("Precipitation4")) * 100 / dtAnalysis.Rows(0).Item("StartMeasure")) * 100) / 100 & "<br>" & vbCrLf
                        sEmailBody = sEmailBody & "Abnahme nach 24h(µS): " & IIf(dtAnalysis.Rows(0).Item("Precipitation24") < 0, -dtAnalysis.Rows(0).Item("Precipitation24"), dtAnalysis.Rows(0).Item("Precipitation24")) & "<br>" & vbCrLf
                        If Not dtAnalysis.Rows(0).IsNull("StartMeasure") AndAlso dtAnalysis.Rows(0).Item("StartMeasure") <> 0 Then sEmailBody = sEmailBody & "Abnahme nach 24h(%): " & CInt((IIf(dtAnalysis.Rows(0).Item("Precipitation24") < 0, -dtAnalysis.Rows(0).Item("Precipitation24"), dtAnalysis.Rows(0).Item("Precipitation24")) * 100 / dtAnalysis.Rows(0).Item("StartMeasure")) * 100) / 100 & "<br>" & vbCrLf
                        ' Only the German labels call the INF column Abnahme Maximal; its value
                        ' and percentage are computed the same way as elsewhere.
                        sEmailBody = sEmailBody & "Abnahme Maximal (µS): " & IIf(dtAnalysis.Rows(0).Item("PrecipitationINF") < 0, -dtAnalysis.Rows(0).Item("PrecipitationINF"), dtAnalysis.Rows(0).Item("PrecipitationINF")) & "<br>" & vbCrLf
                        If Not dtAnalysis.Rows(0).IsNull("StartMeasure") AndAlso dtAnalysis.Rows(0).Item("StartMeasure") <> 0 Then sEmailBody = sEmailBody & "Abnahme Maximal (%): " & CInt((IIf(dtAnalysis.Rows(0).Item("PrecipitationINF") < 0, -dtAnalysis.Rows(0).Item("PrecipitationINF"), dtAnalysis.Rows(0).Item("PrecipitationINF")) * 100 / dtAnalysis.Rows(0).Item("StartMeasure")) * 100) / 100 & "<br>" & vbCrLf
                    End If
                    If Not sat_temp = -100 Then
                        ' The same test on -100 decides whether the German temperature line and
                        ' the CHECK ISS line appear.
                        sEmailBody = sEmailBody & "Sättigungstemperatur (°C): " & sat_temp & "<br>" & vbCrLf
                        If RabInfo.IsModuleEnabled("iss") Then sEmailBody = sEmailBody & "CHECK ISS: " & analysis_time & "<br>" & vbCrLf
                    End If
                    If saturationText > "" Then sEmailBody = sEmailBody & saturationText & "<br>" & vbCrLf
                    If Not dtAnalysis.Rows(0).IsNull("CorrectionFactor") Then
                        sEmailBody = sEmailBody & "Korrekturfaktor (%/°C): " & dtAnalysis.Rows(0).Item("CorrectionFactor") & "<br>" & vbCrLf
                    End If
                    ' The German labels abbreviate seconds as Sek.
                    If cleaningTime > 0 Then sEmailBody = sEmailBody & "Probenzeit (Sek): " & cleaningTime & "<br>" & vbCrLf
                    If analysisTime > 0 Then sEmailBody = sEmailBody & "Maximale Zeit (Sek): " & analysisTime & "<br>" & vbCrLf

                    ' The serial line, or a bare break when there is none, comes after the times
                    ' here as in every branch.
                    sEmailBody = sEmailBody & str & "<br>" & vbCrLf
                    If Not dtAnalysis.Rows(0).IsNull("Note") Then
                        ' The note label stays Notes in the German section.
                        sEmailBody = sEmailBody + "Notes: " + "<br>" + dtAnalysis.Rows(0).Item("Note") + "<br>" + vbCrLf
                    End If
                ElseIf Threading.Thread.CurrentThread.CurrentCulture.TwoLetterISOLanguageName = "es" Then
                    ' Spanish section, in the same order; only the label text differs.
                    sEmailBody = sEmailBody + IIf(ss = "IST", "ISTC-CHECK Analysis", IIf(ss = "SAT", "Saturation Analysis", _
                                                     IIf(ss = "FST", "Würdig Saturation", _
                                                     IIf(ss = "MCC", "Calcium Analysis", _
                                                     IIf(ss = "MCL", "Long Minicontact Analysis", _
                                                     IIf(ss = "DIT", "DIT Analysis", "Minicontact Analysis")))))) + "<br>" + vbCrLf
                    sEmailBody = sEmailBody & dtAnalysis.Rows(0).Item("SaveTime") & "<br>" & vbCrLf
                    If Not dtAnalysis.Rows(0).IsNull("ProjectDescription") Then
                        sEmailBody = sEmailBody + "Proyecto: " + dtAnalysis.Rows(0).Item("ProjectDescription") + "<br>" + vbCrLf
                    End If
                    If Not dtAnalysis.Rows(0).IsNull("Description") Then
                        sEmailBody = sEmailBody + "Muestra: " + dtAnalysis.Rows(0).Item("Description") + "<br>" + vbCrLf
                    End If
                    If Not dtAnalysis.Rows(0).IsNull("SampleTypeDescription") Then
                        sEmailBody = sEmailBody + "Tipo de muestra: " + dtAnalysis.Rows(0).Item("SampleTypeDescription") + "<br>" + vbCrLf
                    End If
                    If Not dtAnalysis.Rows(0).IsNull("StartMeasure") Then
                        ' The start and end conductivity values are printed as stored under
                        ' Spanish labels.
                        sEmailBody = sEmailBody & "Condutividad Inicial (µS): " & dtAnalysis.Rows(0).Item("StartMeasure") & "<br>" & vbCrLf
                    End If
                    If Not dtAnalysis.Rows(0).IsNull("EndMeasure") Then
                        sEmailBody = sEmailBody & "Condutividad Final (µS): " & dtAnalysis.Rows(0).Item("EndMeasure") & "<br>" & vbCrLf
                    End If
                    If Not dtAnalysis.Rows(0).IsNull("Precipitation") Then
                        ' The Spanish precipitation line shows the absolute value; the percentage
                        ' beneath it shares the StartMeasure guard.
                        sEmailBody = sEmailBody + "Precipitación Final (µS): " & IIf(dtAnalysis.Rows(0).Item("Precipitation") < 0, -dtAnalysis.Rows(0).Item("Precipitation"), dtAnalysis.Rows(0).Item("Precipitation")) & "<br>" & vbCrLf
                        If Not dtAnalysis.Rows(0).IsNull("StartMeasure") AndAlso dtAnalysis.Rows(0).Item("StartMeasure") <> 0 Then sEmailBody = sEmailBody + "Precipitación Final (%): " & CInt((IIf(dtAnalysis.Rows(0).Item("Precipitation") < 0, -dtAnalysis.Rows(0).Item("Precipitation"), dtAnalysis.Rows(0).Item("Precipitation")) * 100 / dtAnalysis.Rows(0).Item("StartMeasure")) * 100) / 100 & "<br>" & vbCrLf
                    End If
                    If ss = "MCL" OrElse ss = "DIT" Then
                        ' The Spanish time-point labels use a las for 4h and 24h, and al for INF.
                        sEmailBody = sEmailBody & "Precipitación a las 4h(µS): " & IIf(dtAnalysis.Rows(0).Item("Precipitation4") < 0, -dtAnalysis.Rows(0).Item("Precipitation4"), dtAnalysis.Rows(0).Item("Precipitation4")) & "<br>" & vbCrLf
                        If Not dtAnalysis.Rows(0).IsNull("StartMeasure") AndAlso dtAnalysis.Rows(0).Item("StartMeasure") <> 0 Then sEmailBody = sEmailBody & "Precipitación a las 4h(%): " & CInt((IIf(dtAnalysis.Rows(0).Item("Precipitation4") < 0, -dtAnalysis.Rows(0).Item("Precipitation4"), dtAnalysis.Rows(0).Item("Precipitation4")) * 100 / dtAnalysis.Rows(0).Item("StartMeasure")) * 100) / 100 & "<br>" & vbCrLf
                        sEmailBody = sEmailBody & "Precipitación a las 24h(µS): " & IIf(dtAnalysis.Rows(0).Item("Precipitation24") < 0, -dtAnalysis.Rows(0).Item("Precipitation24"), dtAnalysis.Rows(0).Item("Precipitation24")) & "<br>" & vbCrLf
                        If Not dtAnalysis.Rows(0).IsNull("StartMeasure") AndAlso dtAnalysis.Rows(0).Item("StartMeasure") <> 0 Then sEmailBody = sEmailBody & "Precipitación a las 24h(%): " & CInt((IIf(dtAnalysis.Rows(0).Item("Precipitation24") < 0, -dtAnalysis.Rows(0).Item("Precipitation24"), dtAnalysis.Rows(0).Item("Precipitation24")) * 100 / dtAnalysis.Rows(0).Item("StartMeasure")) * 100) / 100 & "<br>" & vbCrLf
                        sEmailBody = sEmailBody & "Precipitación al INF(µS): " & IIf(dtAnalysis.Rows(0).Item("PrecipitationINF") < 0, -dtAnalysis.Rows(0).Item("PrecipitationINF"), dtAnalysis.Rows(0).Item("PrecipitationINF")) & "<br>" & vbCrLf
                        If Not dtAnalysis.Rows(0).IsNull("StartMeasure") AndAlso dtAnalysis.Rows(0).Item("StartMeasure") <> 0 Then sEmailBody = sEmailBody & "Precipitación al INF(%): " & CInt((IIf(dtAnalysis.Rows(0).Item("PrecipitationINF") < 0, -dtAnalysis.Rows(0).Item("PrecipitationINF"), dtAnalysis.Rows(0).Item("PrecipitationINF")) * 100 / dtAnalysis.Rows(0).Item("StartMeasure")) * 100) / 100 & "<br>" & vbCrLf
                    End If
                    If Not sat_temp = -100 Then
                        ' The Spanish temperature line appears under the same -100 test.
                        sEmailBody = sEmailBody & "Temperatura de Saturación (°C): " & sat_temp & "<br>" & vbCrLf
                        If RabInfo.IsModuleEnabled("iss") Then sEmailBody = sEmailBody & "CHECK ISS: " & analysis_time & "<br>" & vbCrLf
                    End If
                    If saturationText > "" Then sEmailBody = sEmailBody & saturationText & "<br>" & vbCrLf
                    If Not dtAnalysis.Rows(0).IsNull("CorrectionFactor") Then
                        sEmailBody = sEmailBody & "Factor de corrección (%/°C): " & dtAnalysis.Rows(0).Item("CorrectionFactor") & "<br>" & vbCrLf
                    End If
                    ' Seg abbreviates seconds in the Spanish labels.
                    If cleaningTime > 0 Then sEmailBody = sEmailBody & "Tiempo de muestra (Seg): " & cleaningTime & "<br>" & vbCrLf
                    If analysisTime > 0 Then sEmailBody = sEmailBody & "Tiempo máximo (Seg): " & analysisTime & "<br>" & vbCrLf

                    sEmailBody = sEmailBody & str & "<br>" & vbCrLf
                    If Not dtAnalysis.Rows(0).IsNull("Note") Then
                        ' Notas labels the note in both the Spanish and the Portuguese sections.
                        sEmailBody = sEmailBody + "Notas: " + "<br>" + dtAnalysis.Rows(0).Item("Note") + "<br>" + vbCrLf
                    End If
                ElseIf Threading.Thread.CurrentThread.CurrentCulture.TwoLetterISOLanguageName = "pt" Then
                    ' Portuguese section, in the same order as the others.
                    sEmailBody = sEmailBody + IIf(ss = "IST", "ISTC-CHECK Analysis", IIf(ss = "SAT", "Saturation Analysis", _
                                                     IIf(ss = "FST", "Würdig Saturation", _
                                                     IIf(ss = "MCC", "Calcium Analysis", _
                                                     IIf(ss = "MCL", "Long Minicontact Analysis", _
                                                     IIf(ss = "DIT", "DIT Analysis", "Minicontact Analysis")))))) + "<br>" + vbCrLf
                    sEmailBody = sEmailBody & dtAnalysis.Rows(0).Item("SaveTime") & "<br>" & vbCrLf
                    If Not dtAnalysis.Rows(0).IsNull("ProjectDescription") Then
                        sEmailBody = sEmailBody + "Projectado: " + dtAnalysis.Rows(0).Item("ProjectDescription") + "<br>" + vbCrLf
                    End If
                    If Not dtAnalysis.Rows(0).IsNull("Description") Then
                        sEmailBody = sEmailBody + "Amostra: " + dtAnalysis.Rows(0).Item("Description") + "<br>" + vbCrLf
                    End If
                    If Not dtAnalysis.Rows(0).IsNull("SampleTypeDescription") Then
                        sEmailBody = sEmailBody + "Tipo de Amostra: " + dtAnalysis.Rows(0).Item("SampleTypeDescription") + "<br>" + vbCrLf
                    End If
                    If Not dtAnalysis.Rows(0).IsNull("StartMeasure") Then
                        ' Start and end conductivity under Portuguese labels, printed as stored.
                        sEmailBody = sEmailBody & "Condutividade Inicial (µS): " & dtAnalysis.Rows(0).Item("StartMeasure") & "<br>" & vbCrLf
                    End If
                    If Not dtAnalysis.Rows(0).IsNull("EndMeasure") Then
                        sEmailBody = sEmailBody & "Condutividade Final (µS): " & dtAnalysis.Rows(0).Item("EndMeasure") & "<br>" & vbCrLf
                    End If
                    If Not dtAnalysis.Rows(0).IsNull("Precipitation") Then
                        sEmailBody = sEmailBody + "Precipitação Final (µS): " & IIf(dtAnalysis.Rows(0).Item("Precipitation") < 0, -dtAnalysis.Rows(0).Item("Precipitation"), dtAnalysis.Rows(0).Item("Precipitation")) & "<br>" & vbCrLf
                        If Not dtAnalysis.Rows(0).IsNull("StartMeasure") AndAlso dtAnalysis.Rows(0).Item("StartMeasure") <> 0 Then sEmailBody = sEmailBody + "Precipitação Final (%): " & CInt((IIf(dtAnalysis.Rows(0).Item("Precipitation") < 0, -dtAnalysis.Rows(0).Item("Precipitation"), dtAnalysis.Rows(0).Item("Precipitation")) * 100 / dtAnalysis.Rows(0).Item("StartMeasure")) * 100) / 100 & "<br>" & vbCrLf
                    End If
                    If ss = "MCL" OrElse ss = "DIT" Then
                        ' The Portuguese time-point labels use ao fim de for 4h and 24h, and em
                        ' for INF.
                        sEmailBody = sEmailBody & "Precipitação ao fim de 4h(µS): " & IIf(dtAnalysis.Rows(0).Item("Precipitation4") < 0, -dtAnalysis.Rows(0).Item("Precipitation4"), dtAnalysis.Rows(0).Item("Precipitation4")) & "<br>" & vbCrLf
                        If Not dtAnalysis.Rows(0).IsNull("StartMeasure") AndAlso dtAnalysis.Rows(0).Item("StartMeasure") <> 0 Then sEmailBody = sEmailBody & "Precipitação ao fim de 4h(%): " & CInt((IIf(dtAnalysis.Rows(0).Item("Precipitation4") < 0, -dtAnalysis.Rows(0).Item("Precipitation4"), dtAnalysis.Rows(0).Item("Precipitation4")) * 100 / dtAnalysis.Rows(0).Item("StartMeasure")) * 100) / 100 & "<br>" & vbCrLf
                        sEmailBody = sEmailBody & "Precipitação ao fim de 24h(µS): " & IIf(dtAnalysis.Rows(0).Item("Precipitation24") < 0, -dtAnalysis.Rows(0).Item("Precipitation24"), dtAnalysis.Rows(0).Item("Precipitation24")) & "<br>" & vbCrLf
                        If Not dtAnalysis.Rows(0).IsNull("StartMeasure") AndAlso dtAnalysis.Rows(0).Item("StartMeasure") <> 0 Then sEmailBody = sEmailBody & "Precipitação ao fim de 24h(%): " & CInt((IIf(dtAnalysis.Rows(0).Item("Precipitation24") < 0, -dtAnalysis.Rows(0).Item("Precipitation24"), dtAnalysis.Rows(0).Item("Precipitation24")) * 100 / dtAnalysis.Rows(0).Item("StartMeasure")) * 100) / 100 & "<br>" & vbCrLf
                        sEmailBody = sEmailBody & "Precipitação em INF(µS): " & IIf(dtAnalysis.Rows(0).Item("PrecipitationINF") < 0, -dtAnalysis.Rows(0).Item("PrecipitationINF"), dtAnalysis.Rows(0).Item("PrecipitationINF")) & "<br>" & vbCrLf
                        If Not dtAnalysis.Rows(0).IsNull("StartMeasure") AndAlso dtAnalysis.Rows(0).Item("StartMeasure") <> 0 Then sEmailBody = sEmailBody & "Precipitação em INF(%): " & CInt((IIf(dtAnalysis.Rows(0).Item("PrecipitationINF") < 0, -dtAnalysis.Rows(0).Item("PrecipitationINF"), dtAnalysis.Rows(0).Item("PrecipitationINF")) * 100 / dtAnalysis.Rows(0).Item("StartMeasure")) * 100) / 100 & "<br>" & vbCrLf
                    End If
                    If Not sat_temp = -100 Then
                        ' The Portuguese temperature line appears under the same -100 test.
                        sEmailBody = sEmailBody & "Temperatura de Saturação (°C): " & sat_temp & "<br>" & vbCrLf
                        If RabInfo.IsModuleEnabled("iss") Then sEmailBody = sEmailBody & "CHECK ISS: " & analysis_time & "<br>" & vbCrLf
                    End If
                    If saturationText > "" Then sEmailBody = sEmailBody & saturationText & "<br>" & vbCrLf
                    If Not dtAnalysis.Rows(0).IsNull("CorrectionFactor") Then
                        sEmailBody = sEmailBody & "Factor de correcção (%/°C): " & dtAnalysis.Rows(0).Item("CorrectionFactor") & "<br>" & vbCrLf
                    End If
                    ' The Portuguese labels write seconds out in full as segundos.
                    If cleaningTime > 0 Then sEmailBody = sEmailBody & "Tempo da amostra (segundos): " & cleaningTime & "<br>" & vbCrLf
                    If analysisTime > 0 Then sEmailBody = sEmailBody & "Tempo máximo (segundos): " & analysisTime & "<br>" & vbCrLf

                    sEmailBody = sEmailBody & str & "<br>" & vbCrLf
                    If Not dtAnalysis.Rows(0).IsNull("Note") Then
                        sEmailBody = sEmailBody + "Notas: " + "<br>" + dtAnalysis.Rows(0).Item("Note") + "<br>" + vbCrLf
                    End If
                ElseIf Threading.Thread.CurrentThread.CurrentCulture.TwoLetterISOLanguageName = "it" Then
                    ' Italian section, in the same order as the others.
                    sEmailBody = sEmailBody + IIf(ss = "IST", "ISTC-CHECK Analysis", IIf(ss = "SAT", "Saturation Analysis", _
                                                     IIf(ss = "FST", "Würdig Saturation", _
                                                     IIf(ss = "MCC", "Calcium Analysis", _
                                                     IIf(ss = "MCL", "Long Minicontact Analysis", _
                                                     IIf(ss = "DIT", "DIT Analysis", "Minicontact Analysis")))))) + "<br>" + vbCrLf
                    sEmailBody = sEmailBody & dtAnalysis.Rows(0).Item("SaveTime") & "<br>" & vbCrLf
                    If Not dtAnalysis.Rows(0).IsNull("ProjectDescription") Then
                        sEmailBody = sEmailBody + "Progetto: " + dtAnalysis.Rows(0).Item("ProjectDescription") + "<br>" + vbCrLf
                    End If
                    If Not dtAnalysis.Rows(0).IsNull("Description") Then
                        sEmailBody = sEmailBody + "Campione: " + dtAnalysis.Rows(0).Item("Description") + "<br>" + vbCrLf
                    End If
                    If Not dtAnalysis.Rows(0).IsNull("SampleTypeDescription") Then
                        sEmailBody = sEmailBody + "Tipo di campione: " + dtAnalysis.Rows(0).Item("SampleTypeDescription") + "<br>" + vbCrLf
                    End If
                    If Not dtAnalysis.Rows(0).IsNull("StartMeasure") Then
                        ' Start and end conductivity under Italian labels, printed as stored.
                        sEmailBody = sEmailBody & "Conduttività Iniziale (µS): " & dtAnalysis.Rows(0).Item("StartMeasure") & "<br>" & vbCrLf
                    End If
                    If Not dtAnalysis.Rows(0).IsNull("EndMeasure") Then
                        sEmailBody = sEmailBody & "Conduttività Finale (µS): " & dtAnalysis.Rows(0).Item("EndMeasure") & "<br>" & vbCrLf
                    End If
                    If Not dtAnalysis.Rows(0).IsNull("Precipitation") Then
                        sEmailBody = sEmailBody + "Precipitazione finale  (µS): " & IIf(dtAnalysis.Rows(0).Item("Precipitation") < 0, -dtAnalysis.Rows(0).Item("Precipitation"), dtAnalysis.Rows(0).Item("Precipitation")) & "<br>" & vbCrLf
                        If Not dtAnalysis.Rows(0).IsNull("StartMeasure") AndAlso dtAnalysis.Rows(0).Item("StartMeasure") <> 0 Then sEmailBody = sEmailBody + "Precipitazione finale (%): " & CInt((IIf(dtAnalysis.Rows(0).Item("Precipitation") < 0, -dtAnalysis.Rows(0).Item("Precipitation"), dtAnalysis.Rows(0).Item("Precipitation")) * 100 / dtAnalysis.Rows(0).Item("StartMeasure")) * 100) / 100 & "<br>" & vbCrLf
                    End If
                    If ss = "MCL" OrElse ss = "DIT" Then
                        ' The Italian time-point labels use a for 4h, 24h and INF alike.
                        sEmailBody = sEmailBody & "Precipitazione a 4h(µS): " & IIf(dtAnalysis.Rows(0).Item("Precipitation4") < 0, -dtAnalysis.Rows(0).Item("Precipitation4"), dtAnalysis.Rows(0).Item("Precipitation4")) & "<br>" & vbCrLf
                        If Not dtAnalysis.Rows(0).IsNull("StartMeasure") AndAlso dtAnalysis.Rows(0).Item("StartMeasure") <> 0 Then sEmailBody = sEmailBody & "Precipitazione a 4h(%): " & CInt((IIf(dtAnalysis.Rows(0).Item("Precipitation4") < 0, -dtAnalysis.Rows(0).Item("Precipitation4"), dtAnalysis.Rows(0).Item("Precipitation4")) * 100 / dtAnalysis.Rows(0).Item("StartMeasure")) * 100) / 100 & "<br>" & vbCrLf
                        sEmailBody = sEmailBody & "Precipitazione a 24h(µS): " & IIf(dtAnalysis.Rows(0).Item("Precipitation24") < 0, -dtAnalysis.Rows(0).Item("Precipitation24"), dtAnalysis.Rows(0).Item("Precipitation24")) & "<br>" & vbCrLf
                        If Not dtAnalysis.Rows(0).IsNull("StartMeasure") AndAlso dtAnalysis.Rows(0).Item("StartMeasure") <> 0 Then sEmailBody = sEmailBody & "Precipitazione a 24h(%): " & CInt((IIf(dtAnalysis.Rows(0).Item("Precipitation24") < 0, -dtAnalysis.Rows(0).Item("Precipitation24"), dtAnalysis.Rows(0).Item("Precipitation24")) * 100 / dtAnalysis.Rows(0).Item("StartMeasure")) * 100) / 100 & "<br>" & vbCrLf
                        sEmailBody = sEmailBody & "Precipitazione a INF(µS): " & IIf(dtAnalysis.Rows(0).Item("PrecipitationINF") < 0, -dtAnalysis.Rows(0).Item("PrecipitationINF"), dtAnalysis.Rows(0).Item("PrecipitationINF")) & "<br>" & vbCrLf
                        If Not dtAnalysis.Rows(0).IsNull("StartMeasure") AndAlso dtAnalysis.Rows(0).Item("StartMeasure") <> 0 Then sEmailBody = sEmailBody & "Precipitazione a INF(%): " & CInt((IIf(dtAnalysis.Rows(0).Item("PrecipitationINF") < 0, -dtAnalysis.Rows(0).Item("PrecipitationINF"), dtAnalysis.Rows(0).Item("PrecipitationINF")) * 100 / dtAnalysis.Rows(0).Item("StartMeasure")) * 100) / 100 & "<br>" & vbCrLf
                    End If
                    If Not sat_temp = -100 Then
                        ' The Italian temperature line appears under the same -100 test.
                        sEmailBody = sEmailBody & "Temperatura di saturazione (°C): " & sat_temp & "<br>" & vbCrLf
                        If RabInfo.IsModuleEnabled("iss") Then sEmailBody = sEmailBody & "CHECK ISS: " & analysis_time & "<br>" & vbCrLf
                    End If
                    If saturationText > "" Then sEmailBody = sEmailBody & saturationText & "<br>" & vbCrLf
                    If Not dtAnalysis.Rows(0).IsNull("CorrectionFactor") Then
                        sEmailBody = sEmailBody & "Fattore di correzione (%/°C): " & dtAnalysis.Rows(0).Item("CorrectionFactor") & "<br>" & vbCrLf
                    End If
                    ' The Italian sample and maximum times keep Sec as the seconds unit.
                    If cleaningTime > 0 Then sEmailBody = sEmailBody & "Tempo di campionamento (Sec): " & cleaningTime & "<br>" & vbCrLf
                    If analysisTime > 0 Then sEmailBody = sEmailBody & "Tempo Massimo (Sec): " & analysisTime & "<br>" & vbCrLf

                    sEmailBody = sEmailBody & str & "<br>" & vbCrLf
                    If Not dtAnalysis.Rows(0).IsNull("Note") Then
                        ' Note is the Italian label, also placed on its own line before the text.
                        sEmailBody = sEmailBody + "Note: " + "<br>" + dtAnalysis.Rows(0).Item("Note") + "<br>" + vbCrLf
                    End If
                Else
                    ' Every culture not matched above lands here, so the English section is also
                    ' the default for any other language.
                    sEmailBody = sEmailBody + IIf(ss = "IST", "ISTC-CHECK Analysis", IIf(ss = "SAT", "Saturation Analysis", _
                                                     IIf(ss = "FST", "Würdig Saturation", _
                                                     IIf(ss = "MCC", "Calcium Analysis", _
                                                     IIf(ss = "MCL", "Long Minicontact Analysis", _
                                                     IIf(ss = "DIT", "DIT Analysis", "Minicontact Analysis")))))) + "<br>" + vbCrLf
                    sEmailBody = sEmailBody & dtAnalysis.Rows(0).Item("SaveTime") & "<br>" & vbCrLf
                    If Not dtAnalysis.Rows(0).IsNull("ProjectDescription") Then
                        sEmailBody = sEmailBody + "Project: " + dtAnalysis.Rows(0).Item("ProjectDescription") + "<br>" + vbCrLf
                    End If
                    If Not dtAnalysis.Rows(0).IsNull("Description") Then
                        sEmailBody = sEmailBody + "Sample: " + dtAnalysis.Rows(0).Item("Description") + "<br>" + vbCrLf
                    End If
                    If Not dtAnalysis.Rows(0).IsNull("SampleTypeDescription") Then
                        sEmailBody = sEmailBody + "Sample Type: " + dtAnalysis.Rows(0).Item("SampleTypeDescription") + "<br>" + vbCrLf
                    End If
                    If Not dtAnalysis.Rows(0).IsNull("StartMeasure") Then
                        sEmailBody = sEmailBody & "Start conductivity (µS): " & dtAnalysis.Rows(0).Item("StartMeasure") & "<br>" & vbCrLf
                    End If
                    If Not dtAnalysis.Rows(0).IsNull("EndMeasure") Then
                        sEmailBody = sEmailBody & "End conductivity (µS): " & dtAnalysis.Rows(0).Item("EndMeasure") & "<br>" & vbCrLf
                    End If
                    If Not dtAnalysis.Rows(0).IsNull("Precipitation") Then
                        ' Example: Precipitation of 20 and StartMeasure of 300 print 20 on the µS
                        ' line, and 20 * 100 / 300 = 6.6667 on the % line becomes 666.67 after
                        ' times 100, CInt gives 667, shown as 6.67.
                        sEmailBody = sEmailBody + "Final precipitation (µS): " & IIf(dtAnalysis.Rows(0).Item("Precipitation") < 0, -dtAnalysis.Rows(0).Item("Precipitation"), dtAnalysis.Rows(0).Item("Precipitation")) & "<br>" & vbCrLf
                        If Not dtAnalysis.Rows(0).IsNull("StartMeasure") AndAlso dtAnalysis.Rows(0).Item("StartMeasure") <> 0 Then sEmailBody = sEmailBody + "Final precipitation (%): " & CInt((IIf(dtAnalysis.Rows(0).Item("Precipitation") < 0, -dtAnalysis.Rows(0).Item("Precipitation"), dtAnalysis.Rows(0).Item("Precipitation")) * 100 / dtAnalysis.Rows(0).Item("StartMeasure")) * 100) / 100 & "<br>" & vbCrLf
                    End If
                    If ss = "MCL" OrElse ss = "DIT" Then
                        ' The English time-point labels read Precipitation at 4h, 24h and INF,
                        ' with the unit right after the time.
                        sEmailBody = sEmailBody & "Precipitation at 4h(µS): " & IIf(dtAnalysis.Rows(0).Item("Precipitation4") < 0, -dtAnalysis.Rows(0).Item("Precipitation4"), dtAnalysis.Rows(0).Item("Precipitation4")) & "<br>" & vbCrLf
                        If Not dtAnalysis.Rows(0).IsNull("StartMeasure") AndAlso dtAnalysis.Rows(0).Item("StartMeasure") <> 0 Then sEmailBody = sEmailBody & "Precipitation at 4h(%): " & CInt((IIf(dtAnalysis.Rows(0).Item("Precipitation4") < 0, -dtAnalysis.Rows(0).Item("Precipitation4"), dtAnalysis.Rows(0).Item("Precipitation4")) * 100 / dtAnalysis.Rows(0).Item("StartMeasure")) * 100) / 100 & "<br>" & vbCrLf
                        sEmailBody = sEmailBody & "Precipitation at 24h(µS): " & IIf(dtAnalysis.Rows(0).Item("Precipitation24") < 0, -dtAnalysis.Rows(0).Item("Precipitation24"), dtAnalysis.Rows(0).Item("Precipitation24")) & "<br>" & vbCrLf
                        If Not dtAnalysis.Rows(0).IsNull("StartMeasure") AndAlso dtAnalysis.Rows(0).Item("StartMeasure") <> 0 Then sEmailBody = sEmailBody & "Precipitation at 24h(%): " & CInt((IIf(dtAnalysis.Rows(0).Item("Precipitation24") < 0, -dtAnalysis.Rows(0).Item("Precipitation24"), dtAnalysis.Rows(0).Item("Precipitation24")) * 100 / dtAnalysis.Rows(0).Item("StartMeasure")) * 100) / 100 & "<br>" & vbCrLf
                        sEmailBody = sEmailBody & "Precipitation at INF(µS): " & IIf(dtAnalysis.Rows(0).Item("PrecipitationINF") < 0, -dtAnalysis.Rows(0).Item("PrecipitationINF"), dtAnalysis.Rows(0).Item("PrecipitationINF")) & "<br>" & vbCrLf
                        If Not dtAnalysis.Rows(0).IsNull("StartMeasure") AndAlso dtAnalysis.Rows(0).Item("StartMeasure") <> 0 Then sEmailBody = sEmailBody & "Precipitation at INF(%): " & CInt((IIf(dtAnalysis.Rows(0).Item("PrecipitationINF") < 0, -dtAnalysis.Rows(0).Item("PrecipitationINF"), dtAnalysis.Rows(0).Item("PrecipitationINF")) * 100 / dtAnalysis.Rows(0).Item("StartMeasure")) * 100) / 100 & "<br>" & vbCrLf
                    End If
                    If Not sat_temp = -100 Then
                        ' The English temperature line appears under the same -100 test.
                        sEmailBody = sEmailBody & "Saturation Temperature (°C): " & sat_temp & "<br>" & vbCrLf
                        If RabInfo.IsModuleEnabled("iss") Then sEmailBody = sEmailBody & "CHECK ISS: " & analysis_time & "<br>" & vbCrLf
                    End If
                    If saturationText > "" Then sEmailBody = sEmailBody & saturationText & "<br>" & vbCrLf
                    If Not dtAnalysis.Rows(0).IsNull("CorrectionFactor") Then
                        sEmailBody = sEmailBody & "Correction Factor (%/°C): " & dtAnalysis.Rows(0).Item("CorrectionFactor") & "<br>" & vbCrLf
                    End If
                    ' Sample Time and Max Time are shown only when the configuration gave values
                    ' above zero.
                    If cleaningTime > 0 Then sEmailBody = sEmailBody & "Sample Time (Sec): " & cleaningTime & "<br>" & vbCrLf
                    If analysisTime > 0 Then sEmailBody = sEmailBody & "Max Time (Sec): " & analysisTime & "<br>" & vbCrLf

                    sEmailBody = sEmailBody & str & "<br>" & vbCrLf
                    If Not dtAnalysis.Rows(0).IsNull("Note") Then
                        sEmailBody = sEmailBody + "Notes: " + "<br>" + dtAnalysis.Rows(0).Item("Note") + "<br>" + vbCrLf
                    End If

                End If
                ' The first analysis that has a row sets the title to "Report " plus its
                ' Description, with backslashes and slashes turned into underscores. Any later
                ' analysis replaces that with "CheckStab Report", so the title tells one analysis
                ' from several. A null Description gives an empty name after "Report ".
                If sEmailTitle = "" Then
                    ' Example: a Description of Lot 4/B gives the title Report Lot 4_B.
                    ' Backslashes are replaced first, then slashes.
                    sEmailTitle = "Report " & Replace(Replace(dtAnalysis.Rows(0).Item("Description").ToString(), "\", "_"), "/", "_")
                Else
                    ' Once the title is CheckStab Report it stays so for every later analysis,
                    ' since it is no longer empty.
                    sEmailTitle = "CheckStab Report"
                End If
            End If

        Next
        ' If no analysis had a row, the body stays empty and no mail goes out.
        If sEmailBody > "" Then
            ' The wrapper is added only once, after all analyses, so the sections separated by
            ' breaks share a single body element.
            sEmailBody = "<html><body>" + vbCrLf + sEmailBody
            sEmailBody = sEmailBody + "</body></html>" + vbCrLf
            ' Each trimmed address gets its own message with the same title, body and attachment.
            For Each ss In aEmailStrings
                ' Blank entries are skipped; for example a list of one;;two; sends two messages.
                If Trim(ss) > "" Then
                    ' pr_smtpemail fills the first two address arguments and the trimmed recipient
                    ' the next two; server, login, password, port and SSL flag come from the
                    ' form's pr_smtp fields in that order.
                    SendEmail(sEmailTitle, sEmailBody, aAttachments, pr_smtpemail, pr_smtpemail, Trim(ss), Trim(ss), pr_smtpserver, pr_smtplogin, pr_smtppwd, pr_smtpport, pr_smtpssl)
                End If
            Next
        End If

    End Sub

End Class
