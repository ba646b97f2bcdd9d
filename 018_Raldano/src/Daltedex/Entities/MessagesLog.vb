' Records one message of a given type and ID for an employee under a cluster and property, with
' its description and the Employee it belongs to.
Namespace Daltedex.Entities
Public Class MessagesLog

    Public Property ClusterCode As String
    Public Property PropertyCode As String
    Public Property EmployeeNumber As String
    Public Property MessageTypeCode As String
    Public Property MessageID As Integer
    Public Property MessageDescription As String

    Overridable Property Employee As Employee
End Class
End Namespace
