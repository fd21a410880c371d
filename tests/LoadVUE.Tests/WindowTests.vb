Imports System.Drawing
Imports System.Windows.Forms
Imports LoadVUE.clsGlobals

''' <summary>
''' The sensor stand-in on a port that the program's scan has found, as the windows find it.
''' </summary>
Public Class ScannedSensor
    Implements IDisposable

    ''' <summary>
    ''' As a field initializer the StandIn is running before the constructor's scan, and it stays up
    ''' for every test of a class using this fixture.
    ''' </summary>
    Public ReadOnly StandIn As New StandIn("/dev/ttyUSB78")

    Public Sub New()
        CommandLine("/UseEnum")
        FreshStart()
        ' The switch and FreshStart come before the device list is stored in the global that the
        ' windows read.
        gLsDevices_ = clsLsDevices.Instance
    End Sub

    ''' <summary>The counts the stand-in gives at a load, as a calibration saved from it holds them.</summary>
    Public Shared Function Counts(ByVal load As Double) As Double
        ' At 200 lb: 100000 + 8000 + 400 + 80 = 108480, the counts the calibrate window shows for
        ' that row; rounding matches the whole counts the StandIn reports.
        Return Math.Round(100000 + 40 * load + 0.01 * load ^ 2 + 0.00001 * load ^ 3)
    End Function

    ''' <summary>Saves a one-way calibration of the stand-in at 0 to 400 lb, as Save Fit does.</summary>
    Public Shared Sub SaveCalibration()
        CalDataSetTests.DeleteIniFile()
        Dim cal As New clsCalDataSet("SN0001", Enum_SENSOR_OUTPUT.Digital)
        For load As Double = 0 To 400 Step 100
            ' Five points at 0 to 400 lb with the same CX, CR and 21.5 temperature the StandIn
            ' gives, so a loaded calibration agrees with live reads.
            cal.AddPoint(load, Counts(load), 50000 + 2 * load, 30000 - load, 21.5)
        Next
        cal.WriteCalDataSetToIniFile()
    End Sub

    ''' <summary>Chooses the stand-in's port in a window's port list, as the person at it does.</summary>
    Public Sub ChoosePort(ByVal ports As ComboBox)
        ports.SelectedItem = StandIn.Port
        ' Setting SelectedItem in code does not raise SelectionChangeCommitted, so it is raised by
        ' hand to make the window open the port.
        Ui.Raise(ports, "OnSelectionChangeCommitted")
    End Sub

    Public Shared Function ReadButton(ByVal grid As calibrateUserControl, ByVal row As Integer) As Button
        ' Searches nested controls; Single fails the test if the row's button is missing or
        ' duplicated.
        Return CType(grid.Controls.Find("cmdRead" & row, True).Single(), Button)
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
        StandIn.Dispose()
    End Sub
End Class

Public Class CalibrateWindowTests
    Implements IClassFixture(Of ScannedSensor)

    Private ReadOnly _sensor As ScannedSensor

    ''' <summary>
    ''' xUnit gives every test in the class this one ScannedSensor, so a test that burns into it
    ''' must put back SN0001 and 500.
    ''' </summary>
    Public Sub New(ByVal sensor As ScannedSensor)
        _sensor = sensor
    End Sub

    ''' <summary>A calibrate window with the stand-in's port chosen in it.</summary>
    Private Function OpenWindow() As frmCalibrateSensor
        Dim form As New frmCalibrateSensor
        form.Show()
        ' Choosing the port opens the sensor and fills the details, report and last-calibration
        ' controls checked below.
        _sensor.ChoosePort(form.cmbPort)
        Return form
    End Function

    <Fact>
    Public Sub OpeningTheSensorShowsItsDetailsReportAndLastCalibration()
        ' With no saved calibration, Load Last Cal must start disabled.
        CalDataSetTests.DeleteIniFile()
        Using form As frmCalibrateSensor = OpenWindow()
            Assert.Equal("v9E", form.lblFirmware.Text)
            Assert.Equal("SN0001", form.txtSensorId.Text)
            Assert.Equal("500", form.txtCapacity.Text)
            Assert.Contains("SLC 500", form.txtBurnt.Text)
            Assert.False(form.cmdLoadLastCal.Enabled)
        End Using
        ' After saving, a new window finds the calibration, enables the button and shows its date.
        ScannedSensor.SaveCalibration()
        Using form As frmCalibrateSensor = OpenWindow()
            Assert.True(form.cmdLoadLastCal.Enabled)
            Assert.True(IsDate(form.txtPrevCalibDate.Text))
        End Using
    End Sub

    <Fact>
    Public Sub ReadingRowsFillsCountsAndFitsTheThreeCurves()
        Using form As frmCalibrateSensor = OpenWindow()
            form.cmdCalibrate.PerformClick()
            form.txtNCalAverage.Text = "3"
            Dim grid As calibrateUserControl = form.CalibrateUserControl1
            For row As Integer = 0 To 4
                grid.AppliedLoad(row) = (100 * row).ToString()
                ' The load is set to the row's applied load before Read, so each row's counts
                ' follow ScannedSensor.Counts.
                _sensor.StandIn.Load = 100 * row
                ScannedSensor.ReadButton(grid, row).PerformClick()
            Next
            ' Row 2 is 200 lb: counts 108480, CX 50000 + 400 = 50400, CR 30000 - 200 = 29800.
            Assert.Equal("108480", grid.CC(2))
            Assert.Equal("50400", grid.CX(2))
            Assert.Equal("29800", grid.CR(2))
            Assert.Equal("21.50", grid.TC(2))
            ' Row 5 of the results grid holds error percentages, columns 2 to 4 for linear,
            ' quadratic and cubic; the counts carry a cubic term, so each higher order must fit
            ' better.
            Dim errorOf = Function(column As Integer) Double.Parse(CStr(form.DataGridView1.Rows(5).Cells(column).Value).TrimEnd("%"c))
            Assert.True(errorOf(4) < errorOf(3) AndAlso errorOf(3) < errorOf(2), "cubic error < quadratic < linear")
            Assert.NotEqual("", form.DataGridView1.Rows(3).Cells(4).Value)
            Assert.True(form.cmdSaveFit.Enabled AndAlso form.cmdBurn.Enabled)
        End Using
    End Sub

    <Fact>
    Public Sub SaveFitAsksBeforeOverwritingAndLoadLastReloadsIt()
        ScannedSensor.SaveCalibration()
        Using form As frmCalibrateSensor = OpenWindow(),
              person As New Ui(Sub(box, name) Ui.Press(box, "OK"))
            form.cmdLoadLastCal.PerformClick()
            Dim grid As calibrateUserControl = form.CalibrateUserControl1
            ' Counts(300) = 100000 + 12000 + 900 + 270 = 113170 comes back in row 3.
            Assert.Equal(ScannedSensor.Counts(300).ToString(), grid.CC(3))
            Assert.Equal("400", grid.AppliedLoad(4))
            grid.AppliedLoad(4) = "410"
            form.cmdFit.PerformClick()
            form.cmdSaveFit.PerformClick()
            ' Editing a load after Load Last makes Save Fit ask twice: once to save again and once
            ' to overwrite the stored SN0001 calibration.
            Assert.Equal({"Save again?", "A calibration of SN0001 is already saved on this computer. Overwrite it?"}, person.Boxes)
        End Using
        ' Read after the window is disposed: the ini file holds the edited 410 at index 4.
        Assert.Equal(410.0, clsCalDataSet.ReadCalDataSetFromIniFile("SN0001", Enum_SENSOR_OUTPUT.Digital)(4))
    End Sub

    <Fact>
    Public Sub BurnWritesTheFitThenTaresAndBurnsNameAndCapacity()
        ScannedSensor.SaveCalibration()
        Using form As frmCalibrateSensor = OpenWindow(),
              person As New Ui(Sub(box, name) Ui.Press(box, "OK"))
            form.cmdLoadLastCal.PerformClick()
            ' A load is left on the sensor so the tare after burning has something to zero.
            _sensor.StandIn.Load = 120
            form.tabBurn.SelectedTab = form.tabPageBurn
            form.cmdBurn.PerformClick()
            Assert.Contains("Remove load from sensor...Will issue CT0 after burning coefficients", person.Boxes)
            ' 100000 equals Counts(0), the zero-load counts of the saved calibration.
            Assert.Contains("FAZ 100000", form.txtBurnt.Text)
            Assert.Contains("FTA 2150", form.txtBurnt.Text)
            Assert.Contains("CCA ", form.txtBurnt.Text)
            ' A fresh sensor object reads 0 with 120 lb still applied, which shows the tare
            ' reached the sensor.
            Assert.Equal(0.0, New USBSensor(_sensor.StandIn.Port, 9600).ReadO0W1())

            form.cmdSetup.PerformClick()
            form.txtSensorId.Text = "LC-7"
            form.cmdBurnName.PerformClick()
            Assert.Equal("LC-7", form.txtSensorId.Text)
            ' Refused in the status bar and not burnt; above 65535 the typing itself once crashed.
            For Each refused As String In {"12x", "70000"}
                form.txtCapacity.Text = refused
                form.cmdBurnCapacity.PerformClick()
                Assert.Equal(refused, form.txtCapacity.Text)
            Next
            form.txtCapacity.Text = "750"
            form.cmdBurnCapacity.PerformClick()
            ' A new USBSensor rereads what the two burns stored.
            Dim sensor As New USBSensor(_sensor.StandIn.Port, 9600)
            Assert.Equal("LC-7", sensor.SerialNo)
            Assert.Equal(750, sensor.LoadCapacity)
            ' Restores the name and capacity the shared fixture started with, since other tests
            ' expect SN0001 and 500.
            form.txtSensorId.Text = "SN0001"
            form.cmdBurnName.PerformClick()
            form.txtCapacity.Text = "500"
            form.cmdBurnCapacity.PerformClick()
        End Using
    End Sub

    <Fact>
    Public Sub CopyPutsTheTableOnTheClipboardAndClearEmptiesIt()
        ScannedSensor.SaveCalibration()
        Dim clearLoads As String = "Yes"
        Using form As frmCalibrateSensor = OpenWindow(),
              person As New Ui(Sub(box, name) Ui.Press(box, If(name = "Ok to clear load entries?", clearLoads, "OK")))
            form.cmdLoadLastCal.PerformClick()
            form.cmdCopy2.PerformClick()
            Dim copied As String = Clipboard.GetText()
            Assert.StartsWith("Sensor Name:" & vbTab & "SN0001" & vbCrLf & "Sensor Capacity:" & vbTab & "500", copied)
            ' Point 3 is grid row 2 at 200 lb: number, load, Counts(200) = 108480, CX, CR and
            ' temperature, tab separated.
            Assert.Contains("3" & vbTab & "200" & vbTab & ScannedSensor.Counts(200) & vbTab & "50400" & vbTab & "29800" & vbTab & "21.50", copied)
            form.cmdClear.PerformClick()
            ' After a Yes clear, counts and loads are emptied except row 0, whose load resets to
            ' 0.
            Assert.Equal("", form.CalibrateUserControl1.CC(0))
            Assert.Equal("0", form.CalibrateUserControl1.AppliedLoad(0))
            Assert.Equal("", form.CalibrateUserControl1.AppliedLoad(1))
        End Using
    End Sub

    <Fact>
    Public Sub ClosingKeepsTheAveragingCountAndAsksAboutUnsavedReadings()
        Dim answer As String = "Cancel"
        ' Not in a Using block, since the test closes the window itself and checks that it is
        ' disposed.
        Dim form As frmCalibrateSensor = OpenWindow()
        Using person As New Ui(Sub(box, name) Ui.Press(box, answer))
            form.cmdCalibrate.PerformClick()
            form.txtNCalAverage.Text = "7"
            form.CalibrateUserControl1.AppliedLoad(0) = "0"
            ScannedSensor.ReadButton(form.CalibrateUserControl1, 0).PerformClick()
            ' Cancel on the unsaved-readings prompt keeps the window open.
            form.Close()
            Assert.True(form.Visible)
            answer = "OK"
            form.Close()
            Assert.True(form.IsDisposed)
            ' The unsaved prompt shows on both closes, and only the accepted close goes on to the
            ' burn prompt.
            Assert.Equal({"There may be unsaved sensor readings." & vbCrLf & "OK to close?",
                          "There may be unsaved sensor readings." & vbCrLf & "OK to close?",
                          "You have not burnt the new ABC's." & vbCrLf & "OK to close?"}, person.Boxes)
        End Using
        Using again As New frmCalibrateSensor
            again.Show()
            ' The averaging count typed before closing comes back in a new window.
            Assert.Equal("7", again.txtNCalAverage.Text)
            ' The list is emptied so only Reconnect's rescan can put the port back.
            again.cmbPort.Items.Clear()
            again.cmdReconnect.PerformClick()
            Assert.Contains(_sensor.StandIn.Port, again.cmbPort.Items.Cast(Of String)())
        End Using
    End Sub
End Class

Public Class VerifyWindowTests
    Implements IClassFixture(Of ScannedSensor)

    Private ReadOnly _sensor As ScannedSensor

    Public Sub New(ByVal sensor As ScannedSensor)
        _sensor = sensor
    End Sub

    <Fact>
    Public Sub VerifyingAgainstTheSavedCalibrationShowsSoftwareAndHardwareErrors()
        ScannedSensor.SaveCalibration()
        CommandLine("/UseEnum")
        Using form As New frmVerifyDigitalSensor,
              person As New Ui(Sub(box, name) Ui.Press(box, If(name = "Ok to clear load entries?", "No", "OK")))
            form.Show()
            _sensor.ChoosePort(form.cmbPort)
            form.cmdLoadLastCal.PerformClick()
            Assert.NotEqual("", form.dgvCalibrate.Rows(3).Cells(4).Value)
            ' Index 2 is the fit the copied report names Cubic Fit; the change is raised by hand,
            ' as in ChoosePort.
            form.cmbCurveFitMethod.SelectedIndex = 2
            Ui.Raise(form.cmbCurveFitMethod, "OnSelectionChangeCommitted")
            form.cmdVerify.PerformClick()
            form.chkReadO0W1.Checked = True
            form.txtNCalAverage.Text = "2"
            Dim grid As calibrateUserControl = form.VerifyUserControl1
            ' The sensor reads 10 lb heavy at the last row.
            Dim applied() As Double = {0, 200, 400}
            Dim onSensor() As Double = {0, 200, 410}
            For row As Integer = 0 To 2
                grid.AppliedLoad(row) = applied(row).ToString()
                _sensor.StandIn.Load = onSensor(row)
                ScannedSensor.ReadButton(grid, row).PerformClick()
            Next
            Assert.Equal("0.000", grid.WS(0))
            Assert.InRange(Val(grid.WS(2)), 405.0, 415.0)
            ' Hardware error is (410 - 400) / 500 lb capacity = 2.000 percent.
            Assert.Equal("410.000", grid.WH(2))
            Assert.Equal("2.000", grid.ErrorH(2))
            Assert.InRange(Val(grid.ErrorS(2)), 1.0, 3.0)
            Assert.True(Math.Abs(Val(grid.ErrorS(1))) < 0.5, grid.ErrorS(1))
            ' Row 2's 1 to 3 percent error is marked yellow, while row 1's, under 0.5, is not.
            Dim errorBox = Function(row As Integer) grid.Controls.Find("txtErrorS" & row, True).Single().BackColor
            Assert.Equal(Color.Yellow, errorBox(2))
            Assert.NotEqual(Color.Yellow, errorBox(1))

            form.cmdCopy.PerformClick()
            Dim copied As String = Clipboard.GetText()
            Assert.Contains("Software Verification Method:" & vbTab & "Cubic Fit", copied)
            ' Point 3 holds the 400 lb applied load with the counts read at 410: 100000 + 16400 +
            ' 1681 + 689.21 rounds to 118770.
            Assert.Contains("3" & vbTab & "400" & vbTab & ScannedSensor.Counts(410), copied)
            ' Clear empties the readings but, with No answered, keeps row 1's 200 lb load.
            form.cmdClear.PerformClick()
            Assert.Equal("", grid.CC(1))
            Assert.Equal("200", grid.AppliedLoad(1))
        End Using
    End Sub

    <Fact>
    Public Sub PortSwitchOpensThatPortAndLoadsItsLastCalibration()
        ScannedSensor.SaveCalibration()
        ' /Port names the StandIn's port, so showing the window opens it without ChoosePort.
        CommandLine("/UseEnum", "/Port=" & _sensor.StandIn.Port)
        Using form As New frmVerifyDigitalSensor
            form.Show()
            Assert.Equal("SN0001", form.txtSensorId.Text)
            ' Counts(400) = 100000 + 16000 + 1600 + 640 = 118240, loaded from the saved
            ' calibration.
            Assert.Equal(ScannedSensor.Counts(400).ToString(), form.CalibrateUserControl1.CC(4))
            Assert.True(form.pnlCalibrate.Visible)
        End Using
        ' Set back without /Port so later windows do not open the port by themselves.
        CommandLine("/UseEnum")
    End Sub
End Class
