' Per-row binding handler for a Telerik report's detail section, which fills and shows or hides
' the row's text boxes while the report is processed. For each bound row it finds the processing
' items by name, reads the row's raw data by column name, and sets values and visibility. The
' row's "Type" code picks which group of saturation, precipitation and temperature items is
' visible. The class-level values pr_enabled and pr_resultdt drive a lookup that sets a
' precipitation message. pr_dbFunctions supplies IPT stability and the per-analysis configuration
' (serial, firmware, times, function), and pr_displayForecast and pr_function control the MCL
' display.
Imports Telerik.Reporting.Drawing
Imports TeltaVan.Utilities
Imports DA.Device.Analysis
Imports makDeviceControls

Partial Public Class repAnalysis2
    Inherits Telerik.Reporting.Report

    ''' <summary>
    ''' Runs once for each detail row as it is bound. sender is the processing-time section
    ''' instance, so changes made here affect only the current row's rendered items, not the report
    ''' definition.
    ''' </summary>
    Private Sub DetailSection1_ItemDataBound(ByVal sender As Object, ByVal e As System.EventArgs) Handles DetailSection1.ItemDataBound

        ' sender must be a processing DetailSection. All of the item lookups below run before the
        ' Try block, so their failures are not caught by it.
        Dim sec As Telerik.Reporting.Processing.DetailSection = TryCast(sender, Telerik.Reporting.Processing.DetailSection)

        ' Find with False searches only direct children, and (0) takes the first match. Each named
        ' item must therefore exist at that level, or indexing the empty result array raises an
        ' exception.
        Dim pan As Telerik.Reporting.Processing.ReportItemBase = CType(sec.ChildElements.Find("Panel1", False)(0), Telerik.Reporting.Processing.ReportItemBase)

        ' The items in Panel1 are typed as ReportItemBase because only their Visible flag is
        ' changed. They form the saturation group and the 4, 24 and INF precipitation columns with
        ' their MCL counterparts.
        Dim txtSaturationTemperatureCaption As Telerik.Reporting.Processing.ReportItemBase = CType(pan.ChildElements.Find("SaturationTemperatureCaptionTextBox", False)(0), Telerik.Reporting.Processing.ReportItemBase)
        Dim txtSaturationTemperatureMessage As Telerik.Reporting.Processing.ReportItemBase = CType(pan.ChildElements.Find("SaturationTemperatureDataTextBox", False)(0), Telerik.Reporting.Processing.ReportItemBase)
        Dim txtP4Caption As Telerik.Reporting.Processing.ReportItemBase = CType(pan.ChildElements.Find("Precipitation4CaptionTextBox", False)(0), Telerik.Reporting.Processing.ReportItemBase)
        Dim txtP4 As Telerik.Reporting.Processing.ReportItemBase = CType(pan.ChildElements.Find("Precipitation4DataTextBox", False)(0), Telerik.Reporting.Processing.ReportItemBase)
        Dim txtP24Caption As Telerik.Reporting.Processing.ReportItemBase = CType(pan.ChildElements.Find("Precipitation24CaptionTextBox", False)(0), Telerik.Reporting.Processing.ReportItemBase)
        Dim txtP24 As Telerik.Reporting.Processing.ReportItemBase = CType(pan.ChildElements.Find("Precipitation24DataTextBox", False)(0), Telerik.Reporting.Processing.ReportItemBase)
        Dim txtPINFCaption As Telerik.Reporting.Processing.ReportItemBase = CType(pan.ChildElements.Find("PrecipitationINFCaptionTextBox", False)(0), Telerik.Reporting.Processing.ReportItemBase)
        Dim txtPINF As Telerik.Reporting.Processing.ReportItemBase = CType(pan.ChildElements.Find("PrecipitationINFDataTextBox", False)(0), Telerik.Reporting.Processing.ReportItemBase)
        Dim txtMCLCaption As Telerik.Reporting.Processing.ReportItemBase = CType(pan.ChildElements.Find("udmMCL", False)(0), Telerik.Reporting.Processing.ReportItemBase)
        Dim txtPMCLCaption As Telerik.Reporting.Processing.ReportItemBase = CType(pan.ChildElements.Find("udmPMCL", False)(0), Telerik.Reporting.Processing.ReportItemBase)

        Dim txtP4MCL As Telerik.Reporting.Processing.ReportItemBase = CType(pan.ChildElements.Find("Precipitation4PDataTextBox", False)(0), Telerik.Reporting.Processing.ReportItemBase)
        Dim txtP24MCL As Telerik.Reporting.Processing.ReportItemBase = CType(pan.ChildElements.Find("Precipitation24PDataTextBox", False)(0), Telerik.Reporting.Processing.ReportItemBase)
        Dim txtPINFMCL As Telerik.Reporting.Processing.ReportItemBase = CType(pan.ChildElements.Find("PrecipitationINFPDataTextBox", False)(0), Telerik.Reporting.Processing.ReportItemBase)

        Dim txtDevice As Telerik.Reporting.Processing.TextBox = CType(sec.ChildElements.Find("txtDevice", False)(0), Telerik.Reporting.Processing.TextBox)
        Dim txtMaxTime As Telerik.Reporting.Processing.TextBox = CType(sec.ChildElements.Find("txtMaxTime", False)(0), Telerik.Reporting.Processing.TextBox)
        Dim txtSampleTime As Telerik.Reporting.Processing.TextBox = CType(sec.ChildElements.Find("txtSampleTime", False)(0), Telerik.Reporting.Processing.TextBox)

        Dim pnlIPT As Telerik.Reporting.Processing.Panel = CType(sec.ChildElements.Find("panel1", False)(0), Telerik.Reporting.Processing.Panel)
        ' txtIPTResult and txtResult are looked up inside this panel, not directly in the section.
        Dim txtIPTResult As Telerik.Reporting.Processing.TextBox = CType(pnlIPT.ChildElements.Find("txtIPTResult", False)(0), Telerik.Reporting.Processing.TextBox)

        ' The item named txtCoefficienti is used as a free-text line, and only the MCL forecast
        ' branch fills and shows it.
        Dim txtLog As Telerik.Reporting.Processing.TextBox = CType(sec.ChildElements.Find("txtCoefficienti", False)(0), Telerik.Reporting.Processing.TextBox)
        Dim txtResult As Telerik.Reporting.Processing.TextBox = CType(pnlIPT.ChildElements.Find("txtResult", False)(0), Telerik.Reporting.Processing.TextBox)

        Dim txtMCOTemp As Telerik.Reporting.Processing.TextBox = CType(sec.ChildElements.Find("txtMCOTemp", False)(0), Telerik.Reporting.Processing.TextBox)
        Dim txtMCOTempCaption As Telerik.Reporting.Processing.ReportItemBase = CType(sec.ChildElements.Find("MCOTempCaption", False)(0), Telerik.Reporting.Processing.ReportItemBase)

        Dim txtTotalTime As Telerik.Reporting.Processing.TextBox = CType(sec.ChildElements.Find("txtTotalTime", False)(0), Telerik.Reporting.Processing.TextBox)
        Dim txtTotaltimecaption As Telerik.Reporting.Processing.ReportItemBase = CType(sec.ChildElements.Find("txtTotalTimeCaption", False)(0), Telerik.Reporting.Processing.ReportItemBase)

        Dim txtAnalysisTime As Telerik.Reporting.Processing.TextBox = CType(sec.ChildElements.Find("txtAnalysisTime", False)(0), Telerik.Reporting.Processing.TextBox)
        Dim txtAnalysisTimeCaption As Telerik.Reporting.Processing.ReportItemBase = CType(sec.ChildElements.Find("txtAnalysisTimeCaption", False)(0), Telerik.Reporting.Processing.ReportItemBase)

        Dim txtStartBattery As Telerik.Reporting.Processing.TextBox = CType(sec.ChildElements.Find("txtStartBattery", False)(0), Telerik.Reporting.Processing.TextBox)
        Dim txtStartbatteryCaption As Telerik.Reporting.Processing.ReportItemBase = CType(sec.ChildElements.Find("txtStartBatteryCaption", False)(0), Telerik.Reporting.Processing.ReportItemBase)

        Dim txtEndBattery As Telerik.Reporting.Processing.TextBox = CType(sec.ChildElements.Find("txtEndBattery", False)(0), Telerik.Reporting.Processing.TextBox)
        Dim txtEndbatteryCaption As Telerik.Reporting.Processing.ReportItemBase = CType(sec.ChildElements.Find("txtEndBatteryCaption", False)(0), Telerik.Reporting.Processing.ReportItemBase)

        Dim txtAst As Telerik.Reporting.Processing.TextBox = CType(sec.ChildElements.Find("txtAST", False)(0), Telerik.Reporting.Processing.TextBox)
        Dim txtAstCaption As Telerik.Reporting.Processing.ReportItemBase = CType(sec.ChildElements.Find("txtASTCaption", False)(0), Telerik.Reporting.Processing.ReportItemBase)

        ' Used only to format the configuration's function value into txtMCOTemp.
        Dim clsFunct As New daFunctions

        Dim row As Telerik.Reporting.Processing.IDataObject = sec.DataObject
        ' RawData is the underlying data object. It is indexed by column name through late
        ' binding, so the column names used below must exist in the bound data.
        Dim riga As Object = sec.DataObject.RawData

        ' funzione and maxTime are declared outside the Try block because the configuration lookup
        ' fills them and the analysis-time block reads maxTime. When no configuration is found,
        ' maxTime stays 0.
        Dim funzione As Decimal = 0
        Dim maxTime As Integer
        ' Starts empty, so only a successful configuration lookup puts a value in this box.
        txtMCOTemp.Value = ""
        ' Any exception is caught and traced here. The row then renders with whatever values and
        ' visibility were already set when it was thrown.
        Try
            ' Hidden by default. Only the MCL branch with pr_displayForecast set makes it visible.
            txtLog.Visible = False

            ' When the row has no raw data, nothing below runs and the items keep their designed
            ' state, apart from the two lines set above.
            If Not riga Is Nothing Then

                Dim analisi As String = ""
                ' The type code may be DBNull. Every DirectCast to String below is guarded by a
                ' DBNull check first, because DirectCast of a DBNull to String throws.
                Dim typeStr As Object = riga("Type")
                Dim typeId As Object = riga("Type")

                ' The message lookup runs only when it is enabled, the result table is loaded, and
                ' the type is present and not MCC. Otherwise analisi stays empty and txtResult is
                ' hidden.
                If pr_enabled AndAlso Not pr_resultdt Is Nothing AndAlso Not TypeOf typeStr Is DBNull AndAlso DirectCast(typeStr, String) <> "MCC" Then

                    Dim id As Integer = riga("typId")
                    ' A DBNull precipitation fails this conversion and jumps to the Catch, leaving
                    ' the rest of the row as already set.
                    Dim Value As Decimal = riga("precipitation")

                    ' The absolute value is used, so a reading of -12.5 matches the same band as
                    ' 12.5.
                    If Value < 0 Then Value = -Value

                    Dim lang As String = RabInfo.GetLanguage
                    ' Finds the band with min <= value < max for this type and language. CStr uses
                    ' the current culture, so a comma decimal separator is replaced with a dot, as
                    ' the Select expression syntax requires. For example, 12,5 gives "min <= 12.5
                    ' and max > 12.5". A value exactly equal to a band's max falls into the next
                    ' band.
                    Dim arrResult As DataRow() = pr_resultdt.Select("id = " & id & " and min <= " & CStr(Value).Replace(",", ".") & " and max > " & CStr(Value).Replace(",", ".") & " and lang = '" & lang & "'")

                    ' Select returns an empty array when nothing matches. When several bands
                    ' match, the first row returned wins.
                    If Not arrResult Is Nothing AndAlso arrResult.Length > 0 Then

                        analisi = arrResult(0).Item("messaggio")

                    End If
                End If

                ' The condition is true only when the lookup found a non-empty message.
                If analisi > "" Then

                    txtResult.Value = analisi
                    txtResult.Visible = True

                Else

                    txtResult.Visible = False

                End If

                ' ElapsedTime is a count of seconds. Adding it to today's midnight and formatting
                ' as HH:mm:ss renders it as a clock duration, so 3725 becomes 01:02:05. Values of
                ' a day or more wrap, so 90000 shows as 01:00:00.
                If IsDBNull(riga("ElapsedTime")) Then
                    txtTotalTime.Visible = False
                    txtTotaltimecaption.Visible = False
                Else
                    txtTotalTime.Value = Format(DateAdd(DateInterval.Second, riga("ElapsedTime"), Today), "HH:mm:ss")
                    txtTotalTime.Visible = True
                    txtTotaltimecaption.Visible = True

                End If

                ' OrElse short-circuits, so the numeric comparison never sees a DBNull. Zero or
                ' negative readings are treated as absent and hide both the value and its caption.
                If IsDBNull(riga("StartBattery")) OrElse riga("StartBattery") <= 0 Then
                    txtStartBattery.Visible = False
                    txtStartbatteryCaption.Visible = False
                Else
                    ' Shown with two decimals, so 3.6 becomes "3.60".
                    txtStartBattery.Value = Format(riga("StartBattery"), "###0.00")
                    txtStartBattery.Visible = True
                    txtStartbatteryCaption.Visible = True

                End If

                If IsDBNull(riga("EndBattery")) OrElse riga("EndBattery") <= 0 Then
                    txtEndBattery.Visible = False
                    txtEndbatteryCaption.Visible = False
                Else
                    txtEndBattery.Value = Format(riga("EndBattery"), "###0.00")
                    txtEndBattery.Visible = True
                    txtEndbatteryCaption.Visible = True

                End If

                ' AST is hidden by default and shown only by the SAT branch.
                txtAst.Visible = False
                txtAstCaption.Visible = False

                ' Each type branch below sets the visibility of the whole saturation,
                ' precipitation and temperature group, so a row never inherits that group's state
                ' from another branch. SAT shows the saturation and AST items and may show the IPT
                ' result.
                If Not TypeOf typeStr Is DBNull AndAlso DirectCast(typeStr, String) = "SAT" Then

                    txtMCOTempCaption.Visible = False
                    txtMCOTemp.Visible = False

                    txtSaturationTemperatureCaption.Visible = True
                    txtSaturationTemperatureMessage.Visible = True

                    txtP4Caption.Visible = False
                    txtP4.Visible = False
                    txtP24Caption.Visible = False
                    txtP24.Visible = False
                    txtPINFCaption.Visible = False
                    txtPINF.Visible = False
                    txtMCLCaption.Visible = False
                    txtPMCLCaption.Visible = False
                    txtP4MCL.Visible = False
                    txtP24MCL.Visible = False
                    txtPINFMCL.Visible = False

                    txtAst.Visible = True
                    txtAstCaption.Visible = True


                    Dim ipt As Object = riga("Ipt")
                    Dim satTemp As Object = riga("SaturationTemperature")
                    Dim stability As String = ""

                    ' The IPT result is shown only when both values are present and IPT is
                    ' positive. DirectCast to Decimal requires the columns to hold boxed Decimal
                    ' values, or it throws into the Catch.
                    If Not TypeOf ipt Is DBNull AndAlso Not TypeOf satTemp Is DBNull AndAlso DirectCast(ipt, Decimal) > 0 Then

                        ' The Select Case below reads stability after this call, so the call is
                        ' expected to set it. If stability stays empty or holds an unknown code,
                        ' Case Else hides the box.
                        txtIPTResult.Value = "IPT: " & Format(DirectCast(ipt, Decimal), "###0.0") & " IPT SAT:" & Format(pr_dbFunctions.GetIPTSaturation(DirectCast(ipt, Decimal)), "###0.0") & " °C / " & pr_dbFunctions.GetSaturationStability(DirectCast(satTemp, Decimal), DirectCast(ipt, Decimal), stability)

                        ' The stability code picks the colours: green for STABILE, orange for
                        ' RISCHIO, and red with white text for INSTABILE.
                        Select Case stability

                            Case "STABILE"

                                txtIPTResult.Style.BackgroundColor = System.Drawing.Color.LightGreen
                                txtIPTResult.Style.Color = System.Drawing.Color.Black

                                txtIPTResult.Visible = True

                            Case "RISCHIO"

                                txtIPTResult.Style.BackgroundColor = System.Drawing.Color.DarkOrange
                                txtIPTResult.Style.Color = System.Drawing.Color.Black

                                txtIPTResult.Visible = True

                            Case "INSTABILE"

                                txtIPTResult.Style.BackgroundColor = System.Drawing.Color.Red
                                txtIPTResult.Style.Color = System.Drawing.Color.White

                                txtIPTResult.Visible = True

                            Case Else

                                txtIPTResult.Visible = False

                        End Select

                    Else

                        txtIPTResult.Visible = False

                    End If


                ElseIf Not TypeOf typeStr Is DBNull AndAlso DirectCast(typeStr, String) = "MCL" AndAlso pr_displayForecast Then

                    ' This branch applies only to MCL rows when pr_displayForecast is set. MCL
                    ' rows without it fall through to the final Else, which hides everything. Here
                    ' the precipitation message is hidden even if the lookup found one.
                    txtMCOTempCaption.Visible = True
                    txtMCOTemp.Visible = True

                    txtResult.Visible = False

                    txtSaturationTemperatureCaption.Visible = False
                    txtSaturationTemperatureMessage.Visible = False

                    txtP4Caption.Visible = True
                    txtP4.Visible = True
                    txtP24Caption.Visible = True
                    txtP24.Visible = True
                    txtPINFCaption.Visible = True
                    txtPINF.Visible = True
                    txtMCLCaption.Visible = True
                    txtPMCLCaption.Visible = True
                    txtP4MCL.Visible = True
                    txtP24MCL.Visible = True
                    txtPINFMCL.Visible = True

                    ' Shows the report-level function text for MCL rows in the box named
                    ' txtCoefficienti.
                    txtLog.Value = "MCL function: " & pr_function
                    txtLog.Visible = True

                ElseIf Not TypeOf typeStr Is DBNull AndAlso DirectCast(typeStr, String) = "MCC" Then

                    ' MCC rows hide both result boxes. The message lookup already skips MCC, so
                    ' txtResult would be hidden here in any case.
                    txtMCOTempCaption.Visible = False
                    txtMCOTemp.Visible = False

                    txtResult.Visible = False
                    txtIPTResult.Visible = False

                    txtSaturationTemperatureCaption.Visible = True
                    txtSaturationTemperatureMessage.Visible = True

                    txtP4Caption.Visible = False
                    txtP4.Visible = False
                    txtP24Caption.Visible = False
                    txtP24.Visible = False
                    txtPINFCaption.Visible = False
                    txtPINF.Visible = False
                    txtMCLCaption.Visible = False
                    txtPMCLCaption.Visible = False
                    txtP4MCL.Visible = False
                    txtP24MCL.Visible = False
                    txtPINFMCL.Visible = False

                ElseIf Not TypeOf typeStr Is DBNull AndAlso DirectCast(typeStr, String) = "FST" Then

                    ' FST leaves txtResult as the precipitation lookup set it.
                    txtMCOTempCaption.Visible = False
                    txtMCOTemp.Visible = False

                    txtIPTResult.Visible = False

                    txtSaturationTemperatureCaption.Visible = True
                    txtSaturationTemperatureMessage.Visible = True

                    txtP4Caption.Visible = False
                    txtP4.Visible = False
                    txtP24Caption.Visible = False
                    txtP24.Visible = False
                    txtPINFCaption.Visible = False
                    txtPINF.Visible = False
                    txtMCLCaption.Visible = False
                    txtPMCLCaption.Visible = False
                    txtP4MCL.Visible = False
                    txtP24MCL.Visible = False
                    txtPINFMCL.Visible = False

                ElseIf Not TypeOf typeStr Is DBNull AndAlso DirectCast(typeStr, String) = "MCO" Then

                    ' MCO shows the temperature items and leaves txtResult as the lookup set it.
                    txtMCOTempCaption.Visible = True
                    txtMCOTemp.Visible = True

                    txtIPTResult.Visible = False

                    txtSaturationTemperatureCaption.Visible = False
                    txtSaturationTemperatureMessage.Visible = False

                    txtP4Caption.Visible = False
                    txtP4.Visible = False
                    txtP24Caption.Visible = False
                    txtP24.Visible = False
                    txtPINFCaption.Visible = False
                    txtPINF.Visible = False
                    txtMCLCaption.Visible = False
                    txtPMCLCaption.Visible = False
                    txtP4MCL.Visible = False
                    txtP24MCL.Visible = False
                    txtPINFMCL.Visible = False

                Else

                    ' Null or unrecognised types, and MCL without pr_displayForecast, hide the
                    ' whole group but keep txtResult as the lookup set it.
                    txtMCOTempCaption.Visible = False
                    txtMCOTemp.Visible = False

                    txtIPTResult.Visible = False

                    txtSaturationTemperatureCaption.Visible = False
                    txtSaturationTemperatureMessage.Visible = False

                    txtP4Caption.Visible = False
                    txtP4.Visible = False
                    txtP24Caption.Visible = False
                    txtP24.Visible = False
                    txtPINFCaption.Visible = False
                    txtPINF.Visible = False
                    txtMCLCaption.Visible = False
                    txtPMCLCaption.Visible = False
                    txtP4MCL.Visible = False
                    txtP24MCL.Visible = False
                    txtPINFMCL.Visible = False

                End If

                ' These are reset for every row, so they stay blank when there is no anaId or no
                ' configuration.
                txtDevice.Value = ""
                txtMaxTime.Value = ""
                txtSampleTime.Value = ""

                Dim anaId As Object = riga("anaId")
                If Not TypeOf anaId Is DBNull Then

                    Dim serial As String = ""
                    Dim firmware As String = ""
                    maxTime = 0
                    Dim sampleTime As Integer = 0

                    ' The Boolean result says whether a configuration was found. serial, firmware,
                    ' maxTime, sampleTime and funzione are read after the call as its outputs.
                    If pr_dbFunctions.GetAnalysisConfiguration(anaId, serial, firmware, maxTime, sampleTime, funzione) Then

                        ' The serial is parsed as hexadecimal and shown in decimal, so "1A2B"
                        ' appears as 6699. A non-hex serial throws into the Catch.
                        txtDevice.Value = "Serial: " & Convert.ToInt32(serial, 16) & " Firmware " & firmware

                        txtMaxTime.Value = CStr(maxTime)
                        txtSampleTime.Value = CStr(sampleTime)

                        ' This runs after the type branches, so a configured analysis shows the
                        ' temperature box even for types that hid it above, such as SAT, MCC or
                        ' FST.
                        txtMCOTempCaption.Visible = True
                        txtMCOTemp.Value = clsFunct.GetCDec(CStr(funzione))
                        txtMCOTemp.Visible = True

                    End If
                End If

                ' The duration is hidden when either time is missing, when the times are equal,
                ' when the start is before the fixed cutoff in this condition, or for SAT when the
                ' span is under 900 seconds (15 minutes).
                If IsDBNull(riga("StartTime")) OrElse IsDBNull(riga("EndTime")) OrElse riga("StartTime") = riga("EndTime") OrElse riga("starttime") < New DateTime(2016, 6, 1) OrElse (DateDiff(DateInterval.Second, riga("StartTime"), riga("EndTime")) < 900 AndAlso Not TypeOf typeStr Is DBNull AndAlso DirectCast(typeStr, String) = "SAT") Then

                    txtAnalysisTime.Visible = False
                    txtAnalysisTimeCaption.Visible = False

                Else

                    Dim dataInizio As Date = riga("StartTime")
                    Dim dataFine As Date = riga("EndTime")

                    ' The measured span in seconds between start and end, used when no configured
                    ' maximum applies.
                    Dim endSample As Integer = DateDiff(DateInterval.Second, riga("StartTime"), riga("EndTime"))

                    ' For types other than MCL and SAT that have a configured maxTime, the
                    ' configured time is shown instead of the measured span. For example, an MCO
                    ' row with maxTime 600 shows 00:10:00, while a SAT row from 10:00:00 to
                    ' 10:20:00 shows 00:20:00.
                    If Not TypeOf typeStr Is DBNull AndAlso DirectCast(typeStr, String) <> "MCL" AndAlso DirectCast(typeStr, String) <> "SAT" AndAlso maxTime > 0 Then
                        txtAnalysisTime.Value = Format(DateAdd(DateInterval.Second, maxTime, Today), "HH:mm:ss")

                    Else

                        txtAnalysisTime.Value = Format(DateAdd(DateInterval.Second, endSample, Today), "HH:mm:ss")

                    End If

                    txtAnalysisTime.Visible = True
                    txtAnalysisTimeCaption.Visible = True

                End If
            End If
        Catch ex As Exception
            ' Writes the full exception text, including the stack trace, to the trace listeners,
            ' and binding continues with the next row.
            System.Diagnostics.Trace.TraceError(ex.ToString())
        End Try

    End Sub


End Class
