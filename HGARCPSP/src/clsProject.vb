''' <summary>
''' Holds one project instance with its tasks, resources and the evaluation data of a schedule
''' candidate, such as fitness, resource peaks and usage diagrams. Clone builds a new instance from
''' cloned tasks, which can be reset to their MPM values. It copies the sets, dictionary and
''' hashtable into new containers and copies the scalar fields. The ICloneable Clone gives only a
''' memberwise shallow copy. clsProjectPair groups two projects as mother and father.
''' </summary>
Public Class clsProject
    Implements ICloneable

    Public Peaks As Integer
    Public PlanedTimes As System.Text.StringBuilder
    Public Nr As Integer
    Public Jobs As Integer
    Public RelDate As Integer
    Public DueDate As Integer
    Public TardCost As Integer
    Public MPMTime As Integer
    Public InputFile As String
    Public Generation As Integer
    Public GenerationType As String
    ''' <summary>
    ''' Clone rebuilds only TasksA, so Tasks stays unset in a clone made by it.
    ''' </summary>
    Friend Tasks As Dictionary(Of Integer, clsTask)
    Friend TasksA As List(Of clsTask)
    Public CriticalPath As New Collections.Generic.HashSet(Of String)
    Friend RenewableResources As Dictionary(Of String, Integer)
    Friend RenewableResourcesMax As Integer
    Friend TimeLine As Hashtable

    Public Fitness As Single
    Public BiasedFitness As Single
    Public MaxDistance As Single
    Public ActivityList As HashSet(Of Integer)
    Public PeakSum As Single
    Public PeakResource As Integer()() '(Time,Resource)
    Public Diagramm As Integer()()() '(Activity,Time,Resource)
    ''' <summary>
    ''' reset defaults to True; al_r True gives the clone an empty ActivityList instead of a copy of
    ''' this one.
    ''' </summary>
    Public Function Clone(Optional reset As Boolean = True, Optional al_r As Boolean = False) As clsProject
        Dim aClone As New clsProject
        Dim inc As Integer = 0
        aClone.TasksA = New List(Of clsTask)
        ' Each task is cloned through clsTask.Clone, so the reset below changes only the copies
        ' and never this project's tasks.
        TasksA.ForEach(Sub(item) aClone.TasksA.Add(DirectCast(item.Clone, clsTask)))
        ' With reset, timing values return to their MPM values and planning and priority values go
        ' to zero.
        If reset Then
            For i = 0 To aClone.TasksA.Count - 1
                Dim aTask As clsTask = aClone.TasksA(i)
                aTask.EarliestStart = aTask.MpmEarliestStart
                aTask.EarliestFinish = aTask.MpmEarliestFinish
                aTask.LatestStart = aTask.MpmLatestStart
                aTask.LatestFinish = aTask.MpmLatestFinish
                aTask.Puffer = aTask.MPMPuffer
                aTask.PlanedAt = 0
                aTask.PriorityValue = 0
                aTask.SelectProbability = 0
                aTask.RegretValue1 = 0
                aTask.RegretValue2 = 0
            Next
        End If
        If Not CriticalPath Is Nothing Then
            ' Sets, the dictionary and the hashtable go into new containers, so adding or removing
            ' entries in the clone leaves the source unchanged.
            aClone.CriticalPath = myconst.CloneHashSet(Of String)(CriticalPath)
        End If
        If Not RenewableResources Is Nothing Then
            aClone.RenewableResources = New Dictionary(Of String, Integer)(RenewableResources)
        End If
        If Not TimeLine Is Nothing Then
            aClone.TimeLine = New Hashtable(TimeLine)
        End If
        If al_r = True Then
            aClone.ActivityList = New HashSet(Of Integer)
        ElseIf Not ActivityList Is Nothing Then
            aClone.ActivityList = myconst.CloneHashSet(Of Integer)(ActivityList)
        End If
        If Not PeakResource Is Nothing Then
            ' Array.Clone on a jagged array copies only the outer array, so the inner arrays are
            ' still shared with the source.
            aClone.PeakResource = PeakResource.Clone
        End If
        If Not Diagramm Is Nothing Then
            aClone.Diagramm = Diagramm.Clone
        End If
        With aClone
            .Nr = Nr
            .Jobs = Jobs
            .RelDate = RelDate
            .DueDate = DueDate
            .TardCost = TardCost
            .MPMTime = MPMTime
            .InputFile = InputFile
            .Generation = Generation
            .GenerationType = GenerationType
            .Fitness = Fitness
            .BiasedFitness = BiasedFitness
            ' The StringBuilder reference is shared, so appending through the clone also changes
            ' the source's PlanedTimes.
            .PlanedTimes = PlanedTimes
            .Peaks = Peaks
            .PeakSum = PeakSum
            .MaxDistance = MaxDistance
        End With
        Return aClone
    End Function
    ''' <summary>
    ''' MemberwiseClone shares every reference field with the original, unlike the Clone overload
    ''' above.
    ''' </summary>
    Public Function Clone1() As Object Implements System.ICloneable.Clone
        Return MemberwiseClone()
    End Function

End Class
''' <summary>
''' Holds the two parent projects chosen together.
''' </summary>
Public Class clsProjectPair
    Public mother As clsProject
    Public father As clsProject
End Class
