Option Compare Text

Imports System.Management
Imports Microsoft.Win32

Module ModuleLvMain

    Public gLsDevices_ As clsLsDevices
    Public _gUseHighSpeed As Boolean

    'Application main entry point
    Public Sub Main()
        Application.EnableVisualStyles()

        frmSplash.ShowDialog()
        ' frmSplash sets gLsDevices_ during its scan; with zero devices Main returns and the
        ' application exits without the main form.
        If gLsDevices_.Count = 0 Then
            ' No devices found. Application aborting...
            Return
        Else
            ' The choice is saved as [Interface] Type. It is cleared before each window runs, so
            ' only the Verify and Run Cal buttons, which save the other window's type, open another.
            frmSelectInterface.ShowDialog()
            Do
                Select Case GetInterfaceType()
                    Case "USB Sensor-Cal"
                        ClearInterfaceType()
                        Application.Run(New frmCalibrateSensor)
                    Case "USB Sensor-Verify"
                        ClearInterfaceType()
                        Application.Run(New frmVerifyDigitalSensor)
                    Case Else
                        Exit Do
                End Select
            Loop
        End If
    End Sub 'Main

    Public Function GetInterfaceType() As String
        Dim pIniFile As New LvIniFile
        Dim strInterfaceType As String

        pIniFile.Section = "Interface"
        ' Returns an empty string when no Type entry exists under Interface.
        strInterfaceType = pIniFile.GetString("Type", "")
        pIniFile = Nothing

        Return strInterfaceType
    End Function

    Sub SetInterfaceType(ByVal interfaceType As String)
        Dim pIniFile As New LvIniFile

        pIniFile.Section = "Interface"
        pIniFile.WriteString("Type", interfaceType)
        pIniFile = Nothing
    End Sub

    Sub ClearInterfaceType()
        Dim pIniFile As New LvIniFile

        pIniFile.Section = "Interface"
        ' Same "None" value frmSelectInterface saves when closed without a choice.
        pIniFile.WriteString("Type", "None")
        pIniFile = Nothing
    End Sub

End Module
