' Bayan copy of the Daltedex report file Daltedex/Business/Reports/AttendanceSheetDetailPageBreakCrossTab.vb (the sibling line's report base), in the Bayan types.
Imports Raldano.Bayan.Reports
Imports Stimulsoft.Report.CrossTab
Imports Stimulsoft.Report.Components
Imports Stimulsoft.Report
Namespace Bayan.Business.Reports
''' <summary>
''' Configures the crosstab of the attendance detail sheet. It fills the summary cells from the list
''' given to the constructor and styles the headers. When PageBreak is set, it also binds the
''' employee rows, the in/out cells (plus hour cells with working details) and the bands that split
''' pages by administrative unit. Report, CorssTabID, DataSetNames, LoadStyles and GroupByOption
''' come from the base class and are read here, so they must be ready before SetCorssTabComponents
''' runs.
''' </summary>
Public Class AttendanceSheetDetailPageBreakCrossTab
    Inherits CrossTabReportProcessingMethod
    Dim FilterCriteiraObj As FilterCriteira
    ''' <summary>
    ''' When False, SetCorssTabComponents stops after the summary and style passes. The rows,
    ''' summary headers and bands then stay as the template has them.
    ''' </summary>
    Dim PageBreak As Boolean
    ''' <summary>
    ''' Chooses between two rebound summary cells (in and out) and five (in, out, work hours,
    ''' overtime hours and subtractive hours). The band wiring is the same either way.
    ''' </summary>
    Dim ShowWorkingDetails As Boolean
    Dim WithBalance As Boolean

    ''' <summary>
    ''' The list is read by position in SetCorssTabComponents. Index 0 is the data column, 1 the
    ''' summary type, 2 the format mode, and 3 either a format string or the column that holds the
    ''' format.
    ''' </summary>
    Sub New(ByRef CorssTabSummaryFieldValuesParameter As List(Of String()), _PageBreak As Boolean, _ShowWorkingDetails As Boolean)
        MyBase.New(CorssTabSummaryFieldValuesParameter)
        PageBreak = _PageBreak
        ShowWorkingDetails = _ShowWorkingDetails
    End Sub
    ''' <summary>
    ''' Runs in a fixed order: template components, then SetBehavior, which rewrites GroupByOption
    ''' in place into the combined flag values that the band branches compare against, then
    ''' summaries, styles and the page-break layout. Because the page-break pass runs last, it
    ''' overwrites the value, summary type and format that the summary loop wrote into _Sum1 to
    ''' _Sum5.
    ''' </summary>
    Public Overrides Sub SetCorssTabComponents()

        SetComponents()

        'Set Behavior
 
        SetBehavior(GroupByOption)

        'Hide Titles
        Report.GetComponentByName(CorssTabID & "_LeftTitle").Enabled = False
        ' The left and right titles are switched off rather than removed, so the crosstab keeps
        ' its component structure.
        Report.GetComponentByName(CorssTabID & "_RightTitle").Enabled = False

        'Set Summuray Fields
        Dim Sum As StiCrossSummary

        For I As Integer = 0 To CorssTabSummaryFieldValues.Count - 1
            Sum = Report.GetComponentByName(CorssTabID & "_Sum" & (I + 1).ToString)
            If CInt(CorssTabSummaryFieldValues(I)(2)) <> 3 Then
                Sum.Summary = CorssTabSummaryFieldValues(I)(1)
                ' Example: with DataSetNames(0) = AttendanceSheetDetailsView and the entry (Hours,
                ' 0, 1, 0.00), the cell shows {AttendanceSheetDetailsView.Hours} with the custom
                ' format 0.00.
                Dim SummaryValue As String = DataSetNames(0) & "." & CorssTabSummaryFieldValues(I)(0)
                Dim Format As String
                If CInt(CorssTabSummaryFieldValues(I)(2)) = 1 Then
                    Format = CorssTabSummaryFieldValues(I)(3)
                    Sum.TextFormat = New Stimulsoft.Report.Components.TextFormats.StiCustomFormatService(Format)
                    Sum.Value.Value = "{" & SummaryValue & "}"
                Else
                    ' Any mode other than 1 or 3 treats entry 3 as a column name and builds a
                    ' Format expression. For example, (Hours, 0, 2, Fmt) gives
                    ' {Format(AttendanceSheetDetailsView.Fmt,AttendanceSheetDetailsView.Hours)}.
                    Format = DataSetNames(0) & "." & CorssTabSummaryFieldValues(I)(3)
                    Sum.TextFormat = New Stimulsoft.Report.Components.TextFormats.StiGeneralFormatService
                    Sum.Value.Value = "{Format(" & Format & "," & SummaryValue & ")}"
                End If
            End If
            ' Styling and vertical centring apply to every listed cell, including those with mode
            ' 3.
            ApplyStyle(Sum, CellSize.CellTypeEnum.Data, 0)
            Sum.VertAlignment = Stimulsoft.Base.Drawing.StiVertAlignment.Center
        Next
        ' Columns and column totals are styled only when LoadStyles is set. Each loop starts at
        ' index 0 and walks _Column1, _Column2 and so on (or _ColTotal1, _ColTotal2) until a
        ' lookup returns Nothing, so the count follows the template, not the summary list.
        If LoadStyles = True Then
            Dim ColumIndex As Integer
            Dim Column As StiCrossColumn
            Column = Report.GetComponents(CorssTabID & "_Column" & (ColumIndex + 1).ToString)
            While Not Column Is Nothing
                ApplyStyle(Column, CellSize.CellTypeEnum.Header, 0)
                Column.VertAlignment = Stimulsoft.Base.Drawing.StiVertAlignment.Center
                ColumIndex += 1
                Column = Report.GetComponents(CorssTabID & "_Column" & (ColumIndex + 1).ToString)
            End While

            Dim ColumTotalIndex As Integer
            Dim ColumnTotal As StiCrossColumnTotal
            ColumnTotal = Report.GetComponents(CorssTabID & "_ColTotal" & (ColumTotalIndex + 1).ToString)
            While Not ColumnTotal Is Nothing
                ApplyStyle(ColumnTotal, CellSize.CellTypeEnum.Total, 0)
                ColumnTotal.VertAlignment = Stimulsoft.Base.Drawing.StiVertAlignment.Center
                ColumTotalIndex += 1
                ColumnTotal = Report.GetComponents(CorssTabID & "_ColTotal" & (ColumTotalIndex + 1).ToString)
            End While
        End If

        ' Fetched once so that each grouping branch below can set the relation through which the
        ' crosstab takes its rows for the current band record.
        Dim CrossTab As StiCrossTab = Report.GetComponents(CorssTabID)

        If PageBreak = True Then
            ' Without working details, only the in and out cells are rebound. Sum1 takes the start
            ' date as text and shows zeros. Sum2 takes the end date and hides zeros.
            If ShowWorkingDetails = False Then
                Dim SumHeader1 As StiCrossSummaryHeader = Report.GetComponents(CorssTabID & "_SumHeader1")
                ' Every header and summary lookup in this block is checked for Nothing, so a
                ' template lacking one of these cells is simply skipped.
                If Not SumHeader1 Is Nothing Then
                    SumHeader1.Text.Value = Lexicon.GetLexiconText("In_")
                    SumHeader1.VertAlignment = Stimulsoft.Base.Drawing.StiVertAlignment.Center
                End If

                Dim SumHeader2 As StiCrossSummaryHeader = Report.GetComponents(CorssTabID & "_SumHeader2")
                If Not SumHeader2 Is Nothing Then
                    SumHeader2.Text.Value = Lexicon.GetLexiconText("Out")
                    SumHeader2.VertAlignment = Stimulsoft.Base.Drawing.StiVertAlignment.Center
                End If

                Dim Sum1 As StiCrossSummary = Report.GetComponents(CorssTabID & "_Sum1")
                If Not Sum1 Is Nothing Then
                    Sum1.Value.Value = "{AttendanceSheetDetailsView.StringStartDate}"
                    Sum1.Summary = 0
                    Sum1.TextFormat = New Stimulsoft.Report.Components.TextFormats.StiGeneralFormatService
                    Sum1.HideZeros = False
                    Sum1.SummaryValues = 0
                    Sum1.VertAlignment = Stimulsoft.Base.Drawing.StiVertAlignment.Center
                End If

                Dim Sum2 As StiCrossSummary = Report.GetComponents(CorssTabID & "_Sum2")
                If Not Sum2 Is Nothing Then
                    Sum2.Value.Value = "{AttendanceSheetDetailsView.EndDate}"
                    Sum2.Summary = 0
                    Sum2.TextFormat = New Stimulsoft.Report.Components.TextFormats.StiGeneralFormatService
                    Sum2.HideZeros = True
                    Sum2.SummaryValues = 0
                    Sum2.VertAlignment = Stimulsoft.Base.Drawing.StiVertAlignment.Center
                End If

            Else
                ' With working details, the same in and out cells are set up, plus three hour
                ' cells whose headers also come from the lexicon.
                Dim SumHeader1 As StiCrossSummaryHeader = Report.GetComponents(CorssTabID & "_SumHeader1")
                If Not SumHeader1 Is Nothing Then
                    SumHeader1.Text.Value = Lexicon.GetLexiconText("In_")
                    SumHeader1.VertAlignment = Stimulsoft.Base.Drawing.StiVertAlignment.Center
                End If

                Dim SumHeader2 As StiCrossSummaryHeader = Report.GetComponents(CorssTabID & "_SumHeader2")
                If Not SumHeader2 Is Nothing Then
                    SumHeader2.Text.Value = Lexicon.GetLexiconText("Out")
                    SumHeader2.VertAlignment = Stimulsoft.Base.Drawing.StiVertAlignment.Center
                End If

                Dim SumHeader3 As StiCrossSummaryHeader = Report.GetComponents(CorssTabID & "_SumHeader3")
                If Not SumHeader3 Is Nothing Then
                    SumHeader3.Text.Value = Lexicon.GetLexiconText("Work_Hours")
                    SumHeader3.VertAlignment = Stimulsoft.Base.Drawing.StiVertAlignment.Center
                End If

                Dim SumHeader4 As StiCrossSummaryHeader = Report.GetComponents(CorssTabID & "_SumHeader4")
                If Not SumHeader4 Is Nothing Then
                    SumHeader4.Text.Value = Lexicon.GetLexiconText("OTHours")
                    SumHeader4.VertAlignment = Stimulsoft.Base.Drawing.StiVertAlignment.Center
                End If

                Dim SumHeader5 As StiCrossSummaryHeader = Report.GetComponents(CorssTabID & "_SumHeader5")
                If Not SumHeader5 Is Nothing Then
                    SumHeader5.Text.Value = Lexicon.GetLexiconText("Subt_Hours")
                    SumHeader5.VertAlignment = Stimulsoft.Base.Drawing.StiVertAlignment.Center
                End If


                Dim Sum1 As StiCrossSummary = Report.GetComponents(CorssTabID & "_Sum1")
                If Not Sum1 Is Nothing Then
                    Sum1.Value.Value = "{AttendanceSheetDetailsView.StringStartDate}"
                    Sum1.Summary = 0
                    Sum1.TextFormat = New Stimulsoft.Report.Components.TextFormats.StiGeneralFormatService
                    Sum1.HideZeros = False
                    Sum1.SummaryValues = 0
                    Sum1.VertAlignment = Stimulsoft.Base.Drawing.StiVertAlignment.Center
                End If

                Dim Sum2 As StiCrossSummary = Report.GetComponents(CorssTabID & "_Sum2")
                If Not Sum2 Is Nothing Then
                    Sum2.Value.Value = "{AttendanceSheetDetailsView.EndDate}"
                    Sum2.Summary = 0
                    Sum2.TextFormat = New Stimulsoft.Report.Components.TextFormats.StiGeneralFormatService
                    Sum2.HideZeros = True
                    Sum2.SummaryValues = 0
                    Sum2.VertAlignment = Stimulsoft.Base.Drawing.StiVertAlignment.Center
                End If

                Dim Sum3 As StiCrossSummary = Report.GetComponents(CorssTabID & "_Sum3")
                If Not Sum3 Is Nothing Then
                    ' The hour cells use the number format service while the two date cells use
                    ' the general one. Zeros are hidden on all three hour cells.
                    Sum3.Value.Value = "{AttendanceSheetDetailsView.WorkingHours}"
                    Sum3.Summary = 0
                    Sum3.TextFormat = New Stimulsoft.Report.Components.TextFormats.StiNumberFormatService
                    Sum3.HideZeros = True
                    Sum3.SummaryValues = 0
                    Sum3.VertAlignment = Stimulsoft.Base.Drawing.StiVertAlignment.Center
                End If

                Dim Sum4 As StiCrossSummary = Report.GetComponents(CorssTabID & "_Sum4")
                If Not Sum4 Is Nothing Then
                    Sum4.Value.Value = "{AttendanceSheetDetailsView.OTHours}"
                    Sum4.Summary = 0
                    Sum4.TextFormat = New Stimulsoft.Report.Components.TextFormats.StiNumberFormatService
                    Sum4.HideZeros = True
                    Sum4.SummaryValues = 0
                    Sum4.VertAlignment = Stimulsoft.Base.Drawing.StiVertAlignment.Center
                End If

                Dim Sum5 As StiCrossSummary = Report.GetComponents(CorssTabID & "_Sum5")
                If Not Sum5 Is Nothing Then
                    Sum5.Value.Value = "{AttendanceSheetDetailsView.SubtractiveHours}"
                    Sum5.Summary = 0
                    Sum5.TextFormat = New Stimulsoft.Report.Components.TextFormats.StiNumberFormatService
                    Sum5.HideZeros = True
                    Sum5.SummaryValues = 0
                    Sum5.VertAlignment = Stimulsoft.Base.Drawing.StiVertAlignment.Center
                End If


            End If


            ' The row titles and rows are fetched without a Nothing check, so the template must
            ' contain _Row1, _Row2 and their titles whenever PageBreak is set. Value and
            ' DisplayValue are both bound to the employee number, so the grouping key and the
            ' shown text match.
            Dim Text As StiText = Report.GetComponents(CorssTabID & "_Row1_Title")
            Text.Text.Value = Lexicon.GetLexiconText("EmployeeNumberReport")
            ApplyStyle(Text, CellSize.CellTypeEnum.Header, 0)
            Text.VertAlignment = Stimulsoft.Base.Drawing.StiVertAlignment.Center
            Dim Row As StiCrossRow = Report.GetComponents(CorssTabID & "_Row1")
            Row.Value.Value = "{AttendanceSheetDetailsView.EmployeeNumber}"
            Row.DisplayValue.Value = "{AttendanceSheetDetailsView.EmployeeNumber}"
            ApplyStyle(Row, CellSize.CellTypeEnum.Data, 0)
            Row.VertAlignment = Stimulsoft.Base.Drawing.StiVertAlignment.Center


            ' The second row groups by employee name inside each employee number. It is styled
            ' like the first row, except that its title is not vertically centred.
            Text = Report.GetComponents(CorssTabID & "_Row2_Title")
            Text.Text.Value = Lexicon.GetLexiconText("EmployeeNameReport")
            
            ApplyStyle(Text, CellSize.CellTypeEnum.Header, 0)
            Row = Report.GetComponents(CorssTabID & "_Row2")
            Row.Value.Value = "{AttendanceSheetDetailsView.EmployeeName}"
            Row.DisplayValue.Value = "{AttendanceSheetDetailsView.EmployeeName}"
            ApplyStyle(Row, CellSize.CellTypeEnum.Data, 0)
            Row.VertAlignment = Stimulsoft.Base.Drawing.StiVertAlignment.Center
            ' CrossContainer1 holds the header and data bands that nest around the crosstab. The
            ' branches below remove the bands an option does not need and rebind the rest.
            Dim CrossContainer As StiPanel = Report.GetComponents("CrossContainer1")
            ' Both sides of this test carry the same band wiring, so ShowWorkingDetails changes
            ' only the summary cells set up above.
            If ShowWorkingDetails = True Then
                ' Employee grouping removes all three headers plus Data1 and Data2, and unbinds
                ' Data3 and the crosstab relation. One crosstab then covers all rows, with no new
                ' page per unit.
                If GroupByOption = GroupByOptions.Employee Then
                    CrossContainer.Components.Remove(Report.GetComponents("Header1"))
                    CrossContainer.Components.Remove(Report.GetComponents("Header2"))
                    CrossContainer.Components.Remove(Report.GetComponents("Header3"))

                    CrossContainer.Components.Remove(Report.GetComponents("Data1"))
                    CrossContainer.Components.Remove(Report.GetComponents("Data2"))
                    Dim Data3 As StiDataBand = Report.GetComponents("Data3")
                    Data3.NewPageAfter = False
                    Data3.DataSourceName = Nothing
                    Data3.DataRelationName = Nothing
                    Data3.MasterComponent = Nothing
                    CrossTab.DataRelationName = Nothing

                Else
                    ' First-level grouping leaves Data3 as the only data band. It iterates
                    ' Level1AdminUnitView with a new page after each unit, and the crosstab takes
                    ' that unit's rows through AttDepRel.
                    If GroupByOption = GroupByOptions.AdminUnitFirstLevel Then
                        CrossContainer.Components.Remove(Report.GetComponents("Header1"))
                        CrossContainer.Components.Remove(Report.GetComponents("Header2"))

                        CrossContainer.Components.Remove(Report.GetComponents("Data1"))
                        CrossContainer.Components.Remove(Report.GetComponents("Data2"))
                        Dim Data3 As StiDataBand = Report.GetComponents("Data3")
                        Data3.NewPageAfter = True
                        Data3.DataSourceName = "Level1AdminUnitView"
                        Data3.DataRelationName = Nothing
                        Data3.MasterComponent = Nothing
                        CrossTab.DataRelationName = "AttDepRel"
                    ElseIf GroupByOption = (GroupByOptions.AdminUnitFirstLevel Or GroupByOptions.AdminUnitSecondLevel) Then

                        ' First plus second level keeps Header2 and Data2. Data2 walks
                        ' Level1AdminUnitView, Data3 walks Level2AdminUnitView as its child
                        ' through SecRel, and the crosstab follows AttSecRel, giving one page per
                        ' second-level unit.
                        CrossContainer.Components.Remove(Report.GetComponents("Header1"))

                        CrossContainer.Components.Remove(Report.GetComponents("Data1"))
                        Dim Data3 As StiDataBand = Report.GetComponents("Data3")
                        Data3.NewPageAfter = True
                        Data3.DataSourceName = "Level2AdminUnitView"
                        Data3.DataRelationName = "SecRel"
                        Data3.MasterComponent = Report.GetComponents("Data2")
                        CrossTab.DataRelationName = "AttSecRel"

                        ' The Data3 variable is reused to reach Data2, which is cleared of any
                        ' master and relation so that it iterates as the top band.
                        Data3 = Report.GetComponents("Data2")
                        Data3.DataSourceName = "Level1AdminUnitView"
                        Data3.DataRelationName = Nothing
                        Data3.MasterComponent = Nothing
                    ElseIf GroupByOption = (GroupByOptions.AdminUnitFirstLevel Or GroupByOptions.AdminUnitSecondLevel Or GroupByOptions.AdminUnitThirdLevel) Then


                    End If

                End If
            Else
                ' Same band wiring as the working-details branch above, for each grouping value.
                If GroupByOption = GroupByOptions.Employee Then
                    CrossContainer.Components.Remove(Report.GetComponents("Header1"))
                    CrossContainer.Components.Remove(Report.GetComponents("Header2"))
                    CrossContainer.Components.Remove(Report.GetComponents("Header3"))

                    CrossContainer.Components.Remove(Report.GetComponents("Data1"))
                    CrossContainer.Components.Remove(Report.GetComponents("Data2"))
                    Dim Data3 As StiDataBand = Report.GetComponents("Data3")
                    Data3.NewPageAfter = False
                    Data3.DataSourceName = Nothing
                    Data3.DataRelationName = Nothing
                    Data3.MasterComponent = Nothing
                    CrossTab.DataRelationName = Nothing

                Else

                    If GroupByOption = GroupByOptions.AdminUnitFirstLevel Then
                        CrossContainer.Components.Remove(Report.GetComponents("Header1"))
                        CrossContainer.Components.Remove(Report.GetComponents("Header2"))

                        CrossContainer.Components.Remove(Report.GetComponents("Data1"))
                        CrossContainer.Components.Remove(Report.GetComponents("Data2"))
                        Dim Data3 As StiDataBand = Report.GetComponents("Data3")
                        Data3.NewPageAfter = True
                        Data3.DataSourceName = "Level1AdminUnitView"
                        Data3.DataRelationName = Nothing
                        Data3.MasterComponent = Nothing
                        CrossTab.DataRelationName = "AttDepRel"
                    ElseIf GroupByOption = (GroupByOptions.AdminUnitFirstLevel Or GroupByOptions.AdminUnitSecondLevel) Then
                        CrossContainer.Components.Remove(Report.GetComponents("Header1"))

                        CrossContainer.Components.Remove(Report.GetComponents("Data1"))
                        Dim Data3 As StiDataBand = Report.GetComponents("Data3")
                        Data3.NewPageAfter = True
                        Data3.DataSourceName = "Level2AdminUnitView"
                        Data3.DataRelationName = "SecRel"
                        Data3.MasterComponent = Report.GetComponents("Data2")
                        CrossTab.DataRelationName = "AttSecRel"

                        Data3 = Report.GetComponents("Data2")
                        Data3.DataSourceName = "Level1AdminUnitView"
                        Data3.DataRelationName = Nothing
                        Data3.MasterComponent = Nothing
                    ElseIf GroupByOption = (GroupByOptions.AdminUnitFirstLevel Or GroupByOptions.AdminUnitSecondLevel Or GroupByOptions.AdminUnitThirdLevel) Then


                    End If
                End If
            End If
        Else
        End If
    End Sub
    ''' <summary>
    ''' Turns a single grouping level into the combined flag value of that level and every level
    ''' above it, writing back through ByRef. FirstLevel and Employee map to themselves. Example:
    ''' AdminUnitSecondLevel becomes AdminUnitFirstLevel Or AdminUnitSecondLevel, which is the value
    ''' SetCorssTabComponents compares against.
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
            Case GroupByOptions.Employee
                GroupOption = GroupByOptions.Employee
            ' Any other value lands here, including one already combined such as FirstLevel Or
            ' SecondLevel, so a second call on the same variable changes it again. It becomes the
            ' first three levels when ReportComeFromCustom is set, and otherwise Nothing, the
            ' enum's zero value.
            Case Else
                If ReportComeFromCustom = True Then
                    GroupOption = GroupByOptions.AdminUnitFirstLevel Or GroupByOptions.AdminUnitSecondLevel Or GroupByOptions.AdminUnitThirdLevel
                Else
                    GroupOption = Nothing
                End If
        End Select

    End Sub
End Class
End Namespace
