Imports System.Globalization
Imports System.Drawing
Imports GalviNor.Util
Imports GalviNor.Util.Mathemathics

Public Class NumbersTests

    <Fact>
    Public Sub ValidatesAndFormatsNumbers()
        Assert.True(IsValidNumber(12.5D))
        Assert.False(IsValidNumber(Decimal.MaxValue))
        Assert.False(IsValidNumber(Double.NaN))
        Assert.False(AreValidNumbers(1D, Decimal.MinValue))

        Assert.Equal("1,234.6", UtilModule.FormatNumber(1234.56D, 1, CultureInfo.InvariantCulture))
        Assert.Equal("---", UtilModule.FormatNumber(Decimal.MaxValue))
        Assert.Equal("0", UtilModule.FormatNumber(-0.04D))
        Assert.Equal(-1D, UtilModule.Parse("abc", -1D))
        ' AreNotNothing holds only when every object is set.
        Assert.True(UtilModule.AreNotNothing(1D, "a"))
        Assert.False(UtilModule.AreNotNothing(1D, Nothing))
    End Sub

    <Fact>
    Public Sub ComputesOnKnownValues()
        Assert.Equal(15.0, LinearInterpolation(New PointF(1, 10), New PointF(3, 20), 2))
        Assert.Equal(CDbl(Decimal.MaxValue), LinearInterpolation(New PointF(1, 10), New PointF(1, 20), 2))

        ' Hot 90 -> 50, cold 20 -> 40: end differences 50 and 30, LMTD = 20 / ln(5 / 3).
        Assert.Equal(39.152, CDbl(LMTD(90D, 50D, 20D, 40D)), 3)
        ' Crossed temperatures have no counter-current LMTD.
        Assert.Equal(Decimal.MaxValue, LMTD(30D, 50D, 20D, 40D))

        ' Floor keeps the given number of decimals.
        Assert.Equal(1.23D, Floor(1.237D, 2))
    End Sub

    <Fact>
    Public Sub SolvesWithNewton()
        Dim f As SingleVariableFunction = Function(x, p) x * x - p(0)
        Dim d As SingleVariableFunction = Function(x, p) 2 * x
        Dim root As Decimal = SolveWithNewton(f, d, 1D, 0D, 10D, 2D)
        Assert.Equal(Math.Sqrt(2), CDbl(root), 8)
        ' Newton with an Armijo line search, from the same start.
        Assert.Equal(Math.Sqrt(2), CDbl(NewtonArmijo(f, d, 1D, 2D)), 8)
    End Sub

End Class
