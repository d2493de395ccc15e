''' <summary>
''' Serial schedule generation: activities are placed one at a time in actList order, each at its
''' earliest precedence start, then pushed later until every resource fits.
''' </summary>
Public Class clsMakeSpanWithRes


    ''' <summary>
    ''' Bytes per Integer, since Buffer.BlockCopy offsets and counts are in bytes.
    ''' </summary>
    Private Const INT_SIZE = 4

    ''' <summary>
    ''' Berechnet die Ablaufpläne eines Projektes unter Berücksichtigung der verfügbaren Ressourcen
    ''' </summary>
    ''' <param name="actList">Liste der einzuplanenden Vorgänge</param>
    ''' <param name="projInfo">Projekt Info-Struktur</param>
    ''' <param name="diagrams">Diagramm-Tabelle</param>
    ''' <param name="res_hash">Ressourcenanspruch je Vorgang</param>
    ''' <param name="justify">Richtung der Einplanung</param>
    ''' <param name="bDocument">Bei Document=True wird die Diagramm-Tabelle gefüllt</param>
    ''' <returns>Projektdauer (Makespan)</returns>
    Public Function CalcMakeSpan(ByRef actList As HashSet(Of Integer), _
                                  ByRef projInfo As clsProject, ByRef diagrams As Dictionary(Of String, Integer()()), _
                                  ByRef res_hash As Dictionary(Of Integer, Integer()), _
                                  Optional justify As eDirection = eDirection.Left, _
                                  Optional bDocument As Boolean = False) As Integer

        Try
            Dim act As Integer
            Dim c_eoj = 0
            Dim scheduleInfos As New clsScheduleInfos(projInfo)

            scheduleInfos.Init(projInfo, diagrams, False)

            ' A predecessor's PlanedAt comes from this run only if that predecessor was placed
            ' earlier in this loop, so actList order must respect precedence.
            For Each act In actList
                Dim actTask = projInfo.TasksA(act)

                ' The task's own EarliestStart,
                ' raised to each predecessor's finish, e.g. planned at 3 with duration 4 gives 7.
                Dim earliestStart = actTask.EarliestStart

                'FAZ-Zeit berechnen
                For Each predecessor In actTask.Predecessors
                    ' Predecessor 0 is the project start and has no finish to wait for.
                    If predecessor > 0 Then
                        Dim predTask = projInfo.TasksA(predecessor)
                        Dim minFaz = predTask.PlanedAt + predTask.Duration
                        earliestStart = Math.Max(earliestStart, minFaz)
                    End If
                Next


                Dim duration As Integer = actTask.Duration
                ' Resource-Array vom Vorgang aus Resourcen-Tabelle entnehmen
                Dim res = res_hash(act)

                ' Check the resources
                Dim delta = ResourceConstraintCalc(projInfo, justify, res, earliestStart, duration, actTask.Key, scheduleInfos.maxres, scheduleInfos.actMaxResource, scheduleInfos.actPeakResource, Nothing, scheduleInfos.odiagram)


                ' Finish is start plus shift plus duration, e.g. 7 + 2 + 3 = 12; the largest
                ' finish is the makespan.
                c_eoj = Math.Max(c_eoj, (earliestStart + delta + duration))
            Next
            ' Cmax 
            projInfo.PeakResource = scheduleInfos.actPeakResource
            projInfo.Diagramm = scheduleInfos.odiagram
            Return c_eoj

        Catch ex As Exception
            Throw
        End Try
    End Function


    ''' <summary>
    ''' Collects every transitive successor into ht as a clone taken before Reset; the ContainsKey
    ''' check keeps shared successors from being visited twice.
    ''' </summary>
    Private Sub RemovePosts(task As clsTask, ByRef projInfo As clsProject, ByRef ht As Dictionary(Of Integer, clsTask))
        Try
            With task
                For Each post As Integer In .Post
                    If projInfo.Tasks.ContainsKey(post) = True Then
                        Dim temp As clsTask = projInfo.Tasks(post)
                        If Not ht.ContainsKey(post) Then
                            ht.Add(temp.Key, temp.Clone(True))
                            temp.Reset()
                            RemovePosts(temp, projInfo, ht)
                        End If
                    End If

                Next

            End With
        Catch ex As Exception
            Throw
        End Try
    End Sub



    ''' <summary>
    ''' Copies rowsize rows from rowPos, each colsize values from colPos; e.g. colPos 2 and colsize
    ''' 3 copy bytes 8 to 19 of each row. Either size 0 returns Nothing.
    ''' </summary>
    Private Function ArrayCopy(ByVal source()() As Integer, _
                                  ByVal rowsize As Integer, _
                                  ByVal colsize As Integer, _
                                  ByVal rowPos As Integer, _
                                  ByVal colPos As Integer) As Integer()()
        Try
            If (rowsize = 0 Or colsize = 0) Then Return Nothing
            Dim copy()() As Integer = New Integer(rowsize - 1)() {}
            Dim cnt As Integer = 0
            For i = rowPos To rowPos + rowsize - 1
                Dim tmp(colsize - 1) As Integer
                System.Buffer.BlockCopy(source(i), colPos * INT_SIZE, tmp, 0, colsize * INT_SIZE)
                copy(cnt) = tmp
                cnt = cnt + 1
            Next
            Return copy
        Catch ex As Exception
            Throw
        End Try
    End Function


    Public Enum eDirection
        Left
        Right
    End Enum


    ''' <summary>
    ''' Berechnet die Startzeit eines Vorganges unter Berücksichtigung der Ressourcen-Restriktion
    ''' </summary>
    ''' <param name="projInfo">Projekt Info-Struktur</param>
    ''' <param name="justify">Richtung der Einplanung</param>
    ''' <param name="resource">Ressourcenanspruch des Vorganges je Ressourcenart</param>
    ''' <param name="faz">frühester Starzeitpunkt als Basiswert für Verzug</param>
    ''' <param name="dur">Dauer</param>
    ''' <param name="tasknr">aktuell einzuplanende Aktivität</param>
    ''' <param name="maxres">Ressource-Kapazität je Ressourcenart</param>
    ''' <param name="actMaxResource">gesamt kalender Anspruch auf Ressource je Periode (Woche etc.)</param>
    ''' <param name="actPeakResource">detaillierter Ressourcenanspruch je Ressourcenart und Periode</param>
    ''' <param name="taskList">Aktuell eingeplante Vorgänge</param>
    ''' <param name="oDiagramm">Vektor aus Array für die Ganzzeit-Periode (IST-Liste für die cost Funktion)</param>
    ''' <returns>Verzug gegenüber dem frühesten Starttermin</returns>
    Public Function ResourceConstraintCalc(ByRef projInfo As clsProject, _
                                          justify As eDirection, _
                                          resource As Integer(), _
                                          faz As Integer, _
                                          dur As Integer, _
                                          tasknr As Integer, _
                                          maxres() As Integer, _
                                          ByRef actMaxResource()() As Integer, _
                                          ByRef actPeakResource()() As Integer, _
                                          ByRef taskList() As HashSet(Of Integer), _
                                          ByRef oDiagramm As Integer()()(), Optional ByVal bDoc As Boolean = False) As Integer

        Try
            ' Uberprüfen, ob die Ressource verfügbar ist

            Dim i, j As Integer
            Dim tmp As Integer
            Dim startPoint As Integer = 0
            Dim endPoint As Integer = 0

            Dim delta As Integer = 0
            Dim constraint As Boolean
            Dim resLen As Integer
            Dim ivar As Integer

            resLen = resource.Length - 1
            constraint = False
            Dim row As Integer, col As Integer

            ' Tries start faz+delta; at the first period where free capacity is below the demand,
            ' delta grows by one and every type is checked again. If a demand exceeds maxres for
            ' its type no start fits, and col runs past actPeakResource until it throws.
            While constraint = False
                startPoint = faz + delta
                ' With dur 0 endPoint is below startPoint, so nothing is checked or booked and
                ' delta stays 0.
                endPoint = startPoint + dur - 1
                constraint = True
                For i = 0 To resLen
                    tmp = maxres(i)
                    row = resource(i)


                    ' Demand 0 needs no check. Example: capacity 10, used 7, demand 4 leaves 3
                    ' free, a conflict.
                    If row > 0 Then
                        ' Settle resource requirement
                        For col = startPoint To endPoint
                            'Resource am Starttermin und der Restdauer überprüfen
                            If (tmp - actPeakResource(i)(col)) < row Then
                                constraint = False
                                delta = delta + 1
                                Exit For
                            End If
                        Next
                    End If
                    If (constraint = False) Then Exit For

                Next i


            End While
            'Verbrauch eintragen

            'Resourcen eintragen
            For i = 0 To resLen

                ' Booking starts only after a start was found where all types fit.
                ivar = resource(i)
                'Wenn die Resource des Vorganges nicht NULL ist, dann eintragen Resourcen
                If ivar > 0 Then


                    For j = startPoint To endPoint

                        Dim k As Integer

                        ' Controlled by myconst.document, not bDoc. Chart rows run from the
                        ' current usage upward, so this must come before usage is raised below;
                        ' tasks stack in booking order.
                        If (myconst.document) Then
                            For k = actPeakResource(i)(j) To actPeakResource(i)(j) + resource(i) - 1
                                oDiagramm(i)(k)(j) = tasknr
                            Next
                        End If
                        actPeakResource(i)(j) += ivar
                    Next


                End If

            Next i
            ' Later activities read this start to get their predecessor's finish.
            projInfo.TasksA(tasknr).PlanedAt = startPoint

            ' Returns the shift over faz, not the start.
            Return delta
        Catch ex As Exception
            Throw
        End Try
    End Function

End Class
