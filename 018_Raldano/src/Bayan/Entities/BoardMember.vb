' Records an employee, by cluster, property and employee number, as a board member, with the
' Employee reference.
Namespace Bayan.Entities
Public Class BoardMember
    Public Property ClusterCode As String
    Public Property PropertyCode As String
    Public Property EmployeeNumber As String


    Public Overridable Property Employee As Employee
End Class
End Namespace
