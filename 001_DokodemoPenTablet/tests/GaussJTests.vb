''' <summary>
''' Checks MathGaussJordan.GaussJ, which the tests expect to work in place: on return b holds X with
''' A·X = B and a holds the inverse of A. The right side is built from a known X so the result can
''' be compared entry by entry, and a singular matrix must raise ArithmeticException.
''' </summary>
Public Class GaussJTests

    <Fact>
    Public Sub SolvesInPlaceWithARowSwap()
        ' The largest entry, 5, stands in row 0 and column 1, so the first pivot swaps rows.
        Dim original(,) As Double = {{1, 5, 2}, {2, 1, 1}, {3, 2, 1}}
        Dim x(,) As Double = {{1, 2}, {-1, 0}, {2, 1}}
        ' GaussJ overwrites a, so the inverse check below multiplies by the untouched original.
        Dim a(,) As Double = CType(original.Clone(), Double(,))
        Dim b(2, 1) As Double
        For i As Integer = 0 To 2
            For j As Integer = 0 To 1
                For k As Integer = 0 To 2
                    b(i, j) += original(i, k) * x(k, j)
                Next
            Next
        Next

        MathGaussJordan.GaussJ(a, b)

        For i As Integer = 0 To 2
            For j As Integer = 0 To 1
                Assert.Equal(x(i, j), b(i, j), 9)
            Next
            For j As Integer = 0 To 2
                Dim product As Double = 0
                For k As Integer = 0 To 2
                    product += original(i, k) * a(k, j)
                Next
                Assert.Equal(If(i = j, 1.0, 0.0), product, 9)
            Next
        Next
    End Sub

    <Fact>
    Public Sub SingularMatrixThrows()
        Dim a(,) As Double = {{1, 2}, {2, 4}}
        Dim b(,) As Double = {{1}, {2}}
        Assert.Throws(Of ArithmeticException)(Sub() MathGaussJordan.GaussJ(a, b))
    End Sub
End Class
