' Assigns a role to an employee, each side with its own property code, with nullable StartDate and
' EndDate bounding the assignment.
Namespace Daltedex.Entities
Public Class EmployeeRole
    Public Property ClusterCode As String
    Public Property EmployeePropertyCode As String
    Public Property EmployeeNumber As String
    Public Property RolePropertyCode As String
    Public Property RoleID As Integer
    Public Property StartDate As Nullable(Of Date)
    Public Property EndDate As Nullable(Of Date)

    Public Overridable Property Employee As Employee
    Public Overridable Property Role As Role


End Class
End Namespace
