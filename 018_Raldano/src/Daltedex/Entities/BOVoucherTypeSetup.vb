' For each property, ties a voucher type to an ExternalInterface through InterfaceCode. It also
' holds a flag for excluding terminated employees, which is False unless set.
Namespace Daltedex.Entities
Public Class BOVoucherTypeSetup
    Public Property ClusterCode As String
    Public Property PropertyCode As String
    Public Property VoucherTypeCode As String
    Public Property InterfaceCode As String
    Public Property ExcludeTerminatedEmployees As Boolean = False

    Public Overridable Property BOVouchType As BOVouchType
    Public Overridable Property ExternalInterface As ExternalInterface
    Public Overridable Property [Property] As [Property]
End Class
End Namespace
