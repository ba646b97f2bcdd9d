' Runs the termination payroll for one employee in one pay month. Two functions give preview
' values that the caller can adjust: one accrual payment per vacation type, and the service charge
' amount. Three routines then prepare, run or cancel the termination calculation on that month's
' monthly payroll. Prepare marks the payroll as terminated and rebuilds its basis, Start uses the
' previewed accrual list and service charge to compute allowances, deductions, tax and transfers,
' and Cancel clears the calculated data. Each routine commits its work with one SaveChanges call
' at its end.
Imports Raldano.Daltedex.Interfaces.PR
Imports Raldano.Daltedex.Persistence
Imports Raldano.Daltedex.Entities
Imports Raldano.Daltedex.Entities.Extensions.Constants
Imports Raldano.Daltedex.Entities.Extensions.Views.Payroll
Imports Raldano.Daltedex.Entities.Extensions.Views.Payroll.Sheets
Imports Raldano.Core.Framework.Persistence.DbCxt

Namespace Daltedex.Business.PR
    Partial Public Class PR
        Inherits Base.BusinessManagerBase
        Implements IPR

        ''' <summary>
        ''' Builds one AccuralPayment for each vacation type that qualifies for accrual payment, for
        ''' the employee's pay month. It returns an empty list when there are no such vacation
        ''' types. The list is meant to be shown and edited first, then passed back as
        ''' AccrualPaymentsList to StartEmployeeTerminationCalculation.
        ''' </summary>
        Public Function GetTerminatedEmployeeAccrualPaymentsView(ClusterCode As String, PropertyCode As String, PayMonth As String, EmployeeNumber As String) As List(Of AccuralPayment)

            Dim ST = GetST() ' Cross Module

            ' The vacation types returned here decide how many rows the result has, one row per
            ' type.
            Dim vacationTypes = GetVacationTypesForAccuralPayment(ClusterCode, PropertyCode)
            Dim employee = GetHR().GetEmployee(ClusterCode, PropertyCode, EmployeeNumber)
            ' Amounts are rounded to the decimals of the employee's own currency, not to those of
            ' the master currency.
            Dim roundDigits = employee.Currency.CurrencyDecimals
            ' The month-days mode code is passed both to the day calculation and to the amount
            ' calculation, so days and amount are worked out on the same month length.
            Dim monthDays = ST.GetMainSetup(ClusterCode, PropertyCode).MonthDaysMode.MonthDaysModeCode
            Dim payrollMonth = ST.GetPayrollMonth(ClusterCode, PropertyCode, PayMonth)

            ' Each Select adds one derived value to an anonymous record, so later steps can reuse
            ' the earlier values without computing them again. The query is deferred and only runs
            ' at the ToList below.
            Dim accrualPayments = vacationTypes.AsEnumerable() _
              .Select(Function(vacationType) New With {vacationType, .hasAccrualPayment = employee.HasTerminatedVacationAccrualPayment(vacationType, payrollMonth)}) _
              .Select(Function(a) New With {a.vacationType, a.hasAccrualPayment, .days = employee.GetTerminatedVacationAccrualPaymentCalculatedDays(a.vacationType, payrollMonth, monthDays)}) _
              .Select(Function(a) New With {a.vacationType, a.hasAccrualPayment, a.days, .approximatedDays = employee.ApproximateDays(a.days)}) _
              .Select(Function(a) New With {a.vacationType, a.days, a.approximatedDays, .amount = a.hasAccrualPayment.IfTrue(employee.GetCurrentBasicSalaryTerminatedEmployeeAccrualPaymentAmount(ClusterCode, PropertyCode, a.days, monthDays))}) _
              .Select(Function(a) New AccuralPayment With {
                  .ClusterCode = ClusterCode,
                  .PropertyCode = PropertyCode,
                  .EmployeeNumber = EmployeeNumber,
                  .PayMonth = PayMonth,
                  .VacationTypeCode = a.vacationType.VacationTypeCode,
                  .VacationTypeName = a.vacationType.VacationTypeName,
                  .Days = a.days,
                  .ApproximatedDays = a.approximatedDays,
                  .Amount = a.amount.Round(roundDigits),
                  .Selected = False
      })

            Return accrualPayments.ToList()

        End Function

        ''' <summary>
        ''' Returns the service charge for a terminated employee in the employee's currency, rounded
        ''' to that currency's decimals. Fixed-amount employees get a fixed amount. Other employees
        ''' get points times the approximate rate, converted from the master currency.
        ''' </summary>
        Public Function GetTerminatedEmployeeServiceChargeAmount(ClusterCode As String, PropertyCode As String, PayMonth As String, EmployeeNumber As String) As Decimal

            Dim ST = GetST()
            Dim HR = GetHR()  ' Cross Module

            Dim employee As Entities.Employee
            Dim property1 As Entities.Property
            Dim employeeMainSetup As MainSetup
            Dim retroactivePayrollMonths As List(Of PayrollMonth)

            Dim serviceChargeSetup As ServiceChargeSetup
            Dim serviceChargeAllowance As Entities.Allowance
            Dim serviceChargeAllowanceAmount As Decimal
            Dim serviceChargeAllowancePoints As Decimal
            Dim exchangeRate As Decimal

            Dim monthlyPayroll As MonthlyPayroll
            Dim payrollMonth As PayrollMonth
            Dim masterCurrencyDecimals As Integer
            Dim employeeExchangeRate As Double?
            Dim dayEntitlementMode As String

            Dim payrollSetup As PayrollSetup

            property1 = ST.GetProperty(ClusterCode, PropertyCode)
            employee = HR.GetEmployee(ClusterCode, PropertyCode, EmployeeNumber)
            monthlyPayroll = GetEmployeeMonthlyPayroll(ClusterCode, PropertyCode, PayMonth, EmployeeNumber)
            payrollMonth = GetPayrollMonth(ClusterCode, PropertyCode, PayMonth)
            ' This is the rate of the master currency for the pay month, and it is used to convert
            ' the point-based amount below.
            exchangeRate = ST.GetExchangeRateByMonth(ClusterCode, PropertyCode, PayMonth, property1.PayrollSetup.MasterCurrencyCode)

            ' A nullable per-payroll rate. It is the divisor in the conversion on the point path.
            employeeExchangeRate = monthlyPayroll.ExchangeRate
            masterCurrencyDecimals = ST.GetCurrency(monthlyPayroll.CurrencyCode).CurrencyDecimals
            serviceChargeSetup = property1.ServiceChargeSetup
            ' The service charge allowance is found through its significant-allowance code "SCH".
            ' Its result is used here without a null check.
            serviceChargeAllowance = ST.GetPropertySignificantAllowance(ClusterCode, PropertyCode, "SCH").Allowance
            ' The employee type's payment duration code picks the path taken below.
            dayEntitlementMode = employee.EmployeeType.PaymentDurationCode
            employeeMainSetup = property1.MainSetup
            retroactivePayrollMonths = New List(Of PayrollMonth)
            payrollSetup = ST.GetPayrollSetup(ClusterCode, PropertyCode)
            serviceChargeAllowanceAmount = 0

            ' When SuspnededEmployee is true, or the duration code is "H", zero is returned before
            ' any service charge is computed.
            If SuspnededEmployee OrElse dayEntitlementMode = "H" Then

                Return serviceChargeAllowanceAmount

            Else

                Dim serviceChargeApproximateAmount As Decimal = 0
                Select Case dayEntitlementMode
                    Case "D"
                        ' if Casual calculate based on days and posted rate per day
                        serviceChargeAllowanceAmount = monthlyPayroll.MonthlyPayrollCasualSheet.SCAmount.GetValueOrDefault()
                End Select

                ' For an employee hired in a month that is already closed, the retroactive payroll
                ' months are collected so the calculations below can include them. Otherwise the
                ' list stays empty.
                Dim hiredInClosedMonth = GetHR().EmployeeHiredInClosedMonth(employee, payrollMonth)
                If hiredInClosedMonth Then
                    retroactivePayrollMonths = GetHR().GetEmployeeHiredInClosedMonthRetroactivePayrollMonths(employee)
                End If

                ' Fixed-amount employees get their amount directly. The other path goes through
                ' points, and both paths replace whatever value serviceChargeAllowanceAmount held
                ' before.
                If employee.FixedSCAmount = True Then
                    serviceChargeAllowanceAmount = GetEmployeeActualFixedServiceChargeAmount(employee, payrollMonth, hiredInClosedMonth, retroactivePayrollMonths, employeeMainSetup.MonthDaysModeCode, employeeMainSetup.AccruedVacationOnOffDaysPaid, CType(employeeMainSetup.PayrollCalculationModeID, PayrollCalculationModes), payrollSetup.MasterCurrencyCode, exchangeRate, serviceChargeSetup, serviceChargeAllowance, serviceChargeApproximateAmount)
                Else
                    serviceChargeAllowancePoints = GetEmployeeActualServiceChargePoints(employee, payrollMonth, hiredInClosedMonth, retroactivePayrollMonths, employeeMainSetup.MonthDaysModeCode, employeeMainSetup.AccruedVacationOnOffDaysPaid, CType(employeeMainSetup.PayrollCalculationModeID, PayrollCalculationModes), payrollSetup.MasterCurrencyCode, exchangeRate, serviceChargeSetup, serviceChargeAllowance, serviceChargeApproximateAmount)
                    ' Converts the points into an amount: points times the approximate rate times
                    ' the master rate, divided by the payroll's exchange rate. For example, 10
                    ' points at rate 5 with both rates at 1.41 gives 10 × 5 × 1.41 / 1.41 = 50.
                    serviceChargeAllowanceAmount = CDec(serviceChargeAllowancePoints * serviceChargeSetup.ApproximateRate.GetValueOrDefault() * exchangeRate / employeeExchangeRate)
                End If

                ' AwayFromZero sends midpoints up in size. With 2 decimals, 12.345 becomes 12.35
                ' here, where the default banker's rounding would give 12.34.
                serviceChargeAllowanceAmount = Math.Round(serviceChargeAllowanceAmount, employee.Currency.CurrencyDecimals, MidpointRounding.AwayFromZero)

                Return serviceChargeAllowanceAmount
            End If

        End Function

        ''' <summary>
        ''' Gets the employee's monthly payroll for the pay month ready for a termination
        ''' calculation. The steps run in a fixed order so that each one works on the data the step
        ''' before it has rebuilt, and nothing is saved until the end.
        ''' </summary>
        Public Sub PrepareEmployeeTerminationCalculation(ClusterCode As String, PropertyCode As String, PayMonth As String, EmployeeNumber As String) Implements IPR.PrepareEmployeeTerminationCalculation

            Dim employee = GetHR().GetEmployee(ClusterCode, PropertyCode, EmployeeNumber)
            Dim payrollMonth = GetPayrollMonth(ClusterCode, PropertyCode, PayMonth)
            Dim monthlyPayroll As MonthlyPayroll
            Dim setup = GetST().GetPayrollSetup(ClusterCode, PropertyCode)
            Dim medicalInsuranceSetup = GetST().GetMedicalInsuranceSetup(ClusterCode, PropertyCode)
            Dim socialSecuritySetup = GetST().GetSocialSecuritySetup(ClusterCode, PropertyCode)
            Dim serviceChargeSetup = GetST().GetServiceChargeSetup(ClusterCode, PropertyCode)
            Dim bonusSalarySetup = GetST().GetBonusSalarySetup(ClusterCode, PropertyCode)
            Dim suspendedEmployee As Boolean = False

            ' Starts from an empty message log, so messages from this run are not mixed with
            ' earlier ones.
            ClearMessagesLog(ClusterCode, PropertyCode, suspendedEmployee)

            ' Must run before the lookup below, because it makes sure the employee has a monthly
            ' payroll record for this payroll month.
            PrepareEmployeeMonthlyPayrollForCalculation(employee, payrollMonth, True)

            ' Exactly one monthly payroll of the employee must match payrollMonth. SingleOrDefault
            ' throws when more than one matches. When none matches, the result is Nothing and the
            ' next line cannot set Terminated.
            monthlyPayroll = employee.MonthlyPayrolls.Where(Function(mp) mp.PayrollMonth.Equals(payrollMonth)).SingleOrDefault
            monthlyPayroll.Terminated = True

            'get the previously calculated data

            ClearEmployeePreviousCalculationData(employee, payrollMonth, suspendedEmployee)

            ' Old results are cleared first so that the payroll month and the salary are rebuilt
            ' from a clean state.
            PreparePayrollMonth(payrollMonth, suspendedEmployee)

            ' The basic salary is recalculated before movements are applied, so movements act on
            ' the current salary. The setup flag controls whether increases in the middle of the
            ' month count toward basic salary.
            RecalculateEmployeeCurrentBasicSalary(employee, payrollMonth, setup.ApplyMidMonthIncreaseToBasicSalary, suspendedEmployee)
            ApplyEmployeeMovements(employee, monthlyPayroll, payrollMonth, suspendedEmployee)

            ' Vacation entitlements and the monthly auto credit are set up here, and the accrual
            ' and deduction steps of the calculation read them later.
            CalculateEmployeeVacationEntitlements(employee, payrollMonth, suspendedEmployee)

            CalculateEmployeeMonthlyAutoCreditByPayMonth(employee, payrollMonth, suspendedEmployee)

            Dim recalculateMedicalInsurance = False

            ' Medical insurance shares are rebuilt when no contract month is set, or when the pay
            ' month starts in the contract month. For example, with ContractMonth 3, a pay month
            ' starting on March 1 recalculates them and an April month does not.
            If Not medicalInsuranceSetup.ContractMonth.HasValue OrElse payrollMonth.FirstDate.Month = medicalInsuranceSetup.ContractMonth Then
                recalculateMedicalInsurance = True
            End If

            If recalculateMedicalInsurance Then
                RecalculateEmployeeMedicalInsuranceShares(employee, payrollMonth, suspendedEmployee)
            End If

            ' All changes made by the steps above are saved together here.
            SaveChanges(True)
        End Sub

        ''' <summary>
        ''' Reverses a termination calculation for the pay month. After the calculated data is
        ''' cleared, the month's vacation postings and balances are worked out again. The payroll's
        ''' calculated data and ticket accruals are then removed and everything is saved together.
        ''' </summary>
        Public Sub CancelEmployeeTerminationCalculation(ClusterCode As String, PropertyCode As String, PayMonth As String, EmployeeNumber As String) Implements IPR.CancelEmployeeTerminationCalculation

            Dim employee = GetHR().GetEmployee(ClusterCode, PropertyCode, EmployeeNumber)
            Dim payrollMonth = GetPayrollMonth(ClusterCode, PropertyCode, PayMonth)
            Dim monthlyPayroll As MonthlyPayroll
            monthlyPayroll = GetEmployeeMonthlyPayroll(ClusterCode, PropertyCode, PayMonth, EmployeeNumber)

            ClearEmployeePreviousCalculationData(employee, payrollMonth, False)

            ' Runs after the clear so that the vacation postings and current balances match the
            ' state without the termination results.
            CalculateEmployeeMonthlyPayrollVacations(employee, monthlyPayroll, payrollMonth, False)
            CalculateEmployeeVacationCurrentBalances(employee, payrollMonth, False)

            ClearEmployeeMonthlyPayrollCalculatedData(monthlyPayroll, False)

            ' Removes only the ticket accruals for this payroll month. Accruals of other months
            ' are kept.
            DeleteEmployeeMonthlyTicketAccrualByPayrollMonth(employee, payrollMonth, False)

            SaveChanges(True)
        End Sub

        ''' <summary>
        ''' Runs the full termination calculation on the employee's monthly payroll. Setups and
        ''' significant allowances and deductions are loaded first. Allowances are computed next,
        ''' then deductions, then income tax and the optional bank transfer. Finally, zero lines are
        ''' removed, the payroll is flagged Calculated, and everything is saved.
        ''' </summary>
        Public Sub StartEmployeeTerminationCalculation(ClusterCode As String, PropertyCode As String, PayMonth As String, EmployeeNumber As String, AccrualPaymentsList As List(Of AccuralPayment), ServiceChargeAmount As Decimal?, SendSalaryToBank As Boolean, IgnoreIndemnityMinimumServiceYears As Boolean, CalculateSocialSecuritySalary As Boolean) Implements IPR.StartEmployeeTerminationCalculation

            Dim monthlyPayroll = GetEmployeeMonthlyPayroll(ClusterCode, PropertyCode, PayMonth, EmployeeNumber)

            ' Validation runs before any setup is loaded or any data is changed.
            ValidatePayrollCalculation(ClusterCode, PropertyCode, PayMonth)

            Dim employee = GetHR().GetEmployee(ClusterCode, PropertyCode, EmployeeNumber)
            Dim payrollMonth = GetPayrollMonth(ClusterCode, PropertyCode, PayMonth)

            Dim mainSetup = GetST().GetMainSetup(ClusterCode, PropertyCode)
            Dim setup = GetST().GetPayrollSetup(ClusterCode, PropertyCode)
            Dim serviceChargeSetup = GetST().GetServiceChargeSetup(ClusterCode, PropertyCode)
            Dim bonusSalarySetup = GetST().GetBonusSalarySetup(ClusterCode, PropertyCode)
            Dim ticketSetup = GetST().GetTicketSetup(ClusterCode, PropertyCode)
            Dim bonusSalaryRules = GetST().GetBonusSalaryRules(ClusterCode, PropertyCode)
            Dim attendanceSetup = GetST().GetAttendanceSetup(ClusterCode, PropertyCode)
            Dim socialSecuritySetup = GetST().GetSocialSecuritySetup(ClusterCode, PropertyCode)
            Dim incomeTaxSetup = GetST().GetIncomeTaxSetup(ClusterCode, PropertyCode)
            Dim indemnitySetup = GetST().GetIndemnitySetup(ClusterCode, PropertyCode)
            Dim indemnityRules = GetST().GetIndemnityRules(ClusterCode, PropertyCode)
            Dim medicalInsuranceSetup = GetST().GetMedicalInsuranceSetup(ClusterCode, PropertyCode)

            ' The overtime allowance is used here without a null check. The "BON", "SCH", "TKT",
            ' "IND", "ADV", "CLD" and "SSD" lookups below each leave their allowance or deduction
            ' as Nothing when the property has no match for the code.
            Dim overtimeAllowance = GetST().GetPropertySignificantAllowance(ClusterCode, PropertyCode, "OVT").Allowance
            Dim bonusSalaryAllowance As Entities.Allowance = Nothing
            Dim bonusSalaryPropertySignificantAllowance = GetST().GetPropertySignificantAllowance(payrollMonth.ClusterCode, payrollMonth.PropertyCode, "BON")

            If bonusSalaryPropertySignificantAllowance IsNot Nothing Then
                bonusSalaryAllowance = bonusSalaryPropertySignificantAllowance.Allowance
            End If

            Dim serviceChargeAllowance As Entities.Allowance = Nothing
            Dim serviceChargePropertySignificantAllowance = GetST().GetPropertySignificantAllowance(ClusterCode, PropertyCode, "SCH")
            If serviceChargePropertySignificantAllowance IsNot Nothing Then
                serviceChargeAllowance = serviceChargePropertySignificantAllowance.Allowance
            End If

            Dim ticketAllowance As Entities.Allowance = Nothing
            Dim ticketPropertySignificantAllowance = GetST().GetPropertySignificantAllowance(payrollMonth.ClusterCode, payrollMonth.PropertyCode, "TKT")

            If ticketPropertySignificantAllowance IsNot Nothing Then
                ticketAllowance = ticketPropertySignificantAllowance.Allowance
            End If


            Dim indemnityAllowance As Entities.Allowance = Nothing
            Dim indemnityPropertySignificantAllowance = GetST().GetPropertySignificantAllowance(payrollMonth.ClusterCode, payrollMonth.PropertyCode, "IND")

            If indemnityPropertySignificantAllowance IsNot Nothing Then
                indemnityAllowance = indemnityPropertySignificantAllowance.Allowance
            End If

            Dim advanceDeduction As Entities.Deduction = Nothing
            Dim advancePropertySignificantDeduction = GetST().GetPropertySignificantDeduction(ClusterCode, PropertyCode, "ADV")

            If advancePropertySignificantDeduction IsNot Nothing Then
                advanceDeduction = advancePropertySignificantDeduction.Deduction
            End If

            Dim cityLedgerDeduction As Entities.Deduction = Nothing
            Dim cityLedgerPropertySignificantDeduction = GetST().GetPropertySignificantDeduction(ClusterCode, PropertyCode, "CLD")

            If cityLedgerPropertySignificantDeduction IsNot Nothing Then
                cityLedgerDeduction = cityLedgerPropertySignificantDeduction.Deduction
            End If

            Dim socialSecurityDeduction As Entities.Deduction = Nothing
            Dim socialSecurityPropertySignificantDeduction = GetST().GetPropertySignificantDeduction(ClusterCode, PropertyCode, "SSD")

            If socialSecurityPropertySignificantDeduction IsNot Nothing Then
                socialSecurityDeduction = socialSecurityPropertySignificantDeduction.Deduction
            End If

            ' This is the master-currency rate for the pay month. It is used by the service charge
            ' and fund calculations.
            Dim exchangeRate As Decimal = GetST().GetExchangeRateByMonth(payrollMonth.ClusterCode, payrollMonth.PropertyCode, payrollMonth.PayMonth, setup.MasterCurrencyCode)

            ' Extra days stay zero unless the employee has a termination calculation in a later
            ' month. In that case they are worked out with the month-days mode and passed to the
            ' day, recurring allowance, recurring deduction and fund steps.
            Dim extraDays = 0
            Dim retroactivePayrollMonths As List(Of PayrollMonth) = New List(Of Entities.PayrollMonth)
            Dim hiredInClosedMonth = GetHR().EmployeeHiredInClosedMonth(employee, payrollMonth)
            If hiredInClosedMonth Then
                retroactivePayrollMonths = GetHR().GetEmployeeHiredInClosedMonthRetroactivePayrollMonths(employee)
            End If

            Dim hasFutureTerminationCalculation = GetHR().EmployeeHasFutureTerminationCalculation(employee, payrollMonth)
            If hasFutureTerminationCalculation Then
                extraDays = GetHR().GetFutureTerminationEmployeeExtraDays(employee, payrollMonth, mainSetup.MonthDaysModeCode)
            End If

            Dim suspendedEmployee As Boolean = False

            ' When the social security salary does not depend on this month's payroll results, the
            ' salary and the shares are computed here, before the days. When it does depend on
            ' them, the same pair runs after the deductions further down.
            If socialSecuritySetup.UseSocialSecurity AndAlso Not socialSecuritySetup.SalaryCalculationBasedOnMonthlyPayrollCalculation Then
                ' The CalculateSocialSecuritySalary argument only controls whether the salary is
                ' recalculated. The shares are recalculated either way.
                If CalculateSocialSecuritySalary Then
                    RecalculateEmployeeSocialSecuritySalary(employee, payrollMonth, monthlyPayroll, socialSecuritySetup, setup, serviceChargeSetup, bonusSalarySetup, suspendedEmployee)
                End If


                RecalculateEmployeeSocialSecurityShares(employee, payrollMonth, monthlyPayroll, socialSecuritySetup, suspendedEmployee)
            End If
            ' Days are computed first because the actual basic salary, the due salary and the
            ' recurring allowances all follow from them.
            CalculateEmployeeDays(employee, payrollMonth, monthlyPayroll, hiredInClosedMonth, retroactivePayrollMonths, hasFutureTerminationCalculation, extraDays, mainSetup.MonthDaysModeCode, mainSetup.AccruedVacationOnOffDaysPaid, suspendedEmployee)
            CalculateEmployeeActualBasicSalary(employee, payrollMonth, monthlyPayroll, suspendedEmployee)
            CalculateEmployeeDueSalary(employee, payrollMonth, monthlyPayroll, suspendedEmployee)
            CalculateEmployeeRecurringAllowances(employee, payrollMonth, monthlyPayroll, mainSetup, setup, hiredInClosedMonth, retroactivePayrollMonths, hasFutureTerminationCalculation, extraDays, suspendedEmployee)

            If bonusSalarySetup.UseBonuSalary Then
                CalculateEmployeeBonusSalaryAllowance(employee, payrollMonth, monthlyPayroll, mainSetup.MonthDaysModeCode, mainSetup.AccruedVacationOnOffDaysPaid, CStr(mainSetup.PayrollCalculationModeID), bonusSalarySetup, bonusSalaryAllowance, bonusSalaryRules, suspendedEmployee)
            End If

            If serviceChargeSetup.UseServiceCharge Then
                ' ServiceChargeAmount is the value the caller passes in, possibly the one adjusted
                ' from GetTerminatedEmployeeServiceChargeAmount. It is used only when service
                ' charge is turned on in the setup.
                CalculateTerminatedEmployeeServiceChargeAllowance(employee, payrollMonth, monthlyPayroll, mainSetup, exchangeRate, ServiceChargeAmount, serviceChargeSetup, serviceChargeAllowance, suspendedEmployee)
            End If

            CalculateEmployeeAccrualPaymentAllowance(employee, payrollMonth, monthlyPayroll, suspendedEmployee)

            ' Assigning Nothing to a Decimal gives 0, so these three indemnity values start at
            ' zero before CalculateIndemnity.
            Dim actualIndemnityPaidOnServiceYears As Decimal = Nothing
            Dim actualIndemnityPaidOnServiceMonths As Decimal = Nothing
            Dim indemnityAmount As Decimal = Nothing
            CalculateIndemnity(employee, monthlyPayroll, payrollMonth, indemnityRules, indemnitySetup, indemnityAllowance, IgnoreIndemnityMinimumServiceYears, actualIndemnityPaidOnServiceYears, actualIndemnityPaidOnServiceMonths, indemnityAmount, suspendedEmployee)

            ' When ticket accruals are on, the month's ticket accrual is computed before the
            ' ticket allowance that is based on it.
            If ticketSetup.UseTicketAccruals Then
                CalculateEmployeeMonthlyTicketAccrual(employee, payrollMonth, suspendedEmployee)
                CalculateEmployeeTicketAllowance(employee, payrollMonth, monthlyPayroll, ticketAllowance, suspendedEmployee)
            End If

            CalculateEmployeeOvertimeAllowance(employee, payrollMonth, monthlyPayroll, overtimeAllowance, suspendedEmployee)
            ' Uses the caller's AccrualPaymentsList to add the paid vacation amounts. The same
            ' list is used again below by CalculateDeductedVacationsAmount.
            CalculatePaidVacationsAmount(employee, payrollMonth, monthlyPayroll, AccrualPaymentsList, suspendedEmployee)


            ' End Region

            ' Region : Deductions
            '=============================================================================================================================================

            CalculateEmployeeMonthlyPayrollVacations(employee, monthlyPayroll, payrollMonth, suspendedEmployee)

            ' Vacation postings and current balances are recomputed after each group of steps that
            ' can change them, so later steps read up-to-date balances.
            CalculateEmployeeVacationCurrentBalances(employee, payrollMonth, suspendedEmployee)

            ' In a pay month that starts in December, the year-end auto credit for that year is
            ' added, and vacations and balances are recomputed to include it.
            If payrollMonth.FirstDate.Month = 12 Then
                CalculateEmployeeAnnualAutoCreditVacationForYearEnd(employee, monthlyPayroll, payrollMonth, payrollMonth.FirstDate.Year, suspendedEmployee)
                CalculateEmployeeMonthlyPayrollVacations(employee, monthlyPayroll, payrollMonth, suspendedEmployee)
                CalculateEmployeeVacationCurrentBalances(employee, payrollMonth, suspendedEmployee)
            End If

            ' Recurring deductions use extraDays in the same way the recurring allowances did.
            CalculateEmployeeRecurringDeductions(employee, payrollMonth, monthlyPayroll, extraDays, suspendedEmployee)

            ApplyEmployeeMovementIncreases(employee, payrollMonth, monthlyPayroll, mainSetup, setup, suspendedEmployee)

            CalculateAdvancesDeduction(employee, payrollMonth, monthlyPayroll, advanceDeduction, suspendedEmployee)
            CalculateCityLedgersDeduction(employee, payrollMonth, monthlyPayroll, cityLedgerDeduction, suspendedEmployee)
            CalculateEmployeeSubtractiveHoursDeduction(employee, monthlyPayroll, payrollMonth, attendanceSetup, suspendedEmployee)


            CalculateEmployeeMonthlyPayrollVacations(employee, monthlyPayroll, payrollMonth, suspendedEmployee)
            CalculateEmployeeVacationCurrentBalances(employee, payrollMonth, suspendedEmployee)

            ' The auto-credit vacation deduction reads the balances that were just recomputed
            ' above.
            CalculateAutoCreditVacationDeduction(employee, payrollMonth, monthlyPayroll, mainSetup.MonthDaysModeCode, mainSetup.PayrollCalculationModeID, suspendedEmployee)

            CalculateTerminatedEmployeeLoanDeduction(employee, monthlyPayroll, payrollMonth, suspendedEmployee)
            CalculateEmployeeMedicalInsuranceDeduction(employee, monthlyPayroll, payrollMonth, CType(mainSetup.PayrollCalculationModeID, PayrollCalculationModes), mainSetup.MonthDaysModeCode, medicalInsuranceSetup.DeductionMinimumDays, suspendedEmployee)
            CalculateFundsDeduction(employee, payrollMonth, monthlyPayroll, extraDays, exchangeRate, suspendedEmployee)
            CalculateDeductedVacationsAmount(employee, payrollMonth, monthlyPayroll, AccrualPaymentsList, suspendedEmployee)

            ' When the social security salary is based on the monthly payroll calculation, it and
            ' the shares are computed here, after the allowances and the other deductions they
            ' depend on. The deduction follows in both cases.
            If socialSecuritySetup.UseSocialSecurity Then
                If socialSecuritySetup.SalaryCalculationBasedOnMonthlyPayrollCalculation Then
                    If CalculateSocialSecuritySalary Then
                        RecalculateEmployeeSocialSecuritySalary(employee, payrollMonth, monthlyPayroll, socialSecuritySetup, setup, serviceChargeSetup, bonusSalarySetup, suspendedEmployee)
                    End If
                    RecalculateEmployeeSocialSecurityShares(employee, payrollMonth, monthlyPayroll, socialSecuritySetup, suspendedEmployee)
                End If

                CalculateSocialSecurityDeduction(employee, monthlyPayroll, payrollMonth, mainSetup, socialSecuritySetup, socialSecurityDeduction, suspendedEmployee)
            End If

            CalculateEmployeeMonthlyPayrollVacations(employee, monthlyPayroll, payrollMonth, suspendedEmployee)

            ' Vacation balances are cleared and the month's vacation postings are then computed
            ' once more.
            ClearEmployeeVacationBalances(employee, payrollMonth, suspendedEmployee)
            CalculateEmployeeMonthlyPayrollVacations(employee, monthlyPayroll, payrollMonth, suspendedEmployee)

            ' Income tax is computed after all other allowances and deductions, together with the
            ' bonus salary setup and allowance.
            If incomeTaxSetup.UseIncomeTax Then
                CalculateEmployeeIncomeTaxDeduction(employee, payrollMonth, monthlyPayroll, mainSetup, incomeTaxSetup, bonusSalarySetup, bonusSalaryAllowance, suspendedEmployee)
            End If

            ' A bank transfer is created only on request, and it goes to the termination bank
            ' branch from the payroll setup.
            If SendSalaryToBank Then
                CalculateTerminatedEmployeeSalaryTransfers(employee, payrollMonth, monthlyPayroll, setup.TerminationBankBranchCode, suspendedEmployee)
            End If

            ' Zero lines are removed for the whole payroll month, because these calls receive the
            ' payroll month and not the employee.
            DeleteZeroMonthlyPayrollAllowances(payrollMonth, suspendedEmployee)
            DeleteZeroMonthlyPayrollDeductions(payrollMonth, suspendedEmployee)

            ' The payroll is flagged Calculated only after every step above has finished, and it
            ' is then saved with the other changes in one call.
            monthlyPayroll.Calculated = True

            SaveChanges(True)
        End Sub

        ''' <summary>
        ''' Returns the career terminations of the cluster and property that have not been reverted.
        ''' The IQueryable is deferred, so the filter runs against DataContext only when the result
        ''' is enumerated.
        ''' </summary>
        Private Function GetNotRevertedCareerTerminations(ClusterCode As String, PropertyCode As String) As IQueryable(Of Entities.CareerTermination)

            Dim prst As New Persistence.DBContext.CareerTerminationPrst(DataContext)
            Return prst.GetAll().Where(Function(c) c.ClusterCode = ClusterCode AndAlso c.PropertyCode = PropertyCode AndAlso c.Reverted = False)

        End Function

    End Class
End Namespace
