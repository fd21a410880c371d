Option Compare Text

Imports System.Management
Imports LvMfgUserControls
Imports LvCurveFitLib
Imports LvNumericTextBox

''' <summary>
''' Base class for a communication port on the current machine
''' </summary>
''' <remarks></remarks>
Public MustInherit Class clsLsDevice
    Private portName_ As String     'eg, COM12
    Private comPortType_ As Enum_LsDevice  'There are several types that we currently support

    Private sVidPid_ As String
    Private firmwareVersion_ As String
    Private baudRate_ As UInteger

#Region "Properties"
    ReadOnly Property PortName() As String
        Get
            Return portName_
        End Get
    End Property
    ReadOnly Property ComPortType() As Enum_LsDevice
        Get
            Return comPortType_
        End Get
    End Property

    ReadOnly Property BaudRate() As UInteger
        Get
            Return baudRate_
        End Get
    End Property
#End Region

#Region "Constructor"
    ''' <summary>
    ''' Stores the values as given. Nothing is checked or opened here.
    ''' </summary>
    Public Sub New(ByVal comPort As String, ByVal baudrate As UInteger, _
                   ByVal comPortType As Enum_LsDevice, ByVal vidpid As String)
        portName_ = comPort
        comPortType_ = comPortType
        sVidPid_ = vidpid
        baudRate_ = baudrate
    End Sub
    Public Enum Enum_LsDevice As Integer
        ''' <summary>
        ''' Unknown is 0, the default, so a type that is never set reads as Unknown.
        ''' </summary>
        Unknown     'Don't recognize this port, ignore it
        iLoad       'This is an iLoad, or new USB Industrial
        FCM         'This is a Loadsensor Comm Module
        DS3000
        DS2500
        DQ4000
    End Enum
#End Region

End Class
