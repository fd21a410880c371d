' Defines the run-type and sensor-output enumerations, a shared current run type, and an output
' type kept per instance.
Option Compare Text

Public Class clsGlobals
    Public Enum Enum_RUN_TYPE As Integer
        Calibration = 1
        Verification
        Monitor
        Characterize
    End Enum

    Public Shared gCurrentRunType As Enum_RUN_TYPE = Enum_RUN_TYPE.Calibration
    Public gOutputType As Enum_SENSOR_OUTPUT = Enum_SENSOR_OUTPUT.Digital
    Public Enum Enum_SENSOR_OUTPUT As Integer
        Digital = 1
        Voltage
        DS2500
    End Enum

End Class
