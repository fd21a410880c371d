' Collects one sensor's calibration points: applied load paired with counts, plus three extra
' readings for digital sensors. It fits a family of curves that map counts to load and summarizes
' how well they fit. Points are added in test order through AddPoint. ComputeStatistics must then
' run before any fit property, ComputeLoadFromCounts or PwlOffSetTare is used, because the fit
' objects start as Nothing. It splits a two-way run at its peak load into rising and falling
' halves, fits each half and fills a CalStats record. The points round-trip through an INI section
' keyed by sensor name and output type.
Option Compare Text

Imports LvMfgUserControls
Imports LoadVUE.clsGlobals
Imports LoadVUE.clsCalDataSet.CalStats
Imports LvCurveFitLib

Public Class clsCalDataSet
    ''' <summary>
    ''' These are parallel lists indexed by point number, so entry i of each list belongs to the
    ''' same point. The five-argument AddPoint grows all five lists. The two-argument one grows only
    ''' loads and counts, so CX, CR and TC hold no entries for points added that way.
    ''' </summary>
    Private _appliedLoad As New List(Of Double)
    Private ReadOnly _cc As New List(Of Double)
    Private ReadOnly _cx As New List(Of Double)
    Private ReadOnly _cr As New List(Of Double)
    Private ReadOnly _tc As New List(Of Double)
    Private _calDate As DateTime
    Private _runNo As UInt16
    Private _sensorName As String
    Private _lFitAll As LvLinearFit
    Private _lFitUpOnly As LvLinearFit
    Private _lFitDownOnly As LvLinearFit
    Private _qFitAll As LvQuadraticFit
    Private _qFitUpOnly As LvQuadraticFit
    Private _qFitDownOnly As LvQuadraticFit
    Private _cFitAll As LvCubicFit
    Private _cFitUpOnly As LvCubicFit
    Private _cFitDownOnly As LvCubicFit
    Private _cFit2Way As LvCubic2WayFit
    Private _pwlFitUpOnly As LvPwl1Way
    Private _pwlFitDownOnly As LvPwl1Way
    Private _pwlOffsetUpOnly As LvPwl1Way
    Private _pwlOffsetDownOnly As LvPwl1Way
    Private _pwl2Way As LvPwl2Way
    Private _spline1Way As LvCubicSpline1Way
    Private _spline2Way As LvCubicSpline2Way
    Private _nPoint As Short
    ''' <summary>
    ''' Reset to False at the start of each ComputeStatistics call and left False by any early
    ''' return or exception.
    ''' </summary>
    Private _isStatComputed As Boolean = False
    ''' <summary>
    ''' Recomputed on every ComputeStatistics call from the order of the applied loads.
    ''' </summary>
    Private _isOneWayLoading As Boolean = True
    Private _outputType As Enum_SENSOR_OUTPUT = Enum_SENSOR_OUTPUT.Digital
    Private ReadOnly _fitMethods As New List(Of LvCurveFit)
    Private _sensorCapacity As Double = 1.0
    Private _sku As String = String.Empty
    Private _firmwareSettings As String
    ''' <summary>
    ''' Index of the point with the largest absolute load. Ties keep the earlier point because
    ''' AddPoint compares with a strict greater-than.
    ''' </summary>
    Private _maxAppliedLoadPointIndex As UShort = 0
    Private _maxAppliedLoad As Double = 0
    Private _stats As CalStats
    ''' <summary>
    ''' Written to and read back from the INI section. The reader falls back to the same default
    ''' when the key is absent.
    ''' </summary>
    Private _loadDirection As String = "Compression"

    Public Property FirmwareSettings() As String
        Get
            Return _firmwareSettings
        End Get
        Set(ByVal value As String)
            _firmwareSettings = value
        End Set
    End Property


#Region "Cal Data Point Access"
    ''' <summary>
    ''' Counts applied loads, which both AddPoint overloads append, so this is the number of points
    ''' whatever the output type.
    ''' </summary>
    Public ReadOnly Property PointCount() As UInt16
        Get
            Return _appliedLoad.Count
        End Get
    End Property

    ''' <summary>
    ''' As the default property, dataSet(i) returns the applied load of point i. An index past the
    ''' end throws from the underlying List.
    ''' </summary>
    Default Public ReadOnly Property AppliedLoad(ByVal index As UInt16) As Double
        Get
            Return _appliedLoad.Item(index)
        End Get
    End Property

    Public ReadOnly Property CC(ByVal index As UInt16) As Double
        Get
            Return _cc.Item(index)
        End Get
    End Property

    ''' <summary>
    ''' CX, CR and TC only have entries for points added through the five-argument overload or read
    ''' from the INI file.
    ''' </summary>
    Public ReadOnly Property CX(ByVal index As UInt16) As Double
        Get
            Return _cx.Item(index)
        End Get
    End Property

    Public ReadOnly Property CR(ByVal index As UInt16) As Double
        Get
            Return _cr.Item(index)
        End Get
    End Property

    Public ReadOnly Property TC(ByVal index As UInt16) As Double
        Get
            Return _tc.Item(index)
        End Get
    End Property

#End Region

#Region "Cal Data Properties"
    Public Property CalDate() As DateTime
        Get
            Return _calDate
        End Get
        Set(ByVal value As DateTime)
            _calDate = value
        End Set
    End Property

    Public Property RunNo() As UInt16
        Get
            Return _runNo
        End Get
        Set(ByVal value As UInt16)
            _runNo = value
        End Set
    End Property
    Public ReadOnly Property SensorOutputType() As Enum_SENSOR_OUTPUT
        Get
            Return _outputType
        End Get
    End Property

    Public Property LoadDirection() As String
        Get
            Return _loadDirection
        End Get
        Set(ByVal value As String)
            _loadDirection = value
        End Set
    End Property
    Public Property SensorName() As String
        Get
            Return _sensorName
        End Get
        Set(ByVal value As String)
            _sensorName = value
        End Set
    End Property
    Public Property SKU As String
        Get
            Return _sku
        End Get
        Set(ByVal value As String)
            _sku = value
        End Set
    End Property

    ''' <summary>
    ''' The all-points fits are Nothing until a ComputeStatistics call with at least four points
    ''' reaches them, and each later call replaces them.
    ''' </summary>
    Public ReadOnly Property LinearFit() As LvLinearFit
        Get
            Return _lFitAll
        End Get
    End Property

    Public ReadOnly Property QuadraticFit() As LvQuadraticFit
        Get
            Return _qFitAll
        End Get
    End Property
    Public ReadOnly Property CubicFit() As LvCubicFit
        Get
            Return _cFitAll
        End Get
    End Property

    ''' <summary>
    ''' In a one-way run these return the same objects as the all-points fits. In a two-way run they
    ''' are separate fits over the rising half, up to and including the peak point.
    ''' </summary>
    Public ReadOnly Property LinearFitUpOnly() As LvLinearFit
        Get
            Return _lFitUpOnly
        End Get
    End Property

    Public ReadOnly Property QuadraticFitUpOnly() As LvQuadraticFit
        Get
            Return _qFitUpOnly
        End Get
    End Property
    Public ReadOnly Property CubicFitUpOnly() As LvCubicFit
        Get
            Return _cFitUpOnly
        End Get
    End Property
    ''' <summary>
    ''' Set only by a two-way run, fitted over the points from the peak onward. A one-way run leaves
    ''' whatever an earlier computation stored here, or Nothing.
    ''' </summary>
    Public ReadOnly Property LinearFitDownOnly() As LvLinearFit
        Get
            Return _lFitDownOnly
        End Get
    End Property

    Public ReadOnly Property QuadraticFitDownOnly() As LvQuadraticFit
        Get
            Return _qFitDownOnly
        End Get
    End Property
    Public ReadOnly Property CubicFitDownOnly() As LvCubicFit
        Get
            Return _cFitDownOnly
        End Get
    End Property
    Public ReadOnly Property IsStatComputed() As Boolean
        Get
            Return _isStatComputed
        End Get
    End Property

    ''' <summary>
    ''' Stays 1.0 until ComputeStatistics stores the capacity passed to it, which also scales every
    ''' hysteresis figure.
    ''' </summary>
    Public ReadOnly Property SensorCapacity() As Double
        Get
            Return _sensorCapacity
        End Get
    End Property

    ''' <summary>
    ''' A new record is created on each ComputeStatistics call that has at least two points. It
    ''' stays Nothing before that.
    ''' </summary>
    Public ReadOnly Property Stats() As CalStats
        Get
            Return _stats
        End Get
    End Property

    Public ReadOnly Property IsOneWayLoading() As Boolean
        Get
            Return _isOneWayLoading
        End Get
    End Property

    Public ReadOnly Property MaxAppliedLoadPointIndex() As UInt16
        Get
            Return _maxAppliedLoadPointIndex
        End Get
    End Property

#End Region

#Region "Constructor"
    Public Sub New(ByVal sensorName As String, ByVal outputType As Enum_SENSOR_OUTPUT)
        _sensorName = sensorName
        _outputType = outputType
    End Sub

#End Region

#Region "Add a Point"

    ''' <summary>
    ''' Example: loads 0, 50, -80, 80 move the tracked index to 1, then 2. The final 80 does not
    ''' exceed |-80|, so the index stays 2.
    ''' </summary>
    Public Sub AddPoint(ByVal load As Double, ByVal cc As Double, ByVal cx As Double, ByVal cr As Double, ByVal tc As Double)
        _appliedLoad.Add(load)
        _cc.Add(cc)
        _cx.Add(cx)
        _cr.Add(cr)
        _tc.Add(tc)
        If Math.Abs(load) > Math.Abs(_maxAppliedLoad) Then
            _maxAppliedLoadPointIndex = _appliedLoad.Count - 1
            _maxAppliedLoad = load
        End If
    End Sub

    ''' <summary>
    ''' Used for non-digital output, where only the load and the primary counts exist.
    ''' </summary>
    Public Sub AddPoint(ByVal load As Double, ByVal cc As Double)
        _appliedLoad.Add(load)
        _cc.Add(cc)
        If Math.Abs(load) > Math.Abs(_maxAppliedLoad) Then
            _maxAppliedLoadPointIndex = _appliedLoad.Count - 1
            _maxAppliedLoad = load
        End If
    End Sub
#End Region

#Region "Compute Curve Fit Stats"

    ''' <summary>
    ''' Fits every curve over the collected points and returns True only if all the fits succeed.
    ''' Counts are the x data and applied load is the y data, and capacity scales the error figures.
    ''' </summary>
    Public Function ComputeStatistics(ByVal sensorCapacity As Double) As Boolean
        Dim index As UInt16
        _isStatComputed = False
        _sensorCapacity = sensorCapacity
        Dim nPoint As UInt16 = PointCount
        ' With fewer than two points it returns before _stats is replaced, so any earlier Stats
        ' object survives.
        If nPoint < 2 Then
            Return False
        End If
        _stats = New CalStats
        Dim xData As List(Of Double) = Nothing
        Dim xDataDown As List(Of Double) = Nothing
        Dim yData As List(Of Double) = Nothing
        Dim yDataDown As List(Of Double) = Nothing
        Dim xDataUp As List(Of Double) = Nothing
        Dim yDataUp As List(Of Double) = Nothing

        ' These alias the live lists without copying them. The all-points fits and the two-way
        ' spline receive _cc and _appliedLoad themselves.
        xData = _cc
        yData = _appliedLoad
        Try
            If nPoint >= 4 Then

                _lFitAll = New LvLinearFit(xData, yData, sensorCapacity)
                _lFitAll.Fit()
                _qFitAll = New LvQuadraticFit(xData, yData, sensorCapacity)
                _qFitAll.Fit()
                ' IsStatComputed becomes True once the linear and quadratic fits succeed, before
                ' the remaining fits run, and False again if a later step throws.
                _isStatComputed = True

                _cFitAll = New LvCubicFit(xData, yData, sensorCapacity)
                _cFitAll.Fit()
                _cFit2Way = New LvCubic2WayFit(xData, yData, sensorCapacity)
                _cFit2Way.Fit()
            Else
                ' With two or three points it returns False after _stats has already been replaced
                ' by an empty record.
                Return False
            End If
            _isOneWayLoading = True
            'First Determine if this is a pure one-way loading cal
            For index = 0 To nPoint - 2
                ' Stops at the first point whose absolute load exceeds the next one, leaving index
                ' at the peak. Loads 0, 10, 20, 30, 20, 10, 0 stop at index 3. A monotonic run
                ' completes the loop and stays one-way.
                If Math.Abs(_appliedLoad.Item(index)) > Math.Abs(_appliedLoad.Item(index + 1)) Then
                    'if loading is not monotonically increasing in abs value, 
                    'then this is a two way loading cal
                    _isOneWayLoading = False
                    Exit For
                End If
            Next
            Dim xDataUpFull As List(Of Double)
            Dim yDataUpFull As List(Of Double)
            Dim xDataDownFull As List(Of Double)
            Dim yDataDownFull As List(Of Double)

            Dim count As UInt16

            If Not _isOneWayLoading Then
                'two way  loading
                xDataUpFull = CloneList(_cc)
                xDataDownFull = CloneList(_cc)
                yDataUpFull = CloneList(_appliedLoad)
                yDataDownFull = CloneList(_appliedLoad)

                ' With seven points and a peak at 3, count is 3. The rising list keeps indices 0
                ' to 3 and the falling list drops the first three, keeping 3 to 6, so both share
                ' the peak point.
                count = nPoint - 1 - index
                xDataUpFull.RemoveRange(index + 1, count)
                yDataUpFull.RemoveRange(index + 1, count)
                count = index
                xDataDownFull.RemoveRange(0, count)
                yDataDownFull.RemoveRange(0, count)

                'assign to local vars to shorten the assignment
                xDataUp = xDataUpFull
                yDataUp = yDataUpFull
                _lFitUpOnly = New LvLinearFit(xDataUp, yDataUp, sensorCapacity)
                _lFitUpOnly.Fit()
                _qFitUpOnly = New LvQuadraticFit(xDataUp, yDataUp, sensorCapacity)
                _qFitUpOnly.Fit()
                _cFitUpOnly = New LvCubicFit(xDataUp, yDataUp, sensorCapacity)
                _cFitUpOnly.Fit()

                xDataDown = xDataDownFull
                yDataDown = yDataDownFull

                _lFitDownOnly = New LvLinearFit(xDataDown, yDataDown, sensorCapacity)
                _lFitDownOnly.Fit()

                _qFitDownOnly = New LvQuadraticFit(xDataDown, yDataDown, sensorCapacity)
                _qFitDownOnly.Fit()
                _cFitDownOnly = New LvCubicFit(xDataDown, yDataDown, sensorCapacity)
                _cFitDownOnly.Fit()
                ' The reversal happens after the linear, quadratic and cubic falling fits, so
                ' those fits see descending order. The piecewise and spline fits after it see the
                ' falling data in ascending load order, and the reversal changes the xDataDownFull
                ' lists in place.
                xDataDown.Reverse()
                yDataDown.Reverse()
                _pwlFitUpOnly = New LvPwl1Way(xDataUp, yDataUp, sensorCapacity)
                _pwlFitUpOnly.Fit()
                _pwlFitDownOnly = New LvPwl1Way(xDataDown, yDataDown, sensorCapacity)
                _pwlFitDownOnly.Fit()

                _pwlOffsetUpOnly = New LvPwl1Way(xDataUp, yDataUp, sensorCapacity)
                _pwlOffsetUpOnly.Fit()
                _pwlOffsetDownOnly = New LvPwl1Way(xDataDown, yDataDown, sensorCapacity)
                _pwlOffsetDownOnly.Fit()

                ' In a two-way run the one-way spline is built from the reversed falling half. In
                ' a one-way run it is built from the full copy.
                _spline1Way = New LvCubicSpline1Way(xDataDown, yDataDown, sensorCapacity)
                _spline1Way.Fit()
                _spline2Way = New LvCubicSpline2Way(xData, yData, sensorCapacity)
                _spline2Way.Fit()

                ' A failure here does not fail the computation. If the constructor throws,
                ' _pwl2Way is left empty, so no earlier fit stands in for it.
                Try
                    _pwl2Way = New LvPwl2Way(_cc, _appliedLoad, sensorCapacity)
                    _pwl2Way.Fit()
                Catch ex As Exception
                    _pwl2Way = Nothing
                End Try
            Else
                'one way loading. Assign the All set to the Up Only curve fit
                _lFitUpOnly = _lFitAll
                _lFitUpOnly.Fit()
                _qFitUpOnly = _qFitAll
                _cFitUpOnly = _cFitAll
                _qFitUpOnly.Fit()
                _cFitUpOnly.Fit()


                Dim xDataUpOnly As List(Of Double) = CloneList(_cc)
                Dim yDataUpOnly As List(Of Double) = CloneList(_appliedLoad)
                xDataUp = xDataUpOnly
                yDataUp = yDataUpOnly

                _pwlFitUpOnly = New LvPwl1Way(xDataUp, yDataUp, sensorCapacity)
                _pwlFitUpOnly.Fit()
                _pwlOffsetUpOnly = New LvPwl1Way(xDataUp, yDataUp, sensorCapacity)
                _pwlOffsetUpOnly.Fit()
                _pwl2Way = Nothing
                _spline2Way = Nothing
                _spline1Way = New LvCubicSpline1Way(xDataUp, yDataUp, sensorCapacity)
                _spline1Way.Fit()
            End If

            ' The nonlinearity and zero-return figures come from the all-points fits. The o*nl
            ' figures come from the up-only fits, which in a one-way run are the same objects.
            _stats.o1nlhsError = _lFitAll.FullScaleErrorPercent
            _stats.o2nlhsError = _qFitAll.FullScaleErrorPercent
            _stats.o3nlhsError = _cFitAll.FullScaleErrorPercent
            _stats.o1zrc = _lFitAll.ZeroReturnErrorPercent
            _stats.o2zrc = _qFitAll.ZeroReturnErrorPercent
            _stats.o3zrc = _cFitAll.ZeroReturnErrorPercent
            _stats.o1nl = _lFitUpOnly.FullScaleErrorPercent
            _stats.o2nl = _qFitUpOnly.FullScaleErrorPercent
            _stats.o3nl = _cFitUpOnly.FullScaleErrorPercent

            If Not _isOneWayLoading Then
                ' Evaluates the rising and falling fits at every recorded count and keeps the
                ' largest gap as a percent of capacity, halved. With capacity 100 and fits giving
                ' 50.4 and 49.6, the result is 100*0.8/100/2 = 0.4. One-way runs leave the
                ' hysteresis figures at 0.
                For index = 0 To nPoint - 1
                    _stats.o1maxHyst = Math.Max(_stats.o1maxHyst, _
                           100.0 * Math.Abs(_lFitUpOnly.y(xData.Item(index)) - _lFitDownOnly.y(xData.Item(index))) / sensorCapacity / 2.0)
                    _stats.o2maxHyst = Math.Max(_stats.o2maxHyst, _
                           100.0 * Math.Abs(_qFitUpOnly.y(xData.Item(index)) - _qFitDownOnly.y(xData.Item(index))) / sensorCapacity / 2.0)
                    _stats.o3maxHyst = Math.Max(_stats.o3maxHyst, _
                           100.0 * Math.Abs(_cFitUpOnly.y(xData.Item(index)) - _cFitDownOnly.y(xData.Item(index))) / sensorCapacity / 2.0)
                Next
            End If
            Return _isStatComputed
        Catch ex As Exception
            ' Any fitting exception turns into a False result. Fields assigned before the failure
            ' keep their new values.
            _isStatComputed = False
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Makes a shallow element-by-element copy. For Double the copy is fully independent of the
    ''' source.
    ''' </summary>
    Private Function CloneList(Of T)(ByVal source As List(Of T)) As List(Of T)
        Dim item As T
        Dim retList As New List(Of T)
        For Each item In source
            retList.Add(item)
        Next
        Return retList
    End Function

#Region "Write Cal Data to .ini file"
    ''' <summary>
    ''' Writes the points to the INI section for this sensor and output type. It returns False only
    ''' when the user declines to overwrite an existing section.
    ''' </summary>
    Public Function WriteCalDataSetToIniFile() As Boolean
        Dim loadIni As New LvIniFile
        Dim sectionName As String
        Dim count As Integer
        Dim nPoint As UInt16
        ' For example, sensor "S1" with Digital output gives the section
        ' "S1__Digital__Calibration", the name ReadCalDataSetFromIniFile looks for.
        sectionName = String.Format("{0}__{1}__Calibration", _sensorName, _outputType.ToString)
        loadIni.Section = sectionName
        ' An existing section is overwritten key by key after the user confirms. A Cancel leaves
        ' it untouched.
        If loadIni.SectionExists() Then
            'The section already exists
            If MsgBox(My.Resources.existsLocally.Replace("%s", _sensorName), _
        MsgBoxStyle.Question Or MsgBoxStyle.OkCancel) <> MsgBoxResult.Ok Then
                Return False
            End If
        End If

        nPoint = PointCount
        ' Stores the current time rather than CalDate, so a reloaded set is dated at the moment it
        ' was written.
        loadIni.WriteString("DateTime", Now.ToString)
        loadIni.WriteInteger("nPoint", PointCount)
        For count = 0 To nPoint - 1
            loadIni.WriteString("C" & count, _cc.Item(count).ToString)
            ' CX, CR and TC are written only for Digital output, matching the lists that only the
            ' five-argument AddPoint fills.
            If _outputType = Enum_SENSOR_OUTPUT.Digital Then
                loadIni.WriteString("CX" & count, _cx.Item(count).ToString)
                loadIni.WriteString("CR" & count, _cr.Item(count).ToString)
                loadIni.WriteString("TC" & count, _tc.Item(count).ToString)
            End If
            loadIni.WriteString("L" & count, _appliedLoad.Item(count).ToString)
        Next
        loadIni.WriteString("LoadDirection", LoadDirection)
        Return True
    End Function
#End Region

#Region "Read Cal Data From .ini file"
    ''' <summary>
    ''' Scans all section names for this sensor's calibration section and rebuilds a data set from
    ''' it. It returns Nothing when the section is missing or holds no points.
    ''' </summary>
    Public Shared Function ReadCalDataSetFromIniFile(ByVal sensorName As String, _
                        ByVal outputType As Enum_SENSOR_OUTPUT) As clsCalDataSet
        Dim index As Short
        Dim nPoint As UInt16
        Dim calSection As String
        Dim retCalDataSet As clsCalDataSet
        Dim calDate As String
        Dim loadIni As New LvIniFile
        Dim iniSections() As String
        iniSections = loadIni.GetAllSectionNames()
        For Each calSection In iniSections
            ' Option Compare Text makes this match ignore case.
            If calSection = String.Format("{0}__{1}__Calibration", sensorName, _
                    outputType.ToString) Then
                retCalDataSet = New clsCalDataSet(sensorName, outputType)
                retCalDataSet.RunNo = 1
                loadIni.Section = calSection
                calDate = loadIni.GetString("DateTime", "")
                ' A missing or unparsable DateTime value falls back to the current time.
                If IsDate(calDate) Then
                    retCalDataSet.CalDate = CDate(calDate)
                Else
                    retCalDataSet.CalDate = Now
                End If
                retCalDataSet.LoadDirection = loadIni.GetString("LoadDirection", "Compression")
                nPoint = loadIni.GetInteger("nPoint", 0)
                ' A matching section with a zero or absent point count returns Nothing at once
                ' without checking later sections.
                If nPoint > 0 Then
                    With loadIni
                        For index = 0 To nPoint - 1
                            ' Always uses the five-argument overload. Keys missing for non-digital
                            ' sets read as 0.0, so CX, CR and TC end up filled with zeros.
                            retCalDataSet.AddPoint(.GetDouble("L" & index, 0.0), _
                                                   .GetDouble("C" & index, 0.0), _
                                                   .GetDouble("CX" & index, 0.0), _
                                                   .GetDouble("CR" & index, 0.0), _
                                                   .GetDouble("TC" & index, 0.0))
                        Next
                    End With
                    Return retCalDataSet
                End If
                Return Nothing
            End If
        Next
        Return Nothing
    End Function
#End Region

#End Region

#Region "Compute Load"
    ''' <summary>
    ''' Converts a count reading to load with the chosen fit, so ComputeStatistics must have built
    ''' that fit first. Option Compare Text makes the "Up" test ignore case, and any other direction
    ''' selects the falling curve, passed as 2 to the two-way fits.
    ''' </summary>
    Public Function ComputeLoadFromCounts(ByVal cc As Double, _
                ByVal curveFitType As LvCurveFit.Enum_FIT_TYPE, _
                Optional ByVal loadDir As String = "Up") As Double
        Select Case curveFitType
            Case LvCurveFit.Enum_FIT_TYPE.Linear
                Return _lFitAll.y(cc)
            Case LvCurveFit.Enum_FIT_TYPE.Quadratic
                Return _qFitAll.y(cc)
            Case LvCurveFit.Enum_FIT_TYPE.Cubic
                Return _cFitAll.y(cc)
            Case LvCurveFit.Enum_FIT_TYPE.Cubic2way
                ' Returns 0 instead of calling an absent or unfitted two-way cubic.
                If _cFit2Way IsNot Nothing AndAlso _cFit2Way.IsFitted Then
                    Return _cFit2Way.y(cc, IIf(loadDir = "Up", 1, 2))
                End If
                Return 0
            Case LvCurveFit.Enum_FIT_TYPE.Pwl
                Return _pwlFitUpOnly.y(cc)
            Case LvCurveFit.Enum_FIT_TYPE.PwlOffset
                If loadDir = "Up" Then
                    Return _pwlOffsetUpOnly.y(cc)
                Else
                    ' Falling-side offsets exist only after a two-way run. Otherwise the rising
                    ' offset curve serves both directions.
                    If _pwlOffsetDownOnly IsNot Nothing Then
                        Return _pwlOffsetDownOnly.y(cc)
                    Else
                        Return _pwlOffsetUpOnly.y(cc)
                    End If
                End If
            Case LvCurveFit.Enum_FIT_TYPE.Pwl2way
                ' When _pwl2Way is Nothing, control leaves the Select without a Return, so the
                ' function yields 0, the Double default.
                If _pwl2Way IsNot Nothing Then
                    Return _pwl2Way.y(cc, IIf(loadDir = "Up", 1, 2))
                End If
            Case LvCurveFit.Enum_FIT_TYPE.CubicSpline1Way
                Return _spline1Way.y(cc)
            Case LvCurveFit.Enum_FIT_TYPE.CubicSpline2Way
                Return _spline2Way.y(cc, IIf(loadDir = "Up", 1, 2))
            Case Else
                ' Reached for any fit type value not listed above.
                Throw New ArgumentException("Invalid curve fit type")
        End Select
    End Function
#End Region

    ''' <summary>
    ''' Sets the tare count on the offset piecewise fits. The falling one is skipped when no two-way
    ''' run created it.
    ''' </summary>
    Public Sub PwlOffSetTare(ByVal countsAtTare As Double)
        _pwlOffsetUpOnly.XTare = countsAtTare
        If _pwlOffsetDownOnly IsNot Nothing Then
            _pwlOffsetDownOnly.XTare = countsAtTare
        End If
    End Sub


#Region "Classes"
    ''' <summary>
    ''' Index 1, 2 and 3 stand for the linear, quadratic and cubic fits. Each ComputeStatistics call
    ''' starts from a fresh instance, so the hysteresis maxima begin at zero.
    ''' </summary>
    Public Class CalStats
        Public o1maxHyst As Double = 0.0
        Public o1nl As Double = 0.0
        Public o1nlhsError As Double = 0.0
        Public o1zrc As Double = 0.0
        Public o2maxHyst As Double = 0.0
        Public o2nl As Double = 0.0
        Public o2nlhsError As Double = 0.0
        Public o2zrc As Double = 0.0
        Public o3maxHyst As Double = 0.0
        Public o3nl As Double = 0.0
        Public o3nlhsError As Double = 0.0
        Public o3zrc As Double = 0.0
        Public Sub New()
        End Sub
    End Class
#End Region

End Class
