Option Compare Text
Option Explicit On

''' <summary>
''' Running mean over the last windowSize readings. Single outliers are ignored, and the mean jumps
''' to a new level after three sharp moves in the same direction.
''' </summary>
Public Class clsWeightedMovingAverage
    Implements IMovingAverage

    Private _runningSum As Double
    Private ReadOnly _windowSize As UShort
    Private _numbers As New Queue(Of Double)
    Private _average As Double
    Private _threshold As Double
    Private _eventCount As Short = 0


    Public Sub New(ByVal windowSize As UShort, ByVal threshold As Double)
        _windowSize = Math.Max(1, windowSize) ' force at least 1, otherwise it could crash if 0 at the start
        _threshold = Math.Min(999999, Math.Abs(threshold))
    End Sub

    Public Sub Reset() Implements IMovingAverage.Reset
        _runningSum = 0
        _numbers.Clear()
        _eventCount = 0
    End Sub

    Public Sub NewValue(ByVal x As Double) Implements IMovingAverage.NewValue
        ' With a window of 1 the queue stays empty and the output follows each reading.
        If _windowSize = 1 Then
            _average = x
        ElseIf _numbers.Count < _windowSize Then
            _numbers.Enqueue(x)
            _runningSum += x
            _average = _runningSum / _numbers.Count
        Else
            ' check to see if we are close to the fast moving threshold
            If Math.Abs(x - _average) >= _threshold Then
                ' increment our event count
                _eventCount += Math.Sign(x - _average)
            Else
                ' x is close to the average, reset to zero
                _eventCount = 0
            End If

            ' Example: window 4, threshold 10, average 100. Readings 115, 118 and 120 count up to
            ' 3, so the average becomes 120. A nonzero count below 3 leaves the queue and average
            ' unchanged.
            If Math.Abs(_eventCount) = 3 Then
                ' set the whole queue equal to the last recorded x value
                _eventCount = 0
                _numbers.Clear()
                For i As UShort = 0 To _windowSize - 1
                    _numbers.Enqueue(x)
                Next
                _runningSum = x * _windowSize
                _average = x

            ElseIf _eventCount = 0 Then

                ' we have a relatively stable sensor

                _runningSum += x - _numbers.Dequeue()
                _numbers.Enqueue(x)

                _average = _runningSum / _numbers.Count

            End If


        End If
    End Sub

    Public ReadOnly Property Average() As Double Implements IMovingAverage.Average
        Get
            Return _average
        End Get
    End Property

End Class
