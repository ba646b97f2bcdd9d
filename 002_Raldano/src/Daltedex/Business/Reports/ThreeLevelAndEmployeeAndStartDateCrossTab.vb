' Daltedex copy of the Bayan report file Bayan/Business/Reports/ThreeLevelAndEmployeeAndStartDateCrossTab.vb (the sibling line's report), in the Daltedex types.
Imports Raldano.Daltedex.Business.Reports.Common
Imports Raldano.Daltedex.Business.ST
Imports Raldano.Daltedex.Reports
Namespace Daltedex.Business.Reports

    ''' <summary>
    ''' Cross tab over three admin unit levels. SetComponents adds start date and name detail tabs,
    ''' an employee number group detail tab, and one group tab per level from level 3 up to level 1.
    ''' </summary>
    Public Class ThreeLevelAndEmployeeAndStartDateCrossTab
        Inherits ThreeLevelAndEmployeeCrossTab
        ''' <summary>
        ''' Format for the start date column. It is kept from the constructor so that SetComponents
        ''' can hand it to EmployeeStartDateDetailTab.
        ''' </summary>
        Private _DateFormat As String

        Public Sub New(ByRef CorssTabSummaryFieldValuesParameter As List(Of String()), ByVal ShowTotalInDetailParameter As Boolean, ByVal DateFormatParameter As String)
            MyBase.New(CorssTabSummaryFieldValuesParameter, ShowTotalInDetailParameter)
            ShowTotalInDetail = ShowTotalInDetailParameter
            _DateFormat = DateFormatParameter
        End Sub

        Public Overrides Sub SetComponents()
            ' The start date detail tab is added before the name tab.
            DetailTabs.Add(New EmployeeStartDateDetailTab(Lexicon.GetLexiconText("StartDateReport"), _DateFormat))
            DetailTabs.Add(New EmployeeNameDetailTab(Lexicon.GetLexiconText("EmployeeNameReport")))
            GroupDetailTabs.Add(New EmployeeNumberGroupDetailTab(Lexicon.GetLexiconText("Employees"), Lexicon.GetLexiconText("EmployeeNumberReport"), Lexicon.GetLexiconText("Employees_Total")))
            ' Each level tab takes its caption from AdminUnitsLevelName when that level has a
            ' name, and from the generic lexicon text otherwise. Its total caption is the next
            ' level up's caption followed by the '_Total' text.
            If AdminUnitsLevelName.ContainsKey(3) Then
                If AdminUnitsLevelName.ContainsKey(2) Then
                    GroupTabs.Add(New Level3UnitGroupTab(AdminUnitsLevelName(3).LevelName, AdminUnitsLevelName(2).LevelName + " " + Lexicon.GetLexiconText("_Total"), True))
                Else
                    GroupTabs.Add(New Level3UnitGroupTab(AdminUnitsLevelName(3).LevelName, Lexicon.GetLexiconText("Level2") + " " + Lexicon.GetLexiconText("_Total"), True))
                End If
            Else
                ' With no name for level 3, both captions come from the lexicon, even when level 2
                ' has a name.
                GroupTabs.Add(New Level3UnitGroupTab(Lexicon.GetLexiconText("Level3"), Lexicon.GetLexiconText("Level2") + " " + Lexicon.GetLexiconText("_Total"), True))
            End If

            ' Example: if level 2 has a name and level 1 does not, the caption is the level 2
            ' name. The total caption is the lexicon 'Level1' text, a space, then the '_Total'
            ' text.
            If AdminUnitsLevelName.ContainsKey(2) Then
                If AdminUnitsLevelName.ContainsKey(1) Then
                    GroupTabs.Add(New Level2UnitGroupTab(AdminUnitsLevelName(2).LevelName, AdminUnitsLevelName(1).LevelName + " " + Lexicon.GetLexiconText("_Total"), True))
                Else
                    GroupTabs.Add(New Level2UnitGroupTab(AdminUnitsLevelName(2).LevelName, Lexicon.GetLexiconText("Level1") + " " + Lexicon.GetLexiconText("_Total"), True))
                End If
            Else
                GroupTabs.Add(New Level2UnitGroupTab(Lexicon.GetLexiconText("Level2"), Lexicon.GetLexiconText("Level1") + " " + Lexicon.GetLexiconText("_Total"), True))
            End If

            ' No level sits above level 1, so its total caption is the plain 'Total' text.
            If AdminUnitsLevelName.ContainsKey(1) Then
                GroupTabs.Add(New Level1UnitGroupTab(AdminUnitsLevelName(1).LevelName, Lexicon.GetLexiconText("Total"), True))
            Else
                GroupTabs.Add(New Level1UnitGroupTab(Lexicon.GetLexiconText("Level1"), Lexicon.GetLexiconText("Total"), True))
            End If
        End Sub
    End Class
End Namespace
