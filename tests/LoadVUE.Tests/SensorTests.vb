''' <summary>
''' Drives USBSensor and the port scan against a StandIn process that serves its own port, and
''' checks several things: what a sensor reports when opened, the counts and weight it reads, the
''' values burnt into it, and how burnt coefficients appear in its report. Each test starts its
''' StandIn in a Using block, so the process is stopped and its port and load file are deleted even
''' when an assert fails. Loads are set through StandIn.Load before each read. A second USBSensor
''' built on the same port shows what an earlier one burnt. Voltage sensor averaging is checked
''' apart, with no device at all.
''' </summary>
Public Class ScanTests
    <Fact>
    Public Sub ScanListsAnILoadThatOpensAndACommModuleAsFcm()
        ' The comm argument makes the second StandIn answer as a comm module, which the scan must
        ' type as FCM while the plain one is typed iLoad.
        Using iLoad As New StandIn("/dev/ttyUSB71"), fcm As New StandIn("/dev/ttyUSB72", comm:="FCM100")
            CommandLine("/UseEnum")
            Dim devices As clsLsDevices = clsLsDevices.Instance
            devices.RefreshPortList()
            Assert.Equal(clsLsDevice.Enum_LsDevice.iLoad, devices.Find(iLoad.Port).ComPortType)
            Assert.Equal(clsLsDevice.Enum_LsDevice.FCM, devices.Find(fcm.Port).ComPortType)
            Assert.True(devices.Contains(iLoad.Port))

            ' Opening a USBSensor with the port name and baud the scan recorded must reach the
            ' same device, so SerialNo reads the StandIn's SN0001.
            Dim found As clsLsDevice = devices.Find(iLoad.Port)
            Dim sensor As New USBSensor(found.PortName, found.BaudRate)
            Assert.Equal("SN0001", sensor.SerialNo)
        End Using
    End Sub
End Class

Public Class UsbSensorTests

    ''' <summary>
    ''' Each firmware name makes StandIn answer with that setting's id, or DQ4000, or no known id
    ''' for production, and the sensor must map the reply back to the matching enum member.
    ''' </summary>
    <Theory>
    <InlineData("v7H", USBSensor.ENUM_FIRMWARE_VERSION.v7H)>
    <InlineData("v9APWL", USBSensor.ENUM_FIRMWARE_VERSION.v9APWL)>
    <InlineData("v8D", USBSensor.ENUM_FIRMWARE_VERSION.v8D)>
    <InlineData("v9C", USBSensor.ENUM_FIRMWARE_VERSION.v9C)>
    <InlineData("v9E", USBSensor.ENUM_FIRMWARE_VERSION.v9E)>
    <InlineData("vCSD1", USBSensor.ENUM_FIRMWARE_VERSION.vCSD)>
    <InlineData("vProdU", USBSensor.ENUM_FIRMWARE_VERSION.productionUniversal)>
    <InlineData("production", USBSensor.ENUM_FIRMWARE_VERSION.production)>
    Public Sub OpeningReadsFirmwareSerialNumberSkuAndCapacity(ByVal firmware As String, ByVal expected As USBSensor.ENUM_FIRMWARE_VERSION)
        Using standIn As New StandIn("/dev/ttyUSB73", firmware)
            ' Opening alone fills these properties; the StandIn reports SN0001, SKU-1 and 500
            ' whatever the firmware.
            Dim sensor As New USBSensor(standIn.Port, 9600)
            Assert.Equal(expected, sensor.Firmware)
            Assert.Equal("SN0001", sensor.SerialNo)
            Assert.Equal("SKU-1", sensor.SKU)
            Assert.Equal(500, sensor.LoadCapacity)
        End Using
    End Sub

    <Fact>
    Public Sub CountsAndWeightFollowTheAppliedLoadAndTareZeroesTheWeight()
        Using standIn As New StandIn("/dev/ttyUSB74")
            Dim sensor As New USBSensor(standIn.Port, 9600)
            standIn.Load = 250
            Dim counts() As Double = sensor.GetCalibrationCounts()
            ' At 250 lb the counts are 100000 + 40*250 + 0.01*250^2 + 0.00001*250^3 = 110781.25,
            ' rounded to 110781, then 50000 + 2*250 = 50500 and 30000 - 250 = 29750, the same
            ' formulas ScannedSensor uses.
            Assert.Equal(New Double() {110781, 50500, 29750, 2150}, counts)
            Assert.Equal(250.0, sensor.ReadO0W1(), 6)
            ' The hardware tare takes the 250 lb reading as zero, so raising the load to 300 reads
            ' back as the 50 lb difference.
            sensor.StartQuery(USBSensor.ENUM_QUERY_TYPE.hardwareTare)
            Assert.Equal(0.0, sensor.ReadO0W1(), 6)
            standIn.Load = 300
            Assert.Equal(50.0, sensor.ReadO0W1(), 6)
        End Using
    End Sub

    <Fact>
    Public Sub NameSkuAndCapacityAreBurntAndReadBack()
        Using standIn As New StandIn("/dev/ttyUSB75")
            Dim sensor As New USBSensor(standIn.Port, 9600)
            Assert.Equal("LC-42", sensor.BurnSerialNo("LC-42"))
            Assert.Equal("SKU-9", sensor.BurnSKU("SKU-9"))
            Assert.Equal(1000, sensor.BurnLoadCapacity(1000))
            ' Each burn returns what the sensor holds after writing; a capacity of 0 comes back as
            ' 1, and that 1 is what a later open sees.
            Assert.Equal(1, sensor.BurnLoadCapacity(0))
            ' A second USBSensor reopens the port and rereads the stored values, so the asserts
            ' below see what was written to the device.
            Dim again As New USBSensor(standIn.Port, 9600)
            Assert.Equal("LC-42", again.SerialNo)
            Assert.Equal("SKU-9", again.SKU)
            Assert.Equal(1, again.LoadCapacity)
        End Using
    End Sub

    ''' <summary>A sensor whose port stays open, for the calls that do not open it themselves.</summary>
    Private Class OpenedSensor
        Inherits USBSensor
        ''' <summary>
        ''' Opens the port right after the base constructor, so ReadBurntValue, which does not open
        ''' it, has a live port.
        ''' </summary>
        Public Sub New(ByVal port As String)
            MyBase.New(port, 9600)
            TryOpen()
        End Sub
    End Class

    <Fact>
    Public Sub BurntValuesReadBackWholeAndUnderTheirOwnNames()
        Using standIn As New StandIn("/dev/ttyUSB77")
            Dim sensor As New OpenedSensor(standIn.Port)
            ' The command ends in a carriage return, and the serial number must come back whole.
            Assert.Equal("SN0001", sensor.ReadBurntValue("SS1" & vbCr))
            ' Closed first so the burn, which opens the port itself, does not meet a port already
            ' held open.
            sensor.Close()
            sensor.BurnN0N1(1.5, 2.5, 3.5, 0)
            ' ReadBurntCoefficients refreshes BurntCoeff from the sensor, so n0 to n2 show each
            ' value was stored under its own name.
            sensor.ReadBurntCoefficients()
            Assert.Equal(1.5, sensor.BurntCoeff.n0)
            Assert.Equal(2.5, sensor.BurntCoeff.n1)
            Assert.Equal(3.5, sensor.BurntCoeff.n2)
        End Using
    End Sub

    <Fact>
    Public Sub CoefficientHexReadsBackIncludingZero()
        ' Coefficients travel as IEEE 754 hex text; the round trip must be exact for -2.5 and give
        ' zero back for 0, checked to 15 places.
        Assert.Equal(-2.5, IEEEDecimalToDouble(DoubleToIEEE754HexString(-2.5)))
        Assert.Equal(0.0, IEEEDecimalToDouble(DoubleToIEEE754HexString(0)), 15)
    End Sub

    ''' <summary>
    ''' Formats as the report prints coefficients, seven decimals and an exponent: 0.5 gives
    ''' 5.0000000E-1.
    ''' </summary>
    Private Shared Function E(ByVal value As Double) As String
        Return Format(value, "0.0000000E0")
    End Function

    <Theory>
    <InlineData("v9E", True)>
    <InlineData("v9E", False)>
    <InlineData("v7H", False)>
    <InlineData("vProdU", True)>
    <InlineData("DQ4000", True)>
    <InlineData("vCSD1", True)>
    <InlineData("production", False)>
    Public Sub BurntCoefficientsAreReadBackInTheReport(ByVal firmware As String, ByVal cubic As Boolean)
        ' A two-way run fitted by ComputeStatistics(400) supplies both fits, and c is the one this
        ' case burns, cubic or quadratic.
        Dim cal As clsCalDataSet = CalDataSetTests.TwoWayRun("S")
        Assert.True(cal.ComputeStatistics(400))
        Dim c As LvPolyFit = If(cubic, CType(cal.CubicFit, LvPolyFit), cal.QuadraticFit)
        Using standIn As New StandIn("/dev/ttyUSB76", firmware)
            Dim sensor As New USBSensor(standIn.Port, 9600)
            ' Only the cubic flag changes between cases; the four other flags stay fixed.
            sensor.BurnHardwareCoefficients(cal, cubic, False, False, True, False)
            ' The report is split on CRLF or LF with empties dropped, so each expected line must
            ' equal a whole report line.
            Dim report() As String = sensor.ReadBurntCoefficients().Split({vbCrLf, vbLf}, StringSplitOptions.RemoveEmptyEntries)
            Dim expected() As String
            ' Each firmware labels coefficients its own way: cubic cases report the third-power
            ' and constant terms, quadratic ones the second-power and constant terms, and some add
            ' fixed lines; production, with no known id, falls to Case Else.
            Select Case firmware
                Case "v9E"
                    expected = If(cubic, {"CCA " & E(c.Coeff(3)), "TCD " & E(c.Coeff(0)), "FAZ 1000", "FTA 2194"},
                                         {"CQA " & E(c.Coeff(2)), "TQC " & E(c.Coeff(0)), "FAZ 1000"})
                Case "v7H"
                    expected = {"SQA " & E(c.Coeff(2)), "SQC " & E(c.Coeff(0)), "SQD 1e-30", "SF Q"}
                Case "vProdU"
                    expected = {"SQA " & E(c.Coeff(3)), "SQD " & E(c.Coeff(0)), "SA2 " & E(c.Coeff(3)), "SD2 " & E(c.Coeff(0))}
                Case "DQ4000"
                    expected = {"CCA " & E(c.Coeff(3)), "TCD " & E(c.Coeff(0)), "FIT C"}
                Case "vCSD1"
                    expected = {"CCA " & E(c.Coeff(3)), "CCD " & E(c.Coeff(0))}
                Case Else
                    expected = {"SQA " & E(c.Coeff(2)), "SQC " & E(c.Coeff(0))}
            End Select
            For Each line As String In expected
                Assert.Contains(line, report)
            Next
        End Using
    End Sub
End Class

Public Class VoltageSensorTests
    <Fact>
    Public Sub FailedReadsStayOutOfTheAverage()
        ' The analog input's DLL is not on this machine, so every read fails.
        Dim sensor As New clsVoltageSensor()
        ' The pause leaves time for reads to be tried; with every one failing, the reading must
        ' still be 0.0.
        Threading.Thread.Sleep(200)
        Assert.Equal(0.0, sensor.GetCurrentVoltageReading())
        sensor.Close()
    End Sub
End Class
