' A first-level admin unit row: its code, name and optional record order, keyed by cluster and
' property code.
Imports Raldano.Daltedex.Base

Namespace Daltedex.Business.Reports.ReportViews


    Public Class Level1AdminUnitView


        Public Property ClusterCode As String
        Public Property PropertyCode As String
        Public Property Level1UnitCode As String
        Public Property Level1UnitName As String
        Public Property Level1RecordOrder As Integer?

    End Class

End Namespace
