''' <summary>
''' Joins the stored points with straight segments using the linear spline from MathNet.Numerics,
''' treating every point as a single curve. Fit builds the interpolator and y evaluates it, so Fit
''' must succeed before y is called.
''' </summary>
Public Class LvPwl1Way
    Inherits LvCurveFit

    Private _im As MathNet.Numerics.Interpolation.IInterpolationMethod
    Protected _xv As List(Of Double)
    Private _yv As List(Of Double)

    'Cloning points from array
    Sub New(ByVal x() As Double, ByVal y() As Double, ByVal sensorCapacity As Double)
        MyBase.New(x, y, sensorCapacity)
        Dim index As UInt16
        _xv = New List(Of Double)
        _yv = New List(Of Double)
        For index = 0 To x.Length - 1
            _xv.Add(x(index))
            _yv.Add(y(index))
        Next
    End Sub

    'New Points Class
    Sub New(ByVal x As List(Of Double), ByVal y As List(Of Double), ByVal sensorCapacity As Double)
        MyBase.New(x, y, sensorCapacity)
        ' The caller's lists are kept, not copied, so later changes to them reach the next Fit.
        _xv = x
        _yv = y
    End Sub
    Public Overrides Sub Fit()
        ' At least four points are required, as for the spline fits.
        If _xv.Count < 4 Then
            _isFitted = False
            Return
        End If
        Try
            _im = MathNet.Numerics.Interpolation.Interpolation.CreateLinearSpline(_xv, _yv)
            _isFitted = True
        Catch ex As Exception
            MsgBox(ex.Message)
            _isFitted = False
        End Try

    End Sub

    Public Overrides ReadOnly Property FitMethod() As Enum_FIT_TYPE
        Get
            Return Enum_FIT_TYPE.Pwl
        End Get
    End Property

    Public Overrides Function RSquared() As Double
        ' The segments pass through every point, so the fit is reported as perfect.
        Return 1.0R
    End Function

    Public Overrides Function y(ByVal x As Double) As Double
        Return _im.Interpolate(x)
    End Function
End Class
