' Fits a least-squares straight line, y = Coefficient·x + Offset, over a 1-based index range of a
' daSamples set. Calculate fills the means, the centred deviations and the two line parameters,
' then sets Valid. Offset and Coefficient throw until a Calculate call succeeds. MediaX, MediaY
' and Deviations return whatever the last call left in them.
Namespace Maths
    Public Class daLinearRegression

        Private pr_valid As Boolean
        Private pr_offset As Double
        Private pr_coefficient As Double
        Private pr_mediaX, pr_mediaY As Double
        ''' <summary>
        ''' Holds each sample in the range shifted by the means, as (x − mean x, y − mean y). It is
        ''' emptied at the start of every Calculate.
        ''' </summary>
        Private pr_scarti As New daSamples

        Public ReadOnly Property Offset() As Double
            Get
                If pr_valid Then Return pr_offset
                Throw New Exception("Offset::: Invalid value")
            End Get
        End Property

        Public ReadOnly Property Coefficient() As Double
            Get
                If pr_valid Then Return pr_coefficient
                Throw New Exception("Coefficient::: Invalid value")
            End Get
        End Property

        Public ReadOnly Property Valid() As Boolean
            Get
                Return pr_valid
            End Get
        End Property

        Public ReadOnly Property MediaX() As Double
            Get
                Return pr_mediaX
            End Get
        End Property

        Public ReadOnly Property MediaY() As Double
            Get
                Return pr_mediaY
            End Get
        End Property

        Public ReadOnly Property Deviations() As daSamples
            Get
                Return pr_scarti
            End Get
        End Property

        Public Function Calculate(ByRef pSamples As daSamples, ByVal pStartIndex As Integer, ByVal pEndIndex As Integer) As Boolean
            Dim i As Integer
            Dim sumx, sumy, sumx2, sumxy As Double

            pr_valid = False
            pr_scarti.Clear()
            Try
                ' Indices are 1-based, and the end index may not exceed Count. Any failed bound
                ' returns False with Valid cleared.
                If pSamples.Count < 1 Or pSamples.Count < pEndIndex Or pStartIndex > pEndIndex Or pStartIndex < 1 Then
                    Return pr_valid
                ElseIf pStartIndex = pEndIndex Then
                    pr_coefficient = 1
                    pr_offset = 0
                    pr_valid = True
                    Return pr_valid
                End If

                For i = pStartIndex To pEndIndex
                    sumx += pSamples.SampleX(i)
                    sumy += pSamples.SampleY(i)
                    sumxy += pSamples.SampleX(i) * pSamples.SampleY(i)
                    sumx2 += pSamples.SampleX(i) ^ 2
                Next
                Dim np As Integer = pEndIndex - pStartIndex + 1
                ' From here on sumx and sumy hold the means, not the sums.
                sumx /= np
                sumy /= np
                pr_mediaX = sumx
                pr_mediaY = sumy
                For i = pStartIndex To pEndIndex
                    pr_scarti.AddPoint(pSamples.SampleX(i) - sumx, pSamples.SampleY(i) - sumy)
                Next
                ' Worked example with points (1,2), (2,4), (3,6): sumxy is 28, sumx2 is 14, and
                ' the means are 2 and 4. The slope is (28 − 3·2·4)/(14 − 3·4) = 2, and the offset
                ' is 4 − 2·2 = 0.
                pr_coefficient = (sumxy - np * sumx * sumy) / (sumx2 - np * sumx ^ 2)
                pr_offset = sumy - pr_coefficient * sumx
                pr_valid = True

            Catch ex As Exception
                ' pr_valid was cleared at the start, so an exception leaves Valid False.
                Return False
            End Try
            Return pr_valid

        End Function

        Public Sub New()
        End Sub

    End Class
End Namespace
