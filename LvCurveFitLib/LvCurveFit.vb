''' <summary>
''' Holds the measured x and y points shared by every fit type, finds where the x magnitude first
''' turns back, and derives error figures from the residuals of the y that a subclass supplies. The
''' constructors copy the points and set _topIndex and _isOneWayLoad. Subclasses implement Fit,
''' which sets _isFitted, and y, which the error properties and XTare call, so those members need a
''' usable fitted curve.
''' </summary>
Public MustInherit Class LvCurveFit
    Public Enum Enum_FIT_TYPE As Int32
        Linear = 1
        Quadratic = 2
        Cubic = 3
        Pwl = 4
        PwlOffset = 5
        Pwl2Way = 6
        Cubic2Way = 7
        CubicSpline1Way = 8
        CubicSpline2Way = 9
    End Enum

#Region "Fields"
    Protected _x() As Double
    Protected _y() As Double
    Protected _isFitted As Boolean = False
    Protected _sensorCapacity As Double = 1.0F
    Protected _isOneWayLoad As Boolean = False
    Private _zeroReturnPercent As Double
    Protected _xTare As Double
    Protected _yTare As Double
    ''' <summary>
    ''' Index of the turning point, or of the last point when the x magnitude never decreases.
    ''' </summary>
    Protected _topIndex As UInt16 = 0
#End Region

#Region "Properties"
    Public WriteOnly Property XTare() As Double
        Set(ByVal value As Double)
            _xTare = value
            ' Evaluates the fit at the tare x, so the fit must be usable first; for the two-way
            ' classes y throws, so setting this throws too.
            _yTare = y(_xTare)
        End Set
    End Property
    Public ReadOnly Property YTare() As Double
        Get
            Return _yTare
        End Get
    End Property

    Public ReadOnly Property IsOneWayLoad() As Boolean
        Get
            Return _isOneWayLoad
        End Get
    End Property

    Public ReadOnly Property FullScaleErrorPercent() As Double
        Get
            Dim yData, yFit, fullScale As Double
            fullScale = 0.0R
            Dim index As UInt16
            For index = LBound(_x) To UBound(_x)
                yData = _y(index)

                yFit = y(_x(index))
                ' Largest absolute residual over all points; for example, a worst residual of 0.5
                ' with a capacity of 100 gives 0.5 percent.
                fullScale = Math.Max(fullScale, Math.Abs(yFit - yData))
            Next
            Return Math.Abs(fullScale) / _sensorCapacity * 100.0R
        End Get
    End Property

    Public ReadOnly Property ZeroReturnErrorPercent() As Double
        Get
            ' -9999 marks data that has no unloading part.
            If _isOneWayLoad = True Then Return -9999.0R
            ' Difference between the residuals at the first and last points; residuals of 0.2 and
            ' -0.1 with a capacity of 10 give 3 percent.
            Return Math.Abs(_y(0) - y(_x(0)) - (_y(UBound(_x)) - y(_x(UBound(_x))))) * 100.0R / _sensorCapacity
        End Get
    End Property
    Public ReadOnly Property IsFitted() As Boolean
        Get
            Return _isFitted
        End Get
    End Property
#End Region

#Region "Constructors"
    Sub New(ByVal x() As Double, ByVal y() As Double, ByVal sensorCapacity As Double)
        If x.Length <> y.Length Then Throw New ArgumentException("x and y sizes not equal")
        _sensorCapacity = sensorCapacity
        ReDim _x(x.Length - 1)
        ReDim _y(x.Length - 1)

        _isOneWayLoad = True
        Dim index As Int16
        For index = 0 To _x.Length - 1
            _x(index) = x(index)
            _y(index) = y(index)
        Next
        _isOneWayLoad = True
        _topIndex = _x.Length - 1
        ' Magnitudes are compared strictly, so equal neighbours do not count as a turn and
        ' negative loading works the same way; x = 0,-2,-4,-3 gives _topIndex 2.
        For index = 0 To _x.Length - 2
            If Math.Abs(_x(index)) > Math.Abs(_x(index + 1)) Then
                _isOneWayLoad = False
                _topIndex = index
                Exit For
            End If
        Next index

    End Sub

    Sub New(ByVal x As List(Of Double), ByVal y As List(Of Double), ByVal sensorCapacity As Double)
        If x.Count <> y.Count Then Throw New ArgumentException("x and y sizes not equal")
        _sensorCapacity = sensorCapacity
        ReDim _x(x.Count - 1)
        ReDim _y(x.Count - 1)

        _isOneWayLoad = True
        Dim index As Int16
        For index = 0 To _x.Length - 1
            _x(index) = x(index)
            _y(index) = y(index)
        Next
        _isOneWayLoad = True
        _topIndex = _x.Length - 1
        For index = 0 To _x.Length - 2
            If Math.Abs(_x(index)) > Math.Abs(_x(index + 1)) Then
                _isOneWayLoad = False
                _topIndex = index
                Exit For
            End If
        Next index

    End Sub
#End Region

#Region "Methods"
    Public MustOverride Sub Fit()
    Public MustOverride Function y(ByVal x As Double) As Double
    Public MustOverride Function RSquared() As Double
    Public MustOverride ReadOnly Property FitMethod() As Enum_FIT_TYPE
#End Region

End Class
