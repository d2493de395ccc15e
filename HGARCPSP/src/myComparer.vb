''' <summary>
''' Compares integer arrays by content: two arrays match only when their lengths agree and every
''' index holds the same value, so hashed collections can treat such arrays as equal keys.
''' </summary>
Friend Class myComparer
    Implements System.Collections.Generic.IEqualityComparer(Of Integer())
    Public Function Equals(x() As Integer, y() As Integer) As Boolean Implements System.Collections.Generic.IEqualityComparer(Of Integer()).Equals
        Try
            Dim IMax As Integer = x.Length - 1
            ' Checking length before the loop keeps y(i) within bounds; {1,2} against {1,2,3}
            ' returns False here.
            If y.Length <> x.Length Then Return False
            For i As Integer = 0 To IMax
                If x(i) <> y(i) Then
                    Return False
                End If
            Next
            Return True
        Catch ex As Exception
            Throw
        End Try
    End Function

    Public Function GetHashCode(obj() As Integer) As Integer Implements System.Collections.Generic.IEqualityComparer(Of Integer()).GetHashCode
        ' Every array gets the same hash, so hashed collections settle equality through Equals
        ' alone.
        Return 0
    End Function
End Class
