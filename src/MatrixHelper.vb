' Calcolo della matrice inversa usato dal dutching a profitto per esito (frmDutching risolve il
' sistema lineare delle puntate moltiplicando l'inversa per il vettore dei profitti voluti).
Public Class MatrixHelper

    ''' <summary>
    ''' Inversa di una matrice quadrata con il metodo di Gauss-Jordan e pivot parziale. La matrice
    ''' passata non viene modificata. Una matrice singolare solleva un'eccezione.
    ''' </summary>
    Public Shared Function Inverse(matrice As Double(,)) As Double(,)
        Dim n As Integer = matrice.GetLength(0)
        Dim a As Double(,) = CType(matrice.Clone(), Double(,))
        Dim inv(n - 1, n - 1) As Double
        For i As Integer = 0 To n - 1
            inv(i, i) = 1
        Next

        For col As Integer = 0 To n - 1
            ' riga con il valore assoluto più grande nella colonna
            Dim pivot As Integer = col
            For r As Integer = col + 1 To n - 1
                If Math.Abs(a(r, col)) > Math.Abs(a(pivot, col)) Then pivot = r
            Next
            If Math.Abs(a(pivot, col)) < 1.0E-12 Then Throw New InvalidOperationException("Matrice singolare")

            If pivot <> col Then
                For c As Integer = 0 To n - 1
                    Dim t As Double = a(col, c) : a(col, c) = a(pivot, c) : a(pivot, c) = t
                    t = inv(col, c) : inv(col, c) = inv(pivot, c) : inv(pivot, c) = t
                Next
            End If

            Dim d As Double = a(col, col)
            For c As Integer = 0 To n - 1
                a(col, c) /= d
                inv(col, c) /= d
            Next

            For r As Integer = 0 To n - 1
                If r <> col AndAlso a(r, col) <> 0 Then
                    Dim f As Double = a(r, col)
                    For c As Integer = 0 To n - 1
                        a(r, c) -= f * a(col, c)
                        inv(r, c) -= f * inv(col, c)
                    Next
                End If
            Next
        Next

        Return inv
    End Function

End Class
