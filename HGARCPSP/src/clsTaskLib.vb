' Runs a two-stage evolutionary search for resource-constrained project schedules on PSPLIB
' instance files and appends one semicolon-separated result row per instance to a shared text
' file. _CalcAll walks an instance folder and hands each file, with one shared start time, to
' _Calc. _Calc takes its population size and parameters from SetPopSize, reads and MPM-analyses
' the instance, builds a first population from sampled schedules and their right and left
' justifications, and breeds it by peak crossover up to a first schedule budget. It then samples
' again around the best schedule with half the population and breeds that list until
' totalNeighbours reaches maxSched. Candidates travel as clsProject entries in lists sorted by a
' Single key, while resStruc, cloneList and the diagram dictionaries are handed to every helper,
' and _CalcAll sums the values _Calc returns and raises Progress after each file.
Imports System.IO
Imports Microsoft.VisualBasic

''' <summary>
''' Keeps no state between instances except ProjectLength, which _Calc resets before it reads a
''' file; a caller follows a batch through the Progress event.
''' </summary>
Public Class clsTaskLib

    ''' <summary>
    ''' Project length reported by MpmAnalyzer for the instance in hand; it is written into the
    ''' result row and stays 0 until the analysis has run.
    ''' </summary>
    Private ProjectLength As Integer = 0

    ''' <summary>
    ''' Raised by _CalcAll after each file, with the number of files handled so far (skipped ones
    ''' included) and the folder's total file count.
    ''' </summary>
    Public Event Progress(ByVal nIt As Integer, ByVal nSum As Integer)

    ''' <summary>
    ''' Builds OUT\&lt;start time&gt;\ below the application folder and returns it through sFolder
    ''' with a trailing backslash; whatever sFolder held on entry is discarded, and errors from
    ''' creating folders or copying propagate to _Calc.
    ''' </summary>
    Private Function PrepareOutFolder(ByRef sFolder As String, starttime As Date) As Boolean
        Try
            Dim template_file As String = "jquery-1.7.1-min.js"
            sFolder = My.Application.Info.DirectoryPath + "\OUT\"
            If Not Directory.Exists(sFolder) Then
                Directory.CreateDirectory(sFolder)
            End If
            ' The subfolder name comes from starttime to the second, so every instance of one
            ' _CalcAll batch, which passes the same dStart, writes into one folder.
            sFolder = sFolder + starttime.ToString("yyyyMMdd_HHmmss") + "\"
            If Not Directory.Exists(sFolder) Then
                Directory.CreateDirectory(sFolder)
            End If
            ' The template script from INPUT is copied only when the folder lacks it, so once per
            ' folder; File.Copy throws if the source file is absent.
            If Not File.Exists(sFolder + template_file) Then
                File.Copy(My.Application.Info.DirectoryPath + "\INPUT\" + template_file, sFolder + template_file)
            End If
            Return True
        Catch ex As Exception
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Chooses the population size it returns, the set code in name and the selection value pi
    ''' later handed to GeneratePairs, all from the budget maxSched and the job count, then fills
    ''' vars with the three value arrays read by getParameter. Example: budget 1000 with Jobs60
    ''' gives popSize 49, name "J60" and pi 0.2.
    ''' </summary>
    Private Function SetPopSize(type As clsPSPLIB.eJType, ByRef name As String, ByRef pi As Single, ByVal maxSched As Integer, ByRef vars As Single()()) As Integer
        Try
            Dim popSize As Integer
            ' A budget outside the listed cases throws. Inside a listed budget, a type with no
            ' case leaves popSize at 0 and name untouched, so the Select on name below fills
            ' nothing; budgets 2500, 10000, 25000 and 100000 list Jobs120 only.
            Select Case maxSched
                Case 2500
                    Select Case type
                        Case clsPSPLIB.eJType.Jobs120
                            popSize = 23
                            name = "J120"
                            pi = 0.6
                    End Select
                Case 1000
                    Select Case type
                        Case clsPSPLIB.eJType.Jobs30
                            popSize = 49
                            name = "J30"
                            pi = 1
                        Case clsPSPLIB.eJType.Jobs60
                            popSize = 49
                            name = "J60"
                            pi = 0.2
                        Case clsPSPLIB.eJType.Jobs90
                            popSize = 49
                            name = "J90"
                            pi = 0.5
                        Case clsPSPLIB.eJType.Jobs120
                            name = "J120"
                            popSize = 23
                            pi = 0.4
                    End Select
                Case 5000
                    Select Case type
                        Case clsPSPLIB.eJType.Jobs30
                            popSize = 99
                            name = "J30"
                            pi = 0.8
                        Case clsPSPLIB.eJType.Jobs60
                            popSize = 49
                            name = "J60"
                            pi = 0.7
                        Case clsPSPLIB.eJType.Jobs90
                            popSize = 49
                            name = "J90"
                            pi = 0.9
                        Case clsPSPLIB.eJType.Jobs120
                            name = "J120"
                            popSize = 49
                            pi = 0.4
                    End Select
                Case 50000
                    Select Case type
                        Case clsPSPLIB.eJType.Jobs30
                            ' With clone detection on, J30 at budget 50000 uses 149 instead of 999
                            ' as population size.
                            If myconst.detectClones Then
                                popSize = 149
                            Else
                                popSize = 999
                            End If

                            name = "J30"
                            pi = 1
                        Case clsPSPLIB.eJType.Jobs60
                            popSize = 299
                            name = "J60"
                            pi = 1
                        Case clsPSPLIB.eJType.Jobs90
                            popSize = 299
                            name = "J90"
                            pi = 1
                        Case clsPSPLIB.eJType.Jobs120
                            name = "J120"
                            popSize = 399
                            pi = 0.4
                    End Select
                Case 10000
                    Select Case type
                        Case clsPSPLIB.eJType.Jobs120
                            name = "J120"
                            popSize = 99
                            pi = 0.4
                    End Select
                Case 25000
                    Select Case type
                        Case clsPSPLIB.eJType.Jobs120
                            name = "J120"
                            popSize = 199
                            pi = 0.4
                    End Select
                Case 100000
                    Select Case type
                        Case clsPSPLIB.eJType.Jobs120
                            name = "J120"
                            popSize = 399
                            pi = 0.9
                    End Select
                Case Else
                    Throw New Exception(maxSched & " not supported")
            End Select

            ' J120 gets five values in the third array and the other sets four, so
            ' getInstanceCount yields 3*4*5 = 60 groups for J120 and 3*4*4 = 48 for the others.
            Select Case name
                Case "J120"
                    ReDim vars(2)
                    vars(0) = {1.5, 1.8, 2.1}
                    vars(1) = {0.25, 0.5, 0.75, 1}
                    vars(2) = {0.1, 0.2, 0.3, 0.4, 0.5}
                Case "J30", "J60", "J90"
                    ReDim vars(2)
                    vars(0) = {1.5, 1.8, 2.1}
                    vars(1) = {0.25, 0.5, 0.75, 1}
                    vars(2) = {0.2, 0.5, 0.7, 1}
            End Select

            Return popSize
        Catch ex As Exception
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Decodes the activity list al into a schedule on proj with clsMakeSpanWithRes in its Left
    ''' direction, stores the makespan as proj.Fitness and refreshes proj.ActivityList and
    ''' proj.PlanedTimes from the result. diagrams and res_hash go straight to CalcMakeSpan. The
    ''' returned makespan is what callers use as the sort key.
    ''' </summary>
    Private Function _ALtoSCH(al As HashSet(Of Integer), ByRef proj As clsProject, ByRef diagrams As Dictionary(Of String, Integer()()), ByRef res_hash As Dictionary(Of Integer, Integer())) As Integer
        Try
            Dim m As New clsMakeSpanWithRes
            Dim value As Integer = m.CalcMakeSpan(al, proj, diagrams, res_hash, clsMakeSpanWithRes.eDirection.Left, False)
            proj.Fitness = value
            proj.ActivityList = myconst.GetAL(proj)
            proj.PlanedTimes = myconst.PlanedToString(proj)
            ' With myconst.check set, the fresh schedule also runs through the successor and
            ' resource validations.
            If myconst.check Then
                myconst.SuccessorValidation(proj)
                myconst.ResourceValidation(proj)
            End If
            Return value
        Catch ex As Exception
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Maps a 1-based group number onto one value from each array of var, treating the groups as a
    ''' nested grid with the first array outermost; count is the product from getInstanceCount. For
    ''' J120 (count 60) each first value covers 20 groups and each second value 5 inside those, so
    ''' group 6 falls in the first block of 20 (1.5), the second block of 5 (0.5) and position 0 of
    ''' the third array (0.1).
    ''' </summary>
    Private Function getParameter(var As Single()(), count As Integer, actInstance As Integer) As Single()
        Try
            Dim ret(2) As Single
            Dim cntOneVal As Integer = CInt(count / var(0).Length)
            Dim start_alpha As Integer = 0
            Dim start_kappa As Integer = 0
            For i = 0 To var(0).Length - 1
                If actInstance > i * cntOneVal And actInstance <= (i + 1) * cntOneVal Then
                    ret(0) = var(0)(i)
                    start_alpha = i * cntOneVal + 1
                    start_kappa = i * cntOneVal
                    Exit For
                End If
            Next
            ' Block size of the second array inside one first-value block, e.g. CInt(20 / 4) = 5
            ' for J120 and CInt(16 / 4) = 4 for the other sets.
            Dim cntOneVal2 As Integer = CInt(cntOneVal / var(1).Length)
            Dim start_gamma As Integer = 0
            For i = 0 To var(1).Length - 1
                ' Positions are taken relative to start_kappa, the offset of the chosen
                ' first-value block; for group 26 that offset is 20, the relative position 6 lies
                ' in the second block of 5, and start_gamma becomes 5.
                If (actInstance - (start_kappa - 1)) > i * cntOneVal2 And (actInstance - start_kappa) <= (i + 1) * cntOneVal2 Then
                    ret(1) = var(1)(i)
                    start_gamma = i * cntOneVal2
                    Exit For
                End If
            Next
            ' What is left inside the second-value block indexes the third array: group 26 gives
            ' 26 - 21 - 5 = 0, and group 5 gives 5 - 1 - 0 = 4.
            Dim i3 As Integer = actInstance - start_alpha - start_gamma
            ret(2) = var(2)(i3)
            Return ret
        Catch ex As Exception
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Multiplies the lengths of all arrays in var; an empty outer array gives 1.
    ''' </summary>
    Private Function getInstanceCount(var As Single()()) As Integer
        Try
            Dim cnt As Integer = 1
            For i As Integer = 0 To var.Count - 1
                cnt = cnt * var(i).Length
            Next
            Return cnt
        Catch ex As Exception
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Lowers optspan to span when span is smaller and reports whether the stored best now equals
    ''' projInfo.MPMTime; because the test reads optspan and not span, once the best has reached
    ''' that value every later call with the same optspan returns True.
    ''' </summary>
    Private Function OptCheck(span As Integer, ByRef optspan As Integer, projInfo As clsProject) As Boolean
        Try
            If span < optspan Then
                optspan = span
            End If
            If optspan = projInfo.MPMTime Then
                Return True
            Else
                Return False
            End If
        Catch ex As Exception
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Runs the whole search for one instance file and returns three values: the percent deviation
    ''' of the best makespan from newProj.MPMTime, the milliseconds of the first sampling stage, and
    ''' the percent deviation from the stored J30 value (0 without one). It also appends the result
    ''' row to the measure file in the output folder; any failure is logged to that file and
    ''' rethrown.
    ''' </summary>
    Private Function _Calc(sFile As String, starttime As Date, type As clsPSPLIB.eJType, maxSched As Integer) As Double()

        Dim sw As StreamWriter = Nothing
        Try
            ' Classical randomization seeds myconst.RandNum, with the fixed seed randConstV when
            ' randConst is set so runs repeat, else from the clock; any other mode seeds the
            ' Visual Basic Rnd generator through Randomize instead.
            If myconst.randomType = clsParentSelector.eRandomization.classical Then
                If myconst.randConst Then
                    myconst.RandNum = New Random(myconst.randConstV)
                Else
                    myconst.RandNum = New Random
                End If
            Else
                Randomize()
            End If

            Dim cloneList As HashSet(Of Integer)
            Dim sFolder As String

            Dim bMesure As Boolean = False

            cloneList = New HashSet(Of Integer)

            Dim bPrint As Boolean = False

            Dim sCode As String = ""
            Dim bAbortLimit As Boolean = False

            sFolder = ""

            Dim objJ30Opt As New clsJ30opt
            Dim j30OptValue As Single() = Nothing

            Dim pi As Single = 1
            Dim vars As Single()() = Nothing


            ' Must run before the output file is named, because sCode and popSize are part of that
            ' name, and before getInstanceCount, which needs vars.
            Dim popSize As Integer = SetPopSize(type, sCode, pi, maxSched, vars)

            PrepareOutFolder(sFolder, starttime)

            ' Opened for append, so every instance of a batch with the same set code and
            ' population size adds its row to one file; the Finally block closes it.
            sw = New StreamWriter(sFolder + sCode + "_" + popSize.ToString + "_messure.txt", True)
            Dim totalNeighbours As Integer = 0
            Dim resStruc As New Dictionary(Of Integer, Integer())

            Dim psplibobj As New clsPSPLIB

            Dim newProj As New clsProject
            Dim projectOptSpan As Integer = 0
            Dim neighbourOptSpan As Integer = 0
            newProj.CriticalPath = New HashSet(Of String)
            ProjectLength = 0
            If bPrint Then
                newProj.InputFile = (New System.IO.FileInfo(sFile)).Name

            End If

            ' Reads the instance file for the given type into an ActivityTask, with newProj handed
            ' along; DataToObject then turns it into the task dictionary keyed by integer.
            Dim ts As ActivityTask = psplibobj.FileToDataSet(sFile, newProj, type)

            Dim constr As New clsDataStruc
            Dim dictTasks As Dictionary(Of Integer, clsTask) = constr.DataToObject(ts)
            Dim calcTime As New TimeSpan
            Dim calcMPM As New TimeSpan
            Dim calcHGARandom As New TimeSpan
            Dim calcHGAPeakCrossover As New TimeSpan
            Dim calcNeighbourhoodProc As New TimeSpan

            Dim actEndTime As Date

            Dim copyactStartTime As Date

            copyactStartTime = Now

            Dim s As String = (New System.IO.FileInfo(sFile)).Name
            'leads to 
            '  j30
            ' j30_1.sm
            ' j1001_1
            s = s.ToUpper.Replace(sCode, "")

            ' The J120 file "j1206_6.sm" becomes "6_6.SM". That gives group "6", passed to
            ' getParameter, and instance "6" within the group.
            Dim separator As String() = s.Split("_"c)

            Dim group As String = separator(0)
            Dim instance As String = separator(1).Split("."c)(0)

            ' For J30 the name "J301_1.SM" becomes "1_1.SM", giving group 1, which picks the first
            ' value of every array.
            Dim instanceCount As Integer = getInstanceCount(vars)
            Dim parameters As Single() = getParameter(vars, instanceCount, CInt(group))

            Dim alpha As Single = parameters(0)
            Dim gamma As Single = parameters(2)

            Dim optcounter As Integer = 0

            ' Only J30 runs look up their stored row, matching column 0 to the group and column 1
            ' to the instance; column 2 later becomes optimumUB. The loop has no other stop, so
            ' each J30 file needs a row in clsJ30opt.
            If type = clsPSPLIB.eJType.Jobs30 Then
                While Not (objJ30Opt.j30opt(optcounter)(0) = CInt(group) And objJ30Opt.j30opt(optcounter)(1) = CInt(instance))
                    optcounter += 1
                End While

                j30OptValue = objJ30Opt.j30opt(optcounter)

            End If

            Dim objMPM As New MpmAnalyzer

            'Begin: Change Graph
            objMPM.AnalyseTasks(myconst.CloneDictionary(Of Integer, clsTask)(dictTasks), dictTasks, 0, newProj)
            ' ProjectLength takes the analyser's value for the result row; the loop below reads
            ' the earliest and latest times from the tasks of dictTasks, the second dictionary
            ' handed to AnalyseTasks.
            ProjectLength = objMPM.ProjectLength

            newProj.TasksA = New List(Of clsTask)
            ' bFirst only marks the first task, which is cloned twice, so TasksA holds it at
            ' positions 0 and 1 and every later task sits one place after its order in dictTasks.
            Dim bFirst As Integer = 1
            For Each item As clsTask In dictTasks.Values
                ' Each task's current times are copied into its Mpm* fields before cloning, so
                ' every clone in TasksA carries them.
                item.MpmEarliestStart = item.EarliestStart
                item.MpmEarliestFinish = item.EarliestFinish
                item.MPMPuffer = item.Puffer
                item.MpmLatestStart = item.LatestStart
                item.MpmLatestFinish = item.LatestFinish
                Dim iCode As Integer = 0
                Dim demands As Integer()

                ' Demands follow the key order of RenewableResources; resStruc maps each task key
                ' to this array and is passed to every scheduling and crossover call below, and a
                ' repeated task key would make Add throw.
                demands = New Integer(item.RenewableResources.Keys.Count - 1) {}

                For Each k1 As String In item.RenewableResources.Keys
                    demands(iCode) = item.RenewableResources(k1)
                    iCode += 1
                Next
                If bFirst = 1 Then
                    newProj.TasksA.Add(item.Clone(False))
                End If

                resStruc.Add(item.Key, demands)

                newProj.TasksA.Add(item.Clone(False))

                bFirst += 1
            Next

            ' Covers file-name parsing, parameter lookup and the MPM analysis with task copying,
            ' since copyactStartTime was set just after the file was read.
            calcMPM = Now - copyactStartTime

            copyactStartTime = Now

            ' countA counts the steps of the first sampling stage and is reset to 0 before the
            ' second.
            Dim countA As Long = 0

            Dim listNeighbours As New List(Of KeyValuePair(Of Single, clsProject))

            Dim regretCalc As New clsRegretCalc
            Dim count As Integer = 0
            ' Each pass adds up to three candidates and raises countA by three, so popSize 23 runs
            ' 8 passes (countA 0, 3, ..., 21) and stops at 24, giving at most 24 entries, one more
            ' than the population size.
            While countA <= popSize
                '2. phase
                'Begin Neighbourhood
                Dim sol_nbg As clsProject
                sol_nbg = newProj.Clone
                Dim diagramStrucA As New Dictionary(Of String, Integer()())

                ' Samples a fresh activity list from newProj with the SEZ priority rule; with
                ' planDirect the sampler also receives resStruc, otherwise Nothing.
                Dim r As HashSet(Of Integer) = regretCalc.CalcRegretBiasedRandomSampling_Hartmann(newProj, 1, 1, clsRegretCalc.ePrioRule.SEZ, Nothing, myconst.planDirect, If(myconst.planDirect = True, resStruc, Nothing))
                Dim RPV As Integer

                ' With planDirect the sampler schedules newProj itself and sol_nbg is set to a
                ' copy of that schedule, since the next pass schedules newProj again. Otherwise
                ' the returned activity list is decoded into the clone by _ALtoSCH.
                If myconst.planDirect Then
                    RPV = CInt(newProj.Fitness)
                    sol_nbg = newProj.Clone(False)
                Else
                    RPV = _ALtoSCH(r, sol_nbg, diagramStrucA, resStruc)
                End If

                ' Keeps the sampled makespan for the check against the justified spans at the end
                ' of the pass.
                Dim best_makespan As Integer = RPV

                ' With clone detection on, a candidate is added only when IsClone returns True for
                ' its activity list against cloneList; otherwise every candidate is added.
                Dim doAdd As Boolean = True
                If myconst.detectClones Then
                    doAdd = myconst.IsClone(cloneList, r)
                End If
                If doAdd Then
                    listNeighbours.Add(New KeyValuePair(Of Single, clsProject)(RPV, sol_nbg))
                End If

                countA += 1

                ' A True result from OptCheck ends the sampling loop before the budget is spent
                ' and skips the justifications of that pass.
                If OptCheck(RPV, neighbourOptSpan, newProj) Then
                    Exit While
                End If
                'End Neighbourhood

                'Begin Justification Right
                Dim left_orig As New HashSet(Of Integer)
                Dim justify_right As clsProject
                ' The right justification works on a clone of the sampled schedule, which is the
                ' object already added to listNeighbours.
                justify_right = sol_nbg.Clone(False, True)
                Dim fEZ_right As Integer
                ' A throw from either justification call is swallowed: nothing is added and RPV
                ' keeps the sampled makespan for the OptCheck that follows.
                Try
                    If myconst.justifyEx Then
                        justify_right.GenerationType = "RightJustifiedEx"
                        left_orig = regretCalc.Justify_Valls_byEx(justify_right, clsRegretCalc.eJustifyDirection.Right, diagramStrucA, resStruc)
                    Else
                        justify_right.GenerationType = "RightJustified"
                        left_orig = regretCalc.Justify_Valls(justify_right, clsRegretCalc.eJustifyDirection.Right, diagramStrucA, resStruc)
                    End If

                    ' The justified makespan is read as the planned time of the last entry in
                    ' TasksA; fEZ_right keeps it for the check at the end of the pass.
                    RPV = justify_right.TasksA.Last.PlanedAt
                    fEZ_right = RPV
                    justify_right.PeakSum = 1

                    doAdd = True
                    If myconst.detectClones Then
                        doAdd = myconst.IsClone(cloneList, left_orig)
                    End If
                    If doAdd Then
                        listNeighbours.Add(New KeyValuePair(Of Single, clsProject)(RPV, justify_right))
                    End If
                Catch ex As Exception

                End Try
                'End Justification Right
                If OptCheck(RPV, neighbourOptSpan, newProj) Then
                    Exit While
                End If
                countA += 1

                doAdd = True
                'Begin Justification Left
                Try
                    Dim left_orig_justified As New HashSet(Of Integer)
                    Dim justify_left As New clsProject
                    ' Type 1 decodes the list returned by the right justification afresh on a
                    ' clone of newProj with a new diagram dictionary; any other type shifts the
                    ' right-justified copy to the left with the same kind of justification call.
                    If myconst.justifyLeftType = 1 Then
                        justify_left = newProj.Clone()
                        diagramStrucA = New Dictionary(Of String, Integer()())
                        RPV = _ALtoSCH(left_orig, justify_left, diagramStrucA, resStruc)
                        left_orig_justified = justify_left.ActivityList
                    Else
                        justify_left = justify_right.Clone(False, True)
                        If myconst.justifyEx Then
                            justify_left.GenerationType = "LeftJustifiedEx"
                            left_orig_justified = regretCalc.Justify_Valls_byEx(justify_left, clsRegretCalc.eJustifyDirection.Left, diagramStrucA, resStruc)
                        Else
                            justify_left.GenerationType = "LeftJustified"
                            left_orig_justified = regretCalc.Justify_Valls(justify_left, clsRegretCalc.eJustifyDirection.Left, diagramStrucA, resStruc)
                        End If
                        justify_left.PeakSum = 1

                        RPV = justify_left.TasksA.Last.PlanedAt
                    End If

                    If myconst.detectClones Then
                        doAdd = myconst.IsClone(cloneList, left_orig_justified)
                    End If
                    If doAdd Then
                        listNeighbours.Add(New KeyValuePair(Of Single, clsProject)(RPV, justify_left))
                    End If

                Catch ex As Exception

                End Try
                'End Justification Left

                If best_makespan < fEZ_right Or fEZ_right < RPV Then
                    ' Enforces that justification never lengthens a schedule: the sampled span
                    ' must not be below the right-justified one, nor that below the final RPV.
                    ' Sampled 70, right 66, left 64 passes; right 72 throws. The throw sits
                    ' outside the inner Try blocks, so it ends _Calc through the outer Catch.
                    Throw New Exception("DJ Error")
                End If

                If OptCheck(RPV, neighbourOptSpan, newProj) Then
                    Exit While
                End If
                countA += 1

                ' count grows only on complete passes, whereas countA also grows on the steps of a
                ' pass that OptCheck cut short.
                count += 3
            End While

            ' totalNeighbours starts from count or countA here; both breeding loops add to it and
            ' compare it with inits and maxSched.
            If myconst.countClones Then
                totalNeighbours += count
            Else
                totalNeighbours = CInt(countA)
            End If


            'Begin HGA

            listNeighbours.Sort(AddressOf CompareByKey)

            ' The list is sorted by makespan, so entry 0 holds the best sampled schedule and
            ' projectOptSpan keeps it for the result row; if clone detection rejected every
            ' candidate, the list is empty and this index throws.
            Dim minNeighbour As KeyValuePair(Of Single, clsProject) = listNeighbours(0)
            projectOptSpan = CInt(minNeighbour.Value.Fitness)
            ' bAbortLimit stays True for the rest of the run, so reaching newProj.MPMTime already
            ' in sampling skips both breeding loops and the second sampling loop.
            If projectOptSpan = newProj.MPMTime Then
                bAbortLimit = True
            End If

            actEndTime = Now

            ' calcTime spans the first sampling stage only, from after the MPM step to the sort,
            ' and becomes the second returned value.
            calcTime = Now - copyactStartTime

            ' Without IsHga11, phase one stops at half the budget (5000 gives 2500) and phase two
            ' fills up to maxSched. With IsHga11, phase one may use the whole budget, and
            ' pi is reset to 1 for both phases.
            Dim inits As Integer = maxSched
            If Not myconst.IsHga11 Then
                inits = CInt(maxSched / 2)
            Else
                pi = 1
            End If

            If Not bAbortLimit Then
                ' A generation counts toward the budget after crossover; the loop ends once
                ' totalNeighbours reaches inits, at the latest through the check at its end.
                While totalNeighbours <= inits


                    Dim p As New clsParentSelector
                    ' GeneratePairs draws parent pairs from the sorted list with the selection
                    ' value pi, for a population of popSize.
                    Dim setNeighbours As Dictionary(Of Integer, clsProjectPair) = p.GeneratePairs(pi, listNeighbours, popSize)

                    Dim peakObj As New clsPeakCrossover

                    Dim countBefore As Integer = 0
                    Dim countAfter As Integer = 0

                    ' Without countClones the budget grows by the net number of entries Crossover
                    ' adds, so countBefore and countAfter bracket the call.
                    If Not myconst.countClones Then
                        countBefore = listNeighbours.Count
                    End If

                    ' Crossover returns the list that replaces listNeighbours; the sort then
                    ' restores ascending key order for the weighting and trimming below.
                    listNeighbours = peakObj.Crossover(listNeighbours, setNeighbours, 0.75, 0.9, resStruc, cloneList)

                    Call listNeighbours.Sort(AddressOf CompareByKey)

                    If Not myconst.countClones Then
                        countAfter = listNeighbours.Count
                    End If

                    ' childsCount is the last index, one less than the entry count, and drives
                    ' both the diversity weight and the trimming.
                    Dim childsCount As Integer = listNeighbours.Count - 1

                    If myconst.countClones Then
                        ' With countClones each pair counts as six schedules, e.g. 12 pairs add
                        ' 72; otherwise only the growth of the list counts.
                        totalNeighbours += setNeighbours.Count * 6
                    Else
                        totalNeighbours += countAfter - countBefore
                    End If

                    Dim beta1 As Single
                    Dim listAE As List(Of KeyValuePair(Of Single, clsProject))

                    If myconst.diversityControl Then
                        ' The weight grows with the surplus over the population: popSize 49 with
                        ' last index 98 gives 1 - 49 / 98 = 0.5, and a candidate of fitness 60
                        ' with MaxDistance 10 gets key 65. "/" is floating division, so the ratio
                        ' is not truncated.
                        beta1 = 1 - (popSize / childsCount)

                        listAE = New List(Of KeyValuePair(Of Single, clsProject))

                        For Each item As KeyValuePair(Of Single, clsProject) In listNeighbours
                            ' The list is rebuilt with BiasedFitness as key, so from here on
                            ' sorting, trimming and First follow the biased value rather than the
                            ' makespan.
                            item.Value.BiasedFitness = item.Value.Fitness + (beta1 * item.Value.MaxDistance)
                            listAE.Add(New KeyValuePair(Of Single, clsProject)(item.Value.BiasedFitness, item.Value))
                        Next

                        listAE.Sort(AddressOf CompareByKey)

                        listNeighbours = listAE
                    End If

                    ' Trims until the last index equals popSize, keeping popSize + 1 entries; each
                    ' removed schedule's activity list goes to UpdateCloneList first.
                    While childsCount > popSize
                        Dim rndIndex2 As Integer = childsCount
                        If myconst.selectBadOnes Then
                            ' By default the last, highest-key entry is removed; with
                            ' selectBadOnes the index is drawn from p between popSize / 3 and
                            ' childsCount.
                            rndIndex2 = CInt(p.RandomNumber(popSize / 3, childsCount))
                        End If

                        Dim delProject As KeyValuePair(Of Single, clsProject) = listNeighbours.ElementAt(rndIndex2)

                        Dim c As HashSet(Of Integer) = delProject.Value.ActivityList
                        ' The activity list is handed to UpdateCloneList before the entry is
                        ' removed, so the clone set in cloneList keeps following the
                        ' population.
                        myconst.UpdateCloneList(cloneList, c)

                        listNeighbours.RemoveAt(rndIndex2)
                        childsCount = listNeighbours.Count - 1
                    End While


                    ' Ends the generation loop once the budget is reached; the While test alone
                    ' would allow one more generation when totalNeighbours equals inits exactly.
                    If totalNeighbours >= inits Then
                        Exit While
                    End If
                End While
            End If
            'End Neighbourhood

            neighbourOptSpan = CInt(listNeighbours.First.Value.Fitness)

            ' neighbourOptSpan now holds the makespan of the first entry of the stage-one list,
            ' which after diversity control is the entry with the lowest biased key and not
            ' necessarily the shortest.
            copyactStartTime = Now
            ' calcHGAPeakCrossover spans the first breeding loop, measured from the end of
            ' stage-one sampling.
            calcHGAPeakCrossover = Now - actEndTime

            countA = 0
            ' The clone set is emptied, so stage one's history is not carried into the second
            ' stage.
            cloneList = New HashSet(Of Integer)

            Dim listMutations As New List(Of KeyValuePair(Of Single, clsProject))

            ' The second stage starts from a list holding only that first entry, keyed by its
            ' makespan, and countA counts its steps from 0.
            listMutations.Add(New KeyValuePair(Of Single, clsProject)(listNeighbours.First.Value.Fitness, listNeighbours.First.Value))

            ' As in stage one, reaching MPMTime sets bAbortLimit and skips the rest of the search.
            If listNeighbours.First.Value.Fitness = newProj.MPMTime Then
                bAbortLimit = True
            End If


            ' opCountA grows by three per complete pass and, with countClones, is what this stage
            ' adds to the budget.
            Dim opCountA As Integer = 0

            If Not bAbortLimit Then
                ' The stage is bounded by CInt(popSize / 2), which rounds halves to even: 49 gives
                ' 24 and 23 gives 12. Each of the three steps in a pass can end the loop once
                ' countA reaches that bound.
                While countA <= CInt(popSize / 2)
                    'Begin Neighbourhood

                    Dim doAdd As Boolean = True
                    Dim listNeighbours2 As HashSet(Of Integer)
                    ' Every pass samples around the same first entry of listNeighbours, whose
                    ' activity list is passed as the sampler's last argument.
                    Dim sol_nbg As clsProject = listNeighbours.First.Value.Clone

                    Dim diagramStrucA As New Dictionary(Of String, Integer()())

                    listNeighbours2 = regretCalc.CalcRegretBiasedRandomSampling_Hartmann(sol_nbg, 1, 1, clsRegretCalc.ePrioRule.SEZ, sol_nbg.ActivityList)
                    Dim RPV As Integer = _ALtoSCH(listNeighbours2, sol_nbg, diagramStrucA, resStruc)

                    sol_nbg.GenerationType = "NeighbourInit"
                    ' Guards that decoding stored the same makespan it returned; the check sits
                    ' outside any inner Try, so a mismatch ends _Calc.
                    If sol_nbg.Fitness <> RPV Then
                        Throw New Exception("incorrect")
                    End If
                    If RPV < neighbourOptSpan Then
                        neighbourOptSpan = RPV
                    End If
                    If neighbourOptSpan = newProj.MPMTime Then
                        Exit While
                    End If

                    doAdd = True
                    If myconst.detectClones Then
                        doAdd = myconst.IsClone(cloneList, listNeighbours2)
                    End If
                    ' With countClones every step counts; otherwise only steps whose candidate was
                    ' accepted.
                    If myconst.countClones Then
                        countA += 1
                    Else
                        If doAdd Then
                            countA += 1
                        End If
                    End If
                    If countA >= CInt(popSize / 2) Then
                        Exit While
                    End If
                    ' A sample that brought countA to the bound has already left the loop above
                    ' and is not added.
                    If doAdd Then
                        listMutations.Add(New KeyValuePair(Of Single, clsProject)(RPV, sol_nbg))
                    End If
                    'End Neighbourhood

                    'Begin Justification Right
                    Dim orig As HashSet(Of Integer)
                    Dim dRightCombined As clsProject
                    ' As in stage one, the justification works on a clone, so the sampled
                    ' candidate stays as added.
                    dRightCombined = sol_nbg.Clone(False, True)
                    orig = New HashSet(Of Integer)
                    Try
                        If myconst.justifyEx Then
                            dRightCombined.GenerationType = "NeighbourRightJustifiedEx"
                            orig = regretCalc.Justify_Valls_byEx(dRightCombined, clsRegretCalc.eJustifyDirection.Right, diagramStrucA, resStruc)
                        Else
                            dRightCombined.GenerationType = "NeighbourRightJustified"
                            orig = regretCalc.Justify_Valls(dRightCombined, clsRegretCalc.eJustifyDirection.Right, diagramStrucA, resStruc)
                        End If

                        RPV = dRightCombined.TasksA.Last.PlanedAt

                        ' This check and the one after left justification sit inside Try blocks
                        ' with an empty Catch, so a mismatch only drops that candidate.
                        If dRightCombined.Fitness <> RPV Then
                            Throw New Exception("incorrect")
                        End If
                        dRightCombined.PeakSum = 1

                        doAdd = True
                        If myconst.detectClones Then
                            doAdd = myconst.IsClone(cloneList, orig)
                        End If
                        If doAdd Then
                            listMutations.Add(New KeyValuePair(Of Single, clsProject)(RPV, dRightCombined))
                        End If
                    Catch ex As Exception
                    End Try
                    ' The right-justification step still counts when the justification threw, as
                    ' long as countClones is set or doAdd is still True from the sampling step.
                    If myconst.countClones Then
                        countA += 1
                    Else
                        If doAdd Then
                            countA += 1
                        End If
                    End If
                    If countA >= CInt(popSize / 2) Then
                        Exit While
                    End If
                    'End Justification Right

                    If OptCheck(RPV, neighbourOptSpan, newProj) Then
                        Exit While
                    End If

                    'Begin Justification Left
                    doAdd = True
                    Try
                        Dim dLeftCombined As New clsProject
                        Dim orig_2 As New HashSet(Of Integer)
                        ' Same choice as in stage one: type 1 re-decodes orig on a clone of
                        ' newProj, other types shift the right-justified copy to the left.
                        If myconst.justifyLeftType = 1 Then
                            dLeftCombined = newProj.Clone()
                            diagramStrucA = New Dictionary(Of String, Integer()())
                            RPV = _ALtoSCH(orig, dLeftCombined, diagramStrucA, resStruc)
                            orig_2 = dLeftCombined.ActivityList
                        Else
                            dLeftCombined = dRightCombined.Clone(False, True)

                            If myconst.justifyEx Then
                                dLeftCombined.GenerationType = "NeighbourLeftJustifiedEx"
                                orig_2 = regretCalc.Justify_Valls_byEx(dLeftCombined, clsRegretCalc.eJustifyDirection.Left, diagramStrucA, resStruc)
                            Else
                                dLeftCombined.GenerationType = "NeighbourLeftJustified"
                                orig_2 = regretCalc.Justify_Valls(dLeftCombined, clsRegretCalc.eJustifyDirection.Left, diagramStrucA, resStruc)
                            End If
                            RPV = dLeftCombined.TasksA.Last.PlanedAt
                        End If

                        If dLeftCombined.Fitness <> RPV Then
                            Throw New Exception("incorrect")
                        End If

                        dLeftCombined.PeakSum = 1

                        doAdd = True
                        If myconst.detectClones Then
                            doAdd = myconst.IsClone(cloneList, orig_2)
                        End If

                        If doAdd Then
                            listMutations.Add(New KeyValuePair(Of Single, clsProject)(RPV, dLeftCombined))
                        End If
                    Catch ex As Exception
                    End Try
                    ' Here OptCheck works with neighbourOptSpan already holding the stage-one
                    ' best, and a True result ends the stage.
                    If OptCheck(RPV, neighbourOptSpan, newProj) Then
                        Exit While
                    End If

                    If myconst.countClones Then
                        countA += 1
                    Else
                        If doAdd Then
                            countA += 1
                        End If
                    End If
                    If countA >= CInt(popSize / 2) Then
                        Exit While
                    End If
                    'End Justification Left

                    opCountA += 3
                End While
            End If
            ' Sorted so First is the best entry before breeding; if the stage was skipped the list
            ' holds only the seed.
            listMutations.Sort(AddressOf CompareByKey)

            'End neighbourhood

            Dim mutationOptSpan As Integer = CInt(listMutations.First.Value.Fitness)

            Dim actEndTime2 As Date = Now

            ' Phase-two sampling, since copyactStartTime was set after phase one.
            calcNeighbourhoodProc = Now - copyactStartTime


            ' Adds this stage's steps to the budget: three per complete pass with countClones,
            ' else the accepted steps counted in countA.
            If myconst.countClones Then
                totalNeighbours += opCountA
            Else
                totalNeighbours += CInt(countA)
            End If

            'Begin HGA
            Dim setNeighboursA As Dictionary(Of Integer, clsProjectPair)
            If Not bAbortLimit Then
                ' Breeds the stage-two list with half the population until totalNeighbours reaches
                ' maxSched, so both breeding loops draw on one budget.
                While totalNeighbours <= maxSched

                    Dim p As New clsParentSelector
                    setNeighboursA = p.GeneratePairs(pi, listMutations, CInt(popSize / 2))

                    Dim peakObj As New clsPeakCrossover

                    Dim countBefore As Integer = 0
                    Dim countAfter As Integer = 0

                    If Not myconst.countClones Then
                        countBefore = listMutations.Count
                    End If

                    listMutations = peakObj.Crossover(listMutations, setNeighboursA, 0.75, 0.9, resStruc, cloneList)
                    Call listMutations.Sort(AddressOf CompareByKey)

                    If Not myconst.countClones Then
                        countAfter = listMutations.Count
                    End If


                    ' Stops at once when the best makespan reaches MPMTime; this generation's
                    ' schedules are then not added to totalNeighbours.
                    If listMutations.First.Value.Fitness = newProj.MPMTime Then
                        bAbortLimit = True
                        Exit While
                    End If

                    Dim childsCount As Integer = listMutations.Count - 1

                    If myconst.countClones Then
                        totalNeighbours += setNeighboursA.Count * 6
                    Else
                        totalNeighbours += countAfter - countBefore
                    End If

                    Dim beta1 As Single
                    Dim listAE As List(Of KeyValuePair(Of Single, clsProject))

                    If myconst.diversityControl Then
                        ' The weight uses the halved population: popSize 49 gives 24, and last
                        ' index 48 gives 1 - 24 / 48 = 0.5.
                        beta1 = 1 - (CInt(popSize / 2) / childsCount)

                        listAE = New List(Of KeyValuePair(Of Single, clsProject))

                        For Each item As KeyValuePair(Of Single, clsProject) In listMutations
                            item.Value.BiasedFitness = item.Value.Fitness + (beta1 * item.Value.MaxDistance)
                            listAE.Add(New KeyValuePair(Of Single, clsProject)(item.Value.BiasedFitness, item.Value))
                        Next

                        listAE.Sort(AddressOf CompareByKey)

                        listMutations = listAE
                    End If

                    ' Trims to CInt(popSize / 2) + 1 entries, e.g. 25 for popSize 49.
                    While childsCount > CInt(popSize / 2)
                        Dim rndIndex2 As Integer = childsCount
                        If myconst.selectBadOnes Then
                            ' The lower bound for the random index shrinks with the population to
                            ' CInt(popSize / 6), e.g. 8 for popSize 49.
                            rndIndex2 = CInt(p.RandomNumber(CInt(popSize / 6), childsCount))
                        End If

                        Dim delProject As KeyValuePair(Of Single, clsProject) = listMutations.ElementAt(rndIndex2)

                        Dim c As HashSet(Of Integer) = delProject.Value.ActivityList
                        myconst.UpdateCloneList(cloneList, c)

                        listMutations.RemoveAt(rndIndex2)
                        childsCount = listMutations.Count - 1
                    End While


                    If totalNeighbours >= maxSched Then
                        Exit While
                    End If
                End While
            End If

            ' Covers the genetic search of phase two.
            calcHGARandom = Now - actEndTime2


            Dim bSuccessorsValid As Boolean = True
            Dim bResourcesValid As Boolean = True

            ' Diversity control leaves the list in biased-fitness order; the best makespan goes
            ' first for the checks and the result row.
            If myconst.diversityControl Then listMutations.Sort(Function(a, b) a.Value.Fitness.CompareTo(b.Value.Fitness))
            ' Validates only the best schedule; both results enter the row as True/False text.
            bResourcesValid = myconst.ResourceValidation(listMutations.Item(0).Value)
            bSuccessorsValid = myconst.SuccessorValidation(listMutations.Item(0).Value)

            Dim optimumUB As Integer = 0
            ' With document set, a J30 result below the stored value writes the schedule and its
            ' diagram as extra files in the output folder, each stamped with the current time.
            If myconst.document AndAlso j30OptValue IsNot Nothing Then
                optimumUB = CInt(j30OptValue(2))
                If listMutations.First.Value.Fitness < optimumUB Then
                    Call clsDiagrammCreator.WriteOptFile(sFolder + (New System.IO.FileInfo(sFile)).Name + "_opt_" + DateTime.Now.ToString("yyyyMMdd_HHmmss") + ".txt", listMutations.First.Value)
                    Call clsDiagrammCreator.WriteFile(sFolder + (New System.IO.FileInfo(sFile)).Name + "_makespan_" + DateTime.Now.ToString("yyyyMMdd_HHmmss") + ".htm", listMutations(0).Value.Diagramm, listMutations(0).Value, 0)
                End If
            End If
            ' optimumUB is set for every J30 run, so the row and the third returned value carry it
            ' even when document is off; the other sets keep 0.
            If j30OptValue IsNot Nothing Then
                optimumUB = CInt(j30OptValue(2))
            End If
            Dim sMessage As String

            ' One semicolon-separated row per instance, appended to the shared result file, so the
            ' column order must stay fixed. TimeSpan dots become commas. optimumUB appears twice,
            ' and the empty field before bResourcesValid is part of the layout.
            sMessage = sCode + ";" + instance + ";" + pi.ToString + ";" + alpha.ToString + ";" + gamma.ToString + ";" + newProj.MPMTime.ToString + ";" + optimumUB.ToString + ";" + ProjectLength.ToString + ";" + String.Join("|", newProj.CriticalPath.ToArray) + ";" + countA.ToString + ";" + calcNeighbourhoodProc.ToString.Replace(".", ",") + ";" + calcMPM.ToString.Replace(".", ",") + ";" + calcHGARandom.ToString.Replace(".", ",") + ";" + calcHGAPeakCrossover.ToString.Replace(".", ",") + ";" + calcTime.ToString.Replace(".", ",") + ";" + CInt(listMutations.First.Value.Fitness).ToString + ";" + mutationOptSpan.ToString + ";" + projectOptSpan.ToString + ";" + CInt(listNeighbours.Last.Value.Fitness).ToString + ";" + optimumUB.ToString + ";;" + bResourcesValid.ToString + ";" + bSuccessorsValid.ToString + ";" + myconst.PlanedToString(listMutations.First.Value).ToString()
            ' StreamWriter buffers the row; it reaches the file when sw is closed in the Finally
            ' block.
            sw.WriteLine(sMessage)
            If bMesure Then
                Dim bWriteDia As Boolean = False
                If bWriteDia Then
                    sw.Close()

                    Call clsDiagrammCreator.WriteFile(My.Application.Info.DirectoryPath + "\OUT\" + (New System.IO.FileInfo(sFile)).Name + "_makespan.htm", listMutations(0).Value.Diagramm, listMutations(0).Value, 0)
                End If
            End If

            Dim varoffset As Double = 0.0

            ' Percent above the stored value, e.g. best 46 against 43 gives about 6.98; without a
            ' stored value the third result stays 0.
            If optimumUB > 0 Then
                varoffset = 100 * ((listMutations.First.Value.Fitness - optimumUB) / optimumUB)
            End If

            Dim values(2) As Double

            ' Percent above newProj.MPMTime, e.g. best 66 against 60 gives 10.
            values(0) = 100 * (listMutations.First.Value.Fitness - newProj.MPMTime) / newProj.MPMTime
            values(1) = calcTime.TotalMilliseconds
            values(2) = varoffset
            Return values
        Catch ex As Exception

            ' Logs the file name and message as a row in the measure file and rethrows with the
            ' full exception text as message, which _CalcAll then prints in red.
            If sw IsNot Nothing Then
                sw.WriteLine((New System.IO.FileInfo(sFile)).Name + ";" + ex.Message)
            End If
            Throw New Exception(ex.ToString())

        Finally
            ' Closes sw on every path, flushing the row; a failure before the writer exists leaves
            ' sw Nothing and nothing to close.
            If sw IsNot Nothing Then
                sw.Close()
            End If
        End Try
    End Function

    ''' <summary>
    ''' Orders entries ascending by their Single key, which is the makespan or, after diversity
    ''' control, the biased fitness.
    ''' </summary>
    Private Function CompareByKey(a As KeyValuePair(Of Single, clsProject), b As KeyValuePair(Of Single, clsProject)) As Integer
        Try
            CompareByKey = a.Key.CompareTo(b.Key)
        Catch ex As Exception
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Runs _Calc once on a fixed J120 file from INPUT, stamped with the current time; the returned
    ''' values are dropped and True comes back when no exception occurs.
    ''' </summary>
    Public Function CalcJ120Single(maxSchedule As Integer) As Boolean
        Try
            Dim sFile As String = My.Application.Info.DirectoryPath + "\INPUT\J120.sm\j1206_6.sm"
            _Calc(sFile, Now, clsPSPLIB.eJType.Jobs120, maxSchedule)
            Return True
        Catch ex As Exception
            Throw
        End Try
    End Function

    Private Function _CalcAll_Parallel(maxSchedule As Integer, type As clsPSPLIB.eJType, Optional sample As Boolean = False) As Double()
        Try
            Dim runAvgX As Double = 0.0

            Dim runningAverageY As Double = 0.0
            Dim runAvgZ As Double = 0.0
            Dim id As Integer = 0
            Dim dStart As Date = Now

            Dim sLib As String = ""
            Select Case type
                Case clsPSPLIB.eJType.Jobs120
                    sLib = "J120.sm"
                Case clsPSPLIB.eJType.Jobs30
                    sLib = "J30"
                Case clsPSPLIB.eJType.Jobs60
                    sLib = "J60.sm"
                Case clsPSPLIB.eJType.Jobs90
                    sLib = "J90.sm"
            End Select

            ' Takes every .sm file of the chosen folder, or with sample only names ending in
            ' _1.sm.
            Dim arFiles() As String = Directory.GetFiles(My.Application.Info.DirectoryPath + "\INPUT\" + sLib + "\", "*" + If(sample = True, "_1", "") + ".sm")

            Dim id2 As Integer = 0
            Dim max2 As Integer = arFiles.Length

            Dim datacollection(0 To arFiles.Length - 1) As Double

            Console.Write(sLib.Replace("*.sm", "") + "-" + maxSchedule.ToString + ": init ...")

            Dim stddev As Double = Maths.StandardDeviation(datacollection)

            Return New Double() {runAvgX / id2, stddev, runningAverageY / id2, runAvgZ / id2}
        Catch ex As Exception
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Runs _Calc on every instance file of one set from file index startat on and returns five
    ''' values: mean deviation from MPMTime, its standard deviation over the files run, the
    ''' stage-one time sum divided by id2, mean deviation from the stored value, and the batch start
    ''' stamp.
    ''' </summary>
    Private Function _CalcAll(maxSchedule As Integer, type As clsPSPLIB.eJType, Optional sample As Boolean = False, Optional startat As Integer = 0) As Double()
        Try
            Dim runAvgX As Double = 0.0

            Dim runningAverageY As Double = 0.0
            Dim runAvgZ As Double = 0.0
            Dim id As Integer = 0
            Dim dStart As Date = Now

            Dim sLib As String = ""
            ' J30 files are read from the folder INPUT\J30, the other sets from folders whose
            ' names end in .sm.
            Select Case type
                Case clsPSPLIB.eJType.Jobs120
                    sLib = "J120.sm"
                Case clsPSPLIB.eJType.Jobs30
                    sLib = "J30"
                Case clsPSPLIB.eJType.Jobs60
                    sLib = "J60.sm"
                Case clsPSPLIB.eJType.Jobs90
                    sLib = "J90.sm"
            End Select

            ' With sample set only names ending in _1.sm are taken, i.e. instance 1 of each group;
            ' Directory.GetFiles gives no guaranteed order, so startat counts positions in this
            ' listing.
            Dim arFiles() As String = Directory.GetFiles(My.Application.Info.DirectoryPath + "\INPUT\" + sLib + "\", "*" + If(sample = True, "_1", "") + ".sm")

            Dim id2 As Integer = 0
            Dim max2 As Integer = arFiles.Length

            Dim datacollection(0 To arFiles.Length - 1) As Double

            Console.Write(sLib.Replace("*.sm", "") + "-" + maxSchedule.ToString + ": init ...")
            For Each file As String In arFiles
                Try
                    ' Files before startat are skipped but still advance id2. id counts the files
                    ' run, which fill datacollection and divide the deviations.
                    If id2 >= startat Then
                        ' All files share dStart, so they land in one output folder and, per set
                        ' code and population size, in one measure file.
                        Dim results As Double() = _Calc(file, dStart, type, maxSchedule)

                        ' runningAverageY sums stage-one milliseconds, runAvgX the deviations from
                        ' MPMTime and runAvgZ the deviations from the stored value.
                        runningAverageY = runningAverageY + results(1)
                        datacollection(id) = results(0)
                        runAvgX = runAvgX + datacollection(id)
                        runAvgZ = runAvgZ + results(2)
                        id += 1
                    End If
                    ' A file whose run throws advances neither counter, and the failure is left
                    ' out of the averages.
                    id2 += 1


                    ' Returns the cursor to column 0 so each progress line overwrites the previous
                    ' one.
                    Console.SetCursorPosition(0, System.Console.CursorTop)
                    ' Remaining-time estimate: mean milliseconds per handled file times the files
                    ' left. 4000 ms after id2 = 8 of 48 gives 500 * 40 = 20000 ms, shown as
                    ' 00:00:20.
                    Dim elTimeX As New TimeSpan(0, 0, 0, 0, Math.Round(Math.Round(runningAverageY / id2 * (max2 - id2), 0)))
                    Console.Write(sLib.Replace("*.sm", "") + "-" + maxSchedule.ToString + ":" + id2.ToString + "|" + max2.ToString + " | " + elTimeX.ToString + "                                     ")
                    RaiseEvent Progress(id2, max2)
                Catch ex As Exception
                    Console.Write(System.Environment.NewLine)
                    Console.ForegroundColor = ConsoleColor.Red
                    Console.WriteLine((New System.IO.FileInfo(file)).Name + " - " + ex.Message)
                    Console.ForegroundColor = ConsoleColor.Gray
                    Console.Write(System.Environment.NewLine)
                End Try
            Next

            ' Only the first id slots hold results, so the deviation is taken over the files
            ' actually run.
            Dim stddev As Double = Maths.StandardDeviation(datacollection.Take(id).ToArray())

            ' The fifth element is the run start as the whole number yyyyMMddHHmmss, which reads
            ' the same in every culture.
            Return New Double() {runAvgX / id, stddev, runningAverageY / id2, runAvgZ / id, CDbl(dStart.ToString("yyyyMMddHHmmss"))}

        Catch ex As Exception
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Hands the J30 set to _CalcAll_Parallel with all files.
    ''' </summary>
    Public Function Calc30All_Parallel(maxSchedule As Integer) As Double()
        Try
            Return _CalcAll_Parallel(maxSchedule, clsPSPLIB.eJType.Jobs30)
        Catch ex As Exception
            Throw
        End Try
    End Function

    ''' <summary>
    ''' The J30 wrapper starts at the first file; only the J120 wrapper passes startat on.
    ''' </summary>
    Public Function CalcJ30All(maxSchedule As Integer, Optional sample As Boolean = False) As Double()

        Try
            Return _CalcAll(maxSchedule, clsPSPLIB.eJType.Jobs30, sample)
        Catch ex As Exception
            Throw
        End Try
    End Function

    Public Function CalcJ60All(maxSchedule As Integer, Optional sample As Boolean = False) As Double()
        Try
            Dim result As Double() = _CalcAll(maxSchedule, clsPSPLIB.eJType.Jobs60, sample)
            Return result
        Catch ex As Exception
            Throw
        End Try
    End Function

    Public Function CalcJ90All(maxSchedule As Integer, Optional sample As Boolean = False) As Double()
        Try
            Return _CalcAll(maxSchedule, clsPSPLIB.eJType.Jobs90, sample)
        Catch ex As Exception
            Throw
        End Try
    End Function

    ''' <summary>
    ''' startat lets a J120 batch resume after a given number of files in the folder's listing
    ''' order.
    ''' </summary>
    Public Function CalcJ120All(maxSchedule As Integer, Optional sample As Boolean = False, Optional startat As Integer = 0) As Double()
        Try
            Return _CalcAll(maxSchedule, clsPSPLIB.eJType.Jobs120, sample, startat)
        Catch ex As Exception
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Builds the demo task set and runs the MPM analysis on it once, handing AnalyseTasks a new
    ''' dictionary copied from ts together with ts itself; newProj is discarded and True is
    ''' returned.
    ''' </summary>
    Public Function CalcDemoTask() As Boolean
        Try

            Dim ts As Dictionary(Of Integer, clsTask)

            Dim newProj As New clsProject

            Dim constr As New clsDataStruc
            ts = constr.DataToObject(_InitDemoData())

            Dim MPM As New MpmAnalyzer

            MPM.AnalyseTasks(New Dictionary(Of Integer, clsTask)(ts), ts, 0, newProj)

            Return True
        Catch ex As Exception
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Creates the data set through clsDataStruc and fills its "raw" table with demo rows before
    ''' returning it.
    ''' </summary>
    Private Function _InitDemoData() As System.Data.DataSet
        Try
            Dim objDataStruc As New clsDataStruc
            Dim ds As DataSet = objDataStruc.CreateDataSet()
            objDataStruc.FillDemoData(ds.Tables("raw"))
            Return ds
        Catch ex As Exception
            Throw
        End Try
    End Function
End Class
