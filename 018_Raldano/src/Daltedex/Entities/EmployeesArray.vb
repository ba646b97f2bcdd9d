' Holds one employee number together with a SessionID, the cluster and property codes, and the
' Employee it refers to.
Namespace Daltedex.Entities
Public Class EmployeesArray
    Public Property ClusterCode As String
    Public Property PropertyCode As String
    Public Property EmployeeNumber As String
    Public Property SessionID As String

    Public Overridable Property Employee As Employee


End Class
End Namespace
