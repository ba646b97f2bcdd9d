' Holds one net salaries report row for a cluster, property and pay month: a head count, an amount
' and the currency format string.
Imports Raldano.Base
Imports Raldano.Core
Imports Raldano.Daltedex.Business.HR
Imports Raldano.Daltedex.ViewModles
Imports Raldano.Daltedex.Base
Imports Raldano.Daltedex.Entities
Imports Raldano.Daltedex.Business.PR
Imports Raldano.Daltedex.Entities.Extensions

Namespace Daltedex.Business.Reports.ReportViews
    Public Class NetSalariesView
        Public Property ClusterCode As String
        Public Property PropertyCode As String
        Public Property PayMonth As String
        Public Property MasterCurrencyFormat As String
        Public Property HeadCount As Integer
        Public Property Amount As Decimal
    End Class
End Namespace
