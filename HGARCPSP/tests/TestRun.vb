Imports System.IO
Imports System.Text.RegularExpressions

''' <summary>
''' Steps the tests share: the program folder, the console output of a run, and the rows a run
''' writes.
''' </summary>
Friend Module TestRun
    Friend ReadOnly AppDir As String = Path.GetDirectoryName(GetType(clsTaskLib).Assembly.Location)

    ''' <summary>
    ''' Empties OUT, so the result files hold only the rows of the test's own runs.
    ''' </summary>
    Friend Sub ClearOut()
        If Directory.Exists(Path.Combine(AppDir, "OUT")) Then Directory.Delete(Path.Combine(AppDir, "OUT"), True)
    End Sub

    Friend Function Capture(run As Action) As String
        Dim saved = Console.Out
        Dim output As New StringWriter()
        Console.SetOut(output)
        Try
            run()
        Finally
            Console.SetOut(saved)
        End Try
        Return output.ToString()
    End Function

    ''' <summary>
    ''' The summary rows a mode printed, as set-budget and run start.
    ''' </summary>
    Friend Function SummaryRows(text As String) As List(Of String())
        Return Regex.Matches(text, "(J\d+-\d+) \|[^|\n]*\|[^|\n]*\|[^|\n]*\|[^|\n]*\| (\S+)\r?$", RegexOptions.Multiline).
            Cast(Of Match)().Select(Function(m) {m.Groups(1).Value, m.Groups(2).Value}).ToList()
    End Function

    ''' <summary>
    ''' OUT\&lt;start time&gt; of a set run that CalcJ..All returned.
    ''' </summary>
    Friend Function RunFolder(result As Double()) As String
        Return Path.Combine(AppDir, "OUT", result(4).ToString("0").Insert(8, "_"))
    End Function

    Friend Function MessureRows(result As Double(), file As String) As String()()
        Return IO.File.ReadAllLines(Path.Combine(RunFolder(result), file)).Select(Function(line) line.Split(";"c)).ToArray()
    End Function
End Module
