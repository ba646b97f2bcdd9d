' Holds a dependant's name and number, with old and new months-per-ticket values, as plain
' properties.
Namespace Daltedex.Entities.Extensions.WFRequests
Public Class TicketChangeRequest
    Public Property DependantName() As String
    Public Property DependantNumber() As String
    Public Property MonthPerTicketOld() As Integer
    Public Property MonthPerTicketNew() As Integer
End Class
End Namespace
