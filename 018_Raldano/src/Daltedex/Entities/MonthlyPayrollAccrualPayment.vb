Namespace Daltedex.Entities
Public Class MonthlyPayrollAccrualPayment

    Public Property ClusterCode As String
    Public Property PropertyCode As String
    Public Property PayMonth As String
    Public Property EmployeeNumber As String
    Public Property VacationTypeCode As String
    Public Property PaidDays As Nullable(Of Decimal)
    ''' <summary>
    ''' Starts at 1 only on new instances; rows loaded by Entity Framework keep their stored value,
    ''' including null.
    ''' </summary>
    Public Property PayRate As Nullable(Of Decimal) = 1
    Public Property PaymentSalary As Nullable(Of Decimal)

    Public Overridable Property MonthlyPayroll As MonthlyPayroll
    Public Overridable Property VacationType As VacationType
    ' Read or written by 003_Raldano/src/Daltedex/Business/PR/PR.MonthlyAccrualPayments.vb.
    Public Property BankAccountNumber As String
    ' Read or written by 003_Raldano/src/Daltedex/Business/PR/PR.MonthlyAccrualPayments.vb.
    Public Property WorkingDays As Nullable(Of Decimal)
    ' Read or written by 003_Raldano/src/Daltedex/Business/PR/PR.MonthlyAccrualPayments.vb; no store table holds it (kept in memory, not mapped).
    Public Property AccrualType As New AccrualType
    ' Read or written by 003_Raldano/src/Daltedex/Business/PR/PR.MonthlyAccrualPayments.vb; no store table holds it (kept in memory, not mapped).
    Public Property PaymentType As New PaymentType
End Class

End Namespace
