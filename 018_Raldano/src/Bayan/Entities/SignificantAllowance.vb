' Defines an allowance key with primary and alternate descriptions in a cluster. The
' property-level records that refer to it are held in a set that starts empty.
Namespace Bayan.Entities
Public Class SignificantAllowance
    Public Property ClusterCode() As String
    Public Property AllowanceKey() As String
    Public Property AllowanceDescription() As String
    Public Property AllowanceDescriptionAlternate() As String
    Public Overridable Property Cluster() As Cluster
    Public Overridable Property PropertySignificantAllowances() As ICollection(Of PropertySignificantAllowance) = New HashSet(Of PropertySignificantAllowance)
End Class
End Namespace
