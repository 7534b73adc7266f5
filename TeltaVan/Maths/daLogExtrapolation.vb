' Fits the curve ln y = (a0 + a1·x)/(1 + a2·x) through three chosen samples, to evaluate and
' extrapolate the data. CalculateCoefficients must run first. It keeps the samples, solves the
' three coefficients in closed form and rejects non-finite results. It then passes the samples,
' this instance and the coefficients to daCheckFunction, and marks the function valid only if the
' returned fit figure is finite and not negative. GetY, GetLimit and GetFunction depend on that
' flag, while GetFn evaluates the model for any coefficient array.
Namespace Maths
    Public Class daLogExtrapolation
        Implements Interfaces.daFunctionInterface

        Private pr_samples As daSamples
        ''' <summary>
        ''' Indices 0, 1 and 2 hold a0, a1 and a2.
        ''' </summary>
        Private pr_coefficient(2) As Double
        Private pr_valid As Boolean

#Region " I_Function "

        Public ReadOnly Property FunctionValidated() As Boolean
            Get
                Return pr_valid
            End Get
        End Property
#End Region

#Region " Public "
        Public Sub CalculateCoefficients(ByRef pSamples As daSamples, Optional ByVal pPercentage As Double = 80)

            Dim f As daCheckFunction
            Dim maxpointstocalculate As Integer
            Dim x1, x2, x3, y1, y2, y3, cfit As Double

            pr_valid = False

            If pSamples Is Nothing Then
                ' ERRORE
                Exit Sub
            Else
                ' At least four samples are required.
                If pSamples.Count < 4 Then
                    ' ERRORE
                    Exit Sub
                End If
            End If

            pr_samples = pSamples


            ' calcola i coefficienti
            ' scegliendo il punto < 30mg/L

            maxpointstocalculate = 2
            ' The middle point's index starts at 2 and advances while the default-indexed value
            ' stays below 30 and the index stays below Count. For example, values 12 and 28 at
            ' indices 2 and 3, followed by 41, stop it at 4.
            Do While maxpointstocalculate < pr_samples.Count AndAlso pr_samples(maxpointstocalculate) < 30
                maxpointstocalculate += 1
            Loop

            Try
                ' The three points are the first sample, the middle point found above and the
                ' second-to-last sample. Each Y enters as its natural logarithm.
                x1 = pr_samples.SampleX(1)
                y1 = Math.Log(pr_samples.SampleY(1))
                x2 = pr_samples.SampleX(maxpointstocalculate)
                y2 = Math.Log(pr_samples.SampleY(maxpointstocalculate))
                x3 = pr_samples.SampleX(pr_samples.Count - 2)
                y3 = Math.Log(pr_samples.SampleY(pr_samples.Count - 2))

                ' Multiplying out ln y·(1 + a2·x) = a0 + a1·x gives ln y = a0 + a1·x − a2·x·ln y,
                ' which is linear in the coefficients. Eliminating a0 and a2 across the three
                ' points yields a1, then a2 and a0 follow.
                pr_coefficient(1) = x1 * y1 * (y3 - y2) + _
                    x2 * y2 * (y1 - y3) + _
                    x3 * y3 * (y2 - y1)
                pr_coefficient(1) /= x1 * x2 * (y2 - y1) + _
                    x1 * x3 * (y1 - y3) + _
                    x2 * x3 * (y3 - y2)

                pr_coefficient(2) = (y2 - y1 - pr_coefficient(1) * (x2 - x1)) / (x1 * y1 - x2 * y2)

                pr_coefficient(0) = y1 - pr_coefficient(1) * x1 + pr_coefficient(2) * x1 * y1


                ' A zero denominator in the formulas above gives NaN or Infinity rather than an
                ' exception, so this test is what catches it.
                If Double.IsNaN(pr_coefficient(0)) Or _
                    Double.IsInfinity(pr_coefficient(0)) Or _
                    Double.IsNaN(pr_coefficient(1)) Or _
                    Double.IsInfinity(pr_coefficient(1)) Or _
                    Double.IsNaN(pr_coefficient(2)) Or _
                    Double.IsInfinity(pr_coefficient(2)) Then
                    pr_valid = False
                    Exit Sub
                End If

                'calcolo la deviazione
                f = New daCheckFunction(pr_samples, Me, pr_coefficient, pPercentage)

                ' The fit figure comes from daCheckFunction, which is built with pPercentage. A
                ' non-finite or negative figure marks the function invalid.
                cfit = f.GetFitCoefficients(pr_coefficient)
                If Double.IsNaN(cfit) Or Double.IsInfinity(cfit) Then
                    pr_valid = False
                    Exit Sub
                End If

                If cfit < 0 Then
                    pr_valid = False
                Else
                    pr_valid = True
                End If

            Catch ex As Exception
                pr_valid = False
                Exit Sub
            End Try

        End Sub

        Public Function GetLimit() As Double

            If Not pr_valid Then Return ""

            ' As x grows, the exponent tends to a1/a2, so y approaches exp(a1/a2).
            Return Math.Exp(pr_coefficient(1) / pr_coefficient(2))

        End Function

        Public Function GetFunction() As String

            If Not pr_valid Then Return ""
            ' The coefficients are turned into text with the default numeric formatting.
            Return "lnY = (" & pr_coefficient(0) & "+" & pr_coefficient(1) & "X)/(1+" & pr_coefficient(2) & "X)"

        End Function

        Public Function GetY(ByVal pX As Double) As Double

            If Not pr_valid Then _
                Throw New Exception("GetY ::: No valid function")

            Return GetFn(pX, pr_coefficient)

        End Function

        Public Function GetFn(ByVal pX As Double, ByVal pCoefficients() As Double) As Double Implements Interfaces.daFunctionInterface.GetFn
            ' For example, coefficients (0, 1, 1) at x = 1 give exp(1/2), about 1.6487.
            Return Math.Exp((pCoefficients(0) + pCoefficients(1) * pX) / (1 + pCoefficients(2) * pX))
        End Function
#End Region

    End Class

End Namespace
