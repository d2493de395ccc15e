''' <summary>
''' Reads a project scheduling instance from a text file into the raw table of a new ActivityTask
''' and into a clsProject. Each file line is checked for a section header, which sets a parsing
''' mode, and is then parsed according to the current mode. A line starting with "*" clears the
''' mode. The precedence section creates the job rows and their successor lists. The
''' requests/durations section adds durations and resource demands to those rows, and the project
''' sections fill projInfo. After reading, predecessor lists are built by inverting the successor
''' lists.
''' </summary>
Public Class clsPSPLIB
    ''' <summary>
    ''' Mode tags held in sType while the file is read; an empty sType means lines are ignored.
    ''' </summary>
    Const TYPE_JOBS = "JOBS"
    Const TYPE_RES = "RES"
    Const TYPE_PROJ = "PROJ"
    Const TYPE_PROJRES = "PROJRES"
    ''' <summary>
    ''' Number of renewable resources read per line; the demand and availability parsers both read
    ''' exactly this many columns.
    ''' </summary>
    Dim RenewableResourceMax As Integer = 4
    Public Enum eJType
        Jobs30
        Jobs60
        Jobs90
        Jobs120
    End Enum
    Public Function Init() As Boolean
        Try
            Throw New System.NotImplementedException()
        Catch ex As Exception
            Throw
        End Try
    End Function
    ''' <summary>
    ''' projInfo is ByRef, so a clsProject created here during parsing reaches the caller; the
    ''' returned ActivityTask holds one raw row per job.
    ''' </summary>
    Public Function FileToDataSet(ByVal sFile As String, ByRef projInfo As clsProject, ByVal nType As eJType) As ActivityTask
        Try
            Dim t As New ActivityTask
            Dim MyData As ActivityTask.rawDataTable = t.raw
            Dim sType As String = ""
            If System.IO.File.Exists(sFile) Then
                Using sr As New System.IO.StreamReader(sFile)
                Do While sr.EndOfStream = False
                    Dim sLine As String = sr.ReadLine
                    ' The header check runs before the Select, so the header line itself also
                    ' reaches its section parser; the IsNumeric test on a column token skips it
                    ' and any title lines.
                    If sLine.StartsWith("PRECEDENCE RELATIONS") Then
                        sType = TYPE_JOBS
                    ElseIf sLine.StartsWith("REQUESTS/DURATIONS") Then
                        sType = TYPE_RES
                    ElseIf sLine.StartsWith("PROJECT INFORMATION") Then
                        sType = TYPE_PROJ
                    ElseIf sLine.StartsWith("RESOURCEAVAILABILITIES") Then
                        sType = TYPE_PROJRES
                    ElseIf sLine.StartsWith("*") Then
                        sType = ""
                    End If
                    Select Case sType
                        Case TYPE_JOBS
                            ' A line with leading whitespace splits into an empty first token, so
                            ' the job number is at(1); for " 1 1 3 2 3 4" the key is 1, at(3)=3
                            ' successors, and post becomes "2,3,4".
                            Dim at As String() = Text.RegularExpressions.Regex.Split(sLine, "\s+")
                            If at.Length > 1 Then
                                If IsNumeric(at(1)) Then
                                    Dim raw As ActivityTask.rawRow = MyData.NewrawRow
                                    Dim z As Integer = 0
                                    raw.key = CLng(at(1))
                                    raw.task = "Task" & CStr(raw.key)
                                    ' Duration and predecessors start empty; the requests section
                                    ' and the pass after reading fill them.
                                    raw.dur = CStr(0)
                                    raw.pre = ""
                                    Dim sb As New System.Text.StringBuilder
                                    Dim toValue As Integer = CInt(at(3))
                                    ' Successors occupy at(4) through at(3+count), joined by
                                    ' commas with none trailing; a count of 0 skips the loop and
                                    ' leaves post empty.
                                    For z = 4 To toValue + 3
                                        sb.Append(at(z))
                                        If (z < toValue + 3) Then
                                            sb.Append(",")
                                        End If
                                    Next
                                    raw.post = sb.ToString
                                    MyData.AddrawRow(raw)
                                End If
                            End If
                        Case TYPE_RES
                            Dim at As String() = Text.RegularExpressions.Regex.Split(sLine, "\s+")
                            If at.Length > 1 Then
                                Dim i As Integer = 1
                                If IsNumeric(at(i)) Then
                                    ' Without leading whitespace the first token is already
                                    ' numeric, so every column shifts left by one and i becomes 0.
                                    If IsNumeric(at(0)) Then i = 0
                                    ' Relies on the precedence section having already added the
                                    ' row for this job number.
                                    Dim raw As ActivityTask.rawRow = MyData.FindBykey(CLng(at(i)))
                                    ' Duration is two columns after the job number and demands
                                    ' follow it; for tokens "", "1", "1", "8", "4", "0", "0", "0",
                                    ' dur is "8" and renewableRes is "R1@4;R2@0;R3@0;R4@0".
                                    raw.dur = at(i + 2)
                                    Dim sb As New System.Text.StringBuilder
                                    For z = 1 To RenewableResourceMax
                                        sb.Append("R")
                                        sb.Append(z)
                                        sb.Append("@")
                                        sb.Append(at(i + 2 + z))
                                        If (z < RenewableResourceMax) Then
                                            sb.Append(";")
                                        End If
                                    Next
                                    raw.renewableRes = sb.ToString
                                End If
                            End If
                        Case TYPE_PROJ
                            ' projInfo is created on the first project-information line if the
                            ' caller passed Nothing.
                            If projInfo Is Nothing Then projInfo = New clsProject
                            Dim at As String() = Text.RegularExpressions.Regex.Split(sLine, "\s+")
                            Dim i As Integer = 1
                            ' Uses the same column shift as the requests section; the six values
                            ' are converted implicitly from strings to the Integer fields.
                            If IsNumeric(at(i)) Then
                                If IsNumeric(at(0)) Then i = 0
                                With projInfo
                                    .Nr = at(i)
                                    .Jobs = at(i + 1)
                                    .RelDate = at(i + 2)
                                    .DueDate = at(i + 3)
                                    .TardCost = at(i + 4)
                                    .MPMTime = at(i + 5)
                                End With
                            End If
                        Case TYPE_PROJRES
                            Dim at As String() = Text.RegularExpressions.Regex.Split(sLine, "\s+")
                            If at.Length > 1 Then
                                ' The line with the resource names has "R" at(1), which is not
                                ' numeric, so only the line of numbers is read.
                                If IsNumeric(at(1)) Then
                                    With projInfo
                                        ' A new dictionary is made for each matching line, so the
                                        ' last numeric line in this section sets the
                                        ' availabilities R1 to R4 from at(1) to at(4).
                                        .RenewableResources = New Generic.Dictionary(Of String, Integer)
                                        .RenewableResourcesMax = RenewableResourceMax
                                        For i = 1 To RenewableResourceMax
                                            .RenewableResources.Add("R" & CStr(i), at(i))
                                        Next
                                    End With
                                End If
                            End If
                    End Select
                Loop
                End Using
            Else
                ' A missing file raises a general Exception that the Catch below rethrows.
                Throw New Exception("File " & sFile & " not found!")
            End If
            Dim ar As String()
            ' For each row a, the key of a is appended to the pre list of each of its successors;
            ' if rows 1 and 4 both list 2 as a successor, row 2 gets pre "1,4".
            For Each a As ActivityTask.rawRow In MyData.Rows
                ar = a.post.Split(",")
                For Each k As String In ar
                    ' Splitting an empty post gives one empty token, which is skipped here, and
                    ' successor keys with no row are ignored.
                    If k <> "" Then
                        Dim b As ActivityTask.rawRow = MyData.FindBykey(CLng(k))
                        If Not b Is Nothing Then
                            b.pre &= IIf(b.pre = "", "", ",") & a.key
                        End If
                    End If
                Next
            Next
            Return t
        Catch ex As Exception
            Throw
        End Try
    End Function
End Class
