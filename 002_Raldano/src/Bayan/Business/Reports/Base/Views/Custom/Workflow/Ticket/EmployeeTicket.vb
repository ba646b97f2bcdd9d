' Bayan copy of the Daltedex report file Daltedex/Business/Reports/Views/Custom/Workflow/Ticket/EmployeeTicket.vb (the sibling line's report base), in the Bayan types.
Namespace Bayan.Business.Reports.Views.Custom.Workflow.Ticket
Public Class EmployeeTicket
    Property ClusterCode As String
    Property PropertyCode As String
    Property EmployeeNumber As String
    Property AdjustmentFlag As String
    Property AgeGroupCode As String
    Property AgeGroupName As String
    Property AgeGroupNameAlternate As String
    Property TicketDate As Date
    Property Credit As Boolean
    ''' <summary>
    ''' TicketCount is Decimal, so fractional counts are carried as they are.
    ''' </summary>
    Property TicketCount As Decimal
    Property TicketCost As Decimal
    Property TicketDescription As String
    ''' <summary>
    ''' PayMonth is a String, not a Date.
    ''' </summary>
    Property PayMonth As String
    Property Posted As Boolean
    Property AddedBySystem As Boolean
End Class
End Namespace
