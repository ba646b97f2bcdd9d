' Links an employee to a Property with a PermissionGroup chosen by GroupID. EmployeePropertyCode
' is kept apart from PropertyCode, and flags and menu rights are stored as plain strings.
Namespace Bayan.Entities
Public Class EmployeeProperty

    Public Property ClusterCode As String
    Public Property EmployeePropertyCode As String
    Public Property EmployeeNumber As String
    Public Property PropertyCode As String
    Public Property GroupID As Integer
    Public Property EmployeeFlags As String
    Public Property EmployeeMenuRights As String

    Public Overridable Property Employee As Employee
    Public Overridable Property PermissionGroup As PermissionGroup
    Public Overridable Property [Property] As [Property]
End Class
End Namespace
