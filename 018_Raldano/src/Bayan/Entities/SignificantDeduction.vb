' Defines a deduction key with primary and alternate descriptions in a cluster. The property-level
' records that refer to it are kept in a set that starts empty.
Namespace Bayan.Entities
Public Class SignificantDeduction
    Public Property ClusterCode() As String
    Public Property DeductionKey() As String
    Public Property DeductionDescription() As String
    Public Property DeductionDescriptionAlternate() As String

    Public Overridable Property Cluster() As Cluster
    Public Overridable Property PropertySignificantDeductions() As ICollection(Of PropertySignificantDeduction) = New HashSet(Of PropertySignificantDeduction)
End Class
End Namespace
