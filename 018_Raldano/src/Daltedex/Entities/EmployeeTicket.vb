' Records one ticket entry for an employee and age group: date, count, cost, whether it is a
' credit, the pay month it belongs to, whether it is posted and whether the system added it.
Namespace Daltedex.Entities
Public Class EmployeeTicket
    Public Property ClusterCode As String
    Public Property PropertyCode As String
    Public Property EmployeeNumber As String
    Public Property AdjustmentFlag As String
    Public Property AgeGroupCode As String
    Public Property TicketDate As Date
    ''' <summary>
    ''' Credit, Posted and AddedBySystem all start False on a new entry.
    ''' </summary>
    Public Property Credit As Boolean = False
    Public Property TicketCount As Decimal
    Public Property TicketCost As Decimal
    Public Property TicketDescription As String
    Public Property PayMonth As String
    Public Property Posted As Boolean = False
    Public Property AddedBySystem As Boolean = False
    Public Property WFRequestID As Nullable(Of Long)

    Public Overridable Property AgeGroup As AgeGroup
    Public Overridable Property Employee As Employee
    Public Overridable Property WFRequest As WFRequest
    Public Overridable Property PayrollMonth As PayrollMonth


    ''' <summary>
    ''' The key values of this ticket in key order (ClusterCode, PropertyCode, EmployeeNumber,
    ''' AgeGroupCode, AdjustmentFlag, TicketDate), as DbSet.Find takes them.
    ''' </summary>
    Public ReadOnly Property TicketKey As Object()
        Get
            ' The order must match the key order Find expects; reordering these values would make
            ' a lookup compare them against the wrong columns.
            Return New Object() {ClusterCode, PropertyCode, EmployeeNumber, AgeGroupCode, AdjustmentFlag, TicketDate}
        End Get
    End Property
End Class
End Namespace
