' Report row that adds previous and current month basic salary, a difference and two text fields
' to EmployeeView.
Imports Raldano.Bayan.Business.HR.Views

Namespace Bayan.Business.Reports.ReportViews
Public Class BasicSalaryVarianceView
    Inherits EmployeeView
    Public Property PreviousMonthBasicSalary As Decimal
    Public Property CurrentMonthBasicSalary As Decimal
    Public Property SalaryDifference As Decimal
    Public Property MasterCurrencyForamt As String
    Public Property Type As String

End Class

End Namespace
