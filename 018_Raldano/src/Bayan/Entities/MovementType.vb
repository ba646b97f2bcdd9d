' A cluster-level movement type with a name and an alternate name, plus the movement detail rows
' of that type.
Namespace Bayan.Entities
Public Class MovementType
    Public Property ClusterCode As String
    Public Property MovementTypeID As Integer
    Public Property MovementTypeName As String
    Public Property MovementTypeNameAlternate As String
    ''' <summary>
    ''' New rows start with Used set to False.
    ''' </summary>
    Public Property Used As Boolean = False
    Public Overridable Property Cluster As Cluster
    Public Overridable Property EmployeeMovementDetails As ICollection(Of EmployeeMovementDetail) = New HashSet(Of EmployeeMovementDetail)

End Class
End Namespace
