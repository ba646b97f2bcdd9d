' Records, for one dependant within a movement, the months per ticket entitlement before and after
' the change and the date it starts.
Namespace Daltedex.Entities
Public Class EmployeeMovementDependantTicketEntitlement
    Public Property ClusterCode As String
    Public Property MovementID As Integer
    Public Property PropertyCode As String
    Public Property EmployeeNumber As String
    Public Property DependantNumber As Integer
    ''' <summary>
    ''' Both counts are nullable, so either side may be Nothing.
    ''' </summary>
    Public Property OldMonthsPerTicketEntitlement As Integer?
    Public Property NewMonthsPerTicketEntitlement As Integer?
    Public Property StartDate As Date

    Public Overridable Property EmployeeDependant As EmployeeDependant
    Public Overridable Property EmployeeMovement As EmployeeMovement
End Class
End Namespace
