' A Windows Forms user control that builds a grid of calibration rows at run time, one row per
' point. Each row holds an applied-load entry, read-only sensor boxes (CC, CX, CR, TC), watts and
' error boxes, hidden offset labels and a Read button. Setting MaxCalibrationPoints builds the
' rows by copying position, size and font from designer template controls. The column layout is
' fixed from mode and UseInstron at that moment, so both must be set first. A Read click checks
' the load entry and raises Read_Click with the row index. The indexed properties let the host
' write readings back, and their setters recompute offsets from row 0 and highlight the largest
' error.
Option Compare Text
Imports System.ComponentModel

Partial Public Class calibrateUserControl
    Inherits System.Windows.Forms.UserControl

#Region "API Declarations"
    ''' <summary>
    ''' Win32 call that suspends painting of the given window while a handle is passed, and releases
    ''' it when 0 is passed. chkOffset_Click brackets its visibility changes with the two calls.
    ''' </summary>
    Private Declare Function LockWindowUpdate Lib "user32" (ByVal hWnd As Int32) As Int32
#End Region

#Region "Declarations"
    ''' <summary>
    ''' Number of rows. Zero means the rows have not been built, and the property setter ignores any
    ''' new value once this is nonzero.
    ''' </summary>
    Private _maxCalibrationPoints As UShort = 0
    ''' <summary>
    ''' Parallel arrays, all sized by CreateControls, where index i in every array belongs to the
    ''' same row. Each array stays Nothing until the rows are built, so the indexed properties throw
    ''' if used earlier.
    ''' </summary>
    Private _lblPt() As Label
    Private _txtLoad() As TextBox
    Private _txtCC() As TextBox
    Private _txtCX() As TextBox
    Private _txtCR() As TextBox
    Private _txtTC() As TextBox
    Private _txtWS() As TextBox
    Private _txtWH() As TextBox
    Private _txtSError() As TextBox
    Private _txtHError() As TextBox
    ''' <summary>
    ''' Offset labels are placed at the same left edge as their reading box and stay hidden until
    ''' the offset checkbox swaps them in.
    ''' </summary>
    Private _lblCCOffset() As Label
    Private _lblCXOffset() As Label
    Private _lblCROffset() As Label
    Private _lblTCOffset() As Label
    Private _cmdRead() As Button
    ''' <summary>
    ''' Row of the most recent Read or delayed-read click, parsed from the button's Tag.
    ''' </summary>
    Private _currentLocationIndex As UShort = 0
    ''' <summary>
    ''' Read once by CreateControls to decide which columns are shown and where the Read button
    ''' sits. The voltage and display-only modes also change offset formatting and double-click
    ''' overrides.
    ''' </summary>
    Public Enum Enum_MODE
        calibrateDigital = 1
        verifyDigital = 2
        calibrateVoltage = 3
        verifyVoltage = 4
        displayOnlyDigital = 5
        displayOnlyVoltage = 6
    End Enum


    ''' <summary>
    ''' Raised by _cmdReadClick with the zero-based row index and whether Shift was held at the
    ''' moment of the click.
    ''' </summary>
    Public Event Read_Click(ByVal index As UShort, ByVal shiftKeyDown As Boolean)
    Private _useInstron As Boolean = False
    ''' <summary>
    ''' Becomes True at the end of CreateControls.
    ''' </summary>
    Private _loaded As Boolean = False
    Private _currentMaxErrorSIndex As UShort = 0
    ''' <summary>
    ''' Voltage-mode CC offsets use six decimals. Every other offset uses a whole-number or
    ''' two-decimal format.
    ''' </summary>
    Private Const VOLTAGE_FORMAT As String = "0.000000"
    Private _connString As String = String.Empty
    ''' <summary>
    ''' Seconds counted down by the delayed-read menu item. Defaults to 5 and can be changed through
    ''' mnuSetWaitTime.
    ''' </summary>
    Private _waitTimeSec As UShort = 5
    Private _mode As Enum_MODE = Enum_MODE.calibrateDigital
#End Region


#Region "Properties"

    ''' <summary>
    ''' Builds the grid on the first nonzero value. A later value is ignored, so the row count
    ''' cannot be changed after creation. Setting 0 leaves the control empty.
    ''' </summary>
    Public WriteOnly Property MaxCalibrationPoints() As UShort
        Set(ByVal value As UShort)
            If _maxCalibrationPoints <> 0 Then Return
            _maxCalibrationPoints = value
            CreateControls()
        End Set
    End Property

    ''' <summary>
    ''' The setter only stores the value. Rows already built keep the layout that CreateControls
    ''' chose for the mode in effect when they were made.
    ''' </summary>
    Public Property mode() As Enum_MODE
        Get
            Return _mode
        End Get

        Set(ByVal value As Enum_MODE)
            _mode = value
            If _loaded Then
                If _mode = Enum_MODE.calibrateDigital Then
                Else
                End If
            End If
        End Set
    End Property


    ''' <summary>
    ''' Read when the rows are created, where it decides whether Read buttons get the context menu,
    ''' and on every Read click, where it decides whether the load is validated.
    ''' </summary>
    Public WriteOnly Property UseInstron() As Boolean
        Set(ByVal value As Boolean)
            _useInstron = value
        End Set
    End Property

    ''' <summary>
    ''' Default property, so ctl(i) returns row i's load text with spaces trimmed. The index runs
    ''' from 0 to MaxCalibrationPoints - 1, and anything outside that range throws.
    ''' </summary>
    Default Public Property AppliedLoad(ByVal index As UShort) As String
        Get
            Return _txtLoad(index).Text.Trim
        End Get
        Set(ByVal value As String)
            _txtLoad(index).Text = value
        End Set
    End Property

    Public Property CC(ByVal index As UShort) As String
        Get
            Return _txtCC(index).Text.Trim
        End Get
        Set(ByVal value As String)
            ' After storing the value, every offset label from row 1 onward is recomputed against
            ' row 0. Setting row 0 therefore refreshes all rows below it.
            _txtCC(index).Text = value
            For i As UShort = 1 To _maxCalibrationPoints - 1
                ' The walk stops at the first empty reading, so rows past a gap keep whatever
                ' offset text they had.
                If CC(i) = String.Empty Then Exit For
                Select Case _mode
                    Case Enum_MODE.calibrateVoltage, Enum_MODE.verifyVoltage, Enum_MODE.displayOnlyVoltage
                        ' Example in a voltage mode: CC(0) = "0.512" and CC(3) = "0.75" gives Val
                        ' difference 0.238, shown as "0.238000". In digital modes, "1000" and
                        ' "1250" gives "250".
                        _lblCCOffset(i).Text = (Val(CC(i)) - Val(CC(0))).ToString(VOLTAGE_FORMAT)
                    Case Else
                        _lblCCOffset(i).Text = (Val(CC(i)) - Val(CC(0))).ToString("0")
                End Select

            Next

        End Set
    End Property

    Public Property CX(ByVal index As UShort) As String
        Get
            Return _txtCX(index).Text.Trim
        End Get
        Set(ByVal value As String)
            _txtCX(index).Text = value
            For i As UShort = 1 To _maxCalibrationPoints - 1
                If CX(i) = String.Empty Then Exit For
                ' Same walk as CC, always rounded to whole numbers. Val reads the leading number
                ' of the text, so non-numeric text counts as 0.
                _lblCXOffset(i).Text = (Val(CX(i)) - Val(CX(0))).ToString("0")
            Next
        End Set
    End Property

    Public Property CR(ByVal index As UShort) As String
        Get
            Return _txtCR(index).Text.Trim
        End Get
        Set(ByVal value As String)
            _txtCR(index).Text = value
            For i As UShort = 1 To _maxCalibrationPoints - 1
                If CR(i) = String.Empty Then Exit For
                _lblCROffset(i).Text = (Val(CR(i)) - Val(CR(0))).ToString("0")
            Next
        End Set
    End Property

    Public Property TC(ByVal index As UShort) As String
        Get
            Return _txtTC(index).Text.Trim
        End Get
        Set(ByVal value As String)
            _txtTC(index).Text = value
            For i As UShort = 1 To _maxCalibrationPoints - 1
                If TC(i) = String.Empty Then Exit For
                ' TC offsets keep two decimals. For example, TC(0) = "25.3" and TC(2) = "27.15"
                ' gives "1.85".
                _lblTCOffset(i).Text = (Val(TC(i)) - Val(TC(0))).ToString("0.00")
            Next
        End Set
    End Property

    Public Property WS(ByVal index As UShort) As String
        Get
            Return _txtWS(index).Text.Trim
        End Get
        Set(ByVal value As String)
            _txtWS(index).Text = value
        End Set
    End Property
    Public Property WH(ByVal index As UShort) As String
        Get
            Return _txtWH(index).Text.Trim
        End Get
        Set(ByVal value As String)
            _txtWH(index).Text = value
        End Set
    End Property
    ''' <summary>
    ''' Hardware error column. Setting a value re-highlights the entry with the largest magnitude
    ''' among the filled rows.
    ''' </summary>
    Public Property ErrorH(ByVal index As UShort) As String
        Get
            Return _txtHError(index).Text.Trim
        End Get
        Set(ByVal value As String)
            _txtHError(index).Text = value
            ' An empty value returns before recolouring, so clearing one row leaves the previous
            ' highlight in place.
            If String.IsNullOrEmpty(value) Then Exit Property
            Dim maxErrorIndex As UShort = 0
            ' Row 0 is the starting candidate and only a strictly larger magnitude replaces it, so
            ' ties keep the earlier row. For example, errors "0.5", "-1.2", "0.8" pick row 1,
            ' because |-1.2| is largest.
            For i As UShort = 1 To _maxCalibrationPoints - 1
                If ErrorH(i).Length = 0 Then Exit For
                If Math.Abs(Val(ErrorH(i))) > Math.Abs(Val(ErrorH(maxErrorIndex))) Then
                    maxErrorIndex = i
                End If
            Next
            ' Recolouring covers only the unbroken run of filled rows starting at row 0. If row 0
            ' is empty, no row is recoloured.
            For i As UShort = 0 To _maxCalibrationPoints - 1
                If ErrorH(i).Length = 0 Then Exit For
                If i = maxErrorIndex Then
                    _txtHError(i).BackColor = Color.Yellow
                Else
                    _txtHError(i).BackColor = Color.FromKnownColor(KnownColor.ButtonFace)
                End If
            Next
        End Set
    End Property

    ''' <summary>
    ''' Software error column, with the same largest-magnitude highlight rule as ErrorH applied to
    ''' its own boxes.
    ''' </summary>
    Public Property ErrorS(ByVal index As UShort) As String
        Get
            Return _txtSError(index).Text.Trim
        End Get
        Set(ByVal value As String)
            _txtSError(index).Text = value
            If String.IsNullOrEmpty(value) Then Exit Property
            Dim maxErrorIndex As UShort = 0
            For i As UShort = 1 To _maxCalibrationPoints - 1
                If ErrorS(i).Length = 0 Then Exit For
                If Math.Abs(Val(ErrorS(i))) > Math.Abs(Val(ErrorS(maxErrorIndex))) Then
                    maxErrorIndex = i
                End If
            Next
            For i As UShort = 0 To _maxCalibrationPoints - 1
                If ErrorS(i).Length = 0 Then Exit For
                If i = maxErrorIndex Then
                    _txtSError(i).BackColor = Color.Yellow
                Else
                    _txtSError(i).BackColor = Color.FromKnownColor(KnownColor.ButtonFace)
                End If
            Next
        End Set
    End Property

    ''' <summary>
    ''' Double-click override for a CC reading. Only CC boxes get this handler, and it does nothing
    ''' in the display-only modes.
    ''' </summary>
    Private Sub _txtCCDoubleClick(sender As Object, e As EventArgs)
        Select Case _mode
            Case Enum_MODE.displayOnlyDigital, Enum_MODE.displayOnlyVoltage
                Return
        End Select
        Dim txt As TextBox = CType(sender, TextBox)
        ' Each generated control's Tag holds its row index as text, written in CreateControls.
        Dim index As Short = Val(txt.Tag)
        ' InputBox returns an empty string on Cancel, which leaves the reading unchanged.
        Dim newCounts As String = InputBox("Counts:", "Override Counts", "0")
        If newCounts = "" Then Exit Sub
        ' The Double from Val is converted back to text and passes through the CC setter, so
        ' offsets are recomputed. Entering "abc" stores "0".
        CC(index) = Val(newCounts)
    End Sub

#End Region

    ''' <summary>
    ''' Returns False only when the user declines the first prompt. Loads are cleared only when
    ''' askToClearLoads is True and the user answers Yes.
    ''' </summary>
    Public Function ClearSensorData(Optional ByVal askToClearLoads As Boolean = False) As Boolean

        ' The confirmation is asked only when row 0 already has a CC reading. An untouched grid is
        ' cleared without asking.
        If CC(0).Length <> 0 Then
            If MsgBox("Ok to clear sensor readings?", MsgBoxStyle.Question Or MsgBoxStyle.OkCancel) <> MsgBoxResult.Ok Then Return False
        End If

        Dim ClearLoads As Boolean
        If askToClearLoads Then ClearLoads = (MsgBox("Ok to clear load entries?", MsgBoxStyle.Question Or MsgBoxStyle.YesNo) = MsgBoxResult.Yes)

        ' Loops over every row, including empty ones, and resets both error-box colours so no
        ' yellow highlight survives.
        For i As UShort = 0 To _txtCC.Length - 1
            _txtCC(i).Clear()
            _txtCX(i).Clear()
            _txtCR(i).Clear()
            _txtTC(i).Clear()
            _txtWS(i).Clear()
            _txtWH(i).Clear()
            _txtHError(i).Clear()
            _txtSError(i).Clear()
            _txtHError(i).BackColor = Color.FromKnownColor(KnownColor.ButtonFace)
            _txtSError(i).BackColor = Color.FromKnownColor(KnownColor.ButtonFace)

            ' Row 0 is the reference point, so its offsets read "0" rather than blank, matching
            ' the state CreateControls sets up.
            _lblCCOffset(i).Text = IIf(i = 0, "0", String.Empty)
            _lblCXOffset(i).Text = IIf(i = 0, "0", String.Empty)
            _lblCROffset(i).Text = IIf(i = 0, "0", String.Empty)
            _lblTCOffset(i).Text = IIf(i = 0, "0", String.Empty)
            If ClearLoads Then _txtLoad(i).Clear()
        Next
        ' Row 0's load is reset to "0" even when the other loads are kept.
        _txtLoad(0).Text = "0"
        Return True

    End Function

#Region "Control Creation and Handling"
    ''' <summary>
    ''' Creates every row's controls inside panel3. Each control's size, font and left edge come
    ''' from a designer template, and its top is the template's top plus one row pitch per index.
    ''' </summary>
    Private Sub CreateControls()
        ' Returning early on 0 leaves the arrays as Nothing, so the indexed properties cannot be
        ' used.
        If _maxCalibrationPoints = 0 Then Return

        ReDim _lblPt(0 To _maxCalibrationPoints - 1)
        ReDim _txtLoad(0 To _maxCalibrationPoints - 1)
        ReDim _txtCC(0 To _maxCalibrationPoints - 1)
        ReDim _txtCX(0 To _maxCalibrationPoints - 1)
        ReDim _txtCR(0 To _maxCalibrationPoints - 1)
        ReDim _txtTC(0 To _maxCalibrationPoints - 1)
        ReDim _txtWS(0 To _maxCalibrationPoints - 1)
        ReDim _txtWH(0 To _maxCalibrationPoints - 1)
        ReDim _txtHError(0 To _maxCalibrationPoints - 1)
        ReDim _txtSError(0 To _maxCalibrationPoints - 1)
        ReDim _cmdRead(0 To _maxCalibrationPoints - 1)
        ReDim _lblCCOffset(0 To _maxCalibrationPoints - 1)
        ReDim _lblCXOffset(0 To _maxCalibrationPoints - 1)
        ReDim _lblCROffset(0 To _maxCalibrationPoints - 1)
        ReDim _lblTCOffset(0 To _maxCalibrationPoints - 1)
        ' Row pitch is 1.5 template heights, rounded by CUShort. For example, a template height of
        ' 21 gives 31.5, which rounds to 32.
        Dim txtHeight As UShort = CUShort(txtLoadTemplate.Height * 1.5)
        ' Shifts every row 10 px above its template position. Row labels are shifted by half of
        ' that and then moved 4 px down.
        Dim offset As Short = 10

        Dim i As Short
        With panel3
            ' Layout is suspended so adding many controls doesn't re-layout the panel after each
            ' one.
            .SuspendLayout()
            Dim lbl As Label
            Dim txt As TextBox
            Dim cmd As Button

            For i = 0 To _maxCalibrationPoints - 1
                lbl = New Label
                lbl.AutoSize = True
                lbl.TextAlign = ContentAlignment.TopRight
                ' Row labels are numbered from 1, while names and Tags keep the zero-based index.
                lbl.Text = (CType(i, Integer) + 1).ToString & "."
                lbl.Name = "lblPt" & i.ToString
                lbl.Tag = CStr(CType(i, Integer))
                lbl.Left = lblPtTemplate.Left
                ' For example, with a pitch of 30, row 2's label top is template top + 60 - 5 + 4,
                ' which is template top + 59.
                lbl.Top = lblPtTemplate.Top + i * (txtHeight) - offset / 2 + 4
                .Controls.Add(lbl)
                _lblPt(i) = lbl

                'applied load textbox
                txt = New TextBox
                txt.Name = "txtLoad" & i.ToString
                txt.Tag = CStr(CType(i, Integer))
                txt.Top = txtLoadTemplate.Top + i * (txtHeight) - offset
                txt.Size = txtLoadTemplate.Size
                txt.Left = txtLoadTemplate.Left
                txt.Font = txtLoadTemplate.Font
                ' Load boxes select all text on focus and filter keystrokes to numeric characters.
                AddHandler txt.GotFocus, AddressOf _txtLoadGotFocus
                AddHandler txt.KeyPress, AddressOf _txtLoadKeyPress
                .Controls.Add(txt)
                _txtLoad(i) = txt
                _txtLoad(i).Visible = True

                'cc textbox
                txt = New TextBox
                txt.Name = "txtCC" & i.ToString
                txt.Tag = CStr(CType(i, Integer))
                txt.Top = txtCCTemplate.Top + i * (txtHeight) - offset
                txt.Size = txtCCTemplate.Size
                txt.Left = txtCCTemplate.Left
                txt.Font = txtCCTemplate.Font
                ' Readings are read-only. The only user path to change one is the CC double-click
                ' override below.
                txt.ReadOnly = True
                AddHandler txt.DoubleClick, AddressOf _txtCCDoubleClick
                .Controls.Add(txt)
                _txtCC(i) = txt

                ' Offset label sharing the row label's top and the CC box's left edge, hidden
                ' until chkOffset is checked.
                lbl = New Label
                lbl.Top = _lblPt(i).Top
                lbl.Visible = False
                lbl.Text = String.Empty
                lbl.Left = txt.Left
                lbl.AutoSize = True
                .Controls.Add(lbl)
                _lblCCOffset(i) = lbl
                ' Row 0 is the reference, so its offset is fixed at "0".
                If i = 0 Then _lblCCOffset(i).Text = "0"

                'cx textbox
                txt = New TextBox

                txt.Name = "txtCX" & i.ToString
                txt.Tag = CStr(CType(i, Integer))
                txt.Top = txtCXTemplate.Top + i * (txtHeight) - offset
                txt.Size = txtCXTemplate.Size
                txt.Left = txtCXTemplate.Left
                txt.Font = txtCXTemplate.Font
                txt.ReadOnly = True
                .Controls.Add(txt)
                _txtCX(i) = txt

                lbl = New Label
                lbl.Top = _lblPt(i).Top
                lbl.Visible = False
                lbl.Text = String.Empty
                lbl.Left = txt.Left
                lbl.AutoSize = True
                .Controls.Add(lbl)
                _lblCXOffset(i) = lbl
                If i = 0 Then _lblCXOffset(i).Text = "0"

                'cr textbox
                txt = New TextBox
                txt.Name = "txtCR" & i.ToString
                txt.Tag = CStr(CType(i, Integer))
                txt.Top = txtCRTemplate.Top + i * (txtHeight) - offset
                txt.Size = txtCRTemplate.Size
                txt.Left = txtCRTemplate.Left
                txt.Font = txtCRTemplate.Font
                txt.ReadOnly = True
                .Controls.Add(txt)
                _txtCR(i) = txt

                lbl = New Label
                lbl.Top = _lblPt(i).Top
                lbl.Visible = False
                lbl.Text = String.Empty
                lbl.Left = txt.Left
                lbl.AutoSize = True
                .Controls.Add(lbl)
                _lblCROffset(i) = lbl
                If i = 0 Then _lblCROffset(i).Text = "0"

                'tc textbox: not editable
                txt = New TextBox
                txt.Name = "txtTC" & i.ToString
                txt.Tag = CStr(CType(i, Integer))
                txt.Top = txtTCTemplate.Top + i * (txtHeight) - offset
                txt.Size = txtTCTemplate.Size
                txt.Left = txtTCTemplate.Left
                txt.Font = txtTCTemplate.Font
                txt.ReadOnly = True
                .Controls.Add(txt)
                _txtTC(i) = txt

                lbl = New Label
                lbl.Top = _lblPt(i).Top
                lbl.Visible = False
                lbl.Text = String.Empty
                lbl.Left = txt.Left
                lbl.AutoSize = True
                .Controls.Add(lbl)
                _lblTCOffset(i) = lbl
                If i = 0 Then _lblTCOffset(i).Text = "0"

                'ws textbox: not editable
                txt = New TextBox
                txt.Name = "txtWS" & i.ToString
                txt.Tag = CStr(CType(i, Integer))
                txt.Top = txtWSoftwareTemplate.Top + i * (txtHeight) - offset
                txt.Size = txtWSoftwareTemplate.Size
                txt.Left = txtWSoftwareTemplate.Left
                txt.Font = txtWSoftwareTemplate.Font
                txt.BackColor = Color.FromKnownColor(KnownColor.ButtonFace)
                txt.ForeColor = txtWSoftwareTemplate.ForeColor
                txt.ReadOnly = True
                .Controls.Add(txt)
                _txtWS(i) = txt

                'wh textbox: not editable
                txt = New TextBox
                txt.Name = "txtWH" & i.ToString
                txt.Tag = CStr(CType(i, Integer))
                txt.Top = txtWHardwareTemplate.Top + i * (txtHeight) - offset
                txt.Size = txtWHardwareTemplate.Size
                txt.Left = txtWHardwareTemplate.Left
                txt.Font = txtWHardwareTemplate.Font
                txt.ReadOnly = True
                txt.BackColor = Color.FromKnownColor(KnownColor.ButtonFace)
                txt.ForeColor = txtWHardwareTemplate.ForeColor
                .Controls.Add(txt)
                _txtWH(i) = txt

                'error s textbox: not editable
                txt = New TextBox
                txt.Name = "txtErrorS" & i.ToString
                txt.Tag = CStr(CType(i, Integer))
                txt.Top = txtSoftwareErrorTemplate.Top + i * (txtHeight) - offset
                txt.Size = txtSoftwareErrorTemplate.Size
                txt.Left = txtSoftwareErrorTemplate.Left
                txt.Font = txtSoftwareErrorTemplate.Font
                txt.ForeColor = Color.Red
                txt.BackColor = Color.FromKnownColor(KnownColor.ButtonFace)
                txt.ReadOnly = True
                ' Error boxes start hidden in calibrateDigital. The mode switch below also hides
                ' them there.
                If _mode = Enum_MODE.calibrateDigital Then txt.Visible = False
                .Controls.Add(txt)
                _txtSError(i) = txt

                'error h textbox: not editable
                txt = New TextBox
                txt.Name = "txtErrorH" & i.ToString
                txt.Tag = CStr(CType(i, Integer))
                txt.Top = txtHardwareErrorTemplate.Top + i * (txtHeight) - offset
                txt.Size = txtHardwareErrorTemplate.Size
                txt.Left = txtHardwareErrorTemplate.Left
                txt.Font = txtHardwareErrorTemplate.Font
                txt.ForeColor = Color.Red
                txt.BackColor = Color.FromKnownColor(KnownColor.ButtonFace)
                txt.ReadOnly = True
                If _mode = Enum_MODE.calibrateDigital Then txt.Visible = False
                .Controls.Add(txt)
                _txtHError(i) = txt

                'command button
                cmd = New Button
                cmd.Size = cmdReadTemplate.Size
                cmd.Left = cmdReadTemplate.Left
                cmd.Top = cmdReadTemplate.Top + i * (txtHeight) - offset
                cmd.Name = "cmdRead" & i.ToString
                cmd.Text = cmdReadTemplate.Text
                cmd.Tag = CStr(CType(i, Integer))
                AddHandler cmd.Click, AddressOf _cmdReadClick
                ' The delayed-read context menu is attached only when _useInstron is False at
                ' creation time.
                If Not _useInstron Then cmd.ContextMenuStrip = Me.ContextMenuStrip1
                .Controls.Add(cmd)
                _cmdRead(i) = cmd

                ' Set on every pass, so after the last row the panel is as tall as the last row's
                ' hardware-error box plus 5 px.
                .Height = txt.Bottom + 5

            Next

            'grid layout
            _txtLoad(0).Text = "0"

            ' Adjusts visibility and positions for the mode. Read buttons are moved left into the
            ' space freed by hidden columns.
            Select Case _mode
                Case Enum_MODE.calibrateDigital
                    lblWSoft.Visible = False
                    lblWHard.Visible = False
                    lblHError.Visible = False
                    lblSError.Visible = False
                    For i = 0 To _maxCalibrationPoints - 1
                        _txtWS(i).Visible = False
                        _txtWH(i).Visible = False
                        _txtHError(i).Visible = False
                        _txtSError(i).Visible = False
                        ' Read button takes the left edge of the hidden software-watts column.
                        _cmdRead(i).Left = _txtWS(i).Left
                    Next
                Case Enum_MODE.calibrateVoltage
                    lblWSoft.Visible = False
                    lblWHard.Visible = False
                    lblHError.Visible = False
                    lblSError.Visible = False
                    lblCX.Visible = False
                    lblCr.Visible = False
                    lblTC.Visible = False
                    For i = 0 To _maxCalibrationPoints - 1
                        _txtWS(i).Visible = False
                        _txtWH(i).Visible = False
                        _txtCX(i).Visible = False
                        _txtCR(i).Visible = False
                        _txtTC(i).Visible = False
                        ' Only CC stays among the readings, so the button moves to where CX was.
                        _cmdRead(i).Left = _txtCX(i).Left
                        _txtHError(i).Visible = False
                        _txtSError(i).Visible = False

                    Next
                Case Enum_MODE.verifyDigital
                    ' Row 0's button is relabelled. _cmdReadClick still raises Read_Click for it
                    ' with index 0.
                    _cmdRead(0).Text = "Tare" 'maintain as tare for instron operation

                Case Enum_MODE.verifyVoltage
                    lblWSoft.Visible = True
                    lblWHard.Visible = False
                    lblHError.Visible = False
                    _cmdRead(0).Text = "Tare" 'maintain as tare for instron fx
                    lblCX.Visible = False
                    lblCr.Visible = False
                    lblTC.Visible = False
                    For i = 0 To _maxCalibrationPoints - 1
                        _txtWH(i).Visible = False
                        _txtCX(i).Visible = False
                        _txtCR(i).Visible = False
                        _txtTC(i).Visible = False
                        _txtHError(i).Visible = False

                        ' Remaining columns are shifted left into the hidden CX, CR and TC
                        ' positions, and their headers follow below.
                        _txtWS(i).Left = _txtCX(i).Left
                        _txtSError(i).Left = _txtCR(i).Left
                        _cmdRead(i).Left = _txtTC(i).Left
                    Next
                    lblSError.Left = lblCr.Left
                    lblWSoft.Left = lblCX.Left
                Case Enum_MODE.displayOnlyDigital
                    'cc is shown as cc offset
                    For i = 0 To _maxCalibrationPoints - 1
                        'disable load entry, watts and zerocal buttons/fields
                        _cmdRead(i).Visible = False
                        ' Display-only modes hide the Read buttons and lock load entry. CC
                        ' double-click is also ignored in these modes.
                        _txtLoad(i).ReadOnly = True
                        _txtWH(i).Visible = False
                        _txtWS(i).Visible = False
                        _txtSError(i).Visible = False
                        _txtHError(i).Visible = False
                    Next
                    lblWSoft.Visible = False
                    lblWHard.Visible = False
                    lblHError.Visible = False
                    lblSError.Visible = False
                Case Enum_MODE.displayOnlyVoltage
                    'cc is shown as cc offset
                    For i = 0 To _maxCalibrationPoints - 1
                        'disable load entry, watts and zerocal buttons/fields
                        _cmdRead(i).Visible = False
                        _txtLoad(i).ReadOnly = True
                        _txtWH(i).Visible = False
                        _txtWS(i).Visible = False
                        _txtSError(i).Visible = False
                        _txtHError(i).Visible = False
                        _txtCX(i).Visible = False
                        _txtCR(i).Visible = False
                        _txtTC(i).Visible = False
                    Next
                    lblWSoft.Visible = False
                    lblWHard.Visible = False
                    lblHError.Visible = False
                    lblSError.Visible = False
                    lblCX.Visible = False
                    lblCr.Visible = False
                    lblTC.Visible = False
            End Select
            .ResumeLayout()
        End With

        ' Transparent panels let the control's own background show through.
        panel3.BackColor = Color.Transparent
        Panel2.BackColor = Color.Transparent
        Panel1.BackColor = Color.Transparent
        pnlTemplate.BackColor = Color.Transparent

        ' Marks the grid as built. The mode setter checks this flag.
        _loaded = True
    End Sub

    ''' <summary>
    ''' Selecting the whole entry on focus lets a new load be typed over the old one.
    ''' </summary>
    Private Sub _txtLoadGotFocus(ByVal sender As Object, ByVal e As EventArgs)
        Dim txt As TextBox = CType(sender, TextBox)
        txt.SelectAll()
    End Sub
    Private Sub _txtLoadKeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs)
        ' Lets digits, '-', '.' and Backspace (code 8) through and swallows every other typed
        ' character. Order and count are not checked, so text such as "1-.2" can be typed, and
        ' _cmdReadClick rejects it with IsNumeric.
        If InStr("-.0123456789", e.KeyChar) > 0 OrElse Asc(e.KeyChar) = 8 Then
            e.Handled = False
        Else
            e.Handled = True
        End If
    End Sub
    Private Sub _cmdReadClick(ByVal sender As Object, ByVal e As EventArgs)
        Dim cmd As Button = CType(sender, Button)
        ' Row index comes from the button's Tag.
        _currentLocationIndex = Val(cmd.Tag)
        If Not _useInstron Then
            ' A blank or non-numeric load flashes the box and aborts the read. No event is raised.
            If _txtLoad(_currentLocationIndex).Text = "" Then
                FlashControl(_txtLoad(_currentLocationIndex))
                Return
            End If

            If Not IsNumeric(_txtLoad(_currentLocationIndex).Text) Then
                FlashControl(_txtLoad(_currentLocationIndex))
                Return
            End If

            ' Checks this row and every later row for an existing CC reading and asks once.
            ' Re-reading an early point warns if later points are already filled.
            For i As UShort = _currentLocationIndex To _maxCalibrationPoints - 1
                If _txtCC(i).Text.Trim <> "" Then
                    If MsgBox("Ok to overwrite this reading?", MsgBoxStyle.Question Or MsgBoxStyle.OkCancel) <> MsgBoxResult.Ok Then Return
                    Exit For
                End If
            Next
        End If
        'signal read click to main program form
        RaiseEvent Read_Click(_currentLocationIndex, My.Computer.Keyboard.ShiftKeyDown)

        ' Moves focus to the next row's load box. On the last row, index + 1 is past the array
        ' end, and the exception is swallowed so the click still completes.
        Try
            _txtLoad(_currentLocationIndex + 1).Focus()
        Catch ex As Exception
        End Try

    End Sub
#End Region

#Region "Instron-specific Functions"
    ''' <summary>
    ''' Beeps and blinks the control red twice to draw attention to it, then gives it focus so the
    ''' user can correct the entry.
    ''' </summary>
    Private Sub FlashControl(ByVal ctl As Control)
        Try
            Dim originalColor As Color = ctl.BackColor
            My.Computer.Audio.PlaySystemSound(System.Media.SystemSounds.Beep)
            ctl.BackColor = Color.Red
            ' Refresh forces an immediate repaint. Without it, the colour change would not appear
            ' while the UI thread sleeps.
            ctl.Refresh()
            ' Sleeps on the UI thread, so the control is unresponsive for about 900 ms in total.
            Threading.Thread.Sleep(300)
            ctl.BackColor = originalColor
            ctl.Refresh()
            Threading.Thread.Sleep(300)
            ctl.BackColor = Color.Red
            ctl.Refresh()
            Threading.Thread.Sleep(300)
            ctl.BackColor = originalColor
            ctl.Focus()
        Catch ex As Exception
        End Try
    End Sub
#End Region


    Private Sub Panel1_SizeChanged(ByVal sender As Object, ByVal e As EventArgs) Handles Panel1.SizeChanged
        ' Keeps Panel2 stretched to the bottom of Panel1 whenever Panel1 changes size.
        Panel2.Height = Panel1.Height - Panel2.Top
    End Sub

    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

    End Sub

    Private Sub calibrateUserControl_Resize(sender As Object, e As EventArgs) Handles Me.Resize
        Panel2.Width = Panel1.Width
        ' panel3 is made narrower than Panel2 by 1.1 scroll-bar widths so a vertical scroll bar
        ' doesn't cover the last column. For example, Panel2 width 600 and bar width 17 gives
        ' CInt(581.3) = 581.
        panel3.Width = CInt(Panel2.Width - SystemInformation.VerticalScrollBarWidth * 1.1)
    End Sub

    ''' <summary>
    ''' Swaps each raw reading box with its offset label. CC is swapped in every mode, while CX, CR
    ''' and TC are swapped only in the digital modes.
    ''' </summary>
    Private Sub chkOffset_Click(ByVal sender As Object, ByVal e As EventArgs) Handles chkOffset.Click
        Hourglass.ShowHourglass()
        ' Suspends redraw of this control while many controls toggle visibility, and the call with
        ' 0 below releases it. Redraw stays suspended if an exception occurs between the two
        ' calls.
        LockWindowUpdate(Me.Handle)

        Dim showOffsets As Boolean = chkOffset.Checked

        For i As UShort = 0 To _lblCCOffset.Length - 1
            _lblCCOffset(i).Visible = showOffsets
            _txtCC(i).Visible = Not showOffsets
        Next
        If _mode = Enum_MODE.calibrateDigital OrElse _mode = Enum_MODE.verifyDigital OrElse _mode = Enum_MODE.displayOnlyDigital Then
            For i As UShort = 0 To _lblCCOffset.Length - 1
                _lblCXOffset(i).Visible = showOffsets
                _txtCX(i).Visible = Not showOffsets
                _lblCROffset(i).Visible = showOffsets
                _txtCR(i).Visible = Not showOffsets
                _lblTCOffset(i).Visible = showOffsets
                _txtTC(i).Visible = Not showOffsets
            Next

        End If
        LockWindowUpdate(0)
        Hourglass.ReleaseHourglass(False)

    End Sub
    
    Public WriteOnly Property DbConnectionString() As String
        Set(ByVal value As String)
            _connString = value
        End Set
    End Property

    Private Sub mnuClearLoads_Click(ByVal sender As Object, ByVal e As EventArgs)
        ClearLoads(True)
    End Sub

    ''' <summary>
    ''' Clears readings like ClearSensorData, but without the sensor prompt. With confirm False, the
    ''' loads are cleared unconditionally.
    ''' </summary>
    Private Function ClearLoads(ByVal confirm As Boolean)
      
        Dim okToClearLoads As Boolean

        ' When confirm is True and the user answers No, the readings are still cleared and only
        ' the loads are kept.
        If confirm Then okToClearLoads = (MsgBox("Ok to clear load entries?", MsgBoxStyle.Question Or MsgBoxStyle.YesNo) = MsgBoxResult.Yes)

        For i As UShort = 0 To _txtCC.Length - 1
            _txtCC(i).Clear()
            _txtCX(i).Clear()
            _txtCR(i).Clear()
            _txtTC(i).Clear()
            _txtWS(i).Clear()
            _txtWH(i).Clear()
            _txtHError(i).Clear()
            _txtSError(i).Clear()
            _txtHError(i).BackColor = Color.FromKnownColor(KnownColor.ButtonFace)
            _txtSError(i).BackColor = Color.FromKnownColor(KnownColor.ButtonFace)

            _lblCCOffset(i).Text = IIf(i = 0, "0", String.Empty)
            _lblCXOffset(i).Text = IIf(i = 0, "0", String.Empty)
            _lblCROffset(i).Text = IIf(i = 0, "0", String.Empty)
            _lblTCOffset(i).Text = IIf(i = 0, "0", String.Empty)
            If confirm Then
                If okToClearLoads Then
                    _txtLoad(i).Clear()
                Else
                    'do not clear loads
                End If
            Else
                _txtLoad(i).Clear()
            End If
        Next
        ' Row 0's load always ends as "0", whichever branch ran.
        _txtLoad(0).Text = "0"
        Return True


    End Function
  
    Private Sub ApplyLoadingProfile(ByVal profileName As String)

    End Sub

    ''' <summary>
    ''' Delayed read started from a Read button's context menu. The menu's SourceControl identifies
    ''' which button was right-clicked.
    ''' </summary>
    Private Sub mnuWaitBeforeRead_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuWaitBeforeRead.Click
        Dim mnu As ToolStripMenuItem = CType(sender, ToolStripMenuItem)
        Dim ctx As ContextMenuStrip = CType(mnu.GetCurrentParent, ContextMenuStrip)
        Dim cmd As Button = CType(ctx.SourceControl, System.Windows.Forms.Button)

        _currentLocationIndex = Val(cmd.Tag)

        ' A wait of 0 returns without triggering a read.
        If _waitTimeSec = 0 Then Exit Sub
        Dim sw As New Stopwatch
        Dim s As String = cmd.Text
        sw.Start()
        Do
            ' Shows the remaining whole seconds on the button. For example, with a 5 s wait and
            ' 1200 ms elapsed, 5 - 1.2 = 3.8 is shown as "4".
            cmd.Text = (_waitTimeSec - sw.ElapsedMilliseconds / 1000).ToString("0")
            ' DoEvents keeps the UI painting and responsive during this busy-wait loop. Other
            ' events, including clicks, can run inside it.
            Application.DoEvents()
        Loop Until sw.ElapsedMilliseconds > _waitTimeSec * 1000

        sw.Stop()
        cmd.Text = s
        ' Restores the caption and fires the button's Click, so _cmdReadClick runs with its usual
        ' validation, overwrite prompt and event.
        cmd.PerformClick()
    End Sub

    Private Sub ContextMenuStrip1_Opening(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles ContextMenuStrip1.Opening
        ' Refreshes the menu caption with the current wait every time the menu opens.
        mnuWaitBeforeRead.Text = String.Format("Wait {0} sec and Read", _waitTimeSec)
    End Sub

    Private Sub mnuSetWaitTime_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuSetWaitTime.Click
        ' The current wait is offered as the default reply.
        Dim s As String = InputBox("Enter wait time in seconds:", "LoadVUE-MFG", _waitTimeSec.ToString("0")).Trim
        If s.Length = 0 Then Exit Sub
        ' Negative replies become 0 and replies above 65535 become 65535. Fractional seconds are
        ' rounded when stored in the UShort field. A Cancel or blank reply keeps the current wait.
        _waitTimeSec = Math.Min(UShort.MaxValue, Math.Max(0, Val(s)))
    End Sub

End Class
