' Fits curves to sampled X/Y points in four ways: a polynomial kept in step as points are added,
' closed-form or linear-system models fitted to a few chosen samples, a quadratic root solver, and
' a grid sweep over a coefficient vector. daInterpolation updates its weights on every AddPoint,
' so evaluation is a single pass over the stored points. daExtrapolation keeps a reference to a
' caller's daSamples and refits the chosen model on every GetFunction or GetY call. For "hyp2" it
' fills a daSystem and turns the solution into a daEquation2 for the requested X.
' daCoefficientAdjust is used by constructing it, calling GetNextCoefficients until it returns
' False, then passing the preferred coefficients to NextLevel and repeating while IsEnd is False.
Imports TeltaVan.Maths


Namespace Maths
    'Class correspond to polynimial funtion
    'g(x)=A0 + A1(x-x0)...+ An(x-x0)(x-x2)...(x-xn-1)
    Public Class daInterpolation
        ''' <summary>
        ''' Indexed from 1: pr_samples(i) gives the X of point i and SampleY(i) its Y, while
        ''' pr_coefficient is indexed from 0.
        ''' </summary>
        Private pr_samples As TeltaVan.Maths.daSamples
        Private pr_samplesMax As Integer = 10
        ''' <summary>
        ''' Entry k holds Y of point k+1 divided by the product of (x_k - x_j) over every other
        ''' stored point, so it must be updated for all points whenever one is added.
        ''' </summary>
        Private pr_coefficient(0 To pr_samplesMax) As Double

        ''' <summary>
        ''' Only the samples are emptied; stale weights are harmless because the next AddPoint on an
        ''' empty set overwrites entry 0, and each later one writes its own slot before using it.
        ''' </summary>
        Public Sub Clear()
            pr_samples.Clear()
        End Sub

        ''' <summary>
        ''' Evaluates the interpolating polynomial as L(x) times the sum of weight_k/(x - x_k),
        ''' where L(x) is the product of (x - x_k) over all points.
        ''' </summary>
        Public Function GetPolynomialFunctionY(pX As Double) As Double
            Dim i As Integer
            Dim L As Double
            Dim g As Double = 0
            If pr_samples.Count < 2 Then Throw New Exception("GetPolynomialFunctionY ::: No samples data")
            L = 1
            ' This loop builds L(pX); it needs pX to differ from every sample X, because the
            ' second loop divides by each (pX - x_k).
            For i = 1 To pr_samples.Count
                If pX <> pr_samples(i) Then
                    L = L * (pX - pr_samples(i))
                Else
                    ' When pX hits a sample X, that sample's Y is returned directly, which also
                    ' avoids the division by zero below.
                    Return pr_samples.SampleY(i)
                End If
            Next
            ' Example with points (0,1),(1,3): weights are -1 and 3; at pX=2, L=2, so g =
            ' (2/2)(-1) + (2/1)(3) = 5, matching the line y = 1 + 2x.
            For i = 1 To pr_samples.Count
                g = g + (L / (pX - pr_samples(i))) * pr_coefficient(i - 1)
            Next
            Return g
        End Function

        ''' <summary>
        ''' Runs before the point is stored, so pr_samples.Count is the new point's 0-based slot in
        ''' pr_coefficient.
        ''' </summary>
        Public Sub AddPoint(ByVal pX As Double, ByVal pY As Double)
            Dim i As Integer


            ' Slot Count must exist; the array holds pr_samplesMax+1 entries and is doubled once
            ' Count passes pr_samplesMax (10 becomes 20, and so on).
            If pr_samplesMax < pr_samples.Count Then
                pr_samplesMax = pr_samplesMax * 2
                ReDim Preserve pr_coefficient(0 To pr_samplesMax)
            End If
            If pr_samples.Count = 0 Then
                pr_coefficient(0) = pY
            Else
                ' The new weight starts as pY and is divided below by (pX - x_i) for every
                ' existing point.
                pr_coefficient(pr_samples.Count) = pY
                For i = 1 To pr_samples.Count
                    ' Each old weight gains the factor 1/(x_i - pX) for the new point. Example:
                    ' after (0,1) then (1,3), weight 0 becomes 1/(0-1) = -1 and the new weight is
                    ' 3/(1-0) = 3.
                    pr_coefficient(i - 1) = pr_coefficient(i - 1) / (pr_samples(i) - pX)
                    pr_coefficient(pr_samples.Count) = pr_coefficient(pr_samples.Count) / (pX - pr_samples(i))
                Next
            End If
            ' Must come last, because the loop above relies on Count and the indices before the
            ' point is added.
            pr_samples.AddPoint(pX, pY)
        End Sub

        Public Sub New()
            pr_samples = New TeltaVan.Maths.daSamples
        End Sub
    End Class

    Public Class daExtrapolation
        Private pr_samples As TeltaVan.Maths.daSamples

        Private pr_coefficient() As Double


        Public Sub New()

        End Sub

        ''' <summary>
        ''' Accepts only "hyp2", "x2y" and "log" with at least 4 samples, returning "" otherwise.
        ''' The sample set is kept for later calls of the one-argument overloads.
        ''' </summary>
        Public Function GetFunction(ByRef pSamples As TeltaVan.Maths.daSamples, ByVal pFunctionType As String) As String
            If pSamples Is Nothing Then Return ""

            Select Case pFunctionType
                Case "hyp2"
                    If pSamples.Count < 4 Then Return ""
                Case "x2y"
                    If pSamples.Count < 4 Then Return ""
                Case "log"
                    If pSamples.Count < 4 Then Return ""
                Case Else
                    Return ""
            End Select


            pr_samples = pSamples
            Return GetFunction(pFunctionType)
        End Function

        ''' <summary>
        ''' Refits the model on the stored samples each time and returns it as text. Numbers are
        ''' joined with &amp;, so they follow the current culture's formatting.
        ''' </summary>
        Public Function GetFunction(ByVal pFunctionType As String) As String
            Dim res As String = ""
            Dim i As Integer

            If pr_samples Is Nothing Then Return ""

            Dim x0, x1, y0, y1, L0, L1 As Double


            Dim sol As New daSystem

            Select Case pFunctionType
                Case "x2y"
                    If pr_samples.Count < 4 Then Return ""
                    ' Spacing used to pick samples, at least 1; for 11 samples i = 3.
                    i = (pr_samples.Count - 2) \ 3
                    If i < 1 Then i = 1
                    ReDim pr_coefficient(0 To 2)
                    ' Model Y = A/X^2 + B. Multiplying by X^2 gives Y*X^2 = A + B*X^2, so two
                    ' points are enough; here these are sample 5 and sample Count-i (sample 8 for
                    ' 11 samples).
                    x1 = pr_samples(5)
                    y1 = pr_samples.SampleY(5)
                    x0 = pr_samples(pr_samples.Count - i)
                    y0 = pr_samples.SampleY(pr_samples.Count - i)

                    ' Subtracting the two Y*X^2 = A + B*X^2 equations eliminates A and gives B; A
                    ' then follows from the first point.
                    pr_coefficient(1) = (y0 * x0 ^ 2 - y1 * x1 ^ 2) / (x0 ^ 2 - x1 ^ 2)
                    pr_coefficient(0) = y1 * x1 ^ 2 - pr_coefficient(1) * x1 ^ 2
                    res = "Y = " & pr_coefficient(0) & "/X^2 + " & pr_coefficient(1)
                Case "hyp2"
                    If pr_samples.Count < 4 Then Return ""
                    i = (pr_samples.Count - 2) \ 3
                    If i < 1 Then i = 1

                    ' Each of the four rows is built from one sample as x^2y^2, x^2y, xy^2, xy
                    ' with a constant 1 in column 4. For 11 samples the rows use samples 1, 3, 6
                    ' and 10.
                    sol.Dimension = 4

                    sol.Equation(0, 0) = Math.Pow(pr_samples(1), 2) * Math.Pow(pr_samples.SampleY(1), 2)
                    sol.Equation(0, 1) = Math.Pow(pr_samples(1), 2) * pr_samples.SampleY(1)
                    sol.Equation(0, 2) = pr_samples(1) * Math.Pow(pr_samples.SampleY(1), 2)
                    sol.Equation(0, 3) = pr_samples(1) * pr_samples.SampleY(1)
                    sol.Equation(0, 4) = 1

                    sol.Equation(1, 0) = Math.Pow(pr_samples(i), 2) * Math.Pow(pr_samples.SampleY(i), 2)
                    sol.Equation(1, 1) = Math.Pow(pr_samples(i), 2) * pr_samples.SampleY(i)
                    sol.Equation(1, 2) = pr_samples(i) * Math.Pow(pr_samples.SampleY(i), 2)
                    sol.Equation(1, 3) = pr_samples(i) * pr_samples.SampleY(i)
                    sol.Equation(1, 4) = 1

                    i = i * 2
                    sol.Equation(2, 0) = Math.Pow(pr_samples(i), 2) * Math.Pow(pr_samples.SampleY(i), 2)
                    sol.Equation(2, 1) = Math.Pow(pr_samples(i), 2) * pr_samples.SampleY(i)
                    sol.Equation(2, 2) = pr_samples(i) * Math.Pow(pr_samples.SampleY(i), 2)
                    sol.Equation(2, 3) = pr_samples(i) * pr_samples.SampleY(i)
                    sol.Equation(2, 4) = 1

                    i = pr_samples.Count - 1
                    sol.Equation(3, 0) = Math.Pow(pr_samples(i), 2) * Math.Pow(pr_samples.SampleY(i), 2)
                    sol.Equation(3, 1) = Math.Pow(pr_samples(i), 2) * pr_samples.SampleY(i)
                    sol.Equation(3, 2) = pr_samples(i) * Math.Pow(pr_samples.SampleY(i), 2)
                    sol.Equation(3, 3) = pr_samples(i) * pr_samples.SampleY(i)
                    sol.Equation(3, 4) = 1

                    ' The four solved values are written as coefficients of an implicit curve
                    ' equal to 1. If solving throws, the exception is swallowed and "" is
                    ' returned.
                    Try
                        res = sol.Result(0) & "XXYY + " & sol.Result(1) & "XXY + " & sol.Result(2) & "XYY + " & sol.Result(3) & "XY - 1 = 0"
                    Catch ex As Exception

                    End Try

                Case "log"
                    'Y=exp^(B0+B1*X)/(1+B2*X)
                    If pr_samples.Count < 4 Then Return ""
                    ' Uses the spacing Count\3 so that samples i, 2i and 3i stay within range; for
                    ' 12 samples these are 4, 8 and 12.
                    i = (pr_samples.Count) \ 3
                    If i < 1 Then i = 1
                    ReDim pr_coefficient(0 To 2)
                    ' Works on ln Y, so sample Y values must be positive: Math.Log gives -Infinity
                    ' for 0 and NaN for negatives. Rewriting lnY = (B0+B1X)/(1+B2X) as lnY = B0 +
                    ' B1*X - B2*X*lnY makes it linear in B0, B1 and B2, which the three-point
                    ' formulas below solve.
                    x1 = pr_samples(i)
                    y1 = Math.Log(pr_samples.SampleY(i))
                    x0 = pr_samples(2 * i)
                    y0 = Math.Log(pr_samples.SampleY(2 * i))
                    L0 = pr_samples(3 * i)
                    L1 = Math.Log(pr_samples.SampleY(3 * i))
                    'b1=(x1*y1*(l1-y0)+x0*y0*(y1-l1)+L0*l1*(y0-y1))/(x1*x0*(y0-y1)+x1*l0*(y1-l1)+x0*L0*(l1-y0))
                    pr_coefficient(1) = (x1 * y1 * (L1 - y0) + x0 * y0 * (y1 - L1) + L0 * L1 * (y0 - y1)) / (x1 * x0 * (y0 - y1) + x1 * L0 * (y1 - L1) + x0 * L0 * (L1 - y0))
                    'b2=(y0-y1-B1*(x0-x1))/(x1*y1-x0*y0)
                    pr_coefficient(2) = (y0 - y1 - pr_coefficient(1) * (x0 - x1)) / (x1 * y1 - x0 * y0)
                    'b0=y1-b1*x1+b2*x1*y1
                    pr_coefficient(0) = y1 - pr_coefficient(1) * x1 + pr_coefficient(2) * x1 * y1

                    res = "lnY = (" & pr_coefficient(0) & "+" & pr_coefficient(1) & "X)/(1+" & pr_coefficient(2) & "X)"

                ' Reachable only through this one-argument overload, because the two-argument
                ' overloads reject "logold". Model lnY = (1+A*X)/(1+B*X), fitted from sample 10
                ' and sample Count-1.
                Case "logold"
                    If pr_samples.Count < 4 Then Return ""
                    i = (pr_samples.Count - 2) \ 3
                    If i < 1 Then i = 1
                    ReDim pr_coefficient(0 To 2)
                    x1 = pr_samples(10)
                    y1 = Math.Log(pr_samples.SampleY(10))
                    x0 = pr_samples(pr_samples.Count - 1)
                    y0 = Math.Log(pr_samples.SampleY(pr_samples.Count - 1))

                    ' Comes from lnY*(1+B*X) = 1 + A*X written at both points: B is found first,
                    ' then A = (y1*(1+B*x1) - 1)/x1.
                    pr_coefficient(1) = ((y1 - 1) * x0 / x1 - y0 + 1) / ((y0 - y1) * x0)
                    pr_coefficient(0) = (y1 * (1 + x1 * pr_coefficient(1)) - 1) / x1

                    res = "lnY = (1+" & pr_coefficient(0) & "X)/(1+" & pr_coefficient(1) & "X)"


            End Select

            Return res
        End Function

        ''' <summary>
        ''' Same checks as the matching GetFunction overload, but throws instead of returning "". On
        ''' success the samples are stored for later one-argument calls.
        ''' </summary>
        Public Function GetY(ByRef pSamples As TeltaVan.Maths.daSamples, ByVal pFunctionType As String, ByVal pX As Double) As Double
            If pSamples Is Nothing Then Throw New Exception("GetY ::: No samples data")

            Select Case pFunctionType
                Case "hyp2"
                    If pSamples.Count < 4 Then Throw New Exception("GetY ::: No samples data")
                Case "x2y"
                    If pSamples.Count < 4 Then Throw New Exception("GetY ::: No samples data")
                Case "log"
                    If pSamples.Count < 4 Then Throw New Exception("GetY ::: No samples data")
                Case Else
                    Throw New Exception("GetY ::: Function type unknown")
            End Select


            pr_samples = pSamples
            Return GetY(pFunctionType, pX)
        End Function

        ''' <summary>
        ''' Refits the named model on every call, then evaluates it at pX; an unknown type throws.
        ''' </summary>
        Public Function GetY(ByVal pFunctionType As String, ByVal pX As Double) As Double
            Dim i As Integer

            If pr_samples Is Nothing Then Throw New Exception("GetY ::: No samples data")

            Dim sol As New daSystem
            Dim eq As New daEquation2

            Dim x0, x1, y0, y1, L0, L1 As Double
            Select Case pFunctionType
                Case "hyp2"
                    If pr_samples.Count < 4 Then Throw New Exception("GetY ::: No samples data")
                    i = (pr_samples.Count - 2) \ 3
                    If i < 1 Then i = 1

                    sol.Dimension = 4

                    ' Sets up the same four-row system as GetFunction's "hyp2" case.
                    sol.Equation(0, 0) = Math.Pow(pr_samples(1), 2) * Math.Pow(pr_samples.SampleY(1), 2)
                    sol.Equation(0, 1) = Math.Pow(pr_samples(1), 2) * pr_samples.SampleY(1)
                    sol.Equation(0, 2) = pr_samples(1) * Math.Pow(pr_samples.SampleY(1), 2)
                    sol.Equation(0, 3) = pr_samples(1) * pr_samples.SampleY(1)
                    sol.Equation(0, 4) = 1

                    sol.Equation(1, 0) = Math.Pow(pr_samples(i), 2) * Math.Pow(pr_samples.SampleY(i), 2)
                    sol.Equation(1, 1) = Math.Pow(pr_samples(i), 2) * pr_samples.SampleY(i)
                    sol.Equation(1, 2) = pr_samples(i) * Math.Pow(pr_samples.SampleY(i), 2)
                    sol.Equation(1, 3) = pr_samples(i) * pr_samples.SampleY(i)
                    sol.Equation(1, 4) = 1

                    i = i * 2
                    sol.Equation(2, 0) = Math.Pow(pr_samples(i), 2) * Math.Pow(pr_samples.SampleY(i), 2)
                    sol.Equation(2, 1) = Math.Pow(pr_samples(i), 2) * pr_samples.SampleY(i)
                    sol.Equation(2, 2) = pr_samples(i) * Math.Pow(pr_samples.SampleY(i), 2)
                    sol.Equation(2, 3) = pr_samples(i) * pr_samples.SampleY(i)
                    sol.Equation(2, 4) = 1

                    i = pr_samples.Count - 1
                    sol.Equation(3, 0) = Math.Pow(pr_samples(i), 2) * Math.Pow(pr_samples.SampleY(i), 2)
                    sol.Equation(3, 1) = Math.Pow(pr_samples(i), 2) * pr_samples.SampleY(i)
                    sol.Equation(3, 2) = pr_samples(i) * Math.Pow(pr_samples.SampleY(i), 2)
                    sol.Equation(3, 3) = pr_samples(i) * pr_samples.SampleY(i)
                    sol.Equation(3, 4) = 1


                    ' For a fixed X, a*X^2Y^2 + b*X^2Y + c*XY^2 + d*XY - 1 = 0 is a quadratic in Y
                    ' with coefficients (a*X^2 + c*X), (b*X^2 + d*X) and -1.
                    eq.X2Coefficient = sol.Result(0) * pX * pX + sol.Result(2) * pX
                    eq.XCoefficient = sol.Result(1) * pX * pX + sol.Result(3) * pX
                    eq.Coefficient = -1

                    ' X1 and X2 throw when the quadratic has no real root, so that exception
                    ' reaches the caller.
                    x0 = eq.X1
                    x1 = eq.X2

                    ' Of the two roots, the larger one is returned as Y.
                    If x0 > x1 Then
                        Return x0
                    End If
                    Return x1
                Case "x2y"
                    If pr_samples.Count < 4 Then Return ""
                    i = (pr_samples.Count - 2) \ 3
                    If i < 1 Then i = 1
                    ReDim pr_coefficient(0 To 2)
                    x1 = pr_samples(5)
                    y1 = pr_samples.SampleY(5)
                    x0 = pr_samples(pr_samples.Count - i)
                    y0 = pr_samples.SampleY(pr_samples.Count - i)

                    pr_coefficient(1) = (y0 * x0 ^ 2 - y1 * x1 ^ 2) / (x0 ^ 2 - x1 ^ 2)
                    pr_coefficient(0) = y1 * x1 ^ 2 - pr_coefficient(1) * x1 ^ 2
                    ' Evaluates A/pX^2 + B; pX = 0 divides by zero and gives an infinite or NaN
                    ' result rather than an exception.
                    Return pr_coefficient(0) / Math.Pow(pX, 2) + pr_coefficient(1)

                Case "log"
                    'Y=exp^(B0+B1*X)/(1+B2*X)
                    If pr_samples.Count < 4 Then Return ""
                    i = (pr_samples.Count) \ 3
                    If i < 1 Then i = 1
                    ReDim pr_coefficient(0 To 2)
                    x1 = pr_samples(i)
                    y1 = Math.Log(pr_samples.SampleY(i))
                    x0 = pr_samples(2 * i)
                    y0 = Math.Log(pr_samples.SampleY(2 * i))
                    L0 = pr_samples(3 * i)
                    L1 = Math.Log(pr_samples.SampleY(3 * i))
                    'b1=(x1*y1*(l1-y0)+x0*y0*(y1-l1)+L0*l1*(y0-y1))/(x1*x0*(y0-y1)+x1*l0*(y1-l1)+x0*L0*(l1-y0))
                    pr_coefficient(1) = (x1 * y1 * (L1 - y0) + x0 * y0 * (y1 - L1) + L0 * L1 * (y0 - y1)) / (x1 * x0 * (y0 - y1) + x1 * L0 * (y1 - L1) + x0 * L0 * (L1 - y0))
                    'b2=(y0-y1-B1*(x0-x1))/(x1*y1-x0*y0)
                    pr_coefficient(2) = (y0 - y1 - pr_coefficient(1) * (x0 - x1)) / (x1 * y1 - x0 * y0)
                    'b0=y1-b1*x1+b2*x1*y1
                    pr_coefficient(0) = y1 - pr_coefficient(1) * x1 + pr_coefficient(2) * x1 * y1

                    ' Converts back from ln Y with Math.Exp. For 3 samples or fewer the check
                    ' above has already thrown in the two-argument overload.
                    Return Math.Exp((pr_coefficient(0) + pr_coefficient(1) * pX) / (1 + pr_coefficient(2) * pX))

                Case "logold"
                    If pr_samples.Count < 4 Then Return ""
                    i = (pr_samples.Count - 2) \ 3
                    If i < 1 Then i = 1
                    ReDim pr_coefficient(0 To 2)
                    x1 = pr_samples(10)
                    y1 = Math.Log(pr_samples.SampleY(10))
                    x0 = pr_samples(pr_samples.Count - 1)
                    y0 = Math.Log(pr_samples.SampleY(pr_samples.Count - 1))

                    pr_coefficient(1) = ((y1 - 1) * x0 / x1 - y0 + 1) / ((y0 - y1) * x0)
                    pr_coefficient(0) = (y1 * (1 + x1 * pr_coefficient(1)) - 1) / x1

                    ' Evaluates exp((1 + A*pX)/(1 + B*pX)) with A and B as fitted just above.
                    Return Math.Exp((1 + pr_coefficient(0) * pX) / (1 + pr_coefficient(1) * pX))

                Case Else
                    Throw New Exception("GetY ::: Function type unknown")

            End Select
        End Function
    End Class

    ''' <summary>
    ''' Holds the coefficients a, b and c of a*x^2 + b*x + c = 0 and exposes its two real roots.
    ''' </summary>
    Public Class daEquation2
        Private pr_X2Coef, pr_XCoef, pr_coef As Double

        Public Property X2Coefficient() As Double
            Get
                Return pr_X2Coef
            End Get
            Set(ByVal value As Double)
                pr_X2Coef = value
            End Set
        End Property

        Public Property XCoefficient() As Double
            Get
                Return pr_XCoef
            End Get
            Set(ByVal value As Double)
                pr_XCoef = value
            End Set
        End Property

        Public Property Coefficient() As Double
            Get
                Return pr_coef
            End Get
            Set(ByVal value As Double)
                pr_coef = value
            End Set
        End Property
        ''' <summary>
        ''' Root with minus the square root of the discriminant. Example: a=1, b=-3, c=2 gives
        ''' delta=1 and X1=(3-1)/2=1, while X2 gives 2.
        ''' </summary>
        Public ReadOnly Property X1() As Double
            Get
                Dim delta, res As Double
                Try
                    delta = Math.Pow(pr_XCoef, 2) - 4 * pr_X2Coef * pr_coef
                    If delta >= 0 Then
                        res = (-pr_XCoef - Math.Sqrt(delta)) / (2 * pr_X2Coef)
                        Return res
                    End If
                Catch ex As Exception
                    Throw New Exception("X1 ::: Catched Error ::: X2 coef " & pr_X2Coef & " X coef " & pr_XCoef & " coef " & pr_coef & " Delta " & delta & " ::: ", ex)
                End Try
                ' Reached only when delta < 0; the message carries all coefficients and delta.
                Throw New Exception("X1 ::: Delta < 0 ::: X2 coef " & pr_X2Coef & " X coef " & pr_XCoef & " coef " & pr_coef & " Delta " & delta)
            End Get
        End Property
        Public ReadOnly Property X2() As Double
            Get
                Dim delta, res As Double
                Try
                    delta = Math.Pow(pr_XCoef, 2) - 4 * pr_X2Coef * pr_coef
                    If delta >= 0 Then
                        res = (-pr_XCoef + Math.Sqrt(delta)) / (2 * pr_X2Coef)
                        Return res
                    End If
                Catch ex As Exception
                    Throw New Exception("X2 ::: Catched Error ::: X2 coef " & pr_X2Coef & " X coef " & pr_XCoef & " coef " & pr_coef & " Delta " & delta & " ::: ", ex)
                End Try
                Throw New Exception("X2 ::: Delta < 0 ::: X2 coef " & pr_X2Coef & " X coef " & pr_XCoef & " coef " & pr_coef & " Delta " & delta)
            End Get
        End Property

    End Class


    ''' <summary>
    ''' Sweeps a coefficient vector across a grid of 10 steps per coefficient, around starting
    ''' values and then around refined centres.
    ''' </summary>
    Public Class daCoefficientAdjust
        Private pr_percentage As Double
        ''' <summary>
        ''' Per coefficient: step size, lower and upper bounds, and whether it is held fixed
        ''' (pr_stop True) instead of swept.
        ''' </summary>
        Private pr_steps(), pr_mins(), pr_maxs() As Double
        Private pr_stop() As Boolean
        Private pr_end As Boolean
        Private pr_coefficients() As Double

        Public Function IsEnd() As Boolean
            Return pr_end
        End Function

        ''' <summary>
        ''' Recentres each coefficient on the given value with a window of three old steps on either
        ''' side, floored at 0, and a new step of one tenth of that window.
        ''' </summary>
        Public Function NextLevel(ByVal pCoefficients() As Double) As Boolean
            Dim i As Integer

            ' Throws when the given array is Nothing or its length differs from the one used at
            ' construction.
            If pCoefficients Is Nothing OrElse pCoefficients.Length <> pr_coefficients.Length Then Throw New Exception("Parameters error")

            pr_end = True
            For i = 0 To pCoefficients.Length - 1
                pr_mins(i) = pCoefficients(i) - pr_steps(i) * 3
                If pr_mins(i) < 0 Then pr_mins(i) = 0
                pr_maxs(i) = pCoefficients(i) + pr_steps(i) * 3
                ' A coefficient is held at the given value when its old step is not larger than
                ' the new one, when its window is empty, or when the step falls below 1/10000 of
                ' its magnitude.
                If pr_steps(i) >= (pr_maxs(i) - pr_mins(i)) / 10 Then
                    pr_stop(i) = True
                    pr_coefficients(i) = pCoefficients(i)
                Else
                    pr_steps(i) = (pr_maxs(i) - pr_mins(i)) / 10
                    If pr_mins(i) >= pr_maxs(i) OrElse pr_steps(i) < Math.Abs(pCoefficients(i)) / 10000 Then
                        pr_stop(i) = True
                        pr_coefficients(i) = pCoefficients(i)
                    Else
                        pr_stop(i) = False
                        pr_end = False
                        pr_coefficients(i) = pr_mins(i)
                    End If
                End If
            Next
            ' True when at least one coefficient will still be swept; pr_end then lets
            ' GetNextCoefficients run again.
            Return Not pr_end
        End Function

        ''' <summary>
        ''' Works like an odometer. It copies the current combination out, then advances the first
        ''' swept coefficient; one that passes its maximum resets to its minimum and carries into
        ''' the next swept coefficient.
        ''' </summary>
        Public Function GetNextCoefficients(ByRef poutCoefficients() As Double) As Boolean
            Dim i As Short
            Dim j As Integer

            ' The output array must match the coefficient count. Nothing is produced once every
            ' coefficient is held fixed.
            If poutCoefficients.Length <> pr_coefficients.Length OrElse pr_end Then Return False

            For i = 0 To pr_coefficients.Length - 1
                poutCoefficients(i) = pr_coefficients(i)
                If pr_stop(i) = False Then
                    pr_coefficients(i) += pr_steps(i)
                    ' No carry is needed, so the loop stops here; i marks the last coefficient
                    ' already copied.
                    If pr_coefficients(i) <= pr_maxs(i) Then Exit For
                    pr_coefficients(i) = pr_mins(i)
                End If
            Next

            ' The carry ran past the last coefficient, meaning the sweep has wrapped around. The
            ' combination has still been written out, but False is returned.
            If i >= pr_coefficients.Length Then Return False
            ' Coefficients after the one that was advanced are unchanged and still have to be
            ' copied out.
            For j = i + 1 To pr_coefficients.Length - 1
                poutCoefficients(j) = pr_coefficients(j)
            Next

            Return True
        End Function

        ''' <summary>
        ''' Needs a non-empty array and a positive percentage; otherwise it throws.
        ''' </summary>
        Public Sub New(ByVal pCoefficients() As Double, ByVal pPercentage As Double)
            Dim i As Integer
            If pCoefficients Is Nothing OrElse pCoefficients.Length = 0 OrElse pPercentage <= 0 Then Throw New Exception("Parameters error")

            pr_percentage = pPercentage

            ReDim pr_steps(0 To pCoefficients.Length - 1)
            ReDim pr_mins(0 To pCoefficients.Length - 1)
            ReDim pr_maxs(0 To pCoefficients.Length - 1)
            ReDim pr_stop(0 To pCoefficients.Length - 1)
            pr_end = True

            ReDim pr_coefficients(0 To pCoefficients.Length - 1)
            For i = 0 To pCoefficients.Length - 1
                ' Example: coefficient 50 with 10 percent gives a range of 45 to 55 with step 1,
                ' so it is swept starting from 45. A lower bound below 0 is raised to 0.
                pr_mins(i) = pCoefficients(i) - Math.Abs(pCoefficients(i)) * pr_percentage / 100
                If pr_mins(i) < 0 Then pr_mins(i) = 0
                pr_maxs(i) = pCoefficients(i) + Math.Abs(pCoefficients(i)) * pr_percentage / 100
                pr_steps(i) = (pr_maxs(i) - pr_mins(i)) / 10
                ' A step under 1/10000 of the coefficient's magnitude keeps it fixed at its
                ' starting value. If every coefficient is fixed, pr_end stays True.
                If pr_steps(i) < Math.Abs(pCoefficients(i)) / 10000 Then
                    pr_stop(i) = True
                    pr_coefficients(i) = pCoefficients(i)
                Else
                    pr_stop(i) = False
                    pr_end = False
                    pr_coefficients(i) = pr_mins(i)
                End If
            Next
        End Sub
    End Class
End Namespace
