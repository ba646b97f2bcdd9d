' Payroll employee row adding a basic salary and an income tax amount, both decimals.
Namespace Bayan.Business.Reports.Views.Custom.Payroll
    Public Class MonthlyIncomeTax
        Inherits Employee.Employee
        Public Property BasicSalary As Decimal
        Public Property IncomeTax As Decimal
    End Class
End Namespace
