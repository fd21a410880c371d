''' <summary>
''' A list item holding a value; a list or combo box shows its description.
''' </summary>
Public Class ValueDescriptionPair
    Private ReadOnly _value As Object
    Private ReadOnly _description As String

    Public Sub New(ByVal value As Object, ByVal description As String)
        _value = value
        _description = description
    End Sub

    Public ReadOnly Property Value() As Object
        Get
            Return _value
        End Get
    End Property

    Public Overrides Function ToString() As String
        Return _description
    End Function
End Class
