''' <summary>
''' Shows one sensor's reading in a text box, its units in a label, and a label built from the type
''' description and the SS1 text. Setting either of those two rebuilds that label as type, colon,
''' SS1, so they can be set in any order. MyRowNo is only stored.
''' </summary>
Public Class SingleSensorPopupRow
    Private _ss1 As String
    Private _sensorType As String = "Force or Weight"

    Public Property SS1() As String
        Get
            Return _ss1
        End Get
        Set(ByVal value As String)
            _ss1 = value
            ' Before SensorTypeDescription is set, the default type is used, so an SS1 of "A"
            ' shows "Force or Weight:A".
            lblSs1.Content = _sensorType & ":" & _ss1
        End Set
    End Property

    Public Property SensorTypeDescription() As String
        Get
            Return _sensorType

        End Get
        Set(ByVal value As String)
            _sensorType = value
            lblSs1.Content = _sensorType & ":" & _ss1
        End Set
    End Property


    Public Property Reading() As String
        Get
            ' Leading and trailing spaces are dropped on read but kept in the text box.
            Return txtReading.Text.Trim
        End Get
        Set(ByVal value As String)
            txtReading.Text = value
        End Set
    End Property

    Public Property UnitString() As String
        Get
            Return lblUnits.Content.ToString

        End Get
        Set(ByVal value As String)
            lblUnits.Content = value.ToString
        End Set
    End Property

    Public Property MyRowNo() As Integer
        Get
            Return _myRowNo
        End Get
        Set(ByVal value As Integer)
            _myRowNo = value
            If _myRowNo Mod 2 = 1 Then

            End If
        End Set
    End Property

    Private _myRowNo As Integer = 0
End Class
