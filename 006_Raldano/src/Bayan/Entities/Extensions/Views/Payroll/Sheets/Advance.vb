' An advance sheet row: the employee's sheet details plus the advance, allowed and remaining
' amounts, a document number, an optional record ID, and the stored advance and currency.
Namespace Bayan.Entities.Extensions.Views.Payroll.Sheets
    Public Class Advance
        Inherits BasicDetails
        Property DocumentNumber As String
        Property RemainingSalary As Decimal
        Property AdvanceAmount As Decimal
        Property RecordID As Integer?
        Property AllowedAmount As Decimal
        Public Property MonthlyPayrollAdvance As MonthlyPayrollAdvance
        Public Property Currency As Currency
        Public Property BasicSalaryAmount As Decimal?
    End Class
End Namespace
