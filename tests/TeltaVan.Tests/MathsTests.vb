Imports Xunit
Imports TeltaVan.Maths

Public Class MathsTests

    <Fact>
    Public Sub LinearRegressionOnKnownLine()
        Dim s As New daSamples
        For x As Integer = 1 To 5
            s.AddPoint(x, 3 * x + 1)
        Next
        Dim r As New daLinearRegression
        Assert.True(r.Calculate(s, 1, 5))
        Assert.Equal(3.0, r.Coefficient, 9)
        Assert.Equal(1.0, r.Offset, 9)
        Assert.Equal(3.0, r.MediaX, 9)

        ' A range past the samples is refused.
        Assert.False(r.Calculate(s, 2, 6))
        Assert.Throws(Of Exception)(Function() r.Offset)
    End Sub

    <Fact>
    Public Sub LogExtrapolationFindsTheCurveAndItsLimit()
        ' lnY = (a + bX)/(1 + cX) with a = 5, b = 0.4, c = 0.1: Y falls from e^5 towards e^4.
        Dim s As New daSamples
        For x As Integer = 1 To 20
            s.AddPoint(x, Math.Exp((5 + 0.4 * x) / (1 + 0.1 * x)))
        Next
        Dim f As New daLogExtrapolation
        f.CalculateCoefficients(s)
        Assert.True(f.FunctionValidated)
        Assert.Equal(Math.Exp(4), f.GetLimit(), 6)
        Assert.Equal(Math.Exp((5 + 0.4 * 40) / (1 + 0.1 * 40)), f.GetY(40), 6)

        ' Too few samples give no function.
        Dim few As New daSamples
        few.AddPoint(1, 10)
        few.AddPoint(2, 9)
        f.CalculateCoefficients(few)
        Assert.False(f.FunctionValidated)
    End Sub

    <Fact>
    Public Sub InterpolationPassesThroughItsPoints()
        Dim i As New daInterpolation
        i.AddPoint(1, 2)
        i.AddPoint(3, 8)
        Assert.Equal(5.0, i.GetPolynomialFunctionY(2), 9)
        i.AddPoint(4, 17)
        ' The parabola through (1,2), (3,8), (4,17) is y = 2x^2 - 5x + 5.
        Assert.Equal(3.0, i.GetPolynomialFunctionY(2), 9)
        Assert.Equal(8.0, i.GetPolynomialFunctionY(3), 9)
    End Sub

End Class
