' Holds one ticket balance entry for an employee on top of the inherited basic details, storing
' the balance before, the count, the balance after and the current balance as separate decimals.
Namespace Daltedex.Entities.Extensions.Views.HR.Transactions

    Public Class Ticket
        Inherits EmployeeProfile.BasicDetails

        Public Property AgeGroupCode As String
        Public Property AgeGroupName As String
        Public Property AgeGroupNameAlternate As String

        ''' <summary>
        ''' The string flag and the Boolean below are independent properties, and nothing keeps them
        ''' in step.
        ''' </summary>
        Public Property AdjustmentFlag As String
        Public Property Adjustment As Boolean
        Public Property TicketDate As Date
        ''' <summary>
        ''' These balances are stored, not computed, so nothing here makes BalanceAfter follow from
        ''' BalanceBefore and TicketCount.
        ''' </summary>
        Public Property BalanceBefore As Decimal
        Public Property TicketCount As Decimal
        Public Property BalanceAfter As Decimal
        Public Property CurrentBalance As Decimal
        Public Property TicketCost As Decimal
        Public Property TicketDescription As String
        Public Property AddedBySystem As Boolean
        Public Property Posted As Boolean
        Public Property Credit As Boolean

        Public Property PayMonth As String
    End Class
End Namespace
