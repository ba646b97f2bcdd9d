' Builds the data for a report of monthly allowances broken down by administrative section, for
' one cluster and property over the chosen pay months. getDatasource first checks ValidFilters and
' then hands back the single list built by MonthlyPayrollAllowanceDS. That list has three kinds of
' row: allowances with one of ten listed codes, each kept as its own detail column; every other
' cash allowance summed into one "Others" row per employee and month; and one leaves row per
' deduction record. The rows then get unit-level and employee-name data, may be summed across
' months when YTD is set, and are laid out by the cross-tab processor from GetProcessMethod. The
' Register overrides declare the filter controls whose values the data method later reads back
' through Helper.
Imports Raldano.Daltedex.Business.HR
Imports Raldano.Daltedex.Business.ST
Imports Raldano.Daltedex.Business.PR
Imports Raldano.Daltedex.Business.TR
Imports Raldano.Daltedex.Business.TK
Imports Raldano.Daltedex.Business.Reports.ReportViews
Imports Raldano.Daltedex.Entities
Imports Raldano.Daltedex.Entities.Extensions
Imports Raldano.Daltedex.EntityFramework
Imports Raldano.Daltedex.Persistence
Imports Raldano.Daltedex.Persistence.DBContext
Imports Raldano.Daltedex.Reports
Namespace Daltedex.Business.Reports

''' <summary>
''' Report class plugged into DaltedexReportBase. The base class calls the overrides below to get
''' data, the report layout, styles, titles and filter setup.
''' </summary>
Public Class CPAMonthlyAllowancesBySection

    Inherits DaltedexReportBase
#Region "Daltedex Report Base"
    Public Overrides ReadOnly Property GetStyle() As Raldano.Daltedex.Reports.ReportStyle
        Get
            Return ReportStyle.Classic2ColumnsDynamic
        End Get
    End Property

    ''' <summary>
    ''' Filter Mode
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Overrides ReadOnly Property FilterMode() As FilterModeEnum
        Get
            Return FilterModeEnum.Payroll
        End Get
    End Property

    ''' <summary>
    ''' Get Reports Datasources
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Overrides Function getDatasource() As System.Collections.Generic.List(Of System.Collections.IEnumerable)
        '- Check Filters
        If Not Me.ValidFilters Then
            ' Stops before any data is built, so MonthlyPayrollAllowanceDS never runs with an
            ' empty cluster, property or session, or with a pay month that fails CheckPayMonth.
            Throw New ReportException
        End If

        Dim DataSources As List(Of IEnumerable) = New List(Of IEnumerable)

        ' The report has exactly one dataset, so the list holds a single entry.
        DataSources.Add(MonthlyPayrollAllowanceDS)

        Return DataSources

    End Function

    ''' <summary>
    ''' Get Report  Datasource
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function MonthlyPayrollAllowanceDS() As List(Of Business.Reports.ReportViews.PayrollReportView)

        ' Localised labels. Cash and LeavesText are joined later into the two-line heading of the
        ' leaves column.
        Dim Cash As String = Lexicon.GetLexiconText("Paid")
        Dim LeavesText As String = Lexicon.GetLexiconText("Leaves")
        Dim PaidLeaves As String = Lexicon.GetLexiconText("PaidLeaves")
        ' Record type code given to every derived leaves row. It differs from the type 2 rows
        ' those leaves rows are built from.
        Dim backCode As Integer = 8
        Dim CurrecyManager = New CurrencyPrst(DataContext)

        ' Runs before any dataset is built, using the by-pay-month period mode.
        CreatePayMonthList(PeriodEnum.ByPayMonth)

        ' The options chosen on the filter screen are read back here. These are the employee
        ' statuses and the two zero-hiding switches registered in RegisterOptions and
        ' RegisterOtherOptions.
        Dim EmpStatusList As List(Of String) = Helper.GetEmployeeStatus(FilterCriteiraObj)
        Dim ShowHideZeroColumns As Boolean = Helper.GetShowHideZeroColumns(FilterCriteiraObj)
        Dim HideZeroRecords As Boolean = Helper.getHideZeroRecords(FilterCriteiraObj)
        ' Hiding zero columns turns on hiding of zero records too, so both downstream dataset
        ' calls get HideZeroRecords = True whenever ShowHideZeroColumns is set.
        If ShowHideZeroColumns Then
            HideZeroRecords = True
        End If

        ' Allowance definitions for this cluster and property, narrowed to ten fixed codes. Each
        ' is reduced to a (cluster, property, code) key that is used below to split the cash
        ' allowance rows into separate columns and "Others".
        Dim OtherAllowances = (From A In ST.GetAllowances(ClusterCode, PropertyCode)
                               Where A.AllowanceCode = "BN5" Or A.AllowanceCode = "ELG" Or _
                                                       A.AllowanceCode = "CAS" Or A.AllowanceCode = "FDA" Or _
                                                       A.AllowanceCode = "OTA" Or _
                                                       A.AllowanceCode = "OVT" Or _
                                                       A.AllowanceCode = "BN3" Or _
                                                       A.AllowanceCode = "BN2" Or _
                                                       A.AllowanceCode = "SVG" Or _
                                                       A.AllowanceCode = "TRN"
                               Select New With {A.ClusterCode, _
                                                A.PropertyCode, _
                                                A.AllowanceCode}).ToList
        ' Cash-type allowance rows per employee and pay month. Both the kept-code split and the
        ' Others split are taken from this one list.
        Dim OtherAllowancesList As List(Of Business.Reports.ReportViews.PayrollReportView) = PayrollAllowancesDS(AllowanceType.Cash, ShowHideZeroColumns, HideZeroRecords, EmpStatusList).ToList

        ' Inner join that keeps only rows whose DetailCode matches a listed code in the same
        ' cluster and property. These rows keep their own DetailCode and so appear as separate
        ' columns. If a code appeared twice in OtherAllowances for the same cluster and property,
        ' the matching rows would come out twice.
        Dim cases = (From MPA In OtherAllowancesList
                     Join P In OtherAllowances
                            On MPA.ClusterCode Equals P.ClusterCode _
                            And MPA.PropertyCode Equals P.PropertyCode _
                            And MPA.DetailCode Equals P.AllowanceCode
                     Select MPA).ToList

        ' The complement of the join above: rows with no matching listed code are grouped per
        ' employee, month, record type, currency, calculated flag and unit, and their amounts are
        ' summed. For example, HSG 100 and MOB 50 for one employee in one month become one
        ' "ZZOthers" row of 150. EmployeeName is not in the key, so these rows leave it unset.
        Dim others As List(Of Business.Reports.ReportViews.PayrollReportView) = (From MPA In OtherAllowancesList
                                                                                 Where Not OtherAllowances.Any(Function(A) _
                                                                                  MPA.ClusterCode = A.ClusterCode And _
                                                                                  MPA.PropertyCode = A.PropertyCode And _
                                                                                  MPA.DetailCode = A.AllowanceCode)
                                                                                 Group By MPA.ClusterCode, _
                                                                                    MPA.PropertyCode, _
                                                                                    MPA.PayMonth, _
                                                                                    MPA.EmployeeNumber, _
                                                                                    MPA.RecordTypeCode, _
                                                                                    MPA.RecordTypeName, _
                                                                                    MPA.CurrencyCode, _
                                                                                    MPA.Calculated, _
                                                                                    MPA.UnitID _
                                                                                    Into Group
                                                                                 Select New Business.Reports.ReportViews.PayrollReportView _
                                                                                  With {.ClusterCode = ClusterCode, _
                                                                                        .PropertyCode = PropertyCode,
                                                                                        .EmployeeNumber = EmployeeNumber,
                                                                                        .RecordTypeCode = RecordTypeCode,
                                                                                        .RecordTypeName = RecordTypeName,
                                                                                        .DetailCode = "ZZOthers",
                                                                                        .DetailName = "Others",
                                                                                         .Amount = Group.Sum(Function(x) x.Amount),
                                                                                        .PayMonth = PayMonth,
                                                                                         .CurrencyCode = CurrencyCode,
                                                                                         .Calculated = Calculated,
                                                                                         .UnitID = UnitID
                                                                                  }).ToList


        ' All salary rows for the same filters, using the master currency's decimal count and the
        ' selected report view. Only the deduction rows taken from this list are used below.
        Dim AllSalaries As List(Of PayrollReportView) = MonthlyPayRollAllSalariesDS( _
                             MasterCurrency.CurrencyDecimals,
                             Helper.GetReportView(FilterCriteiraObj), _
                             ShowHideZeroColumns, _
                             HideZeroRecords, _
                             EmpStatusList, _
                             False)


        ' Deferred query. It is run when the loop below walks it, and it keeps only rows with
        ' record type 2.
        Dim Deduction As IEnumerable(Of PayrollReportView) = From x In AllSalaries
                                                             Where x.RecordTypeCode = 2

        Dim Leaves As New List(Of PayrollReportView)


        ' One leaves row is made per type 2 row. Its amount is the gap between the actual basic
        ' salary and the due salary, so for example 3000 and 2400 give 600. The value is not
        ' rounded or clamped, so a due salary above the basic gives a negative amount.
        For Each item In Deduction
            ' DetailCode is left empty and DetailName holds the two-line heading, so every leaves
            ' row falls into one column. RecordTypeCode is replaced with backCode.
            Leaves.Add(New PayrollReportView With {.ClusterCode = item.ClusterCode, _
                              .PropertyCode = item.PropertyCode, _
                              .EmployeeNumber = item.EmployeeNumber, _
                              .EmployeeName = item.EmployeeName, _
                               .UnitID = item.UnitID, _
                               .Amount = (item.ActualBasicSalary - item.DueSalary), _
                               .PayMonth = item.PayMonth, _
                               .Calculated = item.Calculated, _
                               .Terminated = item.Terminated, _
                               .RecordTypeCode = backCode, _
                               .DetailCode = "", _
                               .DetailName = Cash & vbNewLine & LeavesText, _
                               .CurrencyCode = item.CurrencyCode, _
                               .CurrencyFormat = item.CurrencyFormat})
        Next

        ' The three row sets are joined in the order kept codes, Others, leaves, and the helper
        ' and the YTD grouping below then work on the joined list.
        Dim MonthlyPayrollAllowanceList As New List(Of PayrollReportView)

        MonthlyPayrollAllowanceList.AddRange(cases)
        MonthlyPayrollAllowanceList.AddRange(others)
        MonthlyPayrollAllowanceList.AddRange(Leaves)

        ' The helper is built over the joined list. Both flags are set before Execute, the call
        ' that acts on them. The unit-level fields and employee names that the YTD grouping uses
        ' as keys are filled by this step.
        Dim helperObj As EmployeeHelperClass(Of PayrollReportView) = GetEmployeeHelperClass(Of PayrollReportView)(MonthlyPayrollAllowanceList)
        helperObj.ApplyThreeLevelView = True
        helperObj.ApplyEmployeeName = True
        helperObj.Execute()

        ' YTD comes from the option added in RegisterOptions. When it is set, the monthly rows are
        ' summed across months.
        If YTD Then

            ' PayMonth, RecordTypeCode, Calculated and UnitID are left out of the key, so rows for
            ' the same employee, unit hierarchy, detail and currency are summed over all months.
            ' For example, Others of 150 in one month and 200 in the next give one row of 350. The
            ' resulting rows carry no pay month or record type.
            Dim YTDMonthlyPayrollAllowanceList As List(Of PayrollReportView) = (From P In MonthlyPayrollAllowanceList
                                                                              Group By P.ClusterCode, _
                                                                              P.PropertyCode, _
                                                                              P.EmployeeNumber, _
                                                                              P.EmployeeName, _
                                                                              P.UnitCode, _
                                                                              P.UnitName, _
                                                                              P.RecordOrder, _
                                                                              P.Level1UnitCode, _
                                                                              P.Level1UnitName, _
                                                                              P.Level1RecordOrder, _
                                                                              P.Level2UnitCode, _
                                                                              P.Level2UnitName, _
                                                                              P.Level2RecordOrder, _
                                                                              P.Level3UnitCode, _
                                                                              P.Level3UnitName, _
                                                                              P.Level3RecordOrder, _
                                                                              P.DetailCode, _
                                                                              P.DetailName, _
                                                                              P.CurrencyCode, _
                                                                              P.CurrencyName _
                                                                              Into Group _
                                                                              Select New PayrollReportView With
                                                                                       {.ClusterCode = ClusterCode, _
                                                                                        .PropertyCode = PropertyCode, _
                                                                                        .EmployeeNumber = EmployeeNumber, _
                                                                                        .EmployeeName = EmployeeName, _
                                                                                        .UnitCode = UnitCode,
                                                                                        .UnitName = UnitName,
                                                                                        .RecordOrder = RecordOrder,
                                                                                        .Level1UnitCode = Level1UnitCode,
                                                                                        .Level1UnitName = Level1UnitName,
                                                                                        .Level1RecordOrder = Level1RecordOrder,
                                                                                        .Level2UnitCode = Level2UnitCode,
                                                                                        .Level2UnitName = Level2UnitName,
                                                                                        .Level2RecordOrder = Level2RecordOrder,
                                                                                        .Level3UnitCode = Level3UnitCode,
                                                                                        .Level3UnitName = Level3UnitName,
                                                                                        .Level3RecordOrder = Level3RecordOrder,
                                                                                        .CurrencyCode = CurrencyCode,
                                                                                        .CurrencyName = CurrencyName,
                                                                                        .Amount = Group.Sum(Function(x) x.Amount),
                                                                                        .DetailCode = DetailCode,
                                                                                        .DetailName = DetailName
                                                                                       }).ToList

            ' Returns the per-employee totals in place of the monthly rows.
            Return YTDMonthlyPayrollAllowanceList

        End If

        ' Returns the monthly rows after the helper has filled in unit and name data.
        Return MonthlyPayrollAllowanceList

    End Function

    ''' <summary>
    ''' Valid Filters
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Overrides ReadOnly Property ValidFilters() As Boolean
        Get
            ' Validate Required fields
            If String.IsNullOrEmpty(ClusterCode) OrElse _
                String.IsNullOrEmpty(PropertyCode) OrElse Not (String.IsNullOrEmpty(SessionID) = False _
                                                            AndAlso CheckPayMonth(PayMonth)) Then
                ' Returned when the cluster or property is empty, when the session ID is empty, or
                ' when CheckPayMonth rejects the pay month. The double negative in the condition
                ' means both of the last two tests have to pass.
                Return False

            End If
            ' Every required filter passed, so getDatasource goes on to build the data.
            Return True
        End Get
    End Property
#End Region

#Region " Constructors "

    ''' <summary>
    ''' Passes the connection string and source straight to the base report. This class sets nothing
    ''' itself at construction.
    ''' </summary>
    Public Sub New(ByVal ConnectionString As String, ByVal Source As SourceEnum)
        MyBase.New(ConnectionString, Source)

    End Sub
    Public Overrides ReadOnly Property LoadMasterPage As Boolean
        Get
            Return True
        End Get
    End Property
#End Region
#Region "Report Loaders"
    ''' <summary>
    ''' Returns the stored report definition registered under this report's enum value, as raw
    ''' bytes.
    ''' </summary>
    Public Overrides Function LoadReport() As Byte()
        Return Raldano.Daltedex.Reports.Functions.GetReprot(ReportEnum.CPAMonthlyAllowancesBySection)
    End Function
    Public Overrides ReadOnly Property LoadStyles() As Boolean
        Get
            Return True
        End Get
    End Property
    ''' <summary>
    ''' Builds a cross tab over one value column, Amount. It uses a format string derived from the
    ''' master currency's decimal count, so the cells show that many decimals.
    ''' </summary>
    Public Overrides Function GetProcessMethod() As BaseProcessingMethod

        Dim listOfColumns As New List(Of String())

        Dim CurrencyFormat As String = Helper.GetStringFormatExpression(Helper.StringFormatEnum.CurrenyFormat, MasterCurrency.CurrencyDecimals.ToString)

        ' Each array describes one column: its field name, two numeric settings passed as strings,
        ' and the display format.
        listOfColumns.Add(New String() {"Amount", 1.ToString, 1.ToString, CurrencyFormat})

        ' The processor pivots by currency, the three unit levels and employee. This matches the
        ' three-level view and employee names set on the helper in MonthlyPayrollAllowanceDS.
        Return New CurrencyAndThreeLevelAndEmployeeCrossTab(listOfColumns, False)

    End Function
#End Region
#Region "Report Filters"
    ''' <summary>
    ''' Register Dat Options
    ''' </summary>
    ''' <remarks></remarks>
    Public Overrides Sub RegisterDateOptions()
        ' Offers a pay-month period selector that is enabled and accepts dates outside the period.
        ' The pay month it yields is the one ValidFilters checks.
        FilterCriteiraObj.DateSelectionList.Add(New FilterSelection(Of DateSelectionEnum)(DateSelectionEnum.PayMonthPeriod, _
                                                                               Nothing, _
                                                                               New ReportAttributes With {.AcceptDateOutsidePeriod = True, _
                                                                                                          .Enable = True}))
    End Sub
    ''' <summary>
    ''' Register Grouping Options
    ''' </summary>
    ''' <remarks></remarks>
    Public Overrides Sub RegisterGroupingOptions()
        ' The grouping flags are joined with Or into one set: the three administrative unit levels
        ' plus employee.
        RegisterGroupOptions(FilterCriteiraObj, GroupByOptions.AdminUnitFirstLevel Or GroupByOptions.AdminUnitSecondLevel _
            Or GroupByOptions.AdminUnitThirdLevel Or GroupByOptions.Employee)
    End Sub
    ''' <summary>
    ''' Register Multi Selection Options
    ''' </summary>
    ''' <remarks></remarks>
    Public Overrides Sub RegisterMultiSelectionOptions()
        ' Lets users pick several employee types and admin units. The chosen employee types feed
        ' the first sub-title.
        Helper.RegisterMultiSelectionOptions(FilterCriteiraObj, MultiSelectionArrays.EmployeeTypes Or MultiSelectionArrays.AdminUnits)
    End Sub
    ''' <summary>
    ''' Register Options
    ''' </summary>
    ''' <remarks></remarks>
    Public Overrides Sub RegisterOptions()
        ' Registers the YTD and the two zero-hiding switches, which MonthlyPayrollAllowanceDS
        ' reads back to pick its totalling and filtering.
        Helper.AddToFilterCriteiraObj(FilterCriteiraObj, OptionsEnum.YTD)
        Helper.AddToFilterCriteiraObj(FilterCriteiraObj, OptionsEnum.HideZeroRecords)
        Helper.AddToFilterCriteiraObj(FilterCriteiraObj, OptionsEnum.HideZeroColumns)
    End Sub
    ''' <summary>
    ''' Register other options
    ''' </summary>
    ''' <remarks></remarks>
    Public Overrides Sub RegisterOtherOptions()
        ' Adds the report view choice, read by Helper.GetReportView when the salary rows are
        ' fetched, then the employee status option read by Helper.GetEmployeeStatus, then a
        ' signature check-box list.
        Helper.AddOtherOptionsToFilterCriteiraObj(Of ReportType)(FilterCriteiraObj, OtherOptionsEnum.ReportView)
        AddEmployeeStatusOption()
        Helper.AddOtherOptionsToFilterCriteiraObj(Of SignatureOptions)(FilterCriteiraObj, OtherOptionsEnum.OtherCheckBoxList)
    End Sub
    ''' <summary>
    ''' Register paper size and print options
    ''' </summary>
    ''' <remarks></remarks>
    Public Overrides Sub RegisterPrintOptions()
        ' The only print option offered is colour printing.
        Helper.AddToFilterCriteiraObj(FilterCriteiraObj, PrintOptions.PrintInColors)
    End Sub
    ''' <summary>
    ''' Register default sort group options
    ''' </summary>
    ''' <remarks></remarks>
    Public Overrides Sub RegisterSortGroupOptions()
        ' The default sort and group setup is delegated to Helper, with nothing added here.
        Helper.RegisterDefaultSortGroupOptions(FilterCriteiraObj)
    End Sub
    ''' <summary>
    ''' Register Sorting Options
    ''' </summary>
    ''' <remarks></remarks>
    Public Overrides Sub RegisterSortingOptions()
        ' Rows can be sorted by employee number or by employee name.
        Helper.AddToFilterCriteiraObj(FilterCriteiraObj, ReportSortingOption.EmployeeNumber)
        Helper.AddToFilterCriteiraObj(FilterCriteiraObj, ReportSortingOption.EmployeeName)
    End Sub
#End Region
#Region "Report Titles"
    ''' <summary>
    ''' Report Main Title
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Overrides ReadOnly Property ReportMainTitle() As String
        Get
            ' Uses the main title registered for the MonthlyAllowances report rather than this
            ' report's own enum, with the pay month as the detail part.
            Return CStr(GetReportMainTitle(ReportEnum.MonthlyAllowances, MainTitleDetailPartEnum.PayMonth))
        End Get
    End Property
    ''' <summary>
    ''' Report Sub Title 1
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Overrides ReadOnly Property ReportSubTitle1() As String
        Get
            ' The first sub-title shows the employee types chosen in the multi-selection filter.
            Return GetSubTitle(SubTitle1Enum.EmployeeTypes)
        End Get
    End Property
    ''' <summary>
    ''' Report Sub Title 2
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Overrides ReadOnly Property ReportSubTitle2() As String
        Get
            ' The second sub-title shows the document status and the employee statuses.
            Return GetSubTitle(SubTitle2Enum.DocumentStatusAndEmployeesStatus)
        End Get
    End Property
#End Region
#Region "Signatures"
    ''' <summary>
    ''' Signatures
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Overrides ReadOnly Property LoadSignatures() As Boolean
        Get
            ' Tells the base report to load the signature block, in line with the signature
            ' options added in RegisterOtherOptions.
            Return True
        End Get
    End Property
#End Region

End Class

End Namespace
