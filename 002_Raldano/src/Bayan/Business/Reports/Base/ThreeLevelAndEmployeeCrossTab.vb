' Bayan copy of the Daltedex report file Daltedex/Business/Reports/ThreeLevelAndEmployeeCrossTab.vb (the sibling line's report base), in the Bayan types.
Imports Raldano.Bayan.Reports

Namespace Bayan.Business.Reports
    ''' <summary>
    ''' Cross-tab layout with one employee name detail column, an employee number group detail and
    ''' three admin-unit group tabs. SetComponents fills those tab lists. SetBehavior rewrites the
    ''' caller's group choice in place, turning a single level choice into that level plus every
    ''' level above it. Both overrides act on state held by CrossTabReportProcessingMethod:
    ''' AdminUnitsLevelName, Lexicon, the tab lists and ReportComeFromCustom.
    ''' </summary>
    Public Class ThreeLevelAndEmployeeCrossTab
        Inherits CrossTabReportProcessingMethod

#Region "Properties"

#End Region

#Region "Constructor"
        ''' <summary>
        ''' The summary field list goes to the base by reference, and ShowTotalInDetail is assigned
        ''' only after the base constructor has run.
        ''' </summary>
        Public Sub New(ByRef CorssTabSummaryFieldValuesParameter As List(Of String()), ShowTotalInDetailParameter As Boolean)
            MyBase.New(CorssTabSummaryFieldValuesParameter)
            Me.ShowTotalInDetail = ShowTotalInDetailParameter
        End Sub
#End Region

#Region "Functions"

        Public Overrides Sub SetComponents()

            'Add employees to detail tabs
            Me.DetailTabs.Add(New EmployeeNameDetailTab(Me.Lexicon.GetLexiconText("EmployeeNameReport")))
            ' The arguments are the group title, the employee number column header and the
            ' employee total caption, each taken from the lexicon.
            Me.GroupDetailTabs.Add(New EmployeeNumberGroupDetailTab(Me.Lexicon.GetLexiconText("Employees"), Me.Lexicon.GetLexiconText("EmployeeNumberReport"), Me.Lexicon.GetLexiconText("Employees_Total")))

            'Add Level3 and level2 to head
            If Me.AdminUnitsLevelName.ContainsKey(3) Then
                ' If a level has no configured name, the lexicon's generic "LevelN" text is used
                ' for both the tab title and the caption of the level above.
                If Me.AdminUnitsLevelName.ContainsKey(2) Then
                    Me.GroupTabs.Add(New Level3UnitGroupTab(Me.AdminUnitsLevelName(3).LevelName, AdminUnitsLevelName(2).LevelName + " " + Me.Lexicon.GetLexiconText("_Total"), True))
                Else
                    Me.GroupTabs.Add(New Level3UnitGroupTab(Me.AdminUnitsLevelName(3).LevelName, Me.Lexicon.GetLexiconText("Level2") + " " + Me.Lexicon.GetLexiconText("_Total"), True))
                End If
            Else
                Me.GroupTabs.Add(New Level3UnitGroupTab(Me.Lexicon.GetLexiconText("Level3"), Me.Lexicon.GetLexiconText("Level2") + " " + Me.Lexicon.GetLexiconText("_Total"), True))
            End If

            'Add level 2 and level 1 to head
            If Me.AdminUnitsLevelName.ContainsKey(2) Then
                ' Level 2's total caption names level 1, using the configured level 1 name when
                ' key 1 exists and the lexicon "Level1" text otherwise.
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
        ''' GroupOption is ByRef, so the caller's variable is overwritten. Cases compare its raw
        ''' numeric value. For example, an incoming 4 becomes FirstLevel Or SecondLevel Or
        ''' ThirdLevel, and 8 adds LastLevel on top. 16 and 32 map to Occupation and Employee alone.
        ''' Any other value, including a combination such as 3, falls to the default branch.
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
                Case 16
                    GroupOption = GroupByOptions.Occupation
                Case 32
                    GroupOption = GroupByOptions.Employee
                Case Else 'Default value
                    ' In the default branch a report flagged as coming from a custom report gets
                    ' the first three levels. Every other report gets the enum's zero value.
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
