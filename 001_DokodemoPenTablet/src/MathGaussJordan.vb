''' <summary>
''' Solves AX=B by Gauss-Jordan elimination with full pivoting, working in place on both arrays;
''' arrays are reference types, so the caller sees the changes even though they are passed ByVal.
''' Each pass picks the largest-magnitude entry among unused rows and columns, swaps its row onto
''' the diagonal, scales that row so the pivot becomes 1, and subtracts it from every other row of A
''' and B. indxr and indxc record each pass's row and column, so the column swaps can be undone at
''' the end, leaving A as its inverse and B as the solution. A must be square, and B must have the
''' same row count.
''' </summary>
Module MathGaussJordan
'Gauss-Jordan消去法で連立方程式を解く
'係数Aと定数Bを与えて、AX=Bを解く（結果はAとBに書き込まれる）

Private Const ERR_DSC_GaussJ_1 As String = "Singular Matrix-1 in GaussJ"
Private Const ERR_DSC_GaussJ_2 As String = "Singular Matrix-2 in GaussJ"

Public Sub GaussJ(ByVal A(,) As Double, ByVal B(,) As Double)

    Dim i As Integer, j As Integer, k As Integer, l As Integer, ll As Integer
    Dim icol As Integer, irow As Integer
    Dim big As Double
    Dim dum As Double, pivinv As Double

    Dim n As Integer = A.GetUpperBound(0)
    Dim m As Integer = B.GetUpperBound(1)
    Dim ipiv() As Integer = New Integer(n) {}
    Dim indxr() As Integer = New Integer(n) {}
    Dim indxc() As Integer = New Integer(n) {}

    For i = 0 To n ' 枢軸ループ

        '枢軸制御
        big = 0.0#
        '未使用の行のループ
        For j = 0 To n
            ' ipiv counts how often each column has served as pivot; a count above 1 is reported
            ' as a singular matrix.
            If ipiv(j) <> 1 Then

                '未使用の列のループ
                For k = 0 To n
                    If ipiv(k) = 0 Then 'k列が枢軸ではない場合
                        If Math.Abs(A(j, k)) >= big Then
                            big = Math.Abs(A(j, k))
                            irow = j
                            icol = k
                        End If

                    ElseIf ipiv(k) > 1 Then
                        Throw New ArithmeticException(ERR_DSC_GaussJ_1)
                    End If

                Next
            End If
        Next

        '枢軸が見つかったので、枢軸を交換

        ipiv(icol) += 1

        If irow <> icol Then
            ' icol行と irow行を交換
            For l = 0 To n
                dum = A(irow, l)
                A(irow, l) = A(icol, l)
                A(icol, l) = dum
            Next
            For l = 0 To m
                dum = B(irow, l)
                B(irow, l) = B(icol, l)
                B(icol, l) = dum
            Next

        End If

        '枢軸が選ばれたので、対角成分を１に規格化
        indxr(i) = irow
        indxc(i) = icol

        If A(icol, icol) = 0.0# Then Throw New ArithmeticException(ERR_DSC_GaussJ_2)

        pivinv = 1.0# / A(icol, icol)

        ' Setting the pivot to 1 before scaling leaves 1/pivot there, so the inverse builds up in
        ' the same storage.
        A(icol, icol) = 1.0#

        For l = 0 To n
            A(icol, l) = A(icol, l) * pivinv
        Next

        For l = 0 To m
            B(icol, l) = B(icol, l) * pivinv
        Next

        For ll = 0 To n

            '対角部分の列消去 枢軸行は除く
            If ll <> icol Then
                dum = A(ll, icol)
                A(ll, icol) = 0.0#

                For l = 0 To n

                    A(ll, l) = A(ll, l) - A(icol, l) * dum
                Next

                For l = 0 To m

                    B(ll, l) = B(ll, l) - B(icol, l) * dum
                Next
            End If
        Next
    Next


    '列の交換を戻す
    For i = n To 0 Step -1

        ' Passes are unwound in reverse order so that each column swap is undone correctly.
        If indxr(i) <> indxc(i) Then

            For j = 0 To n

                dum = A(j, indxr(i))

                A(j, indxr(i)) = A(j, indxc(i))


                A(j, indxc(i)) = dum
            Next
        End If

    Next

End Sub

End Module
