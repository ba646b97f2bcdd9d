Imports Raldano.Bayan.Base
Imports Raldano.Bayan.Entities
Imports Raldano.Bayan.Persistence.DBContext

Namespace Bayan.Business.PR

    ''' <summary>
    ''' PR's own helpers that 003's PR files call, written from their callers.
    ''' </summary>
    Partial Public Class PR

#Region "Salary advances"

        Private Function GetMonthlyPayrollAdvances(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal PayMonth As String) As IQueryable(Of MonthlyPayrollAdvance)
            Return (New MonthlyPayrollAdvancePrst(DataContext)).GetAll.Where(Function(A) A.ClusterCode = ClusterCode AndAlso A.PropertyCode = PropertyCode AndAlso A.PayMonth = PayMonth)
        End Function

        Private Function GetEmployeeMonthlyPayrollAdvances(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal PayMonth As String, ByVal EmployeeNumber As String) As IQueryable(Of MonthlyPayrollAdvance)
            Return GetMonthlyPayrollAdvances(ClusterCode, PropertyCode, PayMonth).Where(Function(A) A.EmployeeNumber = EmployeeNumber)
        End Function

        Private Function GetAdvance(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal PayMonth As String, ByVal DocumentNumber As String, ByVal EmployeeNumber As String) As MonthlyPayrollAdvance
            Return GetEmployeeMonthlyPayrollAdvances(ClusterCode, PropertyCode, PayMonth, EmployeeNumber).FirstOrDefault(Function(A) A.DocumentNumber = DocumentNumber)
        End Function

#End Region

#Region "Employee allowances and salary"

        Private Function GetEmployeeAllowances(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal EmployeeNumber As String) As IQueryable(Of EmployeeAllowance)
            Return (New EmployeeAllowancePrst(DataContext)).GetAll.Where(Function(A) A.ClusterCode = ClusterCode AndAlso A.PropertyCode = PropertyCode AndAlso A.EmployeeNumber = EmployeeNumber)
        End Function

        ''' <summary>
        ''' The employee's current basic salary plus the allowances of the given mode ("IND", "VAC", "OVT",
        ''' "ISS" or "ALL", see GetEmployeeProfileAllowances) that run in the pay month.
        ''' </summary>
        Private Function GetEmployeeSalary(ByVal Employee As Entities.Employee, ByVal PayMonth As String, ByVal AllowanceMode As String) As Decimal
            Dim PayrollMonth As PayrollMonth = GetPayrollMonth(Employee.ClusterCode, Employee.PropertyCode, PayMonth)
            Dim Allowances As Decimal = GetEmployeeProfileAllowances(Employee.ClusterCode, Employee.PropertyCode, Employee.EmployeeNumber, AllowanceMode, False,
                                                                     PayrollMonth.FirstDate, PayrollMonth.LastDate).Select(Function(A) A.AllowanceAmount).DefaultIfEmpty(0D).Sum()
            Return Employee.CurrentBasicSalary.GetValueOrDefault + Allowances
        End Function

#End Region

#Region "Month closure"

        ''' <summary>
        ''' An employee is active in the month when employed on at least one of its days, both bounds
        ''' included; an unknown employee is not active.
        ''' </summary>
        Private Function IsEmployeeActiveDuringPayRollMonth(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal EmployeeNumber As String, ByVal PayMonth As String) As Boolean
            Dim Employee As Entities.Employee = GetHR().GetEmployee(ClusterCode, PropertyCode, EmployeeNumber)
            Dim PayrollMonth As PayrollMonth = GetPayrollMonth(ClusterCode, PropertyCode, PayMonth)
            If Employee Is Nothing OrElse PayrollMonth Is Nothing Then Return False
            Return Employee.StartDate <= PayrollMonth.LastDate AndAlso (Employee.TerminationDate Is Nothing OrElse Employee.TerminationDate >= PayrollMonth.FirstDate)
        End Function

        ''' <summary>
        ''' The counterpart of the closure view's terminated employees with no calculation: the employees
        ''' active in the month whose payroll row has not been calculated.
        ''' </summary>
        Private Function GetCurrentEmployeesWithoutCalculation(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal PayMonth As String) As List(Of Entities.Extensions.Views.HR.EmployeeProfile.SummarizedMainDetails)
            Return (From T In GetMonthlyPayrolls(ClusterCode, PropertyCode, PayMonth).AsEnumerable
                    Where T.LastCalculationDate Is Nothing AndAlso T.Employee IsNot Nothing AndAlso IsEmployeeActiveDuringPayRollMonth(T.ClusterCode, T.PropertyCode, T.EmployeeNumber, PayMonth)
                    Select New Entities.Extensions.Views.HR.EmployeeProfile.SummarizedMainDetails(T.Employee)).ToList
        End Function

#End Region

#Region "Income tax"

        ''' <summary>
        ''' The month's income tax on the taxable income left after the exemptions: the running balance of
        ''' the last taxable-income ("T") or exemption ("E") record that CalculateTaxableIncome and
        ''' CalculateIncomeTaxExemptions wrote, plus the tax of the allowances taxed at a fixed amount.
        ''' An employee whose tax is not deducted gets no tax (Nothing), as his taxable income.
        ''' </summary>
        Private Sub CalculateIncomeTax(ByVal Employee As Entities.Employee, ByVal PayrollMonth As Entities.PayrollMonth, ByVal EmployeeMonthlyPayroll As Entities.MonthlyPayroll,
                                       ByVal IncomeTaxSetup As IncomeTaxSetup, ByVal BonusSalarySetup As BonusSalarySetup, ByVal BonusSalaryAllowance As Allowance, ByVal Commit As Boolean)
            If SuspnededEmployee Then Exit Sub
            If Not Employee.DeductIncomeTax Then
                EmployeeMonthlyPayroll.IncomeTax = Nothing
            Else
                Dim LastRecord As MonthlyPayrollTaxCalculation = EmployeeMonthlyPayroll.MonthlyPayrollTaxCalculations _
                    .Where(Function(T) T.RecordType = "T" OrElse T.RecordType = "E").OrderByDescending(Function(T) T.RecordNumber).FirstOrDefault
                Dim NetTaxableIncome As Decimal = If(LastRecord Is Nothing, EmployeeMonthlyPayroll.TaxableIncome.GetValueOrDefault, LastRecord.TaxableIncome.GetValueOrDefault)
                If NetTaxableIncome < 0 Then NetTaxableIncome = 0
                Dim FixedIncomeTaxAllowancesAmount As Decimal = GetCalculatedFixedIncomeTaxAllowances(EmployeeMonthlyPayroll, BonusSalarySetup, BonusSalaryAllowance)
                EmployeeMonthlyPayroll.IncomeTax = GetIncomeTaxAmount(Employee, PayrollMonth, EmployeeMonthlyPayroll, NetTaxableIncome, IncomeTaxSetup, FixedIncomeTaxAllowancesAmount, False)
            End If
            SaveChanges(Commit)
        End Sub

        ''' <summary>
        ''' After the second pass that taxed the return-income-tax allowance, the allowance is raised to the
        ''' final tax, so the employee still gets back the whole tax deducted.
        ''' </summary>
        Private Sub ApplyTaxOnTaxReturnIncomeTax(ByVal Employee As Entities.Employee, ByVal EmployeeMonthlyPayroll As Entities.MonthlyPayroll, ByVal ReturnIncomeTaxAllowance As Allowance, ByVal Commit As Boolean)
            Dim Line As MonthlyPayrollAllowance = EmployeeMonthlyPayroll.MonthlyPayrollAllowances.FirstOrDefault(Function(A) A.AllowanceCode = ReturnIncomeTaxAllowance.AllowanceCode AndAlso A.PayMonth = EmployeeMonthlyPayroll.PayMonth AndAlso A.ForMonth = EmployeeMonthlyPayroll.PayMonth)
            If Line Is Nothing Then Exit Sub
            Line.CalculatedAmount = EmployeeMonthlyPayroll.IncomeTax.GetValueOrDefault
            Line.TotalAmount = Line.AllowanceAmount.GetValueOrDefault + Line.CalculatedAmount.GetValueOrDefault
            EmployeeMonthlyPayroll.TotalAllowances = EmployeeMonthlyPayroll.MonthlyPayrollAllowances.Sum(Function(A) A.TotalAmount.GetValueOrDefault)
            SaveChanges(Commit)
        End Sub

#End Region

#Region "Vouchers"

        Private Function HasTickets(ByVal MonthlyPayroll As MonthlyPayroll) As Boolean
            Return MonthlyPayroll.MonthlyPayrollTickets.Any()
        End Function

#End Region

    End Class

End Namespace
