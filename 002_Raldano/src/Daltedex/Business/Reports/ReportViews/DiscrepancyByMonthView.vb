' The row of the Daltedex discrepancy by month report (its MainViews names it), laid out as the Bayan
' line's view of the same report.
Namespace Daltedex.Business.Reports.ReportViews
Public Class DiscrepancyByMonthView

    Public Property ClusterCode As String
    Public Property PropertyCode As String
    Public Property PayMonth As String
    Public Property TypeCode As String
    Public Property TypeName As String
    Public Property CurrencyFormat As String
    Public Property CurrentSalaries As Decimal
    Public Property CurrentCount As Integer

    ''' <summary>
    ''' A plain Date, so unset rows hold Date.MinValue and sort first by it.
    ''' </summary>
    Public Property FirstDate As Date

    Public Property Salary As Decimal
    Public Property PropertyCount As Integer
End Class
End Namespace
