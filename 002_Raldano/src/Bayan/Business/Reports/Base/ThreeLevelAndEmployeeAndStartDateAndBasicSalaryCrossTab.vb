' Bayan copy of the Daltedex report file Daltedex/Business/Reports/ThreeLevelAndEmployeeAndStartDateAndBasicSalaryCrossTab.vb (the sibling line's report base), in the Bayan types.
Namespace Bayan.Business.Reports
''' <summary>
''' Cross-tab layout that extends the three-level-and-employee layout with basic salary and start
''' date columns in front of the employee name. Its SetComponents fully replaces the base version
''' and does not call it, so it rebuilds the employee name detail, the employee number group detail
''' and all three admin-unit group tabs itself. The constructor only stores the two format strings
''' and the hide flag. SetComponents reads them later, so they must be in place before the base
''' class asks for components.
''' </summary>
Public Class ThreeLevelAndEmployeeAndStartDateAndBasicSalaryCrossTab
    Inherits ThreeLevelAndEmployeeCrossTab

    ''' <summary>
    ''' Passed unchanged as the third argument of the basic salary detail tab, which receives the
    ''' flag for hiding that column.
    ''' </summary>
    Private _HideBasicSalary As Boolean

    Private _CurrencyFormat As String

    Private _DateFormat As String

    ''' <summary>
    ''' The summary field list is passed by reference straight to the base constructor. Here
    ''' ShowTotalInDetail gets the same value the base constructor already assigned.
    ''' </summary>
    Public Sub New(ByRef CorssTabSummaryFieldValuesParameter As List(Of String()), ShowTotalInDetailParameter As Boolean, CurrencyFormatParameter As String,
                   DateFormatParameter As String, HideBasicSalary As Boolean)

        MyBase.New(CorssTabSummaryFieldValuesParameter, ShowTotalInDetailParameter)

        ShowTotalInDetail = ShowTotalInDetailParameter

        _CurrencyFormat = CurrencyFormatParameter

        _DateFormat = DateFormatParameter

        _HideBasicSalary = HideBasicSalary

    End Sub


    Public Overrides Sub SetComponents()

        'Adding Detail
        DetailTabs.Add(New EmployeeBasicSalaryDetailTab(Lexicon.GetLexiconText("BasicSalary"), _CurrencyFormat, _HideBasicSalary))
        ' Detail tabs are appended in the order basic salary, start date, then employee name.
        ' Moving these lines changes their order in DetailTabs.
        DetailTabs.Add(New EmployeeStartDateDetailTab(Lexicon.GetLexiconText("StartDateReport"), _DateFormat))
        DetailTabs.Add(New EmployeeNameDetailTab(Lexicon.GetLexiconText("EmployeeNameReport")))


        'Adding Groups
        GroupDetailTabs.Add(New EmployeeNumberGroupDetailTab(Lexicon.GetLexiconText("Employees"), Lexicon.GetLexiconText("EmployeeNumberReport"),
                                                             Lexicon.GetLexiconText("Employees_Total")))

        'Adding Tab and Group by Levels
        If AdminUnitsLevelName.ContainsKey(3) Then
            ' The level 3 tab uses the configured level 3 name when key 3 exists; otherwise it
            ' uses the lexicon text "Level3". Its total caption uses the level 2 name. For
            ' example, with keys 3 and 2 present, the caption is the level 2 name, a space, then
            ' the "_Total" text.
            If AdminUnitsLevelName.ContainsKey(2) Then
                GroupTabs.Add(New Level3UnitGroupTab(AdminUnitsLevelName(3).LevelName, AdminUnitsLevelName(2).LevelName + " " + Lexicon.GetLexiconText("_Total"), True))
            Else
                GroupTabs.Add(New Level3UnitGroupTab(AdminUnitsLevelName(3).LevelName, Lexicon.GetLexiconText("Level2") + " " + Lexicon.GetLexiconText("_Total"), True))
            End If
        Else
            GroupTabs.Add(New Level3UnitGroupTab(Lexicon.GetLexiconText("Level3"), Lexicon.GetLexiconText("Level2") + " " + Lexicon.GetLexiconText("_Total"), True))
        End If

        ' Group tabs are added from the deepest level (3) up to level 1, and each total caption
        ' names the level above.
        If AdminUnitsLevelName.ContainsKey(2) Then
            If AdminUnitsLevelName.ContainsKey(1) Then
                GroupTabs.Add(New Level2UnitGroupTab(AdminUnitsLevelName(2).LevelName, AdminUnitsLevelName(1).LevelName + " " + Lexicon.GetLexiconText("_Total"), True))
            Else
                GroupTabs.Add(New Level2UnitGroupTab(AdminUnitsLevelName(2).LevelName, Lexicon.GetLexiconText("Level1") + " " + Lexicon.GetLexiconText("_Total"), True))
            End If
        Else
            GroupTabs.Add(New Level2UnitGroupTab(Lexicon.GetLexiconText("Level2"), Lexicon.GetLexiconText("Level1") + " " + Lexicon.GetLexiconText("_Total"), True))
        End If

        ' Level 1 has no level above it, so its total caption is the plain "Total" lexicon text.
        If AdminUnitsLevelName.ContainsKey(1) Then
            GroupTabs.Add(New Level1UnitGroupTab(AdminUnitsLevelName(1).LevelName, Lexicon.GetLexiconText("Total"), True))
        Else
            GroupTabs.Add(New Level1UnitGroupTab(Lexicon.GetLexiconText("Level1"), Lexicon.GetLexiconText("Total"), True))
        End If

    End Sub

End Class
End Namespace
