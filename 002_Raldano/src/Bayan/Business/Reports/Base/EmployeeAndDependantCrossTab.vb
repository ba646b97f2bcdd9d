' Bayan copy of the Daltedex report file Daltedex/Business/Reports/EmployeeAndDependantCrossTab.vb (the sibling line's report base), in the Bayan types.
Imports Raldano.Bayan.Resources
Imports Stimulsoft
Imports Stimulsoft.Report
Imports Stimulsoft.Report.Components
Imports Stimulsoft.Base
Imports Stimulsoft.Base.Drawing
Imports Stimulsoft.Report.Styles
Imports Stimulsoft.Report.CrossTab
Imports Stimulsoft.Report.CrossTab.Core
Imports Stimulsoft.Report.Components.TextFormats.StiFormatService
Imports Stimulsoft.Report.Components.TextFormats
Imports Raldano.Bayan.Business.Reports


Namespace Bayan.Business.Reports


    ''' <summary>
    ''' Cross-tab of employees and their dependants. It fills the summary cells from the field list,
    ''' styles headers and totals, and places employee number, employee name, dependant and
    ''' dependant type across the four designed row levels. The arrangement depends on the
    ''' summarized flag and the group option.
    ''' </summary>
    Public Class EmployeeAndDependantCrossTab
        Inherits CrossTabReportProcessingMethod

        ''' <summary>
        ''' Each entry of the list is a string array. Item 0 is a field name, item 1 is a
        ''' summary-type number, item 2 is a mode (1, 3 or other), and item 3 is a format string or
        ''' a second field name, depending on the mode.
        ''' </summary>
        Public Sub New(ByRef CorssTabSummaryFieldValuesParameter As List(Of String()))
            MyBase.New(CorssTabSummaryFieldValuesParameter)

        End Sub

        Public Overrides Sub SetCorssTabComponents()
            Dim j, i As Integer
            ' Components are set first so that the named parts can be found. SetBehavior receives
            ' GroupByOption ByRef, so the normalized option is written back before the branches
            ' below test it.
            Me.SetComponents()
            SetBehavior(GroupByOption)



            ' Both side titles are turned off. Their names are built from CorssTabID, so for an ID
            ' of Cross_Tab1 they are Cross_Tab1_LeftTitle and Cross_Tab1_RightTitle.
            Me.Report.GetComponentByName(Me.CorssTabID + "_LeftTitle").Enabled = False
            Me.Report.GetComponentByName(Me.CorssTabID + "_RightTitle").Enabled = False


            Dim CrossColumn As StiCrossColumn
            Dim CrossRow As StiCrossRow
            Dim CrossTotal As StiCrossTotal
            Dim CrossSummary As StiCrossSummary

            ' i counts column and column-total components in the styling loops. k is only the
            ' start index of the summary loop.
            i = 0
            Dim k As Integer = 0

            ' Summary components are numbered from 1. Entry j is matched to the component named
            ' ID_Sum(j+1), so entry 0 of Cross_Tab1 is Cross_Tab1_Sum1.
            For j = k To Me.CorssTabSummaryFieldValues.Count - 1
                CrossSummary = Me.Report.GetComponentByName(((Me.CorssTabID + "_Sum") & (j + 1).ToString()))
                ' In mode 3 the component keeps its designed summary type and value. It still gets
                ' the style and centring below.
                If CInt(Me.CorssTabSummaryFieldValues(j)(2)) <> 3 Then

                    CrossSummary.Summary = CInt(Me.CorssTabSummaryFieldValues(j)(1))

                    ' With data set name D and field F, sExp is "D.F". The expression is written
                    ' in the report's own braces syntax.
                    Dim sExp As String = Me.DataSetNames(0) & "." & Me.CorssTabSummaryFieldValues(j)(0)

                    Dim sFmt As String

                    ' In mode 1, item 3 is a format string applied by a custom format service. The
                    ' cell value is the bare field, for example {D.F}.
                    If CInt(Me.CorssTabSummaryFieldValues(j)(2)) = 1 Then
                        sFmt = Me.CorssTabSummaryFieldValues(j)(3)
                        CrossSummary.TextFormat = New StiCustomFormatService(sFmt)

                        CType(CrossSummary.Value, StiCrossValueExpression).Value = "{" & sExp & "}"

                    Else

                        ' In any other mode, item 3 names a second field of the same data set. The
                        ' report's Format function then formats F with that field's value, for
                        ' example {Format(D.G,D.F)}, and a general format service leaves the
                        ' result unchanged.
                        sFmt = Me.DataSetNames(0) & "." & Me.CorssTabSummaryFieldValues(j)(3)

                        CrossSummary.TextFormat = New StiGeneralFormatService()

                        CType(CrossSummary.Value, StiCrossValueExpression).Value = "{Format(" & sFmt & "," & sExp & ")}"


                    End If

                End If

                ' Styling sits outside the mode test, so every summary entry, mode 3 included,
                ' gets the data style and vertical centring.
                Me.ApplyStyle(CrossSummary, CellSize.CellTypeEnum.Data, 0)
                CrossSummary.VertAlignment = StiVertAlignment.Center
            Next

            ' Headers are styled by trying Column1, Column2 and so on until a lookup returns
            ' Nothing. Styling therefore stops at the first missing number.
            If LoadStyles Then
                CrossColumn = Me.Report.GetComponents(Me.CorssTabID + "_Column" + (i + 1).ToString())
                While Not CrossColumn Is Nothing
                    Me.ApplyStyle(CrossColumn, CellSize.CellTypeEnum.Header, 0)
                    CrossColumn.VertAlignment = StiVertAlignment.Center
                    i = i + 1
                    CrossColumn = Me.Report.GetComponents((Me.CorssTabID + "_Column" + (i + 1).ToString()))
                End While


                Dim CrossColumnTotal As StiCrossColumnTotal
                ' i restarts at 0 so that column totals are searched from ColTotal1 in the same
                ' way.
                i = 0
                CrossColumnTotal = Me.Report.GetComponents(Me.CorssTabID + "_ColTotal" + (i + 1).ToString())
                While Not CrossColumnTotal Is Nothing
                    Me.ApplyStyle(CrossColumnTotal, CellSize.CellTypeEnum.Total, 0)
                    CrossColumnTotal.VertAlignment = StiVertAlignment.Center
                    i = i + 1
                    CrossColumnTotal = Me.Report.GetComponents((Me.CorssTabID + "_ColTotal" + (i + 1).ToString()))
                End While

            End If

            Dim Page As StiPage = New StiPage()

            Dim CrossText As StiText

            ' In this branch and the detailed one, components are looked up by the fixed names
            ' Cross_Tab1_..., not by names built from CorssTabID.
            If Me.SummarizedReport Then

                CrossColumn = CType(Me.Report.GetComponents("Cross_Tab1_Column1"), StiCrossColumn)
                ' A summarized report shows a total for the first column.
                CrossColumn.ShowTotal = True

                ' With employee grouping, rows 1 and 2 are collapsed and rows 3 and 4 carry
                ' employee number and name. Each dependant row therefore counts under its
                ' employee.
                If Me.GroupByOption = GroupByOptions.Employee Then

                    CrossText = CType(Me.Report.GetComponents("Cross_Tab1_Row1_Title"), StiText)
                    CrossText.Text.Value = ""
                    CrossText.Enabled = False

                    CrossRow = CType(Me.Report.GetComponents("Cross_Tab1_Row1"), StiCrossRow)
                    ' The value {""} evaluates to an empty string for every record. All data falls
                    ' into one group, and with its title disabled, no total, no border and an
                    ' empty brush, the level takes no visible space.
                    CrossRow.Value.Value = "{""""}"
                    CrossRow.DisplayValue.Value = "{""""}"

                    CrossRow.ShowTotal = False
                    CrossRow.Border = New Stimulsoft.Base.Drawing.StiBorder(StiBorderSides.None, System.Drawing.Color.FromArgb(255, 155, 155, 155), 1, StiPenStyle.Solid, False, 4, New Stimulsoft.Base.Drawing.StiSolidBrush(System.Drawing.Color.Black))
                    CrossRow.Brush = New Stimulsoft.Base.Drawing.StiEmptyBrush()

                    CrossText = CType(Me.Report.GetComponents("Cross_Tab1_Row2_Title"), StiText)
                    CrossText.Text.Value = ""
                    CrossText.Enabled = False
                    CrossRow = CType(Me.Report.GetComponents("Cross_Tab1_Row2"), StiCrossRow)
                    CrossRow.Value.Value = "{""""}"
                    CrossRow.DisplayValue.Value = "{""""}"
                    CrossRow.ShowTotal = False
                    CrossRow.Border = New Stimulsoft.Base.Drawing.StiBorder(StiBorderSides.None, System.Drawing.Color.FromArgb(255, 155, 155, 155), 1, StiPenStyle.Solid, False, 4, New Stimulsoft.Base.Drawing.StiSolidBrush(System.Drawing.Color.Black))

                    CrossRow.Brush = New Stimulsoft.Base.Drawing.StiEmptyBrush()

                    CrossText = CType(Me.Report.GetComponents("Cross_Tab1_Row3_Title"), StiText)
                    CrossText.Text.Value = Me.Lexicon.GetLexiconText("EmployeeNumberReport")
                    Me.ApplyStyle(CrossText, CellSize.CellTypeEnum.Header, 0)
                    CrossText.VertAlignment = StiVertAlignment.Center

                    CrossRow = CType(Me.Report.GetComponents("Cross_Tab1_Row3"), StiCrossRow)

                    ' The grouping key joins name and number while only the number is displayed.
                    ' Two employees with the same number but different names stay separate, and
                    ' keys order by name first.
                    CrossRow.Value.Value = "{DependantsByAgeView.EmployeeName}{DependantsByAgeView.EmployeeNumber}"
                    CrossRow.DisplayValue.Value = "{DependantsByAgeView.EmployeeNumber}"
                    ' This total is the one styled just below through Cross_Tab1_RowTotal3.
                    CrossRow.ShowTotal = True
                    Me.ApplyStyle(CrossRow, CellSize.CellTypeEnum.Data, 0)
                    CrossRow.VertAlignment = StiVertAlignment.Center

                    CrossTotal = CType(Me.Report.GetComponents("Cross_Tab1_RowTotal3"), StiCrossTotal)

                    Me.ApplyStyle(CrossTotal, CellSize.CellTypeEnum.Data, 0)
                    CrossTotal.VertAlignment = StiVertAlignment.Center

                    CrossText = CType(Me.Report.GetComponents("Cross_Tab1_Row4_Title"), StiText)
                    CrossText.Text.Value = Me.Lexicon.GetLexiconText("EmployeeNameReport")
                    Me.ApplyStyle(CrossText, CellSize.CellTypeEnum.Header, 0)
                    CrossText.VertAlignment = StiVertAlignment.Center

                    CrossRow = CType(Me.Report.GetComponents("Cross_Tab1_Row4"), StiCrossRow)

                    ' Row 4 nests the employee name under the number row above. Because the key
                    ' includes the name, each number group holds a single name.
                    CrossRow.Value.Value = "{DependantsByAgeView.EmployeeName}"
                    CrossRow.DisplayValue.Value = "{DependantsByAgeView.EmployeeName}"

                    Me.ApplyStyle(CrossRow, CellSize.CellTypeEnum.Data, 0)
                    CrossRow.VertAlignment = StiVertAlignment.Center

                ElseIf Me.GroupByOption = GroupByOptions.Dependant Then

                    CrossText = CType(Me.Report.GetComponents("Cross_Tab1_Row1_Title"), StiText)
                    CrossText.Text.Value = ""
                    CrossText.Enabled = False

                    CrossRow = CType(Me.Report.GetComponents("Cross_Tab1_Row1"), StiCrossRow)
                    CrossRow.Value.Value = "{""""}"
                    CrossRow.DisplayValue.Value = "{""""}"
                    CrossRow.ShowTotal = False
                    CrossRow.Border = New Stimulsoft.Base.Drawing.StiBorder(StiBorderSides.None, System.Drawing.Color.FromArgb(255, 155, 155, 155), 1, StiPenStyle.Solid, False, 4, New Stimulsoft.Base.Drawing.StiSolidBrush(System.Drawing.Color.Black))

                    CrossRow.Brush = New Stimulsoft.Base.Drawing.StiEmptyBrush()

                    CrossText = CType(Me.Report.GetComponents("Cross_Tab1_Row2_Title"), StiText)
                    CrossText.Text.Value = ""
                    CrossText.Enabled = False

                    CrossRow = CType(Me.Report.GetComponents("Cross_Tab1_Row2"), StiCrossRow)
                    CrossRow.Value.Value = "{""""}"
                    CrossRow.DisplayValue.Value = "{""""}"
                    CrossRow.ShowTotal = False
                    CrossRow.Border = New Stimulsoft.Base.Drawing.StiBorder(StiBorderSides.None, System.Drawing.Color.FromArgb(255, 155, 155, 155), 1, StiPenStyle.Solid, False, 4, New Stimulsoft.Base.Drawing.StiSolidBrush(System.Drawing.Color.Black))

                    CrossRow.Brush = New Stimulsoft.Base.Drawing.StiEmptyBrush()

                    CrossText = CType(Me.Report.GetComponents("Cross_Tab1_Row3_Title"), StiText)
                    CrossText.Text.Value = ""
                    CrossText.Enabled = False

                    CrossRow = CType(Me.Report.GetComponents("Cross_Tab1_Row3"), StiCrossRow)
                    CrossRow.Value.Value = "{""""}"
                    CrossRow.DisplayValue.Value = "{""""}"
                    CrossRow.ShowTotal = False

                    CrossRow.Border = New Stimulsoft.Base.Drawing.StiBorder(StiBorderSides.None, System.Drawing.Color.FromArgb(255, 155, 155, 155), 1, StiPenStyle.Solid, False, 4, New Stimulsoft.Base.Drawing.StiSolidBrush(System.Drawing.Color.Black))

                    CrossRow.Brush = New Stimulsoft.Base.Drawing.StiEmptyBrush()


                    CrossText = CType(Me.Report.GetComponents("Cross_Tab1_Row4_Title"), StiText)
                    CrossText.Text.Value = ""
                    CrossText.Text.Value = Me.Lexicon.GetLexiconText("Dependants")
                    Me.ApplyStyle(CrossText, CellSize.CellTypeEnum.Header, 0)
                    CrossText.VertAlignment = StiVertAlignment.Center

                    ' Row 4 keeps the value expression it had in the design and only gets the
                    ' Dependants title, the style and no total.
                    CrossRow = CType(Me.Report.GetComponents("Cross_Tab1_Row4"), StiCrossRow)
                    CrossRow.ShowTotal = False

                    Me.ApplyStyle(CrossRow, CellSize.CellTypeEnum.Data, 0)
                    CrossRow.VertAlignment = StiVertAlignment.Center

                End If

            Else
                ' A detailed report with employee grouping nests employee number, employee name,
                ' dependant and dependant type from outer to inner level.
                If Me.GroupByOption = GroupByOptions.Employee Then

                    CrossText = CType(Me.Report.GetComponents("Cross_Tab1_Row1_Title"), StiText)
                    CrossText.Text.Value = Me.Lexicon.GetLexiconText("EmployeeNumberReport")

                    Me.ApplyStyle(CrossText, CellSize.CellTypeEnum.Header, 0)
                    CrossText.VertAlignment = StiVertAlignment.Center

                    CrossRow = CType(Me.Report.GetComponents("Cross_Tab1_Row1"), StiCrossRow)

                    CrossRow.Value.Value = "{DependantsByAgeView.EmployeeName}{DependantsByAgeView.EmployeeNumber}"
                    CrossRow.DisplayValue.Value = "{DependantsByAgeView.EmployeeNumber}"

                    Me.ApplyStyle(CrossRow, CellSize.CellTypeEnum.Data, 0)
                    CrossRow.VertAlignment = StiVertAlignment.Center

                    ' Sorting by display value orders by employee number. Any other sorting option
                    ' sorts by the value, which starts with the employee name, so rows come in
                    ' name order.
                    If Me.ReportSortingValue = ReportSortingOption.EmployeeNumber Then
                        CrossRow.SortType = StiSortType.ByDisplayValue
                    Else
                        CrossRow.SortType = StiSortType.ByValue
                    End If

                    CrossText = CType(Me.Report.GetComponents("Cross_Tab1_Row2_Title"), StiText)
                    CrossText.Text.Value = Me.Lexicon.GetLexiconText("EmployeeNameReport")
                    Me.ApplyStyle(CrossText, CellSize.CellTypeEnum.Header, 0)
                    CrossText.VertAlignment = StiVertAlignment.Center

                    CrossRow = CType(Me.Report.GetComponents("Cross_Tab1_Row2"), StiCrossRow)

                    CrossRow.Value.Value = "{DependantsByAgeView.EmployeeName}"
                    CrossRow.DisplayValue.Value = "{DependantsByAgeView.EmployeeName}"

                    Me.ApplyStyle(CrossRow, CellSize.CellTypeEnum.Data, 0)
                    CrossRow.VertAlignment = StiVertAlignment.Center

                    CrossText = CType(Me.Report.GetComponents("Cross_Tab1_Row3_Title"), StiText)
                    CrossText.Text.Value = Me.Lexicon.GetLexiconText("Dependant")
                    Me.ApplyStyle(CrossText, CellSize.CellTypeEnum.Header, 0)
                    CrossText.VertAlignment = StiVertAlignment.Center

                    CrossRow = CType(Me.Report.GetComponents("Cross_Tab1_Row3"), StiCrossRow)

                    ' The dependant key adds the employee number. Dependants with the same name
                    ' under different employees then form separate groups, while only the
                    ' dependant name is shown.
                    CrossRow.Value.Value = "{DependantsByAgeView.DependantName}{DependantsByAgeView.EmployeeNumber}"
                    CrossRow.DisplayValue.Value = "{DependantsByAgeView.DependantName}"

                    Me.ApplyStyle(CrossRow, CellSize.CellTypeEnum.Data, 0)
                    CrossRow.VertAlignment = StiVertAlignment.Center

                    CrossText = CType(Me.Report.GetComponents("Cross_Tab1_Row4_Title"), StiText)
                    CrossText.Text.Value = Me.Lexicon.GetLexiconText("DependantType")
                    Me.ApplyStyle(CrossText, CellSize.CellTypeEnum.Header, 0)
                    CrossText.VertAlignment = StiVertAlignment.Center

                    CrossRow = CType(Me.Report.GetComponents("Cross_Tab1_Row4"), StiCrossRow)

                    ' Grouping is by type code while the type name is displayed, so two types
                    ' sharing a name still stay apart.
                    CrossRow.Value.Value = "{DependantsByAgeView.DependantTypeCode}"
                    CrossRow.DisplayValue.Value = "{DependantsByAgeView.DependantTypeName}"

                    Me.ApplyStyle(CrossRow, CellSize.CellTypeEnum.Data, 0)
                    CrossRow.VertAlignment = StiVertAlignment.Center

                ElseIf Me.GroupByOption = GroupByOptions.Dependant Then
                    CrossText = CType(Me.Report.GetComponents("Cross_Tab1_Row1_Title"), StiText)
                    CrossText.Text.Value = Me.Lexicon.GetLexiconText("Dependant")
                    Me.ApplyStyle(CrossText, CellSize.CellTypeEnum.Header, 0)
                    CrossText.VertAlignment = StiVertAlignment.Center

                    CrossRow = CType(Me.Report.GetComponents("Cross_Tab1_Row1"), StiCrossRow)

                    CrossRow.Value.Value = "{DependantsByAgeView.DependantName}{DependantsByAgeView.EmployeeNumber}"
                    CrossRow.DisplayValue.Value = "{DependantsByAgeView.DependantName}"

                    Me.ApplyStyle(CrossRow, CellSize.CellTypeEnum.Data, 0)
                    CrossRow.VertAlignment = StiVertAlignment.Center

                    CrossText = CType(Me.Report.GetComponents("Cross_Tab1_Row2_Title"), StiText)
                    CrossText.Text.Value = Me.Lexicon.GetLexiconText("DependantType")
                    Me.ApplyStyle(CrossText, CellSize.CellTypeEnum.Header, 0)
                    CrossText.VertAlignment = StiVertAlignment.Center

                    CrossRow = CType(Me.Report.GetComponents("Cross_Tab1_Row2"), StiCrossRow)

                    CrossRow.Value.Value = "{DependantsByAgeView.DependantTypeCode}"
                    CrossRow.DisplayValue.Value = "{DependantsByAgeView.DependantTypeName}"

                    Me.ApplyStyle(CrossRow, CellSize.CellTypeEnum.Data, 0)
                    CrossRow.VertAlignment = StiVertAlignment.Center

                    CrossText = CType(Me.Report.GetComponents("Cross_Tab1_Row3_Title"), StiText)
                    CrossText.Text.Value = Me.Lexicon.GetLexiconText("EmployeeNumberReport")
                    Me.ApplyStyle(CrossText, CellSize.CellTypeEnum.Header, 0)
                    CrossText.VertAlignment = StiVertAlignment.Center

                    CrossRow = CType(Me.Report.GetComponents("Cross_Tab1_Row3"), StiCrossRow)

                    CrossRow.Value.Value = "{DependantsByAgeView.EmployeeName}{DependantsByAgeView.EmployeeNumber}"
                    CrossRow.DisplayValue.Value = "{DependantsByAgeView.EmployeeNumber}"

                    Me.ApplyStyle(CrossRow, CellSize.CellTypeEnum.Data, 0)
                    CrossRow.VertAlignment = StiVertAlignment.Center

                    CrossText = CType(Me.Report.GetComponents("Cross_Tab1_Row4_Title"), StiText)
                    CrossText.Text.Value = Me.Lexicon.GetLexiconText("EmployeeNameReport")
                    Me.ApplyStyle(CrossText, CellSize.CellTypeEnum.Header, 0)
                    CrossText.VertAlignment = StiVertAlignment.Center

                    CrossRow = CType(Me.Report.GetComponents("Cross_Tab1_Row4"), StiCrossRow)

                    CrossRow.Value.Value = "{DependantsByAgeView.EmployeeName}"
                    CrossRow.DisplayValue.Value = "{DependantsByAgeView.EmployeeName}"

                    Me.ApplyStyle(CrossRow, CellSize.CellTypeEnum.Data, 0)
                    CrossRow.VertAlignment = StiVertAlignment.Center

                End If


            End If


        End Sub

        ''' <summary>
        ''' Employee and Dependant are kept as given. Any other option becomes Employee when
        ''' ReportComeFromCustom is set and None otherwise. For example, None from a custom report
        ''' is turned into Employee, and because the option is ByRef the caller sees the new value.
        ''' </summary>
        Public Overrides Sub SetBehavior(ByRef GroupOption As GroupByOptions)

            Select Case GroupOption
                Case GroupByOptions.Employee

                    GroupOption = GroupByOptions.Employee

                Case GroupByOptions.Dependant

                    GroupOption = GroupByOptions.Dependant

                Case Else

                    If ReportComeFromCustom Then
                        GroupOption = GroupByOptions.Employee

                    Else
                        GroupOption = GroupByOptions.None
                    End If

            End Select
        End Sub

    End Class

End Namespace
