' Bayan copy of the Daltedex report file Daltedex/Business/Reports/ReportView.vb (the sibling line's report base), in the Bayan types.
Option Strict Off
Imports Raldano.Bayan.Entities
Imports Raldano.Bayan.Business.TR
Imports Raldano.Bayan.Business.ST
Imports Raldano.Bayan.Business.PR
Imports Raldano.Bayan.Business.HR
Imports Raldano.Bayan.Business.TK
Imports Raldano.Bayan.Entities.Extensions
Imports Raldano.Bayan.Reports
Imports System.Linq.Expressions

Namespace Bayan.Business.Reports
    ''' <summary>
    ''' Three Stimulsoft cross-tab setup classes each override SetCorssTabComponents to adjust a
    ''' loaded report before it renders. The vacation-sheet class fills the summary cells from a
    ''' list of summary field entries and styles the columns and column totals. When page break is
    ''' on, it also rebinds the first summary and the two row headers to VacationSheetView and
    ''' rearranges the container bands according to the grouping option, which SetBehavior first
    ''' turns into a combined flag value. The hide-zeros class runs its base setup and then, for
    ''' four other-currency salary reports, sets the cross-tab's empty cell text to zero in the
    ''' currency format. The vacation-summary class runs its base setup and then enables a sixth row
    ''' dimension for vacation types.
    ''' </summary>
    Public Class VacationSheetPageBreakCrossTab
        Inherits CrossTabReportProcessingMethod
        Private FilterCriteiraObj As FilterCriteira
        ''' <summary>
        ''' Set once at construction; when False, SetCorssTabComponents stops after the summary,
        ''' column and total setup and leaves the row headers and bands as the template has them.
        ''' </summary>
        Private PageBreak As Boolean
        ''' <summary>
        ''' The summary list goes to the base class, and each entry is read by index: 0 is the field
        ''' name, 1 the summary type, 2 a kind code and 3 a format string or the name of a format
        ''' field.
        ''' </summary>
        Public Sub New(ByRef CorssTabSummaryFieldValuesParameter As List(Of String()), ByVal _PageBreak As Boolean)
            MyBase.New(CorssTabSummaryFieldValuesParameter)
            PageBreak = _PageBreak
        End Sub
        ''' <summary>
        ''' SetComponents and SetBehavior must run first, because everything below reads
        ''' GroupByOption in the form SetBehavior leaves it.
        ''' </summary>
        Public Overrides Sub SetCorssTabComponents()
            Dim k As Integer
            SetComponents()
            ' GroupByOption is passed ByRef, so after this call it holds the combined flag value
            ' that the If chain near the end compares against; for example AdminUnitSecondLevel
            ' becomes AdminUnitFirstLevel Or AdminUnitSecondLevel.
            SetBehavior(GroupByOption)

            Report.GetComponentByName(CorssTabID & "_LeftTitle").Enabled = False
            Report.GetComponentByName(CorssTabID & "_RightTitle").Enabled = False

            ' Summary components are named _Sum1, _Sum2 and so on, so entry i configures
            ' _Sum(i+1); for example the third entry sets up the _Sum3 component.
            For i = 0 To CorssTabSummaryFieldValues.Count - 1
                Dim Summary As Stimulsoft.Report.CrossTab.StiCrossSummary = Report.GetComponentByName(CorssTabID & "_Sum" & (i + 1).ToString)
                ' Kind 3 keeps the template's summary type and expression, but its cell is still
                ' styled and centred below.
                If CInt(CorssTabSummaryFieldValues(i)(2)) <> 3 Then
                    Summary.Summary = CorssTabSummaryFieldValues(i)(1)
                    Dim Expression As String = DataSetNames.Item(0) & "." & CorssTabSummaryFieldValues(i)(0)
                    ' Kind 1 uses entry 3 as a literal custom format string, while any other kind
                    ' treats entry 3 as a field of the same data set and formats at render time;
                    ' with data set View, field Amount and format field Fmt, the value becomes
                    ' {Format(View.Fmt,View.Amount)}.
                    If CInt(CorssTabSummaryFieldValues(i)(2)) = 1 Then
                        Dim CurrentFormet As String = CorssTabSummaryFieldValues(i)(3)
                        Summary.TextFormat = New Stimulsoft.Report.Components.TextFormats.StiCustomFormatService(CurrentFormet)
                        Summary.Value.Value = "{" & Expression & "}"
                    Else
                        Dim CurrentFormet As String = DataSetNames.Item(0) & "." & CorssTabSummaryFieldValues(i)(3)
                        Summary.TextFormat = New Stimulsoft.Report.Components.TextFormats.StiGeneralFormatService()
                        Summary.Value.Value = "{Format(" & CurrentFormet & "," & Expression & ")}"
                    End If
                End If
                ApplyStyle(Summary, CellSize.CellTypeEnum.Data, 0)

                Summary.VertAlignment = Stimulsoft.Base.Drawing.StiVertAlignment.Center

            Next
            ' Columns and column totals are found by numbered name until a lookup returns Nothing,
            ' so only the run of consecutively numbered components starting at 1 is styled, and a
            ' gap in the numbering ends the walk.
            If LoadStyles Then

                k = 0
                Dim Column As Stimulsoft.Report.CrossTab.StiCrossColumn = Report.GetComponents(CorssTabID & "_Column" & (k + 1).ToString)
                Do While Not Column Is Nothing
                    ApplyStyle(Column, CellSize.CellTypeEnum.Header, 0)
                    Column.VertAlignment = Stimulsoft.Base.Drawing.StiVertAlignment.Center
                    k = k + 1
                    Column = Report.GetComponents(CorssTabID & "_Column" & (k + 1).ToString)
                Loop


                k = 0
                Dim Total As Stimulsoft.Report.CrossTab.StiCrossColumnTotal = Report.GetComponents(CorssTabID & "_ColTotal" & (k + 1).ToString)
                Do While Not Total Is Nothing
                    ApplyStyle(Total, CellSize.CellTypeEnum.Total, 0)
                    Total.VertAlignment = Stimulsoft.Base.Drawing.StiVertAlignment.Center
                    k = k + 1
                    Total = Report.GetComponents(CorssTabID & "_ColTotal" & (k + 1).ToString)
                Loop

            End If

            Dim CrossReportPage As New Stimulsoft.Report.Components.StiPage
            Dim CrossTab As Stimulsoft.Report.CrossTab.StiCrossTab = Report.GetComponents(CorssTabID)
            ' With page break on, the cross-tab is laid out as an employee sheet: the first
            ' summary shows the transaction type, and the two row dimensions are bound to employee
            ' number and employee name.
            If PageBreak Then

                Dim sum1 As Stimulsoft.Report.CrossTab.StiCrossSummary = Report.GetComponents(CorssTabID & "_Sum1")
                If sum1 IsNot Nothing Then
                    sum1.Value.Value = "{VacationSheetView.TransactionType}"
                    sum1.Summary = 0
                    sum1.TextFormat = New Stimulsoft.Report.Components.TextFormats.StiGeneralFormatService()
                    sum1.HideZeros = False
                    sum1.SummaryValues = 0
                    sum1.VertAlignment = Stimulsoft.Base.Drawing.StiVertAlignment.Center
                End If

                ' Row1 holds the employee number and Row2 the name, so the number column comes
                ' first; both titles are looked up in the Lexicon by key.
                Dim Title2 As Stimulsoft.Report.Components.StiText = Report.GetComponents(CorssTabID & "_Row1_Title")
                Title2.Text.Value = Lexicon.GetLexiconText("EmployeeNumberReport")
                ApplyStyle(Title2, CellSize.CellTypeEnum.Header, 0)
                Title2.VertAlignment = Stimulsoft.Base.Drawing.StiVertAlignment.Center

                Dim header2 As Stimulsoft.Report.CrossTab.StiCrossRow = Report.GetComponents(CorssTabID & "_Row1")
                header2.Value.Value = "{VacationSheetView.EmployeeNumber}"
                header2.DisplayValue.Value = "{VacationSheetView.EmployeeNumber}"
                ApplyStyle(header2, CellSize.CellTypeEnum.Data, 0)
                header2.VertAlignment = Stimulsoft.Base.Drawing.StiVertAlignment.Center

                Dim Title1 As Stimulsoft.Report.Components.StiText = Report.GetComponents(CorssTabID & "_Row2_Title")
                Title1.Text.Value = Lexicon.GetLexiconText("EmployeeNameReport")
                ApplyStyle(Title1, CellSize.CellTypeEnum.Header, 0)
                Title1.VertAlignment = Stimulsoft.Base.Drawing.StiVertAlignment.Center

                Dim Header1 As Stimulsoft.Report.CrossTab.StiCrossRow = Report.GetComponents(CorssTabID & "_Row2")
                Header1.Value.Value = "{VacationSheetView.EmployeeName}"
                Header1.DisplayValue.Value = "{VacationSheetView.EmployeeName}"
                ApplyStyle(Header1, CellSize.CellTypeEnum.Data, 0)
                Header1.VertAlignment = Stimulsoft.Base.Drawing.StiVertAlignment.Center



                Dim MainPage As Stimulsoft.Report.Components.StiPage = Report.Pages(0)
                ' The bands inside CrossContainer1 form a master-detail chain, and each branch
                ' removes the headers and data bands it does not need, then rebinds Data3 so it
                ' repeats the cross-tab at the chosen level.
                Dim Container As Stimulsoft.Report.Components.StiPanel = Report.GetComponents("CrossContainer1")
                ' With employee grouping, every band except Data3 is removed and Data3 is unbound
                ' with no page break after it, so the cross-tab prints once with no relation
                ' linking it to an admin unit.
                If GroupByOption = GroupByOptions.Employee Then
                    Container.Components.Remove(Report.GetComponents("Header1"))
                    Container.Components.Remove(Report.GetComponents("Header2"))
                    Container.Components.Remove(Report.GetComponents("Header3"))
                    Container.Components.Remove(Report.GetComponents("Data1"))
                    Container.Components.Remove(Report.GetComponents("Data2"))

                    Dim DataBand3 As Stimulsoft.Report.Components.StiDataBand = Report.GetComponents("Data3")
                    DataBand3.NewPageAfter = False
                    DataBand3.DataSourceName = Nothing
                    DataBand3.DataRelationName = Nothing
                    DataBand3.MasterComponent = Nothing
                    CrossTab.DataRelationName = Nothing
                    'Level1AdminUnitView
                ElseIf GroupByOption = GroupByOptions.AdminUnitFirstLevel Then
                    Container.Components.Remove(Report.GetComponents("Header1"))
                    Container.Components.Remove(Report.GetComponents("Header2"))
                    Container.Components.Remove(Report.GetComponents("Data1"))
                    Container.Components.Remove(Report.GetComponents("Data2"))

                    Dim DataBand3 As Stimulsoft.Report.Components.StiDataBand = Report.GetComponents("Data3")
                    DataBand3.NewPageAfter = True
                    DataBand3.DataSourceName = "Level1AdminUnitView"
                    DataBand3.DataRelationName = Nothing
                    DataBand3.MasterComponent = Nothing
                    CrossTab.DataRelationName = "VLevel1Relation"
                ElseIf GroupByOption = (GroupByOptions.AdminUnitFirstLevel Or GroupByOptions.AdminUnitSecondLevel) Then
                    'Level2AdminUnitView
                    Container.Components.Remove(Report.GetComponents("Header1"))
                    Container.Components.Remove(Report.GetComponents("Data1"))
                    ' With two levels, Header2 and Data2 stay in the container: Data2 walks
                    ' Level1AdminUnitView as the master, Data3 walks Level2AdminUnitView as its
                    ' detail through Level2Relation, and the cross-tab joins through
                    ' VLevel2Relation.
                    Dim DataBand3 As Stimulsoft.Report.Components.StiDataBand = Report.GetComponents("Data3")
                    DataBand3.NewPageAfter = True
                    DataBand3.DataSourceName = "Level2AdminUnitView"
                    DataBand3.DataRelationName = "Level2Relation"
                    DataBand3.MasterComponent = Report.GetComponents("Data2")
                    CrossTab.DataRelationName = "VLevel2Relation"


                    ' Clearing Data2's relation and master makes it the top of the chain, so each
                    ' first-level unit leads its second-level pages.
                    Dim DataBand2 As Stimulsoft.Report.Components.StiDataBand = Report.GetComponents("Data2")
                    DataBand2.DataSourceName = "Level1AdminUnitView"
                    DataBand2.DataRelationName = Nothing
                    DataBand2.MasterComponent = Nothing
                ElseIf GroupByOption = (GroupByOptions.AdminUnitFirstLevel Or GroupByOptions.AdminUnitSecondLevel Or GroupByOptions.AdminUnitThirdLevel) Then

                End If
            Else
            End If

        End Sub
        ''' <summary>
        ''' Turns one chosen level into that level plus every level above it; for example
        ''' AdminUnitThirdLevel becomes FirstLevel Or SecondLevel Or ThirdLevel, and Employee is
        ''' kept as it is. Any value that matches none of the five cases becomes the first three
        ''' levels when ReportComeFromCustom is set, and 0 otherwise.
        ''' </summary>
        Public Overrides Sub SetBehavior(ByRef GroupOption As GroupByOptions)
            Select Case GroupOption
                Case GroupByOptions.AdminUnitFirstLevel
                    GroupOption = GroupByOptions.AdminUnitFirstLevel
                Case GroupByOptions.AdminUnitSecondLevel
                    GroupOption = (GroupByOptions.AdminUnitFirstLevel Or GroupByOptions.AdminUnitSecondLevel)
                Case GroupByOptions.AdminUnitThirdLevel
                    GroupOption = (GroupByOptions.AdminUnitFirstLevel Or GroupByOptions.AdminUnitSecondLevel Or GroupByOptions.AdminUnitThirdLevel)
                Case GroupByOptions.AdminUnitLastLevel
                    GroupOption = (GroupByOptions.AdminUnitFirstLevel Or GroupByOptions.AdminUnitSecondLevel Or GroupByOptions.AdminUnitThirdLevel Or GroupByOptions.AdminUnitLastLevel)
                Case GroupByOptions.Employee
                    GroupOption = GroupByOptions.Employee
                Case Else
                    If ReportComeFromCustom Then
                        GroupOption = GroupByOptions.AdminUnitFirstLevel Or GroupByOptions.AdminUnitSecondLevel Or GroupByOptions.AdminUnitThirdLevel
                    Else
                        GroupOption = 0
                    End If
            End Select
        End Sub
    End Class
    ''' <summary>
    ''' Keeps the inherited currency cross-tab layout and only changes how empty cells read for the
    ''' reports listed below.
    ''' </summary>
    Public Class HideZerosProcessingMethod
        Inherits CurrencyAndThreeLevelAndEmployeeCrossTab
        Private CurrencyFormat As String
        Private ReportName As ReportEnum
        Public Sub New(ByRef CorssTabSummaryFieldValuesParameter As List(Of String()), ShowTotalInDetailParameter As Boolean, ByVal _CurrencyFormat As String, ByVal _ReportName As ReportEnum)
            MyBase.New(CorssTabSummaryFieldValuesParameter, ShowTotalInDetailParameter)
            CurrencyFormat = _CurrencyFormat
            ReportName = _ReportName
        End Sub
        Public Overrides Sub SetCorssTabComponents()
            MyBase.SetCorssTabComponents()
            ' Only these four report names are changed; for every other report the base setup
            ' stays as it is.
            If ReportName = ReportEnum.SalaryDetailByAdminUnitAndEmployeeOtherCurrency Or ReportName = ReportEnum.SalaryDetailByAdminUnitAndEmployeeOtherCurrencyByAdminUnitLastLevelCode Or ReportName = ReportEnum.SalaryDetailStep1ReportEGYOtherCurrency Or ReportName = ReportEnum.SalaryDetailStep1ReportEGYOtherCurrencyByLastLevelCode Then
                Dim Cross_Tab1 As Stimulsoft.Report.CrossTab.StiCrossTab = Report.GetComponentByName("Cross_Tab1")
                If Not Cross_Tab1 Is Nothing Then
                    Dim Cross_Tab1_Sum1 As Stimulsoft.Report.CrossTab.StiCrossSummary = Report.GetComponentByName("Cross_Tab1_Sum1")
                    ' The empty value is set only when the first summary component exists, even
                    ' though the value is stored on the cross-tab itself.
                    If Not Cross_Tab1_Sum1 Is Nothing Then
                        Dim ZeroValue As Decimal = 0
                        ' Formatting a Decimal zero with the currency format gives the text shown
                        ' in empty cells; with format N2 this is 0.00 in a culture whose decimal
                        ' separator is a period.
                        Dim ZeroDisplayValue As String = ZeroValue.ToString(CurrencyFormat)
                        Cross_Tab1.EmptyValue = ZeroDisplayValue

                    End If
                End If
            End If


        End Sub

    End Class
    ''' <summary>
    ''' Adds a sixth row dimension to the three-level and employee cross-tab, so amounts are split
    ''' by vacation type with a total for each type.
    ''' </summary>
    Public Class ThreeLevelAndEmployeeAndVacationSummarizedCrossTab
        Inherits ThreeLevelAndEmployeeCrossTab


        Public Sub New(ByRef CorssTabSummaryFieldValuesParameter As List(Of String()), ShowTotalInDetailParameter As Boolean)
            MyBase.New(CorssTabSummaryFieldValuesParameter, ShowTotalInDetailParameter)
            ShowTotalInDetail = ShowTotalInDetailParameter

        End Sub
        Public Overrides Sub SetCorssTabComponents()
            MyBase.SetCorssTabComponents()
            Dim VacationTitle As Stimulsoft.Report.CrossTab.StiCrossTitle = New Stimulsoft.Report.CrossTab.StiCrossTitle()
            Dim VacationRow As Stimulsoft.Report.CrossTab.StiCrossRow = New Stimulsoft.Report.CrossTab.StiCrossRow()
            Dim VacationTotal As Stimulsoft.Report.CrossTab.StiCrossTotal = New Stimulsoft.Report.CrossTab.StiCrossTotal()
            ' Row6, its title and its total are changed only if the template has them; otherwise
            ' the layout stays as the base class built it.
            VacationTitle = Report.GetComponents("Cross_Tab1_Row6_Title")
            If Not VacationTitle Is Nothing Then
                VacationTitle.Enabled = True
                VacationTitle.Text.Value = ("Vac")
                If LoadStyles Then
                    ApplyStyle(VacationTitle, CellSize.CellTypeEnum.Header, 0)
                End If
            End If
            VacationRow = Report.GetComponents("Cross_Tab1_Row6")
            If Not VacationRow Is Nothing Then
                VacationRow.Enabled = True
                ' Rows are grouped by the vacation type code but display the type name, so two
                ' types that share a name stay in separate rows.
                VacationRow.Value.Value = "{SummaryEOMVacationCostByMonthView.VacationTypeCode}"
                VacationRow.DisplayValue.Value = "{SummaryEOMVacationCostByMonthView.VacationTypeName}"
                VacationRow.ShowTotal = True
                If LoadStyles Then
                    ApplyStyle(VacationRow, CellSize.CellTypeEnum.Data, 0)
                    ' The total component is looked up only when styles load, because styling is
                    ' the only change made to it here.
                    VacationTotal = Report.GetComponents("Cross_Tab1_RowTotal6")
                    If Not VacationTotal Is Nothing Then
                        ApplyStyle(VacationTotal, CellSize.CellTypeEnum.Total, 0)
                        VacationTotal.VertAlignment = Stimulsoft.Base.Drawing.StiVertAlignment.Center
                    End If
                End If
            End If
        End Sub
    End Class
End Namespace
