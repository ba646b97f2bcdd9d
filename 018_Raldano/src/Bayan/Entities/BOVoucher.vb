' Holds one voucher header keyed by cluster, property, pay month and voucher type, along with its
' detail lines and the employee it was last produced by. Read-only properties give the type, year
' and month as strings, with the year and month taken from the linked payroll month.
Namespace Bayan.Entities
Public Class BOVoucher
    Public Property ClusterCode As String
    Public Property PropertyCode As String
    Public Property PayMonth As String
    Public Property VoucherTypeCode As String
    Public Property LastVoucherDate As Nullable(Of DateTime)
    Public Property LastVoucherByPropertyCode As String
    Public Property LastVoucherByNumber As String

    Public Overridable Property BOVouchType As BOVouchType
    Public Overridable Property PayrollMonth As PayrollMonth
    Public Overridable Property BOVoucherDetails As ICollection(Of BOVoucherDetail) = New HashSet(Of BOVoucherDetail)
    Public Overridable Property LastVoucherByEmployee As Employee
    ''' <summary>
    ''' The voucher's type, year and month under the names the voucher lookups read them by.
    ''' </summary>
    Public ReadOnly Property VOUCHERTYPE As String
        Get
            Return VoucherTypeCode
        End Get
    End Property
    Public ReadOnly Property YEAR As String
        Get
            Return If(PayrollMonth Is Nothing, Nothing, CStr(PayrollMonth.FirstDate.Year))
        End Get
    End Property
    Public ReadOnly Property MONTH As String
        Get
            ' YEAR and MONTH return Nothing when PayrollMonth is unset. CStr does no zero padding,
            ' so a month of 3 gives "3", not "03".
            Return If(PayrollMonth Is Nothing, Nothing, CStr(PayrollMonth.FirstDate.Month))
        End Get
    End Property
End Class
End Namespace
