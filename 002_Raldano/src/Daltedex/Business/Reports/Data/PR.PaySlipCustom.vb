' The custom payslip's data methods (PaySlipCustomReport.vb): the pay
' period's begin and end dates, the payroll rows, vacations, deductions, allowances and vacation balances of
' the filtered employees, and each employee's latest career termination. They follow the Daltedex PayslipReport
' and the sibling line's payslip lists.
Imports Raldano.Daltedex.Business.Reports.ReportViews
Imports Raldano.Daltedex.Entities

Namespace Daltedex.Business.Reports
Partial Public Class PaySlipCustomReport

    ''' <summary>
    ''' The first date of the from pay month; Nothing when the pay month is not in the list.
    ''' </summary>
    Public ReadOnly Property BeginDate As Date?
        Get
            If Not _BeginDate.HasValue Then _BeginDate = PayMonthFirstDate(FromPayMonth)
            Return _BeginDate
        End Get
    End Property

    ''' <summary>
    ''' The first date of the to pay month; Nothing when the pay month is not in the list.
    ''' </summary>
    Public ReadOnly Property EndDate As Date?
        Get
            If Not _EndDate.HasValue Then _EndDate = PayMonthFirstDate(ToPayMonth)
            Return _EndDate
        End Get
    End Property

    Private Function PayMonthFirstDate(Month As String) As Date?
        Dim PM = PayRollMonthList.FirstOrDefault(Function(P) P.PayMonth = Month)
        If PM Is Nothing Then Return Nothing
        Return PM.FirstDate
    End Function

    ''' <summary>
    ''' The payroll rows of the considered pay months for the employees the filter keeps. Built once.
    ''' </summary>
    Public ReadOnly Property MonthlyPayRollQry As List(Of MonthlyPayroll)
        Get
            If _MonthlyPayRollQry Is Nothing Then
                _MonthlyPayRollQry = FunctionsModule.GetMonthlyPayrolls(DataContext, ClusterCode, PropertyCode, ConsideredPayrollMonths, FilterView).ToList()
            End If
            Return _MonthlyPayRollQry
        End Get
    End Property

    ''' <summary>
    ''' The employee vacations booked in the pay months of the period, one row per vacation of a payroll
    ''' row in MonthlyPayRollQry, with its pay month's dates and the payroll's basic salary.
    ''' </summary>
    Private Function GetEmployeeVacationsDS() As List(Of EmployeeVacationsView)
        If _EmployeeVacationsDS Is Nothing Then
            Dim Months = PayrollMonthQry.Select(Function(PM) PM.PayMonth).ToList()
            Dim Vacations = DataContext.Set(Of EmployeeVacation)().Where(Function(V) V.ClusterCode = ClusterCode And V.PropertyCode = PropertyCode And Months.Contains(V.PayMonth)).ToList()
            Dim Currencies = Helper.GetCurrencyView(DataContext, DisplayAlternateNames)
            _EmployeeVacationsDS = (From V In Vacations
                                    Join MP In MonthlyPayRollQry On V.PayMonth Equals MP.PayMonth And V.EmployeeNumber Equals MP.EmployeeNumber
                                    Join PM In PayrollMonthQry On V.PayMonth Equals PM.PayMonth
                                    Group Join C In Currencies On MP.CurrencyCode Equals C.CurrencyCode Into CGroup = Group
                                    From Currency In CGroup.DefaultIfEmpty
                                    Select New EmployeeVacationsView With {
                                        .ClusterCode = V.ClusterCode,
                                        .PropertyCode = V.PropertyCode,
                                        .EmployeeNumber = V.EmployeeNumber,
                                        .PayMonth = V.PayMonth,
                                        .CurrencyName = If(Currency Is Nothing, Nothing, Currency.CurrencyName),
                                        .CurrencyFormat = If(Currency Is Nothing, Nothing, Currency.CurrencyFormat),
                                        .VacationTypeCode = V.VacationTypeCode,
                                        .VacationTypeName = If(V.VacationType Is Nothing, Nothing, If(Not DisplayAlternateNames, V.VacationType.VacationTypeName, V.VacationType.VacationTypeNameAlternate)),
                                        .VacationDays = V.VacationDays,
                                        .Amount = If(V.VacationAmount, 0D),
                                        .FirstDate = PM.FirstDate,
                                        .LastDate = PM.LastDate,
                                        .EndDate = PM.EndDate,
                                        .PMStartDate = PM.StartDate,
                                        .BasicSalary = If(MP.BasicSalary, 0D),
                                        .MonthPayrollDays = If(MP.MonthPayrollDays, PM.MonthPayrollDays),
                                        .AdjustmentFlag = V.AdjustmentFlag}).ToList()
        End If
        Return _EmployeeVacationsDS
    End Function

    ''' <summary>
    ''' The deduction lines of the filtered employees in the pay months of the period; missing amounts
    ''' and days read as zero.
    ''' </summary>
    Private Function GetEmployeeDeductionsDS() As List(Of EmployeeDeductionView)
        Dim Deductions = FunctionsModule.GetMonthlyPayrollDeductions(DataContext, ClusterCode, PropertyCode, ConsideredPayrollMonths, FilterView).ToList()
        Return (From D In Deductions
                Join PM In PayrollMonthQry On D.PayMonth Equals PM.PayMonth
                Select New EmployeeDeductionView With {
                    .ClusterCode = D.ClusterCode,
                    .PropertyCode = D.PropertyCode,
                    .EmployeeNumber = D.EmployeeNumber,
                    .PayMonth = D.PayMonth,
                    .DeductionCode = D.DeductionCode,
                    .DeductionName = If(D.Deduction Is Nothing, Nothing, If(Not DisplayAlternateNames, D.Deduction.DeductionName, D.Deduction.DeductionNameAlternate)),
                    .DeductionAmount = If(D.DeductionAmount, 0D),
                    .CalculatedAmount = If(D.CalculatedAmount, 0D),
                    .TotalAmount = If(D.TotalAmount, 0D),
                    .DeductionDays = If(D.DeductionDays, 0D),
                    .CalculatedDeductionDays = If(D.CalculatedDeductionDays, 0D)}).ToList()
    End Function

    ''' <summary>
    ''' Each employee's latest career termination still in force (not reverted).
    ''' </summary>
    Private Function GetCareerTerminationWithMaxMovementDate() As List(Of CareerTerminationView)
        Return (From CT In FunctionsModule.GetCareerTermination(DataContext, ClusterCode, PropertyCode).ToList()
                Group CT By CT.ClusterCode, CT.PropertyCode, CT.EmployeeNumber Into G = Group
                Select New CareerTerminationView With {
                    .ClusterCode = ClusterCode,
                    .PropertyCode = PropertyCode,
                    .EmployeeNumber = EmployeeNumber,
                    .MovementDate = G.Max(Function(X) X.MovementDate)}).ToList()
    End Function

    ''' <summary>
    ''' The allowance lines of the filtered employees in the considered pay months, with the allowance's
    ''' name and in-kind flag; missing amounts and days read as zero.
    ''' </summary>
    Private Function GetMonthlyPayRollAllowancesDS() As List(Of EmployeeAllowancesView)
        Dim Allowances = ST.GetAllowances(ClusterCode, PropertyCode).ToList()
        Return (From MA In FunctionsModule.GetMonthlyPayrollAllowances(DataContext, ClusterCode, PropertyCode, ConsideredPayrollMonths, FilterView).ToList()
                Join A In Allowances On MA.AllowanceCode Equals A.AllowanceCode
                Select New EmployeeAllowancesView With {
                    .ClusterCode = MA.ClusterCode,
                    .PropertyCode = MA.PropertyCode,
                    .EmployeeNumber = MA.EmployeeNumber,
                    .PayMonth = MA.PayMonth,
                    .AllowancesCode = MA.AllowanceCode,
                    .AllowanceName = If(Not DisplayAlternateNames, A.AllowanceName, A.AllowanceNameAlternate),
                    .AllowanceAmount = If(MA.AllowanceAmount, 0D),
                    .CalculatedAmount = If(MA.CalculatedAmount, 0D),
                    .TotalAmount = If(MA.TotalAmount, 0D),
                    .AllowanceDays = If(MA.AllowanceDays, 0D),
                    .CalculatedAllowanceDays = If(MA.CalculatedAllowanceDays, 0D),
                    .OriginalAmount = If(MA.OriginalAmount, 0D),
                    .InKind = A.Inkind}).ToList()
    End Function

    ''' <summary>
    ''' The payroll vacation balances (open, added, taken, close) of the filtered employees in the
    ''' considered pay months, with the vacation type's name; missing figures read as zero.
    ''' </summary>
    Private Function GetMonthlyPayRollVacationDS() As List(Of MonthlyPayRollVacationView)
        Dim Months = ConsideredPayrollMonths
        Dim Filter = FilterView.ToList()
        Return (From MV In FunctionsModule.GetMonthlyPayrollVacations(DataContext, ClusterCode, PropertyCode).Where(Function(V) Months.Contains(V.PayMonth)).ToList()
                Join F In Filter On MV.ClusterCode Equals F.ClusterCode And MV.PropertyCode Equals F.PropertyCode And MV.EmployeeNumber Equals F.EmployeeNumber And MV.PayMonth Equals F.PayMonth
                Select New MonthlyPayRollVacationView With {
                    .ClusterCode = MV.ClusterCode,
                    .PropertyCode = MV.PropertyCode,
                    .EmployeeNumber = MV.EmployeeNumber,
                    .PayMonth = MV.PayMonth,
                    .VacationTypeCode = MV.VacationTypeCode,
                    .VacationTypeName = If(MV.VacationType Is Nothing, Nothing, If(Not DisplayAlternateNames, MV.VacationType.VacationTypeName, MV.VacationType.VacationTypeNameAlternate)),
                    .VacationTypeNameAlternate = If(MV.VacationType Is Nothing, Nothing, MV.VacationType.VacationTypeNameAlternate),
                    .OpenBalance = If(MV.OpenBalance, 0D),
                    .CloseBalance = If(MV.CloseBalance, 0D),
                    .Added = If(MV.Added, 0D),
                    .Taken = If(MV.Taken, 0D)}).ToList()
    End Function

End Class
End Namespace
