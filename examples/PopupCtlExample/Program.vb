' Example: a window showing three sensors' readings in PopupCtl's MultiPopoutRows. WPF runs on
' Windows only; here the example builds but cannot run.
Module Program
    <STAThread>
    Sub Main()
        Dim rows As New MultiPopoutRows With {.NumSensorRows = 3}
        For i As Integer = 0 To 2
            rows.TypeDescription(i) = "Force"
            rows.SS1(i) = "SN000" & (i + 1)
            rows(i) = (125.5 * (i + 1)).ToString("0.00")
            rows.UnitString(i) = "lb"
        Next
        Dim app As New Application()
        app.Run(New Window With {.Title = "PopupCtl example", .Content = rows, .SizeToContent = SizeToContent.WidthAndHeight})
    End Sub
End Module
