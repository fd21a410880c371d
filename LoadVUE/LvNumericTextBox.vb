Namespace Global.LvNumericTextBox

    ''' <summary>
    ''' A TextBox that takes only digits from the keyboard (editing keys such as Backspace pass).
    ''' </summary>
    Public Class LvNumericTextBox
        Inherits TextBox

        Protected Overrides Sub OnKeyPress(ByVal e As KeyPressEventArgs)
            If Not Char.IsDigit(e.KeyChar) AndAlso Not Char.IsControl(e.KeyChar) Then e.Handled = True
            MyBase.OnKeyPress(e)
        End Sub
    End Class

End Namespace
