' Names a voucher type within a cluster and gathers the records that carry its code: error logs,
' statistic mappings, vouchers and per-property voucher type setups. Each collection starts empty.
Namespace Daltedex.Entities
Public Class BOVouchType
    Public Property ClusterCode As String
    ''' <summary>
    ''' BOVoucher and BOVoucherTypeSetup carry this code under the name VoucherTypeCode, not
    ''' VouchTypeCode.
    ''' </summary>
    Public Property VouchTypeCode As String
    Public Property VouchTypeName As String
    Public Property VouchTypeNameAlternate As String

    Public Overridable Property BOErrorLogs As ICollection(Of BOErrorLog) = New HashSet(Of BOErrorLog)
    Public Overridable Property BOStatisticMappings As ICollection(Of BOStatisticMapping) = New HashSet(Of BOStatisticMapping)
    Public Overridable Property Cluster As Cluster
    Public Overridable Property BOVouchers As ICollection(Of BOVoucher) = New HashSet(Of BOVoucher)
    Public Overridable Property BOVoucherTypeSetups As ICollection(Of BOVoucherTypeSetup) = New HashSet(Of BOVoucherTypeSetup)
End Class
End Namespace
