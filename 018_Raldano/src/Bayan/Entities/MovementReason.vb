' A cluster-level reason code for employee movements, with a name and an alternate name, and the
' movements that use it.
Namespace Bayan.Entities
Public Class MovementReason
    Public Property ClusterCode As String
    Public Property MovementReasonCode As String
    Public Property MovementReasonName As String
    Public Property MovementReasonNameAlternate As String
    Public Overridable Property Cluster As Cluster

    Public Overridable Property EmployeeMovements As ICollection(Of EmployeeMovement) = New HashSet(Of EmployeeMovement)

End Class
End Namespace
