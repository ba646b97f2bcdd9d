' Bayan copy of the Daltedex report file Daltedex/Business/Reports/CurrencyAndThreeLevelAndEmployeeCrossTab.vb (the sibling line's report base), in the Bayan types.
Imports Raldano.Bayan.Business.Reports
Namespace Bayan.Business.Reports
    ''' <summary>
    ''' Cross tab for three admin-unit levels with employees as the detail, optionally split by
    ''' currency. SetComponents builds the tab lists, and SetBehavior turns a single grouping choice
    ''' into a cumulative flag set.
    ''' </summary>
    Public Class CurrencyAndThreeLevelAndEmployeeCrossTab
        Inherits CrossTabReportProcessingMethod

#Region "Constructors"

        ''' <summary>
        ''' The detail-total flag is stored after the base has taken the summary definitions.
        ''' </summary>
        Public Sub New(ByRef CorssTabSummaryFieldValuesParameter As List(Of String()), ByVal ShowTotalInDetailParameter As Boolean)
            MyBase.New(CorssTabSummaryFieldValuesParameter)
            Me.ShowTotalInDetail = ShowTotalInDetailParameter
        End Sub

#End Region

#Region "Overrides Methods From Base Class"

        ''' <summary>
        ''' Must run after AdminUnitsLevelName and UseMultiCurrencyFlag are set. A Nothing
        ''' dictionary fails at the first ContainsKey, and the flag decides the level-1 total
        ''' caption.
        ''' </summary>
        Public Overrides Sub SetComponents()

            'Set Detail Tab and Group Detail Tab

            DetailTabs.Add(New EmployeeNameDetailTab(Lexicon.GetLexiconText("EmployeeNameReport")))
            GroupDetailTabs.Add(New EmployeeNumberGroupDetailTab(Lexicon.GetLexiconText("Employees"), Lexicon.GetLexiconText("EmployeeNumberReport"), Lexicon.GetLexiconText("Employees_Total")))

            'Add Group Tabs form admin unit fist highest gradient to third highest

            If AdminUnitsLevelName.ContainsKey(3) Then
                If AdminUnitsLevelName.ContainsKey(2) Then
                    GroupTabs.Add(New Level3UnitGroupTab(AdminUnitsLevelName(3).LevelName, AdminUnitsLevelName(2).LevelName + " " + Lexicon.GetLexiconText("_Total"), True))
                Else
                    GroupTabs.Add(New Level3UnitGroupTab(AdminUnitsLevelName(3).LevelName, Lexicon.GetLexiconText("Level2") + " " + Lexicon.GetLexiconText("_Total"), True))
                End If
            Else
                GroupTabs.Add(New Level3UnitGroupTab(Lexicon.GetLexiconText("Level3"), Lexicon.GetLexiconText("Level2") + " " + Lexicon.GetLexiconText("_Total"), True))
            End If

            If AdminUnitsLevelName.ContainsKey(2) Then
                If AdminUnitsLevelName.ContainsKey(1) Then
                    GroupTabs.Add(New Level2UnitGroupTab(AdminUnitsLevelName(2).LevelName, AdminUnitsLevelName(1).LevelName + " " + Lexicon.GetLexiconText("_Total"), True))
                Else
                    GroupTabs.Add(New Level2UnitGroupTab(AdminUnitsLevelName(2).LevelName, Lexicon.GetLexiconText("Level1") + " " + Lexicon.GetLexiconText("_Total"), True))
                End If
            Else
                GroupTabs.Add(New Level2UnitGroupTab(Lexicon.GetLexiconText("Level2"), Lexicon.GetLexiconText("Level1") + " " + Lexicon.GetLexiconText("_Total"), True))
            End If

            ' When several currencies are in use, only the currency grouping sits above level 1,
            ' so the total is labelled as a currency total; otherwise it is the grand total.
            If AdminUnitsLevelName.ContainsKey(1) Then
                If UseMultiCurrencyFlag Then
                    GroupTabs.Add(New Level1UnitGroupTab(AdminUnitsLevelName(1).LevelName, Lexicon.GetLexiconText("Currency") + " " + Lexicon.GetLexiconText("_Total"), True))
                Else
                    GroupTabs.Add(New Level1UnitGroupTab(AdminUnitsLevelName(1).LevelName, Lexicon.GetLexiconText("Total"), True))
                End If
            Else
                If UseMultiCurrencyFlag Then
                    GroupTabs.Add(New Level1UnitGroupTab(Lexicon.GetLexiconText("Level1"), Lexicon.GetLexiconText("Currency") + " " + Lexicon.GetLexiconText("_Total"), True))
                Else
                    GroupTabs.Add(New Level1UnitGroupTab(Lexicon.GetLexiconText("Level1"), Lexicon.GetLexiconText("Total"), True))
                End If
            End If


            ' Currency goes into UsedGroupTabs rather than GroupTabs and receives the
            ' multi-currency flag.
            UsedGroupTabs.Add(New CurrencyGroupTab(Lexicon.GetLexiconText("Currency"), Lexicon.GetLexiconText("Total"), UseMultiCurrencyFlag, False))
        End Sub

#End Region

#Region "Overrides Methods Which Be Called From Base Class"

        ''' <summary>
        ''' ByRef so that the caller's option is replaced. Choosing a level includes every level
        ''' above it, so AdminUnitThirdLevel becomes First Or Second Or Third, while Occupation and
        ''' Employee are kept as they are.
        ''' </summary>
        Public Overrides Sub SetBehavior(ByRef GroupOption As GroupByOptions)
            Select Case GroupOption
                Case GroupByOptions.AdminUnitFirstLevel
                    GroupOption = GroupByOptions.AdminUnitFirstLevel
                Case GroupByOptions.AdminUnitSecondLevel
                    GroupOption = GroupByOptions.AdminUnitFirstLevel Or GroupByOptions.AdminUnitSecondLevel
                Case GroupByOptions.AdminUnitThirdLevel
                    GroupOption = GroupByOptions.AdminUnitFirstLevel Or GroupByOptions.AdminUnitSecondLevel Or GroupByOptions.AdminUnitThirdLevel
                Case GroupByOptions.AdminUnitLastLevel
                    GroupOption = GroupByOptions.AdminUnitFirstLevel Or GroupByOptions.AdminUnitSecondLevel Or GroupByOptions.AdminUnitThirdLevel Or GroupByOptions.AdminUnitLastLevel
                Case GroupByOptions.Occupation
                    GroupOption = GroupByOptions.Occupation
                Case GroupByOptions.Employee
                    GroupOption = GroupByOptions.Employee
                ' Any other value becomes the first three levels for custom reports and 0
                ' otherwise. Since 0 has no flag bits, a test of the form (x And option) <> 0 then
                ' matches nothing.
                Case Else
                    If ReportComeFromCustom Then
                        GroupOption = GroupByOptions.AdminUnitFirstLevel Or GroupByOptions.AdminUnitSecondLevel Or GroupByOptions.AdminUnitThirdLevel
                    Else
                        GroupOption = CType(0, GroupByOptions)
                    End If
            End Select
        End Sub

#End Region

    End Class
End Namespace
