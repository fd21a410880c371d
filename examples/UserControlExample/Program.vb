' Example: a form hosting calibrateUserControl. Enter a load on a row and press Read: the example
' answers the Read_Click event with made-up counts for that load, as LoadVUE answers it with the
' sensor's counts.
Module Program
    Sub Main()
        Application.EnableVisualStyles()
        Dim form As New Form With {.Text = "calibrateUserControl example", .Width = 760, .Height = 420}
        Dim grid As New calibrateUserControl With {.Dock = DockStyle.Fill}
        grid.mode = calibrateUserControl.Enum_MODE.calibrateDigital
        grid.MaxCalibrationPoints = 6
        AddHandler grid.Read_Click,
            Sub(index As UShort, shiftKeyDown As Boolean)
                Dim load As Double = Val(grid.AppliedLoad(index))
                grid.CC(index) = (100000 + 42.5 * load).ToString("0")
                grid.CX(index) = (50000 + 3 * load).ToString("0")
                grid.CR(index) = (1000 - load / 10).ToString("0")
                grid.TC(index) = "21.50"
            End Sub
        form.Controls.Add(grid)
        Application.Run(form)
    End Sub
End Module
