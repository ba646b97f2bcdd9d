' Two steps of the month's payroll calculation that PR.StartPayrollCalculation (CalculateEmployeePayroll) calls and no file
' holds: the year-end annual auto credit (December) and the subtractive-hours deduction. The second
' follows the Daltedex line's rule handling (PRCalculationEmployeeManagement.vb) in Bayan's types.
Imports Raldano.Bayan.Entities
Imports Raldano.Bayan.Entities.Extensions
Imports Raldano.Bayan.Persistence.DBContext

Namespace Bayan.Business.PR

    Partial Public Class PR

#Region "Annual auto credit at year end"

        ''' <summary>
        ''' At the end of Year, for each annual auto-credit vacation type (AutoCredit and not
        ''' MonthlyAutoCredit): a type that is not accrued closes its remaining positive balance
        ''' (a "Z" debit on the month's last date), and every such type credits the employee's
        ''' entitlement for the next year ("C", dated 1 January). The rows of an earlier run for the
        ''' same year are removed first. Employees paid by the day or the hour get none.
        ''' </summary>
        Private Sub CalculateEmployeeAnnualAutoCreditVacationForYearEnd(ByVal Employee As Employee, ByVal MonthlyPayroll As MonthlyPayroll, ByVal PayrollMonth As PayrollMonth, ByVal Year As Integer, ByVal Commit As Boolean)
            Try
                ' An employee with no EmployeeType is not treated as day or hour paid, so the
                ' year-end step still runs for them.
                If Employee.EmployeeType IsNot Nothing AndAlso (Employee.EmployeeType.PaymentDurationCode = "D" OrElse Employee.EmployeeType.PaymentDurationCode = "H") Then Exit Sub

                ' This date is the start date of the new credit row and also the key that finds
                ' the credit row of an earlier run, so 2023 as Year gives 1 January 2024 for both.
                Dim NextYearStart As New Date(Year + 1, 1, 1)
                Dim VacationPrst As New EmployeeVacationPrst(DataContext)
                ' Monthly auto-credit types are left out, so each type handled here gets at most
                ' one closure and one credit per run.
                For Each VacationType In GetST().GetVacationTypes(Employee.ClusterCode, Employee.PropertyCode).Where(Function(x) x.AutoCredit AndAlso x.MonthlyAutoCredit = False).ToList
                    Dim TypeCode As String = VacationType.VacationTypeCode

                    ' Only system-added rows of this type are removed: closure rows of this pay
                    ' month and credit rows dated NextYearStart. A rerun for the same month
                    ' therefore replaces its rows instead of doubling them. ToList takes the
                    ' matches first, so deleting does not change the sequence while it is being
                    ' walked.
                    For Each Earlier In Employee.EmployeeVacations.Where(Function(V) V.VacationTypeCode = TypeCode AndAlso V.AddedBySystem AndAlso
                                                                             ((V.AdjustmentFlag = Constants.AdjustmentFlags_AnnualAutoCreditBalanceClosure AndAlso V.PayMonth = PayrollMonth.PayMonth) OrElse
                                                                              (V.AdjustmentFlag = Constants.AdjustmentFlags_AutoCredit AndAlso V.StartDate = NextYearStart))).ToList
                        VacationPrst.Delete(Earlier, False)
                    Next

                    ' Accrued types keep their remaining balance and still get the new year's
                    ' credit below.
                    If Not VacationType.Accrued Then
                        Dim Balance As EmployeeVacationBalance = Employee.EmployeeVacationBalances.FirstOrDefault(Function(B) B.VacationTypeCode = TypeCode)
                        ' The whole stored balance is debited, so 4.5 days left gives a "Z" row of
                        ' 4.5 days on the month's last date. A missing balance row, or one at zero
                        ' or below, adds no closure.
                        If Balance IsNot Nothing AndAlso Balance.CurrentBalance > 0 Then
                            Employee.EmployeeVacations.Add(New EmployeeVacation With {.ClusterCode = Employee.ClusterCode, .PropertyCode = Employee.PropertyCode,
                                                                                      .EmployeeNumber = Employee.EmployeeNumber, .VacationTypeCode = TypeCode,
                                                                                      .AdjustmentFlag = Constants.AdjustmentFlags_AnnualAutoCreditBalanceClosure,
                                                                                      .StartDate = PayrollMonth.LastDate.Date, .VacationDays = Balance.CurrentBalance,
                                                                                      .Credit = False, .AddedBySystem = True, .AddedByTK = False, .PayMonth = PayrollMonth.PayMonth,
                                                                                      .VacationDescription = New AnonymousTypes.SystemLexicon("CalculateEmployeeAnnualAutoCreditVacationForYearEnd").LexiconValue})
                        End If
                    End If

                    ' Continue For skips only the credit, so a non-accrued type whose entitlement
                    ' is missing or not positive still keeps its closure row.
                    Dim Entitlement = Employee.EmployeeVacationEntitlements.FirstOrDefault(Function(x) x.VacationTypeCode = TypeCode)
                    If Entitlement Is Nothing OrElse Entitlement.EntitlementDays <= 0 Then Continue For
                    ' Entitlement days are rounded to 2 decimals with midpoint away from zero, so
                    ' 21.125 becomes 21.13, and the row is marked as a credit.
                    Employee.EmployeeVacations.Add(New EmployeeVacation With {.ClusterCode = Employee.ClusterCode, .PropertyCode = Employee.PropertyCode,
                                                                              .EmployeeNumber = Employee.EmployeeNumber, .VacationTypeCode = TypeCode,
                                                                              .AdjustmentFlag = Constants.AdjustmentFlags_AutoCredit, .StartDate = NextYearStart,
                                                                              .VacationDays = Math.Round(Entitlement.EntitlementDays, 2, MidpointRounding.AwayFromZero),
                                                                              .Credit = True, .AddedBySystem = True, .AddedByTK = False, .PayMonth = PayrollMonth.PayMonth,
                                                                              .VacationDescription = New AnonymousTypes.SystemLexicon("AutoCredit").LexiconValue})
                Next
                ' The deletions and new rows for every type are saved in one call after the loop,
                ' with the caller's Commit.
                SaveChanges(Commit)
            Catch ex As Exception
                ' Only message text is passed on, taken from the inner exception when one exists,
                ' otherwise from the caught exception.
                Throw New PayrollCalculationException(New AnonymousTypes.SystemLexicon("CalculateEmployeeAnnualAutoCreditVacationForYearEnd").LexiconValue, If(ex.InnerException Is Nothing, ex.Message, ex.InnerException.Message))
            End Try
        End Sub

#End Region

#Region "Subtractive hours"

        ''' <summary>
        ''' The employee's approved monthly latency (its DeductedHours, else late arrival plus early
        ''' departure plus skip hours) is deducted by the property's subtractive-hours discrepancy
        ''' rule: from the rule's vacation type, from its deduction (salary), or from the vacation
        ''' first and the salary for what the balance cannot cover. A day is the attendance setup's
        ''' weekly working hours over six working days.
        ''' </summary>
        Private Sub CalculateEmployeeSubtractiveHoursDeduction(ByVal Employee As Employee, ByVal EmployeeMonthlyPayroll As MonthlyPayroll, ByVal PayrollMonth As PayrollMonth, ByVal AttendanceSetup As AttendanceSetup, ByVal Commit As Boolean)
            Try
                ' Without an attendance setup there is no day length, and without the month's
                ' payroll there is no salary to deduct from, so nothing is deducted.
                If AttendanceSetup Is Nothing OrElse EmployeeMonthlyPayroll Is Nothing Then Exit Sub
                ' Only an approved latency row for this employee and pay month counts, and
                ' FirstOrDefault takes the first when there are several.
                Dim Latency As MonthlyLatency = New MonthlyLatencyPrst(DataContext).GetAll.
                    Where(Function(L) L.ClusterCode = Employee.ClusterCode AndAlso L.PropertyCode = Employee.PropertyCode AndAlso
                                      L.PayMonth = PayrollMonth.PayMonth AndAlso L.EmployeeNumber = Employee.EmployeeNumber AndAlso L.Approved).FirstOrDefault
                If Latency Is Nothing Then Exit Sub
                ' A DeductedHours value wins even when it is 0, which then exits below. Without it
                ' the parts are summed, so 2 late plus 1.5 early plus 0.5 skip gives 4 hours.
                Dim ValueToDeduct As Decimal = If(Latency.DeductedHours, Latency.LateArrivalHours.GetValueOrDefault + Latency.EarlyDepartureHours.GetValueOrDefault + Latency.SkipHours.GetValueOrDefault)
                If ValueToDeduct <= 0 Then Exit Sub

                Dim SubtractiveHoursType As Integer = Constants.DiscrepancyTypes.SubtractiveHours
                ' SingleOrDefault throws when the property has more than one subtractive-hours
                ' rule, and that surfaces as the payroll calculation error below.
                Dim Rule As DiscrepancyRule = New DiscrepancyRulePrst(DataContext).GetAll.
                    Where(Function(R) R.ClusterCode = Employee.ClusterCode AndAlso R.PropertyCode = Employee.PropertyCode AndAlso R.DiscrepancyTypeID = SubtractiveHoursType).SingleOrDefault
                If Rule Is Nothing Then Exit Sub

                ' For example, 48 weekly hours give 8 hours a day, so 4 hours of latency become
                ' 0.5 days.
                Dim ScheduledHours As Decimal = AttendanceSetup.WeeklyWorkingHours / 6D
                ' This keeps the hours-to-days divisions in the handler from dividing by zero or a
                ' negative day length.
                If ScheduledHours <= 0 Then Exit Sub
                HandleSubtractiveHoursByRule(Employee, EmployeeMonthlyPayroll, PayrollMonth, Rule, ValueToDeduct, ScheduledHours, Commit)
            Catch ex As Exception
                Throw New PayrollCalculationException(New AnonymousTypes.SystemLexicon("CalculateEmployeeSubtractiveHoursDeduction").LexiconValue, If(ex.InnerException Is Nothing, ex.Message, ex.InnerException.Message))
            End Try
        End Sub

        ''' <summary>
        ''' The branch is chosen by which of the rule's two codes are set, and a rule with neither
        ''' set deducts nothing. The vacation-only and combined branches save here, while the
        ''' deduction-only branch relies on the salary step's own Commit.
        ''' </summary>
        Private Sub HandleSubtractiveHoursByRule(Employee As Employee, EmployeeMonthlyPayroll As MonthlyPayroll, PayrollMonth As PayrollMonth,
                                                 DiscrepancyRule As DiscrepancyRule, ValueToDeduct As Decimal, ScheduledHours As Decimal, Commit As Boolean)
            ' Vacation only: the days are debited without checking the balance, so they can drive
            ' it below zero.
            If DiscrepancyRule.VacationTypeCode IsNot Nothing And DiscrepancyRule.DeductionCode Is Nothing Then
                Dim VacationDays As Decimal = Math.Round(ValueToDeduct / ScheduledHours, 2, MidpointRounding.AwayFromZero)
                DeductSubtractiveHoursFromVacation(Employee, DiscrepancyRule.VacationTypeCode, VacationDays, PayrollMonth)
                SaveChanges(Commit)
            ElseIf DiscrepancyRule.VacationTypeCode Is Nothing And DiscrepancyRule.DeductionCode IsNot Nothing Then
                ' Deduction only: these are the same rounded days as the vacation branch, handed
                ' to the salary step with the caller's Commit.
                Dim DeductionDays As Decimal = Math.Round(ValueToDeduct / ScheduledHours, 2, MidpointRounding.AwayFromZero)
                DeductSubtractiveHoursFromSalary(Employee, EmployeeMonthlyPayroll, PayrollMonth, DiscrepancyRule.DeductionCode, DeductionDays, Commit)
            ElseIf DiscrepancyRule.VacationTypeCode IsNot Nothing And DiscrepancyRule.DeductionCode IsNot Nothing Then
                ' The room on the vacation is its current balance plus the type's maximum
                ' overdraft. A missing balance row or vacation type counts as 0.
                Dim VacationBalance As EmployeeVacationBalance = Employee.EmployeeVacationBalances.Where(Function(V) V.VacationTypeCode = DiscrepancyRule.VacationTypeCode).FirstOrDefault
                Dim Overdraft As Decimal = If(DiscrepancyRule.VacationType IsNot Nothing, DiscrepancyRule.VacationType.MaximumOverdraft.GetValueOrDefault, 0D)
                Dim CurrentBalance As Decimal = If(VacationBalance IsNot Nothing, VacationBalance.CurrentBalance, 0D) + Overdraft
                ' Days stay unrounded so that the split between vacation and salary loses nothing.
                Dim Days As Decimal = ValueToDeduct / ScheduledHours
                Dim VacationDays As Decimal = 0, DeductionDays As Decimal = Days
                ' For example, a balance of 1 plus an overdraft of 0.5 gives 1.5. With 2 days, 1.5
                ' go to the vacation and 0.5 to the salary. A room of 0 or less sends all days to
                ' the salary.
                If CurrentBalance > 0 Then
                    If CurrentBalance - Days >= 0 Then
                        VacationDays = Math.Round(Days, 2, MidpointRounding.AwayFromZero) : DeductionDays = 0
                    Else
                        VacationDays = CurrentBalance : DeductionDays = Days - CurrentBalance
                    End If
                End If
                If VacationDays > 0 Then
                    DeductSubtractiveHoursFromVacation(Employee, DiscrepancyRule.VacationTypeCode, VacationDays, PayrollMonth)
                    ' The in-memory balance is lowered so that later reads of this object in the
                    ' same run see the debit.
                    If VacationBalance IsNot Nothing Then VacationBalance.CurrentBalance -= VacationDays
                End If
                If DeductionDays > 0 Then
                    ' False is passed here because the single save with the caller's Commit
                    ' follows.
                    DeductSubtractiveHoursFromSalary(Employee, EmployeeMonthlyPayroll, PayrollMonth, DiscrepancyRule.DeductionCode, DeductionDays, False)
                End If
                SaveChanges(Commit)
            End If
        End Sub

        ''' <summary>
        ''' The prorated share of the basic salary for the days, e.g. 1 day / 30 × 3000 = 100; a
        ''' rounded amount of zero or less records nothing.
        ''' </summary>
        Private Sub DeductSubtractiveHoursFromSalary(Employee As Employee, EmployeeMonthlyPayroll As MonthlyPayroll, PayrollMonth As PayrollMonth, DeductionCode As String, DeductionDays As Decimal, Commit As Boolean)
            ' Without positive payroll days there is nothing to prorate by, and the division would
            ' fail.
            If EmployeeMonthlyPayroll.MonthPayrollDays.GetValueOrDefault <= 0 Then Exit Sub
            ' The amount is rounded to the currency's decimals, or to 2 decimals when the employee
            ' has no currency. For example, 0.5 days over 30 days of a 3000 salary gives 50.
            Dim DeductionAmount As Decimal = Math.Round(DeductionDays / EmployeeMonthlyPayroll.MonthPayrollDays.GetValueOrDefault * EmployeeMonthlyPayroll.BasicSalary.GetValueOrDefault,
                                                        If(Employee.Currency IsNot Nothing, Employee.Currency.CurrencyDecimals, 2), MidpointRounding.AwayFromZero)
            If DeductionAmount > 0 Then
                ' The same pay month is passed for both month arguments, and the days are recorded
                ' rounded to 2 decimals.
                UpdateEmployeeMonthlyPayrollDeduction(Employee, EmployeeMonthlyPayroll, PayrollMonth.PayMonth, PayrollMonth.PayMonth, DeductionCode, DeductionAmount, 0D, 0D, Math.Round(DeductionDays, 2, MidpointRounding.AwayFromZero), Commit)
            End If
        End Sub

        ''' <summary>
        ''' Takes the days off the vacation type: a system "U" debit on the payroll month's end date.
        ''' </summary>
        Private Sub DeductSubtractiveHoursFromVacation(Employee As Employee, VacationTypeCode As String, SubtractiveDays As Decimal, PayrollMonth As PayrollMonth)
            ' Zero or negative days add no row.
            If SubtractiveDays <= 0 Then Exit Sub
            ' The row is only added to the employee's collection, so saving is left to the
            ' caller's SaveChanges.
            Employee.EmployeeVacations.Add(New EmployeeVacation With {.ClusterCode = Employee.ClusterCode, .PropertyCode = Employee.PropertyCode,
                                                                      .EmployeeNumber = Employee.EmployeeNumber, .VacationTypeCode = VacationTypeCode,
                                                                      .AdjustmentFlag = Constants.AdjustmentFlags_SubtractiveHours, .StartDate = PayrollMonth.EndDate,
                                                                      .EndDate = Nothing, .VacationDays = SubtractiveDays, .Credit = False,
                                                                      .AddedBySystem = True, .AddedByTK = False, .PayMonth = PayrollMonth.PayMonth,
                                                                      .VacationDescription = New AnonymousTypes.SystemLexicon("SubtarctiveHours").LexiconValue})
        End Sub

#End Region

    End Class

End Namespace
