' Sets up cross-tab report layouts by filling the tab collections of a base processing class, each
' class overriding SetComponents to add its detail, group-detail and group tabs in a fixed order.
' Group tab captions come from the AdminUnitsLevelName dictionary when it holds that level number,
' otherwise from lexicon fallback texts. Admin-unit tabs are added from level 3 down to level 1,
' each captioned with its own level and with a total caption naming the level above it. One class
' also overrides SetBehavior to widen a single chosen grouping option into every option it
' implies.
Imports Raldano.Bayan.Business.ST
Namespace Bayan.Business.Reports
    Public Class ThreeLevelAndEmployeeAndVacationCrossTab

        Inherits ThreeLevelAndEmployeeCrossTab

        Public Sub New(ByRef CorssTabSummaryFieldValuesParameter As List(Of String()), ShowTotalInDetailParameter As Boolean)
            MyBase.New(CorssTabSummaryFieldValuesParameter, ShowTotalInDetailParameter)
            ' ShowTotalInDetail is assigned after the base constructor returns, so the value
            ' passed here is the one the object keeps.
            ShowTotalInDetail = ShowTotalInDetailParameter
        End Sub

        Public Overrides Sub SetComponents()


            ' Detail tabs are added vacation first, then employee name, and that is the order they
            ' are added to DetailTabs.
            DetailTabs.Add(New VacationDetailTab(Lexicon.GetLexiconText("Vacation")))
            DetailTabs.Add(New EmployeeNameDetailTab(Lexicon.GetLexiconText("EmployeeNameReport")))

            ' The single group-detail tab groups by employee number and carries the lexicon
            ' caption for the employees total.
            GroupDetailTabs.Add(New EmployeeNumberGroupDetailTab(Lexicon.GetLexiconText("Employees"), Lexicon.GetLexiconText("EmployeeNumberReport"), Lexicon.GetLexiconText("Employees_Total")))

            'AdminUnitsLevelName
            If AdminUnitsLevelName.ContainsKey(3) Then

                ' The level-3 tab uses the configured level-3 name when present. Its total caption
                ' is the level-2 name if configured, else the Level2 lexicon text, joined to the
                ' _Total text by a space. For example, with only key 3 configured, the level-3
                ' name is paired with the Level2 fallback total.
                If (AdminUnitsLevelName.ContainsKey(2)) Then
                    GroupTabs.Add(New Level3UnitGroupTab(AdminUnitsLevelName(3).LevelName, AdminUnitsLevelName(2).LevelName + " " + Lexicon.GetLexiconText("_Total"), True))
                Else
                    GroupTabs.Add(New Level3UnitGroupTab(AdminUnitsLevelName(3).LevelName, Lexicon.GetLexiconText("Level2") + " " + Lexicon.GetLexiconText("_Total"), True))
                End If
            Else
                GroupTabs.Add(New Level3UnitGroupTab(Lexicon.GetLexiconText("Level3"), Lexicon.GetLexiconText("Level2") + " " + Lexicon.GetLexiconText("_Total"), True))

            End If


            ' Level 2 follows the same pattern one level up, taking its total caption from level
            ' 1's name or the Level1 text.
            If (AdminUnitsLevelName.ContainsKey(2)) Then
                If (AdminUnitsLevelName.ContainsKey(1)) Then

                    GroupTabs.Add(New Level2UnitGroupTab(AdminUnitsLevelName(2).LevelName, AdminUnitsLevelName(1).LevelName + " " + Lexicon.GetLexiconText("_Total"), True))
                Else
                    GroupTabs.Add(New Level2UnitGroupTab(AdminUnitsLevelName(2).LevelName, Lexicon.GetLexiconText("Level1") + " " + Lexicon.GetLexiconText("_Total"), True))

                End If
            Else
                GroupTabs.Add(New Level2UnitGroupTab(Lexicon.GetLexiconText("Level2"), Lexicon.GetLexiconText("Level1") + " " + Lexicon.GetLexiconText("_Total"), True))

            End If

            ' Level 1 has no level above it, so its total caption is the plain Total text.
            If (AdminUnitsLevelName.ContainsKey(1)) Then
                GroupTabs.Add(New Level1UnitGroupTab(AdminUnitsLevelName(1).LevelName, Lexicon.GetLexiconText("Total"), True))
            Else
                GroupTabs.Add(New Level1UnitGroupTab(Lexicon.GetLexiconText("Level1"), Lexicon.GetLexiconText("Total"), True))

            End If
        End Sub


    End Class

    Public Class PropertyAndThreeLevelCrossTab

        Inherits CrossTabReportProcessingMethod

        Public Sub New(ByRef CorssTabSummaryFieldValuesParameter As List(Of String()), ShowChart As Boolean)
            MyBase.New(CorssTabSummaryFieldValuesParameter)
        End Sub

        ''' <summary>
        ''' Builds the same three admin-unit group tabs as the class above, with the same caption
        ''' fallbacks, then appends the property group tab after them; no detail or group-detail
        ''' tabs are added.
        ''' </summary>
        Public Overrides Sub SetComponents()
            SummarizedReport = True
            'AdminUnitsLevelName
            If AdminUnitsLevelName.ContainsKey(3) Then

                If (AdminUnitsLevelName.ContainsKey(2)) Then
                    GroupTabs.Add(New Level3UnitGroupTab(AdminUnitsLevelName(3).LevelName, AdminUnitsLevelName(2).LevelName + " " + Lexicon.GetLexiconText("_Total"), True))
                Else
                    GroupTabs.Add(New Level3UnitGroupTab(AdminUnitsLevelName(3).LevelName, Lexicon.GetLexiconText("Level2") + " " + Lexicon.GetLexiconText("_Total"), True))
                End If
            Else
                GroupTabs.Add(New Level3UnitGroupTab(Lexicon.GetLexiconText("Level3"), Lexicon.GetLexiconText("Level2") + " " + Lexicon.GetLexiconText("_Total"), True))

            End If


            If (AdminUnitsLevelName.ContainsKey(2)) Then
                If (AdminUnitsLevelName.ContainsKey(1)) Then

                    GroupTabs.Add(New Level2UnitGroupTab(AdminUnitsLevelName(2).LevelName, AdminUnitsLevelName(1).LevelName + " " + Lexicon.GetLexiconText("_Total"), True))
                Else
                    GroupTabs.Add(New Level2UnitGroupTab(AdminUnitsLevelName(2).LevelName, Lexicon.GetLexiconText("Level1") + " " + Lexicon.GetLexiconText("_Total"), True))

                End If
            Else
                GroupTabs.Add(New Level2UnitGroupTab(Lexicon.GetLexiconText("Level2"), Lexicon.GetLexiconText("Level1") + " " + Lexicon.GetLexiconText("_Total"), True))

            End If

            If (AdminUnitsLevelName.ContainsKey(1)) Then
                GroupTabs.Add(New Level1UnitGroupTab(AdminUnitsLevelName(1).LevelName, Lexicon.GetLexiconText("Total"), True))
            Else
                GroupTabs.Add(New Level1UnitGroupTab(Lexicon.GetLexiconText("Level1"), Lexicon.GetLexiconText("Total"), True))

            End If


            GroupTabs.Add(New PropertyGroupTab(Lexicon.GetLexiconText("TheProperty"), Lexicon.GetLexiconText("Total"), True))
        End Sub
        ''' <summary>
        ''' GroupOption is passed ByRef and rewritten as a flag combination in which each admin
        ''' level also includes every lower-numbered level. For example, AdminUnitThirdLevel becomes
        ''' Third Or First Or Second, and AdminUnitLastLevel adds all four. Only an exact single
        ''' value matches a Case; any other value, including one that already combines flags, falls
        ''' to Case Else.
        ''' </summary>
        Public Overrides Sub SetBehavior(ByRef GroupOption As GroupByOptions)
            Select Case GroupOption
                Case GroupByOptions.AdminUnitFirstLevel
                    GroupOption = GroupByOptions.AdminUnitFirstLevel
                Case GroupByOptions.AdminUnitSecondLevel
                    GroupOption = GroupByOptions.AdminUnitSecondLevel Or GroupByOptions.AdminUnitFirstLevel
                Case GroupByOptions.AdminUnitThirdLevel
                    GroupOption = GroupByOptions.AdminUnitThirdLevel Or GroupByOptions.AdminUnitFirstLevel Or GroupByOptions.AdminUnitSecondLevel
                Case GroupByOptions.AdminUnitLastLevel
                    GroupOption = GroupByOptions.AdminUnitThirdLevel Or GroupByOptions.AdminUnitFirstLevel Or GroupByOptions.AdminUnitSecondLevel Or GroupByOptions.AdminUnitLastLevel
                Case GroupByOptions.PropertyGroup
                    GroupOption = GroupByOptions.PropertyGroup

                Case GroupByOptions.Employee
                    GroupOption = GroupByOptions.Employee
                Case Else
                    ' A request from a custom report falls back to property grouping; otherwise
                    ' the option becomes 0, leaving no grouping flag set.
                    If ReportComeFromCustom = True Then
                        GroupOption = GroupByOptions.PropertyGroup
                    Else

                        GroupOption = 0
                    End If

            End Select
        End Sub
    End Class


    Public Class GradeCrossTab

        Inherits CrossTabReportProcessingMethod


        Public Sub New(ByRef CorssTabSummaryFieldValuesParameter As List(Of String()), ShowTotalInDetailParameter As Boolean)
            MyBase.New(CorssTabSummaryFieldValuesParameter)
            ' The base constructor here receives only the summary values, so the flag is stored in
            ' this constructor.
            ShowTotalInDetail = ShowTotalInDetailParameter
        End Sub

        Public Overrides Sub SetComponents()


            ' This layout adds only the grade group-detail tab, with the _Total text used for both
            ' of its total captions, and adds no admin-unit group tabs.
            GroupDetailTabs.Add(New GradeNameDetailTab(Lexicon.GetLexiconText("Grade"), Lexicon.GetLexiconText("_Total"), Lexicon.GetLexiconText("_Total")))


        End Sub


    End Class
End Namespace
