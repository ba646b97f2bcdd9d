' Defines the allowances and deductions cross-tab, which stores the show-total-in-detail flag and
' registers a name tab and a type tab for its base class to turn into rows.
Option Explicit On
Imports Raldano.Daltedex.Business.TR
Namespace Daltedex.Business.Reports
Public Class AllowancesAndDeductionsCrossTab
    Inherits CrossTabReportWithoutGroupingProcessingMethod

    Sub New(ByRef CorssTabSummaryFieldValuesParameter As System.Collections.Generic.List(Of String()), ByVal ShowTotalInDetailParameter As Boolean)
        MyBase.New(CorssTabSummaryFieldValuesParameter)
        Me.ShowTotalInDetail = ShowTotalInDetailParameter


    End Sub
    Public Overrides Sub SetComponents()
        GroupTabs.Add(New DetailCodeGroupTab(Me.Lexicon.GetLexiconText("Name"), Me.Lexicon.GetLexiconText("Total"), True))
        GroupTabs.Add(New RecordTypeGroupTab(Me.Lexicon.GetLexiconText("Type"), Me.Lexicon.GetLexiconText("Total"), True))
        ' Both flags are combined so that the base row loop keeps every tab whose GroupBy shares a
        ' bit with either of them.
        Me.GroupByOption = DirectCast((GroupByOptions.RecordType Or GroupByOptions.DetailCode), GroupByOptions)

    End Sub
End Class
End Namespace
