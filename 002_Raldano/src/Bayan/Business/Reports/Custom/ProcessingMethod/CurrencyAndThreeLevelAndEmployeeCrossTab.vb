' Builds the column layout for a cross-tab report that groups by currency, then three
' administrative-unit levels, then employees. The constructor hands the summary field values to
' the base class and keeps the ShowTotalInDetail flag. SetComponents then appends four group tabs
' to GroupTabs and one employee-number detail tab to GroupDetailTabs. The order of the Add calls
' sets the order of the tabs in those lists. Each header uses the configured level name when
' AdminUnitsLevelName has that key, and otherwise falls back to lexicon text.
Imports Raldano.Bayan.Business.Reports.Custom.ProcessingMethod.Base

Namespace Bayan.Business.Reports.Custom.ProcessingMethod
    Public Class CurrencyAndThreeLevelAndEmployeeCrossTab
        Inherits BaseCustomizedCrossTabReportProcessingMethod

#Region " Constructors "

        ''' <summary>
        ''' The list is passed on to the base constructor unchanged. The flag is stored on the
        ''' inherited property, and nothing else in this class reads it.
        ''' </summary>
        Sub New(ByRef CorssTabSummaryFieldValuesParameter As List(Of String()), ByVal ShowTotalInDetailParameter As Boolean)
            MyBase.New(CorssTabSummaryFieldValuesParameter)
            Me.ShowTotalInDetail = ShowTotalInDetailParameter
        End Sub

#End Region ' Constructors 

#Region " Methods "

        ''' <summary>
        ''' Each call appends to GroupTabs and GroupDetailTabs without clearing them first.
        ''' </summary>
        Public Overrides Sub SetComponents()

            'Add GroupTab
            Me.GroupTabs.Add(New CurrencyGroupTab(Me.Lexicon.GetLexiconText("Currency"), Me.Lexicon.GetLexiconText("Total"), True))

            ' Add GroupTab
            If (Me.AdminUnitsLevelName.ContainsKey(1)) Then
                ' With multiple currencies, the level-1 total label names the currency grouping
                ' above it; otherwise it is the plain lexicon Total text.
                If (Me.UseMultiCurrencyFlag) Then
                    Me.GroupTabs.Add(New Level1UnitGroupTab(Me.AdminUnitsLevelName(1).LevelName, Me.Lexicon.GetLexiconText("Currency") + " " + Me.Lexicon.GetLexiconText("_Total"), True))
                Else
                    Me.GroupTabs.Add(New Level1UnitGroupTab(Me.AdminUnitsLevelName(1).LevelName, Me.Lexicon.GetLexiconText("Total"), True))
                End If
            Else
                If (Me.UseMultiCurrencyFlag) Then
                    Me.GroupTabs.Add(New Level1UnitGroupTab(Me.Lexicon.GetLexiconText("Level1"), Me.Lexicon.GetLexiconText("Currency") + " " + Me.Lexicon.GetLexiconText("_Total"), True))
                Else
                    Me.GroupTabs.Add(New Level1UnitGroupTab(Me.Lexicon.GetLexiconText("Level1"), Me.Lexicon.GetLexiconText("Total"), True))
                End If
            End If
            ' Each level's total label names the level above it. For example, if only key 2 is
            ' configured, the label becomes the lexicon Level1 text plus _Total.
            If (Me.AdminUnitsLevelName.ContainsKey(2)) Then
                If (Me.AdminUnitsLevelName.ContainsKey(1)) Then
                    Me.GroupTabs.Add(New Level2UnitGroupTab(Me.AdminUnitsLevelName(2).LevelName, Me.AdminUnitsLevelName(1).LevelName + " " + Me.Lexicon.GetLexiconText("_Total"), True))
                Else
                    Me.GroupTabs.Add(New Level2UnitGroupTab(Me.AdminUnitsLevelName(2).LevelName, Me.Lexicon.GetLexiconText("Level1") + " " + Me.Lexicon.GetLexiconText("_Total"), True))
                End If
            Else
                Me.GroupTabs.Add(New Level2UnitGroupTab(Me.Lexicon.GetLexiconText("Level2"), Me.Lexicon.GetLexiconText("Level1") + " " + Me.Lexicon.GetLexiconText("_Total"), True))
            End If
            If (Me.AdminUnitsLevelName.ContainsKey(3)) Then
                If (Me.AdminUnitsLevelName.ContainsKey(2)) Then
                    Me.GroupTabs.Add(New Level3UnitGroupTab(Me.AdminUnitsLevelName(3).LevelName, Me.AdminUnitsLevelName(2).LevelName + " " + Me.Lexicon.GetLexiconText("_Total"), True))
                Else
                    Me.GroupTabs.Add(New Level3UnitGroupTab(Me.AdminUnitsLevelName(3).LevelName, Me.Lexicon.GetLexiconText("Level2") + " " + Me.Lexicon.GetLexiconText("_Total"), True))
                End If
            Else
                Me.GroupTabs.Add(New Level3UnitGroupTab(Me.Lexicon.GetLexiconText("Level3"), Me.Lexicon.GetLexiconText("Level2") + " " + Me.Lexicon.GetLexiconText("_Total"), True))
            End If

            'Add GroupDetailTab
            Me.GroupDetailTabs.Add(New EmployeeNumberGroupDetailTab(Me.Lexicon.GetLexiconText("Employees"), Me.Lexicon.GetLexiconText("EmployeeNumberReport"), Me.Lexicon.GetLexiconText("Employees_Total")))

        End Sub

#End Region ' Methods

    End Class

End Namespace
