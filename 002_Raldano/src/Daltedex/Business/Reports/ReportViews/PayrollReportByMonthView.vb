' Tags a payroll report row with its month number and name, both strings.
Namespace Daltedex.Business.Reports.ReportViews

Public Class PayrollReportByMonthView
    Inherits PayrollReportView

#Region "Properties"

    Public Property MonthNumber As String

    Public Property MonthName As String

#End Region

End Class


End Namespace
