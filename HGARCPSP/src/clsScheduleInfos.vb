''' <summary>
''' Sets up per-resource scheduling state for a project, with one slot for each renewable resource
''' in the order the project's resource keys enumerate. The constructor must run first, because it
''' sizes the arrays that Init then fills by index. Init sets each resource's capacity and creates a
''' zeroed max-usage array. It fills the peak array either with zeros or with a copy of the
''' project's peak values, and, when the document flag is set, builds an occupancy grid that is also
''' placed in the caller's dictionary.
''' </summary>
Public Class clsScheduleInfos
    ''' <summary>
    ''' Holds the highest resource index, not the number of resources: three resources give 2, and
    ''' none gives -1.
    ''' </summary>
    Public count As Integer
    Public maxres() As Integer
    Public odiagram()()() As Integer
    Public actMaxResource()() As Integer
    Public actPeakResource()() As Integer
#Region "Init"
    Public Function Init(ByVal projinfo As clsProject, _
                         ByRef diagrams As Dictionary(Of String, Integer()()), _
                         Optional ByVal bTakeFromParent As Boolean = False) As Boolean
        Try
            Dim i As Integer
            Dim stamm As Integer
            ' Time-axis bound, for example MPMTime 10 gives 60, so each ReDim below yields 61
            ' slots (0 to 60).
            stamm = projinfo.MPMTime * 6

            i = 0
            For Each key As String In projinfo.RenewableResources.Keys
                'anzahl verfügbarer ressourcen für Operation i ressource vom typ key
                Dim rdiagram()() As Integer
                ' One row for each available unit of this resource, so a capacity of 3 gives 3
                ' rows.
                rdiagram = New Integer(projinfo.RenewableResources(key) - 1)() {}
                If myconst.document = True Then
                    For j As Integer = 0 To projinfo.RenewableResources(key) - 1
                        Dim myint() As Integer = New Integer(projinfo.MPMTime * 6) {}
                        rdiagram(j) = myint
                    Next
                End If

                Dim aRessource() As Integer
                Dim verbRessource() As Integer
                ReDim aRessource(stamm)
                ReDim verbRessource(stamm)
                Dim y As Integer = 0
                If bTakeFromParent = True Then
                    ' Copies the project's peak values for resource i starting at index 0; any
                    ' slots beyond them stay zero.
                    For Each value As Integer In projinfo.PeakResource(i)
                        verbRessource(y) = value
                        y = y + 1
                    Next
                End If

                actMaxResource(i) = aRessource
                actPeakResource(i) = verbRessource

                If myconst.document = True Then
                    ' Dictionary.Add throws on an existing key, so the caller's dictionary must
                    ' not already hold this resource name.
                    diagrams.Add(key, rdiagram)
                    odiagram(i) = rdiagram
                End If
                maxres(i) = projinfo.RenewableResources(key)
                i = i + 1
            Next
            Return True
        Catch ex As Exception
            Throw
        End Try

    End Function
#End Region

    Public Sub New(projinfo As clsProject)
        Try
            ' Count - 1 as the upper bound gives exactly Count slots.
            ReDim actPeakResource(projinfo.RenewableResources.Keys.Count - 1)
            ReDim actMaxResource(projinfo.RenewableResources.Keys.Count - 1)

            count = projinfo.RenewableResources.Keys.Count - 1

            ReDim maxres(count)
            ReDim odiagram(count)
        Catch ex As Exception
            Throw
        End Try

    End Sub
End Class
