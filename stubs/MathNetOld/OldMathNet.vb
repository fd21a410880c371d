' Stand-in for the old Math.NET Numerics API (non-generic Matrix, Polynomial, Interpolation) that
' the curve fits call. It offers only the members they use and hands the work on to the
' MathNet.Numerics package (QR least squares, natural cubic spline, linear spline).

Namespace MathNet.Numerics.LinearAlgebra

    ''' <summary>A dense matrix of doubles.</summary>
    Public Class Matrix
        Private ReadOnly _m As Global.MathNet.Numerics.LinearAlgebra.Matrix(Of Double)

        Private Sub New(ByVal m As Global.MathNet.Numerics.LinearAlgebra.Matrix(Of Double))
            _m = m
        End Sub

        ''' <summary>Rows given as jagged arrays.</summary>
        Public Sub New(ByVal data()() As Double)
            Me.New(Global.MathNet.Numerics.LinearAlgebra.Matrix(Of Double).Build.DenseOfRowArrays(data))
        End Sub

        ''' <summary>Column-packed values with the given number of rows.</summary>
        Public Sub New(ByVal columnPacked() As Double, ByVal rows As Integer)
            Me.New(Global.MathNet.Numerics.LinearAlgebra.Matrix(Of Double).Build.Dense(rows, columnPacked.Length \ rows, columnPacked))
        End Sub

        Public Shared Function CreateMatrixData(ByVal rows As Integer, ByVal columns As Integer) As Double()()
            Dim data(rows - 1)() As Double
            For i As Integer = 0 To rows - 1
                data(i) = New Double(columns - 1) {}
            Next
            Return data
        End Function

        ''' <summary>Solves this * X = b; least squares (QR) when there are more rows than columns.</summary>
        Public Function Solve(ByVal b As Matrix) As Matrix
            If _m.RowCount < _m.ColumnCount Then Throw New ArgumentException("Matrix has fewer rows than columns.")
            Dim qr = _m.QR()
            If Not qr.IsFullRank Then Throw New InvalidOperationException("Matrix is rank deficient.")
            Return New Matrix(qr.Solve(b._m))
        End Function

        Public Function GetColumnVector(ByVal column As Integer) As Double()
            Return _m.Column(column).ToArray()
        End Function
    End Class

End Namespace

Namespace MathNet.Numerics

    ''' <summary>Polynomial with coefficients indexed by power.</summary>
    Public Class Polynomial
        Private ReadOnly _coefficients() As Double

        Public Sub New(ByVal coefficients() As Double)
            _coefficients = CType(coefficients.Clone(), Double())
        End Sub

        Public ReadOnly Property Order As Integer
            Get
                Return _coefficients.Length - 1
            End Get
        End Property

        Default Public ReadOnly Property Item(ByVal power As Integer) As Double
            Get
                Return _coefficients(power)
            End Get
        End Property
    End Class

End Namespace

Namespace MathNet.Numerics.Interpolation

    Public Interface IInterpolationMethod
        Function Interpolate(ByVal t As Double) As Double
    End Interface

    Public NotInheritable Class Interpolation
        Private Sub New()
        End Sub

        Public Shared Function CreateNaturalCubicSpline(ByVal points As IList(Of Double), ByVal values As IList(Of Double)) As IInterpolationMethod
            Return New Method(Global.MathNet.Numerics.Interpolation.CubicSpline.InterpolateNatural(points, values))
        End Function

        Public Shared Function CreateLinearSpline(ByVal points As IList(Of Double), ByVal values As IList(Of Double)) As IInterpolationMethod
            Return New Method(Global.MathNet.Numerics.Interpolation.LinearSpline.Interpolate(points, values))
        End Function

        Private Class Method
            Implements IInterpolationMethod
            Private ReadOnly _i As Global.MathNet.Numerics.Interpolation.IInterpolation

            Public Sub New(ByVal i As Global.MathNet.Numerics.Interpolation.IInterpolation)
                _i = i
            End Sub

            Public Function Interpolate(ByVal t As Double) As Double Implements IInterpolationMethod.Interpolate
                Return _i.Interpolate(t)
            End Function
        End Class
    End Class

End Namespace
