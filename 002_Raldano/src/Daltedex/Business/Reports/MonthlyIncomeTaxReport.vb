Imports Raldano.Daltedex
Imports Raldano.Daltedex.Business
Imports Raldano.Daltedex.Business.ST
Imports Raldano.Daltedex.Business.HR
Imports Raldano.Daltedex.Entities
Imports Raldano.Daltedex.Entities.Extensions
Imports Raldano.Daltedex.Business.Reports.Views
Imports Raldano.Daltedex.Business.Reports.View
Imports Raldano.Daltedex.Business.Reports.ReportViews
Imports Raldano.Daltedex.Business.Reports.Helper
Imports Raldano.Daltedex.Persistence
Imports Raldano.Daltedex.Reports
Imports Raldano.Daltedex.Resources
Namespace Daltedex.Business.Reports
    ''' <summary>
    ''' Produces the monthly income tax list: one row per calculated monthly payroll record in the
    ''' selected pay months, joined to the filter view and employee data, with basic salary and
    ''' income tax converted by the record's exchange rate. Both getDatasource and
    ''' GetCustomDatasource start from CreatePayMonthList(ByPayMonth) and GetFilterView. The
    ''' Register overrides define the filter screen, and RegisterVariables passes formats and
    ''' display settings.
    ''' </summary>
    Public Class MonthlyIncomeTaxReport
        Inherits MonthlyPayrollBase
        Public Overrides ReadOnly Property ReportID As Entities.Extensions.Constants.ReportType
            Get
                ' Identifies this report as Report_MonthlyIncomeTax to the base class.
                Return Constants.ReportType.Report_MonthlyIncomeTax
            End Get
        End Property

        Public Overrides ReadOnly Property AllowCustomization As Boolean
            Get
                ' Customization is enabled; DataSetNames and GetCustomDatasource are the overrides
                ' that describe the data a customized layout works with.
                Return True
            End Get
        End Property

        Public Overrides ReadOnly Property DataSetNames As List(Of String)
            Get
                ' The dataset name is the type name of BuiltIn.Payroll.MonthlyIncomeTax, so
                ' renaming that class renames the dataset listed here. The instance is created
                ' only to read its type.
                Dim _DatasetNames As New List(Of String)
                Dim _MonthlyIncomeTax As New BuiltIn.Payroll.MonthlyIncomeTax
                ' GetType().Name is the simple type name without its namespace, so the list holds
                ' the single entry MonthlyIncomeTax.
                _DatasetNames.Add(_MonthlyIncomeTax.GetType().Name)
                Return _DatasetNames
            End Get
        End Property


        Public Sub New(ByVal ConnectionString As String, ByVal Source As SourceEnum)
            MyBase.New(ConnectionString, Source)
        End Sub

        Public Overrides Function getDatasource() As System.Collections.Generic.List(Of System.Collections.IEnumerable)
            ' Invalid filters stop the report before any payroll query runs.
            If Me.ValidFilters = False Then Throw New ReportException
            Dim ItemsSource As New List(Of System.Collections.IEnumerable)
            ' The result always has one item, the built-in MonthlyIncomeTax list.
            ItemsSource.Add(GetMonthlyIncomeTaxDataSource())
            Return ItemsSource
        End Function

        Public Overrides ReadOnly Property FilterMode As FilterModeEnum
            Get
                ' Payroll filter mode, the same as the calculation report.
                Return FilterModeEnum.Payroll
            End Get
        End Property

        ''' <summary>
        ''' Loads payroll rows for the considered months and keeps only those matching the filter
        ''' view on cluster, property, employee number and pay month. It joins employee details and
        ''' drops uncalculated rows, where a Calculated of Nothing counts as False. With
        ''' HideZeroRecords on, rows whose unconverted IncomeTax is Nothing or 0 are also dropped: a
        ''' tax of 12.5 stays, a tax of 0 goes. With it off, every calculated row passes.
        ''' </summary>
        Function GetMonthlyIncomeTaxDataSource() As List(Of BuiltIn.Payroll.MonthlyIncomeTax)

            ' Runs before ConsideredPayrollMonths and GetFilterView are read, with months taken by
            ' pay month. GetCustomDatasource makes the same call first.
            CreatePayMonthList(PeriodEnum.ByPayMonth)
            ' Held in a local so the payroll query is built from the list just set by
            ' CreatePayMonthList.
            Dim _ConsideredPayrollMonths As List(Of String) = Me.ConsideredPayrollMonths
            ' The employee join below matches on EmployeeNumber alone, so this query is fetched
            ' with the same cluster and property codes as the payroll rows.
            Dim qEmployee As IQueryable(Of Employee) = Me.HR.GetEmployees(Me.ClusterCode, Me.PropertyCode, True)

            ' Payroll rows are requested for the cluster, property and considered months.
            Dim qMonthlyPayroll As IQueryable(Of MonthlyPayroll) = GetMonthlyPayrolls(Me.DataContext, Me.ClusterCode, Me.PropertyCode, _ConsideredPayrollMonths)
            ' Read once into a Boolean so the Where clause does not read FilterCriteiraObj for
            ' each row.
            Dim _HideZeroRecords As Boolean = Helper.getHideZeroRecords(FilterCriteiraObj)

            ' AsEnumerable moves the joins and projection into memory. Grade, occupation, currency
            ' and employee type names are read only when their code is set, otherwise left
            ' Nothing. TerminationDate is kept only for state code T with a date. CurrencyFormat
            ' appends one zero per currency decimal, so 2 decimals gives #,##0.00, and
            ' CurrencyDecimals is 0 without a currency. BasicSalary and IncomeTax are multiplied
            ' by ExchangeRate and become 0 when either value is missing; for example, a tax of 100
            ' at rate 3.75 gives 375.
            Dim FinalResult = (From MonthlyPayroll In qMonthlyPayroll.AsEnumerable
                               Join F In Me.GetFilterView On MonthlyPayroll.ClusterCode Equals F.ClusterCode And MonthlyPayroll.PropertyCode Equals F.PropertyCode And MonthlyPayroll.EmployeeNumber Equals F.EmployeeNumber And MonthlyPayroll.PayMonth Equals F.PayMonth
                               Join Employee In qEmployee On MonthlyPayroll.EmployeeNumber Equals Employee.EmployeeNumber
                               Where MonthlyPayroll.Calculated.GetValueOrDefault() = True And
                                    If(_HideZeroRecords = False OrElse _
                                       (_HideZeroRecords = True AndAlso (Not MonthlyPayroll.IncomeTax Is Nothing AndAlso MonthlyPayroll.IncomeTax <> 0)), True, False)
                               Select New BuiltIn.Payroll.MonthlyIncomeTax() _
                                   With {
                                        .ClusterCode = MonthlyPayroll.ClusterCode _
                                       , .PropertyCode = MonthlyPayroll.PropertyCode _
                                       , .PayMonth = MonthlyPayroll.PayMonth _
                                       , .EmployeeNumber = MonthlyPayroll.EmployeeNumber _
                                       , .EmployeeUnitID = MonthlyPayroll.UnitID _
                                       , .EmployeeShortName = Employee.EmployeeShortName _
                                       , .EmployeeShortNameAlternate = Employee.EmployeeShortNameAlternate _
                                       , .EmployeeStandardName = Employee.EmployeeStandardName _
                                       , .EmployeeStandardNameAlternate = Employee.EmployeeStandardNameAlternate _
                                       , .EmployeeFullName = Employee.EmployeeFullName _
                                       , .EmployeeFullNameAlternate = Employee.EmployeeFullNameAlternate _
                                       , .GradeCode = MonthlyPayroll.GradeCode _
                                       , .GradeName = If(MonthlyPayroll.GradeCode Is Nothing, Nothing, MonthlyPayroll.Grade.GradeName) _
                                       , .GradeNameAlternate = If(MonthlyPayroll.GradeCode Is Nothing, Nothing, MonthlyPayroll.Grade.GradeNameAlternate) _
                                       , .OccupationCode = MonthlyPayroll.OccupationCode _
                                       , .OccupationName = If(MonthlyPayroll.OccupationCode Is Nothing, Nothing, MonthlyPayroll.Occupation.OccupationName) _
                                       , .OccupationNameAlternate = If(MonthlyPayroll.OccupationCode Is Nothing, Nothing, MonthlyPayroll.Occupation.OccupationNameAlternate) _
                                       , .CurrencyCode = MonthlyPayroll.CurrencyCode _
                                       , .CurrencyName = If(MonthlyPayroll.CurrencyCode Is Nothing, Nothing, MonthlyPayroll.Currency.CurrencyName) _
                                       , .CurrencyNameAlternate = If(MonthlyPayroll.CurrencyCode Is Nothing, Nothing, MonthlyPayroll.Currency.CurrencyNameAlternate) _
                                       , .EmployeeStateCode = Employee.EmployeeStateCode _
                                       , .EmployeeStateName = Employee.EmployeeState.EmployeeStateName _
                                       , .EmployeeStateNameAlternate = Employee.EmployeeState.EmployeeStateNameAlternate _
                                       , .EmployeeTypeCode = MonthlyPayroll.EmployeeTypeCode _
                                       , .EmployeeTypeName = If(MonthlyPayroll.EmployeeTypeCode Is Nothing, Nothing, MonthlyPayroll.EmployeeType.EmployeeTypeName) _
                                       , .EmployeeTypeNameAlternate = If(MonthlyPayroll.EmployeeTypeCode Is Nothing, Nothing, MonthlyPayroll.EmployeeType.EmployeeTypeNameAlternate) _
                                       , .Archived = Employee.Archived _
                                       , .TerminationDate = If(Employee.EmployeeStateCode = "T" And Employee.TerminationDate.HasValue, Employee.TerminationDate, Nothing) _
                                       , .StartDate = Employee.StartDate _
                                       , .CanViewSalaries = F.CanViewSalaries _
                                       , .CurrencyDecimals = If(MonthlyPayroll.CurrencyCode Is Nothing, 0, MonthlyPayroll.Currency.CurrencyDecimals) _
                                       , .CurrencyFormat = "#,##0." & New String("0"c, If(MonthlyPayroll.CurrencyCode Is Nothing, 0, MonthlyPayroll.Currency.CurrencyDecimals)) _
                                       , .NationalNumber = Employee.NationalNumber _
                                       , .SSNumber = Employee.SSNumber _
                                       , .BasicSalary = If(MonthlyPayroll.BasicSalary IsNot Nothing AndAlso MonthlyPayroll.ExchangeRate IsNot Nothing,
                                                          CDec(MonthlyPayroll.BasicSalary) * CDec(MonthlyPayroll.ExchangeRate), 0D) _
                                       , .IncomeTax = If(MonthlyPayroll.IncomeTax IsNot Nothing AndAlso MonthlyPayroll.ExchangeRate IsNot Nothing,
                                                          CDec(MonthlyPayroll.IncomeTax) * CDec(MonthlyPayroll.ExchangeRate), 0D) _
                                        }).ToList

            ' Runs on the finished list, after ToList, so it sees only the rows that passed the
            ' joins and the zero filter.
            Me.ST.ApplyThreeLevelAdminUnitView(ClusterCode, PropertyCode, FinalResult)

            ' Returned to getDatasource, which wraps it as the only item of ItemsSource.
            Return FinalResult
        End Function

        ''' <summary>
        ''' No processing method for this report.
        ''' </summary>
        Public Overrides Function GetProcessMethod() As BaseProcessingMethod
            Return Nothing
        End Function

        Public Overrides ReadOnly Property LoadMasterPage As Boolean
            Get
                ' The master page is loaded, as in the calculation report.
                Return True
            End Get
        End Property

        Public Overrides Function LoadReport() As Byte()
            ' Loads the layout stored under the MonthlyIncomeTax key.
            Return Global.Raldano.Daltedex.Reports.Functions.GetReprot(Global.Raldano.Daltedex.Reports.ReportEnum.MonthlyIncomeTax)
        End Function

        Public Overrides ReadOnly Property LoadStyles As Boolean
            Get
                Return True
            End Get
        End Property

        Public Overrides Sub RegisterDateOptions()
            ' Offers an attendance date that may fall outside the selected period.
            FilterCriteiraObj.DateSelectionList.Add(
                New FilterSelection(Of DateSelectionEnum)(DateSelectionEnum.AttendanceDate,
                                                          Nothing,
                                                          New ReportAttributes With {.AcceptDateOutsidePeriod = True, .Enable = True}))
        End Sub

        Public Overrides Sub RegisterGroupingOptions()
            ' Offers grouping by the three admin unit levels, matching the three-level view
            ' applied in GetMonthlyIncomeTaxDataSource, or by employee; the flags are combined
            ' with Or.
            Me.RegisterGroupOptions(FilterCriteiraObj, GroupByOptions.AdminUnitFirstLevel Or GroupByOptions.AdminUnitSecondLevel Or GroupByOptions.AdminUnitThirdLevel Or GroupByOptions.Employee)
        End Sub

        Public Overrides Sub RegisterMultiSelectionOptions()
            ' Same four selection kinds as the calculation report, combined into one flag value.
            Helper.RegisterMultiSelectionOptions(FilterCriteiraObj, MultiSelectionArrays.Employees Or MultiSelectionArrays.EmployeeTypes Or MultiSelectionArrays.AdminUnits Or MultiSelectionArrays.Occupations)
        End Sub

        Public Overrides Sub RegisterOptions()
            ' The Hijri dates option is registered first, before HideZeroRecords.
            AddToFilterCriteiraObj(FilterCriteiraObj, OptionsEnum.HijriDates)
            ' getHideZeroRecords reads this option from FilterCriteiraObj in
            ' GetMonthlyIncomeTaxDataSource.
            AddToFilterCriteiraObj(FilterCriteiraObj, OptionsEnum.HideZeroRecords)
        End Sub

        Public Overrides Sub RegisterOtherOptions()
            ' Report-view choice typed by ReportType, then the employee status option.
            Helper.AddOtherOptionsToFilterCriteiraObj(Of ReportType)(FilterCriteiraObj, OtherOptionsEnum.ReportView)
            AddEmployeeStatusOption()
        End Sub

        Public Overrides Sub RegisterPrintOptions()
            ' Shared default print options.
            Helper.RegisterDefaultPrintOptions(FilterCriteiraObj)
        End Sub

        Public Overrides Sub RegisterSortGroupOptions()
            ' Uses the shared default sort-group options from the base helpers.
            RegisterDefaultSortGroupOptions(FilterCriteiraObj)
        End Sub

        Public Overrides Sub RegisterSortingOptions()
            ' Two sorting choices, by employee number and by employee name, registered in that
            ' order.
            AddToFilterCriteiraObj(FilterCriteiraObj, ReportSortingOption.EmployeeNumber)
            AddToFilterCriteiraObj(FilterCriteiraObj, ReportSortingOption.EmployeeName)
        End Sub

        Public Overrides ReadOnly Property ReportMainTitle As String
            Get
                ' The title comes from the MonthlyIncomeTax report key with the pay month as its
                ' detail part.
                Return GetReportMainTitle(Global.Raldano.Daltedex.Reports.ReportEnum.MonthlyIncomeTax, MainTitleDetailPartEnum.PayMonth)
            End Get
        End Property

        Public Overrides ReadOnly Property ReportSubTitle1 As String
            Get
                ' The first subtitle reflects the employee-type selection.
                Return GetSubTitle(SubTitle1Enum.EmployeeTypes)
            End Get
        End Property

        Public Overrides ReadOnly Property ReportSubTitle2 As String
            Get
                ' A second subtitle reflects document status; the calculation report sets no
                ' second subtitle.
                Return GetSubTitle(SubTitle2Enum.DocumentStatus)
            End Get
        End Property

        Public Overrides Sub RegisterVariables()
            ' No local currency gives a LocalCurrencyFormat of Nothing rather than an error.
            Dim LocalCurrency As CurrencyView = Helper.GetLocalCurrency(DataContext, ClusterCode, PropertyCode)
            ReportVariables.Add("LocalCurrencyFormat", If(LocalCurrency IsNot Nothing, LocalCurrency.CurrencyFormat, Nothing))

            ' After the local currency format come the date and time, name display, grouping,
            ' sorting and summary variables.
            AddDateAndTimeFormatVeriables()
            AddDisplayAlternateNamesVariable()
            AddEmployeeNamesModeVariable()
            AddGroupByVariable()
            ' Two sort variables follow, one for sorting and one for sort-grouping by employee
            ' number.
            AddSortByEmployeeNumberVariable()
            AddSortGroupByEmployeeNumberVariable()
            AddSummarizedVariable()
        End Sub

        Public Overrides ReadOnly Property ValidFilters As Boolean
            Get
                ' Cluster, property, session and a pay month that passes CheckPayMonth are all
                ' required. getDatasource throws ReportException when any one is missing.
                If String.IsNullOrEmpty(ClusterCode) OrElse
                  String.IsNullOrEmpty(PropertyCode) OrElse
                  String.IsNullOrEmpty(SessionID) OrElse
                  Not CheckPayMonth(PayMonth) Then
                    ' Any one failed check returns False; for example, a PayMonth failing
                    ' CheckPayMonth still fails even with all three codes set.
                    Return False
                End If
                Return True
            End Get
        End Property

        Protected Overrides ReadOnly Property GetCustomDatasource As List(Of CustomReport.DataSource.Base.Base)
            Get
                ' Returns a list holding a single CustomReport MonthlyIncomeTax source.
                Dim DataSources As New List(Of CustomReport.DataSource.Base.Base)
                ' The custom data source gets the same filter view as the built-in list. Its rows
                ' are therefore limited by the same month list and filters.
                CreatePayMonthList(PeriodEnum.ByPayMonth)
                ' The source receives the data context, the common variables, the lexicon, the
                ' whole filter criteria and DesignView.
                Dim MonthlyIncomeTax = New CustomReport.DataSource.MonthlyIncomeTax(DataContext, FilterCriteiraObj.CommonVeriables, Lexicon, FilterCriteiraObj, DesignView)
                MonthlyIncomeTax.FilterView = Me.GetFilterView
                ' Added only after FilterView is set, so the list never holds this source without
                ' its filter view.
                DataSources.Add(MonthlyIncomeTax)
                Return DataSources
            End Get
        End Property

        Public Overrides ReadOnly Property NumberOfRecordInDesignView As Integer
            Get
                ' Only five rows are used in the design view.
                Return 5
            End Get
        End Property

    End Class
End Namespace
