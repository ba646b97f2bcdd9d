' Builds the data for a monthly payroll management report, with one row per calculated employee
' and amounts converted through exchange rates. getDatasource first checks the required filters,
' then returns the detail rows together with summary totals. The detail rows are built once and
' cached in a field through MonthlyPayRollManagementsList. GetMonthlyPayRollManagementDS creates
' the pay month list before it reads that property, so the list exists before the first build. The
' remaining overrides register filter options, choose the layout processing method and supply the
' report titles.
Imports System.Collections.Generic
Imports Raldano.Daltedex.Business.Reports.ReportViews

Namespace Daltedex.Business.Reports
Partial Public Class MonthlyPayRollManagementReport
    Inherits DaltedexReportBase

#Region "Declarations"
    ''' <summary>
    ''' Cache of the built detail rows. It stays Nothing until MonthlyPayRollManagementsList is
    ''' first read; after that every read returns the same list without rebuilding it.
    ''' </summary>
    Private _MonthlyPayRollManagementDS As List(Of MonthlyPayRollManagementView)

    ''' <summary>
    ''' Cached employee status label: "All", "C", "T" or Nothing.
    ''' </summary>
    Private _ReportStatus As String
#End Region


#Region "Properities"

    ''' <summary>
    ''' Returns a new list holding only the name of the detail view type, for example
    ''' "MonthlyPayRollManagementView".
    ''' </summary>
    Public Overrides ReadOnly Property MainViews As System.Collections.Generic.List(Of String)
        Get
            Dim Views As New List(Of String)
            Views.Add(GetType(MonthlyPayRollManagementView).Name)
            Return Views
        End Get
    End Property

    ''' <summary>
    ''' Builds the rows lazily on first access. Callers that need the pay month list must create it
    ''' before the first read, as GetMonthlyPayRollManagementDS does.
    ''' </summary>
    Public ReadOnly Property MonthlyPayRollManagementsList As List(Of MonthlyPayRollManagementView)
        Get
            If _MonthlyPayRollManagementDS Is Nothing Then
                _MonthlyPayRollManagementDS = GetMonthlyPayRollManagementsDS()
            End If

            Return _MonthlyPayRollManagementDS

        End Get
    End Property

    ''' <summary>
    ''' Turns the employee statuses selected in the filter into one label. Only a non-Nothing result
    ''' is cached, so a Nothing result is recomputed on every read.
    ''' </summary>
    Public ReadOnly Property GetReportStatus As String
        Get
            If _ReportStatus Is Nothing Then


                Dim ReportStatus As List(Of String) = Helper.GetEmployeeStatus(FilterCriteiraObj)

                ' Exactly {"C","T"} in any order gives "All"; a single "C" or a single "T" passes
                ' through unchanged. Any other combination, such as an empty list or {"C","C"},
                ' falls to Nothing.
                If (ReportStatus.Count = 2 AndAlso ReportStatus.Contains("C") AndAlso ReportStatus.Contains("T")) Then
                    _ReportStatus = "All"
                ElseIf (ReportStatus.Count = 1 AndAlso ReportStatus(0) = "C") Then
                    _ReportStatus = "C"
                ElseIf (ReportStatus.Count = 1 AndAlso ReportStatus(0) = "T") Then
                    _ReportStatus = "T"
                Else
                    _ReportStatus = Nothing
                End If
            End If
            Return _ReportStatus
        End Get
    End Property


    ''' <summary>
    ''' Tells the base class that this report filters by payroll.
    ''' </summary>
    Public Overrides ReadOnly Property FilterMode As FilterModeEnum
        Get
            Return FilterModeEnum.Payroll
        End Get
    End Property

#End Region


#Region "Overridable Methods"

#Region "DataSource"


    ''' <summary>
    ''' Returns the detail rows at index 0 and the summary totals at index 1, in the order they are
    ''' added below.
    ''' </summary>
    Public Overrides Function getDatasource() As System.Collections.Generic.List(Of System.Collections.IEnumerable)
        ' All required filters must be set before any data is fetched; otherwise a ReportException
        ' is thrown.
        If Not ValidFilters Then
            Throw New ReportException
        End If

        Dim DSList As New List(Of System.Collections.IEnumerable)
        Dim MonthlyPayRollManagementDS As List(Of MonthlyPayRollManagementView) = GetMonthlyPayRollManagementDS()

        Dim SummeryTotalDS As List(Of SummeryTotalsView) = GetSummeryTotalDS()

        DSList.Add(MonthlyPayRollManagementDS)
        DSList.Add(SummeryTotalDS)

        Return DSList

    End Function

#End Region

#Region "Style"

    Public Overrides ReadOnly Property LoadMasterPage As Boolean
        Get
            Return True
        End Get
    End Property

    ''' <summary>
    ''' Loads the report layout bytes for the monthly payroll management report.
    ''' </summary>
    Public Overrides Function LoadReport() As Byte()
        Return Raldano.Daltedex.Reports.Functions.GetReprot(ReportEnum.MonthlyPayrollManagment)
    End Function

    Public Overrides ReadOnly Property LoadStyles As Boolean
        Get
            Return True
        End Get
    End Property

    Public Overrides ReadOnly Property ValidFilters As Boolean
        Get

            ' All five values are required: cluster, property, session, a non-zero user id and a
            ' pay month. If any one is missing, the filters are invalid.
            If String.IsNullOrEmpty(ClusterCode) OrElse String.IsNullOrEmpty(PropertyCode) OrElse String.IsNullOrEmpty(SessionID) OrElse UserID = 0 OrElse PayMonth Is Nothing Then
                Return False
            Else
                Return True
            End If

        End Get
    End Property


#End Region

#End Region


#Region "Constructors"
    ''' <summary>
    ''' Passes the connection string and source straight to the base report.
    ''' </summary>
    Sub New(ByVal ConnectionString As String, ByVal Source As SourceEnum)
        MyBase.New(ConnectionString, Source)

    End Sub

#End Region


#Region "Methods"


#Region "DataSource"


    ''' <summary>
    ''' Creates the pay-month list first and then reads the cached rows. If the cache is already
    ''' filled, the existing list is returned unchanged.
    ''' </summary>
    Private Function GetMonthlyPayRollManagementDS() As List(Of MonthlyPayRollManagementView)
        Dim StartTime As DateTime = Now

        'Create PayMonth List
        CreatePayMonthList(PeriodEnum.ByPayMonth)

        Dim MonthlyPayRollManagementDS = MonthlyPayRollManagementsList

        Dim EndTime As DateTime = Now
        Dim ElapsedTime = EndTime.Subtract(StartTime)
        Dim TotalTime As Double = ElapsedTime.TotalMilliseconds

        Return MonthlyPayRollManagementDS

    End Function

    Private Function GetMonthlyPayRollManagementsDS() As List(Of MonthlyPayRollManagementView)
        'Filter First
        Dim StartTime As DateTime = Now

        'Get Monthly Payroll Employees 

        Dim PayrollSetupPrst As New Persistence.DBContext.PayrollSetupPrst(DataContext)

        Dim RoundingFormat As String = "#,##0."

        ' Exchange rates are fetched for the pay months being considered and the selected cluster
        ' and property. They are matched to each employee row in the join below.
        Dim ExchangeRates As List(Of ExchangeRateView) = Helper.GetExchangeRates(DataContext, PR, ConsideredPayrollMonths, ClusterCode, PropertyCode)

        ' Only employees whose payroll is marked as calculated appear in the report.
        Dim CalculatedEmployees As List(Of MonthlyPayrollEmployeeView) = (From MP In MonthlyPayRollInThreeLevelAdminUnits Where MP.Calculated).ToList()


        'Group By MonthlyPayroll Admin Units

        Dim ReportStatus As String = GetReportStatus

        ' The join to payroll setup is an inner join on cluster and property, so employees without
        ' a setup row are dropped. The exchange rate join is a left join on cluster, property, pay
        ' month and the setup's master currency. Each amount is multiplied by the row's own rate
        ' and divided by the master rate. For example, 1000 × 3.75 / 1.5 gives 2500; with no
        ' matching rate the divisor is 1, giving 3750. EmpCount is 1 per row so that summing rows
        ' counts employees, and a Nothing Terminated value becomes False.
        Dim MP_ByAdminUnit = (From MP In CalculatedEmployees
                              Join PR In PayrollSetupPrst.GetAll()
                              On MP.ClusterCode Equals PR.ClusterCode And MP.PropertyCode Equals PR.PropertyCode
                              Group Join ER In ExchangeRates
                              On MP.ClusterCode Equals ER.ClusterCode And MP.PropertyCode Equals ER.PropertyCode And MP.PayMonth Equals ER.PayMonth And PR.MasterCurrencyCode Equals ER.CurrencyCode
                              Into ERgroup = Group
                              From Ex In ERgroup.DefaultIfEmpty()
                              Select New MonthlyPayRollManagementView With {
                                  .ClusterCode = MP.ClusterCode,
                                  .PropertyCode = MP.PropertyCode,
                                  .EmployeeNumber = MP.EmployeeNumber,
                                  .EmployeeName = MP.EmployeeName,
                                  .UnitCode = MP.UnitCode,
                                  .UnitName = MP.UnitName,
                                  .RecordOrder = MP.RecordOrder,
                                  .Level1UnitCode = MP.Level1UnitCode,
                                  .Level1UnitName = MP.Level1UnitName,
                                  .Level1RecordOrder = MP.Level1RecordOrder,
                                  .Level2UnitCode = MP.Level2UnitCode,
                                  .Level2UnitName = MP.Level2UnitName,
                                  .Level2RecordOrder = MP.Level2RecordOrder,
                                  .Level3UnitCode = MP.Level3UnitCode,
                                  .Level3UnitName = MP.Level3UnitName,
                                  .Level3RecordOrder = MP.Level3RecordOrder,
                                  .CurrencyCode = MP.CurrencyCode,
                                  .BasicSalary = Convert.ToDecimal(MP.BasicSalary * MP.ExchangeRate / (If(Ex Is Nothing, 1, Ex.MExchangeRate))),
                                  .TotalAllowances = Convert.ToDecimal(MP.TotalAllowances * MP.ExchangeRate / (If(Ex Is Nothing, 1, Ex.MExchangeRate))),
                                  .TotalDeductions = Convert.ToDecimal(MP.TotalDeductions * MP.ExchangeRate / (If(Ex Is Nothing, 1, Ex.MExchangeRate))),
                                  .NetSalary = Convert.ToDecimal(MP.NetSalary * MP.ExchangeRate / (If(Ex Is Nothing, 1, Ex.MExchangeRate))),
                                  .EmpCount = 1,
                                  .Terminated = If(MP.Terminated Is Nothing, False, MP.Terminated),
                                  .ReportStatus = ReportStatus
                              }).ToList()

        ' Fills each row's currency name and format by matching currency codes against the
        ' currency list.
        Dim CurrencyView As List(Of CurrencyView) = Helper.GetCurrencyView(DataContext, DisplayAlternateNames)
        For Each BT In MP_ByAdminUnit
            Dim TempIndex As Integer = CurrencyView.FindIndex(Function(x) x.CurrencyCode = BT.CurrencyCode)
            ' If a row's currency code is missing from the list, FindIndex returns -1 and that
            ' row's name and format stay unset.
            If TempIndex <> -1 Then
                BT.CurrencyName = CurrencyView(TempIndex).CurrencyName
                BT.CurrencyFormat = CurrencyView(TempIndex).CurrencyFormat
            End If
        Next

        Dim EndTime As DateTime = Now
        Dim ElapsedTime = EndTime.Subtract(StartTime)
        Dim TotalTime As Double = ElapsedTime.TotalMilliseconds

        Return MP_ByAdminUnit

    End Function

#Region "HomeFunctions"

#End Region
#Region "Overridable Methods"

    ''' <summary>
    ''' Maps each header or data control type to the panel it shows and passes this mapping to the
    ''' three-level grouping processor, which also sorts employees.
    ''' </summary>
    Public Overrides Function GetProcessMethod() As BaseProcessingMethod

        ' Only three control types get entries here; each holds a single panel name.
        Dim DynamicVisibleSectionGroupList As New Dictionary(Of ReportControlType, List(Of String))
        DynamicVisibleSectionGroupList(ReportControlType.DetailedHeader) = New List(Of String)
        DynamicVisibleSectionGroupList(ReportControlType.SummarizedHeader) = New List(Of String)
        DynamicVisibleSectionGroupList(ReportControlType.DetailedData) = New List(Of String)

        DynamicVisibleSectionGroupList(ReportControlType.DetailedHeader).Add("DetailHeaderPanel")
        DynamicVisibleSectionGroupList(ReportControlType.DetailedData).Add("DetailDataBandPanel")
        DynamicVisibleSectionGroupList(ReportControlType.SummarizedHeader).Add("SummarizedHeaderPanel")


        Return New ThreeLevelGroupingAndEmployeeSortingReportProcessingMethod(DynamicVisibleSectionGroupList)

    End Function
#End Region
#End Region
#End Region

#Region "Register Options"
    Public Overrides Sub RegisterDateOptions()
        Dim AddedDateOptionList As List(Of FilterSelection(Of DateSelectionEnum)) = FilterCriteiraObj.DateSelectionList
        ' Adds the transaction-date option, enabled, and allows dates outside the period.
        AddedDateOptionList.Add(New FilterSelection(Of DateSelectionEnum)(DateSelectionEnum.ByTransactionsDate, Nothing, New ReportAttributes() With {.AcceptDateOutsidePeriod = True, .Enable = True}))
    End Sub
    Public Overrides Sub RegisterGroupingOptions()
        ' The grouping flags are combined with Or, offering all three admin unit levels plus
        ' grouping by employee.
        RegisterGroupOptions(FilterCriteiraObj, GroupByOptions.AdminUnitFirstLevel Or _
                                                GroupByOptions.AdminUnitSecondLevel Or _
                                                GroupByOptions.AdminUnitThirdLevel Or _
                                                GroupByOptions.Employee)
    End Sub
    Public Overrides Sub RegisterMultiSelectionOptions()
        ' Offers multi-selection of employee types and admin units; these choices feed the status
        ' and unit filters used above.
        Helper.RegisterMultiSelectionOptions(FilterCriteiraObj, MultiSelectionArrays.EmployeeTypes Or _
                                                                MultiSelectionArrays.AdminUnits)
    End Sub
    Public Overrides Sub RegisterOptions()
        ' Registers the default options and adds the Hijri dates option.
        RegisterDefualtOptions(FilterCriteiraObj)
        AddToFilterCriteiraObj(FilterCriteiraObj, OptionsEnum.HijriDates)
    End Sub
    Public Overrides Sub RegisterOtherOptions()
        ' Adds the report view choice and the employee status option, which GetReportStatus later
        ' reads from the filter criteria.
        AddOtherOptionsToFilterCriteiraObj(Of ReportType)(FilterCriteiraObj, OtherOptionsEnum.ReportView)
        AddEmployeeStatusOption()
    End Sub
    Public Overrides Sub RegisterPrintOptions()
        RegisterDefaultPrintOptions(FilterCriteiraObj)
    End Sub
    Public Overrides Sub RegisterSortGroupOptions()
        RegisterDefaultSortGroupOptions(FilterCriteiraObj)
    End Sub
    Public Overrides Sub RegisterSortingOptions()
        ' Rows can be sorted by employee number or by employee name.
        AddToFilterCriteiraObj(FilterCriteiraObj, ReportSortingOption.EmployeeNumber)
        AddToFilterCriteiraObj(FilterCriteiraObj, ReportSortingOption.EmployeeName)
    End Sub
#End Region

#Region "Overrides Properity"
    Public Overrides ReadOnly Property ReportMainTitle As String
        Get
            ' The main title combines the report name with the pay month.
            Return GetReportMainTitle(ReportEnum.MonthlyPayrollManagment, MainTitleDetailPartEnum.PayMonth)
        End Get
    End Property

    Public Overrides ReadOnly Property ReportSubTitle1 As String
        Get
            ' The first subtitle describes the selected employee types.
            Return GetSubTitle(SubTitle1Enum.EmployeeTypes)
        End Get
    End Property

    Public Overrides ReadOnly Property ReportSubTitle2 As String
        Get
            ' The second subtitle describes the document and employee statuses.
            Return GetSubTitle(SubTitle2Enum.DocumentStatusAndEmployeesStatus)
        End Get
    End Property
#End Region

End Class
End Namespace
