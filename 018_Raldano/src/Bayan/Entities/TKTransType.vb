' Lookup of TransTypeCode values and their names per cluster. TKRecords starts as an empty
' HashSet, so records can be added without a null check.
Namespace Bayan.Entities
Public Class TKTransType
    Public Property ClusterCode As String
    Public Property TransTypeCode As String
    Public Property TransTypeName As String
    Public Property TransTypeNameAlternate As String

    Public Overridable Property Cluster As Cluster
    Public Overridable Property TKRecords As ICollection(Of TKRecord) = New HashSet(Of TKRecord)

End Class
End Namespace
