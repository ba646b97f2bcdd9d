' Daltedex copy of the Bayan report file Bayan/Business/Reports/CurrencyAndThreeLevelAndEmployeeAndStartDateCrossTab.vb (the sibling line's report), in the Daltedex types.
Imports Raldano.Daltedex.Business.Reports.Common
Imports Raldano.Daltedex.Business.ST
Imports Raldano.Daltedex.Reports

Namespace Daltedex.Business.Reports

    Public Class CurrencyAndThreeLevelAndEmployeeAndStartDateCrossTab
        Inherits CrossTabReportProcessingMethod
        Private _DateFormat As String

        ''' <summary>
        ''' Beyond the summary entries, the constructor takes whether detail totals are shown, which
        ''' it stores in the base's ShowTotalInDetail. It also takes the date format, which it keeps
        ''' for the start-date tab.
        ''' </summary>
        Public Sub New(ByRef CorssTabSummaryFieldValuesParameter As List(Of String()), ByVal ShowTotalInDetailParameter As Boolean, ByVal DateFormatParameter As String)
            MyBase.New(CorssTabSummaryFieldValuesParameter)
            ShowTotalInDetail = ShowTotalInDetailParameter
            _DateFormat = DateFormatParameter

        End Sub

        ''' <summary>
        ''' Follows the same tab layout as the group cross-tab report, with two differences. The
        ''' start-date detail tab comes before the name tab, and only the currency tab is added to
        ''' UsedGroupTabs.
        ''' </summary>
        Public Overrides Sub SetComponents()

            ' The start-date column is formatted with the date format given to the constructor.
            DetailTabs.Add(New EmployeeStartDateDetailTab(Lexicon.GetLexiconText("StartDateReport"), _DateFormat))
            DetailTabs.Add(New EmployeeNameDetailTab(Lexicon.GetLexiconText("EmployeeNameReport")))
            GroupDetailTabs.Add(New EmployeeNumberGroupDetailTab(Lexicon.GetLexiconText("Employees"), Lexicon.GetLexiconText("EmployeeNumberReport"), Lexicon.GetLexiconText("Employees_Total")))
            ' The titles follow the same rule as the other report. A level with no
            ' AdminUnitsLevelName entry takes the lexicon "LevelN" text, and the total names the
            ' next level up, either by its configured name or by that level's lexicon text.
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

            ' Level 1 totals by currency when multi-currency is on, otherwise by the plain "Total"
            ' text.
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
            ' There is no ReportGroupGroupTab here. The currency tab is used only under
            ' multi-currency and shows no row total.
            UsedGroupTabs.Add(New CurrencyGroupTab(Lexicon.GetLexiconText("Currency"), Lexicon.GetLexiconText("Total"), UseMultiCurrencyFlag, False))
        End Sub

        ''' <summary>
        ''' Each admin level expands to itself plus all coarser levels, so AdminUnitLastLevel
        ''' becomes all four level flags. Occupation and Employee stay as they are.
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
                Case Else
                    '2- نامشخص میباشد
                    If ReportComeFromCustom Then
                        GroupOption = GroupByOptions.AdminUnitFirstLevel Or GroupByOptions.AdminUnitSecondLevel Or GroupByOptions.AdminUnitThirdLevel
                    Else
                        ' Assigning Nothing to an enum gives 0, the same no-grouping value that
                        ' the other report assigns directly.
                        GroupOption = Nothing ' بدون گروه بندی بشه و بطور مستقیم چاپ بشه
                    End If
            End Select
        End Sub
    End Class

End Namespace
