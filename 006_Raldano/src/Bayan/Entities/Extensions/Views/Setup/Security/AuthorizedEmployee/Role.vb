' Plain data holder for one employee role assignment; its properties carry no logic or validation.
Imports System.Security.Cryptography

Namespace Bayan.Entities.Extensions.Views.Setup.Security.AuthorizedEmployee
Public Class Role
    Public Property ClusterCode As String
    Public Property EmployeePropertyCode As String
    Public Property EmployeeNumber As String
    Public Property RolePropertyCode As String
    Public Property RoleID As Integer
    Public Property RoleName As String
    Public Property RoleNameAlternate As String
    ''' <summary>
    ''' Both dates are nullable, so the period may have no start or end value.
    ''' </summary>
    Public Property StartDate As Date?
    Public Property EndDate As Date?

    Public Property Selected As Boolean

End Class
End Namespace
