''' <summary>
''' Interpolates data that is loaded and then unloaded with two natural cubic splines. One spline
''' runs through the points up to the turning point in _topIndex and the other through the points
''' from it to the end. The constructors reject one-way data and split the points into the up and
''' down lists at once. Fit then builds one spline per list, and callers evaluate through the
''' direction overload of y, because the single-argument y always throws.
''' </summary>
Public Class LvCubicSpline2Way
    Inherits LvCurveFit

    Private _imUpOnly As MathNet.Numerics.Interpolation.IInterpolationMethod
    Private _imDownOnly As MathNet.Numerics.Interpolation.IInterpolationMethod
    Private _xUpOnly As List(Of Double)
    Private _xDownOnly As List(Of Double)
    Private _yUpOnly As List(Of Double)
    Private _yDownOnly As List(Of Double)


    Sub New(ByVal x() As Double, ByVal y() As Double, ByVal sensorCapacity As Double)
        MyBase.New(x, y, sensorCapacity)
        ' The lists must exist before PartitionUpAndDown fills them; a one-way data set throws
        ' after the base constructor has run, so no object is returned.
        _xUpOnly = New List(Of Double)
        _xDownOnly = New List(Of Double)
        _yUpOnly = New List(Of Double)
        _yDownOnly = New List(Of Double)
        If IsOneWayLoad Then Throw New Exception("Loading is not 2 way")
        PartitionUpAndDown()
    End Sub

    Sub New(ByVal x As List(Of Double), ByVal y As List(Of Double), ByVal sensorCapacity As Double)
        MyBase.New(x, y, sensorCapacity)
        _xUpOnly = New List(Of Double)
        _xDownOnly = New List(Of Double)
        _yUpOnly = New List(Of Double)
        _yDownOnly = New List(Of Double)
        If IsOneWayLoad Then Throw New Exception("Loading is not 2 way")
        PartitionUpAndDown()
    End Sub
    Private Sub PartitionUpAndDown()
        Dim index As UInt16
        For index = 0 To _topIndex
            _xUpOnly.Add(_x(index))
            _yUpOnly.Add(_y(index))
        Next
        ' Starting again at _topIndex puts the turning point in both lists; for example, x =
        ' 0,5,10,15,10,5,0 gives _topIndex 3, up 0,5,10,15 and down 15,10,5,0.
        For index = _topIndex To _x.Length - 1
            _xDownOnly.Add(_x(index))
            _yDownOnly.Add(_y(index))
        Next

    End Sub
    Public Overrides Sub Fit()
        ' Each spline needs at least four points, so at least seven points are needed in total, as
        ' in the example above.
        If _xUpOnly.Count < 4 Or _xDownOnly.Count < 4 Then
            _isFitted = False
            Return
        End If

        Try
            'Uses interpolation methodolgy, doesn't take sensorcacpity into account 22 summer
            _imUpOnly = MathNet.Numerics.Interpolation.Interpolation.CreateNaturalCubicSpline(_xUpOnly, _yUpOnly)
            _imDownOnly = MathNet.Numerics.Interpolation.Interpolation.CreateNaturalCubicSpline(_xDownOnly, _yDownOnly)
            _isFitted = True
        Catch ex As Exception
            MsgBox(ex.Message)
            _isFitted = False
        End Try
    End Sub


    Public Overrides ReadOnly Property FitMethod() As Enum_FIT_TYPE
        Get
            Return Enum_FIT_TYPE.CubicSpline2Way
        End Get
    End Property

    Public Overrides Function RSquared() As Double
        ' Both splines pass through their own points, so the fit is reported as perfect.
        Return 1.0R
    End Function

    Public Overrides Function y(ByVal x As Double) As Double
        Throw New NotImplementedException("Must call special function for Pwl2Way Fit Specifying which curve to use")
    End Function
    ''' <summary>
    ''' Any direction other than XGoingUp uses the unloading curve. Before Fit, or on any error, a
    ''' message is shown and the error goes on to the caller.
    ''' </summary>
    Public Overloads Function y(ByVal x As Double, ByVal direction As Enum_CurveToUse) As Double
        Try
            Select Case direction
                Case Enum_CurveToUse.XGoingUp
                    Return _imUpOnly.Interpolate(x)
                Case Else
                    Return _imDownOnly.Interpolate(x)
            End Select
        Catch ex As Exception
            MsgBox(ex.Message)
            Throw
        End Try

    End Function

    Enum Enum_CurveToUse
        XGoingUp = 1
        XComingDown = 2
    End Enum
End Class
