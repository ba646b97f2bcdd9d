' Daltedex copy of the Bayan report file Bayan/Business/Reports/CurrencyAndGroupAndThreeLevelAndEmployeeCrossTab.vb (the sibling line's report), in the Daltedex types.
Imports Raldano.Daltedex.Business.Reports
Imports Raldano.Daltedex.Base

Namespace Daltedex.Business.Reports
    Partial Public Class CurrencyAndGroupAndThreeLevelAndEmployeeCrossTab
        Inherits CrossTabReportProcessingMethod
        ''' <summary>
        ''' The summary entry arrays are handed unchanged to CrossTabReportProcessingMethod.
        ''' </summary>
        Public Sub New(ByRef CorssTabSummaryFieldValuesParameter As System.Collections.Generic.List(Of String()))
            MyBase.New(CorssTabSummaryFieldValuesParameter)
        End Sub

        ''' <summary>
        ''' Adds the employee name detail tab and the employee number group detail tab first. It
        ''' then adds the group tabs from level 3 down to level 1, and the used tabs last. Each
        ''' level's title is the configured name from AdminUnitsLevelName, or the lexicon's "LevelN"
        ''' text where that level has no entry. Each level's total title names the next level up.
        ''' </summary>
        Public Overrides Sub SetComponents()

            DetailTabs.Add(New EmployeeNameDetailTab(Me.Lexicon.GetLexiconText("EmployeeNameReport")))
            GroupDetailTabs.Add(New EmployeeNumberGroupDetailTab(Me.Lexicon.GetLexiconText("Employees"), Me.Lexicon.GetLexiconText("EmployeeNumberReport"), Me.Lexicon.GetLexiconText("Employees_Total")))

            ' Traced: when keys 3 and 2 both exist, the level 3 tab gets the level 3 name and
            ' "<level 2 name> _Total". When key 3 exists without key 2, the total falls back to
            ' the "Level2" text. Without key 3, both titles use the lexicon texts.
            If AdminUnitsLevelName.ContainsKey(3) Then
                If AdminUnitsLevelName.ContainsKey(2) Then
                    GroupTabs.Add(New Level3UnitGroupTab(AdminUnitsLevelName(3).LevelName, AdminUnitsLevelName(2).LevelName + " " + Me.Lexicon.GetLexiconText("_Total"), True))
                Else
                    GroupTabs.Add(New Level3UnitGroupTab(AdminUnitsLevelName(3).LevelName, Me.Lexicon.GetLexiconText("Level2") + " " + Me.Lexicon.GetLexiconText("_Total"), True))
                End If
            Else
                GroupTabs.Add(New Level3UnitGroupTab(Me.Lexicon.GetLexiconText("Level3"), Me.Lexicon.GetLexiconText("Level2") + " " + Me.Lexicon.GetLexiconText("_Total"), True))
            End If

            If AdminUnitsLevelName.ContainsKey(2) Then
                If AdminUnitsLevelName.ContainsKey(1) Then
                    GroupTabs.Add(New Level2UnitGroupTab(AdminUnitsLevelName(2).LevelName, AdminUnitsLevelName(1).LevelName + " " + Me.Lexicon.GetLexiconText("_Total"), True))
                Else
                    GroupTabs.Add(New Level2UnitGroupTab(AdminUnitsLevelName(2).LevelName, Me.Lexicon.GetLexiconText("Level1") + " " + Me.Lexicon.GetLexiconText("_Total"), True))
                End If
            Else
                GroupTabs.Add(New Level2UnitGroupTab(Me.Lexicon.GetLexiconText("Level2"), Me.Lexicon.GetLexiconText("Level1") + " " + Me.Lexicon.GetLexiconText("_Total"), True))
            End If

            ' Level 1 has no level above it, so its total is the currency total under
            ' multi-currency and the plain "Total" text otherwise.
            If AdminUnitsLevelName.ContainsKey(1) Then
                If UseMultiCurrencyFlag Then
                    GroupTabs.Add(New Level1UnitGroupTab(AdminUnitsLevelName(1).LevelName, Me.Lexicon.GetLexiconText("Currency") + " " + Me.Lexicon.GetLexiconText("_Total"), True))
                Else
                    GroupTabs.Add(New Level1UnitGroupTab(AdminUnitsLevelName(1).LevelName, Me.Lexicon.GetLexiconText("Total"), True))
                End If
            Else

                If UseMultiCurrencyFlag Then
                    GroupTabs.Add(New Level1UnitGroupTab(Me.Lexicon.GetLexiconText("Level1"), Me.Lexicon.GetLexiconText("Currency") + " " + Me.Lexicon.GetLexiconText("_Total"), True))
                Else
                    GroupTabs.Add(New Level1UnitGroupTab(Me.Lexicon.GetLexiconText("Level1"), Me.Lexicon.GetLexiconText("Total"), True))
                End If
            End If

            ' The report-group tab has an empty title. The currency tab is used only when
            ' UseMultiCurrencyFlag is set, and it shows no row total.
            UsedGroupTabs.Add(New ReportGroupGroupTab("", Me.Lexicon.GetLexiconText("Total")))
            UsedGroupTabs.Add(New CurrencyGroupTab(Me.Lexicon.GetLexiconText("Currency"), Me.Lexicon.GetLexiconText("Total"), UseMultiCurrencyFlag, False))
        End Sub

        ''' <summary>
        ''' Widens one chosen admin level to that level plus every coarser level, so the grouping
        ''' nests from level 1 downward. For example, AdminUnitThirdLevel becomes First Or Second Or
        ''' Third, while Occupation and Employee pass through unchanged.
        ''' </summary>
        Public Overrides Sub SetBehavior(ByRef GroupOption As GroupByOptions)

            Select Case GroupOption

                Case GroupByOptions.AdminUnitFirstLevel
                    ' The first level is already the coarsest, so it maps to itself.
                    GroupOption = GroupByOptions.AdminUnitFirstLevel
                Case GroupByOptions.AdminUnitSecondLevel
                    GroupOption = GroupByOptions.AdminUnitFirstLevel _
                                  Or GroupByOptions.AdminUnitSecondLevel

                Case GroupByOptions.AdminUnitThirdLevel
                    GroupOption = GroupByOptions.AdminUnitFirstLevel _
                                  Or GroupByOptions.AdminUnitSecondLevel _
                                  Or GroupByOptions.AdminUnitThirdLevel

                Case GroupByOptions.AdminUnitLastLevel
                    GroupOption = GroupByOptions.AdminUnitFirstLevel _
                                  Or GroupByOptions.AdminUnitSecondLevel _
                                  Or GroupByOptions.AdminUnitThirdLevel _
                                  Or GroupByOptions.AdminUnitLastLevel

                Case GroupByOptions.Occupation

                    GroupOption = GroupByOptions.Occupation
                Case GroupByOptions.Employee
                    GroupOption = GroupByOptions.Employee
                Case Else
                    ' Any other option becomes 0, which means no grouping, for reports not coming
                    ' from custom. Custom reports instead group by the first three admin levels.
                    If Me.ReportComeFromCustom = False Then
                        GroupOption = 0
                    Else
                        GroupOption = GroupByOptions.AdminUnitFirstLevel Or GroupByOptions.AdminUnitSecondLevel _
                                      Or GroupByOptions.AdminUnitThirdLevel
                    End If
            End Select
        End Sub

    End Class
End Namespace
