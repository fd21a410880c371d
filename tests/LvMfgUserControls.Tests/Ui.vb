Imports System.Reflection
Imports System.Windows.Forms

''' <summary>
''' Acts as the person at the screen: a timer on the test's thread hands each open window (message
''' and input boxes too) to the test's step while the program's own message loops run.
''' </summary>
Friend NotInheritable Class Ui
    Implements IDisposable

    ''' <summary>Each window met, in order: a form's class name, a message box's text or an input box's caption.</summary>
    Public ReadOnly Seen As New List(Of String)
    ''' <summary>The message and input boxes among them.</summary>
    Public ReadOnly Boxes As New List(Of String)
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
                    If IsBox(top) Then Boxes.Add(WindowName(top))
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
        ' A message box's text, an input box's caption, or a form's class.
        Dim text As FieldInfo = f.GetType().GetField("msgbox_text", BindingFlags.Instance Or BindingFlags.NonPublic)
        If text IsNot Nothing Then Return CStr(text.GetValue(f))
        Return If(f.GetType() Is GetType(Form), f.Text, f.GetType().Name)
    End Function

    Private Shared Function IsBox(ByVal f As Form) As Boolean
        Return f.GetType() Is GetType(Form) OrElse f.GetType().GetField("msgbox_text", BindingFlags.Instance Or BindingFlags.NonPublic) IsNot Nothing
    End Function

    ''' <summary>Presses a message box's button; other windows are left alone.</summary>
    Public Shared Sub Press(ByVal box As Form, ByVal button As String)
        If Not IsBox(box) Then Return
        box.Controls.OfType(Of Button)().First(Function(b) b.Text.Replace("&", "") = button).PerformClick()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        _timer.Dispose()
    End Sub

    ''' <summary>Types into an input box and presses OK.</summary>
    Public Shared Sub Type(ByVal box As Form, ByVal text As String)
        box.Controls.OfType(Of TextBox)().First().Text = text
        Press(box, "OK")
    End Sub

    ''' <summary>Calls a control's protected On... method, as the control does on the user's action.</summary>
    Public Shared Sub Raise(ByVal control As Object, ByVal onEvent As String)
        control.GetType().GetMethod(onEvent, BindingFlags.Instance Or BindingFlags.NonPublic, Nothing, {GetType(EventArgs)}, Nothing).Invoke(control, {EventArgs.Empty})
    End Sub
End Class
