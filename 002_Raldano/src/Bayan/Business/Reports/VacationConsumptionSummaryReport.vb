' Builds the data and the filter setup for a payroll-mode report that sets vacation days taken
' against vacation entitlements. getDatasource checks ValidFilters and then returns one data set
' from GetVacationConsumptionSummaryDS. The two query helpers read monthly payroll vacation rows
' and employee entitlements for the current cluster and property. When a vacation-type selection
' applies, both helpers keep only the selected types. The Register* overrides fill
' FilterCriteiraObj with the pay-month, grouping, selection, sorting and decimal options that the
' cached properties and queries later read back. GetProcessMethod hands the rows to a
' three-level-and-employee cross tab with one currency-formatted Amount column.
Imports System.Data.Entity
Imports Raldano.Bayan.Base
Imports Raldano.Bayan.Business.Reports
Imports Raldano.Bayan.Business.Reports.ReportViews
Imports Raldano.Bayan.Business.ST
Imports Raldano.Bayan.EntityFramework
Imports Raldano.Bayan.Entities
Imports Raldano.Bayan.Entities.Extensions
Imports Raldano.Bayan.Persistence.DBContext
Imports Raldano.Bayan.Reports

Namespace Bayan.Business.Reports


    Partial Public Class VacationConsumptionSummaryReport : Inherits Raldano.Bayan.Business.Reports.BayanReportBase
#Region "View Models"

        ''' <summary>
        ''' One vacation row per payroll record: Key holds the bare employee number, and PayMonth
        ''' and VacationTypeCode keep the row's month and type.
        ''' </summary>
        Public Class MonthlyPayrollVacationView
            Public Property Key As String
            Public Property Taken As Integer
            Public Property PayMonth As String
            Public Property VacationTypeCode As String
        End Class

        ''' <summary>
        ''' Key joins employee number and vacation type code, so an employee's entitlement can be
        ''' looked up per type.
        ''' </summary>
        Public Class EmployeeVacationEntitlementView
            Public Property Key As String
            Public Property EntitlementDays As Integer
        End Class

        Public Class MonthlyPayrollAllowanceView
            Public Property Key As String
            Public Property AllowanceCode As String
            Public Property AllowanceName As String
            Public Property PayMonth As String
            Public Property TotalAmount As Decimal
        End Class

#End Region

#Region "Enum"

        Public Enum VacationConsumptionSummaryEnum
            Entitlement = 1
            Taken = 2
            Paid = 3
        End Enum

#End Region

#Region "Properties"

        ''' <summary>
        ''' Nothing means the value has not been read yet, so GetNumberOfDecimals runs at most once
        ''' per report instance.
        ''' </summary>
        Private _NumberOfDecimals As Integer?
        Public ReadOnly Property NumberOfDecimals As Integer
            Get
                ' The lookup uses the same lexicon caption that RegisterOtherOptions gives the
                ' DefaultNumOfDec option.
                If _NumberOfDecimals Is Nothing Then
                    _NumberOfDecimals = GetNumberOfDecimals(FilterCriteiraObj, Lexicon.GetLexiconText("NumberOfDecimals"))
                End If
                Return _NumberOfDecimals
            End Get
        End Property

        ''' <summary>
        ''' Caches the report indexer's value for the vacation-type selection; both query helpers
        ''' use it to decide whether to restrict rows to VacationTypesArray.
        ''' </summary>
        Private _ConsiderVacationTypesArray As Boolean?
        Public ReadOnly Property ConsiderVacationTypesArray As Boolean
            Get
                If _ConsiderVacationTypesArray Is Nothing Then
                    _ConsiderVacationTypesArray = Me(MultiSelectionArrays.VacationTypes)
                End If
                Return _ConsiderVacationTypesArray
            End Get
        End Property

        ''' <summary>
        ''' Caches the indexer's value for the allowance selection, in the same lazy way as the
        ''' vacation-type flag.
        ''' </summary>
        Private _ConsiderAllowancesArray As Boolean?
        Public ReadOnly Property ConsiderAllowancesArray As Boolean
            Get
                If _ConsiderAllowancesArray Is Nothing Then
                    _ConsiderAllowancesArray = Me(MultiSelectionArrays.Allowances)
                End If
                Return _ConsiderAllowancesArray
            End Get
        End Property

#End Region

#Region "Datasource"

        ''' <summary>
        ''' Throws ReportException before any query runs when the filters are invalid. Otherwise the
        ''' list always holds exactly one data set.
        ''' </summary>
        Public Overrides Function getDatasource() As List(Of System.Collections.IEnumerable)
            If (Not ValidFilters) Then
                Throw New ReportException()
            End If
            Dim datasource = New List(Of System.Collections.IEnumerable)
            datasource.Add(GetVacationConsumptionSummaryDS())
            Return datasource
        End Function

        ''' <summary>
        ''' Payroll mode makes pay months, not date ranges, the report's period.
        ''' </summary>
        Public Overrides ReadOnly Property FilterMode As FilterModeEnum
            Get
                Return FilterModeEnum.Payroll
            End Get
        End Property

#Region "Vacation Consumption Summary"

        ''' <summary>
        ''' Keeps rows whose cluster and property match and whose pay month is in
        ''' ConsideredPayrollMonths. A row passes the type test when no vacation-type selection
        ''' applies, or when its type is in VacationTypesArray. The query is deferred and runs only
        ''' at ToList.
        ''' </summary>
        Public Function GetMonthlyPayrollVacationDS() As List(Of MonthlyPayrollVacationView)

            Dim VP = New MonthlyPayrollVacationPrst(DataContext)
            Dim vacations As IQueryable(Of MonthlyPayrollVacation) = VP.GetAll _
        .Where(Function(PV) PV.ClusterCode = ClusterCode And
                           PV.PropertyCode = PropertyCode And
                           ConsideredPayrollMonths.Contains(PV.PayMonth) And (
                           Not ConsiderVacationTypesArray OrElse
                           (ConsiderVacationTypesArray AndAlso
                           VacationTypesArray.Contains(PV.VacationTypeCode))))

            ' A null Taken becomes 0, so summed days never carry nulls.
            Dim vacationViews As IQueryable(Of MonthlyPayrollVacationView) = From PV In vacations _
                                                                       Select New MonthlyPayrollVacationView With {
                                                                               .Key = PV.EmployeeNumber,
                                                                               .VacationTypeCode = PV.VacationTypeCode,
                                                                               .Taken = If(PV.Taken IsNot Nothing, PV.Taken, 0),
                                                                               .PayMonth = PV.PayMonth}
            Return vacationViews.ToList
        End Function

        ''' <summary>
        ''' Returns entitlements keyed by employee and vacation type, with no pay-month filter. The
        ''' type test is the same as in GetMonthlyPayrollVacationDS.
        ''' </summary>
        Public Function GetEmployeeVacationEntitlementsDS() As Dictionary(Of String, EmployeeVacationEntitlementView)
            Dim EVEP As New EmployeeVacationEntitlementPrst(DataContext)
            Dim A As IQueryable(Of EmployeeVacationEntitlement) = EVEP.GetAll _
                .Where(Function(EVE) EVE.ClusterCode = ClusterCode And
                    EVE.PropertyCode = PropertyCode And (
                           Not ConsiderVacationTypesArray OrElse
                           (ConsiderVacationTypesArray AndAlso
                           VacationTypesArray.Contains(EVE.VacationTypeCode))))

            ' Employee "1001" with vacation type "AL" gives the key "1001_AL".
            Dim SFE As IQueryable(Of EmployeeVacationEntitlementView) = _
        From EVE In A _
        Select New EmployeeVacationEntitlementView With {
                    .Key = EVE.EmployeeNumber & "_" & EVE.VacationTypeCode, .EntitlementDays = EVE.EntitlementDays}

            ' ToDictionary throws if two entitlement rows share an employee number and vacation
            ' type, because their keys collide.
            Return SFE.ToDictionary(Function(x) x.Key)

        End Function

#End Region

#End Region

        ''' <summary>
        ''' All four checks must pass. An empty or Nothing cluster, property or session ID, or a pay
        ''' month that CheckPayMonth rejects, makes the filters invalid, and getDatasource then
        ''' throws.
        ''' </summary>
        Public Overrides ReadOnly Property ValidFilters As Boolean
            Get
                If (String.IsNullOrEmpty(ClusterCode) OrElse String.IsNullOrEmpty(PropertyCode) OrElse
                    String.IsNullOrEmpty(SessionID) OrElse
                    Not CheckPayMonth(PayMonth)) Then
                    Return False
                End If
                Return True
            End Get
        End Property

        ''' <summary>
        ''' Passes the connection string and source straight to the base report.
        ''' </summary>
        Public Sub New(ByVal ConnectionString As String, ByVal Source As SourceEnum)
            MyBase.New(ConnectionString, Source)
        End Sub

        Public Overrides ReadOnly Property LoadMasterPage As Boolean
            Get
                Return True
            End Get
        End Property

        ''' <summary>
        ''' Returns the stored template bytes for this report's ReportEnum entry.
        ''' </summary>
        Public Overrides Function LoadReport() As Byte()
            Dim reportTemplate = Raldano.Bayan.Reports.Functions.GetReprot(ReportEnum.VacationConsumptionSummary)
            Return reportTemplate
        End Function

        Public Overrides ReadOnly Property LoadStyles As Boolean
            Get
                Return True
            End Get
        End Property

        ''' <summary>
        ''' Defines a single cross-tab value column named "Amount". Its format string is built from
        ''' NumberOfDecimals, so with 2 decimals amounts show two fraction digits.
        ''' </summary>
        Public Overrides Function GetProcessMethod() As BaseProcessingMethod
            Dim list = New List(Of String())
            Dim strFN = GetStringFormatExpression(Helper.StringFormatEnum.CurrenyFormat, NumberOfDecimals.ToString)
            list.Add({"Amount", CInt(1).ToString, (1).ToString, strFN})
            Return New ThreeLevelAndEmployeeCrossTab(list, True)
        End Function

        ''' <summary>
        ''' Registers the pay-month selector and allows months outside the current period.
        ''' </summary>
        Public Overrides Sub RegisterDateOptions()
            FilterCriteiraObj.DateSelectionList _
                .Add(New FilterSelection(Of DateSelectionEnum) _
                (DateSelectionEnum.PayMonth, Nothing, New ReportAttributes With {.AcceptDateOutsidePeriod = True,
                                                                                      .Enable = True}))
        End Sub

        ''' <summary>
        ''' The flags are OR-combined, so grouping may use any of the three admin-unit levels and
        ''' the employee.
        ''' </summary>
        Public Overrides Sub RegisterGroupingOptions()
            RegisterGroupOptions(FilterCriteiraObj,
                                 GroupByOptions.AdminUnitFirstLevel Or GroupByOptions.AdminUnitSecondLevel _
                                 Or GroupByOptions.AdminUnitThirdLevel Or GroupByOptions.Employee)
        End Sub

        ''' <summary>
        ''' Registers four selections: employees, employee types, vacation types and allowances.
        ''' Vacation types are limited to accrued ones. Allowances are limited to those with at
        ''' least one VacationTypes_PaymentAllowanceCode entry. Both show alternate names when
        ''' DisplayAlternateNames is set and use their code column as the value.
        ''' </summary>
        Public Overrides Sub RegisterMultiSelectionOptions()
            FilterCriteiraObj.MultiSelectionList.Add(New DataSourceSelection(Of MultiSelectionArrays, Entities.Extensions.AnonymousTypes.DropDownTreeDS)( _
                MultiSelectionArrays.Employees))

            FilterCriteiraObj.MultiSelectionList.Add(New DataSourceSelection(Of MultiSelectionArrays, EmployeeType)( _
                MultiSelectionArrays.EmployeeTypes))

            FilterCriteiraObj.MultiSelectionList.Add(New DataSourceSelection(Of MultiSelectionArrays, VacationType)(
                MultiSelectionArrays.VacationTypes, Nothing, _
                ST.GetVacationTypes(ClusterCode, PropertyCode).Where(Function(x) x.Accrued).ToList(), _
                If(DisplayAlternateNames, "VacationTypeNameAlternate", "VacationTypeName"), "VacationTypeCode", GetType(String)))

            FilterCriteiraObj.MultiSelectionList.Add(New DataSourceSelection(Of MultiSelectionArrays, Allowance)(
                MultiSelectionArrays.Allowances, Nothing, _
                ST.GetAllowances(ClusterCode, PropertyCode).Where(Function(x) x.VacationTypes_PaymentAllowanceCode.Count > 0).ToList(), _
                If(DisplayAlternateNames, "AllowanceNameAlternate", "AllowanceName"), "AllowanceCode", GetType(String)))
        End Sub

        ''' <summary>
        ''' Adds the page-break, year-to-date and Hijri-date options.
        ''' </summary>
        Public Overrides Sub RegisterOptions()
            AddToFilterCriteiraObj(FilterCriteiraObj, OptionsEnum.PageBreak)
            AddToFilterCriteiraObj(FilterCriteiraObj, OptionsEnum.YTD)
            AddToFilterCriteiraObj(FilterCriteiraObj, OptionsEnum.HijriDates)
        End Sub

        ''' <summary>
        ''' Adds employee status, the report-view choice and an integer spin for decimals that
        ''' starts at the master currency's decimal count.
        ''' </summary>
        Public Overrides Sub RegisterOtherOptions()
            AddEmployeeStatusOption()
            AddOtherOptionsToFilterCriteiraObj(Of ReportType)(FilterCriteiraObj,
                                                                OtherOptionsEnum.ReportView)
            Dim PValuesP = New AllowancePrst(DataContext)
            FilterCriteiraObj.OtherOptionsSelectionList _
                    .Add(New FilterSelection(Of OtherOptionsEnum) _
                    (OtherOptionsEnum.DefaultNumOfDec, MasterCurrency.CurrencyDecimals,
                    New ReportAttributes With {.Enable = True, .SpinNumberType = SpinNumberType.Integer},
                     Lexicon.GetLexiconText("NumberOfDecimals")))

        End Sub

        Public Overrides Sub RegisterPrintOptions()
            RegisterDefaultPrintOptions(FilterCriteiraObj)
        End Sub

        Public Overrides Sub RegisterSortGroupOptions()
            RegisterDefaultSortGroupOptions(FilterCriteiraObj)
        End Sub

        ''' <summary>
        ''' Sorting is offered by employee number or employee name.
        ''' </summary>
        Public Overrides Sub RegisterSortingOptions()
            AddToFilterCriteiraObj(FilterCriteiraObj, ReportSortingOption.EmployeeNumber)
            AddToFilterCriteiraObj(FilterCriteiraObj, ReportSortingOption.EmployeeName)
        End Sub

        ''' <summary>
        ''' The main title carries the pay-month detail.
        ''' </summary>
        Public Overrides ReadOnly Property ReportMainTitle As String
            Get
                Return GetReportMainTitle(ReportEnum.VacationConsumptionSummary, MainTitleDetailPartEnum.PayMonth)
            End Get
        End Property

        ''' <summary>
        ''' Subtitle 1 lists the chosen employee types; subtitle 2 shows the document status.
        ''' </summary>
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
    End Class
End Namespace
