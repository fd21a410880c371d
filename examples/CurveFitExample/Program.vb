' Example: fits counts read at known loads with LvCurveFitLib and prints the coefficients.
Module Program
    Sub Main()
        Dim counts() As Double = {1021, 5230, 9468, 13731, 18020, 22334}
        Dim loads() As Double = {0, 100, 200, 300, 400, 500}
        Dim fits() As LvPolyFit = {New LvLinearFit(counts, loads, 500), New LvQuadraticFit(counts, loads, 500), New LvCubicFit(counts, loads, 500)}
        For Each fit As LvPolyFit In fits
            ' Fit must run before Coeff, RSquared and FullScaleErrorPercent are read, because
            ' those report its result.
            fit.Fit()
            ' The same format prints Coeff(0) to Coeff(3) for every fit, so the linear and
            ' quadratic lines also show higher powers.
            Console.WriteLine("{0,-10} k0={1:E6} k1={2:E6} k2={3:E6} k3={4:E6} r^2={5:F8} error={6:F3}%",
                              fit.FitMethod, fit.Coeff(0), fit.Coeff(1), fit.Coeff(2), fit.Coeff(3), fit.RSquared(), fit.FullScaleErrorPercent)
        Next
    End Sub
End Module
