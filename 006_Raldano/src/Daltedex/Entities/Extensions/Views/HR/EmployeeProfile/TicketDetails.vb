' Extends BasicDetails with ticket entitlement settings, and keeps the codes of the ticket sector
' and class next to their resolved names.
Namespace Daltedex.Entities.Extensions.Views.HR.EmployeeProfile
Public Class TicketDetails
    Inherits BasicDetails

    Public Property TicketEntitlement As Boolean
    Public Property TicketSectorCode As String
    Public Property TicketClassCode As String
    ''' <summary>
    ''' Nullable Integer, so a missing months value is Nothing, which is distinct from zero.
    ''' </summary>
    Public Property MonthsPerTicketEntitlement As Integer?

    Public Property TicketSectorName As String
    Public Property TicketSectorNameAlternate As String
    Public Property TicketClassName As String
    Public Property TicketClassNameAlternate As String
End Class
End Namespace
