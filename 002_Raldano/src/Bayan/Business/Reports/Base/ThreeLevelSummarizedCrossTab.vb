' Bayan copy of the Daltedex report file Daltedex/Business/Reports/ThreeLevelSummarizedCrossTab.vb (the sibling line's report base), in the Bayan types.
Imports Raldano.Bayan.Reports

Namespace Bayan.Business.Reports
    ''' <summary>
    ''' Summarized cross-tab layout. It builds only the three admin-unit group tabs, adds no detail
    ''' or group detail tabs, and marks the report as summarized. SetBehavior maps a single level
    ''' choice to that level plus the levels above it, as the employee layout does. The difference
    ''' is that occupation and employee choices have no case here.
    ''' </summary>
    Public Class ThreeLevelSummarizedCrossTab
        Inherits CrossTabReportProcessingMethod

#Region "Properties"       

#End Region

#Region "Constructor"
        ''' <summary>
        ''' Only the summary field list is passed on. ShowTotalInDetail is not set here, so it keeps
        ''' whatever the base gives it.
        ''' </summary>
        Public Sub New(ByRef CorssTabSummaryFieldValuesParameter As List(Of String()))
            MyBase.New(CorssTabSummaryFieldValuesParameter)

        End Sub
#End Region

#Region "Functions"
        Public Overrides Sub SetComponents()
            ' The summarized flag is set each time components are built, before any group tab is
            ' added.
            Me.SummarizedReport = True
            'Add Level3 and level2 to head
            If Me.AdminUnitsLevelName.ContainsKey(3) Then
                ' Tabs go from level 3 up to level 1. Missing level names fall back to the
                ' lexicon's generic "LevelN" text.
                If Me.AdminUnitsLevelName.ContainsKey(2) Then
                    Me.GroupTabs.Add(New Level3UnitGroupTab(Me.AdminUnitsLevelName(3).LevelName, Me.AdminUnitsLevelName(2).LevelName + " " + Me.Lexicon.GetLexiconText("_Total"), True))
                Else
                    Me.GroupTabs.Add(New Level3UnitGroupTab(Me.AdminUnitsLevelName(3).LevelName, Me.Lexicon.GetLexiconText("Level2") + " " + Me.Lexicon.GetLexiconText("_Total"), True))
                End If
            Else
                Me.GroupTabs.Add(New Level3UnitGroupTab(Me.Lexicon.GetLexiconText("Level3"), Me.Lexicon.GetLexiconText("Level2") + " " + Me.Lexicon.GetLexiconText("_Total"), True))
            End If

            'Add level 2 and level 1 to head
            If Me.AdminUnitsLevelName.ContainsKey(2) Then
                If Me.AdminUnitsLevelName.ContainsKey(1) Then
                    Me.GroupTabs.Add(New Level2UnitGroupTab(Me.AdminUnitsLevelName(2).LevelName, Me.AdminUnitsLevelName(1).LevelName + " " + Me.Lexicon.GetLexiconText("_Total"), True))
                Else
                    Me.GroupTabs.Add(New Level2UnitGroupTab(Me.AdminUnitsLevelName(2).LevelName, Me.Lexicon.GetLexiconText("Level1") + " " + Me.Lexicon.GetLexiconText("_Total"), True))
                End If
            Else
                Me.GroupTabs.Add(New Level2UnitGroupTab(Me.Lexicon.GetLexiconText("Level2"), Me.Lexicon.GetLexiconText("Level1") + " " + Me.Lexicon.GetLexiconText("_Total"), True))
            End If

            'Add level1 to head
            If Me.AdminUnitsLevelName.ContainsKey(1) Then
                Me.GroupTabs.Add(New Level1UnitGroupTab(Me.AdminUnitsLevelName(1).LevelName, Me.Lexicon.GetLexiconText("Total"), True))
            Else
                Me.GroupTabs.Add(New Level1UnitGroupTab(Me.Lexicon.GetLexiconText("Level1"), Me.Lexicon.GetLexiconText("Total"), True))
            End If
        End Sub

        ''' <summary>
        ''' Raw values 1, 2, 4 and 8 expand to cumulative level sets. There is no case for 16 or 32,
        ''' so those values fall into the default branch. There they become the first three levels
        ''' for a custom report, and the zero value otherwise.
        ''' </summary>
        Public Overrides Sub SetBehavior(ByRef GroupOption As GroupByOptions)
            Select Case CType(GroupOption, GroupByOptions)
                Case 1
                    GroupOption = GroupByOptions.AdminUnitFirstLevel
                Case 2
                    GroupOption = GroupByOptions.AdminUnitFirstLevel Or GroupByOptions.AdminUnitSecondLevel
                Case 4
                    GroupOption = GroupByOptions.AdminUnitFirstLevel Or GroupByOptions.AdminUnitSecondLevel Or GroupByOptions.AdminUnitThirdLevel
                Case 8
                    GroupOption = GroupByOptions.AdminUnitFirstLevel Or GroupByOptions.AdminUnitSecondLevel Or GroupByOptions.AdminUnitThirdLevel Or GroupByOptions.AdminUnitLastLevel
                Case Else 'Default value
                    If Me.ReportComeFromCustom Then
                        GroupOption = GroupByOptions.AdminUnitFirstLevel Or GroupByOptions.AdminUnitSecondLevel Or GroupByOptions.AdminUnitThirdLevel
                    Else
                        GroupOption = CType(0, GroupByOptions)
                    End If
            End Select
        End Sub
#End Region

    End Class
End Namespace
