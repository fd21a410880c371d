Imports MathNet.Numerics
Imports MathNet.Numerics.LinearAlgebra

Public Class LvQuadraticFit
  Inherits LvPolyFit

  'going to use a matrix product to fit this data
  'just use the normal LSE fit

  Public Sub New(ByVal x() As Double, ByVal y() As Double, ByVal sensorCapacity As Double)
    MyBase.New(x, y, sensorCapacity)
    _order = 2
  End Sub
  Public Sub New(ByVal x As List(Of Double), ByVal y As List(Of Double), ByVal sensorCapacity As Double)
    MyBase.New(x, y, sensorCapacity)
    _order = 2
  End Sub

  Public Overrides Sub Fit()

    ' There are two power columns plus a constant column, so each row reads [x², x, 1].
    Dim nMatrixColumns As UShort = 2
    Dim tpoly As Polynomial
    Dim vect(nMatrixColumns - 1) As Double
    Dim nElements As UShort = _x.Length
    Dim vectY(nElements - 1) As Double, vectX(nElements - 1) As Double


    'get the x and y data into the vectors
    For i As UShort = 0 To vectY.Length - 1
      vectX(i) = _x(i)
      vectY(i) = _y(i)

    Next

    'now build the vector object
    Dim mtrxData()() As Double = Matrix.CreateMatrixData(nElements, nMatrixColumns + 1)

    'go throug each row of the dense matrix
    For row As UShort = 0 To nElements - 1
      'make the last element in the row a 1
      mtrxData(row)(nMatrixColumns) = 1.0
      'now fill the rest of the row
      For col As Short = nMatrixColumns - 1 To 0 Step -1
        'do the exponential
        mtrxData(row)(col) = mtrxData(row)(col + 1) * vectX(row)
      Next
    Next

    ' Each column is the one to its right times x, so x = 3 gives the row [9, 3, 1].
    Try
      'return the k scaler components from a 1 x n vector
      Dim mtrxy As New Matrix(vectY, vectY.Length)
      Dim mtrxCoeff As New Matrix(mtrxData)
      Dim mtrxResult As Matrix

      ' With more rows than columns the solve gives the least-squares coefficients.
      mtrxResult = mtrxCoeff.Solve(mtrxy)


      vect = mtrxResult.GetColumnVector(0)

      ' The solution comes out highest power first, as [a, b, c] for a·x² + b·x + c.
      Array.Reverse(vect) 'so the first element belongs to x^0
      tpoly = New Polynomial(vect)

      For i As Short = tpoly.Order To 0 Step -1
        ' _k(i) holds the coefficient of x^i.
        _k(i) = tpoly(i)
      Next

      'just set the flags
      _isFitted = True   'at end of fitting

    Catch ex As Exception
      ' Any failure, such as fewer than three distinct x values, leaves the fit unfitted without a
      ' message.
      _isFitted = False
    End Try
  End Sub

  Public Overrides ReadOnly Property FitMethod() As LvCurveFit.Enum_FIT_TYPE
    Get
      Return LvCurveFit.Enum_FIT_TYPE.Quadratic
    End Get
  End Property
End Class
