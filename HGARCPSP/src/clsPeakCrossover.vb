''' <summary>
''' Builds offspring for a genetic search over activity-list schedules. For each parent pair, each
''' parent in turn supplies "peaks", which are groups of tasks that run in selected periods of its
''' schedule. The child keeps each peak group together and takes the rest of its order from the
''' other parent. GenerateChilds does this per pair: it picks one of three peak finders by global
''' flags, applies a random adjacent-swap step that respects direct predecessors, reschedules
''' through _ALtoSCH, and builds right- and left-justified variants with clsRegretCalc. Crossover
''' adds every resulting project to the caller's list, keyed by its Fitness. The peak finders read
''' the parent's per-period resource usage, capacities, PlanedAt and Duration, so parents must
''' already be scheduled with Fitness set to the makespan.
''' </summary>
Public Class clsPeakCrossover

    Private Enum eChild
        Son
        daughter
    End Enum

    ''' <summary>
    ''' Each pair's children come from GenerateChilds, and both projects of every child pair are
    ''' appended to projList, which is changed in place and also returned, with their Fitness as
    ''' key. When detectClones is on, a project is appended only if IsClone returns True for its
    ''' activity list; cloneList is handed to both GenerateChilds and IsClone. Exceptions are
    ''' rethrown unchanged.
    ''' </summary>
    Public Function Crossover(ByRef projList As List(Of KeyValuePair(Of Single, clsProject)), ByRef pairList As Dictionary(Of Integer, clsProjectPair), ByVal lThreshold As Single, ByVal uThreshold As Single, ByRef res_hash As Dictionary(Of Integer, Integer()), ByRef cloneList As HashSet(Of Integer)) As List(Of KeyValuePair(Of Single, clsProject))
        Try
            For Each pair As clsProjectPair In pairList.Values
                Dim threshold As Decimal = 0
                Dim childs As HashSet(Of clsProjectPair) = GenerateChilds(pair, threshold, res_hash, lThreshold, uThreshold, cloneList)

                For Each p As clsProjectPair In childs
                    Dim addValids As Boolean = True
                    If (detectClones) Then
                        addValids = IsClone(cloneList, p.father.ActivityList)
                    End If
                    If (addValids) Then
                        projList.Add(New KeyValuePair(Of Single, clsProject)(p.father.Fitness, p.father))
                    End If
                    ' Reset so that the mother's addition is decided independently of the father's
                    ' result.
                    addValids = True
                    If (detectClones) Then
                        addValids = IsClone(cloneList, p.mother.ActivityList)
                    End If
                    If (addValids) Then
                        projList.Add(New KeyValuePair(Of Single, clsProject)(p.mother.Fitness, p.mother))
                    End If
                Next
            Next
            Return projList
        Catch ex As Exception
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Schedules the list left-justified, stores the makespan as Fitness, replaces ActivityList with
    ''' GetAL of the new schedule and refreshes PlanedTimes.
    ''' </summary>
    Private Function _ALtoSCH(ByVal al As HashSet(Of Integer), ByRef proj As clsProject, ByRef res_hash As Dictionary(Of Integer, Integer())) As Integer
        Try
            Dim diagrams As Dictionary(Of String, Integer()()) = New Dictionary(Of String, Integer()())
            Dim makeSpanCalc As clsMakeSpanWithRes = New clsMakeSpanWithRes
            ' A new empty diagrams dictionary is passed on every call, and the left direction is
            ' requested; the returned makespan becomes both Fitness and the function result.
            Dim mk As Integer = makeSpanCalc.CalcMakeSpan(al, proj, diagrams, res_hash, clsMakeSpanWithRes.eDirection.Left, False)
            proj.Fitness = mk
            ' The incoming al is not kept: the list is rebuilt from the finished schedule by
            ' GetAL, so callers see that derived order, which may differ from al.
            proj.ActivityList = GetAL(proj)
            ' Validation runs only when the global check flag is set, after the list is rebuilt
            ' and before PlanedTimes is refreshed.
            If check Then
                SuccessorValidation(proj)
                ResourceValidation(proj)
            End If
            proj.PlanedTimes = PlanedToString(proj)
            Return mk
        Catch ex As Exception
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Draws a random value between min and max at a resolution of 0.001. It scales both bounds by
    ''' 1000, adds a truncated fraction of the width plus one, and scales back. Example: min 0.6 and
    ''' max 0.8 give Int(600 + 201·r)/1000, so values run from 0.600 up to 0.800. The parameters are
    ''' untyped, so the arithmetic is late-bound; the random source is RandNum.
    ''' </summary>
    Private Function Zufallszahl(min, max) As Single
        Dim r As Single = RandNum.NextDouble()
        min *= 1000
        max *= 1000
        Dim zufall As Single = Int(min + ((max - min + 1) * r)) / 1000
        Return zufall
    End Function
    ''' <summary>
    ''' A task counts as a candidate only when its key lies in none of the peak sets. The outcome
    ''' depends only on task.Key and peaklist.
    ''' </summary>
    Private Function IsCandidate(ByVal list As HashSet(Of Integer), ByVal task As clsTask, ByVal peaklist As HashSet(Of HashSet(Of Integer))) As Boolean
        Dim result As Boolean = True
        Try
            Dim fNotInPeaks = Function(y As Integer, xlist As HashSet(Of HashSet(Of Integer))) As Boolean
                                  For Each itm As HashSet(Of Integer) In xlist
                                      If itm.Contains(y) Then
                                          Return False
                                      End If
                                  Next
                                  Return True
                              End Function
            If Not fNotInPeaks(task.Key, peaklist) Then
                Return False
            End If
            Return result
        Catch ex As Exception
            Throw
        End Try
    End Function

    ''' <summary>
    ''' For the peak at enumeration position peakpos in PL, gathers the AggregatedPredecessors of
    ''' its tasks that appear neither in that peak nor in any later peak. It returns them in the
    ''' order they occur in al. GenerateChilds places these tasks in the child list ahead of the
    ''' peak. Tasks already removed from al are dropped by the final filter.
    ''' </summary>
    Private Function GetPreListNew(ByVal PL As HashSet(Of HashSet(Of Integer)), ByVal peakpos As Integer, ByVal al As HashSet(Of Integer), ByVal proj As clsProject) As HashSet(Of Integer)
        Try
            Dim preTasks As HashSet(Of Integer) = New HashSet(Of Integer)
            Dim start As Integer = 0 'let's say it's the lowest last peak position (for better results)
            Dim pStart As Integer = PL(peakpos).Last 'peak position of next peak after start
            Dim fIsContained = Function(peak As HashSet(Of Integer), itm As Integer, pr As clsProject) As Boolean
                                   Try
                                       For Each itmPeak As Integer In peak
                                           If pr.TasksA(itmPeak).AggregatedPredecessors.Contains(itm) Then
                                               Return True
                                           End If
                                       Next
                                       Return False
                                   Catch ex As Exception
                                       Throw
                                   End Try
                               End Function

            Dim fIsStillContained = Function(peaklist As HashSet(Of HashSet(Of Integer)), pp As Integer, itm As Integer) As Boolean
                                        Try
                                            ' Only peaks from position pp onward are scanned.
                                            ' Earlier peaks need no check here, because
                                            ' GenerateChilds has already removed their tasks from
                                            ' al before calling.
                                            For p As Integer = pp To peaklist.Count - 1 'get end of last peak in list
                                                If peaklist(p).Contains(itm) Then
                                                    Return True
                                                End If
                                            Next
                                            Return False
                                        Catch ex As Exception
                                            Throw
                                        End Try
                                    End Function
            Dim SuccList As HashSet(Of Integer) = New HashSet(Of Integer)

            For Each iPeak As Integer In PL(peakpos)
                Dim peak As clsTask = proj.TasksA(iPeak)
                For Each succ As Integer In peak.AggregatedPredecessors
                    ' The SuccList check skips the scan over peaks for keys already collected.
                    If Not SuccList.Contains(succ) Then
                        If Not fIsStillContained(PL, peakpos, succ) Then SuccList.Add(succ)
                    End If
                Next
            Next

            ' Iterating al rather than SuccList makes the result follow the other parent's
            ' remaining order.
            For Each a As Integer In al
                If SuccList.Contains(a) Then
                    preTasks.Add(a)
                End If
            Next
            Return preTasks
        Catch ex As Exception
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Returns the positive keys, taken from activityList positions start onward, that are direct
    ''' Predecessors of some peak task. Peak tasks are checked in enumeration order, and the first
    ''' one that decides wins. A peak task equal to the activity gives False; a peak task listing it
    ''' as a predecessor gives True. The answer can therefore depend on set order. taskList is
    ''' indexed by task key.
    ''' </summary>
    Private Function GetPreList(ByVal start As Integer, ByVal peak As HashSet(Of Integer), ByVal taskList As clsTask(), ByVal activityList As HashSet(Of Integer)) As HashSet(Of Integer)
        Try
            Dim preTasks As HashSet(Of Integer) = New HashSet(Of Integer)
            Dim isPreList = Function(activity As Integer, p As HashSet(Of Integer), l As clsTask()) As Boolean
                                Try
                                    For Each taskNr As Integer In p
                                        If (activity = taskNr) Then 'Not activty not in list
                                            Return False
                                        Else

                                            'check if activity is a precedence of peaktaskid
                                            For Each succ As Integer In l(taskNr).Predecessors
                                                If (activity = succ) Then
                                                    Return True
                                                End If
                                            Next
                                        End If
                                    Next
                                    Return False
                                Catch ex As Exception
                                    Throw
                                End Try
                            End Function
            ' ElementAt walks the set from its start on every call, so this loop takes time
            ' quadratic in the list length.
            For i As Integer = start To activityList.Count - 1
                If (isPreList(activityList.ElementAt(i), peak, taskList)) Then
                    ' Only positive keys are kept, so key 0 is never returned even when it
                    ' precedes a peak task.
                    If activityList.ElementAt(i) > 0 Then
                        preTasks.Add(activityList.ElementAt(i))
                    End If
                End If
            Next
            Return preTasks
        Catch ex As Exception
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Builds the children of one parent pair, with each parent serving in turn as the base. The
    ''' base parent's peaks are found, and the other parent's list is rebuilt peak by peak. For each
    ''' peak it appends the free tasks before the peak, then the peak's outside predecessors, then
    ''' the peak itself; the remainder follows at the end. The result goes through guarded adjacent
    ''' swaps and rescheduling, and then right- and left-justified variants are produced. The
    ''' returned set holds one justified pair per child, with the left-justified project as father
    ''' and the right-justified one as mother, followed by a pair of the plain son and daughter.
    ''' </summary>
    Private Function GenerateChilds(ByVal pair As clsProjectPair, ByVal threshold As Decimal, ByVal res_hash As Dictionary(Of Integer, Integer()), ByVal lThreshold As Single, ByVal uThreshold As Single, ByRef clonelist As HashSet(Of Integer)) As HashSet(Of clsProjectPair)
        Try
            Dim children As HashSet(Of clsProjectPair) = New HashSet(Of clsProjectPair)
            ' Clones of both parents. On the peak path, the son's list is written into the
            ' father's clone and the daughter's into the mother's clone, not into pair.father or
            ' pair.mother.
            Dim father As clsProject = pair.father.Clone(True, False)
            Dim mother As clsProject = pair.mother.Clone(True, False)
            Dim regretCalc As clsRegretCalc = New clsRegretCalc
            For Each x As eChild In {eChild.Son, eChild.daughter}
                Dim lst As HashSet(Of Integer) = New HashSet(Of Integer)

                Dim BaseParent As clsProject
                Dim OtherParent As clsProject
                ' The son takes its peaks from the father and its ordering from the mother; the
                ' daughter does the reverse.
                BaseParent = If(x = eChild.Son, pair.father, pair.mother)
                OtherParent = If(x = eChild.Son, pair.mother, pair.father)
                Dim peakSumVal As Single = 0.0
                Dim peaks As HashSet(Of HashSet(Of Integer)) 'liste of peaks
                ' peakDebels is tested first, then peakFangWang; otherwise the threshold-based
                ' GetPeaks runs, and only that finder fills peakSumVal.
                If peakDebels Then
                    peaks = GetPeaksDebels(BaseParent)
                ElseIf peakFangWang Then
                    peaks = GetPeaksFangWang(BaseParent)
                Else
                    peaks = GetPeaks(BaseParent, 0, lThreshold, uThreshold, peakSumVal)
                End If
                Dim peakCount As Integer = 0
                Dim Child As clsProject = Nothing
                Dim otherList As HashSet(Of Integer) = New HashSet(Of Integer)
                ' otherList is a separate set that shrinks as tasks move into lst, so
                ' OtherParent.ActivityList keeps its contents.
                OtherParent.ActivityList.ToList.ForEach(Sub(item) otherList.Add(item))
                Dim peakStart As Integer
                Dim newPeakStart As Integer
                Dim passed As HashSet(Of Integer)
                Dim mk As Integer = 0
                Dim pCount As Integer = 0

                If usePeaks AndAlso (peaks.Count > 0) Then

                    For Each peak As HashSet(Of Integer) In peaks
                        'first task of peak
                        peakStart = (From p In peak Select p).ElementAt(0)

                        ' Walks otherList from its front until it reaches a task of the current
                        ' peak. Free tasks, meaning those in no peak and not marked passed, move
                        ' to lst. Removing a task shifts the next one into position i, so i grows
                        ' only when a task is skipped. A skipped task marks its Post tasks as
                        ' passed, so those are held back too.
                        Dim i As Long = 0
                        passed = New HashSet(Of Integer)
                        ' In VB, indexing a HashSet by position resolves to ElementAtOrDefault, so
                        ' a position past the end yields 0 instead of failing. The bound check
                        ' below then ends the walk.
                        While Not peak.Contains(otherList(0 + i))
                            If i > otherList.Count - 1 Then
                                Exit While
                            End If
                            newPeakStart = otherList(0 + i)
                            'nach peak suchen
                            Dim curTask As clsTask = OtherParent.TasksA(newPeakStart)
                            If IsCandidate(otherList, curTask, peaks) And Not passed.Contains(newPeakStart) Then
                                ' A key of 0 reaching this point aborts the whole crossover with
                                ' an exception, which propagates out through Crossover.
                                If newPeakStart = 0 Then Throw New Exception("0")
                                If Not lst.Contains(newPeakStart) Then
                                    lst.Add(newPeakStart)
                                    otherList.Remove(otherList(0 + i))
                                End If
                            Else
                                'Annahme: alle Vorgänger vom ersten Peak das ersten Peak stehen vor dem Peak!
                                Dim postTask As clsTask = OtherParent.TasksA(newPeakStart)
                                For Each post As Integer In postTask.Post
                                    If Not passed.Contains(post) Then
                                        passed.Add(post)
                                    End If
                                Next
                                i += 1
                            End If
                        End While
                        ' pCount holds the position of the current peak within peaks, so
                        ' GetPreListNew examines the same peak that this loop iteration is
                        ' placing.
                        Dim PredDiffs As HashSet(Of Integer) = GetPreListNew(peaks, pCount, otherList, OtherParent)
                        For o As Integer = 0 To PredDiffs.Count - 1
                            ' Moves the peak's outside predecessors ahead of it, in the other
                            ' parent's order. The Contains check keeps lst free of repeats.
                            If IsCandidate(otherList, OtherParent.TasksA(PredDiffs(o)), peaks) Then
                                If PredDiffs(o) = 0 Then Throw New Exception("0")
                                If Not lst.Contains(PredDiffs(o)) Then
                                    lst.Add(PredDiffs(o))
                                    otherList.Remove(PredDiffs(o))
                                End If
                            End If
                        Next
                        ' The peak's tasks follow in the peak set's own order, so each peak's
                        ' not-yet-placed tasks form one contiguous block in lst.
                        For p As Integer = 0 To peak.Count - 1
                            lst.Add(peak(p))
                            otherList.Remove(peak(p))
                        Next
                        pCount += 1
                    Next
                    ' Everything the walks left behind, including tasks held back as passed, is
                    ' appended in the other parent's order.
                    For p As Integer = 0 To otherList.Count - 1
                        If Not lst.Contains(otherList(p)) Then
                            lst.Add(otherList(p))
                        End If
                    Next
                    Child = If(x = eChild.Son, father, mother)
                    Child.ActivityList = lst
                Else
                    ' Without peaks, the child is a clone of the other parent with its list and
                    ' Fitness unchanged, unless the swap step below alters the list.
                    mk = OtherParent.Fitness
                    Child = OtherParent.Clone(False, False)
                    lst = Child.ActivityList
                End If
                Child.Peaks = peaks.Count
                If (randomType = 1 AndAlso randInit) Then Randomize()
                Dim r As Single = myconst.CrossoverRate

                Dim l As Integer() = lst.ToArray

                Dim swapped As Boolean = False

                ' Only pairs at positions 1 through Count−2 are considered, so the first and last
                ' entries never move. Example: 10 tasks give i = 1..7, touching positions 1..8. A
                ' pair is skipped when the left task is a direct Predecessor of the right one;
                ' only direct predecessors are checked. A task moved right can be swapped again at
                ' the next i, so it may travel several places in one pass.
                For i As Integer = 1 To l.Count - 3
                    Dim task1 As clsTask = Child.TasksA(l(i + 1))
                    Dim task2 As clsTask = Child.TasksA(l(i))
                    Dim canswap As Boolean = True
                    For Each t As Integer In task1.Predecessors
                        If task2.Key = t Then
                            canswap = False
                            Exit For
                        End If
                    Next
                    If canswap Then
                        Dim doSwap As Boolean = False
                        ' randomType 1 uses VB's Rnd; any other value uses the RandNum generator.
                        If (randomType = 1) Then
                            If Rnd() <= r Then
                                doSwap = True
                            End If
                        Else
                            ' Seeded once per child, before its first pair, as Randomize above.
                            If randInit AndAlso i = 1 Then
                                RandNum = New Random()
                            End If
                            If RandNum.NextDouble() <= r Then
                                doSwap = True
                            End If
                        End If
                        If (doSwap) Then
                            Dim swapper As Integer = l(i + 1)
                            l(i + 1) = l(i)
                            l(i) = swapper
                            swapped = True
                        End If
                    End If
                Next
                ' Rebuilding the set from the array keeps the swapped order, because elements are
                ' added in array order to an empty set.
                If (swapped) Then
                    lst = New HashSet(Of Integer)
                    For i As Integer = 0 To l.Count - 1
                        lst.Add(l(i))
                    Next
                    Child.ActivityList = lst
                    mk = _ALtoSCH(lst, Child, res_hash)
                End If

                ' On the peak path the reordered list is always rescheduled, even without swaps,
                ' so Fitness and planned times match lst. On the no-peak path without swaps, mk
                ' keeps OtherParent.Fitness.
                If usePeaks AndAlso (peaks.Count > 0) AndAlso (Not swapped) Then
                    'even repair Unconstraint Swap
                    mk = _ALtoSCH(lst, Child, res_hash)
                End If
                Child.Fitness = mk

                Child.PeakSum = peakSumVal
                Child.Generation = 1

                Child.GenerationType += If(x = eChild.Son, "_son", "_daughter")

                ' The finished son and daughter replace the working parents and are returned
                ' together in the last pair.
                If x = eChild.Son Then
                    father = Child
                Else
                    mother = Child
                End If
                Try
                    ' The right variant is built from a clone of the child. It is justified by
                    ' Justify_Valls_byEx or Justify_Valls according to justifyEx, each with a new
                    ' empty diagram dictionary.
                    Dim RightCloned As clsProject = Child.Clone(False, True)
                    Dim RightLst As HashSet(Of Integer)
                    If justifyEx Then
                        RightCloned.GenerationType += "_RightJustifiedEx"
                        RightLst = regretCalc.Justify_Valls_byEx(RightCloned, clsRegretCalc.eJustifyDirection.Right, New Dictionary(Of String, Integer()()), res_hash)
                    Else
                        RightCloned.GenerationType += "_RightJustified"
                        RightLst = regretCalc.Justify_Valls(RightCloned, clsRegretCalc.eJustifyDirection.Right, New Dictionary(Of String, Integer()()), res_hash)
                    End If

                    Dim LeftCloned As clsProject
                    ' With justifyLeftType 1, the right-justified order is rescheduled from
                    ' scratch through _ALtoSCH after clearing the clone's list. Other values
                    ' left-justify a clone of the right-justified project with clsRegretCalc.
                    If (justifyLeftType = 1) Then
                        LeftCloned = Child.Clone(True, False)
                        LeftCloned.ActivityList = New HashSet(Of Integer)
                        _ALtoSCH(RightLst, LeftCloned, res_hash)
                        LeftCloned.GenerationType += "_LeftJustified" + If(justifyEx, "Ex", "")
                    Else
                        LeftCloned = RightCloned.Clone(False, True)
                        Dim LstLeftAL As HashSet(Of Integer)
                        If justifyEx Then
                            LeftCloned.GenerationType += "_LeftJustifiedEx"
                            LstLeftAL = regretCalc.Justify_Valls_byEx(LeftCloned, clsRegretCalc.eJustifyDirection.Left, New Dictionary(Of String, Integer()()), res_hash)
                        Else
                            LeftCloned.GenerationType += "_LeftJustified"
                            LstLeftAL = regretCalc.Justify_Valls(LeftCloned, clsRegretCalc.eJustifyDirection.Left, New Dictionary(Of String, Integer()()), res_hash)
                        End If
                        mk = LeftCloned.TasksA.Last.PlanedAt
                    End If
                    children.Add(New clsProjectPair With {.father = LeftCloned, .mother = RightCloned})
                Catch ex As Exception
                    ' If justification throws, the child is used twice, as two clones, so each
                    ' child still contributes a pair.
                    children.Add(New clsProjectPair With {.father = Child.Clone(False, False), .mother = Child.Clone(False, False)})
                End Try
            Next
            ' The plain son and daughter are added as a final pair, giving up to three pairs per
            ' call.
            children.Add(New clsProjectPair With {.father = father, .mother = mother})
            Return children
        Catch ex As Exception
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Picks one or more time windows in the parent's schedule and finds, within each, the period
    ''' of lowest average relative resource load. The tasks active between the window start and that
    ''' period form a peak. peakFangWangType sets the windows. Types 1 and 2 draw a single window
    ''' from fixed fractions of the makespan. Type 3 draws one base window scaled down by the peak
    ''' count and repeats it at roughly even spacings. Empty peaks are dropped.
    ''' </summary>
    Private Function GetPeaksFangWang(ByVal parent As clsProject) As HashSet(Of HashSet(Of Integer))
        Try
            Dim result As HashSet(Of HashSet(Of Integer)) = New HashSet(Of HashSet(Of Integer))
            'average_availability = summe(summe(availability(i)) / anzahl ressourcen) / Zeitraum
            'peak = average_availability < peakthreshold
            Dim pVal As Integer
            Dim i As Integer
            Dim RenCaps As Integer()
            ' RenCaps holds capacities in the key order of RenewableResources. PeakResource is
            ' read with the same index i, so both must follow that order.
            Dim maxP As Integer = parent.RenewableResources.Count - 1
            ReDim RenCaps(maxP)
            i = 0
            Dim activities As HashSet(Of Integer) = New HashSet(Of Integer)
            For Each rk As String In parent.RenewableResources.Keys
                RenCaps(i) = parent.RenewableResources(rk)
                i += 1
            Next
            Dim peakStart As Integer = 0
            Dim testSt As Integer = 0
            Dim testEnd As Integer = 0
            Dim baseSt As Integer
            Dim baseEnd As Integer
            Dim peakRanges() As Integer

            Select Case (peakFangWangType)
                Case 1
                    ' Random.Next treats its upper bound as exclusive, and the Double bounds are
                    ' converted to Integer first. Example with Fitness 100: the start falls in
                    ' 15..34 and the end in 65..74.
                    testSt = myconst.RandNum.Next(0.15 * parent.Fitness, 0.35 * parent.Fitness)
                    testEnd = myconst.RandNum.Next(0.65 * parent.Fitness, 0.75 * parent.Fitness)
                    ReDim peakRanges(0)
                    peakRanges(0) = 1
                Case 2
                    testSt = myconst.RandNum.Next(0.25 * parent.Fitness, 0.65 * parent.Fitness)
                    testEnd = myconst.RandNum.Next(0.75 * parent.Fitness, 0.85 * parent.Fitness)
                    ReDim peakRanges(0)
                    peakRanges(0) = 1
                Case 3
                    Dim MPM As Integer = parent.Fitness / parent.MPMTime
                    ' One peak per 30 activities after subtracting 2, rounded to the nearest
                    ' integer: 62 activities give 2 peaks.
                    Dim PeakCnt As Integer = (parent.ActivityList.Count - 2) / 30
                    ReDim peakRanges(PeakCnt - 1)
                    ' The base window bounds are divided by the peak count. Example with Fitness
                    ' 120 and 2 peaks: the start is drawn by Next(15, 39) and the end by Next(45,
                    ' 51).
                    baseSt = myconst.RandNum.Next((0.25 / PeakCnt) * parent.Fitness, (0.65 / PeakCnt) * parent.Fitness)
                    baseEnd = myconst.RandNum.Next((0.75 / PeakCnt) * parent.Fitness, (0.85 / PeakCnt) * parent.Fitness)
                    For i2 As Integer = 0 To peakRanges.Length - 1
                        peakRanges(i2) = i2 + 1
                    Next
                Case Else
                    Throw New NotImplementedException("Peak Fang/Wang mode unknown")
            End Select

            pVal = peakRanges.Length
            ' LenPart is the spacing between windows; it starts at Fitness divided by the number
            ' of windows.
            Dim LenPart As Integer = parent.Fitness / pVal
            For Each tCase As Integer In peakRanges

                If peakFangWangType = 3 Then
                    If tCase > 1 Then
                        ' For each further window, the spacing drifts by up to 4 periods either
                        ' way, and the drift accumulates. The window is then shifted by spacing ×
                        ' (tCase − 1). Example: Fitness 120 with 2 peaks turns a spacing of 60
                        ' into 56..64.
                        LenPart += If(myconst.RandNum.NextDouble() > 0.5, -1, 1) * myconst.RandNum.Next(0, 5)
                        testSt = baseSt + LenPart * (tCase - 1)
                        testEnd = baseEnd + LenPart * (tCase - 1)
                    Else
                        testSt = baseSt
                        testEnd = baseEnd
                    End If
                End If

                ' aVal starts at 1, and only strictly lower loads replace it. If no period in the
                ' window is below full average load, aTime stays 0 and the peak comes out empty.
                Dim aVal As Single = 1
                Dim aTime As Integer = 0
                ' Scans periods testSt+1 through testEnd, stopping early at the makespan.
                Dim i2 As Long = testSt + 1
                While i2 < parent.Fitness
                    Dim tPer As Single = 0
                    For i3 As Integer = 0 To maxP
                        tPer += parent.PeakResource(i3)(i2) / RenCaps(i3)
                    Next
                    Dim perVal As Single = tPer / (maxP + 1)
                    If (perVal < aVal) Then
                        aVal = perVal
                        aTime = i2
                    End If
                    If (i2 >= testEnd) Then Exit While
                    i2 += 1
                End While
                Dim peak As HashSet(Of Integer) = New HashSet(Of Integer)
                ' A task joins the peak if PlanedAt ≤ st < PlanedAt + Duration for some st from
                ' testSt up to aTime − 1.
                For st As Integer = testSt To aTime - 1
                    For Each tmp As Integer In parent.ActivityList
                        If Not activities.Contains(tmp) Then
                            Dim curTask As clsTask = parent.TasksA(tmp)
                            Dim curKey As Integer = curTask.Key
                            If st >= curTask.PlanedAt And st < curTask.PlanedAt + curTask.Duration Then
                                If Not peak.Contains(curKey) Then
                                    peak.Add(curKey)
                                End If
                            End If
                        End If
                    Next
                Next
                If peak.Count > 0 Then
                    result.Add(peak)
                End If
            Next

            Return result
        Catch ex As Exception
            Throw
        End Try
    End Function
    ''' <summary>
    ''' Picks one random window length between a quarter and three quarters of the makespan and
    ''' slides it across the schedule. It returns a single peak: the tasks active in the window with
    ''' the highest summed average relative load.
    ''' </summary>
    Private Function GetPeaksDebels(ByVal parent As clsProject) As HashSet(Of HashSet(Of Integer))
        Try
            Dim result As HashSet(Of HashSet(Of Integer)) = New HashSet(Of HashSet(Of Integer))
            'average_availability = summe(summe(availability(i)) / anzahl ressourcen) / Zeitraum
            'peak = average_availability < peakthreshold
            Dim sumAa As Single
            Dim i As Integer
            Dim RenCaps As Integer()
            Dim maxP As Integer = parent.RenewableResources.Count - 1
            ReDim RenCaps(maxP)
            i = 0
            For Each rk As String In parent.RenewableResources.Keys
                RenCaps(i) = parent.RenewableResources(rk)
                i += 1
            Next

            Dim ptLen As Integer = myconst.RandNum.Next(0.25 * parent.Fitness, 0.75 * parent.Fitness)
            Dim r As Integer = 0
            Dim pVal As Single = 0
            Dim bestPos As Integer = 0
            ' Window starts run while start + ptLen < Fitness. Example: Fitness 20 and ptLen 8
            ' give starts 0..11, so windows end at period 18 at most and the last period never
            ' falls inside one.
            While ((parent.Fitness - ptLen) > r)
                Dim itm As Single = 0
                For s As Integer = r To r + ptLen - 1
                    Dim res As Single = 0
                    For i2 As Integer = 0 To maxP
                        res += parent.PeakResource(i2)(s) / RenCaps(i2)
                    Next
                    sumAa = res / (maxP + 1)
                    itm += sumAa
                Next
                ' The strict comparison keeps the earliest window on ties. If every window sums to
                ' 0, bestPos stays 0.
                If (itm > pVal) Then
                    pVal = itm
                    bestPos = r
                End If
                r += 1
            End While
            Dim peak As HashSet(Of Integer) = New HashSet(Of Integer)
            For st As Integer = bestPos To bestPos + ptLen - 1
                For Each tmp As Integer In parent.ActivityList
                    Dim curTask As clsTask = parent.TasksA(tmp)
                    Dim curKey As Integer = curTask.Key
                    If st >= curTask.PlanedAt And st < curTask.PlanedAt + curTask.Duration Then
                        If Not peak.Contains(curKey) Then
                            peak.Add(curKey)
                        End If
                    End If
                Next
            Next
            ' Always returns exactly one peak, which may be empty.
            result.Add(peak)
            Return result
        Catch ex As Exception
            Throw
        End Try
    End Function
    ''' <summary>
    ''' Splits the schedule into runs of consecutive periods whose average load is at or above a
    ''' random threshold between lThreshold and uThreshold. Each run becomes one peak holding the
    ''' tasks active in it. allPs returns the summed load divided by Fitness - 1.
    ''' </summary>
    Private Function GetPeaks(ByVal parent As clsProject, ByVal threshold As Decimal, ByVal lThreshold As Single, ByVal uThreshold As Single, ByRef allPs As Single) As HashSet(Of HashSet(Of Integer))
        Try
            Dim result As HashSet(Of HashSet(Of Integer)) = New HashSet(Of HashSet(Of Integer))
            'average_availability = summe(summe(availability(i)) / anzahl ressourcen) / Zeitraum
            'peak = average_availability < peakthreshold
            Dim sumAa As Single
            Dim sumAll As Single
            ' Periods 0 through Fitness−1 are examined, and endFitness is also the divisor for the
            ' summed load at the end.
            Dim endFitness As Integer = parent.Fitness - 1
            Dim maxP As Integer = parent.RenewableResources.Count - 1
            Dim curPeak As HashSet(Of Integer) = New HashSet(Of Integer)
            Dim activities As HashSet(Of Integer) = New HashSet(Of Integer)
            Dim RenCaps As Integer()
            ReDim RenCaps(maxP)
            Dim i As Integer = 0
            For Each rk As String In parent.RenewableResources.Keys
                RenCaps(i) = parent.RenewableResources(rk)
                i += 1
            Next
            For st As Integer = 0 To endFitness
                Dim res As Single = 0
                For i2 As Integer = 0 To maxP
                    res += parent.PeakResource(i2)(st) / RenCaps(i2)
                Next
                sumAa = res / (maxP + 1)
                sumAll += sumAa
                ' A fresh threshold is drawn for every period, so the run boundaries are
                ' themselves random.
                threshold = Zufallszahl(lThreshold, uThreshold)
                If (sumAa >= threshold) Then
                    For Each tmp As Integer In parent.ActivityList
                        Dim curTask As clsTask = parent.TasksA(tmp)
                        Dim curKey As Integer = curTask.Key
                        ' activities keeps each task in at most one peak: a task spanning two runs
                        ' joins only the first.
                        If Not activities.Contains(curKey) Then
                            If st >= curTask.PlanedAt And st < curTask.PlanedAt + curTask.Duration Then
                                If Not curPeak.Contains(curKey) Then
                                    curPeak.Add(curKey)
                                    activities.Add(curKey)
                                End If
                            End If
                        End If
                    Next
                Else
                    ' A run closes at the first period below its threshold. When peakLimitConst is
                    ' positive and has been reached, the scan stops there, so sumAll and allPs
                    ' cover only the periods already seen. A run still open at the last period is
                    ' not added.
                    If curPeak.Count > 0 Then
                        If peakLimitConst > 0 AndAlso result.Count >= peakLimitConst Then
                            Exit For
                        End If
                        result.Add(curPeak)
                        curPeak = New HashSet(Of Integer)
                    End If
                End If
            Next
            allPs = sumAll / endFitness
            If peaklimitDyn Then
                Dim po As HashSet(Of HashSet(Of Integer)) = New HashSet(Of HashSet(Of Integer))
                ' peaklimitDyn keeps the peaks at even positions, so five peaks become the 1st,
                ' 3rd and 5th.
                For i2 As Integer = 0 To result.Count - 1 Step 2
                    po.Add(result(i2))
                Next
                result = po
            End If
            Return result
        Catch ex As Exception
            Throw
        End Try
    End Function
End Class
