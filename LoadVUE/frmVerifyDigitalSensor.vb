' Verifies a USB digital load sensor against a saved calibration. An operator picks a port, the
' sensor is opened and the last calibration for its serial number is loaded from the INI file. The
' operator then reads averaged counts at each applied load and compares the load computed from
' those counts with the applied load. OpenSensor creates _sensor and an empty calibration set,
' cmdLoadLastCal swaps in the saved set and PopulateControlsWithCurrentCalset shows its fit
' coefficients, and VerifyUserControl1_Read_Click fills one verification row per reading. The
' handlers share _sensor, _currentCalSet, _currentCurveFitMethod, mode_ and _isDirty. A sensor
' must be open before Verify or any reading, because those paths use _sensor directly.
Option Compare Text

#Region "Imports"

Imports LvCurveFitLib.LvCurveFit

#End Region 'Imports

Public Class frmVerifyDigitalSensor

#Region "Variables"

#Region "Private"

    ''' <summary>
    ''' Set in New from the INI key MaxVerifyPoints (default 9, capped at 100); it sizes the verify
    ''' grid and ccTooltip_.
    ''' </summary>
    Private maxCalibrationPoints_ As Short

    Private ccTooltip_() As ToolTip

    Private noOfReadings_ As Long
    Private readingsToAverage_ As Short
    Private _currentLocationIndex As Short
    Private waitTime_ As Short

    Private units_ As String = clsUnits.GetUnitString(clsUnits.ENUM_UNITS.POUNDS)
    Private nPoint_ As Short

    ''' <summary>
    ''' Decimal count behind sDisplayFormat_; the decimal handlers keep it between 0 and 8 and
    ''' rebuild the format string, e.g. 2 gives "0.00".
    ''' </summary>
    Private _nDecimal As Byte = 2
    Private sDisplayFormat_ As String = "0." & New String("0"c, _nDecimal)
    ''' <summary>
    ''' WithEvents wires _sensor_PortException; OpenSensor replaces it for each opened port and sets
    ''' it to Nothing if opening fails.
    ''' </summary>
    Private WithEvents _sensor As USBSensor
    Private calibrationCounts_ As Long
    Private isOperating_ As Boolean
    Private logBuffer_ As System.Text.StringBuilder
    Private capacityInLb_ As UInt16

    Private WithEvents backgroundworker1 As System.ComponentModel.BackgroundWorker

    Private prevAppliedLoad_ As Double = 0
    Private maxDeltaForLogging_ As Double = 4.0

    ''' <summary>
    ''' OpenSensor creates an empty set for the sensor and cmdLoadLastCal replaces it with the saved
    ''' one; readings fill the computed-load columns only while its IsStatComputed is true.
    ''' </summary>
    Private _currentCalSet As clsCalDataSet
    ''' <summary>
    ''' Created on the first Verify click and kept across mode switches.
    ''' </summary>
    Private _currentVerifySet As clsVerifyDataSet

    Private _verifySet As clsVerifyDataSet
    Private _dbCalSets As New List(Of clsCalDataSet)
    Private _localCalSets As New List(Of clsCalDataSet)

    ''' <summary>
    ''' Default Cubic matches SelectedIndex 2 set in Load, so the combo and this field agree until
    ''' the user commits another choice.
    ''' </summary>
    Private _currentCurveFitMethod As Enum_FIT_TYPE = Enum_FIT_TYPE.Cubic

    Private _runType As clsGlobals.Enum_RUN_TYPE = clsGlobals.Enum_RUN_TYPE.Verification

    Private Const _coeffDispFormat As String = "0.00000000E0"
    ''' <summary>
    ''' Set after each successful reading and cleared by cmdClear; FormClosing asks before
    ''' discarding readings while it is set.
    ''' </summary>
    Private _isDirty As Boolean = False

    Private _n0 As Double
    Private _n1 As Double
    Private _tcCal As Double

#End Region 'Private

#Region "Windows APIs"

    ''' <summary>
    ''' Win32 LockWindowUpdate: a window handle suspends drawing of that window and 0 resumes it.
    ''' </summary>
    Private Declare Function LockWindowUpdate Lib "user32" (ByVal hWnd As Integer) As Integer

#End Region 'Windows APIs

#End Region 'Variables

#Region "Properties"

    ''' <summary>
    ''' Each mode shows exactly one panel and disables its own toolbar button through
    ''' SetControlStates.
    ''' </summary>
    Private Enum Enum_Mode
        setup = 1
        calibrate
        verify
    End Enum

    ''' <summary>
    ''' Starts in setup, matching New, which shows pnlSetup and disables cmdSetup.
    ''' </summary>
    Private mode_ As Enum_Mode = Enum_Mode.setup

#End Region 'Properties

#Region "Methods"

    ''' <summary>
    ''' Saves the averaging count whether or not the close is later cancelled; Val of non-numeric
    ''' text is 0, so Math.Max stores at least 1, e.g. "abc" saves 1.
    ''' </summary>
    Private Sub frmVerifyDigitalSensor_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing

        Dim ini As LvIniFile = New LvIniFile

        ini.Section = "UsbDirectOptions"
        ini.WriteInteger("DefaultReadingsToAverage", Math.Max(Val(txtNCalAverage.Text), 1))


        If _isDirty Then
            If MsgBox(String.Format("There may be unsaved sensor readings.{0}OK to close?", vbNewLine), MsgBoxStyle.Question + MsgBoxStyle.OkCancel) <> MsgBoxResult.Ok Then
                e.Cancel = True
            End If
        End If
    End Sub

    ''' <summary>
    ''' Column 0 gets labels k0 up to k(value of Enum_FIT_TYPE.Cubic), then r^2 and Error(%) in the
    ''' next two rows; PopulateControlsWithCurrentCalset writes coefficient i to row i and uses the
    ''' same Cubic+1 and Cubic+2 rows, so both methods must keep this layout.
    ''' </summary>
    Private Sub InitializeCoeffView()
        With dgvCalibrate
            .RowCount = 10
            Dim i As Short = 0
            While i <= Enum_FIT_TYPE.Cubic
                .Rows(i).Cells(0).Value = "k" & i.ToString
                i += 1
            End While

            .Rows(Enum_FIT_TYPE.Cubic + 1).Cells(0).Value = "r^2"
            .Rows(Enum_FIT_TYPE.Cubic + 2).Cells(0).Value = "Error(%)"
            .Rows(6).Selected = True
        End With
    End Sub

    ''' <summary>
    ''' Every button is disabled for the mode already active, and exactly one of the three panels is
    ''' visible.
    ''' </summary>
    Private Sub SetControlStates()
        cmdSetup.Enabled = mode_ <> Enum_Mode.setup
        cmdVerify.Enabled = mode_ <> Enum_Mode.verify
        cmdViewCalibration.Enabled = mode_ <> Enum_Mode.calibrate

        pnlSetup.Visible = mode_ = Enum_Mode.setup
        pnlCalibrate.Visible = mode_ = Enum_Mode.calibrate
        pnlVerify.Visible = mode_ = Enum_Mode.verify

    End Sub

    ''' <summary>
    ''' Lists iLoad, FCM and DQ4000 ports from the global device list in sorted order;
    ''' cmbPort_SelectionChangeCommitted opens only iLoad devices, so the other types just show and
    ''' clear a status message.
    ''' </summary>
    Private Sub RefreshPortList()
        Hourglass.ShowHourglass()

        cmbPort.Items.Clear()
        cmbPort.Sorted = True

        For Each device As clsLsDevice In gLsDevices_
            Select Case device.ComPortType
                Case clsLsDevice.Enum_LsDevice.iLoad, clsLsDevice.Enum_LsDevice.FCM, clsLsDevice.Enum_LsDevice.DQ4000
                    cmbPort.Items.Add(device.PortName)
            End Select
        Next

        Hourglass.ReleaseHourglass(False)
    End Sub

    Private Sub frmVerifyDigitalSensor_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        Dim ini As LvIniFile = New LvIniFile

        ini.Section = "UsbDirectOptions"

        ' Readings to average default to 100 when the INI has no value; FormClosing writes it
        ' back.
        txtNCalAverage.Text = ini.GetInteger("DefaultReadingsToAverage", 100)

        cmbVerifyLoadType.SelectedIndex = 0

        With cmbCurveFitMethod
            .Items.Add(New ValueDescriptionPair(Enum_FIT_TYPE.Linear, "Linear Fit"))
            .Items.Add(New ValueDescriptionPair(Enum_FIT_TYPE.Quadratic, "Quadratic Fit"))
            .Items.Add(New ValueDescriptionPair(Enum_FIT_TYPE.Cubic, "Cubic Fit"))
            .Items.Add(New ValueDescriptionPair(Enum_FIT_TYPE.Cubic2Way, "Cubic Fit(2Way)"))
            .Items.Add(New ValueDescriptionPair(Enum_FIT_TYPE.Pwl, "PWL 1Way"))
            .Items.Add(New ValueDescriptionPair(Enum_FIT_TYPE.CubicSpline1Way, "Spline 1Way"))
            .Items.Add(New ValueDescriptionPair(Enum_FIT_TYPE.PwlOffset, "PWL 1Way With Offset(Delta)"))
            .Items.Add(New ValueDescriptionPair(Enum_FIT_TYPE.Pwl2Way, "PWL 2Way"))
            .Items.Add(New ValueDescriptionPair(Enum_FIT_TYPE.CubicSpline2Way, "Spline 2Way"))
            ' Index 2 is the Cubic item, matching the _currentCurveFitMethod default.
            .SelectedIndex = 2
        End With
        pnlSDI.Dock = DockStyle.Fill
        RefreshPortList()
        ' The form is shown and messages are pumped first so the window is visible while a
        ' command-line port is being opened.
        Me.Show()
        Application.DoEvents()

        'Process the arguments.
        For Each arg As String In My.Application.CommandLineArgs
            ' Only the first "/Port=" argument is used; Substring(6) strips the six-character
            ' prefix, e.g. "/Port=COM5" gives "COM5". Any error while opening is swallowed so the
            ' form still loads.
            If arg.StartsWith("/Port=") Then
                Dim comPort As String = arg.Substring(6)
                Try
                    cmbPort.Text = comPort
                    ' Setting Text in code does not raise SelectionChangeCommitted, so the handler
                    ' is called directly; it ignores sender and e.
                    cmbPort_SelectionChangeCommitted(Nothing, Nothing)
                    ' OpenSensor enables this button only when a saved calibration exists for the
                    ' sensor's serial number.
                    If cmdLoadLastCal.Enabled Then
                        cmdLoadLastCal.PerformClick()
                    End If
                Catch ex As Exception
                End Try
                Exit For
            End If
        Next
    End Sub

    ''' <summary>
    ''' Fits pnlSDI into the client area between the tool strip and the status strip.
    ''' </summary>
    Private Sub frmVerifyDigitalSensor_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize
        Try
            With pnlSDI
                .Left = 0
                .Top = ToolStrip1.Height
                .Width = ClientSize.Width
                .Height = ClientSize.Height - ToolStrip1.Height - StatusStrip1.Height
            End With
        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' The first device whose port name matches the combo text is opened on channel 0, and only if
    ''' it is an iLoad.
    ''' </summary>
    Private Sub cmbPort_SelectionChangeCommitted(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbPort.SelectionChangeCommitted
        For Each device As clsLsDevice In gLsDevices_
            If device.PortName = cmbPort.Text Then
                ShowStatusMessage("Detecting firmware...")
                Select Case device.ComPortType
                    Case clsLsDevice.Enum_LsDevice.iLoad
                        OpenSensor(device, 0)
                        Exit For
                End Select
            End If
        Next
        ShowStatusMessage()
    End Sub

    ''' <summary>
    ''' Opens the sensor with the specified port number.
    ''' </summary>
    ''' <param name="device">Port to examine.</param>
    Private Sub OpenSensor(ByVal device As clsLsDevice, ByVal channelNo As UInt16)
        ' If the calibration grid declines to clear, nothing changes and the previously opened
        ' sensor stays current.
        If Not CalibrateUserControl1.ClearSensorData(False) Then
            Exit Sub
        End If
        VerifyUserControl1.ClearSensorData(False)
        txtSensorId.Text = ""
        txtPrevCalibDate.Clear()
        ' These controls stay disabled until a sensor opens; PopulateControlsWithCurrentCalset
        ' turns the fit combo, chkReadO0W1 and cmdViewCalibration back on.
        cmdVerify.Enabled = False
        cmdViewCalibration.Enabled = False
        cmbCurveFitMethod.Enabled = False
        chkReadO0W1.Enabled = False
        Try
            Hourglass.ShowHourglass()
            lblFirmware.Text = String.Empty
            Select Case device.ComPortType
                Case clsLsDevice.Enum_LsDevice.iLoad
                    _sensor = New USBSensor(device.PortName, device.BaudRate)
            End Select
            ' Setting txtCapacity fires txtCapacity_TextChanged, which updates capacityInLb_.
            txtCapacity.Text = _sensor.LoadCapacity.ToString
            txtSensorId.Text = _sensor.SerialNo
            lblFirmware.Text = _sensor.Firmware.ToString
            SetMyCaption()
            portName0.Text = cmbPort.Text

            ' A calibration saved for this serial number enables Load Last Cal and shows its date.
            Dim calSet As clsCalDataSet = clsCalDataSet.ReadCalDataSetFromIniFile(_sensor.SerialNo, clsGlobals.Enum_SENSOR_OUTPUT.Digital)
            cmdLoadLastCal.Enabled = Not (calSet Is Nothing)
            If calSet IsNot Nothing Then
                txtPrevCalibDate.Text = calSet.CalDate.ToString
            End If
            ReadBurnt()
            ' Verify is enabled only after every sensor read above succeeded.
            cmdVerify.Enabled = True

            'Initialize the current calibration dataset.
            _currentCalSet = New clsCalDataSet(_sensor.SerialNo, clsGlobals.Enum_SENSOR_OUTPUT.Digital)
        Catch ex As Exception
            ' On failure _sensor is cleared and the message is shown in red; Verify stays
            ' disabled.
            _sensor = Nothing
            ShowStatusMessage(ex.Message, True)
        Finally
            ShowStatusMessage()
            Hourglass.ReleaseHourglass(False)
        End Try
    End Sub

    ''' <summary>
    ''' Both text boxes get the same coefficients string; on an error they remain empty.
    ''' </summary>
    Private Sub ReadBurnt()
        ShowStatusMessage("Reading burnt coefficients...")
        txtBurnt1.Clear()
        txtBurnt2.Clear()
        Try
            txtBurnt1.Text = _sensor.ReadBurntCoefficients()
            txtBurnt2.Text = txtBurnt1.Text
        Catch ex As Exception
            ShowStatusMessage(ex.Message, True)
        Finally
            ShowStatusMessage()
        End Try
    End Sub

    Private Sub cmdIncreaseDecimals_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' Upper bound of 8 decimals, e.g. 2 becomes 3 and the format "0.000".
        If _nDecimal < 8 Then
            _nDecimal += 1
            sDisplayFormat_ = "0." & New String("0"c, _nDecimal)
        End If
    End Sub

    Private Sub cmdDecreaseDecimals_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' Lower bound of 0 decimals.
        If _nDecimal > 0 Then
            _nDecimal -= 1
            sDisplayFormat_ = "0." & New String("0"c, _nDecimal)
        End If
    End Sub

    ''' <summary>
    ''' Clears the verification table and reset the control states.
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    Private Sub cmdClear_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdClear.Click
        ' Control states reset and the dirty flag drops only when the grid was actually cleared,
        ' so a declined clear keeps the close warning.
        If VerifyUserControl1.ClearSensorData(True) Then
            SetControlStates()
            _isDirty = False
        End If
    End Sub

    Private Sub cmdVerify_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdVerify.Click
        mode_ = Enum_Mode.verify
        ' Uses _sensor without a check; cmdVerify is enabled only after OpenSensor succeeded.
        If _currentVerifySet Is Nothing Then
            _currentVerifySet = New clsVerifyDataSet(_sensor.SerialNo, _sensor.LoadCapacity)
        End If
        SetControlStates()
    End Sub

    Private Sub cmdSetup_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSetup.Click
        mode_ = Enum_Mode.setup
        SetControlStates()
    End Sub

    Private Sub _sensor_PortException(ByVal message As String) Handles _sensor.PortException
        MsgBox("Port Exception: " & message)
    End Sub

    ''' <summary>
    ''' An empty message hides the label. Otherwise the strip is repainted and the thread sleeps 250
    ''' ms so the text can be read. Error text is red only during that pause, after which the normal
    ''' color returns. DoEvents runs on every call.
    ''' </summary>
    Private Sub ShowStatusMessage(Optional ByVal msg As String = "", Optional ByVal isError As Boolean = False)
        If msg = "" Then
            lblProg.Visible = False
        Else
            Dim normalFont As Font = lblProg.Font
            lblProg.Visible = True
            If isError Then lblProg.ForeColor = Color.Red
            lblProg.Text = msg
            StatusStrip1.Refresh()
            System.Threading.Thread.Sleep(250)
            If isError Then
                lblProg.Font = normalFont
                lblProg.ForeColor = Color.FromKnownColor(KnownColor.WindowText)
            End If
        End If
        Application.DoEvents()
    End Sub

    Public Sub New()
        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        Me.WindowState = FormWindowState.Maximized

        Dim ini As LvIniFile = New LvIniFile
        With ini
            .Section = "UsbDirectOptions"
            ' INI MaxVerifyPoints, default 9, capped at 100, e.g. 150 becomes 100.
            maxCalibrationPoints_ = Math.Min(100, .GetInteger("MaxVerifyPoints", 9))
        End With

        ' The calibration grid always allows 100 points, while the verify grid uses the INI limit.
        CalibrateUserControl1.MaxCalibrationPoints = 100
        CalibrateUserControl1.mode = LvMfgUserControls.calibrateUserControl.Enum_MODE.calibrateDigital

        Me.VerifyUserControl1.MaxCalibrationPoints = maxCalibrationPoints_
        VerifyUserControl1.mode = LvMfgUserControls.calibrateUserControl.Enum_MODE.verifyDigital


        ' ReDim takes the upper bound, so n points give indices 0 to n-1.
        ReDim ccTooltip_(maxCalibrationPoints_ - 1)

        InitializeCoeffView()

        '-----------------------
        'Set the default window.
        '-----------------------
        cmdSetup.Enabled = False
        pnlSetup.Visible = True

        pnlSDI.BackColor = Color.Transparent
        pnlSetup.BackColor = Color.FromKnownColor(KnownColor.ButtonFace)
        pnlVerify.BackColor = Color.FromKnownColor(KnownColor.ButtonFace)
        pnlCalibrate.BackColor = Color.FromKnownColor(KnownColor.ButtonFace)

    End Sub

    Private Sub SetMyCaption()
        ' Caption such as "ABC123/COM5 (Verify USB Sensor)", built from the serial number and port
        ' texts.
        Me.Text = String.Format("{0}/{1} (Verify USB Sensor)", txtSensorId.Text, cmbPort.Text)
    End Sub

    Private Sub txtCapacity_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtCapacity.TextChanged
        ' Capacity is at least 1, e.g. an empty box gives Val 0 and so 1, and "500lb" gives 500.
        capacityInLb_ = Math.Max(1, Val(txtCapacity.Text))
    End Sub

    ''' <summary>
    ''' Copies a tab-separated report to the clipboard. The fit method line appears only when the
    ''' fit combo is visible, which happens after statistics compute.
    ''' </summary>
    Private Sub cmdCopy_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCopy.Click
        If _sensor IsNot Nothing Then
            Dim s As String
            s = "Sensor Name:" & vbTab & _sensor.SerialNo & vbTab & Now.ToString & vbNewLine
            s &= "Sensor Capacity:" & vbTab & _sensor.LoadCapacity & vbNewLine
            If cmbCurveFitMethod.Visible Then
                s &= "Software Verification Method:" & vbTab & cmbCurveFitMethod.Text & vbNewLine
            End If
            ' Header of ten columns in the same order as each row below.
            s &= String.Format("{0}{1}{2}{3}{4}{5}{6}{7}{8}{9}{10}{11}{12}{13}{14}{15}{16}{17}{18}{19}", "No.", vbTab, "Load", vbTab, "CC", vbTab, "CX", vbTab, "CR", vbTab, "TC", vbTab, "WS", vbTab, "ErrorS", vbTab, "WH", vbTab, "ErrorH", vbNewLine)
            With VerifyUserControl1
                Dim i As Short = 0
                ' Stops at the first row with an empty CC or after rows 0 to 100; rows zeroed by a
                ' failed reading contain "0" and are still copied.
                While True
                    If .CC(i) = String.Empty Then
                        Exit While
                    End If
                    s &= String.Format("{0}{1}{2}{3}{4}{5}{6}{7}{8}{9}{10}{11}{12}{13}{14}{15}{16}{17}{18}{19}", i + 1, vbTab, .AppliedLoad(i), vbTab, .CC(i), vbTab, .CX(i), vbTab, .CR(i), vbTab, .TC(i), vbTab, .WS(i), vbTab, .ErrorS(i), vbTab, .WH(i), vbTab, .ErrorH(i), vbNewLine)
                    i += 1
                    If i > 100 Then Exit While
                End While
            End With

            Clipboard.SetText(s)
        End If
    End Sub

    ''' <summary>
    ''' Opens the INI file with its associated program; New reads MaxVerifyPoints and Load reads
    ''' DefaultReadingsToAverage only at startup.
    ''' </summary>
    Private Sub mnuEditIniFile_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuEditIniFile.Click
        MsgBox("Changes will take effect after restarting the program.", MsgBoxStyle.Exclamation)
        Dim ini As New LvIniFile
        Process.Start(ini.FileName)
    End Sub

    ''' <summary>
    ''' Starts custom reading mechanism and waits for calibration readings.
    ''' </summary>
    Private Sub VerifyUserControl1_Read_Click(ByVal index As UInt16, ByVal shiftKeyDown As Boolean) Handles VerifyUserControl1.Read_Click
        ' Static, so it persists across calls: the computed load at row 0 becomes the zero offset
        ' for later rows. Reading a later row first uses 0 or the value left from an earlier row
        ' 0.
        Static tcCurrent As Double = 0
        _currentLocationIndex = index
        ' Row 0 starts a hardware tare unless Shift is held.
        If _currentLocationIndex = 0 AndAlso Not shiftKeyDown Then
            _sensor.StartQuery(USBSensor.ENUM_QUERY_TYPE.hardwareTare)
        End If
        _sensor.ReadingsToAverage = Math.Max(1, Val(txtNCalAverage.Text))
        Dim load As Double
        ' Non-numeric applied load text reads as 0.
        load = Val(VerifyUserControl1.AppliedLoad(_currentLocationIndex))
        Try
            ' Disabling the panel blocks another Read click while this reading runs.
            Me.pnlReadings.Enabled = False
            Me.VerifyUserControl1.Refresh()

            Dim results(3) As Double
            Dim cc As Double
            Dim w0 As Double
            Dim ws As Double

            ShowStatusMessage("Waiting....", False)


            Dim ini As New LvIniFile
            ini.Section = "UsbDirectOptions"

            Hourglass.ShowHourglass()
            ' Delay in seconds from the INI (default 1), converted to milliseconds; the UI thread
            ' is blocked meanwhile.
            System.Threading.Thread.Sleep(ini.GetInteger("SecondsDelayBeforeRead", 1) * 1000)
            Hourglass.ReleaseHourglass(False)
            ShowStatusMessage()


            ' results holds CC, CX, CR and TC×100 in that order, e.g. 2534 in index 3 shows as
            ' "25.34".
            results = _sensor.GetCalibrationCounts()

            With VerifyUserControl1
                cc = results(0)
                .CC(_currentLocationIndex) = cc.ToString("0")
                .CX(_currentLocationIndex) = results(1).ToString("0")
                .CR(_currentLocationIndex) = results(2).ToString("0")
                .TC(_currentLocationIndex) = Format(results(3) / 100, "0.00")
                ' WH is the load reported by the sensor itself. v8D firmware uses the w0Avg
                ' average divided by 1000, other firmware uses ReadO0W1. ErrorH is the error as a
                ' percent of capacity, e.g. w0 100.5, load 100 and capacity 500 give "0.100".
                If chkReadO0W1.Checked Then
                    If _sensor.Firmware = USBSensor.ENUM_FIRMWARE_VERSION.v8D Then
                        w0 = _sensor.w0Avg.Average / 1000
                    Else
                        w0 = _sensor.ReadO0W1()
                    End If
                    .WH(_currentLocationIndex) = w0.ToString("0.000")
                    .ErrorH(_currentLocationIndex) = (100 * (w0 - load) / _sensor.LoadCapacity).ToString("0.000")
                End If

                If _currentCalSet.IsStatComputed Then
                    Dim loadDirection As String = "Up"
                    ' Down when this load's magnitude is below the previous row's, e.g. 200 then
                    ' 150; row 0 is always Up. ComputeLoadFromCounts receives the direction.
                    If _currentLocationIndex > 0 AndAlso Math.Abs(load) < Math.Abs(Val(VerifyUserControl1.AppliedLoad(_currentLocationIndex - 1))) Then loadDirection = "Down"

                    ' Row 0 tares the PWL offset (errors ignored), stores its computed load in
                    ' tcCurrent and shows WS 0. Later rows show computed minus tcCurrent, e.g.
                    ' 250.8 - 0.8 = 250.0, and with load 250 and capacity 500 ErrorS is "0.000".
                    If _currentLocationIndex = 0 Then
                        Try
                            _currentCalSet.PwlOffSetTare(cc)
                        Catch ex As Exception

                        End Try
                        tcCurrent = N0N1Correct((results(3)) / 100, _currentCalSet.ComputeLoadFromCounts(cc, _currentCurveFitMethod, loadDirection))
                        ws = 0
                    Else
                        ws = N0N1Correct((results(3)) / 100, _currentCalSet.ComputeLoadFromCounts(cc, _currentCurveFitMethod, loadDirection)) - tcCurrent
                    End If
                    .WS(_currentLocationIndex) = ws.ToString("0.000")
                    .ErrorS(_currentLocationIndex) = (100 * (ws - load) / _sensor.LoadCapacity).ToString("0.000")
                End If

            End With

            ' Set only after the whole reading succeeded.
            _isDirty = True

        Catch ex As Exception


            ' A failed reading zeroes the row's counts and loads and blanks both error columns.
            With VerifyUserControl1
                .CC(_currentLocationIndex) = "0"
                .CX(_currentLocationIndex) = "0"
                .CR(_currentLocationIndex) = "0"
                .TC(_currentLocationIndex) = "0"
                .WS(_currentLocationIndex) = "0"
                .WH(_currentLocationIndex) = "0"
                .ErrorS(_currentLocationIndex) = String.Empty
                .ErrorH(_currentLocationIndex) = String.Empty
            End With
            ShowStatusMessage(ex.Message, True)
        Finally
            ShowStatusMessage()
            ' The panel is re-enabled in Finally, and the sound after it plays whether or not the
            ' reading succeeded.
            Me.pnlReadings.Enabled = True
        End Try

        My.Computer.Audio.PlaySystemSound(System.Media.SystemSounds.Exclamation)

    End Sub

    ''' <summary>
    ''' Controls are filled only when a saved set exists and its statistics compute for this
    ''' capacity.
    ''' </summary>
    Private Sub cmdLoadLastCal_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdLoadLastCal.Click
        _currentCalSet = clsCalDataSet.ReadCalDataSetFromIniFile(_sensor.SerialNo, clsGlobals.Enum_SENSOR_OUTPUT.Digital)
        If _currentCalSet IsNot Nothing AndAlso _currentCalSet.ComputeStatistics(_sensor.LoadCapacity) Then
            PopulateControlsWithCurrentCalset()
        End If
    End Sub

    Private Sub PopulateControlsWithCurrentCalset()
        With CalibrateUserControl1
            ' If the calibration grid declines to clear, the display is left untouched.
            If Not .ClearSensorData(False) Then
                Exit Sub
            End If
            ' The "no calibration" label stays visible and the fit combo hidden unless statistics
            ' compute below.
            lblNoCal.Visible = True
            cmbCurveFitMethod.Visible = False

            'Loop through the calibration points and add to the appropriate grids.
            '--------------------------------------------------------------------
            Dim i As UInt16
            For i = 0 To _currentCalSet.PointCount - 1

                .AppliedLoad(i) = _currentCalSet(i).ToString
                .CC(i) = _currentCalSet.CC(i).ToString("0")
                .CX(i) = _currentCalSet.CX(i).ToString("0")
                .CR(i) = _currentCalSet.CR(i).ToString("0")
                .TC(i) = _currentCalSet.TC(i).ToString("0.00")
            Next
        End With
        ' Fits are shown by order: linear needs 2 points (column 2), quadratic 3 (column 3) and
        ' cubic 4 (column 4). For example, 3 points fill columns 2 and 3 and leave column 4
        ' unchanged.
        If _currentCalSet.ComputeStatistics(_sensor.LoadCapacity) Then
            With dgvCalibrate
                If _currentCalSet.PointCount >= 2 Then
                    .Rows(0).Cells(2).Value = Format(_currentCalSet.LinearFit.Coeff(0), _coeffDispFormat)   'Set k0 to the linear fit intercept.
                    .Rows(1).Cells(2).Value = Format(_currentCalSet.LinearFit.Coeff(1), _coeffDispFormat)
                    .Rows(Enum_FIT_TYPE.Cubic + 1).Cells(2).Value = Format(_currentCalSet.LinearFit.RSquared, _coeffDispFormat)
                    .Rows(Enum_FIT_TYPE.Cubic + 2).Cells(2).Value = String.Concat(_currentCalSet.LinearFit.FullScaleErrorPercent.ToString("0.000"), "%")
                End If
                If _currentCalSet.PointCount >= 3 Then
                    .Rows(0).Cells(3).Value = Format(_currentCalSet.QuadraticFit.Coeff(0), _coeffDispFormat)
                    .Rows(1).Cells(3).Value = Format(_currentCalSet.QuadraticFit.Coeff(1), _coeffDispFormat)
                    .Rows(2).Cells(3).Value = Format(_currentCalSet.QuadraticFit.Coeff(2), _coeffDispFormat)
                    .Rows(Enum_FIT_TYPE.Cubic + 1).Cells(3).Value = Format(_currentCalSet.QuadraticFit.RSquared, _coeffDispFormat)
                    .Rows(Enum_FIT_TYPE.Cubic + 2).Cells(3).Value = String.Concat(_currentCalSet.QuadraticFit.FullScaleErrorPercent.ToString("0.000"), "%")
                End If
                If _currentCalSet.PointCount >= 4 Then
                    .Rows(0).Cells(4).Value = Format(_currentCalSet.CubicFit.Coeff(0), _coeffDispFormat)
                    .Rows(1).Cells(4).Value = Format(_currentCalSet.CubicFit.Coeff(1), _coeffDispFormat)
                    .Rows(2).Cells(4).Value = Format(_currentCalSet.CubicFit.Coeff(2), _coeffDispFormat)
                    .Rows(3).Cells(4).Value = Format(_currentCalSet.CubicFit.Coeff(3), _coeffDispFormat)
                    .Rows(Enum_FIT_TYPE.Cubic + 1).Cells(4).Value = Format(_currentCalSet.CubicFit.RSquared, _coeffDispFormat)
                    .Rows(Enum_FIT_TYPE.Cubic + 2).Cells(4).Value = String.Concat(_currentCalSet.CubicFit.FullScaleErrorPercent.ToString("0.000"), "%")
                End If

                lblNoCal.Visible = False
                ' Showing the combo here also lets cmdCopy include the fit method line.
                cmbCurveFitMethod.Visible = True
            End With
        End If
        cmbLoadType.Text = _currentCalSet.LoadDirection
        cmbCurveFitMethod.Enabled = True
        chkReadO0W1.Enabled = True
        cmdViewCalibration.Enabled = True
        ' Switches to calibrate mode so the loaded points are shown at once.
        cmdViewCalibration.PerformClick()
        SetControlStates()
    End Sub

    Private Sub cmbCurveFitMethod_SelectionChangeCommitted(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbCurveFitMethod.SelectionChangeCommitted
        Dim value As ValueDescriptionPair
        Dim curveFitCombo As ComboBox
        curveFitCombo = CType(sender, ComboBox)
        value = CType(curveFitCombo.SelectedItem, ValueDescriptionPair)
        ' Read_Click uses this fit method for every later computed load.
        _currentCurveFitMethod = CType(value.Value, Enum_FIT_TYPE)

        If _currentCurveFitMethod = Enum_FIT_TYPE.Cubic2Way Then MsgBox("Make sure there are at least 4 points in each direction.")
    End Sub

    Private Sub cmdViewCalibration_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdViewCalibration.Click
        mode_ = Enum_Mode.calibrate
        SetControlStates()
    End Sub

    ''' <summary>
    ''' Sets the interface type, closes the port and closes the form. Me.Close still runs
    ''' FormClosing, which saves the averaging count and may ask about unsaved readings.
    ''' </summary>
    Private Sub cmdRunCal_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdRunCal.Click
        If MsgBox("Ok to switch to calibration window?", MsgBoxStyle.OkCancel) = MsgBoxResult.Ok Then
            SetInterfaceType("USB Sensor-Cal")
            If _sensor IsNot Nothing Then
                _sensor.Close()
            End If
            Me.Close()
        End If
    End Sub

    ''' <summary>
    ''' Same sequence as cmdRunCal_Click, but for the monitor interface.
    ''' </summary>
    Private Sub cmdMonitor_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        If MsgBox("Ok to switch to monitor window?", MsgBoxStyle.OkCancel) = MsgBoxResult.Ok Then
            SetInterfaceType("USB Sensor-Monitor")
            If _sensor IsNot Nothing Then
                _sensor.Close()
            End If
            Me.Close()
        End If

    End Sub

    Private Sub cmdReconnect_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdReconnect.Click
        Hourglass.ShowHourglass()
        ' The global device list is re-enumerated before the combo is rebuilt from it.
        gLsDevices_.RefreshPortList()
        RefreshPortList()
        Hourglass.ReleaseHourglass(False)
    End Sub

    ''' <summary>
    ''' Returns w unchanged and ignores tc, so WS is the curve-fit load minus the row-0 offset.
    ''' </summary>
    Private Function N0N1Correct(ByVal tc As Double, ByVal w As Double) As Double
        Return w
    End Function

#End Region 'Methods

End Class
