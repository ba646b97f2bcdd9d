' Ties a workflow actor to a designation under its own IndirectActorID per cluster, and lists the
' collection links and notification rules that use it. ActorID and DesignationID are plain
' Integers, so neither can be Nothing.
Namespace Daltedex.Entities
Public Partial Class WFRequestIndirectActor
    Public Property ClusterCode As String
    Public Property IndirectActorID() As Integer
    Public Property ActorID() As Integer
    Public Property DesignationID() As Integer
    Public Overridable Property Cluster() As Cluster
    Public Overridable Property Designation() As Designation
    Public Overridable Property SystemCollectionWFRequestIndirectActors() As ICollection(Of SystemCollectionWFRequestIndirectActor) = New HashSet(Of SystemCollectionWFRequestIndirectActor)
    Public Overridable Property WFRequestActor() As WFRequestActor
    Public Overridable Property WFNotificationRules() As ICollection(Of WFNotificationRule) = New HashSet(Of WFNotificationRule)
End Class
End Namespace
