' Flat report row for a vacation request, keyed by cluster, property, employee and request ID,
' with the vacation dates, day count and description, ticket class and sector each given as code,
' name and alternate name, ticket counts and an advance salary flag.
Namespace Bayan.Business.Reports.Views.Custom.Workflow.Vacation
    Public Class VacationRequest
        Public Property ClusterCode As String
        Public Property PropertyCode As String
        Public Property RequestID As Integer
        Public Property EmployeeNumber As String

        Public Property VacationStartDate As Date
        Public Property VacationEndDate As Date
        Public Property VacationDays As Integer
        Public Property Description As String

        Public Property TicketClassCode As String
        Public Property TicketClassName As String
        Public Property TicketClassNameAlternate As String

        Public Property TicketSectorCode As String
        Public Property TicketSectorName As String
        Public Property TicketSectorNameAlternate As String

        ''' <summary>
        ''' Ticket counts are split into adult, child and infant.
        ''' </summary>
        Public Property AdultTickets As Integer
        Public Property ChildTickets As Integer
        Public Property InfantTickets As Integer
        Public Property AdvanceSalary As Boolean
    End Class
End Namespace
