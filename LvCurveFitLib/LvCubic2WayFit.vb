''' <summary>
''' Fits data that is loaded and then unloaded with two separate cubic polynomials. One cubic covers
''' the points up to the turning point that the base constructor stored in _topIndex, and the other
''' covers the points from there to the end, so both curves share the turning point. Fit builds and
''' fits the two LvCubicFit objects in that order. Callers then evaluate through the direction
''' overload of y, because the single-argument y always throws.
''' </summary>
Public Class LvCubic2WayFit
    Inherits LvCurveFit

    Private _cFitUpOnly As LvCubicFit
    Private _cFitDownOnly As LvCubicFit

    Sub New(ByVal x() As Double, ByVal y() As Double, ByVal sensorCapacity As Double)
        MyBase.New(x, y, sensorCapacity)
    End Sub
    Sub New(ByVal x As List(Of Double), ByVal y As List(Of Double), ByVal sensorCapacity As Double)
        MyBase.New(x, y, sensorCapacity)
    End Sub

    Public Overrides Sub Fit()
        Dim xData, yData As List(Of Double)
        xData = New List(Of Double)
        yData = New List(Of Double)
        Try
            _isFitted = False
            ' The rising part holds _topIndex + 1 points, so a value under 3 leaves fewer than the
            ' four points a cubic needs.
            If _topIndex < 3 Then Exit Sub
            Dim index As UInt16
            For index = 0 To _topIndex
                xData.Add(_x(index))
                yData.Add(_y(index))
            Next
            _cFitUpOnly = New LvCubicFit(xData, yData, _sensorCapacity)
            _cFitUpOnly.Fit()

            ' The falling part holds _x.Length - _topIndex points; for example, x =
            ' 0,1,2,3,4,3,2,1,0 gives _topIndex 4, five points up and five down. If this exits,
            ' the rising curve is already fitted but _isFitted stays False.
            If _x.Length - _topIndex < 4 Then Exit Sub
            xData.Clear()
            yData.Clear()
            For index = _topIndex To _x.Length - 1
                xData.Add(_x(index))
                yData.Add(_y(index))
            Next
            _cFitDownOnly = New LvCubicFit(xData, yData, _sensorCapacity)
            _cFitDownOnly.Fit()
            ' The whole fit counts as fitted only when both cubics succeeded.
            _isFitted = If(_cFitUpOnly.IsFitted = True AndAlso _cFitDownOnly.IsFitted = True, True, False)

        Catch ex As Exception
            _isFitted = False
        End Try
    End Sub

    Overrides ReadOnly Property FitMethod() As Enum_FIT_TYPE
        Get
            Return Enum_FIT_TYPE.Cubic2Way
        End Get
    End Property

    Overrides Function RSquared() As Double
        Throw New NotImplementedException
    End Function

    Overrides Function y(ByVal x As Double) As Double
        Throw New NotImplementedException("Must call special function for Cubic 2Way Fit Specifying which curve to use")
    End Function

    ''' <summary>
    ''' Fit must have created both curves first; a direction outside the enum matches no case and
    ''' returns 0.
    ''' </summary>
    Overloads Function y(ByVal x As Double, ByVal direction As Enum_CurveToUse) As Double
        Select Case direction
            Case Enum_CurveToUse.XGoingUp
                Return _cFitUpOnly.y(x)
            Case Enum_CurveToUse.XComingDown
                Return _cFitDownOnly.y(x)
        End Select
    End Function
    Enum Enum_CurveToUse
        XGoingUp = 1
        XComingDown = 2
    End Enum

End Class
