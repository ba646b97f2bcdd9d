' Holds one employee's movement date and last increase amount; both may be absent.
Namespace Daltedex.Business.Reports
Public Class MovementView
        Property ClusterCode As String
        Property PropertyCode As String
        Property EmployeeNumber As String
        Property MovementDate As Date?
        Property LastIncreaseAmount As Decimal?
    End Class
End Namespace
