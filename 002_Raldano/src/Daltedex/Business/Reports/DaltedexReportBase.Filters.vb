' The report base's filter builders that the Daltedex reports call:
' the employees, employee types and admin units the report's filter screen selected for the session
' (the multi-selection arrays), and the filter view joining them (TrainingBase.GetFilterView shows the join).
Imports Raldano.Daltedex.Entities
Imports Raldano.Daltedex.Persistence.DBContext

Namespace Daltedex.Business.Reports
Partial Public MustInherit Class DaltedexReportBase

    ''' <summary>
    ''' The employees of the cluster and property that the session selected. With no employee selected,
    ''' every employee when AllWhenNoneSelected is True, else Nothing.
    ''' </summary>
    Public Function GetEmployeesFilter(AllWhenNoneSelected As Boolean) As IQueryable(Of EmployeeFilterView)
        Dim Employees = New EmployeePrst(DataContext).GetAll.Where(Function(E) E.ClusterCode = ClusterCode AndAlso E.PropertyCode = PropertyCode)
        Dim Selected = DataContext.Set(Of EmployeesArray)().Where(Function(A) A.ClusterCode = ClusterCode AndAlso A.PropertyCode = PropertyCode AndAlso A.SessionID = SessionID)
        If Selected.Any() Then
            Employees = From E In Employees Join A In Selected On E.EmployeeNumber Equals A.EmployeeNumber Select E
        ElseIf Not AllWhenNoneSelected Then
            Return Nothing
        End If
        Return From E In Employees
               Select New EmployeeFilterView With {.ClusterCode = E.ClusterCode, .PropertyCode = E.PropertyCode, .EmployeeNumber = E.EmployeeNumber,
                                                   .EmployeeTypeCode = E.EmployeeTypeCode, .UnitID = E.UnitID, .OccupationCode = E.OccupationCode}
    End Function

    ''' <summary>
    ''' The employee types the user may view in the cluster and property, narrowed to those the session
    ''' selected when it selected any; CanViewSalaries is the user's right on the type.
    ''' </summary>
    Public Function GetEmployeeTypesFilter() As IQueryable(Of EmployeeTypeFilterView)
        Dim Types = New UserEmployeeTypePrst(DataContext).GetAll.Where(Function(U) U.UserID = UserID AndAlso U.ClusterCode = ClusterCode AndAlso U.PropertyCode = PropertyCode)
        Dim Selected = DataContext.Set(Of EmployeeTypesArray)().Where(Function(A) A.ClusterCode = ClusterCode AndAlso A.PropertyCode = PropertyCode AndAlso A.SessionID = SessionID)
        If Selected.Any() Then
            Types = From U In Types Join A In Selected On U.EmployeeTypeCode Equals A.EmployeeTypeCode Select U
        End If
        Return From U In Types
               Select New EmployeeTypeFilterView With {.ClusterCode = U.ClusterCode, .PropertyCode = U.PropertyCode, .EmployeeTypeCode = U.EmployeeTypeCode,
                                                       .CanViewSalaries = If(U.CanViewSalaries, False)}
    End Function

    ''' <summary>The admin units of the cluster and property that the session selected, or all of them when it selected none.</summary>
    Public Function GetAdminUnitsFilter() As IQueryable(Of AdminUnitFilterView)
        Dim Units = New AdminUnitPrst(DataContext).GetAll.Where(Function(U) U.ClusterCode = ClusterCode AndAlso U.PropertyCode = PropertyCode)
        Dim Selected = DataContext.Set(Of AdminUnitsArray)().Where(Function(A) A.ClusterCode = ClusterCode AndAlso A.PropertyCode = PropertyCode AndAlso A.SessionID = SessionID)
        If Selected.Any() Then
            Units = From U In Units Join A In Selected On U.UnitID Equals A.UnitID Select U
        End If
        Return From U In Units Select New AdminUnitFilterView With {.ClusterCode = U.ClusterCode, .PropertyCode = U.PropertyCode, .UnitID = U.UnitID}
    End Function

    Private _FilterView As IQueryable(Of FilterView)
    ''' <summary>
    ''' The report's employee filter: GetFilterView's rows unless the report has set its own.
    ''' </summary>
    Public Property FilterView As IQueryable(Of FilterView)
        Get
            If _FilterView Is Nothing Then _FilterView = GetFilterView()
            Return _FilterView
        End Get
        Set(value As IQueryable(Of FilterView))
            _FilterView = value
        End Set
    End Property

    ''' <summary>
    ''' The employees the report covers: the selected employees (a sample of the property's employees in
    ''' design view) of a selected admin unit and of an employee type the user may view. The rows are set
    ''' in the order the reports' own FilterView rows are (they union the two in one query).
    ''' </summary>
    Public Function GetFilterView(Optional GetEmployeeView As Boolean = True) As IQueryable(Of FilterView)
        Dim Employees = GetEmployeesFilter(True)
        If DesignView Then Employees = Employees.Take(NumberOfRecordInDesignView)
        If FilterMode = FilterModeEnum.Payroll Then
            ' A payroll report filters payroll rows: one row per employee and considered pay month, with
            ' the month's own unit and type (the pay month is what GetMonthlyPayrolls joins on).
            Return From MP In PayrollRowsOf(Employees)
                   Join A In GetAdminUnitsFilter() On MP.ClusterCode Equals A.ClusterCode And MP.PropertyCode Equals A.PropertyCode And MP.UnitID.Value Equals A.UnitID
                   Join T In GetEmployeeTypesFilter() On MP.ClusterCode Equals T.ClusterCode And MP.PropertyCode Equals T.PropertyCode And MP.EmployeeTypeCode Equals T.EmployeeTypeCode
                   Select New FilterView With {.ClusterCode = MP.ClusterCode, .PropertyCode = MP.PropertyCode, .CanViewSalaries = T.CanViewSalaries, .PayMonth = MP.PayMonth,
                                               .EmployeeNumber = MP.EmployeeNumber, .EmployeeTypeCode = MP.EmployeeTypeCode, .UnitID = MP.UnitID.Value, .OccupationCode = MP.OccupationCode}
        End If
        Return From E In Employees
               Join A In GetAdminUnitsFilter() On E.ClusterCode Equals A.ClusterCode And E.PropertyCode Equals A.PropertyCode And E.UnitID Equals A.UnitID
               Join T In GetEmployeeTypesFilter() On E.ClusterCode Equals T.ClusterCode And E.PropertyCode Equals T.PropertyCode And E.EmployeeTypeCode Equals T.EmployeeTypeCode
               Select New FilterView With {.ClusterCode = E.ClusterCode, .PropertyCode = E.PropertyCode, .CanViewSalaries = T.CanViewSalaries, .PayMonth = "",
                                           .EmployeeNumber = E.EmployeeNumber, .EmployeeTypeCode = E.EmployeeTypeCode, .UnitID = E.UnitID, .OccupationCode = E.OccupationCode}
    End Function

    ''' <summary>
    ''' The selected employees (all when none is selected) whose type the user may see, as filter rows.
    ''' </summary>
    Public Function GetFilterEmployeeTypesView() As IQueryable(Of FilterView)
        If FilterMode = FilterModeEnum.Payroll Then
            Return From MP In PayrollRowsOf(GetEmployeesFilter(True))
                   Join T In GetEmployeeTypesFilter() On MP.ClusterCode Equals T.ClusterCode And MP.PropertyCode Equals T.PropertyCode And MP.EmployeeTypeCode Equals T.EmployeeTypeCode
                   Select New FilterView With {.ClusterCode = MP.ClusterCode, .PropertyCode = MP.PropertyCode, .CanViewSalaries = T.CanViewSalaries, .PayMonth = MP.PayMonth,
                                               .EmployeeNumber = MP.EmployeeNumber, .EmployeeTypeCode = MP.EmployeeTypeCode, .UnitID = If(MP.UnitID, 0), .OccupationCode = MP.OccupationCode}
        End If
        Return GetEmployeesFilter(True).Join(GetEmployeeTypesFilter(), Function(E) New With {E.ClusterCode, E.PropertyCode, E.EmployeeTypeCode}, Function(T) New With {T.ClusterCode, T.PropertyCode, T.EmployeeTypeCode},
                 Function(E, T) New FilterView() With {.ClusterCode = E.ClusterCode, .PropertyCode = E.PropertyCode, .CanViewSalaries = T.CanViewSalaries, .PayMonth = "",
                                                       .EmployeeNumber = E.EmployeeNumber, .EmployeeTypeCode = E.EmployeeTypeCode, .UnitID = E.UnitID, .OccupationCode = E.OccupationCode})
    End Function

    ''' <summary>
    ''' The payroll rows of the given employees in the considered pay months (the pay month when none
    ''' is considered yet).
    ''' </summary>
    Private Function PayrollRowsOf(Employees As IQueryable(Of EmployeeFilterView)) As IQueryable(Of MonthlyPayroll)
        Dim Months = If(ConsideredPayrollMonths.Count = 0, New List(Of String) From {PayMonth}, ConsideredPayrollMonths.ToList())
        Return From MP In DataContext.Set(Of MonthlyPayroll)()
               Join E In Employees On MP.ClusterCode Equals E.ClusterCode And MP.PropertyCode Equals E.PropertyCode And MP.EmployeeNumber Equals E.EmployeeNumber
               Where Months.Contains(MP.PayMonth)
               Select MP
    End Function

End Class
End Namespace
