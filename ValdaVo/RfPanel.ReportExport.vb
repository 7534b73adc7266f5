Imports System.IO
Imports System.Drawing
Imports Telerik.Reporting
Imports Telerik.Reporting.Processing
Imports System.Drawing.Printing
Imports Telerik.WinControls.UI.Localization


Partial Public Class RfPanel
    Inherits Telerik.WinControls.UI.RadForm

    ''' <summary>
    ''' Writes the chosen analyses to the export folder and, when any address is given, mails a
    ''' summary of the first one. pTypes is searched for the substrings xls, pdf and csv, so
    ''' "pdf,csv" gives a pdf report and a csv file but no spreadsheet, and a value naming none of
    ''' them writes no report file. pAnaIds and pAnaNames are read as parallel lists: every file
    ''' name, the mail subject and the mail body use entry 0 of each, while the report layouts
    ''' receive the whole id list.
    ''' </summary>
    Private Sub prs_reportExport(ByVal pAnaIds As ArrayList, ByVal pAnaNames As ArrayList, ByVal pTypId As Integer, ByVal pDisplayType As String, ByVal pDisplayForecast As Boolean, ByVal pTypes As String, ByVal pAttach As Boolean, ByVal pEmail1 As String, ByVal pEmail2 As String, ByVal pEmail3 As String, ByVal pEmail4 As String, ByVal pEmail5 As String)

        'export del report
        Dim _report As String
        ' Path of the main database. It is opened once for the condensed check and again before
        ' the mail step, and it is closed after each of those uses.
        Dim _dbName As String
        ' Declared with upper bound 2, which in VB gives three slots indexed 0 to 2.
        Dim _exportName(2) As String
        ' Reused: during the condensed check it holds each analysis row in turn, and in the mail
        ' step it holds the first analysis row that feeds the body.
        Dim _tempDT As DataTable
        ' Chooses between the condensed RfRDLCReports output and the full repAnalysis report for
        ' the xls and pdf files; the csv export does not look at it.
        Dim _Condensed As Boolean
        ' Set during the condensed check and set again from the Type column before the mail body
        ' is built, so the body never depends on the value the check left behind.
        Dim _analysisType As String

        ' Read first because both the condensed check and the mail step open this same path.
        _dbName = SharedFunctions.GetDBPath
        ' Each xls and pdf path is this folder, one backslash, then the file name; the csv step
        ' instead receives the folder and the bare file name as separate arguments.
        Dim _ExportPath As String = RabInfo.GetExportPath
        ' The export folder is created first, because the FileStream calls below fail if it does
        ' not exist. CreateDirectory also creates any missing parent folders.
        If Not System.IO.Directory.Exists(_ExportPath) Then System.IO.Directory.CreateDirectory(_ExportPath)


        ' The mail body stays empty unless the mail step finds the first analysis row and one of
        ' the language blocks builds it.
        _report = ""
        ' Filled only just before the sends, from the first analysis name.
        Dim _subject As String = ""
        ' Starts False, so if the database cannot be opened the full repAnalysis layout is
        ' produced.
        _Condensed = False
        ' Opening the main database gates the whole condensed check; the four further arguments
        ' are passed as empty strings.
        If pr_dbFunc.OpenDB(_dbName, "", "", "", "") Then
            ' Assumed true here and cleared by the first analysis that fails any test in the loop,
            ' which then exits at once without checking the rest.
            _Condensed = True
            ' Condensed layout is used only when every analysis in pAnaIds has a row, has type IST
            ' or DIT, and has simstabilab set. One miss anywhere falls back to the full
            ' repAnalysis layout for the whole batch. If the database does not open, _Condensed
            ' stays False and the full layout is used.
            For Each _analysisId In pAnaIds
                'verifico se tutti tipi sono corretti IST, DIT
                _tempDT = pr_dbFunc.GetAnalysisDT("ana_id = " & CInt(_analysisId), "")
                ' A missing analysis row stops the check, and the full layout is used.
                If _tempDT Is Nothing OrElse _tempDT.Rows.Count <= 0 Then
                    ' A missing row is treated the same as a wrong type: the batch cannot be
                    ' condensed.
                    _Condensed = False
                    Exit For
                End If
                ' After the loop, _analysisType holds the type of the last analysis checked. When
                ' IST and DIT are mixed, the condensed report receives the last one's type.
                _analysisType = _tempDT.Rows(0)("type")
                ' The flag is read only after the row is known to exist; it is tested together
                ' with the type just below.
                Dim _SimStability As Boolean = CBool(_tempDT.Rows(0)("simstabilab"))
                ' Example: a DIT row with simstabilab True passes and the loop moves to the next
                ' id; a DIT row with simstabilab False, or a SAT row with True, clears _Condensed
                ' and ends the loop.
                If (_analysisType <> "IST" AndAlso _analysisType <> "DIT") OrElse Not _SimStability Then
                    _Condensed = False
                    Exit For
                End If

            Next
            ' The database is closed after the check. The condensed report and the file writes
            ' below run with it closed.
            pr_dbFunc.CloseDB()
        End If
        ' The condensed report is produced by RfRDLCReports, which is given the ids and display
        ' options as properties and returns finished file bytes from GetReport.
        If _Condensed Then
            Dim _condensedReport As RfRDLCReports
            _condensedReport = New RfRDLCReports
            ' The whole id list is passed, so the condensed report covers every analysis even
            ' though its file names use only the first one.
            _condensedReport.AnalysisIds = pAnaIds
            ' This is the value left by the checking loop above. Within this branch it is always
            ' IST or DIT.
            _condensedReport.AnalysisType = _analysisType
            ' The display type is passed through unchanged; it also decides the AutomaticY setting
            ' just below.
            _condensedReport.DisplayMode = pDisplayType
            _condensedReport.DisplayForecast = pDisplayForecast
            ' The x axis is automatic in both layouts: this property here and the AutomaticX
            ' parameter in the full report.
            _condensedReport.AutomaticX = True
            ' The condensed and full branches apply the same rule: AutomaticY is off only for REL
            ' and REP. Keep both branches in step.
            If pDisplayType = "REL" Or pDisplayType = "REP" Then
                ' Example: pDisplayType "REL" gives AutomaticY False, while "ABS" or an empty
                ' string gives True.
                _condensedReport.AutomaticY = False
            Else
                _condensedReport.AutomaticY = True
            End If
            ' Slot 0 holds the xls path, 1 the pdf path and 2 the csv result. A format that was
            ' not requested leaves its slot as "". The whole array, empty slots included, becomes
            ' the mail attachments.
            _exportName(0) = ""
            _exportName(1) = ""
            _exportName(2) = ""
            ' Contains is a substring test, so "xlsx" in pTypes also matches here.
            If pTypes.Contains("xls") Then
                ' GetReport is called with the format name "Excel" and its bytes are saved under
                ' an .xls name; the full branch below asks its processor for "XLS" instead.
                Dim _bytes() As Byte = _condensedReport.GetReport("Excel")
                ' The file name is built from the first analysis only: its name with "\" and "/"
                ' turned into "_", its id padded to five digits, and the current date as
                ' yyyy-MM-dd. Name "Lot A/2" with id 42 gives "Lot A_2_00042_<date>.xls". Ids
                ' above 99999 keep all their digits. FileMode.Create overwrites an export of the
                ' same analysis made earlier that day.
                _exportName(0) = _ExportPath & "\" & Replace(Replace(pAnaNames(0), "\", "_"), "/", "_") & "_" & Format(pAnaIds(0), "00000") & "_" & Format(Now, "yyyy-MM-dd") & ".xls"

                ' FileMode.Create makes a new file or truncates an existing one, so a shorter
                ' report leaves none of the older file's bytes behind.
                Dim _FS As New FileStream(_exportName(0), FileMode.Create)
                ' The whole byte array is written in one call, starting at offset 0.
                _FS.Write(_bytes, 0, _bytes.Length)
                _FS.Flush()
                ' Closing releases the file handle, so the file is not held open while the csv
                ' export and mail step run.
                _FS.Close()
            End If
            ' Tested independently of the xls check, so both files are written when pTypes names
            ' both formats.
            If pTypes.Contains("pdf") Then
                ' The same GetReport call renders the pdf, with only the format name changed.
                Dim _bytes() As Byte = _condensedReport.GetReport("PDF")
                ' Built with the same pattern as the xls path, so both files of one export share a
                ' base name and differ only in extension.
                _exportName(1) = _ExportPath & "\" & Replace(Replace(pAnaNames(0), "\", "_"), "/", "_") & "_" & Format(pAnaIds(0), "00000") & "_" & Format(Now, "yyyy-MM-dd") & ".pdf"

                ' Same create, write, flush and close sequence as the xls file.
                Dim _FS As New FileStream(_exportName(1), FileMode.Create)
                _FS.Write(_bytes, 0, _bytes.Length)
                _FS.Flush()
                _FS.Close()
            End If
        Else
            ' Full layout: repAnalysis is driven only by the parameters added below.
            Dim _instanceSource As InstanceReportSource = New InstanceReportSource()
            ' A new repAnalysis instance is made for every export, so its parameters and page
            ' settings start fresh each time.
            _instanceSource.ReportDocument = New repAnalysis

            'probabilmente si puo fare in modo piu efficiente tramite una procedura 
            'memorizzata che prenda in ingresso la stringa e poi inoltre 
            'forse direttamente un resultset

            _instanceSource.Parameters.Add(New Parameter("Ids", pAnaIds))
            ' typId reaches only the full report; the condensed branch has no property for it.
            _instanceSource.Parameters.Add(New Parameter("typId", pTypId))
            ' DisplayType and DisplayForecast carry the same values the condensed branch sets as
            ' properties.
            _instanceSource.Parameters.Add(New Parameter("DisplayType", pDisplayType))
            _instanceSource.Parameters.Add(New Parameter("DisplayForecast", pDisplayForecast))
            _instanceSource.Parameters.Add(New Parameter("AutomaticX", True))
            ' Same AutomaticY rule as the condensed branch above.
            If pDisplayType = "REL" Or pDisplayType = "REP" Then
                _instanceSource.Parameters.Add(New Parameter("AutomaticY", False))
            Else
                _instanceSource.Parameters.Add(New Parameter("AutomaticY", True))
            End If

            ' Extrapolation is passed as an empty string and DisplayDetails as False on every
            ' export from this method.
            _instanceSource.Parameters.Add(New Parameter("Extrapolation", ""))
            _instanceSource.Parameters.Add(New Parameter("DisplayDetails", False))
            ' The filter points count is read from form state at the moment of the call, so two
            ' exports can differ if that setting changed between them.
            _instanceSource.Parameters.Add(New Parameter("FilterPointsCount", pr_filterPointsCount))
            ' The legend position is taken from the chart currently shown on this form, so the
            ' export matches the on-screen legend.
            _instanceSource.Parameters.Add(New Parameter("LegendPosition", udgGrafico.ugGraphic.rchGraphic.Legend.Appearance.Position.AlignedPosition))


            _exportName(0) = ""
            _exportName(1) = ""
            _exportName(2) = ""
            ' PrinterSettings starts from the default printer, whose page settings the export
            ' inherits.
            Dim _printSettings As System.Drawing.Printing.PrinterSettings = New System.Drawing.Printing.PrinterSettings()

            ' set the margins to your taste
            _printSettings.DefaultPageSettings.Margins = New Margins(59, 39, 39, 39)

            ' The page settings are built from the default printer's page settings with the
            ' margins set above. They must be assigned to the document before either RenderReport
            ' call.
            Dim _pageSettings As New Telerik.Reporting.Drawing.PageSettings(_printSettings.DefaultPageSettings, _printSettings)

            ' The margins set above are left 59, right 39, top 39 and bottom 39 in hundredths of
            ' an inch, the units used by System.Drawing.Printing.Margins, so the left margin is
            ' 0.59 inch and the others 0.39 inch.
            _instanceSource.ReportDocument.PageSettings = _pageSettings

            ' Each format gets its own ReportProcessor, created only when that format is
            ' requested.
            If pTypes.Contains("xls") Then
                Dim processingReportExport2007 As Telerik.Reporting.Processing.ReportProcessor = New Telerik.Reporting.Processing.ReportProcessor()
                ' Both formats render from the same InstanceReportSource and parameters, so the
                ' xls and pdf files show the same data.
                Dim _bytes() As Byte = processingReportExport2007.RenderReport("XLS", _instanceSource, Nothing).DocumentBytes
                ' The full layout names its files exactly as the condensed one does, so switching
                ' layout does not change the file name for the same analysis and day.
                _exportName(0) = _ExportPath & "\" & Replace(Replace(pAnaNames(0), "\", "_"), "/", "_") & "_" & Format(pAnaIds(0), "00000") & "_" & Format(Now, "yyyy-MM-dd") & ".xls"

                ' FileMode.Create replaces a same-named file here as well.
                Dim _FS As New FileStream(_exportName(0), FileMode.Create)
                _FS.Write(_bytes, 0, _bytes.Length)
                _FS.Flush()
                _FS.Close()
            End If

            If pTypes.Contains("pdf") Then
                ' A separate processor renders the pdf, independent of the one used for the
                ' spreadsheet.
                Dim processingReportExportPdf As Telerik.Reporting.Processing.ReportProcessor = New Telerik.Reporting.Processing.ReportProcessor()
                ' DocumentBytes holds the finished pdf, which is written to disk unchanged.
                Dim _bytes() As Byte = processingReportExportPdf.RenderReport("PDF", _instanceSource, Nothing).DocumentBytes
                _exportName(1) = _ExportPath & "\" & Replace(Replace(pAnaNames(0), "\", "_"), "/", "_") & "_" & Format(pAnaIds(0), "00000") & "_" & Format(Now, "yyyy-MM-dd") & ".pdf"

                ' Same write, flush and close sequence as the xls file of this branch.
                Dim _FS As New FileStream(_exportName(1), FileMode.Create)
                _FS.Write(_bytes, 0, _bytes.Length)
                _FS.Flush()
                _FS.Close()
            End If


        End If

        ' Example: pTypes "csv" skips both report writes above, leaving slots 0 and 1 as empty
        ' strings, and only this export produces a file.
        If pTypes.Contains("csv") Then
            ' Unlike the xls and pdf names, this holds only the file name. The folder is passed
            ' separately to CSVExport, and the slot is then replaced with whatever CSVExport
            ' returns.
            _exportName(2) = Replace(Replace(pAnaNames(0), "\", "_"), "/", "_") & "_" & Format(pAnaIds(0), "00000") & "_" & Format(Now, "yyyy-MM-dd") & ".csv"
            ' The CSV export runs after either report branch and is independent of the condensed
            ' check. It covers only the first analysis.
            _exportName(2) = SharedFunctions.CSVExport(pr_dbFunc, _ExportPath, _exportName(2), CInt(pAnaIds(0)), CStr(pAnaNames(0)), True, True, True, False)
        End If

        ' In VB string comparison, Nothing compares equal to "". An empty or Nothing address
        ' therefore never counts as a recipient, here or in the sends below.
        If (pEmail1 > "" OrElse pEmail2 > "" OrElse pEmail3 > "" OrElse pEmail4 > "" OrElse pEmail5 > "") Then
            ' The SMTP values start empty, so the completeness check below fails unless LoadSMTP
            ' supplies every one of them.
            Dim _smtpserver As String = ""
            Dim _smtplogin As String = ""
            Dim _smtppassword As String = ""
            Dim _smtpemail As String = ""
            Dim _smtpssl As Boolean = False
            ' Port 25 and SSL off are the starting values; if LoadSMTP leaves them as they are,
            ' these are what SendEmail receives.
            Dim _smtpport As Short = 25
            Dim _smtpMessageHeader As String = ""
            ' Held as text and turned back into a Boolean with CBool before the SMTP step.
            Dim _result As String = False.ToString
            Dim _virtualPath As String = "E:\DA\ValdaVo\daq.mdb"
            ' The main database is tried first and the second path only if the main one fails to
            ' open. If neither opens, no mail is sent and no dialog is shown.
            If pr_dbFunc.OpenDB(_dbName, "", "", "", "") Then
                ' Opening either database sets the flag, and the Finally below closes whichever
                ' one was opened.
                _result = True.ToString
            ElseIf pr_dbFunc.OpenDB(_virtualPath, "", "", "", "") Then
                _result = True.ToString
            End If


            ' _result holds "True" or "False" as text, and CBool turns it back into a Boolean.
            If CBool(_result) Then
                ' The Try has no Catch, so an exception from LoadSMTP, the row query or a send
                ' still closes the database and then leaves this method.
                Try
                ' Called with server, login, password, sender address, port, SSL flag and header
                ' in that order; the values are checked right after the call.
                pr_dbFunc.LoadSMTP(_smtpserver, _smtplogin, _smtppassword, _smtpemail, _smtpport, _smtpssl, _smtpMessageHeader)
                ' Mail goes out only when server, login, password and sender are all non-empty and
                ' the port is positive, as checked after LoadSMTP runs. Otherwise nothing is sent,
                ' silently, and the database is still closed below.
                If _smtpserver > "" AndAlso _smtplogin > "" AndAlso _smtppassword > "" AndAlso _smtpemail > "" AndAlso _smtpport > 0 Then
                    ' The mail body describes the first analysis only, even when several were
                    ' exported.
                    _tempDT = pr_dbFunc.GetAnalysisDT("analisi.ana_id = " & CInt(pAnaIds(0)), "")
                    ' If the first id has no row, no body is built, no dialog is shown and nothing
                    ' is sent, while Finally still closes the database.
                    If _tempDT IsNot Nothing AndAlso _tempDT.Rows.Count > 0 Then
                        ' Keeps Decimal's default of 0 when Ipt is null, which then fails the
                        ' positive Ipt test below.
                        Dim _t1 As Decimal
                        ' -100 is the "not set" marker tested before the saturation line is
                        ' printed.
                        Dim _saturationTemperature As Decimal = -100
                        ' Stays 0 unless a SAT row holds areadif.
                        Dim _areaDif As Decimal = 0
                        Dim _corrType As Decimal
                        Dim _analysisSerialNo As String

                        Dim _firmware As String
                        Dim _maxTime As Integer
                        Dim _sampleTime As Integer
                        Dim _analisyInfo As String

                        ' These start empty or zero so that, when GetAnalysisConfiguration returns
                        ' False, the sample and max time lines are skipped and the serial line is
                        ' blank.
                        _analysisSerialNo = ""
                        _firmware = ""
                        _maxTime = 0
                        _sampleTime = 0
                        _analisyInfo = ""

                        'recupero dati da firmware solo se valorizzati
                        If pr_dbFunc.GetAnalysisConfiguration(CInt(pAnaIds(0)), _analysisSerialNo, _firmware, _maxTime, _sampleTime, _corrType) Then
                            ' The serial is stored as hexadecimal text and shown in decimal, so
                            ' "1A" prints as 26. Text that is not valid hex makes Convert.ToInt32
                            ' throw.
                            _analisyInfo = "Serial: " & Convert.ToInt32(_analysisSerialNo, 16).ToString & " Firmware " & _firmware
                        End If

                        ' A null Type becomes "". That takes the final Else branch below, sets no
                        ' saturation temperature, and gives the title "Minicontact Analysis".
                        If Not _tempDT.Rows(0).IsNull("Type") Then
                            ' Example: Type "MCL" selects the long minicontact title and adds the
                            ' 4h, 24h and INF lines in every language block.
                            _analysisType = _tempDT.Rows(0)("Type")
                        Else
                            ' An empty type also skips the MCL and DIT extra lines and the SAT
                            ' verdict.
                            _analysisType = ""
                        End If
                        ' Filled only for SAT rows that pass the Ipt and saturation tests; while
                        ' it is empty, no language block adds a verdict line.
                        Dim _stabilityInstruction As String = ""

                        ' The saturation temperature stays at the -100 sentinel unless one of SAT,
                        ' MCC or FST sets it below. The saturation and ISS lines of the mail are
                        ' printed only when the sentinel has been replaced. A stored value of
                        ' exactly -100 is therefore hidden too.
                        If _analysisType = "SAT" Then
                            ' Each SAT column keeps its default when null: 0 for Ipt and areadif,
                            ' the -100 marker for the saturation temperature.
                            If Not _tempDT.Rows(0).IsNull("Ipt") Then
                                ' _t1 is also the input passed to GetIPTSaturation and
                                ' GetSaturationStability below.
                                _t1 = _tempDT.Rows(0)("Ipt")
                            End If

                            If Not _tempDT.Rows(0).IsNull("SaturationTemperature") Then
                                _saturationTemperature = _tempDT.Rows(0)("SaturationTemperature")
                            End If

                            If Not _tempDT.Rows(0).IsNull("areadif") Then
                                _areaDif = _tempDT.Rows(0)("areadif")
                            End If
                            Dim _iptSaturationText As String = ""
                            ' The coloured verdict line needs Ipt and SaturationTemperature both
                            ' present and Ipt above zero. Otherwise _stabilityInstruction stays
                            ' empty and no verdict line is added to the mail.
                            If Not _tempDT.Rows(0).IsNull("Ipt") AndAlso Not _tempDT.Rows(0).IsNull("SaturationTemperature") AndAlso _t1 > 0 Then
                                ' Ipt is formatted with "###0.0", so 85.27 prints as "85.3". The
                                ' Select below reads _iptSaturationText after it has been passed
                                ' to GetSaturationStability.
                                _stabilityInstruction = "IPT: " & Format(_t1, "###0.0") & " IPT SAT:" & Format(pr_dbFunc.GetIPTSaturation(_t1), "###0.0") & " °C / " & pr_dbFunc.GetSaturationStability(_saturationTemperature, _t1, _iptSaturationText)
                                ' Only STABILE, RISCHIO and INSTABILE map to green, orange and
                                ' red. Any other text, including empty, drops the whole verdict
                                ' line, not only its colour.
                                Select Case _iptSaturationText
                                    ' Example: a verdict text of RISCHIO wraps the whole IPT line
                                    ' in an orange span with white text, so the line shows
                                    ' highlighted in the mail.
                                    Case "STABILE"
                                        _stabilityInstruction = "<span style=""background-color:Green; color:White"">" & _stabilityInstruction & "</span>"
                                    Case "RISCHIO"
                                        _stabilityInstruction = "<span style=""background-color:Orange; color:White"">" & _stabilityInstruction & "</span>"
                                    Case "INSTABILE"
                                        _stabilityInstruction = "<span style=""background-color:Red; color:White"">" & _stabilityInstruction & "</span>"
                                    Case Else
                                        _stabilityInstruction = ""
                                End Select
                            End If
                        ElseIf _analysisType = "MCL" OrElse _analysisType = "DIT" Then
                        Else
                            'MC saturation temerature is cumulative area
                            If _analysisType = "MCC" Then
                                ' MCL and DIT take the empty branch above and set nothing, so
                                ' their mail has no saturation or verdict line; MCC and FST read
                                ' only the saturation temperature here.
                                If Not _tempDT.Rows(0).IsNull("SaturationTemperature") Then
                                    _saturationTemperature = _tempDT.Rows(0)("SaturationTemperature")
                                End If
                            ElseIf _analysisType = "FST" Then
                                If Not _tempDT.Rows(0).IsNull("SaturationTemperature") Then
                                    _saturationTemperature = _tempDT.Rows(0)("SaturationTemperature")
                                End If
                            End If

                        End If

                        ' The mail language follows the UI culture's two-letter code. Any code
                        ' without a case gets the English block. The six blocks are parallel: a
                        ' field added, removed or reordered in one must be changed in all of them.
                        ' Only the labels differ, and the analysis title stays in English in every
                        ' language.
                        Select Case Threading.Thread.CurrentThread.CurrentUICulture.TwoLetterISOLanguageName
                            ' French block. Its field labels are French, while the title, the
                            ' Project and Notes labels and the CHECK ISS line stay in English.
                            Case "fr"
                                ' Each language block starts the body afresh, so only the chosen
                                ' block's text is sent.
                                _report = "<html><body>" & vbCrLf
                                ' Title by analysis type. Any type not listed, including an empty
                                ' one, gets "Minicontact Analysis".
                                _report = _report + IIf(_analysisType = "IST", "ISTC-CHECK", IIf(_analysisType = "SAT", "Saturation Analysis", IIf(_analysisType = "FST", "Würdig Saturation", IIf(_analysisType = "MCC", "Calcium Analysis", IIf(_analysisType = "MCL", "Long Minicontact Analysis", IIf(_analysisType = "DIT", "DIT Analysis", "Minicontact Analysis")))))) + "<br>" + vbCrLf
                                ' SaveTime is appended with no null check; a date value is turned
                                ' into text by VB's default conversion, which follows the current
                                ' culture.
                                _report = _report & _tempDT.Rows(0)("SaveTime") & "<br>" & vbCrLf

                                If Not _tempDT.Rows(0).IsNull("ProjectDescription") Then
                                    _report = _report + "Project: " + _tempDT.Rows(0)("ProjectDescription") + "<br>" + vbCrLf
                                End If
                                If Not _tempDT.Rows(0).IsNull("Description") Then
                                    _report = _report + "Échantillon: " + _tempDT.Rows(0)("Description") + "<br>" + vbCrLf
                                End If
                                If Not _tempDT.Rows(0).IsNull("SampleTypeDescription") Then
                                    _report = _report + "Type d'échantillon: " + _tempDT.Rows(0)("SampleTypeDescription") + "<br>" + vbCrLf
                                End If
                                If Not _tempDT.Rows(0).IsNull("StartMeasure") Then
                                    ' StartMeasure and EndMeasure are printed as stored with no
                                    ' rounding; the percentage lines are the only rounded values
                                    ' in the body.
                                    _report = _report & "Conductivité départ (µS): " & _tempDT.Rows(0)("StartMeasure") & "<br>" & vbCrLf
                                End If
                                If Not _tempDT.Rows(0).IsNull("EndMeasure") Then
                                    _report = _report & "Conductivité finale (µS): " & _tempDT.Rows(0)("EndMeasure") & "<br>" & vbCrLf
                                End If
                                If Not _tempDT.Rows(0).IsNull("Precipitation") Then
                                    ' IIf shows the absolute value, so a stored -12.34 prints as
                                    ' 12.34. IIf evaluates both the negated and the plain value
                                    ' before choosing, so the column must hold a number whether it
                                    ' is negative or not.
                                    _report = _report & "Précipitation finale (µS): " & IIf(_tempDT.Rows(0)("Precipitation") < 0, -_tempDT.Rows(0)("Precipitation"), _tempDT.Rows(0)("Precipitation")) & "<br>" & vbCrLf
                                    ' The percentage keeps two decimals. |Precipitation| * 100 /
                                    ' StartMeasure is the percent; it is multiplied by 100,
                                    ' rounded by CInt, then divided by 100. Example: Precipitation
                                    ' -12.34 and StartMeasure 250 give 1234 / 250 = 4.936, then
                                    ' 493.6, then CInt 494, so 4.94 is shown. CInt rounds halves
                                    ' to the even neighbour, so 12.5 becomes 12 and 0.125 % shows
                                    ' as 0.12. Every "%" line in every language uses this same
                                    ' formula, only on a different column, and is left out when
                                    ' StartMeasure is null or zero.
                                    If Not _tempDT.Rows(0).IsNull("StartMeasure") AndAlso _tempDT.Rows(0)("StartMeasure") <> 0 Then _report = _report & "Précipitation finale (%): " & CInt((IIf(_tempDT.Rows(0)("Precipitation") < 0, -_tempDT.Rows(0)("Precipitation"), _tempDT.Rows(0)("Precipitation")) * 100) / _tempDT.Rows(0)("StartMeasure") * 100) / 100 & "<br>" & vbCrLf
                                End If

                                If (_analysisType = "MCL" OrElse _analysisType = "DIT") Then
                                    ' For MCL and DIT the 4h, 24h and INF columns are read with no
                                    ' IsNull check. These rows must hold values in Precipitation4,
                                    ' Precipitation24 and PrecipitationINF.
                                    _report = _report & "Précipitation à 4h(µS): " & IIf(_tempDT.Rows(0)("Precipitation4") < 0, -_tempDT.Rows(0)("Precipitation4"), _tempDT.Rows(0)("Precipitation4")) & "<br>" & vbCrLf
                                    ' Example: Precipitation4 -50 with StartMeasure 200 gives 5000
                                    ' / 200 = 25, then 2500, then CInt 2500 and 25 after dividing,
                                    ' so 25 is shown.
                                    If Not _tempDT.Rows(0).IsNull("StartMeasure") AndAlso _tempDT.Rows(0)("StartMeasure") <> 0 Then _report = _report & "Précipitation à 4h(%): " & CInt((IIf(_tempDT.Rows(0)("Precipitation4") < 0, -_tempDT.Rows(0)("Precipitation4"), _tempDT.Rows(0)("Precipitation4")) * 100) / _tempDT.Rows(0)("StartMeasure") * 100) / 100 & "<br>" & vbCrLf
                                    _report = _report & "Précipitation à 24h(µS): " & IIf(_tempDT.Rows(0)("Precipitation24") < 0, -_tempDT.Rows(0)("Precipitation24"), _tempDT.Rows(0)("Precipitation24")) & "<br>" & vbCrLf
                                    ' Example: Precipitation24 -80.5 with StartMeasure 200 gives
                                    ' 8050 / 200 = 40.25, then 4025, so 40.25 is shown.
                                    If Not _tempDT.Rows(0).IsNull("StartMeasure") AndAlso _tempDT.Rows(0)("StartMeasure") <> 0 Then _report = _report & "Précipitation à 24h(%): " & CInt((IIf(_tempDT.Rows(0)("Precipitation24") < 0, -_tempDT.Rows(0)("Precipitation24"), _tempDT.Rows(0)("Precipitation24")) * 100) / _tempDT.Rows(0)("StartMeasure") * 100) / 100 & "<br>" & vbCrLf
                                    _report = _report & "Précipitation à INF(µS): " & IIf(_tempDT.Rows(0)("PrecipitationINF") < 0, -_tempDT.Rows(0)("PrecipitationINF"), _tempDT.Rows(0)("PrecipitationINF")) & "<br>" & vbCrLf
                                    ' Example: PrecipitationINF 0 prints 0 in the µS line and,
                                    ' with a nonzero StartMeasure, 0 in the percent line.
                                    If Not _tempDT.Rows(0).IsNull("StartMeasure") AndAlso _tempDT.Rows(0)("StartMeasure") <> 0 Then _report = _report & "Précipitation à INF(%): " & CInt((IIf(_tempDT.Rows(0)("PrecipitationINF") < 0, -_tempDT.Rows(0)("PrecipitationINF"), _tempDT.Rows(0)("PrecipitationINF")) * 100) / _tempDT.Rows(0)("StartMeasure") * 100) / 100 & "<br>" & vbCrLf
                                End If

                                ' _areaDif is only read from the row for SAT, so other types print
                                ' 0 here when the iss module is enabled.
                                If _saturationTemperature <> -100 Then
                                    ' The temperature is printed as the stored Decimal, so how
                                    ' many decimals appear depends on the value itself.
                                    _report = _report & "Température de saturation (°C): " & _saturationTemperature & "<br>" & vbCrLf
                                    ' The CHECK ISS line needs the iss module as well as a
                                    ' saturation temperature that replaced the marker.
                                    If RabInfo.IsModuleEnabled("iss") Then
                                        _report = _report & "CHECK ISS: " & _areaDif & "<br>" & vbCrLf
                                    End If
                                End If

                                If _stabilityInstruction > "" Then
                                    _report = _report & _stabilityInstruction & "<br>" & vbCrLf
                                End If
                                If Not _tempDT.Rows(0).IsNull("CorrectionFactor") Then
                                    ' The correction factor is printed as stored whenever the
                                    ' column has a value.
                                    _report = _report & "Facteur de correction (%/°C): " & _tempDT.Rows(0)("CorrectionFactor") & "<br>" & vbCrLf
                                End If
                                ' A zero or negative time means not set, and the line is left out.
                                If _sampleTime > 0 Then
                                    _report = _report & "Temps échantillon (Sec): " & _sampleTime & "<br>" & vbCrLf
                                End If
                                If _maxTime > 0 Then
                                    _report = _report & "Temps Max (Sec): " & _maxTime & "<br>" & vbCrLf
                                End If
                                ' The line break is added even when _analisyInfo is empty, so a
                                ' missing configuration leaves a blank line in the mail.
                                _report = _report & _analisyInfo & "<br>" & vbCrLf
                                ' The note begins on its own line because a break sits between the
                                ' label and the note text.
                                If Not _tempDT.Rows(0).IsNull("Note") Then
                                    _report = _report + "Notes: " + "<br>" + _tempDT.Rows(0)("Note") + "<br>" + vbCrLf
                                End If

                                ' The closing tags end the French body, and the Select then skips
                                ' the other blocks.
                                _report = _report & "</body></html>" & vbCrLf
                            ' German block. Projekt is translated but the Notes label stays in
                            ' English, and the INF lines are labelled as a maximum decrease.
                            Case "de"
                                _report = "<html><body>" & vbCrLf
                                _report = _report + IIf(_analysisType = "IST", "ISTC-CHECK", IIf(_analysisType = "SAT", "Saturation Analysis", IIf(_analysisType = "FST", "Würdig Saturation", IIf(_analysisType = "MCC", "Calcium Analysis", IIf(_analysisType = "MCL", "Long Minicontact Analysis", IIf(_analysisType = "DIT", "DIT Analysis", "Minicontact Analysis")))))) + "<br>" + vbCrLf
                                _report = _report & _tempDT.Rows(0)("SaveTime") & "<br>" & vbCrLf

                                If Not _tempDT.Rows(0).IsNull("ProjectDescription") Then
                                    _report = _report + "Projekt: " + _tempDT.Rows(0)("ProjectDescription") + "<br>" + vbCrLf
                                End If
                                If Not _tempDT.Rows(0).IsNull("Description") Then
                                    _report = _report + "Probe: " + _tempDT.Rows(0)("Description") + "<br>" + vbCrLf
                                End If
                                If Not _tempDT.Rows(0).IsNull("SampleTypeDescription") Then
                                    _report = _report + "Probentyp: " + _tempDT.Rows(0)("SampleTypeDescription") + "<br>" + vbCrLf
                                End If
                                If Not _tempDT.Rows(0).IsNull("StartMeasure") Then
                                    _report = _report & "Anfangs-Leitfähigkeit (µS): " & _tempDT.Rows(0)("StartMeasure") & "<br>" & vbCrLf
                                End If
                                If Not _tempDT.Rows(0).IsNull("EndMeasure") Then
                                    _report = _report & "End-Leitfähigkeit (µS): " & _tempDT.Rows(0)("EndMeasure") & "<br>" & vbCrLf
                                End If

                                If Not _tempDT.Rows(0).IsNull("Precipitation") Then
                                    ' Same absolute-value display as the French block, under a
                                    ' label meaning total decrease.
                                    _report = _report & "Gesamte Abnahme (µS): " & IIf(_tempDT.Rows(0)("Precipitation") < 0, -_tempDT.Rows(0)("Precipitation"), _tempDT.Rows(0)("Precipitation")) & "<br>" & vbCrLf
                                    If Not _tempDT.Rows(0).IsNull("StartMeasure") AndAlso _tempDT.Rows(0)("StartMeasure") <> 0 Then _report = _report & "Gesamte Abnahme (%): " & CInt((IIf(_tempDT.Rows(0)("Precipitation") < 0, -_tempDT.Rows(0)("Precipitation"), _tempDT.Rows(0)("Precipitation")) * 100) / _tempDT.Rows(0)("StartMeasure") * 100) / 100 & "<br>" & vbCrLf
                                End If

                                If (_analysisType = "MCL" OrElse _analysisType = "DIT") Then
                                    _report = _report & "Abnahme nach 4h(µS): " & IIf(_tempDT.Rows(0)("Precipitation4") < 0, -_tempDT.Rows(0)("Precipitation4"), _tempDT.Rows(0)("Precipitation4")) & "<br>" & vbCrLf
                                    If Not _tempDT.Rows(0).IsNull("StartMeasure") AndAlso _tempDT.Rows(0)("StartMeasure") <> 0 Then _report = _report & "Abnahme nach 4h(%): " & CInt((IIf(_tempDT.Rows(0)("Precipitation4") < 0, -_tempDT.Rows(0)("Precipitation4"), _tempDT.Rows(0)("Precipitation4")) * 100) / _tempDT.Rows(0)("StartMeasure") * 100) / 100 & "<br>" & vbCrLf
                                    _report = _report & "Abnahme nach 24h(µS): " & IIf(_tempDT.Rows(0)("Precipitation24") < 0, -_tempDT.Rows(0)("Precipitation24"), _tempDT.Rows(0)("Precipitation24")) & "<br>" & vbCrLf
                                    If Not _tempDT.Rows(0).IsNull("StartMeasure") AndAlso _tempDT.Rows(0)("StartMeasure") <> 0 Then _report = _report & "Abnahme nach 24h(%): " & CInt((IIf(_tempDT.Rows(0)("Precipitation24") < 0, -_tempDT.Rows(0)("Precipitation24"), _tempDT.Rows(0)("Precipitation24")) * 100) / _tempDT.Rows(0)("StartMeasure") * 100) / 100 & "<br>" & vbCrLf
                                    _report = _report & "Abnahme Maximal (µS): " & IIf(_tempDT.Rows(0)("PrecipitationINF") < 0, -_tempDT.Rows(0)("PrecipitationINF"), _tempDT.Rows(0)("PrecipitationINF")) & "<br>" & vbCrLf
                                    If Not _tempDT.Rows(0).IsNull("StartMeasure") AndAlso _tempDT.Rows(0)("StartMeasure") <> 0 Then _report = _report & "Abnahme Maximal (%): " & CInt((IIf(_tempDT.Rows(0)("PrecipitationINF") < 0, -_tempDT.Rows(0)("PrecipitationINF"), _tempDT.Rows(0)("PrecipitationINF")) * 100) / _tempDT.Rows(0)("StartMeasure") * 100) / 100 & "<br>" & vbCrLf
                                End If


                                If _saturationTemperature <> -100 Then
                                    ' Printed only when the -100 marker was replaced, exactly as
                                    ' in the other blocks.
                                    _report = _report & "Sättigungstemperatur (°C): " & _saturationTemperature & "<br>" & vbCrLf
                                    If RabInfo.IsModuleEnabled("iss") Then
                                        _report = _report & "CHECK ISS: " & _areaDif & "<br>" & vbCrLf
                                    End If
                                End If

                                If _stabilityInstruction > "" Then
                                    _report = _report & _stabilityInstruction & "<br>" & vbCrLf
                                End If
                                If Not _tempDT.Rows(0).IsNull("CorrectionFactor") Then
                                    _report = _report & "Korrekturfaktor (%/°C): " & _tempDT.Rows(0)("CorrectionFactor") & "<br>" & vbCrLf
                                End If
                                If _sampleTime > 0 Then
                                    ' Seconds are abbreviated Sek in this block.
                                    _report = _report & "Probenzeit (Sek): " & _sampleTime & "<br>" & vbCrLf
                                End If
                                If _maxTime > 0 Then
                                    _report = _report & "Maximale Zeit (Sek): " & _maxTime & "<br>" & vbCrLf
                                End If
                                _report = _report & _analisyInfo & "<br>" & vbCrLf
                                If Not _tempDT.Rows(0).IsNull("Note") Then
                                    _report = _report + "Notes: " + "<br>" + _tempDT.Rows(0)("Note") + "<br>" + vbCrLf
                                End If

                                _report = _report & "</body></html>" & vbCrLf
                            ' Spanish block, with the same fields in the same order as the others
                            ' and Notas as the note label.
                            Case "es"
                                _report = "<html><body>" & vbCrLf
                                _report = _report + IIf(_analysisType = "IST", "ISTC-CHECK", IIf(_analysisType = "SAT", "Saturation Analysis", IIf(_analysisType = "FST", "Würdig Saturation", IIf(_analysisType = "MCC", "Calcium Analysis", IIf(_analysisType = "MCL", "Long Minicontact Analysis", IIf(_analysisType = "DIT", "DIT Analysis", "Minicontact Analysis")))))) + "<br>" + vbCrLf
                                _report = _report & _tempDT.Rows(0)("SaveTime") & "<br>" & vbCrLf

                                If Not _tempDT.Rows(0).IsNull("ProjectDescription") Then
                                    _report = _report + "Proyecto: " + _tempDT.Rows(0)("ProjectDescription") + "<br>" + vbCrLf
                                End If
                                If Not _tempDT.Rows(0).IsNull("Description") Then
                                    _report = _report + "Muestra: " + _tempDT.Rows(0)("Description") + "<br>" + vbCrLf
                                End If
                                If Not _tempDT.Rows(0).IsNull("SampleTypeDescription") Then
                                    _report = _report + "Tipo de muestra: " + _tempDT.Rows(0)("SampleTypeDescription") + "<br>" + vbCrLf
                                End If
                                If Not _tempDT.Rows(0).IsNull("StartMeasure") Then
                                    _report = _report & "Condutividad Inicial (µS): " & _tempDT.Rows(0)("StartMeasure") & "<br>" & vbCrLf
                                End If
                                If Not _tempDT.Rows(0).IsNull("EndMeasure") Then
                                    _report = _report & "Condutividad Final (µS): " & _tempDT.Rows(0)("EndMeasure") & "<br>" & vbCrLf
                                End If
                                If Not _tempDT.Rows(0).IsNull("Precipitation") Then
                                    ' Example: Precipitation 15 with StartMeasure 300 shows 15 in
                                    ' the µS line and 5 in the percent line, since 1500 / 300 = 5,
                                    ' then 500, then 5.
                                    _report = _report & "Precipitación Final (µS): " & IIf(_tempDT.Rows(0)("Precipitation") < 0, -_tempDT.Rows(0)("Precipitation"), _tempDT.Rows(0)("Precipitation")) & "<br>" & vbCrLf
                                    If Not _tempDT.Rows(0).IsNull("StartMeasure") AndAlso _tempDT.Rows(0)("StartMeasure") <> 0 Then _report = _report & "Precipitación Final (%): " & CInt((IIf(_tempDT.Rows(0)("Precipitation") < 0, -_tempDT.Rows(0)("Precipitation"), _tempDT.Rows(0)("Precipitation")) * 100) / _tempDT.Rows(0)("StartMeasure") * 100) / 100 & "<br>" & vbCrLf
                                End If

                                If (_analysisType = "MCL" OrElse _analysisType = "DIT") Then
                                    _report = _report & "Precipitación a las 4h(µS): " & IIf(_tempDT.Rows(0)("Precipitation4") < 0, -_tempDT.Rows(0)("Precipitation4"), _tempDT.Rows(0)("Precipitation4")) & "<br>" & vbCrLf
                                    If Not _tempDT.Rows(0).IsNull("StartMeasure") AndAlso _tempDT.Rows(0)("StartMeasure") <> 0 Then _report = _report & "Precipitación a las 4h(%): " & CInt((IIf(_tempDT.Rows(0)("Precipitation4") < 0, -_tempDT.Rows(0)("Precipitation4"), _tempDT.Rows(0)("Precipitation4")) * 100) / _tempDT.Rows(0)("StartMeasure") * 100) / 100 & "<br>" & vbCrLf
                                    _report = _report & "Precipitación a las 24h(µS): " & IIf(_tempDT.Rows(0)("Precipitation24") < 0, -_tempDT.Rows(0)("Precipitation24"), _tempDT.Rows(0)("Precipitation24")) & "<br>" & vbCrLf
                                    If Not _tempDT.Rows(0).IsNull("StartMeasure") AndAlso _tempDT.Rows(0)("StartMeasure") <> 0 Then _report = _report & "Precipitación a las 24h(%): " & CInt((IIf(_tempDT.Rows(0)("Precipitation24") < 0, -_tempDT.Rows(0)("Precipitation24"), _tempDT.Rows(0)("Precipitation24")) * 100) / _tempDT.Rows(0)("StartMeasure") * 100) / 100 & "<br>" & vbCrLf
                                    _report = _report & "Precipitación al INF(µS): " & IIf(_tempDT.Rows(0)("PrecipitationINF") < 0, -_tempDT.Rows(0)("PrecipitationINF"), _tempDT.Rows(0)("PrecipitationINF")) & "<br>" & vbCrLf
                                    If Not _tempDT.Rows(0).IsNull("StartMeasure") AndAlso _tempDT.Rows(0)("StartMeasure") <> 0 Then _report = _report & "Precipitación al INF(%): " & CInt((IIf(_tempDT.Rows(0)("PrecipitationINF") < 0, -_tempDT.Rows(0)("PrecipitationINF"), _tempDT.Rows(0)("PrecipitationINF")) * 100) / _tempDT.Rows(0)("StartMeasure") * 100) / 100 & "<br>" & vbCrLf
                                End If

                                If _saturationTemperature <> -100 Then
                                    _report = _report & "Temperatura de Saturación (°C): " & _saturationTemperature & "<br>" & vbCrLf
                                    If RabInfo.IsModuleEnabled("iss") Then
                                        _report = _report & "CHECK ISS: " & _areaDif & "<br>" & vbCrLf
                                    End If
                                End If
                                If _stabilityInstruction > "" Then
                                    _report = _report & _stabilityInstruction & "<br>" & vbCrLf
                                End If
                                If Not _tempDT.Rows(0).IsNull("CorrectionFactor") Then
                                    _report = _report & "Factor de corrección (%/°C): " & _tempDT.Rows(0)("CorrectionFactor") & "<br>" & vbCrLf
                                End If
                                If _sampleTime > 0 Then
                                    _report = _report & "Tiempo de muestra (Seg): " & _sampleTime & "<br>" & vbCrLf
                                End If
                                If _maxTime > 0 Then
                                    _report = _report & "Tiempo máximo (Seg): " & _maxTime & "<br>" & vbCrLf
                                End If
                                _report = _report & _analisyInfo & "<br>" & vbCrLf
                                If Not _tempDT.Rows(0).IsNull("Note") Then
                                    _report = _report + "Notas: " + "<br>" + _tempDT.Rows(0)("Note") + "<br>" + vbCrLf
                                End If

                                _report = _report & "</body></html>" & vbCrLf
                            ' Portuguese block. Its time labels spell out segundos where the other
                            ' blocks abbreviate.
                            Case "pt"
                                _report = "<html><body>" & vbCrLf
                                _report = _report + IIf(_analysisType = "IST", "ISTC-CHECK", IIf(_analysisType = "SAT", "Saturation Analysis", IIf(_analysisType = "FST", "Würdig Saturation", IIf(_analysisType = "MCC", "Calcium Analysis", IIf(_analysisType = "MCL", "Long Minicontact Analysis", IIf(_analysisType = "DIT", "DIT Analysis", "Minicontact Analysis")))))) + "<br>" + vbCrLf
                                _report = _report & _tempDT.Rows(0)("SaveTime") & "<br>" & vbCrLf

                                If Not _tempDT.Rows(0).IsNull("ProjectDescription") Then
                                    _report = _report + "Projectado: " + _tempDT.Rows(0)("ProjectDescription") + "<br>" + vbCrLf
                                End If
                                If Not _tempDT.Rows(0).IsNull("Description") Then
                                    _report = _report + "Amostra: " + _tempDT.Rows(0)("Description") + "<br>" + vbCrLf
                                End If
                                If Not _tempDT.Rows(0).IsNull("SampleTypeDescription") Then
                                    _report = _report + "Tipo de Amostra: " + _tempDT.Rows(0)("SampleTypeDescription") + "<br>" + vbCrLf
                                End If
                                If Not _tempDT.Rows(0).IsNull("StartMeasure") Then
                                    _report = _report & "Condutividade Inicial (µS): " & _tempDT.Rows(0)("StartMeasure") & "<br>" & vbCrLf
                                End If
                                If Not _tempDT.Rows(0).IsNull("EndMeasure") Then
                                    _report = _report & "Condutividade Final (µS): " & _tempDT.Rows(0)("EndMeasure") & "<br>" & vbCrLf
                                End If
                                If Not _tempDT.Rows(0).IsNull("Precipitation") Then
                                    ' The absolute value is shown, so a stored -7 and a stored 7
                                    ' print the same way.
                                    _report = _report & "Precipitação Final (µS): " & IIf(_tempDT.Rows(0)("Precipitation") < 0, -_tempDT.Rows(0)("Precipitation"), _tempDT.Rows(0)("Precipitation")) & "<br>" & vbCrLf
                                    If Not _tempDT.Rows(0).IsNull("StartMeasure") AndAlso _tempDT.Rows(0)("StartMeasure") <> 0 Then _report = _report & "Precipitação Final (%): " & CInt((IIf(_tempDT.Rows(0)("Precipitation") < 0, -_tempDT.Rows(0)("Precipitation"), _tempDT.Rows(0)("Precipitation")) * 100) / _tempDT.Rows(0)("StartMeasure") * 100) / 100 & "<br>" & vbCrLf
                                End If

                                If (_analysisType = "MCL" OrElse _analysisType = "DIT") Then
                                    _report = _report & "Precipitação ao fim de 4h(µS): " & IIf(_tempDT.Rows(0)("Precipitation4") < 0, -_tempDT.Rows(0)("Precipitation4"), _tempDT.Rows(0)("Precipitation4")) & "<br>" & vbCrLf
                                    If Not _tempDT.Rows(0).IsNull("StartMeasure") AndAlso _tempDT.Rows(0)("StartMeasure") <> 0 Then _report = _report & "Precipitação ao fim de 4h(%): " & CInt((IIf(_tempDT.Rows(0)("Precipitation4") < 0, -_tempDT.Rows(0)("Precipitation4"), _tempDT.Rows(0)("Precipitation4")) * 100) / _tempDT.Rows(0)("StartMeasure") * 100) / 100 & "<br>" & vbCrLf
                                    _report = _report & "Precipitação ao fim de 24h(µS): " & IIf(_tempDT.Rows(0)("Precipitation24") < 0, -_tempDT.Rows(0)("Precipitation24"), _tempDT.Rows(0)("Precipitation24")) & "<br>" & vbCrLf
                                    If Not _tempDT.Rows(0).IsNull("StartMeasure") AndAlso _tempDT.Rows(0)("StartMeasure") <> 0 Then _report = _report & "Precipitação ao fim de 24h(%): " & CInt((IIf(_tempDT.Rows(0)("Precipitation24") < 0, -_tempDT.Rows(0)("Precipitation24"), _tempDT.Rows(0)("Precipitation24")) * 100) / _tempDT.Rows(0)("StartMeasure") * 100) / 100 & "<br>" & vbCrLf
                                    _report = _report & "Precipitação em INF(µS): " & IIf(_tempDT.Rows(0)("PrecipitationINF") < 0, -_tempDT.Rows(0)("PrecipitationINF"), _tempDT.Rows(0)("PrecipitationINF")) & "<br>" & vbCrLf
                                    If Not _tempDT.Rows(0).IsNull("StartMeasure") AndAlso _tempDT.Rows(0)("StartMeasure") <> 0 Then _report = _report & "Precipitação em INF(%): " & CInt((IIf(_tempDT.Rows(0)("PrecipitationINF") < 0, -_tempDT.Rows(0)("PrecipitationINF"), _tempDT.Rows(0)("PrecipitationINF")) * 100) / _tempDT.Rows(0)("StartMeasure") * 100) / 100 & "<br>" & vbCrLf
                                End If

                                If _saturationTemperature <> -100 Then
                                    _report = _report & "Temperatura de Saturação (°C): " & _saturationTemperature & "<br>" & vbCrLf
                                    If RabInfo.IsModuleEnabled("iss") Then
                                        _report = _report & "CHECK ISS: " & _areaDif & "<br>" & vbCrLf
                                    End If
                                End If
                                If _stabilityInstruction > "" Then
                                    _report = _report & _stabilityInstruction & "<br>" & vbCrLf
                                End If

                                If Not _tempDT.Rows(0).IsNull("CorrectionFactor") Then
                                    _report = _report & "Factor de correcção (%/°C): " & _tempDT.Rows(0)("CorrectionFactor") & "<br>" & vbCrLf
                                End If
                                If _sampleTime > 0 Then
                                    _report = _report & "Tempo da amostra (segundos): " & _sampleTime & "<br>" & vbCrLf
                                End If
                                If _maxTime > 0 Then
                                    _report = _report & "Tempo máximo (segundos): " & _maxTime & "<br>" & vbCrLf
                                End If
                                _report = _report & _analisyInfo & "<br>" & vbCrLf
                                If Not _tempDT.Rows(0).IsNull("Note") Then
                                    _report = _report + "Notas: " + "<br>" + _tempDT.Rows(0)("Note") + "<br>" + vbCrLf
                                End If

                                _report = _report & "</body></html>" & vbCrLf
                            ' Italian block, chosen when the UI culture's two-letter code is it;
                            ' the note label here is Note.
                            Case "it"
                                _report = "<html><body>" & vbCrLf
                                _report = _report + IIf(_analysisType = "IST", "ISTC-CHECK", IIf(_analysisType = "SAT", "Saturation Analysis", IIf(_analysisType = "FST", "Würdig Saturation", IIf(_analysisType = "MCC", "Calcium Analysis", IIf(_analysisType = "MCL", "Long Minicontact Analysis", IIf(_analysisType = "DIT", "DIT Analysis", "Minicontact Analysis")))))) + "<br>" + vbCrLf
                                _report = _report & _tempDT.Rows(0)("SaveTime") & "<br>" & vbCrLf

                                If Not _tempDT.Rows(0).IsNull("ProjectDescription") Then
                                    _report = _report + "Progetto: " + _tempDT.Rows(0)("ProjectDescription") + "<br>" + vbCrLf
                                End If
                                If Not _tempDT.Rows(0).IsNull("Description") Then
                                    _report = _report + "Campione: " + _tempDT.Rows(0)("Description") + "<br>" + vbCrLf
                                End If
                                If Not _tempDT.Rows(0).IsNull("SampleTypeDescription") Then
                                    _report = _report + "Tipo di campione: " + _tempDT.Rows(0)("SampleTypeDescription") + "<br>" + vbCrLf
                                End If
                                If Not _tempDT.Rows(0).IsNull("StartMeasure") Then
                                    _report = _report & "Conduttività Iniziale (µS): " & _tempDT.Rows(0)("StartMeasure") & "<br>" & vbCrLf
                                End If
                                If Not _tempDT.Rows(0).IsNull("EndMeasure") Then
                                    _report = _report & "Conduttività Finale (µS): " & _tempDT.Rows(0)("EndMeasure") & "<br>" & vbCrLf
                                End If
                                If Not _tempDT.Rows(0).IsNull("Precipitation") Then
                                    _report = _report & "Precipitazione finale  (µS): " & IIf(_tempDT.Rows(0)("Precipitation") < 0, -_tempDT.Rows(0)("Precipitation"), _tempDT.Rows(0)("Precipitation")) & "<br>" & vbCrLf
                                    If Not _tempDT.Rows(0).IsNull("StartMeasure") AndAlso _tempDT.Rows(0)("StartMeasure") <> 0 Then _report = _report & "Precipitazione finale (%): " & CInt((IIf(_tempDT.Rows(0)("Precipitation") < 0, -_tempDT.Rows(0)("Precipitation"), _tempDT.Rows(0)("Precipitation")) * 100) / _tempDT.Rows(0)("StartMeasure") * 100) / 100 & "<br>" & vbCrLf
                                End If

                                If (_analysisType = "MCL" OrElse _analysisType = "DIT") Then
                                    _report = _report & "Precipitazione a 4h(µS): " & IIf(_tempDT.Rows(0)("Precipitation4") < 0, -_tempDT.Rows(0)("Precipitation4"), _tempDT.Rows(0)("Precipitation4")) & "<br>" & vbCrLf
                                    If Not _tempDT.Rows(0).IsNull("StartMeasure") AndAlso _tempDT.Rows(0)("StartMeasure") <> 0 Then _report = _report & "Precipitazione a 4h(%): " & CInt((IIf(_tempDT.Rows(0)("Precipitation4") < 0, -_tempDT.Rows(0)("Precipitation4"), _tempDT.Rows(0)("Precipitation4")) * 100) / _tempDT.Rows(0)("StartMeasure") * 100) / 100 & "<br>" & vbCrLf
                                    _report = _report & "Precipitazione a 24h(µS): " & IIf(_tempDT.Rows(0)("Precipitation24") < 0, -_tempDT.Rows(0)("Precipitation24"), _tempDT.Rows(0)("Precipitation24")) & "<br>" & vbCrLf
                                    If Not _tempDT.Rows(0).IsNull("StartMeasure") AndAlso _tempDT.Rows(0)("StartMeasure") <> 0 Then _report = _report & "Precipitazione a 24h(%): " & CInt((IIf(_tempDT.Rows(0)("Precipitation24") < 0, -_tempDT.Rows(0)("Precipitation24"), _tempDT.Rows(0)("Precipitation24")) * 100) / _tempDT.Rows(0)("StartMeasure") * 100) / 100 & "<br>" & vbCrLf
                                    _report = _report & "Precipitazione a INF(µS): " & IIf(_tempDT.Rows(0)("PrecipitationINF") < 0, -_tempDT.Rows(0)("PrecipitationINF"), _tempDT.Rows(0)("PrecipitationINF")) & "<br>" & vbCrLf
                                    If Not _tempDT.Rows(0).IsNull("StartMeasure") AndAlso _tempDT.Rows(0)("StartMeasure") <> 0 Then _report = _report & "Precipitazione a INF(%): " & CInt((IIf(_tempDT.Rows(0)("PrecipitationINF") < 0, -_tempDT.Rows(0)("PrecipitationINF"), _tempDT.Rows(0)("PrecipitationINF")) * 100) / _tempDT.Rows(0)("StartMeasure") * 100) / 100 & "<br>" & vbCrLf
                                End If

                                If _saturationTemperature <> -100 Then
                                    _report = _report & "Temperatura di saturazione (°C): " & _saturationTemperature & "<br>" & vbCrLf
                                    If RabInfo.IsModuleEnabled("iss") Then
                                        _report = _report & "CHECK ISS: " & _areaDif & "<br>" & vbCrLf
                                    End If
                                End If

                                If _stabilityInstruction > "" Then
                                    _report = _report & _stabilityInstruction & "<br>" & vbCrLf
                                End If
                                If Not _tempDT.Rows(0).IsNull("CorrectionFactor") Then
                                    _report = _report & "Fattore di correzione (%/°C): " & _tempDT.Rows(0)("CorrectionFactor") & "<br>" & vbCrLf
                                End If
                                If _sampleTime > 0 Then
                                    _report = _report & "Tempo di campionamento (Sec): " & _sampleTime & "<br>" & vbCrLf
                                End If
                                If _maxTime > 0 Then
                                    _report = _report & "Tempo Massimo (Sec): " & _maxTime & "<br>" & vbCrLf
                                End If
                                _report = _report & _analisyInfo & "<br>" & vbCrLf
                                If Not _tempDT.Rows(0).IsNull("Note") Then
                                    _report = _report + "Note: " + "<br>" + _tempDT.Rows(0)("Note") + "<br>" + vbCrLf
                                End If

                                _report = _report & "</body></html>" & vbCrLf
                            ' English block, used for en and for every code without its own case,
                            ' such as nl or zh.
                            Case Else
                                _report = "<html><body>" & vbCrLf
                                ' Example: Type "FST" gives the title Würdig Saturation, and Type
                                ' "XYZ" falls through every IIf to Minicontact Analysis.
                                _report = _report + IIf(_analysisType = "IST", "ISTC-CHECK", IIf(_analysisType = "SAT", "Saturation Analysis", IIf(_analysisType = "FST", "Würdig Saturation", IIf(_analysisType = "MCC", "Calcium Analysis", IIf(_analysisType = "MCL", "Long Minicontact Analysis", IIf(_analysisType = "DIT", "DIT Analysis", "Minicontact Analysis")))))) + "<br>" + vbCrLf
                                _report = _report & _tempDT.Rows(0)("SaveTime") & "<br>" & vbCrLf

                                If Not _tempDT.Rows(0).IsNull("ProjectDescription") Then
                                    _report = _report + "Project: " + _tempDT.Rows(0)("ProjectDescription") + "<br>" + vbCrLf
                                End If
                                If Not _tempDT.Rows(0).IsNull("Description") Then
                                    _report = _report + "Sample: " + _tempDT.Rows(0)("Description") + "<br>" + vbCrLf
                                End If
                                If Not _tempDT.Rows(0).IsNull("SampleTypeDescription") Then
                                    _report = _report + "Sample Type: " + _tempDT.Rows(0)("SampleTypeDescription") + "<br>" + vbCrLf
                                End If
                                If Not _tempDT.Rows(0).IsNull("StartMeasure") Then
                                    _report = _report & "Start conductivity (µS): " & _tempDT.Rows(0)("StartMeasure") & "<br>" & vbCrLf
                                End If
                                If Not _tempDT.Rows(0).IsNull("EndMeasure") Then
                                    _report = _report & "End conductivity (µS): " & _tempDT.Rows(0)("EndMeasure") & "<br>" & vbCrLf
                                End If
                                If Not _tempDT.Rows(0).IsNull("Precipitation") Then
                                    _report = _report & "Final precipitation (µS): " & IIf(_tempDT.Rows(0)("Precipitation") < 0, -_tempDT.Rows(0)("Precipitation"), _tempDT.Rows(0)("Precipitation")) & "<br>" & vbCrLf
                                    ' Example: Precipitation 30 with StartMeasure 120 gives 3000 /
                                    ' 120 = 25, then 2500, so 25 is shown; a stored -30 prints the
                                    ' same.
                                    If Not _tempDT.Rows(0).IsNull("StartMeasure") AndAlso _tempDT.Rows(0)("StartMeasure") <> 0 Then _report = _report & "Final precipitation (%): " & CInt((IIf(_tempDT.Rows(0)("Precipitation") < 0, -_tempDT.Rows(0)("Precipitation"), _tempDT.Rows(0)("Precipitation")) * 100) / _tempDT.Rows(0)("StartMeasure") * 100) / 100 & "<br>" & vbCrLf
                                End If

                                If (_analysisType = "MCL" OrElse _analysisType = "DIT") Then
                                    _report = _report & "Precipitation at 4h(µS): " & IIf(_tempDT.Rows(0)("Precipitation4") < 0, -_tempDT.Rows(0)("Precipitation4"), _tempDT.Rows(0)("Precipitation4")) & "<br>" & vbCrLf
                                    If Not _tempDT.Rows(0).IsNull("StartMeasure") AndAlso _tempDT.Rows(0)("StartMeasure") <> 0 Then _report = _report & "Precipitation at 4h(%): " & CInt((IIf(_tempDT.Rows(0)("Precipitation4") < 0, -_tempDT.Rows(0)("Precipitation4"), _tempDT.Rows(0)("Precipitation4")) * 100) / _tempDT.Rows(0)("StartMeasure") * 100) / 100 & "<br>" & vbCrLf
                                    _report = _report & "Precipitation at 24h(µS): " & IIf(_tempDT.Rows(0)("Precipitation24") < 0, -_tempDT.Rows(0)("Precipitation24"), _tempDT.Rows(0)("Precipitation24")) & "<br>" & vbCrLf
                                    If Not _tempDT.Rows(0).IsNull("StartMeasure") AndAlso _tempDT.Rows(0)("StartMeasure") <> 0 Then _report = _report & "Precipitation at 24h(%): " & CInt((IIf(_tempDT.Rows(0)("Precipitation24") < 0, -_tempDT.Rows(0)("Precipitation24"), _tempDT.Rows(0)("Precipitation24")) * 100) / _tempDT.Rows(0)("StartMeasure") * 100) / 100 & "<br>" & vbCrLf
                                    _report = _report & "Precipitation at INF(µS): " & IIf(_tempDT.Rows(0)("PrecipitationINF") < 0, -_tempDT.Rows(0)("PrecipitationINF"), _tempDT.Rows(0)("PrecipitationINF")) & "<br>" & vbCrLf
                                    If Not _tempDT.Rows(0).IsNull("StartMeasure") AndAlso _tempDT.Rows(0)("StartMeasure") <> 0 Then _report = _report & "Precipitation at INF(%): " & CInt((IIf(_tempDT.Rows(0)("PrecipitationINF") < 0, -_tempDT.Rows(0)("PrecipitationINF"), _tempDT.Rows(0)("PrecipitationINF")) * 100) / _tempDT.Rows(0)("StartMeasure") * 100) / 100 & "<br>" & vbCrLf
                                End If

                                If _saturationTemperature <> -100 Then
                                    _report = _report & "Saturation Temperature (°C): " & _saturationTemperature & "<br>" & vbCrLf
                                    If RabInfo.IsModuleEnabled("iss") Then
                                        _report = _report & "CHECK ISS: " & _areaDif & "<br>" & vbCrLf
                                    End If
                                End If

                                If _stabilityInstruction > "" Then
                                    _report = _report & _stabilityInstruction & "<br>" & vbCrLf
                                End If
                                If Not _tempDT.Rows(0).IsNull("CorrectionFactor") Then
                                    _report = _report & "Correction Factor (%/°C): " & _tempDT.Rows(0)("CorrectionFactor") & "<br>" & vbCrLf
                                End If
                                If _sampleTime > 0 Then
                                    ' A sample time of 0 from a missing configuration leaves this
                                    ' line out.
                                    _report = _report & "Sample Time (Sec): " & _sampleTime & "<br>" & vbCrLf
                                End If
                                If _maxTime > 0 Then
                                    _report = _report & "Max Time (Sec): " & _maxTime & "<br>" & vbCrLf
                                End If
                                ' Carries the serial and firmware text built from the analysis
                                ' configuration, or nothing when none was found.
                                _report = _report & _analisyInfo & "<br>" & vbCrLf
                                If Not _tempDT.Rows(0).IsNull("Note") Then
                                    _report = _report + "Notes: " + "<br>" + _tempDT.Rows(0)("Note") + "<br>" + vbCrLf
                                End If

                                _report = _report & "</body></html>" & vbCrLf
                        End Select

                        ' The subject uses the same "\" and "/" replacement as the export file
                        ' names.
                        _subject = "Report " & Replace(Replace(pAnaNames(0), "\", "_"), "/", "_")
                        Dim _attachments() As String
                        ' With pAttach set, all three export slots are passed, including "" for
                        ' formats that were not requested.
                        If pAttach Then
                            ' Array assignment shares the same array as the export slots rather
                            ' than copying it, so slot 2 holds whatever CSVExport returned.
                            _attachments = _exportName
                        Else
                            ' Without pAttach, SendEmail receives Nothing for attachments even
                            ' when files were written.
                            _attachments = Nothing
                        End If

                        ' The end-of-analysis alert is configured as a silent, non-question notice
                        ' that is flagged as sending e-mail. It is shown before the sends start.
                        daqAlertEndAnalysis.AlertInterval = 1000
                        daqAlertEndAnalysis.AlertEnabled = False
                        daqAlertEndAnalysis.BeepCount = 0
                        daqAlertEndAnalysis.YesNo = False
                        daqAlertEndAnalysis.Message = My.Resources.PI_AnalysisComplete
                        daqAlertEndAnalysis.Action = ""
                        daqAlertEndAnalysis.SendingEmail = True
                        ' Shown once for the whole mail step, however many recipients follow.
                        prs_showDialog(daqAlertEndAnalysis)

                        ' The counter is raised before each SendEmail call, so it counts attempted
                        ' sends. Each recipient gets its own message with the same subject, body
                        ' and attachments.
                        If pEmail1 > "" Then
                            ' The five address checks are independent, so an empty first address
                            ' does not stop later ones; with only pEmail3 set, one message is sent
                            ' and pr_sentEmails rises by 1. The counter is form state and is not
                            ' reset here, so it keeps growing across calls.
                            pr_sentEmails = pr_sentEmails + 1
                            SendEmail(_subject, _report, _attachments, _smtpserver, _smtpserver, pEmail1, pEmail1, _smtplogin, _smtppassword, _smtpemail, _smtpport, _smtpssl)
                        End If
                        If pEmail2 > "" Then
                            pr_sentEmails = pr_sentEmails + 1
                            SendEmail(_subject, _report, _attachments, _smtpserver, _smtpserver, pEmail2, pEmail2, _smtplogin, _smtppassword, _smtpemail, _smtpport, _smtpssl)
                        End If
                        If pEmail3 > "" Then
                            pr_sentEmails = pr_sentEmails + 1
                            SendEmail(_subject, _report, _attachments, _smtpserver, _smtpserver, pEmail3, pEmail3, _smtplogin, _smtppassword, _smtpemail, _smtpport, _smtpssl)
                        End If
                        If pEmail4 > "" Then
                            pr_sentEmails = pr_sentEmails + 1
                            SendEmail(_subject, _report, _attachments, _smtpserver, _smtpserver, pEmail4, pEmail4, _smtplogin, _smtppassword, _smtpemail, _smtpport, _smtpssl)
                        End If
                        If pEmail5 > "" Then
                            pr_sentEmails = pr_sentEmails + 1
                            ' The last address receives the same subject, body and attachments;
                            ' after it, Finally closes the database.
                            SendEmail(_subject, _report, _attachments, _smtpserver, _smtpserver, pEmail5, pEmail5, _smtplogin, _smtppassword, _smtpemail, _smtpport, _smtpssl)
                        End If

                    End If
                End If

                Finally
                ' This closes whichever database was opened above. It runs even when the SMTP
                ' settings were incomplete or the analysis row was missing.
                pr_dbFunc.CloseDB()
                End Try
            End If
        End If

    End Sub
End Class
