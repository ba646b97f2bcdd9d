' Holds one numbered line of a voucher for a property, pay month and voucher type. A line carries
' an employee, an account with its TValues, the DB and CR amounts, a currency, and an optional
' link to an allowance, deduction or vacation type.
Namespace Daltedex.Entities
Public Class BOVoucherDetail
    Public Property ClusterCode As String
    Public Property PropertyCode As String
    Public Property PayMonth As String
    Public Property VoucherTypeCode As String
    Public Property RecordNumber As Integer
    Public Property EmployeeNumber As String
    Public Property AccountNumber As String
    Public Property TValues As String
    Public Property VacationTypeCode As String
    Public Property AllowanceCode As String
    Public Property DeductionCode As String
    ''' <summary>
    ''' Both amounts start at 0, so a line that sets only one side reads 0 on the other rather than
    ''' a missing value.
    ''' </summary>
    Public Property DBAmount As Decimal = 0
    Public Property CRAmount As Decimal = 0
    ''' <summary>
    ''' WorkingHours is nullable and stays Nothing when a line carries no hours.
    ''' </summary>
    Public Property WorkingHours As Nullable(Of Decimal)
    Public Property RecordDescription As String
    Public Property CurrencyCode As String

    Public Overridable Property Allowance As Allowance
    Public Overridable Property BOAccount As BOAccount
    Public Overridable Property BOVoucher As BOVoucher
    Public Overridable Property Deduction As Deduction
    Public Overridable Property MonthlyPayroll As MonthlyPayroll
    Public Overridable Property VacationType As VacationType
    Public Overridable Property Currency As Currency
End Class
End Namespace
