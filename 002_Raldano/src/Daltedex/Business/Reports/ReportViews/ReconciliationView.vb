' Holds one reconciliation report row for a cluster, property and group, with a head count, a
' basic salary figure and a format string.
Imports Raldano.Base
Imports Raldano.Core
Imports Raldano.Daltedex.Business.HR
Imports Raldano.Daltedex.ViewModles
Imports Raldano.Daltedex.Base
Imports Raldano.Daltedex.Entities
Imports Raldano.Daltedex.Business.PR
Imports Raldano.Daltedex.Entities.Extensions

Namespace Daltedex.Business.Reports.ReportViews
    Public Class ReconciliationView
        Public Property ClusterCode As String
        Public Property PropertyCode As String
        Public Property GroupCode As String
        Public Property GroupName As String
        ''' <summary>
        ''' Head count is Decimal here, whereas the net salaries row uses Integer.
        ''' </summary>
        Public Property HeadCount As Decimal
        Public Property BasicSalary As Decimal
        Public Property Format As String
    End Class
End Namespace
