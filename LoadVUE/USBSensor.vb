' Drives a load sensor over a serial port. The constructor opens the port, identifies the firmware
' from the reply to "?", reads the serial number, SKU and load capacity, then closes the port
' again. Every later operation follows the same shape: TryOpen, then commands written one
' character at a time by SerialPortSlowWrite, with input drained through ClearInBuffer or
' DiscardInBuffer, then TryClose. Continuous readings run in the background: StartQuery sets
' _queryType under _objLock and sends the first poll, and each DataReceived event parses one reply
' into the w0Avg and s0Avg filters and sends the next poll until StopQuery resets the mode. The
' firmware found at construction selects the poll commands, the query lists in
' ReadBurntCoefficients and the commands written by the Burn methods, and Option Compare Text
' makes the = string comparisons here, such as the read-back checks, case-insensitive.
Option Compare Text
Option Explicit On

Imports System.IO.Ports

''' <summary>
''' Holds one sensor's port, identity, firmware-specific command strings and reading filters; the
''' port is closed between operations, and each public operation opens and closes it itself.
''' </summary>
Public Class USBSensor

#Region " local variables"
    ''' <summary>
    ''' WithEvents connects thisPort_DataReceived to this port. The constructor always assigns it,
    ''' and its open or closed state changes many times over the object's life.
    ''' </summary>
    Protected WithEvents thisPort As SerialPort = Nothing
    Protected _sensorName As String
    Protected _sku As String
    ''' <summary>
    ''' Sets the number of replies GetCalibrationCounts and ReadO0W1 collect before returning, the
    ''' size handed to every filter built here, and the warm-up length during which the data handler
    ''' keeps isAlive_ False.
    ''' </summary>
    Protected _readingsToAverage As UShort = 5  ' weight ma default of five readings

    ''' <summary>
    ''' Holds the jump threshold in thousandths, as set by ThresholdLb; for example, 2.5 becomes
    ''' 2500.
    ''' </summary>
    Private _thresholdMLb As UShort     'used to switch filters
    ''' <summary>
    ''' Chooses between clsWeightedMovingAverage and clsMovingAverage whenever w0Avg is rebuilt in
    ''' StartQuery or the constructor.
    ''' </summary>
    Private _useJumpThreshold As Boolean
    Private portName_ As String
    ''' <summary>
    ''' StartQuery and ThresholdLb replace this filter with a new instance rather than reset it, so
    ''' code that kept the earlier instance keeps seeing that instance.
    ''' </summary>
    Public w0Avg As IMovingAverage
    ''' <summary>
    ''' Holds four count filters, indices 0 to 3, created once in the constructor and only reset
    ''' afterwards; filter k takes token k of a counts reply.
    ''' </summary>
    Public s0Avg(3) As clsMovingAverage
    ''' <summary>
    ''' Lists the separators used to split replies: the letters S and A, CR, LF, tab, space and NUL.
    ''' Split matches characters exactly, so lowercase s or a stay inside tokens; for example, "12
    ''' 34" gives "12" and "34".
    ''' </summary>
    Protected delimiters() As Char = ("SA" & vbCr & vbLf & vbTab & Space(1) & vbNullChar).ToCharArray
    ''' <summary>
    ''' Holds the poll sent for loadFromCounts and GetCalibrationCounts. Although ReadOnly, it is
    ''' reassigned inside the constructor to "S" for v9APWL, v8D, v9C and v9E, which VB allows only
    ''' there.
    ''' </summary>
    Protected ReadOnly _o0s1 As String
    ''' <summary>
    ''' Holds the poll sent for load queries and ReadO0W1; the constructor changes it to "W" for the
    ''' same four firmwares as _o0s1.
    ''' </summary>
    Protected ReadOnly _o0w1 As String
    Public tag As String                ' user tag for easy id
#End Region

#Region " Port Exception"
    'Event for capturing port exception
    Public Event PortException(ByVal message As String)

#End Region

    ''' <summary>
    ''' Is overwritten by the SLC reply in the constructor; it keeps 10 only on DQ4000, because that
    ''' firmware skips the SLC query.
    ''' </summary>
    Protected _loadCapacity As Integer = 10
    ''' <summary>
    ''' Gives the milliseconds used as the write timeout, as the pause between open attempts and as
    ''' the interval between close checks.
    ''' </summary>
    Private Const WTIME As Integer = 150
    Private Const MAX_ATTEMPTS As Integer = 2
    ''' <summary>
    ''' Is set True on each DataReceived event and pushed back to False while fewer than
    ''' _readingsToAverage readings have been counted, so it stays True only once the filters have
    ''' filled.
    ''' </summary>
    Public isAlive_ As Boolean = False
    ''' <summary>
    ''' Counts the readings since the last StartQuery; it stops rising once it reaches
    ''' _readingsToAverage.
    ''' </summary>
    Protected _noOfReadings As ULong = 0
    Private _baudRate As Integer = 9600
    Protected _queryType As ENUM_QUERY_TYPE = ENUM_QUERY_TYPE.none
    ''' <summary>
    ''' Guards _queryType between the calling thread and the thread SerialPort uses to raise
    ''' DataReceived.
    ''' </summary>
    Protected _objLock As New Object
    ''' <summary>
    ''' Is set by the constructor and then decides poll commands, query lists, burn commands and
    ''' SAVE handling everywhere below.
    ''' </summary>
    Protected _firmware As ENUM_FIRMWARE_VERSION = ENUM_FIRMWARE_VERSION.Unknown
    Protected _firmwareVersion As String = String.Empty
    ''' <summary>
    ''' Is filled by ReadBurntCoefficients and holds all zeros until that runs.
    ''' </summary>
    Private _burntCoeff As BURNT_COEFF

    ''' <summary>
    ''' Holds the constants read back from SN0, SN1, SN2, SK0, SK1, SP0 and SP1. A field is 0 when
    ''' its reply was missing or not numeric, and p0 and p1 stay 0 on DQ4000.
    ''' </summary>
    Public Structure BURNT_COEFF
        Dim k0 As Double
        Dim k1 As Double
        Dim n0 As Double
        Dim n1 As Double
        Dim n2 As Double
        Dim p0 As Double
        Dim p1 As Double
    End Structure

#Region " constructor destructor "
    ''' <summary>
    ''' Lists the firmware families the constructor tells apart from the "?" reply: DQ4000 by a
    ''' fixed substring, the others by id lists kept in My.Settings.
    ''' </summary>
    Public Enum ENUM_FIRMWARE_VERSION
        Unknown
        production
        productionUniversal
        v7H
        v8D
        v9C
        v9E
        vCSD
        DQ4000
        v9APWL
    End Enum

#Region " properties for firmware and serial Number"
    Friend ReadOnly Property Firmware As ENUM_FIRMWARE_VERSION
        Get
            Return _firmware
        End Get
    End Property

    Friend ReadOnly Property FirmwareVersion As String
        Get
            Return _firmwareVersion
        End Get
    End Property

    Friend ReadOnly Property BurntCoeff As BURNT_COEFF
        Get
            Return _burntCoeff
        End Get
    End Property

    Friend ReadOnly Property PortName As String
        Get
            Return portName_
        End Get
    End Property

    ''' <summary>
    ''' Returns the SS1 reply, or "Unknown" when that reply was empty or began with "??". It is
    ''' empty on DQ4000, which skips the query; BurnSerialNo overwrites it with its read-back.
    ''' </summary>
    Friend ReadOnly Property SerialNo As String
        Get
            Return _sensorName
        End Get
    End Property
    ''' <summary>
    ''' Returns the SS0 reply under the same rules as SerialNo; BurnSKU overwrites it with its
    ''' read-back.
    ''' </summary>
    Friend ReadOnly Property SKU As String
        Get
            Return _sku
        End Get
    End Property

#End Region

    ''' <summary>
    ''' Opens the port at 8 data bits, no parity, one stop bit and no handshake, identifies the
    ''' firmware, reads identity and capacity, builds the filters and closes the port in Finally.
    ''' Any failure, including a read timeout on SS1, SS0 or SLC, propagates, and no object is
    ''' created.
    ''' </summary>
    Public Sub New(ByVal portName As String, ByVal baudRate As Integer)
        Dim reply As String
        ' Reads the read timeout from the UsbDirectOptions section of the ini file, defaulting to
        ' 5000 ms; that timeout also bounds how long the identification loop below waits.
        Dim inif As New LvIniFile
        inif.Section = "UsbDirectOptions"
        portName_ = portName
        _baudRate = baudRate
        'protocols with firmware
        _o0s1 = "o0s1" & vbCr
        _o0w1 = "o0w1" & vbCr

        Try

            ' open sensor port
            thisPort = New SerialPort(portName, _baudRate, Parity.None, 8, StopBits.One)
            thisPort.Handshake = Handshake.None
            thisPort.ReadBufferSize = 128000
            thisPort.ReadTimeout = inif.GetInteger("ReadTimeOut", 5000)
            thisPort.WriteTimeout = WTIME
            ' Drops null bytes from the input before any ReadTo sees them.
            thisPort.DiscardNull = True
            _queryType = ENUM_QUERY_TYPE.none

            TryOpen()

            'initialize variables
            _sensorName = String.Empty
            _sku = String.Empty

            ' Uses a 1000-byte threshold, together with _queryType none, so DataReceived does not
            ' act while the constructor reads replies itself.
            thisPort.ReceivedBytesThreshold = 1000
            'discard buffer
            ClearInBuffer()
            ' get firmware version
            'assume production firmware
            _firmware = ENUM_FIRMWARE_VERSION.production
            _firmwareVersion = "Production"
            SerialPortSlowWrite("?" & vbCr)
            ' Reads one CR-terminated reply line per pass. The loop ends only on a match or when
            ' ReadTo throws, normally on a timeout, so an unmatched sensor costs a full
            ' ReadTimeout (5 s by default) after its last line. Checks run in order, DQ4000 first,
            ' and the first match wins.
            While True
                Try
                    reply = thisPort.ReadTo(ControlChars.Cr).Trim
                Catch ex As Exception
                    Exit While
                End Try
                ' could be DQ4000
                If reply.Contains("DQ4000") Then
                    _firmware = ENUM_FIRMWARE_VERSION.DQ4000
                    _firmwareVersion = reply
                    Exit While
                End If
                ' Each setting holds substrings separated by semicolons. Empty entries are
                ' dropped, so an empty setting matches nothing, and Contains compares
                ' case-sensitively regardless of Option Compare Text.
                Dim a() As String = My.Settings.v7H_id.Split(";".ToCharArray, StringSplitOptions.RemoveEmptyEntries)
                'could be v7H firmware
                For Each s As String In a
                    If reply.Contains(s) Then
                        _firmware = ENUM_FIRMWARE_VERSION.v7H
                        _firmwareVersion = reply
                        Exit While
                    End If
                Next

                a = My.Settings.v9APWL_id.Split(";".ToCharArray, StringSplitOptions.RemoveEmptyEntries)
                'could be v9APWL firmware
                For Each s As String In a
                    If reply.Contains(s) Then
                        _firmware = ENUM_FIRMWARE_VERSION.v9APWL
                        _firmwareVersion = reply
                        ' Single-letter polls replace the defaults for this firmware, and the rest
                        ' of the reply up to LF is consumed so it does not reach the next read.
                        _o0s1 = "S" & vbCr
                        _o0w1 = "W" & vbCr
                        Call thisPort.ReadTo(vbLf)
                        Exit While
                    End If
                Next

                a = My.Settings.v8D_id.Split(";".ToCharArray, StringSplitOptions.RemoveEmptyEntries)
                For Each s As String In a
                    'is  v8D firmware
                    If reply.Contains(s) Then
                        _firmware = ENUM_FIRMWARE_VERSION.v8D
                        _firmwareVersion = reply
                        _o0s1 = "S" & vbCr
                        _o0w1 = "W" & vbCr
                        ' Sends U354 before the LF-terminated reply is consumed; v9C and v9E
                        ' repeat the same sequence below.
                        SerialPortSlowWrite("U354" & vbCr)
                        Call thisPort.ReadTo(vbLf)
                        Exit While
                    End If
                Next

                a = My.Settings.v9C_id.Split(";".ToCharArray, StringSplitOptions.RemoveEmptyEntries)
                For Each s As String In a
                    'is  a v9C firmware
                    If reply.Contains(s) Then
                        _firmware = ENUM_FIRMWARE_VERSION.v9C
                        _firmwareVersion = reply
                        _o0s1 = "S" & vbCr
                        _o0w1 = "W" & vbCr
                        SerialPortSlowWrite("U354" & vbCr)
                        Call thisPort.ReadTo(vbLf)
                        Exit While
                    End If
                Next

                a = My.Settings.v9E_id.Split(";".ToCharArray, StringSplitOptions.RemoveEmptyEntries)
                For Each s As String In a
                    'is  a v9E firmware
                    If reply.Contains(s) Then
                        _firmware = ENUM_FIRMWARE_VERSION.v9E
                        _firmwareVersion = reply
                        _o0s1 = "S" & vbCr
                        _o0w1 = "W" & vbCr
                        SerialPortSlowWrite("U354" & vbCr)
                        Call thisPort.ReadTo(vbLf)
                        Exit While
                    End If
                Next

                a = My.Settings.vCSD1_id.Split(";".ToCharArray, StringSplitOptions.RemoveEmptyEntries)
                For Each s As String In a
                    'is  a vCSD firmware
                    If reply.Contains(s) Then
                        _firmware = ENUM_FIRMWARE_VERSION.vCSD
                        _firmwareVersion = reply
                        Exit While
                    End If
                Next

                a = My.Settings.vProdU_id.Split(";".ToCharArray, StringSplitOptions.RemoveEmptyEntries)
                For Each s As String In a
                    'is  a production universal firmware
                    If reply.Contains(s) Then
                        _firmware = ENUM_FIRMWARE_VERSION.productionUniversal
                        _firmwareVersion = reply
                        Exit While
                    End If
                Next

            End While

            'discard buffer
            ClearInBuffer()

            'get serial number and sku
            If _firmware <> ENUM_FIRMWARE_VERSION.DQ4000 Then
                ' DQ4000 skips SS1, SS0 and SLC, so its serial number and SKU stay empty. Each
                ' reply is read up to CR, and DiscardInBuffer then drops the trailing LF and
                ' anything after it.
                SerialPortSlowWrite("SS1" & vbCr) ' get sensor id
                reply = thisPort.ReadTo(ControlChars.Cr).Trim
                thisPort.DiscardInBuffer()
                ' Records an empty reply, or one starting with "??", as "Unknown" instead of
                ' storing it.
                If Len(reply) = 0 OrElse reply.StartsWith("??") Then
                    _sensorName = "Unknown"
                Else
                    _sensorName = reply
                End If

                SerialPortSlowWrite("SS0" & vbCr) ' get sku
                reply = thisPort.ReadTo(ControlChars.Cr).Trim
                thisPort.DiscardInBuffer()
                If Len(reply) = 0 OrElse reply.StartsWith("??") Then
                    _sku = "Unknown"
                Else
                    _sku = reply.Trim
                End If

                'get load capacity
                SerialPortSlowWrite("SLC" & vbCr) ' get load capacity
                reply = thisPort.ReadTo(ControlChars.Cr).Trim
                thisPort.DiscardInBuffer()
                If Len(reply) = 0 Then
                    _loadCapacity = 0
                Else
                    ' Val reads the leading number, so "500" gives 500 and text without leading
                    ' digits gives 0.
                    _loadCapacity = Val(reply)
                End If
            End If

            ' _useJumpThreshold is private and set only through UseJumpThreshold, which cannot run
            ' before this constructor finishes, so construction builds a clsMovingAverage;
            ' StartQuery later rebuilds w0Avg with the current setting.
            If _useJumpThreshold Then
                w0Avg = New clsWeightedMovingAverage(_readingsToAverage, _thresholdMLb)
            Else
                w0Avg = New clsMovingAverage(_readingsToAverage)
            End If

            For k As Byte = 0 To 3
                s0Avg(k) = New clsMovingAverage(_readingsToAverage)
            Next

        Catch ex As Exception
            Throw ex
        Finally
            Try
                ' Closes the port whether or not construction succeeded; every later operation
                ' reopens it through TryOpen.
                TryClose()
            Catch ex As Exception
                Throw ex
            End Try
        End Try

    End Sub

#End Region

#Region " Read and Burn Coeffiecients "

    ''' <summary>
    ''' Returns a text report whose first line is the firmware version and refreshes _burntCoeff as
    ''' a side effect. Commands are sent one by one, and a missing or rejected value only leaves out
    ''' its line rather than failing the call.
    ''' </summary>
    Public Function ReadBurntCoefficients() As String

        Dim sb As New Text.StringBuilder
        sb.AppendLine(_firmwareVersion)

        Try
            Dim sFromSensor As String
            Dim ba() As String
            Try

                ' The outer Finally undoes ShowHourglass and closes the port, even when reading
                ' throws.
                ShowHourglass()
                TryOpen()
                thisPort.ReceivedBytesThreshold = 1000
                _queryType = ENUM_QUERY_TYPE.none

                ' Picks a command list for each firmware. Entries starting with "<-" are section
                ' headings copied into the report and the rest are queries; Case Else serves
                ' production and Unknown.
                Select Case _firmware

                    Case ENUM_FIRMWARE_VERSION.productionUniversal
                        ba = New String() _
                        {"<----- Quadratic Compression  ----->", _
                         "SQD", _
                         "SQC", _
                         "SQB", _
                         "SQA", _
                         "<----- Quadratic Tension  ----->", _
                         "SD2", _
                         "SC2", _
                         "SB2", _
                         "SA2", _
                         "<----- Other  ----->", _
                         "SLC", _
                         "SAZ"}

                    Case ENUM_FIRMWARE_VERSION.v7H
                        ba = New String() _
                        {"<-- Cubic/Quad. Comp. (Check SF) -->", _
                         "SQD", _
                         "SQC", _
                         "SQB", _
                         "SQA", _
                         "<----- Other  ----->", _
                         "SLC", _
                         "SSS", _
                         "SPS"}

                    Case ENUM_FIRMWARE_VERSION.v8D, ENUM_FIRMWARE_VERSION.v9E

                        ba = New String() _
                        {"<----- Quadratic Compression  ----->", _
                         "CQC", _
                         "CQB", _
                         "CQA", _
                         "<----- Cubic Compression  ----->", _
                         "CCD", _
                         "CCC", _
                         "CCB", _
                         "CCA", _
                         "<----- Quadratic Tension  ----->", _
                         "TQC", _
                         "TQB", _
                         "TQA", _
                         "<----- Cubic Tension  ----->", _
                         "TCD", _
                         "TCC", _
                         "TCB", _
                         "TCA", _
                         "<----- Other  ----->", _
                         "SLC", _
                         "SSS", _
                         "SPS", _
                         "FAZ", _
                         "FTA"}

                    Case ENUM_FIRMWARE_VERSION.v9C
                        ba = New String() _
                        {"<----- Cubic Compression  ----->", _
                         "CCD", _
                         "CCC", _
                         "CCB", _
                         "CCA", _
                         "<----- Cubic Tension  ----->", _
                         "TCD", _
                         "TCC", _
                         "TCB", _
                         "TCA", _
                         "<----- Other  ----->", _
                         "SLC", _
                         "SSS", _
                         "SPS", _
                         "FAZ", _
                         "FTA", _
                         "CAW", _
                         "CJT", _
                         "CLA", _
                         "CSF"}

                    ' A "$" prefix marks a reply taken as text rather than checked as a number, so
                    ' "$S" sends S and is reported as "S" followed by the reply.
                    Case ENUM_FIRMWARE_VERSION.DQ4000
                        ba = New String() _
                        {"<----- Channel  ----->", _
                         "$S", _
                         "<----- Quadratic Compression  ----->", _
                         "CQC", _
                         "CQB", _
                         "CQA", _
                         "<----- Cubic Compression  ----->", _
                         "CCD", _
                         "CCC", _
                         "CCB", _
                         "CCA", _
                         "<----- Quadratic Tension  ----->", _
                         "TQC", _
                         "TQB", _
                         "TQA", _
                         "<----- Cubic Tension  ----->", _
                         "TCD", _
                         "TCC", _
                         "TCB", _
                         "TCA", _
                         "<----- Other  ----->", _
                         "SLC", _
                         "SSS", _
                         "SPS", _
                         "FAZ", _
                         "FTA"}

                    Case ENUM_FIRMWARE_VERSION.vCSD

                        ba = New String() _
                        {"<----- Cubic Compression  ----->", _
                         "CCD", _
                         "CCC", _
                         "CCB", _
                         "CCA", _
                         "<----- Other  ----->", _
                         "SLC", _
                         "SSS", _
                         "SPS"}

                    Case ENUM_FIRMWARE_VERSION.v9APWL
                        ba = New String() _
                        {"<----- Other  ----->", _
                        "SS1", _
                        "SS0", _
                        "SLC", _
                        "CPS", _
                        "CAW", _
                        "CNP", _
                        "CJT", _
                        "CK0", _
                        "CN0", _
                        "CN1", _
                        "CTP", _
                        "CUD"}

                    Case Else
                        ba = New String() _
                        {"<----- Quadratic Compression  ----->", _
                         "SQC", _
                         "SQB", _
                         "SQA", _
                         "<----- Other  ----->", _
                         "SLC"}
                End Select

                ' Sends each query with CR. For example, SQC replying "1.234E-5" passes IsNumeric
                ' and adds the line "SQC 1.234E-5", while a reply of "??" gives an empty string
                ' and the line is skipped.
                For Each s As String In ba
                    If s.StartsWith("<-") Then
                        sb.AppendLine(s)
                    Else
                        sFromSensor = ReadBurntValue(s & ControlChars.Cr, String.Empty)
                        If sFromSensor.Length Then sb.AppendLine(s.Replace("$", String.Empty) & Space(1) & sFromSensor)
                    End If
                Next

                'read constants

                sb.AppendLine("------------------------------------")

                ' Writes SN0, SN1, SN2, SK0 and SK1 both into the report and into _burntCoeff; Val
                ' turns "1.5E-3" into 0.0015, and a missing reply stores 0.
                sFromSensor = ReadBurntValue("SN0" & ControlChars.Cr, String.Empty)
                If sFromSensor.Length Then
                    sb.AppendLine("SN0" & Space(1) & sFromSensor)
                    _burntCoeff.n0 = Val(sFromSensor)
                Else
                    _burntCoeff.n0 = 0.0#
                End If

                sFromSensor = ReadBurntValue("SN1" & ControlChars.Cr, String.Empty)

                If sFromSensor.Length Then
                    sb.AppendLine("SN1" & Space(1) & sFromSensor)
                    _burntCoeff.n1 = Val(sFromSensor)
                Else
                    _burntCoeff.n1 = 0.0#
                End If

                sFromSensor = ReadBurntValue("SN2" & ControlChars.Cr, String.Empty)

                If sFromSensor.Length Then
                    sb.AppendLine("SN2" & Space(1) & sFromSensor)
                    _burntCoeff.n2 = Val(sFromSensor)
                Else
                    _burntCoeff.n2 = 0.0#
                End If

                sFromSensor = ReadBurntValue("SK0" & ControlChars.Cr, String.Empty)
                If sFromSensor.Length Then
                    sb.AppendLine("SK0" & Space(1) & sFromSensor)
                    _burntCoeff.k0 = Val(sFromSensor)
                Else
                    _burntCoeff.k0 = 0.0#
                End If

                sFromSensor = ReadBurntValue("SK1" & ControlChars.Cr, String.Empty)

                If sFromSensor.Length Then
                    sb.AppendLine("SK1" & Space(1) & sFromSensor)
                    _burntCoeff.k1 = Val(sFromSensor)
                Else
                    _burntCoeff.k1 = 0.0#
                End If

                ' p0 and p1 start at 0 and are queried only on firmware other than DQ4000.
                _burntCoeff.p0 = 0.0
                If _firmware <> ENUM_FIRMWARE_VERSION.DQ4000 Then
                    sFromSensor = ReadBurntValue("SP0" & ControlChars.Cr, String.Empty)

                    If sFromSensor.Length Then
                        sb.AppendLine("SP0" & Space(1) & sFromSensor)
                        _burntCoeff.p0 = Val(sFromSensor)
                    End If
                End If

                _burntCoeff.p1 = 0.0
                If _firmware <> ENUM_FIRMWARE_VERSION.DQ4000 Then
                    sFromSensor = ReadBurntValue("SP1" & ControlChars.Cr, String.Empty)

                    If sFromSensor.Length Then
                        sb.AppendLine("SP1" & Space(1) & sFromSensor)
                        _burntCoeff.p1 = Val(sFromSensor)
                    End If
                End If
                sb.AppendLine("------------------------------------")
                ' All three are text queries: SS1, SS0, and then FIT on DQ4000 or SF otherwise. A
                ' reply of E in either case drops the line.
                ba = New String() {"$SS1", "$SS0", CStr(IIf(_firmware = ENUM_FIRMWARE_VERSION.DQ4000, "$FIT", "$SF"))}
                For Each s As String In ba
                    sFromSensor = ReadBurntValue(s & ControlChars.Cr, String.Empty)
                    If sFromSensor.Length Then sb.AppendLine(s.Replace("$", String.Empty) & Space(1) & sFromSensor)
                Next

            Catch ex As Exception
                ' The rewrapped exception keeps only the message.
                Throw New Exception(ex.Message)
            End Try
        Finally
            TryClose()
            ReleaseHourglass()
        End Try

        Return sb.ToString
    End Function

    ''' <summary>
    ''' Writes fit coefficients from calset into the sensor. It first writes fixed CN values, then
    ''' builds a firmware-specific command list and sends each entry through BurnString, which waits
    ''' for an LF-terminated reply. A missing reply therefore stops the remaining writes, and the
    ''' timeout's message is rethrown.
    ''' </summary>
    Public Sub BurnHardwareCoefficients(ByVal calset As clsCalDataSet, _
     ByVal burnCubic As Boolean, _
     ByVal burnComp As Boolean, _
     ByVal burnTension As Boolean, _
     ByVal burnBoth As Boolean, _
     ByVal flipCoeff As Boolean)

        ' csign is -1 when flipCoeff is set and 1 otherwise, and every formatted coefficient is
        ' multiplied by it; for example, 2.5E-3 flipped is formatted as "-2.5000000E-3".
        Dim csign As Short = CShort(IIf(flipCoeff, -1, 1.0))
        Dim c3 As String = String.Empty
        Dim c2 As String = String.Empty
        Dim c1 As String = String.Empty
        Dim c0 As String = String.Empty
        Dim ta As Double
        Dim tavg As Double
        Dim i As UShort

        ' get coefficients from fit
        Dim ba As New List(Of String)

        Try
            ShowHourglass()
            TryOpen()
            _queryType = ENUM_QUERY_TYPE.none
            thisPort.ReceivedBytesThreshold = 1000

            Dim s As String
            ' burn p3, p2, p1, p0
            Select Case _firmware
                ' Writes fixed CN values before the coefficients; Case Else covers production,
                ' productionUniversal, v7H, v9APWL and Unknown.
                Case ENUM_FIRMWARE_VERSION.v8D, ENUM_FIRMWARE_VERSION.vCSD, ENUM_FIRMWARE_VERSION.DQ4000
                    s = "CN0 0" & vbCr
                    BurnString(s)
                    s = "CN1 0" & vbCr
                    BurnString(s)
                Case ENUM_FIRMWARE_VERSION.v9C, ENUM_FIRMWARE_VERSION.v9E
                    s = "CN0 1" & vbCr
                    BurnString(s)
                    s = "CN1 0" & vbCr
                    BurnString(s)
                    s = "CN2 0" & vbCr
                    BurnString(s)
                Case Else
                    s = "CN0 1" & vbCr
                    BurnString(s)
                    s = "CN1 1.0e-30" & vbCr
                    BurnString(s)
            End Select

            Select Case _firmware

                Case ENUM_FIRMWARE_VERSION.production
                    ' Production takes only the quadratic fit, with Coeff(2) going to CQA down to
                    ' Coeff(0) going to CQC.
                    c2 = Format(csign * calset.QuadraticFit.Coeff(2), "0.0000000E0")
                    c1 = Format(csign * calset.QuadraticFit.Coeff(1), "0.0000000E0")
                    c0 = Format(csign * calset.QuadraticFit.Coeff(0), "0.0000000E0")
                    ba.Add("CQA " & c2)
                    ba.Add("CQB " & c1)
                    ba.Add("CQC " & c0)

                Case ENUM_FIRMWARE_VERSION.productionUniversal
                    ' Both branches fill four slots. The quadratic branch places the fixed 1.0e-30
                    ' in c3, so the same four commands CQA to CQD, or CA2 to CD2 for tension, are
                    ' written either way.
                    If burnCubic Then

                        c3 = Format(csign * calset.CubicFit.Coeff(3), "0.0000000E0")
                        c2 = Format(csign * calset.CubicFit.Coeff(2), "0.0000000E0")
                        c1 = Format(csign * calset.CubicFit.Coeff(1), "0.0000000E0")
                        c0 = Format(csign * calset.CubicFit.Coeff(0), "0.0000000E0")

                    Else
                        c3 = "1.0e-30"
                        c2 = Format(csign * calset.QuadraticFit.Coeff(2), "0.0000000E0")
                        c1 = Format(csign * calset.QuadraticFit.Coeff(1), "0.0000000E0")
                        c0 = Format(csign * calset.QuadraticFit.Coeff(0), "0.0000000E0")

                    End If

                    ' burnBoth writes compression and tension even when neither burnComp nor
                    ' burnTension is set.
                    If burnComp OrElse burnBoth Then
                        ba.Add("CQA " & c3)
                        ba.Add("CQB " & c2)
                        ba.Add("CQC " & c1)
                        ba.Add("CQD " & c0)
                    End If

                    If burnTension OrElse burnBoth Then
                        ba.Add("CA2 " & c3)
                        ba.Add("CB2 " & c2)
                        ba.Add("CC2 " & c1)
                        ba.Add("CD2 " & c0)
                    End If
                    ' Adds CAZ with no value, after all the coefficients.
                    ba.Add("CAZ ")

                ' v7H writes CQA to CQD for both fits. The quadratic branch moves Coeff(2) into
                ' CQA and pads CQD with 1e-30, and CF or QF is queued ahead of the coefficients.
                Case ENUM_FIRMWARE_VERSION.v7H
                    If burnCubic Then
                        c3 = Format(csign * calset.CubicFit.Coeff(3), "0.0000000E0")
                        c2 = Format(csign * calset.CubicFit.Coeff(2), "0.0000000E0")
                        c1 = Format(csign * calset.CubicFit.Coeff(1), "0.0000000E0")
                        c0 = Format(csign * calset.CubicFit.Coeff(0), "0.0000000E0")
                        ba.Add("CF")
                    Else
                        c3 = Format(csign * calset.QuadraticFit.Coeff(2), "0.0000000E0")
                        c2 = Format(csign * calset.QuadraticFit.Coeff(1), "0.0000000E0")
                        c1 = Format(csign * calset.QuadraticFit.Coeff(0), "0.0000000E0")
                        c0 = "1e-30"
                        ba.Add("QF")
                    End If

                    ba.Add("CQA " & c3)
                    ba.Add("CQB " & c2)
                    ba.Add("CQC " & c1)
                    ba.Add("CQD " & c0)

                Case ENUM_FIRMWARE_VERSION.v8D, ENUM_FIRMWARE_VERSION.v9E, ENUM_FIRMWARE_VERSION.v9C

                    If burnCubic Then

                        c3 = Format(csign * calset.CubicFit.Coeff(3), "0.0000000E0")
                        c2 = Format(csign * calset.CubicFit.Coeff(2), "0.0000000E0")
                        c1 = Format(csign * calset.CubicFit.Coeff(1), "0.0000000E0")
                        c0 = Format(csign * calset.CubicFit.Coeff(0), "0.0000000E0")

                        If burnComp OrElse burnBoth Then
                            ba.Add("CCA " & c3)
                            ba.Add("CCB " & c2)
                            ba.Add("CCC " & c1)
                            ba.Add("CCD " & c0)
                        End If

                        If burnTension OrElse burnBoth Then
                            ba.Add("TCA " & c3)
                            ba.Add("TCB " & c2)
                            ba.Add("TCC " & c1)
                            ba.Add("TCD " & c0)
                        End If
                        ba.Add("CF")
                        ' FAZ takes calset.CC(0) rounded to a whole number, and Format with an
                        ' empty style passes that string through.
                        ba.Add("FAZ " & Format(calset.CC(0).ToString("0"), ""))
                    Else
                        c3 = Format(csign * calset.QuadraticFit.Coeff(2), "0.0000000E0")
                        c2 = Format(csign * calset.QuadraticFit.Coeff(1), "0.0000000E0")
                        c1 = Format(csign * calset.QuadraticFit.Coeff(0), "0.0000000E0")

                        If burnComp OrElse burnBoth Then
                            ba.Add("CQA " & c3)
                            ba.Add("CQB " & c2)
                            ba.Add("CQC " & c1)
                        End If

                        If burnTension OrElse burnBoth Then
                            ba.Add("TQA " & c3)
                            ba.Add("TQB " & c2)
                            ba.Add("TQC " & c1)
                        End If
                        ba.Add("QF")
                        ba.Add("FAZ " & Format(calset.CC(0).ToString("0"), ""))
                    End If

                    ' FTA is the mean of calset.TC over PointCount points, times 100 and rounded;
                    ' for example, TC values 21.5 and 22.5 give a mean of 22 and the command "FTA
                    ' 2200".
                    tavg = 0.0# : i = 0
                    While i < calset.PointCount
                        tavg += calset.TC(i)
                        i += CType(1, UInt16)
                    End While
                    ta = tavg / calset.PointCount
                    ba.Add("FTA " & (ta * 100).ToString("0"))

                ' DQ4000 takes the same compression and tension names as the v8D branch, ending
                ' with FIT C after cubic coefficients or FIT Q after quadratic ones.
                Case ENUM_FIRMWARE_VERSION.DQ4000
                    If burnCubic Then
                        c3 = Format(csign * calset.CubicFit.Coeff(3), "0.0000000E0")
                        c2 = Format(csign * calset.CubicFit.Coeff(2), "0.0000000E0")
                        c1 = Format(csign * calset.CubicFit.Coeff(1), "0.0000000E0")
                        c0 = Format(csign * calset.CubicFit.Coeff(0), "0.0000000E0")
                        If burnComp OrElse burnBoth Then
                            ba.Add("CCA " & c3)
                            ba.Add("CCB " & c2)
                            ba.Add("CCC " & c1)
                            ba.Add("CCD " & c0)
                        End If

                        If burnTension OrElse burnBoth Then
                            ba.Add("TCA " & c3)
                            ba.Add("TCB " & c2)
                            ba.Add("TCC " & c1)
                            ba.Add("TCD " & c0)
                        End If
                        ba.Add("FIT C")
                    Else
                        c3 = Format(csign * calset.QuadraticFit.Coeff(2), "0.0000000E0")
                        c2 = Format(csign * calset.QuadraticFit.Coeff(1), "0.0000000E0")
                        c1 = Format(csign * calset.QuadraticFit.Coeff(0), "0.0000000E0")
                        If burnComp OrElse burnBoth Then
                            ba.Add("CQA " & c3)
                            ba.Add("CQB " & c2)
                            ba.Add("CQC " & c1)
                        End If

                        If burnTension OrElse burnBoth Then
                            ba.Add("TQA " & c3)
                            ba.Add("TQB " & c2)
                            ba.Add("TQC " & c1)
                        End If
                        ba.Add("FIT Q")
                    End If

                ' vCSD always takes the cubic fit and writes compression coefficients only, so
                ' burnCubic and burnTension have no effect here.
                Case ENUM_FIRMWARE_VERSION.vCSD
                    c3 = Format(csign * calset.CubicFit.Coeff(3), "0.0000000E0")
                    c2 = Format(csign * calset.CubicFit.Coeff(2), "0.0000000E0")
                    c1 = Format(csign * calset.CubicFit.Coeff(1), "0.0000000E0")
                    c0 = Format(csign * calset.CubicFit.Coeff(0), "0.0000000E0")
                    If burnComp OrElse burnBoth Then
                        ba.Add("CCA " & c3)
                        ba.Add("CCB " & c2)
                        ba.Add("CCC " & c1)
                        ba.Add("CCD " & c0)
                    End If
            End Select

            'add SAVE command
            Select Case _firmware
                ' vCSD and DQ4000 get SAVE as the last command, after every coefficient; the other
                ' firmwares get none.
                Case ENUM_FIRMWARE_VERSION.vCSD, ENUM_FIRMWARE_VERSION.DQ4000
                    ba.Add("SAVE" & vbCr)
            End Select

            'burn coefficients
            For Each s In ba
                ' Each list entry gets a CR appended here, which also terminates bare commands
                ' such as CF and QF.
                Call BurnString(s & vbCr)
            Next
            ' Drains leftover replies before Finally closes the port.
            ClearInBuffer()
        Catch ex As Exception
            Throw New Exception(ex.Message)
        Finally
            TryClose()
            ReleaseHourglass()
        End Try

    End Sub

    ''' <summary>
    ''' Writes n0, n1, n2 and cta to slots that depend on the firmware; n2 is written only for v9E,
    ''' and errors are rethrown with only their message.
    ''' </summary>
    Public Sub BurnN0N1(ByVal n0 As Double, ByVal n1 As Double, ByVal n2 As Double, ByVal cta As Double)

        Dim ba As New List(Of String)
        Try
            ShowHourglass()
            TryOpen()

            _queryType = ENUM_QUERY_TYPE.none
            thisPort.ReceivedBytesThreshold = 1000
            Dim s As String

            Select Case _firmware
                ' v9C shifts the values up one slot: CN0 gets 1, CN1 gets n0 and CN2 gets n1.
                Case ENUM_FIRMWARE_VERSION.v9C
                    s = "CN0 1 " & vbCr
                    BurnString(s)
                    s = "CN1 " & n0.ToString("0.0000000E0") & vbCr
                    BurnString(s)
                    s = "CN2 " & n1.ToString("0.0000000E0") & vbCr
                    BurnString(s)
                    ' Scales cta by 100 and rounds it, so 23.456 sends "FTA 2346".
                    s = "FTA " & (cta * 100.0#).ToString("0") & vbCr
                    BurnString(s)
                Case ENUM_FIRMWARE_VERSION.v9E
                    ' v9E writes CN2 first and works down to CN0, then sends FTA 0 regardless of
                    ' cta.
                    s = "CN2 " & n2.ToString("0.0000000E0") & vbCr
                    BurnString(s)
                    s = "CN1 " & n1.ToString("0.0000000E0") & vbCr
                    BurnString(s)
                    s = "CN0 " & n0.ToString("0.0000000E0") & vbCr
                    BurnString(s)
                    s = "FTA 0" & vbCr 'do not allow cubic tension for a v9E
                    BurnString(s)
                Case Else
                    s = "CN0 " & n0.ToString("0.0000000E0") & vbCr
                    BurnString(s)
                    s = "CN1 " & n1.ToString("0.0000000E0") & vbCr
                    BurnString(s)
                    s = "FTA " & (cta * 100.0#).ToString("0") & vbCr
                    BurnString(s)
            End Select
            ClearInBuffer()

        Catch ex As Exception
            Throw New Exception(ex.Message)
        Finally
            TryClose()
            ReleaseHourglass()
        End Try
    End Sub

    ''' <summary>
    ''' Sends a command, waits 200 ms, then blocks until an LF arrives and discards the reply; a
    ''' timeout propagates to the caller's Catch.
    ''' </summary>
    Private Sub BurnString(ByVal str As String)
        SerialPortSlowWrite(str)
        Threading.Thread.Sleep(200)
        Dim s As String = thisPort.ReadTo(ControlChars.Lf)
    End Sub

#End Region

#Region "Enumerations"

    ''' <summary>
    ''' Lists the modes read by thisPort_DataReceived. Only load and loadFromCounts make it parse a
    ''' reply and poll again, and none makes it return at once.
    ''' </summary>
    Enum ENUM_QUERY_TYPE

        none = 0
        loadFromCounts = 2
        load = 4
        hardwareTare = 8
        channelSwitch = 16

    End Enum

#End Region

#Region " Query methods "
    ''' <summary>
    ''' Sends a command and returns the raw reply up to, but not including, CR LF. It neither opens
    ''' the port nor catches a timeout, so the caller must have the port open.
    ''' </summary>
    Public Function ReadBurntValue(ByVal strToWrite As String) As String

        'send the command
        SerialPortSlowWrite(strToWrite)
        System.Threading.Thread.Sleep(100)
        ' get the response

        Return thisPort.ReadTo(ControlChars.CrLf)
    End Function

#End Region

#Region " Start and stop queries"
    ''' <summary>
    ''' Starts background reading: it restarts the count, rebuilds w0Avg, resets s0Avg, opens the
    ''' port and sends the first poll. Errors are shown in a message box instead of propagating.
    ''' </summary>
    Public Overridable Sub StartQuery(ByVal qType As ENUM_QUERY_TYPE)

        _noOfReadings = 0

        'setup weight filter
        If _useJumpThreshold Then
            w0Avg = New clsWeightedMovingAverage(_readingsToAverage, _thresholdMLb)
        Else
            w0Avg = New clsMovingAverage(_readingsToAverage)
        End If

        For k As Byte = 0 To 3
            s0Avg(k).Reset()
        Next

        Try

            TryOpen()

            'further action depends on query type
            Select Case qType

                Case ENUM_QUERY_TYPE.load

                    ' Sets the mode before the threshold drops to 1 and the poll goes out, so the
                    ' DataReceived event for the first reply already sees load.
                    SyncLock _objLock
                        _queryType = qType
                    End SyncLock
                    thisPort.ReceivedBytesThreshold = 1      ' responds immediately
                    SerialPortSlowWrite(_o0w1)

                Case ENUM_QUERY_TYPE.loadFromCounts

                    SyncLock _objLock
                        _queryType = qType
                    End SyncLock
                    thisPort.ReceivedBytesThreshold = 1 'responds immediately
                    SerialPortSlowWrite(_o0s1)

                Case ENUM_QUERY_TYPE.hardwareTare

                    ' Tare runs synchronously: a CR first, then CT0, a one-second wait and a
                    ' close. _queryType keeps whatever value it had before.
                    thisPort.ReceivedBytesThreshold = 1000
                    SendCRToPort()
                    SerialPortSlowWrite("CT0" & vbCr)
                    System.Threading.Thread.Sleep(1000)
                    TryClose()
                Case Else
            End Select

        Catch ex As Exception
            MsgBox(ex.Message & vbCr & "at StartQuery")
        End Try

    End Sub

    ''' <summary>
    ''' Clears the mode first, which stops the handler from sending further polls. Close errors are
    ''' swallowed, and a poll the handler is still writing to the closed port fails inside the
    ''' handler's own Try.
    ''' </summary>
    Public Sub StopQuery()
        'close port

        SyncLock _objLock
            _queryType = ENUM_QUERY_TYPE.none
        End SyncLock

        Try
            TryClose()
        Catch ex As Exception

        End Try
    End Sub

#End Region

#Region " Data received"
    ''' <summary>
    ''' Runs on the thread SerialPort uses for events. It takes a snapshot of _queryType under the
    ''' lock and parses one reply per event. Each load or counts pass, even one whose parse failed,
    ''' ends in Finally by sending the next poll, which keeps the exchange going until the mode
    ''' returns to none.
    ''' </summary>
    Protected Overridable Sub thisPort_DataReceived(ByVal sender As Object, ByVal e As SerialDataReceivedEventArgs) Handles thisPort.DataReceived

        Dim fromPort As String = String.Empty
        isAlive_ = True
        Dim q As ENUM_QUERY_TYPE
        Dim ba() As String

        'get current mode of operations
        SyncLock _objLock
            q = _queryType
        End SyncLock

        If q = ENUM_QUERY_TYPE.none Then Exit Sub

        Select Case q

            Case ENUM_QUERY_TYPE.load
                Try
                    fromPort = thisPort.ReadTo(ControlChars.Cr).Trim
                    thisPort.DiscardInBuffer()
                    If fromPort IsNot Nothing Then
                        ba = fromPort.Trim.Split(delimiters, StringSplitOptions.RemoveEmptyEntries)
                        ' Requires the first token to be numeric but feeds the last token to
                        ' w0Avg; for example, "12 345" feeds 345.
                        If ba.Length >= 1 AndAlso IsNumeric(ba(0)) Then
                            w0Avg.NewValue(Val(ba(ba.Length - 1)))
                            ' isAlive_ was set True above and is pushed back to False during the
                            ' first _readingsToAverage readings. With the default of 5, readings
                            ' one to five leave it False, and from the sixth onward it stays True.
                            If _noOfReadings < _readingsToAverage Then
                                _noOfReadings += 1
                                isAlive_ = False
                            End If
                        End If
                    End If
                Catch ex As Exception
                Finally
                    ' As below, a write failure, such as on a port StopQuery closed, cannot escape
                    ' the event handler.
                    Try
                        SerialPortSlowWrite(_o0w1)
                    Catch ex As Exception
                    End Try
                End Try

            Case ENUM_QUERY_TYPE.loadFromCounts
                Try
                    fromPort = thisPort.ReadTo(ControlChars.Cr).Trim
                    ' Skips a line starting with A and uses the next CR-terminated line instead.
                    If fromPort.StartsWith("A") Then fromPort = thisPort.ReadTo(ControlChars.Cr).Trim
                    thisPort.DiscardInBuffer()
                    ba = fromPort.Split(delimiters, StringSplitOptions.RemoveEmptyEntries)
                    ' Tokens 0 to 3 feed the four count filters, and for v8D, v9C, vCSD and DQ4000
                    ' token 5, the sixth, feeds w0Avg. A shorter reply makes ba(5) throw there;
                    ' the empty Catch absorbs it and that reading is not counted.
                    If ba.Length >= 4 Then
                        For k As Byte = 0 To 3
                            s0Avg(k).NewValue(Convert.ToDouble(ba(k)))
                        Next
                        Select Case _firmware
                            Case ENUM_FIRMWARE_VERSION.v8D, ENUM_FIRMWARE_VERSION.v9C, ENUM_FIRMWARE_VERSION.vCSD, ENUM_FIRMWARE_VERSION.DQ4000
                                w0Avg.NewValue(Convert.ToDouble(ba(5)))
                            Case Else
                        End Select
                        If _noOfReadings < _readingsToAverage Then
                            _noOfReadings += 1
                            isAlive_ = False
                        End If
                    End If
                Catch ex As Exception
                Finally
                    Try
                        SerialPortSlowWrite(_o0s1)
                    Catch ex As Exception
                    End Try
                End Try

        End Select

    End Sub
#End Region

#Region "Properties"

    ''' <summary>
    ''' Each filter built after this, in StartQuery or ThresholdLb, uses the new value, but no code
    ''' here rebuilds the s0Avg instances. A negative value makes CUShort throw OverflowException.
    ''' </summary>
    Public Overridable Property ReadingsToAverage() As Short
        Get
            Return CShort(_readingsToAverage)
        End Get
        Set(ByVal value As Short)
            _readingsToAverage = CUShort(value)
        End Set
    End Property

    ''' <summary>
    ''' CShort throws OverflowException for a capacity above 32767.
    ''' </summary>
    Public ReadOnly Property LoadCapacity() As Short
        Get
            Return CShort(_loadCapacity)
        End Get
    End Property

#End Region

#Region " Read calibration counts"
    ''' <summary>
    ''' Polls counts synchronously with _o0s1 until _readingsToAverage usable replies have arrived,
    ''' then returns the four channel averages. _queryType none and a 30000-byte threshold keep the
    ''' event handler out of these reads, and any failure, including a timeout, becomes "Error
    ''' reading port.". Finally closes the port even after Return.
    ''' </summary>
    Public Overridable Function GetCalibrationCounts() As Double()

        Dim fromPort As String = String.Empty
        Dim f(3) As Double
        _queryType = ENUM_QUERY_TYPE.none
        w0Avg.Reset()
        For k As Byte = 0 To 3
            s0Avg(k).Reset()
        Next

        Try

            Dim ba() As String

            Try
                ShowHourglass()

                TryOpen()

                ' read position 0 counts
                With thisPort
                    .ReceivedBytesThreshold = 30000
                    .DiscardInBuffer()
                    SerialPortSlowWrite(_o0s1)
                    Dim n As Short = 0
                    While (True)

                        fromPort = .ReadTo(ControlChars.Cr).Trim
                        If fromPort.StartsWith("A") Then fromPort = .ReadTo(ControlChars.Cr).Trim
                        .DiscardInBuffer()
                        ba = fromPort.Split(delimiters, StringSplitOptions.RemoveEmptyEntries)

                        ' A reply with fewer than four tokens triggers no new poll, so the next
                        ' ReadTo waits for further data and times out if none comes.
                        If ba.Length >= 4 Then
                            For k As UShort = 0 To CType(s0Avg.Length - 1, UShort)
                                s0Avg(k).NewValue(CLng(ba(k)))
                            Next
                            Select Case _firmware
                                Case ENUM_FIRMWARE_VERSION.v8D, ENUM_FIRMWARE_VERSION.v9C, ENUM_FIRMWARE_VERSION.vCSD, ENUM_FIRMWARE_VERSION.DQ4000
                                    w0Avg.NewValue(Val(ba(5)))
                                Case Else
                            End Select

                            n += CShort(1)
                            ' n counts accepted replies; with the default of 5, the fifth reply
                            ' returns the averages.
                            If n = _readingsToAverage Then
                                For k As UShort = 0 To CType(s0Avg.Length - 1, UShort)
                                    f(k) = s0Avg(k).Average
                                Next
                                Return f
                            End If

                            SerialPortSlowWrite(_o0s1)
                        End If
                    End While
                End With

            Catch ex As Exception
                Throw New System.Exception("Error reading port.")
            End Try

        Finally
            TryClose()
            ReleaseHourglass()
        End Try

    End Function
#End Region

#Region "read position 0"
    ''' <summary>
    ''' Runs the same synchronous loop with the weight poll and returns w0Avg.Average divided by
    ''' 1000; for example, an average of 12500 gives 12.5. Integer.Parse rejects a last token that
    ''' is not a whole number, and that rejection surfaces as "Error reading port.".
    ''' </summary>
    Public Overridable Function ReadO0W1() As Double
        'sends query to port
        'returns the averaged load
        Dim fromPort As String = String.Empty
        _queryType = ENUM_QUERY_TYPE.none
        w0Avg.Reset()

        Try

            Dim ba() As String

            Try
                ShowHourglass()
                TryOpen()
                With thisPort

                    .ReceivedBytesThreshold = 30000
                    .DiscardInBuffer()
                    SerialPortSlowWrite(_o0w1)

                    Dim n As Short = 0
                    While (True)

                        fromPort = .ReadTo(ControlChars.Cr).Trim
                        If fromPort.StartsWith("A") Then fromPort = .ReadTo(ControlChars.Cr).Trim
                        .DiscardInBuffer()
                        ba = fromPort.Split(delimiters, StringSplitOptions.RemoveEmptyEntries)

                        If ba.Length >= 1 Then
                            w0Avg.NewValue(Integer.Parse(ba(ba.Length - 1)))
                            n += CShort(1)
                            If n = _readingsToAverage Then
                                Return w0Avg.Average / 1000
                            End If
                            SerialPortSlowWrite(_o0w1)
                        End If
                    End While

                End With

            Catch ex As Exception
                Throw New System.Exception("Error reading port.")
            End Try

        Finally
            TryClose()
            ReleaseHourglass()
        End Try

    End Function
#End Region

    ''' <summary>
    ''' Raises the threshold to 1000 while the CR and its 500 ms wait go out, so that stretch does
    ''' not raise DataReceived at a threshold of 1. The saved threshold is then restored and must
    ''' fit in a Short.
    ''' </summary>
    Private Sub SendCRToPort(Optional ByVal discard As Boolean = True)
        'used for clearing error status and tare
        Dim n As Short
        With thisPort
            n = CType(.ReceivedBytesThreshold, Short)
            .ReceivedBytesThreshold = 1000
            .Write(ControlChars.Cr)
            System.Threading.Thread.Sleep(500)
            If discard Then .DiscardInBuffer()
            .ReceivedBytesThreshold = n
        End With
    End Sub

#Region " Serial Number "

    ''' <summary>
    ''' Writes the new serial number with CS1, drops its acknowledgement, reads the value back with
    ''' SS1 and returns it only when it matches the request, compared case-insensitively; otherwise
    ''' it returns an empty string. _sensorName takes the read-back value either way, and errors
    ''' show a message box and return an empty string.
    ''' </summary>
    Public Function BurnSerialNo(ByVal newName As String) As String
        BurnSerialNo = String.Empty
        Try
            TryOpen()
            With thisPort
                .ReceivedBytesThreshold = 1000
                SerialPortSlowWrite("CS1 " & newName & vbCr)
                System.Threading.Thread.Sleep(500)
                .DiscardInBuffer()

                ' get serial number
                SerialPortSlowWrite("SS1" & vbCr)
                Dim reply As String = thisPort.ReadTo(ControlChars.Cr).Trim
                thisPort.DiscardInBuffer()
                _sensorName = reply
                If _sensorName = newName Then BurnSerialNo = _sensorName
                Select Case _firmware
                    Case ENUM_FIRMWARE_VERSION.DQ4000, ENUM_FIRMWARE_VERSION.vCSD
                        ' Sends SAVE after the read-back, and only on DQ4000 and vCSD.
                        SerialPortSlowWrite("SAVE" & vbCr)
                    Case Else

                End Select
            End With

        Catch ex As Exception
            MsgBox(ex.Message)
        Finally
            TryClose()
        End Try

    End Function

#End Region

#Region " SKU "

    ''' <summary>
    ''' Follows the same sequence as BurnSerialNo, with lowercase commands cs0 and ss0 and the
    ''' read-back stored in _sku.
    ''' </summary>
    Public Function BurnSKU(ByVal sku As String) As String

        BurnSKU = String.Empty
        Try
            TryOpen()
            With thisPort
                .ReceivedBytesThreshold = 1000

                SerialPortSlowWrite("cs0 " & sku & vbCr)
                System.Threading.Thread.Sleep(500)
                .DiscardInBuffer()

                'get sku
                SerialPortSlowWrite("ss0" & vbCr)
                Dim reply As String = thisPort.ReadTo(ControlChars.Cr).Trim
                thisPort.DiscardInBuffer()

                _sku = reply

                If _sku = sku Then
                    BurnSKU = _sku
                End If

                Select Case _firmware

                    Case ENUM_FIRMWARE_VERSION.DQ4000, ENUM_FIRMWARE_VERSION.vCSD
                        SerialPortSlowWrite("SAVE" & vbCr)
                    Case Else

                End Select

            End With
        Catch ex As Exception
            MsgBox(ex.Message)
        Finally
            TryClose()
        End Try

    End Function

#End Region

#Region " Load Capacity"
    Public Function BurnLoadCapacity(ByVal lc As UShort) As UShort

        Try
            ShowHourglass()
            TryOpen()
            With thisPort
                .ReceivedBytesThreshold = 1000
                ' Raises zero to 1, so CLC 0 is never sent; a request of 500 sends "CLC 500". The
                ' method returns the SLC read-back converted by Val, not the requested value, and
                ' 0 after an error.
                If lc = 0 Then lc = 1
                SerialPortSlowWrite("CLC " & Convert.ToString(lc) & vbCr)
                System.Threading.Thread.Sleep(500)
                .DiscardInBuffer()

                'get load capacity
                SerialPortSlowWrite("SLC" & vbCr)
                System.Threading.Thread.Sleep(500)
                Dim reply As String = thisPort.ReadTo(ControlChars.Cr).Trim
                thisPort.DiscardInBuffer()

                _loadCapacity = Val(reply)
                BurnLoadCapacity = _loadCapacity
                Select Case _firmware
                    Case ENUM_FIRMWARE_VERSION.DQ4000, ENUM_FIRMWARE_VERSION.vCSD
                        SerialPortSlowWrite("SAVE" & vbCr)
                    Case Else

                End Select
            End With

        Catch ex As Exception
            MsgBox(ex.Message)
            Return 0
        Finally
            TryClose()
            ReleaseHourglass()
        End Try

    End Function
#End Region

#Region " Port state"

    ''' <summary>
    ''' Reports the port's state at this moment; because each operation closes the port when it
    ''' finishes, it is open mainly between StartQuery and StopQuery.
    ''' </summary>
    Public ReadOnly Property IsOpen() As Boolean
        'indicates that port exists
        Get
            Return thisPort.IsOpen
        End Get
    End Property

    Public Sub Flush()
        'flushes buffer only if port is open
        If thisPort.IsOpen Then thisPort.DiscardInBuffer()
    End Sub

#End Region

    ''' <summary>
    ''' An already open port is only drained: discard, wait 200 ms, and repeat while bytes keep
    ''' arriving. Otherwise it makes up to six Open attempts, 150 ms apart, each followed by the
    ''' same drain.
    ''' </summary>
    Protected Sub TryOpen()
        'makes a given number of attempts to open a given port
        'at 150msec intervals
        If thisPort Is Nothing Then Exit Sub
        If thisPort.IsOpen Then
            Do
                thisPort.DiscardInBuffer()
                Threading.Thread.Sleep(200)
            Loop While thisPort.BytesToRead
            Exit Sub
        End If

' Marks the target of the retry jump; the Dim initializer below runs again on each jump, so pcnt
' restarts at 0 for six more attempts.
RETRY2:
        Dim pcnt As Byte = 0
        Do
            Try
                thisPort.Open()
                Do
                    thisPort.DiscardInBuffer()
                    Threading.Thread.Sleep(200)

                Loop While thisPort.BytesToRead
            Catch ex As Exception
            End Try
            pcnt += CByte(1)

            'delay to avoid windows error
            Threading.Thread.Sleep(WTIME)
        Loop While Not thisPort.IsOpen And pcnt < 6

        ' The dialog style OkCancel Or YesNo is 1 Or 4 = 5, which is the RetryCancel style. Cancel
        ' throws, and Retry jumps back to RETRY2.
        If Not thisPort.IsOpen Then
            'release hourglass display
            ReleaseHourglass(True)

            'open failed after 6 attempts
            Dim ans As Short = CShort(MsgBox("Error opening " & thisPort.PortName, MsgBoxStyle.OkCancel Or MsgBoxStyle.YesNo Or _
             MsgBoxStyle.Question))
            'let user retry
            If ans = MsgBoxResult.Cancel Then Throw New System.Exception("Error opening " & thisPort.PortName)
            GoTo RETRY2
        End If

    End Sub

    ''' <summary>
    ''' Makes up to two close attempts. Each drains input, closes, then checks IsOpen every 150 ms
    ''' up to 15 times, about 2.25 s; exceptions inside an attempt are swallowed, and only a port
    ''' still open afterwards throws. A Nothing or already closed port returns at once.
    ''' </summary>
    Protected Sub TryClose()

        'make several attempts to close port
        Dim cntr As Short
        Dim pcnt As Short = 0 ' port close attempts
        cntr = 0 ' delay count

        If thisPort IsNot Nothing Then
            If Not thisPort.IsOpen Then Exit Sub
            Do
                Try
                    pcnt += CShort(1)

                    ' clear buffer before closing
                    Do
                        thisPort.DiscardInBuffer()
                        System.Threading.Thread.Sleep(200)
                    Loop While thisPort.BytesToRead
                    thisPort.Close()

                    cntr = 0 ' wait up to fifteen intervals
                    Do
                        Threading.Thread.Sleep(WTIME)
                        cntr += CShort(1)
                    Loop While thisPort.IsOpen And cntr < 15
                Catch ex As Exception
                End Try
            Loop While thisPort.IsOpen And pcnt < 2

            If thisPort.IsOpen Then
                ' can't do anything at this point
                Throw New System.Exception("Error closing " & thisPort.PortName)
            End If
        End If

    End Sub

    ''' <summary>
    ''' Drains until a 200 ms pause passes with no new bytes. The port must be open, since
    ''' DiscardInBuffer throws InvalidOperationException on a closed port.
    ''' </summary>
    Private Sub ClearInBuffer()
        Do
            thisPort.DiscardInBuffer()
            System.Threading.Thread.Sleep(200)
        Loop While thisPort.BytesToRead
    End Sub

    ''' <summary>
    ''' Sets _queryType to none while draining, so the handler neither parses nor polls again, then
    ''' restores it. Each Read takes up to 8000 bytes and blocks until at least one byte arrives or
    ''' ReadTimeout passes.
    ''' </summary>
    Public Sub FlushThisPort()

        'This routine identifies the current query and 
        'empties the incoming data buffer.  It is intended
        'to provided a quick method for clearing and draining
        'the serial port buffer
        Dim junk(8000) As Byte
        ShowHourglass()
        Dim q As ENUM_QUERY_TYPE = _queryType
        With thisPort
            If .IsOpen Then
                _queryType = ENUM_QUERY_TYPE.none
                .Write(ControlChars.Cr)
                Do
                    .Read(junk, 0, 8000)
                Loop While .BytesToRead
                _queryType = q
            End If
        End With

        ReleaseHourglass()

    End Sub

    ''' <summary>
    ''' A "$" prefix switches to text mode and is stripped before sending. Numeric mode returns the
    ''' reply only when IsNumeric accepts it, and text mode returns anything except E in either
    ''' case. A timeout or any other error returns defString; for example, SQA replying "??" gives
    ''' defString, while "$SS1" replying "AB12" gives "AB12".
    ''' </summary>
    Private Function ReadBurntValue(ByVal strToWrite As String, ByVal defString As String) As String

        'send the command
        Dim s As String
        Dim numericOnly As Boolean = True
        Try

            If strToWrite.StartsWith("$") Then
                numericOnly = False
                strToWrite = strToWrite.Replace("$", String.Empty)
            End If

            SerialPortSlowWrite(strToWrite)
            System.Threading.Thread.Sleep(100)
            ' get the response
            s = thisPort.ReadTo(ControlChars.Cr).Trim
            thisPort.DiscardInBuffer()
            If numericOnly Then
                If IsNumeric(s) Then Return s Else Return defString
            Else
                If s = "E" Then
                    Return defString
                Else
                    Return s
                End If
            End If

        Catch ex As Exception
            ReadBurntValue = defString
        End Try
    End Function

    ''' <summary>
    ''' Writes the string one character per Write call, and each call is subject to the 150 ms
    ''' WriteTimeout.
    ''' </summary>
    Protected Sub SerialPortSlowWrite(ByVal str As String)
        For Each ch As Char In str
            thisPort.Write(ch)
        Next
    End Sub

    ''' <summary>
    ''' Can throw when TryClose cannot get the port to close.
    ''' </summary>
    Public Overridable Sub Close()
        'close port if it exists
        Call TryClose()
    End Sub

    ''' <summary>
    ''' The value is read only at the next StartQuery, where w0Avg is rebuilt.
    ''' </summary>
    Public WriteOnly Property UseJumpThreshold() As Boolean
        Set(ByVal value As Boolean)
            _useJumpThreshold = value
        End Set
    End Property

    ''' <summary>
    ''' Stores the threshold in thousandths, rounded, so 2.5 becomes 2500; negative values or values
    ''' above 65.535 make the conversion throw OverflowException. w0Avg becomes a
    ''' clsWeightedMovingAverage immediately, whatever UseJumpThreshold holds, until StartQuery
    ''' rebuilds it.
    ''' </summary>
    Public WriteOnly Property ThresholdLb() As Double
        Set(ByVal value As Double)
            _thresholdMLb = CType(value * 1000, UShort)
            w0Avg = New clsWeightedMovingAverage(_readingsToAverage, _thresholdMLb)
        End Set
    End Property
End Class
