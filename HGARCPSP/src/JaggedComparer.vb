Friend Class JaggedComparer
    Implements IComparer

    ''' <summary>
    ''' Sorts Integer arrays ascending by element 1; each needs at least two elements.
    ''' </summary>
    Public Function Compare(ByVal x As Object, ByVal y As Object) As Integer Implements IComparer.Compare
        Return DirectCast(x, Integer())(1).CompareTo(DirectCast(y, Integer())(1))
    End Function
End Class
