' Ties one SystemCollection to one WFRequestActor by ClusterCode, CollectionID and ActorID; this
' row has no property code.
Namespace Bayan.Entities
Public Class SystemCollectionWFRequestActor

    Public Property ClusterCode As String

    Public Property CollectionID As Integer

    Public Property ActorID As Integer

    Public Overridable Property SystemCollection As SystemCollection

    Public Overridable Property WFRequestActor As WFRequestActor

End Class
End Namespace
