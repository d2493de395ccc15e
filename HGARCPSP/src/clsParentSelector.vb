Public Class clsParentSelector
    ''' <summary>
    ''' The randomType in which RandNum is drawn from, as RandomNumber does when randomType is not 1.
    ''' </summary>
    Public Enum eRandomization
        classical = 2
    End Enum

    ''' <summary>
    ''' The result lies in min..max inclusive in both modes.
    ''' </summary>
    Public Function RandomNumber(ByVal min, ByVal max)
        If randomType = 1 Then
            ' Erzeuge eine zufällige Ganzzahl zwischen "min" und "max"
            Dim FR As Single
            FR = Rnd()
            Return Int(min + ((max - min) + 1) * FR)
        Else
            If randInit Then RandNum = New System.Random()
            Return RandNum.Next(min, max + 1)
        End If
    End Function

    Public Function GeneratePairs(ByVal pi As Single, ByVal projList As List(Of KeyValuePair(Of Single, clsProject)), popmax As Integer) As Dictionary(Of Integer, clsProjectPair)
        Try

            ' Loop runs anz+1 times, e.g. pi 0.8 with popmax/divider 50 gives anz 39 and at most
            ' 40 pairs.
            Dim anz = CInt(pi * (popmax / divider) - 1)
            If randomType = 1 Then
                If randInit Then Randomize()
            End If
            ' Working copy, so removing used parents leaves projList untouched.
            Dim s As New System.Collections.Generic.HashSet(Of KeyValuePair(Of Single, clsProject))(projList)

            Dim paare As New Dictionary(Of Integer, clsProjectPair)

            For i As Long = 0 To anz
                Try
                    If (s.Count = 0) Then Exit For

                    Dim max As Integer = s.Count - 1
                    Dim a As clsProject
                    'wenn nur ein Eltern element bleibt clone mit diesem
                    'Erzeuge Paar mit Eltern i und einem zufällig gewähltem Partner
                    a = s.ElementAt(0).Value
                    Dim b As clsProject
                    Dim random As Integer

                    If max > 0 Then
                        ' Index 0 is the first parent, so the partner is drawn from index 1 on;
                        ' with a single parent left it pairs with itself.
                        random = RandomNumber(1, max)
                    Else
                        random = 0
                    End If
                    b = s.ElementAt(random).Value
                    Dim pair As New clsProjectPair
                    With pair
                        .mother = b.Clone(False, False)
                        .father = a.Clone(False, False)
                    End With
                    ' The partner is removed by index before the first element, because removing
                    ' the first would shift what index random points to.
                    paare.Add(i, pair)
                    'remove chosen partner from availableList
                    s.Remove(s(random))
                    'if there is more than one remove also the first parent
                    If (max > 0) Then s.Remove(s.First)
                Catch ex As Exception
                    ' Any failure ends pairing, and the pairs built so far are returned.
                    Exit For
                End Try
            Next
            Return paare
        Catch ex As Exception
            Throw
        End Try
    End Function
End Class
