' Holds one employee row for a report of employees with no deduction, adding the pay month, SS
' days, SS salary, paid days and a currency format.
Imports Raldano.Bayan.Base
Imports Raldano.Bayan.Business.HR.ListViews

Namespace Bayan.Business.Reports.ReportViews


    Public Class EmployeesWithNoDeductionView
        Inherits EmployeeView

        Public Property PayMonth As String
        Public Property CurrencyFormat As String
        Public Property SSDays As Decimal
        Public Property SSSalary As Decimal
        Public Property PaidDays As Decimal

    End Class

End Namespace
