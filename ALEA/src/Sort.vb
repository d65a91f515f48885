''' <summary>
''' Index and rank tables of 1-based arrays: element 0 is unused and n is the upper bound.
''' </summary>
Module Sort

    ''' <summary>
    ''' Fills r(1..n) with the indices of x in ascending order, so that x(r(1)) &lt;= ... &lt;= x(r(n)).
    ''' </summary>
    Public Sub indexx(ByVal x() As Double, ByRef r() As Integer)
        Dim n As Integer = x.GetUpperBound(0)
        Dim keys(n) As Double
        ReDim r(n)
        For i As Integer = 1 To n
            keys(i) = x(i)
            r(i) = i
        Next
        Array.Sort(keys, r, 1, n)
    End Sub

    ''' <summary>
    ''' Fills tp(1..n) with the rank of each element from the index table r: tp(r(j)) = j.
    ''' </summary>
    Public Sub rank(ByVal r() As Integer, ByRef tp() As Integer)
        Dim n As Integer = r.GetUpperBound(0)
        ReDim tp(n)
        For j As Integer = 1 To n
            tp(r(j)) = j
        Next
    End Sub

End Module
