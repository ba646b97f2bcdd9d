' Pairs an employee, keyed by cluster, property and number, with flag and menu-right values held
' as plain strings.
Namespace Bayan.Entities.Extensions.Views.Setup.Security.AuthorizedEmployee
Public Class Rights
    Public Property ClusterCode As String
    Public Property EmployeePropertyCode As String
    Public Property EmployeeNumber As String
    Public Property EmployeeFlags As String
    Public Property EmployeeMenuRights As String
End Class
End Namespace
