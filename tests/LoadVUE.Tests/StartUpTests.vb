Imports System.Windows.Forms

Public Class StartUpTests

    <Fact>
    Public Sub SplashScansThenTheChoiceOpensEachWindowInTurnUntilOneIsClosed()
        ' No saved calibration and fresh globals, so earlier tests cannot change which windows
        ' appear.
        CalDataSetTests.DeleteIniFile()
        CommandLine("/UseEnum")
        FreshStart()
        Dim scanned As New List(Of String)
        Dim probes As New List(Of String)
        Dim probe As clsLsDevices.PortScanningEventHandler = Sub(port, baud) probes.Add(port & " " & baud)
        AddHandler clsLsDevices.PortScanning, probe
        Using standIn As New StandIn("/dev/ttyUSB77"),
              person As New Ui(
                  Sub(window, name)
                      If TypeOf window Is frmSelectInterface Then
                          CType(window, frmSelectInterface).cmdVerifyDigital.PerformClick()
                      ElseIf TypeOf window Is frmVerifyDigitalSensor Then
                          CType(window, frmVerifyDigitalSensor).cmdRunCal.PerformClick()
                      ElseIf name = "Ok to switch to calibration window?" Then
                          Ui.Press(window, "OK")
                      ElseIf TypeOf window Is frmCalibrateSensor Then
                          window.Close()
                      End If
                  End Sub,
                  Sub(window)
                      ' Records the splash label while the scan runs.
                      If TypeOf window Is frmSplash Then scanned.Add(CType(window, frmSplash).lblProgress.Text)
                  End Sub)
            ModuleLvMain.Main()
            Assert.Equal({"frmSplash", "frmSelectInterface", "frmVerifyDigitalSensor", "Ok to switch to calibration window?", "frmCalibrateSensor"}, person.Seen)
            ' PortScanning is shared, so the handler is removed before later tests scan into this
            ' list.
            RemoveHandler clsLsDevices.PortScanning, probe
            Assert.Contains("/dev/ttyUSB77 9600", probes)
            ' In the Like pattern # needs a digit, so a baud number must be shown.
            Assert.Contains(scanned, Function(label) label Like "Scanning /dev/tty*, Baud: #*...")
            Assert.Equal("None", GetInterfaceType())
        End Using
    End Sub

    <Fact>
    Public Sub WithNoSensorCancelEndsTheProgram()
        CommandLine("/UseEnum")
        FreshStart()
        Using person As New Ui(
                  Sub(window, name)
                      ' With no StandIn running the scan finds nothing, and Cancel on this prompt
                      ' must end Main after only the splash.
                      If name.StartsWith("No loadcells") Then Ui.Press(window, "Cancel")
                  End Sub)
            ModuleLvMain.Main()
            Assert.Equal({"frmSplash", "No loadcells or interfaces detected. Please check your device setup."}, person.Seen)
        End Using
    End Sub
End Class
