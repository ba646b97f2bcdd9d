' Produces the income-tax-by-period payroll report for one cluster and property over a From–To
' range of pay months. getDatasource first checks the filters and throws if they fail. It then
' builds the pay-month list, fills the four date properties from the two boundary PayrollMonth
' rows, and returns a single data source from GetIncomeTaxByPeriodDS. The two cached list
' properties load tax calculations and monthly payrolls whose pay month is in
' ConsideredPayrollMonths. The Register overrides set up the filter screen, and GetProcessMethod
' returns a cross-tab over three admin-unit levels plus employee.
Imports System.Linq.Expressions
Imports Raldano.Daltedex.Business.Reports.ReportViews
Imports Raldano.Daltedex.Entities
Imports Raldano.Daltedex.Entities.Extensions
Imports Raldano.Daltedex.Persistence.DBContext
Imports Raldano.Daltedex.Reports
Namespace Daltedex.Business.Reports
    Partial Public Class IncomeTaxbyPeriodReport
        Inherits DaltedexReportBase
        Public Sub New(ConnectionString As String, Source As SourceEnum)
            MyBase.New(ConnectionString, Source)
        End Sub

        Public Overrides ReadOnly Property FilterMode As FilterModeEnum
            Get
                Return FilterModeEnum.Payroll
            End Get
        End Property

        ''' <summary>
        ''' These four dates are set only by GetDates. If a boundary pay month has no matching row,
        ''' its pair keeps its earlier value, which is Date's default if it was never set.
        ''' </summary>
        Public Property FromFirst As Date
        Public Property FromLast As Date
        Public Property ToFirst As Date
        Public Property ToLast As Date
        Public Overrides ReadOnly Property YTDBehavior As Boolean
            Get
                Return True
            End Get
        End Property


        Dim _PayRollMonthsQry As List(Of PayrollMonth)
        Dim _Divisor? As Integer

        Public Overrides Function getDatasource() As List(Of IEnumerable)
            ' Validation happens before any query runs, so no pay-month list or dates are built
            ' from missing cluster, property or session values.
            If Not ValidFilters Then Throw New ReportException
            CreatePayMonthList(PeriodEnum.ByPayMonth)
            Dim Datasource As New List(Of IEnumerable)
            ' GetDates runs after the pay-month list is built and before the data source is
            ' requested, so the From and To dates are already filled when GetIncomeTaxByPeriodDS
            ' runs.
            GetDates()
            Datasource.Add(GetIncomeTaxByPeriodDS)
            Return Datasource
        End Function

        Private Sub GetDates()
            Dim PrstPayMonth As New PayrollMonthPrst(DataContext)
            ' A single query fetches both boundary rows. When FromPayMonth equals ToPayMonth, one
            ' row is returned and serves as both PM1 and PM2.
            Dim MonthsList = (From PM In PrstPayMonth.GetAll Where PM.ClusterCode = ClusterCode And PM.PropertyCode = PropertyCode And (PM.PayMonth = FromPayMonth Or PM.PayMonth = ToPayMonth)).ToList

            ' SingleOrDefault gives Nothing when there is no row and throws if the cluster,
            ' property and pay month match more than one row.
            Dim PM1 = (From x In MonthsList Where x.PayMonth = FromPayMonth).SingleOrDefault
            Dim PM2 = (From x In MonthsList Where x.PayMonth = ToPayMonth).SingleOrDefault

            If PM1 IsNot Nothing Then
                FromFirst = PM1.FirstDate
                FromLast = PM1.LastDate
            End If
            If PM2 IsNot Nothing Then
                ToFirst = PM2.FirstDate
                ToLast = PM2.LastDate
            End If
        End Sub

        Dim _IncomeTaxCalculationsQry As List(Of MonthlyPayrollTaxCalculation)
        Public ReadOnly Property GetIncomeTaxCalculations As List(Of MonthlyPayrollTaxCalculation)
            Get
                ' The cache is reused only when it holds rows. A query that returns nothing is
                ' repeated on every read of the property.
                If _IncomeTaxCalculationsQry Is Nothing OrElse _IncomeTaxCalculationsQry.Count = 0 Then
                    Dim PrstIncomeTax As New MonthlyPayrollTaxCalculationPrst(DataContext)
                    ' Rows are limited to the report's cluster and property and to pay months in
                    ' ConsideredPayrollMonths, so the result follows whatever that list holds when
                    ' the cache is first filled.
                    _IncomeTaxCalculationsQry = (From IT In PrstIncomeTax.GetAll Where IT.ClusterCode = ClusterCode And IT.PropertyCode = PropertyCode And ConsideredPayrollMonths.Contains(IT.PayMonth)).ToList
                End If
                Return _IncomeTaxCalculationsQry
            End Get
        End Property

        Dim _MonthlyPayRollList As List(Of MonthlyPayroll)
        Public ReadOnly Property GetMonthlyPayrollList As List(Of MonthlyPayroll)
            Get
                ' This uses the same rule as the tax cache: a null or empty list triggers a fresh
                ' load from MonthlyPayrollPrst.
                If _MonthlyPayRollList Is Nothing OrElse _MonthlyPayRollList.Count = 0 Then
                    Dim MPPersist As New MonthlyPayrollPrst(DataContext)
                    _MonthlyPayRollList = (From MP In MPPersist.GetAll Where MP.ClusterCode = ClusterCode And MP.PropertyCode = PropertyCode And ConsideredPayrollMonths.Contains(MP.PayMonth)).ToList
                End If
                Return _MonthlyPayRollList
            End Get
        End Property

        Public Overrides Function GetProcessMethod() As BaseProcessingMethod
            Dim LocalCurrency As CurrencyView = GetLocalCurrency(DataContext, ClusterCode, PropertyCode)
            ' The format string takes its decimal count from the local currency of this cluster
            ' and property, so a currency with 2 decimals yields a two-decimal amount format.
            Dim strCurrencyFormat As String = GetStringFormatExpression(StringFormatEnum.CurrenyFormat, LocalCurrency.CurrencyDecimals)
            Dim sort As List(Of String()) = New List(Of String())

            ' The cross-tab gets a single sort entry for the Amount column, made of two "1" values
            ' and the currency format built above.
            sort.Add(New String() {"Amount", 1.ToString, 1.ToString, strCurrencyFormat})
            Return New ThreeLevelAndEmployeeCrossTab(sort, True)
        End Function

        Public Overrides ReadOnly Property LoadMasterPage As Boolean
            Get
                Return True
            End Get
        End Property

        Public Overrides Function LoadReport() As Byte()
            Return Raldano.Daltedex.Reports.Functions.GetReprot(ReportEnum.IncomeTaxByPeriodReport)
        End Function

        Public Overrides ReadOnly Property LoadStyles As Boolean
            Get
                Return True
            End Get
        End Property

        Public Overrides Sub RegisterDateOptions()
            ' The default pay month is the one with the latest FirstDate among those returned for
            ' this cluster and property. If none exist, PayMonth stays Nothing.
            Dim LastPayMonth = PR.GetPayrollMonths(ClusterCode, PropertyCode, True).OrderByDescending(Function(x) x.FirstDate).FirstOrDefault
            Dim PayMonth As String = Nothing

            If LastPayMonth IsNot Nothing Then PayMonth = LastPayMonth.PayMonth

            ' Both From and To default to the same latest pay month, so the report first opens on
            ' a single month.
            FilterCriteiraObj.DateSelectionList.Add(New FilterSelection(Of DateSelectionEnum)(DateSelectionEnum.FromPayMonth, PayMonth, New ReportAttributes With {.AcceptDateOutsidePeriod = True, .Enable = True}))
            FilterCriteiraObj.DateSelectionList.Add(New FilterSelection(Of DateSelectionEnum)(DateSelectionEnum.ToPayMonth, PayMonth, New ReportAttributes With {.AcceptDateOutsidePeriod = True, .Enable = True}))
        End Sub

        Public Overrides Sub RegisterGroupingOptions()

            ' The flags are combined with Or into one value enabling three admin-unit levels and
            ' employee. This matches the levels of the ThreeLevelAndEmployeeCrossTab returned by
            ' GetProcessMethod.
            RegisterGroupOptions(FilterCriteiraObj,
                          GroupByOptions.AdminUnitFirstLevel Or GroupByOptions.AdminUnitSecondLevel Or GroupByOptions.AdminUnitThirdLevel Or GroupByOptions.Employee)

        End Sub

        Public Overrides Sub RegisterMultiSelectionOptions()
            Call Helper.RegisterMultiSelectionOptions(FilterCriteiraObj, MultiSelectionArrays.EmployeeTypes Or MultiSelectionArrays.AdminUnits)
        End Sub

        Public Overrides Sub RegisterOptions()
            AddToFilterCriteiraObj(FilterCriteiraObj, OptionsEnum.HijriDates)
        End Sub

        Public Overrides Sub RegisterOtherOptions()
            AddOtherOptionsToFilterCriteiraObj(Of ReportType)(FilterCriteiraObj, OtherOptionsEnum.ReportView)
        End Sub

        Public Overrides Sub RegisterPrintOptions()
            Dim Options As New List(Of KeyValuePair(Of Integer, String))
            ' Each option stores the enum's integer value as Key and its name as Value, which is
            ' why ValueField is "Key" and TextField is "Value" below.
            Options.Add(New KeyValuePair(Of Integer, String)(PrintOptions.PrintInColors, PrintOptions.PrintInColors.ToString))
            Options.Add(New KeyValuePair(Of Integer, String)(PrintOptions.A3PaperSize, PrintOptions.A3PaperSize.ToString))

            FilterCriteiraObj.PrintOptionsSelection.DataSource = Options
            FilterCriteiraObj.PrintOptionsSelection.TextField = "Value"
            FilterCriteiraObj.PrintOptionsSelection.ValueField = "Key"
            FilterCriteiraObj.PrintOptionsSelection.ValueType = GetType(Integer)
        End Sub

        Public Overrides Sub RegisterSortGroupOptions()
            RegisterDefaultSortGroupOptions(FilterCriteiraObj)
        End Sub

        Public Overrides Sub RegisterSortingOptions()
            ' Employee number and employee name are the only sort choices offered.
            AddToFilterCriteiraObj(FilterCriteiraObj, ReportSortingOption.EmployeeNumber)
            AddToFilterCriteiraObj(FilterCriteiraObj, ReportSortingOption.EmployeeName)
        End Sub

        Public Overrides ReadOnly Property ReportMainTitle As String
            Get
                Return GetReportMainTitle(ReportEnum.IncomeTaxByPeriodReport, MainTitleDetailPartEnum.FromToPayMonth)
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

        Public Overrides ReadOnly Property ValidFilters As Boolean
            Get
                ' A report is valid only when cluster, property and session are all present and
                ' both pay months pass CheckPayMonth. Any failure makes getDatasource throw
                ' ReportException.
                If String.IsNullOrEmpty(ClusterCode) OrElse String.IsNullOrEmpty(PropertyCode) Then Return False
                If String.IsNullOrEmpty(SessionID) Then Return False
                If Not CheckPayMonth(FromPayMonth) Then Return False
                If Not CheckPayMonth(ToPayMonth) Then Return False

                Return True
            End Get
        End Property

        Public Overrides ReadOnly Property ApplyLexicon As Boolean
            Get
                Return True
            End Get
        End Property

    End Class
End Namespace
