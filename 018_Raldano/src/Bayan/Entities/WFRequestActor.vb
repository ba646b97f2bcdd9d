' Describes an actor within a cluster by its ID, a primary name and an alternate name. It links
' the actor to the system-collection, indirect-actor and notification-rule records that refer to
' it, each held in a collection that starts empty.
Namespace Bayan.Entities
Public Class WFRequestActor

    Public Property ClusterCode As String

    Public Property ActorID As Integer

    Public Property ActorName As String

    Public Property ActorNameAlternate As String

    Public Overridable Property Cluster As Cluster

    Public Overridable Property SystemCollectionWFRequestActors As ICollection(Of SystemCollectionWFRequestActor) = New HashSet(Of SystemCollectionWFRequestActor)

    Public Overridable Property WFRequestIndirectActors As ICollection(Of WFRequestIndirectActor) = New HashSet(Of WFRequestIndirectActor)

    Public Overridable Property WFNotificationRules As ICollection(Of WFNotificationRule) = New HashSet(Of WFNotificationRule)

End Class
End Namespace
