' Samples a voltage through a native DLL on a background thread and keeps a moving average that
' callers can read at any time. The constructor starts sampling at once, and each loop pass pushes
' one reading into voltsAvg. Close asks the loop to stop.
Option Compare Text
Option Strict On
Option Explicit On 

Public Class clsVoltageSensor

#Region "Private Members"

    ''' <summary>
    ''' Native entry point that takes no arguments and returns one reading in volts.
    ''' </summary>
    Private Declare Auto Function ReadAi0Volts Lib "VoltageCal6008.dll" () As Double
    WithEvents backgroundworker1 As System.ComponentModel.BackgroundWorker
    Dim noOfReadings_ As Long
    Dim readingsToAverage_ As Short = 10
    Private nPoint_ As Short

    Public voltsAvg As clsMovingAverage
    Dim sensorName_ As String
    Public tag As String

#End Region


#Region " Enums "
    Public Enum ENUM_QUERY_TYPE
        none
        voltsToCalibrate
        loadFromVolts
        load
    End Enum

#End Region

#Region "CONSTRUCTOR"
    Sub New()
        ' The average is built before the worker starts, so the loop never sees voltsAvg as
        ' Nothing.
        voltsAvg = New clsMovingAverage(CUShort(readingsToAverage_))

        backgroundworker1 = New System.ComponentModel.BackgroundWorker
        backgroundworker1.WorkerSupportsCancellation = True
        backgroundworker1.RunWorkerAsync()


    End Sub
#End Region

#Region "Properties"

    Public Property SensorName() As String
        Get
            Return sensorName_
        End Get
        Set(ByVal Value As String)
            sensorName_ = Value
        End Set
    End Property

#End Region 'Properties

    Private Sub backgroundworker1_DoWork(ByVal sender As Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles backgroundworker1.DoWork

        Dim v As Double
        While True
            ' Cancellation is checked once per pass, so after Close the thread ends after the
            ' current read and sleep.
            If backgroundworker1.CancellationPending = True Then
                Return
            End If

            Try
                v = ReadAi0Volts()
                ' A failed read throws past this line, so it never enters the average.
                voltsAvg.NewValue(v)
            Catch

            End Try

            System.Threading.Thread.Sleep(1)
        End While

    End Sub

    Property ReadingsToAverage() As Short
        Get
            Return readingsToAverage_
        End Get

        Set(ByVal Value As Short)

            ' Replacing the average discards all past readings, and the worker feeds the new
            ' object from its next pass on. CUShort throws an OverflowException for a negative
            ' value.
            readingsToAverage_ = Value
            voltsAvg = New clsMovingAverage(CUShort(readingsToAverage_))
        End Set
    End Property

    Function GetCurrentVoltageReading() As Double

        Return voltsAvg.Average

    End Function

    ''' <summary>
    ''' Stops the sampling thread; the owner calls it when done with the sensor.
    ''' </summary>
    Public Sub Close()
        backgroundworker1.CancelAsync()
    End Sub

End Class
