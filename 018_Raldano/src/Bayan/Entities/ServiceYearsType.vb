' Describes a named service-years category in a cluster, with primary and alternate names. It also
' holds the vacation entitlements and extra entitlements that refer to it, in sets that start
' empty.
Namespace Bayan.Entities
Public Class ServiceYearsType
    Public Property ClusterCode() As String
    Public Property ServiceYearsTypeID() As Integer
    Public Property ServiceYearsTypeName() As String
    Public Property ServiceYearsTypeNameAlternate() As String
    Public Overridable Property Cluster() As Cluster
    Public Overridable Property VacationEntitlements() As ICollection(Of VacationEntitlement) = New HashSet(Of VacationEntitlement)
    Public Overridable Property VacationEntitlementsExtras() As ICollection(Of VacationEntitlementsExtra) = New HashSet(Of VacationEntitlementsExtra)
End Class

End Namespace
