' A payroll difference row for an employee and pay month: the employee's profile details,
' currency, debit and credit amounts and their difference, plus optional actual, deduction,
' vacation, variance, debit and credit values.
Imports Raldano.Bayan.Entities.Extensions.Views.HR.EmployeeProfile

Namespace Bayan.Entities.Extensions.Views.Payroll.Voucher
    Public Class PayrollDifference
        Public Property EmployeeBasicDetails() As BasicDetails
        Public Property CurrencyCode() As String
        Public Property CurrencyName() As String
        Public Property CurrencyNameAlternate() As String
        Public Property CRAmount() As Decimal
        Public Property DBAmount() As Decimal
        Public Property Difference() As Decimal
        Public Property EmployeeCode As String
        Public Property EmployeeName As String
        Public Property PayMonth As String
        Public Property Actual As Decimal?
        Public Property Deduction As Decimal?
        Public Property Vacation As Decimal?
        Public Property Variance As Decimal?
        Public Property Debit As Decimal?
        Public Property Credit As Decimal?
    End Class
End Namespace
