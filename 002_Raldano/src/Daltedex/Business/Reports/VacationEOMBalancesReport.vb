' Builds a month-end vacation balance report for one cluster and property. It lists each employee
' who passes the filters against each vacation type, together with the closing balance for that
' type. getDatasource checks ValidFilters and then calls GetVacationEOMBalancesDS, whose list is
' the only data set it returns. GetProcessMethod turns that list into a three-level employee
' cross-tab keyed on CloseBalance. The Register overrides declare which dates, groupings,
' selections, options and sort orders the filter screen offers, and the title properties supply
' the header text.
Imports Raldano.Daltedex.Entities.Extensions.Helper
Imports Raldano.Daltedex.Reports
Imports Raldano.Daltedex.Persistence.DBContext

Namespace Daltedex.Business.Reports
Public Class VacationEOMBalancesReport
    Inherits DaltedexReportBase
    ''' <summary>
    ''' Tells the base class to build its filters in payroll mode, the same mode passed to
    ''' AddEmployeeStatusOption below.
    ''' </summary>
    Public Overrides ReadOnly Property FilterMode() As FilterModeEnum
        Get
            Return FilterModeEnum.Payroll
        End Get
    End Property
    ''' <summary>
    ''' Pairs each monthly payroll row with each vacation type of the cluster and property, then
    ''' left-joins the stored balances, so a type with no balance record still gives a row with
    ''' CloseBalance 0. For example, 2 filtered employees, 3 types and 1 balance record give 6 rows,
    ''' 5 of them zero.
    ''' </summary>
    Private Function GetVacationEOMBalancesDS() As List(Of ReportViews.VacationEOMBalancesView)

        ' When no vacation types were picked this is False, and the final Where then lets every
        ' vacation type through.
        Dim VacationTypesSelected As Boolean = Me(MultiSelectionArrays.VacationTypes)
        Dim MonthlyPayrollPrstObj = New MonthlyPayrollPrst(DataContext)
        ' Called before the queries below, which all filter on ConsideredPayrollMonths.
        CreatePayMonthList(PeriodEnum.ByPayMonth)
        Dim VacationTypePrstObj = New VacationTypePrst(DataContext)
        ' The balance query built from this object is not materialized; it is only enumerated
        ' inside the group join further down.
        Dim MonthlyPayrollVacationPrstObj = New MonthlyPayrollVacationPrst(DataContext)

        ''************************ Query EOM Balances for Vacation Types *******************************''
        Dim VacationEOMBalancesQry = (From PV In MonthlyPayrollVacationPrstObj.GetAll() Where PV.ClusterCode = ClusterCode _
                                      And PV.PropertyCode = PropertyCode And ConsideredPayrollMonths.Contains(PV.PayMonth)
                                      Select New With {PV.ClusterCode, PV.PropertyCode, PV.EmployeeNumber, _
                                                       PV.PayMonth, PV.VacationTypeCode, PV.CloseBalance})

        'Get monthly payroll for specified pay month
        Dim MonthlyPayrollsList As List(Of Entities.MonthlyPayroll) = (From MP In MonthlyPayrollPrstObj.GetAll() _
                                                                       Where MP.ClusterCode = ClusterCode _
                                                                      And MP.PropertyCode = PropertyCode And MP.PayMonth = PayMonth).ToList()

        ' MonthlyPayrollsList already holds only the single PayMonth, so the
        ' ConsideredPayrollMonths check in the Where keeps rows only when that month is also among
        ' the considered months. The inner Join drops payroll rows with no matching filter-view
        ' row. Group Join plus DefaultIfEmpty makes the balance side optional, which is why MV can
        ' be Nothing.
        Dim DBData = (From vEmpType In MonthlyPayrollsList _
                      From empV In VacationTypePrstObj.GetAll() _
                      Join F In GetFilterView(True) _
                        On vEmpType.ClusterCode Equals F.ClusterCode _
                        And vEmpType.PropertyCode Equals F.PropertyCode _
                        And vEmpType.EmployeeNumber Equals F.EmployeeNumber _
                        And vEmpType.PayMonth Equals F.PayMonth _
                      Group Join V In VacationEOMBalancesQry _
                        On vEmpType.ClusterCode Equals V.ClusterCode _
                        And vEmpType.PropertyCode Equals V.PropertyCode _
                        And vEmpType.EmployeeNumber Equals V.EmployeeNumber _
                        And empV.VacationTypeCode Equals V.VacationTypeCode _
                        And vEmpType.PayMonth Equals V.PayMonth Into vGroup = Group _
                      From MV In vGroup.DefaultIfEmpty() _
                      Where vEmpType.ClusterCode = ClusterCode And vEmpType.PropertyCode = PropertyCode _
                        And ConsideredPayrollMonths.Contains(vEmpType.PayMonth) _
                        And empV.ClusterCode = ClusterCode And empV.PropertyCode = PropertyCode _
                        And (Not VacationTypesSelected OrElse (VacationTypesSelected AndAlso VacationTypesArray.Contains( _
                                                 empV.VacationTypeCode))) _
                      Select New ReportViews.VacationEOMBalancesView With {
                        .ClusterCode = vEmpType.ClusterCode,
                        .PropertyCode = vEmpType.PropertyCode,
                        .EmployeeNumber = vEmpType.EmployeeNumber,
                        .UnitID = vEmpType.UnitID,
                        .EmployeeName = If(Not DisplayAlternateNames,
                                           If(EmployeeNamesMode = Entities.Extensions.Constants.EmployeeNamesModeEnum.FullName, vEmpType.Employee.EmployeeFullName,
                                              If(EmployeeNamesMode = Entities.Extensions.Constants.EmployeeNamesModeEnum.ShortName, vEmpType.Employee.EmployeeShortName, vEmpType.Employee.EmployeeStandardName)),
                                           If(EmployeeNamesMode = Entities.Extensions.Constants.EmployeeNamesModeEnum.FullName, vEmpType.Employee.EmployeeFullNameAlternate,
                                              If(EmployeeNamesMode = Entities.Extensions.Constants.EmployeeNamesModeEnum.ShortName, vEmpType.Employee.EmployeeShortNameAlternate, vEmpType.Employee.EmployeeStandardNameAlternate))),
                        .VacationTypeCode = empV.VacationTypeCode,
                        .VacationTypeName = If(Not DisplayAlternateNames, empV.VacationTypeName, empV.VacationTypeNameAlternate),
                        .CloseBalance = If(MV IsNot Nothing AndAlso MV.CloseBalance IsNot Nothing, MV.CloseBalance, 0)
                      }).ToList()

        ' The rows are wrapped in the employee helper with the three-level view switched on and
        ' executed, and then the same DBData list is returned.
        Dim ds = GetEmployeeHelperClass(Of ReportViews.VacationEOMBalancesView)(DBData)

        ds.ApplyThreeLevelView = True
        ds.Execute()
        Return DBData

    End Function

    ''' <summary>
    ''' Throws ReportException instead of returning an empty result when the filters are invalid.
    ''' Otherwise it returns a one-element list holding the balance rows.
    ''' </summary>
    Public Overrides Function getDatasource() As List(Of System.Collections.IEnumerable)
        If Not ValidFilters Then
            Throw New Entities.Extensions.ReportException
        End If

        Dim List = New List(Of System.Collections.IEnumerable)

        Dim vacationEOMBalanceds = GetVacationEOMBalancesDS()

        List.Add(vacationEOMBalanceds)

        Return List
    End Function

    ''' <summary>
    ''' Fails when the cluster, property or session ID is null or empty, or when CheckPayMonth
    ''' rejects PayMonth. All four must pass before any query runs.
    ''' </summary>
    Public Overrides ReadOnly Property ValidFilters() As Boolean
        Get
            If String.IsNullOrEmpty(ClusterCode) OrElse String.IsNullOrEmpty(PropertyCode) OrElse String.IsNullOrEmpty(SessionID) OrElse _
            Not CheckPayMonth(PayMonth) Then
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
    Public Overrides ReadOnly Property LoadMasterPage() As Boolean
        Get
            Return True
        End Get
    End Property
    ''' <summary>
    ''' Loads the report layout bytes for the VacationEOMBalances entry.
    ''' </summary>
    Public Overrides Function LoadReport() As Byte()
        Return GetReprot(ReportEnum.VacationEOMBalances)
    End Function
    Public Overrides ReadOnly Property LoadStyles() As Boolean
        Get
            Return True
        End Get
    End Property
    ''' <summary>
    ''' Declares a single measured field, CloseBalance, with its two flag strings as given and a
    ''' number-format expression. The result is a cross-tab that combines the three admin-unit
    ''' levels with employees.
    ''' </summary>
    Public Overrides Function GetProcessMethod() As BaseProcessingMethod

        Dim FieldList = New List(Of String())
        FieldList.Add(New String() {"CloseBalance", "1",
                                    "1", GetStringFormatExpression(StringFormatEnum.NumberFormat, Nothing)})

        Return New ThreeLevelAndEmployeeCrossTab(FieldList, True)
    End Function
    ''' <summary>
    ''' Registers only the payroll-period date choice. It is enabled and accepts dates outside the
    ''' period.
    ''' </summary>
    Public Overrides Sub RegisterDateOptions()
        FilterCriteiraObj.DateSelectionList.Add(New FilterSelection(Of DateSelectionEnum) _
                                                (DateSelectionEnum.PayrollPeriod, Nothing,
                                                 New ReportAttributes With {.AcceptDateOutsidePeriod = True, .Enable = True}))
    End Sub

    ''' <summary>
    ''' The flags are combined with Or, so all three admin-unit levels and the employee level are
    ''' offered together as grouping options.
    ''' </summary>
    Public Overrides Sub RegisterGroupingOptions()
        RegisterGroupOptions(FilterCriteiraObj, GroupByOptions.AdminUnitFirstLevel Or GroupByOptions.AdminUnitSecondLevel Or
                                 GroupByOptions.AdminUnitThirdLevel Or GroupByOptions.Employee)
    End Sub
    ''' <summary>
    ''' VacationTypes is registered here, and it is the same selection that GetVacationEOMBalancesDS
    ''' reads through the default indexer.
    ''' </summary>
    Public Overrides Sub RegisterMultiSelectionOptions()
        Helper.RegisterMultiSelectionOptions(FilterCriteiraObj, MultiSelectionArrays.Employees Or MultiSelectionArrays.EmployeeTypes Or
                              MultiSelectionArrays.AdminUnits Or MultiSelectionArrays.Occupations Or MultiSelectionArrays.VacationTypes)
    End Sub
    ''' <summary>
    ''' Adds page-break and Hijri-date options to the filter criteria.
    ''' </summary>
    Public Overrides Sub RegisterOptions()
        AddToFilterCriteiraObj(FilterCriteiraObj, OptionsEnum.PageBreak)
        AddToFilterCriteiraObj(FilterCriteiraObj, OptionsEnum.HijriDates)
    End Sub
    ''' <summary>
    ''' Adds the report-view option and an employee-status filter in payroll mode.
    ''' </summary>
    Public Overrides Sub RegisterOtherOptions()
        AddOtherOptionsToFilterCriteiraObj(Of ReportType)(FilterCriteiraObj, OtherOptionsEnum.ReportView)
        Me.AddEmployeeStatusOption(FilterModeEnum.Payroll)
    End Sub
    Public Overrides Sub RegisterPrintOptions()
        Helper.RegisterDefaultPrintOptions(FilterCriteiraObj)
    End Sub
    Public Overrides Sub RegisterSortGroupOptions()
        Helper.RegisterDefaultSortGroupOptions(FilterCriteiraObj)
    End Sub
    ''' <summary>
    ''' Offers sorting by employee number and by employee name only.
    ''' </summary>
    Public Overrides Sub RegisterSortingOptions()
        AddToFilterCriteiraObj(FilterCriteiraObj, ReportSortingOption.EmployeeNumber)
        AddToFilterCriteiraObj(FilterCriteiraObj, ReportSortingOption.EmployeeName)
    End Sub
    ''' <summary>
    ''' The main title carries the pay month as its detail part.
    ''' </summary>
    Public Overrides ReadOnly Property ReportMainTitle() As String
        Get
            Return GetReportMainTitle(ReportEnum.VacationEOMBalances, MainTitleDetailPartEnum.PayMonth)
        End Get
    End Property
    ''' <summary>
    ''' The first subtitle describes the selected employee types.
    ''' </summary>
    Public Overrides ReadOnly Property ReportSubTitle1() As String
        Get
            Return GetSubTitle(SubTitle1Enum.EmployeeTypes)
        End Get
    End Property
    ''' <summary>
    ''' The second subtitle describes the document status.
    ''' </summary>
    Public Overrides ReadOnly Property ReportSubTitle2() As String
        Get
            Return GetSubTitle(SubTitle2Enum.DocumentStatus)
        End Get
    End Property
End Class
End Namespace
