Namespace Daltedex.Business.Reports.ReportViews
''' <summary>
''' One employee's share of one deduction of the pay month (DetailCode the deduction, Amount the employer's share); the cross tab sums Amount per currency, unit levels and employee.
''' </summary>
Public Class MonthlyDeductionSharesView
    Inherits PayrollReportView

End Class
End Namespace
