' Bayan copy of the Daltedex report file Daltedex/Business/Reports/Views/BuiltIn/Workflow/Ticket/TicketRequest.vb (the sibling line's report base), in the Bayan types.
Option Strict On
Option Explicit On
Option Infer On

Namespace Bayan.Business.Reports.Views.BuiltIn.Workflow.Ticket

    ''' <summary>
    ''' Represents the main information in the ticket workflow request
    ''' </summary>
    ''' <remarks>
    ''' This class is mainly used in the report connections, in other words, this class
    ''' represents the dataset that will be connected later with the report
    ''' </remarks>
    Public Class TicketRequest
        Public Property ClusterCode As String
        Public Property PropertyCode As String
        Public Property RequestID As Integer
        Public Property EmployeeNumber As String
        Public Property Description As String
        Public Property RequestDate As DateTime
        Public Property TicketClassCode As String
        Public Property TicketClassName As String
        Public Property TicketClassNameAlternate As String
        Public Property TicketSectorCode As String
        Public Property TicketSectorName As String
        Public Property TicketSectorNameAlternate As String
        ''' <summary>
        ''' The ticket counts are Decimal here, while VacationRequest holds the same counts as
        ''' Integer, so report expressions shared by both must allow for either type.
        ''' </summary>
        Public Property AdultTicketCount As Decimal
        Public Property ChildTicketCount As Decimal
        Public Property InfantTicketCount As Decimal
    End Class

End Namespace
