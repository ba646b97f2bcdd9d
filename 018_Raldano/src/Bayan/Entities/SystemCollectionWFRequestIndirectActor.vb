' Ties one SystemCollection to one WFRequestIndirectActor by ClusterCode, CollectionID and
' IndirectActorID; this row has no property code.
Namespace Bayan.Entities
Public Class SystemCollectionWFRequestIndirectActor

    Public Property ClusterCode As String

    Public Property CollectionID As Integer

    Public Property IndirectActorID As Integer

    Public Overridable Property SystemCollection As SystemCollection

    Public Overridable Property WFRequestIndirectActor As WFRequestIndirectActor

End Class
End Namespace
