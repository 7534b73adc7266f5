' Sets the content and visibility of each detail row of an analysis report as Telerik binds it.
' The handler finds the row's processing items by name and reads the raw row values by column. It
' then applies, in order: a result message from pr_resultdt, the elapsed-time and battery fields,
' a visibility layout chosen by the "Type" column, the device configuration from pr_dbFunctions,
' and the analysis duration. It reads the report-level fields pr_enabled, pr_resultdt,
' pr_displayForecast, pr_function and pr_dbFunctions. Order matters because later steps override
' earlier visibility, as when txtResult is hidden for MCL or txtMCOTemp is shown again once a
' configuration is found.
Imports Telerik.Reporting
Imports Telerik.Reporting.Drawing

Partial Public Class repAnalysis
    Inherits Telerik.Reporting.Report
#Region " Private Methods "
    ''' <summary>
    ''' Runs once per detail row. The name lookups sit before the Try, so a name that matches no
    ''' item fails on the (0) index and the exception leaves the handler instead of being traced.
    ''' </summary>
    Private Sub DetailSection1_ItemDataBound(ByVal sender As Object, ByVal e As System.EventArgs) Handles DetailSection1.ItemDataBound
        ' The processing DetailSection passed as sender carries both the bound data and the
        ' rendered child items; the designer items cannot be changed per row, so every change
        ' below goes through these processing items.
        Dim section As Telerik.Reporting.Processing.DetailSection = TryCast(sender, Telerik.Reporting.Processing.DetailSection)
        ' Find is called with recursion off, so only direct children of the section match; the
        ' saturation and precipitation items are then searched inside this panel.
        Dim pnl As Telerik.Reporting.Processing.ReportItemBase = CType(section.ChildElements.Find("Panel1", False)(0), Telerik.Reporting.Processing.ReportItemBase)

        Dim SaturationTemperatureCaptionTextBox As Telerik.Reporting.Processing.ReportItemBase = CType(pnl.ChildElements.Find("SaturationTemperatureCaptionTextBox", False)(0), Telerik.Reporting.Processing.ReportItemBase)
        Dim SaturationTemperatureDataTextBox As Telerik.Reporting.Processing.ReportItemBase = CType(pnl.ChildElements.Find("SaturationTemperatureDataTextBox", False)(0), Telerik.Reporting.Processing.ReportItemBase)

        Dim Precipitation4CaptionTextBox As Telerik.Reporting.Processing.ReportItemBase = CType(pnl.ChildElements.Find("Precipitation4CaptionTextBox", False)(0), Telerik.Reporting.Processing.ReportItemBase)
        Dim Precipitation4DataTextBox As Telerik.Reporting.Processing.ReportItemBase = CType(pnl.ChildElements.Find("Precipitation4DataTextBox", False)(0), Telerik.Reporting.Processing.ReportItemBase)

        Dim Precipitation24CaptionTextBox As Telerik.Reporting.Processing.ReportItemBase = CType(pnl.ChildElements.Find("Precipitation24CaptionTextBox", False)(0), Telerik.Reporting.Processing.ReportItemBase)
        Dim Precipitation24DataTextBox As Telerik.Reporting.Processing.ReportItemBase = CType(pnl.ChildElements.Find("Precipitation24DataTextBox", False)(0), Telerik.Reporting.Processing.ReportItemBase)

        Dim PrecipitationINFCaptionTextBox As Telerik.Reporting.Processing.ReportItemBase = CType(pnl.ChildElements.Find("PrecipitationINFCaptionTextBox", False)(0), Telerik.Reporting.Processing.ReportItemBase)
        Dim PrecipitationINFDataTextBox As Telerik.Reporting.Processing.ReportItemBase = CType(pnl.ChildElements.Find("PrecipitationINFDataTextBox", False)(0), Telerik.Reporting.Processing.ReportItemBase)

        Dim udmMCL As Telerik.Reporting.Processing.ReportItemBase = CType(pnl.ChildElements.Find("udmMCL", False)(0), Telerik.Reporting.Processing.ReportItemBase)
        Dim udmPMCL As Telerik.Reporting.Processing.ReportItemBase = CType(pnl.ChildElements.Find("udmPMCL", False)(0), Telerik.Reporting.Processing.ReportItemBase)

        Dim Precipitation4PDataTextBox As Telerik.Reporting.Processing.ReportItemBase = CType(pnl.ChildElements.Find("Precipitation4PDataTextBox", False)(0), Telerik.Reporting.Processing.ReportItemBase)
        Dim Precipitation24PDataTextBox As Telerik.Reporting.Processing.ReportItemBase = CType(pnl.ChildElements.Find("Precipitation24PDataTextBox", False)(0), Telerik.Reporting.Processing.ReportItemBase)

        Dim PrecipitationINFPDataTextBox As Telerik.Reporting.Processing.ReportItemBase = CType(pnl.ChildElements.Find("PrecipitationINFPDataTextBox", False)(0), Telerik.Reporting.Processing.ReportItemBase)

        Dim txtDevice As Telerik.Reporting.Processing.TextBox = CType(section.ChildElements.Find("txtDevice", False)(0), Telerik.Reporting.Processing.TextBox)
        Dim txtMaxTime As Telerik.Reporting.Processing.TextBox = CType(section.ChildElements.Find("txtMaxTime", False)(0), Telerik.Reporting.Processing.TextBox)
        Dim txtSampleTime As Telerik.Reporting.Processing.TextBox = CType(section.ChildElements.Find("txtSampleTime", False)(0), Telerik.Reporting.Processing.TextBox)

        ' Looked up separately as a Panel because txtIPTResult and txtResult are direct children
        ' of this panel rather than of the section.
        Dim pnl1 As Telerik.Reporting.Processing.Panel = CType(section.ChildElements.Find("panel1", False)(0), Telerik.Reporting.Processing.Panel)
        Dim txtIPTResult As Telerik.Reporting.Processing.TextBox = CType(pnl1.ChildElements.Find("txtIPTResult", False)(0), Telerik.Reporting.Processing.TextBox)
        Dim txtCoefficienti As Telerik.Reporting.Processing.TextBox = CType(section.ChildElements.Find("txtCoefficienti", False)(0), Telerik.Reporting.Processing.TextBox)
        Dim txtResult As Telerik.Reporting.Processing.TextBox = CType(pnl1.ChildElements.Find("txtResult", False)(0), Telerik.Reporting.Processing.TextBox)

        Dim txtMCOTemp As Telerik.Reporting.Processing.TextBox = CType(section.ChildElements.Find("txtMCOTemp", False)(0), Telerik.Reporting.Processing.TextBox)
        Dim txtMCOTempCaption As Telerik.Reporting.Processing.ReportItemBase = CType(section.ChildElements.Find("MCOTempCaption", False)(0), Telerik.Reporting.Processing.ReportItemBase)

        Dim txtTotalTime As Telerik.Reporting.Processing.TextBox = CType(section.ChildElements.Find("txtTotalTime", False)(0), Telerik.Reporting.Processing.TextBox)
        Dim txtTotalTimeCaption As Telerik.Reporting.Processing.ReportItemBase = CType(section.ChildElements.Find("txtTotalTimeCaption", False)(0), Telerik.Reporting.Processing.ReportItemBase)

        Dim txtAnalysisTime As Telerik.Reporting.Processing.TextBox = CType(section.ChildElements.Find("txtAnalysisTime", False)(0), Telerik.Reporting.Processing.TextBox)
        Dim txtAnalysisTimeCaption As Telerik.Reporting.Processing.ReportItemBase = CType(section.ChildElements.Find("txtAnalysisTimeCaption", False)(0), Telerik.Reporting.Processing.ReportItemBase)

        Dim txtStartBattery As Telerik.Reporting.Processing.TextBox = CType(section.ChildElements.Find("txtStartBattery", False)(0), Telerik.Reporting.Processing.TextBox)
        Dim txtStartBatteryCaption As Telerik.Reporting.Processing.ReportItemBase = CType(section.ChildElements.Find("txtStartBatteryCaption", False)(0), Telerik.Reporting.Processing.ReportItemBase)

        Dim txtEndBattery As Telerik.Reporting.Processing.TextBox = CType(section.ChildElements.Find("txtEndBattery", False)(0), Telerik.Reporting.Processing.TextBox)
        Dim txtEndBatteryCaption As Telerik.Reporting.Processing.ReportItemBase = CType(section.ChildElements.Find("txtEndBatteryCaption", False)(0), Telerik.Reporting.Processing.ReportItemBase)

        Dim txtAST As Telerik.Reporting.Processing.TextBox = CType(section.ChildElements.Find("txtAST", False)(0), Telerik.Reporting.Processing.TextBox)
        Dim txtASTCaption As Telerik.Reporting.Processing.ReportItemBase = CType(section.ChildElements.Find("txtASTCaption", False)(0), Telerik.Reporting.Processing.ReportItemBase)

        ' Used only to turn the configuration value errmtest into the text of txtMCOTemp.
        Dim daFunctions As New TeltaVan.Utilities.daFunctions

        Dim dataObj As Telerik.Reporting.Processing.IDataObject = section.DataObject
        ' RawData is indexed by column name through late binding, so every data("...") read below
        ' yields an Object that may be DBNull.
        Dim data As Object = section.DataObject.RawData
        Dim message As String = ""
        Dim tipo As Object
        Dim typ As Object
        ' errmtest, tmax and test are filled by the configuration lookup further down; tmax is
        ' also read later when the analysis time is computed.
        Dim errmtest As Decimal = 0
        Dim test As Boolean
        Dim tmax As Integer
        ' Cleared before the Try, so the field is blank even when the row has no data or the
        ' configuration lookup fails.
        txtMCOTemp.Value = ""

        Try

            ' Hidden by default; only the MCL branch gives it a value and shows it.
            txtCoefficienti.Visible = False
            If data IsNot Nothing Then
                message = ""
                ' tipo keeps the type for the branches below, while typ is reused later to hold
                ' anaId.
                tipo = data("Type")
                typ = data("Type")


                ' The threshold message is looked up only when the feature is enabled, a result
                ' table exists and the type is present and not MCC.
                If pr_enabled AndAlso pr_resultdt IsNot Nothing AndAlso tipo IsNot DBNull.Value AndAlso tipo <> "MCC" Then
                    Dim idtyp As Integer = data("typId")
                    Dim precipitation As Decimal = data("precipitation")
                    ' The absolute value is used, so a reading of -12.5 falls in the same band as
                    ' 12.5.
                    If precipitation < 0 Then precipitation = -precipitation
                    Dim Lingua As String = RabInfo.GetLanguage()

                    ' CStr formats with the current culture, while DataTable.Select filter
                    ' expressions need a dot as decimal separator, hence the Replace. For example,
                    ' id 3 with precipitation 12,5 gives "id = 3 and min <= 12.5 and max > 12.5
                    ' and lang = '...'". Each band is half-open, so a value equal to max falls
                    ' into the next band.
                    Dim _drMsg As DataRow() = pr_resultdt.Select("id = " & idtyp & " and min <= " & CStr(precipitation).Replace(",", ".") & " and max > " & CStr(precipitation).Replace(",", ".") & " and lang = '" & Lingua & "'")

                    ' If several bands match, the first row returned wins; with no match, message
                    ' stays empty and the result box is hidden.
                    If _drMsg IsNot Nothing AndAlso _drMsg.Length > 0 Then
                        message = _drMsg(0)("messaggio")
                    End If

                End If
                ' Any non-empty message compares greater than the empty string, so this branch
                ' runs whenever a message was found.
                If message > "" Then
                    txtResult.Value = message
                    txtResult.Visible = True
                Else
                    txtResult.Visible = False
                End If


                ' The ElapsedTime column holds seconds, which are added to midnight and formatted
                ' as a clock time. For example, 3725 shows as 01:02:05, and totals of a day or
                ' more wrap because only the time part is printed.
                If IsDBNull(data("ElapsedTime")) Then
                    txtTotalTime.Visible = False
                    txtTotalTimeCaption.Visible = False
                Else
                    txtTotalTime.Value = Format(DateAdd(DateInterval.Second, data("ElapsedTime"), Today), "HH:mm:ss")
                    txtTotalTime.Visible = True
                    txtTotalTimeCaption.Visible = True
                End If

                ' A battery value of zero or below counts as missing. The format keeps two
                ' decimals, so 3.6 is shown as 3.60.
                If IsDBNull(data("StartBattery")) OrElse data("StartBattery") <= 0 Then
                    txtStartBattery.Visible = False
                    txtStartBatteryCaption.Visible = False
                Else
                    txtStartBattery.Value = Format(data("StartBattery"), "###0.00")
                    txtStartBattery.Visible = True
                    txtStartBatteryCaption.Visible = True
                End If

                If IsDBNull(data("EndBattery")) OrElse data("EndBattery") <= 0 Then
                    txtEndBattery.Visible = False
                    txtEndBatteryCaption.Visible = False
                Else
                    txtEndBattery.Value = Format(data("EndBattery"), "###0.00")
                    txtEndBattery.Visible = True
                    txtEndBatteryCaption.Visible = True
                End If

                ' The AST field is hidden by default; only the SAT branch shows it.
                txtAST.Visible = False
                txtASTCaption.Visible = False

                ' Only one branch of this chain runs, and it sets the whole visibility layout for
                ' the row type. An MCL row with pr_displayForecast off falls through to the final
                ' Else, which hides all the type-specific items.
                If tipo IsNot DBNull.Value AndAlso tipo = "SAT" Then
                    txtMCOTempCaption.Visible = False
                    txtMCOTemp.Visible = False
                    'Temperature Sat
                    SaturationTemperatureCaptionTextBox.Visible = True
                    SaturationTemperatureDataTextBox.Visible = True
                    'NO Preciptions
                    Precipitation4CaptionTextBox.Visible = False
                    Precipitation4DataTextBox.Visible = False
                    Precipitation24CaptionTextBox.Visible = False
                    Precipitation24DataTextBox.Visible = False
                    PrecipitationINFCaptionTextBox.Visible = False
                    PrecipitationINFDataTextBox.Visible = False
                    udmMCL.Visible = False
                    udmPMCL.Visible = False
                    Precipitation4PDataTextBox.Visible = False
                    Precipitation24PDataTextBox.Visible = False
                    PrecipitationINFPDataTextBox.Visible = False
                    txtAST.Visible = True
                    txtASTCaption.Visible = True
                    Dim _Ipt As Object = data("Ipt")
                    Dim _SatTemp As Object = data("SaturationTemperature")
                    Dim _Stabile As String = ""
                    ' The IPT text is built only when both values are present and Ipt is positive;
                    ' otherwise the box is hidden.
                    If Not TypeOf (_Ipt) Is DBNull AndAlso Not TypeOf (_SatTemp) Is DBNull AndAlso _Ipt > 0 Then
                        ' The Select below reads _Stabile after this call, so the stability label
                        ' it depends on must be filled by GetSaturationStability through its third
                        ' argument.
                        txtIPTResult.Value = "IPT: " & Format(_Ipt, "###0.0") & " IPT SAT:" & Format(pr_dbFunctions.GetIPTSaturation(_Ipt), "###0.0") & " °C / " & pr_dbFunctions.GetSaturationStability(_SatTemp, _Ipt, _Stabile)

                        ' The label chooses the colours: green for STABILE, orange for RISCHIO,
                        ' and red with white text for INSTABILE. Any other label, including an
                        ' empty one, hides the box.
                        Select Case _Stabile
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

                ElseIf Not tipo Is DBNull.Value AndAlso tipo = "MCL" AndAlso pr_displayForecast Then
                    ' txtResult is hidden here, so a threshold message found above is never shown
                    ' on an MCL row.
                    txtMCOTempCaption.Visible = True
                    txtMCOTemp.Visible = True
                    txtResult.Visible = False
                    'NO SAT
                    SaturationTemperatureCaptionTextBox.Visible = False
                    SaturationTemperatureDataTextBox.Visible = False
                    'Precipitation
                    Precipitation4CaptionTextBox.Visible = True
                    Precipitation4DataTextBox.Visible = True
                    Precipitation24CaptionTextBox.Visible = True
                    Precipitation24DataTextBox.Visible = True
                    PrecipitationINFCaptionTextBox.Visible = True
                    PrecipitationINFDataTextBox.Visible = True
                    udmMCL.Visible = True
                    udmPMCL.Visible = True
                    Precipitation4PDataTextBox.Visible = True
                    Precipitation24PDataTextBox.Visible = True
                    PrecipitationINFPDataTextBox.Visible = True
                    ' pr_function is shown as text next to the MCL label, and this is the only
                    ' place where txtCoefficienti becomes visible.
                    txtCoefficienti.Value = "MCL function: " & pr_function
                    txtCoefficienti.Visible = True
                ElseIf Not tipo Is DBNull.Value AndAlso tipo = "MCC" Then
                    ' MCC rows never take a message because of the condition at the top, and
                    ' txtResult is hidden here as well.
                    txtMCOTempCaption.Visible = False
                    txtMCOTemp.Visible = False
                    txtResult.Visible = False
                    txtIPTResult.Visible = False
                    'Temperature Sat
                    SaturationTemperatureCaptionTextBox.Visible = True
                    SaturationTemperatureDataTextBox.Visible = True
                    'NO prec.
                    Precipitation4CaptionTextBox.Visible = False
                    Precipitation4DataTextBox.Visible = False
                    Precipitation24CaptionTextBox.Visible = False
                    Precipitation24DataTextBox.Visible = False
                    PrecipitationINFCaptionTextBox.Visible = False
                    PrecipitationINFDataTextBox.Visible = False
                    udmMCL.Visible = False
                    udmPMCL.Visible = False
                    Precipitation4PDataTextBox.Visible = False
                    Precipitation24PDataTextBox.Visible = False
                    PrecipitationINFPDataTextBox.Visible = False
                ElseIf Not tipo Is DBNull.Value AndAlso tipo = "FST" Then
                    ' Unlike MCL and MCC, FST keeps the txtResult visibility set by the message
                    ' step.
                    txtMCOTempCaption.Visible = False
                    txtMCOTemp.Visible = False
                    txtIPTResult.Visible = False
                    'Temperature Sat
                    SaturationTemperatureCaptionTextBox.Visible = True
                    SaturationTemperatureDataTextBox.Visible = True
                    'NO Preciptions
                    Precipitation4CaptionTextBox.Visible = False
                    Precipitation4DataTextBox.Visible = False
                    Precipitation24CaptionTextBox.Visible = False
                    Precipitation24DataTextBox.Visible = False
                    PrecipitationINFCaptionTextBox.Visible = False
                    PrecipitationINFDataTextBox.Visible = False
                    udmMCL.Visible = False
                    udmPMCL.Visible = False
                    Precipitation4PDataTextBox.Visible = False
                    Precipitation24PDataTextBox.Visible = False
                    PrecipitationINFPDataTextBox.Visible = False
                ElseIf Not tipo Is DBNull.Value AndAlso tipo = "MCO" Then
                    ' MCO shows the txtMCOTemp pair and hides both the saturation and the
                    ' precipitation items.
                    txtMCOTempCaption.Visible = True
                    txtMCOTemp.Visible = True
                    txtIPTResult.Visible = False
                    'NO SAT
                    SaturationTemperatureCaptionTextBox.Visible = False
                    SaturationTemperatureDataTextBox.Visible = False
                    'No Precipitation
                    Precipitation4CaptionTextBox.Visible = False
                    Precipitation4DataTextBox.Visible = False
                    Precipitation24CaptionTextBox.Visible = False
                    Precipitation24DataTextBox.Visible = False
                    PrecipitationINFCaptionTextBox.Visible = False
                    PrecipitationINFDataTextBox.Visible = False
                    udmMCL.Visible = False
                    udmPMCL.Visible = False
                    Precipitation4PDataTextBox.Visible = False
                    Precipitation24PDataTextBox.Visible = False
                    PrecipitationINFPDataTextBox.Visible = False
                Else
                    ' For any other type, or a missing one, all type-specific items are hidden,
                    ' while txtResult keeps whatever the message step set.
                    txtMCOTempCaption.Visible = False
                    txtMCOTemp.Visible = False
                    txtIPTResult.Visible = False
                    SaturationTemperatureCaptionTextBox.Visible = False
                    SaturationTemperatureDataTextBox.Visible = False
                    Precipitation4CaptionTextBox.Visible = False
                    Precipitation4DataTextBox.Visible = False
                    Precipitation24CaptionTextBox.Visible = False
                    Precipitation24DataTextBox.Visible = False
                    PrecipitationINFCaptionTextBox.Visible = False
                    PrecipitationINFDataTextBox.Visible = False
                    udmMCL.Visible = False
                    udmPMCL.Visible = False
                    Precipitation4PDataTextBox.Visible = False
                    Precipitation24PDataTextBox.Visible = False
                    PrecipitationINFPDataTextBox.Visible = False
                End If
                ' These stay blank unless the configuration lookup below succeeds.
                txtDevice.Value = ""
                txtMaxTime.Value = ""
                txtSampleTime.Value = ""
                typ = data("anaId")
                If Not TypeOf (typ) Is DBNull Then
                    Dim samplt As Integer

                    Dim Serial As String = ""
                    Dim Firmware As String = ""
                    ' tmax is reset so that a failed lookup leaves it at 0, which makes the
                    ' analysis-time step use the measured span.
                    tmax = 0
                    samplt = 0
                    ' The lookup returns a success flag and fills Serial, Firmware, tmax, samplt
                    ' and errmtest through its arguments.
                    test = pr_dbFunctions.GetAnalysisConfiguration(CInt(typ), Serial, Firmware, tmax, samplt, errmtest)
                    If test Then
                        ' The serial is parsed as hexadecimal and printed in decimal, so "1A2B" is
                        ' shown as 6699. A non-hex serial makes Convert.ToInt32 throw, and the
                        ' Catch then skips every step that follows for this row.
                        txtDevice.Value = String.Concat("Serial: ", System.Convert.ToInt32(Serial, 16), " Firmware ", Firmware)
                        txtMaxTime.Value = CStr(tmax)
                        txtSampleTime.Value = CStr(samplt)

                        ' This overrides the earlier hiding of txtMCOTemp for every type whenever
                        ' a configuration exists, SAT and MCC included.
                        txtMCOTempCaption.Visible = True
                        txtMCOTemp.Value = daFunctions.GetCDec(errmtest)
                        txtMCOTemp.Visible = True
                    End If
                End If

                ' The analysis time is hidden if either time is missing, if both are equal, if the
                ' start is before a fixed cutoff, or if a SAT run lasted under 900 seconds (15 minutes).
                If IsDBNull(data("StartTime")) OrElse IsDBNull(data("EndTime")) OrElse data("StartTime") = data("EndTime") OrElse data("starttime") < DateSerial(2016, 6, 1) OrElse (DateDiff(DateInterval.Second, data("StartTime"), data("EndTime")) < 900 AndAlso Not TypeOf (tipo) Is DBNull AndAlso tipo = "SAT") Then
                    ' Both the value and its caption are hidden together, so no orphan label is
                    ' left on the row.
                    txtAnalysisTime.Visible = False
                    txtAnalysisTimeCaption.Visible = False
                Else
                    Dim stDate As DateTime
                    Dim etDate As DateTime
                    Dim LCounter As Integer

                    stDate = data("StartTime")
                    etDate = data("EndTime")
                    ' Only whole minutes are kept, so the fallback display always ends in :00. For
                    ' example, a span of 95 minutes shows as 01:35:00.
                    LCounter = DateDiff(DateInterval.Minute, data("StartTime"), data("EndTime"))

                    ' For types other than MCL and SAT that have a positive configured tmax, the
                    ' configured maximum in seconds replaces the measured span, so tmax 1800 shows
                    ' as 00:30:00.
                    If Not TypeOf (tipo) Is DBNull AndAlso tipo <> "MCL" AndAlso tipo <> "SAT" AndAlso tmax > 0 Then
                        txtAnalysisTime.Value = Format(DateAdd(DateInterval.Second, tmax, Today), "HH:mm:ss")
                    Else
                        txtAnalysisTime.Value = Format(DateAdd(DateInterval.Minute, LCounter, Today), "HH:mm:ss")
                    End If

                    txtAnalysisTime.Visible = True
                    txtAnalysisTimeCaption.Visible = True
                End If
            End If
        Catch ex As Exception
            ' Any error while filling the row is only written to the trace, so items set before
            ' the failure keep their new values and the rest keep their earlier state.
            System.Diagnostics.Trace.TraceError(ex.ToString())
        End Try
    End Sub

#End Region
End Class
