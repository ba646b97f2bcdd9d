' Holds one voucher type for a property's pay month, recording when and by whom the last voucher
' was made. Its line items are kept in BOVoucherDetails.
Namespace Daltedex.Entities
Public Class BOVoucher
    Public Property ClusterCode As String
    Public Property PropertyCode As String
    Public Property PayMonth As String
    Public Property VoucherTypeCode As String
    ''' <summary>
    ''' LastVoucherDate is nullable. LastVoucherByEmployee is the reference that matches the two
    ''' LastVoucherBy fields.
    ''' </summary>
    Public Property LastVoucherDate As Nullable(Of DateTime)
    Public Property LastVoucherByPropertyCode As String
    Public Property LastVoucherByNumber As String

    Public Overridable Property BOVouchType As BOVouchType
    Public Overridable Property PayrollMonth As PayrollMonth
    Public Overridable Property BOVoucherDetails As ICollection(Of BOVoucherDetail) = New HashSet(Of BOVoucherDetail)
    Public Overridable Property LastVoucherByEmployee As Employee
End Class
End Namespace
