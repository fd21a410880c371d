Imports System.IO

''' <summary>
''' Runs the sensor stand-in on a port name of its own for one test.
''' </summary>
Public NotInheritable Class StandIn
    Implements IDisposable

    Public ReadOnly Port As String
    Private ReadOnly _loadFile As String = Path.GetTempFileName()
    Private ReadOnly _process As Process

    ''' <param name="firmware">A firmware setting's name (v9E ...), DQ4000, or production for no known id.</param>
    Public Sub New(ByVal port As String, Optional ByVal firmware As String = "v9E", Optional ByVal comm As String = Nothing)
        Me.Port = port
        Load = 0
        Dim line As String = "iLoad"
        If firmware = "DQ4000" Then
            line = "DQ4000"
        ElseIf firmware <> "production" Then
            line = "iLoad " & CStr(LoadVUE.My.MySettings.Default(firmware & "_id")).Split(";"c)(0)
        End If
        Dim exe As String = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "SensorStandIn.exe")
        Dim args As String = String.Format("""{0}"" --port {1} --firmware ""{2}"" --load ""{3}""", exe, port, line, _loadFile)
        If comm IsNot Nothing Then args &= " --comm " & comm
        _process = Process.Start(New ProcessStartInfo("mono", args) With {.UseShellExecute = False, .RedirectStandardOutput = True})
        ' The stand-in prints its first line once the port is linked.
        _process.StandardOutput.ReadLine()
    End Sub

    ''' <summary>The load on the sensor, in lb.</summary>
    Public WriteOnly Property Load As Double
        Set(ByVal value As Double)
            File.WriteAllText(_loadFile, value.ToString(Globalization.CultureInfo.InvariantCulture))
        End Set
    End Property

    Public Sub Dispose() Implements IDisposable.Dispose
        _process.Kill()
        _process.WaitForExit()
        File.Delete(Port)
        File.Delete(_loadFile)
    End Sub
End Class
