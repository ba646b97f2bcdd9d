' Bayan copy of the Daltedex report file Daltedex/Business/Reports/Views/BuiltIn/Workflow/Vacation/VacationRequest.vb (the sibling line's report base), in the Bayan types.
Option Strict On
Option Explicit On
Option Infer On

Namespace Bayan.Business.Reports.Views.BuiltIn.Workflow.Vacation

    ''' <summary>
    ''' Represents the main information in the vacation request workflow
    ''' </summary>
    ''' <remarks>
    ''' This class is mainly used in the report connections, in other words, this class
    ''' represents the dataset that will be connected later with the report
    ''' </remarks>
    Public Class VacationRequest
        Public Property ClusterCode As String
        Public Property PropertyCode As String
        Public Property RequestID As Integer
        Public Property EmployeeNumber As String
        Public Property VacationStartDate As DateTime
        Public Property VacationEndDate As DateTime
        ''' <summary>
        ''' VacationDays is held apart from the start and end dates and is never computed from them
        ''' here, so the two can disagree.
        ''' </summary>
        Public Property VacationDays As Integer
        Public Property Description As String
        Public Property TicketClassCode As String
        Public Property TicketClassName As String
        Public Property TicketClassNameAlternate As String
        Public Property TicketSectorCode As String
        Public Property TicketSectorName As String
        Public Property TicketSectorNameAlternate As String
        ''' <summary>
        ''' These counts are Integer here, but TicketRequest holds the same counts as Decimal.
        ''' </summary>
        Public Property AdultTickets As Integer
        Public Property ChildTickets As Integer
        Public Property InfantTickets As Integer
        Public Property AdvanceSalary As Boolean

    End Class

End Namespace
