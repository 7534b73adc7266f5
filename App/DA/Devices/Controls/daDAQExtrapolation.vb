Imports TeltaVan.Maths

Namespace DA.Devices.Controls
''' <summary>
''' Forecast curve of an analysis: the measured rows up to the first drop of MCMeasure below the
''' first row's value, then the logarithmic fit of the rows after the drop, one row every 10 s up
''' to pLastTime seconds after the drop. The rows have the columns of NewAnalysisSampleDT.
''' </summary>
Public Class daDAQExtrapolation

    Public Shared Function Extrapolation(ByVal pDBFunctions As TeltaVan.Devices.Data.daDAQDBSFunctions, ByVal pSamplesDT As DataTable, ByVal pLastTime As Integer, Optional ByRef pFunction As String = Nothing) As DataTable
        Dim vSamplesDT As DataTable
        Dim vRows() As Object
        Dim vInitIndex As Integer
        Dim vEndIndex As Integer
        Dim vSamples As daSamples
        Dim vter As Integer
        Dim vMaxIndex As Integer
        Dim vLastTime As Integer
        Dim vValue As Decimal

        vSamplesDT = pDBFunctions.NewAnalysisSampleDT()
        ReDim vRows(7)
        vSamples = New daSamples()

        vInitIndex = 0
        ' An empty input leaves the result empty, because the only row read by the copy loop fails
        ' and is skipped.
        vEndIndex = pSamplesDT.Rows.Count - 1

        For vter = 0 To vEndIndex
            ' The drop row is the first row after row 0 whose MCMeasure is below row 0's. Row 0
            ' can't be chosen, so vInitIndex 0 means no drop was found.
            If vInitIndex = 0 And vter > 0 Then
                If pSamplesDT.Rows(0)("MCMeasure") > pSamplesDT.Rows(vter)("MCMeasure") Then
                    vInitIndex = vter
                End If
            End If
            If vInitIndex > 0 Then
                ' From the drop on, each row is fed to the fit with its time in seconds since the
                ' drop row, so the fit starts at time 0.
                vSamples.AddPoint(DateDiff(DateInterval.Second, pSamplesDT.Rows(vInitIndex)("SampleTime"), pSamplesDT.Rows(vter)("SampleTime")), pSamplesDT.Rows(vter)("MCMeasure"))
            End If
        Next

        ' Measured rows are copied up to and including the drop row, timed from row 0; rows that
        ' fail to read are skipped.
        For vter = 0 To vInitIndex
            Try
                vValue = pSamplesDT.Rows(vter)("MCMeasure")
                vLastTime = DateDiff(DateInterval.Second, pSamplesDT.Rows(0)("SampleTime"), pSamplesDT.Rows(vter)("SampleTime"))
                prs_loadRow(vSamplesDT, vRows, vLastTime, vValue)
            Catch vException As Exception
            End Try
        Next

        If vInitIndex > 0 Then
            Dim vLogExtrapolation As New daLogExtrapolation()

            vLogExtrapolation.CalculateCoefficients(vSamples, 80)
            If vLogExtrapolation.FunctionValidated Then
                ' pFunction is set only when the fit is validated; otherwise it keeps its value.
                pFunction = vLogExtrapolation.GetFunction()
                ' Example: row 0 at 0 s, drop row at 120 s, next row at 130 s and pLastTime 60
                ' give an offset of 120. The loop runs 10, 20 … 60 and writes rows timed 130 to
                ' 180 s. When the next row comes later than pLastTime after the drop, no fitted
                ' row is added.
                vLastTime = DateDiff(DateInterval.Second, pSamplesDT.Rows(0)("SampleTime"), pSamplesDT.Rows(vInitIndex)("SampleTime"))
                ' The curve starts at the row after the drop.
                vter = vInitIndex + 1
                vMaxIndex = DateDiff(DateInterval.Second, pSamplesDT.Rows(0)("SampleTime"), pSamplesDT.Rows(vter)("SampleTime"))
                vMaxIndex = vMaxIndex - vLastTime
                For vter = vMaxIndex To pLastTime Step 10
                    Try
                        vValue = vLogExtrapolation.GetY(vter)
                        prs_loadRow(vSamplesDT, vRows, vter + vLastTime, vValue)
                    Catch vException As Exception
                    End Try
                Next
            End If
        End If
        Return vSamplesDT
    End Function

    Private Shared Sub prs_loadRow(ByVal pSamplesDT As DataTable, ByVal pRows() As Object, ByVal pTime As Integer, ByVal pValue As Decimal)
        ' One array is reused for every row, and only the time (column 1) and value (column 3)
        ' vary. LoadDataRow with True accepts the row, so it is not left marked as added.
        pRows(0) = 0
        pRows(1) = pTime
        pRows(2) = 0
        pRows(3) = pValue
        pRows(4) = DBNull.Value
        pRows(5) = DBNull.Value
        pRows(6) = DBNull.Value
        pRows(7) = DBNull.Value
        pSamplesDT.LoadDataRow(pRows, True)
    End Sub

End Class
End Namespace
