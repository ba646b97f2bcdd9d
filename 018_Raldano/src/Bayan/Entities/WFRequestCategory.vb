' Names a request category within a cluster and groups the request types and requester rules that
' refer to it. Both collections start empty, so a new category can take children at once.
Namespace Bayan.Entities
Public Class WFRequestCategory

    Public Property ClusterCode As String

    Public Property RequestCatCode As String

    Public Property RequestCatName As String

    Public Property RequestCatNameAlternate As String

    Public Overridable Property WFRequesterRules As ICollection(Of WFRequesterRule) = New HashSet(Of WFRequesterRule)

    Public Overridable Property WFRequestTypes As ICollection(Of WFRequestType) = New HashSet(Of WFRequestType)

    Public Overridable Property Cluster As Cluster

End Class
End Namespace
