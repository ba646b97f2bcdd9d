' Data members of the Daltedex new employees report: the
' query over any entity set of the report's context (GenericRepository), the HR controllers it reads
' employees' currencies and the month's terminations through, the report's employees with names,
' occupation and unit levels (GetEmployeesView), and the admin unit and employee type pairs the
' filter keeps with the user's right to see salaries (FiltersDs).
Imports Raldano.Daltedex.Business.HR
Imports Raldano.Daltedex.Business.Reports.ReportViews
Imports Raldano.Daltedex.Entities
Imports Raldano.Daltedex.EntityFramework

Namespace Daltedex.Business.Reports

Partial Public Class NewEmployeesReport

    Private _GenericRepository As GenericRepository
    ''' <summary>The queries of the report's context.</summary>
    Private ReadOnly Property GenericRepository As GenericRepository
        Get
            If _GenericRepository Is Nothing Then _GenericRepository = New GenericRepository(DataContext)
            Return _GenericRepository
        End Get
    End Property

    Private _EmployeeController As EmployeeController
    ''' <summary>The employee controller over the report's context.</summary>
    Private ReadOnly Property EmployeeController As EmployeeController
        Get
            If _EmployeeController Is Nothing Then _EmployeeController = New EmployeeController(DataContext)
            Return _EmployeeController
        End Get
    End Property

    Private _EmployeeTerminationController As EmployeeTerminationController
    ''' <summary>The employee termination controller over the report's context.</summary>
    Private ReadOnly Property EmployeeTerminationController As EmployeeTerminationController
        Get
            If _EmployeeTerminationController Is Nothing Then _EmployeeTerminationController = New EmployeeTerminationController(DataContext)
            Return _EmployeeTerminationController
        End Get
    End Property

    ''' <summary>
    ''' The employees of the report's filter (GetFilterView) with the name the names mode asks for, their
    ''' occupation's name (alternate name where the criteria show alternate names), unit and three unit levels.
    ''' </summary>
    Private Function GetEmployeesView(Criteria As FilterCriteira, GetEmployeeView As Boolean) As List(Of EmployeeView)
        Dim Filter = GetFilterView(GetEmployeeView)
        Dim Employees = (From E In New Persistence.DBContext.EmployeePrst(DataContext).GetAll()
                         Where E.ClusterCode = ClusterCode And E.PropertyCode = PropertyCode And E.UnitID.HasValue And
                               Filter.Any(Function(F) F.ClusterCode = E.ClusterCode And F.PropertyCode = E.PropertyCode And F.EmployeeNumber = E.EmployeeNumber)
                         Select New EmployeeView With {
                             .ClusterCode = E.ClusterCode, .PropertyCode = E.PropertyCode, .EmployeeNumber = E.EmployeeNumber,
                             .UnitID = E.UnitID.Value, .OccupationCode = E.OccupationCode, .CurrencyCode = E.CurrencyCode,
                             .EmployeeTypeCode = E.EmployeeTypeCode, .StartDate = E.StartDate, .CurrentBasicSalary = E.CurrentBasicSalary}).ToList()
        Dim HelperClass = GetEmployeeHelperClass(Employees)
        HelperClass.ApplyEmployeeName = True
        HelperClass.ApplyThreeLevelView = True
        HelperClass.Execute()
        Dim Alternate = Criteria.CommonVeriables.DisplayAlternateNames
        Dim Occupations = DataContext.Set(Of Occupation)().Where(Function(O) O.ClusterCode = ClusterCode And O.PropertyCode = PropertyCode).ToList()
        For Each Employee In Employees
            Dim Code = Employee.OccupationCode
            Dim Occupation = Occupations.FirstOrDefault(Function(O) O.OccupationCode = Code)
            If Occupation IsNot Nothing Then Employee.OccupationName = If(Alternate, Occupation.OccupationNameAlternate, Occupation.OccupationName)
        Next
        Return Employees
    End Function

    Private _FiltersDs As List(Of FilterView)
    ''' <summary>
    ''' The admin units the session selected paired with the employee types the user may view (narrowed
    ''' to the selected ones), each with the user's right to see the type's salaries; read once.
    ''' </summary>
    Private ReadOnly Property FiltersDs As List(Of FilterView)
        Get
            If _FiltersDs Is Nothing Then
                _FiltersDs = (From A In GetAdminUnitsFilter()
                              Join T In GetEmployeeTypesFilter() On A.ClusterCode Equals T.ClusterCode And A.PropertyCode Equals T.PropertyCode
                              Select New FilterView With {.ClusterCode = A.ClusterCode, .PropertyCode = A.PropertyCode, .UnitID = A.UnitID,
                                                          .EmployeeTypeCode = T.EmployeeTypeCode, .CanViewSalaries = T.CanViewSalaries}).ToList()
            End If
            Return _FiltersDs
        End Get
    End Property

End Class

Partial Public Class FilterCriteira
    ''' <summary>The sorting choice (SortingSelectionOption) under the name the new employees report reads.</summary>
    Public ReadOnly Property SortOptions As DataSourceSelection(Of Type, KeyValuePair(Of Integer, String))
        Get
            Return SortingSelectionOption
        End Get
    End Property
End Class

''' <summary>The queries of one context: any entity set as a query.</summary>
Public Class GenericRepository
    Private ReadOnly DataContext As DaltedexEntities

    Public Sub New(DataContext As DaltedexEntities)
        Me.DataContext = DataContext
    End Sub

    Public Function GetQuery(Of T As Class)() As IQueryable(Of T)
        Return DataContext.Set(Of T)()
    End Function
End Class

End Namespace

Namespace Daltedex.Business.HR

''' <summary>The employee queries of the reports, over one context.</summary>
Public Class EmployeeController
    Private ReadOnly DataContext As DaltedexEntities

    Public Sub New(DataContext As DaltedexEntities)
        Me.DataContext = DataContext
    End Sub

    ''' <summary>The controller the caller holds (its report's, over the report's context).</summary>
    Public ReadOnly Property GetInstance As EmployeeController
        Get
            Return Me
        End Get
    End Property

    ''' <summary>The cluster's currencies that the given employees are paid in.</summary>
    Public Function GetEmployeesCurrencies(Employees As List(Of Reports.ReportViews.EmployeeView), ClusterCode As String) As List(Of Currency)
        Dim Codes = Employees.Where(Function(E) E.CurrencyCode IsNot Nothing).Select(Function(E) E.CurrencyCode).Distinct().ToList()
        Return DataContext.Set(Of Currency)().Where(Function(C) C.ClusterCode = ClusterCode And Codes.Contains(C.CurrencyCode)).ToList()
    End Function
End Class

''' <summary>The employee termination queries of the reports, over one context.</summary>
Public Class EmployeeTerminationController
    Private ReadOnly DataContext As DaltedexEntities

    Public Sub New(DataContext As DaltedexEntities)
        Me.DataContext = DataContext
    End Sub

    ''' <summary>The controller the caller holds (its report's, over the report's context).</summary>
    Public ReadOnly Property GetInstance As EmployeeTerminationController
        Get
            Return Me
        End Get
    End Property

    ''' <summary>
    ''' The terminations of the property's pay months that start within FirstDate..LastDate, whatever the
    ''' report's filter (reverted ones left out when ExcludeReverted), with their employees, in the
    ''' chosen sort order (termination date, employee name, else employee number).
    ''' </summary>
    Public Function GetEmployeeTerminationForMonthNoFilters(ClusterCode As String, PropertyCode As String, FirstDate As Date, LastDate As Date, ExcludeReverted As Boolean,
                                                           SortOptions As Reports.DataSourceSelection(Of Type, KeyValuePair(Of Integer, String))) As List(Of CareerTermination)
        Dim Months = DataContext.Set(Of PayrollMonth)().Where(Function(M) M.ClusterCode = ClusterCode And M.PropertyCode = PropertyCode And M.FirstDate >= FirstDate And M.FirstDate <= LastDate).Select(Function(M) M.PayMonth).ToList()
        Dim Terminations = DataContext.Set(Of CareerTermination)().Include("Employee").
            Where(Function(T) T.ClusterCode = ClusterCode And T.PropertyCode = PropertyCode And Months.Contains(T.PayMonth) And Not (ExcludeReverted And T.Reverted)).ToList()
        Dim SortBy = If(SortOptions Is Nothing OrElse SortOptions.Value Is Nothing, Reports.ReportSortingOption.EmployeeNumber, CType(SortOptions.Value, Reports.ReportSortingOption))
        Select Case SortBy
            Case Reports.ReportSortingOption.TerminationDate
                Return Terminations.OrderBy(Function(T) T.MovementDate).ThenBy(Function(T) T.EmployeeNumber).ToList()
            Case Reports.ReportSortingOption.EmployeeName
                Return Terminations.OrderBy(Function(T) If(T.Employee Is Nothing, Nothing, T.Employee.EmployeeFullName)).ThenBy(Function(T) T.EmployeeNumber).ToList()
            Case Else
                Return Terminations.OrderBy(Function(T) T.EmployeeNumber).ToList()
        End Select
    End Function
End Class

End Namespace
