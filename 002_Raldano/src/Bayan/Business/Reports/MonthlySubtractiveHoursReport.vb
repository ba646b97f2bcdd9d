' Sets up a timekeeping sheet report of subtractive hours for one pay month. The Register
' overrides add the date, grouping, multi-selection, sorting, print and other options to
' FilterCriteiraObj. getDatasource is the data entry point. It rejects invalid filters, then calls
' PopulateMonthlySubtractiveHours to fill the summarized and detail lists that it returns.
' GetProcessMethod binds named report panels to header and data roles, and RegisterVariables
' passes the shift-mode flag and the sort choice on to the report.
Imports Raldano.Bayan.Business.Reports.ReportViews
Imports Raldano.Bayan.Persistence
Imports Raldano.Bayan.Persistence.DBContext
Imports Raldano.Bayan.Reports
Imports Raldano.Bayan.Entities
Imports Raldano.Bayan.Business.HR
Imports System.Data.Entity
Imports Raldano.Bayan.Entities.Extensions

Namespace Bayan.Business.Reports

    Partial Public Class MonthlySubtractiveHoursReport
        Inherits BayanTKSheetReportBase

#Region "Fields"

        Private EmployeeStatus As List(Of String) = New List(Of String)
        ''' <summary>
        ''' Starts as an empty list, so the detail half of the data source is never Nothing even
        ''' when population adds no rows.
        ''' </summary>
        Private DetailQry As List(Of MonthlySubtractiveHoursDetailsView) = New List(Of MonthlySubtractiveHoursDetailsView)
        ''' <summary>
        ''' Also starts empty, for the same reason, and is returned ahead of DetailQry.
        ''' </summary>
        Private SummarizedQry As List(Of MonthlySubtractiveHoursView) = New List(Of MonthlySubtractiveHoursView)

#End Region

#Region "Overrides"
        Public Overrides ReadOnly Property FilterMode As FilterModeEnum
            Get
                Return FilterModeEnum.TK
            End Get
        End Property

        ''' <summary>
        ''' Only the detail view type is listed here, even though getDatasource also returns the
        ''' summarized list.
        ''' </summary>
        Public Overrides ReadOnly Property MainViews As List(Of String)
            Get
                Dim L As New List(Of String)
                L.Add(GetType(MonthlySubtractiveHoursDetailsView).Name)
                Return L
            End Get
        End Property

        ''' <summary>
        ''' The summarized list is always at index 0 and the detail list at index 1. Swapping the
        ''' two Add calls would change which list sits at each position.
        ''' </summary>
        Public Overrides Function getDatasource() As List(Of System.Collections.IEnumerable)
            ' Validation runs before PopulateMonthlySubtractiveHours, so no data is loaded when a
            ' code is empty or the pay month fails CheckPayMonth.
            If Not ValidFilters Then Throw New ReportException
            PopulateMonthlySubtractiveHours()
            Dim Result As New List(Of System.Collections.IEnumerable)
            Result.Add(SummarizedQry)
            Result.Add(DetailQry)
            Return Result
        End Function

        Public Overrides ReadOnly Property ValidFilters As Boolean
            Get
                ' Every check must pass. For example, an empty PropertyCode returns False even
                ' when the pay month is valid.
                If String.IsNullOrEmpty(ClusterCode) OrElse String.IsNullOrEmpty(PropertyCode) OrElse String.IsNullOrEmpty(SessionID) OrElse Not CheckPayMonth(PayMonth) Then Return False
                Return True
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

        Public Overrides Function LoadReport() As System.Byte()
            Return Raldano.Bayan.Reports.Functions.GetReprot(ReportEnum.MonthlySubtractiveHours)
        End Function

        Public Overrides ReadOnly Property LoadStyles As Boolean
            Get
                Return True
            End Get
        End Property

        ''' <summary>
        ''' Each of the three control roles maps to exactly one panel name. The summarized role gets
        ''' a header panel only, with no data panel.
        ''' </summary>
        Public Overrides Function GetProcessMethod() As BaseProcessingMethod
            Dim ControlDic As New Dictionary(Of ReportControlType, List(Of String))
            ControlDic(ReportControlType.DetailedHeader) = New List(Of String)
            ControlDic(ReportControlType.SummarizedHeader) = New List(Of String)
            ControlDic(ReportControlType.DetailedData) = New List(Of String)

            ControlDic(ReportControlType.DetailedHeader).Add("DetailHeaderPanel")
            ControlDic(ReportControlType.DetailedData).Add("DetailDataBandPanel")

            ControlDic(ReportControlType.SummarizedHeader).Add("SummarizedHeaderPanel")

            Dim R = New ThreeLevelAndOccupationGroupingAndEmployeeSortingReportProcessingMethod(ControlDic)
            ' Adds a date cell to the processing method's data cells, next to the grouping and
            ' employee sorting that the processing class performs.
            R.DataCellList.Add(New TKDateDataCell)
            Return R
        End Function

        Public Overrides Sub RegisterDateOptions()
            ' The pay month selection is enabled and accepts dates outside the current period.
            FilterCriteiraObj.DateSelectionList.Add(New FilterSelection(Of DateSelectionEnum)(DateSelectionEnum.PayMonth, Nothing, New ReportAttributes With {.AcceptDateOutsidePeriod = True, .Enable = True}))
        End Sub

        Public Overrides Sub RegisterGroupingOptions()
            ' The grouping options are combined as bit flags, so all three admin-unit levels,
            ' occupation and employee are offered together.
            Me.RegisterGroupOptions(FilterCriteiraObj, GroupByOptions.AdminUnitFirstLevel Or GroupByOptions.AdminUnitSecondLevel Or GroupByOptions.AdminUnitThirdLevel Or GroupByOptions.Occupation Or GroupByOptions.Employee)
        End Sub

        Public Overrides Sub RegisterMultiSelectionOptions()
            Helper.RegisterMultiSelectionOptions(FilterCriteiraObj, MultiSelectionArrays.Employees Or MultiSelectionArrays.EmployeeTypes)
        End Sub

        Public Overrides Sub RegisterOptions()
            Helper.RegisterDefualtOptions(FilterCriteiraObj)
            Helper.AddToFilterCriteiraObj(FilterCriteiraObj, OptionsEnum.HijriDates)
        End Sub

        Public Overrides Sub RegisterOtherOptions()
            Helper.AddOtherOptionsToFilterCriteiraObj(Of ReportType)(FilterCriteiraObj, OtherOptionsEnum.ReportView)
            ' Adds the employee status option after the report-view option.
            AddEmployeeStatusOption()

        End Sub

        Public Overrides Sub RegisterPrintOptions()
            Helper.RegisterDefaultPrintOptions(FilterCriteiraObj)
        End Sub

        Public Overrides Sub RegisterSortGroupOptions()
            Helper.RegisterDefaultSortGroupOptions(FilterCriteiraObj)
        End Sub

        Public Overrides Sub RegisterSortingOptions()
            Helper.AddToFilterCriteiraObj(FilterCriteiraObj, ReportSortingOption.EmployeeNumber)
            Helper.AddToFilterCriteiraObj(FilterCriteiraObj, ReportSortingOption.EmployeeName)
        End Sub

        Public Overrides ReadOnly Property ReportMainTitle As String
            Get

                Return GetReportMainTitle(ReportEnum.MonthlySubtractiveHours, MainTitleDetailPartEnum.PayMonth)
            End Get
        End Property

        Public Overrides ReadOnly Property ReportSubTitle1 As String
            Get
                Return GetSubTitle(SubTitle1Enum.EmployeeTypes)
            End Get
        End Property

        Public Overrides Sub RegisterVariables()
            ' SingleOrDefault returns Nothing when no attendance setup matches this cluster and
            ' property. It throws if more than one setup row matches.
            Dim ShiftModeCode = New AttendanceSetupPrst(DataContext).GetAll.Where(Function(SA) SA.ClusterCode = ClusterCode And SA.PropertyCode = PropertyCode).Select(Function(SA) SA.ShiftModeCode).SingleOrDefault
            ' A missing shift mode gives False. Otherwise the value is converted with CInt, so a
            ' shift mode of 1 gives True and 2 gives False.
            Dim IgnoreShiftBoundaries As Boolean = ShiftModeCode IsNot Nothing AndAlso CInt(ShiftModeCode) = 1
            ReportVariables.Add("IgnoreShiftBoundaries", IgnoreShiftBoundaries)
            ' Stores the chosen sort option as its string name rather than as the enum value.
            ReportVariables.Add("SortBy", Helper.GetSortByOption(FilterCriteiraObj).ToString)
        End Sub
#End Region

    End Class

End Namespace
