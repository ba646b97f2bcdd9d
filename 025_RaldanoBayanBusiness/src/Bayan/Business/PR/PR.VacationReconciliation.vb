Imports Raldano.Bayan.Entities
Imports Raldano.Bayan.Entities.Extensions.SystemViews

Namespace Bayan.Business.PR

    ''' <summary>
    ''' The accrued-vacation costs that the accrual voucher (PR.AccrualVacationVoucher, PR.AccrualVacationReconciliationDetails, PR.Vouchers) posts, in
    ''' Bayan's terms: a month's vacation row (MonthlyPayrollVacation) holds days (open balance,
    ''' added, taken, paid, adjustment), and a day costs the month's basic salary over the month's
    ''' days (MonthDaysModeCode). Only rows whose employee and vacation type have an entitlement in
    ''' the list given take part; the others get a zero cost, so each reader finds its entry.
    ''' A salary movement changes the day cost by its IncreaseAmount over the month's days; a
    ''' movement that starts inside the month (partial) counts for the share of the month from its
    ''' start date. Decrease costs are given as positive amounts (a decrease of the liability).
    ''' </summary>
    Partial Public Class PR

#Region "Vacation reconciliation costs"

        ''' <summary>
        ''' Returns the divisor that turns a monthly salary into a day cost. Mode "1" counts the
        ''' payroll month's calendar days and mode "3" gives a fixed average month. Any other mode,
        ''' Nothing included, falls to a flat 30. Only mode "1" therefore varies from month to
        ''' month.
        ''' </summary>
        Private Function GetVacationMonthDays(ByVal PayrollMonth As PayrollMonth, ByVal MonthDaysMode As String) As Decimal
            Select Case MonthDaysMode
                Case "1"
                    ' DateDiff counts the day boundaries crossed, so the +1 makes both ends
                    ' inclusive. FirstDate on the 1st and LastDate on the 31st give 30 + 1 = 31
                    ' days.
                    Return DateDiff(DateInterval.Day, PayrollMonth.FirstDate, PayrollMonth.LastDate) + 1
                Case "3"
                    ' 365 / 12 is 30.41666..., and rounding to two places away from zero gives
                    ' 30.42 for every month.
                    Return Math.Round(365 / 12, 2, MidpointRounding.AwayFromZero)
                Case Else
                    Return 30
            End Select
        End Function

        ''' <summary>The cost of one vacation day in the row's month.</summary>
        Private Function GetVacationDayCost(ByVal MonthlyPayrollVacation As MonthlyPayrollVacation, ByVal MonthDaysMode As String) As Decimal
            ' The salary is read through the vacation row's own MonthlyPayroll and its
            ' PayrollMonth, so both navigations must be reachable when this runs.
            Dim MonthlyPayroll As MonthlyPayroll = MonthlyPayrollVacation.MonthlyPayroll
            ' A missing BasicSalary counts as 0, which gives a day cost of 0 rather than an error.
            ' For example, a salary of 3000 gives 100 per day in a 30-day mode, and about 98.62 in
            ' mode "3" (3000 / 30.42).
            Return CDec(If(MonthlyPayroll.BasicSalary, Decimal.Zero)) / GetVacationMonthDays(MonthlyPayroll.PayrollMonth, MonthDaysMode)
        End Function

        ''' <summary>
        ''' The change of the day cost that the employee's movements in the list make. Partial
        ''' movements count for the share of the month from their start date to its last day.
        ''' </summary>
        Private Function GetVacationDayCostChange(ByVal MonthlyPayrollVacation As MonthlyPayrollVacation, ByVal Movements As List(Of EmployeeMovement), ByVal MonthDaysMode As String) As Decimal
            ' The month comes from the row's payroll, so every movement is weighed against the
            ' same month that the row's day cost uses.
            Dim PayrollMonth As PayrollMonth = MonthlyPayrollVacation.MonthlyPayroll.PayrollMonth
            ' MonthDays is the salary divisor and follows the mode. CalendarDays below is always
            ' the real length of the month and is used only for the share of a partial movement.
            Dim MonthDays As Decimal = GetVacationMonthDays(PayrollMonth, MonthDaysMode)
            Dim CalendarDays As Integer = DateDiff(DateInterval.Day, PayrollMonth.FirstDate, PayrollMonth.LastDate) + 1
            Dim Change As Decimal = Decimal.Zero
            ' Only movements of the row's employee in the same cluster and property are summed,
            ' and ones without an increase record are skipped. The vacation type is not checked,
            ' so each vacation row of one employee gets the same change. Each matching movement is
            ' added, so a movement listed twice counts twice.
            For Each Movement In Movements.Where(Function(M) M.ClusterCode = MonthlyPayrollVacation.ClusterCode AndAlso M.PropertyCode = MonthlyPayrollVacation.PropertyCode AndAlso M.EmployeeNumber = MonthlyPayrollVacation.EmployeeNumber AndAlso M.EmployeeMovementIncreas IsNot Nothing)
                Dim Share As Decimal = 1D
                ' Only a start strictly after FirstDate and no later than LastDate gets a
                ' fraction. A start on FirstDate or earlier, and any start after LastDate, keeps
                ' the full share of 1.
                If Movement.EmployeeMovementIncreas.StartDate > PayrollMonth.FirstDate AndAlso Movement.EmployeeMovementIncreas.StartDate <= PayrollMonth.LastDate Then
                    ' The share is the days from the start to the month's end, both inclusive,
                    ' over the calendar days. For a month of 1 to 30 and a start on the 21st,
                    ' DateDiff gives 9, plus 1 is 10, and the share is 10 / 30 = 1/3.
                    Share = CDec(DateDiff(DateInterval.Day, Movement.EmployeeMovementIncreas.StartDate, PayrollMonth.LastDate) + 1) / CalendarDays
                End If
                ' The amount is used with its stored sign, and the callers flip signs for
                ' decreases. Example: an IncreaseAmount of 600 over 30 month days is 20 per day,
                ' and a share of 1/3 adds 6.67 to Change.
                Change += Movement.EmployeeMovementIncreas.IncreaseAmount / MonthDays * Share
            Next
            ' With no matching movements the loop never runs and the change stays 0, so any cost
            ' built on it is 0 too.
            Return Change
        End Function

        ''' <summary>One cost entry per vacation row; Cost is zero for a row without entitlement.</summary>
        Private Function GetMonthlyPayrollVacationCosts(ByVal MonthlyPayrollVacations As List(Of MonthlyPayrollVacation), ByVal Entitlements As List(Of EmployeeVacationEntitlement), ByVal Cost As Func(Of MonthlyPayrollVacation, Decimal)) As List(Of MonthlyPayrollVacationCost)
            ' Builds exactly one entry per input row, in input order, so readers that look up by
            ' employee and type find one. An entitlement must match all four keys. For a row
            ' without one the Cost delegate is never called, so the delegates only ever see
            ' entitled rows. A missing Terminated becomes False, and VacationType must be
            ' reachable for its name.
            Return (From Detail In MonthlyPayrollVacations
                    Let Entitled = Entitlements.Any(Function(E) E.ClusterCode = Detail.ClusterCode AndAlso E.PropertyCode = Detail.PropertyCode AndAlso E.EmployeeNumber = Detail.EmployeeNumber AndAlso E.VacationTypeCode = Detail.VacationTypeCode)
                    Select New MonthlyPayrollVacationCost With
                    {
                        .ClusterCode = Detail.ClusterCode,
                        .PropertyCode = Detail.PropertyCode,
                        .EmployeeNumber = Detail.EmployeeNumber,
                        .VacationTypeCode = Detail.VacationTypeCode,
                        .VacationTypeName = Detail.VacationType.VacationTypeName,
                        .Terminated = CBool(If(Detail.MonthlyPayroll.Terminated, False)),
                        .Cost = If(Entitled, Cost(Detail), Decimal.Zero)
                    }).ToList()
        End Function

        ''' <summary>
        ''' The open balance carried from the previous month revalued at this month's day cost:
        ''' open balance days times the change of the day cost that the month's length makes at the
        ''' previous month's salary (salary changes are reconciled by the increase and decrease steps).
        ''' </summary>
        Private Function GetMonthlyPayrollVacationCostReconciliation(ByVal MonthlyPayrollVacations As List(Of MonthlyPayrollVacation), ByVal PreviousMonthlyPayrollVacations As List(Of MonthlyPayrollVacation), ByVal Entitlements As List(Of EmployeeVacationEntitlement), ByVal MonthDaysMode As String) As List(Of MonthlyPayrollVacationCost)
            Return GetMonthlyPayrollVacationCosts(MonthlyPayrollVacations, Entitlements,
                Function(Detail)
                    ' The previous row is matched on employee and vacation type only, not on
                    ' cluster or property, and the first match in the list wins.
                    Dim Previous = PreviousMonthlyPayrollVacations.FirstOrDefault(Function(P) P.EmployeeNumber = Detail.EmployeeNumber AndAlso P.VacationTypeCode = Detail.VacationTypeCode)
                    ' An employee with no row in the previous month gets no revaluation.
                    If Previous Is Nothing Then Return Decimal.Zero
                    Dim PreviousSalary As Decimal = CDec(If(Previous.MonthlyPayroll.BasicSalary, Decimal.Zero))
                    ' Only the month length changes here, because the previous salary is used on
                    ' both sides. Example in mode "1": previous salary 3100, this month 30 days,
                    ' previous month 31 days gives 3100/30 − 3100/31 = 103.33 − 100 = 3.33, and 12
                    ' open days give 40. In mode "3" or the default both divisors are equal, so
                    ' the cost is 0.
                    Return CDec(If(Detail.OpenBalance, Decimal.Zero)) * (PreviousSalary / GetVacationMonthDays(Detail.MonthlyPayroll.PayrollMonth, MonthDaysMode) - PreviousSalary / GetVacationMonthDays(Previous.MonthlyPayroll.PayrollMonth, MonthDaysMode))
                End Function)
        End Function

        ''' <summary>Taken days release the accrued liability at the day cost: a negative cost.</summary>
        Private Function GetMonthlyPayrollVacationTakenCostReconciliation(ByVal MonthlyPayrollVacations As List(Of MonthlyPayrollVacation), ByVal Entitlements As List(Of EmployeeVacationEntitlement), ByVal MonthDaysMode As String) As List(Of MonthlyPayrollVacationCost)
            ' The day cost is this month's full salary over its days. Example: 5 taken days at 100
            ' a day give −500, and a missing Taken gives 0.
            Return GetMonthlyPayrollVacationCosts(MonthlyPayrollVacations, Entitlements, Function(Detail) -CDec(If(Detail.Taken, Decimal.Zero)) * GetVacationDayCost(Detail, MonthDaysMode))
        End Function

        ''' <summary>
        ''' Movements that the full-month steps take: those started by the month's first day, and,
        ''' when mid-month increases go into the basic salary, those started inside the month too
        ''' (otherwise the partial steps take those).
        ''' </summary>
        Private Function GetFullMonthMovements(ByVal Movements As List(Of EmployeeMovement), ByVal FirstDate As Date, ByVal LastDate As Date, ByVal ApplyMidMonthSalaryIncrease As Boolean) As List(Of EmployeeMovement)
            ' Movements without an increase record are dropped. For a month of 1 to 31, a start on
            ' the 1st or before is always kept. A start on the 15th is kept only when
            ' ApplyMidMonthSalaryIncrease is True. A start after the 31st never is.
            Return Movements.Where(Function(M) M.EmployeeMovementIncreas IsNot Nothing AndAlso (M.EmployeeMovementIncreas.StartDate <= FirstDate OrElse (ApplyMidMonthSalaryIncrease AndAlso M.EmployeeMovementIncreas.StartDate <= LastDate))).ToList()
        End Function

        Private Function GetMonthlyPayrollVacationOpenBalanceIncreaseReconciliationCost(ByVal MonthlyPayrollVacations As List(Of MonthlyPayrollVacation), ByVal Entitlements As List(Of EmployeeVacationEntitlement), ByVal Increases As List(Of EmployeeMovement), ByVal MonthDaysMode As String, ByVal FirstDate As Date, ByVal LastDate As Date, ByVal ApplyMidMonthSalaryIncrease As Boolean) As List(Of MonthlyPayrollVacationCost)
            ' With ApplyMidMonthSalaryIncrease True, a mid-month movement is kept here, and
            ' GetVacationDayCostChange still weighs it by its share of the month from its start
            ' date.
            Dim FullMonthIncreases = GetFullMonthMovements(Increases, FirstDate, LastDate, ApplyMidMonthSalaryIncrease)
            ' Open balance days times the day cost change of the full-month movements. Example: 12
            ' open days and a change of 20 per day give 240.
            Return GetMonthlyPayrollVacationCosts(MonthlyPayrollVacations, Entitlements, Function(Detail) CDec(If(Detail.OpenBalance, Decimal.Zero)) * GetVacationDayCostChange(Detail, FullMonthIncreases, MonthDaysMode))
        End Function

        Private Function GetMonthlyPayrollVacationOpenBalanceDecreaseReconciliationCost(ByVal MonthlyPayrollVacations As List(Of MonthlyPayrollVacation), ByVal Entitlements As List(Of EmployeeVacationEntitlement), ByVal Decreases As List(Of EmployeeMovement), ByVal MonthDaysMode As String, ByVal FirstDate As Date, ByVal LastDate As Date, ByVal ApplyMidMonthSalaryIncrease As Boolean) As List(Of MonthlyPayrollVacationCost)
            ' Uses the same selection as the increase step, so one flag decides for both lists
            ' which movements the full-month steps take.
            Dim FullMonthDecreases = GetFullMonthMovements(Decreases, FirstDate, LastDate, ApplyMidMonthSalaryIncrease)
            ' The sign is flipped against the increase step, so a day cost change of 20 on 12 open
            ' days gives −240.
            Return GetMonthlyPayrollVacationCosts(MonthlyPayrollVacations, Entitlements, Function(Detail) -CDec(If(Detail.OpenBalance, Decimal.Zero)) * GetVacationDayCostChange(Detail, FullMonthDecreases, MonthDaysMode))
        End Function

        ' The partial steps: the days of one kind times the day cost change of the partial movements.

        Private Function GetMonthlyPayrollVacationOpenBalancePartialIncreaseReconciliationCost(ByVal MonthlyPayrollVacations As List(Of MonthlyPayrollVacation), ByVal Entitlements As List(Of EmployeeVacationEntitlement), ByVal PartialIncreases As List(Of EmployeeMovement), ByVal MonthDaysMode As String) As List(Of MonthlyPayrollVacationCost)
            ' This step does not filter by start date. Which movements count as partial is decided
            ' only by the list the caller passes.
            Return GetMonthlyPayrollVacationCosts(MonthlyPayrollVacations, Entitlements, Function(Detail) CDec(If(Detail.OpenBalance, Decimal.Zero)) * GetVacationDayCostChange(Detail, PartialIncreases, MonthDaysMode))
        End Function

        Private Function GetMonthlyPayrollVacationOpenBalancePartialDecreaseReconciliationCost(ByVal MonthlyPayrollVacations As List(Of MonthlyPayrollVacation), ByVal Entitlements As List(Of EmployeeVacationEntitlement), ByVal PartialDecreases As List(Of EmployeeMovement), ByVal MonthDaysMode As String) As List(Of MonthlyPayrollVacationCost)
            ' Works as the partial increase step with the sign flipped: 12 open days and a change
            ' of 20/3 per day give −80.
            Return GetMonthlyPayrollVacationCosts(MonthlyPayrollVacations, Entitlements, Function(Detail) -CDec(If(Detail.OpenBalance, Decimal.Zero)) * GetVacationDayCostChange(Detail, PartialDecreases, MonthDaysMode))
        End Function

        Private Function GetMonthlyPayrollVacationAddedPartialIncreaseReconciliationCost(ByVal MonthlyPayrollVacations As List(Of MonthlyPayrollVacation), ByVal Entitlements As List(Of EmployeeVacationEntitlement), ByVal PartialIncreases As List(Of EmployeeMovement), ByVal MonthDaysMode As String) As List(Of MonthlyPayrollVacationCost)
            ' Uses the month's added days instead of the open balance. Example: 2 added days and a
            ' change of 6 give 12, and a missing Added gives 0.
            Return GetMonthlyPayrollVacationCosts(MonthlyPayrollVacations, Entitlements, Function(Detail) CDec(If(Detail.Added, Decimal.Zero)) * GetVacationDayCostChange(Detail, PartialIncreases, MonthDaysMode))
        End Function

        Private Function GetMonthlyPayrollVacationAddedPartialDecreaseReconciliationCost(ByVal MonthlyPayrollVacations As List(Of MonthlyPayrollVacation), ByVal Entitlements As List(Of EmployeeVacationEntitlement), ByVal PartialDecreases As List(Of EmployeeMovement), ByVal MonthDaysMode As String) As List(Of MonthlyPayrollVacationCost)
            ' Negated added-days cost: 2 added days and a change of 6 give −12.
            Return GetMonthlyPayrollVacationCosts(MonthlyPayrollVacations, Entitlements, Function(Detail) -CDec(If(Detail.Added, Decimal.Zero)) * GetVacationDayCostChange(Detail, PartialDecreases, MonthDaysMode))
        End Function

        Private Function GetMonthlyPayrollVacationAdjustmentPartialIncreaseReconciliationCost(ByVal MonthlyPayrollVacations As List(Of MonthlyPayrollVacation), ByVal Entitlements As List(Of EmployeeVacationEntitlement), ByVal PartialIncreases As List(Of EmployeeMovement), ByVal MonthDaysMode As String) As List(Of MonthlyPayrollVacationCost)
            ' Adjustment days keep their sign here, so a negative adjustment gives a negative cost
            ' even on the increase list.
            Return GetMonthlyPayrollVacationCosts(MonthlyPayrollVacations, Entitlements, Function(Detail) CDec(If(Detail.Adjustment, Decimal.Zero)) * GetVacationDayCostChange(Detail, PartialIncreases, MonthDaysMode))
        End Function

        Private Function GetMonthlyPayrollVacationAdjustmentPartialDecreaseReconciliationCost(ByVal MonthlyPayrollVacations As List(Of MonthlyPayrollVacation), ByVal Entitlements As List(Of EmployeeVacationEntitlement), ByVal PartialDecreases As List(Of EmployeeMovement), ByVal MonthDaysMode As String) As List(Of MonthlyPayrollVacationCost)
            ' Negated adjustment cost, so −3 adjustment days and a change of 6 give +18.
            Return GetMonthlyPayrollVacationCosts(MonthlyPayrollVacations, Entitlements, Function(Detail) -CDec(If(Detail.Adjustment, Decimal.Zero)) * GetVacationDayCostChange(Detail, PartialDecreases, MonthDaysMode))
        End Function

        Private Function GetMonthlyPayrollVacationPaidPartialReconciliationCost(ByVal MonthlyPayrollVacations As List(Of MonthlyPayrollVacation), ByVal Entitlements As List(Of EmployeeVacationEntitlement), ByVal PartialMovements As List(Of EmployeeMovement), ByVal MonthDaysMode As String) As List(Of MonthlyPayrollVacationCost)
            ' Math.Abs drops the change's sign, so for non-negative paid days the cost is never
            ' negative, whichever list is passed. The increase and decrease callers set the
            ' posting side through PositiveCostCreditsAP instead. Example: 3 paid days and a
            ' change of −6 give 18.
            Return GetMonthlyPayrollVacationCosts(MonthlyPayrollVacations, Entitlements, Function(Detail) CDec(If(Detail.Paid, Decimal.Zero)) * Math.Abs(GetVacationDayCostChange(Detail, PartialMovements, MonthDaysMode)))
        End Function

        Private Function GetMonthlyPayrollVacationTakenPartialReconciliationCost(ByVal MonthlyPayrollVacations As List(Of MonthlyPayrollVacation), ByVal Entitlements As List(Of EmployeeVacationEntitlement), ByVal PartialMovements As List(Of EmployeeMovement), ByVal MonthDaysMode As String) As List(Of MonthlyPayrollVacationCost)
            ' Works as the paid step, for taken days: 5 taken days and a change of 6 or −6 both
            ' give 30.
            Return GetMonthlyPayrollVacationCosts(MonthlyPayrollVacations, Entitlements, Function(Detail) CDec(If(Detail.Taken, Decimal.Zero)) * Math.Abs(GetVacationDayCostChange(Detail, PartialMovements, MonthDaysMode)))
        End Function

#End Region

#Region "Vacation reconciliation details (partial movements)"

        ''' <summary>
        ''' Posts a partial reconciliation as PR.AccrualVacationReconciliationDetails does: for each rule, the cost entry of the
        ''' rule's employee (and vacation type, where the rule names one); a positive cost posts the
        ''' AP line and the expense line with the flags given, a negative one with the first flags
        ''' swapped and its absolute amount; a zero cost posts nothing. A side without account goes
        ''' to the error log.
        ''' </summary>
        Private Sub CreateAccrualVacationReconciliationLines(ByVal STManager As Interfaces.ST.IST,
                                                            ByVal MonthlyPayrollVacationCosts As List(Of MonthlyPayrollVacationCost),
                                                            ByRef BOVoucher As BOVoucher,
                                                            ByVal BOTCodeSources As List(Of BOTCodeSource),
                                                            ByVal EmployeesWithRules As List(Of BOVoucherEmployeeMappingRule),
                                                            ByVal PositiveCostCreditsAP As Boolean,
                                                            ByVal NarrationText As String,
                                                            ByRef RecordNumber As Integer,
                                                            ByRef ErrorRecordNumber As Integer)
            ' Rules are visited in list order. RecordNumber and ErrorRecordNumber are passed ByRef
            ' down to the posting and logging calls, so numbering carries on across the steps that
            ' share one voucher.
            For Each EmployeeWithRule In EmployeesWithRules
                Dim Rule = EmployeeWithRule
                ' Takes the first entry for the rule's employee, cluster and property. A rule with
                ' a vacation type also matches on that type. A rule with none takes the first
                ' entry in list order, so it posts one vacation type's cost, not a sum.
                Dim MonthlyPayrollVacationCost As MonthlyPayrollVacationCost = MonthlyPayrollVacationCosts.Where(Function(X) X.EmployeeNumber = Rule.MonthlyPayroll.EmployeeNumber AndAlso
                                                                                                                X.ClusterCode = Rule.MonthlyPayroll.ClusterCode AndAlso
                                                                                                                X.PropertyCode = Rule.MonthlyPayroll.PropertyCode AndAlso
                                                                                                                (Rule.VacationTypeCode Is Nothing OrElse X.VacationTypeCode = Rule.VacationTypeCode)).FirstOrDefault
                ' An employee without a cost entry, or with a zero cost such as a row without
                ' entitlement, posts neither line and logs no error.
                If MonthlyPayrollVacationCost Is Nothing OrElse MonthlyPayrollVacationCost.Cost = Decimal.Zero Then Continue For
                ' Both lines carry the absolute amount, and the sign only chooses the side.
                Dim Cost As Decimal = Math.Abs(MonthlyPayrollVacationCost.Cost)
                ' CreditsAP is True when the cost's sign agrees with PositiveCostCreditsAP. With
                ' PositiveCostCreditsAP True, a cost of 50 gives True and −50 gives False. With
                ' False, 50 gives False and −50 gives True.
                Dim CreditsAP As Boolean = (MonthlyPayrollVacationCost.Cost > 0) = PositiveCostCreditsAP
                ' The narration names the vacation type and the AP side, and the caller's text
                ' tells the steps apart on the voucher.
                Dim Narration As String = "Vacation type: " & MonthlyPayrollVacationCost.VacationTypeName & "-AP " & NarrationText
                ' The AP line needs the rule's CRAccountNumber. Without it the line goes to the
                ' error log instead, and the expense line is still tried on its own.
                If Rule.CRAccountNumber IsNot Nothing Then
                    ' The AP line is passed CreditsAP with True and the expense line below is
                    ' passed Not CreditsAP with False, so the two lines always take opposite flags
                    ' and the same amount.
                    UpdateVoucherDetails(STManager, Rule, CreditsAP, True, Cost, Narration, RecordNumber, BOVoucher, MonthlyPayrollVacationCost.VacationTypeCode, BOTCodeSources, Nothing, Nothing, Nothing, False)
                Else
                    ' The error row keeps the amount and narration the missing line would have
                    ' had.
                    InsertBOErrorLog(Rule.MonthlyPayroll.ClusterCode, Rule.MonthlyPayroll.PropertyCode, Rule.MonthlyPayroll.EmployeeNumber, BOVoucher.VoucherTypeCode, Rule.MonthlyPayroll.PayMonth, ErrorRecordNumber, Cost, Narration, BOVoucher)
                End If
                ' Narration is reset to the expense text, so a missing debit account logs with
                ' that text and not the AP one.
                Narration = "Vacation type: " & MonthlyPayrollVacationCost.VacationTypeName & "-Expense " & NarrationText
                ' The expense line needs DBAccountNumber. When it is missing, the line is logged
                ' like the AP side.
                If Rule.DBAccountNumber IsNot Nothing Then
                    UpdateVoucherDetails(STManager, Rule, Not CreditsAP, False, Cost, Narration, RecordNumber, BOVoucher, MonthlyPayrollVacationCost.VacationTypeCode, BOTCodeSources, Nothing, Nothing, Nothing, False)
                Else
                    InsertBOErrorLog(Rule.MonthlyPayroll.ClusterCode, Rule.MonthlyPayroll.PropertyCode, Rule.MonthlyPayroll.EmployeeNumber, BOVoucher.VoucherTypeCode, Rule.MonthlyPayroll.PayMonth, ErrorRecordNumber, Cost, Narration, BOVoucher)
                End If
            Next
        End Sub

        ''' <summary>The vacation rules of PR.AccrualVacationReconciliationDetails: debit side mapped, credit nature Vacation.</summary>
        Private Function GetVacationReconciliationRules(ByVal EmployeesWithRules As List(Of BOVoucherEmployeeMappingRule)) As List(Of BOVoucherEmployeeMappingRule)
            ' A rule is kept only when its DebitAccount differs from the credit type value and its
            ' credit account nature is Vacation. All the partial steps below start from this list.
            Return EmployeesWithRules.Where(Function(EmployeeWithRule) EmployeeWithRule.DebitAccount <> Entities.Extensions.Constants.TransactionTypeCredit_Value And
                                                EmployeeWithRule.CreditAccountNatureCode = BACreditAccountNature.Vacation).ToList
        End Function

        Private Sub CreateAccrualVacationPartialDecreaseAdjustmentReconciliationDetails(ByVal STManager As Interfaces.ST.IST, ByVal MonthlyPayrollsVacation As List(Of MonthlyPayrollVacation), ByRef BOVoucher As BOVoucher, ByVal BOTCodeSources As List(Of BOTCodeSource), ByVal MonthDaysModeCode As String,
                                                                                       ByVal EmployeesVacationEntitlements As List(Of EmployeeVacationEntitlement), ByVal EmployeesWithRules As List(Of BOVoucherEmployeeMappingRule), ByVal PartialDecreases As List(Of EmployeeMovement), ByRef RecordNumber As Integer, ByRef ErrorRecordNumber As Integer)
            ' The cost is the negated adjustment days times the change, posted with
            ' PositiveCostCreditsAP False. A positive change on 2 adjustment days gives a negative
            ' cost, so CreditsAP is True.
            CreateAccrualVacationReconciliationLines(STManager, GetMonthlyPayrollVacationAdjustmentPartialDecreaseReconciliationCost(MonthlyPayrollsVacation, EmployeesVacationEntitlements, PartialDecreases, MonthDaysModeCode),
                                                     BOVoucher, BOTCodeSources, GetVacationReconciliationRules(EmployeesWithRules), False, "partial decrease reconciliation for adjustment vacations", RecordNumber, ErrorRecordNumber)
        End Sub

        ''' <summary>Paid days leave the liability: a higher day cost releases more of it (AP debit).</summary>
        Private Sub CreateAccrualVacationPartialIncreasePaidReconciliationDetails(ByVal STManager As Interfaces.ST.IST, ByVal MonthlyPayrollsVacation As List(Of MonthlyPayrollVacation), ByRef BOVoucher As BOVoucher, ByVal BOTCodeSources As List(Of BOTCodeSource), ByVal MonthDaysModeCode As String,
                                                                                  ByVal EmployeesVacationEntitlements As List(Of EmployeeVacationEntitlement), ByVal EmployeesWithRules As List(Of BOVoucherEmployeeMappingRule), ByVal PartialIncreases As List(Of EmployeeMovement), ByRef RecordNumber As Integer, ByRef ErrorRecordNumber As Integer)
            ' The paid cost is never negative for non-negative days, so with PositiveCostCreditsAP
            ' False the AP line takes CreditsAP False here.
            CreateAccrualVacationReconciliationLines(STManager, GetMonthlyPayrollVacationPaidPartialReconciliationCost(MonthlyPayrollsVacation, EmployeesVacationEntitlements, PartialIncreases, MonthDaysModeCode),
                                                     BOVoucher, BOTCodeSources, GetVacationReconciliationRules(EmployeesWithRules), False, "partial increase reconciliation for paid vacations", RecordNumber, ErrorRecordNumber)
        End Sub

        Private Sub CreateAccrualVacationPartialDecreasePaidReconciliationDetails(ByVal STManager As Interfaces.ST.IST, ByVal MonthlyPayrollsVacation As List(Of MonthlyPayrollVacation), ByRef BOVoucher As BOVoucher, ByVal BOTCodeSources As List(Of BOTCodeSource), ByVal MonthDaysModeCode As String,
                                                                                  ByVal EmployeesVacationEntitlements As List(Of EmployeeVacationEntitlement), ByVal EmployeesWithRules As List(Of BOVoucherEmployeeMappingRule), ByVal PartialDecreases As List(Of EmployeeMovement), ByRef RecordNumber As Integer, ByRef ErrorRecordNumber As Integer)
            ' Uses the same cost as the paid increase step, but on the decrease list and with
            ' PositiveCostCreditsAP True. The AP line therefore takes CreditsAP True, and the two
            ' paid steps post to opposite sides.
            CreateAccrualVacationReconciliationLines(STManager, GetMonthlyPayrollVacationPaidPartialReconciliationCost(MonthlyPayrollsVacation, EmployeesVacationEntitlements, PartialDecreases, MonthDaysModeCode),
                                                     BOVoucher, BOTCodeSources, GetVacationReconciliationRules(EmployeesWithRules), True, "partial decrease reconciliation for paid vacations", RecordNumber, ErrorRecordNumber)
        End Sub

        ''' <summary>Taken days, on the vacation-type rules (rules that name a vacation type).</summary>
        Private Sub CreateAccrualVacationPartialIncreaseTakenReconciliationDetails(ByVal STManager As Interfaces.ST.IST, ByVal MonthlyPayrollsVacation As List(Of MonthlyPayrollVacation), ByRef BOVoucher As BOVoucher, ByVal BOTCodeSources As List(Of BOTCodeSource), ByVal MonthDaysModeCode As String,
                                                                                   ByVal EmployeesVacationEntitlements As List(Of EmployeeVacationEntitlement), ByVal EmployeesWithRules As List(Of BOVoucherEmployeeMappingRule), ByVal PartialIncreases As List(Of EmployeeMovement), ByRef RecordNumber As Integer, ByRef ErrorRecordNumber As Integer)
            ' Only rules that name a vacation type are used, so each posts the cost of its own
            ' type. PositiveCostCreditsAP is False, as for paid increases.
            CreateAccrualVacationReconciliationLines(STManager, GetMonthlyPayrollVacationTakenPartialReconciliationCost(MonthlyPayrollsVacation, EmployeesVacationEntitlements, PartialIncreases, MonthDaysModeCode),
                                                     BOVoucher, BOTCodeSources, GetVacationReconciliationRules(EmployeesWithRules).Where(Function(R) R.VacationTypeCode IsNot Nothing).ToList, False, "partial increase reconciliation for taken vacations", RecordNumber, ErrorRecordNumber)
        End Sub

        Private Sub CreateAccrualVacationPartialDecreaseTakenReconciliationDetails(ByVal STManager As Interfaces.ST.IST, ByVal MonthlyPayrollsVacation As List(Of MonthlyPayrollVacation), ByRef BOVoucher As BOVoucher, ByVal BOTCodeSources As List(Of BOTCodeSource), ByVal MonthDaysModeCode As String,
                                                                                   ByVal EmployeesVacationEntitlements As List(Of EmployeeVacationEntitlement), ByVal EmployeesWithRules As List(Of BOVoucherEmployeeMappingRule), ByVal PartialDecreases As List(Of EmployeeMovement), ByRef RecordNumber As Integer, ByRef ErrorRecordNumber As Integer)
            ' The decrease counterpart runs on the same typed rules, with PositiveCostCreditsAP
            ' True, so it posts opposite to the taken increase step.
            CreateAccrualVacationReconciliationLines(STManager, GetMonthlyPayrollVacationTakenPartialReconciliationCost(MonthlyPayrollsVacation, EmployeesVacationEntitlements, PartialDecreases, MonthDaysModeCode),
                                                     BOVoucher, BOTCodeSources, GetVacationReconciliationRules(EmployeesWithRules).Where(Function(R) R.VacationTypeCode IsNot Nothing).ToList, True, "partial decrease reconciliation for taken vacations", RecordNumber, ErrorRecordNumber)
        End Sub

        ''' <summary>Taken days, on the general vacation rules (rules that name no vacation type).</summary>
        Private Sub CreateAccrualVacationTakenCostReconciliationDetailsForPartialIncreases(ByVal STManager As Interfaces.ST.IST, ByVal MonthlyPayrollsVacation As List(Of MonthlyPayrollVacation), ByRef BOVoucher As BOVoucher, ByVal BOTCodeSources As List(Of BOTCodeSource), ByVal MonthDaysModeCode As String,
                                                                                           ByVal EmployeesVacationEntitlements As List(Of EmployeeVacationEntitlement), ByVal EmployeesWithRules As List(Of BOVoucherEmployeeMappingRule), ByVal PartialIncreases As List(Of EmployeeMovement), ByRef RecordNumber As Integer, ByRef ErrorRecordNumber As Integer)
            ' Uses the same cost as the typed taken step, but only on rules without a vacation
            ' type. Together the two steps give each rule to exactly one of them, so no rule posts
            ' a taken line twice.
            CreateAccrualVacationReconciliationLines(STManager, GetMonthlyPayrollVacationTakenPartialReconciliationCost(MonthlyPayrollsVacation, EmployeesVacationEntitlements, PartialIncreases, MonthDaysModeCode),
                                                     BOVoucher, BOTCodeSources, GetVacationReconciliationRules(EmployeesWithRules).Where(Function(R) R.VacationTypeCode Is Nothing).ToList, False, "partial increase reconciliation for taken vacations", RecordNumber, ErrorRecordNumber)
        End Sub

        Private Sub CreateAccrualVacationTakenCostReconciliationDetailsForPartialDecreases(ByVal STManager As Interfaces.ST.IST, ByVal MonthlyPayrollsVacation As List(Of MonthlyPayrollVacation), ByRef BOVoucher As BOVoucher, ByVal BOTCodeSources As List(Of BOTCodeSource), ByVal MonthDaysModeCode As String,
                                                                                           ByVal EmployeesVacationEntitlements As List(Of EmployeeVacationEntitlement), ByVal EmployeesWithRules As List(Of BOVoucherEmployeeMappingRule), ByVal PartialDecreases As List(Of EmployeeMovement), ByRef RecordNumber As Integer, ByRef ErrorRecordNumber As Integer)
            ' The general-rule decrease counterpart, with PositiveCostCreditsAP True, so it posts
            ' opposite to the general taken increase step.
            CreateAccrualVacationReconciliationLines(STManager, GetMonthlyPayrollVacationTakenPartialReconciliationCost(MonthlyPayrollsVacation, EmployeesVacationEntitlements, PartialDecreases, MonthDaysModeCode),
                                                     BOVoucher, BOTCodeSources, GetVacationReconciliationRules(EmployeesWithRules).Where(Function(R) R.VacationTypeCode Is Nothing).ToList, True, "partial decrease reconciliation for taken vacations", RecordNumber, ErrorRecordNumber)
        End Sub

#End Region

    End Class

End Namespace
