''' <summary>
''' Represents one project activity: its duration, integer predecessor and successor sets, two
''' groups of earliest/latest/float times, resource demands, and values used for priority-based
''' selection. Reset zeroes the scheduling and selection values in place, while the resources, sets,
''' Mpm times and Position survive it. Clone(bempty) gives an independent copy by rebuilding every
''' non-Nothing collection, and can also zero the same fields Reset does plus the predecessor
''' distance. The ICloneable overload gives only a shallow copy that shares its collections with the
''' original.
''' </summary>
<Serializable()> _
Public Class clsTask
    Implements ICloneable
    Friend Name As String
    Friend Key As Integer
    Friend Duration As Integer
    Friend Predecessors As HashSet(Of Integer)
    Friend AggregatedPredecessors As HashSet(Of Integer)
    Friend Post As HashSet(Of Integer)

    Friend EarliestStart As Integer
    Friend EarliestFinish As Integer
    Friend LatestStart As Integer
    Friend LatestFinish As Integer
    Friend Puffer As Integer

    Friend MpmEarliestStart As Integer
    Friend MpmEarliestFinish As Integer
    Friend MpmLatestStart As Integer
    Friend MpmLatestFinish As Integer
    Friend MPMPuffer As Integer

    Friend Position As Integer
    Friend PlanedAt As Integer
    Friend DistanceInActivityListToPredecessor As Integer

    Friend RenewableResources As Dictionary(Of String, Integer)
    Friend RestrictedResources As Dictionary(Of String, Integer)

    Friend PriorityValue As Integer
    Friend RegretValue1 As Integer
    Friend RegretValue2 As Integer
    Friend SelectProbability As Decimal

    Public Sub New()
    End Sub

#Region "Reset"
    ''' <summary>
    ''' Leaves the Mpm values, Position, PriorityValue and DistanceInActivityListToPredecessor
    ''' unchanged, unlike Clone(True), which also zeroes the distance. Always returns True.
    ''' </summary>
    Public Function Reset() As Boolean
        Try
            With Me
                .EarliestStart = 0
                .EarliestFinish = 0
                .LatestStart = 0
                .LatestFinish = 0
                .Puffer = 0
                .RegretValue1 = 0
                .RegretValue2 = 0
                .SelectProbability = 0D
                .PlanedAt = 0
                'resources remain fix
            End With
            Return True
        Catch ex As Exception
            Throw
        End Try
    End Function
#End Region

#Region "Clone"
    Public Function Clone(ByVal bempty As Boolean) As clsTask
        ' MemberwiseClone copies value fields but shares references. The steps below give each
        ' non-Nothing collection a new instance, so editing the copy's sets or dictionaries leaves
        ' this task unchanged, while a Nothing collection stays Nothing.
        Dim copy As clsTask = DirectCast(MemberwiseClone(), clsTask)
        If RenewableResources IsNot Nothing Then
            copy.RenewableResources = New Dictionary(Of String, Integer)(RenewableResources)
        End If
        If RestrictedResources IsNot Nothing Then
            copy.RestrictedResources = New Dictionary(Of String, Integer)(RestrictedResources)
        End If
        If Predecessors IsNot Nothing Then
            copy.Predecessors = New HashSet(Of Integer)(Predecessors)
        End If
        If AggregatedPredecessors IsNot Nothing Then
            copy.AggregatedPredecessors = New HashSet(Of Integer)(AggregatedPredecessors)
        End If
        If Post IsNot Nothing Then
            copy.Post = New HashSet(Of Integer)(Post)
        End If
        copy.Position = Position

        ' Zeroes the fields Reset clears plus the predecessor distance. The Mpm values,
        ' PriorityValue and Position carry over.
        If bempty = True Then
            'setzt Werte zurueck
            copy.EarliestStart = 0
            copy.EarliestFinish = 0
            copy.LatestStart = 0
            copy.LatestFinish = 0
            copy.Puffer = 0
            copy.RegretValue1 = 0
            copy.RegretValue2 = 0
            copy.SelectProbability = 0D
            copy.PlanedAt = 0
            copy.DistanceInActivityListToPredecessor = 0
        End If
        Return copy
    End Function

    Public Function Clone() As Object Implements System.ICloneable.Clone
        ' A shallow copy, so both tasks share the same dictionaries and sets. Use Clone(bempty)
        ' when the copy's collections will be changed.
        Return Me.MemberwiseClone
    End Function
#End Region

End Class
