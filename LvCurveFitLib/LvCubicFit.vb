' Fits a cubic polynomial to all the stored points by building a design matrix with one row per
' point and solving it against the y values. It then stores the four coefficients in _k so that
' LvPolyFit.y can evaluate them. The constructors set _order to 3, which makes y use its cubic
' branch.
Imports MathNet.Numerics
Imports MathNet.Numerics.LinearAlgebra
Public Class LvCubicFit
    Inherits LvPolyFit
    Public Overrides Sub Fit()
        Const POLY_ORDER As UInt16 = 3
        Dim u(POLY_ORDER - 1) As Double
        Dim numPoints As UInt16 = _x.Length
        Dim result As Polynomial
        Dim x_squeezed(numPoints - 1) As Double
        Dim y_squeezed(numPoints - 1) As Double
        Dim index As UInt16
        Dim index1 As Int16
        For index = 0 To x_squeezed.Length - 1
            x_squeezed(index) = _x(index)
            y_squeezed(index) = _y(index)
        Next

        Dim inputs()() As Double
        inputs = Matrix.CreateMatrixData(numPoints, POLY_ORDER + 1)

        ' Each row is [x^3, x^2, x, 1], built from the last column backwards by multiplying by x;
        ' for x = 2 the row is 8, 4, 2, 1.
        For index = 0 To numPoints - 1
            inputs(index)(POLY_ORDER) = 1.0R
            For index1 = POLY_ORDER - 1 To 0 Step -1
                inputs(index)(index1) = inputs(index)(index1 + 1) * x_squeezed(index)
            Next
        Next

        Try
            Dim beta As Matrix
            Dim xMatrix As Matrix
            Dim yMatrix As Matrix
            Dim coeffIndex As Int16

            yMatrix = New Matrix(y_squeezed, y_squeezed.Length)
            xMatrix = New Matrix(inputs)
            beta = xMatrix.Solve(yMatrix)
            u = beta.GetColumnVector(0)
            ' beta comes back in column order, highest power first; reversing it puts the constant
            ' first so that index i holds the coefficient of x^i, as _k expects.
            System.Array.Reverse(u)
            result = New Polynomial(u)

            For coeffIndex = result.Order To 0 Step -1
                _k(coeffIndex) = result(coeffIndex)

            Next


            _isFitted = True
        Catch ex As Exception
            ' Any failure in the solve is reported only by leaving _isFitted False, not raised to
            ' the caller.
            _isFitted = False
        End Try
    End Sub

    Sub New(ByVal x() As Double, ByVal y() As Double, ByVal sensorCapacity As Double)
        MyBase.New(x, y, sensorCapacity)
        _order = 3
    End Sub

    Sub New(ByVal x As List(Of Double), ByVal y As List(Of Double), ByVal sensorCapacity As Double)
        MyBase.New(x, y, sensorCapacity)
        _order = 3
    End Sub

    Public Overrides ReadOnly Property FitMethod() As Enum_FIT_TYPE
        Get
            Return Enum_FIT_TYPE.Cubic
        End Get
    End Property

End Class
