' Builds a report, filtered for HR, of the vacation days employees took between two dates. The
' register methods fill FilterCriteiraObj with date, grouping, multi-selection, option, print and
' sort choices. getDatasource refuses to run until ValidFilters passes, then returns one data set.
' GetProcessMethod turns that data into a cross-tab that sums VacationDays over three admin-unit
' levels and the employee.
Imports Raldano.Daltedex.Base
Imports Raldano.Daltedex.Entities
Imports Raldano.Daltedex.Reports

Namespace Daltedex.Business.Reports
    Partial Public Class TotalTakenVacationsReport
        Inherits DaltedexReportBase

        ''' <summary>
        ''' Row shape keyed by cluster, property, employee and vacation type, with separate nullable
        ''' day counts for regular vacations and for termination-balance vacations, plus a flag kept
        ''' as a string.
        ''' </summary>
        Private Class EmployeeVacationsView
            Public Property ClusterCode As String
            Public Property PropertyCode As String
            Public Property EmployeeNumber As String
            Public Property VacationTypeCode As String
            Public Property AdjucmentFlag As String
            Public Property VacationDaysForRegularVacations As Nullable(Of Decimal)
            Public Property VacationDaysForTerminationBalancVacations As Nullable(Of Decimal)
        End Class

        Public Overrides ReadOnly Property GetStyle As ReportStyle
            Get
                Return Global.Raldano.Daltedex.Reports.ReportStyle.Style2
            End Get
        End Property

        Public Overrides ReadOnly Property FilterMode As FilterModeEnum
            Get
                Return FilterModeEnum.HR
            End Get
        End Property

        Public Overrides Function getDatasource() As List(Of IEnumerable)
            ' Validation runs before any data is fetched, so missing criteria raise
            ' ReportException instead of running a query with partial filters.
            If Not ValidFilters Then Throw New Entities.Extensions.ReportException
            ' The result holds exactly one data set, so consumers find the taken-vacations rows at
            ' index 0.
            Dim ReportList As New List(Of IEnumerable)
            Dim TotalTakenVacations As List(Of ReportViews.TotalTakenVacationsView) = GetTotalTakenVacationDS()
            ReportList.Add(TotalTakenVacations)
            Return ReportList
        End Function

        Public Overrides ReadOnly Property ValidFilters As Boolean
            Get
                ' All five values are required: non-empty ClusterCode, PropertyCode and SessionID,
                ' plus both dates. For example, with FromDate set but ToDate Nothing, the Not
                ' ToDate.HasValue test makes this return False and getDatasource throws.
                If String.IsNullOrEmpty(ClusterCode) OrElse String.IsNullOrEmpty(PropertyCode) OrElse String.IsNullOrEmpty(SessionID) OrElse Not FromDate.HasValue OrElse Not ToDate.HasValue Then
                    Return False
                End If
                Return True
            End Get
        End Property

        Public Sub New(ByVal ConnectionString As String, ByVal Source As SourceEnum)
            MyBase.New(ConnectionString, Source)
        End Sub

        Public Overrides ReadOnly Property LoadMasterPage As Boolean
            Get
                Return True
            End Get
        End Property

        Public Overrides Function LoadReport() As Byte()
            ' Uses the same TotalTakenVacations enum value as the main title, so the loaded layout
            ' and the title describe the same report.
            Return Global.Raldano.Daltedex.Reports.Functions.GetReprot(Global.Raldano.Daltedex.Reports.ReportEnum.TotalTakenVacations)
        End Function

        Public Overrides ReadOnly Property LoadStyles As Boolean
            Get
                Return True
            End Get
        End Property

        Public Overrides Function GetProcessMethod() As BaseProcessingMethod
            Dim SummaryFieldList As New List(Of String())
            ' Each summary entry is a string array: the summed field name, two numeric settings
            ' converted to text, and the number format expression used to display the total.
            SummaryFieldList.Add({"VacationDays", (1).ToString(), (1).ToString(), Helper.GetStringFormatExpression(Helper.StringFormatEnum.NumberFormat, Nothing)})
            ' The cross-tab levels line up with the four group options registered in
            ' RegisterGroupingOptions, and the VacationDays summary is totalled at those levels.
            Return New ThreeLevelAndEmployeeCrossTab(SummaryFieldList, True)
        End Function

        Public Overrides ReadOnly Property ReportMainTitle As String
            Get
                Return CStr(GetReportMainTitle(Global.Raldano.Daltedex.Reports.ReportEnum.TotalTakenVacations, MainTitleDetailPartEnum.FromToDate))
            End Get
        End Property

        Public Overrides ReadOnly Property ReportSubTitle1 As String
            Get
                Return GetSubTitle(SubTitle1Enum.EmployeeTypes)
            End Get
        End Property

        Public Overrides ReadOnly Property ReportSubTitle2 As String
            Get
                Return GetSubTitle(SubTitle2Enum.DocumentStatus)
            End Get
        End Property

        Public Overrides Sub RegisterDateOptions()
            ' All three date selections are enabled and accept dates outside the period, so the
            ' user can pick from- and to-dates that do not fit a single period.
            FilterCriteiraObj.DateSelectionList.Add(New FilterSelection(Of DateSelectionEnum)(DateSelectionEnum.BeginsEnds, Nothing, New ReportAttributes With {.AcceptDateOutsidePeriod = True, .Enable = True}))
            FilterCriteiraObj.DateSelectionList.Add(New FilterSelection(Of DateSelectionEnum)(DateSelectionEnum.VacationType, Nothing, New ReportAttributes With {.AcceptDateOutsidePeriod = True, .Enable = True}))
            FilterCriteiraObj.DateSelectionList.Add(New FilterSelection(Of DateSelectionEnum)(DateSelectionEnum.WithoutVacationType, Nothing, New ReportAttributes With {.AcceptDateOutsidePeriod = True, .Enable = True}))
        End Sub

        Public Overrides Sub RegisterGroupingOptions()
            ' The options are flag values combined with Or, so this single call registers the
            ' three admin-unit levels and the employee level together.
            RegisterGroupOptions(FilterCriteiraObj,
                                 GroupByOptions.AdminUnitFirstLevel Or
                                 GroupByOptions.AdminUnitSecondLevel Or
                                 GroupByOptions.AdminUnitThirdLevel Or GroupByOptions.Employee)
        End Sub

        Public Overrides Sub RegisterMultiSelectionOptions()
            ' The Or-combined flags register five selection lists at once: employees, employee
            ' types, admin units, occupations and vacation types.
            Helper.RegisterMultiSelectionOptions(FilterCriteiraObj, MultiSelectionArrays.Employees Or MultiSelectionArrays.EmployeeTypes Or MultiSelectionArrays.AdminUnits Or
                                                                    MultiSelectionArrays.Occupations Or MultiSelectionArrays.VacationTypes)
        End Sub

        Public Overrides Sub RegisterOptions()
            Helper.AddToFilterCriteiraObj(FilterCriteiraObj, OptionsEnum.PageBreak)
            Helper.AddToFilterCriteiraObj(FilterCriteiraObj, OptionsEnum.HijriDates)
        End Sub

        Public Overrides Sub RegisterOtherOptions()
            ' The generic argument ReportType sets which enum supplies the report-view choices
            ' offered to the user.
            Helper.AddOtherOptionsToFilterCriteiraObj(Of ReportType)(FilterCriteiraObj, OtherOptionsEnum.ReportView)
            ' The employee status option is added by the base class after the report-view option.
            AddEmployeeStatusOption()
        End Sub

        Public Overrides Sub RegisterPrintOptions()
            Helper.RegisterDefaultPrintOptions(FilterCriteiraObj)
        End Sub

        Public Overrides Sub RegisterSortGroupOptions()
            Helper.RegisterDefaultSortGroupOptions(FilterCriteiraObj)
        End Sub

        Public Overrides Sub RegisterSortingOptions()
            ' Employee number is registered first and employee name second as the sort choices.
            Helper.AddToFilterCriteiraObj(FilterCriteiraObj, ReportSortingOption.EmployeeNumber)
            Helper.AddToFilterCriteiraObj(FilterCriteiraObj, ReportSortingOption.EmployeeName)
        End Sub

    End Class
End Namespace
