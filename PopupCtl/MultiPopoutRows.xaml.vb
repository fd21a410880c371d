''' <summary>
''' Keeps a grid of SingleSensorPopupRow controls and passes per-row text to them by index. Setting
''' NumSensorRows can only add rows: each new index gets a new RowDefinition and a row control in
''' column 0 of that grid row, numbered from the previous count. Each indexed setter checks the
''' index against the row-definition count and then casts the child at that position. The setters
''' therefore rely on the grid's children being these row controls, in the same order as the row
''' definitions.
''' </summary>
Public Class MultiPopoutRows
    Private _nRow As Integer = 1

    Public Property NumSensorRows() As Integer
        Get
            Return _nRow
        End Get
        Set(ByVal value As Integer)
            ' Shrinking is ignored: going from 1 to 3 adds rows numbered 1 and 2, and setting 2
            ' afterwards changes nothing.
            If value > _nRow Then
                Dim firstNewRow As Integer = _nRow
                _nRow = value
                For iRow As Integer = firstNewRow To _nRow - 1
                    gridSensors.RowDefinitions.Add(New RowDefinition)
                    Dim newSensorRow As New SingleSensorPopupRow()
                    newSensorRow.MyRowNo = iRow
                    ' The control goes in the grid row just appended, so its placement follows the
                    ' row-definition count, not iRow.
                    Grid.SetRow(newSensorRow, gridSensors.RowDefinitions.Count - 1)
                    Grid.SetColumn(newSensorRow, 0)
                    gridSensors.Children.Add(newSensorRow)
                Next
                _nRow = value
            End If
        End Set
    End Property

    Default Public WriteOnly Property Reading(ByVal index As Integer) As String
        Set(ByVal value As String)

            ' Out-of-range indexes are dropped silently; the check bounds by row definitions but
            ' the lookup is by child position.
            If gridSensors.RowDefinitions.Count > index Then
                DirectCast(gridSensors.Children(index), SingleSensorPopupRow).Reading = value
            End If
        End Set
    End Property

    Public WriteOnly Property UnitString(ByVal index As Integer) As String

        Set(ByVal value As String)

            If gridSensors.RowDefinitions.Count > index Then
                DirectCast(gridSensors.Children(index), SingleSensorPopupRow).UnitString = value
            End If
        End Set
    End Property

    Public WriteOnly Property SS1(ByVal index As Integer) As String

        Set(ByVal value As String)
            If gridSensors.RowDefinitions.Count > index Then

                DirectCast(gridSensors.Children(index), SingleSensorPopupRow).SS1 = value
            End If
        End Set

    End Property

    Public WriteOnly Property TypeDescription(ByVal index As Integer) As String

        Set(ByVal value As String)
            If gridSensors.RowDefinitions.Count > index Then

                DirectCast(gridSensors.Children(index), SingleSensorPopupRow).SensorTypeDescription = value
            End If
        End Set

    End Property


End Class
