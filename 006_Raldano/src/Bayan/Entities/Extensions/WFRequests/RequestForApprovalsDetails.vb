' Carries one string name, value and group triple; all three start as Nothing.
Namespace Bayan.Entities.Extensions.WFRequests
Public Class RequestForApprovalsDetails
    Public Property PropertyName As String
    Public Property PropertyValue As String
    Public Property PropertyGroup As String
End Class
End Namespace
