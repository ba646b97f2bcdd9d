' Payment totals for a report summary, split into bank, cash, check and advance, plus unclaimed
' wages, all as Double.
Namespace Daltedex.Business.Reports.ReportViews
Public Class SummeryTotalsView

    Public Property TotalPayments As Double
    Public Property TotalBankPayments As Double
    Public Property TotalCashPayments As Double
    Public Property TotalCheckPayments As Double
    Public Property TotalAdvancePayments As Double
    Public Property UnclaimedWages As Double
End Class
End Namespace
