Imports System.IO
Imports Xunit

''' <summary>
''' Reading instances, the MPM analysis, and the rules the schedule search rests on.
''' </summary>
Public Class DataTests

    ''' <summary>
    ''' Reads the first J30 instance with the PSPLIB reader and checks the raw table, the rebuilt
    ''' predecessor lists and the project totals, then checks the message thrown when the file path
    ''' does not exist.
    ''' </summary>
    <Fact>
    Public Sub FileToDataSet_ReadsTheSmLayout_AndThrowsForAMissingFile()
        Dim proj As clsProject = Nothing
        Dim sm = Path.Combine(AppDir, "INPUT", "J30", "j301_1.sm")
        ' proj starts as Nothing and is given its value by the reader through its parameter, which
        ' is why the later asserts can read Jobs and MPMTime from it.
        Dim ts = New clsPSPLIB().FileToDataSet(sm, proj, clsPSPLIB.eJType.Jobs30)
        ' The reader is closed: the file opens exclusively.
        File.Open(sm, FileMode.Open, FileAccess.ReadWrite, FileShare.None).Dispose()

        ' 32 rows are the 30 jobs plus the start job 1, which has no predecessors, and the end job
        ' 32, which has no successors.
        Assert.Equal(32, ts.raw.Rows.Count)
        Assert.Equal("2,3,4,5,6,7,15,16", ts.raw.FindBykey(1).post)
        Assert.Equal("", ts.raw.FindBykey(1).pre)
        Dim job12 = ts.raw.FindBykey(12)
        ' Predecessors are rebuilt from the successor lists of jobs 3 and 11.
        Assert.Equal({"3,11", "13,25,30", "5", "R1@6;R2@2;R3@7;R4@4"}, {job12.pre, job12.post, job12.dur, job12.renewableRes})
        Assert.Equal("", ts.raw.FindBykey(32).post)
        Assert.Equal({30, 53}, {proj.Jobs, proj.MPMTime})
        ' Values is compared as a sequence, so the capacities must come out in R1 to R4 order.
        Assert.Equal({11, 15, 16, 10}, proj.RenewableResources.Values)

        ' Assert.Throws needs the exact type, so the reader must throw a plain Exception and not a
        ' subclass.
        Dim ex = Assert.Throws(Of Exception)(Sub() Call New clsPSPLIB().FileToDataSet("missing.sm", proj, clsPSPLIB.eJType.Jobs30))
        Assert.Equal("File missing.sm not found!", ex.Message)
    End Sub

    <Fact>
    Public Sub Mpm_GivesTimesCriticalPathAndLength_OfTheDemoNetwork()
        Dim tasks = DemoTasks()
        Dim proj As New clsProject
        Dim mpm As New MpmAnalyzer
        ' The copy and the original are passed together, with 0 as the start key.
        mpm.AnalyseTasks(New Dictionary(Of Integer, clsTask)(tasks), tasks, 0, proj)

        Assert.Equal({0, 0, 0, 0, 3, 4, 7}, tasks.Values.Select(Function(t) t.EarliestStart))
        ' The slack is latest minus earliest start: 0, 2, 2, 0, 2, 0, 0. Only tasks 1, 4, 6 and 7
        ' have none, which gives the critical path asserted next.
        Assert.Equal({0, 2, 2, 0, 5, 4, 7}, tasks.Values.Select(Function(t) t.LatestStart))
        ' The start task, whose only predecessor is 0, is on the critical path too.
        Assert.True(proj.CriticalPath.SetEquals({"1", "4", "6", "7"}))
        Assert.Equal(7, mpm.ProjectLength)
        ' The end task collects every other task through the chain of its predecessors, not just
        ' its direct ones.
        Assert.Equal({1, 2, 3, 4, 5, 6}, tasks(7).AggregatedPredecessors.OrderBy(Function(k) k))
        Assert.Equal({0}, tasks(1).Predecessors)
        ' 0 in a predecessor or successor list stands for none.
        Assert.Equal({0}, tasks(7).Post)

        Assert.True(New clsTaskLib().CalcDemoTask())
    End Sub

    <Fact>
    Public Sub Mpm_WaitsForAMilestoneAtTheEndOfTheLongerChain()
        ' 1 - 2 (1) - 5 (2) - 6 and 1 - 3 (5) - 4 (milestone) - 5.
        Dim struc As New clsDataStruc
        Dim ds = struc.CreateDataSet()
        ' Each entry is key;duration;predecessors;successors.
        For Each job In {"1;0;;2,3", "2;1;1;5", "3;5;1;4", "4;0;3;5", "5;2;2,4;6", "6;0;5;"}
            Dim f = job.Split(";"c)
            ds.Tables("raw").Rows.Add(CLng(f(0)), "Task" & f(0), f(1), f(2), f(3), "R1@0;R2@0;R3@0;R4@0")
        Next
        Dim tasks = struc.DataToObject(ds)
        Dim proj As New clsProject
        Dim mpm As New MpmAnalyzer
        mpm.AnalyseTasks(New Dictionary(Of Integer, clsTask)(tasks), tasks, 0, proj)

        ' Task 3 ends at 0 + 5 = 5, so milestone 4 starts at 5, and task 5 waits for it even
        ' though task 2 ends at 1. End task 6 then starts at 5 + 2 = 7.
        Assert.Equal({0, 0, 0, 5, 5, 7}, tasks.Values.Select(Function(t) t.EarliestStart))
        Assert.Equal(7, mpm.ProjectLength)
        ' Task 2 may start as late as 5 - 1 = 4, so it has slack and stays off the path.
        Assert.True(proj.CriticalPath.SetEquals({"1", "3", "4", "5", "6"}))
    End Sub

    <Fact>
    Public Sub Sampling_WeighsEachCandidateByItsRegretPlusEpsilon()
        Config_Valls_Default()
        ' A fixed seed keeps the sampled list the same on every run.
        RandNum = New Random(1)
        Dim proj = DemoProject()
        Dim list = New clsRegretCalc().CalcRegretBiasedRandomSampling_Hartmann(proj, 1, 1, clsRegretCalc.ePrioRule.SEZ)

        ' The sampled list is a permutation of all seven task keys.
        Assert.Equal({1, 2, 3, 4, 5, 6, 7}, list.OrderBy(Function(k) k))
        ' Weight (regret + epsilon) ^ alpha, with epsilon 1 and alpha 1.
        Assert.All(proj.TasksA.Skip(2), Sub(t) Assert.Equal(t.RegretValue1 + 1, t.RegretValue2))
    End Sub

    <Fact>
    Public Sub Validation_PassesAFeasibleSchedule_AndThrowsForABrokenOne()
        Dim proj = DemoProject()
        Dim tasks = proj.TasksA
        ' The fitness equals the MPM length of the demo network.
        proj.Fitness = 7
        For Each task In tasks
            ' Each task is placed at its MPM earliest start.
            task.PlanedAt = {0, 0, 0, 0, 3, 4, 7}(task.Key - 1)
        Next
        Assert.True(SuccessorValidation(proj))
        Assert.True(ResourceValidation(proj))
        ' A reset copy starts every task unplanned.
        Assert.All(proj.Clone().TasksA, Sub(t) Assert.Equal(0, t.PlanedAt))

        ' Starting task 5 at 2 puts it before its predecessor, task 2, has finished.
        tasks(5).PlanedAt = 2
        Assert.Equal("invalid schedule: Task 2 Post 5", Assert.Throws(Of Exception)(Sub() SuccessorValidation(proj)).Message)
        tasks(5).PlanedAt = 3
        ' Task 5 is set back first, so that only the negative start of task 1 is reported.
        tasks(1).PlanedAt = -1
        Assert.Equal("invalid schedule: Task 1 planed negative", Assert.Throws(Of Exception)(Sub() SuccessorValidation(proj)).Message)
        ' Lowering R1 to 4 leaves less than the demand at time 0.
        proj.RenewableResources("R1") = 4
        Assert.Equal("invalid schedule: RES R1 t 0", Assert.Throws(Of Exception)(Sub() ResourceValidation(proj)).Message)
    End Sub

    <Fact>
    Public Sub CloneList_AdmitsAnActivityListOnce_UntilItLeavesThePopulation()
        Dim seen As New HashSet(Of Integer)
        Dim al As New HashSet(Of Integer) From {3, 1, 2}
        ' True admits a list the set has not seen yet.
        Assert.True(IsClone(seen, al))
        Assert.False(IsClone(seen, New HashSet(Of Integer) From {3, 1, 2}))
        ' The same keys in another insertion order count as a different activity list.
        Assert.True(IsClone(seen, New HashSet(Of Integer) From {1, 2, 3}))
        UpdateCloneList(seen, al)
        Assert.True(IsClone(seen, al))
    End Sub

    <Fact>
    Public Sub Maths_StandardDeviationDividesByNMinusOne()
        ' The mean is 3 and the squared deviations sum to 2. Dividing by n - 1 = 1 gives variance
        ' 2; dividing by n would give 1.
        Assert.Equal(Math.Sqrt(2), Maths.StandardDeviation(New Double() {2, 4}), 10)
    End Sub

    Private Function DemoTasks() As Dictionary(Of Integer, clsTask)
        Dim struc As New clsDataStruc
        Dim ds = struc.CreateDataSet()
        struc.FillDemoData(ds.Tables("raw"))
        Return struc.DataToObject(ds)
    End Function

    ''' <summary>
    ''' The demo network set up as _Calc sets up an instance: MPM values kept, and the start task
    ''' twice, so that TasksA(key) is the task with that key.
    ''' </summary>
    Private Function DemoProject() As clsProject
        Dim tasks = DemoTasks()
        Dim proj As New clsProject
        Call New MpmAnalyzer().AnalyseTasks(New Dictionary(Of Integer, clsTask)(tasks), tasks, 0, proj)
        For Each task In tasks.Values
            ' The MPM latest finish is kept in its own field.
            task.MpmLatestFinish = task.LatestFinish
        Next
        ' The start task goes in first and then every task follows, so index k holds key k.
        proj.TasksA = New List(Of clsTask) From {tasks(1)}
        proj.TasksA.AddRange(tasks.Values)
        proj.RenewableResources = New Dictionary(Of String, Integer) From {{"R1", 5}, {"R2", 3}, {"R3", 3}, {"R4", 3}}
        Return proj
    End Function
End Class
