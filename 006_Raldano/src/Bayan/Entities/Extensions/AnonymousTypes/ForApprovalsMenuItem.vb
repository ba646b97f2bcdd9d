' Carries one request type's ID, its two names, its WFRequest list and a separately set pending
' count.
Namespace Bayan.Entities.Extensions.AnonymousTypes
    Public Class ForApprovalsMenuItem
        Public Property RequestTypeID As Integer
        Public Property RequestTypeName As String
        Public Property RequestTypeNameAlternate As String
        Public Property WFRequests As List(Of WFRequest)
        Public Property PendingRequests As Integer
    End Class
End Namespace
