' Tags a movement with one movement type; a movement can carry several through its
' EmployeeMovementDetails collection.
Namespace Daltedex.Entities
Public Class EmployeeMovementDetail
    Public Property ClusterCode As String
    Public Property MovementID As Integer
    Public Property MovementTypeID As Integer

    Public Overridable Property EmployeeMovement As EmployeeMovement
    Public Overridable Property MovementType As MovementType
End Class
End Namespace
