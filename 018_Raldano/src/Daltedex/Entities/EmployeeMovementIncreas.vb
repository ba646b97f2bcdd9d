Namespace Daltedex.Entities
Public Class EmployeeMovementIncreas

    Public Property ClusterCode As String

    Public Property MovementID As Integer

    ''' <summary>
    ''' All three amounts are non-nullable Decimal, so an unset value reads as zero, not Nothing.
    ''' </summary>
    Public Property OldBasicSalary As Decimal

    Public Property IncreaseAmount As Decimal

    Public Property NewBasicSalary As Decimal

    Public Property StartDate As Date

    Public Overridable Property EmployeeMovement As EmployeeMovement
End Class
End Namespace
