' Records a movement's change of contract marital state as old and new codes with a start date;
' both codes navigate to MaritalState entries.
Namespace Daltedex.Entities
Public Class EmployeeMovementContractMaritalState
    Public Property ClusterCode As String
    Public Property MovementID As Integer
    Public Property OldContractMaritalStateCode As String
    Public Property NewContractMaritalStateCode As String
    Public Property StartDate As Date

    Public Overridable Property EmployeeMovement As EmployeeMovement
    Public Overridable Property NewContractMaritalState As MaritalState
    Public Overridable Property OldContractMaritalState As MaritalState

End Class
End Namespace
