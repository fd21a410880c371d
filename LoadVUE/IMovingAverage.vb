''' <summary>
''' A running average fed one reading at a time.
''' </summary>
Public Interface IMovingAverage
    Sub Reset()
    Sub NewValue(ByVal x As Double)
    ReadOnly Property Average() As Double
End Interface
