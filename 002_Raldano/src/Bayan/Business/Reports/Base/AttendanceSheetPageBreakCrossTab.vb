' Bayan copy of the Daltedex report file Daltedex/Business/Reports/AttendanceSheetPageBreakCrossTab.vb (the sibling line's report base), in the Bayan types.
Imports Raldano.Bayan.Business.TK
Imports Raldano.Bayan.Reports

Imports Stimulsoft.Report
Imports Stimulsoft.Report.Components
Imports Stimulsoft.Report.CrossTab
Imports Stimulsoft.Base
Imports Stimulsoft.Base.Drawing
Imports Stimulsoft.Report.CrossTab.Core
Imports Raldano.Bayan.Persistence


Namespace Bayan.Business.Reports


    ''' <summary>
    ''' Configures the attendance sheet crosstab. It fills the summary cells from the constructor's
    ''' list and styles the headers. When PageBreak is set, it binds the attendance-type columns
    ''' (with optional group and vacation balance columns), the employee rows, and the bands that
    ''' give one page per administrative unit. With ShowSummaryPanel, a Data4 band is attached under
    ''' the outermost unit band. The inherited Report, CorssTabID, DataSetNames, LoadStyles and
    ''' GroupByOption are read here and must be set before SetCorssTabComponents runs.
    ''' </summary>
    Public Class AttendanceSheetPageBreakCrossTab
        Inherits CrossTabReportProcessingMethod

        Private FilterCriteiraObj As FilterCriteira
        ''' <summary>
        ''' When False, only the summary and style passes run, and columns, rows and bands stay as
        ''' the template has them.
        ''' </summary>
        Private PageBreak As Boolean
        ''' <summary>
        ''' Decides whether the Data4 band is re-attached to the outermost unit band chosen by the
        ''' grouping.
        ''' </summary>
        Private ShowSummaryPanel As Boolean
        ''' <summary>
        ''' With balance, the crosstab gets three column levels (group, vacation, type). Without it,
        ''' the first column is the type alone.
        ''' </summary>
        Private WithBalance As Boolean


        ''' <summary>
        ''' Each list entry is read by position: 0 the data column, 1 the numeric summary type, 2
        ''' the format mode, and 3 a format string or a format column.
        ''' </summary>
        Public Sub New(ByRef CorssTabSummaryFieldValuesParameter As List(Of String()), ByVal _PageBreak As Boolean, ByVal _ShowSummaryPanel As Boolean, ByVal _WithBalance As Boolean)
            MyBase.New(CorssTabSummaryFieldValuesParameter)
            PageBreak = _PageBreak
            ShowSummaryPanel = _ShowSummaryPanel
            WithBalance = _WithBalance
        End Sub

        ''' <summary>
        ''' Order matters. Template components are set first. SetBehavior then rewrites
        ''' GroupByOption in place into the combined flag values that the band branches test, before
        ''' the summary, style and page-break passes use it.
        ''' </summary>
        Public Overrides Sub SetCorssTabComponents()
            Dim FieldValue As String
            Dim FieldName As String
            Dim Summary As StiCrossSummary
            SetComponents()
            SetBehavior(GroupByOption)
            For j As Integer = 0 To CorssTabSummaryFieldValues.Count - 1
                ' List position j drives the cell named _Sum(j+1). Cells beyond the list's length
                ' keep their template settings.
                Summary = CType(Report.GetComponentByName(CorssTabID & "_Sum" & (j + 1).ToString), StiCrossSummary)
                If CInt(CorssTabSummaryFieldValues(j)(2)) <> 3 Then
                    ' Entry 1 is parsed with CInt and cast to StiSummaryType, so it must hold the
                    ' numeric value of a summary type. A non-numeric string throws here.
                    Summary.Summary = CType(CInt(CorssTabSummaryFieldValues(j)(1)), StiSummaryType)
                    FieldName = DataSetNames(0) & "." & CorssTabSummaryFieldValues(j)(0)
                    If CInt(CorssTabSummaryFieldValues(j)(2)) = 1 Then
                        FieldValue = CorssTabSummaryFieldValues(j)(3)
                        Summary.TextFormat = New Stimulsoft.Report.Components.TextFormats.StiCustomFormatService(FieldValue)
                        Summary.Value.Value = "{" & FieldName & "}"
                    Else
                        ' Any mode other than 1 or 3 builds a Format expression from two columns.
                        ' Example: (Hours, 0, 2, Fmt) with DataSetNames(0) = AttendanceSheetView
                        ' gives {Format(AttendanceSheetView.Fmt,AttendanceSheetView.Hours)}.
                        FieldValue = DataSetNames(0) & "." & CorssTabSummaryFieldValues(j)(3)
                        Summary.TextFormat = New Stimulsoft.Report.Components.TextFormats.StiGeneralFormatService
                        Summary.Value.Value = "{Format(" & FieldValue & "," & FieldName & ")}"
                    End If
                End If
                ' Mode-3 entries keep their template value and format but are still styled and
                ' centred.
                ApplyStyle(Summary, CellSize.CellTypeEnum.Data, 0)
                Summary.VertAlignment = StiVertAlignment.Center
            Next
            ' Column and column-total styling happen only with LoadStyles. Each loop starts at
            ' _Column1 or _ColTotal1 and stops at the first name the report does not have.
            If LoadStyles Then
                Dim CrossColumnObj As StiCrossColumn
                Dim ColumnIndex As Integer
                ColumnIndex = 0
                CrossColumnObj = CType(Report.GetComponents(CorssTabID & "_Column" & (ColumnIndex + 1).ToString), StiCrossColumn)
                Do While CrossColumnObj IsNot Nothing
                    ApplyStyle(CrossColumnObj, CellSize.CellTypeEnum.Header, 0)
                    CrossColumnObj.VertAlignment = StiVertAlignment.Center
                    ColumnIndex = ColumnIndex + 1
                    CrossColumnObj = CType(Report.GetComponents(CorssTabID & "_Column" & (ColumnIndex + 1).ToString), StiCrossColumn)
                Loop

                Dim ColumnTotalIndex As Integer
                ColumnTotalIndex = 0
                Dim StiCrossColumnTotalObj As StiCrossColumnTotal
                StiCrossColumnTotalObj = CType(Report.GetComponents(CorssTabID & "_ColTotal" & (ColumnTotalIndex + 1).ToString), StiCrossColumnTotal)
                Do While StiCrossColumnTotalObj IsNot Nothing
                    ApplyStyle(StiCrossColumnTotalObj, CellSize.CellTypeEnum.Total, 0)
                    StiCrossColumnTotalObj.VertAlignment = StiVertAlignment.Center
                    ColumnTotalIndex = ColumnTotalIndex + 1
                    StiCrossColumnTotalObj = CType(Report.GetComponents(CorssTabID & "_ColTotal" & (ColumnTotalIndex + 1).ToString), StiCrossColumnTotal)
                Loop

            End If
            Dim OrderPage As New StiPage
            Dim CrossTabObj As StiCrossTab
            ' Fetched once so each grouping branch can set the relation that feeds the crosstab
            ' rows for the current band record.
            CrossTabObj = CType(Report.GetComponents(CorssTabID), StiCrossTab)
            If PageBreak Then
                ' With balance, the three column levels are bound outer to inner. Each lookup is
                ' checked for Nothing, and totals are turned off per level.
                If WithBalance = True Then
                    Dim StiCrossColumnObj As StiCrossColumn
                    StiCrossColumnObj = CType(Report.GetComponents(CorssTabID & "_Column1"), StiCrossColumn)
                    If StiCrossColumnObj IsNot Nothing Then
                        StiCrossColumnObj.ShowTotal = False
                        ' The column groups and sorts ascending on GroupOrder while the header
                        ' shows GroupLevel, so the order of the groups follows the order field
                        ' rather than the label's text.
                        StiCrossColumnObj.Value.Value = "{AttendanceSheetView.GroupOrder}"
                        StiCrossColumnObj.DisplayValue.Value = "{AttendanceSheetView.GroupLevel}"
                        StiCrossColumnObj.SortDirection = Stimulsoft.Report.CrossTab.Core.StiSortDirection.Asc
                        StiCrossColumnObj.SortType = Stimulsoft.Report.CrossTab.Core.StiSortType.ByValue
                        ApplyStyle(StiCrossColumnObj, CellSize.CellTypeEnum.Header, 0)
                    End If

                    Dim StiCrossColumnObj2 As StiCrossColumn
                    StiCrossColumnObj2 = CType(Report.GetComponents(CorssTabID & "_Column2"), StiCrossColumn)
                    If StiCrossColumnObj2 IsNot Nothing Then
                        StiCrossColumnObj2.ShowTotal = False
                        ' The second level uses the same value/display split, with VacOrder for
                        ' sorting and VacLevel for the header.
                        StiCrossColumnObj2.Value.Value = "{AttendanceSheetView.VacOrder}"
                        StiCrossColumnObj2.DisplayValue.Value = "{AttendanceSheetView.VacLevel}"
                        StiCrossColumnObj2.SortDirection = Stimulsoft.Report.CrossTab.Core.StiSortDirection.Asc
                        StiCrossColumnObj2.SortType = Stimulsoft.Report.CrossTab.Core.StiSortType.ByValue
                        ApplyStyle(StiCrossColumnObj2, CellSize.CellTypeEnum.Header, 0)
                    End If

                    Dim StiCrossColumnObj3 As StiCrossColumn
                    StiCrossColumnObj3 = CType(Report.GetComponents(CorssTabID & "_Column3"), StiCrossColumn)
                    If StiCrossColumnObj3 IsNot Nothing Then
                        StiCrossColumnObj3.ShowTotal = False
                        StiCrossColumnObj3.Value.Value = "{AttendanceSheetView.Type}"
                        StiCrossColumnObj3.SortDirection = Stimulsoft.Report.CrossTab.Core.StiSortDirection.Asc
                        StiCrossColumnObj3.SortType = Stimulsoft.Report.CrossTab.Core.StiSortType.ByValue
                        ApplyStyle(StiCrossColumnObj3, CellSize.CellTypeEnum.Header, 0)
                    End If
                Else
                    ' Without balance, _Column1 itself carries the attendance type, sorted
                    ' ascending by value.
                    Dim StiCrossColumnObj3 As StiCrossColumn
                    StiCrossColumnObj3 = CType(Report.GetComponents(CorssTabID & "_Column1"), StiCrossColumn)
                    If StiCrossColumnObj3 IsNot Nothing Then
                        StiCrossColumnObj3.ShowTotal = False
                        StiCrossColumnObj3.Value.Value = "{AttendanceSheetView.Type}"
                        StiCrossColumnObj3.SortDirection = Stimulsoft.Report.CrossTab.Core.StiSortDirection.Asc
                        StiCrossColumnObj3.SortType = Stimulsoft.Report.CrossTab.Core.StiSortType.ByValue
                        ApplyStyle(StiCrossColumnObj3, CellSize.CellTypeEnum.Header, 0)
                    End If
                End If

                Dim StiSimpleTextObj As StiText
                ' The row titles and rows are fetched without a Nothing check, so the template
                ' must contain _Row1, _Row2 and their titles when PageBreak is set. Row 1 groups
                ' by employee number and row 2 by name within it.
                StiSimpleTextObj = CType(Report.GetComponents(CorssTabID & "_Row1_Title"), StiText)
                StiSimpleTextObj.Text.Value = CStr(Lexicon.GetLexiconText("EmployeeNumberReport"))
                ApplyStyle(StiSimpleTextObj, CellSize.CellTypeEnum.Header, 0)
                StiSimpleTextObj.VertAlignment = StiVertAlignment.Center
                Dim StiCrossRowObj As StiCrossRow
                StiCrossRowObj = CType(Report.GetComponents(CorssTabID & "_Row1"), StiCrossRow)
                StiCrossRowObj.Value.Value = "{AttendanceSheetView.EmployeeNumber}"
                StiCrossRowObj.DisplayValue.Value = "{AttendanceSheetView.EmployeeNumber}"
                ApplyStyle(StiCrossRowObj, CellSize.CellTypeEnum.Data, 0)
                StiCrossRowObj.VertAlignment = StiVertAlignment.Center

                StiSimpleTextObj = CType(Report.GetComponents(CorssTabID & "_Row2_Title"), StiText)
                StiSimpleTextObj.Text.Value = CStr(Lexicon.GetLexiconText("EmployeeNameReport"))
                ApplyStyle(StiSimpleTextObj, CellSize.CellTypeEnum.Header, 0)
                StiSimpleTextObj.VertAlignment = StiVertAlignment.Center
                StiCrossRowObj = CType(Report.GetComponents(CorssTabID & "_Row2"), StiCrossRow)
                StiCrossRowObj.Value.Value = "{AttendanceSheetView.EmployeeName}"
                StiCrossRowObj.DisplayValue.Value = "{AttendanceSheetView.EmployeeName}"
                ApplyStyle(StiCrossRowObj, CellSize.CellTypeEnum.Data, 0)
                StiCrossRowObj.VertAlignment = StiVertAlignment.Center

                OrderPage = Report.Pages.Item(0)
                ' CrossContainer1 holds the header and data bands around the crosstab. Each branch
                ' below removes unused bands and rebinds the rest.
                Dim CrossContainer1 As StiPanel = CType(Report.GetComponents("CrossContainer1"), StiPanel)
                If ShowSummaryPanel Then
                    Dim OrderTitlePage As StiPage
                    OrderTitlePage = Report.Pages.Item(1)
                    ' Data4 is fetched before branching so each grouping can hang it under
                    ' whichever band ends up outermost.
                    Dim StiDataBand2 As StiDataBand = CType(Report.GetComponents("Data4"), StiDataBand)
                    ' Employee grouping removes every header and Data1 and Data2, and leaves Data3
                    ' and the crosstab unbound, so one crosstab covers all rows with no page per
                    ' unit.
                    If GroupByOption = GroupByOptions.Employee Then

                        CrossContainer1.Components.Remove(Report.GetComponents("Header1"))
                        CrossContainer1.Components.Remove(Report.GetComponents("Header2"))
                        CrossContainer1.Components.Remove(Report.GetComponents("Header3"))
                        CrossContainer1.Components.Remove(Report.GetComponents("Data1"))
                        CrossContainer1.Components.Remove(Report.GetComponents("Data2"))

                        Dim StiDataBand As StiDataBand = CType(Report.GetComponents("Data3"), StiDataBand)
                        StiDataBand.NewPageAfter = False
                        StiDataBand.DataSourceName = Nothing
                        StiDataBand.DataRelationName = Nothing
                        StiDataBand.MasterComponent = Nothing
                        CrossTabObj.DataRelationName = Nothing


                        ' With no unit band left, Data4 is detached from any master and relation
                        ' and prints on its own.
                        StiDataBand2.MasterComponent = Nothing
                        StiDataBand2.DataRelationName = Nothing
                    ElseIf GroupByOption = GroupByOptions.AdminUnitFirstLevel Then

                        ' First-level grouping keeps only Data3. It walks Level1AdminUnitView,
                        ' breaks the page after each unit, and feeds the crosstab through
                        ' ALevel1Relation.
                        CrossContainer1.Components.Remove(Report.GetComponents("Header1"))
                        CrossContainer1.Components.Remove(Report.GetComponents("Header2"))
                        CrossContainer1.Components.Remove(Report.GetComponents("Data1"))
                        CrossContainer1.Components.Remove(Report.GetComponents("Data2"))

                        Dim StiDataBand As StiDataBand = CType(Report.GetComponents("Data3"), StiDataBand)

                        StiDataBand.NewPageAfter = True
                        StiDataBand.DataSourceName = "Level1AdminUnitView"
                        StiDataBand.DataRelationName = Nothing
                        StiDataBand.MasterComponent = Nothing
                        CrossTabObj.DataRelationName = "ALevel1Relation"
                        ' Data4 becomes a detail of Data3, so the summary panel prints under each
                        ' first-level unit. Its relation is left as the template has it.
                        StiDataBand2.MasterComponent = StiDataBand
                    ElseIf GroupByOption = (GroupByOptions.AdminUnitFirstLevel Or GroupByOptions.AdminUnitSecondLevel) Then

                        ' First plus second level keeps Header2 and Data2. Data3 walks
                        ' Level2AdminUnitView as a child of Data2 through Level2Relation, and the
                        ' crosstab follows ALevel2Relation.
                        CrossContainer1.Components.Remove(Report.GetComponents("Header1"))
                        CrossContainer1.Components.Remove(Report.GetComponents("Data1"))

                        Dim StiDataBand As StiDataBand = CType(Report.GetComponents("Data3"), StiDataBand)

                        StiDataBand.NewPageAfter = True
                        StiDataBand.DataSourceName = "Level2AdminUnitView"
                        StiDataBand.DataRelationName = "Level2Relation"
                        StiDataBand.MasterComponent = Report.GetComponents("Data2")

                        CrossTabObj.DataRelationName = "ALevel2Relation"

                        ' The variable is reused to reach Data2, which becomes the top band over
                        ' Level1AdminUnitView with no master.
                        StiDataBand = CType(Report.GetComponents("Data2"), StiDataBand)
                        StiDataBand.DataSourceName = "Level1AdminUnitView"
                        StiDataBand.DataRelationName = Nothing
                        StiDataBand.MasterComponent = Nothing
                        ' The summary panel follows the outermost band, so it prints once per
                        ' first-level unit, not per second-level unit.
                        StiDataBand2.MasterComponent = StiDataBand

                    ElseIf GroupByOption = (GroupByOptions.AdminUnitFirstLevel Or GroupByOptions.AdminUnitSecondLevel Or GroupByOptions.AdminUnitThirdLevel) Then


                    End If
                Else
                    ' Without the summary panel, the band wiring matches the branch above, but
                    ' Data4 is left as the template has it.
                    If GroupByOption = GroupByOptions.Employee Then

                        CrossContainer1.Components.Remove(Report.GetComponents("Header1"))
                        CrossContainer1.Components.Remove(Report.GetComponents("Header2"))
                        CrossContainer1.Components.Remove(Report.GetComponents("Header3"))
                        CrossContainer1.Components.Remove(Report.GetComponents("Data1"))
                        CrossContainer1.Components.Remove(Report.GetComponents("Data2"))

                        Dim StiDataBand As StiDataBand = CType(Report.GetComponents("Data3"), StiDataBand)
                        StiDataBand.NewPageAfter = False
                        StiDataBand.DataSourceName = Nothing
                        StiDataBand.DataRelationName = Nothing
                        StiDataBand.MasterComponent = Nothing
                        CrossTabObj.DataRelationName = Nothing

                    ElseIf GroupByOption = GroupByOptions.AdminUnitFirstLevel Then

                        CrossContainer1.Components.Remove(Report.GetComponents("Header1"))
                        CrossContainer1.Components.Remove(Report.GetComponents("Header2"))
                        CrossContainer1.Components.Remove(Report.GetComponents("Data1"))
                        CrossContainer1.Components.Remove(Report.GetComponents("Data2"))


                        Dim StiDataBand As StiDataBand = CType(Report.GetComponents("Data3"), StiDataBand)

                        StiDataBand.NewPageAfter = True
                        StiDataBand.DataSourceName = "Level1AdminUnitView"
                        StiDataBand.DataRelationName = Nothing
                        StiDataBand.MasterComponent = Nothing
                        CrossTabObj.DataRelationName = "ALevel1Relation"


                    ElseIf GroupByOption = (GroupByOptions.AdminUnitFirstLevel Or GroupByOptions.AdminUnitSecondLevel) Then

                        CrossContainer1.Components.Remove(Report.GetComponents("Header1"))
                        CrossContainer1.Components.Remove(Report.GetComponents("Data1"))

                        Dim StiDataBand As StiDataBand = CType(Report.GetComponents("Data3"), StiDataBand)

                        StiDataBand.NewPageAfter = True
                        StiDataBand.DataSourceName = "Level2AdminUnitView"
                        StiDataBand.DataRelationName = "Level2Relation"
                        StiDataBand.MasterComponent = Report.GetComponents("Data2")

                        CrossTabObj.DataRelationName = "ALevel2Relation"

                        StiDataBand = CType(Report.GetComponents("Data2"), StiDataBand)
                        StiDataBand.DataSourceName = "Level1AdminUnitView"
                        StiDataBand.DataRelationName = Nothing
                        StiDataBand.MasterComponent = Nothing

                    ElseIf GroupByOption = (GroupByOptions.AdminUnitFirstLevel Or GroupByOptions.AdminUnitSecondLevel Or GroupByOptions.AdminUnitThirdLevel) Then


                    End If

                End If
            End If

        End Sub
        ''' <summary>
        ''' Writes back through ByRef the combined flag value of the chosen level and every level
        ''' above it. FirstLevel and Employee stay as they are. Example: AdminUnitThirdLevel becomes
        ''' FirstLevel Or SecondLevel Or ThirdLevel.
        ''' </summary>
        Public Overrides Sub SetBehavior(ByRef GroupOption As GroupByOptions)

            Select Case GroupOption
                Case GroupByOptions.AdminUnitFirstLevel
                    GroupOption = CType(GroupByOptions.AdminUnitFirstLevel, GroupByOptions)
                Case GroupByOptions.AdminUnitSecondLevel
                    GroupOption = CType(GroupByOptions.AdminUnitFirstLevel Or GroupByOptions.AdminUnitSecondLevel, GroupByOptions)
                Case GroupByOptions.AdminUnitThirdLevel
                    GroupOption = CType(GroupByOptions.AdminUnitFirstLevel Or GroupByOptions.AdminUnitSecondLevel Or GroupByOptions.AdminUnitThirdLevel, GroupByOptions)
                Case GroupByOptions.AdminUnitLastLevel
                    GroupOption = CType(GroupByOptions.AdminUnitFirstLevel Or GroupByOptions.AdminUnitSecondLevel Or GroupByOptions.AdminUnitThirdLevel Or GroupByOptions.AdminUnitLastLevel, GroupByOptions)
                Case GroupByOptions.Employee
                    GroupOption = CType(GroupByOptions.Employee, GroupByOptions)
                ' An already combined value matches no Case and lands here, so calling this twice
                ' changes the result. The value becomes the first three levels when
                ' ReportComeFromCustom is set, and otherwise zero.
                Case Else
                    If ReportComeFromCustom Then
                        GroupOption = CType(GroupByOptions.AdminUnitFirstLevel Or GroupByOptions.AdminUnitSecondLevel Or GroupByOptions.AdminUnitThirdLevel, GroupByOptions)
                    Else
                        GroupOption = CType(0, GroupByOptions)
                    End If

            End Select

        End Sub

    End Class

End Namespace
