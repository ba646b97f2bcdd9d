' Runs the monthly payroll calculation for one cluster, property and pay month, and records
' whether that month is fully calculated. StartPayrollCalculation loads every setup record and the
' significant allowances and deductions once. It then walks the given employee numbers, clearing
' each employee's earlier results and running vacation, day, salary, allowance, deduction, social
' security and income tax steps in a fixed order before setting net and gross and saving.
' UpdatePayrollMonthCalculationData compares the eligible employees, selected by the private
' GetPayrollCalculationEmployees overloads, with the monthly payrolls flagged Calculated.
' UpdateEmployeeMonthlyPayrollNotes edits the notes of one monthly payroll.
Imports Raldano.Bayan.Base
Imports Raldano.Bayan.Entities.Extensions.Constants
Imports Raldano.Bayan.Entities
Imports Raldano.Bayan.Entities.Extensions
Imports Raldano.Core
Imports System.Data.Entity
Imports System.Data.SqlClient
Imports Raldano.Bayan.Entities.Extensions.ObjectExtensions
Imports System.Transactions

Namespace Bayan.Business.PR
Partial Public Class PR
    Inherits BusinessManagerBase
    Implements Interfaces.PR.IPR

    ''' <summary>
    ''' Stamps the payroll month with the trial time and user, then sets PayrollCalculated from the
    ''' current state of the monthly payrolls. It uses the same eligibility filter that the private
    ''' overloads below apply.
    ''' </summary>
    Public Sub UpdatePayrollMonthCalculationData(ClusterCode As String, PropertyCode As String, PayMonth As String, UserID As Integer) Implements Interfaces.PR.IPR.UpdatePayrollMonthCalculationData
        Dim PayrollMonth = GetPayrollMonth(ClusterCode, PropertyCode, PayMonth)
        PayrollMonth.LastTrialDate = Date.Now
        PayrollMonth.LastTrialBy = UserID
        ' Only monthly payroll rows already flagged Calculated count. StartPayrollCalculation sets
        ' that flag at the end of each employee's run.
        Dim EmployeesNumber = GetMonthlyPayrolls(ClusterCode, PropertyCode, PayMonth).Where(Function(MonthlyPayroll) MonthlyPayroll.Calculated).Select(Function(MonthlyPayroll) MonthlyPayroll.EmployeeNumber)
        Dim PayrollCalculationEmployeesNumber = GetPayrollCalculationEmployees(ClusterCode, PropertyCode, PayMonth).Select(Function(X) X.EmployeeNumber)
        ' All over an empty sequence returns True, so a month with no eligible employees is marked
        ' calculated. Example: eligible employees A and B with only A calculated gives False, and
        ' once B is calculated it gives True.
        PayrollMonth.PayrollCalculated = PayrollCalculationEmployeesNumber.All(Function(x) EmployeesNumber.Contains(x))
        SaveChanges(True)
    End Sub

    ''' <summary>
    ''' Calculates payroll for each employee number in EmployeesList. It works one employee at a
    ''' time and calls SaveChanges after each employee, so employees processed before a failing one
    ''' already have their changes submitted. The ServiceChargeAmount and MealsAmount parameters are
    ''' not read in this method.
    ''' </summary>
    Public Sub StartPayrollCalculation(ClusterCode As String, PropertyCode As String, PayMonth As String, EmployeesList As List(Of String), ServiceChargeAmount As Decimal?, MealsAmount As Decimal?, CalculateSocialSecuritySalary As Boolean, CalculateSocialSecuritySalaryForNewHires As Boolean) Implements Interfaces.PR.IPR.StartPayrollCalculation
        Dim PayrollMonth = GetPayrollMonth(ClusterCode, PropertyCode, PayMonth)
        Dim PayrollCalculationEmployees = GetHR().GetEmployees(ClusterCode, PropertyCode, False).Where(Function(x) EmployeesList.Contains(x.EmployeeNumber)).ToList()
        Dim MainSetup = GetST().GetMainSetup(ClusterCode, PropertyCode)
        Dim PayrollSetup = GetST().GetPayrollSetup(ClusterCode, PropertyCode)
        Dim IncomeTaxSetup = GetST().GetIncomeTaxSetup(ClusterCode, PropertyCode)
        Dim ServiceChargeSetup = GetST().GetServiceChargeSetup(ClusterCode, PropertyCode)
        Dim BonuSalarySetup = GetST().GetBonusSalarySetup(ClusterCode, PropertyCode)
        Dim SocialSecuritySetup = GetST().GetSocialSecuritySetup(ClusterCode, PropertyCode)
        Dim MedicalInsuranceSetup = GetST().GetMedicalInsuranceSetup(ClusterCode, PropertyCode)
        Dim TicketSetup = GetST().GetTicketSetup(ClusterCode, PropertyCode)
        Dim AttendanceSetup = GetST().GetAttendanceSetup(ClusterCode, PropertyCode)
        Dim OvertimeAllowance = GetST().GetPropertySignificantAllowance(ClusterCode, PropertyCode, "OVT").Allowance
        ' The service charge, bonus and ticket allowances and the advance, city ledger and social
        ' security deductions stay Nothing when the property has no significant entry for their
        ' code. Nothing is then passed on to the matching calculation.
        Dim ServiceChargeAllowance As Allowance = Nothing
        Dim PropertySignificantServiceChargeAllowance = GetST().GetPropertySignificantAllowance(ClusterCode, PropertyCode, "SCH")
        If PropertySignificantServiceChargeAllowance IsNot Nothing Then
            ServiceChargeAllowance = PropertySignificantServiceChargeAllowance.Allowance
        End If

        Dim BonusAllowance As Allowance = Nothing
        Dim PropertySignificantBonusAllowance = GetST().GetPropertySignificantAllowance(PayrollMonth.ClusterCode, PayrollMonth.PropertyCode, "BON")
        If PropertySignificantBonusAllowance IsNot Nothing Then
            BonusAllowance = PropertySignificantBonusAllowance.Allowance
        End If

        Dim TicketAllowance As Allowance = Nothing
        Dim PropertySignificantTicketAllowance = GetST().GetPropertySignificantAllowance(PayrollMonth.ClusterCode, PayrollMonth.PropertyCode, "TKT")
        If PropertySignificantTicketAllowance IsNot Nothing Then
            TicketAllowance = PropertySignificantTicketAllowance.Allowance
        End If

        Dim AdvanceDeduction = GetST().GetPropertySignificantDeduction(ClusterCode, PropertyCode, "ADV")
        Dim AdvanceDeductionCode As Deduction = Nothing
        If AdvanceDeduction IsNot Nothing Then
            AdvanceDeductionCode = AdvanceDeduction.Deduction
        End If

        Dim CityLedgerDeduction = GetST().GetPropertySignificantDeduction(ClusterCode, PropertyCode, "CLD")
        Dim CityLedgerDeductionCode As Deduction = Nothing
        If CityLedgerDeduction IsNot Nothing Then
            CityLedgerDeductionCode = CityLedgerDeduction.Deduction
        End If

        Dim SocialSecurityDeduction = GetST().GetPropertySignificantDeduction(ClusterCode, PropertyCode, "SSD")
        Dim SocialSecurityDeductionCode As Deduction = Nothing
        If SocialSecurityDeduction IsNot Nothing Then
            SocialSecurityDeductionCode = SocialSecurityDeduction.Deduction
        End If

        Dim BonusSalaryRules = GetST().GetBonusSalaryRules(ClusterCode, PropertyCode)
        ' The rate is taken for the pay month and the payroll master currency. It feeds the
        ' service charge allowance and the funds deduction.
        Dim ExchangeRate As Decimal = GetST().GetExchangeRateByMonth(PayrollMonth.ClusterCode, PayrollMonth.PropertyCode, PayrollMonth.PayMonth, PayrollSetup.MasterCurrencyCode)
        Dim ContractAllowedMonth As Boolean = False

        ' Medical insurance shares are recalculated every month when no contract month is set.
        ' Otherwise they are recalculated only in the matching month: with ContractMonth 3, only
        ' the March payroll month qualifies.
        If (MedicalInsuranceSetup.ContractMonth Is Nothing OrElse PayrollMonth.FirstDate.Month = MedicalInsuranceSetup.ContractMonth) Then
            ContractAllowedMonth = True
        End If

        ' These three variables are declared outside the loop. Only
        ' FutureTerminationEmployeeExtraDays is reset for each employee, and the retroactive month
        ' list is reassigned only for employees hired in a closed month.
        Dim ClosedMonthRetroactivePayrollMonths As New List(Of PayrollMonth)
        Dim FutureTerminationEmployeeExtraDays As Integer = 0
        Dim AutoCreditDays As Boolean = False

        For Each current_EmployeeNumber As String In EmployeesList
            Dim Employee = GetHR().GetEmployee(ClusterCode, PropertyCode, current_EmployeeNumber)
            Dim CurrentEmployeeMonthlyPayroll = GetEmployeeMonthlyPayroll(Employee.ClusterCode, Employee.PropertyCode, PayMonth, Employee.EmployeeNumber)

            FutureTerminationEmployeeExtraDays = 0

            ' Hiring in a closed month makes the employee's retroactive payroll months available
            ' to the day, recurring allowance and service charge steps. Those steps also receive
            ' the HiredInClosedMonth flag.
            Dim HiredInClosedMonth As Boolean = GetHR().EmployeeHiredInClosedMonth(Employee, PayrollMonth)
            If HiredInClosedMonth Then
                ClosedMonthRetroactivePayrollMonths = GetHR().GetEmployeeHiredInClosedMonthRetroactivePayrollMonths(Employee)
            End If

            Dim FutureTerminatedEmployee As Boolean = GetHR().EmployeeHasFutureTerminationCalculation(Employee, PayrollMonth)
            If FutureTerminatedEmployee Then
                ' Extra days are computed with the property's month days mode. The day, recurring
                ' allowance, recurring deduction and funds steps then use them.
                FutureTerminationEmployeeExtraDays = GetHR().GetFutureTerminationEmployeeExtraDays(Employee, PayrollMonth, MainSetup.MonthDaysModeCode)
            End If

            ' Runs before any calculation step, so every later step works from the cleared state
            ' of this employee for this month.
            ClearEmployeePreviousCalculationData(Employee, PayrollMonth, AutoCreditDays)

            ' When the social security salary is not based on the monthly payroll calculation, the
            ' salary and shares are computed here, before any payroll figures exist. In the other
            ' mode they are computed near the end, after the deductions.
            If SocialSecuritySetup.UseSocialSecurity AndAlso Not SocialSecuritySetup.SalaryCalculationBasedOnMonthlyPayrollCalculation Then
                ' A full recalculation takes precedence. The new-hires option only recalculates
                ' employees whose state is NewlyHired.
                If CalculateSocialSecuritySalary Then
                    RecalculateEmployeeSocialSecuritySalary(Employee, PayrollMonth, CurrentEmployeeMonthlyPayroll, SocialSecuritySetup, PayrollSetup, ServiceChargeSetup, BonuSalarySetup, AutoCreditDays)
                ElseIf CalculateSocialSecuritySalaryForNewHires Then
                    If GetHR().GetEmployeeState(Employee.ClusterCode, Employee.PropertyCode, Employee.EmployeeNumber) = EmployeeStateEnum.NewlyHired Then
                        RecalculateEmployeeSocialSecuritySalary(Employee, PayrollMonth, CurrentEmployeeMonthlyPayroll, SocialSecuritySetup, PayrollSetup, ServiceChargeSetup, BonuSalarySetup, AutoCreditDays)
                    End If
                End If

                RecalculateEmployeeSocialSecurityShares(Employee, PayrollMonth, CurrentEmployeeMonthlyPayroll, SocialSecuritySetup, AutoCreditDays)
            End If

            If ContractAllowedMonth Then
                RecalculateEmployeeMedicalInsuranceShares(Employee, PayrollMonth, AutoCreditDays)
            End If

            ' Vacation entitlements and the monthly auto credit come first because the vacation
            ' and balance steps that follow read their results.
            CalculateEmployeeVacationEntitlements(Employee, PayrollMonth, AutoCreditDays)
            CalculateEmployeeMonthlyAutoCreditByPayMonth(Employee, PayrollMonth, AutoCreditDays)

            ' In a December payroll month, monthly vacations are computed an extra time before the
            ' year-end annual auto credit for that year. The regular monthly vacation and balance
            ' calls below then run again.
            If PayrollMonth.FirstDate.Month = 12 Then
                CalculateEmployeeMonthlyPayrollVacations(Employee, CurrentEmployeeMonthlyPayroll, PayrollMonth, AutoCreditDays)
                CalculateEmployeeAnnualAutoCreditVacationForYearEnd(Employee, CurrentEmployeeMonthlyPayroll, PayrollMonth, PayrollMonth.FirstDate.Year, AutoCreditDays)
            End If

            CalculateEmployeeMonthlyPayrollVacations(Employee, CurrentEmployeeMonthlyPayroll, PayrollMonth, AutoCreditDays)
            CalculateEmployeeVacationCurrentBalances(Employee, PayrollMonth, AutoCreditDays)

            ' Days are settled before the salary steps. The basic, due salary and day-based
            ' allowances depend on the worked days and on the closed-month and future-termination
            ' inputs.
            CalculateEmployeeDays(Employee, PayrollMonth, CurrentEmployeeMonthlyPayroll, HiredInClosedMonth, ClosedMonthRetroactivePayrollMonths, FutureTerminatedEmployee, FutureTerminationEmployeeExtraDays, MainSetup.MonthDaysModeCode, MainSetup.AccruedVacationOnOffDaysPaid, AutoCreditDays)

            CalculateEmployeeActualBasicSalary(Employee, PayrollMonth, CurrentEmployeeMonthlyPayroll, AutoCreditDays)
            CalculateEmployeeDueSalary(Employee, PayrollMonth, CurrentEmployeeMonthlyPayroll, AutoCreditDays)

            ' Recurring allowances come before the bonus, service charge, accrual, ticket and
            ' overtime allowances. The setup flags gate the bonus, service charge and ticket
            ' steps.
            CalculateEmployeeRecurringAllowances(Employee, PayrollMonth, CurrentEmployeeMonthlyPayroll, MainSetup, PayrollSetup, HiredInClosedMonth, ClosedMonthRetroactivePayrollMonths, FutureTerminatedEmployee, FutureTerminationEmployeeExtraDays, AutoCreditDays)

            If BonuSalarySetup.UseBonuSalary Then
                CalculateEmployeeBonusSalaryAllowance(Employee, PayrollMonth, CurrentEmployeeMonthlyPayroll, MainSetup.MonthDaysModeCode, MainSetup.AccruedVacationOnOffDaysPaid, MainSetup.PayrollCalculationModeID, BonuSalarySetup, BonusAllowance, BonusSalaryRules, AutoCreditDays)
            End If

            If ServiceChargeSetup.UseServiceCharge Then
                CalculateEmployeeServiceChargeAllowance(Employee, PayrollMonth, HiredInClosedMonth, ClosedMonthRetroactivePayrollMonths, CurrentEmployeeMonthlyPayroll, MainSetup, PayrollSetup.MasterCurrencyCode, ExchangeRate, ServiceChargeSetup, ServiceChargeAllowance, AutoCreditDays)
            End If

            CalculateEmployeeAccrualPaymentAllowance(Employee, PayrollMonth, CurrentEmployeeMonthlyPayroll, AutoCreditDays)

            If TicketSetup.UseTicketAccruals Then
                CalculateEmployeeMonthlyTicketAccrual(Employee, PayrollMonth, AutoCreditDays)
                CalculateEmployeeTicketAllowance(Employee, PayrollMonth, CurrentEmployeeMonthlyPayroll, TicketAllowance, AutoCreditDays)
            End If

            CalculateEmployeeOvertimeAllowance(Employee, PayrollMonth, CurrentEmployeeMonthlyPayroll, OvertimeAllowance, AutoCreditDays)

            ' Recurring deductions receive the future termination extra days so that a terminating
            ' employee's deductions can cover them.
            CalculateEmployeeRecurringDeductions(Employee, PayrollMonth, CurrentEmployeeMonthlyPayroll, FutureTerminationEmployeeExtraDays, AutoCreditDays)

            ' Movement increases are applied after all allowances and recurring deductions are in
            ' place, and before the advance and city ledger deductions.
            ApplyEmployeeMovementIncreases(Employee, PayrollMonth, CurrentEmployeeMonthlyPayroll, MainSetup, PayrollSetup, AutoCreditDays)

            CalculateAdvancesDeduction(Employee, PayrollMonth, CurrentEmployeeMonthlyPayroll, AdvanceDeductionCode, AutoCreditDays)
            CalculateCityLedgersDeduction(Employee, PayrollMonth, CurrentEmployeeMonthlyPayroll, CityLedgerDeductionCode, AutoCreditDays)
            CalculateEmployeeSubtractiveHoursDeduction(Employee, CurrentEmployeeMonthlyPayroll, PayrollMonth, AttendanceSetup, AutoCreditDays)

            ' Vacations and balances are recomputed here, after the deductions above, so that the
            ' auto credit vacation deduction works from updated figures.
            CalculateEmployeeMonthlyPayrollVacations(Employee, CurrentEmployeeMonthlyPayroll, PayrollMonth, AutoCreditDays)
            CalculateEmployeeVacationCurrentBalances(Employee, PayrollMonth, AutoCreditDays)
            CalculateAutoCreditVacationDeduction(Employee, PayrollMonth, CurrentEmployeeMonthlyPayroll, MainSetup.MonthDaysModeCode, MainSetup.PayrollCalculationModeID, AutoCreditDays)

            CalculateCurrentEmployeeLoanDeduction(Employee, CurrentEmployeeMonthlyPayroll, PayrollMonth, AutoCreditDays)

            CalculateEmployeeMedicalInsuranceDeduction(Employee, CurrentEmployeeMonthlyPayroll, PayrollMonth, MainSetup.PayrollCalculationModeID, MainSetup.MonthDaysModeCode, MedicalInsuranceSetup.DeductionMinimumDays, AutoCreditDays)

            CalculateFundsDeduction(Employee, PayrollMonth, CurrentEmployeeMonthlyPayroll, FutureTerminationEmployeeExtraDays, ExchangeRate, AutoCreditDays)

            ' The social security deduction is taken whenever social security is used. In the mode
            ' based on the monthly payroll calculation, the salary and shares are first computed
            ' here from the figures accumulated so far.
            If SocialSecuritySetup.UseSocialSecurity Then
                If SocialSecuritySetup.SalaryCalculationBasedOnMonthlyPayrollCalculation Then
                    If CalculateSocialSecuritySalary Then
                        RecalculateEmployeeSocialSecuritySalary(Employee, PayrollMonth, CurrentEmployeeMonthlyPayroll, SocialSecuritySetup, PayrollSetup, ServiceChargeSetup, BonuSalarySetup, AutoCreditDays)
                    ElseIf CalculateSocialSecuritySalaryForNewHires Then
                        If GetHR().GetEmployeeState(Employee.ClusterCode, Employee.PropertyCode, Employee.EmployeeNumber) = EmployeeStateEnum.NewlyHired Then
                            RecalculateEmployeeSocialSecuritySalary(Employee, PayrollMonth, CurrentEmployeeMonthlyPayroll, SocialSecuritySetup, PayrollSetup, ServiceChargeSetup, BonuSalarySetup, False)
                        End If
                    End If

                    RecalculateEmployeeSocialSecurityShares(Employee, PayrollMonth, CurrentEmployeeMonthlyPayroll, SocialSecuritySetup, AutoCreditDays)
                End If

                CalculateSocialSecurityDeduction(Employee, CurrentEmployeeMonthlyPayroll, PayrollMonth, MainSetup, SocialSecuritySetup, SocialSecurityDeductionCode, AutoCreditDays)
            End If

            ' Income tax runs after the other deductions and receives the bonus setup and bonus
            ' allowance, so every earlier figure is already set.
            If IncomeTaxSetup.UseIncomeTax Then
                CalculateEmployeeIncomeTaxDeduction(Employee, PayrollMonth, CurrentEmployeeMonthlyPayroll, MainSetup, IncomeTaxSetup, BonuSalarySetup, BonusAllowance, AutoCreditDays)
            End If

            ' Missing totals count as zero. Example: basic 1000, allowances 250 and no deductions
            ' give a net of 1250 and a gross of 1250; with deductions of 100 the net becomes 1150.
            CurrentEmployeeMonthlyPayroll.NetSalary = CurrentEmployeeMonthlyPayroll.ActualBasicSalary.GetValueOrDefault() + CurrentEmployeeMonthlyPayroll.TotalAllowances.GetValueOrDefault - CurrentEmployeeMonthlyPayroll.TotalDeductions.GetValueOrDefault
            CurrentEmployeeMonthlyPayroll.GrossSalary = CurrentEmployeeMonthlyPayroll.ActualBasicSalary.GetValueOrDefault() + CurrentEmployeeMonthlyPayroll.TotalAllowances.GetValueOrDefault

            ' Salary transfers are computed only after NetSalary has its final value.
            CalculateCurrentEmployeeSalaryTransfers(Employee, PayrollMonth, CurrentEmployeeMonthlyPayroll, AutoCreditDays)

            ' Flagging the row Calculated is what UpdatePayrollMonthCalculationData counts when it
            ' decides whether the month is complete.
            CurrentEmployeeMonthlyPayroll.Calculated = True
            SaveChanges(True)
        Next
    End Sub

#Region "Payroll Adjustment"

    ''' <summary>
    ''' Changes only the notes of one employee's monthly payroll and passes the row to
    ''' UpdateMonthlyPayroll. No calculation is run again.
    ''' </summary>
    Public Sub UpdateEmployeeMonthlyPayrollNotes(ClusterCode As String, PropertyCode As String, PayMonth As String, EmployeeNumber As String, Notes As String) Implements Interfaces.PR.IPR.UpdateEmployeeMonthlyPayrollNotes
        Dim CurrentEmployeeMonthlyPayroll = GetEmployeeMonthlyPayroll(ClusterCode, PropertyCode, PayMonth, EmployeeNumber)
        CurrentEmployeeMonthlyPayroll.Notes = Notes
        UpdateMonthlyPayroll(CurrentEmployeeMonthlyPayroll, True)
    End Sub

#End Region

#Region "Private Functions"

    ''' <summary>
    ''' Applies the eligibility filter to all employees of the property.
    ''' </summary>
    Private Function GetPayrollCalculationEmployees(ClusterCode As String, PropertyCode As String, PayMonth As String) As IQueryable(Of Employee)
        Return GetPayrollCalculationEmployees(ClusterCode, PropertyCode, PayMonth, GetHR().GetEmployees(ClusterCode, PropertyCode, False))
    End Function

    ''' <summary>
    ''' Applies the same eligibility filter, but only to the employees returned for the given user.
    ''' </summary>
    Private Function GetPayrollCalculationEmployees(ClusterCode As String, PropertyCode As String, PayMonth As String, UserID As Integer) As IQueryable(Of Employee)
        Return GetPayrollCalculationEmployees(ClusterCode, PropertyCode, PayMonth, GetHR().GetEmployeesByUserID(ClusterCode, PropertyCode, UserID, False))
    End Function

    ''' <summary>
    ''' Returns an IQueryable, so callers can compose further queries such as the Select in
    ''' UpdatePayrollMonthCalculationData.
    ''' </summary>
    Private Function GetPayrollCalculationEmployees(ClusterCode As String, PropertyCode As String, PayMonth As String, Employees As IQueryable(Of Employee)) As IQueryable(Of Employee)
        Dim PayrollMonth = GetPayrollMonth(ClusterCode, PropertyCode, PayMonth)
        ' Keeps employees who started on or before the month's last date and whose state code is
        ' "C", or whose state code is "T" with no termination date or a termination date after the
        ' last date. Example: with a last date of the 31st, termination on the 15th excludes the
        ' employee, while termination on the 5th of the next month keeps them.
        Return Employees.Where(Function(E) E.StartDate <= PayrollMonth.LastDate AndAlso (E.EmployeeStateCode = "C" OrElse (E.EmployeeStateCode = "T" AndAlso (E.TerminationDate Is Nothing OrElse E.TerminationDate.Value > PayrollMonth.LastDate))))
    End Function

#End Region

End Class

End Namespace
