''' <summary>
''' Plain running mean of the last windowSize readings.
''' </summary>
Public Class clsMovingAverage
    Implements IMovingAverage

    ''' <summary>
    ''' The window is at least 1, so a size of 0 behaves as 1.
    ''' </summary>
    Private ReadOnly _windowSize As UShort
    Private ReadOnly _numbers As New Queue(Of Double)
    Private _runningSum As Double

    Public Sub New(ByVal windowSize As UShort)
        _windowSize = Math.Max(1, windowSize)
    End Sub

    Public Sub Reset() Implements IMovingAverage.Reset
        _numbers.Clear()
        _runningSum = 0
    End Sub

    Public Sub NewValue(ByVal x As Double) Implements IMovingAverage.NewValue
        ' Once the window is full, the oldest reading leaves the sum first. With window 3 and
        ' readings 1, 2, 3 the sum is 6; then 4 drops 1, giving 9 and an average of 3.
        If _numbers.Count = _windowSize Then _runningSum -= _numbers.Dequeue()
        _numbers.Enqueue(x)
        _runningSum += x
    End Sub

    ''' <summary>
    ''' 0 before the first reading.
    ''' </summary>
    Public ReadOnly Property Average() As Double Implements IMovingAverage.Average
        Get
            If _numbers.Count = 0 Then Return 0
            ' Dividing by the count held, not the window size, averages only the readings so far:
            ' 1 then 2 gives 1.5.
            Return _runningSum / _numbers.Count
        End Get
    End Property
End Class
