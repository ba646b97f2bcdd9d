' Holds one age group of a property, with its names and a Decimal AgeLimit, plus sets of the
' ticket, ticket cost, ticket balance and monthly payroll ticket records that refer to it.
Namespace Bayan.Entities
Public Class AgeGroup
    Public Property ClusterCode As String
    Public Property PropertyCode As String
    Public Property AgeGroupCode As String
    Public Property AgeGroupName As String
    Public Property AgeGroupNameAlternate As String
    ''' <summary>
    ''' AgeLimit is a non-nullable Decimal, so an unset limit reads as 0 rather than Nothing.
    ''' </summary>
    Public Property AgeLimit As Decimal

    Public Overridable Property EmployeeTickets As ICollection(Of EmployeeTicket) = New HashSet(Of EmployeeTicket)
    Public Overridable Property TicketCosts As ICollection(Of TicketCost) = New HashSet(Of TicketCost)
    Public Overridable Property [Property] As [Property]

    Public Overridable Property EmployeeTicketBalances As ICollection(Of EmployeeTicketBalance) = New HashSet(Of EmployeeTicketBalance)
    Public Overridable Property MonthlyPayrollTickets As ICollection(Of MonthlyPayrollTicket) = New HashSet(Of MonthlyPayrollTicket)

End Class
End Namespace
