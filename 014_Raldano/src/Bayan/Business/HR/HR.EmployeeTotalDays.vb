' Works out how many vacation days an employee is auto-credited for a payroll month, and how many
' days the employee counts within that month. The public credit method applies guards, then sums
' per-month credits from GetEmployeeCalculatedMonthlyAutoCreditByPayrollMonth and may add a credit
' for a future termination. Partial credits start from GetEmployeeTotalDaysByPayrollMonth, which
' uses the main setup's month-days mode: code "4" subtracts scheduled off days and any other code
' counts calendar days. Both counting paths dispatch on the employee state code, and a termination
' on or after the month's last date falls back to the current-employee count.
Imports Raldano.Bayan.Base
Imports Raldano.Bayan.Interfaces
Imports Raldano.Bayan.Interfaces.HR
Imports EF = Raldano.Bayan.EntityFramework
Imports SB = Raldano.Bayan.Business.ST
Imports TK = Raldano.Bayan.Business.TK
Imports Raldano.Bayan.Entities
Imports System.Transactions
Imports Raldano.Bayan.Entities.Extensions
Imports Raldano.Bayan.Entities.Extensions.Constants


Namespace Bayan.Business.HR
    Partial Public Class HR
        Inherits BusinessManagerBase
        Implements IHR

        ''' <summary>
        ''' Returns zero when the vacation type has no monthly auto credit or the employee type's
        ''' payment duration code is "D" or "H". Otherwise it adds up the per-month credits and,
        ''' when AllowFutureTerminationCalculation is set and a future termination applies, an extra
        ''' credit. PrevPayMonth and ServiceYearsByCorporateStartDate are not read here.
        ''' </summary>
        Public Function GetEmployeeMonthlyAutoCreditByPayMonth(ClusterCode As String, PropertyCode As String, EmployeeNumber As String, VacationTypeCode As String, PayMonth As PayrollMonth, MonthDaysModeCode As String, AccruedVacationOnOffDaysPaid As Boolean, ServiceYearsByCorporateStartDate As Boolean, AllowFutureTerminationCalculation As Boolean, PrevPayMonth As PayrollMonth, JanuaryPayMonth As PayrollMonth) As Decimal
            Dim mainSetup As MainSetup = GetST().GetMainSetup(ClusterCode, PropertyCode)
            Dim vacType As VacationType = GetST().GetVacationType(ClusterCode, PropertyCode, VacationTypeCode)

            If Not vacType.MonthlyAutoCredit Then
                Return Decimal.Zero
            End If

            Dim emp As Employee = GetEmployee(ClusterCode, PropertyCode, EmployeeNumber)
            If emp.EmployeeType.PaymentDurationCode = "D" OrElse emp.EmployeeType.PaymentDurationCode = "H" Then
                Return Decimal.Zero
            End If

            Dim credit As Decimal = 0
            ' For an employee hired in an already closed month, the months that were missed are
            ' credited now, together with the current pay month.
            If EmployeeHiredInClosedMonth(emp, PayMonth) Then
                Dim retroMonths As List(Of PayrollMonth) = GetEmployeeHiredInClosedMonthRetroactivePayrollMonths(emp)
                ' The pay month is added only when the retroactive list does not already contain
                ' it, so it is not credited twice.
                If Not retroMonths.Contains(PayMonth) Then
                    retroMonths.Add(PayMonth)
                End If
                For Each retroMonth As PayrollMonth In retroMonths
                    credit += GetEmployeeCalculatedMonthlyAutoCreditByPayrollMonth(emp, vacType, retroMonth, MonthDaysModeCode, CType(mainSetup.PayrollCalculationModeID, PayrollCalculationModes), AccruedVacationOnOffDaysPaid, JanuaryPayMonth)
                Next
            Else
                credit = GetEmployeeCalculatedMonthlyAutoCreditByPayrollMonth(emp, vacType, PayMonth, MonthDaysModeCode, CType(mainSetup.PayrollCalculationModeID, PayrollCalculationModes), AccruedVacationOnOffDaysPaid, JanuaryPayMonth)
            End If

            Dim hasFutureTermination As Boolean = False
            ' AndAlso short-circuits, so the future-termination check runs only when the caller
            ' allows it.
            hasFutureTermination = AllowFutureTerminationCalculation AndAlso EmployeeHasFutureTerminationCalculation(emp, PayMonth)
            If hasFutureTermination Then
                Dim movementDate As Date = emp.LastCareerTermination.MovementDate
                Dim extraCredit As Decimal = 0
                If Not vacType.PartialCredit Then
                    ' Extra months are the calendar months from the pay month to the termination
                    ' calculation date, across years, e.g. termination calculation date in June and
                    ' pay month in March gives 3 more monthly credits; the same month gives 0.
                    Dim remainingMonths As Integer = CInt(DateDiff(DateInterval.Month, PayMonth.FirstDate, emp.LastCareerTermination.TerminationCalculationDate.Value))
                    ' Worked example: an entitlement of 30 gives 2.5 per month, and 3 remaining
                    ' months add 7.5. Every remaining month is valued at the pay month's rate.
                    extraCredit = GetEmployeeCalculatedMonthlyAutoCreditByPayrollMonth(emp, vacType, PayMonth, MonthDaysModeCode, CType(mainSetup.PayrollCalculationModeID, PayrollCalculationModes), AccruedVacationOnOffDaysPaid, JanuaryPayMonth) * remainingMonths
                Else
                    ' In mode "4" the payroll-day divisor loses the employee's monthly off days,
                    ' which matches the numerator counted without off days.
                    Dim payrollDays As Integer = CInt(PayMonth.MonthPayrollDays)
                    If MonthDaysModeCode = "4" Then
                        payrollDays -= emp.OffDaysPerMonth.Value
                    End If
                    Dim entitlement As Integer = 0
                    entitlement = CInt(GetEmployeeExpectedVacationEntitlement(ClusterCode, PropertyCode, EmployeeNumber, VacationTypeCode, emp.EmployeeTypeCode, emp.GradeCode, emp.StartDate, emp.LevelStartDate, emp.CorporateStartDate.Value, PayMonth.FirstDate))
                    Dim extraDays As Decimal = CDec(GetFutureTerminationEmployeeExtraDays(emp, PayMonth, MonthDaysModeCode))
                    ' Extra days are prorated against the monthly share of the entitlement. This
                    ' path always passes ByPayrollDays, while the per-month path passes the mode
                    ' stored in main setup.
                    extraCredit = GetST().GetCalculatedAmount(PayrollCalculationModes.ByPayrollDays, extraDays, CDec(entitlement / 12), PayMonth.MonthCalendarDays, CDec(payrollDays), True, 2)
                End If
                credit += extraCredit
            End If

            Return credit
        End Function

        ''' <summary>
        ''' Repeats the auto-credit and payment-duration guards, so a direct call also returns zero
        ''' for those cases. Full credit is one twelfth of the yearly entitlement. Partial credit
        ''' prorates the days worked, less vacation-benefit days.
        ''' </summary>
        Private Function GetEmployeeCalculatedMonthlyAutoCreditByPayrollMonth(Employee As Employee, VacationType As VacationType, PayMonth As PayrollMonth, MonthDaysModeCode As String, PayrollCalculationMode As PayrollCalculationModes, AccruedVacationOnOffDaysPaid As Boolean, JanuaryPayMonth As PayrollMonth) As Decimal
            Dim vacType As Raldano.Bayan.Entities.VacationType = VacationType

            If Not vacType.MonthlyAutoCredit Then
                Return Decimal.Zero
            End If

            If Employee.EmployeeType.PaymentDurationCode = "D" OrElse Employee.EmployeeType.PaymentDurationCode = "H" Then
                Return Decimal.Zero
            End If

            Dim entitlement As Integer = 0
            ' Entitlement is evaluated as of the pay month's first date. CInt rounds it to a whole
            ' number, with halves going to the even neighbour.
            entitlement = CInt(GetEmployeeExpectedVacationEntitlement(Employee.ClusterCode, Employee.PropertyCode, Employee.EmployeeNumber, VacationType.VacationTypeCode, Employee.EmployeeTypeCode, Employee.GradeCode, Employee.StartDate, Employee.LevelStartDate, Employee.CorporateStartDate.Value, PayMonth.FirstDate))

            Dim credit As Decimal = 0
            If Not vacType.PartialCredit Then
                ' The "/" operator gives a Double here, rounded to 2 places. For example, 30 gives
                ' 2.5 and 25 gives 2.08.
                credit = CDec(Math.Round(entitlement / 12, 2))
            Else
                ' False keeps suspension days in the count, so suspensions do not reduce this
                ' credit.
                Dim totalDays As Decimal = GetEmployeeTotalDaysByPayrollMonth(Employee, PayMonth, PayMonth.FirstDate, PayMonth.LastDate, False)
                Dim payrollDays As Integer = CInt(PayMonth.MonthPayrollDays)
                Dim benefitDays As Decimal = 0
                Dim creditDays As Decimal = totalDays
                If MonthDaysModeCode = "4" Then
                    payrollDays -= Employee.OffDaysPerMonth.Value
                End If
                ' The flag is inverted, so off days are included in or left out of the benefit-day
                ' count depending on whether accrued vacation on off days is paid.
                benefitDays = GetEmployeeVacationBenefitDaysCount(Employee, PayMonth, JanuaryPayMonth, MonthDaysModeCode, Not AccruedVacationOnOffDaysPaid)
                ' With 30 worked days and 5 benefit days, 25 days are credited. With 3 worked days
                ' and 5 benefit days, mode "4" credits 0 and every other mode keeps all 3 days.
                If creditDays >= benefitDays Then
                    creditDays -= benefitDays
                ElseIf MonthDaysModeCode = "4" Then
                    creditDays = 0
                End If
                ' The main-setup calculation mode chooses how creditDays is scaled against the
                ' monthly share, using calendar days or payroll days as the base.
                credit = GetST().GetCalculatedAmount(PayrollCalculationMode, creditDays, CDec(entitlement / 12), PayMonth.MonthCalendarDays, CDec(payrollDays), True, 2)
            End If

            Return credit
        End Function

        ''' <summary>
        ''' The month-days mode is read from main setup here rather than passed in by the caller.
        ''' Suspension days are subtracted only when ExcludeSuspensions is set and the count is
        ''' already positive.
        ''' </summary>
        Public Function GetEmployeeTotalDaysByPayrollMonth(Employee As Employee, PayrollMonth As PayrollMonth, PeriodStartDate As Date, PeriodEndDate As Date?, ExcludeSuspensions As Boolean) As Decimal Implements IHR.GetEmployeeTotalDaysByPayrollMonth
            Dim mainSetup As MainSetup = GetST().GetMainSetup(Employee.ClusterCode, Employee.PropertyCode)
            Dim monthDaysModeCode As String = mainSetup.MonthDaysModeCode
            Dim totalDays As Decimal

            If monthDaysModeCode = "4" Then
                totalDays = GetEmployeeTotalDaysByPayMonthExcludingOffDays(Employee, PayrollMonth, PeriodStartDate, PeriodEndDate)
            Else
                totalDays = GetEmployeeTotalDaysByPayMonthWithoutExcludeOffDays(Employee, PayrollMonth, PeriodStartDate, PeriodEndDate)
            End If

            If totalDays > 0 AndAlso ExcludeSuspensions Then
                totalDays -= CDec(GetEmployeeTotalSuspensionDayswithinPayrollMonth(Employee.ClusterCode, Employee.PropertyCode, Employee.EmployeeNumber, PayrollMonth))
            End If

            Return totalDays
        End Function

        ''' <summary>
        ''' Only state codes "C" and "T" are counted, and every other state gives zero.
        ''' GetEmployeeTotalDaysByPayMonthWithoutExcludeOffDays follows the same rule.
        ''' </summary>
        Public Function GetEmployeeTotalDaysByPayMonthExcludingOffDays(Employee As Employee, PayrollMonth As PayrollMonth, PeriodStartDate As Date, PeriodEndDate As Date?) As Decimal
            Dim stateCode As String = Employee.EmployeeStateCode
            If stateCode = "C" Then
                Return GetCurrentEmployeeTotalDaysExcludingOffDays(Employee, PayrollMonth, PeriodStartDate, PeriodEndDate)
            ElseIf stateCode = "T" Then
                Return GetTerminatedEmployeeTotalDaysExcludingOffDays(Employee, PayrollMonth, PeriodStartDate, PeriodEndDate)
            Else
                Return Decimal.Zero
            End If
        End Function

        ''' <summary>
        ''' An employee who starts after the month counts zero days. Over the full month, an
        ''' employee who started on or before the first date counts a flat 30 minus OffDaysPerMonth,
        ''' whatever the calendar length; with 4 off days that is 26. A start inside the month
        ''' counts the inclusive days to month end, less the off days scheduled in that span.
        ''' </summary>
        Public Function GetCurrentEmployeeTotalDaysExcludingOffDays(Employee As Employee, PayrollMonth As PayrollMonth, PeriodStartDate As Date, PeriodEndDate As Date?) As Decimal
            Dim overlapEnd As Date? = Nothing
            Dim overlapStart As Date? = Nothing

            If Employee.StartDate > PayrollMonth.LastDate Then
                Return Decimal.Zero
            End If

            ' If PeriodEndDate is Nothing, the nullable comparison is not True, so control goes to
            ' the overlap branch.
            If PeriodStartDate = PayrollMonth.FirstDate AndAlso PeriodEndDate = PayrollMonth.LastDate Then
                If Employee.StartDate <= PayrollMonth.FirstDate Then
                    Return 30 - Employee.OffDaysPerMonth.Value
                ElseIf Employee.StartDate > PayrollMonth.FirstDate AndAlso Employee.StartDate <= PayrollMonth.LastDate Then
                    Return DateDiff(DateInterval.Day, Employee.StartDate.Date, PayrollMonth.LastDate.Date) + 1 - GetTK().GetEmployeeScheduledOffDaysCountOnPeriod(Employee, Employee.StartDate, PayrollMonth.LastDate)
                End If
            Else
                If Employee.StartDate <= PayrollMonth.FirstDate Then
                    ' The overlap is taken between the employee's part of the month and the
                    ' requested period. When GetOverlapInterval leaves either bound unset, the
                    ' result is zero.
                    GetOverlapInterval(PayrollMonth.FirstDate, PayrollMonth.LastDate, PeriodStartDate, PeriodEndDate, overlapStart, overlapEnd)
                ElseIf Employee.StartDate > PayrollMonth.FirstDate AndAlso Employee.StartDate <= PayrollMonth.LastDate Then
                    GetOverlapInterval(Employee.StartDate, PayrollMonth.LastDate, PeriodStartDate, PeriodEndDate, overlapStart, overlapEnd)
                End If

                If Not (overlapStart.HasValue AndAlso overlapEnd.HasValue) Then
                    Return Decimal.Zero
                End If

                Dim offDays As Integer = GetTK().GetEmployeeScheduledOffDaysCountOnPeriod(Employee, overlapStart.Value, overlapEnd.Value)
                ' The count is inclusive: an overlap from the 10th to the 20th gives 11 days, less
                ' the off days scheduled in that span.
                Return overlapEnd.Value.Subtract(overlapStart.Value).Days + 1 - offDays
            End If

            Return Decimal.Zero
        End Function

        ''' <summary>
        ''' An employee in the terminated state must have a termination date, or this throws. A
        ''' termination before the month gives zero. A termination on or after the month's last date
        ''' counts like a current employee, so it does not shorten the month.
        ''' </summary>
        Private Function GetTerminatedEmployeeTotalDaysExcludingOffDays(Employee As Employee, PayrollMonth As PayrollMonth, PeriodStartDate As Date, PeriodEndDate As Date?) As Decimal
            Dim overlapEnd As Date? = Nothing
            Dim overlapStart As Date? = Nothing

            If Not Employee.TerminationDate.HasValue Then
                Throw New Exception("Employee terminated with no termination date.")
            End If

            If Employee.TerminationDate < PayrollMonth.FirstDate Then
                Return Decimal.Zero
            End If

            If Employee.TerminationDate >= PayrollMonth.LastDate Then
                Return GetCurrentEmployeeTotalDaysExcludingOffDays(Employee, PayrollMonth, PeriodStartDate, PeriodEndDate)
            End If

            ' This branch handles a termination that falls inside the month. Days are counted from
            ' the month's first date, or from the start date if it falls within the month, through
            ' the termination date inclusive, less scheduled off days. A start on the first date
            ' gives the same count through the second branch.
            If PeriodStartDate = PayrollMonth.FirstDate AndAlso PeriodEndDate.HasValue AndAlso PeriodEndDate = PayrollMonth.LastDate Then
                If Employee.TerminationDate >= PayrollMonth.FirstDate AndAlso Employee.TerminationDate < PayrollMonth.LastDate Then
                    If Employee.StartDate < PayrollMonth.FirstDate Then
                        Return DateDiff(DateInterval.Day, PayrollMonth.FirstDate, Employee.TerminationDate.Value.Date) + 1 - GetTK().GetEmployeeScheduledOffDaysCountOnPeriod(Employee, PayrollMonth.FirstDate, Employee.TerminationDate.Value)
                    ElseIf Employee.StartDate >= PayrollMonth.FirstDate AndAlso Employee.StartDate <= PayrollMonth.LastDate Then
                        Return DateDiff(DateInterval.Day, Employee.StartDate, Employee.TerminationDate.Value.Date) + 1 - GetTK().GetEmployeeScheduledOffDaysCountOnPeriod(Employee, Employee.StartDate, Employee.TerminationDate.Value)
                    End If
                End If
            Else
                If Employee.TerminationDate.Value >= PayrollMonth.FirstDate AndAlso Employee.TerminationDate.Value <= PayrollMonth.LastDate Then
                    ' For a partial period, a start date after the termination date is rejected
                    ' before any overlap is computed.
                    If Employee.StartDate > Employee.TerminationDate Then
                        Throw New Exception("Termination date should be greater than start date.")
                    End If

                    If Employee.StartDate < PayrollMonth.FirstDate Then
                        ' The employment window is clipped at the termination date and then
                        ' intersected with the requested period.
                        GetOverlapInterval(PayrollMonth.FirstDate, Employee.TerminationDate.Value, PeriodStartDate, PeriodEndDate, overlapStart, overlapEnd)
                    ElseIf Employee.StartDate >= PayrollMonth.FirstDate AndAlso Employee.StartDate <= PayrollMonth.LastDate Then
                        GetOverlapInterval(Employee.StartDate, Employee.TerminationDate.Value, PeriodStartDate, PeriodEndDate, overlapStart, overlapEnd)
                    End If

                    If Not (overlapStart.HasValue AndAlso overlapEnd.HasValue) Then
                        Return Decimal.Zero
                    End If

                    Dim offDays As Integer = GetTK().GetEmployeeScheduledOffDaysCountOnPeriod(Employee, overlapStart.Value, overlapEnd.Value)
                    ' The count is inclusive. For example, an overlap from the 1st to the 15th
                    ' with 2 scheduled off days gives 13.
                    Return overlapEnd.Value.Subtract(overlapStart.Value).Days + 1 - offDays
                End If
            End If

            Return Decimal.Zero
        End Function

        Public Function GetEmployeeTotalDaysByPayMonthWithoutExcludeOffDays(Employee As Employee, PayrollMonth As PayrollMonth, PeriodStartDate As Date, PeriodEndDate As Date?) As Decimal
            Dim stateCode As String = Employee.EmployeeStateCode
            If stateCode = "C" Then
                Return GetCurrentEmployeeTotalDaysWithoutExcludingOffDays(Employee, PayrollMonth, PeriodStartDate, PeriodEndDate)
            ElseIf stateCode = "T" Then
                Return GetTerminatedEmployeeTotalDaysWithoutExcludingOffDays(Employee, PayrollMonth, PeriodStartDate, PeriodEndDate)
            Else
                Return Decimal.Zero
            End If
        End Function

        ''' <summary>
        ''' Calendar-day variant: off days are not subtracted. For the full month, an employee who
        ''' started before the first date gets MonthCalendarDays. A start on or after the first date
        ''' counts through month end inclusive; for a start on the 21st of a 30-day month, that is
        ''' 10 days.
        ''' </summary>
        Private Function GetCurrentEmployeeTotalDaysWithoutExcludingOffDays(Employee As Employee, PayrollMonth As PayrollMonth, PeriodStartDate As Date, PeriodEndDate As Date?) As Decimal
            Dim overlapEnd As Date? = Nothing
            Dim overlapStart As Date? = Nothing
            Dim totalDays As Decimal = 0

            If Employee.StartDate > PayrollMonth.LastDate Then
                Return Decimal.Zero
            End If

            ' Unlike the off-day variant, a start exactly on the first date takes the second
            ' branch here. It still yields the full month's length.
            If PeriodStartDate = PayrollMonth.FirstDate AndAlso PeriodEndDate.HasValue AndAlso PeriodEndDate = PayrollMonth.LastDate Then
                If Employee.StartDate < PayrollMonth.FirstDate Then
                    totalDays = CDec(PayrollMonth.MonthCalendarDays)
                ElseIf Employee.StartDate >= PayrollMonth.FirstDate AndAlso Employee.StartDate <= PayrollMonth.LastDate Then
                    totalDays = PayrollMonth.LastDate.Subtract(Employee.StartDate).Days + 1
                End If
            Else
                If Employee.StartDate < PayrollMonth.FirstDate Then
                    GetOverlapInterval(PayrollMonth.FirstDate, PayrollMonth.LastDate, PeriodStartDate, PeriodEndDate, overlapStart, overlapEnd)
                ElseIf Employee.StartDate >= PayrollMonth.FirstDate AndAlso Employee.StartDate <= PayrollMonth.LastDate Then
                    GetOverlapInterval(Employee.StartDate, PayrollMonth.LastDate, PeriodStartDate, PeriodEndDate, overlapStart, overlapEnd)
                End If

                If Not (overlapStart.HasValue AndAlso overlapEnd.HasValue) Then
                    Return Decimal.Zero
                End If

                ' The overlap bounds are inclusive, hence the added day. If GetOverlapInterval
                ' leaves either bound unset, the method has already returned zero.
                totalDays = overlapEnd.Value.Subtract(overlapStart.Value).Days + 1
            End If

            Return totalDays
        End Function

    End Class
End Namespace
