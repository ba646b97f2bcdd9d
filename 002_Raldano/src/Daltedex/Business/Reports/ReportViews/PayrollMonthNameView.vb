' Adds year and pay-month text to the inherited month pair.
Namespace Daltedex.Business.Reports.ReportViews
Public Class PayrollMonthNameView
    Inherits MonthNameView
    Public Property Year As String
    Public Property PayMonth As String
End Class
End Namespace
