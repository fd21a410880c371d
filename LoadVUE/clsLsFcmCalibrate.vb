''' <summary>
''' A device found by the port scan, of the type DetectFtdiWidgetType recognised.
''' </summary>
Public Class clsLsFcmCalibrate
    Inherits clsLsDevice

    Public Sub New(ByVal comPort As String, ByVal baudrate As UInteger, _
                   ByVal comPortType As Enum_LsDevice, ByVal vidpid As String)
        MyBase.New(comPort, baudrate, comPortType, vidpid)
    End Sub
End Class
