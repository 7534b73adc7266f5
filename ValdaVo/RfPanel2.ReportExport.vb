#Region "Imports"

Imports ValdaVo.DA.Devices.Enums
Imports ValdaVo.DA.Devices.Enums.AnalyzerEnums
Imports ValdaVo.DA.Devices.Enums.SensorEnums
Imports ValdaVo.DA.Devices.Enums.IquanaEnums
Imports Telerik.Reporting
Imports ValdaVo.DA.Devices.Controls.Analyzers

Imports ValdaVo.DA.Devices
Imports System.Threading
Imports System.Threading.Thread
Imports Telerik.WinControls.UI
Imports System.IO
Imports System.Runtime.Serialization.Formatters.Binary

#End Region

Partial Public Class RfPanel2
    Inherits Telerik.WinControls.UI.RadForm

#Region "Serialize Classes"

#End Region

#Region "Report"

    ''' <summary>
    ''' This method exports the first analysis of the list as XLS, PDF and/or CSV into the export
    ''' folder. If at least one address is given and the SMTP settings are complete, it then mails
    ''' an HTML summary in the user's UI language to each address.
    ''' </summary>
    Private Sub prs_reportExport(pAnaIds As ArrayList, pAnaNames As ArrayList, pTypId As Integer, pDisplayType As String, pDisplayForecast As Boolean, pTypes As String, pAttach As Boolean, pEmail1 As String, pEmail2 As String, pEmail3 As String, pEmail4 As String, pEmail5 As String)
        ' vStr holds the HTML mail body. It stays empty when the mail branch is skipped, and each
        ' language block below starts it afresh with "<html><body>" instead of appending to it.
        Dim vStr As String = ""
        ' vIpt has no initial value, so it starts at 0 and stays 0 unless a SAT row has a non-null
        ' Ipt. A 0 here keeps the stability note off, because that note needs Ipt above 0.
        Dim vIpt As Decimal
        Dim OffPrecipitation4 As Boolean = True

        ' A new PrinterSettings reflects the system's default printer. Its default page settings,
        ' with the margins replaced below, become the page settings of the exported report.
        Dim vPrinterSettings As System.Drawing.Printing.PrinterSettings
        Dim vDir As String
        ' The initializer already gives three empty slots. The ReDim further down reallocates the
        ' array with the same three slots before they are filled.
        Dim fName As String() = {"", "", ""}
        ' InstanceReportSource wraps a report object created in code. This one source, with its
        ' parameters and page settings, feeds every RenderReport call in this method.
        Dim vReportSource As New InstanceReportSource()

        ' A new report instance is created on every call, so the parameters and page settings set
        ' here never carry over from an earlier export.
        vReportSource.ReportDocument = New repAnalysis()

        ' The report receives the whole id list, while file names, the CSV, the database query and
        ' the mail use only element 0. Both lists must therefore contain at least one item.
        vReportSource.Parameters.Add(New Telerik.Reporting.Parameter("Ids", pAnaIds))
        ' typId and DisplayType go to the report as given. DisplayType is also tested just below
        ' to choose the Y scaling, so a new display type that needs a fixed Y scale must be added
        ' to that test.
        vReportSource.Parameters.Add(New Telerik.Reporting.Parameter("typId", pTypId))
        vReportSource.Parameters.Add(New Telerik.Reporting.Parameter("DisplayType", pDisplayType))
        ' DisplayForecast is passed only to the report. The mail text built later does not read
        ' it, so the forecast temperature lines in the mail depend on the analysis type instead.
        vReportSource.Parameters.Add(New Telerik.Reporting.Parameter("DisplayForecast", pDisplayForecast))
        ' The X axis is always scaled automatically, whatever display type is requested.
        vReportSource.Parameters.Add(New Telerik.Reporting.Parameter("AutomaticX", True))
        ' Only the REL and REP display types switch off the automatic Y scale. Every other value,
        ' including an empty string, keeps it on.
        If pDisplayType = "REL" Or pDisplayType = "REP" Then
            vReportSource.Parameters.Add(New Telerik.Reporting.Parameter("AutomaticY", False))
        Else
            vReportSource.Parameters.Add(New Telerik.Reporting.Parameter("AutomaticY", True))
        End If
        vReportSource.Parameters.Add(New Telerik.Reporting.Parameter("Extrapolation", ""))
        ' Details are always switched off in the exported report, whatever the caller wants on
        ' screen.
        vReportSource.Parameters.Add(New Telerik.Reporting.Parameter("DisplayDetails", False))
        ' The legend position is given as a Telerik charting enum value that places the legend
        ' below the chart.
        vReportSource.Parameters.Add(New Telerik.Reporting.Parameter("LegendPosition", Telerik.Charting.Styles.AlignedPositions.Bottom))
        ' vBuffer holds only the bytes of the most recent render. The PDF render replaces the XLS
        ' bytes, but only after those have been written to disk.
        Dim vBuffer As Byte()

        ' Each file format has its own stream and processor variable. A variable stays unassigned
        ' when its format is not requested, and none of them is read after its own block.
        Dim oFileStream As FileStream
        Dim reportProcesor As Telerik.Reporting.Processing.ReportProcessor

        Dim oFileStream1 As FileStream
        Dim reportProcesor1 As Telerik.Reporting.Processing.ReportProcessor

        ' Slot 0 holds the XLS path, slot 1 the PDF path and slot 2 the CSV path. A format that
        ' was not requested keeps an empty string in its slot.
        ReDim fName(2)
        ' The export directory is fetched once and shared by the XLS, PDF and CSV outputs.
        ' CreateDirectory also creates any missing parent folders, so the FileStream constructors
        ' below find the folder in place.
        vDir = RabInfo.GetExportPath()
        If Not Directory.Exists(vDir) Then
            Directory.CreateDirectory(vDir)
        End If

        ' All three slots are reset before any format runs, so the attachment list can hold only
        ' paths that this call produced.
        fName(0) = ""
        fName(1) = ""
        fName(2) = ""

        vPrinterSettings = New System.Drawing.Printing.PrinterSettings()
        ' Margins are in hundredths of an inch, in the order left, right, top, bottom. This gives
        ' a 0.59 in left margin and 0.39 in on the other sides.
        vPrinterSettings.DefaultPageSettings.Margins = New System.Drawing.Printing.Margins(59, 39, 39, 39)
        ' The Telerik page settings are built from the default page settings, which now carry the
        ' margins set just above, together with the printer settings they came from.
        Dim vPageSettings As New Telerik.Reporting.Drawing.PageSettings(vPrinterSettings.DefaultPageSettings, vPrinterSettings)

        ' The page settings must be assigned before either RenderReport call, because both renders
        ' read them from this document.
        vReportSource.ReportDocument.PageSettings = vPageSettings


        ' String.Contains is a case-sensitive substring test. A pTypes value such as "xls,pdf"
        ' selects both formats, but "PDF" selects neither.
        If pTypes.Contains("xls") Then
            ' A new ReportProcessor is created for this format. The PDF step creates its own, so
            ' the two renders share nothing but the report source.
            reportProcesor = New Telerik.Reporting.Processing.ReportProcessor
            ' RenderReport takes the rendering format name, the report source and optional device
            ' settings, here Nothing. DocumentBytes is the complete XLS document in memory, which
            ' is then written to disk in one piece.
            vBuffer = reportProcesor.RenderReport("XLS", vReportSource, Nothing).DocumentBytes
            ' The file name uses only the first analysis name and id, even when several ids go
            ' into the report. Backslash and slash in the name become "_". The id is padded to
            ' five digits, so 42 becomes "00042", while longer ids are kept whole.
            fName(0) = vDir & "\" & Replace(Replace(pAnaNames(0), "\", "_"), "/", "_") & "_" & Format(pAnaIds(0), "00000") & "_" & Format(Now(), "yyyy-MM-dd") & ".xls"
            ' FileMode.Create overwrites the file, so a second export of the same analysis on the
            ' same day replaces the first.
            oFileStream = New FileStream(fName(0), FileMode.Create)
            ' The whole buffer is written from offset 0. Close releases the file handle, so the
            ' file can be opened again later when it is attached to a mail.
            oFileStream.Write(vBuffer, 0, vBuffer.Length)
            oFileStream.Flush()
            oFileStream.Close()
        End If


        ' An exception in the XLS step leaves the method before this point. The PDF, CSV and mail
        ' steps therefore run only after every format requested earlier has been written.
        If pTypes.Contains("pdf") Then
            reportProcesor1 = New Telerik.Reporting.Processing.ReportProcessor
            ' The PDF bytes replace the XLS bytes in vBuffer, which are already on disk.
            vBuffer = reportProcesor1.RenderReport("PDF", vReportSource, Nothing).DocumentBytes
            ' This name differs from the XLS name only in its extension. Both formats are rendered
            ' from the same vReportSource, so they get identical parameters and page settings.
            fName(1) = vDir & "\" & Replace(Replace(pAnaNames(0), "\", "_"), "/", "_") & "_" & Format(pAnaIds(0), "00000") & "_" & Format(Now(), "yyyy-MM-dd") & ".pdf"
            ' FileMode.Create overwrites an existing PDF of the same name, so a second export of
            ' the same analysis on the same day replaces the first PDF.
            oFileStream1 = New FileStream(fName(1), FileMode.Create)
            oFileStream1.Write(vBuffer, 0, vBuffer.Length)
            oFileStream1.Flush()
            oFileStream1.Close()
        End If
        ' The CSV step runs last among the file outputs, after any XLS and PDF files are complete.
        ' Like the other formats, it is chosen by a case-sensitive substring test on pTypes.
        If pTypes.Contains("csv") Then
            ' The CSV name is built without the directory. The value stored back in fName(2) is
            ' whatever CSVExport returns, and that value is what gets attached.
            fName(2) = Replace(Replace(pAnaNames(0), "\", "_"), "/", "_") & "_" & Format(pAnaIds(0), "00000") & "_" & Format(Now(), "yyyy-MM-dd") & ".csv"
            ' CSVExport gets the export directory and the bare file name as separate arguments,
            ' together with pr_dbFunc, the first id and the first name. The four Boolean flags are
            ' passed exactly as written here.
            fName(2) = SharedFunctions.CSVExport(pr_dbFunc, vDir, fName(2), pAnaIds(0), pAnaNames(0), True, True, True, False)
        End If

        ' In Visual Basic, Nothing compares equal to "", so a missing address fails the > "" test
        ' in the same way as an empty one. If all five addresses fail it, no mail is prepared and
        ' the database is not opened.
        If pEmail1 > "" OrElse pEmail2 > "" OrElse pEmail3 > "" OrElse pEmail4 > "" OrElse pEmail5 > "" Then

            ' These start empty, so any value that LoadSMTP does not fill fails the completeness
            ' test below and no mail is sent.
            Dim eMailFrom As String = ""
            Dim eMailUser As String = ""
            Dim eMailPwd As String = ""
            Dim eMailServer As String = ""
            ' The port defaults to 25. An Int16 holds at most 32767, and the test below only
            ' checks that the port is above 0.
            Dim eMailPort As Int16 = 25
            Dim sendTo As String = ""
            ' SmtpProtected is read by LoadSMTP and then passed, unchanged, to every SendEmail
            ' call.
            Dim SmtpProtected As Boolean = False
            ' GetDBPath supplies the configured database path, which is tried before the fixed
            ' fallback path.
            Dim vDBName As String = SharedFunctions.GetDBPath()
            ' vDbFound is a String. Assigning True or False stores the text "True" or "False", and
            ' the If vDbFound test below converts that text back to a Boolean.
            Dim vDbFound As String = False
            ' The configured database is tried first and a fixed second path after it. If neither
            ' opens, no mail is sent and CloseDB is not called.
            If pr_dbFunc.OpenDB(vDBName, "", "", "", "") Then
                ' When this open succeeds, the fallback path is never tried, because the ElseIf is
                ' evaluated only after a failure here.
                vDbFound = True
            ElseIf pr_dbFunc.OpenDB("E:\DA\ValdaVo\daq.mdb", "", "", "", "") Then
                vDbFound = True
            End If
            ' The Try block runs only after a successful OpenDB, so each CloseDB in the Finally is
            ' paired with an open database.
            If vDbFound Then
                ' Any exception raised inside the Try, for example from the hex serial conversion
                ' or from reading a row value, runs the Finally first. It then leaves the method,
                ' and no further mail is sent.
                Try
                ' LoadSMTP receives the local variables and fills the sender, account, password,
                ' server, port, protection flag and a recipient value from the open database.
                pr_dbFunc.LoadSMTP(eMailFrom, eMailUser, eMailPwd, eMailServer, eMailPort, SmtpProtected, sendTo)

                ' All five SMTP settings must be present and the port must be positive. If any is
                ' missing, the files stay exported but nothing is mailed, and no message is shown.
                If eMailFrom > "" AndAlso eMailUser > "" AndAlso eMailPwd > "" AndAlso eMailServer > "" AndAlso eMailPort > 0 Then
                    ' CInt turns the first id into a plain integer before it is joined into the
                    ' filter text. An id that cannot be converted throws here.
                    Dim vAnalysisList As System.Data.DataTable = pr_dbFunc.GetAnalysisDT("analisi.ana_id = " & CInt(pAnaIds(0)), "")
                    ' With no matching row nothing is mailed, even though the files were already
                    ' written.
                    If vAnalysisList IsNot Nothing AndAlso vAnalysisList.Rows.Count > 0 Then
                        ' -100 is the marker for no temperature. A stored saturation temperature
                        ' of exactly -100 would also be taken as missing, and its lines would be
                        ' left out of the mail.
                        Dim vForecast As Decimal = -100
                        ' vIssImmersion stays 0 unless a SAT row has a non-null areadif. It is
                        ' printed only together with the saturation temperature.
                        Dim vIssImmersion As Decimal = 0
                        ' Serial, firmware, max time, sample time and vLClamp are filled by
                        ' GetAnalysisConfiguration from the first id. Their defaults stay in place
                        ' when that call returns False.
                        Dim vStrSN As String = ""
                        Dim vStrFW As String = ""
                        Dim vMaxTime As Integer = 0
                        Dim vSampleTime As Integer = 0
                        ' GetSaturationStability writes the stability code into this variable. The
                        ' code stays empty for every type except SAT with a positive Ipt.
                        Dim vstrStability As String = ""
                        Dim vType As String = ""

                        ' vInfo holds the serial and firmware line. vNote holds the coloured
                        ' stability line, which is added to the mail only when it is non-empty.
                        Dim vInfo As String = ""
                        Dim vNote As String = ""

                        Dim vLClamp As Integer = 0
                        ' Sample time and max time stay 0 when the configuration is not found, and
                        ' the labelled lines for them are then left out of the mail.
                        If pr_dbFunc.GetAnalysisConfiguration(pAnaIds(0), vStrSN, vStrFW, vMaxTime, vSampleTime, vLClamp) Then
                            ' The serial is stored as hex text and shown in decimal, so "1A2B"
                            ' prints as 6699. A serial string that is not valid hex makes
                            ' Convert.ToInt32 throw a FormatException, which ends the whole export
                            ' before any mail is sent.
                            vInfo = "Serial: " & Convert.ToInt32(vStrSN, 16) & " Firmware " & vStrFW
                        End If
                        ' A null Type is treated as empty, which the title chain below reports as
                        ' "Minicontact Analysis".
                        If Not vAnalysisList.Rows(0).IsNull("Type") Then
                            ' The row value is an Object and is converted to String on assignment.
                            ' That conversion, like the late-bound comparisons and arithmetic on
                            ' row values throughout this method, compiles only with Option Strict
                            ' Off.
                            vType = vAnalysisList.Rows(0)("Type")
                        Else
                            vType = ""
                        End If
                        ' vNote is cleared before the type branches, so only the SAT branch can
                        ' give it text.
                        vNote = ""
                        ' Each type reads a different set of columns. SAT reads Ipt, temperature
                        ' and areadif. MCC and FST read only the temperature. MCL and every other
                        ' type leave the defaults, so their mail shows no temperature line.
                        If vType = "SAT" Then
                            If Not vAnalysisList.Rows(0).IsNull("Ipt") Then
                                ' The column value is converted to Decimal on assignment. The
                                ' stability test a few lines below reads this converted value, not
                                ' the raw column.
                                vIpt = vAnalysisList.Rows(0)("Ipt")
                            End If
                            If Not vAnalysisList.Rows(0).IsNull("SaturationTemperature") Then
                                ' For SAT the saturation temperature replaces the -100 marker only
                                ' when the column is non-null. With a null column, the temperature
                                ' line and the ISS line are both left out.
                                vForecast = vAnalysisList.Rows(0)("SaturationTemperature")
                            End If
                            If Not vAnalysisList.Rows(0).IsNull("areadif") Then
                                ' areadif is read only for SAT. It becomes the value printed after
                                ' "CHECK ISS" when the iss module is enabled.
                                vIssImmersion = vAnalysisList.Rows(0)("areadif")
                            End If
                            ' A stability note is built only when both Ipt and
                            ' SaturationTemperature are non-null and Ipt is positive. Otherwise
                            ' vNote stays empty and no coloured line is added.
                            If Not vAnalysisList.Rows(0).IsNull("Ipt") AndAlso Not vAnalysisList.Rows(0).IsNull("SaturationTemperature") AndAlso vIpt > 0 Then
                                ' Both IPT values are formatted to one decimal, so 12.34 becomes
                                ' "12.3". GetSaturationStability also fills vstrStability through
                                ' its ByRef argument, and the Select below depends on that value.
                                vNote = "IPT: " & Format(vIpt, "###0.0") & " IPT SAT:" & Format(pr_dbFunc.GetIPTSaturation(vIpt), "###0.0") & " °C / " & pr_dbFunc.GetSaturationStability(vForecast, vIpt, vstrStability)
                                ' Only the three stability codes get a coloured span. Any other
                                ' code clears the note completely, so it is never shown
                                ' uncoloured.
                                Select Case vstrStability
                                    Case "STABILE"
                                        vNote = "<span style=""background-color:Green; color:White"">" & vNote & "</span>"
                                    Case "RISCHIO"
                                        vNote = "<span style=""background-color:Orange; color:White"">" & vNote & "</span>"
                                    Case "INSTABILE"
                                        vNote = "<span style=""background-color:Red; color:White"">" & vNote & "</span>"
                                    Case Else
                                        vNote = ""
                                End Select
                            End If

                        ElseIf vType = "MCL" Then
                        ElseIf vType = "MCC" Then
                            ' MCC and FST read the saturation temperature the same way SAT does,
                            ' but they read neither Ipt nor areadif. They therefore never get a
                            ' stability note, and their ISS value stays 0.
                            If Not vAnalysisList.Rows(0).IsNull("SaturationTemperature") Then
                                vForecast = vAnalysisList.Rows(0)("SaturationTemperature")
                            End If
                        ElseIf vType = "FST" Then
                            If Not vAnalysisList.Rows(0).IsNull("SaturationTemperature") Then
                                vForecast = vAnalysisList.Rows(0)("SaturationTemperature")
                            End If
                        Else
                        End If
                        Dim vLanguage As String
                        ' The language comes from the UI culture of the current thread. Only fr,
                        ' de, es, pt and it have their own labels, and every other language falls
                        ' through to English.
                        vLanguage = System.Threading.Thread.CurrentThread.CurrentUICulture.TwoLetterISOLanguageName
                        ' The six language blocks differ only in their label text. A field added
                        ' to or removed from one block has to be repeated in the other five, or
                        ' the mails will differ by language.
                        If vLanguage = "fr" Then
                            ' The French block starts a new document, and every label after the
                            ' English title is French.
                            vStr = "<html><body>" & vbLf

                            ' The analysis title stays in English in every language. Any type code
                            ' other than IST, SAT, FST, MCC or MCL, including an empty one, is
                            ' titled "Minicontact Analysis".
                            vStr = vStr & IIf(vType = "IST", "ISTC-CHECK", IIf(vType = "SAT", "Saturation Analysis", IIf(vType = "FST", "Würdig Saturation", IIf(vType = "MCC", "Calcium Analysis", IIf(vType = "MCL", "Long Minicontact Analysis", "Minicontact Analysis"))))) & "<br>" & vbLf
                            ' SaveTime is read with no null check and is concatenated as it is,
                            ' directly under the title line.
                            vStr = vStr & vAnalysisList.Rows(0)("SaveTime") & "<br>" & vbLf
                            ' Each optional field is added only when its column is non-null. A
                            ' skipped field leaves no empty label behind.
                            If Not vAnalysisList.Rows(0).IsNull("ProjectDescription") Then
                                vStr = vStr & "Project: " & vAnalysisList.Rows(0)("ProjectDescription") & "<br>" & vbLf
                            End If
                            If Not vAnalysisList.Rows(0).IsNull("Description") Then
                                vStr = vStr & "Échantillon: " & vAnalysisList.Rows(0)("Description") & "<br>" & vbLf
                            End If
                            If Not vAnalysisList.Rows(0).IsNull("SampleTypeDescription") Then
                                vStr = vStr & "Type d'échantillon: " & vAnalysisList.Rows(0)("SampleTypeDescription") & "<br>" & vbLf
                            End If
                            If Not vAnalysisList.Rows(0).IsNull("StartMeasure") Then
                                ' StartMeasure is printed as stored. It is also the divisor of
                                ' every percentage line below, each of which checks it again for
                                ' null and zero.
                                vStr = vStr & "Conductivité départ (µS): " & vAnalysisList.Rows(0)("StartMeasure") & "<br>" & vbLf
                            End If
                            If Not vAnalysisList.Rows(0).IsNull("EndMeasure") Then
                                vStr = vStr & "Conductivité finale (µS): " & vAnalysisList.Rows(0)("EndMeasure") & "<br>" & vbLf
                            End If
                            If Not vAnalysisList.Rows(0).IsNull("Precipitation") Then
                                ' Precipitation may be stored as a negative number. The mail
                                ' always shows its magnitude, so -45 and 45 both print as 45.
                                vStr = vStr & "Précipitation finale (µS): " & IIf(vAnalysisList.Rows(0)("Precipitation") < 0, -vAnalysisList.Rows(0)("Precipitation"), vAnalysisList.Rows(0)("Precipitation")) & "<br>" & vbLf
                                ' The percentage is the absolute precipitation times 100 divided
                                ' by StartMeasure, rounded by CInt. CInt rounds halves to the even
                                ' integer: 45 µS on a 600 µS start gives 7.5, shown as 8, while 39
                                ' µS gives 6.5, shown as 6. The line is left out when
                                ' StartMeasure is null or zero.
                                If Not vAnalysisList.Rows(0).IsNull("StartMeasure") AndAlso vAnalysisList.Rows(0)("StartMeasure") <> 0 Then vStr = vStr & "Précipitation finale (%): " & CInt((IIf(vAnalysisList.Rows(0)("Precipitation") < 0, -vAnalysisList.Rows(0)("Precipitation"), vAnalysisList.Rows(0)("Precipitation")) * 100) / vAnalysisList.Rows(0)("StartMeasure")) & "<br>" & vbLf
                            End If
                            ' For MCL the Precipitation4, Precipitation24 and PrecipitationINF
                            ' columns are read with no null check, and each is divided by
                            ' StartMeasure. MCL rows must carry all four values.
                            If vType = "MCL" Then
                                ' IIf evaluates both of its branches before it chooses one, so the
                                ' value is read and negated even when it is not negative. The
                                ' printed result is the absolute value either way.
                                vStr = vStr & "Précipitation à 4h(µS): " & IIf(vAnalysisList.Rows(0)("Precipitation4") < 0, -vAnalysisList.Rows(0)("Precipitation4"), vAnalysisList.Rows(0)("Precipitation4")) & "<br>" & vbLf
                                ' Example: a Precipitation4 of -30 with a StartMeasure of 500
                                ' gives 30 times 100 divided by 500, which is exactly 6, so CInt
                                ' has nothing to round.
                                If Not vAnalysisList.Rows(0).IsNull("StartMeasure") AndAlso vAnalysisList.Rows(0)("StartMeasure") <> 0 Then vStr = vStr & "Précipitation à 4h(%): " & CInt((IIf(vAnalysisList.Rows(0)("Precipitation4") < 0, -vAnalysisList.Rows(0)("Precipitation4"), vAnalysisList.Rows(0)("Precipitation4")) * 100) / vAnalysisList.Rows(0)("StartMeasure")) & "<br>" & vbLf
                                vStr = vStr & "Précipitation à 24h(µS): " & IIf(vAnalysisList.Rows(0)("Precipitation24") < 0, -vAnalysisList.Rows(0)("Precipitation24"), vAnalysisList.Rows(0)("Precipitation24")) & "<br>" & vbLf
                                ' Example: a Precipitation24 of 55 with a StartMeasure of 400
                                ' gives 13.75, which CInt rounds to 14.
                                If Not vAnalysisList.Rows(0).IsNull("StartMeasure") AndAlso vAnalysisList.Rows(0)("StartMeasure") <> 0 Then vStr = vStr & "Précipitation à 24h(%): " & CInt((IIf(vAnalysisList.Rows(0)("Precipitation24") < 0, -vAnalysisList.Rows(0)("Precipitation24"), vAnalysisList.Rows(0)("Precipitation24")) * 100) / vAnalysisList.Rows(0)("StartMeasure")) & "<br>" & vbLf
                                vStr = vStr & "Précipitation à INF(µS): " & IIf(vAnalysisList.Rows(0)("PrecipitationINF") < 0, -vAnalysisList.Rows(0)("PrecipitationINF"), vAnalysisList.Rows(0)("PrecipitationINF")) & "<br>" & vbLf
                                ' The INF value goes through the same absolute-value and
                                ' percentage steps as the 4h and 24h values, and it is also read
                                ' without a null check.
                                If Not vAnalysisList.Rows(0).IsNull("StartMeasure") AndAlso vAnalysisList.Rows(0)("StartMeasure") <> 0 Then vStr = vStr & "Précipitation à INF(%): " & CInt((IIf(vAnalysisList.Rows(0)("PrecipitationINF") < 0, -vAnalysisList.Rows(0)("PrecipitationINF"), vAnalysisList.Rows(0)("PrecipitationINF")) * 100) / vAnalysisList.Rows(0)("StartMeasure")) & "<br>" & vbLf
                            End If
                            ' -100 means that no saturation temperature was loaded. Only SAT, MCC
                            ' and FST replace it, and only from a non-null column, so the
                            ' temperature and ISS lines never appear for other analysis types.
                            If vForecast <> -100 Then
                                ' The temperature is printed in full as stored, not rounded to one
                                ' decimal like the IPT values in the stability note.
                                vStr = vStr & "Température de saturation (°C): " & vForecast & "<br>" & vbLf
                                ' vIssImmersion is filled only in the SAT branch. For MCC and FST
                                ' this line prints 0 when the iss module is enabled.
                                If RabInfo.IsModuleEnabled("iss") Then
                                    vStr = vStr & "CHECK ISS: " & vIssImmersion & "<br>" & vbLf
                                End If
                            End If
                            ' vNote already carries its coloured span markup, so it goes into the
                            ' body as HTML, on its own line.
                            If vNote > "" Then
                                vStr = vStr & vNote & "<br>" & vbLf
                            End If

                            ' CorrectionFactor is printed as stored, after the temperature and
                            ' stability lines.
                            If Not vAnalysisList.Rows(0).IsNull("CorrectionFactor") Then
                                vStr = vStr & "Facteur de correction (%/°C): " & vAnalysisList.Rows(0)("CorrectionFactor") & "<br>" & vbLf
                            End If
                            ' Sample time and max time are in seconds, and each is printed only
                            ' when above 0. A configuration that stores 0 therefore shows the same
                            ' as one that was not found.
                            If vSampleTime > 0 Then
                                vStr = vStr & "Temps échantillon (Sec): " & vSampleTime & "<br>" & vbLf
                            End If
                            If vMaxTime > 0 Then
                                vStr = vStr & "Temps Max (Sec): " & vMaxTime & "<br>" & vbLf
                            End If
                            ' vInfo is empty when the configuration was not found, and the line
                            ' then adds only a blank break.
                            vStr = vStr & vInfo & "<br>" & vbLf
                            If Not vAnalysisList.Rows(0).IsNull("Note") Then
                                ' The label and the note text are on separate lines, so a
                                ' multi-word note starts on its own line in the mail.
                                vStr = vStr & "Notes: " & "<br>" & vAnalysisList.Rows(0)("Note") & "<br>" & vbLf
                            End If
                            ' The closing tags end the document, and this same string becomes the
                            ' body for every recipient.
                            vStr = vStr & "</body></html>" & vbLf
                        ElseIf vLanguage = "de" Then
                            ' The German block produces the same fields, in the same order and
                            ' under the same conditions, as the French block.
                            vStr = "<html><body>" & vbLf
                            vStr = vStr & IIf(vType = "IST", "ISTC-CHECK", IIf(vType = "SAT", "Saturation Analysis", IIf(vType = "FST", "Würdig Saturation", IIf(vType = "MCC", "Calcium Analysis", IIf(vType = "MCL", "Long Minicontact Analysis", "Minicontact Analysis"))))) & "<br>" & vbLf
                            vStr = vStr & vAnalysisList.Rows(0)("SaveTime") & "<br>" & vbLf
                            If Not vAnalysisList.Rows(0).IsNull("ProjectDescription") Then
                                vStr = vStr & "Projekt: " & vAnalysisList.Rows(0)("ProjectDescription") & "<br>" & vbLf
                            End If
                            If Not vAnalysisList.Rows(0).IsNull("Description") Then
                                vStr = vStr & "Probe: " & vAnalysisList.Rows(0)("Description") & "<br>" & vbLf
                            End If
                            If Not vAnalysisList.Rows(0).IsNull("SampleTypeDescription") Then
                                vStr = vStr & "Probentyp: " & vAnalysisList.Rows(0)("SampleTypeDescription") & "<br>" & vbLf
                            End If
                            If Not vAnalysisList.Rows(0).IsNull("StartMeasure") Then
                                vStr = vStr & "Anfangs-Leitfähigkeit (µS): " & vAnalysisList.Rows(0)("StartMeasure") & "<br>" & vbLf
                            End If
                            If Not vAnalysisList.Rows(0).IsNull("EndMeasure") Then
                                vStr = vStr & "End-Leitfähigkeit (µS): " & vAnalysisList.Rows(0)("EndMeasure") & "<br>" & vbLf
                            End If
                            If Not vAnalysisList.Rows(0).IsNull("Precipitation") Then
                                vStr = vStr & "Gesamte Abnahme (µS): " & IIf(vAnalysisList.Rows(0)("Precipitation") < 0, -vAnalysisList.Rows(0)("Precipitation"), vAnalysisList.Rows(0)("Precipitation")) & "<br>" & vbLf
                                ' Example: a Precipitation of -120 with a StartMeasure of 800
                                ' prints 120 on the µS line and 15 on the percentage line.
                                If Not vAnalysisList.Rows(0).IsNull("StartMeasure") AndAlso vAnalysisList.Rows(0)("StartMeasure") <> 0 Then vStr = vStr & "Gesamte Abnahme (%): " & CInt((IIf(vAnalysisList.Rows(0)("Precipitation") < 0, -vAnalysisList.Rows(0)("Precipitation"), vAnalysisList.Rows(0)("Precipitation")) * 100) / vAnalysisList.Rows(0)("StartMeasure")) & "<br>" & vbLf
                            End If
                            If vType = "MCL" Then
                                ' As in the other blocks, the three MCL columns are read here
                                ' without null checks.
                                vStr = vStr & "Abnahme nach 4h(µS): " & IIf(vAnalysisList.Rows(0)("Precipitation4") < 0, -vAnalysisList.Rows(0)("Precipitation4"), vAnalysisList.Rows(0)("Precipitation4")) & "<br>" & vbLf
                                If Not vAnalysisList.Rows(0).IsNull("StartMeasure") AndAlso vAnalysisList.Rows(0)("StartMeasure") <> 0 Then vStr = vStr & "Abnahme nach 4h(%): " & CInt((IIf(vAnalysisList.Rows(0)("Precipitation4") < 0, -vAnalysisList.Rows(0)("Precipitation4"), vAnalysisList.Rows(0)("Precipitation4")) * 100) / vAnalysisList.Rows(0)("StartMeasure")) & "<br>" & vbLf
                                vStr = vStr & "Abnahme nach 24h(µS): " & IIf(vAnalysisList.Rows(0)("Precipitation24") < 0, -vAnalysisList.Rows(0)("Precipitation24"), vAnalysisList.Rows(0)("Precipitation24")) & "<br>" & vbLf
                                If Not vAnalysisList.Rows(0).IsNull("StartMeasure") AndAlso vAnalysisList.Rows(0)("StartMeasure") <> 0 Then vStr = vStr & "Abnahme nach 24h(%): " & CInt((IIf(vAnalysisList.Rows(0)("Precipitation24") < 0, -vAnalysisList.Rows(0)("Precipitation24"), vAnalysisList.Rows(0)("Precipitation24")) * 100) / vAnalysisList.Rows(0)("StartMeasure")) & "<br>" & vbLf
                                vStr = vStr & "Abnahme Maximal (µS): " & IIf(vAnalysisList.Rows(0)("PrecipitationINF") < 0, -vAnalysisList.Rows(0)("PrecipitationINF"), vAnalysisList.Rows(0)("PrecipitationINF")) & "<br>" & vbLf
                                If Not vAnalysisList.Rows(0).IsNull("StartMeasure") AndAlso vAnalysisList.Rows(0)("StartMeasure") <> 0 Then vStr = vStr & "Abnahme Maximal (%): " & CInt((IIf(vAnalysisList.Rows(0)("PrecipitationINF") < 0, -vAnalysisList.Rows(0)("PrecipitationINF"), vAnalysisList.Rows(0)("PrecipitationINF")) * 100) / vAnalysisList.Rows(0)("StartMeasure")) & "<br>" & vbLf
                            End If
                            If vForecast <> -100 Then
                                ' The German temperature line is gated by the same -100 marker,
                                ' and the ISS line again depends on the iss module check.
                                vStr = vStr & "Sättigungstemperatur (°C): " & vForecast & "<br>" & vbLf
                                If RabInfo.IsModuleEnabled("iss") Then
                                    vStr = vStr & "CHECK ISS: " & vIssImmersion & "<br>" & vbLf
                                End If
                            End If
                            If vNote > "" Then
                                vStr = vStr & vNote & "<br>" & vbLf
                            End If

                            If Not vAnalysisList.Rows(0).IsNull("CorrectionFactor") Then
                                vStr = vStr & "Korrekturfaktor (%/°C): " & vAnalysisList.Rows(0)("CorrectionFactor") & "<br>" & vbLf
                            End If
                            If vSampleTime > 0 Then
                                vStr = vStr & "Probenzeit (Sek): " & vSampleTime & "<br>" & vbLf
                            End If
                            If vMaxTime > 0 Then
                                vStr = vStr & "Maximale Zeit (Sek): " & vMaxTime & "<br>" & vbLf
                            End If
                            vStr = vStr & vInfo & "<br>" & vbLf
                            If Not vAnalysisList.Rows(0).IsNull("Note") Then
                                vStr = vStr & "Notes: " & "<br>" & vAnalysisList.Rows(0)("Note") & "<br>" & vbLf
                            End If
                            vStr = vStr & "</body></html>" & vbLf
                        ElseIf vLanguage = "es" Then
                            ' The Spanish block follows the same field order and conditions, with
                            ' Spanish labels.
                            vStr = "<html><body>" & vbLf
                            vStr = vStr & IIf(vType = "IST", "ISTC-CHECK", IIf(vType = "SAT", "Saturation Analysis", IIf(vType = "FST", "Würdig Saturation", IIf(vType = "MCC", "Calcium Analysis", IIf(vType = "MCL", "Long Minicontact Analysis", "Minicontact Analysis"))))) & "<br>" & vbLf
                            vStr = vStr & vAnalysisList.Rows(0)("SaveTime") & "<br>" & vbLf
                            If Not vAnalysisList.Rows(0).IsNull("ProjectDescription") Then
                                vStr = vStr & "Proyecto: " & vAnalysisList.Rows(0)("ProjectDescription") & "<br>" & vbLf
                            End If
                            If Not vAnalysisList.Rows(0).IsNull("Description") Then
                                vStr = vStr & "Muestra: " & vAnalysisList.Rows(0)("Description") & "<br>" & vbLf
                            End If
                            If Not vAnalysisList.Rows(0).IsNull("SampleTypeDescription") Then
                                vStr = vStr & "Tipo de muestra: " & vAnalysisList.Rows(0)("SampleTypeDescription") & "<br>" & vbLf
                            End If
                            If Not vAnalysisList.Rows(0).IsNull("StartMeasure") Then
                                vStr = vStr & "Condutividad Inicial (µS): " & vAnalysisList.Rows(0)("StartMeasure") & "<br>" & vbLf
                            End If
                            If Not vAnalysisList.Rows(0).IsNull("EndMeasure") Then
                                vStr = vStr & "Condutividad Final (µS): " & vAnalysisList.Rows(0)("EndMeasure") & "<br>" & vbLf
                            End If
                            If Not vAnalysisList.Rows(0).IsNull("Precipitation") Then
                                vStr = vStr & "Precipitación Final (µS): " & IIf(vAnalysisList.Rows(0)("Precipitation") < 0, -vAnalysisList.Rows(0)("Precipitation"), vAnalysisList.Rows(0)("Precipitation")) & "<br>" & vbLf
                                ' Example: a Precipitation of 0 prints 0 on both the µS line and
                                ' the percentage line, as long as StartMeasure is non-zero.
                                If Not vAnalysisList.Rows(0).IsNull("StartMeasure") AndAlso vAnalysisList.Rows(0)("StartMeasure") <> 0 Then vStr = vStr & "Precipitación Final (%): " & CInt((IIf(vAnalysisList.Rows(0)("Precipitation") < 0, -vAnalysisList.Rows(0)("Precipitation"), vAnalysisList.Rows(0)("Precipitation")) * 100) / vAnalysisList.Rows(0)("StartMeasure")) & "<br>" & vbLf
                            End If
                            If vType = "MCL" Then
                                vStr = vStr & "Precipitación a las 4h(µS): " & IIf(vAnalysisList.Rows(0)("Precipitation4") < 0, -vAnalysisList.Rows(0)("Precipitation4"), vAnalysisList.Rows(0)("Precipitation4")) & "<br>" & vbLf
                                If Not vAnalysisList.Rows(0).IsNull("StartMeasure") AndAlso vAnalysisList.Rows(0)("StartMeasure") <> 0 Then vStr = vStr & "Precipitación a las 4h(%): " & CInt((IIf(vAnalysisList.Rows(0)("Precipitation4") < 0, -vAnalysisList.Rows(0)("Precipitation4"), vAnalysisList.Rows(0)("Precipitation4")) * 100) / vAnalysisList.Rows(0)("StartMeasure")) & "<br>" & vbLf
                                vStr = vStr & "Precipitación a las 24h(µS): " & IIf(vAnalysisList.Rows(0)("Precipitation24") < 0, -vAnalysisList.Rows(0)("Precipitation24"), vAnalysisList.Rows(0)("Precipitation24")) & "<br>" & vbLf
                                If Not vAnalysisList.Rows(0).IsNull("StartMeasure") AndAlso vAnalysisList.Rows(0)("StartMeasure") <> 0 Then vStr = vStr & "Precipitación a las 24h(%): " & CInt((IIf(vAnalysisList.Rows(0)("Precipitation24") < 0, -vAnalysisList.Rows(0)("Precipitation24"), vAnalysisList.Rows(0)("Precipitation24")) * 100) / vAnalysisList.Rows(0)("StartMeasure")) & "<br>" & vbLf
                                vStr = vStr & "Precipitación al INF(µS): " & IIf(vAnalysisList.Rows(0)("PrecipitationINF") < 0, -vAnalysisList.Rows(0)("PrecipitationINF"), vAnalysisList.Rows(0)("PrecipitationINF")) & "<br>" & vbLf
                                If Not vAnalysisList.Rows(0).IsNull("StartMeasure") AndAlso vAnalysisList.Rows(0)("StartMeasure") <> 0 Then vStr = vStr & "Precipitación al INF(%): " & CInt((IIf(vAnalysisList.Rows(0)("PrecipitationINF") < 0, -vAnalysisList.Rows(0)("PrecipitationINF"), vAnalysisList.Rows(0)("PrecipitationINF")) * 100) / vAnalysisList.Rows(0)("StartMeasure")) & "<br>" & vbLf
                            End If
                            If vForecast <> -100 Then
                                vStr = vStr & "Temperatura de Saturación (°C): " & vForecast & "<br>" & vbLf
                                If RabInfo.IsModuleEnabled("iss") Then
                                    vStr = vStr & "CHECK ISS: " & vIssImmersion & "<br>" & vbLf
                                End If
                            End If
                            If vNote > "" Then
                                vStr = vStr & vNote & "<br>" & vbLf
                            End If

                            If Not vAnalysisList.Rows(0).IsNull("CorrectionFactor") Then
                                vStr = vStr & "Factor de corrección (%/°C): " & vAnalysisList.Rows(0)("CorrectionFactor") & "<br>" & vbLf
                            End If
                            If vSampleTime > 0 Then
                                vStr = vStr & "Tiempo de muestra (Seg): " & vSampleTime & "<br>" & vbLf
                            End If
                            If vMaxTime > 0 Then
                                vStr = vStr & "Tiempo máximo (Seg): " & vMaxTime & "<br>" & vbLf
                            End If
                            vStr = vStr & vInfo & "<br>" & vbLf
                            If Not vAnalysisList.Rows(0).IsNull("Note") Then
                                vStr = vStr & "Notas: " & "<br>" & vAnalysisList.Rows(0)("Note") & "<br>" & vbLf
                            End If
                            vStr = vStr & "</body></html>" & vbLf
                        ElseIf vLanguage = "pt" Then
                            ' The Portuguese block follows the same field order and conditions,
                            ' with Portuguese labels and seconds written out in full.
                            vStr = "<html><body>" & vbLf
                            vStr = vStr & IIf(vType = "IST", "ISTC-CHECK", IIf(vType = "SAT", "Saturation Analysis", IIf(vType = "FST", "Würdig Saturation", IIf(vType = "MCC", "Calcium Analysis", IIf(vType = "MCL", "Long Minicontact Analysis", "Minicontact Analysis"))))) & "<br>" & vbLf
                            vStr = vStr & vAnalysisList.Rows(0)("SaveTime") & "<br>" & vbLf
                            If Not vAnalysisList.Rows(0).IsNull("ProjectDescription") Then
                                vStr = vStr & "Projectado: " & vAnalysisList.Rows(0)("ProjectDescription") & "<br>" & vbLf
                            End If
                            If Not vAnalysisList.Rows(0).IsNull("Description") Then
                                vStr = vStr & "Amostra: " & vAnalysisList.Rows(0)("Description") & "<br>" & vbLf
                            End If
                            If Not vAnalysisList.Rows(0).IsNull("SampleTypeDescription") Then
                                vStr = vStr & "Tipo de Amostra: " & vAnalysisList.Rows(0)("SampleTypeDescription") & "<br>" & vbLf
                            End If
                            If Not vAnalysisList.Rows(0).IsNull("StartMeasure") Then
                                vStr = vStr & "Condutividade Inicial (µS): " & vAnalysisList.Rows(0)("StartMeasure") & "<br>" & vbLf
                            End If
                            If Not vAnalysisList.Rows(0).IsNull("EndMeasure") Then
                                vStr = vStr & "Condutividade Final (µS): " & vAnalysisList.Rows(0)("EndMeasure") & "<br>" & vbLf
                            End If
                            If Not vAnalysisList.Rows(0).IsNull("Precipitation") Then
                                vStr = vStr & "Precipitação Final (µS): " & IIf(vAnalysisList.Rows(0)("Precipitation") < 0, -vAnalysisList.Rows(0)("Precipitation"), vAnalysisList.Rows(0)("Precipitation")) & "<br>" & vbLf
                                ' Example: 5 µS on a 1000 µS start gives 0.5, which CInt rounds to
                                ' the even integer 0, so the percentage line shows 0.
                                If Not vAnalysisList.Rows(0).IsNull("StartMeasure") AndAlso vAnalysisList.Rows(0)("StartMeasure") <> 0 Then vStr = vStr & "Precipitação Final (%): " & CInt((IIf(vAnalysisList.Rows(0)("Precipitation") < 0, -vAnalysisList.Rows(0)("Precipitation"), vAnalysisList.Rows(0)("Precipitation")) * 100) / vAnalysisList.Rows(0)("StartMeasure")) & "<br>" & vbLf
                            End If
                            If vType = "MCL" Then
                                vStr = vStr & "Precipitação ao fim de 4h(µS): " & IIf(vAnalysisList.Rows(0)("Precipitation4") < 0, -vAnalysisList.Rows(0)("Precipitation4"), vAnalysisList.Rows(0)("Precipitation4")) & "<br>" & vbLf
                                If Not vAnalysisList.Rows(0).IsNull("StartMeasure") AndAlso vAnalysisList.Rows(0)("StartMeasure") <> 0 Then vStr = vStr & "Precipitação ao fim de 4h(%): " & CInt((IIf(vAnalysisList.Rows(0)("Precipitation4") < 0, -vAnalysisList.Rows(0)("Precipitation4"), vAnalysisList.Rows(0)("Precipitation4")) * 100) / vAnalysisList.Rows(0)("StartMeasure")) & "<br>" & vbLf
                                vStr = vStr & "Precipitação ao fim de 24h(µS): " & IIf(vAnalysisList.Rows(0)("Precipitation24") < 0, -vAnalysisList.Rows(0)("Precipitation24"), vAnalysisList.Rows(0)("Precipitation24")) & "<br>" & vbLf
                                If Not vAnalysisList.Rows(0).IsNull("StartMeasure") AndAlso vAnalysisList.Rows(0)("StartMeasure") <> 0 Then vStr = vStr & "Precipitação ao fim de 24h(%): " & CInt((IIf(vAnalysisList.Rows(0)("Precipitation24") < 0, -vAnalysisList.Rows(0)("Precipitation24"), vAnalysisList.Rows(0)("Precipitation24")) * 100) / vAnalysisList.Rows(0)("StartMeasure")) & "<br>" & vbLf
                                vStr = vStr & "Precipitação em INF(µS): " & IIf(vAnalysisList.Rows(0)("PrecipitationINF") < 0, -vAnalysisList.Rows(0)("PrecipitationINF"), vAnalysisList.Rows(0)("PrecipitationINF")) & "<br>" & vbLf
                                If Not vAnalysisList.Rows(0).IsNull("StartMeasure") AndAlso vAnalysisList.Rows(0)("StartMeasure") <> 0 Then vStr = vStr & "Precipitação em INF(%): " & CInt((IIf(vAnalysisList.Rows(0)("PrecipitationINF") < 0, -vAnalysisList.Rows(0)("PrecipitationINF"), vAnalysisList.Rows(0)("PrecipitationINF")) * 100) / vAnalysisList.Rows(0)("StartMeasure")) & "<br>" & vbLf
                            End If
                            If vForecast <> -100 Then
                                vStr = vStr & "Temperatura de Saturação (°C): " & vForecast & "<br>" & vbLf
                                If RabInfo.IsModuleEnabled("iss") Then
                                    vStr = vStr & "CHECK ISS: " & vIssImmersion & "<br>" & vbLf
                                End If
                            End If
                            If vNote > "" Then
                                vStr = vStr & vNote & "<br>" & vbLf
                            End If

                            If Not vAnalysisList.Rows(0).IsNull("CorrectionFactor") Then
                                vStr = vStr & "Factor de correcção (%/°C): " & vAnalysisList.Rows(0)("CorrectionFactor") & "<br>" & vbLf
                            End If
                            If vSampleTime > 0 Then
                                vStr = vStr & "Tempo da amostra (segundos): " & vSampleTime & "<br>" & vbLf
                            End If
                            If vMaxTime > 0 Then
                                vStr = vStr & "Tempo máximo (segundos): " & vMaxTime & "<br>" & vbLf
                            End If
                            vStr = vStr & vInfo & "<br>" & vbLf
                            If Not vAnalysisList.Rows(0).IsNull("Note") Then
                                vStr = vStr & "Notas: " & "<br>" & vAnalysisList.Rows(0)("Note") & "<br>" & vbLf
                            End If
                            vStr = vStr & "</body></html>" & vbLf
                        ElseIf vLanguage = "it" Then
                            ' The Italian block follows the same field order and conditions, with
                            ' Italian labels.
                            vStr = "<html><body>" & vbLf
                            vStr = vStr & IIf(vType = "IST", "ISTC-CHECK", IIf(vType = "SAT", "Saturation Analysis", IIf(vType = "FST", "Würdig Saturation", IIf(vType = "MCC", "Calcium Analysis", IIf(vType = "MCL", "Long Minicontact Analysis", "Minicontact Analysis"))))) & "<br>" & vbLf
                            vStr = vStr & vAnalysisList.Rows(0)("SaveTime") & "<br>" & vbLf
                            If Not vAnalysisList.Rows(0).IsNull("ProjectDescription") Then
                                vStr = vStr & "Progetto: " & vAnalysisList.Rows(0)("ProjectDescription") & "<br>" & vbLf
                            End If
                            If Not vAnalysisList.Rows(0).IsNull("Description") Then
                                vStr = vStr & "Campione: " & vAnalysisList.Rows(0)("Description") & "<br>" & vbLf
                            End If
                            If Not vAnalysisList.Rows(0).IsNull("SampleTypeDescription") Then
                                vStr = vStr & "Tipo di campione: " & vAnalysisList.Rows(0)("SampleTypeDescription") & "<br>" & vbLf
                            End If
                            If Not vAnalysisList.Rows(0).IsNull("StartMeasure") Then
                                vStr = vStr & "Conduttività Iniziale (µS): " & vAnalysisList.Rows(0)("StartMeasure") & "<br>" & vbLf
                            End If
                            If Not vAnalysisList.Rows(0).IsNull("EndMeasure") Then
                                vStr = vStr & "Conduttività Finale (µS): " & vAnalysisList.Rows(0)("EndMeasure") & "<br>" & vbLf
                            End If
                            If Not vAnalysisList.Rows(0).IsNull("Precipitation") Then
                                vStr = vStr & "Precipitazione finale  (µS): " & IIf(vAnalysisList.Rows(0)("Precipitation") < 0, -vAnalysisList.Rows(0)("Precipitation"), vAnalysisList.Rows(0)("Precipitation")) & "<br>" & vbLf
                                ' Example: -200 on a start of 1600 gives 12.5, which CInt rounds
                                ' to the even integer 12 rather than 13.
                                If Not vAnalysisList.Rows(0).IsNull("StartMeasure") AndAlso vAnalysisList.Rows(0)("StartMeasure") <> 0 Then vStr = vStr & "Precipitazione finale (%): " & CInt((IIf(vAnalysisList.Rows(0)("Precipitation") < 0, -vAnalysisList.Rows(0)("Precipitation"), vAnalysisList.Rows(0)("Precipitation")) * 100) / vAnalysisList.Rows(0)("StartMeasure")) & "<br>" & vbLf
                            End If
                            If vType = "MCL" Then
                                vStr = vStr & "Precipitazione a 4h(µS): " & IIf(vAnalysisList.Rows(0)("Precipitation4") < 0, -vAnalysisList.Rows(0)("Precipitation4"), vAnalysisList.Rows(0)("Precipitation4")) & "<br>" & vbLf
                                If Not vAnalysisList.Rows(0).IsNull("StartMeasure") AndAlso vAnalysisList.Rows(0)("StartMeasure") <> 0 Then vStr = vStr & "Precipitazione a 4h(%): " & CInt((IIf(vAnalysisList.Rows(0)("Precipitation4") < 0, -vAnalysisList.Rows(0)("Precipitation4"), vAnalysisList.Rows(0)("Precipitation4")) * 100) / vAnalysisList.Rows(0)("StartMeasure")) & "<br>" & vbLf
                                vStr = vStr & "Precipitazione a 24h(µS): " & IIf(vAnalysisList.Rows(0)("Precipitation24") < 0, -vAnalysisList.Rows(0)("Precipitation24"), vAnalysisList.Rows(0)("Precipitation24")) & "<br>" & vbLf
                                If Not vAnalysisList.Rows(0).IsNull("StartMeasure") AndAlso vAnalysisList.Rows(0)("StartMeasure") <> 0 Then vStr = vStr & "Precipitazione a 24h(%): " & CInt((IIf(vAnalysisList.Rows(0)("Precipitation24") < 0, -vAnalysisList.Rows(0)("Precipitation24"), vAnalysisList.Rows(0)("Precipitation24")) * 100) / vAnalysisList.Rows(0)("StartMeasure")) & "<br>" & vbLf
                                vStr = vStr & "Precipitazione a INF(µS): " & IIf(vAnalysisList.Rows(0)("PrecipitationINF") < 0, -vAnalysisList.Rows(0)("PrecipitationINF"), vAnalysisList.Rows(0)("PrecipitationINF")) & "<br>" & vbLf
                                If Not vAnalysisList.Rows(0).IsNull("StartMeasure") AndAlso vAnalysisList.Rows(0)("StartMeasure") <> 0 Then vStr = vStr & "Precipitazione a INF(%): " & CInt((IIf(vAnalysisList.Rows(0)("PrecipitationINF") < 0, -vAnalysisList.Rows(0)("PrecipitationINF"), vAnalysisList.Rows(0)("PrecipitationINF")) * 100) / vAnalysisList.Rows(0)("StartMeasure")) & "<br>" & vbLf
                            End If
                            If vForecast <> -100 Then
                                vStr = vStr & "Temperatura di saturazione (°C): " & vForecast & "<br>" & vbLf
                                If RabInfo.IsModuleEnabled("iss") Then
                                    vStr = vStr & "CHECK ISS: " & vIssImmersion & "<br>" & vbLf
                                End If
                            End If
                            If vNote > "" Then
                                vStr = vStr & vNote & "<br>" & vbLf
                            End If

                            If Not vAnalysisList.Rows(0).IsNull("CorrectionFactor") Then
                                vStr = vStr & "Fattore di correzione (%/°C): " & vAnalysisList.Rows(0)("CorrectionFactor") & "<br>" & vbLf
                            End If
                            If vSampleTime > 0 Then
                                vStr = vStr & "Tempo di campionamento (Sec): " & vSampleTime & "<br>" & vbLf
                            End If
                            If vMaxTime > 0 Then
                                vStr = vStr & "Tempo Massimo (Sec): " & vMaxTime & "<br>" & vbLf
                            End If
                            vStr = vStr & vInfo & "<br>" & vbLf
                            If Not vAnalysisList.Rows(0).IsNull("Note") Then
                                vStr = vStr & "Note: " & "<br>" & vAnalysisList.Rows(0)("Note") & "<br>" & vbLf
                            End If
                            vStr = vStr & "</body></html>" & vbLf
                        Else
                            ' The English labels are used for every language not matched above.
                            vStr = "<html><body>" & vbLf

                            vStr = vStr & IIf(vType = "IST", "ISTC-CHECK", IIf(vType = "SAT", "Saturation Analysis", IIf(vType = "FST", "Würdig Saturation", IIf(vType = "MCC", "Calcium Analysis", IIf(vType = "MCL", "Long Minicontact Analysis", "Minicontact Analysis"))))) & "<br>" & vbLf
                            vStr = vStr & vAnalysisList.Rows(0)("SaveTime") & "<br>" & vbLf
                            If Not vAnalysisList.Rows(0).IsNull("ProjectDescription") Then
                                vStr = vStr & "Project: " & vAnalysisList.Rows(0)("ProjectDescription") & "<br>" & vbLf
                            End If
                            If Not vAnalysisList.Rows(0).IsNull("Description") Then
                                vStr = vStr & "Sample: " & vAnalysisList.Rows(0)("Description") & "<br>" & vbLf
                            End If
                            If Not vAnalysisList.Rows(0).IsNull("SampleTypeDescription") Then
                                vStr = vStr & "Sample Type: " & vAnalysisList.Rows(0)("SampleTypeDescription") & "<br>" & vbLf
                            End If
                            If Not vAnalysisList.Rows(0).IsNull("StartMeasure") Then
                                vStr = vStr & "Start conductivity (µS): " & vAnalysisList.Rows(0)("StartMeasure") & "<br>" & vbLf
                            End If
                            If Not vAnalysisList.Rows(0).IsNull("EndMeasure") Then
                                vStr = vStr & "End conductivity (µS): " & vAnalysisList.Rows(0)("EndMeasure") & "<br>" & vbLf
                            End If
                            If Not vAnalysisList.Rows(0).IsNull("Precipitation") Then
                                vStr = vStr & "Final precipitation (µS): " & IIf(vAnalysisList.Rows(0)("Precipitation") < 0, -vAnalysisList.Rows(0)("Precipitation"), vAnalysisList.Rows(0)("Precipitation")) & "<br>" & vbLf
                                ' Example: 90 µS on a 600 µS start gives exactly 15, so no
                                ' rounding takes place.
                                If Not vAnalysisList.Rows(0).IsNull("StartMeasure") AndAlso vAnalysisList.Rows(0)("StartMeasure") <> 0 Then vStr = vStr & "Final precipitation (%): " & CInt((IIf(vAnalysisList.Rows(0)("Precipitation") < 0, -vAnalysisList.Rows(0)("Precipitation"), vAnalysisList.Rows(0)("Precipitation")) * 100) / vAnalysisList.Rows(0)("StartMeasure")) & "<br>" & vbLf
                            End If
                            If vType = "MCL" Then
                                vStr = vStr & "Precipitation at 4h(µS): " & IIf(vAnalysisList.Rows(0)("Precipitation4") < 0, -vAnalysisList.Rows(0)("Precipitation4"), vAnalysisList.Rows(0)("Precipitation4")) & "<br>" & vbLf
                                If Not vAnalysisList.Rows(0).IsNull("StartMeasure") AndAlso vAnalysisList.Rows(0)("StartMeasure") <> 0 Then vStr = vStr & "Precipitation at 4h(%): " & CInt((IIf(vAnalysisList.Rows(0)("Precipitation4") < 0, -vAnalysisList.Rows(0)("Precipitation4"), vAnalysisList.Rows(0)("Precipitation4")) * 100) / vAnalysisList.Rows(0)("StartMeasure")) & "<br>" & vbLf
                                vStr = vStr & "Precipitation at 24h(µS): " & IIf(vAnalysisList.Rows(0)("Precipitation24") < 0, -vAnalysisList.Rows(0)("Precipitation24"), vAnalysisList.Rows(0)("Precipitation24")) & "<br>" & vbLf
                                If Not vAnalysisList.Rows(0).IsNull("StartMeasure") AndAlso vAnalysisList.Rows(0)("StartMeasure") <> 0 Then vStr = vStr & "Precipitation at 24h(%): " & CInt((IIf(vAnalysisList.Rows(0)("Precipitation24") < 0, -vAnalysisList.Rows(0)("Precipitation24"), vAnalysisList.Rows(0)("Precipitation24")) * 100) / vAnalysisList.Rows(0)("StartMeasure")) & "<br>" & vbLf
                                vStr = vStr & "Precipitation at INF(µS): " & IIf(vAnalysisList.Rows(0)("PrecipitationINF") < 0, -vAnalysisList.Rows(0)("PrecipitationINF"), vAnalysisList.Rows(0)("PrecipitationINF")) & "<br>" & vbLf
                                If Not vAnalysisList.Rows(0).IsNull("StartMeasure") AndAlso vAnalysisList.Rows(0)("StartMeasure") <> 0 Then vStr = vStr & "Precipitation at INF(%): " & CInt((IIf(vAnalysisList.Rows(0)("PrecipitationINF") < 0, -vAnalysisList.Rows(0)("PrecipitationINF"), vAnalysisList.Rows(0)("PrecipitationINF")) * 100) / vAnalysisList.Rows(0)("StartMeasure")) & "<br>" & vbLf
                            End If
                            If vForecast <> -100 Then
                                vStr = vStr & "Saturation Temperature (°C): " & vForecast & "<br>" & vbLf
                                If RabInfo.IsModuleEnabled("iss") Then
                                    vStr = vStr & "CHECK ISS: " & vIssImmersion & "<br>" & vbLf
                                End If
                            End If
                            If vNote > "" Then
                                vStr = vStr & vNote & "<br>" & vbLf
                            End If

                            If Not vAnalysisList.Rows(0).IsNull("CorrectionFactor") Then
                                vStr = vStr & "Correction Factor (%/°C): " & vAnalysisList.Rows(0)("CorrectionFactor") & "<br>" & vbLf
                            End If
                            If vSampleTime > 0 Then
                                vStr = vStr & "Sample Time (Sec): " & vSampleTime & "<br>" & vbLf
                            End If
                            If vMaxTime > 0 Then
                                vStr = vStr & "Max Time (Sec): " & vMaxTime & "<br>" & vbLf
                            End If
                            ' As in every other language, the serial and firmware line ends with a
                            ' break even when vInfo is empty.
                            vStr = vStr & vInfo & "<br>" & vbLf
                            If Not vAnalysisList.Rows(0).IsNull("Note") Then
                                vStr = vStr & "Notes: " & "<br>" & vAnalysisList.Rows(0)("Note") & "<br>" & vbLf
                            End If
                            ' Whichever language block ran, vStr now holds one complete HTML
                            ' document. That document is shared unchanged by all recipients.
                            vStr = vStr & "</body></html>" & vbLf
                        End If


                        ' The subject uses the same slash replacement as the file names, applied
                        ' to the first analysis name only.
                        Dim vTitolo As String = "Report " & Replace(Replace(pAnaNames(0), "\", "_"), "/", "_")


                        ' aFileStr is the attachment argument shared by all five SendEmail calls.
                        Dim aFileStr As String()
                        ' With attachments on, the whole three-slot array is handed over, so any
                        ' empty slots for formats that were not exported go with it.
                        If pAttach Then
                            ' Arrays are reference types, so aFileStr refers to fName itself and
                            ' not to a copy. The CSV slot holds whatever CSVExport returned.
                            aFileStr = fName
                        Else
                            ' With attachments off, Nothing is passed in place of a file list,
                            ' even when files were exported.
                            aFileStr = Nothing
                        End If
                        ' The alert is set up with no beeps and no yes/no question, and it is
                        ' marked as sending e-mail. It is shown once before the first message goes
                        ' out.
                        daqAlertEndAnalysis.AlertInterval = 1000
                        daqAlertEndAnalysis.AlertEnabled = False
                        daqAlertEndAnalysis.BeepCount = 0
                        daqAlertEndAnalysis.YesNo = False
                        ' The alert text comes from the application resources and is the same
                        ' whatever the mail language is.
                        daqAlertEndAnalysis.Message = My.Resources.PI_AnalysisComplete
                        daqAlertEndAnalysis.Action = ""
                        daqAlertEndAnalysis.SendingEmail = True
                        ' prs_showDialog is called before any SendEmail call runs.
                        Me.prs_showDialog(daqAlertEndAnalysis)

                        ' Each non-empty address gets its own message, and pr_sentEmails grows by
                        ' one before every send attempt. The counter therefore counts attempts,
                        ' not deliveries.
                        If pEmail1 > "" Then
                            pr_sentEmails = pr_sentEmails + 1
                            ' The same subject, body and attachments go to every recipient. The
                            ' sender address fills both sender arguments, and the recipient
                            ' address fills both recipient arguments.
                            SendEmail(vTitolo, vStr, aFileStr, eMailFrom, eMailFrom, pEmail1, pEmail1, eMailUser, eMailPwd, eMailServer, eMailPort, SmtpProtected)
                        End If
                        If pEmail2 > "" Then
                            ' Each address is tested on its own, so a blank address between filled
                            ' ones is skipped. For example, addresses only in the first and fourth
                            ' places send two messages and add 2 to pr_sentEmails.
                            pr_sentEmails = pr_sentEmails + 1
                            SendEmail(vTitolo, vStr, aFileStr, eMailFrom, eMailFrom, pEmail2, pEmail2, eMailUser, eMailPwd, eMailServer, eMailPort, SmtpProtected)
                        End If
                        If pEmail3 > "" Then
                            pr_sentEmails = pr_sentEmails + 1
                            SendEmail(vTitolo, vStr, aFileStr, eMailFrom, eMailFrom, pEmail3, pEmail3, eMailUser, eMailPwd, eMailServer, eMailPort, SmtpProtected)
                        End If
                        If pEmail4 > "" Then
                            pr_sentEmails = pr_sentEmails + 1
                            SendEmail(vTitolo, vStr, aFileStr, eMailFrom, eMailFrom, pEmail4, pEmail4, eMailUser, eMailPwd, eMailServer, eMailPort, SmtpProtected)
                        End If
                        ' The fifth address follows the same pattern and is the last send before
                        ' the database is closed.
                        If pEmail5 > "" Then
                            pr_sentEmails = pr_sentEmails + 1
                            SendEmail(vTitolo, vStr, aFileStr, eMailFrom, eMailFrom, pEmail5, pEmail5, eMailUser, eMailPwd, eMailServer, eMailPort, SmtpProtected)
                        End If
                    End If
                End If
                Finally
                ' The database is closed only on the branch where it was opened, whether or not
                ' any mail was sent.
                pr_dbFunc.CloseDB()
                End Try
            End If

        End If
    End Sub

#End Region

End Class
