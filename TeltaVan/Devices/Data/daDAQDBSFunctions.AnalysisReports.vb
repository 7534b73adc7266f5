' Turns DataTable rows from analysis report queries into typed objects. Each analysis row becomes
' a ReportAnalysis in which database nulls on optional columns are replaced by zero or an empty
' string, and a stability verdict is derived from the precipitation value. Per-sample rows become
' ReportAnalysisSample objects carrying a percentage drop measured against a start measure that
' the caller passes in. The Stabilab converter keeps only rows at selected sequence points, while
' the other converter keeps every row. Neither converter reassigns the ByRef tables it is given;
' they only read them.
Namespace Devices.Data
    Partial Public Class daDAQDBSFunctions

#Region "ReportAnalysis"
        ''' <summary>
        ''' One flattened analysis row as used by reports, filled only through GetReportAnalysis
        ''' below.
        ''' </summary>
        Public Class ReportAnalysis
            Public Property anaId As Integer
            Public Property proId As Integer
            Public Property typId As Integer
            Public Property ProjectCode As String
            Public Property ProjectDescription As String
            Public Property SampleTypeCode As String
            Public Property SampleTypeDescription As String
            Public Property Code As String
            Public Property Description As String
            Public Property Type As String
            Public Property StartMeasure As Decimal
            Public Property EndMeasure As Decimal
            Public Property Precipitation As Decimal
            Public Property SaturationTemperature As Decimal
            Public Property Ipt As Decimal
            Public Property SaveTime As Date
            Public Property Serial As String
            Public Property DeviceName As String
            Public Property Note As String
            Public Property Precipitation4 As Decimal
            Public Property Precipitation12 As Decimal
            Public Property Precipitation24 As Decimal
            Public Property PrecipitationINF As Decimal
            Public Property SampleTime As Integer
            Public Property CorrectionFactor As Decimal
            Public Property DeviceFW As String
            Public Property SaturationTemperatureIPT As Decimal
            Public Property AreaDif As Decimal
            Public Property ElapsedTime As Integer
            Public Property DeviceSerial As String
            Public Property DeviceFirmware As String
            Public Property DeviceModel As String
            Public Property ProbeSerial As String
            Public Property ProbeLife As Int16
            Public Property ProbeCalibrated As Boolean
            Public Property ProbeCalibrationDate As Date
            Public Property CellConstant As Decimal
            Public Property ProbeCalibrationEnd As Date
            Public Property StartTime As Date
            Public Property EndTime As Date
            Public Property StartBattery As Decimal
            Public Property EndBattery As Decimal
            Public Property sprId As Integer
            Public Property SubProjectDescription As String
            Public Property ISTCStable As String

            ''' <summary>
            ''' Builds one ReportAnalysis per row, in table order. Columns read with a plain CType
            ''' must be non-null, or the cast throws; only the columns wrapped in IsDBNull checks
            ''' tolerate nulls. The result is a List(Of ReportAnalysis) returned as the non-generic
            ''' IList, so callers see its items as Object.
            ''' </summary>
            Public Shared Function GetReportAnalysis(ByRef pAnalysisDT As DataTable) As IList
                Dim aAnalysis As ReportAnalysis
                Dim aAnalysisList As New List(Of ReportAnalysis)

                For Each aRow As DataRow In pAnalysisDT.Rows
                    aAnalysis = New ReportAnalysis

                    aAnalysis.anaId = CType(aRow("anaId"), Integer)
                    aAnalysis.proId = CType(aRow("proId"), Integer)
                    aAnalysis.typId = CType(aRow("typId"), Integer)
                    aAnalysis.ProjectCode = CType(aRow("ProjectCode"), String)
                    aAnalysis.ProjectDescription = CType(aRow("ProjectDescription"), String)
                    aAnalysis.SampleTypeCode = CType(aRow("SampleTypeCode"), String)
                    aAnalysis.SampleTypeDescription = CType(aRow("SampleTypeDescription"), String)
                    ' A null Code becomes an empty string, so Code is never Nothing after this
                    ' step.
                    If IsDBNull(aRow("Code")) Then
                        aAnalysis.Code = ""
                    Else
                        aAnalysis.Code = CType(aRow("Code"), String)
                    End If
                    aAnalysis.Description = CType(aRow("Description"), String)
                    aAnalysis.Type = CType(aRow("Type"), String)
                    aAnalysis.StartMeasure = CType(aRow("StartMeasure"), Decimal)
                    aAnalysis.EndMeasure = CType(aRow("EndMeasure"), Decimal)
                    aAnalysis.Precipitation = CType(aRow("Precipitation"), Decimal)
                    ' This default stands for every Type other than the exact, case-sensitive
                    ' "IST", and for IST rows whose typId is neither 1 nor 2.
                    aAnalysis.ISTCStable = "WINE PRESUMED UNSTABLE"
                    If aAnalysis.Type = "IST" Then
                        If aAnalysis.typId = 1 Then
                            ' SimStabilab is read only for IST rows with typId 1 or 2, so other
                            ' rows may hold null there without failing. The comparisons are
                            ' strict: with typId 1 and SimStabilab true, a Precipitation of 5.00
                            ' gives STABLE and 5.01 gives UNSTABLE. Without SimStabilab the limit
                            ' is 10.
                            If CType(aRow("SimStabilab"), Boolean) Then
                                If aAnalysis.Precipitation > 5 Then
                                    aAnalysis.ISTCStable = "WINE PRESUMED UNSTABLE"
                                Else
                                    aAnalysis.ISTCStable = "WINE PRESUMED STABLE"
                                End If
                            Else
                                If aAnalysis.Precipitation > 10 Then
                                    aAnalysis.ISTCStable = "WINE PRESUMED UNSTABLE"
                                Else
                                    aAnalysis.ISTCStable = "WINE PRESUMED STABLE"
                                End If
                            End If
                        ElseIf aAnalysis.typId = 2 Then
                            ' For typId 2 the limits are lower: 3 with SimStabilab and 6 without,
                            ' again using a strict greater-than.
                            If CType(aRow("SimStabilab"), Boolean) Then
                                If aAnalysis.Precipitation > 3 Then
                                    aAnalysis.ISTCStable = "WINE PRESUMED UNSTABLE"
                                Else
                                    aAnalysis.ISTCStable = "WINE PRESUMED STABLE"
                                End If
                            Else
                                If aAnalysis.Precipitation > 6 Then
                                    aAnalysis.ISTCStable = "WINE PRESUMED UNSTABLE"
                                Else
                                    aAnalysis.ISTCStable = "WINE PRESUMED STABLE"
                                End If
                            End If
                        End If
                    End If
                    ' Nullable numeric columns fall back to 0, so a zero in the report cannot be
                    ' told apart from a missing value.
                    If IsDBNull(aRow("SaturationTemperature")) Then
                        aAnalysis.SaturationTemperature = 0
                    Else
                        aAnalysis.SaturationTemperature = CType(aRow("SaturationTemperature"), Decimal)
                    End If
                    If IsDBNull(aRow("Ipt")) Then
                        aAnalysis.Ipt = 0
                    Else
                        aAnalysis.Ipt = CType(aRow("Ipt"), Decimal)
                    End If
                    aAnalysis.SaveTime = CType(aRow("SaveTime"), Date)
                    aAnalysis.Serial = CType(aRow("Serial"), String)
                    aAnalysis.DeviceName = CType(aRow("DeviceName"), String)
                    If IsDBNull(aRow("Note")) Then
                        aAnalysis.Note = ""
                    Else
                        aAnalysis.Note = CType(aRow("Note"), String)
                    End If

                    If IsDBNull(aRow("Precipitation4")) Then
                        aAnalysis.Precipitation4 = 0
                    Else
                        aAnalysis.Precipitation4 = CType(aRow("Precipitation4"), Decimal)
                    End If

                    If IsDBNull(aRow("Precipitation12")) Then
                        aAnalysis.Precipitation12 = 0
                    Else
                        aAnalysis.Precipitation12 = CType(aRow("Precipitation12"), Decimal)
                    End If

                    If IsDBNull(aRow("Precipitation24")) Then
                        aAnalysis.Precipitation24 = 0
                    Else
                        aAnalysis.Precipitation24 = CType(aRow("Precipitation24"), Decimal)
                    End If

                    If IsDBNull(aRow("PrecipitationINF")) Then
                        aAnalysis.PrecipitationINF = 0
                    Else
                        aAnalysis.PrecipitationINF = CType(aRow("PrecipitationINF"), Decimal)
                    End If
                    ' This is an Integer, unlike ReportAnalysisSample.SampleTime, which holds a
                    ' Date.
                    aAnalysis.SampleTime = CType(aRow("SampleTime"), Integer)
                    aAnalysis.CorrectionFactor = CType(aRow("CorrectionFactor"), Decimal)
                    aAnalysis.DeviceFW = CType(aRow("DeviceFW"), String)
                    If IsDBNull(aRow("SaturationTemperatureIPT")) Then
                        aAnalysis.SaturationTemperatureIPT = 0
                    Else
                        aAnalysis.SaturationTemperatureIPT = CType(aRow("SaturationTemperatureIPT"), Decimal)
                    End If
                    If IsDBNull(aRow("AreaDif")) Then
                        aAnalysis.AreaDif = 0
                    Else
                        aAnalysis.AreaDif = CType(aRow("AreaDif"), Decimal)
                    End If
                    aAnalysis.ElapsedTime = CType(aRow("ElapsedTime"), Integer)
                    aAnalysis.DeviceSerial = CType(aRow("DeviceSerial"), String)
                    aAnalysis.DeviceFirmware = CType(aRow("DeviceFirmware"), String)
                    aAnalysis.DeviceModel = CType(aRow("DeviceModel"), String)
                    aAnalysis.ProbeSerial = CType(aRow("ProbeSerial"), String)
                    ' The Int16 conversion throws an OverflowException if the stored value is
                    ' outside -32768 to 32767.
                    aAnalysis.ProbeLife = CType(aRow("ProbeLife"), Int16)
                    aAnalysis.ProbeCalibrated = CType(aRow("ProbeCalibrated"), Boolean)
                    aAnalysis.ProbeCalibrationDate = CType(aRow("ProbeCalibrationDate"), Date)
                    aAnalysis.CellConstant = CType(aRow("CellConstant"), Decimal)
                    aAnalysis.ProbeCalibrationEnd = CType(aRow("ProbeCalibrationEnd"), Date)
                    aAnalysis.StartTime = CType(aRow("StartTime"), Date)
                    aAnalysis.EndTime = CType(aRow("EndTime"), Date)
                    If IsDBNull(aRow("StartBattery")) Then
                        aAnalysis.StartBattery = 0
                    Else
                        aAnalysis.StartBattery = CType(aRow("StartBattery"), Decimal)
                    End If
                    If IsDBNull(aRow("EndBattery")) Then
                        aAnalysis.EndBattery = 0
                    Else
                        aAnalysis.EndBattery = CType(aRow("EndBattery"), Decimal)
                    End If
                    ' A null sprId becomes 0 and a null SubProjectDescription becomes an empty
                    ' string.
                    If IsDBNull(aRow("sprId")) Then
                        aAnalysis.sprId = 0
                    Else
                        aAnalysis.sprId = CType(aRow("sprId"), Integer)
                    End If
                    If IsDBNull(aRow("SubProjectDescription")) Then
                        aAnalysis.SubProjectDescription = ""
                    Else
                        aAnalysis.SubProjectDescription = CType(aRow("SubProjectDescription"), String)
                    End If
                    aAnalysisList.Add(aAnalysis)
                Next
                Return aAnalysisList
            End Function
        End Class
#End Region

#Region "ReportAnalysisSample"
        ''' <summary>
        ''' One sample reading. The Stabilab converter fills only anaId, Sequence, MCMeasure,
        ''' Temperature, MCTemperature and Percentage, and leaves the other properties at their
        ''' defaults.
        ''' </summary>
        Public Class ReportAnalysisSample
            Public Property anaId As Integer
            Public Property Sequence As Integer
            Public Property Temperature As Decimal
            Public Property MCMeasure As Decimal
            Public Property Percentage As Decimal
            Public Property InKHTMeasure As Decimal
            Public Property OutKHTMeasure As Decimal
            Public Property MCTemperature As Decimal
            Public Property SATTemperature As Decimal
            Public Property SampleTime As Date
        End Class
#End Region

#Region "ReportAnalysisSamples"
        Public Class ReportAnalysisSamples

            ''' <summary>
            ''' Converts every sample row, in table order. pAnalysisType decides which column feeds
            ''' Temperature. pStartMeasure is the reference for Percentage; a zero value makes the
            ''' percentage calculation fail for every row.
            ''' </summary>
            Public Shared Function GetReportAnalysisSamples(ByVal pAnalysisType As String, ByVal pStartMeasure As Decimal, ByRef pSamplesDT As DataTable) As List(Of ReportAnalysisSample)
                Dim aSample As ReportAnalysisSample
                Dim aSampleList As New List(Of ReportAnalysisSample)

                For Each aRow As DataRow In pSamplesDT.Rows
                    aSample = New ReportAnalysisSample
                    aSample.anaId = CType(aRow("anaId"), Integer)
                    aSample.Sequence = CType(aRow("Sequence"), Integer)
                    ' "SAT" takes the Temperature column, and any other type takes MCTemperature.
                    ' IIf evaluates both arguments, so both columns must exist in the table
                    ' whatever the type.
                    aSample.Temperature = CType(IIf(pAnalysisType = "SAT", aRow("Temperature"), aRow("MCTemperature")), Decimal)

                    aSample.MCMeasure = CType(aRow("MCMeasure"), Decimal)
                    ' Percentage is the drop from the start measure, rounded to two decimals by
                    ' scaling by 100, applying CInt and dividing back. For example, with
                    ' StartMeasure 1200 and MCMeasure 1150: 100 - 95.8333 = 4.1667, times 100 is
                    ' 416.67, CInt gives 417, and the result is 4.17. CInt rounds halves to even.
                    ' A reading above the start gives a negative value.
                    aSample.Percentage = CInt((100 - ((aRow("MCMeasure") * 100) / pStartMeasure)) * 100) / 100
                    aSample.InKHTMeasure = CType(aRow("InKHTMeasure"), Decimal)
                    aSample.OutKHTMeasure = CType(aRow("OutKHTMeasure"), Decimal)
                    aSample.MCTemperature = CType(aRow("MCTemperature"), Decimal)
                    ' The raw values of both temperature columns are always kept here, whichever
                    ' one was chosen for Temperature above.
                    aSample.SATTemperature = CType(aRow("Temperature"), Decimal)
                    aSample.SampleTime = CType(aRow("SampleTime"), Date)
                    aSampleList.Add(aSample)
                Next

                Return aSampleList
            End Function


        End Class
#End Region

#Region "ReportStabilabAnalysisSamples"
        Partial Public Class ReportStabilabAnalysisSamples

            ''' <summary>
            ''' Returns a reduced set of samples. A row is kept when its Sequence is a multiple of
            ''' the chosen interval, is exactly 2460, equals pSampleTime, or divided by pSampleTime
            ''' equals the row count. Kept rows are converted in table order.
            ''' </summary>
            Public Shared Function GetReportAnalysisSamples(ByVal pSampleTime As Integer, ByVal pStartMeasure As Decimal, ByRef pSamplesDT As DataTable) As List(Of ReportAnalysisSample)
                Dim aSample As ReportAnalysisSample
                Dim aSampleList As New List(Of ReportAnalysisSample)
                Dim intValue As Integer
                ' A table with more than 130 rows uses an interval of 1200, and 130 rows or fewer
                ' use 600. For example, with 100 rows, sequences 0, 600, 1200, 1800 and 2400 pass
                ' this test.
                If pSamplesDT.Rows.Count > 130 Then
                    intValue = 1200
                Else
                    intValue = 600
                End If
                For Each aRow As DataRow In pSamplesDT.Rows
                    ' The four tests are joined with OrElse, so a row matching several tests is
                    ' still added only once. The "/" test is a floating-point division: with
                    ' pSampleTime 60 and 100 rows, Sequence 6000 matches (6000 / 60 = 100), but
                    ' 6030 gives 100.5 and does not match. So with pSampleTime 60 and 100 rows,
                    ' the rows kept are those at 60, 600, 1200, 1800, 2400, 2460 and 6000, if
                    ' present.
                    If (aRow("Sequence") Mod intValue = 0 OrElse _
                        aRow("Sequence") = 2460 OrElse _
                        aRow("Sequence") = pSampleTime OrElse _
                        aRow("Sequence") / pSampleTime = pSamplesDT.Rows.Count) Then
                        aSample = New ReportAnalysisSample
                        aSample.anaId = CType(aRow("anaId"), Integer)
                        ' Sequence is divided by 60 and CType rounds the result to the nearest
                        ' integer, halves going to even. For example, 2460 becomes 41, 90 becomes
                        ' 2 and 150 becomes 2.
                        aSample.Sequence = CType(aRow("Sequence") / 60, Integer)
                        aSample.MCMeasure = CType(aRow("MCMeasure"), Decimal)
                        ' Temperature always comes from MCTemperature here. No analysis type is
                        ' checked.
                        aSample.Temperature = CType(aRow("MCTemperature"), Decimal)
                        aSample.MCTemperature = CType(aRow("MCTemperature"), Decimal)
                        ' This is the same two-decimal drop as in ReportAnalysisSamples, with the
                        ' same dependence on a non-zero pStartMeasure.
                        aSample.Percentage = CInt((100 - ((aRow("MCMeasure") * 100) / pStartMeasure)) * 100) / 100
                        aSampleList.Add(aSample)
                    End If

                Next

                ' The list may be empty if no row passes the filter.
                Return aSampleList
            End Function


        End Class
#End Region


    End Class

End Namespace
