' Monthly payroll report row that adds an employee count, currency name and format, and a report
' status string.
Namespace Daltedex.Business.Reports.ReportViews
Public Class MonthlyPayRollManagementView
    Inherits MonthlyPayrollEmployeeView

    Public Property EmpCount As Integer
    Public Property CurrencyFormat As String
    Public Property CurrencyName As String

    Public Property ReportStatus As String

End Class
End Namespace
