' A salary distribution row for a cluster, property and bank, holding an amount, a cash figure and
' the master currency format.
Namespace Daltedex.Business.Reports.ReportViews
Public Class SalaryDistrbutionView

    Public Property ClusterCode As String
    Public Property PropertyCode As String
    Public Property BankCode As String
    Public Property BankName As String
    Public Property MasterCurrencyFormat As String
    Public Property Amount As Decimal
    Public Property Cash As Decimal

End Class
End Namespace
