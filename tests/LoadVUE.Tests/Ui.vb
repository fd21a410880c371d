Imports System.Collections.ObjectModel
Imports System.Reflection
Imports System.Windows.Forms
Imports Microsoft.VisualBasic.ApplicationServices

''' <summary>
''' Acts as the person at the screen: a timer on the test's thread hands each open window (message
''' boxes too) to the test's step while the program's own message loops run.
''' </summary>
Friend NotInheritable Class Ui
    Implements IDisposable

    ''' <summary>Each window met, in order: a form's class name, or a message box's text.</summary>
    Public ReadOnly Seen As New List(Of String)
    Private ReadOnly _timer As New Timer With {.Interval = 100}
    Private ReadOnly _known As New Dictionary(Of Form, Date)
    Private ReadOnly _acted As New List(Of Form)

    ''' <param name="stepFor">Called once for each window as it comes on top, with the name it is seen under.</param>
    ''' <param name="watch">Called on every tick with the window on top.</param>
    Public Sub New(ByVal stepFor As Action(Of Form, String), Optional ByVal watch As Action(Of Form) = Nothing)
        AddHandler _timer.Tick,
            Sub()
                Dim forms As List(Of Form) = Application.OpenForms.Cast(Of Form)().Where(Function(f) f.Visible).ToList()
                If forms.Count = 0 Then Return
                Dim top As Form = forms.Last()
                If watch IsNot Nothing Then watch(top)
                If Not _known.ContainsKey(top) Then
                    ' Seen now, acted on half a second later, once the window has settled.
                    _known.Add(top, Now)
                    Seen.Add(WindowName(top))
                ElseIf Not _acted.Contains(top) AndAlso (Now - _known(top)).TotalMilliseconds > 500 Then
                    _acted.Add(top)
                    Dim name As String = WindowName(top)
                    ' Acting outside the tick lets the timer go on ticking under a message box the step opens.
                    top.BeginInvoke(Sub() stepFor(top, name))
                End If
            End Sub
        _timer.Start()
    End Sub

    Private Shared Function WindowName(ByVal f As Form) As String
        Dim text As FieldInfo = f.GetType().GetField("msgbox_text", BindingFlags.Instance Or BindingFlags.NonPublic)
        Return If(text Is Nothing, f.GetType().Name, CStr(text.GetValue(f)))
    End Function

    ''' <summary>Presses a message box's button.</summary>
    Public Shared Sub Press(ByVal box As Form, ByVal button As String)
        box.Controls.OfType(Of Button)().First(Function(b) b.Text.Replace("&", "") = button).PerformClick()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        _timer.Dispose()
    End Sub

    ''' <summary>The program's own /UseEnum switch, as the README's start command passes it.</summary>
    Public Shared Sub UseEnumSwitch()
        GetType(ConsoleApplicationBase).GetProperty("InternalCommandLine", BindingFlags.Instance Or BindingFlags.NonPublic) _
            .SetValue(LoadVUE.My.MyProject.Application, New ReadOnlyCollection(Of String)({"/UseEnum"}), Nothing)
    End Sub

    ''' <summary>
    ''' As at start-up: no device list yet (the next clsLsDevices.Instance scans) and new default
    ''' instances of the dialogs that Main shows.
    ''' </summary>
    Public Shared Sub FreshStart()
        GetType(clsLsDevices).GetField("instance_", BindingFlags.Static Or BindingFlags.NonPublic).SetValue(Nothing, Nothing)
        LoadVUE.My.MyProject.Forms.frmSplash = Nothing
        LoadVUE.My.MyProject.Forms.frmSelectInterface = Nothing
    End Sub
End Class
