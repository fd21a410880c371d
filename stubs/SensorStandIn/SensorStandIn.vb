' Stand-in for the iLoad load sensor (a device), for running LoadVUE-MFG without one. It opens a
' pseudo-terminal, links it as a serial port name (e.g. /dev/ttyUSB0) and answers the sensor's
' serial protocol as clsLsDevices.vb and USBSensor.vb use it. Counts and weight follow the load
' applied to the sensor, which it reads from a file before each reply (the person putting the
' weights on writes that file); what is read back is what was burnt.
'
'   mono SensorStandIn.exe --port /dev/ttyUSB0 --firmware "iLoad V9E" --load FILE
'                          [--serial NAME] [--sku SKU] [--capacity N] [--comm FCM|DQ4000|DS3000]
Imports System.IO
Imports System.Runtime.InteropServices
Imports System.Text

Module SensorStandIn

    <DllImport("libc", SetLastError:=True)> Private Function posix_openpt(ByVal flags As Integer) As Integer
    End Function
    <DllImport("libc")> Private Function grantpt(ByVal fd As Integer) As Integer
    End Function
    <DllImport("libc")> Private Function unlockpt(ByVal fd As Integer) As Integer
    End Function
    <DllImport("libc")> Private Function ptsname(ByVal fd As Integer) As IntPtr
    End Function
    <DllImport("libc", SetLastError:=True)> Private Function open(ByVal path As String, ByVal flags As Integer) As Integer
    End Function
    <DllImport("libc", SetLastError:=True)> Private Function read(ByVal fd As Integer, ByVal buffer() As Byte, ByVal count As IntPtr) As IntPtr
    End Function
    <DllImport("libc", SetLastError:=True)> Private Function write(ByVal fd As Integer, ByVal buffer() As Byte, ByVal count As IntPtr) As IntPtr
    End Function
    <DllImport("libc")> Private Function tcgetattr(ByVal fd As Integer, ByVal termios() As Byte) As Integer
    End Function
    <DllImport("libc")> Private Sub cfmakeraw(ByVal termios() As Byte)
    End Sub
    <DllImport("libc")> Private Function tcsetattr(ByVal fd As Integer, ByVal actions As Integer, ByVal termios() As Byte) As Integer
    End Function
    <DllImport("libc", SetLastError:=True)> Private Function symlink(ByVal target As String, ByVal linkPath As String) As Integer
    End Function

    Private Const O_RDWR As Integer = 2
    Private Const O_NOCTTY As Integer = &H100

    Private _loadFile As String
    Private _firmware As String = "iLoad"
    Private _comm As String = String.Empty
    ''' <summary>Everything burnt, by command name; the name, SKU and capacity are burnt as CS1, CS0 and CLC.</summary>
    Private ReadOnly _burnt As New Dictionary(Of String, String)(StringComparer.OrdinalIgnoreCase)
    Private _tareLoad As Double

    Function Main(ByVal args() As String) As Integer
        Dim portName As String = "/dev/ttyUSB0"
        _burnt("CS1") = "SN0001"
        _burnt("CS0") = "SKU-1"
        _burnt("CLC") = "500"
        For i As Integer = 0 To args.Length - 2 Step 2
            Select Case args(i)
                Case "--port" : portName = args(i + 1)
                Case "--firmware" : _firmware = args(i + 1)
                Case "--load" : _loadFile = args(i + 1)
                Case "--serial" : _burnt("CS1") = args(i + 1)
                Case "--sku" : _burnt("CS0") = args(i + 1)
                Case "--capacity" : _burnt("CLC") = args(i + 1)
                Case "--comm" : _comm = args(i + 1)
                Case Else
                    Console.Error.WriteLine("unknown option " & args(i))
                    Return 2
            End Select
        Next

        Dim master As Integer = posix_openpt(O_RDWR Or O_NOCTTY)
        If master < 0 OrElse grantpt(master) <> 0 OrElse unlockpt(master) <> 0 Then
            Console.Error.WriteLine("cannot open a pseudo-terminal")
            Return 1
        End If
        Dim slaveName As String = Marshal.PtrToStringAnsi(ptsname(master))
        ' Holding the slave open keeps the terminal alive between the program's opens and closes.
        Dim slave As Integer = open(slaveName, O_RDWR Or O_NOCTTY)
        Dim termios(255) As Byte
        tcgetattr(slave, termios)
        cfmakeraw(termios)
        tcsetattr(slave, 0, termios)
        File.Delete(portName) ' also a link left behind by an earlier run
        If symlink(slaveName, portName) <> 0 Then
            Console.Error.WriteLine("cannot link " & portName & " (error " & Marshal.GetLastWin32Error() & ")")
            Return 1
        End If
        Console.WriteLine("sensor stand-in on {0} ({1})", portName, slaveName)

        Dim command As New StringBuilder
        Dim buffer(255) As Byte
        Do
            Dim n As Integer = read(master, buffer, New IntPtr(buffer.Length)).ToInt32()
            If n <= 0 Then
                Threading.Thread.Sleep(50)
                Continue Do
            End If
            For k As Integer = 0 To n - 1
                Dim c As Char = ChrW(buffer(k))
                If c = vbCr Then
                    Dim reply As String = Answer(command.ToString().Trim())
                    command.Clear()
                    If reply IsNot Nothing Then
                        Dim bytes() As Byte = Encoding.ASCII.GetBytes(reply & vbCrLf)
                        write(master, bytes, New IntPtr(bytes.Length))
                    End If
                ElseIf c <> vbLf Then
                    command.Append(c)
                End If
            Next
        Loop
    End Function

    ''' <summary>
    ''' The reply to one command (without its CR LF).
    ''' </summary>
    Function Answer(ByVal command As String) As String
        Dim space As Integer = command.IndexOf(" "c)
        Dim name As String = If(space < 0, command, command.Substring(0, space)).ToUpperInvariant()
        Dim argument As String = If(space < 0, String.Empty, command.Substring(space + 1).Trim())
        Select Case name
            Case ""
                Return If(_comm.Length > 0, "A", "E")
            Case "MODEL"
                Return If(_comm.Length > 0, _comm, "E")
            Case "?"
                Return _firmware
            Case "O0S1", "S"
                Dim load As Double = AppliedLoad()
                Dim cc As Double = 100000 + 40 * load + 0.01 * load * load + 0.00001 * load * load * load
                Return String.Format("{0:0} {1:0} {2:0} {3:0} 0 {4:0}", cc, 50000 + 2 * load, 30000 - load, 2150, 1000 * load)
            Case "O0W1", "W"
                Return (1000 * (AppliedLoad() - _tareLoad)).ToString("0")
            Case "CT0"
                _tareLoad = AppliedLoad()
                Return "OK"
            Case "CF", "QF"
                _burnt("CF") = name.Substring(0, 1)
                Return "OK"
            Case "CAZ", "SAVE", "U354"
                Return "OK"
        End Select
        If argument.Length > 0 Then
            _burnt(name) = argument
            Return "OK"
        End If
        ' A read: the value burnt under that name, where the S of a read stands for the C of the burn.
        Dim value As String = Nothing
        If _burnt.TryGetValue(name, value) Then Return value
        If name.StartsWith("S") AndAlso _burnt.TryGetValue("C" & name.Substring(1), value) Then Return value
        Return "E"
    End Function

    ''' <summary>
    ''' The load on the sensor in lb, as the load file says now (0 without one).
    ''' </summary>
    Private Function AppliedLoad() As Double
        Try
            If _loadFile IsNot Nothing AndAlso File.Exists(_loadFile) Then
                Return Double.Parse(File.ReadAllText(_loadFile).Trim(), Globalization.CultureInfo.InvariantCulture)
            End If
        Catch ex As FormatException
        End Try
        Return 0
    End Function

End Module
