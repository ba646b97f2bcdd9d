' Groups EventTypes and EventRules under a category of a cluster; unlike Event and EventRule it
' has a ClusterCode but no PropertyCode, and EventNature is a bare Integer.
Namespace Bayan.Entities
Public Class EventCategory
    Public Property ClusterCode As String

    Public Property EventCategoryID As Integer

    Public Property EventCategoryName As String

    Public Property EventCategoryNameAlternate As String

    Public Property EventNature As Integer

    Public Overridable Property EventRules As ICollection(Of EventRule) = New HashSet(Of EventRule)

    Public Overridable Property EventTypes As ICollection(Of EventType) = New HashSet(Of EventType)

    Public Overridable Property Cluster As Cluster

End Class
End Namespace
