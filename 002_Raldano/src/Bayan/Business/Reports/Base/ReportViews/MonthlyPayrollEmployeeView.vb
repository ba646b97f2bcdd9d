' Bayan copy of the Daltedex report file Daltedex/Business/Reports/ReportViews/MonthlyPayrollEmployeeView.vb (the sibling line's report base), in the Bayan types.
Namespace Bayan.Business.Reports.ReportViews
''' <summary>
''' One employee's payroll figures for a single PayMonth, on top of the EmployeeView fields.
''' PayrollReportView derives from it to add a per-detail amount and currency formatting.
''' </summary>
Public Class MonthlyPayrollEmployeeView
    Inherits EmployeeView

    Public Property BankBranchCode As String
    Public Property PayMonth As String
    ''' <summary>
    ''' Terminated and Calculated are nullable here, so a row can leave them unset, whereas
    ''' MonthlyExceptionView declares the same names as plain Boolean.
    ''' </summary>
    Public Property Terminated As Nullable(Of Boolean)
    Public Property Calculated As Nullable(Of Boolean)
    Public Property NetSalary As Decimal
    Public Property BasicSalary As Decimal
    Public Property ActualBasicSalary As Decimal
    Public Property SSSalary As Decimal
    Public Property TotalAllowances As Decimal
    Public Property TotalInKindAllowances As Decimal
    Public Property GrossSalary As Decimal
    Public Property DueSalary As Decimal
    Public Property TotalDeductions As Decimal
    Public Property WorkingDays As Decimal
    Public Property MonthPayrollDays As Integer
    Public Property ExchangeRate As Double
    Public Property SSDays As Decimal
    Public Property PaidDays As Decimal
    Public Property SSNumber As String
    ''' <summary>
    ''' Level1UnitID is typed Object, so any assigned value is stored as is, and readers must cast
    ''' it.
    ''' </summary>
    Public Property Level1UnitID As Object
End Class
End Namespace
