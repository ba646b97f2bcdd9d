' One discrepancy type of a cluster. DiscrepancyRule rows carry its DiscrepancyTypeID and are
' listed in DiscrepancyRules. Added starts False, as a Boolean would by default.
Namespace Daltedex.Entities
Public Class DiscrepancyType


    Public Property ClusterCode As String
    Public Property DiscrepancyTypeID As Int32
    Public Property DiscrepancyTypeName As String
    Public Property DiscrepancyTypeNameAlternate As String
    Public Property Added As Boolean = False
    Public Overridable Property Cluster As Cluster
    Public Overridable Property DiscrepancyRules As ICollection(Of DiscrepancyRule) = New HashSet(Of DiscrepancyRule)
    Public Overridable Property ExtraHoursRules As ICollection(Of ExtraHoursRule) = New HashSet(Of ExtraHoursRule)
End Class
End Namespace
