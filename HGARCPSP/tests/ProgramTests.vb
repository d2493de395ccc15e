Imports System.Globalization
Imports System.IO
Imports System.Threading
Imports Xunit

''' <summary>
''' The program's jobs run from the start on the shipped INPUT data.
''' </summary>
Public Class ProgramTests

    <Fact>
    Public Sub Main_RepeatsTheMenuOnUnknownText_ThenRunsTheModeToFinished()
        ClearOut()
        Thread.CurrentThread.CurrentCulture = New CultureInfo("en-US")
        Console.SetIn(New StringReader("zz" & vbLf & "C" & vbLf))
        Dim text = Capture(AddressOf myconst.Main)

        Dim unknown = text.IndexOf("Mode unknown!")
        Assert.True(unknown > 0)
        Assert.True(text.IndexOf("Please choose the program mode", unknown) > unknown)
        Assert.Contains("++++ Mode C begin", text)
        Assert.EndsWith("+++++++++ Finished +++++++", text.TrimEnd())
        Assert.DoesNotContain(".sm - ", text)

        ' One summary row per set and budget, ending in the run start yyyyMMdd_HHmmss.
        Dim rows = SummaryRows(text)
        Assert.Equal({"J30-1000", "J60-1000", "J90-1000", "J120-1000", "J30-5000", "J60-5000", "J90-5000", "J120-5000"}, rows.Select(Function(r) r(0)))
        Assert.All(rows, Sub(r) Assert.Matches("^\d{8}_\d{6}$", r(1)))

        ' One row per instance in OUT\<start time>\<set>_<population>_messure.txt.
        Dim lines = File.ReadAllLines(Path.Combine(AppDir, "OUT", rows(0)(1), "J30_49_messure.txt"))
        Assert.Equal(3, lines.Length)
        Assert.All(lines, Sub(line) Assert.Equal(24, line.Split(";"c).Length))
    End Sub

    ''' <summary>
    ''' The options each mode sets, with every produced schedule validated.
    ''' </summary>
    <Theory>
    <InlineData("X")>
    <InlineData("D")>
    <InlineData("F1")>
    <InlineData("F3")>
    <InlineData("P-dynamic")>
    <InlineData("P-constant")>
    <InlineData("P1")>
    Public Sub EveryModesOptions_GiveValidSchedulesForEveryInstance(mode As String)
        ClearOut()
        Config_Valls_Default()
        Select Case mode
            Case "X" : diversityControl = True
            Case "D" : peakDebels = True
            Case "F1", "F3"
                peakFangWang = True
                peakFangWangType = CInt(mode.Substring(1))
            Case "P-dynamic" : peaklimitDyn = True
            Case "P-constant" : peakLimitConst = 2
            Case "P1"
                IsHga11 = True
                usePeaks = False
                CrossoverRate = 0
        End Select
        check = True
        Try
            Dim result As Double() = Nothing
            ' J60 gives Fang/Wang version 3 two windows.
            Dim text = Capture(Sub() result = New clsTaskLib().CalcJ60All(1000))

            Assert.DoesNotContain(".sm - ", text)
            Dim rows = MessureRows(result, "J60_49_messure.txt")
            Assert.Equal(2, rows.Length)
            ' The resource and successor checks of the best schedule.
            Assert.All(rows, Sub(r) Assert.Equal({"True", "True"}, {r(21), r(22)}))
        Finally
            check = False
        End Try
    End Sub

    <Fact>
    Public Sub CalcJ120Single_RunsJ1206_6Once()
        ClearOut()
        Config_Valls_Default()
        Dim start = Now
        Assert.True(New clsTaskLib().CalcJ120Single(1000))

        Dim folder = Directory.GetDirectories(Path.Combine(AppDir, "OUT")).Single()
        Dim row = File.ReadAllLines(Path.Combine(folder, "J120_23_messure.txt")).Single().Split(";"c)
        ' Group 6 of 60 takes the first alpha and gamma of the J120 axes; 1000 schedules pi 0.4.
        Assert.Equal({"J120", "6", "0.4", "1.5", "0.1"}, row.Take(5))
        ' The MPM length computed for the row is the file's MPM-Time.
        Assert.Equal(row(5), row(7))
    End Sub

    <Fact>
    Public Sub Document_WritesChartAndSolverFile_ForTheJ30InstanceThatBeatsItsTableValue()
        ClearOut()
        Config_Valls_Default()
        document = True
        Try
            Dim result As Double() = Nothing
            Dim text = Capture(Sub() result = New clsTaskLib().CalcJ30All(1000))

            Assert.DoesNotContain(".sm - ", text)
            Dim folder = RunFolder(result)
            Dim opt = File.ReadAllLines(Directory.GetFiles(folder, "j3045_6.sm_opt_*.txt").Single())
            Assert.Equal("n_res = 4;", opt(0))
            Assert.Equal("n_tasks = 33;", opt(2))
            Assert.Matches("^headt = \[(\d+, ){31}\d+\];$", opt(6))
            Dim chart = File.ReadAllText(Directory.GetFiles(folder, "j3045_6.sm_makespan_*.htm").Single())
            Assert.Contains("<table", chart)
            ' The other instances do not beat their table values.
            Assert.Equal(1, Directory.GetFiles(folder, "*_opt_*").Length)
        Finally
            document = False
        End Try
    End Sub

    <Fact>
    Public Sub CalcJ120All_AveragesOnlyTheFilesFromStartat()
        ClearOut()
        Config_Valls_Default()
        Dim result As Double() = Nothing
        Capture(Sub() result = New clsTaskLib().CalcJ120All(1000, False, 1))

        ' The first file is skipped; the deviation from MPM is the one file run.
        Dim row = MessureRows(result, "J120_23_messure.txt").Single()
        Assert.Equal(100 * (CDbl(row(15)) - CDbl(row(5))) / CDbl(row(5)), result(0), 3)
    End Sub

    <Fact>
    Public Sub CalcAll_RaisesProgressForEachFile()
        Config_Valls_Default()
        Dim seen As New List(Of String)
        Dim taskLib = New clsTaskLib()
        AddHandler taskLib.Progress, Sub(nIt, nSum) seen.Add(nIt & "/" & nSum)
        Capture(Sub() taskLib.CalcJ30All(1000))
        Assert.Equal({"1/3", "2/3", "3/3"}, seen)
    End Sub

    <Fact>
    Public Sub CalcAll_ReportsAFailingFileAndGoesOn()
        Config_Valls_Default()
        Dim result As Double() = Nothing
        Dim text = Capture(Sub() result = New clsTaskLib().CalcJ30All(1234))
        Assert.Contains("j301_1.sm - ", text)
        Assert.Contains("1234 not supported", text)
        Assert.Equal(3, text.Split({"not supported"}, StringSplitOptions.None).Length - 1)
        Assert.True(Double.IsNaN(result(0)))
    End Sub
End Class
