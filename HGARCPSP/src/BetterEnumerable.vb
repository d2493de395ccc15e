Public NotInheritable Class BetterEnumerable
    Private Sub New()
    End Sub

    ''' <summary>
    ''' Example: (0, 10, 3) gives 0, 3, 6, 9. A step of zero or less yields at most fromInclusive.
    ''' </summary>
    Public Shared Function SteppedRange(ByVal fromInclusive As Integer, ByVal toExclusive As Integer, ByVal [step] As Integer) As IEnumerable(Of Integer)
        Dim result As New List(Of Integer)
        ' Long keeps i + step from overflowing near Integer.MaxValue.
        Dim i As Long = fromInclusive
        While i < toExclusive
            result.Add(CInt(i))
            If [step] <= 0 Then Exit While
            i += [step]
        End While
        Return result
    End Function
End Class
