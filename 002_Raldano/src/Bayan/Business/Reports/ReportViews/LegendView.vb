' Carries a legend text keyed by cluster and property code, with no behaviour.
Imports Raldano.Bayan.Base

Namespace Bayan.Business.Reports.ReportViews


    Public Class LegendView
        Public Property ClusterCode As String
        Public Property PropertyCode As String
        Public Property Legend As String
    End Class

End Namespace
