' Holds one employee type code together with a SessionID, the cluster and property codes, and the
' EmployeeType it refers to.
Namespace Daltedex.Entities
Public Class EmployeeTypesArray

    Public Property ClusterCode As String
    Public Property PropertyCode As String
    Public Property EmployeeTypeCode As String
    Public Property SessionID As String

    Public Overridable Property EmployeeType As EmployeeType

End Class
End Namespace
