''' <summary>
''' Base for piecewise-linear fits that holds a table of segments, each with endpoints and
''' coefficients m and c, and exposes those coefficients and the interior x breakpoints by index.
''' Subclasses supply Fit and y, while the constructors only pass the data to LvCurveFit and reserve
''' the table.
''' </summary>
Public MustInherit Class LvPwlFit
  Inherits LvCurveFit

  Protected _nSegment As Short
  Protected _segment() As Segment

  Protected Class Segment
    Public x0 As Double
    Public y0 As Double
    Public x1 As Double
    Public y1 As Double
    Public m As Double
    Public c As Double
  End Class

#Region "Constructors"

  Public Sub New(ByVal x() As Double, ByVal y() As Double, ByVal sensorCapacity As Double)
    MyBase.New(x, y, sensorCapacity)

    ' Reserves 101 entries, indices 0 to 100, and each stays Nothing until assigned.
    ReDim _segment(100)
  End Sub

  Public Sub New(ByVal x As List(Of Double), ByVal y As List(Of Double), ByVal sensorCapacity As Double)
    MyBase.New(x, y, sensorCapacity)

    ReDim _segment(100)
  End Sub

#End Region


#Region "Properties"
  Public ReadOnly Property nSegment() As Short
    Get
      Return _nSegment
    End Get
  End Property

  Default Public ReadOnly Property PwlA(ByVal i As Short) As Double
    Get
      Return _segment(i).m
    End Get
  End Property

  Public ReadOnly Property PwlB(ByVal i As Short) As Double
    Get
      Return _segment(i).c
    End Get
  End Property

  Public ReadOnly Property PwlIx(ByVal ixpNo As Short) As Double
    Get
      ' Only interior points count: with five x values, indices 1 to 3 return x, while 0, 4 and
      ' anything outside that range give 0.
      If ixpNo > 0 And ixpNo <= _x.Length - 2 Then
        Return _x(ixpNo)
      Else
        Return 0
      End If
    End Get
  End Property
#End Region

#Region "Interface Functions"
  Public MustOverride Overrides Sub Fit()
  Public MustOverride Overrides Function y(ByVal x As Double) As Double
#End Region

End Class
