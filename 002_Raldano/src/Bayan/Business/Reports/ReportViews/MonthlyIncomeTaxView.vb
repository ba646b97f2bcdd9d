' Adds Decimal basic salary and income tax, plus a Double exchange rate, to EmployeeView.
Namespace Bayan.Business.Reports.ReportViews
Public Class MonthlyIncomeTaxView
    Inherits EmployeeView
    Public Property BasicSalary As Decimal
    Public Property IncomeTax As Decimal

    Public Property ExchangeRate As Double
End Class
End Namespace
