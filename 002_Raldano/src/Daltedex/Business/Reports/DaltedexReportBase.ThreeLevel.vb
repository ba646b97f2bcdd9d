' The employees and monthly payrolls of the report's filter with their three admin unit levels, which
' the Daltedex reports read from their base (EmployeesInThreeLevelAdminUnits,
' MonthlyPayRollInThreeLevelAdminUnits).
Imports Raldano.Daltedex.Business.Reports.ReportViews

Namespace Daltedex.Business.Reports
Partial Public MustInherit Class DaltedexReportBase

    ''' <summary>
    ''' A helper that fills names and unit levels of the given rows for this report's filter.
    ''' </summary>
    Public Function GetEmployeeHelperClass(Of T)(ByRef Employees As List(Of T)) As EmployeeHelperClass(Of T)
        Return New EmployeeHelperClass(Of T)(DataContext, Employees, ClusterCode, PropertyCode, DisplayAlternateNames, EmployeeNamesMode, GetFilterView(True))
    End Function

    Private _EmployeesInThreeLevelAdminUnits As List(Of EmployeeView)
    ''' <summary>
    ''' The employees the filter keeps (each once), with the name the names mode asks for, their
    ''' unit and its three levels. Loaded once.
    ''' </summary>
    Public ReadOnly Property EmployeesInThreeLevelAdminUnits As List(Of EmployeeView)
        Get
            If _EmployeesInThreeLevelAdminUnits Is Nothing Then
                Dim Filter = GetFilterView(True)
                Dim Employees = (From E In New Persistence.DBContext.EmployeePrst(DataContext).GetAll()
                                 Where E.ClusterCode = ClusterCode And E.PropertyCode = PropertyCode And E.UnitID.HasValue And
                                       Filter.Any(Function(F) F.ClusterCode = E.ClusterCode And F.PropertyCode = E.PropertyCode And F.EmployeeNumber = E.EmployeeNumber)
                                 Select New EmployeeView With {
                                     .ClusterCode = E.ClusterCode, .PropertyCode = E.PropertyCode, .EmployeeNumber = E.EmployeeNumber,
                                     .UnitID = E.UnitID.Value, .GradeCode = E.GradeCode, .OccupationCode = E.OccupationCode, .CurrencyCode = E.CurrencyCode,
                                     .EmployeeTypeCode = E.EmployeeTypeCode, .EmployeeStateCode = E.EmployeeStateCode, .DefaultShiftCode = E.DefaultShiftCode,
                                     .Archived = E.Archived, .TerminationDate = E.TerminationDate, .StartDate = E.StartDate,
                                     .StartBasicSalary = E.StartBasicSalary, .CurrentBasicSalary = E.CurrentBasicSalary}).ToList()
                FillNamesAndUnits(Employees)
                _EmployeesInThreeLevelAdminUnits = Employees
            End If
            Return _EmployeesInThreeLevelAdminUnits
        End Get
    End Property

    Private _MonthlyPayRollInThreeLevelAdminUnits As List(Of MonthlyPayrollEmployeeView)
    ''' <summary>
    ''' The monthly payrolls of the considered pay months for the employees the filter keeps, with
    ''' the employee's name, the payroll's unit and its three levels; missing amounts read as zero.
    ''' Loaded once.
    ''' </summary>
    Public ReadOnly Property MonthlyPayRollInThreeLevelAdminUnits As List(Of MonthlyPayrollEmployeeView)
        Get
            If _MonthlyPayRollInThreeLevelAdminUnits Is Nothing Then
                Dim Payrolls = (From MP In FunctionsModule.GetMonthlyPayrolls(DataContext, ClusterCode, PropertyCode, ConsideredPayrollMonths, GetFilterView(True))
                                Where MP.UnitID.HasValue
                                Select New MonthlyPayrollEmployeeView With {
                                    .ClusterCode = MP.ClusterCode, .PropertyCode = MP.PropertyCode, .EmployeeNumber = MP.EmployeeNumber, .PayMonth = MP.PayMonth,
                                    .UnitID = MP.UnitID.Value, .GradeCode = MP.GradeCode, .OccupationCode = MP.OccupationCode, .EmployeeTypeCode = MP.EmployeeTypeCode,
                                    .CurrencyCode = MP.CurrencyCode, .BankBranchCode = MP.BankBranchCode, .Terminated = MP.Terminated, .Calculated = MP.Calculated,
                                    .NetSalary = If(MP.NetSalary, 0D), .BasicSalary = If(MP.BasicSalary, 0D), .ActualBasicSalary = If(MP.ActualBasicSalary, 0D),
                                    .SSSalary = If(MP.SSSalary, 0D), .TotalAllowances = If(MP.TotalAllowances, 0D), .TotalInKindAllowances = If(MP.TotalInkindAllowances, 0D),
                                    .GrossSalary = If(MP.GrossSalary, 0D), .DueSalary = If(MP.DueSalary, 0D), .TotalDeductions = If(MP.TotalDeductions, 0D),
                                    .WorkingDays = If(MP.WorkingDays, 0D), .ExchangeRate = If(MP.ExchangeRate, 1.0), .SSDays = If(MP.SSDays, 0D), .PaidDays = If(MP.PaidDays, 0D), .MonthPayrollDays = CInt(If(MP.MonthPayrollDays, 0D)),
                                    .StartDate = MP.Employee.StartDate, .SSNumber = MP.Employee.SSNumber, .EmployeeStateCode = MP.Employee.EmployeeStateCode}).ToList()
                FillNamesAndUnits(Payrolls)
                _MonthlyPayRollInThreeLevelAdminUnits = Payrolls
            End If
            Return _MonthlyPayRollInThreeLevelAdminUnits
        End Get
    End Property

    ''' <summary>
    ''' Whether the user's selection of the given multi-selection array is considered (Me(Array)).
    ''' </summary>
    Default Public ReadOnly Property ConsiderSelection(MultiSelectionArray As MultiSelectionArrays) As Boolean
        Get
            Return Helper.ConsiderSelectionArray(FilterCriteiraObj, MultiSelectionArray)
        End Get
    End Property

    ''' <summary>
    ''' The vacation type codes the user selected in this session.
    ''' </summary>
    Public ReadOnly Property VacationTypesArray As List(Of String)
        Get
            Return DataContext.Set(Of Entities.VacationTypesArray)().Where(Function(A) A.ClusterCode = ClusterCode AndAlso A.PropertyCode = PropertyCode AndAlso A.SessionID = SessionID).Select(Function(A) A.VacationTypeCode).ToList()
        End Get
    End Property

    ''' <summary>
    ''' The pre-employment check list codes the user selected in this session.
    ''' </summary>
    Public ReadOnly Property PreEmploymentCheckListArray As List(Of Integer)
        Get
            Return DataContext.Set(Of Entities.EmploymentCheckListArray)().Where(Function(A) A.ClusterCode = ClusterCode AndAlso A.PropertyCode = PropertyCode AndAlso A.SessionID = SessionID).Select(Function(A) A.CLCode).ToList()
        End Get
    End Property

    Private Sub FillNamesAndUnits(Of T As EmployeeView)(Rows As List(Of T))
        Dim HelperClass = GetEmployeeHelperClass(Rows)
        HelperClass.ApplyEmployeeName = True
        HelperClass.ApplyThreeLevelView = True
        HelperClass.Execute()
    End Sub

End Class
End Namespace
