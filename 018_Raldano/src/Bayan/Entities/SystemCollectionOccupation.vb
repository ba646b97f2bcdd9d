' Ties one SystemCollection to one occupation, carrying the cluster, collection, property and
' occupation codes behind both references.
Namespace Bayan.Entities
Public Class SystemCollectionOccupation

    Public Property ClusterCode As String

    Public Property CollectionID As Integer

    Public Property PropertyCode As String

    Public Property OccupationCode As String

    Public Overridable Property Occupation As Occupation

    Public Overridable Property SystemCollection As SystemCollection

End Class
End Namespace
