''' <summary>
''' Checks the LvCurveFitLib fits against points taken from known curves, so every expected
''' coefficient and value can be worked by hand. Polynomial fits must give back their source
''' coefficients and report errors as percent of the capacity passed as the third constructor
''' argument. They must also stay unfitted when given too few points. Two-way fits take rising then
''' falling data and are read through an Enum_CurveToUse branch, while piecewise-linear and spline
''' fits are checked by interpolating between points. The last test pins which exceptions bad input
''' raises.
''' </summary>
Public Class PolynomialFitTests

    Private Shared ReadOnly X() As Double = {0, 1, 2, 3, 4, 5, 6}

    Private Shared Function Points(ByVal f As Func(Of Double, Double)) As Double()
        Return Array.ConvertAll(X, Function(v) f(v))
    End Function

    <Fact>
    Public Sub LinearFitGivesBackTheLineItWasTakenFrom()
        Dim fit As New LvLinearFit(X, Points(Function(v) 3 + 2 * v), 100)
        fit.Fit()
        Assert.True(fit.IsFitted)
        Assert.Equal(3.0, fit.Coeff(0), 9)
        Assert.Equal(2.0, fit.Coeff(1), 9)
        Assert.Equal(1.0, fit.RSquared(), 9)
        Assert.Equal(0.0, fit.FullScaleErrorPercent, 9)
        ' One-way data has no return to zero, and the fit reports -9999 for it.
        Assert.Equal(-9999.0, fit.ZeroReturnErrorPercent)
    End Sub

    <Fact>
    Public Sub QuadraticFitGivesBackTheParabolaItWasTakenFrom()
        Dim fit As New LvQuadraticFit(X, Points(Function(v) 1 - 2 * v + 0.5 * v * v), 100)
        fit.Fit()
        Assert.True(fit.IsFitted)
        Assert.Equal(1.0, fit.Coeff(0), 9)
        Assert.Equal(-2.0, fit.Coeff(1), 9)
        Assert.Equal(0.5, fit.Coeff(2), 9)
        ' The fitted parabola at 2.5 gives 1 - 5 + 3.125 = -0.875.
        Assert.Equal(1.0 - 2 * 2.5 + 0.5 * 6.25, fit.y(2.5), 9)
    End Sub

    <Fact>
    Public Sub CubicFitGivesBackTheCubicItWasTakenFrom()
        Dim fit As New LvCubicFit(X, Points(Function(v) 2 + 0.5 * v - 0.1 * v * v + 0.01 * v * v * v), 100)
        fit.Fit()
        Assert.True(fit.IsFitted)
        Assert.Equal(2.0, fit.Coeff(0), 9)
        Assert.Equal(0.5, fit.Coeff(1), 9)
        Assert.Equal(-0.1, fit.Coeff(2), 9)
        Assert.Equal(0.01, fit.Coeff(3), 9)
    End Sub

    <Fact>
    Public Sub CubicFitWithTooFewPointsStaysUnfitted()
        ' Three points cannot fix a cubic's four coefficients.
        Dim fit As New LvCubicFit({0.0, 1, 2}, {0.0, 1, 8}, 100)
        fit.Fit()
        Assert.False(fit.IsFitted)
    End Sub

    <Fact>
    Public Sub ErrorFiguresArePercentOfCapacity()
        ' The best line through (0,0) (1,1) (2,1) (3,0) is y = 0.5: every residual is 0.5.
        Dim fit As New LvLinearFit({0.0, 1, 2, 3}, {0.0, 1, 1, 0}, 10)
        fit.Fit()
        Assert.Equal(0.5, fit.Coeff(0), 9)
        Assert.Equal(0.0, fit.Coeff(1), 9)
        ' Each 0.5 residual over capacity 10 is 5 percent; the flat line at the mean explains none
        ' of the spread, so R squared is 0.
        Assert.Equal(5.0, fit.FullScaleErrorPercent, 9)
        Assert.Equal(0.0, fit.RSquared(), 9)
    End Sub

    <Fact>
    Public Sub ZeroReturnErrorComparesFirstAndLastResidualOfTwoWayData()
        Dim fit As New LvLinearFit({0.0, 1, 2, 1, 0}, {0.0, 1, 2, 1.2, 0.2}, 10)
        fit.Fit()
        Assert.False(fit.IsOneWayLoad)
        ' Both ends sit at x = 0 with y 0 and 0.2, so their residuals differ by 0.2 whatever the
        ' line, and 0.2 of 10 is 2 percent.
        Assert.Equal(2.0, fit.ZeroReturnErrorPercent, 9)
    End Sub

    <Fact>
    Public Sub XTareSetsYTareFromTheFit()
        Dim fit As New LvLinearFit(X, Points(Function(v) 3 + 2 * v), 100)
        fit.Fit()
        fit.XTare = 5
        ' 3 + 2 * 5 = 13.
        Assert.Equal(13.0, fit.YTare, 9)
    End Sub
End Class

Public Class TwoWayFitTests

    ' Up: y = x + 0.1x^3; down: y = 1.8x - 0.2x^2 + 0.1x^3; both meet at the top point x = 4.
    Private Shared ReadOnly X2() As Double = {0, 1, 2, 3, 4, 3, 2, 1, 0}

    Private Shared Function Y2() As Double()
        Dim y(X2.Length - 1) As Double
        For i As Integer = 0 To X2.Length - 1
            Dim v As Double = X2(i)
            y(i) = If(i <= 4, v + 0.1 * v ^ 3, 1.8 * v - 0.2 * v ^ 2 + 0.1 * v ^ 3)
        Next
        Return y
    End Function

    <Fact>
    Public Sub Cubic2WayFitsEachBranch()
        Dim fit As New LvCubic2WayFit(X2, Y2(), 100)
        fit.Fit()
        Assert.True(fit.IsFitted)
        ' Up at x = 2: 2 + 0.8 = 2.8; down: 3.6 - 0.8 + 0.8 = 3.6.
        Assert.Equal(2.8, fit.y(2, LvCubic2WayFit.Enum_CurveToUse.XGoingUp), 9)
        Assert.Equal(3.6, fit.y(2, LvCubic2WayFit.Enum_CurveToUse.XComingDown), 9)
        ' Without a branch the two-way y throws.
        Assert.Throws(Of NotImplementedException)(Function() fit.y(2))
    End Sub

    <Fact>
    Public Sub Cubic2WayStaysUnfittedWhenABranchHasFewerThanFourPoints()
        ' The down side holds only 4, 3 and 2, three points.
        Dim shortDown As New LvCubic2WayFit({0.0, 1, 2, 3, 4, 3, 2}, {0.0, 1, 2, 3, 4, 3, 2}, 100)
        shortDown.Fit()
        Assert.False(shortDown.IsFitted)
        Dim oneWay As New LvCubic2WayFit({0.0, 1, 2, 3, 4}, {0.0, 1, 2, 3, 4}, 100)
        oneWay.Fit()
        Assert.False(oneWay.IsFitted)
    End Sub

    <Fact>
    Public Sub Pwl1WayInterpolatesBetweenPoints()
        Dim fit As New LvPwl1Way({0.0, 10, 20, 30}, {0.0, 5, 20, 30}, 100)
        fit.Fit()
        Assert.True(fit.IsFitted)
        ' 15 is halfway from (10, 5) to (20, 20), giving 12.5.
        Assert.Equal(12.5, fit.y(15), 9)
        Assert.Equal(25.0, fit.y(25), 9)
    End Sub

    <Fact>
    Public Sub Pwl2WayUsesTheUpOrDownBranch()
        Dim fit As New LvPwl2Way({0.0, 10, 20, 30, 20, 10, 0}, {0.0, 10, 20, 30, 22, 12, 2}, 100)
        fit.Fit()
        Assert.True(fit.IsFitted)
        Assert.Equal(15.0, fit.y(15, LvPwl2Way.Enum_CurveToUse.XGoingUp), 9)
        ' The down points (20, 22) and (10, 12) give 17 halfway.
        Assert.Equal(17.0, fit.y(15, LvPwl2Way.Enum_CurveToUse.XComingDown), 9)
    End Sub

    <Fact>
    Public Sub PwlWithOffsetTareShiftsTheCurveToTheTareCounts()
        Dim fit As New LvPwlWithOffset({0.0, 10, 20, 30}, {0.0, 10, 20, 30}, 100)
        fit.Fit()
        ' Tare at 5 shifts the line so that 5 reads 0 and 15 reads 10.
        fit.Tare(5)
        Assert.Equal(10.0, fit.y(15), 9)
        Assert.Equal(0.0, fit.y(5), 9)
    End Sub

    <Fact>
    Public Sub CubicSpline1WayPassesThroughThePoints()
        Dim fit As New LvCubicSpline1Way({0.0, 1, 2, 3, 4}, {1.0, 4, 7, 10, 13}, 100)
        fit.Fit()
        Assert.True(fit.IsFitted)
        ' The points lie on y = 1 + 3x, so the spline gives 8.5 at 2.5.
        Assert.Equal(8.5, fit.y(2.5), 9)
        Assert.Equal(10.0, fit.y(3), 9)
    End Sub

    <Fact>
    Public Sub CubicSpline2WayUsesTheUpOrDownBranch()
        Dim fit As New LvCubicSpline2Way({0.0, 1, 2, 3, 2, 1, 0}, {0.0, 2, 4, 6, 5, 4, 3}, 100)
        fit.Fit()
        Assert.True(fit.IsFitted)
        Assert.Equal(3.0, fit.y(1.5, LvCubicSpline2Way.Enum_CurveToUse.XGoingUp), 9)
        ' The up branch is y = 2x; the down points (2, 5) and (1, 4) give 4.5 at 1.5.
        Assert.Equal(4.5, fit.y(1.5, LvCubicSpline2Way.Enum_CurveToUse.XComingDown), 9)
    End Sub

    <Fact>
    Public Sub BadInputIsRefused()
        Assert.Throws(Of ArgumentException)(Function() New LvLinearFit({1.0, 2}, {1.0}, 1))
        Assert.Throws(Of ArgumentException)(Function() New LvPwl1Way(New List(Of Double) From {1.0}, New List(Of Double), 1))
        ' Rising-only data is refused by the two-way fits with a plain Exception, not
        ' ArgumentException.
        Dim ex = Assert.Throws(Of Exception)(Function() New LvPwl2Way({0.0, 1, 2, 3}, {0.0, 1, 2, 3}, 1))
        Assert.Equal("Loading is not 2 way", ex.Message)
        Assert.Throws(Of Exception)(Function() New LvCubicSpline2Way({0.0, 1, 2, 3}, {0.0, 1, 2, 3}, 1))
    End Sub
End Class
