' Names a category of SystemCollection in a cluster, with primary and alternate names. The
' collections that carry its CollectionTypeID are held in a set that starts empty.
Namespace Bayan.Entities
Public Class SystemCollectionType

    Public Property ClusterCode As String

    Public Property CollectionTypeID As Integer

    Public Property CollectionTypeName As String

    Public Property CollectionTypeNameAlternate As String

    Public Overridable Property Cluster As Cluster

    Public Overridable Property SystemCollections As ICollection(Of SystemCollection) = New HashSet(Of SystemCollection)
End Class
End Namespace
