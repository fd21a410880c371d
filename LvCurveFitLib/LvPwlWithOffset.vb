Public Class LvPwlWithOffset
  Inherits LvPwl1Way


  Public Sub New(ByVal x() As Double, ByVal y() As Double, ByVal sensorCapacity As Double)
    MyBase.New(x, y, sensorCapacity)
  End Sub
  Public Sub New(ByVal x As List(Of Double), ByVal y As List(Of Double), ByVal sensorCapacity As Double)
    MyBase.New(x, y, sensorCapacity)
  End Sub

  Public Overrides Sub Fit()
    'do a normal PWL fit
    MyBase.Fit()
  End Sub

  Private _xIntercept As Double
  ''' <summary>
  ''' This moves the first x value onto xAtTare. For example, _xv(0) = 0.2 with a tare at 0.5
  ''' shifts every x by 0.3.
  ''' </summary>
  Public Sub Tare(ByVal xAtTare As Double)
    Dim DeltaX As Double
    ' The shift is measured from the current first point, so taring twice at the same value moves
    ' nothing the second time.
    DeltaX = xAtTare - _xv(0)

    'going to move all the x values up by the amount we 
    'want to shift the input data
    For i As UShort = 0 To _xv.Count - 1
      _xv(i) = _xv(i) + DeltaX
    Next

    'do a pwl fit with no offset
    MyBase.Fit()

  End Sub

  Public Overrides ReadOnly Property FitMethod() As LvCurveFit.Enum_FIT_TYPE
    Get
      Return LvCurveFit.Enum_FIT_TYPE.PwlOffset
    End Get
  End Property

End Class
