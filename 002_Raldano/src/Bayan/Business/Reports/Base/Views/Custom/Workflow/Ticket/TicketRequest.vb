' Bayan copy of the Daltedex report file Daltedex/Business/Reports/Views/Custom/Workflow/Ticket/TicketRequest.vb (the sibling line's report base), in the Bayan types.
Namespace Bayan.Business.Reports.Views.Custom.Workflow.Ticket
Public Class TicketRequest
    Property ClusterCode As String
    Property PropertyCode As String
    Property RequestID As Integer
    Property EmployeeNumber As String
    Property Description As String
    Property RequestDate As Date
    ''' <summary>
    ''' Class and sector each carry a code, a name and an alternate name.
    ''' </summary>
    Property TicketClassCode As String
    Property TicketClassName As String
    Property TicketClassNameAlternate As String
    Property TicketSectorCode As String
    Property TicketSectorName As String
    Property TicketSectorNameAlternate As String
    ''' <summary>
    ''' Counts are Decimal, so fractional counts are kept.
    ''' </summary>
    Property AdultTicketCount As Decimal
    Property ChildTicketCount As Decimal
    Property InfantTicketCount As Decimal
End Class
End Namespace
