''' <summary>
''' Builds the raw job table and turns its rows into the task objects the algorithm works on.
''' </summary>
Public Class clsDataStruc

    Public Function CreateDataSet() As DataSet
        Return New ActivityTask()
    End Function

    ''' <summary>
    ''' A small demo network in the row form FileToDataSet writes: source 1, sink 7, critical path
    ''' 1-4-6-7 with project length 7.
    ''' </summary>
    Public Sub FillDemoData(table As DataTable)
        ' key, duration, predecessors, successors, demands
        Dim jobs As String()() = {
            New String() {"1", "0", "", "2,3,4", "R1@0;R2@0;R3@0;R4@0"},
            New String() {"2", "3", "1", "5", "R1@2;R2@1;R3@0;R4@0"},
            New String() {"3", "2", "1", "5,6", "R1@1;R2@0;R3@2;R4@0"},
            New String() {"4", "4", "1", "6", "R1@2;R2@0;R3@0;R4@1"},
            New String() {"5", "2", "2,3", "7", "R1@0;R2@2;R3@1;R4@0"},
            New String() {"6", "3", "3,4", "7", "R1@1;R2@1;R3@0;R4@2"},
            New String() {"7", "0", "5,6", "", "R1@0;R2@0;R3@0;R4@0"}}
        For Each job In jobs
            table.Rows.Add(CLng(job(0)), "Task" & job(0), job(1), job(2), job(3), job(4))
        Next
    End Sub

    ''' <summary>
    ''' One task per raw row, keyed by task key in row order. A task without predecessors or
    ''' successors gets {0}; demands "R1@4;R2@0" go under the resource names R1, R2.
    ''' </summary>
    Public Function DataToObject(ds As DataSet) As Dictionary(Of Integer, clsTask)
        Dim tasks As New Dictionary(Of Integer, clsTask)
        For Each row As DataRow In ds.Tables("raw").Rows
            Dim task As New clsTask
            task.Key = CInt(row(COL_KEY))
            task.Name = CStr(row(COL_TASK))
            task.Duration = CInt(row(COL_DUR))
            task.Predecessors = ToKeys(CStr(row(COL_PRE)))
            task.Post = ToKeys(CStr(row(COL_POST)))
            task.RenewableResources = New Dictionary(Of String, Integer)
            For Each demand In CStr(row("renewableRes")).Split(";"c)
                Dim part As String() = demand.Split("@"c)
                task.RenewableResources.Add(part(0), CInt(part(1)))
            Next
            tasks.Add(task.Key, task)
        Next
        ' Every transitive predecessor, for the peak crossover.
        For Each task In tasks.Values
            task.AggregatedPredecessors = New HashSet(Of Integer)
            Dim open As New Stack(Of Integer)(task.Predecessors)
            While open.Count > 0
                Dim pre As Integer = open.Pop()
                If pre <> 0 AndAlso task.AggregatedPredecessors.Add(pre) Then
                    For Each prepre In tasks(pre).Predecessors
                        open.Push(prepre)
                    Next
                End If
            End While
        Next
        Return tasks
    End Function

    Private Function ToKeys(list As String) As HashSet(Of Integer)
        If list = "" Then Return New HashSet(Of Integer) From {0}
        Return New HashSet(Of Integer)(list.Split(","c).Select(Function(key) CInt(key)))
    End Function
End Class
