' Lets the user choose calibration or verification and then closes itself. The choice is kept in a
' field and written to the ini file as the interface type on closing, and Main reads it to pick
' the window to run. Closing without pressing a button saves "None".
Option Compare Text

Public Class frmSelectInterface

    Dim interfaceType_ As String = "None"

    Private Sub frmSelectInterface_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' Runs on every close, including the Me.Close in each button handler, so the saved value
        ' is the last one chosen.
        SetInterfaceType(interfaceType_)
    End Sub

    Private Sub frmSelectInterface_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim asm As System.Reflection.Assembly = System.Reflection.Assembly.GetExecutingAssembly()
        Dim ver As Version = asm.GetName().Version()

        lblVersion.Text = String.Format("LoadVUE-MFG (Version: {0:0}.{1:0}.{2:0}.{3:0000})", ver.Major, ver.Minor, ver.Build, ver.Revision)
        ver = Nothing
    End Sub

    Private Sub cmdCalibrateDigital_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCalibrateDigital.Click
        interfaceType_ = "USB Sensor-Cal"
        Me.Close()
    End Sub

    Private Sub cmdVerifyDigital_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdVerifyDigital.Click
        interfaceType_ = "USB Sensor-Verify"
        Me.Close()
    End Sub
End Class
