' Records a Password string for an employee together with the ChangeDate on which it was set.
Namespace Bayan.Entities
Public Class EmployeePassword
    Public Property ClusterCode As String
    Public Property PropertyCode As String
    Public Property EmployeeNumber As String
    Public Property ChangeDate As Date
    Public Property Password As String

    Public Overridable Property Employee As Employee
End Class
End Namespace
