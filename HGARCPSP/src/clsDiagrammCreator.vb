' Renders a project schedule as an HTML bar chart and writes the project's data as `name = value;`
' assignment lines. `WriteFile` builds a throwaway instance and calls `GenerateHtml`, which writes
' a CSS block with one colour class per task, then a legend and one grid per renewable resource.
' Each grid comes from `DiagrammToHtml`, where every cell holds a task key or zero. Task colours
' are drawn randomly once and cached in `myconst.colors`, so the CSS, legend and grid cells for a
' key all share one colour. The generated `My` modules expose the assembly's resource manager and
' the synchronized settings instance.
Imports System.IO
Imports System.Text

Public Class clsDiagrammCreator
#Region " Static Functions "
    ''' <summary>
    ''' Writes the complete HTML page for the schedule; `diagramm` holds one row-by-time grid per
    ''' renewable resource, and `mover` shifts the visible time window right by that many columns.
    ''' </summary>
    Public Shared Function WriteFile(ByVal sFilename As String,
                                     ByVal diagramm As Integer()()(),
                                     ByVal projInfo As clsProject,
                                     Optional ByVal mover As Integer = 0) As Boolean
        Try
            ' The writer overwrites any existing file, uses the system's default ANSI encoding,
            ' and is disposed by `Using` even when generation throws.
            Using wfile As New StreamWriter(sFilename, False, System.Text.Encoding.Default)
                ' An instance is created because `GenerateHtml` and its helpers are instance
                ' methods, although they keep no per-instance state.
                wfile.WriteLine(New clsDiagrammCreator().GenerateHtml(diagramm, projInfo, mover))
            End Using
            ' The result is True on success; any exception is rethrown, so callers never receive
            ' False.
            Return True
        Catch ex As Exception
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Emits the project data as semicolon-terminated assignments: the resource count and
    ''' capacities, task count, durations, resource requirements, successors, and head and tail
    ''' values. The text of each list comes from the `myconst` helpers.
    ''' </summary>
    Public Shared Function WriteOptFile(sfilename As String, projInfo As clsProject) As Boolean
        Try
            Dim wfile As New StreamWriter(sfilename, False, System.Text.Encoding.Default)
            wfile.WriteLine("n_res = " & projInfo.RenewableResources.Count & ";")
            wfile.WriteLine("rc = [" & myconst.DicToString(projInfo.RenewableResources, ", ") & "];")
            wfile.WriteLine("n_tasks = " & projInfo.TasksA.Count & ";")
            wfile.WriteLine("d = [" & myconst.TaskDurToString(projInfo) & "];")
            wfile.WriteLine("rr = [" & myconst.ResToString(projInfo) & "];")
            wfile.WriteLine("suc = [" & myconst.PostToString(projInfo) & "];")
            wfile.WriteLine("headt = [" & myconst.PlanedToString(projInfo).ToString() & "];")
            wfile.WriteLine("tailt = [" & myconst.PlanedToString(projInfo).ToString() & "];")

            ' The writer is closed explicitly here, so lines written before an exception are not
            ' flushed on the error path.
            wfile.Close()
            Return True
        Catch ex As Exception
            Throw
        End Try
    End Function
#End Region

#Region " Html Schedule Bar Chart "
    Private Function GenerateHtml(ByVal diagramm As Integer()()(),
                                  ByVal projInfo As clsProject, Optional ByVal mover As Integer = 0) As String
        Try
            ' Resource names are copied into an array in key order, so the nth grid in `diagramm`
            ' is labelled with the nth resource key.
            Dim ressources(projInfo.RenewableResources.Keys.Count - 1) As String
            For z As Integer = 0 To projInfo.RenewableResources.Keys.Count - 1
                ressources(z) = projInfo.RenewableResources.Keys(z)
            Next
            Dim html As New Text.StringBuilder("<html>")
            html.Append("<head>")
            html.Append(GenerateCss(projInfo.TasksA.Count))
            html.Append("</head>")
            html.Append("<body>")
            'add legend
            html.Append("<div>")
            ' The legend comes before any grid, and every later grid starts with a page break via
            ' the `break` class.
            html.Append(GenerateLegend(projInfo.TasksA, projInfo))
            html.Append("</div>")
            html.Append("<br/>")
            Dim resCount As Integer = 0
            ' `resCount` indexes the name array, so `diagramm` must not contain more grids than
            ' there are resource keys, or the lookup throws.
            For Each d As Integer()() In diagramm
                html.Append("<div class='break'>")
                html.Append(DiagrammToHtml(d, projInfo, mover).ToString)
                html.Append("</div>")
                html.Append("<p>")
                html.Append(ressources(resCount))
                html.Append("</p>")
                resCount += 1
            Next
            html.Append("</body>")
            html.Append("</html>")
            Return html.ToString
        Catch ex As Exception
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Builds style rules for `itm0` (white, for empty cells) and `itm1` through `itm{taskcount}`.
    ''' A task key above the task count gets no colour rule.
    ''' </summary>
    Private Function GenerateCss(ByVal taskcount As Integer) As String
        Try
            Dim css As New Text.StringBuilder("<style>")
            'add css for breaks
            css.Append("table { border:1px solid #f00; }")
            css.Append(vbCrLf)
            css.Append(".break { page-break-before: always; }")
            css.Append(vbCrLf)
            css.Append(".col {height:15px; width:15px;border-left-style: dotted ; border-width: 0.1pt; border-color:  #DarkGray;}")
            css.Append(vbCrLf)
            css.Append(".itm0{height:15px; width:15px; background-color:white;border-style: dotted ; border-width: 0.1pt; border-color:  #DarkGray;}")
            css.Append(vbCrLf)
            'generate itm css
            For z As Integer = 1 To taskcount
                css.Append(String.Format(".itm{0}", z))
                css.Append("{")
                ' Each colour is fetched through the cache, so a later call for the same key
                ' returns the same colour.
                css.Append(String.Format("height:15px; width:15px; background-color:{0}", GetColor(z)))
                css.Append("}")
                css.Append(vbCrLf)
            Next
            css.Append("</style>")
            Return css.ToString
        Catch ex As Exception
            Throw
        End Try

    End Function
    ''' <summary>
    ''' Picks a colour for a task key on first request and caches it. Green is `key*10` capped at
    ''' 255 (key 3 gives 30, keys of 26 and above give 255). Red and blue are random values up to
    ''' 300, clamped to 255.
    ''' </summary>
    Private Function GetRandomColor(ByVal key As Integer) As String
        Try
            ' The shared dictionary is created lazily on first use; colours then persist across
            ' every chart generated in the same run.
            If myconst.colors Is Nothing Then myconst.colors = New Dictionary(Of Integer, String)
            If myconst.colors.ContainsKey(key) Then
                Return myconst.colors.Item(key)
            Else
                Dim col As Color
                col = Color.FromArgb(Math.Min(CInt(Rnd() * 300), 255),
                             Math.Min(key * 10, 255),
                             Math.Min(CInt(Rnd() * 300), 255))
                myconst.colors.Add(key, ColorTranslator.ToHtml(col))
                Return ColorTranslator.ToHtml(col)
            End If
        Catch ex As Exception
            Throw
        End Try

    End Function
    Private Function GetColor(ByVal key As Integer) As String
        Try
            Return GetRandomColor(key)
        Catch ex As Exception
            Throw
        End Try

    End Function
    ''' <summary>
    ''' Builds two tables: one row per task with its scheduling values, then a single summary row
    ''' for the whole project.
    ''' </summary>
    Private Function GenerateLegend(ByVal tasks As List(Of clsTask), ByVal projInfo As clsProject) As String
        Try
            Dim legendHeader As String() = {"Key", "Duration", "Pre", "Resource",
                                    "MPM-FAZ", "MPM-FEZ", "MPM-SAZ", "MPM-SEZ", "MPM-Puffer",
                                    "FAZ", "FEZ", "SAZ", "SEZ", "Puffer", "PlanedAt"}
            Dim html As New Text.StringBuilder("<table border=1>")
            html.Append("<tr>")
            For Each txt As String In legendHeader
                html.Append("<td>")
                html.Append(txt)
                html.Append("</td>")
            Next
            html.Append("</tr>")
            Dim legendContent As String()
            For Each tsk As clsTask In tasks
                With tsk
                    html.Append("<tr>")
                    legendContent = {.Key.ToString, CStr(.Duration),
                                     myconst.ListToString(.Predecessors), myconst.DicToString(.RenewableResources, "|"),
                                     CStr(.MpmEarliestStart), CStr(.MpmEarliestFinish), CStr(.MpmLatestStart), CStr(.MpmLatestFinish), CStr(.MPMPuffer),
                                     CStr(.EarliestStart), CStr(.EarliestFinish), CStr(.LatestStart), CStr(.LatestFinish), CStr(.Puffer), CStr(.PlanedAt)}

                    Dim cnt As Integer = 0
                    For Each txt As String In legendContent
                        ' Only the first cell (the task key) gets the task's colour class, so the
                        ' legend row can be matched to bars in the grids.
                        html.Append(String.Format("<td {0}>", If(cnt > 0, "", String.Format("class='itm{0}'", tsk.Key))))
                        html.Append(txt)
                        html.Append("</td>")
                        cnt += 1
                    Next
                    html.Append("</tr>")
                End With
            Next
            html.Append("</table>")
            html.Append("</br>")
            html.Append("<table>")
            Dim projectHeader As String() = {"MPM", "Fitness", "CriticalPath", "Resources", "Activity List"}
            html.Append("<tr>")
            For Each txt As String In projectHeader
                html.Append("<td class='itm0'>")
                html.Append(txt)
                html.Append("</td>")
            Next
            html.Append("</tr>")

            html.Append("<tr>")
            With projInfo
                ' The critical path is joined with `|`, and the resource capacities use the same
                ' separator as the per-task resource cells above.
                Dim projectRow As String() = {CStr(.MPMTime), CStr(.Fitness), Join(.CriticalPath.ToArray, "|"),
                                              myconst.DicToString(.RenewableResources, "|"), myconst.ListToString(.ActivityList)}
                For Each txt As String In projectRow
                    html.Append("<td class='itm0'>")
                    html.Append(txt)
                    html.Append("</td>")
                Next
            End With
            html.Append("</tr>")


            html.Append("</table>")
            Return html.ToString
        Catch ex As Exception
            Throw
        End Try


    End Function
    ''' <summary>
    ''' Builds a script that hides all divs, shows the empty cells, then fades in each task's cells
    ''' one after another in activity-list order. For the list [3,5] the output is
    ''' `$('.itm3').fadeIn(800 , function() {$('.itm5').fadeIn(800 );});`
    ''' </summary>
    Private Function GetActivityJQ(ByVal projInfo As clsProject) As String
        Try
            Dim js As New Text.StringBuilder("<script> function Animate(){")

            'begin
            js.Append(" $('div').hide();$('.itm0').show();")
            ' `maxP` marks the last activity, which is the only one that gets no completion
            ' callback. An empty list gives -1, so no animation steps are written.
            Dim maxP As Integer = projInfo.ActivityList.Count - 1
            Dim numP As Integer = 0
            For Each p In projInfo.ActivityList

                js.Append(String.Format("$('.itm{0}').fadeIn(800 ", p))
                If numP < maxP Then
                    js.Append(", function() {")
                End If
                numP += 1
            Next
            numP = 0
            ' The second pass closes the nested calls: one `);` per activity, plus `}` for each
            ' callback opened in the first loop.
            For Each p In projInfo.ActivityList
                js.Append(");")
                If numP < maxP Then
                    js.Append("}")
                End If
                numP += 1
            Next
            'end

            js.Append("} </script>")

            Return js.ToString
        Catch ex As Exception
            Throw
        End Try

    End Function
    ''' <summary>
    ''' Converts one resource grid into an HTML table. Rows are indexed by resource unit and columns
    ''' by time; a non-zero cell value is a task key used directly as an index into `TasksA`.
    ''' </summary>
    Function DiagrammToHtml(ByVal diagram As Integer()(), ByVal projInfo As clsProject, Optional ByVal mover As Integer = 0) As Text.StringBuilder
        Try
            'get max height
            Dim yMax As Integer = diagram.Length - 1

            'open table
            Dim dimHtml As New Text.StringBuilder("<table cellpadding='0' cellspacing='0'>")

            Dim xMax As Single

            'generate 
            For y As Integer = yMax To 0 Step -1         'for each row
                ' The width is the project's fitness value, so columns 0 through `Fitness-1` are
                ' drawn.
                xMax = projInfo.Fitness - 1     'set width

                dimHtml.Append("<tr>")          ' Appends a new row
                dimHtml.Append("<td>")
                dimHtml.Append(y + 1)
                dimHtml.Append("</td>")
                For x As Integer = 0 To CInt(xMax)            'insert relevannt fields
                    'line /colomn
                    Dim r As Integer = 0       'default 
                    Dim txt As String = ""
                    ' Reads column `x+mover`, so every row must have at least `Fitness+mover`
                    ' entries.
                    If diagram(y)(x + mover) > 0 Then              'Task ID for this point founded
                        r = diagram(y)(x + mover)
                        With projInfo.TasksA(r)
                            txt = "Task" & .Key & ": Dur " & .Duration & " Res: " & myconst.DicToString(.RenewableResources, "|") &
                                     " FAZ " & .EarliestStart & " Puffer " & .Puffer & " Pre " & myconst.ListToString(.Predecessors) & " PlanedAt " & .PlanedAt
                        End With
                    End If
                    dimHtml.Append("<td>")
                    ' The tooltip text goes into `title` and the key selects the colour class;
                    ' empty cells keep `r = 0` and get the white `itm0` style.
                    dimHtml.Append(String.Format("<div title='{1}' class='itm{0}'></div>", r, txt))
                    dimHtml.Append("</td>")
                Next
                dimHtml.Append("</tr>")
            Next
            ' The empty leading cell lines up with the row-label column above.
            dimHtml.Append("<tr><td></td>")
            'Generate Time scale 
            Dim deltaX As Long
            ' The time scale labels every tenth column, and each label spans ten cells. The last
            ' group is shortened to fit: with Fitness 25 the spans are 10, 10 and 5, which matches
            ' the 25 grid columns.
            For x As Integer = 0 To projInfo.Fitness - 1 Step 10
                deltaX = 10
                If deltaX + x > projInfo.Fitness - 1 Then
                    deltaX = projInfo.Fitness - x
                End If
                dimHtml.Append("<td " & If(x = 0, "", "class='col'") & " colspan='" & deltaX & "'>")
                ' The first label shows 1 rather than 0, matching the 1-based row labels.
                If x = 0 Then dimHtml.Append("1") Else dimHtml.Append(x)
                dimHtml.Append("</td>")
            Next
            dimHtml.Append("</tr>")

            'close table 
            dimHtml.Append("</table>")

            Return dimHtml
        Catch ex As Exception
            Throw
        End Try
    End Function
#End Region
End Class

Namespace My.Resources

    '''<summary>
    '''  Eine stark typisierte Ressourcenklasse zum Suchen von lokalisierten Zeichenfolgen usw.
    '''</summary>
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Resources.Tools.StronglyTypedResourceBuilder", "4.0.0.0"),
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),
     Global.System.Runtime.CompilerServices.CompilerGeneratedAttribute(),
     Global.Microsoft.VisualBasic.HideModuleNameAttribute()>
    Friend Module Resources

        ''' <summary>
        ''' This field is filled on first access to `ResourceManager` and reused afterwards.
        ''' </summary>
        Private resourceMan As Global.System.Resources.ResourceManager

        ''' <summary>
        ''' While this is Nothing, resource lookups use the current thread's UI culture.
        ''' </summary>
        Private resourceCulture As Global.System.Globalization.CultureInfo

        '''<summary>
        '''  Gibt die zwischengespeicherte ResourceManager-Instanz zurück, die von dieser Klasse verwendet wird.
        '''</summary>
        <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)>
        Friend ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                If Object.ReferenceEquals(resourceMan, Nothing) Then
                    ' The manager looks up the `HGARCPSP.Resources` resource set embedded in this
                    ' assembly.
                    Dim temp As Global.System.Resources.ResourceManager = New Global.System.Resources.ResourceManager("HGARCPSP.Resources", GetType(Resources).Assembly)
                    resourceMan = temp
                End If
                Return resourceMan
            End Get
        End Property

        '''<summary>
        '''  Überschreibt die CurrentUICulture-Eigenschaft des aktuellen Threads für alle
        '''  Ressourcenzuordnungen, die diese stark typisierte Ressourcenklasse verwenden.
        '''</summary>
        <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)>
        Friend Property Culture() As Global.System.Globalization.CultureInfo
            Get
                Return resourceCulture
            End Get
            Set(ByVal value As Global.System.Globalization.CultureInfo)
                resourceCulture = value
            End Set
        End Property
    End Module
End Namespace

Namespace My

    <Global.System.Runtime.CompilerServices.CompilerGeneratedAttribute(), _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("Microsoft.VisualStudio.Editors.SettingsDesigner.SettingsSingleFileGenerator", "11.0.0.0"), _
     Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)> _
    Partial Friend NotInheritable Class MySettings
        Inherits Global.System.Configuration.ApplicationSettingsBase

        ''' <summary>
        ''' The instance is wrapped by `Synchronized`, so all callers share one thread-safe settings
        ''' object.
        ''' </summary>
        Private Shared defaultInstance As MySettings = CType(Global.System.Configuration.ApplicationSettingsBase.Synchronized(New MySettings), MySettings)

        Public Shared ReadOnly Property [Default]() As MySettings
            Get
                Return defaultInstance
            End Get
        End Property
    End Class
End Namespace

Namespace My
    
    <Global.Microsoft.VisualBasic.HideModuleNameAttribute(),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.Runtime.CompilerServices.CompilerGeneratedAttribute()>  _
    Friend Module MySettingsProperty
        
        ''' <summary>
        ''' `My.Settings` resolves to this property, which returns the shared default settings
        ''' instance.
        ''' </summary>
        <Global.System.ComponentModel.Design.HelpKeywordAttribute("My.Settings")>  _
        Friend ReadOnly Property Settings() As Global.HGARCPSP.My.MySettings
            Get
                Return Global.HGARCPSP.My.MySettings.Default
            End Get
        End Property
    End Module
End Namespace
