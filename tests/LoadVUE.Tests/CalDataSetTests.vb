Imports System.IO
Imports LoadVUE.clsGlobals

' The tests share the program's INI file, so they run one at a time.
<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Tests clsCalDataSet: saving to and reading from the INI file, the statistics, and load computed
''' from counts with each fit type.
''' </summary>
Public Class CalDataSetTests

    ' Up: load = 0.1 cc - 100; down: load = 0.09 cc - 50; both meet at the top point cc 5000.
    Friend Shared Function TwoWayRun(ByVal name As String) As clsCalDataSet
        Dim cal As New clsCalDataSet(name, Enum_SENSOR_OUTPUT.Digital)
        For Each cc As Double In {1000.0, 2000, 3000, 4000, 5000}
            ' Up points: cc 1000 gives 0 lb and cc 5000 gives 400 lb. CX and CR are cc + 1 and cc
            ' + 2, so a read-back that mixed up the columns would fail.
            cal.AddPoint(0.1 * cc - 100, cc, cc + 1, cc + 2, 21.5)
        Next
        For Each cc As Double In {4000.0, 3000, 2000, 1000}
            ' Down points: cc 4000 gives 310 lb against 300 on the way up, and the gap widens to
            ' 40 lb at cc 1000. TC 22.5 sets these points apart from the up points.
            cal.AddPoint(0.09 * cc - 50, cc, cc + 1, cc + 2, 22.5)
        Next
        Return cal
    End Function

    Friend Shared Sub DeleteIniFile()
        ' Every test that saves starts from an INI file with no sections left by an earlier test.
        File.Delete(New LvLib.LvIniFile().FileName)
    End Sub

    <Fact>
    Public Sub SavedRunReadsBackWithItsPointsDirectionAndDate()
        DeleteIniFile()
        Dim cal As clsCalDataSet = TwoWayRun("RT-1")
        cal.LoadDirection = "Tension"
        Assert.True(cal.WriteCalDataSetToIniFile())

        ' Asking for "rt-1" finds the run saved as "RT-1", so the lookup ignores case.
        Dim back As clsCalDataSet = clsCalDataSet.ReadCalDataSetFromIniFile("rt-1", Enum_SENSOR_OUTPUT.Digital)
        Assert.NotNull(back)
        Assert.Equal(cal.PointCount, back.PointCount)
        For i As UShort = 0 To cal.PointCount - 1
            ' Loads are compared to 9 decimal places; counts and TC must match exactly.
            Assert.Equal(cal(i), back(i), 9)
            Assert.Equal(cal.CC(i), back.CC(i))
            Assert.Equal(cal.CX(i), back.CX(i))
            Assert.Equal(cal.CR(i), back.CR(i))
            Assert.Equal(cal.TC(i), back.TC(i))
        Next
        Assert.Equal("Tension", back.LoadDirection)
        ' CalDate is set when the run is written, so it falls within the last minute.
        Assert.InRange((Now - back.CalDate).TotalSeconds, 0, 60)
        ' A name that was never saved reads back as Nothing.
        Assert.Null(clsCalDataSet.ReadCalDataSetFromIniFile("RT-2", Enum_SENSOR_OUTPUT.Digital))
        ' A run with no points is saved too, and reads back as none.
        Assert.True(New clsCalDataSet("RT-3", Enum_SENSOR_OUTPUT.Digital).WriteCalDataSetToIniFile())
        Assert.Null(clsCalDataSet.ReadCalDataSetFromIniFile("RT-3", Enum_SENSOR_OUTPUT.Digital))
    End Sub

    <Fact>
    Public Sub SavingOverASensorsOwnSectionAsksFirst()
        DeleteIniFile()
        Dim questions As New List(Of String)
        ' Closes each message box as it opens (Cancel), noting what it asked.
        Using closer As New Windows.Forms.Timer With {.Interval = 300}
            AddHandler closer.Tick,
                Sub()
                    ' The open forms are copied to a list first, because closing a form changes
                    ' OpenForms while it is being enumerated.
                    For Each f As Windows.Forms.Form In New List(Of Windows.Forms.Form)(Windows.Forms.Application.OpenForms.Cast(Of Windows.Forms.Form)())
                        questions.Add(f.GetType().Name)
                        f.Close()
                    Next
                End Sub
            ' A Windows Forms timer ticks inside the message loop that a modal message box runs,
            ' so it can close the box while WriteCalDataSetToIniFile waits.
            closer.Start()
            ' The first save of OW-1 asks nothing.
            Assert.True(TwoWayRun("OW-1").WriteCalDataSetToIniFile())
            Assert.Empty(questions)
            Dim second As clsCalDataSet = TwoWayRun("OW-1")
            second.LoadDirection = "Tension"
            ' Saving OW-1 again asks once, and cancelling makes the write return False.
            Assert.False(second.WriteCalDataSetToIniFile())
            Assert.Single(questions)
        End Using
        ' The cancelled save left the first run's default direction, Compression, in place.
        Assert.Equal("Compression", clsCalDataSet.ReadCalDataSetFromIniFile("OW-1", Enum_SENSOR_OUTPUT.Digital).LoadDirection)
    End Sub

    <Fact>
    Public Sub ComputeStatisticsNeedsFourPoints()
        Dim cal As New clsCalDataSet("S", Enum_SENSOR_OUTPUT.Digital)
        cal.AddPoint(0, 1000, 0, 0, 0)
        cal.AddPoint(100, 2000, 0, 0, 0)
        cal.AddPoint(200, 3000, 0, 0, 0)
        ' Three points are one too few, so no statistics are computed.
        Assert.False(cal.ComputeStatistics(400))
        Assert.False(cal.IsStatComputed)
    End Sub

    <Fact>
    Public Sub OneWayRunHasNoHysteresisOrZeroReturn()
        Dim cal As New clsCalDataSet("S", Enum_SENSOR_OUTPUT.Digital)
        For Each cc As Double In {1000.0, 2000, 3000, 4000, 5000}
            cal.AddPoint(0.1 * cc - 100, cc, 0, 0, 0)
        Next
        ' 400 is the full scale that the hysteresis percentage divides by.
        Assert.True(cal.ComputeStatistics(400))
        Assert.True(cal.IsOneWayLoading)
        Assert.Equal(0.0, cal.Stats.o1maxHyst)
        ' A one-way run gets -9999 for zero return.
        Assert.Equal(-9999.0, cal.Stats.o1zrc)
        Assert.Equal(0.1, cal.LinearFit.Coeff(1), 9)
        ' cc 2500 lies halfway between cc 2000 (100 lb) and cc 3000 (200 lb), which gives 150 lb.
        Assert.Equal(150.0, cal.ComputeLoadFromCounts(2500, LvCurveFit.Enum_FIT_TYPE.Pwl), 9)
        Assert.Equal(150.0, cal.ComputeLoadFromCounts(2500, LvCurveFit.Enum_FIT_TYPE.CubicSpline1Way), 9)
    End Sub

    <Fact>
    Public Sub TwoWayRunFitsEachBranchAndMeasuresHysteresis()
        Dim cal As clsCalDataSet = TwoWayRun("S")
        Assert.True(cal.ComputeStatistics(400))
        Assert.False(cal.IsOneWayLoading)
        ' Each branch is fitted alone, giving the slopes of its own line.
        Assert.Equal(0.1, cal.LinearFitUpOnly.Coeff(1), 9)
        Assert.Equal(0.09, cal.LinearFitDownOnly.Coeff(1), 9)
        ' Widest gap at cc 1000: 40 lb, i.e. 100 * 40 / 400 / 2.
        Assert.Equal(5.0, cal.Stats.o1maxHyst, 9)
    End Sub

    <Fact>
    Public Sub ComputeLoadFromCountsUsesTheChosenFitAndBranch()
        Dim cal As clsCalDataSet = TwoWayRun("S")
        Assert.True(cal.ComputeStatistics(400))
        For Each t As LvCurveFit.Enum_FIT_TYPE In {LvCurveFit.Enum_FIT_TYPE.Linear, LvCurveFit.Enum_FIT_TYPE.Quadratic, LvCurveFit.Enum_FIT_TYPE.Cubic}
            ' A single fit through both branches lands between the up answer and the down answer.
            Assert.InRange(cal.ComputeLoadFromCounts(2500, t), 150.0, 175.0)
        Next
        For Each t As LvCurveFit.Enum_FIT_TYPE In {LvCurveFit.Enum_FIT_TYPE.Cubic2Way, LvCurveFit.Enum_FIT_TYPE.PwlOffset, LvCurveFit.Enum_FIT_TYPE.Pwl2Way, LvCurveFit.Enum_FIT_TYPE.CubicSpline2Way}
            ' At cc 2500 the up line gives 0.1 * 2500 - 100 = 150 and the down line gives 0.09 *
            ' 2500 - 50 = 175.
            Assert.Equal(150.0, cal.ComputeLoadFromCounts(2500, t, "Up"), 6)
            Assert.Equal(175.0, cal.ComputeLoadFromCounts(2500, t, "Down"), 6)
        Next
        ' On a two-way run, Pwl gives the up line's 150.
        Assert.Equal(150.0, cal.ComputeLoadFromCounts(2500, LvCurveFit.Enum_FIT_TYPE.Pwl), 6)
        ' In a two-way run the one-way spline is built from the down points.
        Assert.Equal(175.0, cal.ComputeLoadFromCounts(2500, LvCurveFit.Enum_FIT_TYPE.CubicSpline1Way), 6)
        ' A fit type outside the enumeration throws ArgumentException.
        Assert.Throws(Of ArgumentException)(Function() cal.ComputeLoadFromCounts(2500, CType(99, LvCurveFit.Enum_FIT_TYPE)))
    End Sub
End Class

Public Class VerifyDataSetTests
    <Fact>
    Public Sub ErrorIsPercentOfCapacityAndTheLargestIsKept()
        Dim v As New clsVerifyDataSet("S", Enum_SENSOR_OUTPUT.Digital)
        v.SensorCapacity = 1000
        v.AddPoint(500, 1, 2, 3, 4, 502, 0)
        v.AddPoint(800, 795)
        Assert.True(v.ComputeStatistics())
        ' Errors are 502 - 500 = 2 (0.2 %) and 795 - 800 = -5 (0.5 % of 1000); the larger one
        ' belongs to the second point.
        Assert.Equal(0.5, v.MaxErrPercent, 9)
        Assert.Equal(1, v.MaxAppliedLoadPointIndex)
    End Sub

    <Fact>
    Public Sub CapacityBelowOneIsRefused()
        Dim v As New clsVerifyDataSet("S", Enum_SENSOR_OUTPUT.Digital)
        v.SensorCapacity = 0.5
        ' AddPoint refuses any point while capacity is below 1.
        Assert.Throws(Of Data.ConstraintException)(Sub() v.AddPoint(1, 1))
    End Sub
End Class

Public Class MovingAverageTests
    <Fact>
    Public Sub MovingAverageKeepsTheLastWindowOfReadings()
        Dim a As New clsMovingAverage(3)
        For Each x As Double In {1.0, 2, 3, 4}
            a.NewValue(x)
        Next
        ' The window of 3 keeps 2, 3 and 4, whose average is 3.
        Assert.Equal(3.0, a.Average, 9)
        a.Reset()
        ' After Reset, the first reading alone is the average.
        a.NewValue(10)
        Assert.Equal(10.0, a.Average, 9)
    End Sub

    <Fact>
    Public Sub WeightedAverageIgnoresAnOutlierAndJumpsAfterThreeSharpMoves()
        Dim a As New clsWeightedMovingAverage(4, 10)
        For i As Integer = 1 To 4
            a.NewValue(100)
        Next
        a.NewValue(150)
        ' A lone reading 50 away from 100 leaves the average at 100.
        Assert.Equal(100.0, a.Average, 9)
        a.NewValue(100)
        Assert.Equal(100.0, a.Average, 9)
        a.NewValue(115)
        a.NewValue(118)
        ' 115 and 118 each lie more than 10 from 100, yet two such readings still leave the
        ' average unchanged.
        Assert.Equal(100.0, a.Average, 9)
        a.NewValue(120)
        ' A third reading in a row that far off (120) moves the average straight to that reading.
        Assert.Equal(120.0, a.Average, 9)
    End Sub
End Class
