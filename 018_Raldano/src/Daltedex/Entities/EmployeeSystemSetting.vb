' Stores an employee's dashboard settings text for one system code, linking the employee to a
' DaltedexSystem.
Namespace Daltedex.Entities
Public Class EmployeeSystemSetting
    Public Property ClusterCode As String
    Public Property PropertyCode As String
    Public Property EmployeeNumber As String
    Public Property SystemCode As String
    Public Property DashboardSettings As String

    Public Overridable Property DaltedexSystem As DaltedexSystem
    Public Overridable Property Employee As Employee

End Class
End Namespace
