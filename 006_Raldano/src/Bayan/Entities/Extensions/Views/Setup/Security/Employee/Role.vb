' Same shape as the authorized-employee role holder, except that the employee is identified by
' PropertyCode instead of EmployeePropertyCode.
Imports System.Security.Cryptography

Namespace Bayan.Entities.Extensions.Views.Setup.Security.Employee
Public Class Role
    Public Property ClusterCode As String
    Public Property PropertyCode As String
    Public Property EmployeeNumber As String
    Public Property RolePropertyCode As String
    Public Property RoleID As Integer
    Public Property RoleName As String
    Public Property RoleNameAlternate As String
    ''' <summary>
    ''' Nullable period bounds; Nothing means that bound has no value.
    ''' </summary>
    Public Property StartDate As Date?
    Public Property EndDate As Date?

    Public Property Selected As Boolean

End Class
End Namespace
