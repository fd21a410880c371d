' Stand-in for the members of System.IO.Ports.SerialPort that Mono lacks: setting DiscardNull and
' ReceivedBytesThreshold throws NotImplementedException there. This class sits in the global
' namespace, so the program's New SerialPort / As SerialPort take it ahead of Imports System.IO.Ports.
' DiscardNull keeps its meaning: NUL characters are dropped from what ReadTo and ReadExisting return.
' ReceivedBytesThreshold is kept; Mono never raises DataReceived, so nothing reads it.

Public Class SerialPort
    Inherits System.IO.Ports.SerialPort

    Private _discardNull As Boolean
    Private _receivedBytesThreshold As Integer = 1

    Public Sub New()
        MyBase.New()
    End Sub

    Public Sub New(ByVal portName As String, ByVal baudRate As Integer, ByVal parity As System.IO.Ports.Parity, ByVal dataBits As Integer, ByVal stopBits As System.IO.Ports.StopBits)
        MyBase.New(portName, baudRate, parity, dataBits, stopBits)
    End Sub

    Public Shadows Property DiscardNull() As Boolean
        Get
            Return _discardNull
        End Get
        Set(ByVal value As Boolean)
            _discardNull = value
        End Set
    End Property

    Public Shadows Property ReceivedBytesThreshold() As Integer
        Get
            Return _receivedBytesThreshold
        End Get
        Set(ByVal value As Integer)
            _receivedBytesThreshold = value
        End Set
    End Property

    Public Shadows Function ReadTo(ByVal value As String) As String
        Return DropNulls(MyBase.ReadTo(value))
    End Function

    Public Shadows Function ReadExisting() As String
        Return DropNulls(MyBase.ReadExisting())
    End Function

    Private Function DropNulls(ByVal text As String) As String
        If _discardNull Then Return text.Replace(ChrW(0), String.Empty)
        Return text
    End Function
End Class
