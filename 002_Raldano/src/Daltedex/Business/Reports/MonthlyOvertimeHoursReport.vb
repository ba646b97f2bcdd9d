' Builds the monthly overtime hours report by overriding the hooks of DaltedexReportBase. The
' Register methods fill FilterCriteiraObj with the date, grouping, selection, option, sorting and
' print choices the user can make. RegisterVariables then reads the chosen values back into
' ReportVariables for the layout. getDatasource checks ValidFilters before calling
' GetMonthlyOvertimeHoursDS. GetProcessMethod sets up the panel mapping and cell sizes that lay
' out the rows.
Imports Raldano.Daltedex.Entities
Imports System.Collections
Imports Raldano.Daltedex.Business.Reports.TKReportsHelper
Imports Raldano.Daltedex.Entities.Extensions
Imports Raldano.Daltedex.Business.Reports.ReportViews
Imports Raldano.Daltedex.Reports

Namespace Daltedex.Business.Reports
    Partial Public Class MonthlyOvertimeHoursReport : Inherits DaltedexReportBase

        Public Overrides ReadOnly Property FilterMode As FilterModeEnum
            Get
                Return FilterModeEnum.TK
            End Get
        End Property

        ''' <summary>
        ''' Returns a list holding one entry, the overtime dataset. If the filters are incomplete it
        ''' throws ReportException before any data is fetched.
        ''' </summary>
        Public Overrides Function getDatasource() As System.Collections.Generic.List(Of IEnumerable)

            If Not Me.ValidFilters Then
                Throw New ReportException
            End If

            Dim list As New List(Of System.Collections.IEnumerable)

            Dim ovt = GetMonthlyOvertimeHoursDS()
            list.Add(ovt)
            Return (list)

        End Function

        Public Overrides ReadOnly Property ValidFilters() As Boolean
            Get
                ' All five values are required. An empty or null cluster, property or session
                ' code, or a missing from or to date, makes the filters invalid. Only presence is
                ' checked; the order of the two dates is not compared.
                If String.IsNullOrEmpty(Me.ClusterCode) OrElse _
                  String.IsNullOrEmpty(Me.PropertyCode) OrElse _
                  String.IsNullOrEmpty(Me.SessionID) OrElse _
                  Me.FromDate Is Nothing OrElse _
                  Me.ToDate Is Nothing Then

                    Return False
                Else
                    Return True
                End If

            End Get
        End Property

        Public Sub New(ConnectionString As String, Source As SourceEnum)
            MyBase.New(ConnectionString, Source)

        End Sub


        Public Overrides ReadOnly Property LoadMasterPage As Boolean
            Get
                Return True
            End Get
        End Property

        Public Overrides Function LoadReport() As Byte()
            ' Fetches the stored layout for this report's enum value as raw bytes.
            Return Raldano.Daltedex.Reports.Functions.GetReprot(ReportEnum.MonthlyOvertimeHoursReport)
        End Function

        Public Overrides ReadOnly Property LoadStyles As Boolean
            Get
                Return True
            End Get
        End Property

        Public Overrides Function GetProcessMethod() As BaseProcessingMethod
            ' Each control role is keyed to a list of panel names, with one panel per role here.
            ' No entry is made for summarized data rows.
            Dim Mapping As New Dictionary(Of ReportControlType, List(Of String))
            Mapping.Add(ReportControlType.DetailedHeader, New List(Of String))
            Mapping.Add(ReportControlType.SummarizedHeader, New List(Of String))
            Mapping.Add(ReportControlType.DetailedData, New List(Of String))

            Mapping(ReportControlType.DetailedHeader).Add("DetailHeaderPanel")
            Mapping(ReportControlType.DetailedData).Add("DetailDataBandPanel")
            Mapping(ReportControlType.SummarizedHeader).Add("SummarizedHeaderPanel")
            Dim CellSizeObject As CellSize
            Dim M As New ThreeLevelAndOccupationGroupingAndEmployeeSortingReportProcessingMethod(Mapping)
            ' Starts from the default cell sizes of the current style and overrides only
            ' DataHeight, so data rows get a height of 1.
            CellSizeObject = CellSize.GetDefualt(Me.GetStyle)
            CellSizeObject.DataHeight = 1

            M.CellSizeObject = CellSizeObject
            M.DataCellList.Add(New TKDateDataCell)
            Return M

        End Function

        Public Overrides Sub RegisterDateOptions()
            ' Offers three date modes: period, start and end, and single date. Each is enabled and
            ' accepts dates outside the period.
            FilterCriteiraObj.DateSelectionList.Add(New FilterSelection(Of DateSelectionEnum)(DateSelectionEnum.PeriodDates, Nothing, New ReportAttributes With {.AcceptDateOutsidePeriod = True, .Enable = True}))
            FilterCriteiraObj.DateSelectionList.Add(New FilterSelection(Of DateSelectionEnum)(DateSelectionEnum.StartEndDates, Nothing, New ReportAttributes With {.AcceptDateOutsidePeriod = True, .Enable = True}))

            FilterCriteiraObj.DateSelectionList.Add(New FilterSelection(Of DateSelectionEnum)(DateSelectionEnum.SingleDate, Nothing, New ReportAttributes With {.AcceptDateOutsidePeriod = True, .Enable = True}))

        End Sub

        Public Overrides Sub RegisterGroupingOptions()
            ' The grouping choices are joined as bit flags with Or, so all three admin unit levels
            ' and employee grouping are offered in one call.
            Me.RegisterGroupOptions(Me.FilterCriteiraObj, GroupByOptions.AdminUnitFirstLevel Or GroupByOptions.AdminUnitSecondLevel Or GroupByOptions.AdminUnitThirdLevel Or GroupByOptions.Employee)
        End Sub

        Public Overrides Sub RegisterMultiSelectionOptions()
            Helper.RegisterMultiSelectionOptions(FilterCriteiraObj, MultiSelectionArrays.Employees Or MultiSelectionArrays.EmployeeTypes)
        End Sub

        Public Overrides Sub RegisterOptions()
            RegisterDefualtOptions(FilterCriteiraObj)
            ' These two options are added on top of the defaults. RegisterVariables later reads
            ' the repeat employee option back.
            AddToFilterCriteiraObj(FilterCriteiraObj, OptionsEnum.HijriDates)
            AddToFilterCriteiraObj(FilterCriteiraObj, OptionsEnum.RepeatEmployeeInAllRecords)

        End Sub

        ''' <summary>
        ''' Registers the report view choice typed by ReportType, which drives the Summarized and
        ''' Detailed variables below, and adds the employee status option.
        ''' </summary>
        Public Overrides Sub RegisterOtherOptions()
            ' Report View
            AddOtherOptionsToFilterCriteiraObj(Of ReportType)(FilterCriteiraObj, OtherOptionsEnum.ReportView)
            Me.AddEmployeeStatusOption()
        End Sub


        Public Overrides Sub RegisterPrintOptions()
            'PrintOptions
            RegisterDefaultPrintOptions(FilterCriteiraObj)

        End Sub

        Public Overrides Sub RegisterSortGroupOptions()

            RegisterDefaultSortGroupOptions(FilterCriteiraObj)
        End Sub

        Public Overrides Sub RegisterSortingOptions()
            AddToFilterCriteiraObj(FilterCriteiraObj, ReportSortingOption.EmployeeNumber)
            AddToFilterCriteiraObj(FilterCriteiraObj, ReportSortingOption.EmployeeName)

        End Sub

        Public Overrides ReadOnly Property ReportMainTitle As String
            Get
                ' The main title carries the from and to dates.
                Return GetReportMainTitle(ReportEnum.MonthlyOvertimeHoursReport, MainTitleDetailPartEnum.FromToDate)
            End Get
        End Property

        Public Overrides ReadOnly Property ReportSubTitle1 As String
            Get
                Return GetSubTitle(SubTitle1Enum.EmployeeTypes)
            End Get
        End Property

        Public Overrides Sub RegisterVariables()
            ' SortByCode is True only when employee number sorting is chosen. Choosing employee
            ' name gives False.
            ReportVariables.Add("SortByCode", CBool(FilterCriteiraObj.SortingSelectionOption.Value = ReportSortingOption.EmployeeNumber))
            ReportVariables.Add("RepeatEmployeesInAllRecord", Helper.IsOptionSelected(FilterCriteiraObj, OptionsEnum.RepeatEmployeeInAllRecords))

            ' The two = comparisons bind tighter than And, and And evaluates both sides. The
            ' result is True only when the grouping value equals Employee and the view is
            ' Summarized. For example, Employee grouping with the Detailed view gives False.
            ReportVariables.Add("SummarizedAndGroupByEmployee", CBool(FilterCriteiraObj.GroupingSelectionOption.Value = GroupByOptions.Employee And Helper.GetReportView(FilterCriteiraObj) = Reports.ReportType.Summarized))
            ' DetailedReport is True only when the Detailed view is selected.
            ReportVariables.Add("DetailedReport", Helper.GetReportView(FilterCriteiraObj) = Reports.ReportType.Detailed)

        End Sub

    End Class
End Namespace
