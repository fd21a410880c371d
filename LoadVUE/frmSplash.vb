' Shows a splash window while the ports are scanned for devices, filling the shared device list
' that Main checks once this dialog returns. The scan starts from the first Activated event, so
' the form is already on screen. Each port and baud rate being tried is shown through a shared
' event handler. The user can retry until a device is found, or cancel, and then the form closes
' itself.
Option Compare Text

Public Class frmSplash

    Private Sub frmSplash_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
        ' Static keeps the flag across activations, so the scan runs only once even when the
        ' message boxes make the form activate again.
        Static blScanPorts As Boolean = True

        If blScanPorts Then
            blScanPorts = False
            ' Lets the form paint before the blocking scan starts.
            Application.DoEvents()

            ScanPorts()

            Me.Close()
        End If
    End Sub

    Private Sub frmSplash_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Text = String.Format("LoadVUE-MFG ({0})", System.Reflection.Assembly.GetExecutingAssembly().GetName().Version.ToString())
        lblProgress.Text = String.Empty
    End Sub


    Private Sub clsLsDevices_PortScanning(ByVal portName As String, ByVal baudrate As System.UInt32)
        lblProgress.Text = String.Format("Scanning {0}, Baud: {1}...", portName, baudrate.ToString())
        Application.DoEvents()
        ' The short pause keeps each progress line readable.
        System.Threading.Thread.Sleep(100)
    End Sub

    Private Sub ScanPorts()
        Dim msgResult As MsgBoxResult

        AddHandler clsLsDevices.PortScanning, AddressOf clsLsDevices_PortScanning
        gLsDevices_ = clsLsDevices.Instance
        Try
            Do
                If gLsDevices_.Count = 0 Then
                    msgResult = MsgBox("No loadcells or interfaces detected. Please check your device setup.", MsgBoxStyle.RetryCancel Or MsgBoxStyle.Critical)
                    If msgResult = MsgBoxResult.Retry Then
                        gLsDevices_.RefreshPortList()
                    Else
                        Exit Do
                    End If
                End If
            Loop While gLsDevices_.Count = 0
        Catch ex As Exception
            MsgBox("Fatal error encountered. Program aborting..." & vbNewLine & ex.Message)
        End Try
        ' Later rescans, such as Reconnect, run after this form has closed.
        RemoveHandler clsLsDevices.PortScanning, AddressOf clsLsDevices_PortScanning
    End Sub

End Class
