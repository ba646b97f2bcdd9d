' Payslip rows besides Allowance/Deduction/InkindAllowance/PaidVacation (Payslip.vb), laid out as in the sibling line's
' Views/BuiltIn/Payroll/Payslip/Payslip.vb.
Namespace Bayan.Business.Reports.Views.BuiltIn.Payroll.Payslip
''' <summary>
''' Payslip row for one employee's pay month. It is keyed by ClusterCode, PropertyCode,
''' EmployeeNumber and PayMonth, the same four properties that Vacation and VacationBalance carry,
''' so rows of the three classes can be matched on them.
''' </summary>
Public Class Payslip
    Public Property ClusterCode As String
    Public Property PropertyCode As String
    Public Property EmployeeNumber As String
    ''' <summary>
    ''' PayMonth is a String, not a Date, so sorting or comparing it is a text comparison.
    ''' </summary>
    Public Property PayMonth As String
    Public Property BankCode As String
    Public Property BankName As String
    Public Property BankNameAlternate As String
    Public Property BankBranchCode As String
    Public Property BankBranchName As String
    Public Property BankBranchNameAlternate As String
    Public Property BankAccountNumber As String
    ''' <summary>
    ''' Day counts are Decimal, so fractional days such as 0.5 are kept rather than rounded.
    ''' </summary>
    Public Property TotalDays As Decimal
    Public Property PaidVacationDays As Decimal
    Public Property UnpaidVacationDays As Decimal
    Public Property DueDays As Decimal
    Public Property DueVacationDays As Decimal
    Public Property DueVacationAmount As Decimal
    Public Property WorkingDays As Decimal
    Public Property DueSalary As Decimal
    Public Property ActualBasicSalary As Decimal
    Public Property BasicSalary As Decimal
    Public Property GrossSalary As Decimal
    Public Property NetSalary As Decimal
    Public Property PaidVacationDaysAmount As Decimal
    Public Property UnpaidVacationDaysAmount As Decimal
    Public Property Terminated As Boolean
    Public Property Posted As Boolean
    Public Property SCRate As Decimal
    Public Property MonthPayRollDays As Decimal
    Public Property Notes As String

End Class

''' <summary>
''' One vacation type's days and amount for an employee's pay month, under the same four keys as
''' Payslip.
''' </summary>
Public Class Vacation
    Public Property ClusterCode As String
    Public Property PropertyCode As String
    Public Property EmployeeNumber As String
    Public Property PayMonth As String
    Public Property VacationTypeCode As String
    Public Property VacationTypeName As String
    Public Property VacationTypeNameAlternate As String
    Public Property VacationDays As Decimal
    Public Property Amount As Decimal
    Public Property AdjustmentFlag As String

End Class

''' <summary>
''' Closing balance of one vacation type for an employee's pay month. Unlike Vacation, it carries no
''' amount or day count, only CloseBalance.
''' </summary>
Public Class VacationBalance
    Public Property ClusterCode As String
    Public Property PropertyCode As String
    Public Property EmployeeNumber As String
    Public Property PayMonth As String
    Public Property CloseBalance As Decimal
    Public Property VacationTypeCode As String
    Public Property VacationTypeName As String
    Public Property VacationTypeNameAlternate As String

End Class
End Namespace
