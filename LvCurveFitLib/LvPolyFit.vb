''' <summary>
''' Evaluates polynomial fits of order 1 to 3 from coefficients that the subclass Fit methods store
''' in _k, and scores them with R squared.
''' </summary>
Public MustInherit Class LvPolyFit
    Inherits LvCurveFit

#Region "Fields"
    ''' <summary>
    ''' Four slots, each index equal to the power of x it multiplies.
    ''' </summary>
    Protected _k(3) As Double
    Protected _order As UInt16 = 0
#End Region

    Public Sub New(ByVal x() As Double, ByVal y() As Double, ByVal sensorCapacity As Double)
        MyBase.New(x, y, sensorCapacity)
    End Sub

    Public Sub New(ByVal x As List(Of Double), ByVal y As List(Of Double), ByVal sensorCapacity As Double)
        MyBase.New(x, y, sensorCapacity)
    End Sub


    Public Overrides MustOverride Sub Fit()

    Public Overrides MustOverride ReadOnly Property FitMethod() As Enum_FIT_TYPE

    Public Function Coeff(ByVal index As UInt16) As Double
        Return _k(index)
    End Function
    Public Overrides Function y(ByVal x As Double) As Double
        ' Evaluated in nested Horner form; an _order outside 1 to 3 matches no case and returns 0.
        Select Case _order
            Case 1
                Return _k(0) + _k(1) * x
            Case 2
                Return _k(0) + x * (_k(1) + x * _k(2))
            Case 3
                Return _k(0) + x * (_k(1) + x * (_k(2) + x * _k(3)))
        End Select

    End Function

    Public Overrides Function RSquared() As Double

        Dim SSE, SSR, averageX, Averagey As Double
        SSE = 0.0R
        SSR = 0.0R
        Dim index As UInt16

        Dim sum_xi, sum_yi, fit As Double
        sum_xi = 0.0F
        sum_yi = 0.0F
        For index = LBound(_x) To UBound(_x)
            sum_xi += _x(index)
            sum_yi += _y(index)
        Next
        Averagey = sum_yi / _x.Length
        averageX = sum_xi / _x.Length

        For index = LBound(_x) To UBound(_x)
            SSE += Math.Pow((_y(index) - Averagey), 2.0R)
            fit = y(_x(index))
            SSR += ((fit - Averagey) ^ 2)
        Next
        ' The ratio of explained to total variation about the mean of y: data 1, 2, 3 with a
        ' perfect fit give 2 / 2 = 1, while constant y data makes the divisor zero.
        Return SSR / SSE

    End Function
End Class
