''' <summary>
''' Runs a console benchmark of schedule computations. Main reads a mode code, each TestSet routine
''' sets module-level option fields, calls the clsTaskLib methods CalcJ30All, CalcJ60All, CalcJ90All
''' and CalcJ120All for several counts, and passes each result to consoleout for one printed row.
''' The public fields act as global configuration that persists between blocks, so every block in
''' Main first calls Config_Valls_Default and then changes only the options it studies; the order of
''' blocks therefore matters. The remaining functions build an activity list from a scheduled
''' clsProject, turn task data into strings, copy collections, check a schedule against successor
''' and resource limits, and track seen activity lists by an integer key.
''' </summary>
Public Module myconst

    'Allgemeine Datenfeldnamen
    Public Const COL_TASK As String = "task"
    Public Const COL_KEY As String = "key"
    Public Const COL_DUR As String = "dur"
    Public Const COL_PRE As String = "pre"
    Public Const COL_POST As String = "post"

    'RBRS
#Region "rbrs"
    ''' <summary>
    ''' 0-random; 1-RBRS; 2-random biased RBRS
    ''' </summary>
    Public randomType As Integer = 1

    ''' <summary>
    ''' 0-left; 1-right; 2-left/right switch
    ''' </summary>
    Public justifyLeftType As Integer = 2

    Public justifyEx As Boolean = True
#End Region

    Public document As Boolean = False
    Public check As Boolean = False

    'phase 1
    Public CrossoverRate As Single = 0.0F

    Public rbrs_obj_min As Boolean = True
    Public randConst As Boolean = True
    Public randConstV As Integer = 0
    Public reuse As Boolean = False
    Public randInit As Boolean = True

    Public usePeaks As Boolean = True

    Public divider As Single = 1.0F

    Public selectBadOnes As Boolean = False

    'Option pruefen
    Public planDirect As Boolean = False


    ''' <summary>
    ''' Set to True by TestSet_phase1 and TestSet_phase1_ext and put back to False by
    ''' Config_Valls_Default.
    ''' </summary>
    Public IsHga11 As Boolean = False

    ''' <summary>
    ''' TestSet_Peaks sets this to 0 in dynamic mode and otherwise to 2, 4, 6 or 8 just before the
    ''' J30, J60, J90 and J120 call.
    ''' </summary>
    Public peakLimitConst As Integer = 10
    Public peaklimitDyn As Boolean = False
    Public peakDebels As Boolean = False
    Public peakFangWang As Boolean = False

    Public peakFangWangType As Integer = 1


    Public colors As Dictionary(Of Integer, String)
    Public RandNum As Random

    'AL Space
    Public diversityControl As Boolean = False

    'Clones
    Public detectClones As Boolean = False
    ''' <summary>
    ''' Together with detectClones, this is overwritten by Config_Valls_Default before every block
    ''' in Main, and TestSet_no_CloneCount then switches it off.
    ''' </summary>
    Public countClones As Boolean = True

    Public Pop3Enabled As Boolean

    Public Reg2Enabled As Boolean

    ''' <summary>
    ''' True only after the mode code "B"; TestSet_fangWangv3 reads it to drop the 50000 count. Main
    ''' resets it on every pass of the input loop.
    ''' </summary>
    Private bAllLimited As Boolean = False

    ''' <summary>
    ''' Holds the outcome of the mode code typed in Main. Several values are reached only by codes
    ''' that the menu does not list, such as "X", "P1A", "V3A" and "J301K".
    ''' </summary>
    Private Enum Mode
        all = 0
        allLimited = 1
        valls1 = 2
        valls2 = 3
        fang1 = 4
        fang3 = 5
        debels = 6
        clones = 7
        phase1 = 8
        phase2 = 9
        valls3 = 10
        peaks = 11
        diversity = 12

        valls3a = 13
        valls3b = 14
        valls3c = 15

        'Multipel
        J30Test1000 = 16
        J30Test50000 = 17
    End Enum

    ''' <summary>
    ''' Prints one result row: ret must be indexable with at least five entries, and ret(4) must
    ''' render as a string of at least 14 characters, or Substring throws. The cursor goes to column
    ''' 0 of the current line first, so the row starts at the line's beginning.
    ''' </summary>
    Private Sub consoleout(ret As Object, count As Object, typ As Object)
        Try

            Console.SetCursorPosition(0, Console.CursorTop)

            Console.ForegroundColor = ConsoleColor.White

            ' Example: ret(1) = 1234 prints as 12.34; ret(2) = 65432.6 is rounded to 65433
            ' milliseconds and prints as 00:01:05.4330000; a ret(4) string "ABCDEFGHIJKLMN" prints
            ' as ABCDEFGH_IJKLMN.
            Console.Write("J" & typ & "-" & count & " | " & Math.Round(ret(0), 3) & " | " & Math.Round(ret(1) / 100, 4) & " | " & New TimeSpan(0, 0, 0, 0, Math.Round(ret(2), 0)).ToString() & " | " & Math.Round(ret(3), 3) & " | " & ret(4).ToString().Substring(0, 8) & "_" & ret(4).ToString().Substring(8, 6))

            Console.ForegroundColor = ConsoleColor.Gray
            Console.Write(Environment.NewLine)
        Catch ex As Exception
            Throw
        End Try
    End Sub

#Region "Vallada 30/60 1000"
    ''' <summary>
    ''' Resets the shared options that the test blocks change, so a block does not inherit settings
    ''' from the block before it. Fields not assigned here, such as peakFangWangType,
    ''' justifyLeftType or planDirect, keep whatever earlier code left in them.
    ''' </summary>
    Public Sub Config_Valls_Default()
        Pop3Enabled = False
        Reg2Enabled = False
        CrossoverRate = 0.05 'Valls 'Beta
        randomType = 2 'Biased Sampling
        randInit = False
        randConst = False
        divider = 1 'nur Valls Programmieraufgabe
        rbrs_obj_min = True
        peakLimitConst = 0
        peaklimitDyn = False
        peakDebels = False
        peakFangWang = False
        usePeaks = True
        detectClones = True
        countClones = True
        IsHga11 = False
        diversityControl = False
    End Sub
#End Region

#Region "J30 1000"
    ''' <summary>
    ''' Runs the J30 set with count 1000 ten times on one clsTaskLib instance, so it prints ten rows
    ''' that can be compared for spread.
    ''' </summary>
    Public Sub TestSet_30_1000()
        Try
            Dim pre = False
            Dim instance As clsTaskLib = New clsTaskLib()

            Console.WriteLine("--------- J30 1000 test 10 times  -------")
            For i As Integer = 1 To 10
                For Each count In {1000}
                    consoleout(instance.CalcJ30All(count, pre), count, "30")
                Next
            Next
        Catch ex As Exception
            Throw
        End Try
    End Sub
#End Region

#Region "J30 50000"
    Public Sub TestSet_30_50000()
        Try
            Dim pre = False
            Dim instance As clsTaskLib = New clsTaskLib()

            Console.WriteLine("--------- J30 50.000 test 4 time (no Clones/Clones) -------")

            ' The four runs share one instance: the first two use clone detection and the last two
            ' run with it switched off.
            For i As Integer = 1 To 4
                Select Case i
                    Case 1
                        detectClones = True
                    Case 2
                        detectClones = True
                    Case 3
                        detectClones = False
                    Case 4
                        detectClones = False
                End Select

                For Each count In {50000}
                    consoleout(instance.CalcJ30All(count, pre), count, "30")
                Next
            Next
        Catch ex As Exception
            Throw
        End Try
    End Sub
#End Region

#Region "Clones"
    Public Sub TestSet_allow_Clones()

        Try
            Dim pre = False
            Dim instance As clsTaskLib = New clsTaskLib()

            Console.WriteLine("--------- Allow clones  -------")
            ' Only this flag differs from the defaults, so the rows show the effect of allowing
            ' clones for each instance size and count.
            detectClones = False

            For Each count In {1000, 5000}
                consoleout(instance.CalcJ30All(count, pre), count, "30")
                consoleout(instance.CalcJ60All(count, pre), count, "60")
                consoleout(instance.CalcJ90All(count, pre), count, "90")
                consoleout(instance.CalcJ120All(count, pre, 0), count, "120")
            Next

        Catch ex As Exception
            Throw
        End Try
    End Sub
#End Region

#Region "AL Diversity"
    Public Sub TestSet_diversity()
        Try
            Dim pre = False
            Dim instance As clsTaskLib = New clsTaskLib()

            Console.WriteLine("--------- Diversity  -------")
            ' Set here and never reset in this routine; in Main, only the "X" code reaches it.
            diversityControl = True

            For Each count In {1000, 5000}
                consoleout(instance.CalcJ30All(count, pre), count, "30")
                consoleout(instance.CalcJ60All(count, pre), count, "60")
                consoleout(instance.CalcJ90All(count, pre), count, "90")
                consoleout(instance.CalcJ120All(count, pre, 0), count, "120")
            Next

        Catch ex As Exception
            Throw
        End Try
    End Sub
#End Region

#Region "No CloneCount"
    Public Sub TestSet_no_CloneCount()

        Try
            Dim pre = False
            Dim instance As clsTaskLib = New clsTaskLib()

            Console.WriteLine("--------- No clones count  -------")
            detectClones = True
            ' Clone detection stays on, but countClones is switched off, so this set differs from
            ' TestSet_allow_Clones.
            countClones = False

            For Each count In {1000, 5000}
                consoleout(instance.CalcJ30All(count, pre), count, "30")
                consoleout(instance.CalcJ60All(count, pre), count, "60")
                consoleout(instance.CalcJ90All(count, pre), count, "90")
                consoleout(instance.CalcJ120All(count, pre, 0), count, "120")
            Next

        Catch ex As Exception
            Throw
        End Try
    End Sub
#End Region

#Region "Peaks"
    Public Sub TestSet_Peaks()
        Try
            Dim pre = False
            Dim instance As clsTaskLib = New clsTaskLib()

            ' The dynamic run comes first with the constant limit at 0. In the second run the
            ' constant limit grows with instance size: 2 for J30, 4 for J60, 6 for J90 and 8 for
            ' J120.
            For Each usedynPeakLimit In {True, False}

                Console.WriteLine("--------- PEAK MAX --- " & "DYN --- " & usedynPeakLimit.ToString() & " -------")
                peaklimitDyn = usedynPeakLimit
                If usedynPeakLimit = True Then peakLimitConst = 0
                For Each count In {1000, 5000}
                    ' This assignment sits inside the count loop, so each count starts again from
                    ' the J30 limit after the J120 call set it to 8.
                    If usedynPeakLimit = False Then peakLimitConst = 2

                    consoleout(instance.CalcJ30All(count, pre), count, "30")

                    If usedynPeakLimit = False Then peakLimitConst = 4

                    consoleout(instance.CalcJ60All(count, pre), count, "60")

                    If usedynPeakLimit = False Then peakLimitConst = 6

                    consoleout(instance.CalcJ90All(count, pre), count, "90")

                    If usedynPeakLimit = False Then peakLimitConst = 8

                    consoleout(instance.CalcJ120All(count, pre, 0), count, "120")
                Next
            Next
        Catch ex As Exception
            Throw
        End Try
    End Sub
#End Region

#Region "PhaseI Reg2"
    Public Sub TestSet_phase1_ext()
        Try
            Dim pre = False
            Dim instance As clsTaskLib

            ' Peaks are switched off and IsHga11 is switched on for both crossover rates. These
            ' settings stay in force until the next Config_Valls_Default.
            IsHga11 = True
            usePeaks = False

            For Each extentedR In {0.0F, 0.05F}
                CrossoverRate = extentedR
                ' Unlike the other test sets, this one creates a new clsTaskLib for each crossover
                ' rate, 0 and 0.05.
                instance = New clsTaskLib()

                Console.WriteLine("--------- PHASE 1 ohne Crossover " & extentedR & "  -------")
                For Each count In {1000, 5000}
                    consoleout(instance.CalcJ30All(count, pre), count, "30")
                    consoleout(instance.CalcJ60All(count, pre), count, "60")
                    consoleout(instance.CalcJ90All(count, pre), count, "90")
                    consoleout(instance.CalcJ120All(count, pre, 0), count, "120")
                Next
            Next
        Catch ex As Exception
            Throw
        End Try
    End Sub
#End Region

#Region "Debels"
    Public Sub TestSet_debels()
        Try
            Dim pre = False
            Dim instance As clsTaskLib = New clsTaskLib()

            ' Only peakDebels is turned on on top of the defaults.
            peakDebels = True

            Console.WriteLine("--------- PEAK Debels -------")
            For Each count In {1000, 5000}
                consoleout(instance.CalcJ30All(count, pre), count, "30")
                consoleout(instance.CalcJ60All(count, pre), count, "60")
                consoleout(instance.CalcJ90All(count, pre), count, "90")
                consoleout(instance.CalcJ120All(count, pre, 0), count, "120")
            Next
        Catch ex As Exception
            Throw
        End Try
    End Sub
#End Region

#Region "Fang/Wang V3"
    Public Sub TestSet_fangWangv3()

        Try
            Dim pre = False
            Dim instance As clsTaskLib = New clsTaskLib()

            peakFangWang = True
            ' Turning peakDebels off ensures only the peakFangWang option is active here.
            peakDebels = False

            For Each version In {3}

                peakFangWangType = version

                Console.WriteLine("--------- PEAK Fang/Wang v" & version & "-------")

                Dim counts As Integer() = {1000, 5000, 50000}
                ' With the "B" code the 50000 count is left out, so the rows cover only 1000 and
                ' 5000.
                If bAllLimited Then counts = {1000, 5000}

                For Each count In counts
                    consoleout(instance.CalcJ30All(count, pre), count, "30")
                    consoleout(instance.CalcJ60All(count, pre), count, "60")
                    consoleout(instance.CalcJ90All(count, pre), count, "90")
                    consoleout(instance.CalcJ120All(count, pre, 0), count, "120")
                Next
            Next
        Catch ex As Exception
            Throw
        End Try
    End Sub
#End Region

#Region "Fang/Wang V1/2"
    Public Sub TestSet_fangWang()

        Try
            Dim pre = False
            Dim instance As clsTaskLib = New clsTaskLib()

            peakFangWang = True
            peakDebels = False

            ' Version 1 and then version 2 run on the same instance, and each is written to
            ' peakFangWangType before its four calls.
            For Each version In {1, 2}

                peakFangWangType = version

                Console.WriteLine("--------- PEAK Fang/Wang v" & version & "-------")
                For Each count In {1000, 5000}
                    consoleout(instance.CalcJ30All(count, pre), count, "30")
                    consoleout(instance.CalcJ60All(count, pre), count, "60")
                    consoleout(instance.CalcJ90All(count, pre), count, "90")
                    consoleout(instance.CalcJ120All(count, pre, 0), count, "120")
                Next
            Next
        Catch ex As Exception
            Throw
        End Try
    End Sub
#End Region

#Region "Phase 1"
    Public Sub TestSet_phase1()
        Try
            Dim pre = False

            ' Unlike TestSet_phase1_ext, this leaves usePeaks and CrossoverRate at the defaults.
            IsHga11 = True

            Dim instance As clsTaskLib = New clsTaskLib()

            Console.WriteLine("--------- PHASE 1 -------")
            For Each count In {1000, 5000}
                consoleout(instance.CalcJ30All(count, pre), count, "30")
                consoleout(instance.CalcJ60All(count, pre), count, "60")
                consoleout(instance.CalcJ90All(count, pre), count, "90")
                consoleout(instance.CalcJ120All(count, pre, 0), count, "120")
            Next
        Catch ex As Exception
            Throw
        End Try
    End Sub
#End Region

    ''' <summary>
    ''' Asks for a mode code until a known one is typed, runs the matching blocks in the fixed order
    ''' below, and waits for a key at the end. Any exception thrown by a block is printed in red
    ''' instead of ending the process.
    ''' </summary>
    Public Sub Main()
        Try

            Console.ForegroundColor = ConsoleColor.Gray
            Dim instance As clsTaskLib = New clsTaskLib
            Dim all = False
            Dim chosenMode As Mode

            Dim text As String

            Do
                Console.WriteLine("Please choose the program mode")
                Console.WriteLine("")
                Console.WriteLine("[A] All tests")
                Console.WriteLine("[C] Clones (activity lists) allowed")
                Console.WriteLine("[D] Debels")
                Console.WriteLine("[F1] Fang/Wang Version 1 and 2")
                Console.WriteLine("[F3] Fang/Wang Version 3")
                Console.WriteLine("[P] Peaks restriction")
                Console.WriteLine("[P1] Phase 1 Extended")
                Console.WriteLine("[V1] Default settings - Standard set")
                Console.WriteLine("[V2] Default settings - J120 Ext")
                Console.WriteLine("")

                ' These are reset on every pass, so an unknown code does not leave flags from an
                ' earlier code set.
                all = False
                bAllLimited = False
                chosenMode = Mode.all

                text = Console.ReadLine()

                ' Codes are matched without regard to case. "A" selects every block guarded by
                ' 'all' with full counts, and "B" selects the same blocks with reduced counts.
                Select Case text.ToUpper()
                    Case "A"
                        all = True
                        Exit Do
                    Case "X"
                        chosenMode = Mode.diversity
                        Exit Do
                    Case "C" 'Clones
                        chosenMode = Mode.clones
                        Exit Do
                    Case "D" 'Debels
                        chosenMode = Mode.debels
                        Exit Do
                    Case "F1" 'Fang v1 v2
                        chosenMode = Mode.fang1
                        Exit Do
                    Case "F3" 'Fang v3
                        chosenMode = Mode.fang3
                        Exit Do
                    Case "P" 'Peaks
                        chosenMode = Mode.peaks
                        Exit Do
                    Case "P1A" 'Phase I
                        chosenMode = Mode.phase1
                        Exit Do
                    Case "P1" 'Phase I Extended
                        chosenMode = Mode.phase2
                        Exit Do
                    Case "V1"
                        chosenMode = Mode.valls1
                        Exit Do
                    Case "V2"
                        chosenMode = Mode.valls2
                        Exit Do
                    Case "V3"
                        chosenMode = Mode.valls3
                        Exit Do
                    Case "V3A"
                        chosenMode = Mode.valls3a
                        Exit Do
                    Case "V3B"
                        chosenMode = Mode.valls3b
                        Exit Do
                    Case "V3C"
                        chosenMode = Mode.valls3c
                        Exit Do
                    ' "B" sets both all and allLimited. The valls1 and valls2 blocks compare
                    ' chosenMode with allLimited to shorten their counts, and TestSet_fangWangv3
                    ' reads bAllLimited.
                    Case "B"
                        chosenMode = Mode.allLimited
                        all = True
                        bAllLimited = True
                        Exit Do
                    Case "J301K"
                        chosenMode = Mode.J30Test1000
                        Exit Do
                    Case "J3050K"
                        chosenMode = Mode.J30Test50000
                        Exit Do

                    Case Else
                        Console.ForegroundColor = ConsoleColor.Red

                        Console.WriteLine("Mode unknown!")
                        Console.ForegroundColor = ConsoleColor.Gray

                End Select
            Loop

            Console.WriteLine("++++++++++++++++++++++++++++")
            Console.WriteLine("++++ Mode " & text & " begin  ++++++++")
            Console.WriteLine("++++++++++++++++++++++++++++")
            Console.WriteLine("")

            'J30-1000
            If chosenMode = Mode.J30Test1000 Then
                ' Each block begins with Config_Valls_Default, because the test set before it may
                ' have changed the shared options.
                Config_Valls_Default()
                TestSet_30_1000()
            End If

            'J30-50000
            If chosenMode = Mode.J30Test50000 Then
                Config_Valls_Default()
                TestSet_30_50000()
            End If

            'Diversity
            If chosenMode = Mode.diversity Then
                Config_Valls_Default()
                TestSet_diversity()
            End If

            'Clone
            If all Or chosenMode = Mode.clones Then
                Config_Valls_Default()
                TestSet_allow_Clones()
            End If

            'fang
            If all Or chosenMode = Mode.fang3 Then
                Config_Valls_Default()
                TestSet_fangWangv3()
            End If

            'fang
            If all Or chosenMode = Mode.fang1 Then
                Config_Valls_Default()
                TestSet_fangWang()
            End If

            'debels
            If all Or chosenMode = Mode.debels Then
                Config_Valls_Default()
                TestSet_debels()
            End If

            'PhaseI Extended 
            If all Or chosenMode = Mode.phase2 Then
                Config_Valls_Default()
                TestSet_phase1_ext()
            End If

            'PhaseI 
            If chosenMode = Mode.phase1 Then
                Config_Valls_Default()
                TestSet_phase1()
            End If

            'peaks
            If all Or chosenMode = Mode.peaks Then
                Config_Valls_Default()
                TestSet_Peaks()
            End If

            ' This block and the next use the instance created at the start of Main rather than
            ' one of their own.
            If all Or chosenMode = Mode.valls1 Then
                Config_Valls_Default()
                Console.WriteLine("--------- HGA Default Standard set -------")
                Dim counts As Integer() = {1000, 5000, 50000}
                ' Under "A" chosenMode is Mode.all, so the 50000 count stays; only "B" removes it.
                If chosenMode = Mode.allLimited Then counts = {1000, 5000}
                For Each count In counts
                    ' At count 50000, detectClones is switched off for the J30 call. The
                    ' Config_Valls_Default call that follows switches it back on for J60, J90 and
                    ' J120, and for the next count.
                    If count = 50000 Then detectClones = False
                    consoleout(instance.CalcJ30All(count, False), count, "30")
                    Config_Valls_Default()
                    consoleout(instance.CalcJ60All(count, False), count, "60")
                    consoleout(instance.CalcJ90All(count, False), count, "90")
                    consoleout(instance.CalcJ120All(count, False, 0), count, "120")
                Next
            End If

            If all Or chosenMode = Mode.valls2 Then
                Config_Valls_Default()
                Console.WriteLine("--------- HGA Default 120 EXT -------")

                ' Under "B" the 100000 count is dropped from the J120 extended run.
                Dim counts As Integer() = {2500, 10000, 25000, 100000}
                If chosenMode = Mode.allLimited Then counts = {2500, 10000, 25000}
                For Each count In counts
                    consoleout(instance.CalcJ120All(count, False, 0), count, "120")
                Next
            End If

            If chosenMode = Mode.valls3 Then
                Config_Valls_Default()
                ' After the defaults, this variant also turns off clone detection and sets divider
                ' to 2.
                detectClones = False
                divider = 2

                Console.WriteLine("--------- HGA Default 120 EXT Special 1-------")
                For Each count In {1000, 100000}
                    consoleout(instance.CalcJ120All(count, False, 0), count, "120")
                Next
            End If
            If chosenMode = Mode.valls3a Then
                Config_Valls_Default()
                Console.WriteLine("--------- HGA Default 120 EXT Special 2-------")
                For Each count In {100000}
                    consoleout(instance.CalcJ120All(count, False, 0), count, "120")
                Next
            End If
            If chosenMode = Mode.valls3b Then
                Config_Valls_Default()
                Console.WriteLine("--------- HGA Default 120 EXT Special 3-------")
                For Each count In {100000}
                    ' The V3B and V3C variants differ from V3A only in the third argument of
                    ' CalcJ120All, which is 199 and 399 here against 0 elsewhere.
                    consoleout(instance.CalcJ120All(count, False, 199), count, "120")
                Next
            End If
            If chosenMode = Mode.valls3c Then
                Config_Valls_Default()
                Console.WriteLine("--------- HGA Default 120 EXT Special 4-------")
                For Each count In {100000}
                    consoleout(instance.CalcJ120All(count, False, 399), count, "120")
                Next
            End If


            Console.WriteLine("+++++++++ Finished +++++++")
            Console.ReadKey()

        Catch ex As Exception
            Console.ForegroundColor = ConsoleColor.Red
            Console.WriteLine(ex.ToString())
            Console.ForegroundColor = ConsoleColor.Gray
            Console.ReadKey()


        End Try
    End Sub

    ''' <summary>
    ''' Orders two pairs by Key alone, ascending; the values play no part. It fits the Comparison
    ''' delegate shape used by List.Sort.
    ''' </summary>
    Private Function CompareByKey(a As KeyValuePair(Of Integer, Integer), b As KeyValuePair(Of Integer, Integer)) As Integer

        Try
            Return a.Key.CompareTo(b.Key)
        Catch
            Throw
        End Try
    End Function


    ''' <summary>
    ''' Builds the activity list from a schedule. Tasks are ordered by start time, with Key breaking
    ''' ties; the first task in that order is skipped and each later key is added. Each added task
    ''' also gets its 1-based Position in that order.
    ''' </summary>
    Public Function GetAL(ByRef proj As clsProject) As HashSet(Of Integer)
        Try
            Dim EAlist As New List(Of KeyValuePair(Of Integer, Integer))
            Dim position As Integer = 0
            Dim activityList As New HashSet(Of Integer)

            Dim i As Integer = 0

            ' Example: keys 0, 2, 1, 3 starting at 0, 0, 3 and 5 give the order 0, 2, 1, 3. Key 0
            ' is skipped, keys 2, 1 and 3 are added with positions 1, 2 and 3, and with
            ' diversityControl their distances are 0, 3 and 2.
            For Each at In proj.TasksA.OrderBy(Function(x) x.PlanedAt).ThenBy(Function(x) x.Key)
                If position > 0 Then
                    activityList.Add(at.Key) 'At.Key==Aktuelle Activity Key
                    proj.TasksA(at.Key).Position = position
                    If diversityControl Then
                        ' Distance is the start time minus the start of the previous added task; i
                        ' starts at 0, so the first added task gets its own start time. TasksA is
                        ' indexed here by the task's Key.
                        proj.TasksA(at.Key).DistanceInActivityListToPredecessor = at.PlanedAt - i
                        i = at.PlanedAt
                    End If
                End If

                position += 1
            Next

            If diversityControl Then
                ' MaxDistance is the sum of the largest distances over the top half of all tasks,
                ' the skipped one included. Math.Round uses banker's rounding, so 7 tasks take the
                ' top 4 and 5 tasks take the top 2.
                Dim sum = proj.TasksA.OrderByDescending(Function(x) x.DistanceInActivityListToPredecessor).[Select](Function(x) x.DistanceInActivityListToPredecessor).Take(Math.Round(0.5 * proj.TasksA.Count))

                Dim sumt = sum.Sum()
                proj.MaxDistance = sumt
            End If

            Return activityList
        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Copies the inclusive block of rows row_min..row_max and columns col_min..col_max into a new
    ''' zero-based array. For example, rows 1..2 and columns 0..1 give a 2x2 result whose
    ''' result(0,0) is values(1,0). Bounds outside values throw an IndexOutOfRangeException.
    ''' </summary>
    Public Function SubArray(Of T)(ByVal values As T(,), row_min As Integer, row_max As Integer, col_min As Integer, col_max As Integer) As T(,)
        Dim num_rows = row_max - row_min + 1
        Dim num_cols = col_max - col_min + 1
        ' When row_max equals row_min - 1 the result has zero rows; a larger gap gives a negative
        ' upper bound, and creating the array then fails.
        Dim result(0 To num_rows - 1, 0 To num_cols - 1) As T
        For r = 0 To num_rows - 1
            For c = 0 To num_cols - 1
                result(r, c) = values(r + row_min, c + col_min)
            Next c
        Next r
        Return result
    End Function

    ''' <summary>
    ''' Works like SubArray, but reads from a jagged array and still returns a rectangular one.
    ''' Every row used must be long enough for col_max.
    ''' </summary>
    Public Function SubArrayB(Of T)(ByVal values As T()(), row_min As Integer, row_max As Integer, col_min As Integer, col_max As Integer) As T(,)
        Dim num_rows = row_max - row_min + 1
        Dim num_cols = col_max - col_min + 1
        Dim result(0 To num_rows - 1, 0 To num_cols - 1) As T

        For r = 0 To num_rows - 1
            For c = 0 To num_cols - 1
                result(r, c) = values(r + row_min)(c + col_min)
            Next c
        Next r
        Return result
    End Function


    ''' <summary>
    ''' Writes a separator after every element, the last one included: {3, 1} becomes "3|1|", and an
    ''' empty set becomes "". HashToString leaves the final separator out.
    ''' </summary>
    Public Function ListToString(xlist As HashSet(Of Integer)) As String
        Try
            Dim sb As New Text.StringBuilder()

            For Each stellen As Integer In xlist
                sb.Append(stellen.ToString())
                sb.Append("|")
            Next

            Return sb.ToString()
        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Gives the same text as ListToString, but returns the StringBuilder so the caller can keep
    ''' appending to it.
    ''' </summary>
    Public Function ListToStringB(xlist As HashSet(Of Integer)) As System.Text.StringBuilder
        Try
            Dim sb As New System.Text.StringBuilder()

            For Each stellen As Integer In xlist
                sb.Append(stellen.ToString())
                sb.Append("|")
            Next

            Return sb
        Catch
            Throw
        End Try
    End Function


    ''' <summary>
    ''' Turns a list into one integer by weighting each element with its 1-based position in
    ''' enumeration order. For example, {3, 1, 2} gives 3*1 + 1*2 + 2*3 = 11. IsClone and
    ''' UpdateCloneList use this number as the key of an activity list.
    ''' </summary>
    Public Function ListToInt32(xlist As HashSet(Of Integer)) As Integer
        Try
            Dim int As Integer = 0
            Dim pos As Integer = 1

            For Each stellen As Integer In xlist
                int += stellen * pos
                pos += 1
            Next

            Return int
        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Writes each task's Post set in braces, separated by ", ", for example "{1, 2}, {3}, {}".
    ''' Tasks with an empty Post set still get "{}".
    ''' </summary>
    Public Function PostToString(projInfo As clsProject) As String
        Try
            Dim sb As New System.Text.StringBuilder()

            For Each at In projInfo.TasksA
                sb.Append("{")
                sb.Append(HashToString(at.Post, ", "))
                sb.Append("}")
                ' Compares by reference with the last task, so the separator is left out only
                ' after the last item of TasksA.
                If Not at Is projInfo.TasksA.Last Then sb.Append(", ")
            Next

            Return sb.ToString()
        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Writes one segment per renewable resource, each opened by "|" and listing every task's
    ''' demand for that resource, then closes with a final "|". For example, two resources and three
    ''' tasks give "|0, 2, 1|0, 3, 0|".
    ''' </summary>
    Public Function ResToString(projInfo As clsProject) As String
        Try
            Dim sb As New System.Text.StringBuilder()
            For Each res In projInfo.RenewableResources.Keys
                sb.Append("|")
                For Each at In projInfo.TasksA
                    ' Each task must have an entry for every key in the project's
                    ' RenewableResources, or the dictionary lookup throws.
                    sb.Append(at.RenewableResources(res).ToString())
                    If Not at Is projInfo.TasksA.Last Then sb.Append(", ")
                Next
            Next
            sb.Append("|")

            Return sb.ToString()
        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Lists start times for every task except the first in TasksA order, separated by ", ". With a
    ''' single task the builder stays empty.
    ''' </summary>
    Public Function PlanedToString(projInfo As clsProject) As System.Text.StringBuilder
        Try
            Dim sb As New System.Text.StringBuilder()
            Dim i As Integer = 0
            For Each at In projInfo.TasksA
                If i > 0 Then
                    sb.Append(at.PlanedAt.ToString())
                    If Not at Is projInfo.TasksA.Last Then sb.Append(", ")
                End If
                i += 1
            Next

            Return sb
        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Lists durations in the same way as PlanedToString: the first task in TasksA is skipped and
    ''' ", " separates the rest.
    ''' </summary>
    Public Function TaskDurToString(projInfo As clsProject) As String
        Try
            Dim sb As New System.Text.StringBuilder()
            Dim i As Integer = 0

            For Each at In projInfo.TasksA
                If i > 0 Then
                    sb.Append(at.Duration.ToString())
                    If Not at Is projInfo.TasksA.Last Then sb.Append(", ")
                End If
                i += 1
            Next

            Return sb.ToString()
        Catch
            Throw
        End Try
    End Function

    Public Function HashToString(xlist As HashSet(Of Integer), Optional delimiter As String = "|") As String
        Try
            Dim sb As New System.Text.StringBuilder()

            Dim count As Integer = xlist.Count - 1
            Dim i As Integer = 0

            For Each stellen As Integer In xlist
                sb.Append(stellen.ToString())
                ' The separator goes only between elements, so {3, 1} with the default gives
                ' "3|1", and a one-element set gets none.
                If i < count Then sb.Append(delimiter)
                i += 1
            Next

            Return sb.ToString()
        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Only the values are written, in the dictionary's enumeration order; keys are ignored. For
    ''' example, {"a":5, "b":7} with the default gives "5|7".
    ''' </summary>
    Public Function DicToString(xlist As Dictionary(Of String, Integer), Optional delimiter As String = "|") As String
        Try
            Dim sb As New System.Text.StringBuilder()

            Dim count As Integer = xlist.Values.Count - 1
            Dim i As Integer = 0

            For Each stellen As Integer In xlist.Values
                sb.Append(stellen.ToString())
                If i < count Then sb.Append(delimiter)
                i += 1
            Next

            Return sb.ToString()
        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Builds a new dictionary with the same capacity and key comparer. Keys are shared, and each
    ''' value is replaced by the result of its own ICloneable.Clone, so how deep the copy goes
    ''' depends on that type's Clone.
    ''' </summary>
    Public Function CloneDictionary(Of TKey, TValue As ICloneable
                                        )(ByVal original As Dictionary(Of TKey, TValue)) As Dictionary(Of TKey, TValue)
        Try
            Dim clone As Dictionary(Of TKey, _
                                      TValue) = New Dictionary(Of TKey, _
                                      TValue)(original.Count, _
                                      original.Comparer)

            For Each element As KeyValuePair(Of TKey, _
                                                TValue) In original
                ' CType converts the Object returned by Clone back to TValue; a Clone that returns
                ' another type makes this throw.
                clone.Add(element.Key, CType(element.Value.Clone, _
                                                TValue))
            Next

            Return clone
        Catch
            Throw
        End Try
    End Function

    Public Function CloneHashSet(Of TKey)(ByVal original As HashSet(Of TKey)) As HashSet(Of TKey)
        Try
            ' The copy uses the default equality comparer for TKey, not the comparer of the
            ' original set. Elements are added as they are, so reference-type elements are shared.
            Dim clone As New HashSet(Of TKey)

            For Each element As TKey In original
                clone.Add(element)
            Next

            Return clone
        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Checks that every task starts at or after 0 and that each of its successors starts no
    ''' earlier than the task's finish. A violation throws an exception naming the task, so a caller
    ''' gets either True or an exception.
    ''' </summary>
    Public Function SuccessorValidation(pruef As clsProject) As Boolean
        Try

            Dim answer As Boolean = True

            For Each currentTask In pruef.TasksA
                If currentTask.PlanedAt < 0 Then Throw New Exception("invalid schedule: Task " & currentTask.Key & " planed negative")

                For Each Post In currentTask.Post
                    ' A successor key of 0 ends the scan of that task's Post set, and any keys
                    ' enumerated after it are not checked.
                    If Post = 0 Then Exit For

                    ' Example: a task that starts at 2 with duration 3 finishes at 5, so a
                    ' successor that starts at 4 throws, while one that starts at 5 passes.
                    If pruef.TasksA(Post).PlanedAt < currentTask.PlanedAt + currentTask.Duration Then
                        answer = False
                        Throw New Exception("invalid schedule: Task " & currentTask.Key & " Post " & Post)
                    End If
                Next
            Next


            Return answer
        Catch ex As Exception
            Throw
        End Try
    End Function

    ''' <summary>
    ''' For each time step from 0 up to pruef.Fitness inclusive, sums the demand of every task
    ''' running at that step for each renewable resource, and throws on the first step where the sum
    ''' exceeds the project's capacity. Otherwise it returns True.
    ''' </summary>
    Public Function ResourceValidation(pruef As clsProject) As Boolean
        Try

            Dim answer As Boolean = True
            Dim usage As Integer = 0
            Dim t As Integer = 0

            For t = 0 To pruef.Fitness
                For Each res In pruef.RenewableResources.Keys
                    usage = 0
                    For Each currentTask In pruef.TasksA
                        ' A task occupies the steps from PlanedAt to PlanedAt + Duration - 1:
                        ' starting at 3 with duration 2, it counts at steps 3 and 4. A task with
                        ' duration 0 never counts.
                        If currentTask.PlanedAt <= t And t <= currentTask.PlanedAt + currentTask.Duration - 1 Then
                            usage += currentTask.RenewableResources(res)
                        End If
                    Next
                    If usage > pruef.RenewableResources(res) Then
                        answer = False
                        Throw New Exception("invalid schedule: RES " & res & " t " & t)
                    End If
                Next
            Next


            Return answer
        Catch ex As Exception
            Throw
        End Try
    End Function


    ''' <summary>
    ''' Makes a full copy by a BinaryFormatter round trip through a memory stream. Every object
    ''' reached from obj must be serializable, or Serialize throws a SerializationException.
    ''' </summary>
    Public Function DeepClone(obj As Object) As Object
        Dim objResult As Object = Nothing

        Using ms As New System.IO.MemoryStream()
            Dim bf As New System.Runtime.Serialization.Formatters.Binary.BinaryFormatter()
            bf.Serialize(ms, obj)

            ms.Position = 0
            objResult = bf.Deserialize(ms)
        End Using

        Return objResult
    End Function

    ''' <summary>
    ''' Removes the key of the given activity list, computed by ListToInt32, from clonelist if it is
    ''' there, so that a later IsClone call treats that list as new again.
    ''' </summary>
    Public Function UpdateCloneList(ByRef clonelist As HashSet(Of Integer), al As HashSet(Of Integer)) As Boolean
        Try
            Dim check As Integer = ListToInt32(al)

            If clonelist.Contains(check) Then
                clonelist.Remove(check)
            End If
        Catch ex As Exception
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Records the key of the activity list, computed by ListToInt32. It returns True and adds the
    ''' key when the key is not in clonelist yet, and returns False when the key was already
    ''' recorded.
    ''' </summary>
    Public Function IsClone(ByRef clonelist As HashSet(Of Integer), al As HashSet(Of Integer)) As Boolean
        Try
            Dim check As Integer = ListToInt32(al)

            If clonelist.Contains(check) Then
                Return False
            Else
                clonelist.Add(check)
                Return True
            End If
        Catch ex As Exception
            Throw
        End Try
    End Function
End Module
