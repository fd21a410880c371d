''' <summary>
''' Load units and the strings ConvertLbIntoCurrentUnits and ConvertCurrentUnitsIntoLbs take.
''' </summary>
Public Class clsUnits
    Public Enum ENUM_UNITS
        POUNDS
        KILOGRAMS
        NEWTONS
    End Enum

    Public Shared Function GetUnitString(ByVal units As ENUM_UNITS) As String
        Select Case units
            Case ENUM_UNITS.KILOGRAMS
                Return "kg"
            Case ENUM_UNITS.NEWTONS
                Return "N"
            Case Else
                Return "lb"
        End Select
    End Function
End Class
