''' <summary>
''' Computes critical-path times for tasks keyed by integer, where predecessor 0 stands for the
''' project start. AnalyseTasks runs the forward pass: it takes tasks whose predecessors are done,
''' sets their earliest times, removes them from the shared working dictionary and recurses on them.
''' When working empties, Rueck runs the backward pass once from the last task placed, setting
''' latest times and float and filling the project's critical path.
''' </summary>
Public Class MpmAnalyzer

    ''' <summary>
    ''' Set after the first backward pass and never cleared, so each analyser runs Rueck only once.
    ''' </summary>
    Private ProjectCalculated As Boolean
    ''' <summary>
    ''' Set by Rueck to the end task's EarliestFinish and used as the starting bound for latest
    ''' finishes.
    ''' </summary>
    Friend ProjectLength As Integer


#Region "MPM Zeiten ohne Ressourcen"

    ''' <summary>
    ''' Arbeitet rekursiv eine Liste von Vorgänge ab
    ''' </summary>
    Public Function AnalyseTasks(ByRef working As Dictionary(Of Integer, clsTask), ByRef ht As Dictionary(Of Integer, clsTask), parent As Integer, ByRef projectInfo As clsProject)
        Try
            While working.Count > 0
                Dim children As Dictionary(Of Integer, clsTask) = GetTaskByParent(ht, parent, working)
                ' Nothing is ready under this parent; the caller sees False and does not start the
                ' backward pass.
                If children.Count = 0 Then Return False
                For Each ctask As clsTask In children.Values
                    Dim task = ht(ctask.Key)
                    task.EarliestStart = If(parent = 0, 0, GetMaxValue(working, ht, task, projectInfo))
                    task.EarliestFinish = task.EarliestStart + task.Duration
                    ' Removing the task marks it as computed, so GetTaskByParent can release its
                    ' successors.
                    If (working.ContainsKey(task.Key)) Then working.Remove(task.Key)

                Next

                For Each ctask As clsTask In children.Values
                    Dim task = ht(ctask.Key)
                    ' True only when working is empty, so the backward pass starts from the task
                    ' whose subtree took the last entries.
                    If AnalyseTasks(working, ht, task.Key, projectInfo) Then
                        If ProjectCalculated = False Then
                            Rueck(task, ht, projectInfo)
                            ProjectCalculated = True
                        End If
                    End If
                Next
            End While
            Return True
        Catch ex As Exception
            Throw
        End Try

    End Function
    Private Function Rueck(acttask As clsTask, ByRef ht As Dictionary(Of Integer, clsTask), ByRef projInfo As clsProject) As Boolean
        Try
            For Each parent In acttask.Predecessors
                Dim res As Integer = Me.ProjectLength
                ' A task with no successors, or whose first successor is 0, counts as the end task
                ' and defines ProjectLength.
                If (acttask.Post.Count > 0 AndAlso acttask.Post(0) <> 0) Then

                    For Each child In acttask.Post

                        Dim task As clsTask = ht(child)
                        ' Needs each successor's LatestStart to be set already; e.g. successors
                        ' starting at 10 and 7 give LatestFinish 7.
                        res = Math.Min(res, task.LatestStart)

                    Next
                Else
                    res = acttask.EarliestFinish
                    ProjectLength = res

                End If

                acttask.LatestFinish = res
                acttask.LatestStart = res - acttask.Duration
                ' Float as latest minus earliest finish; e.g. LatestFinish 7, EarliestFinish 5,
                ' duration 3 gives LatestStart 4 and float 2.
                acttask.Puffer = res - acttask.EarliestFinish


                'Part of Critical Path
                If (acttask.Puffer = 0) Then
                    If Not projInfo.CriticalPath.Contains(acttask.Key) Then
                        projInfo.CriticalPath.Add(acttask.Key)
                    End If

                End If
                'Crawling Up the Hierarchy; predecessor 0 is the project start and has no task.
                If parent <> 0 Then Rueck(ht(parent), ht, projInfo)

            Next
            Return True
        Catch ex As Exception
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Führt Vorwärtsrechnung aus,um die frühestmöglichen Starttermine zu ermitteln
    ''' </summary>
    Private Function GetMaxValue(ByRef working As Dictionary(Of Integer, clsTask), ByRef ht As Dictionary(Of Integer, clsTask), task As clsTask, ByRef projInfo As clsProject)
        Try
            Dim max As Integer = 0
            For Each ctask As Integer In task.Predecessors
                Dim temptask = ht(ctask)
                ' An EarliestFinish of 0 with a positive duration means the predecessor has not
                ' been computed yet, so its own predecessors are analysed first.
                If temptask.EarliestFinish = 0 AndAlso temptask.Duration > 0 Then
                    For Each ptask As Integer In temptask.Predecessors

                        AnalyseTasks(working, ht, ptask, projInfo)
                    Next

                End If
                ' The latest predecessor finish wins; e.g. finishes 4 and 9 give EarliestStart 9.
                max = Math.Max(max, temptask.EarliestFinish)
            Next
            Return max
        Catch ex As Exception
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Gibt Aktivitätenliste zurück
    ''' </summary>
    Private Function GetTaskByParent(list As Dictionary(Of Integer, clsTask), parent As Integer, working As Dictionary(Of Integer, clsTask)) As Dictionary(Of Integer, clsTask)
        Try
            Dim R As New Dictionary(Of Integer, clsTask)
            For Each task As clsTask In list.Values
                For Each pre As Integer In task.Predecessors
                    ' Only tasks that list this parent as a predecessor are candidates.
                    If (pre = parent) Then
                        Dim isOk As Boolean = True
                        For Each newpre As Integer In task.Predecessors
                            If (newpre <> 0) Then
                                Dim pretask As clsTask = list(newpre)
                                ' A predecessor still in working is not yet computed, whatever
                                ' its duration.
                                If working.ContainsKey(pretask.Key) Then
                                    isOk = False
                                    Exit For
                                End If
                            End If
                        Next
                        If Not isOk Then Exit For
                        ' A task is returned only while it is still in working, so tasks that are
                        ' already done are not returned again.
                        If working.ContainsKey(task.Key) Then R.Add(task.Key, task)
                        Exit For
                    End If
                Next
            Next
            Return R
        Catch ex As Exception
            Throw
        End Try
    End Function
#End Region

End Class
