' Builds the monthly payroll reconciliation report in one of two layouts, chosen by the
' ShowSalaryDistribution filter option. With the option set, LoadReport returns the LBANK03
' template and getDatasource supplies three datasets: five summed reconciliation rows, the
' GetNetSalaryPayable result, and per-employee net salaries converted to the master currency.
' Without it, a single reconciliation dataset is returned and reshaped by the cross-tab processor
' from GetProcessMethod. Three lazily filled caches are shared by the net-salary join: the
' employee-type filter view, the converted exchange rates, and the payroll rows for the current
' cluster, property and month. ValidFilters must hold before any dataset is built.
Imports Raldano.Daltedex.Business.Reports.ReportViews
Imports Raldano.Daltedex.Entities
Imports Raldano.Daltedex.Entities.Extensions
Imports Raldano.Daltedex.Persistence.DBContext

Namespace Daltedex.Business.Reports
Partial Public Class MonthlyPayrollReconciliationReport
    Inherits DaltedexReportBase

    ''' <summary>
    ''' Passes the connection string and source straight to the base report; no state of this class
    ''' is set here, and every cache fills on first use.
    ''' </summary>
    Public Sub New(ByVal ConnectionString As String, ByVal Source As SourceEnum)
        MyBase.New(ConnectionString, Source)
    End Sub


#Region " Properties "
    ''' <summary>
    ''' Group codes of the reconciliation rows. GetBasicSalaryReconciliations compares them as
    ''' integers against each row's GroupCode and reads only values 1 to 5.
    ''' </summary>
    Public Enum GroupEnum
        TotalLastMonth = 1
        ChangesDuringThisMonth = 2
        NewEmployeesInTheMonth = 3
        TerminatedEmployeesInTheMonth = 4
        TotalCurrentMonth = 5
        NotCalculatedLastMonth = 6
        NotCalculatedInTheMonth = 7
    End Enum

    ''' <summary>
    ''' Detail codes. Unlike group codes these are matched as strings, so DetailEnum.BasicSalary is
    ''' compared as "2" against a row's DetailCode.
    ''' </summary>
    Public Enum DetailEnum
        HeadCount = 1
        BasicSalary = 2
        Allowance = 3
    End Enum

    ''' <summary>
    ''' Backing caches for the lazy properties below. Once filled they are never reset, so a change
    ''' to cluster, property or pay month after first access is not picked up.
    ''' </summary>
    Private _FilterView As IQueryable(Of FilterView)
    Private _ExchangeRateList As List(Of ExchangeRateView)
    Private _MonthlyPayRollry As List(Of MonthlyPayroll)
    ''' <summary>
    ''' Nullable so that "not yet read" can be told apart from a cached False.
    ''' </summary>
    Private _ShowSalaryDistribution As Boolean?

    Public Overrides ReadOnly Property FilterMode As FilterModeEnum
        Get
            Return FilterModeEnum.Payroll
        End Get
    End Property
    Public ReadOnly Property FilterEmployeeTypeView As IQueryable(Of FilterView)
        Get
            ' Refilled only when Nothing, so the filter view is fetched once per report instance,
            ' even if it turns out empty.
            If _FilterView Is Nothing Then _FilterView = GetFilterEmployeeTypesView()
            Return _FilterView
        End Get
    End Property

    Public ReadOnly Property ConvertedExchangeRateList As List(Of ExchangeRateView)
        Get
            ' An empty list counts as unfilled, so when no rates come back the helper is called
            ' again on every access.
            If _ExchangeRateList Is Nothing OrElse _ExchangeRateList.Count = 0 Then
                _ExchangeRateList = Helper.GetConvertedExchangeRates(PR, DataContext, ClusterCode, PropertyCode, MasterCurrency.CurrencyCode, ConsideredPayrollMonths)
            End If
            Return _ExchangeRateList
        End Get
    End Property

    Public ReadOnly Property MonthlyPayRollQry As List(Of MonthlyPayroll)
        Get
            ' Uses the same refill-on-empty rule as the rate cache, keeping only rows for the
            ' report's cluster, property and pay month; an empty result re-runs the query on the
            ' next access.
            If _MonthlyPayRollry Is Nothing OrElse _MonthlyPayRollry.Count = 0 Then
                Dim PayrollPersistence As New MonthlyPayrollPrst(DataContext)
                _MonthlyPayRollry = (From MP In PayrollPersistence.GetAll
                                     Where MP.ClusterCode = ClusterCode And
                                           MP.PropertyCode = PropertyCode And
                                           MP.PayMonth = PayMonth
                                     Select MP).ToList
            End If
            Return _MonthlyPayRollry
        End Get
    End Property
    Public ReadOnly Property ShowSalaryDistribution As Boolean
        Get
            If Not _ShowSalaryDistribution.HasValue Then
                ' Read once from the filter criteria. Every mode switch below (template, datasets,
                ' processor, lexicon, styles) goes through this cached value.
                _ShowSalaryDistribution = Helper.IsOptionSelected(FilterCriteiraObj, OptionsEnum.ShowSalaryDistribution)
            End If
            Return _ShowSalaryDistribution
        End Get
    End Property
#End Region

#Region "Functions"
    ''' <summary>
    ''' Collapses the reconciliation dataset into five summary rows, one per group 1 to 5, each
    ''' carrying a head count and a basic-salary total. Rows with any other detail code, allowances
    ''' included, or with group code 6 or 7 are dropped up front.
    ''' </summary>
    Private Function GetBasicSalaryReconciliations() As List(Of ReconciliationView)
        Dim HeadCountName = Lexicon.GetLexiconText("HeadCount")
        Dim HeadCountGroupCode = CInt(DetailEnum.HeadCount).ToString()
        Dim BasicSalaryName = Lexicon.GetLexiconText("BasicSalary")
        Dim BasicSalaryGroupCode = CInt(DetailEnum.BasicSalary).ToString()
        Dim AllowanceGroupCode = CInt(DetailEnum.Allowance).ToString()
        Dim LastMonthGroupCode = CInt(GroupEnum.TotalLastMonth)
        Dim LastMonthName = Lexicon.GetLexiconText("LastMonthBasicSalaryReport")
        Dim NewStartersGroupCode = CInt(GroupEnum.NewEmployeesInTheMonth)
        Dim NewStartersName = Lexicon.GetLexiconText("NewStartersReport")
        Dim LeaversGroupCode = CInt(GroupEnum.TerminatedEmployeesInTheMonth)
        Dim LeaversName = Lexicon.GetLexiconText("LeaversReport")
        Dim CurrentMonthGroupCode = CInt(GroupEnum.TotalCurrentMonth)
        Dim CurrentMonthName = Lexicon.GetLexiconText("CurrentMonthBasicSalaryReport")
        Dim SalaryChangesGroupCode = CInt(GroupEnum.ChangesDuringThisMonth)
        Dim SalaryChangesName = Lexicon.GetLexiconText("SalaryChangesReport")

        Dim NumbersFormat = Helper.GetStringFormatExpression(Helper.StringFormatEnum.NumberFormat, Nothing)
        ' DetailCode is compared with strings and GroupCode with integers. The filtered set is
        ' materialised once, so the ten sums below do not re-run the source query.
        Dim MonthlyPayrollReconciliationList = (From R In GetMonthlyPayrollReconciliationDS()
                                                Where (R.DetailCode = HeadCountGroupCode Or R.DetailCode = BasicSalaryGroupCode) And
                                                      (R.GroupCode = LastMonthGroupCode Or R.GroupCode = NewStartersGroupCode Or
                                                       R.GroupCode = LeaversGroupCode Or R.GroupCode = CurrentMonthGroupCode Or
                                                       R.GroupCode = SalaryChangesGroupCode)).ToList

        '***********************[Retrieving Total for Last Month]*********************************************
        Dim LastMonthCount = (From LM In MonthlyPayrollReconciliationList
                                            Where LM.GroupCode = LastMonthGroupCode And
                                                    LM.DetailCode = HeadCountGroupCode).Sum(Function(x) x.Amount)
        ' Each figure is a plain Sum of Amount over matching rows, giving 0 when none match. For
        ' example, last-month head-count rows with amounts 1, 1 and 1 give LastMonthCount 3.
        Dim LastMonthSum = (From LM In MonthlyPayrollReconciliationList
                                            Where LM.GroupCode = LastMonthGroupCode And
                                                    LM.DetailCode = BasicSalaryGroupCode).Sum(Function(x) x.Amount)
        '***********************[Retrieving Net Changes During This Month]*********************************************
        '******[Calculations for Changes during a month]********
        Dim ChangesCount = (From C In MonthlyPayrollReconciliationList
                            Where C.GroupCode = SalaryChangesGroupCode And
                                   C.DetailCode = HeadCountGroupCode).Sum(Function(x) x.Amount)

        Dim ChangesSum = (From C In MonthlyPayrollReconciliationList
                            Where C.GroupCode = SalaryChangesGroupCode And
                                   C.DetailCode = BasicSalaryGroupCode).Sum(Function(x) x.Amount)

        '***********************[Retrieving Total for Current Month]*********************************************
        '******[Calculations for Total Current Month]********
        Dim CurrentMonthCount = (From CM In MonthlyPayrollReconciliationList
                                 Where CM.GroupCode = CurrentMonthGroupCode And
                                        CM.DetailCode = HeadCountGroupCode).Sum(Function(x) x.Amount)

        Dim CurrentMonthSum = (From CM In MonthlyPayrollReconciliationList
                               Where CM.GroupCode = CurrentMonthGroupCode And
                                      CM.DetailCode = BasicSalaryGroupCode).Sum(Function(x) x.Amount)

        ' Every summary view shares the cluster, the property and the master-currency format; only
        ' the group code, name and the two figures differ.
        Dim LastMonthView As New ReconciliationView With {.ClusterCode = ClusterCode, .PropertyCode = PropertyCode, .Format = MasterCurrency.CurrencyFormat}
        LastMonthView.GroupCode = CInt(GroupEnum.TotalLastMonth)
        LastMonthView.GroupName = LastMonthName
        LastMonthView.HeadCount = LastMonthCount
        LastMonthView.BasicSalary = LastMonthSum

        '******[Calculations for New Starters]********
        Dim NewStartersCount = (From TC In MonthlyPayrollReconciliationList
                                Where TC.GroupCode = NewStartersGroupCode And
                                       TC.DetailCode = HeadCountGroupCode).Sum(Function(x) x.Amount)

        Dim NewStartersSum = (From TC In MonthlyPayrollReconciliationList
                              Where TC.GroupCode = NewStartersGroupCode And
                                        TC.DetailCode = BasicSalaryGroupCode).Sum(Function(x) x.Amount)

        Dim NewStartersView As New ReconciliationView With {.ClusterCode = ClusterCode, .PropertyCode = PropertyCode, .Format = MasterCurrency.CurrencyFormat}
        NewStartersView.GroupCode = CInt(GroupEnum.NewEmployeesInTheMonth)
        NewStartersView.GroupName = NewStartersName
        NewStartersView.HeadCount = NewStartersCount
        NewStartersView.BasicSalary = NewStartersSum

        '******[Calculations for Terminated Employees]********
        Dim LeaverCount = (From TC In MonthlyPayrollReconciliationList
                           Where TC.GroupCode = LeaversGroupCode And
                                  TC.DetailCode = HeadCountGroupCode).Sum(Function(x) x.Amount)

        Dim LeaverSum = (From TC In MonthlyPayrollReconciliationList
                            Where TC.GroupCode = LeaversGroupCode And
                                      TC.DetailCode = BasicSalaryGroupCode).Sum(Function(x) x.Amount)

        Dim TerminatedEmployeesView As New ReconciliationView With {.ClusterCode = ClusterCode, .PropertyCode = PropertyCode, .Format = MasterCurrency.CurrencyFormat}
        TerminatedEmployeesView.GroupCode = CInt(GroupEnum.TerminatedEmployeesInTheMonth)
        TerminatedEmployeesView.GroupName = LeaversName
        TerminatedEmployeesView.HeadCount = LeaverCount
        TerminatedEmployeesView.BasicSalary = LeaverSum

        '*********************************************************
        Dim CurrentMonthView As New ReconciliationView With {.ClusterCode = ClusterCode, .PropertyCode = PropertyCode, .Format = MasterCurrency.CurrencyFormat}
        CurrentMonthView.GroupCode = CInt(GroupEnum.TotalCurrentMonth)
        CurrentMonthView.GroupName = CurrentMonthName
        CurrentMonthView.HeadCount = CurrentMonthCount
        CurrentMonthView.BasicSalary = CurrentMonthSum
        '*********************************************************
        Dim SalaryChangesView As New ReconciliationView With {.ClusterCode = ClusterCode, .PropertyCode = PropertyCode, .Format = MasterCurrency.CurrencyFormat}
        SalaryChangesView.GroupCode = CInt(GroupEnum.ChangesDuringThisMonth)
        SalaryChangesView.GroupName = SalaryChangesName
        SalaryChangesView.HeadCount = ChangesCount
        SalaryChangesView.BasicSalary = ChangesSum

        ' Rows are added as last month, current month, leavers, new starters, then changes, so
        ' list order is group codes 1, 5, 4, 3, 2 rather than ascending.
        Dim ReconciliationViewList As New List(Of ReconciliationView)
        ReconciliationViewList.Add(LastMonthView)
        ReconciliationViewList.Add(CurrentMonthView)
        ReconciliationViewList.Add(TerminatedEmployeesView)
        ReconciliationViewList.Add(NewStartersView)
        ReconciliationViewList.Add(SalaryChangesView)

        Return ReconciliationViewList
    End Function

    ''' <summary>
    ''' Produces one row per calculated payroll record that has both a matching converted exchange
    ''' rate and a matching employee entry in the filter view; the inner joins drop records lacking
    ''' either. HeadCount is fixed at 1, so summing rows yields a count.
    ''' </summary>
    Private Function GetNetSalaries() As List(Of NetSalariesView)
        ' Amount converts net salary to the master currency as NetSalary * ExchangeRate /
        ' MExchangeRate, e.g. 1000 * 2 / 4 = 500. If the net salary or the record's rate is
        ' missing, or the master rate is 0, the amount is 0 instead of failing on the division.
        Dim Result = (From MP In MonthlyPayRollQry
                      Join EX In ConvertedExchangeRateList
                           On MP.ClusterCode Equals EX.ClusterCode And MP.PropertyCode Equals EX.PropertyCode And MP.PayMonth Equals EX.PayMonth And MP.CurrencyCode Equals EX.CurrencyCode
                      Join F In FilterEmployeeTypeView
                           On MP.ClusterCode Equals F.ClusterCode And MP.PropertyCode Equals F.PropertyCode And MP.EmployeeNumber Equals F.EmployeeNumber And MP.PayMonth Equals F.PayMonth
                      Where MP.ClusterCode = ClusterCode And MP.PropertyCode = PropertyCode And MP.PayMonth = PayMonth And MP.Calculated
                      Select New NetSalariesView With {.ClusterCode = MP.ClusterCode,
                                                    .PropertyCode = MP.PropertyCode,
                                                    .PayMonth = MP.PayMonth,
                                                    .HeadCount = 1,
                                                    .Amount = CDec(If(MP.NetSalary.HasValue And MP.ExchangeRate.HasValue And
                                                        EX.MExchangeRate <> 0,
                                                        MP.NetSalary * MP.ExchangeRate / EX.MExchangeRate,
                                                        0))
                                                 }).ToList

        ' The master currency format is stamped on each materialised row after the query rather
        ' than inside the projection.
        For Each R In Result
            R.MasterCurrencyFormat = MasterCurrency.CurrencyFormat
        Next
        Return Result
    End Function

#Region "Overrides"
    ''' <summary>
    ''' Picks the template by the same cached option that getDatasource uses to choose its datasets.
    ''' </summary>
    Public Overrides Function LoadReport() As Byte()
        If ShowSalaryDistribution Then
            Return Global.Raldano.Daltedex.Reports.Functions.GetReprot(Global.Raldano.Daltedex.Reports.ReportEnum.LBANK03_Payroll_Reconciliation)
        End If

        Return Global.Raldano.Daltedex.Reports.Functions.GetReprot(Global.Raldano.Daltedex.Reports.ReportEnum.MonthlyPayroll06_PayrollReconciliationReport)
    End Function
    Public Overrides Function getDatasource() As List(Of System.Collections.IEnumerable)
        ' Fails before any query runs when the cluster, property, session or pay month is missing.
        If Not ValidFilters Then Throw New ReportException
        Dim Result As New List(Of System.Collections.IEnumerable)
        ' In distribution mode the dataset order is: reconciliation summary, net salary payable,
        ' then net salaries.
        If ShowSalaryDistribution Then
            Result.Add(GetBasicSalaryReconciliations)
            Result.Add(GetNetSalaryPayable)
            Result.Add(GetNetSalaries)
        Else
            Result.Add(GetMonthlyPayrollReconciliationDS)
        End If
        Return Result
    End Function
    Public Overrides Function GetProcessMethod() As BaseProcessingMethod
        ' Distribution-mode datasets are returned as built, with no post-processing step.
        If ShowSalaryDistribution Then
            Return Nothing
        End If
        Dim NumbersFormat = Helper.GetStringFormatExpression(Helper.StringFormatEnum.NumberFormat, Nothing)
        Dim PayrollRecDef As New List(Of String())
        ' A single definition row: the Amount field, head-count detail code "1", last-month group
        ' code "1" and the numeric format string.
        PayrollRecDef.Add(New String() {"Amount", CInt(DetailEnum.HeadCount).ToString, CInt(GroupEnum.TotalLastMonth).ToString, NumbersFormat})

        Return New CurrencyAndGroupAndThreeLevelAndEmployeeCrossTab(PayrollRecDef)
    End Function

    Public Overrides ReadOnly Property LoadMasterPage As Boolean
        Get
            Return True
        End Get
    End Property

    ''' <summary>
    ''' Cluster, property, session ID and pay month must each be non-empty; IsNullOrEmpty rejects
    ''' both Nothing and "".
    ''' </summary>
    Public Overrides ReadOnly Property ValidFilters As Boolean
        Get
            If String.IsNullOrEmpty(ClusterCode) OrElse String.IsNullOrEmpty(PropertyCode) Then Return False
            If String.IsNullOrEmpty(SessionID) Then Return False
            If String.IsNullOrEmpty(PayMonth) Then Return False
            Return True
        End Get
    End Property

    ''' <summary>
    ''' The view types the report exposes, listed by type name only.
    ''' </summary>
    Public Overrides ReadOnly Property MainViews As List(Of String)
        Get
            Dim Result As New List(Of String)
            Result.Add(GetType(MonthlyPayrollReconciliationView).Name)
            Result.Add(GetType(ReconciliationView).Name)
            Return Result
        End Get
    End Property

    Public Overrides ReadOnly Property LoadSignatures As Boolean
        Get
            Return True
        End Get
    End Property

    Public Overrides ReadOnly Property ApplyLexicon As Boolean
        Get
            ' Lexicon translation is applied only in distribution mode.
            Return ShowSalaryDistribution
        End Get
    End Property
    Public Overrides Sub RegisterOptions()
        Helper.AddToFilterCriteiraObj(FilterCriteiraObj, OptionsEnum.ShowSalaryDistribution)
        Helper.AddToFilterCriteiraObj(FilterCriteiraObj, OptionsEnum.HijriDates)
    End Sub
    Public Overrides Sub RegisterOtherOptions()
        ' Registers the report-view choice with value 1, then adds the signature options as a
        ' check-box list.
        FilterCriteiraObj.OtherOptionsSelectionList.Add(New DataSourceSelection(Of OtherOptionsEnum, KeyValuePair(Of Integer, String))(OtherOptionsEnum.ReportView,
                                                                                                                        1))
        'Report Signatures
        Helper.AddOtherOptionsToFilterCriteiraObj(Of SignatureOptions)(FilterCriteiraObj, OtherOptionsEnum.OtherCheckBoxList)
    End Sub
    Public Overrides Sub RegisterDateOptions()
        ' Pay month is the only date filter, and it is enabled and may fall outside the current
        ' period.
        FilterCriteiraObj.DateSelectionList.Add(New FilterSelection(Of DateSelectionEnum)(DateSelectionEnum.PayMonth, Nothing, New ReportAttributes With {.AcceptDateOutsidePeriod = True, .Enable = True}))
    End Sub
    Public Overrides Sub RegisterSortGroupOptions()
        Helper.RegisterDefaultSortGroupOptions(FilterCriteiraObj)
    End Sub
    Public Overrides Sub RegisterGroupingOptions()
        ' Grouping may combine the three admin-unit levels and employee, passed together as one
        ' flag set.
        RegisterGroupOptions(FilterCriteiraObj, GroupByOptions.AdminUnitFirstLevel Or GroupByOptions.AdminUnitSecondLevel Or GroupByOptions.AdminUnitThirdLevel Or GroupByOptions.Employee)
    End Sub
    Public Overrides Sub RegisterSortingOptions()
        ' Employee number and employee name are the two sort choices offered.
        Helper.AddToFilterCriteiraObj(FilterCriteiraObj, ReportSortingOption.EmployeeNumber)
        Helper.AddToFilterCriteiraObj(FilterCriteiraObj, ReportSortingOption.EmployeeName)
    End Sub

    Public Overrides Sub RegisterMultiSelectionOptions()
        Helper.RegisterMultiSelectionOptions(FilterCriteiraObj, MultiSelectionArrays.EmployeeTypes)
    End Sub
    Public Overrides Sub RegisterPrintOptions()
        Helper.RegisterDefaultPrintOptions(FilterCriteiraObj)
    End Sub


    Public Overrides ReadOnly Property ReportMainTitle As String
        Get
            ' The title is built from the standard report's enum in both modes, with the pay month
            ' as its detail part.
            Return GetReportMainTitle(Global.Raldano.Daltedex.Reports.ReportEnum.MonthlyPayroll06_PayrollReconciliationReport, MainTitleDetailPartEnum.PayMonth)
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
    Public Overrides ReadOnly Property LoadStyles As Boolean
        Get
            ' Styles load only for the standard layout, the inverse of ApplyLexicon.
            Return Not ShowSalaryDistribution
        End Get
    End Property
#End Region


#End Region

#Region "Views"
    ''' <summary>
    ''' Row shape for one employee: the three admin-unit levels (code, name and record order each),
    ''' occupation, currency and pay month, plus the termination, calculated, rate and basic-salary
    ''' fields.
    ''' </summary>
    Public Class ThreeLevelMonthlyPayrollView
        Inherits EmployeeBaseView

        Public Property EmployeeName As String
        Public Property EmployeeNameAlternate As String
        Public Property UnitID As Integer
        Public Property UnitCode As String
        Public Property UnitName As String
        Public Property RecordOrder As Integer?
        Public Property ParentUnitID As Integer?
        Public Property OccupationCode As String
        Public Property OccupationName As String
        Public Property Level1UnitCode As String
        Public Property Level1UnitName As String
        Public Property Level1RecordOrder As Integer?
        Public Property Level2UnitCode As String
        Public Property Level2UnitName As String
        Public Property Level2RecordOrder As Integer?
        Public Property Level3UnitCode As String
        Public Property Level3UnitName As String
        Public Property Level3RecordOrder As Integer?
        Public Property CurrencyCode As String
        Public Property PayMonth As String
        Public Property Terminated As Boolean?
        Public Property BasicSalary As Decimal

        Public Property Calculated As Boolean?
        Public Property ExchangeRate As Double?
    End Class

    ''' <summary>
    ''' Summary row shape pairing group and detail codes with their names, a head count, a
    ''' basic-salary total and the currency. Its codes are strings, unlike the integer GroupCode
    ''' compared in GetBasicSalaryReconciliations.
    ''' </summary>
    Public Class TotalView
        Inherits AdminUnitThreeLevelView
        Public Property GroupCode As String
        Public Property GroupName As String
        Public Property DetailCode As String
        Public Property DetailName As String
        Public Property HeadCount As Decimal
        Public Property BasicSalary As Decimal
        Public Property CurrencyCode As String
        Public Property CurrencyName As String
    End Class
#End Region

End Class
End Namespace
