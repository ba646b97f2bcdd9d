Imports Raldano.Daltedex.Reports

Namespace Daltedex.Business.Reports
    ''' <summary>
    ''' Summarized cross-tab grouped by three unit levels and then by property (the head count reports).
    ''' </summary>
    Public Class PropertyAndThreeLevelCrossTab
        Inherits ThreeLevelSummarizedCrossTab

        Public Sub New(ByRef CorssTabSummaryFieldValuesParameter As List(Of String()), ShowChart As Boolean)
            MyBase.New(CorssTabSummaryFieldValuesParameter)
        End Sub

        Public Overrides Sub SetComponents()
            MyBase.SetComponents()
            ' The property group is added after the three unit level tabs.
            GroupTabs.Add(New PropertyGroupTab(Lexicon.GetLexiconText("TheProperty"), Lexicon.GetLexiconText("Total"), True))
        End Sub

        ''' <summary>
        ''' A unit level widens to itself and every level above it; the property group and the employee
        ''' stay as chosen; anything else is the property group in custom reports and no group otherwise.
        ''' </summary>
        Public Overrides Sub SetBehavior(ByRef GroupOption As GroupByOptions)
            Select Case GroupOption
                Case GroupByOptions.PropertyGroup, GroupByOptions.Employee
                Case GroupByOptions.AdminUnitFirstLevel, GroupByOptions.AdminUnitSecondLevel, GroupByOptions.AdminUnitThirdLevel, GroupByOptions.AdminUnitLastLevel
                    MyBase.SetBehavior(GroupOption)
                Case Else
                    GroupOption = If(ReportComeFromCustom, GroupByOptions.PropertyGroup, CType(0, GroupByOptions))
            End Select
        End Sub
    End Class

    ''' <summary>
    ''' Cross-tab with a single grade group detail and no unit level groups (the manning reports).
    ''' </summary>
    Public Class GradeCrossTab
        Inherits CrossTabReportProcessingMethod

        Public Sub New(ByRef CorssTabSummaryFieldValuesParameter As List(Of String()), ShowTotalInDetailParameter As Boolean)
            MyBase.New(CorssTabSummaryFieldValuesParameter)
            ShowTotalInDetail = ShowTotalInDetailParameter
        End Sub

        Public Overrides Sub SetComponents()
            ' Grade uses the same "_Total" text for both total captions.
            GroupDetailTabs.Add(New GradeNameDetailTab(Lexicon.GetLexiconText("Grade"), Lexicon.GetLexiconText("_Total"), Lexicon.GetLexiconText("_Total")))
        End Sub
    End Class
End Namespace
