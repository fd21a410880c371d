Imports System.Drawing
Imports System.Windows.Forms

' One window at a time on the screen.
<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Each test gets a new control on a shown form, disposed afterward, and reads are recorded from
''' Read_Click instead of reaching a sensor.
''' </summary>
Public Class CalibrateUserControlTests
    Implements IDisposable

    Private ReadOnly _form As New Form With {.Width = 800, .Height = 400}
    Private ReadOnly _grid As New calibrateUserControl With {.Dock = DockStyle.Fill}
    Private ReadOnly _reads As New List(Of UShort)

    Public Sub New()
        _grid.mode = calibrateUserControl.Enum_MODE.calibrateDigital
        ' Four calibration points, so rows 0 to 3 and their Read buttons exist.
        _grid.MaxCalibrationPoints = 4
        AddHandler _grid.Read_Click, Sub(index, shiftKeyDown) _reads.Add(index)
        _form.Controls.Add(_grid)
        _form.Show()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        _form.Dispose()
    End Sub

    Private Function Find(Of T As Control)(ByVal name As String) As T
        Return CType(_grid.Controls.Find(name, True).Single(), T)
    End Function

    <Fact>
    Public Sub ReadNeedsANumberInTheLoadEntry()
        Dim load As TextBox = Find(Of TextBox)("txtLoad1")
        For Each typed As Char In "1a2.5"
            Dim e As New KeyPressEventArgs(typed)
            ' OnKeyPress is protected, so it is invoked by reflection; a character it marks
            ' Handled is not appended, just as a refused keystroke would be dropped.
            load.GetType().GetMethod("OnKeyPress", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(load, {e})
            If Not e.Handled Then load.AppendText(typed)
        Next
        ' The letter is refused and the decimal point kept.
        Assert.Equal("12.5", _grid.AppliedLoad(1))

        _grid.AppliedLoad(2) = ""
        Find(Of Button)("cmdRead2").PerformClick()
        _grid.AppliedLoad(2) = "1.2.3"
        Find(Of Button)("cmdRead2").PerformClick()
        ' An empty or malformed load stops Read before the event is raised.
        Assert.Empty(_reads)
        Find(Of Button)("cmdRead1").PerformClick()
        Assert.Equal({1US}, _reads)
    End Sub

    <Fact>
    Public Sub ReadingOverAReadRowAsksFirst()
        _grid.CC(2) = "5"
        Dim answer As String = "Cancel"
        ' Each click raises one overwrite prompt: Cancel stops the read and OK lets it through.
        Using person As New Ui(Sub(box, name) If name = "Ok to overwrite this reading?" Then Ui.Press(box, answer))
            Find(Of Button)("cmdRead0").PerformClick()
            Assert.Empty(_reads)
            answer = "OK"
            Find(Of Button)("cmdRead0").PerformClick()
            Assert.Equal({0US}, _reads)
            Assert.Equal(2, person.Seen.Count)
        End Using
    End Sub

    <Fact>
    Public Sub DoubleClickOnCountsOverridesThem()
        _grid.CC(0) = "1000"
        _grid.CC(1) = "1200"
        ' Types 1500 into the Override Counts input box.
        Using person As New Ui(Sub(box, name) If name = "Override Counts" Then Ui.Type(box, "1500"))
            Ui.Raise(Find(Of TextBox)("txtCC1"), "OnDoubleClick")
        End Using
        Assert.Equal("1500", _grid.CC(1))
    End Sub

    <Fact>
    Public Sub OffsetViewShowsEachReadingLessRowZero()
        _grid.CC(0) = "1000"
        _grid.CC(1) = "1500"
        _grid.TC(0) = "21.50"
        _grid.TC(1) = "22.75"
        Dim offset As CheckBox = Find(Of CheckBox)("chkOffset")
        Ui.Raise(offset, "OnClick")
        Assert.False(Find(Of TextBox)("txtCC1").Visible)
        Dim shown As List(Of String) = _grid.Controls.Find("panel3", True).Single().Controls.OfType(Of Label)().Where(Function(l) l.Visible).Select(Function(l) l.Text).ToList()
        ' Row 1 less row 0: 1500 - 1000 = 500 counts and 22.75 - 21.50 = 1.25.
        Assert.Contains("500", shown)
        Assert.Contains("1.25", shown)
    End Sub

    <Fact>
    Public Sub WaitAndReadCountsDownTheSetTimeThenReads()
        _grid.AppliedLoad(3) = "50"
        Dim read As Button = Find(Of Button)("cmdRead3")
        Dim menu As ContextMenuStrip = read.ContextMenuStrip
        Using person As New Ui(Sub(box, name) If name = "LoadVUE-MFG" Then Ui.Type(box, "1"))
            ' Sets the wait to 1 second through the input box.
            menu.Items("mnuSetWaitTime").PerformClick()
        End Using
        ' A right click on the button, as the window system reports it.
        Dim rightClick As Message = Message.Create(read.Handle, &H7B, read.Handle, IntPtr.Zero)
        read.GetType().GetMethod("WndProc", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(read, {rightClick})
        ' Opening the menu refreshes its text to show the wait that was set.
        Assert.Equal("Wait 1 sec and Read", menu.Items("mnuWaitBeforeRead").Text)
        Dim started As Date = Now
        menu.Items("mnuWaitBeforeRead").PerformClick()
        Assert.Equal({3US}, _reads)
        ' The read comes after the wait, so at least 1 second passes.
        Assert.InRange((Now - started).TotalSeconds, 1, 5)
    End Sub
End Class
