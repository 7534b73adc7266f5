' Builds and renders a local RDLC report for a set of analyses in a ReportViewer form.
' prs_newReport queries the selected analyses, picks a layout by analysis type and display mode,
' and attaches header and analysis data. prs_subreportProcessingEventHandler then fills each
' subreport on demand from that analysis's samples, through the graphic builders below. For
' graphic subreports, the axis builder (prf_getABSGraphicDS or prf_getRELGraphicDS) must run
' before prf_getGraphicISeriesDS, because it sets _startX and _endX and DIT series are cut off at
' _endX. The public fields must be set before the form loads or GetReport is called, since both
' rebuild the report from them.
Imports TeltaVan.Devices.Data
Imports TeltaVan.Maths
Imports Microsoft.Reporting.WinForms
Imports Microsoft.Reporting

Public Class RfRDLCReports
    ''' <summary>
    ''' Ids of the analyses to report. prs_newReport turns each one, through CLng, into an OR
    ''' filter; Nothing or an empty list leaves the report unbuilt.
    ''' </summary>
    Public AnalysisIds As System.Collections.ArrayList
    ''' <summary>
    ''' "DIT" selects time-based x values taken from SampleTime and the DIT layouts; any other value
    ''' uses Sequence and the ISTC layout.
    ''' </summary>
    Public AnalysisType As String
    ''' <summary>
    ''' "REL" plots the change from the first sample, "REP" the percent change, and any other value
    ''' the raw MCMeasure; it is also the DisplayMode filter for the REL graphic parameters.
    ''' </summary>
    Public DisplayMode As String
    ''' <summary>
    ''' Read only for DIT analyses, where it adds a second, extrapolated series to each graphic.
    ''' </summary>
    Public DisplayForecast As Boolean

    ''' <summary>
    ''' When True, or when no type parameter row matches, axis ranges are derived from the samples
    ''' instead of the stored parameters.
    ''' </summary>
    Public AutomaticX As Boolean
    Public AutomaticY As Boolean
    ''' <summary>
    ''' X range in minutes, written by the axis builders and read by the series builder; it is
    ''' shared across subreports, so each graphic must rebuild it before its series.
    ''' </summary>
    Private _startX, _endX As Integer

    ''' <summary>
    ''' Converts one DataTable per series into 2-D x/y arrays; linesIndex holds the last filled
    ''' column of each series (-1 if none). Columns are sized to the largest row count, since a
    ''' series never needs more columns than rows.
    ''' </summary>
    Private Function prf_getGraphicISeriesDS(ByRef pAnaDescr() As String, ByRef pDT() As DataTable) As System.Collections.IList
        Dim i_series As Integer
        Dim sampleTime As DateTime
        Dim seconds As Integer

        Dim ivalues(pAnaDescr.Length - 1) As String
        Dim xValues(,) As Decimal
        Dim yValues(,) As Decimal

        Dim linesIndex(pAnaDescr.Length - 1) As Integer

        Dim maxXValues As Integer

        i_series = pAnaDescr.Length

        maxXValues = 0
        For i = 0 To i_series - 1
            If pDT(i).Rows.Count > maxXValues Then
                maxXValues = pDT(i).Rows.Count
            End If
        Next

        ReDim xValues(pAnaDescr.Length - 1, maxXValues)
        ReDim yValues(pAnaDescr.Length - 1, maxXValues)

        For i = 0 To i_series - 1
            ivalues(i) = pAnaDescr(i)
            ' For DIT, x is counted from the first row's SampleTime; when that value is null,
            ' Sequence is used instead.
            If AnalysisType = "DIT" AndAlso pDT(i).Rows(0).IsNull("SampleTime") = False Then
                sampleTime = pDT(i).Rows(0).Item("SampleTime")
            End If
            Dim i_index As Integer = -1
            Dim maxSec As Integer = -1
            For j = 0 To pDT(i).Rows.Count - 1
                If AnalysisType = "DIT" Then
                    If pDT(i).Rows(0).IsNull("SampleTime") = False Then
                        ' Despite its name, this holds whole minutes (integer division): for
                        ' example, 125 s gives 2.
                        seconds = DateDiff(DateInterval.Second, sampleTime, CDate(pDT(i).Rows(j).Item("SampleTime"))) \ 60
                    Else
                        seconds = pDT(i).Rows(j).Item("Sequence") \ 60
                    End If

                    ' Rows are taken as time-ordered, so the first row past _endX ends the series;
                    ' _endX must already be set for this subreport.
                    If seconds > _endX Then
                        Exit For
                    End If

                    ' Only a later minute opens a new column; rows within the same minute
                    ' overwrite that column's y, so each minute keeps its last sample. For
                    ' example, times 0, 30, 70, 125 s give minutes 0, 0, 1, 2, which makes three
                    ' columns, with the 30 s row as the y of column 0.
                    If maxSec < seconds Then
                        maxSec = seconds
                        i_index += 1
                        xValues(i, i_index) = seconds
                    End If
                Else
                    ' Outside DIT, each row is its own column, and x uses decimal division:
                    ' Sequence 90 gives 1.5.
                    i_index = j
                    xValues(i, i_index) = pDT(i).Rows(j).Item("Sequence") / 60
                End If

                ' REL subtracts the first row's measure; REP expresses that change as a percentage
                ' of it. For example, first 200 and current 180 give -20 and -10.
                If DisplayMode = "REL" Then
                    yValues(i, i_index) = pDT(i).Rows(j).Item("MCMeasure") - pDT(i).Rows(0).Item("MCMeasure")
                ElseIf DisplayMode = "REP" Then
                    yValues(i, i_index) = (pDT(i).Rows(j).Item("MCMeasure") - pDT(i).Rows(0).Item("MCMeasure")) * 100 / pDT(i).Rows(0).Item("MCMeasure")
                Else
                    yValues(i, i_index) = pDT(i).Rows(j).Item("MCMeasure")
                End If
            Next
            ' Last column written for this series; the library uses it as the series length.
            linesIndex(i) = i_index
        Next

        Return (daDAQDBSFunctions.ReportGraphicSeries.GetReportGraphicSeries(ivalues, xValues, yValues, linesIndex, i_series))
    End Function

    ''' <summary>
    ''' Builds the axis row for absolute graphs (ABS and IST subreports). It always matches the
    ''' 'MCO' parameter row for the analysis type, whatever DisplayMode is.
    ''' </summary>
    Private Function prf_getABSGraphicDS(ByRef pDT As DataTable, pAnaType As String, ByRef pTypeDT As DataTable) As System.Collections.IList
        Dim end_y_value As Decimal
        Dim start_y_value As Decimal

        Dim i_StabAnalysisIstParDV() As DataRow = pTypeDT.Select("DisplayMode = 'MCO' and anaType = '" & pAnaType & "'")

        If AutomaticY _
            OrElse i_StabAnalysisIstParDV Is Nothing OrElse i_StabAnalysisIstParDV.Length < 1 Then
            ' Automatic Y pads the first and last measures by 20: first 500 and last 300 give 520
            ' and 280. The call below passes them end first.
            start_y_value = pDT.Rows(0).Item("MCMeasure") + 20

            end_y_value = pDT.Rows(pDT.Rows.Count - 1).Item("MCMeasure") - 20
        Else
            start_y_value = CDec(i_StabAnalysisIstParDV(0).Item("Measure5"))

            end_y_value = CDec(i_StabAnalysisIstParDV(0).Item("Measure1"))
        End If

        If AutomaticX _
            OrElse i_StabAnalysisIstParDV Is Nothing OrElse i_StabAnalysisIstParDV.Length < 1 Then
            If AnalysisType = "DIT" Then
                _startX = 0
                ' Elapsed seconds / 60 assigned to an Integer rounds to nearest, with ties to
                ' even: 150 s gives 2, 210 s gives 4.
                _endX = DateDiff(DateInterval.Second, CDate(pDT.Rows(0).Item("SampleTime")), CDate(pDT.Rows(pDT.Rows.Count - 1).Item("SampleTime"))) / 60
            Else
                _startX = pDT.Rows(0).Item("Sequence") / 60
                _endX = pDT.Rows(pDT.Rows.Count - 1).Item("Sequence") / 60
            End If
        Else
            ' Stored StartX/EndX are in seconds and are converted to minutes here.
            _startX = i_StabAnalysisIstParDV(0).Item("StartX") / 60
            _endX = i_StabAnalysisIstParDV(0).Item("EndX") / 60
        End If

        ' Besides its return value, this leaves _startX/_endX set for the DSDatas series built
        ' next.
        Return (daDAQDBSFunctions.ReportABSGraphic.GetReportABSGraphic("Min", _startX, _endX, "uS", end_y_value, start_y_value))

    End Function

    ''' <summary>
    ''' Builds the REL graph axis together with four labelled, coloured bands, matching the
    ''' parameter row on the current DisplayMode.
    ''' </summary>
    Private Function prf_getRELGraphicDS(ByRef pDT As DataTable, pAnaType As String, ByRef pTypeDT As DataTable) As System.Collections.IList
        Dim max_y_value As Decimal
        Dim step_y_value As Decimal
        Dim legenda() As String = New String(3) {}
        Dim max_values() As Decimal = New Decimal(3) {}
        Dim min_values() As Decimal = New Decimal(3) {}
        Dim colors() As String = New String(3) {}

        Dim i_StabAnalysisIstParDV() As DataRow = pTypeDT.Select("DisplayMode = '" & DisplayMode & "' and anaType = '" & pAnaType & "'")

        If AutomaticY _
            OrElse i_StabAnalysisIstParDV Is Nothing OrElse i_StabAnalysisIstParDV.Length < 1 Then
            ' Automatic REP: step is the percent change from first to last minus 2, with max 2, so
            ' 200 to 150 gives -25 - 2 = -27. Otherwise step is the absolute change minus 20, with
            ' max 20, so 200 to 150 gives -70.
            If DisplayMode = "REP" Then
                step_y_value = ((pDT.Rows(pDT.Rows.Count - 1).Item("MCMeasure") - pDT.Rows(0).Item("MCMeasure")) * 100 / pDT.Rows(0).Item("MCMeasure")) - 2
                max_y_value = 2
            Else
                step_y_value = (pDT.Rows(pDT.Rows.Count - 1).Item("MCMeasure") - pDT.Rows(0).Item("MCMeasure") - 20)
                max_y_value = 20
            End If
        Else
            ' Manual scale: the step comes from Measure1, the maximum from Measure5.
            step_y_value = i_StabAnalysisIstParDV(0).Item("Measure1")
            max_y_value = i_StabAnalysisIstParDV(0).Item("Measure5")
        End If

        ' Same X rules as the absolute builder, which likewise sets the shared fields.
        If AutomaticX _
            OrElse i_StabAnalysisIstParDV Is Nothing OrElse i_StabAnalysisIstParDV.Length < 1 Then
            If AnalysisType = "DIT" Then
                _startX = 0
                _endX = DateDiff(DateInterval.Second, CDate(pDT.Rows(0).Item("SampleTime")), CDate(pDT.Rows(pDT.Rows.Count - 1).Item("SampleTime"))) / 60
            Else
                _startX = pDT.Rows(0).Item("Sequence") / 60
                _endX = pDT.Rows(pDT.Rows.Count - 1).Item("Sequence") / 60
            End If
        Else
            _startX = i_StabAnalysisIstParDV(0).Item("StartX") / 60
            _endX = i_StabAnalysisIstParDV(0).Item("EndX") / 60
        End If

        ' With no parameter row, every band gets an empty label, zero limits and the colour string
        ' "0".
        If i_StabAnalysisIstParDV Is Nothing OrElse i_StabAnalysisIstParDV.Length < 1 Then
            legenda(0) = ""
            max_values(0) = 0
            min_values(0) = 0
            colors(0) = 0

            legenda(1) = ""
            max_values(1) = 0
            min_values(1) = 0
            colors(1) = 0

            legenda(2) = ""
            max_values(2) = 0
            min_values(2) = 0
            colors(2) = 0

            legenda(3) = ""
            max_values(3) = 0
            min_values(3) = 0
            colors(3) = 0
        Else
            ' Band k runs from Measure(k) down to Measure(k+1); the fourth band runs from Measure4
            ' down to 0.
            ' An empty level or label, as the set-graphic pop-up saves it, is read as the panel reads it.
            Dim lItem = Function(pName As String, pEmpty As Object) If(IsDBNull(i_StabAnalysisIstParDV(0).Item(pName)), pEmpty, i_StabAnalysisIstParDV(0).Item(pName))
            legenda(0) = lItem("Text1", "")
            ' The first band's top comes straight from Measure1, the same value used as the manual
            ' step above.
            max_values(0) = i_StabAnalysisIstParDV(0).Item("Measure1")
            min_values(0) = lItem("Measure2", 0)
            colors(0) = prf_getColor(i_StabAnalysisIstParDV(0).Item("Color1"))

            legenda(1) = lItem("Text2", "")
            max_values(1) = lItem("Measure2", 0)
            min_values(1) = lItem("Measure3", 0)
            colors(1) = prf_getColor(i_StabAnalysisIstParDV(0).Item("Color2"))

            legenda(2) = lItem("Text3", "")
            max_values(2) = lItem("Measure3", 0)
            min_values(2) = lItem("Measure4", 0)
            colors(2) = prf_getColor(i_StabAnalysisIstParDV(0).Item("Color3"))

            legenda(3) = lItem("Text4", "")
            max_values(3) = lItem("Measure4", 0)
            min_values(3) = 0
            colors(3) = prf_getColor(i_StabAnalysisIstParDV(0).Item("Color4"))
        End If

        ' Each band is passed as label, upper limit, lower limit and colour, in band order.
        Return daDAQDBSFunctions.ReportRELGraphic.GetReportRELGraphic("Min", _startX, _endX, "uS", max_y_value, step_y_value, legenda(0), max_values(0), min_values(0), colors(0), legenda(1), max_values(1), min_values(1), colors(1), legenda(2), max_values(2), min_values(2), colors(2), legenda(3), max_values(3), min_values(3), colors(3))
    End Function

    ''' <summary>
    ''' Turns a stored integer colour into "#" plus six hex digits. FromArgb places the low byte in
    ''' B, and B is written first, then G, then R; alpha is dropped. For example, 255 gives
    ''' "#FF0000", and &amp;HFF8000 gives "#0080FF".
    ''' </summary>
    Private Function prf_getColor(pColor As Integer) As String
        Dim col As Color = Color.FromArgb(pColor)
        Dim sCol As String
        Dim col_str As String = "#"

        sCol = Hex(col.B)
        ' Hex adds no leading zero, so one-digit bytes are padded to keep six digits: 10 becomes
        ' "A", then "0A".
        If sCol.Length = 1 Then
            sCol = "0" & sCol
        End If
        col_str += sCol

        sCol = Hex(col.G)
        If sCol.Length = 1 Then
            sCol = "0" & sCol
        End If
        col_str += sCol

        sCol = Hex(col.R)
        If sCol.Length = 1 Then
            sCol = "0" & sCol
        End If
        col_str += sCol

        Return col_str
    End Function

    ''' <summary>
    ''' Builds the forecast table: measured rows up to the first drop, then values from a curve
    ''' fitted to the samples from the drop onward. pDBFunctions supplies the empty table layout.
    ''' </summary>
    Private Function prf_newExtrapolation(ByRef pDBFunctions As daDAQDBSFunctions, pSamplesDT As DataTable, pLastTime As Integer) As DataTable
        Dim i As Integer
        Dim NewSamplesDT As DataTable
        Dim extrapPoints(7) As Object
        Dim lastRow As Integer

        Dim xSeconds As Integer
        Dim ymeasure As Decimal
        Dim startTime As Integer

        NewSamplesDT = pDBFunctions.NewAnalysisSampleDT
        Dim i_points As New daSamples

        startTime = 0
        lastRow = pSamplesDT.Rows.Count - 1

        For i = 0 To lastRow
            ' startTime becomes the first row after row 0 whose measure falls below row 0's; the
            ' startTime = 0 test keeps that first hit. With no drop it stays 0 and no curve is
            ' fitted.
            If startTime = 0 And i > 0 Then
                If pSamplesDT.Rows(0).Item("MCMeasure") > pSamplesDT.Rows(i).Item("MCMeasure") Then
                    startTime = i
                End If
            End If

            If startTime > 0 Then
                ' Fit points take x as seconds since the drop row, not since the first sample.
                i_points.AddPoint(DateDiff(DateInterval.Second, CDate(pSamplesDT.Rows(startTime).Item("SampleTime")), CDate(pSamplesDT.Rows(i).Item("SampleTime"))), pSamplesDT.Rows(i).Item("MCMeasure"))
            End If
        Next

        ' Copies measured rows up to and including the drop row, with x in seconds since the first
        ' sample; with no drop, only row 0 is copied. Column 1 holds seconds and column 3 the
        ' measure. LoadDataRow with True accepts each row as unchanged, and a failing row is
        ' skipped.
        For i = 0 To startTime
            Try
                ymeasure = pSamplesDT.Rows(i).Item("MCMeasure")
                xSeconds = DateDiff(DateInterval.Second, CDate(pSamplesDT.Rows(0).Item("SampleTime")), CDate(pSamplesDT.Rows(i).Item("SampleTime")))

                extrapPoints(0) = 0
                extrapPoints(1) = xSeconds
                extrapPoints(2) = 0
                extrapPoints(3) = ymeasure
                extrapPoints(4) = System.DBNull.Value
                extrapPoints(5) = System.DBNull.Value
                extrapPoints(6) = System.DBNull.Value
                extrapPoints(7) = System.DBNull.Value

                NewSamplesDT.LoadDataRow(extrapPoints, True)

            Catch ex As Exception

            End Try

        Next

        If startTime > 0 Then
            Dim _logExtrapolation As daLogExtrapolation
            Dim iend As Boolean = False

            _logExtrapolation = New daLogExtrapolation
            ' Nothing further is added unless the fit reports FunctionValidated.
            _logExtrapolation.CalculateCoefficients(i_points, 80)
            If _logExtrapolation.FunctionValidated Then
                Dim i_seconds As Integer
                Dim i_totalseconds As Integer

                ' Offset of the drop row from the first sample, used to shift fitted x values back
                ' to table time.
                i_seconds = DateDiff(DateInterval.Second, CDate(pSamplesDT.Rows(0).Item("SampleTime")), CDate(pSamplesDT.Rows(startTime).Item("SampleTime")))
                i = startTime + 1
                xSeconds = DateDiff(DateInterval.Second, CDate(pSamplesDT.Rows(0).Item("SampleTime")), CDate(pSamplesDT.Rows(i).Item("SampleTime")))
                ' The forecast starts at the sample after the drop row, measured from the drop.
                ' For example, rows at 0, 60, 120, 180 s with the drop at 120 give i_seconds 120
                ' and a start of 60, so x = 60, 70, … 14400 is stored as 180, 190, … 14520.
                i_totalseconds = xSeconds - i_seconds
                xSeconds = i_totalseconds

                For xSeconds = xSeconds To 14400 Step 10
                    Try
                        ymeasure = _logExtrapolation.GetY(xSeconds)

                        extrapPoints(0) = 0
                        extrapPoints(1) = xSeconds + i_seconds
                        extrapPoints(2) = 0
                        extrapPoints(3) = ymeasure
                        extrapPoints(4) = System.DBNull.Value
                        extrapPoints(5) = System.DBNull.Value
                        extrapPoints(6) = System.DBNull.Value
                        extrapPoints(7) = System.DBNull.Value

                        NewSamplesDT.LoadDataRow(extrapPoints, True)
                    Catch ex As Exception

                    End Try
                Next

            End If

        End If

        Return NewSamplesDT
    End Function

    ''' <summary>
    ''' Runs for each subreport instance the report requests. It opens the database on every call,
    ''' reads AnaId, SampleTime and AnaDescr, and loads that analysis's samples. A second stage then
    ''' adds the data sources the subreport expects. Nothing is added when the database fails to
    ''' open, when there are no samples, or for reportDIFGraphic and unknown paths.
    ''' </summary>
    Private Sub prs_subreportProcessingEventHandler(sender As Object, e As Microsoft.Reporting.WinForms.SubreportProcessingEventArgs)
        Dim dbFilePath As String
        Dim analysis_samples_res As Boolean
        Dim anaId As Integer
        Dim anaDescr As String
        Dim application As daDAQDBSFunctions

        Dim sampleDT As DataTable
        Dim sensCtrlDT As DataTable
        Dim anaDT As DataTable
        Dim typDT As DataTable
        Dim typId As Integer
        Dim anaType As String
        Dim time As Integer

        Dim ivalues() As String
        Dim samples() As DataTable

        Dim max_x As Decimal

        dbFilePath = SharedFunctions.GetDBPath
        analysis_samples_res = False

        application = New daDAQDBSFunctions
        If RabInfo.IsModuleEnabled("magic") Then
            application.AreaEnabled = False
        End If
        If application.OpenDB(dbFilePath, "", "", "", "") = True Then

            anaId = e.Parameters("AnaId").Values(0)
            time = e.Parameters("SampleTime").Values(0)

            anaDescr = e.Parameters("AnaDescr").Values(0)

            sampleDT = application.GetAnalysisSamples(anaId, sensCtrlDT)
            If Not sampleDT Is Nothing AndAlso sampleDT.Rows.Count > 0 Then
                ' One series by default; a DIT analysis with DisplayForecast gets a second table
                ' from prf_newExtrapolation, labelled "Forecast " plus the description.
                If AnalysisType = "DIT" Then
                    If DisplayForecast = True Then
                        ReDim ivalues(1)
                        ReDim samples(1)

                        ivalues(0) = anaDescr
                        samples(0) = sampleDT

                        samples(1) = prf_newExtrapolation(application, sampleDT, 14400)
                        ivalues(1) = "Forecast " & anaDescr
                    Else
                        ReDim ivalues(0)
                        ReDim samples(0)

                        ivalues(0) = anaDescr
                        samples(0) = sampleDT
                    End If
                Else
                    ReDim ivalues(0)
                    ReDim samples(0)

                    ivalues(0) = anaDescr
                    samples(0) = sampleDT
                End If

            End If

            If e.ReportPath = "reportStabilabSamples" Then
                If Not sampleDT Is Nothing AndAlso sampleDT.Rows.Count > 0 Then
                    If AnalysisType = "DIT" Then
                        max_x = sampleDT.Rows(0).Item("MCMeasure")
                    Else
                        ' Outside DIT, the value comes from row 40, or from the last row if there
                        ' are fewer: 25 rows give row 24.
                        max_x = sampleDT.Rows(Math.Min(40, sampleDT.Rows.Count - 1)).Item("MCMeasure")
                    End If

                    analysis_samples_res = True
                End If
            ElseIf e.ReportPath = "reportSamples" Then
                If Not sampleDT Is Nothing AndAlso sampleDT.Rows.Count > 0 Then
                    max_x = sampleDT.Rows(0).Item("MCMeasure")
                    analysis_samples_res = True
                End If
            ElseIf e.ReportPath = "reportABSGraphic" Then
                ' Graphic subreports also receive TypId and AnaType; the type parameter table
                ' supplies the manual axis and band settings.
                typId = e.Parameters("TypId").Values(0)
                anaType = e.Parameters("AnaType").Values(0)

                typDT = application.GetSampleTypeParametersDT(typId)
                If Not sampleDT Is Nothing AndAlso sampleDT.Rows.Count > 0 Then
                    analysis_samples_res = True
                End If
            ElseIf e.ReportPath = "reportISTGraphic" Then
                typId = e.Parameters("TypId").Values(0)
                anaType = e.Parameters("AnaType").Values(0)

                typDT = application.GetSampleTypeParametersDT(typId)
                If Not sampleDT Is Nothing AndAlso sampleDT.Rows.Count > 0 Then
                    analysis_samples_res = True
                End If
            ElseIf e.ReportPath = "reportRELGraphic" Then
                typId = e.Parameters("TypId").Values(0)
                anaType = e.Parameters("AnaType").Values(0)

                typDT = application.GetSampleTypeParametersDT(typId)
                If Not sampleDT Is Nothing AndAlso sampleDT.Rows.Count > 0 Then
                    analysis_samples_res = True
                End If
            ElseIf e.ReportPath = "reportDIFGraphic" Then

            End If

        End If

        If analysis_samples_res Then
            If e.ReportPath = "reportStabilabSamples" Then
                Dim reportDs1 As ReportDataSource = New ReportDataSource()

                reportDs1.Name = "DALocalization"
                reportDs1.Value = ValdaVo.Localization.localSamples.GetSamplesLocalization(Threading.Thread.CurrentThread.CurrentUICulture.TwoLetterISOLanguageName)

                e.DataSources.Add(reportDs1)

                reportDs1 = New ReportDataSource()
                reportDs1.Name = "DASamples"
                If AnalysisType = "DIT" Then
                    reportDs1.Value = daDAQDBSFunctions.ReportStabilabAnalysisSamples.GetReportDITAnalysisSamples(time, max_x, sampleDT)
                Else
                    reportDs1.Value = daDAQDBSFunctions.ReportStabilabAnalysisSamples.GetReportAnalysisSamples(time, max_x, sampleDT)
                End If
                e.DataSources.Add(reportDs1)
            ElseIf e.ReportPath = "reportSamples" Then
                Dim reportDs1 As ReportDataSource = New ReportDataSource()

                reportDs1.Name = "DALocalization"
                reportDs1.Value = ValdaVo.Localization.localSamples.GetSamplesLocalization(Threading.Thread.CurrentThread.CurrentUICulture.TwoLetterISOLanguageName)

                e.DataSources.Add(reportDs1)

                reportDs1 = New ReportDataSource()
                reportDs1.Name = "DASamples"
                reportDs1.Value = daDAQDBSFunctions.ReportAnalysisSamples.GetReportAnalysisSamples("MCO", max_x, sampleDT)

                e.DataSources.Add(reportDs1)

            ElseIf e.ReportPath = "reportABSGraphic" Then
                Dim reportDs1 As ReportDataSource = New ReportDataSource()

                ' DSParameters is built before DSDatas because it sets _endX, which the DIT series
                ' is cut off at.
                reportDs1.Name = "DSParameters"
                reportDs1.Value = prf_getABSGraphicDS(sampleDT, anaType, typDT)

                e.DataSources.Add(reportDs1)

                reportDs1 = New ReportDataSource()
                reportDs1.Name = "DSDatas"
                reportDs1.Value = prf_getGraphicISeriesDS(ivalues, samples)

                e.DataSources.Add(reportDs1)
            ElseIf e.ReportPath = "reportISTGraphic" Then
                Dim reportDs1 As ReportDataSource = New ReportDataSource()

                reportDs1.Name = "DSParameters"
                ' IST graphics reuse the absolute builder and so the 'MCO' parameters.
                reportDs1.Value = prf_getABSGraphicDS(sampleDT, anaType, typDT)

                e.DataSources.Add(reportDs1)

                reportDs1 = New ReportDataSource()
                reportDs1.Name = "DSDatas"
                reportDs1.Value = prf_getGraphicISeriesDS(ivalues, samples)

                e.DataSources.Add(reportDs1)
            ElseIf e.ReportPath = "reportRELGraphic" Then
                Dim reportDs1 As ReportDataSource = New ReportDataSource()

                reportDs1.Name = "DSParameters"
                reportDs1.Value = prf_getRELGraphicDS(sampleDT, anaType, typDT)
                e.DataSources.Add(reportDs1)

                reportDs1 = New ReportDataSource()
                reportDs1.Name = "DSDatas"
                reportDs1.Value = prf_getGraphicISeriesDS(ivalues, samples)

                e.DataSources.Add(reportDs1)
            ElseIf e.ReportPath = "reportDIFGraphic" Then

            End If
        End If

    End Sub

    ''' <summary>
    ''' Rebuilds the viewer's main report from the public fields; if there are no ids, the database
    ''' does not open or no analysis matches, the viewer is left untouched.
    ''' </summary>
    Private Sub prs_newReport()
        Dim dbFilePath As String
        Dim application As daDAQDBSFunctions

        dbFilePath = SharedFunctions.GetDBPath

        Dim parameters As New List(Of Microsoft.Reporting.WinForms.ReportParameter)

        application = New daDAQDBSFunctions

        If RabInfo.IsModuleEnabled("magic") Then
            application.AreaEnabled = False
        End If

        If AnalysisIds IsNot Nothing AndAlso AnalysisIds.Count > 0 Then
            If application.OpenDB(dbFilePath, "", "", "", "") = True Then
                Dim anaDT As DataTable
                Dim filter As String
                Dim id As Object

                filter = ""
                For Each id In AnalysisIds
                    ' Ids 3 and 7 give " or ana_id = 3 or ana_id = 7", and Substring(4) strips the
                    ' leading " or ". CLng throws on an id that is not numeric.
                    filter = filter & " or ana_id = " & CLng(id)
                Next
                filter = filter.Substring(4)

                anaDT = application.GetAnalysisDT(filter, "")
                If Not anaDT Is Nothing AndAlso anaDT.Rows.Count > 0 Then
                    Dim currentReport As LocalReport

                    rvReport.Reset()
                    rvReport.ProcessingMode = ProcessingMode.Local

                    AddHandler rvReport.LocalReport.SubreportProcessing, AddressOf prs_subreportProcessingEventHandler

                    currentReport = rvReport.LocalReport

                    ' DIT with REL or REP uses the REL layout, other DIT modes the DIT layout, and
                    ' any other type the ISTC layout whatever the mode; each file is looked up
                    ' beside the executable, with dbFilePath reused to hold the path.
                    If AnalysisType = "DIT" Then
                        If DisplayMode = "REL" OrElse DisplayMode = "REP" Then
                            dbFilePath = System.IO.Path.Combine(System.IO.Path.GetDirectoryName(System.Windows.Forms.Application.ExecutablePath), "reportStabilabDITAnalysisREL.rdlc")
                        Else
                            dbFilePath = System.IO.Path.Combine(System.IO.Path.GetDirectoryName(System.Windows.Forms.Application.ExecutablePath), "reportStabilabDITAnalysis.rdlc")
                        End If

                        currentReport.ReportPath = dbFilePath
                    Else
                        dbFilePath = System.IO.Path.Combine(System.IO.Path.GetDirectoryName(System.Windows.Forms.Application.ExecutablePath), "reportStabilabISTCAnalysis.rdlc")

                        currentReport.ReportPath = dbFilePath
                    End If

                    rvReport.LocalReport.Refresh()
                    currentReport.EnableExternalImages = True

                    Dim reportDs As ReportDataSource = New ReportDataSource()

                    ' These names must match the data set names declared in the RDLC layout.
                    reportDs.Name = "DSLocalization"
                    reportDs.Value = ValdaVo.Localization.localHeaders.GetHeadersLocalization(Threading.Thread.CurrentThread.CurrentUICulture.TwoLetterISOLanguageName)

                    currentReport.DataSources.Add(reportDs)

                    reportDs = New ReportDataSource()

                    reportDs.Name = "DSAnalysis"
                    reportDs.Value = daDAQDBSFunctions.ReportAnalysis.GetReportAnalysis(anaDT)

                    currentReport.DataSources.Add(reportDs)

                    currentReport.Refresh()
                End If
            End If
        End If

    End Sub


    ''' <summary>
    ''' Rebuilds the report from the current fields, then renders it in the format named by pDocType
    ''' through LocalReport.Render, returning the file bytes.
    ''' </summary>
    Public Function GetReport(pDocType As String) As Byte()
        prs_newReport()

        rvReport.RefreshReport()

        Return rvReport.LocalReport.Render(pDocType)
    End Function


    ''' <summary>
    ''' Builds and shows the same report when the form is loaded, using the fields set beforehand.
    ''' </summary>
    Private Sub RfRDLCReports_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Call prs_newReport()

        rvReport.RefreshReport()
    End Sub
End Class
