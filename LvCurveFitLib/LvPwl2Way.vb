Imports MathNet.Numerics
Imports MathNet.Numerics.Interpolation

''' <summary>
''' Two-way piecewise-linear fit. The readings are split at _topIndex into a loading curve and an
''' unloading curve, and each is interpolated on its own.
''' </summary>
Public Class LvPwl2Way
  Inherits LvCurveFit

  Private _imUpOnly As IInterpolationMethod
  Private _imDownOnly As IInterpolationMethod
  Private _xUpOnly As New List(Of Double)
  Private _xDownOnly As New List(Of Double)
  Private _yUpOnly As New List(Of Double)
  Private _yDownOnly As New List(Of Double)

  Public Sub New(ByVal x() As Double, ByVal y() As Double, ByVal sensorCapacity As Double)
    MyBase.New(x, y, sensorCapacity)

    ' Only two-way data is split here. Anything else makes construction fail.
    If IsOneWayLoad Then
      Throw New Exception("Loading is not 2 way")
    Else
      PartitionUpAndDown()
    End If
  End Sub
  Public Sub New(ByVal x As List(Of Double), ByVal y As List(Of Double), ByVal sensorCapacity As Double)
    MyBase.New(x, y, sensorCapacity)

    If IsOneWayLoad Then
      Throw New Exception("Loading is not 2 way")
    Else
      PartitionUpAndDown()
    End If
  End Sub

  Private Sub PartitionUpAndDown()

    'need to partition the data into coming down and coming up points for interpolation
    'we will break the array into 1 piece going up and 1 piece going down and interolate it
    'as a 1 way load and unload

    'hte going up portion
    For i As UShort = 0 To _topIndex
      _xUpOnly.Add(_x(i))
      _yUpOnly.Add(_y(i))
    Next

    'now get the going down
    For i As UShort = _topIndex To _x.Length - 1
      ' This loop starts at _topIndex, so the peak point is in both lists and the two curves meet
      ' there.
      _xDownOnly.Add(_x(i))
      _yDownOnly.Add(_y(i))
    Next

  End Sub


  Public Enum Enum_CurveToUse
    XGoingUp = 1
    XComingDown = 2
  End Enum


  Public Overrides Sub Fit()
    'create a pwl out of input data
    'we will be using mathnet's interploation class to create a linear spline

    If _xUpOnly.Count < 4 Or _xDownOnly.Count < 4 Then  'most functions need at least 4 points to create a spline with
      ' If either side has fewer than four points, the fit is left unfitted without raising an
      ' error.
      _isFitted = False
      Exit Sub
    End If

    Try
      _imUpOnly = Interpolation.CreateLinearSpline(_xUpOnly, _yUpOnly)
      _imDownOnly = Interpolation.CreateLinearSpline(_xDownOnly, _yDownOnly)

      _isFitted = True   'at end of fitting

    Catch ex As Exception
      MsgBox(ex.Message)
      _isFitted = False   'at end of fitting
    End Try

  End Sub

  Public Overrides ReadOnly Property FitMethod() As LvCurveFit.Enum_FIT_TYPE
    Get
      Return LvCurveFit.Enum_FIT_TYPE.Pwl2Way
    End Get
  End Property

  ''' <summary>
  ''' A linear spline passes through every point, so the residual is zero.
  ''' </summary>
  Public Overrides Function RSquared() As Double
    Return 1.0
  End Function

  ''' <summary>
  ''' This overload always throws. Callers must choose a curve through the two-argument overload.
  ''' </summary>
  Public Overrides Function y(ByVal x As Double) As Double
    Throw New NotImplementedException("Must call special function for Pwl2Way Fit Specifying which curve to use")
  End Function

  Public Overloads Function y(ByVal x As Double, ByVal direction As Enum_CurveToUse) As Double
    'returns y given x
    Try
      ' Any value other than XGoingUp, including undefined ones, uses the unloading curve.
      Select Case direction
        Case Enum_CurveToUse.XGoingUp
          Return _imUpOnly.Interpolate(x)
        Case Else
          Return _imDownOnly.Interpolate(x)
      End Select
    Catch ex As Exception   'had a case where we didn not have enough points so we could not interpolate
      ' After the message the error goes on to the caller, as the one-way fits' y does, so no 0
      ' is taken for a reading.
      MsgBox(ex.Message)
      Throw
    End Try
  End Function

End Class
