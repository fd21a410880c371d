' Keeps one process-wide list of serial devices found by probing COM ports, exposed read-only
' through IList. Instance creates the single object lazily under a lock, and its constructor reads
' the vid/pid settings and then runs a first scan. RefreshPortList chooses how to find candidate
' ports: by registry, by plain enumeration, or through WMI by default. Each of these clears the
' list and hands every candidate port to DetectFtdiWidgetType, which opens the port at several
' baud rates and classifies the reply; only FCM and iLoad results are stored, as
' clsLsFcmCalibrate. _processedPorts records every probed port, and RefreshOtherPorts skips those
' ports later.
Option Compare Text

Imports System.IO.Ports
Imports System.Management

Imports System.Threading
Imports System.Text.RegularExpressions
Imports LvLib
Imports Microsoft.Win32

Public Class clsLsDevices
    Implements IList(Of clsLsDevice)

  Private Shared instance_ As clsLsDevices

  ''' <summary>
  ''' The lock keeps two first callers from building two instances. The first call also runs the
  ''' whole constructor scan, which can block for several seconds per port.
  ''' </summary>
  Public Overloads Shared Function Instance() As clsLsDevices
    SyncLock padlock
      If instance_ Is Nothing Then
        instance_ = New clsLsDevices
      End If
      Return instance_
    End SyncLock
  End Function
  ''' <summary>
  ''' The vid/pid fields are assigned before RefreshPortList because the scan paths read
  ''' ftdiVidPid_.
  ''' </summary>
  Protected Sub New()
    'Initialize vids/pids
    iLoadVidPid_ = My.Settings.iLoadVidPid
    ftdiVidPid_ = My.Settings.ftdiVidPid
    ds2500VidPid_ = My.Settings.ds2500VidPid
    RefreshPortList()
  End Sub
  Private Shared padlock As New Object()
  Dim lsDevices_ As New List(Of clsLsDevice)

  ReadOnly iLoadVidPid_ As String
  ReadOnly ftdiVidPid_ As String
  ReadOnly ds2500VidPid_ As String

  Private WithEvents deleteILoadWatcher_ As New ManagementEventWatcher
  Private WithEvents addILoadWatcher_ As New ManagementEventWatcher
  Private WithEvents deleteFtdiWatcher_ As New ManagementEventWatcher
  Private WithEvents addFtdiWatcher_ As New ManagementEventWatcher


  Public Event Deleted(ByVal comPort As String)
  Public Event Added(ByVal comPort As String)

  Public Event PortError(ByVal errorMessage As String)
  ''' <summary>
  ''' Shared, so listeners attach at class level; it is raised before every baud-rate attempt, even
  ''' when the port then fails to open.
  ''' </summary>
  Public Shared Event PortScanning(ByVal portName As String, ByVal baudrate As UInt32)

  ''' <summary>
  ''' Names of every port handed to DetectFtdiWidgetType since the last RefreshPortList, whether or
  ''' not a device answered.
  ''' </summary>
  Private _processedPorts As New List(Of String)

  Public Sub RefreshPortList()

    ' Cleared first so a refresh probes every port again, and RefreshOtherPorts only skips ports
    ' from the latest scan.
    _processedPorts.Clear()

    Try
            ' CommandLineArgs.Contains matches whole arguments with the default case-sensitive
            ' string equality, so "/useregistry" does not select this path.
            If My.Application.CommandLineArgs.Contains("/UseRegistry") Then
                RefreshPortListUsingRegistry()
            ElseIf My.Application.CommandLineArgs.Contains("/UseEnum") Then
                RefreshPortListUsingEnumeration()
            Else
                RefreshPortListUsingWMI()
            End If
        Catch ex As UnauthorizedAccessException

            ' Only UnauthorizedAccessException from the chosen path falls back to enumeration;
            ' other exceptions leave this method. A failure of the fallback is shown in a message
            ' box instead of being thrown.
            Try
                RefreshPortListUsingEnumeration()
            Catch ex1 As Exception
                MsgBox(ex1.Message)
            End Try
        End Try

    End Sub


    Sub RefreshPortListUsingWMI()

        Dim ftdiBaud As UInt32

        Dim myRegex As New Regex("COM\d+")
        Dim match As Match
        Dim comPort As String

        Dim lsDevType As clsLsDevice.Enum_LsDevice = clsLsDevice.Enum_LsDevice.Unknown

        Dim query As New System.Management.ObjectQuery("SELECT * FROM Win32_SerialPort")
        Dim scope As New System.Management.ManagementScope
        Dim searcher As New System.Management.ManagementObjectSearcher(scope, query)
        Dim devices As System.Management.ManagementObjectCollection = searcher.Get

        Dim pnpDeviceId As String
        Dim pnpId As String

        lsDevices_.Clear()

        devices.Dispose()
        searcher.Dispose()
        'Check if the device is a serial device
        query = New System.Management.ObjectQuery("SELECT * FROM Win32_PNPEntity")
        scope = New System.Management.ManagementScope
        searcher = New System.Management.ManagementObjectSearcher(scope, query)
        devices = searcher.Get

        ' Each PnP entity whose pnpDeviceId contains ftdiVidPid_ is probed on the first COMn in
        ' its caption; for example, the caption "USB Serial Port (COM7)" gives COM7.
        For Each device As System.Management.ManagementObject In devices
            Try
                ' A missing pnpDeviceId makes the Contains call throw; the empty Catch then skips
                ' that entity and moves on to the next.
                pnpDeviceId = CType(device.Properties("pnpDeviceId").Value, String)

                'ftdi device
                If pnpDeviceId.Contains(ftdiVidPid_) Then
                    pnpId = CType(device.Properties("caption").Value, String)

                    match = myRegex.Match(pnpId)

                    If match.Success Then
                        comPort = match.Value
                        ' ftdiBaud and lsDevType are reused between entities, but
                        ' DetectFtdiWidgetType resets the type to Unknown first, so no earlier
                        ' result carries over.
                        DetectFtdiWidgetType(comPort, ftdiBaud, lsDevType)

                        Select Case lsDevType
                            Case clsLsDevice.Enum_LsDevice.FCM, clsLsDevice.Enum_LsDevice.iLoad
                                ' This path stores the full pnpDeviceId; the registry and
                                ' enumeration paths pass ftdiVidPid_ instead.
                                lsDevices_.Add(New clsLsFcmCalibrate(comPort, ftdiBaud, lsDevType, pnpDeviceId))
                        End Select
                    End If
                End If


            Catch ex As Exception

            End Try
        Next
        devices.Dispose()
        searcher.Dispose()

    End Sub

    Sub RefreshPortListUsingRegistry()
        Dim ftdiBaud As UInt32

        Dim lsDevType As clsLsDevice.Enum_LsDevice = clsLsDevice.Enum_LsDevice.Unknown

        lsDevices_.Clear()

        ' A port is probed only when a VID_0403+PID_6001 subkey's instance 0000 names it in
        ' PortName. Any other instance number is not read.
        For Each comPort As String In System.IO.Ports.SerialPort.GetPortNames
            Try
                ' If the FTDIBUS key is absent, the next line throws and this port is skipped. The
                ' key is reopened for every port and closed again after it.
                Using ftdiRegKey As RegistryKey = My.Computer.Registry.LocalMachine.OpenSubKey("SYSTEM\CurrentControlSet\Enum\FTDIBUS")
                    Dim devices() As String = ftdiRegKey.GetSubKeyNames()

                    For Each devName In devices
                        If devName.StartsWith("VID_0403+PID_6001") Then
                            Dim parameterStr As String = "HKEY_LOCAL_MACHINE\SYSTEM\CurrentControlSet\Enum\FTDIBUS\" & devName & "\0000\Device Parameters"
                            Dim val As Object = My.Computer.Registry.GetValue(parameterStr, "PortName", Nothing)
                            If Not val Is Nothing Then
                                ' Case-insensitive here, so a stored "com3" matches "COM3". Two
                                ' subkeys naming the same port probe and add that port twice.
                                If CType(val, String) = comPort Then
                                    DetectFtdiWidgetType(comPort, ftdiBaud, lsDevType)
                                    Select Case lsDevType
                                        Case clsLsDevice.Enum_LsDevice.FCM, clsLsDevice.Enum_LsDevice.iLoad
                                            lsDevices_.Add(New clsLsFcmCalibrate(comPort, ftdiBaud, lsDevType, ftdiVidPid_))
                                    End Select
                                End If
                            End If
                        End If
                    Next
                End Using
            Catch ex As Exception

            End Try
        Next
    End Sub

    ''' <summary>
    ''' Probes every port name without any ID filter. It is the slowest path, since a silent port
    ''' costs about six seconds over three rates.
    ''' </summary>
    Sub RefreshPortListUsingEnumeration()
        Dim ftdiBaud As UInt32

        Dim lsDevType As clsLsDevice.Enum_LsDevice = clsLsDevice.Enum_LsDevice.Unknown

        lsDevices_.Clear()

        For Each comPort As String In System.IO.Ports.SerialPort.GetPortNames
            Try
                DetectFtdiWidgetType(comPort, ftdiBaud, lsDevType)
                Select Case lsDevType
                    Case clsLsDevice.Enum_LsDevice.FCM, clsLsDevice.Enum_LsDevice.iLoad
                        lsDevices_.Add(New clsLsFcmCalibrate(comPort, ftdiBaud, lsDevType, ftdiVidPid_))
                End Select
            Catch ex As Exception

            End Try
        Next
    End Sub

    ''' <summary>
    ''' Returns through ByRef: comPortType is Unknown unless a reply is recognized, and baudRate
    ''' holds the last rate tried, including when nothing answered.
    ''' </summary>
    Private Sub DetectFtdiWidgetType(ByVal portName As String, ByRef baudRate As UInt32, ByRef comPortType As clsLsDevice.Enum_LsDevice, Optional only9600 As Boolean = False)

        _processedPorts.Add(portName)

        comPortType = clsLsDevice.Enum_LsDevice.Unknown

        Dim ftdiBaudrateTest() As UInt32
        ' _gUseHighSpeed takes precedence over only9600, so RefreshOtherPorts still tries all
        ' three rates when it is set.
        If _gUseHighSpeed Then
            ftdiBaudrateTest = {230400, 9600, 115200}
        ElseIf only9600 Then
            ftdiBaudrateTest = {9600}
        Else
            ftdiBaudrateTest = {9600, 230400, 115200}
        End If

        For Each testBaudrate As UInt32 In ftdiBaudrateTest
            Dim testPortType As String
            Dim testPort As New SerialPort
            RaiseEvent PortScanning(portName, testBaudrate)
            baudRate = testBaudrate
            With testPort
                .BaudRate = CInt(baudRate)
                .Parity = IO.Ports.Parity.None
                .StopBits = IO.Ports.StopBits.One
                .DataBits = 8
                .DiscardNull = True
                .Handshake = IO.Ports.Handshake.None
                .PortName = portName
                .ReadTimeout = 1000

                Try
                    .Open()
                    .Write(vbCr) 'get us cr to CR
                    Thread.Sleep(1000)
                    ' Drops whatever the first CR produced, so the next read sees only the reply
                    ' to the second CR.
                    .DiscardInBuffer()
                    .Write(vbCr)
                    Thread.Sleep(1000)

                    ' ReadExisting takes only what arrived during the second one-second wait; Trim
                    ' removes the surrounding CR/LF.
                    testPortType = .ReadExisting().Trim

                    ' A bare "A" reply leads to a MODEL query. ReadTo waits up to the one-second
                    ' ReadTimeout for a CR and otherwise throws TimeoutException, which is caught
                    ' below as an empty type.
                    If testPortType = "A" Then
                        .DiscardInBuffer()
                        SerialPortSlowWrite(testPort, "MODEL" & vbCr)
                        Thread.Sleep(1000)
                        testPortType = .ReadTo(vbCr).Trim
                        .DiscardInBuffer()
                    End If
                Catch ex As Exception
                    testPortType = String.Empty
                    ' Open or read failures, such as a port in use or a timeout, are reported and
                    ' treated as no answer at this rate, so the loop tries the next rate.
                    RaiseEvent PortError(ex.Message)
                Finally
                    If .IsOpen Then
                        .Close()
                        ' Spins until the driver reports the port closed, so the next rate's Open
                        ' does not meet a port still closing.
                        Do Until Not .IsOpen

                        Loop
                    End If
                End Try
            End With
            ' Like with Option Compare Text also accepts lower-case "fcm" prefixes. DS3000 and DQ4000
            ' are recognized here, but the callers add only FCM and iLoad units to the list.
            If testPortType Like "FCM*" Then
                comPortType = clsLsDevice.Enum_LsDevice.FCM
                Exit For
            ElseIf testPortType = "DS3000" Then
                comPortType = clsLsDevice.Enum_LsDevice.DS3000
                Exit For
            ElseIf testPortType = "DQ4000" Then
                comPortType = clsLsDevice.Enum_LsDevice.DQ4000
                Exit For
            ElseIf testPortType = "E" OrElse testPortType = "iLoad" Then
                comPortType = clsLsDevice.Enum_LsDevice.iLoad
                Exit For

            End If

            testPort = Nothing

        Next

    End Sub

    Public Sub DestroyWatchers()


    End Sub

    Private Sub Add(ByVal item As clsLsDevice) Implements System.Collections.Generic.ICollection(Of clsLsDevice).Add

    End Sub

    Private Sub Clear() Implements System.Collections.Generic.ICollection(Of clsLsDevice).Clear

    End Sub

    ''' <summary>
    ''' Uses the list's default equality for clsLsDevice, not a port-name match.
    ''' </summary>
    Public Overloads Function Contains(ByVal item As clsLsDevice) As Boolean Implements System.Collections.Generic.ICollection(Of clsLsDevice).Contains
        Contains = lsDevices_.Contains(item)
    End Function

    ''' <summary>
    ''' First device whose PortName equals portName, ignoring case under Option Compare Text.
    ''' </summary>
    Public Overloads Function Contains(ByVal portName As String) As Boolean
        For Each lsDev As clsLsDevice In lsDevices_
            If lsDev.PortName = portName Then Return True
        Next
        Return False
    End Function

    Private Sub CopyTo(ByVal array() As clsLsDevice, ByVal arrayIndex As Integer) Implements System.Collections.Generic.ICollection(Of clsLsDevice).CopyTo

    End Sub

    Public ReadOnly Property Count() As Integer Implements System.Collections.Generic.ICollection(Of clsLsDevice).Count
        Get
            Count = lsDevices_.Count
        End Get
    End Property

    Public ReadOnly Property IsReadOnly() As Boolean Implements System.Collections.Generic.ICollection(Of clsLsDevice).IsReadOnly
        Get
            IsReadOnly = True
        End Get
    End Property

    Private Function Remove(ByVal item As clsLsDevice) As Boolean Implements System.Collections.Generic.ICollection(Of clsLsDevice).Remove

    End Function

    Public Function GetEnumerator() As System.Collections.Generic.IEnumerator(Of clsLsDevice) Implements System.Collections.Generic.IEnumerable(Of clsLsDevice).GetEnumerator
        ' The List enumerator is a structure; converting it to the interface boxes it, so the
        ' caller walks the live lsDevices_ list.
        Return CType(lsDevices_.GetEnumerator, System.Collections.Generic.IEnumerator(Of clsLsDevice))
    End Function

    Public Function GetEnumerator1() As System.Collections.IEnumerator Implements System.Collections.IEnumerable.GetEnumerator
        Return CType(lsDevices_.GetEnumerator, System.Collections.IEnumerator)
    End Function

    ''' <summary>
    ''' Same case-insensitive match as Contains(String); returns the first hit, or Nothing when none
    ''' matches.
    ''' </summary>
    Public Function Find(ByVal portName As String) As clsLsDevice
        For Each lsDev In lsDevices_
            If lsDev.PortName = portName Then Return lsDev
        Next
        Return Nothing
    End Function

    ''' <summary>
    ''' Sends one Write call per character, so "MODEL" &amp; vbCr goes out as six separate writes.
    ''' </summary>
    Private Sub SerialPortSlowWrite(ByVal port As SerialPort, ByVal str As String)
        For Each ch As Char In str
            port.Write(ch)
        Next
    End Sub
    Public Function IndexOf(ByVal item As clsLsDevice) As Integer Implements IList(Of clsLsDevice).IndexOf
        IndexOf = lsDevices_.IndexOf(item)
    End Function

    Public Sub Insert(ByVal index As Integer, ByVal item As clsLsDevice) Implements IList(Of clsLsDevice).Insert

    End Sub

    Public Overloads Property Item(ByVal index As Integer) As clsLsDevice Implements IList(Of clsLsDevice).Item
        Get
            Return lsDevices_(index)
        End Get
        Set(ByVal value As clsLsDevice)

        End Set
    End Property

    ''' <summary>
    ''' List.RemoveAt throws ArgumentOutOfRangeException for an index outside 0 to Count - 1.
    ''' </summary>
    Public Sub RemoveAt(ByVal index As Integer) Implements IList(Of clsLsDevice).RemoveAt
        lsDevices_.RemoveAt(index)
    End Sub

    Public Sub RemoveDeviceAtComPort(portName As String)

        ' Walks backwards so each removal shifts only entries already checked; every device on the
        ' port is removed, not just the first.
        For i As Int16 = lsDevices_.Count - 1 To 0 Step -1
            If lsDevices_(i).PortName = portName Then
                lsDevices_.RemoveAt(i)
            End If
        Next
    End Sub


    ''' <summary>
    ''' Finds the VID_0403+PID_6001 entry whose instance 0000 PortName equals ftdiPortName and
    ''' writes latencyVal as a DWord when the stored LatencyTimer differs and the AutoSet ini value
    ''' (default True) allows it. Any exception, such as a missing key or denied write, is
    ''' swallowed.
    ''' </summary>
    Private Sub SetLatencyTimer(ByVal ftdiPortName As String, ByVal latencyVal As UInt16)

        Try
            Dim ftdiRegKey As RegistryKey = My.Computer.Registry.LocalMachine.OpenSubKey("SYSTEM\CurrentControlSet\Enum\FTDIBUS")
            Dim devices() As String = ftdiRegKey.GetSubKeyNames()

            For Each devName In devices
                If devName.StartsWith("VID_0403+PID_6001") Then
                    Dim parameterStr = "HKEY_LOCAL_MACHINE\SYSTEM\CurrentControlSet\Enum\FTDIBUS\" & devName & "\0000\Device Parameters"
                    Dim val As Object = My.Computer.Registry.GetValue(parameterStr, "PortName", Nothing)
                    If Not val Is Nothing Then
                        If CType(val, String) = ftdiPortName Then
                            Dim latencyValObject As Object = My.Computer.Registry.GetValue(parameterStr, "LatencyTimer", Nothing)
                            If Not latencyValObject Is Nothing Then
                                ' A stored value above 65535 makes Convert.ToUInt16 throw
                                ' OverflowException, which the outer Catch swallows, so nothing is
                                ' written.
                                latencyValObject = Convert.ToUInt16(latencyValObject)
                                If latencyValObject <> latencyVal Then
                                    Dim ini As New LvIniFile("", "LatencyTimer")
                                    Dim autoSet As Boolean = ini.GetBoolean("AutoSet", True)

                                    If autoSet Then My.Computer.Registry.SetValue(parameterStr, "LatencyTimer", latencyVal, RegistryValueKind.DWord)
                                End If
                            End If
                        End If
                    End If
                End If
            Next

        Catch ex As Exception

        Finally

        End Try

    End Sub

    ''' <summary>
    ''' Probes, at 9600 only, the ports the last scan did not reach, and appends matches without
    ''' clearing the list. The stored ID is "0" because no registry or PnP entry was read.
    ''' </summary>
    Private Sub RefreshOtherPorts()
        Dim ftdiBaud As UInt32

        Dim lsDevType As clsLsDevice.Enum_LsDevice = clsLsDevice.Enum_LsDevice.Unknown

        For Each comPort As String In System.IO.Ports.SerialPort.GetPortNames
            ' List.Contains compares case-sensitively, so "com3" is probed again even when "COM3"
            ' was processed.
            If _processedPorts.Contains(comPort) Then Continue For
            Try
                DetectFtdiWidgetType(comPort, ftdiBaud, lsDevType, True)
                Select Case lsDevType
                    Case clsLsDevice.Enum_LsDevice.FCM, clsLsDevice.Enum_LsDevice.iLoad
                        lsDevices_.Add(New clsLsFcmCalibrate(comPort, ftdiBaud, lsDevType, "0"))
                End Select
            Catch ex As Exception

            End Try
        Next
    End Sub
End Class
