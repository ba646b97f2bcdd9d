' Records a movement's change of ticket entitlement: whether the employee is entitled, months per
' ticket, ticket class and ticket sector, each as an old and new pair, with the start date.
Namespace Daltedex.Entities
Public Class EmployeeMovementTicketEntitlement
    Public Property ClusterCode As String
    Public Property MovementID As Int32
    Public Property PropertyCode As String
    Public Property OldTicketEntitlement As Boolean = False
    Public Property NewTicketEntitlement As Boolean = False
    ''' <summary>
    ''' Months are nullable, and the class and sector codes navigate to TicketClass and TicketSector
    ''' entries on each side.
    ''' </summary>
    Public Property OldMonthsPerTicketEntitlement As Nullable(Of Int32)
    Public Property NewMonthsPerTicketEntitlement As Nullable(Of Int32)
    Public Property OldTicketClassCode As String
    Public Property NewTicketClassCode As String
    Public Property OldTicketSectorCode As String
    Public Property NewTicketSectorCode As String
    Public Property StartDate As DateTime

    Public Overridable Property EmployeeMovement As EmployeeMovement

    Public Overridable Property NewTicketClass As TicketClass
    Public Overridable Property OldTicketClass As TicketClass
    Public Overridable Property NewTicketSector As TicketSector
    Public Overridable Property OldTicketSector As TicketSector

End Class
End Namespace
