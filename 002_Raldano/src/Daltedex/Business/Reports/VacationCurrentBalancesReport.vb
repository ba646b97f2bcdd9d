' Builds a report that lists each filtered employee's current balance for each accrued vacation
' type, and registers the filter, grouping, sorting and variable options the report offers.
' getDatasource first checks that cluster, property and session are set. It then pairs every
' employee who passes the filter view and has at least one balance record with every accrued
' vacation type, optionally narrowed to the selected types. Each pair's balance comes from its own
' lookup, and admin-unit columns are then filled in across the whole list. The Register methods
' fill FilterCriteiraObj, which the data source reads back, while customized reports draw their
' rows from a separate custom data source given the same kind of filter view.
Namespace Daltedex.Business.Reports
Public Class VacationCurrentBalancesReport : Inherits HRBase
#Region "Constructors"
    Public Sub New(ConnectionString As String, Source As SourceEnum)
        MyBase.New(ConnectionString, Source)
    End Sub
#End Region

#Region "Properties"
    Public Overrides ReadOnly Property FilterMode As FilterModeEnum
        Get
            Return Entities.Extensions.FilterModeEnum.HR
        End Get
    End Property
    Public Overrides ReadOnly Property ReportID As Entities.Extensions.Constants.ReportType
        Get
            Return Entities.Extensions.Constants.ReportType.VacationCurrentBalance
        End Get
    End Property
    Public Overrides ReadOnly Property AllowCustomization As Boolean
        Get
            Return True
        End Get
    End Property
    ''' <summary>
    ''' Only one name is returned, taken from the row type's runtime name, which matches the single
    ''' list that getDatasource returns.
    ''' </summary>
    Public Overrides ReadOnly Property DataSetNames As List(Of String)
        Get
            Dim Names As New List(Of String)
            Dim VacationCurrentBalance As New Views.BuiltIn.HR.VacationCurrentBalance
            Names.Add(VacationCurrentBalance.GetType.Name)
            Return Names
        End Get
    End Property
#End Region

#Region "  DataSource"
    Public Overrides Function getDatasource() As System.Collections.Generic.List(Of System.Collections.IEnumerable)
        ' No query runs unless cluster, property and session are all non-empty; otherwise the
        ' caller gets a ReportException.
        If Not ValidFilters Then Throw New ReportException
        Dim ObjList As New List(Of IEnumerable)
        'DataSource
        Dim VacationRequests = GetVacationCurrentBalancesDataSource()
        ObjList.Add(VacationRequests)

        Return ObjList
    End Function
    Private Function GetVacationCurrentBalancesDataSource() As List(Of Views.BuiltIn.HR.VacationCurrentBalance)
        ' The default indexer with MultiSelectionArrays.VacationTypes tells whether the user
        ' picked vacation types; when it is False, every accrued type is kept.
        Dim VacationTypescodes As Boolean = Me(MultiSelectionArrays.VacationTypes)
        Dim EmployeesQuery = HR.GetEmployees(ClusterCode, PropertyCode, True)
        Dim VacationTypesQuery = ST.GetVacationTypes(ClusterCode, PropertyCode)
        Dim EmployeeVacationBalances = GetEmployeeVacationBalances(DataContext, ClusterCode, PropertyCode)
        ' Only accrued types qualify, matching the list offered in RegisterMultiSelectionOptions;
        ' when a selection exists, the type's code must also appear in VacationTypesArray.
        Dim VacationTypes As List(Of VacationType) = (From VacationType In VacationTypesQuery Where VacationType.Accrued = True AndAlso (Not VacationTypescodes OrElse (VacationTypescodes AndAlso VacationTypesArray.Contains(VacationType.VacationTypeCode)))).ToList
        ' An employee is kept only when a filter view row matches on cluster, property and
        ' employee number, and the employee has at least one balance record under the same three
        ' keys.
        Dim Employees As List(Of Employee) = (From Employee In EmployeesQuery
                                              Join F In GetFilterView() On Employee.ClusterCode Equals F.ClusterCode And Employee.PropertyCode Equals F.PropertyCode And Employee.EmployeeNumber Equals F.EmployeeNumber
                                              Where Employee.EmployeeVacationBalances.Any(Function(x) x.ClusterCode = Employee.ClusterCode And x.PropertyCode = Employee.PropertyCode And x.EmployeeNumber = Employee.EmployeeNumber)
                                              Select Employee).ToList
        Dim VacationCurrentBalancesDataSource As New List(Of Views.BuiltIn.HR.VacationCurrentBalance)

        ' Rows form a cross product of employees and vacation types, so 3 employees and 2 kept
        ' types give 6 rows. This includes pairs with no balance record of that type, whose
        ' balance is whatever the lookup returns.
        For Each Employee In Employees
            For Each VacationType In VacationTypes
                Dim vc As New Views.BuiltIn.HR.VacationCurrentBalance
                vc.ClusterCode = Employee.ClusterCode
                vc.PropertyCode = Employee.PropertyCode
                vc.EmployeeNumber = Employee.EmployeeNumber
                vc.EmployeeShortName = Employee.EmployeeShortName
                vc.EmployeeStandardName = Employee.EmployeeStandardName
                vc.EmployeeFullName = Employee.EmployeeFullName
                vc.EmployeeShortNameAlternate = Employee.EmployeeShortNameAlternate
                vc.EmployeeStandardNameAlternate = Employee.EmployeeStandardNameAlternate
                vc.EmployeeFullNameAlternate = Employee.EmployeeFullNameAlternate
                vc.EmployeeUnitID = Employee.UnitID
                vc.VacationTypeCode = VacationType.VacationTypeCode
                vc.VacationTypeName = VacationType.VacationTypeName
                vc.VacationTypeNameAlternate = VacationType.VacationTypeNameAlternate
                ' The balance is fetched separately for every employee and type pair, so the
                ' number of calls equals employees times types.
                Dim CurrentBalance = HR.GetEmployeeVacationCurrentBalance(Employee.ClusterCode, Employee.PropertyCode, Employee.EmployeeNumber, VacationType.VacationTypeCode)
                vc.CurrentBalance = CurrentBalance
                VacationCurrentBalancesDataSource.Add(vc)
            Next
        Next

        'Add Admin Unit
        ApplyThreeLevelAdminUnitView(ST, ClusterCode, PropertyCode, VacationCurrentBalancesDataSource)

        ' ApplyThreeLevelAdminUnitView has already run over this same list, so it sees every row
        ' only after all the balances are set.
        Return VacationCurrentBalancesDataSource
    End Function
#End Region

#Region "Filter Veriables"
    ''' <summary>
    ''' Only these three values are required, so an empty vacation type or employee selection still
    ''' counts as valid.
    ''' </summary>
    Public Overrides ReadOnly Property ValidFilters As Boolean
        Get
            If String.IsNullOrEmpty(ClusterCode) OrElse
               String.IsNullOrEmpty(PropertyCode) OrElse
               String.IsNullOrEmpty(SessionID)
                Return False
            End If


            Return True
        End Get
    End Property
#End Region

#Region "Master Down Text Header Footer"
    Public Overrides ReadOnly Property LoadMasterPage As Boolean
        Get
            Return True
        End Get
    End Property

#End Region

#Region "Load Report"
    Public Overrides Function LoadReport() As Byte()
        ' The layout bytes are chosen by the same ReportEnum value that ReportMainTitle uses.
        Return Raldano.Daltedex.Reports.Functions.GetReprot(Raldano.Daltedex.Reports.ReportEnum.VacationCurrentBalance)
    End Function
#End Region

    Public Overrides ReadOnly Property LoadStyles As Boolean
        Get
            Return True
        End Get
    End Property

#Region "   Process"
    Public Overrides Function GetProcessMethod() As BaseProcessingMethod
        ' Returning Nothing means this report has no processing method.
        Return Nothing
    End Function
#End Region

#Region "    Date Options"
    ''' <summary>
    ''' Left empty, so no date range is registered; the data source reads no dates.
    ''' </summary>
    Public Overrides Sub RegisterDateOptions()
    End Sub
#End Region

#Region "    Grouping Options"
    Public Overrides Sub RegisterGroupingOptions()
        ' The flags are combined with Or to offer grouping by any of the three admin unit levels
        ' or by employee. The admin unit levels come from the admin-unit pass in the data source,
        ' and the employee level comes from the employee fields on each row.
        RegisterGroupOptions(FilterCriteiraObj, GroupByOptions.AdminUnitFirstLevel Or GroupByOptions.AdminUnitSecondLevel Or GroupByOptions.AdminUnitThirdLevel Or GroupByOptions.Employee)
    End Sub
#End Region

#Region "    Multa Selection"
    ''' <summary>
    ''' The vacation types entry lists only accrued types for the current cluster and property. It
    ''' shows the alternate or standard name depending on DisplayAlternateNames and uses the String
    ''' type code as the value, which is the same code the data source compares with
    ''' VacationTypesArray.
    ''' </summary>
    Public Overrides Sub RegisterMultiSelectionOptions()
        ' Add Admin Unit To Multi Selection List
        FilterCriteiraObj.MultiSelectionList.Add(New DataSourceSelection(Of MultiSelectionArrays, Entities.Extensions.AnonymousTypes.DropDownTreeDS)(MultiSelectionArrays.AdminUnits))
        ' Add Employees To Multi Selection List
        FilterCriteiraObj.MultiSelectionList.Add(New DataSourceSelection(Of MultiSelectionArrays, Entities.Extensions.AnonymousTypes.DropDownTreeDS)(MultiSelectionArrays.Employees))
        ' Add Employee Types To Multi Selection List
        FilterCriteiraObj.MultiSelectionList.Add(New DataSourceSelection(Of MultiSelectionArrays, EmployeeType)(MultiSelectionArrays.EmployeeTypes))
        ' Add Vacation Types To Multi Selection List
        FilterCriteiraObj.MultiSelectionList.Add(New DataSourceSelection(Of MultiSelectionArrays, VacationType)(MultiSelectionArrays.VacationTypes, Nothing, (From x In ST.GetVacationTypes(ClusterCode, PropertyCode) Where x.Accrued).ToList(), CStr(IIf(DisplayAlternateNames, "VacationTypeNameAlternate", "VacationTypeName")), "VacationTypeCode", GetType(String)))
    End Sub
#End Region

#Region "    Options"
    Public Overrides Sub RegisterOptions()
        AddToFilterCriteiraObj(FilterCriteiraObj, OptionsEnum.PageBreak)
        AddToFilterCriteiraObj(FilterCriteiraObj, OptionsEnum.HijriDates)
    End Sub

#End Region

#Region "    Other Options"
    Public Overrides Sub RegisterOtherOptions()
        AddOtherOptionsToFilterCriteiraObj(Of ReportType)(FilterCriteiraObj, OtherOptionsEnum.ReportView)

        ' The employee status option is registered with the Payroll mode, even though FilterMode
        ' reports HR.
        AddEmployeeStatusOption(FilterModeEnum.Payroll)
    End Sub

#End Region

#Region "    Print Options"
    Public Overrides Sub RegisterPrintOptions()
        RegisterDefaultPrintOptions(FilterCriteiraObj)
    End Sub

#End Region

#Region "    Sort Grouping Options"
    Public Overrides Sub RegisterSortGroupOptions()
        RegisterDefaultSortGroupOptions(FilterCriteiraObj)
    End Sub
#End Region

#Region "    Sorting Options"
    Public Overrides Sub RegisterSortingOptions()
        AddToFilterCriteiraObj(FilterCriteiraObj, ReportSortingOption.EmployeeNumber)
        AddToFilterCriteiraObj(FilterCriteiraObj, ReportSortingOption.EmployeeName)
    End Sub
#End Region

#Region "    Title"
    Public Overrides ReadOnly Property ReportMainTitle As String
        Get
            ' MainTitleDetailPartEnum.None adds no detail part to the main title.
            Return GetReportMainTitle(Raldano.Daltedex.Reports.ReportEnum.VacationCurrentBalance, MainTitleDetailPartEnum.None)
        End Get
    End Property
    Public Overrides ReadOnly Property ReportSubTitle1 As String
        Get
            ' The first subtitle is built from the employee types selection.
            Return GetSubTitle(SubTitle1Enum.EmployeeTypes)
        End Get
    End Property
#End Region

#Region "     Variables"
    ''' <summary>
    ''' These variables cover name display, employee-number sorting and grouping, currency,
    ''' grouping, summarizing and date formats, so report layouts can read them.
    ''' </summary>
    Public Overrides Sub RegisterVariables()
        AddDisplayAlternateNamesVariable()
        AddEmployeeNamesModeVariable()
        AddSortByEmployeeNumberVariable()
        AddSortGroupByEmployeeNumberVariable()
        AddUseMultiCurrencyVariable()
        AddGroupByVariable()
        AddSummarizedVariable()
        AddDateAndTimeFormatVeriables()
        AddMasterCurrencyFormatVeriables()
    End Sub
#End Region

#Region "Get Custom Datasource"
    Protected Overrides ReadOnly Property GetCustomDatasource() As List(Of Business.Reports.CustomReport.DataSource.Base.Base)
        Get
            Dim ObjList As New List(Of Business.Reports.CustomReport.DataSource.Base.Base)
            ' The custom data source receives the data context, common variables, lexicon, the
            ' full filter criteria and the design-view flag.
            Dim VacationCurrentBalancesDS = New Business.Reports.CustomReport.DataSource.VacationCurrentBalance(DataContext, FilterCriteiraObj.CommonVeriables, Lexicon, FilterCriteiraObj, DesignView)
            ' GetFilterView is called here with True, unlike the call without an argument in the
            ' built-in data source, so the two paths may filter employees differently.
            VacationCurrentBalancesDS.FilterView = GetFilterView(True)
            ObjList.Add(VacationCurrentBalancesDS)
            Return ObjList
        End Get
    End Property
    Public Overrides ReadOnly Property NumberOfRecordInDesignView As Integer
        Get
            ' A fixed count of 5 is returned for design view, whatever the filters select.
            Return 5
        End Get
    End Property
#End Region

End Class
End Namespace
