' Calibrates a digital USB load sensor. The user picks a port from the global device list, and the
' form opens the sensor and shows its stored name, capacity, firmware and burnt coefficients.
' Count readings taken at applied loads go into the calibration grid control. Each reading
' triggers a refit that builds a fresh calibration data set and fills the linear, quadratic and
' cubic columns of the coefficient grid as enough points exist. A computed fit can be saved to the
' ini file, burnt into the sensor or copied to the clipboard. _isDirty and _isBurnt decide whether
' closing asks for confirmation, and closing can relaunch the program for verification.
Option Compare Text
Imports LoadVUE.ModuleLvMain
Public Class frmCalibrateSensor

    ' Datasets....
    Private maxCalibrationPoints_ As Int16
    Private readingsToAverage_ As Int16
    ''' <summary>
    ''' Row of the calibration control that the current reading is written into, or zeroed on
    ''' failure.
    ''' </summary>
    Private currentLocationIndex_ As Int16
    Private waitTime_ As Int16
    Private units_ As String = clsUnits.GetUnitString(clsUnits.ENUM_UNITS.POUNDS)
    Private nPoint_ As Int16
    ''' <summary>
    ''' Kept in step with sDisplayFormat_: with 2 decimals the format is "0.00". The decimal buttons
    ''' keep the count between 0 and 8.
    ''' </summary>
    Private nDecimal_ As Byte = 2
    Private sDisplayFormat_ As String = "0." & New String("0", nDecimal_)
    ''' <summary>
    ''' Declared WithEvents so that PortException reaches the handler below; OpenSensor replaces it,
    ''' and sets it to Nothing when opening fails.
    ''' </summary>
    Private WithEvents _sensor As USBSensor
    Private myPorts_ As Dictionary(Of String, String) = New Dictionary(Of String, String)
    Private isOperating_ As Boolean
    ''' <summary>
    ''' Set from the capacity box on each edit and never below 1.
    ''' </summary>
    Private capacityInLb_ As Double
    ''' <summary>
    ''' Data set behind the coefficient grid. cmdFit replaces it on every refit, cmdLoadLastCal
    ''' replaces it from the ini file, and SetControlStates creates it when it is Nothing.
    ''' </summary>
    Private _currentCalSet As clsCalDataSet
    Private _dbCalSets As List(Of clsCalDataSet) = New List(Of clsCalDataSet)
    Private _localCalSets As List(Of clsCalDataSet) = New List(Of clsCalDataSet)
    ''' <summary>
    ''' True after a new reading; false after a successful save or a clear. CanClose asks before
    ''' discarding while it is true.
    ''' </summary>
    Private _isDirty As Boolean = False
    ''' <summary>
    ''' Each new reading resets it to False, and a successful burn sets it to True; CanClose uses it
    ''' for a second prompt.
    ''' </summary>
    Private _isBurnt As Boolean = False
    ''' <summary>
    ''' Set by cmdRunVerify_Click; FormClosing then relaunches the program in verification mode.
    ''' </summary>
    Private _runVerify As Boolean = False


    ' --------------------------------------------------------------------------------------------------------------
    Private Enum Enum_Mode
        setup = 1
        calibrate = 2
    End Enum
    Private mode_ As Enum_Mode = Enum_Mode.setup

    Private Declare Function LockWindowUpdate Lib "user32" (ByVal hWnd As Integer) As Integer

    Private Sub frmCalibrateSensor_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
    End Sub
    Private Sub frmCalibrateSensor_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles MyBase.FormClosed
    End Sub
    ''' <summary>
    ''' The averaging count is written first, so it is stored even when the close is then cancelled.
    ''' Math.Max with 1 turns an empty or non-numeric box (Val gives 0) into 1.
    ''' </summary>
    Private Sub frmCalibrateSensor_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing

        Dim ini As New LvIniFile
        ini.Section = "UsbDirectOptions"
        ini.WriteInteger("DefaultReadingsToAverage", Math.Max(Val(txtNCalAverage.Text), 1))

        If Not CanClose() Then
            e.Cancel = True
        ElseIf _runVerify Then
            ' Cancelling this prompt also clears _runVerify, so a later close of the form just
            ' closes without asking again.
            If MsgBox("OK to restart and run verification?", MsgBoxStyle.OkCancel Or MsgBoxStyle.Question) <> MsgBoxResult.Ok Then
                e.Cancel = True
                _runVerify = False
                Exit Sub
            End If
            ' The port is appended only when one is selected; for example, a combo showing "COM3"
            ' gives "/Digital /Verification /Port=COM3".
            Dim args As String = "/Digital /Verification"
            If cmbPort.SelectedIndex > -1 Then
                args = args & " /Port=" + cmbPort.Text
            End If
            ' Starts a new process from this application's own executable in its install
            ' directory; the current form still finishes closing.
            System.Diagnostics.Process.Start(My.Application.Info.DirectoryPath & "\" & My.Application.Info.AssemblyName & ".exe", args)
        End If


    End Sub


    ''' <summary>
    ''' Lays out the coefficient grid with ten rows. Rows 0 to 3 are labelled k0 to k3, row 4 is r^2
    ''' and row 5 is the error. cmdFit writes into columns 2 to 4 by these row numbers.
    ''' </summary>
    Private Sub InitializeCoeffView()
        Dim i As Int16
        With DataGridView1
            .RowCount = 10
            For i = 0 To 3
                .Rows(i).Cells(0).Value = "k" & i.ToString()
            Next
            .Rows(4).Cells(0).Value = "r^2"
            .Rows(5).Cells(0).Value = "Error(%)"
            .Rows(6).Selected = True
        End With
    End Sub
    ''' <summary>
    ''' Counts the filled rows from the top and stops at the first row with an empty CC or load. For
    ''' example, rows 0 and 1 filled and row 2 with no CC gives 2, which is enough to enable Fit.
    ''' </summary>
    Private Sub SetControlStates()

        Dim nRows As Int16 = 0
        Dim i As Int16
        Dim j As Int16
        With CalibrateUserControl1
            For i = 0 To maxCalibrationPoints_ - 1
                If .CC(i) = String.Empty Then Exit For
                If .AppliedLoad(i) = String.Empty Then Exit For
                nRows = nRows + 1
            Next
        End With
        cmdFit.Enabled = (nRows >= 2)
        If _currentCalSet Is Nothing Then
            ' This needs an open sensor, because the serial number is read from _sensor.
            _currentCalSet = New clsCalDataSet(_sensor.SerialNo, clsGlobals.Enum_SENSOR_OUTPUT.Digital)
        End If
        cmdSaveFit.Enabled = _currentCalSet.IsStatComputed

        cmdBurn.Enabled = _currentCalSet.IsStatComputed
        cmdCopy2.Enabled = _currentCalSet.IsStatComputed


        ' Without computed statistics, every grid cell from column 1 onward is blanked except
        ' cells holding "N/A", so old coefficients do not stay on screen.
        If Not _currentCalSet.IsStatComputed Then
            With DataGridView1
                For i = .Rows.Count - 1 To 0 Step -1
                    For j = 1 To .ColumnCount - 1
                        If .Rows(i).Cells(j).Value <> "N/A" Then
                            .Rows(i).Cells(j).Value = String.Empty
                        End If
                    Next
                Next
                .Rows(1).Selected = False


            End With
        End If


        ' Each mode button is disabled while its own mode is active, and only the panel for the
        ' current mode is shown.
        cmdSetup.Enabled = (mode_ <> Enum_Mode.setup)
        cmdCalibrate.Enabled = (mode_ <> Enum_Mode.calibrate)
        pnlSetup.Visible = (mode_ = Enum_Mode.setup)
        pnlCalibrate.Visible = (mode_ = Enum_Mode.calibrate)

    End Sub

    ''' <summary>
    ''' Rebuilds the sorted port combo from the global device list. Only iLoad, FCM and DQ4000 port
    ''' types are listed.
    ''' </summary>
    Private Sub RefreshPortList()
        Hourglass.ShowHourglass()
        myPorts_.Clear()
        cmbPort.Items.Clear()
        cmbPort.Sorted = True

        For Each dev As clsLsDevice In gLsDevices_
            Select Case dev.ComPortType
                Case clsLsDevice.Enum_LsDevice.iLoad, clsLsDevice.Enum_LsDevice.FCM, clsLsDevice.Enum_LsDevice.DQ4000
                    cmbPort.Items.Add(dev.PortName)
            End Select
        Next
        Hourglass.ReleaseHourglass(False)

    End Sub

    Private Sub frmCalibrateSensor_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Dim ini As New LvIniFile
        ini.Section = "UsbDirectOptions"
        txtNCalAverage.Text = ini.GetInteger("DefaultReadingsToAverage", 100)

        cmbLoadType.SelectedIndex = 0


        pnlSDI.Dock = DockStyle.Fill

        RefreshPortList()

    End Sub

    Private Sub frmCalibrateSensor_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize
        Try
            With pnlSDI
                .Left = 0
                .Top = ToolStrip1.Height
                .Width = Me.ClientSize.Width
                .Height = Me.ClientSize.Height - ToolStrip1.Height - StatusStrip1.Height
            End With
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Opens every device whose port name matches the committed selection. Only the iLoad type is
    ''' opened here; FCM and DQ4000 entries are matched but not opened.
    ''' </summary>
    Private Sub cmbPort_SelectionChangeCommitted(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbPort.SelectionChangeCommitted

        For Each dev As clsLsDevice In gLsDevices_
            If dev.PortName = cmbPort.Text Then
                ShowStatusMessage("Detecting firmware...")
                Select Case dev.ComPortType
                    Case clsLsDevice.Enum_LsDevice.iLoad
                        OpenSensor(dev, 0)
                End Select
            End If
        Next
        ShowStatusMessage()

    End Sub


    ''' <summary>
    ''' Disables the name, capacity, calibrate and load-last-cal controls until the sensor is read.
    ''' Any exception clears _sensor and shows the message in red, so those controls stay disabled.
    ''' </summary>
    Private Sub OpenSensor(ByVal device As clsLsDevice, ByVal channelNo As UInt16)

        Hourglass.ShowHourglass()
        txtSensorId.Text = String.Empty
        txtPrevCalibDate.Clear()
        cmdCalibrate.Enabled = False
        txtSensorId.Enabled = False
        txtCapacity.Enabled = False
        cmdLoadLastCal.Enabled = False

        Try
            lblFirmware.Text = String.Empty
            Select Case device.ComPortType

                Case clsLsDevice.Enum_LsDevice.iLoad
                    ' Only the iLoad type creates a sensor. For any other type, _sensor keeps
                    ' whatever it held before this call.
                    _sensor = New USBSensor(device.PortName, device.BaudRate)

            End Select

            ' The sensor's stored values go both into the read-only "old" boxes and into the
            ' editable boxes, so the user can change them before burning.
            txtOldCapacity.Text = _sensor.LoadCapacity.ToString()
            txtOldId.Text = _sensor.SerialNo
            txtSensorId.Text = txtOldId.Text
            txtCapacity.Text = txtOldCapacity.Text
            txtSensorId.Enabled = True
            txtCapacity.Enabled = True
            lblFirmware.Text = _sensor.Firmware.ToString
            ' The firmware version decides which burn options are offered. Each case only changes
            ' the listed options, and the options it does not touch keep their earlier state.
            Select Case _sensor.Firmware
                Case USBSensor.ENUM_FIRMWARE_VERSION.productionUniversal

                Case USBSensor.ENUM_FIRMWARE_VERSION.v8D, USBSensor.ENUM_FIRMWARE_VERSION.v9E, USBSensor.ENUM_FIRMWARE_VERSION.DQ4000
                    optBurnBoth.Checked = True
                Case USBSensor.ENUM_FIRMWARE_VERSION.v9C
                    optBurnQuadratic.Enabled = False
                    optBurnCubic.Enabled = True
                    optBurnCubic.Checked = True
                    optBurnQuadratic.Checked = False
                Case USBSensor.ENUM_FIRMWARE_VERSION.vCSD
                    optBurnCubic.Enabled = True
                    optBurnCubic.Checked = True
                Case USBSensor.ENUM_FIRMWARE_VERSION.v7H
                    optBurnTension.Enabled = False
                    optBurnBoth.Enabled = False
                Case Else
                    optBurnCubic.Enabled = False
                    optBurnTension.Enabled = False
                    optBurnBoth.Enabled = False
            End Select


            SetMyCaption()
            portName0.Text = cmbPort.Text
            ' Looks for the last calibration saved in the ini file for this serial number. Load
            ' Last Cal is enabled only when one exists, and its date is shown.
            Dim cal As clsCalDataSet = clsCalDataSet.ReadCalDataSetFromIniFile(_sensor.SerialNo, clsGlobals.Enum_SENSOR_OUTPUT.Digital)
            cmdLoadLastCal.Enabled = (cal IsNot Nothing)
            If cal IsNot Nothing Then
                txtPrevCalibDate.Text = cal.CalDate.ToString()
            End If
            ReadBurntCoefficients()
            cmdCalibrate.Enabled = True
        Catch ex As Exception
            _sensor = Nothing
            ShowStatusMessage(ex.Message, True)
        Finally
            ShowStatusMessage()
            Hourglass.ReleaseHourglass(False)
        End Try
    End Sub

    ''' <summary>
    ''' The group box is invalidated and updated so that the cleared text paints before the sensor
    ''' read blocks. The view tab is selected whether or not the read succeeds.
    ''' </summary>
    Private Sub ReadBurntCoefficients()
        ShowStatusMessage("Reading burnt coefficients...")
        txtBurnt.Clear()
        GroupBox1.Invalidate()
        GroupBox1.Update()
        Try

            txtBurnt.Text = _sensor.ReadBurntCoefficients()

        Catch ex As Exception
            ShowStatusMessage(ex.Message, True)
        Finally
            ShowStatusMessage()
            tabBurn.SelectedTab = tabPageView
        End Try

    End Sub



    ''' <summary>
    ''' Raises the display precision by one decimal, up to a maximum of 8.
    ''' </summary>
    Private Sub cmdIncreaseDecimals_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        If nDecimal_ < 8 Then
            nDecimal_ = nDecimal_ + 1
            sDisplayFormat_ = "0." & New String("0", nDecimal_)
        End If
    End Sub

    ''' <summary>
    ''' Lowers the display precision by one decimal, down to 0.
    ''' </summary>
    Private Sub cmdDecreaseDecimals_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        If nDecimal_ > 0 Then
            nDecimal_ = nDecimal_ - 1
            sDisplayFormat_ = "0." & New String("0", nDecimal_)
        End If
    End Sub

    Private Sub cmdClear_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdClear.Click
        ' Control states are refreshed and the dirty flag is cleared only when the control reports
        ' that its data was cleared.
        If CalibrateUserControl1.ClearSensorData(True) Then
            SetControlStates()
            _isDirty = False
        End If

    End Sub

    Private Sub cmdFit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdFit.Click
        nPoint_ = 0
        _currentCalSet = New clsCalDataSet(_sensor.SerialNo, clsGlobals.Enum_SENSOR_OUTPUT.Digital)
        With _currentCalSet
            .LoadDirection = cmbLoadType.Text
            .CalDate = Date.Now()
        End With

        With CalibrateUserControl1

            Dim cc As Double
            Dim cx As Double
            Dim cr As Double
            Dim tc As Double
            Dim i As Int16
            For i = 0 To maxCalibrationPoints_ - 1
                If .CC(i) = String.Empty Then Exit For
                If .AppliedLoad(i) = String.Empty Then Exit For
                Try
                    Dim load As Double
                    cc = Convert.ToDouble(.CC(i))
                    cx = Val(.CX(i))
                    cr = Val(.CR(i))
                    tc = Val(.TC(i))
                    load = Val(.AppliedLoad(i))
                    _currentCalSet.AddPoint(load, cc, cx, cr, tc)
                    nPoint_ = nPoint_ + 1
                Catch ex As Exception
                End Try
            Next
        End With

        ' With fewer than two usable points, this returns before the grid or button states are
        ' touched.
        If nPoint_ < 2 Then
            Exit Sub
        End If

        ' The statistics use the capacity stored in the sensor, not the value in the capacity box.
        If _currentCalSet.ComputeStatistics(_sensor.LoadCapacity) Then

            ' Two points fill the linear column, three add the quadratic and four add the cubic.
            ' For example, three points fill columns 2 and 3.
            If nPoint_ >= 2 Then
                With DataGridView1
                    ' "0.00000000E0" shows eight mantissa decimals in scientific form; the error
                    ' row uses three fixed decimals plus "%".
                    .Rows(0).Cells(2).Value = Format(_currentCalSet.LinearFit.Coeff(0), "0.00000000E0")
                    .Rows(1).Cells(2).Value = Format(_currentCalSet.LinearFit.Coeff(1), "0.00000000E0")
                    .Rows(4).Cells(2).Value = Format(_currentCalSet.LinearFit.RSquared, "0.00000000E0")
                    .Rows(5).Cells(2).Value = _currentCalSet.LinearFit.FullScaleErrorPercent.ToString("0.000") & "%"

                End With
            End If

            If nPoint_ >= 3 Then
                With DataGridView1
                    .Rows(0).Cells(3).Value = Format(_currentCalSet.QuadraticFit.Coeff(0), "0.00000000E0")
                    .Rows(1).Cells(3).Value = Format(_currentCalSet.QuadraticFit.Coeff(1), "0.00000000E0")
                    .Rows(2).Cells(3).Value = Format(_currentCalSet.QuadraticFit.Coeff(2), "0.00000000E0")
                    .Rows(4).Cells(3).Value = Format(_currentCalSet.QuadraticFit.RSquared, "0.00000000E0")
                    .Rows(5).Cells(3).Value = _currentCalSet.QuadraticFit.FullScaleErrorPercent.ToString("0.000") & "%"

                End With
            End If

            If nPoint_ >= 4 Then
                With DataGridView1
                    .Rows(0).Cells(4).Value = Format(_currentCalSet.CubicFit.Coeff(0), "0.00000000E0")
                    .Rows(1).Cells(4).Value = Format(_currentCalSet.CubicFit.Coeff(1), "0.00000000E0")
                    .Rows(2).Cells(4).Value = Format(_currentCalSet.CubicFit.Coeff(2), "0.00000000E0")
                    .Rows(3).Cells(4).Value = Format(_currentCalSet.CubicFit.Coeff(3), "0.00000000E0")
                    .Rows(4).Cells(4).Value = Format(_currentCalSet.CubicFit.RSquared, "0.00000000E0")
                    .Rows(5).Cells(4).Value = _currentCalSet.CubicFit.FullScaleErrorPercent.ToString("0.000") & "%"

                End With
            End If

        End If
        SetControlStates()

    End Sub

    ''' <summary>
    ''' Burns only a fitted data set and only after the user confirms that the load is removed.
    ''' After burning, the coefficients are read back and a hardware tare query is started. _isBurnt
    ''' is set only when all of these succeed.
    ''' </summary>
    Private Sub cmdBurn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdBurn.Click

        With _sensor
            If _currentCalSet.IsStatComputed Then

                If MsgBox("Remove load from sensor...Will issue CT0 after burning coefficients", MsgBoxStyle.OkCancel Or MsgBoxStyle.Question Or MsgBoxStyle.Critical) <> MsgBoxResult.Ok Then
                    Exit Sub
                End If
                Try
                    ShowStatusMessage("Burning Coefficients...")
                    pnlCalibrate.Enabled = False
                    ' Lets the disabled panel and the status text repaint before the blocking burn
                    ' call.
                    Application.DoEvents()
                    .BurnHardwareCoefficients(_currentCalSet, optBurnCubic.Checked, optBurnCompression.Checked, optBurnTension.Checked, optBurnBoth.Checked, chkFlipCoeff.Checked)
                    ReadBurntCoefficients()
                    _sensor.StartQuery(USBSensor.ENUM_QUERY_TYPE.hardwareTare)
                    _isBurnt = True
                    ShowStatusMessage("Done.")
                Catch ex As Exception
                    ShowStatusMessage(ex.Message, True)
                Finally
                    pnlCalibrate.Enabled = True
                    ShowStatusMessage()
                End Try
            End If

        End With
    End Sub

    ''' <summary>
    ''' When there are no new readings since the last save or load, it asks before writing again.
    ''' The SKU, load direction and burnt-coefficient text are copied into the set first, so the
    ''' saved record includes them. _isDirty is cleared only when the write reports success.
    ''' </summary>
    Private Sub cmdSaveFit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSaveFit.Click
        If Not _isDirty Then
            If MsgBox("Save again?", MsgBoxStyle.OkCancel Or MsgBoxStyle.Question) <> MsgBoxResult.Ok Then
                Exit Sub
            End If
        End If
        ShowStatusMessage("Saving Fit...")
        Dim bSaved As Boolean
        With _currentCalSet
            .SKU = _sensor.SKU
            .LoadDirection = cmbLoadType.Text
            .FirmwareSettings = txtBurnt.Text
        End With
        bSaved = _currentCalSet.WriteCalDataSetToIniFile()
        If bSaved Then
            ShowStatusMessage("Done")
            _isDirty = False
        End If
        ShowStatusMessage()
    End Sub

    Private Sub cmdCalibrate_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCalibrate.Click
        mode_ = Enum_Mode.calibrate
        SetControlStates()
    End Sub

    Private Sub cmdSetup_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSetup.Click
        mode_ = Enum_Mode.setup
        SetControlStates()
    End Sub

    ''' <summary>
    ''' Raised by the sensor object; the message is shown in a plain message box.
    ''' </summary>
    Private Sub _sensor_PortException(ByVal message As String) Handles _sensor.PortException
        MsgBox("Port Exception: " & message)
    End Sub

    ''' <summary>
    ''' An empty message hides the label. An error shows in red for the 250 ms pause and is then set
    ''' back to the window text colour, so a following message appears in normal colour. Every call
    ''' pumps the message queue.
    ''' </summary>
    Private Sub ShowStatusMessage(Optional ByVal msg As String = "", Optional ByVal isError As Boolean = False)
        If msg = String.Empty Then
            lblProg.Visible = False
        Else
            Dim normalFont As Font = lblProg.Font
            lblProg.Visible = True
            If isError Then
                lblProg.ForeColor = Color.Red
            End If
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

    ''' <summary>
    ''' The box is replaced with the name the sensor returns, and the caption is updated to show it.
    ''' </summary>
    Private Sub cmdBurnName_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdBurnName.Click

        If MsgBox("Ok to burn new sensor name?", MsgBoxStyle.OkCancel Or MsgBoxStyle.Question) = MsgBoxResult.Ok Then
            txtSensorId.Text = _sensor.BurnSerialNo(txtSensorId.Text)
            ShowStatusMessage(txtSensorId.Text & " written to sensor.")
            SetMyCaption()
            ShowStatusMessage()
        End If
    End Sub

    Private Sub cmdBurnCapacity_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdBurnCapacity.Click
        If MsgBox("Ok to burn load capacity?", MsgBoxStyle.OkCancel Or MsgBoxStyle.Question) = MsgBoxResult.Ok Then
            ' Convert.ToUInt16 accepts only whole numbers from 0 to 65535. The box allows six
            ' characters, so 999999 can be typed; it is refused in the status bar and not burnt.
            Try
                ' The box is replaced with the capacity the sensor returns after burning.
                txtCapacity.Text = Convert.ToString(_sensor.BurnLoadCapacity(Convert.ToUInt16(txtCapacity.Text)))
                ShowStatusMessage(txtCapacity.Text & " written to sensor.")
            Catch ex As Exception
                ShowStatusMessage(ex.Message, True)
            End Try
            ShowStatusMessage()
        End If
    End Sub


    ''' <summary>
    ''' Reads the maximum point count (default 9, capped at 100, so an ini value of 150 gives 100)
    ''' and passes it to the calibration control before the grid is laid out. The form starts in
    ''' setup mode.
    ''' </summary>
    Sub New()

        InitializeComponent()
        Me.WindowState = FormWindowState.Maximized
        Dim ini As New LvIniFile
        With ini
            .Section = "UsbDirectOptions"
            maxCalibrationPoints_ = Math.Min(100, .GetInteger("MaxCalibrationPoints", 9))

            CalibrateUserControl1.MaxCalibrationPoints = maxCalibrationPoints_
            CalibrateUserControl1.mode = LvMfgUserControls.calibrateUserControl.Enum_MODE.calibrateDigital

        End With

        InitializeCoeffView()

        cmdSetup.Enabled = False
        pnlSetup.Visible = True
        txtBurnt.Clear()

        pnlSDI.BackColor = Color.Transparent
        pnlSetup.BackColor = Color.FromKnownColor(KnownColor.ButtonFace)
        pnlCalibrate.BackColor = Color.FromKnownColor(KnownColor.ButtonFace)

    End Sub

    ''' <summary>
    ''' The caption shows the name box and the port, for example "name/port (Digital Calibration)".
    ''' </summary>
    Private Sub SetMyCaption()
        Me.Text = String.Format("{0}/{1} (Digital Calibration)", txtSensorId.Text, cmbPort.Text)
    End Sub

    Private Sub txtSensorId_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtSensorId.TextChanged
        cmdBurnName.Enabled = (txtSensorId.Text.Trim() <> String.Empty)
    End Sub

    Private Sub txtCapacity_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtCapacity.TextChanged
        cmdBurnCapacity.Enabled = (txtCapacity.Text.Trim <> String.Empty)
        ' An empty or non-numeric box gives Val 0, which becomes 1.
        capacityInLb_ = Math.Max(1, Val(txtCapacity.Text))
    End Sub

    ''' <summary>
    ''' Builds tab-separated text with the name, the capacity rounded by CInt, a header row, and one
    ''' line per contiguous filled row numbered from 1. This does nothing when no sensor is open.
    ''' </summary>
    Private Sub cmdCopy2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCopy2.Click
        If _sensor IsNot Nothing Then


            Dim data As String = String.Empty
            data = "Sensor Name:" & vbTab & _sensor.SerialNo & vbCrLf
            data = data & "Sensor Capacity:" & vbTab & CInt(_sensor.LoadCapacity) & vbCrLf
            data = data & String.Format("{0}{1}{2}{3}{4}{5}{6}{7}{8}{9}{10}{11}", "No.", vbTab, "Load", vbTab, "CC", vbTab, "CX", vbTab, "CR", vbTab, "TC", vbCrLf)
            With CalibrateUserControl1
                Dim i As UInt16
                For i = 0 To maxCalibrationPoints_ - 1
                    If .CC(i) = String.Empty Then Exit For
                    If .AppliedLoad(i) = String.Empty Then Exit For
                    data = data & String.Format("{0}{1}{2}{3}{4}{5}{6}{7}{8}{9}{10}{11}", i + 1, vbTab, .AppliedLoad(i), vbTab, .CC(i), vbTab, .CX(i), vbTab, .CR(i), vbTab, .TC(i), vbCrLf)
                Next
            End With

            Clipboard.SetText(data)

        End If
    End Sub




    ''' <summary>
    ''' The warning comes first because settings are read only when forms are created or loaded; the
    ''' ini file then opens with its shell-associated program.
    ''' </summary>
    Private Sub mnuEditIniFile_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuEditIniFile.Click
        MsgBox("Changes will take effect after restarting the program.", MsgBoxStyle.Exclamation)
        Dim ini As New LvIniFile
        System.Diagnostics.Process.Start(ini.FileName)
    End Sub


    ''' <summary>
    ''' Sets averaging from the box (at least 1), disables the control, waits the configured delay
    ''' and then reads four counts. CC, CX and CR are shown as whole numbers, and TC is divided by
    ''' 100, so 2345 shows as "23.45".
    ''' </summary>
    Private Sub CalibrateUserControl1_Read_Click(ByVal index As UInt16, ByVal shiftKeyDown As Boolean) Handles CalibrateUserControl1.Read_Click

        _sensor.ReadingsToAverage = Math.Max(1, Val(txtNCalAverage.Text))
        currentLocationIndex_ = index
        Try
            CalibrateUserControl1.Enabled = False
            CalibrateUserControl1.Refresh()
            Dim cnt As Double() = New Double(3) {}
            Dim ini As LvIniFile
            ShowStatusMessage("Waiting....")
            ini = New LvIniFile
            ini.Section = "UsbDirectOptions"

            Hourglass.ShowHourglass()
            ' The delay is given in seconds in the ini file; the default of 0 reads at once.
            Threading.Thread.Sleep(ini.GetInteger("SecondsDelayBeforeRead", 0) * 1000)
            Hourglass.ReleaseHourglass(False)
            ShowStatusMessage()

            cnt = _sensor.GetCalibrationCounts()
            With CalibrateUserControl1
                .CC(currentLocationIndex_) = cnt(0).ToString("0")
                .CX(currentLocationIndex_) = cnt(1).ToString("0")
                .CR(currentLocationIndex_) = cnt(2).ToString("0")
                .TC(currentLocationIndex_) = Format(cnt(3) / 100.0, "0.00")

            End With
            _isDirty = True
            _isBurnt = False
            Try
                ' Refits after every reading so that the grid follows each new point; errors from
                ' the fit are ignored here.
                cmdFit_Click(Nothing, Nothing)
            Catch ex As Exception
            End Try

        Catch ex As Exception
            ' When reading fails, the row is filled with zeros rather than left with old values.
            With CalibrateUserControl1
                .CC(currentLocationIndex_) = "0"
                .CX(currentLocationIndex_) = "0"
                .CR(currentLocationIndex_) = "0"
                .TC(currentLocationIndex_) = "0"
            End With
            ShowStatusMessage(ex.Message, True)
        Finally
            ShowStatusMessage()
            CalibrateUserControl1.Enabled = True
        End Try

        ' Beeps once the read attempt ends, whether it succeeded or failed.
        My.Computer.Audio.PlaySystemSound(System.Media.SystemSounds.Exclamation)
    End Sub

    ''' <summary>
    ''' When nothing is stored for this serial number, _currentCalSet becomes Nothing and the
    ''' controls are left unchanged.
    ''' </summary>
    Private Sub cmdLoadLastCal_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdLoadLastCal.Click
        ' Get it
        _currentCalSet = clsCalDataSet.ReadCalDataSetFromIniFile(_sensor.SerialNo, clsGlobals.Enum_SENSOR_OUTPUT.Digital)
        If _currentCalSet IsNot Nothing Then
            PopulateControlsWithCurrentCalset()
        End If

    End Sub

    ''' <summary>
    ''' Fills the rows from the loaded set only if the control agrees to clear its data. It then
    ''' switches to calibrate mode and refits, which rebuilds _currentCalSet from the rows with the
    ''' current date.
    ''' </summary>
    Private Sub PopulateControlsWithCurrentCalset()
        With Me.CalibrateUserControl1
            Dim i As UInt16
            If Not .ClearSensorData(False) Then
                Exit Sub
            End If
            For i = 0 To Me._currentCalSet.PointCount - 1
                ' The set's default indexer value goes into the applied-load column; TC keeps two
                ' decimals.
                .AppliedLoad(i) = Me._currentCalSet(i).ToString()
                .CC(i) = Me._currentCalSet.CC(i).ToString("0")
                .CX(i) = Me._currentCalSet.CX(i).ToString("0")
                .CR(i) = Me._currentCalSet.CR(i).ToString("0")
                .TC(i) = Me._currentCalSet.TC(i).ToString("0.00")
            Next

        End With
        Me.cmbLoadType.Text = Me._currentCalSet.LoadDirection
        cmdCalibrate_Click(Nothing, Nothing)
        cmdFit_Click(Nothing, Nothing)
    End Sub

    Private Sub cmbPort_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbPort.SelectedIndexChanged

    End Sub
    ''' <summary>
    ''' When there are no new readings, it returns True at once. Otherwise the user confirms closing
    ''' and, if nothing was burnt, confirms again. Agreeing clears _isDirty, so a later call in the
    ''' same close path does not ask again.
    ''' </summary>
    Private Function CanClose() As Boolean
        If _isDirty Then
            If MsgBox(String.Format("There may be unsaved sensor readings.{0}OK to close?", vbCrLf), MsgBoxStyle.OkCancel Or MsgBoxStyle.Question) = MsgBoxResult.Ok Then
                If _isBurnt = False Then
                    If MsgBox(String.Format("You have not burnt the new ABC's.{0}OK to close?", vbCrLf), MsgBoxStyle.OkCancel Or MsgBoxStyle.Question) <> MsgBoxResult.Ok Then
                        Return False
                    End If
                End If
                _isDirty = False
                Return True
            Else
                Return False
            End If

        End If
        Return True
    End Function

    ''' <summary>
    ''' Because CanClose has already cleared _isDirty, the FormClosing handler it triggers passes
    ''' without new prompts and goes on to the relaunch prompt.
    ''' </summary>
    Private Sub cmdRunVerify_Click(ByVal sender As Object, ByVal e As EventArgs)
        If CanClose() Then
            _runVerify = True
            If Me._sensor IsNot Nothing Then
                _sensor.Close()
            End If
            Me.Close()
        End If


    End Sub
    ''' <summary>
    ''' Sets the interface type string, closes the sensor if one is open, and then closes the form.
    ''' </summary>
    Private Sub cmdVerify_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdVerify.Click
        If CanClose() Then
            SetInterfaceType("USB Sensor-Verify")
            If Me._sensor IsNot Nothing Then
                _sensor.Close()
            End If
            Me.Close()
        End If
    End Sub

    ''' <summary>
    ''' Rescans the global device list before rebuilding the combo from it.
    ''' </summary>
    Private Sub cmdReconnect_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdReconnect.Click
        Hourglass.ShowHourglass()
        gLsDevices_.RefreshPortList()
        RefreshPortList()
        Hourglass.ReleaseHourglass(False)

    End Sub

End Class
