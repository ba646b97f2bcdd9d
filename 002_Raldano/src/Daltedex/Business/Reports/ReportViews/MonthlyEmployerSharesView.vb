Namespace Daltedex.Business.Reports.ReportViews
''' <summary>
''' One employer share of one employee in the pay month (RecordTypeCode 1 a social security share type, 2 a deduction; DetailCode its code, Amount the employer's share); the cross tab sums Amount per currency, unit levels and employee.
''' </summary>
Public Class MonthlyEmployerSharesView
    Inherits PayrollReportView

End Class
End Namespace
