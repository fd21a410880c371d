' Holds the points of one verification run for a named sensor, computing each point's error as a
' percent of full-scale sensor capacity. AddPoint appends a point to parallel per-point lists and
' tracks the point with the largest applied-load magnitude. ComputeStatistics then scans the
' stored error percents to fill MaxErrPercent, so it must run after the last AddPoint for that
' value to cover every point. SensorCapacity must be set before points are added, because it is
' read on every AddPoint.
Option Compare Text
Option Explicit On
Imports LoadVUE.clsGlobals
Public Class clsVerifyDataSet
    ''' <summary>
    ''' Parallel per-point lists: entry i of each list belongs to the same point, in the order
    ''' AddPoint was called.
    ''' </summary>
    Private _appliedLoad As New List(Of Double)
    Private _cc As New List(Of Double)
    Private _cx As New List(Of Double)
    Private _cr As New List(Of Double)
    Private _tc As New List(Of Double)
    Private _sensedLoad As New List(Of Double)
    Private _ws As New List(Of Double)
    ''' <summary>
    ''' Signed error per point as a percent of SensorCapacity, filled only by AddPoint and read only
    ''' by ComputeStatistics.
    ''' </summary>
    Private _fsErrorPercent As New List(Of Double)

    Private _maxErrPercent As Double
    Private _calDate As DateTime
    Private _runNo As UShort
    ''' <summary>
    ''' No setter or assignment exists here, so RunType always reports Verification.
    ''' </summary>
    Private _runType As Enum_RUN_TYPE = Enum_RUN_TYPE.Verification
    Private _sensorName As String
    Private _nPoint As Short
    Private _isStatComputed As Boolean = False
    Private _outputType As Enum_SENSOR_OUTPUT = Enum_SENSOR_OUTPUT.Digital
    ''' <summary>
    ''' Defaults to 1, which passes the AddPoint check, so errors come out as raw load difference
    ''' times 100 until a real capacity is set.
    ''' </summary>
    Private _sensorCapacity As Double = 1
    Private _loadDirection As String = "Compression"
    Private _firmwareSettings As String
    Private _wsMethod As String
    ''' <summary>
    ''' Together with _maxAppliedLoad, which starts at 0, this stays 0 when no points exist or every
    ''' applied load is 0.
    ''' </summary>
    Private _maxAppliedLoadPointIndex As UShort = 0
    Private _maxAppliedLoad As Double = 0

    Public ReadOnly Property PointCount() As UShort
        Get
            Return _appliedLoad.Count
        End Get
    End Property

    ''' <summary>
    ''' Being the Default property, it lets callers write ds(i) for the applied load of point i.
    ''' </summary>
    Default Public ReadOnly Property AppliedLoad(ByVal index As UShort) As Double
        Get
            Return _appliedLoad.Item(index)
        End Get
    End Property

    Public ReadOnly Property CC(ByVal index As UShort) As Double
        Get
            Return _cc.Item(index)
        End Get
    End Property

    Public ReadOnly Property CX(ByVal index As UShort) As Double
        Get
            Return _cx.Item(index)
        End Get
    End Property

    Public ReadOnly Property CR(ByVal index As UShort) As Double
        Get
            Return _cr.Item(index)
        End Get
    End Property


    Public ReadOnly Property TC(ByVal index As UShort) As Double
        Get
            Return _tc.Item(index)
        End Get
    End Property


    ''' <summary>
    ''' Returns the sensed load stored for the point.
    ''' </summary>
    Public ReadOnly Property O0W1(ByVal index As UShort) As Double
        Get
            Return _sensedLoad.Item(index)
        End Get
    End Property

    Public ReadOnly Property WS(ByVal index As UShort) As Double
        Get
            Return _ws.Item(index)
        End Get
    End Property

    Public Property CalDate() As Date
        Get
            CalDate = _calDate
        End Get
        Set(ByVal value As Date)
            _calDate = value
        End Set
    End Property

    Public Property RunNo() As UShort
        Get
            RunNo = _runNo
        End Get
        Set(ByVal value As UShort)
            _runNo = value
        End Set
    End Property

    Public ReadOnly Property SensorOutputType() As Enum_SENSOR_OUTPUT
        Get
            SensorOutputType = _outputType
        End Get
    End Property

    Public Property LoadDirection() As String
        Get
            LoadDirection = _loadDirection
        End Get
        Set(ByVal value As String)
            _loadDirection = value
        End Set
    End Property

    Public Property WSMethod() As String
        Get
            Return _wsMethod
        End Get
        Set(ByVal value As String)
            _wsMethod = value
        End Set
    End Property

    Public Property SensorName() As String
        Get
            SensorName = _sensorName
        End Get
        Set(ByVal value As String)
            _sensorName = value
        End Set
    End Property

    Public Property SensorCapacity() As Double
        Get
            Return _sensorCapacity
        End Get
        Set(ByVal value As Double)
            _sensorCapacity = value
        End Set
    End Property

    Public ReadOnly Property RunType() As Enum_RUN_TYPE
        Get
            RunType = _runType
        End Get
    End Property

    Public Property FirmwareSettings() As String
        Get
            Return _firmwareSettings
        End Get
        Set(ByVal value As String)
            _firmwareSettings = value
        End Set
    End Property

    Public ReadOnly Property MaxErrPercent() As Double
        Get
            MaxErrPercent = _maxErrPercent
        End Get
    End Property

    Public ReadOnly Property MaxAppliedLoadPointIndex() As UShort
        Get
            Return _maxAppliedLoadPointIndex
        End Get
    End Property

    ' constructor
    Public Sub New(ByVal sensorName As String, ByVal outputType As Enum_SENSOR_OUTPUT)
        _sensorName = sensorName
        _outputType = outputType
    End Sub

    Public Sub AddPoint(ByVal appliedLoad As Double, ByVal cc As Double, ByVal cx As Double, ByVal cr As Double, ByVal tc As Double, ByVal sensedLoad As Double, ByVal ws As Double)
        ' Capacity below 1 is rejected before anything is added, so a failed call leaves every
        ' list unchanged.
        If _sensorCapacity < 1 Then Throw New System.Data.ConstraintException("Sensor capacity must be specified")
        ' Example: capacity 1000, applied 500, sensed 502 gives (2*100)/1000 = 0.2 percent;
        ' sensing below the applied load gives a negative value.
        Dim fsErrorPercent As Double = (sensedLoad - appliedLoad) * 100 / _sensorCapacity
        _appliedLoad.Add(appliedLoad)
        _cc.Add(cc)
        _cx.Add(cx)
        _cr.Add(cr)
        _tc.Add(tc)
        _sensedLoad.Add(sensedLoad)
        _ws.Add(ws)
        _fsErrorPercent.Add(fsErrorPercent)
        ' Comparison is by magnitude and strictly greater, so a compression load of -25 beats +20,
        ' and on a tie the earlier point keeps the index.
        If Math.Abs(appliedLoad) > Math.Abs(_maxAppliedLoad) Then
            _maxAppliedLoadPointIndex = _appliedLoad.Count - 1
            _maxAppliedLoad = appliedLoad
        End If

    End Sub


    ''' <summary>
    ''' This overload fills only the applied, sensed and error lists, so CC, CX, CR, TC and WS index
    ''' in step with AppliedLoad only when every point came through the seven-argument overload.
    ''' </summary>
    Public Sub AddPoint(ByVal appliedLoad As Double, ByVal sensedLoad As Double)
        If _sensorCapacity < 1 Then Throw New System.Data.ConstraintException("Sensor capacity must be specified")
        Dim fsErrorPercent As Double = (sensedLoad - appliedLoad) * 100 / _sensorCapacity
        _appliedLoad.Add(appliedLoad)

        _sensedLoad.Add(sensedLoad)
        _fsErrorPercent.Add(fsErrorPercent)
        If Math.Abs(appliedLoad) > Math.Abs(_maxAppliedLoad) Then
            _maxAppliedLoadPointIndex = _appliedLoad.Count - 1
            _maxAppliedLoad = appliedLoad
        End If

    End Sub


    Public Function ComputeStatistics() As Boolean
        ' Reset on each call so the result reflects only the current points; with no points it
        ' stays 0.
        _maxErrPercent = 0
        For Each d As Double In _fsErrorPercent
            ' Uses absolute values, so -0.3 and +0.2 percent give a maximum of 0.3.
            _maxErrPercent = Math.Max(_maxErrPercent, Math.Abs(d))
        Next
        ' Nothing in the loop can fail here, so the result is always True.
        Return True
    End Function

End Class
