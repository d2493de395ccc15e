' Schedules the tasks of a resource-constrained project on per-period resource load profiles, and
' offers three approaches. The first re-places every task in a fixed order. The second is a serial
' pass that repeatedly books the ready task with the best feasible slot. The third builds an
' activity list by regret-biased random sampling. Each scheduler follows the same pattern: derive
' a precedence bound, ask PossibleResourceConstraintCalc for the nearest slot where capacity
' suffices, then book the load with PlanResource so later searches see it. Each public method
' builds its own clsScheduleInfos and calls Init before searching, and tasks are looked up in
' TasksA by their Key.
#Region "Imports"

Imports System.Math

#End Region

''' <summary>
''' Keeps no scheduling state between calls, because every scheduler creates its own
''' clsScheduleInfos; calls interact only through the project object and the shared myconst
''' settings, including the random generator in myconst.RandNum.
''' </summary>
Public Class clsRegretCalc
    Private bDocument As Boolean = True

    ''' <summary>
    ''' Left places a task as early as its predecessors and free capacity allow, searching forward
    ''' in time. Right places it as late as its successors allow, searching backward, and positions
    ''' passed around for Right are finish times rather than starts.
    ''' </summary>
    Public Enum eJustifyDirection
        Left
        Right
    End Enum
    ''' <summary>
    ''' Selects which time field SetPrioValue copies into a task's PriorityValue when regret
    ''' sampling weighs eligible tasks.
    ''' </summary>
    Public Enum ePrioRule
        SAZ
        SEZ
        FAZ
        FEZ
        DSEZ
    End Enum

    ''' <summary>
    ''' Exact inverse of the booking in PlanResource: for each resource with positive demand it
    ''' subtracts that demand from the load in every covered period, so a task can search for a new
    ''' slot without colliding with its own load. A zero duration returns False and changes nothing,
    ''' negative or zero demands are skipped, and diagram entries are left as they are.
    ''' </summary>
    Private Function DePlanResource(ByVal planedAt As Integer, ByVal resource As Integer(), ByVal dur As Integer, ByVal tasknr As Integer, ByRef actMaxResource()() As Integer,
                                    ByRef actPeakResource()() As Integer, ByRef oDiagramm As Integer()()(), ByVal justify As eJustifyDirection) As Boolean
        Try
            If dur = 0 Then Return False

            Dim shftrt, shftend, rescnt, shftres As Integer

            shftrt = planedAt
            ' The end index is inclusive, so a task starting at 4 with duration 3 occupies periods
            ' 4, 5 and 6.
            shftend = planedAt + dur - 1
            rescnt = resource.Length - 1

            For ir = 0 To rescnt
                shftres = resource(ir)
                If shftres <= 0 Then
                    Continue For
                Else
                    For i = shftrt To shftend
                        actPeakResource(ir)(i) -= shftres
                    Next
                End If
            Next
            Return True
        Catch ex As Exception
            Throw
        End Try
    End Function
    ''' <summary>
    ''' Books a task's load by adding each positive demand to actPeakResource in periods planedAt
    ''' through planedAt+dur-1, which lowers the free capacity seen by later
    ''' PossibleResourceConstraintCalc calls. Returns False without booking when the duration is
    ''' zero, otherwise True.
    ''' </summary>
    Private Function PlanResource(ByVal planedAt As Integer, ByVal resource As Integer(), ByVal dur As Integer, ByVal tasknr As Integer, ByRef actMaxResource()() As Integer,
                                  ByRef actPeakResource()() As Integer, ByRef oDiagramm As Integer()()(), ByVal justify As eJustifyDirection) As Boolean
        Try
            If dur = 0 Then Return False

            Dim shftrt, shftend, rescnt, shftres As Integer

            shftrt = planedAt
            shftend = planedAt + dur - 1
            rescnt = resource.Length - 1

            For ir = 0 To rescnt
                shftres = resource(ir)
                If shftres <= 0 Then
                    Continue For
                Else
                    For i = shftrt To shftend
                        ' When documenting is on, the task key is stamped into diagram rows from
                        ' the current load level up to level+demand-1, stacking the task on top of
                        ' what is already booked. This has to happen before the increment below,
                        ' or the rows would start above the task's own units; e.g. load 2 and
                        ' demand 3 mark rows 2, 3 and 4, after which the load is 5.
                        If myconst.document Then
                            For rr = actPeakResource(ir)(i) To actPeakResource(ir)(i) + resource(ir) - 1
                                oDiagramm(ir)(rr)(i) = tasknr
                            Next
                        End If
                        actPeakResource(ir)(i) += shftres
                    Next
                End If
            Next
            Return True
        Catch ex As Exception
            Throw
        End Try
    End Function
    ''' <summary>
    ''' Finds the nearest position to sez, stepping one period at a time in the justification
    ''' direction, at which every resource with positive demand has free capacity (maxres minus
    ''' current load) of at least that demand in every covered period. For Left the result is a
    ''' start and periods start..start+dur-1 are checked; for Right it is a finish and periods
    ''' finish-1 down to finish-dur are checked. The profile is only read, and with duration 0 no
    ''' period is checked, so sez comes back unchanged.
    ''' </summary>
    Private Function PossibleResourceConstraintCalc(ByVal justify As eJustifyDirection, ByVal resource As Integer(), ByVal sez As Integer, ByVal dur As Integer, ByVal tasknr As Integer,
                                                   ByVal maxres As Integer(), ByVal actMaxResource()() As Integer, ByVal actPeakResource()() As Integer,
                                                   ByRef oDiagramm As Integer()()()) As Integer
        Try
            Dim possez As Integer, shift As Integer, rescont As Integer, fin As Integer, check As Boolean, shftres As Integer, actressez() As Integer, Max As Integer, i As Integer, lastIndex As Integer
            Dim flgP As Integer

            shift = 0
            fin = 0
            possez = 0
            check = False

            rescont = resource.Length - 1
            flgP = 1

            ' Each pass tests one candidate. Any shortfall sets check to False and the next pass
            ' moves one period further, so the loop ends only at a position where every resource
            ' fits.
            While Not check

                Select Case justify
                    Case eJustifyDirection.Left
                        possez = sez + shift
                        fin = possez + dur
                    Case eJustifyDirection.Right
                        possez = sez - shift
                        fin = possez - dur
                        flgP = -1
                End Select

                check = True

                For ir = 0 To rescont
                    Max = maxres(ir)
                    shftres = resource(ir)

                    If shftres > 0 Then
                        actressez = actPeakResource(ir)
                        ' For Right the scan starts one period before the finish and walks
                        ' downward through index fin; e.g. finish 10 with duration 3 checks
                        ' periods 9, 8 and 7.
                        i = possez - If(justify = eJustifyDirection.Right, 1, 0)
                        lastIndex = If(justify = eJustifyDirection.Right, fin - 1, fin)
                        Do While i <> lastIndex
                            ' Exit For leaves the resource loop, since Do is not a For block, so
                            ' the first shortfall ends the test of this candidate. Example (Left):
                            ' capacity 4, demand 2, load 3 in period 5 and sez 5 gives free
                            ' capacity 1 < 2, so period 6 is tried next.
                            If Max - actressez(i) < shftres Then
                                check = False
                                Exit For
                            End If
                            i += 1 * flgP
                        Loop
                    End If
                Next
                If Not check Then shift += 1
            End While
            Return possez

        Catch ex As Exception
            Throw
        End Try
    End Function
    ''' <summary>
    ''' True only when the candidate is strictly better in the justification direction: smaller
    ''' (earlier start) for Left, larger (later finish) for Right. Equal values return False, so
    ''' callers handle ties separately.
    ''' </summary>
    Private Function Justify_vgl(ByVal ResPossibleSez As Integer, ByVal maxSez As Integer, ByVal justify As eJustifyDirection) As Boolean
        Try
            If justify = eJustifyDirection.Left Then
                Return ResPossibleSez < maxSez
            Else
                Return ResPossibleSez > maxSez
            End If

        Catch ex As Exception
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Orders key-value pairs by Key ascending, in the shape of a Comparison delegate for
    ''' List.Sort.
    ''' </summary>
    Private Function Compare1(ByVal a As KeyValuePair(Of Integer, Integer), ByVal b As KeyValuePair(Of Integer, Integer)) As Integer
        Try
            Return a.Key.CompareTo(b.Key)
        Catch ex As Exception
            Throw
        End Try
    End Function
    ''' <summary>
    ''' Orders pairs by Key descending, larger keys first.
    ''' </summary>
    Private Function Compare2(ByVal a As KeyValuePair(Of Integer, Integer), ByVal b As KeyValuePair(Of Integer, Integer)) As Integer
        Try
            Return b.Key.CompareTo(a.Key)
        Catch ex As Exception
            Throw
        End Try
    End Function
    ''' <summary>
    ''' Orders pairs by Value descending, larger values first.
    ''' </summary>
    Private Function Compare3(ByVal a As KeyValuePair(Of Integer, Integer), ByVal b As KeyValuePair(Of Integer, Integer)) As Integer
        Try
            Return b.Value.CompareTo(a.Value)
        Catch ex As Exception
            Throw
        End Try
    End Function

#Region "Justify"

    ''' <summary>
    ''' Re-places every task once, except the TasksA entry at position 0. Tasks are taken in order
    ''' of their current start for Left or current finish for Right, so each moves as far as
    ''' precedence and free capacity allow while the existing schedule serves as priority. The
    ''' profile is set up by Init with True, and each task's old load is removed before its slot is
    ''' searched and booked again. The diagrams argument is replaced by a new dictionary that Init
    ''' fills, and PlanedAt, Fitness, PeakResource and ActivityList on proj are overwritten.
    ''' </summary>
    Public Function Justify_Valls_byEx_1(ByRef proj As clsProject, justify As eJustifyDirection, ByRef diagrams As Dictionary(Of String, Integer()()), ByRef res_hash As Dictionary(Of Integer, Integer())) As HashSet(Of Integer)
        Try
            Dim listprio As List(Of KeyValuePair(Of Integer, Integer))
            Dim tiefe As Integer

            Dim ges As Integer
            ges = proj.TasksA.Count - 1

            Dim scheduleInfos As New clsScheduleInfos(proj)
            diagrams = New Dictionary(Of String, Integer()())
            scheduleInfos.Init(proj, diagrams, True)

            listprio = New List(Of KeyValuePair(Of Integer, Integer))

            tiefe = 0

            ' tiefe counts positions in TasksA so that the entry at position 0 stays out of the
            ' priority list and is never re-placed here.
            For Each t As clsTask In proj.TasksA
                If tiefe > 0 Then
                    ' The pair's Key is the sort value, the current start for Left or start plus
                    ' duration for Right; its Value is the task key used for lookup.
                    listprio.Add(New KeyValuePair(Of Integer, Integer)(t.PlanedAt + If(justify = eJustifyDirection.Right, t.Duration, 0), t.Key))
                End If
                tiefe += 1
            Next

            Dim order2 As Object

            ' Right handles the latest-finishing tasks first, breaking ties by the larger key;
            ' Left handles the earliest starts first, breaking ties by the smaller key.
            If justify = eJustifyDirection.Right Then
                order2 = (From pa In listprio Order By pa.Key Descending, pa.Value Descending Select pa.Value)
            Else
                order2 = (From pa In listprio Order By pa.Key Ascending, pa.Value Ascending Select pa.Value)
            End If

            For Each j As Integer In order2
                Dim tmptask = proj.TasksA(j)
                Dim res = res_hash(tmptask.Key)
                Dim tmpdur = tmptask.Duration
                ' For Right, 1000 serves as an upper sentinel that any successor start lowers; for
                ' Left, send is reset to 0 and raised to the latest predecessor finish. Neighbours
                ' with key 0 are ignored in both directions.
                Dim send = 1000
                Select Case justify
                    Case eJustifyDirection.Left
                        send = 0
                        For Each r In tmptask.Predecessors
                            If r > 0 Then
                                send = Max(send, proj.TasksA(r).PlanedAt + proj.TasksA(r).Duration)
                            End If
                        Next
                    Case eJustifyDirection.Right
                        For Each r In tmptask.Post
                            If r > 0 Then
                                send = Min(send, proj.TasksA(r).PlanedAt)
                            End If
                        Next
                        ' A task whose only successor is key 0, or that has none, keeps the
                        ' sentinel, so its bound falls back to its own current PlanedAt.
                        If send = 1000 Then send = tmptask.PlanedAt
                End Select

                ' Removing the task's own load first is required, otherwise the search would count
                ' the task against itself and could push it away from a slot it already fits.
                DePlanResource(tmptask.PlanedAt, res, tmpdur, j, scheduleInfos.actMaxResource, scheduleInfos.actPeakResource, scheduleInfos.odiagram, justify)

                Dim test As Integer
                test = PossibleResourceConstraintCalc(justify, res, send, tmpdur, j, scheduleInfos.maxres, scheduleInfos.actMaxResource, scheduleInfos.actPeakResource, scheduleInfos.odiagram)
                ' For Right the search returns a finish, so the start is the finish minus the
                ' duration; e.g. a latest feasible finish of 12 with duration 4 gives PlanedAt 8.
                proj.TasksA(j).PlanedAt = test - If(justify = eJustifyDirection.Right, tmpdur, 0)

                ' Booking right away makes the new slot visible to every task placed after this
                ' one in the loop.
                PlanResource(proj.TasksA(j).PlanedAt, res, tmpdur, j, scheduleInfos.actMaxResource, scheduleInfos.actPeakResource, scheduleInfos.odiagram, justify)
            Next

            ' After right justification the schedule can begin late. The first entry takes the
            ' time of position 1, and when that is above 0, every task and every peak profile is
            ' moved left by that amount.
            If justify = eJustifyDirection.Right Then
                proj.TasksA.First.PlanedAt = proj.TasksA(1).PlanedAt

                Dim dachmin = proj.TasksA.First.PlanedAt

                Dim dachmax = proj.TasksA.Last.PlanedAt

                If dachmin > 0 Then
                    For i = 0 To ges
                        Dim pl1 = proj.TasksA(i)
                        pl1.PlanedAt -= dachmin
                    Next

                    For g = 0 To proj.RenewableResources.Count - 1
                        ' Array.Copy treats overlapping ranges within one array correctly, so the
                        ' profile moves left in place. The copy length is the last task's planned
                        ' time taken before the shift.
                        Array.Copy(scheduleInfos.actPeakResource(g), dachmin, scheduleInfos.actPeakResource(g), 0, dachmax)
                    Next
                End If
            End If

            ' Fitness is the planned time of the last TasksA entry, read after any shift.
            proj.Fitness = proj.TasksA.Last.PlanedAt
            proj.PeakResource = scheduleInfos.actPeakResource
            proj.ActivityList = GetAL(proj)

            ' With myconst.check set, precedence and resource validation run on the result before
            ' it is returned.
            If myconst.check Then
                SuccessorValidation(proj)
                ResourceValidation(proj)
            End If

            Return proj.ActivityList
        Catch ex As Exception
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Same re-placement pass as Justify_Valls_byEx_1, except that Init is called with False and no
    ''' DePlanResource precedes each search. Each task is therefore checked against what Init set up
    ''' plus the tasks already re-booked in this loop. The results are written back to proj in the
    ''' same way, and the GetAL activity list is returned.
    ''' </summary>
    Public Function Justify_Valls_byEx(ByRef proj As clsProject, justify As eJustifyDirection, ByRef diagrams As Dictionary(Of String, Integer()()), ByRef res_hash As Dictionary(Of Integer, Integer())) As HashSet(Of Integer)
        Try
            Dim listprio As List(Of KeyValuePair(Of Integer, Integer))
            Dim test, tiefe As Integer

            Dim ges As Integer
            ges = proj.TasksA.Count - 1

            Dim scheduleInfos As New clsScheduleInfos(proj)
            diagrams = New Dictionary(Of String, Integer()())
            scheduleInfos.Init(proj, diagrams, False)

            listprio = New List(Of KeyValuePair(Of Integer, Integer))

            tiefe = 0

            For Each t As clsTask In proj.TasksA
                If tiefe > 0 Then
                    listprio.Add(New KeyValuePair(Of Integer, Integer)(t.PlanedAt + If(justify = eJustifyDirection.Right, t.Duration, 0), t.Key))
                End If
                tiefe += 1
            Next

            Dim order2 As Object

            If justify = eJustifyDirection.Right Then
                order2 = (From pa In listprio Order By pa.Key Descending, pa.Value Descending Select pa.Value)
            Else
                order2 = (From pa In listprio Order By pa.Key Ascending, pa.Value Ascending Select pa.Value)
            End If

            ' Bounds are read from the neighbours' current PlanedAt, which for neighbours handled
            ' earlier in this loop is already their new value.
            For Each j As Integer In order2
                Dim tmptask = proj.TasksA(j)
                Dim res = res_hash(tmptask.Key)
                Dim tmpdur = tmptask.Duration
                Dim send = 1000
                Select Case justify
                    Case eJustifyDirection.Left
                        send = 0
                        For Each r In tmptask.Predecessors
                            If r > 0 Then
                                send = Max(send, proj.TasksA(r).PlanedAt + proj.TasksA(r).Duration)
                            End If
                        Next
                    Case eJustifyDirection.Right
                        For Each r In tmptask.Post
                            If r > 0 Then
                                send = Min(send, proj.TasksA(r).PlanedAt)
                            End If
                        Next
                        If send = 1000 Then send = tmptask.PlanedAt
                End Select

                test = PossibleResourceConstraintCalc(justify, res, send, tmpdur, j, scheduleInfos.maxres, scheduleInfos.actMaxResource, scheduleInfos.actPeakResource, scheduleInfos.odiagram)
                proj.TasksA(j).PlanedAt = test - If(justify = eJustifyDirection.Right, tmpdur, 0)

                PlanResource(proj.TasksA(j).PlanedAt, res, tmpdur, j, scheduleInfos.actMaxResource, scheduleInfos.actPeakResource, scheduleInfos.odiagram, justify)
            Next

            If justify = eJustifyDirection.Right Then
                proj.TasksA.First.PlanedAt = proj.TasksA(1).PlanedAt

                Dim dachmin = proj.TasksA.First.PlanedAt

                Dim dachmax = proj.TasksA.Last.PlanedAt

                If dachmin > 0 Then
                    For i = 0 To ges
                        Dim pl1 = proj.TasksA(i)
                        pl1.PlanedAt -= dachmin
                    Next

                    For g = 0 To proj.RenewableResources.Count - 1
                        Array.Copy(scheduleInfos.actPeakResource(g), dachmin, scheduleInfos.actPeakResource(g), 0, dachmax)
                    Next
                End If
            End If

            proj.Fitness = proj.TasksA.Last.PlanedAt

            proj.PeakResource = scheduleInfos.actPeakResource
            proj.ActivityList = GetAL(proj)

            If myconst.check Then
                SuccessorValidation(proj)
                ResourceValidation(proj)
            End If

            Return proj.ActivityList
        Catch ex As Exception
            Throw
        End Try
    End Function
    ''' <summary>
    ''' Builds a new schedule serially from the first entry (Left) or the last entry (Right). It
    ''' keeps three sets: list holds the scheduled keys, frontier holds scheduled tasks that may
    ''' still have unscheduled neighbours, and readyList holds tasks whose predecessors (Left) or
    ''' successors (Right) are all listed. Each round, every ready task gets a precedence bound and
    ''' a feasible slot, the best one is booked, and the frontier is updated. Ties on the slot go to
    ''' the task whose current position is further in the justification direction, then to a coin
    ''' flip.
    ''' </summary>
    Public Function Justify_Valls(ByRef proj As clsProject, justify As eJustifyDirection, ByRef diagrams As Dictionary(Of String, Integer()()), ByRef res_hash As Dictionary(Of Integer, Integer())) As HashSet(Of Integer)
        Try
            Dim list As HashSet(Of Integer)
            Dim i As Integer
            Dim maxmaxres As Integer()

            Dim scheduleInfos As New clsScheduleInfos(proj)
            diagrams = New Dictionary(Of String, Integer()())
            scheduleInfos.Init(proj, diagrams, False)

            list = New HashSet(Of Integer)

            Dim htmin As New HashSet(Of KeyValuePair(Of Integer, Integer))

            Dim count_tasks As Integer = proj.TasksA.Count - 1

            Dim act_es = If(justify = eJustifyDirection.Right, count_tasks, 1)
            ' act_ls is the task that closes the schedule: the last position for Left and position
            ' 1 for Right.
            Dim act_ls = If(justify = eJustifyDirection.Right, 1, count_tasks)
            Dim act_task = If(justify = eJustifyDirection.Right, proj.TasksA.Last, proj.TasksA.First)
            Dim readyList As New HashSet(Of Integer)

            Dim frontier As New HashSet(Of Integer)

            list.Add(act_task.Key)
            frontier.Add(act_task.Key)
            Dim dauer As Integer = CInt(proj.Fitness)

            Dim rightOffset = 0

            ' For Right, every planned time is raised by 50 before scheduling. The left shift at
            ' the end, applied when the first entry's new start is above 0, subtracts that start
            ' again.
            If justify = eJustifyDirection.Right Then
                rightOffset = 50
                ' Position 1 takes the first entry's time before the offset is added, so both end
                ' up with the same value.
                proj.TasksA(1).PlanedAt = proj.TasksA.First.PlanedAt
                For dach = 0 To proj.TasksA.Count - 1
                    Dim shiftedTask = proj.TasksA(dach)
                    shiftedTask.PlanedAt += rightOffset
                Next
            End If

            ' One task is listed per round, and rounds continue until count_tasks keys are in list
            ' unless the closing task ends the loop earlier.
            While list.Count <> count_tasks

                ' Ready tasks are looked for only among the unlisted neighbours of frontier tasks.
                ' A candidate is accepted once every one of its predecessors (Left) or successors
                ' (Right) is in list.
                For Each iTask In frontier

                    Dim actTask = proj.TasksA(iTask)

                    If justify = eJustifyDirection.Right Then
                        For Each iPre In actTask.Predecessors
                            If Not readyList.Contains(iPre) AndAlso Not list.Contains(iPre) Then
                                Dim Equal As Boolean = True

                                For Each iPost In proj.TasksA(iPre).Post
                                    If Not list.Contains(iPost) Then
                                        Equal = False
                                        Exit For
                                    End If
                                Next

                                If Equal Then
                                    readyList.Add(iPre)
                                End If
                            End If
                        Next
                    Else
                        For Each iSucc In actTask.Post
                            If Not readyList.Contains(iSucc) AndAlso Not list.Contains(iSucc) Then
                                Dim Equal As Boolean = True

                                For Each iPre In proj.TasksA(iSucc).Predecessors
                                    If Not list.Contains(iPre) Then
                                        Equal = False
                                        Exit For
                                    End If
                                Next

                                If Equal Then
                                    readyList.Add(iSucc)
                                End If
                            End If
                        Next
                    End If
                Next

                ' The best-so-far slot starts at a value that any real slot beats: 1000 for Left,
                ' where smaller is better, and 0 for Right, where larger is better.
                Dim maxmaxsez = 0
                If justify = eJustifyDirection.Left Then
                    maxmaxsez = 1000
                End If

                Dim maxmaxnode = 0
                Dim maxmaxdur = 0

                ' When the only ready task is the closing one, it is listed without a resource
                ' search and the loop exits. For Left its start becomes the latest predecessor
                ' finish, and its load is not booked.
                If readyList.Count = 1 AndAlso readyList(0) = act_ls Then

                    list.Add(readyList(0))

                    If justify = eJustifyDirection.Left Then
                        Dim tmpstart As Integer = 0

                        For Each pre In proj.TasksA(readyList(0)).Predecessors
                            tmpstart = Max(tmpstart, proj.TasksA(pre).PlanedAt + proj.TasksA(pre).Duration)
                        Next
                        proj.TasksA(readyList(0)).PlanedAt = tmpstart
                    End If

                    Exit While

                End If

                For Each promax In readyList

                    Dim PriorMaxTask = proj.TasksA(promax)
                    Dim PriorMaxRes = res_hash(PriorMaxTask.Key)
                    Dim PriorMaxDur = PriorMaxTask.Duration

                    ' The Right bound is the earliest successor start, starting from the sentinel
                    ' 1000; the Left bound is the latest predecessor finish, starting from 0.
                    ' Unlike the byEx variants, neighbours with key 0 are not filtered out here.
                    Dim maxsendmax = 1000
                    Dim maxsezmax As Integer

                    Select Case justify
                        Case eJustifyDirection.Left
                            maxsendmax = 0

                            For Each maxpre In PriorMaxTask.Predecessors
                                maxsendmax = Max(maxsendmax, proj.TasksA(maxpre).PlanedAt + proj.TasksA(maxpre).Duration)
                            Next

                        Case eJustifyDirection.Right
                            For Each maxpost In PriorMaxTask.Post
                                maxsendmax = Min(maxsendmax, proj.TasksA(maxpost).PlanedAt)
                            Next

                    End Select

                    ' The result is a start for Left and a finish for Right, matching the sense of
                    ' maxmaxsez.
                    maxsezmax = PossibleResourceConstraintCalc(justify, PriorMaxRes, maxsendmax, PriorMaxDur, PriorMaxTask.Key, scheduleInfos.maxres, scheduleInfos.actMaxResource, scheduleInfos.actPeakResource, scheduleInfos.odiagram)

                    If Justify_vgl(maxsezmax, maxmaxsez, justify) Then
                        maxmaxsez = maxsezmax
                        maxmaxnode = PriorMaxTask.Key
                        maxmaxdur = PriorMaxTask.Duration
                        maxmaxres = PriorMaxRes

                    ElseIf maxsezmax = maxmaxsez Then
                        ' On equal slots, the task whose current position (start for Left, finish
                        ' for Right) lies further in the justification direction wins, so the old
                        ' schedule's order survives wherever resources allow.
                        Dim priorLeft = PriorMaxTask.PlanedAt + If(justify = eJustifyDirection.Right, PriorMaxTask.Duration, 0)
                        Dim priorLeft2 = proj.TasksA(maxmaxnode).PlanedAt + If(justify = eJustifyDirection.Right, proj.TasksA(maxmaxnode).Duration, 0)

                        If Justify_vgl(priorLeft, priorLeft2, justify) Then

                            maxmaxnode = PriorMaxTask.Key
                            maxmaxdur = PriorMaxTask.Duration
                            maxmaxres = PriorMaxRes

                        ElseIf priorLeft = priorLeft2 Then
                            ' On a full tie a coin flip decides, and above 0.5 the task now
                            ' examined replaces the current best. randomType 1 uses the VB Rnd
                            ' generator and any other value uses the shared myconst.RandNum;
                            ' randInit reseeds before the draw.
                            Dim myrandomnumber As Single = 0.0
                            If myconst.randomType = 1 Then
                                If myconst.randInit Then Randomize()
                                myrandomnumber = Rnd()
                            Else
                                If myconst.randInit Then myconst.RandNum = New Random
                                myrandomnumber = myconst.RandNum.NextDouble()
                            End If

                            If myrandomnumber > 0.5 Then
                                maxmaxnode = PriorMaxTask.Key
                                maxmaxdur = PriorMaxTask.Duration
                                maxmaxres = PriorMaxRes
                            End If

                        End If
                    End If

                Next

                ' Only keys above 1 are booked. A key of 0 means no ready task beat the sentinel,
                ' and that case, like a choice of key 1, throws.
                If maxmaxnode > 1 Then
                    ' For Right maxmaxsez is the finish, so the load is booked from the start.
                    PlanResource(maxmaxsez - If(justify = eJustifyDirection.Right, maxmaxdur, 0), maxmaxres, maxmaxdur, maxmaxnode, scheduleInfos.actMaxResource, scheduleInfos.actPeakResource, scheduleInfos.odiagram, justify)
                    list.Add(maxmaxnode)
                    proj.TasksA(maxmaxnode).PlanedAt = maxmaxsez - If(justify = eJustifyDirection.Right, maxmaxdur, 0)
                    readyList.Remove(maxmaxnode)

                    Dim newlist = New HashSet(Of Integer)(frontier)

                    ' Every scheduled activity whose successors (Left) or predecessors (Right) are
                    ' all listed is dropped from the frontier, and the new one is added
                    ' afterwards. The loop walks a copy because frontier changes inside it.
                    For Each task In newlist
                        Dim checkless As Boolean = True
                        Dim tobechecked = If(justify = eJustifyDirection.Left, proj.TasksA(task).Post, proj.TasksA(task).Predecessors)
                        For Each linked In tobechecked
                            If Not list.Contains(linked) Then
                                checkless = False
                                Exit For
                            End If
                        Next
                        If checkless Then
                            frontier.Remove(task)
                        End If
                    Next
                    ' The newly booked task joins the frontier so that its own unlisted neighbours
                    ' are examined in the next round.
                    frontier.Add(maxmaxnode)

                Else
                    Throw New Exception("nothing to plan")
                End If

            End While

            ' Diagramm receives the diagram that PlanResource filled while documenting was on.
            proj.Diagramm = scheduleInfos.odiagram

            ' For Right the list grew from the end of the schedule backward, so ActivityList is
            ' built by reading list positions count_tasks-1 down to 0.
            If justify = eJustifyDirection.Right Then
                proj.ActivityList = New HashSet(Of Integer)

                For i = count_tasks - 1 To 0 Step -1
                    proj.ActivityList.Add(list.ElementAt(i))
                Next

                list = proj.ActivityList

                ' The first entry is set to the earliest start among its successors and copied to
                ' position 1. That value, when above 0, is subtracted from every task, which
                ' removes the 50-period offset and any leading gap.
                Dim firstStart As Integer = 1000

                For Each succ In proj.TasksA.First.Post
                    firstStart = Min(firstStart, proj.TasksA(succ).PlanedAt)
                Next

                proj.TasksA.First.PlanedAt = firstStart

                proj.TasksA(1).PlanedAt = proj.TasksA.First.PlanedAt

                Dim dachmin = proj.TasksA.First.PlanedAt

                If dachmin > 0 Then
                    For i = 0 To proj.TasksA.Count - 1
                        Dim pl1 = proj.TasksA(i)
                        pl1.PlanedAt -= dachmin
                    Next

                End If

                proj.Fitness = proj.TasksA.Last.PlanedAt
            Else
                proj.ActivityList = list
                proj.Fitness = proj.TasksA.Last.PlanedAt
            End If

            ' PlanedTimes receives a text form of the planned times produced by PlanedToString.
            proj.PlanedTimes = PlanedToString(proj)

            If myconst.check Then
                SuccessorValidation(proj)
                ResourceValidation(proj)
            End If

            Return list

        Catch ex As Exception
            Throw
        End Try
    End Function

#Region "comparer"

    ''' <summary>
    ''' Orders pairs by Value ascending.
    ''' </summary>
    Private Function comp(ByVal a As KeyValuePair(Of Integer, Integer), ByVal b As KeyValuePair(Of Integer, Integer)) As Integer
        Try
            Return a.Value.CompareTo(b.Value)
        Catch ex As Exception
            Throw
        End Try
    End Function
    ''' <summary>
    ''' Orders pairs by Value descending, larger values first.
    ''' </summary>
    Private Function compUp(ByVal a As KeyValuePair(Of Integer, Integer), ByVal b As KeyValuePair(Of Integer, Integer)) As Integer
        Try
            Return b.Value.CompareTo(a.Value)
        Catch ex As Exception
            Throw
        End Try
    End Function
#End Region

#End Region

#Region "Sampling"
    ''' <summary>
    ''' Builds an activity list by regret-based biased random sampling, starting from key 1. Each
    ''' step collects the eligible tasks among the successors of active tasks and picks one, either
    ''' from the given order or by a roulette draw weighted by regret. list holds the scheduled
    ''' tasks that still have unscheduled successors, and doneList holds every scheduled key in
    ''' selection order. With bPlan, each choice is also placed on a fresh profile through
    ''' clsMakeSpanWithRes.ResourceConstraintCalc, and the priority rule is forced to SEZ.
    ''' </summary>
    Public Function CalcRegretBiasedRandomSampling_Hartmann(ByRef projInfo As clsProject, alpha As Double, constE As Double, prioType As clsRegretCalc.ePrioRule, Optional order As HashSet(Of Integer) = Nothing, Optional bPlan As Boolean = False, Optional res_hash As Dictionary(Of Integer, Integer()) = Nothing) As HashSet(Of Integer)
        Try

            Dim chooseTask As Boolean = False
            Dim checkfin As Double
            If bPlan Then
                prioType = clsRegretCalc.ePrioRule.SEZ

            End If

            Dim doneList As HashSet(Of Integer) = New HashSet(Of Integer)
            Dim a As Single = 0

            Dim list As HashSet(Of Integer)
            list = New HashSet(Of Integer)

            list.Add(1)
            doneList.Add(1)
            Dim MakeSpan As Integer
            Dim scheduleInfos As New clsScheduleInfos(projInfo)
            Dim dia As New Dictionary(Of String, Integer()())
            Dim makeSpanCalc As New clsMakeSpanWithRes

            If bPlan Then scheduleInfos.Init(projInfo, dia, False)

            ' The loop stops once doneList holds one entry fewer than TasksA.
            While doneList.Count < projInfo.TasksA.Count - 1
                If myconst.randomType = 1 Then
                    If myconst.randInit Then Randomize()
                End If

                Dim change As Boolean = False

                ' With an order given, a step follows it with probability a = 1 - 20/(Count-1);
                ' e.g. 101 entries give a = 0.8. With 21 or fewer entries, a is 0 or below, so the
                ' order is never followed.
                If order IsNot Nothing Then
                    a = 1 - 20 / (projInfo.TasksA.Count - 1)

                    Dim r As Single = 0.0

                    If myconst.randomType = 1 Then
                        r = Rnd()
                    Else
                        If myconst.randInit Then myconst.RandNum = New Random
                        r = myconst.RandNum.NextDouble()
                    End If


                    If r < a Then
                        change = True
                    End If
                End If

                Dim newlist As HashSet(Of Integer) = New HashSet(Of Integer)

                ' A task is eligible when it is a successor of an active task, is not yet done,
                ' and has every predecessor in doneList.
                For Each t In list
                    Dim task = projInfo.TasksA(t)

                    For Each succ In task.Post
                        If Not newlist.Contains(succ) And Not doneList.Contains(succ) Then
                            Dim isTrue As Boolean = True
                            Dim succtask = projInfo.TasksA(succ)

                            For Each pre In succtask.Predecessors
                                If Not doneList.Contains(pre) Then
                                    isTrue = False
                                    Exit For
                                End If
                            Next

                            If isTrue Then
                                newlist.Add(succ)
                            End If
                        End If
                    Next
                Next

                Dim workertask As clsTask = Nothing

                If change Then
                    Dim found As Boolean = False

                    ' The first entry of order that is currently eligible is taken and removed
                    ' from order, so the order is used up as sampling proceeds.
                    For Each i In order
                        If chooseTask Then
                            For Each r2 In newlist
                                Dim ort As clsTask
                                ort = projInfo.TasksA(r2)

                                If ort.Puffer = 0 Then
                                    workertask = ort
                                    found = True
                                    Exit For
                                End If
                            Next
                        End If

                        If found Then Exit For
                        If newlist.Contains(i) Then
                            workertask = projInfo.TasksA(i)
                            order.Remove(i)
                            found = True
                            Exit For
                        End If
                    Next
                Else
                    Dim actCompareValue As Integer

                    ' The regret reference is the largest eligible priority when rbrs_obj_min is
                    ' set, starting from 0, and otherwise the smallest, starting from MPMTime.
                    ' GetMinimumChildValue also stores each eligible task's PriorityValue, which
                    ' the loop below reads.
                    actCompareValue = If(myconst.rbrs_obj_min, 0, projInfo.MPMTime)
                    GetMinimumChildValue(newlist, projInfo, prioType, actCompareValue, myconst.rbrs_obj_min)

                    Dim sumPrios As Integer
                    sumPrios = 0

                    Dim earlybreak As Boolean = False
                    Dim earlybreaktask As clsTask = Nothing

                    For Each t In newlist
                        Dim task As clsTask = projInfo.TasksA(t)

                        If chooseTask Then
                            If task.MPMPuffer = 0 Then
                                earlybreaktask = task
                                earlybreak = True

                                Exit For
                            End If
                        End If

                        ' Example with rbrs_obj_min: priorities 5 and 8 give the reference 8 and
                        ' regrets 3 and 0.
                        task.RegretValue1 = CalcRegret1(task.PriorityValue, actCompareValue, myconst.rbrs_obj_min)

                        If order Is Nothing Then
                            ' Without an order the regret is always transformed by CalcRegret2.
                            ' With an order it is transformed only when Reg2Enabled is set;
                            ' otherwise the raw priority becomes the weight.
                            task.RegretValue2 = CalcRegret2(task.RegretValue1, alpha, constE)
                        Else
                            If myconst.Reg2Enabled Then
                                task.RegretValue2 = CalcRegret2(task.RegretValue1, alpha, constE)
                            Else

                                task.RegretValue2 = task.PriorityValue

                            End If
                        End If

                        sumPrios += task.RegretValue2
                    Next

                    If Not earlybreak Then

                        Dim randomValue As Single = 0.0

                        If myconst.randomType = 1 Then
                            randomValue = Rnd()
                        Else
                            If myconst.randInit Then myconst.RandNum = New Random
                            randomValue = myconst.RandNum.NextDouble()
                        End If


                        Dim checkfinished As Double = 0.0

                        ' Roulette selection: each weight divided by sumPrios is a probability,
                        ' and the task whose cumulative interval [before, after] contains
                        ' randomValue is chosen. Weights 4 and 2 give intervals 0 to 0.667 and
                        ' 0.667 to 1, so a draw of 0.7 picks the second. With one eligible task,
                        ' or all weights 0, the first eligible task is taken.
                        If newlist.Count > 1 And sumPrios > 0 Then
                            For Each i In newlist
                                Dim task As clsTask = projInfo.TasksA(i)

                                task.SelectProbability = CalcSelectProbability(task.RegretValue2, sumPrios)

                                checkfin = checkfinished
                                checkfinished += task.SelectProbability

                                If checkfin <= randomValue And checkfinished >= randomValue Then
                                    workertask = task
                                    Exit For
                                End If
                            Next
                        Else
                            workertask = projInfo.TasksA(newlist.First)
                        End If
                    Else
                        workertask = earlybreaktask
                    End If

                End If

                list.Add(workertask.Key)
                doneList.Add(workertask.Key)
                If bPlan Then

                    Dim pktdur As Integer = workertask.Duration
                    Dim res = res_hash(workertask.Key)
                    Dim tmppla As Integer

                    ' With bPlan, the earliest start is the base and ResourceConstraintCalc
                    ' returns an offset added to it. MakeSpan tracks the latest finish booked so
                    ' far.
                    Dim sez = workertask.EarliestStart

                    tmppla = makeSpanCalc.ResourceConstraintCalc(projInfo, clsMakeSpanWithRes.eDirection.Right, res, sez, pktdur, workertask.Key, scheduleInfos.maxres, scheduleInfos.actMaxResource, scheduleInfos.actPeakResource, Nothing, scheduleInfos.odiagram, False)
                    MakeSpan = Max(MakeSpan, sez + tmppla + pktdur)
                    workertask.PlanedAt = sez + tmppla
                End If

                ' Tasks whose successors are all done can no longer yield eligible tasks, so they
                ' leave the active set. The copy lets list change while it is being walked.
                Dim actlist2 As HashSet(Of Integer) = New HashSet(Of Integer)(list)

                For Each t In actlist2
                    Dim checkless As Boolean = True
                    Dim temp2 As HashSet(Of Integer)

                    temp2 = projInfo.TasksA(t).Post

                    For Each newsuc In temp2
                        If Not doneList.Contains(newsuc) Then
                            checkless = False
                            Exit For
                        End If

                    Next
                    If checkless Then
                        list.Remove(t)
                    End If
                Next
            End While

            If bPlan Then
                projInfo.PeakResource = scheduleInfos.actPeakResource
                projInfo.Diagramm = scheduleInfos.odiagram
                projInfo.Fitness = projInfo.TasksA.Last.PlanedAt
                ' The last entry's planned time must equal the largest finish tracked during
                ' sampling, otherwise the schedule is rejected with an exception.
                If projInfo.Fitness <> MakeSpan Then Throw New Exception("Error Calc Makespan Hartmann")
                If myconst.check Then
                    SuccessorValidation(projInfo)
                    ResourceValidation(projInfo)

                End If

                ' With bPlan, the returned list is replaced by the GetAL result instead of the
                ' selection order.
                doneList = GetAL(projInfo)
                projInfo.ActivityList = doneList
            End If
            Return doneList

        Catch ex As Exception
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Copies the Hashtable's keys into an Integer array and sorts them ascending. An empty table
    ''' gives an empty array, and keys that are not Integer make CopyTo throw.
    ''' </summary>
    Private Function KeyListToArray(ByVal ht As Hashtable) As Integer()
        Try
            Dim tempArray(), i As Integer

            i = ht.Count - 1

            ReDim tempArray(i)
            ht.Keys.CopyTo(tempArray, 0)
            Array.Sort(tempArray)
            Return tempArray
        Catch ex As Exception
            Throw
        End Try
    End Function
    ''' <summary>
    ''' Copies the time field chosen by prioType into task.PriorityValue and returns it. DSEZ reads
    ''' LatestFinish, while the other rules read the Mpm fields.
    ''' </summary>
    Private Function SetPrioValue(ByRef task As clsTask, prioType As clsRegretCalc.ePrioRule) As Integer
        Try
            Dim r As Integer
            Select Case prioType
                Case clsRegretCalc.ePrioRule.FAZ
                    r = task.MpmEarliestStart
                Case clsRegretCalc.ePrioRule.FEZ
                    r = task.MpmEarliestFinish
                Case clsRegretCalc.ePrioRule.SAZ
                    r = task.MpmLatestStart
                Case clsRegretCalc.ePrioRule.SEZ
                    r = task.MpmLatestFinish
                Case clsRegretCalc.ePrioRule.DSEZ
                    r = task.LatestFinish
            End Select
            task.PriorityValue = r
            Return r
        Catch ex As Exception
            Throw
        End Try
    End Function
    ''' <summary>
    ''' Folds the priorities of all listed tasks into actCompareValue, taking the maximum when
    ''' objectiveMin is set and the minimum otherwise. As a side effect each task's PriorityValue is
    ''' set, and CalcRegret1 reads it afterwards.
    ''' </summary>
    Private Sub GetMinimumChildValue(list As HashSet(Of Integer), projInfo As clsProject, prioType As clsRegretCalc.ePrioRule, ByRef actCompareValue As Integer, objectiveMin As Boolean)
        Try
            For Each i In list
                Dim task As clsTask = projInfo.TasksA(i)

                If objectiveMin Then
                    actCompareValue = Max(SetPrioValue(task, prioType), actCompareValue)
                Else
                    actCompareValue = Min(SetPrioValue(task, prioType), actCompareValue)
                End If

            Next
        Catch ex As Exception
            Throw
        End Try
    End Sub
    ''' <summary>
    ''' With obj_min the regret is the reference minus the task's priority, which is never negative
    ''' because the reference is the maximum. Otherwise it is the absolute distance from the
    ''' minimum; e.g. minimum 3 and priority 7 give 4.
    ''' </summary>
    Private Function CalcRegret1(prio As Integer, prioComp As Integer, obj_min As Boolean) As Integer
        Try
            If obj_min Then
                Return prioComp - prio
            Else
                Return Math.Abs(prio - prioComp)
            End If
        Catch ex As Exception
            Throw
        End Try
    End Function
    ''' <summary>
    ''' Raises the regret plus e to the power alpha and rounds with CInt, which rounds halves to
    ''' even (2.5 becomes 2). Example: regret 3, e 1 and alpha 2 give 16; alpha 0 gives every task
    ''' weight 1.
    ''' </summary>
    Private Function CalcRegret2(prio As Integer, alpha As Double, e As Double) As Integer
        Try
            Return CInt((prio + e) ^ alpha)
        Catch ex As Exception
            Throw
        End Try

    End Function
    ''' <summary>
    ''' Share of one weight in the total; the only caller reaches this when sumPrios is above 0.
    ''' </summary>
    Private Function CalcSelectProbability(prio As Integer, sumPrios As Integer) As Double
        Try
            Return CDbl(prio) / CDbl(sumPrios)
        Catch ex As Exception
            Throw
        End Try
    End Function

#End Region

End Class
