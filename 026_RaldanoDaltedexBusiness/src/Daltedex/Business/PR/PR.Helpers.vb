' The Daltedex PR's helpers that the Daltedex files of 003_Raldano call and do not hold, following
' the Bayan line's members of the same names in Daltedex's types: the Bayan files of 003_Raldano, or
' the Bayan business project's own files (025), as named above each member. Where the Bayan member
' reads columns or setup members the Daltedex schema does not have, it is written in Daltedex's
' terms; this file is edited by hand, not generated.
Imports Raldano.Daltedex.Entities
Imports Raldano.Daltedex.Base
Imports Raldano.Daltedex.Interfaces.PR
Imports Raldano.Daltedex.Entities.Extensions
Imports System.Data.Entity
Imports System.Transactions
Imports Raldano.Daltedex.Interfaces.ST
Imports Raldano.Daltedex.Interfaces.HR
Imports Raldano.Daltedex.Persistence
Imports Raldano.Daltedex.Interfaces.TK
Imports Raldano.Daltedex.Persistence.DBContext
Imports Raldano.Daltedex.Entities.Extensions.Views.Payroll
Imports Raldano.Daltedex.Entities.Extensions.Views.Payroll.Calculation
Imports Raldano.Daltedex.Entities.Extensions.SystemViews
Imports Raldano.Core
Imports System.Linq.Expressions
Imports Raldano.Daltedex.Entities.Extensions.Constants
Imports System.Net
Imports System.Data.SqlClient

Namespace Daltedex.Business.PR

    Partial Public Class PR

        ' CalculateAdvancesDeduction: as in the Bayan line (003_Raldano/src/Bayan/Business/PR/PR.vb).
        ''' <summary>
        ''' Posts the sum of this month's salary advances as a single deduction for the employee.
        ''' </summary>
        Private Sub CalculateAdvancesDeduction(ByVal Employee As Entities.Employee, ByVal PayrollMonth As Entities.PayrollMonth, _
                                               ByVal MonthlyPayroll As Entities.MonthlyPayroll, ByVal AdvanceDeduction As Entities.Deduction, ByVal Commit As Boolean)

            Try

                'validate suspended employee
                If SuspnededEmployee Then
                    Return
                End If

                Dim EmployeeMonthlyPayrollAdvances As IQueryable(Of MonthlyPayrollAdvance) = GetEmployeeMonthlyPayrollAdvances(Employee.ClusterCode, Employee.PropertyCode, PayrollMonth.PayMonth, Employee.EmployeeNumber)

                ' No advance rows, or only null amounts, ends as zero on the next line.
                Dim EmployeeMonthlyPayrollAdvancesSum As Decimal? = EmployeeMonthlyPayrollAdvances.Sum(Function(x) x.AdvanceAmount)
                Dim EmployeeMonthlyPayrollAdvancesAmount As Decimal = EmployeeMonthlyPayrollAdvancesSum.GetValueOrDefault()

                'validate no advances
                If EmployeeMonthlyPayrollAdvancesAmount = 0 Then
                    Return
                End If

                ' The whole month's advance total goes into one deduction under the given
                ' deduction code.
                UpdateEmployeeMonthlyPayrollDeduction(Employee, MonthlyPayroll, PayrollMonth.PayMonth, PayrollMonth.PayMonth, AdvanceDeduction.DeductionCode, EmployeeMonthlyPayrollAdvancesAmount, Decimal.Zero, Decimal.Zero, Decimal.Zero, False)

                SaveChanges(Commit)

            Catch ex As Exception
                'throw exception
                Throw New PayrollCalculationException(New AnonymousTypes.SystemLexicon("CalculateAdvancesDeduction").LexiconValue, If(ex.InnerException Is Nothing, ex.Message, ex.InnerException.Message))
            End Try
        End Sub


        ' CalculateAutoCreditVacationDeduction: as in the Bayan line (003_Raldano/src/Bayan/Business/PR/PR.AutoCreditDeductionAndIndemnity.vb).
        ''' <summary>
        ''' For each paid vacation type that is auto-credited yearly (not monthly) and has a
        ''' deduction code, this charges the days taken this month against the type's rule tiers.
        ''' Each tier's coverage percent sets how much of the daily basic pay is kept.
        ''' </summary>
        Public Sub CalculateAutoCreditVacationDeduction(ByVal Employee As Employee, ByVal PayrollMonth As PayrollMonth, ByVal MonthlyPayroll As MonthlyPayroll, ByVal MonthDaysMode As String, ByVal PayrollCalulationMode As Integer, ByVal Commit As Boolean)
            Try


                Dim Basic, TotalTakenDays, DeductionValue, AllowancesValue, VacationTakenDays, VacationAllowedDays, _
                       VacationTakenDuringMonthRepeat, DaysAffectVacation, DaysePayEquvAllowed, VacationAllowedDay As Decimal
                Dim VacationTypeCode As String
                Dim VacationTypes As IQueryable(Of VacationType)
                Dim VacationRuleRulesToDeduct As IQueryable(Of VacationRule)
                Basic = MonthlyPayroll.BasicSalary.GetValueOrDefault
                Dim CurrencyCode As String = MonthlyPayroll.CurrencyCode
                Dim NumberOfDecimalInCurrency As Integer = GetST.GetCurrency(CurrencyCode).CurrencyDecimals
                TotalTakenDays = 0
                DeductionValue = 0
                AllowancesValue = 0
                VacationTakenDays = 0
                VacationAllowedDays = 0
                Dim VacationRuleNumber As Integer = -1
                VacationTakenDuringMonthRepeat = 0
                DaysAffectVacation = 0
                VacationTypes = GetST.GetVacationTypes(Employee.ClusterCode, Employee.PropertyCode).Where(Function(V) V.AutoCredit = True AndAlso V.MonthlyAutoCredit <> True AndAlso V.Paid = True AndAlso V.DeductionCode IsNot Nothing)
                For Each VacationType In VacationTypes.ToList
                    VacationRuleRulesToDeduct = VacationType.VacationRules.AsQueryable
                    VacationTypeCode = VacationType.VacationTypeCode
                    If Not VacationRuleRulesToDeduct.ToList.Any(Function(R) R.VacationTypeCode = VacationTypeCode) Then
                        Continue For
                    End If
                    ' This leaves the whole method, not just this type, so suspended employees and
                    ' those paid daily or hourly get no vacation deduction for any type.
                    If SuspnededEmployee Or Employee.EmployeeType.PaymentDurationCode = "D" Or Employee.EmployeeType.PaymentDurationCode = "H" Then
                        Exit Sub

                    End If

                    ' Covers months before the payroll month only. This month's days are added
                    ' through DeductionValue below.
                    TotalTakenDays = GetEmployeeYearlyTakenVacation(Employee.ClusterCode, Employee.PropertyCode, Employee.EmployeeNumber, PayrollMonth.PayMonth, VacationTypeCode)
                    Dim MonthlyPayrollVacation = MonthlyPayroll.MonthlyPayrollVacations.ToList.Where(Function(V) V.VacationTypeCode = VacationTypeCode).FirstOrDefault
                    If MonthlyPayrollVacation Is Nothing OrElse MonthlyPayrollVacation.Taken.GetValueOrDefault = 0 Then
                        Continue For
                    End If
                    ' DeductionValue counts days here, not money. It shrinks as each tier absorbs
                    ' days.
                    DeductionValue = MonthlyPayrollVacation.Taken.GetValueOrDefault
                    AllowancesValue = 0
                    VacationTakenDays = TotalTakenDays

                    ' Finds the tier where the days taken earlier in the year end, and the days
                    ' already used inside it. With tiers of 10 and 20 days and 15 days taken, the
                    ' first tier is used up and 5 days are used in the second.
                    VacationRuleNumber = -1
                    For Each VacationRule In VacationRuleRulesToDeduct.ToList
                        VacationAllowedDays = VacationRule.VacationDays
                        If VacationTakenDays > VacationAllowedDays Then
                            AllowancesValue = AllowancesValue + VacationAllowedDays
                            VacationTakenDays = TotalTakenDays - AllowancesValue
                        Else
                            VacationTakenDays = TotalTakenDays - AllowancesValue
                            VacationRuleNumber = VacationRule.RuleNumber
                            Exit For
                        End If
                    Next
                    ' Days taken earlier in the year already fill every tier, so no deduction is
                    ' made for this type.
                    If VacationRuleNumber = -1 Then
                        Continue For
                    End If
                    VacationTakenDuringMonthRepeat = 0
                    DaysAffectVacation = 0
                    For Each VacationRule In VacationRuleRulesToDeduct.ToList

                        ' Tiers whose RuleNumber is lower than the starting tier are already used
                        ' up.
                        If VacationRule.RuleNumber < VacationRuleNumber Then
                            Continue For
                        End If
                        If DeductionValue = 0 Then
                            Exit For
                        End If
                        VacationAllowedDays = VacationRule.VacationDays
                        DaysePayEquvAllowed = VacationRule.CoveragePercent
                        ' The month's days overflow this tier, so only its remaining room is
                        ' charged at its coverage. VacationTakenDays is reset so later tiers start
                        ' empty.
                        If DeductionValue > (VacationAllowedDays - VacationTakenDays) Then
                            VacationAllowedDay = VacationAllowedDays - VacationTakenDays
                            ' Pay kept is coverage percent of the daily basic. With basic 3000, 30
                            ' payroll days, 2 days and 75% coverage, the deduction is
                            ' 3000*2*0.25/30 = 50.
                            VacationTakenDuringMonthRepeat = VacationTakenDuringMonthRepeat + (Basic * VacationAllowedDay) * (1 - DaysePayEquvAllowed * 0.01) / MonthlyPayroll.MonthPayrollDays
                            VacationTakenDays = 0
                            DeductionValue = DeductionValue - VacationAllowedDay
                            ' Fully covered days cut no pay, so they are not counted as days
                            ' affecting vacation.
                            If DaysePayEquvAllowed <> 100 Then
                                DaysAffectVacation = DaysAffectVacation + VacationAllowedDay
                            End If
                        Else
                            VacationAllowedDay = DeductionValue
                            VacationTakenDuringMonthRepeat = VacationTakenDuringMonthRepeat + (Basic * VacationAllowedDay) * (1 - DaysePayEquvAllowed * 0.01) / MonthlyPayroll.MonthPayrollDays
                            DeductionValue = 0
                            If DaysePayEquvAllowed <> 100 Then
                                DaysAffectVacation = DaysAffectVacation + VacationAllowedDay
                            End If
                        End If
                    Next
                    If VacationRuleRulesToDeduct.ToList.Count = 0 OrElse DeductionValue = 0 Then
                    Else

                        ' Days left after the last tier get no coverage and are deducted at the
                        ' full daily basic.
                        VacationTakenDuringMonthRepeat = VacationTakenDuringMonthRepeat + ((Basic * DeductionValue) / MonthlyPayroll.MonthPayrollDays)
                        DaysAffectVacation = DaysAffectVacation + DeductionValue
                    End If
                    ' Rounds to the currency's decimals, with midpoints rounded away from zero. A
                    ' zero result records nothing.
                    VacationTakenDuringMonthRepeat = Math.Round(VacationTakenDuringMonthRepeat, NumberOfDecimalInCurrency, MidpointRounding.AwayFromZero)
                    If VacationTakenDuringMonthRepeat > 0 Then
                        UpdateEmployeeMonthlyPayrollDeduction(Employee, MonthlyPayroll, PayrollMonth.PayMonth, PayrollMonth.PayMonth, VacationType.DeductionCode, VacationTakenDuringMonthRepeat, 0, 0, DaysAffectVacation, Commit)
                    End If

                Next

            Catch ex As Exception
                ' Only the message is passed on, from the inner exception when there is one.
                Throw New PayrollCalculationException(New AnonymousTypes.SystemLexicon("CalculateAutoCreditVacationDeduction").LexiconValue, If(ex.InnerException Is Nothing, ex.Message, ex.InnerException.Message))
            End Try
        End Sub


        ' CalculateEmployeeAccrualPaymentAllowance: as in the Bayan line (003_Raldano/src/Bayan/Business/PR/PR.vb).
        ''' <summary>
        ''' Writes one allowance line per holiday accrual payment recorded for this employee and pay
        ''' month, then saves once if Commit allows.
        ''' </summary>
        Private Sub CalculateEmployeeAccrualPaymentAllowance(ByVal Employee As Entities.Employee, ByVal PayrollMonth As Entities.PayrollMonth, ByVal MonthlyPayroll As Entities.MonthlyPayroll, ByVal Commit As Boolean)
            Try

                'validate suspended employee
                If SuspnededEmployee OrElse Employee.EmployeeType.PaymentDurationCode = "D" OrElse Employee.EmployeeType.PaymentDurationCode = "H" Then
                    Return
                End If

                ' Rows are matched on cluster, property, pay month and employee number. The query
                ' runs when the loop enumerates it.
                Dim MonthlyPayrollAccrualPayments As IQueryable(Of MonthlyPayrollAccrualPayment) = GetMonthlyPayrollAcrualPaymentsByEmployeeNumber(Employee.ClusterCode, Employee.PropertyCode, PayrollMonth.PayMonth, Employee.EmployeeNumber)

                Dim AllowanceCode As String
                Dim TotalPaidAmount As Decimal?
                Dim TotalDeductionAmount As Decimal?

                For Each MonthlyPayrollAccrualPayment As MonthlyPayrollAccrualPayment In MonthlyPayrollAccrualPayments
                    AllowanceCode = MonthlyPayrollAccrualPayment.VacationType.PaymentAllowanceCode
                    ' Left as Nothing unless both PaidDays and PayRate are set, e.g. 5 days at
                    ' 40.00 gives 200.00. It is not rounded to the currency's decimals here.
                    TotalPaidAmount = If(MonthlyPayrollAccrualPayment.PaidDays.HasValue AndAlso MonthlyPayrollAccrualPayment.PayRate.HasValue, MonthlyPayrollAccrualPayment.PaidDays.GetValueOrDefault() * MonthlyPayrollAccrualPayment.PayRate.GetValueOrDefault(), Nothing)
                    TotalDeductionAmount = MonthlyPayrollAccrualPayment.PaidDays
                    ' The False flag defers saving, so all accrual payments for the month are
                    ' saved together below.
                    UpdateEmployeeMonthlyPayrollAllowance(Employee, MonthlyPayroll, PayrollMonth.PayMonth, PayrollMonth.PayMonth, AllowanceCode, Nothing, TotalPaidAmount.GetValueOrDefault(), Decimal.Zero, TotalDeductionAmount.GetValueOrDefault(), False)
                Next

                SaveChanges(Commit)

            Catch ex As Exception
                'throw exception
                Throw New PayrollCalculationException(New AnonymousTypes.SystemLexicon("CalculateEmployeeAccrualPaymentAllowance").LexiconValue, If(ex.InnerException Is Nothing, ex.Message, ex.InnerException.Message))
            End Try
        End Sub


        ' CalculateEmployeeActualBasicSalary: as in the Bayan line (003_Raldano/src/Bayan/Business/PR/PR.DueSalaryAndBankTransfers.vb).
        Private Sub CalculateEmployeeActualBasicSalary(
                                        ByVal Employee As Employee,
                                        ByVal PayrollMonth As PayrollMonth,
                                        ByVal EmployeeMonthlyPayroll As MonthlyPayroll,
                                        ByVal Commit As Boolean)
            Try
                ' A missing employee returns quietly, so nothing is stored or saved for it.
                If Employee Is Nothing Then Exit Sub

                Dim EmployeeNewBasicSalary As Decimal = 0
                Dim MainSetup As MainSetup = GetST().GetMainSetup(Employee.ClusterCode, Employee.PropertyCode)

                If SuspnededEmployee = True _
                Then
                    EmployeeNewBasicSalary = 0
                Else
                    ' "D" takes the total from the casual sheet and "H" from the labor sheet. If
                    ' the payroll row or sheet is missing, the salary stays 0. Every other code is
                    ' prorated from BasicSalary on paid days.
                    Select Case Employee.EmployeeType.PaymentDurationCode
                        Case "D"
                            If Not EmployeeMonthlyPayroll Is Nothing _
                            AndAlso Not EmployeeMonthlyPayroll.MonthlyPayrollCasualSheet Is Nothing _
                            Then
                                EmployeeNewBasicSalary = EmployeeMonthlyPayroll.MonthlyPayrollCasualSheet.TotalPay.GetValueOrDefault
                            End If

                        Case "H"
                            If Not EmployeeMonthlyPayroll Is Nothing _
                            AndAlso Not EmployeeMonthlyPayroll.MonthlyPayrollLaborSheet Is Nothing _
                            Then
                                EmployeeNewBasicSalary = EmployeeMonthlyPayroll.MonthlyPayrollLaborSheet.TotalPay.GetValueOrDefault
                            End If

                        Case Else
                            EmployeeNewBasicSalary =
                                                    GetST().GetCalculatedAmount(
                                                                                MainSetup.PayrollCalculationModeID,
                                                                                EmployeeMonthlyPayroll.PaidDays.GetValueOrDefault,
                                                                                EmployeeMonthlyPayroll.BasicSalary.GetValueOrDefault,
                                                                                PayrollMonth.MonthCalendarDays,
                                                                                EmployeeMonthlyPayroll.MonthPayrollDays.GetValueOrDefault,
                                                                                True, Employee.Currency.CurrencyDecimals)
                    End Select
                End If

                ' Rounding is away from zero rather than .NET's default to-even. With 2 currency
                ' decimals, 1234.565 becomes 1234.57 here but would become 1234.56 by default.
                EmployeeMonthlyPayroll.ActualBasicSalary =
                           Math.Round(EmployeeNewBasicSalary,
                                      Employee.Currency.CurrencyDecimals,
                                      MidpointRounding.AwayFromZero)

                Me.SaveChanges(Commit)
            Catch ex As Exception
                ' Only message text reaches the new exception: the inner exception's message if
                ' there is one, otherwise the caught one's. The original exception object and its
                ' stack trace are not kept.
                Throw New PayrollCalculationException(New AnonymousTypes.SystemLexicon("CalculateEmployeeActualBasicSalary").LexiconValue,
                                                      If(ex.InnerException Is Nothing,
                                                         ex.Message,
                                                         ex.InnerException.Message))
            End Try
        End Sub


        ' CalculateEmployeeDueSalary: as in the Bayan line (003_Raldano/src/Bayan/Business/PR/PR.DueSalaryAndBankTransfers.vb).
        ''' <summary>
        ''' For "D" and "H" types the due salary is copied from ActualBasicSalary, so
        ''' CalculateEmployeeActualBasicSalary must run first for the same payroll row. If it has
        ''' not run, GetValueOrDefault gives 0. Other types are prorated on DueDays, where actual
        ''' salary uses PaidDays.
        ''' </summary>
        Private Sub CalculateEmployeeDueSalary(
                                    ByVal Employee As Employee,
                                    ByVal PayrollMonth As PayrollMonth,
                                    ByVal EmployeeMonthlyPayroll As MonthlyPayroll,
                                    ByVal Commit As Boolean)
            Try
                Dim EmployeeNewDueSalary As Decimal = 0
                Dim MainSetup As MainSetup = GetST().GetMainSetup(Employee.ClusterCode, Employee.PropertyCode)

                If SuspnededEmployee = True _
                Then
                    EmployeeNewDueSalary = 0
                Else
                    Select Case Employee.EmployeeType.PaymentDurationCode
                        Case "D", "H"
                            If Not EmployeeMonthlyPayroll Is Nothing Then
                                EmployeeNewDueSalary = EmployeeMonthlyPayroll.ActualBasicSalary.GetValueOrDefault
                            End If

                        Case Else
                            EmployeeNewDueSalary =
                                                    GetST().GetCalculatedAmount(
                                                                                MainSetup.PayrollCalculationModeID,
                                                                                EmployeeMonthlyPayroll.DueDays.GetValueOrDefault,
                                                                                EmployeeMonthlyPayroll.BasicSalary.GetValueOrDefault,
                                                                                PayrollMonth.MonthCalendarDays,
                                                                                EmployeeMonthlyPayroll.MonthPayrollDays.GetValueOrDefault,
                                                                                True, Employee.Currency.CurrencyDecimals)
                    End Select
                End If

                EmployeeMonthlyPayroll.DueSalary =
                            Math.Round(EmployeeNewDueSalary,
                                       Employee.Currency.CurrencyDecimals,
                                       MidpointRounding.AwayFromZero)

                Me.SaveChanges(Commit)
            Catch ex As Exception
                Throw New PayrollCalculationException(New AnonymousTypes.SystemLexicon("CalculateEmployeeDueSalary").LexiconValue,
                                                      If(ex.InnerException Is Nothing,
                                                         ex.Message,
                                                         ex.InnerException.Message))
            End Try
        End Sub


        ' CalculateEmployeeIncomeTaxDeduction: as in the Bayan line (003_Raldano/src/Bayan/Business/PR/PR.DeductionsAndTaxableIncome.vb).
    ''' <summary>
    ''' Description : Calculate employee income tax deduction
    ''' </summary>
    ''' <param name="Employee">Employee information</param>
    ''' <param name="PayrollMonth">PayrollMonth information</param>
    ''' <param name="EmployeeMonthlyPayroll">Employee Monthly Payroll information</param>
    ''' <param name="IncomeTaxSetup">Employee Income Tax Setup information</param>
    ''' <param name="BonusSalarySetup">Bonus Salary Setup information</param>
    ''' <param name="Commit">commit: true to save the changes</param>
    ''' <remarks>If error raised in income tax deduction calculation</remarks>
    Private Sub CalculateEmployeeIncomeTaxDeduction(Employee As Entities.Employee, PayrollMonth As Entities.PayrollMonth, _
                                                    EmployeeMonthlyPayroll As Entities.MonthlyPayroll, _
                                                    MainSetup As Entities.MainSetup, _
                                                    IncomeTaxSetup As Entities.IncomeTaxSetup, _
                                                    BonusSalarySetup As Entities.BonusSalarySetup, _
                                                    BonusSalaryAllowance As Allowance, Commit As Boolean)
        Try
            ' Both significant lookups run for every employee, even when their results go unused.
            Dim ReturnIncomeTaxAllowance As Allowance = GetST().GetPropertySignificantAllowance(Employee.ClusterCode, Employee.PropertyCode, "RTX").Allowance
            Dim IncomeTaxSignificantDeduction As Deduction = GetST().GetPropertySignificantDeduction(Employee.ClusterCode, Employee.PropertyCode, "TAX").Deduction

            CalculateTaxableIncome(Employee, PayrollMonth, EmployeeMonthlyPayroll, IncomeTaxSetup, BonusSalarySetup, BonusSalaryAllowance, False)
            CalculateIncomeTaxExemptions(Employee, PayrollMonth, EmployeeMonthlyPayroll, MainSetup, IncomeTaxSetup, False)
            ' Order matters: taxable income, then exemptions, then tax. Each step reads what the
            ' previous one stored on EmployeeMonthlyPayroll.
            CalculateIncomeTax(Employee, PayrollMonth, EmployeeMonthlyPayroll, IncomeTaxSetup, BonusSalarySetup, BonusSalaryAllowance, False)

            If Employee.ReturnIncomeTax Then
                CalculateReturnIncomeTaxAlowance(Employee, EmployeeMonthlyPayroll, ReturnIncomeTaxAllowance, False)
                ' The allowance was set from the first-pass tax. If it is taxable, all three steps
                ' run once more so the tax includes it. No further passes follow.
                If ReturnIncomeTaxAllowance.Taxable Then
                    CalculateTaxableIncome(Employee, PayrollMonth, EmployeeMonthlyPayroll, IncomeTaxSetup, BonusSalarySetup, BonusSalaryAllowance, False)
                    CalculateIncomeTaxExemptions(Employee, PayrollMonth, EmployeeMonthlyPayroll, MainSetup, IncomeTaxSetup, False)
                    CalculateIncomeTax(Employee, PayrollMonth, EmployeeMonthlyPayroll, IncomeTaxSetup, BonusSalarySetup, BonusSalaryAllowance, False)
                End If
            End If

            If Employee.DeductIncomeTax Then
                ' A null or zero tax posts no deduction.
                If EmployeeMonthlyPayroll.IncomeTax > 0 Then
                    UpdateEmployeeMonthlyPayrollDeduction(Employee, _
                                                          EmployeeMonthlyPayroll, PayrollMonth.PayMonth, _
                                                          PayrollMonth.PayMonth, IncomeTaxSignificantDeduction.DeductionCode, _
                                                          EmployeeMonthlyPayroll.IncomeTax, _
                                                          Decimal.Zero, Decimal.Zero, Decimal.Zero, False)
                    If Employee.ReturnIncomeTax AndAlso ReturnIncomeTaxAllowance.Taxable Then
                        ApplyTaxOnTaxReturnIncomeTax(Employee, EmployeeMonthlyPayroll, _
                            ReturnIncomeTaxAllowance, False)
                    End If
                End If
            End If
            SaveChanges(Commit)
        Catch ex As Exception
            Throw New PayrollCalculationException(New AnonymousTypes.SystemLexicon("CalculateEmployeeIncomeTaxDeduction").LexiconValue, If(ex.InnerException Is Nothing, ex.Message, ex.InnerException.Message))
        End Try
    End Sub


        ' CalculateEmployeeMonthlyPayrollVacations: as in the Bayan line (003_Raldano/src/Bayan/Business/PR/PR.MonthlyPayrollVacations.vb).
        ''' <summary>
        ''' Builds or refreshes one vacation row per vacation type for the employee and payroll
        ''' month.
        ''' </summary>
        Private Sub CalculateEmployeeMonthlyPayrollVacations(ByVal Employee As Employee, ByVal MonthlyPayroll As MonthlyPayroll, ByVal PayrollMonth As PayrollMonth, ByVal Commit As Boolean)

            Try

                Dim VacationTypeCodes As List(Of String) = GetST.GetVacationTypes(PayrollMonth.ClusterCode, PayrollMonth.PropertyCode).Select(Function(X) X.VacationTypeCode).ToList()

                For Each VacationTypeCode As String In VacationTypeCodes

                    ' Existing rows are updated in place. Rows whose vacation type is no longer
                    ' returned by GetVacationTypes are left untouched.
                    Dim MonthlyPayrollVacation As MonthlyPayrollVacation = MonthlyPayroll.MonthlyPayrollVacations.Where(Function(X) X.VacationTypeCode = VacationTypeCode).FirstOrDefault()

                    If MonthlyPayrollVacation Is Nothing Then
                        ' The insert may add nothing when every figure is zero.
                        InsertMonthlyPayrollVacation(Employee, MonthlyPayroll, PayrollMonth, VacationTypeCode)
                    Else
                        UpdateMonthlyPayrollVacation(Employee, MonthlyPayrollVacation, PayrollMonth)
                    End If

                Next

                ' Changes are saved once, after every vacation type has been processed. Commit is
                ' passed on as given.
                SaveChanges(Commit)

            Catch ex As Exception
                ' Only the message text survives here: the inner exception's message if there is
                ' one, otherwise the outer one. The original exception type is not kept.
                Throw New PayrollCalculationException(New AnonymousTypes.SystemLexicon("CalculateEmployeeMonthlyPayrollVacations").LexiconValue, If(ex.InnerException Is Nothing, ex.Message, ex.InnerException.Message))
            End Try

        End Sub


        ' CalculateEmployeeRecurringAllowances: as in the Bayan line (003_Raldano/src/Bayan/Business/PR/PR.vb).
        ''' <summary>
        ''' A hire into an already closed month triggers catch-up: allowances for each listed closed
        ''' month plus the current one are posted into the current payroll.
        ''' </summary>
        Private Sub CalculateEmployeeRecurringAllowances(ByVal Employee As Entities.Employee, ByVal PayrollMonth As Entities.PayrollMonth, _
                                                         ByVal MonthlyPayroll As Entities.MonthlyPayroll, ByVal MainSetup As Entities.MainSetup, ByVal PayrollSetup As Entities.PayrollSetup,
                                                         ByVal EmployeeHiredInClosedMonth As Boolean, ByVal EmployeeHiredInClosedMonthRetroactiveMonths As List(Of PayrollMonth), _
                                                         ByVal EmployeeHasFutureTerminationCalculation As Boolean, ByVal FutureTerminationEmployeeExtraDays As Integer, ByVal Commit As Boolean)
            Try

                'validate suspended/hourly employee
                If SuspnededEmployee Or Employee.EmployeeType.PaymentDurationCode = "H" Then
                    Return
                End If

                'check if employee hired in closed month
                If EmployeeHiredInClosedMonth Then

                    'add current month to list
                    If EmployeeHiredInClosedMonthRetroactiveMonths.Contains(PayrollMonth) = False Then
                        EmployeeHiredInClosedMonthRetroactiveMonths.Add(PayrollMonth)
                    End If

                    For Each HireMonth As PayrollMonth In EmployeeHiredInClosedMonthRetroactiveMonths

                        Dim EmployeeRecurringAllowances As List(Of EmployeeRecurringAllowance) = GetEmployeeRecurringAllowancesViewForCalculation(Employee, HireMonth, _
                                                                                                            MonthlyPayroll, MainSetup, PayrollSetup)

                        For Each EmployeeRecurringAllowance As EmployeeRecurringAllowance In EmployeeRecurringAllowances
                            ' Allowances from each retroactive hire month are posted against the
                            ' current PayMonth, not the month they were calculated for.
                            UpdateEmployeeMonthlyPayrollAllowance(Employee, MonthlyPayroll, PayrollMonth.PayMonth, PayrollMonth.PayMonth, EmployeeRecurringAllowance.AllowanceCode, _
                                                                  EmployeeRecurringAllowance.OriginalAmount, EmployeeRecurringAllowance.AllowanceAmount, EmployeeRecurringAllowance.AllowanceDays, Decimal.Zero, False)

                        Next

                        ' Saves after each hire month instead of once at the end.
                        SaveChanges(Commit)

                    Next

                Else

                    Dim EmployeeRecurringAllowances As List(Of EmployeeRecurringAllowance) = GetEmployeeRecurringAllowancesViewForCalculation(Employee, PayrollMonth, _
                                                                                                            MonthlyPayroll, MainSetup, PayrollSetup)

                    'calculate recurring allowances
                    For Each EmployeeRecurringAllowance As EmployeeRecurringAllowance In EmployeeRecurringAllowances
                        UpdateEmployeeMonthlyPayrollAllowance(Employee, MonthlyPayroll, PayrollMonth.PayMonth, PayrollMonth.PayMonth, EmployeeRecurringAllowance.AllowanceCode, _
                                                              EmployeeRecurringAllowance.OriginalAmount, EmployeeRecurringAllowance.AllowanceAmount, EmployeeRecurringAllowance.AllowanceDays, Decimal.Zero, False)

                    Next

                    SaveChanges(Commit)
                End If


            Catch ex As Exception
                'throw exception
                Throw New PayrollCalculationException(New AnonymousTypes.SystemLexicon("CalculateEmployeeRecurringAllowances").LexiconValue, If(ex.InnerException Is Nothing, ex.Message, ex.InnerException.Message))
            End Try
        End Sub


        ' CalculateEmployeeRecurringDeductions: as in the Bayan line (003_Raldano/src/Bayan/Business/PR/PR.DeductionsAndTaxableIncome.vb).
    ''' <summary>
    ''' Description : Calculate Recurring Deductions
    ''' </summary>
    ''' <param name="Employee">Employee: contains employee information </param>
    ''' <param name="PayrollMonth">Payroll Month: contains PayrollMonth information</param>
    ''' <param name="MonthlyPayroll">Employee Monthly Payroll: contains monthlypayroll information</param>
    ''' <param name="Commit">Commit: true to save the changes</param>
    ''' <remarks>Throws error occured while calculating recurring deductions</remarks>
    Private Sub CalculateEmployeeRecurringDeductions(Employee As Entities.Employee, PayrollMonth As Entities.PayrollMonth, MonthlyPayroll As Entities.MonthlyPayroll, FutureTerminationEmployeeExtraDays As Integer, Commit As Boolean)
        Try
            Dim EmployeeRecurringDeductionsView As List(Of EmployeeRecurringDeduction) = _
                GetEmployeeRecurringDeductionsViewByPayrollMonth(Employee.ClusterCode, _
                                             Employee.PropertyCode, _
                                             Employee.EmployeeNumber, _
                                             PayrollMonth.PayMonth, _
                                             False, _
                                             MonthlyPayroll.UnitID, _
                                             MonthlyPayroll.OccupationCode, _
                                             MonthlyPayroll.GradeCode)

            ' Or does not short-circuit, so EmployeeType must be set even for a suspended
            ' employee. The view query above has already run before this exit.
            If SuspnededEmployee Or Employee.EmployeeType.PaymentDurationCode = "H" Then Exit Sub

            For Each EmployeeRecurringDeduction As EmployeeRecurringDeduction In EmployeeRecurringDeductionsView

                Dim Deduction As Deduction = GetST().GetDeduction(EmployeeRecurringDeduction.ClusterCode, _
                                                                  EmployeeRecurringDeduction.PropertyCode, _
                                                                  EmployeeRecurringDeduction.DeductionCode)
                Dim DeductionAmount As Object, DeductionDays As Decimal

                ' Only deductions affected by working days are prorated. Others post the full
                ' amount with zero days.
                If Not Deduction.NotAffectedbyWorkingDays Then
                    Dim MainSetup As Entities.MainSetup = GetST().GetMainSetup(Employee.ClusterCode, Employee.PropertyCode)

                    DeductionDays = GetEmployeeDeductionDays(MonthlyPayroll, FutureTerminationEmployeeExtraDays)

                    DeductionAmount = GetST().GetCalculatedAmount(MainSetup.PayrollCalculationModeID, _
                                                                  DeductionDays, _
                                                                  EmployeeRecurringDeduction.DeductionAmount, _
                                                                  PayrollMonth.MonthCalendarDays, _
                                                                  PayrollMonth.MonthPayrollDays, True, _
                                                                  Employee.Currency.CurrencyDecimals)
                Else
                    DeductionAmount = EmployeeRecurringDeduction.DeductionAmount : DeductionDays = 0
                End If
                UpdateEmployeeMonthlyPayrollDeduction(Employee, _
                                                      MonthlyPayroll, _
                                                      PayrollMonth.PayMonth, _
                                                      PayrollMonth.PayMonth, _
                                                      EmployeeRecurringDeduction.DeductionCode, _
                                                      DeductionAmount, _
                                                      Decimal.Zero, _
                                                      DeductionDays, _
                                                      DeductionDays, _
                                                      False)
            Next
            ' Each deduction update passes False, so all of them are saved together here, and only
            ' when Commit is True.
            SaveChanges(Commit)
        Catch ex As Exception
            ' Only the message text is passed on: the inner exception's message when there is one,
            ' otherwise the exception's own.
            Throw New PayrollCalculationException(New AnonymousTypes.SystemLexicon("CalculateEmployeeRecurringDeductions").LexiconValue, If(ex.InnerException Is Nothing, ex.Message, ex.InnerException.Message))
        End Try
    End Sub


        ' CalculateFundsDeduction: as in the Bayan line (003_Raldano/src/Bayan/Business/PR/PR.DeductionsAndTaxableIncome.vb).
    ''' <summary>
    ''' Description:  Calculate employee funds deduction
    ''' </summary>
    ''' <param name="Employee">Employee information</param>
    ''' <param name="PayrollMonth">PayrollMonth information</param>
    ''' <param name="MonthlyPayroll">Employee Monthly Payroll information</param>
    ''' <param name="MasterCurrencyExchangeRate">MasterCurrencyExchangeRate: exchange rate</param>
    ''' <param name="Commit">commit: true to save the changes</param>
    ''' <remarks>If error raised in funds deduction calculation</remarks>
    Private Sub CalculateFundsDeduction(Employee As Entities.Employee, PayrollMonth As Entities.PayrollMonth, _
                                           MonthlyPayroll As Entities.MonthlyPayroll, _
                                           FutureTerminationEmployeeExtraDays As Integer, _
                                           MasterCurrencyExchangeRate As Double, _
                                           Commit As Boolean)
        Try
            ' Same skip rule as recurring deductions, but the code is read through
            ' PaymentDuration. Or evaluates both sides.
            If SuspnededEmployee Or Employee.EmployeeType.PaymentDuration.PaymentDurationCode = "H" Then Exit Sub
            Dim EmployeeFunds As IQueryable(Of Entities.Fund) = GetST().GetFunds(Employee.ClusterCode, Employee.PropertyCode)

            ' Every fund is posted with the employee's deduction days; a fund with a minimum is
            ' skipped when they fall short of it.
            Dim DeductionDays As Decimal = GetEmployeeDeductionDays(MonthlyPayroll, FutureTerminationEmployeeExtraDays)
            For Each Fund As Entities.Fund In EmployeeFunds
                If Not Fund.FundEmployeeTypes.Any(Function(FundEmployeeType) FundEmployeeType.EmployeeTypeCode = Employee.EmployeeTypeCode) Then Continue For
                If Fund.FundExclusions.Any(Function(FundExclusion) FundExclusion.EmployeeNumber = Employee.EmployeeNumber) Then Continue For

                ' The fund starts only FundMonths after the start date. Example: start 15 Jan with
                ' 3 months gives 15 Apr. A month starting 1 Apr is skipped and 1 May is included.
                If Fund.FundMonths.HasValue AndAlso Fund.FundMonths > 0 Then If DateAdd(DateInterval.Month, Fund.FundMonths.Value, Employee.StartDate) > PayrollMonth.StartDate Then Continue For
                If Fund.FundMinimumDays.HasValue AndAlso Fund.FundMinimumDays > 0 Then
                    If DeductionDays < Fund.FundMinimumDays.Value Then Continue For
                End If

                Dim EmployeeShareAmount As Decimal, EmployerShareAmount As Decimal

                ' Percent shares are a share of CurrentBasicSalary. Example: 7.5 on 2000 gives
                ' 150.00. Fixed shares are converted by MasterCurrencyExchangeRate / ExchangeRate
                ' and are not rounded here. Example: 100 with rates 1 and 0.5 gives 200.
                If Fund.PercentOfBasic Then

                    Dim EmployeeSharePercentage As Double = Convert.ToDouble(Fund.EmployeeShare) * 0.01
                    EmployeeShareAmount = EmployeeSharePercentage * Employee.CurrentBasicSalary
                    ' Math.Round on Decimal without a mode rounds half to even, so 2.125 becomes
                    ' 2.12. Tax figures below round away from zero instead.
                    EmployeeShareAmount = Math.Round(EmployeeShareAmount, Employee.Currency.CurrencyDecimals)

                    Dim EmployerSharePercentage As Double = Convert.ToDouble(Fund.EmployerShare) * 0.01
                    EmployerShareAmount = EmployerSharePercentage * Employee.CurrentBasicSalary
                    EmployerShareAmount = Math.Round(EmployerShareAmount, Employee.Currency.CurrencyDecimals)
                Else

                    EmployeeShareAmount = Convert.ToDouble(Fund.EmployeeShare) * _
                        (MasterCurrencyExchangeRate / MonthlyPayroll.ExchangeRate)
                    EmployerShareAmount = Convert.ToDouble(Fund.EmployerShare) * _
                        (MasterCurrencyExchangeRate / MonthlyPayroll.ExchangeRate)
                End If
                UpdateEmployeeMonthlyPayrollDeduction(Employee, MonthlyPayroll, _
                                                      PayrollMonth.PayMonth, _
                                                      PayrollMonth.PayMonth, _
                                                      Fund.DeductionCode, _
                                                      EmployeeShareAmount, _
                                                      EmployerShareAmount, 0, _
                                                      DeductionDays, False)
            Next
            SaveChanges(Commit)
        Catch ex As Exception
            Throw New PayrollCalculationException(New AnonymousTypes.SystemLexicon("CalculateFundsDeduction").LexiconValue, If(ex.InnerException Is Nothing, ex.Message, ex.InnerException.Message))
        End Try
    End Sub


        ' CalculateIndemnity: as in the Bayan line (003_Raldano/src/Bayan/Business/PR/PR.AutoCreditDeductionAndIndemnity.vb).
        Public Sub CalculateIndemnity(ByVal Employee As Employee, ByVal MonthlyPayroll As MonthlyPayroll, ByVal PayrollMonth As PayrollMonth, ByVal IndemnityRules As IQueryable(Of Entities.IndemnityRule), ByVal IndemnitySetup As Entities.IndemnitySetup, ByVal IndemnityAllowance As Entities.Allowance, ByVal IgnoreIndemnityMinimumServiceYears As Boolean, ByRef TheIndemnityDays As Decimal, ByRef TheIndemnityPeriodInDays As Decimal, ByRef DaysAffectIndemnity As Decimal, ByVal Commit As Boolean)
            Try


                Dim IndemnityAmount, IndemnityDays, IndemnityRemunerating As Decimal
                Dim EmployeeProperty As Raldano.Daltedex.Entities.Property
                Dim IndemnityMonthDays As Decimal
                Dim MaxpaymentAmount As Integer
                IndemnityAmount = 0
                IndemnityDays = 0
                IndemnityRemunerating = 0
                TheIndemnityDays = 0 : TheIndemnityPeriodInDays = 0 : DaysAffectIndemnity = 0
                Dim CurrencyCode As String = MonthlyPayroll.CurrencyCode
                Dim NumberOfDecimalInCurrency As Integer = GetST.GetCurrency(CurrencyCode).CurrencyDecimals
                EmployeeProperty = GetST.GetProperty(Employee.ClusterCode, Employee.PropertyCode)

                ' Ineligible employees get no indemnity allowance. The lookups above have still
                ' run.
                If Not Employee.EligibleForIndemnity Then Exit Sub
                CalculateIndemnityForEmployee(Employee, PayrollMonth, IndemnityRules, IndemnitySetup, IndemnityAllowance, IgnoreIndemnityMinimumServiceYears, IndemnityDays, IndemnityRemunerating, 0)
                ' The caller gets the indemnity days, the service days, and the days the indemnity line
                ' is posted with (the service days).
                TheIndemnityDays = IndemnityDays : TheIndemnityPeriodInDays = IndemnityRemunerating : DaysAffectIndemnity = IndemnityRemunerating
                Dim IndemnityRemunerationSalary As Decimal = GetEmployeeSalary(Employee, PayrollMonth.PayMonth, "IND")
                ' Indemnity is paid on the basic salary plus the salary obtained with code "IND".
                Dim RemunerativeSalary As Decimal = MonthlyPayroll.BasicSalary + IndemnityRemunerationSalary
                IndemnityMonthDays = IndemnitySetup.IndemnityMonthDays
                ' In month days mode "4", when the setup asks for it, a month is 30 calendar days
                ' less the employee's off days. With 4 off days that gives 26.
                If EmployeeProperty.MainSetup.MonthDaysMode.MonthDaysModeCode = "4" AndAlso IndemnitySetup.IndemnityMonthDaysByEmployeePayrollDays Then
                    Dim CalendarDays = 30
                    IndemnityMonthDays = CalendarDays - Employee.OffDaysPerMonth
                End If
                ' With 15 days, a remunerative salary of 2600 and 26 month days, the amount is
                ' 1500. This Round uses the default midpoint rounding (to even), unlike the
                ' vacation deduction.
                IndemnityAmount = Math.Round((IndemnityDays * RemunerativeSalary) / IndemnityMonthDays, NumberOfDecimalInCurrency)
                MaxpaymentAmount = IndemnitySetup.MaximumPaymentInMonths.GetValueOrDefault
                ' A maximum not set, or of 0 or less, means no cap. Otherwise the cap is that many
                ' months of remunerative salary, for example 24 * 2600 = 62400.
                If MaxpaymentAmount > 0 Then
                    Dim IndemnityMaxpaymentAmount As Decimal = MaxpaymentAmount * RemunerativeSalary
                    If IndemnityAmount > IndemnityMaxpaymentAmount Then
                        IndemnityAmount = IndemnityMaxpaymentAmount
                    End If
                End If
                If IndemnityAmount > 0 Then
                    UpdateEmployeeMonthlyPayrollAllowance(Employee, MonthlyPayroll, PayrollMonth.PayMonth, PayrollMonth.PayMonth, IndemnityAllowance.AllowanceCode, 0, IndemnityAmount, 0, IndemnityRemunerating, Commit)
                End If
            Catch ex As Exception
                Throw New PayrollCalculationException(New AnonymousTypes.SystemLexicon("CalculateIndemnity").LexiconValue, If(ex.InnerException Is Nothing, ex.Message, ex.InnerException.Message))
            End Try
        End Sub


        ' CalculateSocialSecurityDeduction: as in the Bayan line (003_Raldano/src/Bayan/Business/PR/PR.DueSalaryAndBankTransfers.vb).
        ''' <summary>
        ''' Records the employee and employer social security shares for one month, and the employee
        ''' refund when SSReturn is set. Suspended staff and terminated staff excluded by the setup
        ''' write nothing.
        ''' </summary>
        Private Sub CalculateSocialSecurityDeduction(
                                    ByVal Employee As Employee,
                                    ByVal MonthlyPayroll As MonthlyPayroll,
                                    ByVal PayrollMonth As PayrollMonth,
                                    ByVal MainSetup As MainSetup,
                                    ByVal SocialSecuritySetup As SocialSecuritySetup,
                                    ByVal SocialSecurityDeduction As Deduction,
                                    ByVal Commit As Boolean)
            Try
                If SuspnededEmployee = True Then Exit Sub

                Dim EmployeeDueDays As Decimal
                Dim IsReached As Boolean
                Dim CurrencyDecimals As Integer
                Dim SocialSecurityAllowanceCode As String

                Dim EmployeeShareAmount As Decimal
                Dim EmployerShareAmount As Decimal

                CurrencyDecimals = MonthlyPayroll.Currency.CurrencyDecimals
                ' The "RSS" allowance is read and dereferenced before any skip check. The lookup
                ' must therefore succeed for every cluster and property, even for employees who
                ' are then skipped or are not members.
                SocialSecurityAllowanceCode = GetST.GetPropertySignificantAllowance(Employee.ClusterCode,
                                                    Employee.PropertyCode,
                                                    "RSS").AllowanceCode

                'Skip Deduction if Career is terminated before month end, Except settings specify to deduct in termination month or member hired and terminated in same month
                If Employee.EmployeeStateCode = "T" AndAlso
                                            Employee.LastCareerTermination.MovementDate < PayrollMonth.LastDate Then
                    ' A member terminated before month end is skipped unless
                    ' DeductForTerminatedEmployeeBeforeEndOfMonth is True. The other way through
                    ' is DeductForEmployeesHiredAndTerminatedinSameMonth being True with a start
                    ' date on or after the month's first date. A member who started in an earlier
                    ' month is skipped whenever the first setting is False.
                    If SocialSecuritySetup.DeductForTerminatedEmployeeBeforeEndOfMonth = False AndAlso
                                             (SocialSecuritySetup.DeductForEmployeesHiredAndTerminatedinSameMonth = False OrElse
                                            Employee.StartDate < PayrollMonth.FirstDate) Then
                        Exit Sub
                    End If
                End If

                ' Non-members get neither a deduction nor a refund, whatever the setup says.
                If Employee.SSMember = True Then
                    If SocialSecuritySetup.DeductionBasedOnWorkingDays = True Then
                        ' In working-days mode, a row with no SSDays leaves both shares at 0, so
                        ' nothing is recorded for the month.
                        If MonthlyPayroll.SSDays.GetValueOrDefault > 0 Then
                            EmployeeDueDays =
                                    GetSocialSecurityDeductionDays(MainSetup.MonthDaysModeCode,
                                                              PayrollMonth,
                                                              MonthlyPayroll)

                            EmployeeShareAmount =
                                    GetST.GetCalculatedAmount(
                                                MainSetup.PayrollCalculationModeID,
                                                EmployeeDueDays,
                                                Employee.SSEmployeeShare.GetValueOrDefault,
                                                PayrollMonth.MonthCalendarDays,
                                                MonthlyPayroll.MonthPayrollDays,
                                                True,
                                                CurrencyDecimals)

                            EmployerShareAmount =
                                    GetST.GetCalculatedAmount(
                                                MainSetup.PayrollCalculationModeID,
                                                EmployeeDueDays,
                                                Employee.SSEmployerShare.GetValueOrDefault,
                                                PayrollMonth.MonthCalendarDays,
                                                MonthlyPayroll.MonthPayrollDays,
                                                True,
                                                CurrencyDecimals)
                        End If
                    Else  'Not count due days based on employee working days
                        ' The comparison yields a nullable Boolean. If DeductionMinimumWorkingDays
                        ' is Nothing, the result is Nothing, GetValueOrDefault turns it into
                        ' False, and no deduction is taken. EmployeeDueDays stays 0 in this branch
                        ' and is passed as 0 below.
                        IsReached =
                                (MonthlyPayroll.SSDays.GetValueOrDefault _
                                >= SocialSecuritySetup.DeductionMinimumWorkingDays).GetValueOrDefault

                        If IsReached = True Then
                            EmployerShareAmount = Employee.SSEmployerShare
                            EmployeeShareAmount = Employee.SSEmployeeShare
                        End If
                    End If

                    ' A deduction row is written only when at least one share is positive. A
                    ' member with both shares at 0 gets neither a deduction nor a refund.
                    If EmployeeShareAmount > 0 Or EmployerShareAmount > 0 Then
                        UpdateEmployeeMonthlyPayrollDeduction(
                                    Employee,
                                    MonthlyPayroll,
                                    PayrollMonth.PayMonth,
                                    PayrollMonth.PayMonth,
                                    SocialSecurityDeduction.DeductionCode,
                                    EmployeeShareAmount,
                                    EmployerShareAmount,
                                    0,
                                    EmployeeDueDays,
                                    Commit)

                        'If Return SS is checked Update Employee Allownace
                        If Employee.SSReturn = True AndAlso EmployeeShareAmount > 0 Then
                            ' Only the employee share is refunded, as an allowance under the "RSS"
                            ' code. The employer share is never returned. The days passed are
                            ' SSDays, not the deduction days used above.
                            UpdateEmployeeMonthlyPayrollAllowance(
                                                    Employee,
                                                    MonthlyPayroll,
                                                    PayrollMonth.PayMonth,
                                                    PayrollMonth.PayMonth,
                                                    SocialSecurityAllowanceCode,
                                                    Nothing,
                                                    EmployeeShareAmount,
                                                    0,
                                                    MonthlyPayroll.SSDays.GetValueOrDefault,
                                                    Commit)
                        End If
                    End If
                End If
            Catch ex As Exception
                Throw New PayrollCalculationException(New AnonymousTypes.SystemLexicon(
                            "CalculateSocialSecurityDeduction").LexiconValue,
                                                      If(ex.InnerException Is Nothing,
                                                         ex.Message,
                                                         ex.InnerException.Message))
            End Try
        End Sub


        ' CalculateTerminatedEmployeeSalaryTransfers: as in the Bayan line (003_Raldano/src/Bayan/Business/PR/PR.DueSalaryAndBankTransfers.vb).
        ''' <summary>
        ''' Same as for current employees, except that a given termination branch receives the whole
        ''' net salary as one row.
        ''' </summary>
        Public Sub CalculateTerminatedEmployeeSalaryTransfers(
                                               ByVal Employee As Employee,
                                               ByVal PayrollMonth As PayrollMonth,
                                               ByVal EmployeeMonthlyPayroll As MonthlyPayroll,
                                               ByVal TerminationBankBranchCode As String,
                                               ByVal Commit As Boolean)
            Try
                If SuspnededEmployee = True Then Exit Sub

                'Declare variables
                Dim EmployeeCashedAmount As Decimal

                ' The branch is cleared first. A positive termination transfer sets it to the
                ' termination branch, while zero or negative net salary leaves it as Nothing.
                EmployeeMonthlyPayroll.BankBranchCode = Nothing

                EmployeeCashedAmount = EmployeeMonthlyPayroll.NetSalary.GetValueOrDefault

                'Insert Employee Cashed Amount As Salary Transfer If > 0
                If Not TerminationBankBranchCode Is Nothing Then
                    InsertSalaryTransferForTerminatedEmployees(
                                                Employee,
                                                PayrollMonth,
                                                EmployeeMonthlyPayroll,
                                                EmployeeCashedAmount,
                                                TerminationBankBranchCode,
                                                False)
                Else
                    InsertSalaryTransferForCurrentEmployees(
                                                Employee,
                                                PayrollMonth,
                                                EmployeeMonthlyPayroll,
                                                EmployeeCashedAmount,
                                                False)
                End If

                Me.SaveChanges(Commit)
            Catch ex As Exception
                Throw New PayrollCalculationException(New AnonymousTypes.SystemLexicon(
                          "CalculateTerminatedEmployeeSalaryTransfers").LexiconValue,
                                                  If(ex.InnerException Is Nothing,
                                                     ex.Message,
                                                     ex.InnerException.Message))
            End Try
        End Sub


        ' CheckAccountNumbers: as in the Bayan line (003_Raldano/src/Bayan/Business/PR/PR.BankTransferFiles.vb).
        ''' <summary>
        ''' Throws EmployeeWithoutAccountNumberException when any transfer row has a null, empty or
        ''' whitespace-only account number at a bank that has an interface code, either on the bank
        ''' itself or on any of its branches. Rows on the payroll setup's TerminationBankBranchCode
        ''' are not counted. An empty BankCode or BankBranchCode means no filter on that field.
        ''' </summary>
        Private Sub CheckAccountNumbers(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal PayMonth As String, ByVal BankCode As String, ByVal BankBranchCode As String, ByVal SQLConnection As SqlClient.SqlConnection, Optional ByRef EmployeesList As List(Of Entities.Extensions.Views.HR.EmployeeProfile.BasicDetails) = Nothing)
            Dim theCmd As New SqlClient.SqlCommand()
            With theCmd
                .CommandText += " Select * FROM " + GetST.GetBankExternalInterface + " as  a where ClusterCode = @ClusterCode and PropertyCode = @PropertyCode and PayMonth = @PayMonth "
                .CommandText += " AND (CASE WHEN @BankBranchCode = '' THEN PropertyCode ELSE BankBranchCode END = CASE WHEN @BankBranchCode = '' THEN @PropertyCode ELSE @BankBranchCode "
                .CommandText += " END) AND (CASE WHEN @BankCode = '' THEN PropertyCode ELSE BankCode END = CASE WHEN @BankCode = '' THEN @PropertyCode ELSE @BankCode END) "

                .CommandText += " AND (RTRIM(LTRIM(ISNULL(BankAccountNumber, ''))) = '') and (BankCode in (select BankCode from Banks where InterfaceCode is not null) or   (SELECT     COUNT(BankBranchCode)  FROM BankBranches WHERE  (BankCode = a.BankCode) AND (InterfaceCode IS NOT NULL)) <> 0)"
            End With
            theCmd.Connection = SQLConnection
            theCmd.Parameters.AddWithValue("@ClusterCode", If(ClusterCode, ""))
            theCmd.Parameters.AddWithValue("@PropertyCode", If(PropertyCode, ""))
            theCmd.Parameters.AddWithValue("@PayMonth", If(PayMonth, ""))
            theCmd.Parameters.AddWithValue("@BankCode", If(BankCode, ""))
            theCmd.Parameters.AddWithValue("@BankBranchCode", If(BankBranchCode, ""))
            Dim da As New SqlClient.SqlDataAdapter(theCmd)
            Dim dt As New DataTable()
            da.Fill(dt)

            Dim PyrSetup As Entities.PayrollSetup = GetST.GetPayrollSetup(ClusterCode, PropertyCode)
            Dim terminated As String = PyrSetup.TerminationBankBranchCode
            Dim FaultedRecords As Integer = 0
            For i = 0 To dt.DefaultView.Count - 1
                If Not terminated Is Nothing Then
                    If dt.DefaultView(i)("BankBranchCode") = terminated Then
                        Continue For
                    End If
                End If
                FaultedRecords = FaultedRecords + 1

                ' Every counted employee is added before the exception is thrown, so a caller
                ' passing a list gets the full set. Pass Nothing to only check.
                If Not EmployeesList Is Nothing Then
                    Dim RawEmp As Entities.Employee = GetHR.GetEmployee(ClusterCode, PropertyCode, dt.DefaultView(i)("EmployeeNumber"))
                    Dim EmpObj As New Raldano.Daltedex.Entities.Extensions.Views.HR.EmployeeProfile.BasicDetails With {.ClusterCode = ClusterCode,
                         .PropertyCode = PropertyCode, .EmployeeNumber = dt.DefaultView(i)("EmployeeNumber"), .EmployeeShortName = RawEmp.EmployeeShortName, .EmployeeShortNameAlternate = RawEmp.EmployeeShortNameAlternate,
                         .EmployeeStandardName = RawEmp.EmployeeStandardName, .EmployeeStandardNameAlternate = RawEmp.EmployeeStandardNameAlternate,
                          .EmployeeFullName = RawEmp.EmployeeFullName, .EmployeeFullNameAlternate = RawEmp.EmployeeFullNameAlternate}
                    EmployeesList.Add(EmpObj)
                End If
            Next

            If FaultedRecords > 0 Then
                Throw New Entities.Extensions.EmployeeWithoutAccountNumberException
            End If
        End Sub


        ' ClearEmployeePreviousCalculationData: as in the Bayan line (003_Raldano/src/Bayan/Business/PR/PR.MonthlyPayrollPersistence.vb).
        Public Sub ClearEmployeePreviousCalculationData(ByVal Employee As Entities.Employee, _
                                                        ByVal PayrollMonth As Entities.PayrollMonth, _
                                                        ByVal Commit As Boolean)

            Try
                Dim MonthlyPayroll As MonthlyPayroll
                ' SingleOrDefault returns Nothing when no record exists, and throws when more than
                ' one record matches. Either case ends in the catch below.
                MonthlyPayroll = GetEmployeeMonthlyPayroll(Employee.ClusterCode, Employee.PropertyCode, PayrollMonth.PayMonth, Employee.EmployeeNumber)

                MonthlyPayroll.MonthlyPayrollTaxCalculations.Clear()
                MonthlyPayroll.MonthlyPayrollBankTransfers.Clear()
                MonthlyPayroll.MonthlyPayrollSSShareDetails.Clear()


                MonthlyPayroll.TaxableIncome = 0
                MonthlyPayroll.IncomeTax = 0

                ClearNonCashLoanPayments(Employee, PayrollMonth)


                Dim EmployeeVacations As List(Of EmployeeVacation)

                EmployeeVacations = GetEmployeeVacationsByPayrollMonth(Employee.ClusterCode, _
                                                                       Employee.PropertyCode, _
                                                                       Employee.EmployeeNumber, _
                                                                       PayrollMonth.PayMonth, "U").ToList

                EmployeeVacations.AddRange(GetEmployeeVacationsByPayrollMonth(Employee.ClusterCode, _
                                                                              Employee.PropertyCode, _
                                                                              Employee.EmployeeNumber, _
                                                                              PayrollMonth.PayMonth, "R").ToList)


                EmployeeVacations.AddRange(GetEmployeeVacationsByPayrollMonth(Employee.ClusterCode, _
                                                                              Employee.PropertyCode, _
                                                                              Employee.EmployeeNumber, _
                                                                              PayrollMonth.PayMonth, "H").ToList)

                ' PayMonth is expected to start with the month number before the first "/"; only
                ' in month 12 are the Y and Z vacation records also removed.
                If PayrollMonth.PayMonth.Split("/"c)(0) = "12" Then
                    EmployeeVacations.AddRange(GetEmployeeVacationsByPayrollMonth(Employee.ClusterCode, _
                                                                                  Employee.PropertyCode, _
                                                                                  Employee.EmployeeNumber, _
                                                                                  PayrollMonth.PayMonth, "Y").ToList)

                    EmployeeVacations.AddRange(GetEmployeeVacationsByPayrollMonth(Employee.ClusterCode, _
                                                                                  Employee.PropertyCode, _
                                                                                  Employee.EmployeeNumber, _
                                                                                  PayrollMonth.PayMonth, "Z").ToList)

                End If



                For Each EmployeeVacation As EmployeeVacation In EmployeeVacations
                    ' Each deletion receives Commit, so with Commit True every vacation may be
                    ' saved separately before the payroll update below.
                    GetHR().DeleteEmployeeVacation(EmployeeVacation, Nothing, False, Commit)
                Next

                Dim TotalDeductions As Decimal = 0

                For Each MonthlyPayrollDeduction As MonthlyPayrollDeduction In MonthlyPayroll.MonthlyPayrollDeductions
                    MonthlyPayrollDeduction.CalculatedAmount = 0
                    MonthlyPayrollDeduction.EmployerShareAmount = 0
                    MonthlyPayrollDeduction.DeductionDays = 0
                    MonthlyPayrollDeduction.CalculatedDeductionDays = 0
                    ' The total is reset to the fixed DeductionAmount only. A null DeductionAmount
                    ' makes .Value throw, and the whole clear is then reported as a
                    ' PayrollCalculationException.
                    MonthlyPayrollDeduction.TotalAmount = MonthlyPayrollDeduction.DeductionAmount.Value
                    TotalDeductions += MonthlyPayrollDeduction.TotalAmount
                Next

                ' Zero rows are removed below, after this sum, but they add nothing, so the total
                ' stays correct.
                MonthlyPayroll.TotalDeductions = TotalDeductions

                Dim MonthlyPayrollDeductionList As New List(Of MonthlyPayrollDeduction)

                ' The deductions are copied to a list first, because removing from the entity
                ' collection while enumerating it directly would throw.
                MonthlyPayrollDeductionList = MonthlyPayroll.MonthlyPayrollDeductions.ToList

                For Each MonthlyPayrollDeduction As MonthlyPayrollDeduction In MonthlyPayrollDeductionList
                    ' A null total counts as zero here, so such rows are removed as well.
                    If MonthlyPayrollDeduction.TotalAmount.GetValueOrDefault = 0 Then
                        MonthlyPayroll.MonthlyPayrollDeductions.Remove(MonthlyPayrollDeduction)
                    End If
                Next

                Dim TotalAllowances As Decimal = 0

                For Each MonthlyPayrollAllowance As MonthlyPayrollAllowance In MonthlyPayroll.MonthlyPayrollAllowances
                    MonthlyPayrollAllowance.CalculatedAmount = 0
                    MonthlyPayrollAllowance.CalculatedAllowanceDays = 0
                    ' TotalAmount is assigned just above, so .Value on it below cannot meet a
                    ' null.
                    MonthlyPayrollAllowance.TotalAmount = MonthlyPayrollAllowance.AllowanceAmount.Value
                    MonthlyPayrollAllowance.AllowanceDays = 0
                    MonthlyPayrollAllowance.OriginalAmount = Nothing

                    TotalAllowances += MonthlyPayrollAllowance.TotalAmount

                Next
                MonthlyPayroll.TotalAllowances = TotalAllowances

                Dim MonthlyPayrollAllowanceList As New List(Of MonthlyPayrollAllowance)
                ' As with deductions, the allowances are copied before removal so the entity
                ' collection is not changed while it is being enumerated.
                MonthlyPayrollAllowanceList = MonthlyPayroll.MonthlyPayrollAllowances.ToList

                For Each MonthlyPayrollAllowance As MonthlyPayrollAllowance In MonthlyPayrollAllowanceList
                    If MonthlyPayrollAllowance.TotalAmount.Value = 0 Then
                        MonthlyPayroll.MonthlyPayrollAllowances.Remove(MonthlyPayrollAllowance)
                    End If
                Next

                UpdateMonthlyPayroll(MonthlyPayroll, Commit)

            Catch ex As Exception
                ' Only the inner exception's message is kept when one exists. The outer message
                ' and the original stack are not carried over.
                Throw New PayrollCalculationException(New AnonymousTypes.SystemLexicon("ClearEmployeePreviousCalculationData").LexiconValue, _
                                                             If(ex.InnerException Is Nothing, ex.Message, ex.InnerException.Message))
            End Try
        End Sub


        ' CreateEmployeePorpertyAllowancesView: as in the Bayan line (003_Raldano/src/Bayan/Business/PR/PR.EmployeeEntitlements.vb).
        ''' <summary>
        ''' Adds one recurring allowance line per cluster, property, employee and allowance code. A
        ''' repeated call for the same key merges into the existing line.
        ''' </summary>
        Private Sub CreateEmployeePorpertyAllowancesView(ByRef EmployeeRecurringAllowance As List(Of Extensions.Views.Payroll.Calculation.EmployeeRecurringAllowance), _
                                                         ByVal PropertyAllowance As PropertyAllowance, _
                                                         ByVal EmployeeNumber As String, _
                                                         ByVal IncludedEmployeeDependants As List(Of EmployeeDependant), _
                                                         ByVal AllowanceAmount As Decimal, _
                                                         ByVal AllowanceDays As Decimal, _
                                                         ByVal OriginalAmount As Decimal)

            Dim IncludedDependants As String = Nothing

            ' The key is cluster, property, employee and allowance code. The list is passed ByRef
            ' and changed in place.
            Dim EmployeeExistingRecurringAllownaces As Extensions.Views.Payroll.Calculation.EmployeeRecurringAllowance = EmployeeRecurringAllowance.Find(Function(Item) Item.ClusterCode = PropertyAllowance.ClusterCode And Item.PropertyCode = PropertyAllowance.PropertyCode And Item.EmployeeNumber = EmployeeNumber And Item.AllowanceCode = PropertyAllowance.AllowanceCode)
            If EmployeeExistingRecurringAllownaces Is Nothing Then

                'Saving Included Dependants as Serial No or as Child -1 Given
                IncludedDependants = If(IncludedEmployeeDependants Is Nothing, Nothing, String.Join(",", IncludedEmployeeDependants.OrderBy(Function(Item) Item.DependantNumber).Select(Function(Item) Item.DependantNumber).ToList))

                ' No dependant list gives a count of 0 and no dependants string. An empty list
                ' gives an empty string, which the update branch treats the same way.
                EmployeeRecurringAllowance.Add(New Extensions.Views.Payroll.Calculation.EmployeeRecurringAllowance With _
                                                {.ClusterCode = PropertyAllowance.ClusterCode, _
                                                 .PropertyCode = PropertyAllowance.PropertyCode, _
                                                 .EmployeeNumber = EmployeeNumber, _
                                                 .AllowanceCode = PropertyAllowance.AllowanceCode, _
                                                 .AllowanceAmount = AllowanceAmount, _
                                                 .DependantCount = If(IncludedEmployeeDependants Is Nothing, 0, IncludedEmployeeDependants.Count), _
                                                 .Daily = PropertyAllowance.Allowance.Daily, _
                                                 .IncludedDependants = IncludedDependants, _
                                                 .IsSchoolingAllowance = Not String.IsNullOrEmpty(PropertyAllowance.SchoolTypeCode), _
                                                 .StartDate = PropertyAllowance.StartDate, _
                                                 .AllowanceDays = AllowanceDays, _
                                                 .OriginalAmount = OriginalAmount})

            Else
                'update employee recurring allowance amount ,days and dependants
                Dim ExistingIncludedDependants As List(Of String) = New List(Of String)
                ' An empty or missing stored value starts with no existing dependants. Splitting
                ' an empty string would give one empty entry that Integer.Parse rejects below.
                If Not String.IsNullOrEmpty(EmployeeExistingRecurringAllownaces.IncludedDependants) Then
                    ExistingIncludedDependants = EmployeeExistingRecurringAllownaces.IncludedDependants.Split(","c).ToList
                End If

                ' Serials are turned into strings so they can be compared with the stored
                ' comma-separated values.
                Dim IncludedDependantsTemp As List(Of String) = If(IncludedEmployeeDependants Is Nothing, New List(Of String), IncludedEmployeeDependants.Select(Function(Item) Item.DependantNumber.ToString).ToList)

                ' Union drops duplicate serials, so each dependant is counted once. Integer.Parse
                ' throws if any stored or new entry is not a whole number. Sorting is numeric, so
                ' "10" follows "9". Example: existing "1,2" plus new 2,3 gives "1,2,3".
                Dim IncludedDependantsNewSerialNumbers As List(Of String) = ExistingIncludedDependants.Union(IncludedDependantsTemp).OrderBy(Function(Item) Integer.Parse(Item)).ToList
                IncludedDependants = String.Join(",", IncludedDependantsNewSerialNumbers)

                With EmployeeExistingRecurringAllownaces
                    ' Amounts and days add up across calls for the same allowance. DependantCount
                    ' is replaced by the merged distinct count, not summed.
                    .AllowanceAmount = .AllowanceAmount + AllowanceAmount
                    .DependantCount = IncludedDependantsNewSerialNumbers.Count
                    .AllowanceDays = .AllowanceDays + AllowanceDays
                    .OriginalAmount = .OriginalAmount + OriginalAmount
                    .IncludedDependants = IncludedDependants
                End With
            End If

        End Sub


        ' CreateExternalInterfaceFiles: as in the Bayan line (003_Raldano/src/Bayan/Business/PR/PR.BankTransferFiles.vb).
        ''' <summary>
        ''' Creates one transfer file per currency row, and uploads it each time when an FTP site is
        ''' set.
        ''' </summary>
        Private Sub CreateExternalInterfaceFiles(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal PayMonth As String, ByVal ExternalInterface As ExternalInterface, ByVal Currencies As DataRowCollection, ByVal UseMultiCurrency As Boolean, ByVal ReferenceNumber As String, ByVal BanksString As String, ByVal BankBranchCode As String, ByVal FolderPath As String)
            Dim CurrencyCode As String
            Dim FilePath As String
            For i = 0 To Currencies.Count - 1
                Dim fileName As String = ""
                If UseMultiCurrency Then
                    ' Without a backslash, LastIndexOf gives -1, so FilePrev is empty and the
                    ' whole path is treated as the file name.
                    Dim FilePrev As String = ExternalInterface.FilePath.Substring(0, ExternalInterface.FilePath.LastIndexOf("\") + 1)
                    fileName = ExternalInterface.FilePath.Substring(ExternalInterface.FilePath.LastIndexOf("\") + 1)
                    Dim fileSplitted As String() = fileName.Split("."c)
                    If (fileSplitted.Length > 1) Then
                        ' The currency code goes before the extension, so "out\pay.txt" with USD
                        ' becomes "out\payUSD.txt". Only the text before the first dot and the
                        ' part after it are kept: "pay.a.txt" becomes "payUSD.a".
                        fileName = FilePrev + fileSplitted(0) & Currencies(i)("CurrencyCode") & "." & fileSplitted(1)
                    Else
                        ' A name with no dot gets ".txt".
                        fileName = FilePrev + fileSplitted(0) & Currencies(i)("CurrencyCode") & ".txt"
                    End If
                    FilePath = fileName
                Else
                    FilePath = ExternalInterface.FilePath
                End If
                fileName = FilePath.Substring(FilePath.LastIndexOf("\") + 1)
                ' FolderPath is joined by plain concatenation, with no separator added.
                FilePath = FolderPath + FilePath
                CurrencyCode = Currencies(i)("CurrencyCode")
                GetST.CreateBankExternalInterfaceFile(ClusterCode, PropertyCode, ExternalInterface.InterfaceCode, FilePath, PayMonth, CurrencyCode, BanksString, BankBranchCode, ReferenceNumber)

                ' In VB a Nothing string compares equal to "", so a missing FTPSite also skips the
                ' upload.
                If ExternalInterface.FTPSite <> "" Then
                    UploadFileFTP(ExternalInterface.FTPSite + "/" + fileName, ExternalInterface.UserName, ExternalInterface.UserPassword, FilePath)
                End If
            Next
        End Sub


        ' CreateLaborSheetView, CreateOvertimeSheetView, CreateSalaryAdvanceSheet: the sheet views of
        ' the labor, overtime and salary advance sheets, written for Daltedex's sheet rows (the Bayan
        ' line's read other columns).
        ''' <summary>
        ''' The labor sheet rows of the given lines: the employee's names and the stored hours and
        ''' rates (XHRate is the extra-hour rate); RegularPay and TotalPay are the view's own sums.
        ''' </summary>
        Private Function CreateLaborSheetView(LaborSheetQry As IQueryable(Of MonthlyPayrollLaborSheet)) As List(Of Views.Payroll.Sheets.Labor)
            Return (From L In LaborSheetQry.AsEnumerable
                    Let Employee = L.MonthlyPayroll.Employee
                    Select New Views.Payroll.Sheets.Labor With {
                        .ClusterCode = L.ClusterCode, .PropertyCode = L.PropertyCode, .PayMonth = L.PayMonth, .EmployeeNumber = L.EmployeeNumber,
                        .EmployeeShortName = Employee.EmployeeShortName, .EmployeeStandardName = Employee.EmployeeStandardName,
                        .EmployeeFullName = Employee.EmployeeFullName, .EmployeeShortNameAlternate = Employee.EmployeeShortNameAlternate,
                        .EmployeeStandardNameAlternate = Employee.EmployeeStandardNameAlternate, .EmployeeFullNameAlternate = Employee.EmployeeFullNameAlternate,
                        .UnitID = L.MonthlyPayroll.UnitID.GetValueOrDefault, .BasicSalary = L.MonthlyPayroll.BasicSalary.GetValueOrDefault,
                        .EmployeeStateCode = Employee.EmployeeStateCode,
                        .HourlyRate = L.HourlyRate.GetValueOrDefault, .RegularHours = L.RegularHours.GetValueOrDefault, .OffHours = L.OffHours,
                        .ExtraHourRate = L.XHRate.GetValueOrDefault, .ExtraHours = L.ExtraHours.GetValueOrDefault, .ExtraPay = L.ExtraPay.GetValueOrDefault}).ToList
        End Function

        ''' <summary>
        ''' The overtime sheet rows of the given overtime lines, one per line.
        ''' </summary>
        Private Function CreateOvertimeSheetView(ByVal OvertimeQry As IQueryable(Of Overtime)) As List(Of Views.Payroll.Sheets.Overtime)
            Return (From O In OvertimeQry.AsEnumerable
                    Let Employee = O.Employee
                    Select New Views.Payroll.Sheets.Overtime With {
                        .ClusterCode = O.ClusterCode, .PropertyCode = O.PropertyCode, .PayMonth = O.PayMonth, .EmployeeNumber = O.EmployeeNumber,
                        .EmployeeShortName = Employee.EmployeeShortName, .EmployeeStandardName = Employee.EmployeeStandardName,
                        .EmployeeFullName = Employee.EmployeeFullName, .EmployeeShortNameAlternate = Employee.EmployeeShortNameAlternate,
                        .EmployeeStandardNameAlternate = Employee.EmployeeStandardNameAlternate, .EmployeeFullNameAlternate = Employee.EmployeeFullNameAlternate,
                        .EmployeeStateCode = Employee.EmployeeStateCode,
                        .OTDate = O.OTDate, .DocumentNumber = O.DocumentNumber, .Accrued = O.Accrued, .OTTypeCode = O.OTTypeCode,
                        .OTRate = O.OTRate.GetValueOrDefault, .OTHours = O.OTHours, .OTDays = O.OTDays.GetValueOrDefault, .OTSalary = O.OTSalary.GetValueOrDefault,
                        .PayRate = O.PayRate, .AddedByTK = O.AddedByTK, .CompensationMethodID = O.CompansationMethodID}).ToList
        End Function

        ''' <summary>
        ''' The salary advance sheet rows of the given advances, by employee number: the month's
        ''' basic salary, the most the workflow setup allows (AdvanceMaximumPercent of it; all of it
        ''' when unset) and what is left of it after the advance.
        ''' </summary>
        Private Function CreateSalaryAdvanceSheet(ClusterCode As String, PropertyCode As String, MonthlyPayrollAdvanceQry As IQueryable(Of MonthlyPayrollAdvance)) As List(Of Views.Payroll.Sheets.Advance)
            Dim WorkflowSetup As WFSetup = DataContext.Set(Of WFSetup)().Where(Function(S) S.ClusterCode = ClusterCode AndAlso S.PropertyCode = PropertyCode).FirstOrDefault
            Dim MaximumPercent As Decimal = If(WorkflowSetup Is Nothing, Nothing, WorkflowSetup.AdvanceMaximumPercent).GetValueOrDefault(100D)
            Return (From A In MonthlyPayrollAdvanceQry.AsEnumerable
                    Let Payroll = A.MonthlyPayroll
                    Let Employee = Payroll.Employee
                    Let BasicSalary = Payroll.BasicSalary.GetValueOrDefault
                    Order By A.EmployeeNumber
                    Select New Views.Payroll.Sheets.Advance With {
                        .ClusterCode = A.ClusterCode, .PropertyCode = A.PropertyCode, .PayMonth = A.PayMonth, .EmployeeNumber = A.EmployeeNumber,
                        .EmployeeShortName = Employee.EmployeeShortName, .EmployeeStandardName = Employee.EmployeeStandardName,
                        .EmployeeFullName = Employee.EmployeeFullName, .EmployeeShortNameAlternate = Employee.EmployeeShortNameAlternate,
                        .EmployeeStandardNameAlternate = Employee.EmployeeStandardNameAlternate, .EmployeeFullNameAlternate = Employee.EmployeeFullNameAlternate,
                        .UnitID = Payroll.UnitID.GetValueOrDefault, .BasicSalary = BasicSalary, .EmployeeStateCode = Employee.EmployeeStateCode,
                        .SuspendSalary = Payroll.SuspendSalary.GetValueOrDefault,
                        .DocumentNumber = A.DocumentNumber, .AdvanceAmount = A.AdvanceAmount.GetValueOrDefault,
                        .AllowedAmount = BasicSalary * MaximumPercent / 100D,
                        .RemainingSalary = BasicSalary - A.AdvanceAmount.GetValueOrDefault}).ToList
        End Function
        ' DeleteNonRecurringAllowance: as in the Bayan line (003_Raldano/src/Bayan/Business/PR/PR.MonthlyPayrollAllowances.vb).
        Private Sub DeleteNonRecurringAllowance(ClusterCode As String, PropertyCode As String, PayMonth As String, ForMonth As String, EmployeeNumber As String, AllowanceCode As String, Commit As Boolean)
            Dim MonthlyAllowanceEntity As MonthlyPayrollAllowance = GetMonthlyPayrollAllowance(ClusterCode, PropertyCode, PayMonth, ForMonth, AllowanceCode, EmployeeNumber)

            ' A missing row is ignored, so deleting twice does not fail.
            If MonthlyAllowanceEntity Is Nothing Then Exit Sub
            ValidateDeleteMonthlyPayrollAllowance(MonthlyAllowanceEntity)
            Dim AllowancePrst As New MonthlyPayrollAllowancePrst(DataContext)
            ' Delete receives Commit directly, so it is written immediately when Commit is true.
            AllowancePrst.Delete(MonthlyAllowanceEntity, Commit)
        End Sub


        ' DeleteOvertimeEmployeeVacations: as in the Bayan line (003_Raldano/src/Bayan/Business/PR/PR.Overtime.vb).
        Private Sub DeleteOvertimeEmployeeVacations(ByVal Employee As Employee, ByVal StartDate As Date, ByVal Commit As Boolean)

            Dim AttendanceSetupEntity = GetST().GetAttendanceSetup(Employee.ClusterCode, Employee.PropertyCode)
            ' The matching vacations are copied to a list first, so the loop does not enumerate
            ' Employee.EmployeeVacations directly while entries are deleted. Only the vacation dated
            ' StartDate, the last day of the pay month being rebuilt, is taken; earlier months' stay.
            Dim AccruedMultipleTypes = (From T As EmployeeVacation In Employee.EmployeeVacations _
                                                     Where T.VacationTypeCode = AttendanceSetupEntity.AccruedMultipleVacationTypeCode AndAlso T.StartDate = StartDate).ToList

            For Each EmployeeVacation As EmployeeVacation In AccruedMultipleTypes
                GetHR().DeleteEmployeeVacation(EmployeeVacation, Nothing, False, Commit)
            Next
        End Sub


        ' GetActualExemptionAmount: as in the Bayan line (003_Raldano/src/Bayan/Business/PR/PR.IncomeTax.vb).
        Private Function GetActualExemptionAmount(ByVal ExemptionAmount As Decimal, ByVal IncomeTaxSetup As Daltedex.Entities.IncomeTaxSetup)

            Dim ActualExemptionAmount As Decimal

            ' In incremental mode the full yearly exemption is kept, matching the yearly tax
            ' computed by slices. Otherwise a yearly 1200 becomes a monthly 100.
            Dim MonthsInYear = If(IncomeTaxSetup.UseIncrementalCalculation, 1, 12)

            ActualExemptionAmount = ExemptionAmount / MonthsInYear

            Return ActualExemptionAmount

        End Function


        ' GetActualExemptionAmountByPaidDays: as in the Bayan line (003_Raldano/src/Bayan/Business/PR/PR.IncomeTax.vb).
        Private Function GetActualExemptionAmountByPaidDays(ByVal PayrollMonth As Daltedex.Entities.PayrollMonth, _
                                                            ByVal EmployeeMonthlyPayroll As Daltedex.Entities.MonthlyPayroll, _
                                                            ByVal MainSetup As Daltedex.Entities.MainSetup, _
                                                            ByVal IncomeTaxSetup As Daltedex.Entities.IncomeTaxSetup, _
                                                            ByVal ExemptionAmount As Decimal, _
                                                            ByVal DeductionDays As Decimal)
            Dim ActualExemptionAmount = GetActualExemptionAmount(ExemptionAmount, IncomeTaxSetup)
            ' Proration by paid days runs on the already converted amount. Swapping the order
            ' would prorate a yearly figure in monthly mode.
            If IncomeTaxSetup.ExemptionsBasedOnPaidDays Then
                ActualExemptionAmount = GetST.GetCalculatedAmount(CType(MainSetup.PayrollCalculationModeID, PayrollCalculationModes), _
                                                                  DeductionDays, _
                                                                  ActualExemptionAmount, _
                                                                  PayrollMonth.MonthCalendarDays, _
                                                                  EmployeeMonthlyPayroll.MonthPayrollDays.GetValueOrDefault(), _
                                                                  False, _
                                                                  0)
            End If
            Return ActualExemptionAmount
        End Function


        ' GetAllInterfacesForBankExporting: as in the Bayan line (003_Raldano/src/Bayan/Business/PR/PR.BankTransferFiles.vb).
        ''' <summary>
        ''' Only interfaces linked to at least one bank or bank branch take part in exporting.
        ''' </summary>
        Private Function GetAllInterfacesForBankExporting(ByVal ClusterCode As String, ByVal PropertyCode As String) As IQueryable(Of ExternalInterface)
            Dim ExternalInterfacePrst As New ExternalInterfacePrst(DataContext)
            Return (From EI In GetExternalInterfaces(ClusterCode, PropertyCode) Where EI.Banks.Count <> 0 OrElse EI.BankBranches.Count <> 0)
        End Function


        ' GetAverageAllowanceAmount: as in the Bayan line (003_Raldano/src/Bayan/Business/PR/PR.SocialSecurityShares.vb).
        Private Function GetAverageAllowanceAmount(ByVal Employee As Employee, ByVal AllowanceCode As String, ByVal Year As Integer) As Decimal

            Dim AverageAllowanceAmount As Decimal
            Dim EmployeeMonthsCount As Integer
            Dim TotalAmount As Decimal
            Dim MonthlyPayrollAllowances = GetMonthlyPayrollAllowances(Employee.ClusterCode, Employee.PropertyCode)

            ' Sum over nullable amounts is Nothing when no rows match, so GetValueOrDefault turns
            ' that into 0.
            TotalAmount = (From Allowance In MonthlyPayrollAllowances
                           Where Allowance.EmployeeNumber = Employee.EmployeeNumber _
                           AndAlso Allowance.AllowanceCode = AllowanceCode _
                           AndAlso Allowance.PayrollMonth.FirstDate.Year = Year
                           Select AllowanceTotalAmount = Allowance.TotalAmount).Sum.GetValueOrDefault

            EmployeeMonthsCount = GetEmployeeMonthsCountByYear(Employee, Year)

            ' No paid months in the year returns 0 instead of dividing by zero. For example, 1200
            ' over 10 months gives 120.
            AverageAllowanceAmount = If(EmployeeMonthsCount > 0, TotalAmount / EmployeeMonthsCount, 0)

            Return AverageAllowanceAmount

        End Function


        ' GetBOEmployeesRule: as in the Bayan line (003_Raldano/src/Bayan/Business/PR/PR.BOEmployeesRule.vb).
    ''' <summary>
    ''' Builds the accounting mapping entries for each monthly payroll line. In Allowance mode, each
    ''' payroll gets exactly one entry. The other modes add one entry per allowance, deduction or
    ''' vacation row the employee has; an employee with no such rows adds nothing. Rows that match
    ''' no rule are still added, with RuleNumber set to Nothing and no accounts, so the result lists
    ''' every payroll line, mapped or not.
    ''' </summary>
    Private Function GetBOEmployeesRule(MonthlyPayrolls As List(Of MonthlyPayroll), Rules As IQueryable(Of BOMappingRule), UnitCollections As IQueryable(Of SystemCollection), OccupationCollections As IQueryable(Of SystemCollection), GradeCollections As IQueryable(Of SystemCollection), EmployeeTypeCollections As IQueryable(Of SystemCollection), EmployeeCollections As IQueryable(Of SystemCollection), AllowanceCollections As IQueryable(Of SystemCollection), VacationTypeCollections As IQueryable(Of SystemCollection), DeductionCollections As IQueryable(Of SystemCollection), MonthlyPayrollDeductions As IQueryable(Of MonthlyPayrollDeduction), MonthlyPayrollAllowances As IQueryable(Of MonthlyPayrollAllowance), MonthlyPayrollVacations As IQueryable(Of MonthlyPayrollVacation), MappingMode As Constants.BOVoucherMappingModes, Optional ByVal IsAccrualVacation As Boolean = False) As List(Of BOVoucherEmployeeMappingRule)
        Dim EmployeeMonthlyPayrollsRules As New List(Of BOVoucherEmployeeMappingRule)
        Dim EmployeeMappingRule As BOVoucherEmployeeMappingRule
        For Each MonthlyPayroll In MonthlyPayrolls
            ' Parent admin units are collected so that a rule set on a higher unit also applies to
            ' employees in units beneath it.
            Dim Units As IQueryable(Of Integer) = GetST().GetParentAdminUnits(MonthlyPayroll.AdminUnit).[Select](Function(U) U.UnitID)
            ' A rule must pass all five dimensions: unit, occupation, grade, employee type and
            ' employee. In each one, a rule with neither a code nor a collection matches everyone.
            ' A code must equal the employee's value, and a collection must contain it. This stays
            ' a deferred query, so each FirstOrDefault below runs it again with its extra filters.
            ' Nothing orders the matches, so when several rules fit, the rule returned depends on
            ' the query provider.
            Dim EmployeeRule = Rules.Where(Function(R) (Not R.UnitID.HasValue AndAlso Not R.UnitCollectionID.HasValue _
                    OrElse R.UnitID.HasValue AndAlso (R.UnitID = MonthlyPayroll.UnitID OrElse Units.Any(Function(x) x = R.UnitID)) _
                    OrElse R.UnitCollectionID.HasValue AndAlso UnitCollections.Where(Function(x) x.CollectionID = R.UnitCollectionID).FirstOrDefault().SystemCollectionAdminUnits.Any(Function(x) x.UnitID = MonthlyPayroll.UnitID OrElse Units.Any(Function(y) y = x.UnitID))) _
                AndAlso (String.IsNullOrEmpty(R.OccupationCode) AndAlso Not R.OccupationCollectionID.HasValue _
                    OrElse Not String.IsNullOrEmpty(R.OccupationCode) AndAlso R.OccupationCode = MonthlyPayroll.OccupationCode _
                    OrElse R.OccupationCollectionID.HasValue AndAlso OccupationCollections.Where(Function(x) x.CollectionID = R.OccupationCollectionID).FirstOrDefault().SystemCollectionOccupations.Any(Function(x) x.OccupationCode = MonthlyPayroll.OccupationCode)) _
                AndAlso (String.IsNullOrEmpty(R.GradeCode) AndAlso Not R.GradeCollectionID.HasValue _
                    OrElse Not String.IsNullOrEmpty(R.GradeCode) AndAlso R.GradeCode = MonthlyPayroll.GradeCode _
                    OrElse R.GradeCollectionID.HasValue AndAlso GradeCollections.Where(Function(x) x.CollectionID = R.GradeCollectionID).FirstOrDefault().SystemCollectionGrades.Any(Function(x) x.GradeCode = MonthlyPayroll.GradeCode)) _
                AndAlso (String.IsNullOrEmpty(R.EmployeeTypeCode) AndAlso Not R.EmployeeTypeCollectionID.HasValue _
                    OrElse Not String.IsNullOrEmpty(R.EmployeeTypeCode) AndAlso R.EmployeeTypeCode = MonthlyPayroll.EmployeeTypeCode _
                    OrElse R.EmployeeTypeCollectionID.HasValue AndAlso EmployeeTypeCollections.Where(Function(x) x.CollectionID = R.EmployeeTypeCollectionID).FirstOrDefault().SystemCollectionEmployeeTypes.Any(Function(x) x.EmployeeTypeCode = MonthlyPayroll.EmployeeTypeCode)) _
                AndAlso (String.IsNullOrEmpty(R.EmployeeNumber) AndAlso Not R.EmployeeCollectionID.HasValue _
                    OrElse Not String.IsNullOrEmpty(R.EmployeeNumber) AndAlso R.EmployeeNumber = MonthlyPayroll.EmployeeNumber _
                    OrElse R.EmployeeCollectionID.HasValue AndAlso EmployeeCollections.Where(Function(x) x.CollectionID = R.EmployeeCollectionID).FirstOrDefault().SystemCollectionEmployees.Any(Function(x) x.EmployeeNumber = MonthlyPayroll.EmployeeNumber))).Select(Function(R) R)
            Select Case MappingMode
                Case BOVoucherMappingModes.Allowance
                    ' Credit and debit are picked independently, so they can come from two
                    ' different rules. For example, rule A holds only a credit account and rule B
                    ' only a debit account; the entry then gets A's credit and B's debit.
                    Dim CRRule As BOMappingRule = EmployeeRule.Where(Function(R) Not String.IsNullOrEmpty(R.CRAccountNumber)).Select(Function(R) R).FirstOrDefault()
                    Dim DBRule As BOMappingRule = EmployeeRule.Where(Function(R) Not String.IsNullOrEmpty(R.DBAccountNumber)).Select(Function(R) R).FirstOrDefault()
                    If CRRule IsNot Nothing OrElse DBRule IsNot Nothing Then
                        EmployeeMappingRule = New BOVoucherEmployeeMappingRule
                        ' The entry points to the first payroll with this employee number, so
                        ' duplicate employee numbers in MonthlyPayrolls resolve to the first one.
                        EmployeeMappingRule.MonthlyPayroll = MonthlyPayrolls.Where(Function(R) R.EmployeeNumber = MonthlyPayroll.EmployeeNumber).FirstOrDefault()
                        EmployeeMappingRule.DBAccountNumber = DBRule?.DBAccountNumber
                        EmployeeMappingRule.DBTValues = DBRule?.DBTValues
                        EmployeeMappingRule.CRAccountNumber = CRRule?.CRAccountNumber
                        EmployeeMappingRule.CRTvalues = CRRule?.CRTvalues
                    Else
                        ' The employee still gets an entry when no rule carries either account, so
                        ' callers can find payrolls without a mapping.
                        EmployeeMappingRule = New BOVoucherEmployeeMappingRule
                        EmployeeMappingRule.MonthlyPayroll = MonthlyPayrolls.Where(Function(R) R.EmployeeNumber = MonthlyPayroll.EmployeeNumber).FirstOrDefault()
                        EmployeeMappingRule.RuleNumber = Nothing
                    End If
                    EmployeeMonthlyPayrollsRules.Add(EmployeeMappingRule)
                Case BOVoucherMappingModes.Deduction
                    ' Every deduction row of the employee produces exactly one entry, matched or
                    ' not.
                    Dim MonthlyPayrollDeductionsQuery = From x In MonthlyPayrollDeductions _
                                                            Where x.EmployeeNumber = MonthlyPayroll.EmployeeNumber _
                                                            Select x
                    For Each MonthlyPayrollDeduction In MonthlyPayrollDeductionsQuery
                        Dim DeductionRule As BOMappingRule
                        Dim DeductionsQuery = From R In EmployeeRule _
                                              Where String.IsNullOrEmpty(R.DeductionCode) AndAlso Not R.DeductionCollectionID.HasValue _
                                                  OrElse Not String.IsNullOrEmpty(R.DeductionCode) AndAlso R.DeductionCode = MonthlyPayrollDeduction.DeductionCode _
                                                  OrElse R.DeductionCollectionID.HasValue AndAlso DeductionCollections.Where(Function(x) x.CollectionID = R.DeductionCollectionID).FirstOrDefault().SystemCollectionDeductions.Any(Function(x) x.DeductionCode = MonthlyPayrollDeduction.DeductionCode) _
                                              Select R
                        ' Both the employee accounts and the employer accounts are taken from this
                        ' single rule.
                        DeductionRule = DeductionsQuery.FirstOrDefault()
                        If DeductionRule IsNot Nothing Then
                            EmployeeMappingRule = New BOVoucherEmployeeMappingRule
                            EmployeeMappingRule.MonthlyPayroll = MonthlyPayrolls.Where(Function(R) R.EmployeeNumber = MonthlyPayrollDeduction.EmployeeNumber).FirstOrDefault()
                            EmployeeMappingRule.RuleNumber = DeductionRule.RuleNumber
                            EmployeeMappingRule.DeductionCode = MonthlyPayrollDeduction.DeductionCode
                            EmployeeMappingRule.CRAccountNumber = DeductionRule.CRAccountNumber
                            EmployeeMappingRule.CRTvalues = DeductionRule.CRTvalues
                            EmployeeMappingRule.DBAccountNumber = DeductionRule.DBAccountNumber
                            EmployeeMappingRule.DBTValues = DeductionRule.DBTValues
                            EmployeeMappingRule.EmployerCRAccountNumber = DeductionRule.EmployerCRAccountNumber
                            EmployeeMappingRule.EmployerCRTvalues = DeductionRule.EmployerCRTvalues
                            EmployeeMappingRule.EmployerDBAccountNumber = DeductionRule.EmployerDBAccountNumber
                            EmployeeMappingRule.EmployerDBTvalues = DeductionRule.EmployerDBTvalues
                        Else
                            EmployeeMappingRule = New BOVoucherEmployeeMappingRule
                            EmployeeMappingRule.MonthlyPayroll = MonthlyPayrolls.Where(Function(R) R.EmployeeNumber = MonthlyPayrollDeduction.EmployeeNumber).FirstOrDefault()
                            EmployeeMappingRule.RuleNumber = Nothing
                            EmployeeMappingRule.DeductionCode = MonthlyPayrollDeduction.DeductionCode
                        End If
                        EmployeeMonthlyPayrollsRules.Add(EmployeeMappingRule)
                    Next
                Case BOVoucherMappingModes.VacationType
                    Dim MonthlyPayrollVacationsQuery = From x In MonthlyPayrollVacations _
                                                            Where x.EmployeeNumber = MonthlyPayroll.EmployeeNumber _
                                                            Select x
                    ' Each vacation row gets its credit from an actual-vacation rule and its debit
                    ' from an accrual rule, and the two may be different rules.
                    For Each MonthlyPayrollVacation In MonthlyPayrollVacationsQuery
                        ' The actual rule must carry a credit account and match the vacation type:
                        ' wildcard, explicit code or collection.
                        Dim ActualVacationRuleQuery = From R In EmployeeRule _
                                              Where Not String.IsNullOrEmpty(R.CRAccountNumber) _
                                                  AndAlso (String.IsNullOrEmpty(R.VacationTypeCode) AndAlso Not R.VacationTypeCollectionID.HasValue _
                                                      OrElse Not String.IsNullOrEmpty(R.VacationTypeCode) AndAlso MonthlyPayrollVacation.VacationTypeCode = R.VacationTypeCode _
                                                      OrElse R.VacationTypeCollectionID.HasValue AndAlso VacationTypeCollections.Where(Function(x) x.CollectionID = R.VacationTypeCollectionID).FirstOrDefault().SystemCollectionVacationTypes.Any(Function(x) MonthlyPayrollVacation.VacationTypeCode = x.VacationTypeCode)) _
                                              Select R
                        Dim ActualVacationRule As BOMappingRule = ActualVacationRuleQuery.FirstOrDefault()
                        ' The accrual rule must carry a debit account. When IsAccrualVacation is
                        ' True, it must also carry a credit account, although only its debit is
                        ' copied below.
                        Dim AccrualVacationRuleQuery = From R In EmployeeRule _
                                              Where Not String.IsNullOrEmpty(R.DBAccountNumber) _
                                                  AndAlso (IsAccrualVacation AndAlso Not String.IsNullOrEmpty(R.CRAccountNumber) OrElse IsAccrualVacation = False) _
                                                  AndAlso (String.IsNullOrEmpty(R.VacationTypeCode) AndAlso Not R.VacationTypeCollectionID.HasValue _
                                                      OrElse Not String.IsNullOrEmpty(R.VacationTypeCode) AndAlso MonthlyPayrollVacation.VacationTypeCode = R.VacationTypeCode _
                                                      OrElse R.VacationTypeCollectionID.HasValue AndAlso VacationTypeCollections.Where(Function(x) x.CollectionID = R.VacationTypeCollectionID).FirstOrDefault().SystemCollectionVacationTypes.Any(Function(x) MonthlyPayrollVacation.VacationTypeCode = x.VacationTypeCode)) _
                                              Select R
                        Dim AccrualVacationRule As BOMappingRule = AccrualVacationRuleQuery.FirstOrDefault()
                        ' Either rule alone is enough to produce a mapped entry; the side with no
                        ' rule stays Nothing.
                        If ActualVacationRule IsNot Nothing OrElse AccrualVacationRule IsNot Nothing Then
                            EmployeeMappingRule = New BOVoucherEmployeeMappingRule
                            EmployeeMappingRule.MonthlyPayroll = MonthlyPayrolls.Where(Function(R) R.EmployeeNumber = MonthlyPayrollVacation.EmployeeNumber).FirstOrDefault()
                            EmployeeMappingRule.VacationTypeCode = MonthlyPayrollVacation.VacationTypeCode
                            EmployeeMappingRule.CRAccountNumber = ActualVacationRule?.CRAccountNumber
                            EmployeeMappingRule.CRTvalues = ActualVacationRule?.CRTvalues
                            EmployeeMappingRule.DBAccountNumber = AccrualVacationRule?.DBAccountNumber
                            EmployeeMappingRule.DBTValues = AccrualVacationRule?.DBTValues
                        Else
                            ' A vacation row with no rule for either side is kept with only its
                            ' vacation type code.
                            EmployeeMappingRule = New BOVoucherEmployeeMappingRule
                            EmployeeMappingRule.MonthlyPayroll = MonthlyPayrolls.Where(Function(R) R.EmployeeNumber = MonthlyPayrollVacation.EmployeeNumber).FirstOrDefault()
                            EmployeeMappingRule.RuleNumber = Nothing
                            EmployeeMappingRule.VacationTypeCode = MonthlyPayrollVacation.VacationTypeCode
                        End If
                        EmployeeMonthlyPayrollsRules.Add(EmployeeMappingRule)
                    Next
                Case BOVoucherMappingModes.DeductionEmployerShare
                    ' Employer mode reads the same deduction rows as Deduction mode but fills only
                    ' the employer accounts.
                    Dim MonthlyPayrollDeductionsQuery = From x In MonthlyPayrollDeductions _
                                                            Where x.EmployeeNumber = MonthlyPayroll.EmployeeNumber _
                                                            Select x
                    For Each MonthlyPayrollDeduction In MonthlyPayrollDeductionsQuery
                        ' The employer debit rule must carry an employer debit account and match
                        ' the deduction through wildcard, code or collection.
                        Dim EmployerDBRuleQuery = From R In EmployeeRule _
                                              Where Not String.IsNullOrEmpty(R.EmployerDBAccountNumber) _
                                                  AndAlso (String.IsNullOrEmpty(R.DeductionCode) AndAlso Not R.DeductionCollectionID.HasValue _
                                                      OrElse Not String.IsNullOrEmpty(R.DeductionCode) AndAlso R.DeductionCode = MonthlyPayrollDeduction.DeductionCode _
                                                      OrElse R.DeductionCollectionID.HasValue AndAlso DeductionCollections.Where(Function(x) x.CollectionID = R.DeductionCollectionID).FirstOrDefault().SystemCollectionDeductions.Any(Function(x) x.DeductionCode = MonthlyPayrollDeduction.DeductionCode)) _
                                              Select R
                        Dim EmployerDBRule As BOMappingRule = EmployerDBRuleQuery.FirstOrDefault()
                        ' The employer credit rule is chosen separately, so credit and debit can
                        ' come from different rules.
                        Dim EmployerCRRuleQuery = From R In EmployeeRule _
                                              Where Not String.IsNullOrEmpty(R.EmployerCRAccountNumber) _
                                                  AndAlso (String.IsNullOrEmpty(R.DeductionCode) AndAlso Not R.DeductionCollectionID.HasValue _
                                                      OrElse Not String.IsNullOrEmpty(R.DeductionCode) AndAlso R.DeductionCode = MonthlyPayrollDeduction.DeductionCode _
                                                      OrElse R.DeductionCollectionID.HasValue AndAlso DeductionCollections.Where(Function(x) x.CollectionID = R.DeductionCollectionID).FirstOrDefault().SystemCollectionDeductions.Any(Function(x) x.DeductionCode = MonthlyPayrollDeduction.DeductionCode)) _
                                              Select R
                        Dim EmployerCRRule As BOMappingRule = EmployerCRRuleQuery.FirstOrDefault()
                        ' Either employer side alone is enough to produce a mapped entry; the
                        ' missing side stays Nothing.
                        If EmployerCRRule IsNot Nothing OrElse EmployerDBRule IsNot Nothing Then
                            EmployeeMappingRule = New BOVoucherEmployeeMappingRule
                            EmployeeMappingRule.MonthlyPayroll = MonthlyPayrolls.Where(Function(R) R.EmployeeNumber = MonthlyPayrollDeduction.EmployeeNumber).FirstOrDefault()
                            EmployeeMappingRule.DeductionCode = MonthlyPayrollDeduction.DeductionCode
                            EmployeeMappingRule.EmployerCRAccountNumber = EmployerCRRule?.EmployerCRAccountNumber
                            EmployeeMappingRule.EmployerCRTvalues = EmployerCRRule?.EmployerCRTvalues
                            EmployeeMappingRule.EmployerDBAccountNumber = EmployerDBRule?.EmployerDBAccountNumber
                            EmployeeMappingRule.EmployerDBTvalues = EmployerDBRule?.EmployerDBTvalues
                        Else
                            EmployeeMappingRule = New BOVoucherEmployeeMappingRule
                            EmployeeMappingRule.MonthlyPayroll = MonthlyPayrolls.Where(Function(R) R.EmployeeNumber = MonthlyPayrollDeduction.EmployeeNumber).FirstOrDefault()
                            EmployeeMappingRule.RuleNumber = Nothing
                            EmployeeMappingRule.DeductionCode = MonthlyPayrollDeduction.DeductionCode
                        End If
                        EmployeeMonthlyPayrollsRules.Add(EmployeeMappingRule)
                    Next

            End Select
        Next
        ' Entries follow the order of MonthlyPayrolls, then the order of each employee's detail
        ' rows.
        Return EmployeeMonthlyPayrollsRules
    End Function


        ' GetBankExportCurrencies: as in the Bayan line (003_Raldano/src/Bayan/Business/PR/PR.BankTransferFiles.vb).
        Private Function GetBankExportCurrencies(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal PayMonth As String, ByVal BankCode As String, ByVal BankBranchCode As String, ByVal InterfaceCode As String, ByVal SQLConnection As SqlClient.SqlConnection) As DataRowCollection
            Dim thesqlcommand As SqlCommand = New SqlCommand
            ' A branch code takes precedence over a bank code. With neither, every currency paid
            ' through the interface is returned. The inner join on MonthlyPayroll leaves out
            ' transfers with no payroll row for that month.
            If Not NTN(BankBranchCode) Is Nothing Then
                With thesqlcommand
                    .CommandText = "SELECT DISTINCT MP.CurrencyCode"
                    .CommandText += " FROM         MonthlyPayrollBankTransfers AS MB LEFT OUTER JOIN"
                    .CommandText += " BankBranches AS B ON  MB.BankBranchCode = B.BankBranchCode LEFT OUTER JOIN"
                    .CommandText += " Banks AS x ON B.BankCode = x.BankCode left join"
                    .CommandText += " Employees AS E ON MB.PropertyCode = E.PropertyCode AND MB.EmployeeNumber = E.EmployeeNumber INNER JOIN"
                    .CommandText += " MonthlyPayroll AS MP ON MB.PropertyCode = MP.PropertyCode AND MB.EmployeeNumber = MP.EmployeeNumber AND MB.PayMonth = MP.PayMonth"
                    ' ISNULL lets a branch's InterfaceCode override its bank's.
                    .CommandText += " WHERE   (MB.ClusterCode = @ClusterCode) AND  (MB.PropertyCode = @PropertyCode) AND (MB.PayMonth = @PayMonth) and  (isnull(B.InterfaceCode,x.InterfaceCode) =  @InterfaceCode ) and MB.BankBranchCode =@BankBranchCode"
                End With
            ElseIf Not BankCode Is Nothing Then
                With thesqlcommand
                    .CommandText = "SELECT DISTINCT MP.CurrencyCode"
                    .CommandText += " FROM         MonthlyPayrollBankTransfers AS MB LEFT OUTER JOIN"
                    .CommandText += " BankBranches AS B ON MB.BankBranchCode = B.BankBranchCode LEFT OUTER JOIN"
                    .CommandText += " Banks AS x ON B.BankCode = x.BankCode left join"
                    .CommandText += " Employees AS E ON MB.PropertyCode = E.PropertyCode AND MB.EmployeeNumber = E.EmployeeNumber INNER JOIN"
                    .CommandText += " MonthlyPayroll AS MP ON MB.PropertyCode = MP.PropertyCode AND MB.EmployeeNumber = MP.EmployeeNumber AND MB.PayMonth = MP.PayMonth"
                    .CommandText += " WHERE    (MB.ClusterCode = @ClusterCode) AND (MB.PropertyCode = @PropertyCode) AND (MB.PayMonth = @PayMonth) and  (isnull(B.InterfaceCode,x.InterfaceCode) =  @InterfaceCode ) and B.BankCode =@BankCode"
                End With
            Else
                With thesqlcommand
                    .CommandText = "SELECT DISTINCT MP.CurrencyCode"
                    .CommandText += " FROM         MonthlyPayrollBankTransfers AS MB LEFT OUTER JOIN"
                    .CommandText += " BankBranches AS B ON MB.BankBranchCode = B.BankBranchCode LEFT OUTER JOIN"
                    .CommandText += " Banks AS x ON B.BankCode = x.BankCode left join"
                    .CommandText += " Employees AS E ON MB.PropertyCode = E.PropertyCode AND MB.EmployeeNumber = E.EmployeeNumber INNER JOIN"
                    .CommandText += " MonthlyPayroll AS MP ON MB.PropertyCode = MP.PropertyCode AND MB.EmployeeNumber = MP.EmployeeNumber AND MB.PayMonth = MP.PayMonth"
                    .CommandText += " WHERE   (MB.ClusterCode = @ClusterCode) AND   (MB.PropertyCode = @PropertyCode) AND (MB.PayMonth = @PayMonth) and  (isnull(B.InterfaceCode,x.InterfaceCode) =  @InterfaceCode )"
                End With
            End If
            thesqlcommand.Connection = SQLConnection
            thesqlcommand.Parameters.AddWithValue("@ClusterCode", If(ClusterCode, ""))
            thesqlcommand.Parameters.AddWithValue("@PropertyCode", If(PropertyCode, ""))
            thesqlcommand.Parameters.AddWithValue("@PayMonth", If(PayMonth, ""))
            thesqlcommand.Parameters.AddWithValue("@InterfaceCode", If(InterfaceCode, ""))
            ' Both code parameters are always added, and a query variant that does not reference
            ' one ignores it.
            thesqlcommand.Parameters.AddWithValue("@BankCode", If(BankCode, ""))
            thesqlcommand.Parameters.AddWithValue("@BankBranchCode", If(BankBranchCode, ""))
            Dim da As New SqlClient.SqlDataAdapter(thesqlcommand)
            Dim dt As New DataTable()
            da.Fill(dt)

            ' These are the filled table's own rows. Zero rows means the caller creates no file.
            GetBankExportCurrencies = dt.DefaultView.Table.Rows
        End Function


        ' GetCalculatedEmployeeMonthPayrollDays: as in the Bayan line (003_Raldano/src/Bayan/Business/PR/PR.MonthlyPayrollPreparation.vb).
      Private Function GetCalculatedEmployeeMonthPayrollDays(ByVal Employee As Employee, ByVal PayrollMonth As PayrollMonth) As Decimal
         Dim payrollDays = PayrollMonth.MonthPayrollDays
         Dim setup = GetST().GetMainSetup(Employee.ClusterCode, Employee.PropertyCode)
         Dim setupPrst = New MainSetupPrst(DataContext)

         Dim daysModeCode = (From o In setupPrst.GetAll()
                             Where o.ClusterCode = Employee.ClusterCode AndAlso o.PropertyCode = Employee.PropertyCode
                             Select o.MonthDaysModeCode).FirstOrDefault()

         ' Only mode "4" deducts the employee's off days, with a missing value counted as zero.
         ' For example, 30 payroll days and 4 off days give 26. If no setup row is found, nothing
         ' is deducted.
         If daysModeCode = "4" Then
            payrollDays -= Employee.OffDaysPerMonth.GetValueOrDefault()
         End If

         Return payrollDays
      End Function


        ' GetEmployeeAllowanceDaysByPayrollMonth: as in the Bayan line (003_Raldano/src/Bayan/Business/PR/PR.EmployeeEntitlements.vb).
        ''' <summary>
        ''' Allowance days for the month are the employee's total days in the allowance period minus
        ''' the vacation days that affect this allowance.
        ''' </summary>
        Private Function GetEmployeeAllowanceDaysByPayrollMonth(ByVal Employee As Employee, _
                                                                ByVal PayrollMonth As PayrollMonth, _
                                                                ByVal MonthDaysModeCode As String, _
                                                                ByVal AccruedVacationsOnOffDaysPaid As Boolean, _
                                                                ByVal Allowance As Allowance, _
                                                                ByVal AllowanceStartDate As Date, _
                                                                ByVal AllowanceEndDate As Date, _
                                                                ByVal ConsiderAllowancePeriodInMonthVacationPeriod As Boolean) As Decimal

            Dim AllowanceDays As Decimal = 0

            'If self service then inherit day from pm allowance
            If Employee.EmployeeType.PaymentDurationCode = "D" Then
                ' For payment duration "D" no vacation days are deducted.
                AllowanceDays = GetHR.GetEmployeeTotalDaysByPayrollMonth(Employee, PayrollMonth, AllowanceStartDate, AllowanceEndDate, True)
                Return AllowanceDays
            End If

            Dim TotalMonthDays As Decimal = GetHR.GetEmployeeTotalDaysByPayrollMonth(Employee, PayrollMonth, AllowanceStartDate, AllowanceEndDate, True)
            Dim VacationPeriodStartDate As Date
            Dim VacationPeriodEndDate As Date

            GetHR.GetEmployeeMonthVacationPeriod(Employee, PayrollMonth, VacationPeriodStartDate, VacationPeriodEndDate)

            ' Narrows the vacation window to its overlap with the allowance period. Example:
            ' vacation 1–30 and allowance 10–20 give 10–20.
            If ConsiderAllowancePeriodInMonthVacationPeriod Then
                'if allowance start date after vacation start date set vacation start date as allowance start date
                If AllowanceStartDate > VacationPeriodStartDate Then VacationPeriodStartDate = AllowanceStartDate
                'if allowance end date before vacation end date set vacation end date as allowance end date
                If AllowanceEndDate < VacationPeriodEndDate Then VacationPeriodEndDate = AllowanceEndDate
            End If

            Dim AllowanceVacationsDays As Decimal = GetEmployeeVacationDaysAffectingAllowance( _
                Employee, PayrollMonth, MonthDaysModeCode, AccruedVacationsOnOffDaysPaid, Allowance, VacationPeriodStartDate, VacationPeriodEndDate)

            ' Example: 30 total days less 4 affecting vacation days gives 26.
            AllowanceDays = TotalMonthDays - AllowanceVacationsDays

            Return AllowanceDays
        End Function


        ' GetEmployeeDependantsIncludedInTaxExemption: as in the Bayan line (003_Raldano/src/Bayan/Business/PR/PR.IncomeTax.vb),
        ' with Daltedex's exemption rule: no minimum age or age basis (the age is taken at the month's
        ' last date), and the rule's student flag and school type narrow the dependants.
        Private Function GetEmployeeDependantsIncludedInTaxExemption(ByVal Employee As Daltedex.Entities.Employee, _
                                                                     ByVal PayrollMonth As Daltedex.Entities.PayrollMonth, _
                                                                     ByVal Exemption As Daltedex.Entities.IncomeTaxFamilyExemption) As List(Of Daltedex.Entities.EmployeeDependant)
            Dim Result = Employee.EmployeeDependants.Where(Function(Dependant) _
                                                               (Exemption.DependantTypeCode Is Nothing OrElse _
                                                               Exemption.DependantTypeCode = Dependant.DependantTypeCode) AndAlso _
                                                               (Exemption.DependantRelationCode Is Nothing OrElse _
                                                               Exemption.DependantRelationCode = Dependant.DependantRelationCode) AndAlso _
                                                               (Not Exemption.IsStudent OrElse Dependant.Student) AndAlso _
                                                               (Exemption.SchoolTypeCode Is Nothing OrElse _
                                                               Exemption.SchoolTypeCode = Dependant.SchoolTypeCode) AndAlso _
                                                               (Exemption.MaximumAge Is Nothing OrElse _
                                                               GetDependantAge(PayrollMonth, Dependant.BirthDate, "L") <= Exemption.MaximumAge)).ToList
            Return Result
        End Function


        ' GetEmployeeMonthlyPayrollCityLegers: as in the Bayan line (003_Raldano/src/Bayan/Business/PR/PR.CityLedger.vb).
    Private Function GetEmployeeMonthlyPayrollCityLegers(ClusterCode As String, PropertyCode As String, PayMonth As String, EmployeeNumber As String) As IQueryable(Of Entities.MonthlyPayrollCityLedger)

        Return GetMonthlyPayrollCityLegers(ClusterCode, PropertyCode, PayMonth).
            Where(Function(CityLedger) CityLedger.EmployeeNumber = EmployeeNumber)

    End Function


        ' GetEmployeeMonthlyPayrollTaxCalculation: as in the Bayan line (003_Raldano/src/Bayan/Business/PR/PR.MonthlyPayrollTaxCalculation.vb).
        Private Function GetEmployeeMonthlyPayrollTaxCalculation(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal PayMonth As String,
                                ByVal ForMonth As String, ByVal EmployeeNumber As String, ByVal RecordNumber As Integer) As MonthlyPayrollTaxCalculation
            ' Returns Nothing when no row matches and throws when more than one matches the key.
            Return (From Entity In GetMonthlyPayrollTaxCalculation(ClusterCode, PropertyCode)
                            Where New String() {PayMonth}.Contains(Entity.PayMonth) AndAlso
                                    New String() {ForMonth}.Contains(Entity.ForMonth) AndAlso
                                    New String() {EmployeeNumber}.Contains(Entity.EmployeeNumber) AndAlso
                                    Entity.RecordNumber = RecordNumber).SingleOrDefault
        End Function


        ' GetEmployeeMonthlyPayrollVacation: as in the Bayan line (003_Raldano/src/Bayan/Business/PR/PR.MonthlyPayrollVacations.vb).
        Private Function GetEmployeeMonthlyPayrollVacation(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal PayMonth As String, ByVal EmployeeNumber As String, ByVal VacationTypeCode As String) As MonthlyPayrollVacation

            'Return The EmployeeMonthlyPayrollVacation object With The Specified ClusterCode, PropertyCode,PayMonth, EmployeeNumber, VacationTypeCode
            Return GetEmployeeMonthlyPayrollVacations(ClusterCode, PropertyCode, PayMonth, EmployeeNumber).Where(Function(X) X.VacationTypeCode = VacationTypeCode).SingleOrDefault()

        End Function


        ' GetEmployeeMonthsCountByYear: as in the Bayan line (003_Raldano/src/Bayan/Business/PR/PR.SocialSecurityShares.vb).
        Private Function GetEmployeeMonthsCountByYear(ByVal Employee As Employee, ByVal Year As Integer) As Integer

            ' Every payroll row for the employee in the year counts once, so the count is of rows
            ' found.
            Dim MonthlyPayrolls = GetMonthlyPayrolls(Employee.ClusterCode, Employee.PropertyCode).Where(Function(MonthlyPayroll) MonthlyPayroll.EmployeeNumber = Employee.EmployeeNumber AndAlso MonthlyPayroll.PayrollMonth.FirstDate.Year = Year).Select(Function(MonthlyPayroll) MonthlyPayroll.PayMonth)

            Return MonthlyPayrolls.Count

        End Function


        ' GetEmployeeRecurringAllowancesView: as in the Bayan line (003_Raldano/src/Bayan/Business/PR/PR.vb).
        ''' <summary>
        ''' Preview version: it uses the employee's current basic salary and the given AllowanceMode
        ''' instead of a payroll record.
        ''' </summary>
        Private Function GetEmployeeRecurringAllowancesView(ByVal Employee As Entities.Employee, ByVal PayrollMonth As Entities.PayrollMonth, ByVal AllowanceMode As String, ByVal PayrollSetup As Entities.PayrollSetup, ByVal EmployeeUnitID As Integer, ByVal EmployeeOccupationcode As String, ByVal EmployeeGradeCode As String) As List(Of EmployeeRecurringAllowance)

            'get employee profile allowance
            Dim EmployeeRecurringAllowances As List(Of EmployeeRecurringAllowance) = GetEmployeeProfileAllowancesViewBeforePayrollCalculation(Employee, PayrollMonth, AllowanceMode)

            'get employee property allowance
            EmployeeRecurringAllowances.AddRange(GetEmployeePropertyAllowancesViewBeforeCalculation(Employee, PayrollMonth, AllowanceMode, PayrollSetup, EmployeeUnitID, EmployeeOccupationcode, EmployeeGradeCode))
            Return EmployeeRecurringAllowances

        End Function


        ' GetEmployeeVacationsOpenBalance: as in the Bayan line (003_Raldano/src/Bayan/Business/PR/PR.MonthlyPayrollVacations.vb).
        Public Function GetEmployeeVacationsOpenBalance(ByVal Employee As Employee, ByVal PayrollMonth As PayrollMonth, ByVal VacationType As String) As Decimal

            Dim OpenBalance As Decimal
            ' The previous payroll month is looked up by this month's FirstDate.
            Dim PreviousPayrollMonth As PayrollMonth = GetST.GetPreviousPayrollMonthByFirstDate(Employee.ClusterCode, Employee.PropertyCode, PayrollMonth.FirstDate)

            ' With no earlier payroll month there is nothing to carry forward, so the balance
            ' comes from the vacations on the day before StartDate alone.
            If PreviousPayrollMonth Is Nothing Then

                Dim EmployeeVacations As List(Of EmployeeVacation) = GetEmployeeVacationsWithinPeriod(Employee, PayrollMonth.StartDate.AddDays(-1), PayrollMonth.StartDate.AddDays(-1), VacationType)
                OpenBalance = GetTotalVacationDays(EmployeeVacations)

            Else

                ' The first two characters of PayMonth are read as the month number, and CInt
                ' throws if they are not numeric. Month 1 is the only case that adds the entries
                ' recorded on the previous month's end date to the carried balance.
                Dim PayMonthNumber As Integer = CInt(PayrollMonth.PayMonth.Substring(0, 2))
                Dim PreviousMonthlyPayrollVacation As MonthlyPayrollVacation = GetEmployeeMonthlyPayrollVacation(Employee.ClusterCode, Employee.PropertyCode, PreviousPayrollMonth.PayMonth, Employee.EmployeeNumber, VacationType)

                If PayMonthNumber = 1 Then

                    ' Only entries passing OpenBalanceVacationFilter on that single day are added.
                    ' For example, a previous close of 12 plus 3 such days opens the month at 15.
                    Dim EmployeeVacations As List(Of EmployeeVacation) = GetEmployeeVacationsWithinPeriod(Employee, PreviousPayrollMonth.EndDate, PreviousPayrollMonth.EndDate, VacationType).Where(AddressOf OpenBalanceVacationFilter).ToList()
                    ' A null CloseBalance on the previous row counts as 0.
                    Dim PreviousCloseBalance As Decimal = If(PreviousMonthlyPayrollVacation Is Nothing, 0D, PreviousMonthlyPayrollVacation.CloseBalance.GetValueOrDefault())
                    OpenBalance = PreviousCloseBalance + GetTotalVacationDays(EmployeeVacations)

                Else

                    ' Outside month 1, a missing previous row leaves OpenBalance at the Decimal
                    ' default of 0.
                    If PreviousMonthlyPayrollVacation IsNot Nothing Then
                        OpenBalance = PreviousMonthlyPayrollVacation.CloseBalance.GetValueOrDefault()
                    End If

                End If

            End If

            Return OpenBalance

        End Function


        ' GetExemptionAmountPerDependant: as in the Bayan line (003_Raldano/src/Bayan/Business/PR/PR.IncomeTax.vb).
        Private Function GetExemptionAmountPerDependant(ByVal Employee As Daltedex.Entities.Employee, _
                                                        ByVal PayrollMonth As Daltedex.Entities.PayrollMonth, _
                                                        ByVal EmployeeMonthlyPayroll As Daltedex.Entities.MonthlyPayroll, _
                                                        ByVal Exemption As Daltedex.Entities.IncomeTaxFamilyExemption, _
                                                        ByVal IncomeTaxSetup As Daltedex.Entities.IncomeTaxSetup, _
                                                        ByVal MainSetup As Daltedex.Entities.MainSetup, _
                                                        ByVal DeductionDays As Decimal) As Decimal
            ' A missing exemption amount counts as zero.
            Dim ExemptionAmountPerDependant = GetActualExemptionAmountByPaidDays(PayrollMonth, _
                                                                                 EmployeeMonthlyPayroll, _
                                                                                 MainSetup, _
                                                                                 IncomeTaxSetup, _
                                                                                 Exemption.ExemptionAmount.GetValueOrDefault(), _
                                                                                 DeductionDays)
            ' The per-dependant amount is halved only for relation "C" or types "S"/"D". This
            ' applies when a married employee also has a dependant of type "L" and the setup asks
            ' for splitting.
            If (Exemption.DependantRelationCode IsNot Nothing AndAlso _
                Exemption.DependantRelationCode = "C") OrElse _
                (Exemption.DependantTypeCode IsNot Nothing AndAlso _
                (Exemption.DependantTypeCode = "S" OrElse _
                Exemption.DependantTypeCode = "D")) Then

                If Employee.MaritalStateCode = "M" AndAlso Employee.EmployeeDependants.Any _
                    (Function(Dependant) Dependant.DependantTypeCode = "L") Then

                    If IncomeTaxSetup.SplitDependantExemptionBetweenSpouses Then
                        ExemptionAmountPerDependant /= 2
                    End If
                End If
            End If

            Return ExemptionAmountPerDependant
        End Function


        ' GetExternalEnterfaceDataTableByCurrencyCode: as in the Bayan line (003_Raldano/src/Bayan/Business/PR/PR.BankTransferFiles.vb).
        Private Function GetExternalEnterfaceDataTableByCurrencyCode(ByVal Clustercode As String, ByVal PropertyCode As String, ByVal PayMonth As String, ByVal CurrencyCode As String, ByVal TheBanks As String, ByVal BankBranchCode As String, ByVal InterfaceCode As String, ByVal SQLConnection As SqlClient.SqlConnection) As DataTable
            Dim theCmd As String = ""
            ' The adapter is created before the SQL text because AddInListParameters adds its
            ' parameters to SelectCommand and returns the names the text needs; the text is
            ' assigned afterwards.
            Dim da As New SqlClient.SqlDataAdapter(theCmd, SQLConnection)
            Dim BankParams As String = AddInListParameters(da.SelectCommand, "@TheBanks", TheBanks)
            theCmd = " Select * FROM " + GetST.GetBankExternalInterface + " a "
            ' An empty CurrencyCode turns this test into PropertyCode = @PropertyCode, so all
            ' currencies are returned. The branch test below works the same way for an empty
            ' BankBranchCode.
            theCmd += " where ClusterCode=@ClusterCode And  PropertyCode = @PropertyCode and PayMonth = @PayMonth and case when @CurrencyCode <> '' then CurrencyCode  else PropertyCode end = case when @CurrencyCode <> '' then @CurrencyCode else @PropertyCode end and BankCode in (" + BankParams + ")"
            ' AND binds tighter than OR here. A branch matches through its own InterfaceCode, or
            ' through its bank's InterfaceCode only when the branch has none. The same bank
            ' parameter names are referenced in three places.
            theCmd += " and BankBranchCode in (select BankBranchCode from BankBranches b inner join Banks c on b.BankCode = c.BankCode where b.BankCode in ( " + BankParams + ") and b.InterfaceCode=@InterfaceCode or b.BankCode in (" + BankParams + ") and c.InterfaceCode = @InterfaceCode and b.InterfaceCode is null) "
            theCmd += " and case when @BankBranchCode <> '' then BankBranchCode else PropertyCode end = case when @BankBranchCode <> '' then @BankBranchCode else @PropertyCode end"
            da.SelectCommand.CommandText = theCmd
            da.SelectCommand.Parameters.AddWithValue("@ClusterCode", If(Clustercode, ""))
            da.SelectCommand.Parameters.AddWithValue("@PropertyCode", If(PropertyCode, ""))
            da.SelectCommand.Parameters.AddWithValue("@PayMonth", If(PayMonth, ""))
            da.SelectCommand.Parameters.AddWithValue("@CurrencyCode", If(CurrencyCode, ""))
            da.SelectCommand.Parameters.AddWithValue("@InterfaceCode", If(InterfaceCode, ""))
            da.SelectCommand.Parameters.AddWithValue("@BankBranchCode", If(BankBranchCode, ""))
            Dim dt As New DataTable()
            da.Fill(dt)
            Return dt
        End Function


        ' GetIncomeTaxPersonalExemptions: as in the Bayan line (003_Raldano/src/Bayan/Business/PR/PR.ExemptionTypesAndLoanDeduction.vb).
        Private Function GetIncomeTaxPersonalExemptions(ByVal ClusterCode As String, ByVal PropertyCode As String) As Linq.IQueryable(Of IncomeTaxPersonalExemption)

            Return (From PersonalExemption In New IncomeTaxPersonalExemptionPrst(DataContext).GetAll _
                     Where PersonalExemption.ClusterCode = ClusterCode AndAlso PersonalExemption.PropertyCode = PropertyCode)
        End Function


        ' GetIncomeTaxSalaryExemptions: as in the Bayan line (003_Raldano/src/Bayan/Business/PR/PR.ExemptionTypesAndLoanDeduction.vb).
        Private Function GetIncomeTaxSalaryExemptions(ByVal ClusterCode As String, ByVal PropertyCode As String) As Linq.IQueryable(Of IncomeTaxSalaryExemption)

            Return (From SalaryExemption In New IncomeTaxSalaryExemptionPrst(DataContext).GetAll _
                     Where SalaryExemption.ClusterCode = ClusterCode AndAlso SalaryExemption.PropertyCode = PropertyCode)
        End Function


        ' GetIncomeTaxSlices: as in the Bayan line (003_Raldano/src/Bayan/Business/PR/PR.MonthlyPayrollTaxCalculation.vb).
        Private Function GetIncomeTaxSlices(ByVal ClusterCode As String, ByVal PropertyCode As String) As IQueryable(Of IncomeTaxSlice)

            ' Keeps only slices whose cluster and property codes equal the given ones. The query
            ' is deferred and runs only when enumerated.
            Return (
                    From TaxSlice In New IncomeTaxSlicePrst(DataContext).GetAll()
                    Where New String() {ClusterCode}.Contains(TaxSlice.ClusterCode) AndAlso New String() {PropertyCode}.Contains(TaxSlice.PropertyCode)
                   )

        End Function


        ' GetMonthlyPayrollAllowance: as in the Bayan line (003_Raldano/src/Bayan/Business/PR/PR.MonthlyPayrollAllowances.vb).
        Public Function GetMonthlyPayrollAllowance(ClusterCode As String, PropertyCode As String, PayMonth As String, ForMonth As String, AllowanceCode As String, EmployeeNumber As String) As MonthlyPayrollAllowance
            ' SingleOrDefault returns Nothing when no row matches and throws when more than one
            ' row shares this key.
            Dim Query = GetMonthlyPayrollAllowances(ClusterCode, PropertyCode, PayMonth)
            Query = Query.Where(Function(Allowance) Allowance.ForMonth = ForMonth AndAlso Allowance.AllowanceCode = AllowanceCode AndAlso Allowance.EmployeeNumber = EmployeeNumber)
            Return Query.SingleOrDefault
        End Function


        ' GetMonthlyPayrollAllowances: as in the Bayan line (003_Raldano/src/Bayan/Business/PR/PR.MonthlyPayrollAllowances.vb).
        ''' <summary>
        ''' Returns a deferred query that callers narrow further. Filters added later are applied by
        ''' Entity Framework when the query runs, not in memory.
        ''' </summary>
        Public Function GetMonthlyPayrollAllowances(ClusterCode As String, PropertyCode As String) As IQueryable(Of MonthlyPayrollAllowance)
            Dim AllowancePrst As New MonthlyPayrollAllowancePrst(DataContext)
            Dim Result = AllowancePrst.GetAll
            Result = Result.Where(Function(MonthlyPayroll) MonthlyPayroll.ClusterCode = ClusterCode AndAlso MonthlyPayroll.PropertyCode = PropertyCode)
            Return Result
        End Function

        Private Function GetMonthlyPayrollAllowances(ClusterCode As String, PropertyCode As String, PayMonth As String) As IQueryable(Of MonthlyPayrollAllowance)
            Dim Query = GetMonthlyPayrollAllowances(ClusterCode, PropertyCode)
            Query = Query.Where(Function(Allowance) Allowance.PayMonth = PayMonth)
            Return Query
        End Function


        ' GetMonthlyPayrollAllowancesByEmployee: as in the Bayan line (003_Raldano/src/Bayan/Business/PR/PR.MonthlyPayrollAllowances.vb).
        Private Function GetMonthlyPayrollAllowancesByEmployee(ClusterCode As String, PropertyCode As String, PayMonth As String, EmployeeNumber As String) As IQueryable(Of MonthlyPayrollAllowance)
            Dim Query = GetMonthlyPayrollAllowances(ClusterCode, PropertyCode, PayMonth)
            Query = Query.Where(Function(Allowance) Allowance.EmployeeNumber = EmployeeNumber)
            Return Query
        End Function


        ' GetMonthlyPayrolls: as in the Bayan line (003_Raldano/src/Bayan/Business/PR/PR.MonthlyPayrollTaxCalculation.vb).
        ''' <summary>
        ''' Deferred query with the same cluster and property filter as the other lookups.
        ''' </summary>
        Private Function GetMonthlyPayrolls(ByVal ClusterCode As String, ByVal PropertyCode As String) As IQueryable(Of MonthlyPayroll)
            Return From MonthlyPayroll In New MonthlyPayrollPrst(DataContext).GetAll()
                   Where New String() {ClusterCode}.Contains(MonthlyPayroll.ClusterCode) AndAlso
                         New String() {PropertyCode}.Contains(MonthlyPayroll.PropertyCode)
                   Select MonthlyPayroll
        End Function


        ' GetOrderedIncomeTaxDependantsExemptions: as in the Bayan line (003_Raldano/src/Bayan/Business/PR/PR.IncomeTax.vb).
        Private Function GetOrderedIncomeTaxDependantsExemptions(ByVal Employee As Daltedex.Entities.Employee, _
                                                                ByVal AllowanceCode As String) As IQueryable(Of Daltedex.Entities.IncomeTaxFamilyExemption)
            ' An exemption with no allowance code or no marital state applies to every allowance
            ' or state. Rows with neither a dependant type nor a relation are left out because
            ' they cannot match a dependant. Results come in rule number order.
            Dim Result = GetIncomeTaxFamilyExemptions(Employee.ClusterCode, Employee.PropertyCode).Where(Function(Exemption) _
                                                                                                             (Exemption.AllowanceCode Is Nothing OrElse _
                                                                                                             Exemption.AllowanceCode = AllowanceCode) AndAlso _
                                                                                                             (Exemption.DependantTypeCode IsNot Nothing OrElse _
                                                                                                             Exemption.DependantRelationCode IsNot Nothing) AndAlso _
                                                                                                             (String.IsNullOrEmpty(Exemption.MaritalStateCode) OrElse _
                                                                                                             Exemption.MaritalStateCode = Employee.MaritalStateCode)).OrderBy(Function(Exemption) _
                                                                                                                                                                                  Exemption.RuleNumber)
            Return Result
        End Function


        ' GetOvertime: as in the Bayan line (003_Raldano/src/Bayan/Business/PR/PR.Overtime.vb).
        Private Function GetOvertime(ByVal ClusterCode As String, ByVal Propertycode As String, ByVal OvertimeDate As Date, ByVal DocumentNumber As String, ByVal EmployeeNumber As String) As Overtime

            Dim OvertimePrst As Raldano.Daltedex.Persistence.DBContext.OvertimePrst = New Raldano.Daltedex.Persistence.DBContext.OvertimePrst(DataContext)

            Dim OvertimeEntityQry = OvertimePrst.GetAll

            Dim OvertimeQry = From Overtime In OvertimeEntityQry _
                            Where Overtime.ClusterCode = ClusterCode _
                            AndAlso Overtime.PropertyCode = Propertycode _
                            AndAlso Overtime.OTDate = OvertimeDate _
                            AndAlso Overtime.DocumentNumber = DocumentNumber _
                            AndAlso Overtime.EmployeeNumber = EmployeeNumber

            ' The five fields together identify one overtime row. SingleOrDefault returns Nothing
            ' when none match and throws when more than one does.
            Dim OvertimeEntity As Overtime = OvertimeQry.SingleOrDefault

            Return (OvertimeEntity)

        End Function

        Private Function GetOvertime() As Overtime

            Dim OvertimePrst As OvertimePrst = New OvertimePrst(DataContext)

            ' This takes whichever row comes first, with no filter or ordering.
            Dim OvertimeEntity As Overtime = OvertimePrst.GetAll.FirstOrDefault
            Return (OvertimeEntity)

        End Function


        ' GetOvertimewithAssignedRateByPayrollMonth: as in the Bayan line (003_Raldano/src/Bayan/Business/PR/PR.AssignedRateOvertimeAndSalaryIncreases.vb).
    Private Function GetOvertimewithAssignedRateByPayrollMonth(ClusterCode As String, _
                                            PropertyCode As String, _
                                            PayMonth As String) As IQueryable(Of Overtime)
        Return From X In GetOvertimeByPayrollMonth(ClusterCode, PropertyCode, PayMonth) _
                Where X.Fixed = True

    End Function


        ' GetOvertimewithCalculatedRateByPayrollMonth: as in the Bayan line (003_Raldano/src/Bayan/Business/PR/PR.Overtime.vb).
        Private Function GetOvertimewithCalculatedRateByPayrollMonth(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal PayMonth As String) As IQueryable(Of Overtime)

            Dim OvertimeQry = GetOvertimeByPayrollMonth(ClusterCode, PropertyCode, PayMonth)

            ' Rows with Fixed = False are the ones whose rate is calculated.
            Dim OvertimeCalculatedRateQry = From X In OvertimeQry _
               Where X.Fixed = False

            Return OvertimeCalculatedRateQry

        End Function


        ' GetVoucherRecordDescription: as in the Bayan line (003_Raldano/src/Bayan/Business/PR/PR.AccrualVacationVoucherHelpers.vb).
    Private Function GetVoucherRecordDescription(Description As String) As String

        ' Descriptions longer than 100 characters are cut to their first 99; one of exactly 100 is
        ' kept whole. Description must not be Nothing.
        If Description.Length > 100 Then
            Description = Description.Substring(0, 99)
        End If

        Return Description
    End Function


        ' InsertMonthlyPayrollTaxCalculationForTaxSlice: as in the Bayan line (003_Raldano/src/Bayan/Business/PR/PR.MonthlyPayrollTaxCalculation.vb).
        Private Sub InsertMonthlyPayrollTaxCalculationForTaxSlice(ByVal EmployeeMonthlyPayroll As MonthlyPayroll,
                                      ByVal IncomeTax As Decimal, ByVal SliceTaxPercent As Decimal, ByVal ExemptionAmount As Decimal, ByVal Commit As Boolean)

            Dim IncomeTaxDescription As String = New AnonymousTypes.SystemLexicon("IncomeTax").LexiconValue

            ' The description is the lexicon text, a space, the percent and "%", as in "<text>
            ' 15%". The percent uses Decimal.ToString with the current culture.
            Call InsertMonthlyPayrollTaxCalculation(EmployeeMonthlyPayroll, IncomeTaxDescription + " " + SliceTaxPercent.ToString + "%",
                                                    ExemptionAmount, IncomeTax, "S", SliceTaxPercent, Nothing, Nothing, Commit)

        End Sub


        ' InsertNonRecurringAllowance: as in the Bayan line (003_Raldano/src/Bayan/Business/PR/PR.MonthlyPayrollAllowances.vb).
        Private Sub InsertNonRecurringAllowance(ClusterCode As String, PropertyCode As String, PayMonth As String, ForMonth As String, EmployeeNumber As String, AllowanceCode As String, AllowanceAmount As Decimal, RoundingDecimals As Integer, Commit As Boolean)

            ' The amount is rounded before validation, so the negative check sees the rounded
            ' value. With 2 decimals, 2.345 becomes 2.35 and -0.004 becomes 0, which passes.
            ' RoundingDecimals must be between 0 and 28, or Math.Round throws.
            Dim MonthlyAllowanceEntity As New MonthlyPayrollAllowance With {.ClusterCode = ClusterCode,
                                                                            .PropertyCode = PropertyCode,
                                                                            .PayMonth = PayMonth,
                                                                            .ForMonth = ForMonth,
                                                                            .AllowanceCode = AllowanceCode,
                                                                            .EmployeeNumber = EmployeeNumber,
                                                                            .AllowanceAmount = Math.Round(AllowanceAmount, RoundingDecimals, MidpointRounding.AwayFromZero)}
            ValidateInsertMonthlyPayrollAllowance(MonthlyAllowanceEntity)
            Dim AllowancePrst As New MonthlyPayrollAllowancePrst(DataContext)
            ' The insert is only staged here. SaveChanges(Commit) decides whether it is written
            ' now or left for the caller's later save.
            AllowancePrst.Insert(MonthlyAllowanceEntity, False)

            SaveChanges(Commit)
        End Sub


        ' InsertOvertimeEmployeeVacation: as in the Bayan line (003_Raldano/src/Bayan/Business/PR/PR.Overtime.vb).
        Private Sub InsertOvertimeEmployeeVacation(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal EmployeeNumber As String, ByVal OvertimeVacationTypeCode As String, ByVal StartDate As Date, ByVal PayMonth As String, ByVal DiffernecOvertimeDays As Decimal, ByVal Commit As Boolean)

            ' The stored monthly total is adjusted by DiffernecOvertimeDays before a credit is
            ' written.
            Dim TotalOvertimeDays As Decimal = GetTotalAccruedOvertimeDays(ClusterCode, PropertyCode, PayMonth, EmployeeNumber)
            TotalOvertimeDays += DiffernecOvertimeDays

            ' A net total of zero writes no vacation credit; for example a stored 1.5 days with a
            ' difference of -1.5 inserts nothing.
            If TotalOvertimeDays <> 0 Then
                ' The credit carries the full adjusted monthly total, not only the difference, and
                ' is flagged as system-added with adjustment flag "T".
                Dim EmployeeVacationEntity As EmployeeVacation = New EmployeeVacation With
                    {.ClusterCode = ClusterCode, _
                    .PropertyCode = PropertyCode, _
                    .EmployeeNumber = EmployeeNumber, _
                    .VacationTypeCode = OvertimeVacationTypeCode, _
                    .StartDate = StartDate, _
                    .VacationDays = TotalOvertimeDays, _
                    .Credit = True, _
                    .AddedBySystem = True, _
                    .AddedByTK = False, _
                    .AdjustmentFlag = "T"}
                Dim Employee As Employee = GetHR().GetEmployee(ClusterCode, PropertyCode, EmployeeNumber)

                GetHR.InsertEmployeeVacation(Employee, EmployeeVacationEntity, Nothing, False, False, Commit)
            End If
        End Sub


        ' InstantiateOvertime: as in the Bayan line (003_Raldano/src/Bayan/Business/PR/PR.Overtime.vb).
        Private Function InstantiateOvertime(
            ByVal ClusterCode As String,
            ByVal PropertyCode As String,
            ByVal PayMonth As String,
            ByVal OTDate As Date,
            ByVal DocumentNumber As String,
            ByVal EmployeeNumber As String,
            ByVal OTTypeCode As String,
            ByVal OTRate As Decimal,
            ByVal OTHours As Decimal,
            ByVal PayRate As Decimal,
            ByVal CompensationMethodID As Integer,
            ByVal TimeKeepingPostingID As Integer?,
            ByVal AddedByTK As Boolean,
            ByVal Fixed As Boolean,
            ByVal Commit As Boolean) As Overtime

            Dim OvertimeEntity = New Raldano.Daltedex.Entities.Overtime With _
            {.ClusterCode = ClusterCode, _
            .PropertyCode = PropertyCode, _
            .OTDate = OTDate, _
            .DocumentNumber = DocumentNumber, _
            .EmployeeNumber = EmployeeNumber}

            SetOvertimeEntityData(OvertimeEntity, PayMonth, OTTypeCode, OTRate, OTHours, PayRate, CompensationMethodID, TimeKeepingPostingID, AddedByTK, Fixed)

            Return (OvertimeEntity)

        End Function


        ' PrepareEmployeeMonthlyPayrollForCalculation: as in the Bayan line (003_Raldano/src/Bayan/Business/PR/PR.MonthlyPayrollPreparation.vb).
      Private Sub PrepareEmployeeMonthlyPayrollForCalculation(ByVal Employee As Employee, ByVal PayrollMonth As PayrollMonth, ByVal Commit As Boolean)
         Try
            Dim employeePayroll = GetEmployeeMonthlyPayroll(Employee.ClusterCode, Employee.PropertyCode, PayrollMonth.PayMonth, Employee.EmployeeNumber)

            If employeePayroll Is Nothing Then
               InsertMonthlyPayrollForCalculation(Employee, PayrollMonth, Commit)
            Else
               UpdateMonthlyPayrollForCalculation(employeePayroll, Commit)
            End If
         Catch ex As Exception
            Throw New PayrollCalculationException(New AnonymousTypes.SystemLexicon("PrepareEmployeeMonthlyPayrollForCalculation").LexiconValue,
                                                  If(ex.InnerException Is Nothing, ex.Message, ex.InnerException.Message))
         End Try
      End Sub


        ' PrepareEmployeeMonthlyPayrollForSheets: as in the Bayan line (003_Raldano/src/Bayan/Business/PR/PR.MonthlyPayrollPreparation.vb).
      Private Sub PrepareEmployeeMonthlyPayrollForSheets(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal PayMonth As String, ByVal EmployeeNumber As String, ByVal Commit As Boolean)
         Dim employeePayroll = GetEmployeeMonthlyPayroll(ClusterCode, PropertyCode, PayMonth, EmployeeNumber)

         ' An existing record is left as it is. Unlike the calculation path, nothing is updated
         ' here.
         If employeePayroll Is Nothing Then InsertMonthlyPayrollForSheets(ClusterCode, PropertyCode, PayMonth, EmployeeNumber, Commit)
      End Sub


        ' PreparePayrollMonth: as in the Bayan line (003_Raldano/src/Bayan/Business/PR/PR.MonthlyPayrollPersistence.vb).
        Private Sub PreparePayrollMonth(ByVal PayrollMonth As Entities.PayrollMonth, ByVal Commit As Boolean)
            Try

                ' Both steps run with Commit False so that the single SaveChanges below writes the
                ' period dates and exchange rates together.
                UpdatePayrollMonthPeriodDetails(PayrollMonth, False)
                InsertPayrollMonthDefaultExchangeRates(PayrollMonth, False)
                SaveChanges(Commit)
            Catch ex As Exception
                Throw New PayrollCalculationException(New AnonymousTypes.SystemLexicon("PreparePayrollMonth").LexiconValue, _
                                                            If(ex.InnerException Is Nothing, ex.Message, ex.InnerException.Message))
            End Try
        End Sub


        ' RecalculateEmployeeCurrentBasicSalary: as in the Bayan line (003_Raldano/src/Bayan/Business/PR/PR.MonthlyPayrollPreparation.vb).
      Public Sub RecalculateEmployeeCurrentBasicSalary(ByVal Employee As Employee, ByVal PayrollMonth As PayrollMonth, ByVal ApplyMidMonthIncreaseToBasicSalary As Boolean, ByVal Commit As Boolean)
         Try
            ' The salary is rebuilt from the starting salary every time, so running this again for
            ' the same month gives the same result. With no increases it equals the starting
            ' salary.
            Employee.CurrentBasicSalary = Employee.StartBasicSalary + GetTotalEmployeeIncreasesUpToPayrollMonth(Employee, PayrollMonth, ApplyMidMonthIncreaseToBasicSalary)

            SaveChanges(Commit)
         Catch ex As Exception
            ' The inner exception's message is preferred because it usually carries the database
            ' error.
            Throw New PayrollCalculationException(New AnonymousTypes.SystemLexicon("RecalculateEmployeeCurrentBasicSalary").LexiconValue,
                                                  If(ex.InnerException Is Nothing, ex.Message, ex.InnerException.Message))
         End Try
      End Sub


        ' RecalculateEmployeeSocialSecurityShares: as in the Bayan line (003_Raldano/src/Bayan/Business/PR/PR.SocialSecurityShares.vb).
        Private Sub RecalculateEmployeeSocialSecurityShares(ByVal Employee As Employee, ByVal PayrollMonth As PayrollMonth, ByVal MonthlyPayroll As MonthlyPayroll, ByVal SocialSecutitySetup As SocialSecuritySetup, ByVal Commit As Boolean)

            Dim EmployeeShare As Decimal
            Dim EmployerShare As Decimal
            Dim MonthlySocialSecurityShareDetails As List(Of MonthlyPayrollSSShareDetail)

            Try
                MonthlySocialSecurityShareDetails = New List(Of MonthlyPayrollSSShareDetail)
                GetEmployeeCalculatedSocialSecurityShares(Employee, PayrollMonth, PayrollMonth.PayMonth, Employee.SSSalary.GetValueOrDefault, EmployeeShare, EmployerShare, MonthlySocialSecurityShareDetails, SocialSecutitySetup, Employee.SSMember)
                UpdateEmployeeSocialSecurityShares(Employee, EmployeeShare, EmployerShare, False)
                ' Existing details are cleared before the new ones are added, so a recalculation
                ' replaces the previous split rather than appending to it.
                MonthlyPayroll.MonthlyPayrollSSShareDetails.Clear()
                For Each MonthlySocialSecurityShareDetail As MonthlyPayrollSSShareDetail In MonthlySocialSecurityShareDetails
                    MonthlyPayroll.MonthlyPayrollSSShareDetails.Add(MonthlySocialSecurityShareDetail)
                Next
                SaveChanges(Commit)
            Catch ex As Exception
                ' The inner exception's message is preferred because Entity Framework wraps
                ' database errors inside an outer exception.
                Throw New PayrollCalculationException(New AnonymousTypes.SystemLexicon("RecalculateEmployeeSocialSecurityShares").LexiconValue, If(ex.InnerException IsNot Nothing, ex.InnerException.Message, ex.Message))
            End Try

        End Sub


        ' SetOvertimeEntityData: as in the Bayan line (003_Raldano/src/Bayan/Business/PR/PR.Overtime.vb).
        Private Sub SetOvertimeEntityData(ByVal OvertimeEntity As Overtime, ByVal PayMonth As String, ByVal OTTypeCode As String, ByVal OTRate As Decimal, ByVal OTHours As Decimal, ByVal PayRate As Decimal, ByVal CompensationMethodID As Integer, ByVal TimeKeepingPostingID As Integer?, ByVal AddedByTK As Boolean, ByVal Fixed As Boolean)

            OvertimeEntity.PayMonth = PayMonth
            OvertimeEntity.OTTypeCode = OTTypeCode
            OvertimeEntity.OTRate = OTRate
            OvertimeEntity.OTHours = OTHours
            OvertimeEntity.PayRate = PayRate
            OvertimeEntity.CompansationMethodID = CompensationMethodID
            OvertimeEntity.Fixed = Fixed

            ' Accrued is derived here and never passed in: it is True only when the compensation
            ' method ID is 2, and only accrued rows count toward vacation days.
            OvertimeEntity.Accrued = CompensationMethodID = 2

        End Sub


        ' SetOvertimeWithAssignedRateEntityData: as in the Bayan line (003_Raldano/src/Bayan/Business/PR/PR.AssignedRateOvertimeAndSalaryIncreases.vb).
    ''' <summary>
    ''' The caller supplies OTAmount and it is not recomputed here. It must equal PayRate × OTHours,
    ''' or ValidateOvertimeWithAssignedRate rejects it.
    ''' </summary>
    Private Sub SetOvertimeWithAssignedRateEntityData(OvertimeEntity As Overtime,
                                           PayMonth As String,
                                           OTHours As Decimal,
                                           PayRate As Decimal,
                                           OTAmount As Decimal)

        With OvertimeEntity
            .PayMonth = PayMonth
            ' OTRate 0 and Fixed True are the values the validation and
            ' GetOvertimewithAssignedRateByPayrollMonth rely on.
            .OTRate = 0
            .OTDays = 0
            .OTHours = OTHours
            .PayRate = PayRate
            .CompansationMethodID = 1
            .Fixed = True
            .OTAmount = OTAmount


            .Accrued = False


        End With

    End Sub


        ' UpdateMonthlyPayroll: as in the Bayan line (003_Raldano/src/Bayan/Business/PR/PR.MonthlyPayrollPersistence.vb).
        Private Sub UpdateMonthlyPayroll(ByVal MonthlyPayroll As Entities.MonthlyPayroll, ByVal Commit As Boolean)

            ValidateUpdateMonthlyPayroll(MonthlyPayroll)

            Dim MonthlyPayrollPersistence As New MonthlyPayrollPrst(DataContext)
            MonthlyPayrollPersistence.Update(MonthlyPayroll, Commit)

        End Sub


        ' UpdateNonRecurringAllowance: as in the Bayan line (003_Raldano/src/Bayan/Business/PR/PR.MonthlyPayrollAllowances.vb).
        Private Sub UpdateNonRecurringAllowance(ClusterCode As String, PropertyCode As String, PayMonth As String, ForMonth As String, EmployeeNumber As String, AllowanceCode As String, AllowanceAmount As Decimal, RoundingDecimals As Integer, Commit As Boolean)
            ' The existing row is found by the same six-part key the insert's duplicate check
            ' uses.
            Dim MonthlyAllowanceEntity As MonthlyPayrollAllowance = GetMonthlyPayrollAllowance(ClusterCode, PropertyCode, PayMonth, ForMonth, AllowanceCode, EmployeeNumber)
            MonthlyAllowanceEntity.AllowanceAmount = Math.Round(AllowanceAmount, RoundingDecimals, MidpointRounding.AwayFromZero)
            ' This runs the shared field checks only. The duplicate-key check is for inserts,
            ' because this row already exists.
            ValidateMonthlyPayrollAllowance(MonthlyAllowanceEntity)
            Dim AllowancePrst As New MonthlyPayrollAllowancePrst(DataContext)
            AllowancePrst.Update(MonthlyAllowanceEntity, False)
            SaveChanges(Commit)
        End Sub


        ' UpdateVoucherDetails: as in the Bayan line (003_Raldano/src/Bayan/Business/PR/PR.UpdateVoucherDetails.vb).
    Private Sub UpdateVoucherDetails(ByVal StManager As IST,
                                     ByVal EmployeeRule As BOVoucherEmployeeMappingRule,
                                     ByVal IsCreditAmount As Boolean,
                                     ByVal IsCreditAccount As Boolean,
                                     ByVal Amount As Decimal,
                                     ByVal Description As String,
                                     ByRef RecordNumber As Integer,
                                     ByRef BOVoucher As BOVoucher,
                                     ByVal VacationTypeCode As String,
                                     ByVal BOTCodeSources As List(Of BOTCodeSource),
                                     Optional ByVal DeductionCode As String = Nothing,
                                     Optional ByVal AllowanceCode As String = Nothing,
                                     Optional ByVal WorkingHours As Decimal? = Nothing,
                                     Optional ByVal IsDeductionEmployerShare As Boolean = False)
        ' The counter is advanced before use and returned ByRef. Detail lines get consecutive
        ' numbers, and the first is 1 when the caller starts from 0.
        RecordNumber += 1

        Dim BOVoucherDetail As New BOVoucherDetail

        ' The header fields come from the rule's MonthlyPayroll, so the rule must carry one.
        BOVoucherDetail.ClusterCode = EmployeeRule.MonthlyPayroll.ClusterCode
        BOVoucherDetail.PropertyCode = EmployeeRule.MonthlyPayroll.PropertyCode
        BOVoucherDetail.RecordNumber = RecordNumber
        BOVoucherDetail.PayMonth = EmployeeRule.MonthlyPayroll.PayMonth
        BOVoucherDetail.EmployeeNumber = EmployeeRule.MonthlyPayroll.EmployeeNumber
        BOVoucherDetail.VoucherTypeCode = BOVoucher.VoucherTypeCode

        ' The sign of Amount is dropped, so only IsCreditAmount decides the side. For example,
        ' Amount -250 with IsCreditAmount False gives DBAmount 250. The other amount field is left
        ' unset.
        If IsCreditAmount = True Then
            BOVoucherDetail.CRAmount = Math.Abs(Amount)
        Else
            BOVoucherDetail.DBAmount = Math.Abs(Amount)
        End If

        ' The account side is chosen apart from the amount side. A credit amount can therefore be
        ' posted against the debit account and T-values.
        If IsCreditAccount = True Then
            ' The employer share uses the employer account and T-values, not the employee ones.
            If IsDeductionEmployerShare = True Then
                BOVoucherDetail.AccountNumber = EmployeeRule.EmployerCRAccountNumber
                BOVoucherDetail.TValues = GetTcodeString(StManager, EmployeeRule.MonthlyPayroll.ClusterCode, EmployeeRule.MonthlyPayroll.PropertyCode, EmployeeRule.EmployerCRTvalues, BOTCodeSources, EmployeeRule.MonthlyPayroll)
            Else
                BOVoucherDetail.AccountNumber = EmployeeRule.CRAccountNumber
                BOVoucherDetail.TValues = GetTcodeString(StManager, EmployeeRule.MonthlyPayroll.ClusterCode, EmployeeRule.MonthlyPayroll.PropertyCode, EmployeeRule.CRTvalues, BOTCodeSources, EmployeeRule.MonthlyPayroll)
            End If
        Else
            If IsDeductionEmployerShare = True Then
                BOVoucherDetail.AccountNumber = EmployeeRule.EmployerDBAccountNumber
                BOVoucherDetail.TValues = GetTcodeString(StManager, EmployeeRule.MonthlyPayroll.ClusterCode, EmployeeRule.MonthlyPayroll.PropertyCode, EmployeeRule.EmployerDBTvalues, BOTCodeSources, EmployeeRule.MonthlyPayroll)
            Else
                BOVoucherDetail.AccountNumber = EmployeeRule.DBAccountNumber
                BOVoucherDetail.TValues = GetTcodeString(StManager, EmployeeRule.MonthlyPayroll.ClusterCode, EmployeeRule.MonthlyPayroll.PropertyCode, EmployeeRule.DBTValues, BOTCodeSources, EmployeeRule.MonthlyPayroll)
            End If
        End If

        BOVoucherDetail.RecordDescription = GetVoucherRecordDescription(Description)

        BOVoucherDetail.VacationTypeCode = VacationTypeCode
        BOVoucherDetail.AllowanceCode = AllowanceCode
        BOVoucherDetail.DeductionCode = DeductionCode
        BOVoucherDetail.CurrencyCode = EmployeeRule.MonthlyPayroll.CurrencyCode
        BOVoucherDetail.WorkingHours = WorkingHours

        BOVoucher.BOVoucherDetails.Add(BOVoucherDetail)
    End Sub


        ' UploadFileFTP: as in the Bayan line (003_Raldano/src/Bayan/Business/PR/PR.BankTransferFiles.vb).
        ''' <summary>
        ''' FTPServer must be an ftp URI naming the target file. Any other scheme makes
        ''' WebRequest.Create return a type that cannot convert to FtpWebRequest. The whole file is
        ''' read into memory before sending.
        ''' </summary>
        Public Sub UploadFileFTP(ByVal FTPServer As String, ByVal UserName As String, ByVal UserPassword As String, ByVal FilePath As String)
            Dim request As FtpWebRequest = WebRequest.Create(FTPServer)
            request.Credentials = New Net.NetworkCredential(UserName, UserPassword)
            request.Method = WebRequestMethods.Ftp.UploadFile

            'Load the file
            Dim buffer As Byte() = System.IO.File.ReadAllBytes(FilePath)

            'Upload file
            Using ftpstream As System.IO.Stream = request.GetRequestStream()
                Try
                    ftpstream.Write(buffer, 0, buffer.Length)
                Catch
                    request.Abort()
                    Throw
                End Try
            End Using
        End Sub


        ' ValidateInsertOvertimeSheetwithAssignedRate: as in the Bayan line (003_Raldano/src/Bayan/Business/PR/PR.AssignedRateOvertimeAndSalaryIncreases.vb).
    ''' <summary>
    ''' Field checks run before the database lookup, so an invalid row fails on its values even when
    ''' it is also a duplicate.
    ''' </summary>
    Private Sub ValidateInsertOvertimeSheetwithAssignedRate(Overtime As Overtime)
        ValidateOvertimeWithAssignedRate(Overtime)

        ' A row counts as a duplicate when cluster, property, OT date, document number and
        ' employee all match a stored overtime.
        Dim existingOvertime As Overtime = GetOvertime(Overtime.ClusterCode, _
                                                     Overtime.PropertyCode, _
                                                     Overtime.OTDate, _
                                                     Overtime.DocumentNumber, _
                                                     Overtime.EmployeeNumber)

        If existingOvertime IsNot Nothing Then
            Throw New DuplicateKeyException(MainHelper.GetPropertyName(Of Overtime, String)(Function(t As Overtime) t.EmployeeNumber))

        End If


    End Sub


        ' ValidateOvertime: as in the Bayan line (003_Raldano/src/Bayan/Business/PR/PR.Overtime.vb).
        Private Sub ValidateOvertime(ByVal Overtime As Overtime)

            If String.IsNullOrEmpty(Overtime.ClusterCode) Then
                Throw New RequiredFieldException(Raldano.Core.MainHelper.GetPropertyName(Of Overtime, String)(Function(T) T.ClusterCode))
            End If

            If String.IsNullOrEmpty(Overtime.PropertyCode) Then
                Throw New RequiredFieldException(Raldano.Core.MainHelper.GetPropertyName(Of Overtime, String)(Function(T) T.PropertyCode))
            End If

            If String.IsNullOrEmpty(Overtime.PayMonth) Then
                Throw New RequiredFieldException(Raldano.Core.MainHelper.GetPropertyName(Of Overtime, String)(Function(T) T.PayMonth))
            End If

            ' Comparing with Nothing tests for the default Date value, which is how an unset date
            ' appears here.
            If Overtime.OTDate = Nothing Then
                Throw New RequiredFieldException(Raldano.Core.MainHelper.GetPropertyName(Of Overtime, Date)(Function(T) T.OTDate))
            End If

            If String.IsNullOrEmpty(Overtime.DocumentNumber) Then
                Throw New RequiredFieldException(Raldano.Core.MainHelper.GetPropertyName(Of Overtime, String)(Function(T) T.DocumentNumber))
            End If

            If String.IsNullOrEmpty(Overtime.EmployeeNumber) Then
                Throw New RequiredFieldException(Raldano.Core.MainHelper.GetPropertyName(Of Overtime, String)(Function(T) T.EmployeeNumber))
            End If

            If String.IsNullOrEmpty(Overtime.OTTypeCode) Then
                Throw New RequiredFieldException(Raldano.Core.MainHelper.GetPropertyName(Of Overtime, String)(Function(T) T.OTTypeCode))
            End If

            If Not Overtime.OTRate.HasValue Then
                Throw New RequiredFieldException(Raldano.Core.MainHelper.GetPropertyName(Of Overtime, Decimal?)(Function(T) T.OTRate))
            End If

            ' OTRate is known to have a value here because the check above throws when it is
            ' empty.
            If Overtime.OTRate <= 0 Then
                Throw New InvalidValueException(Raldano.Core.MainHelper.GetPropertyName(Of Overtime, Decimal?)(Function(T) T.OTRate))
            End If

            If Overtime.OTHours <= 0 Then
                Throw New InvalidValueException(Raldano.Core.MainHelper.GetPropertyName(Of Overtime, Decimal)(Function(T) T.OTHours))
            End If

            ' PayRate must exactly equal the rate HR computes for this employee, date and OT rate.
            ' Any other value is rejected, not corrected.
            If Overtime.PayRate <> GetHR.GetOvertimePayRate(Overtime.ClusterCode, Overtime.PropertyCode, Overtime.PayMonth, Overtime.OTDate, Overtime.EmployeeNumber, Overtime.OTRate.GetValueOrDefault) Then
                Throw New InvalidValueException(Raldano.Core.MainHelper.GetPropertyName(Of Overtime, Decimal)(Function(T) T.PayRate))
            End If

            ' The payroll month check runs last, after all field checks have passed.
            ValidatePayrollMonthTransactionByDate(Overtime.ClusterCode, Overtime.PropertyCode, Overtime.PayMonth, Overtime.OTDate, Overtime.EmployeeNumber)

        End Sub


        ' ValidateOvertimeInsert: as in the Bayan line (003_Raldano/src/Bayan/Business/PR/PR.Overtime.vb).
        Private Sub ValidateOvertimeInsert(ByVal Overtime As Overtime)

            ' Required fields are checked first, so the duplicate lookup never runs with empty key
            ' values.
            ValidateOvertime(Overtime)
            Dim OvertimeEntity = GetOvertime(Overtime.ClusterCode, Overtime.PropertyCode, Overtime.OTDate, Overtime.DocumentNumber, Overtime.EmployeeNumber)

            If OvertimeEntity IsNot Nothing Then
                ' A duplicate key is reported against EmployeeNumber.
                Throw New DuplicateKeyException(Raldano.Core.MainHelper.GetPropertyName(Of Overtime, String)(Function(T) T.EmployeeNumber))
            End If

        End Sub


        ' ValidateOvertimeWithAssignedRate: as in the Bayan line (003_Raldano/src/Bayan/Business/PR/PR.AssignedRateOvertimeAndSalaryIncreases.vb).
    Private Sub ValidateOvertimeWithAssignedRate(Overtime As Overtime)

        ' A fixed-amount overtime must carry a zero OTRate. OTRate is nullable, so a Nothing value
        ' makes the condition Nothing, which If treats as False, and the row passes.
        If Not Overtime.OTRate = 0 Then

            Throw New InvalidValueException(MainHelper.GetPropertyName(Of Overtime, Decimal?)(Function(t As Overtime) t.OTRate))
        End If

        ' Together with the check below, this forces PayRate and OTHours to be non-zero as well.
        If Overtime.OTAmount = 0 Then

            Throw New InvalidValueException(MainHelper.GetPropertyName(Of Overtime, Decimal)(Function(t As Overtime) t.OTAmount))
        End If

        ' This is exact decimal equality with no rounding, e.g. PayRate 12.5 × OTHours 8 must
        ' equal an OTAmount of exactly 100. An amount of 100.01, or one rounded by the caller, is
        ' rejected.
        If Not Overtime.PayRate * Overtime.OTHours = Overtime.OTAmount Then

            Throw New InvalidValueException(MainHelper.GetPropertyName(Of Overtime, Decimal)(Function(t As Overtime) t.OTAmount))
        End If


        ' The payroll-month check for the OT date runs only after the amount rules have passed.
        ValidatePayrollMonthTransactionByDate(Overtime.ClusterCode,
                                                       Overtime.PropertyCode,
                                                       Overtime.PayMonth,
                                                       Overtime.OTDate,
                                                       Overtime.EmployeeNumber)
    End Sub


        ' ValidatePayrollCalculation: as in the Bayan line (003_Raldano/src/Bayan/Business/PR/PR.PayrollCalculationValidation.vb).
        ''' <summary>
        ''' Validate Payroll Calculation
        ''' </summary>
        ''' <param name="ClusterCode">Cluster Code</param>
        ''' <param name="PropertyCode">Property Code</param>
        ''' <param name="PayMonth">PayMonth</param>
        Private Sub ValidatePayrollCalculation(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal PayMonth As String)
            'Check Allowances
            Dim UnMappedAllowanceslKeys = GetUnMappedSignificantAllowancesKeys(ClusterCode, PropertyCode)
            'Check Deduction
            Dim UnMapppedDeductionsKeys = GetUnMappeedSignificantDeductionsKeys(ClusterCode, PropertyCode, PayMonth)
            'Raise Error if Any of the significant data is not exist in the property data base
            If UnMappedAllowanceslKeys.Count > 0 OrElse UnMapppedDeductionsKeys.Count > 0 Then
                'Get Allowances Names
                Dim UnMappedAllowanceslNames As List(Of String) = GetUnMappedSignificantAllowancesNames(ClusterCode, UnMappedAllowanceslKeys)
                'Get Deduction Names
                Dim UnMapppedDeductionsNames As List(Of String) = GetUnMappedSignificantDeductionNames(ClusterCode, UnMapppedDeductionsKeys)
                'Raise error
                Throw New UnMappedSignificantData(UnMappedAllowanceslNames, UnMapppedDeductionsNames)
            End If
        End Sub


        ' ValidforDelete: as in the Bayan line (003_Raldano/src/Bayan/Business/PR/PR.MonthlyPayrollAllowances.vb).
        ''' <summary>
        ''' A row can be deleted only when neither CalculatedAmount nor OriginalAmount is positive.
        ''' Null counts as 0, so a row with both null can be deleted.
        ''' </summary>
        Private Function ValidforDelete(MonthlyAllowance As MonthlyPayrollAllowance)
            Return If(MonthlyAllowance.CalculatedAmount.GetValueOrDefault <= 0 AndAlso MonthlyAllowance.OriginalAmount.GetValueOrDefault <= 0, True, False)
        End Function


        ' AddInListParameters: as in the Bayan line (003_Raldano/src/Bayan/Business/PR/PR.BankTransferFiles.vb).
        Private Shared Function AddInListParameters(ByVal Command As SqlClient.SqlCommand, ByVal Prefix As String, ByVal ListText As String) As String
            Dim values As New List(Of String)
            Dim current As New System.Text.StringBuilder()
            Dim inQuotes As Boolean = False
            Dim hasValue As Boolean = False
            Dim text As String = If(ListText, "")
            Dim pos As Integer = 0
            While pos < text.Length
                Dim c As Char = text(pos)
                If inQuotes Then
                    If c = "'"c Then
                        If pos + 1 < text.Length AndAlso text(pos + 1) = "'"c Then
                            current.Append("'"c)
                            pos += 1
                        Else
                            inQuotes = False
                        End If
                    Else
                        current.Append(c)
                    End If
                ElseIf c = "'"c Then
                    inQuotes = True
                    ' An opening quote marks a value even if nothing follows, so '' yields an
                    ' empty-string value.
                    hasValue = True
                ElseIf c = ","c Then
                    If hasValue Then values.Add(current.ToString())
                    current.Clear()
                    hasValue = False
                ElseIf Not Char.IsWhiteSpace(c) Then
                    current.Append(c)
                    hasValue = True
                End If
                pos += 1
            End While
            If hasValue Then values.Add(current.ToString())
            ' With no values, "NULL" is returned so the IN clause stays valid SQL and matches no
            ' rows.
            If values.Count = 0 Then Return "NULL"
            Dim names As New List(Of String)
            For idx = 0 To values.Count - 1
                ' Names are the prefix plus an index, so a prefix must be used only once per
                ' command.
                Dim name As String = Prefix & idx.ToString()
                Command.Parameters.AddWithValue(name, values(idx))
                names.Add(name)
            Next
            Return String.Join(",", names)
        End Function


        ' CalculateIncomeTaxExemptions: as in the Bayan line (003_Raldano/src/Bayan/Business/PR/PR.TaxableIncomeAndExemptions.vb).
    Private Sub CalculateIncomeTaxExemptions(ByVal Employee As Entities.Employee, ByVal PayrollMonth As Entities.PayrollMonth, ByVal EmployeeMonthlyPayroll As Entities.MonthlyPayroll, ByVal MainSetup As Entities.MainSetup, ByVal IncomeTaxSetup As Entities.IncomeTaxSetup, ByVal Commit As Boolean)

        If SuspnededEmployee Then
            Return
        End If

        ' The income is converted by the payroll's exchange rate; a missing rate gives 0 taxable
        ' income.
        Dim TaxableIncome = Convert.ToDouble(EmployeeMonthlyPayroll.TaxableIncome.GetValueOrDefault) * EmployeeMonthlyPayroll.ExchangeRate.GetValueOrDefault

        '---------------------------------
        'calculate deduction days
        '---------------------------------

        Dim DeductionDays As Decimal

        ' When exemptions are not based on paid days, DeductionDays stays 0.
        If IncomeTaxSetup.ExemptionsBasedOnPaidDays Then

            Dim FutureEmployeeExtraDays = GetHR.GetFutureTerminationEmployeeExtraDays(Employee, PayrollMonth, MainSetup.MonthDaysModeCode)
            DeductionDays = GetEmployeeDeductionDays(EmployeeMonthlyPayroll, FutureEmployeeExtraDays)

        End If

        '------------------------------------------------
        'calculate and apply employee income tax exemptions 
        '------------------------------------------------

        If Employee.DeductIncomeTax Then

            Dim EmployeeExemptionTypes = GetEmployeeIncomeTaxExemptionTypes(Employee).ToList

            ' If the employee has no exemption types of their own, the cluster's types are used
            ' instead.
            If EmployeeExemptionTypes.Count = 0 Then
                EmployeeExemptionTypes = GetIncomeTaxExemptionTypes(Employee.ClusterCode).ToList
            End If

            Dim TaxExemptionValues As New Dictionary(Of String, Decimal)
            Dim StudentExemptionValues As Dictionary(Of String, Decimal)
            Dim FamilyExemptionValues As Dictionary(Of String, Decimal)

            For Each ExemptionType In EmployeeExemptionTypes

                Select Case ExemptionType.ExemptionTypeID
                    Case 1
                        TaxExemptionValues = GetEmployeeAllowancesExemptions(Employee, PayrollMonth, EmployeeMonthlyPayroll, IncomeTaxSetup)

                    Case 2
                        TaxExemptionValues = GetEmployeeDeductionsExemptions(EmployeeMonthlyPayroll, IncomeTaxSetup)

                    Case 3
                        TaxExemptionValues = GetEmployeeSalaryExemptions(Employee, IncomeTaxSetup, CDec(TaxableIncome))

                    Case 4
                        TaxExemptionValues = GetEmployeePersonalExemptions(Employee, PayrollMonth, EmployeeMonthlyPayroll, IncomeTaxSetup, MainSetup, DeductionDays)

                    Case 5
                        StudentExemptionValues = GetEmployeeStudentExemptions(Employee, PayrollMonth, EmployeeMonthlyPayroll, IncomeTaxSetup, MainSetup, DeductionDays)
                        FamilyExemptionValues = GetEmployeeFamilyExemptions(Employee, PayrollMonth, EmployeeMonthlyPayroll, IncomeTaxSetup, MainSetup, DeductionDays)
                        ' ToDictionary throws if the student and family results share a key, so
                        ' their keys must be distinct.
                        TaxExemptionValues = StudentExemptionValues.Concat(FamilyExemptionValues).ToDictionary(Function(item) item.Key, Function(item) item.Value)

                    Case 6
                        TaxExemptionValues = GetEmployeeSpecialExemptions(Employee, PayrollMonth, EmployeeMonthlyPayroll, IncomeTaxSetup, MainSetup, DeductionDays)
                End Select

                ' Each exemption type starts from what the previous types left. The ByRef call
                ' writes the reduced amount back, and the loop stops once nothing taxable remains,
                ' so later types are never applied.
                Dim RemainingTaxableIncome As Decimal = CDec(TaxableIncome)
                ApplyEmployeeIncomeTaxExemptions(EmployeeMonthlyPayroll, TaxExemptionValues, ExemptionType.ExemptionTypeID, RemainingTaxableIncome, False)
                TaxableIncome = Convert.ToDouble(RemainingTaxableIncome)

                If TaxableIncome <= 0 Then Exit For

            Next

        End If

        ' Rows inserted by the exemptions are saved once here; the per-type calls pass False.
        SaveChanges(Commit)

    End Sub


        ' CalculateReturnIncomeTaxAlowance: as in the Bayan line (003_Raldano/src/Bayan/Business/PR/PR.DeductionsAndTaxableIncome.vb).
    Private Sub CalculateReturnIncomeTaxAlowance(Employee As Entities.Employee, EmployeeMonthlyPayroll As MonthlyPayroll, ReturnIncomeTaxAllowance As Allowance, Commit As Boolean)

        ' Also checks ReturnIncomeTax, so callers need not test it first.
        If SuspnededEmployee Or Not Employee.ReturnIncomeTax Then Exit Sub

        ' The allowance equals the tax calculated so far, with null read as zero, and carries the
        ' full total days.
        Dim AllowanceAmount As Decimal = EmployeeMonthlyPayroll.IncomeTax.GetValueOrDefault
        Dim DaysAmount As Decimal = EmployeeMonthlyPayroll.TotalDays.GetValueOrDefault
        UpdateEmployeeMonthlyPayrollAllowance(Employee, EmployeeMonthlyPayroll, EmployeeMonthlyPayroll.PayMonth, EmployeeMonthlyPayroll.PayMonth, _
                                              ReturnIncomeTaxAllowance.AllowanceCode, Nothing, AllowanceAmount, Decimal.Zero, DaysAmount, Commit)
    End Sub


        ' CalculateTaxableIncome: as in the Bayan line (003_Raldano/src/Bayan/Business/PR/PR.DeductionsAndTaxableIncome.vb).
    Private Sub CalculateTaxableIncome(Employee As Entities.Employee, PayrollMonth As Entities.PayrollMonth, EmployeeMonthlyPayroll As Entities.MonthlyPayroll, IncomeTaxSetup As IncomeTaxSetup, BonusSalarysetup As BonusSalarySetup, BonusSalaryAllowance As Allowance, Commit As Boolean)
        ' Leaves TaxableIncome as it was for suspended employees.
        If SuspnededEmployee Then Exit Sub
        ' Stays zero unless income tax is deducted.
        Dim TaxableAmount As Decimal = Decimal.Zero
        If Employee.DeductIncomeTax Then
            ' Fixed-tax employees always use the monthly figure, even under incremental
            ' calculation.
            If IncomeTaxSetup.UseIncrementalCalculation AndAlso Not Employee.FixedIncomeTax Then
                TaxableAmount = GetCalculatedYearlyTaxableIncome(Employee, PayrollMonth, EmployeeMonthlyPayroll, _
                    IncomeTaxSetup.TaxRoundingDecimals)
            Else
                TaxableAmount = GetCalculatedMonthlyTaxableIncome(Employee, PayrollMonth, EmployeeMonthlyPayroll, BonusSalarysetup, _
                    BonusSalaryAllowance, IncomeTaxSetup.TaxRoundingDecimals)
            End If
            ' Rounded in the tax's own currency first. The product with the exchange rate is not
            ' rounded again. A null rate makes the taxable amount zero.
            TaxableAmount = Math.Round(TaxableAmount, IncomeTaxSetup.TaxRoundingDecimals, MidpointRounding.AwayFromZero)
            TaxableAmount = Convert.ToDouble(TaxableAmount) * _
                EmployeeMonthlyPayroll.ExchangeRate.GetValueOrDefault()
            InsertMonthlyPayrollTaxCalculation(EmployeeMonthlyPayroll, _
                                               New AnonymousTypes.SystemLexicon("TaxableIncomeBeforeExemptions").LexiconValue, _
                                               Decimal.Zero, TaxableAmount, "T", Nothing, Nothing, Nothing, False)
            EmployeeMonthlyPayroll.TaxableIncome = TaxableAmount
        Else
            ' Nothing rather than zero marks an employee whose tax is not deducted.
            EmployeeMonthlyPayroll.TaxableIncome = Nothing
        End If
        SaveChanges(Commit)
    End Sub


        ' GetEmployeeDeductionDays: as in the Bayan line (003_Raldano/src/Bayan/Business/PR/PR.DeductionsAndTaxableIncome.vb).
    Private Function GetEmployeeDeductionDays(MonthlyPayroll As Entities.MonthlyPayroll, FutureTerminationEmployeeExtraDays As Integer) As Decimal
        Dim DeductionDays As Decimal = FutureTerminationEmployeeExtraDays
        ' Total days less APVOF days less the extra days. Example: 30 - 4 - 2 = 24. No lower bound
        ' is applied.
        Dim TotalDeductionDays As Decimal? = MonthlyPayroll.TotalDays - MonthlyPayroll.APVOFDays - DeductionDays
        Return TotalDeductionDays
    End Function


        ' GetEmployeeMonthlyPayrollVacations: as in the Bayan line (003_Raldano/src/Bayan/Business/PR/PR.MonthlyPayrollVacations.vb).
        Private Function GetEmployeeMonthlyPayrollVacations(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal PayMonth As String, ByVal EmployeeNumber As String) As IQueryable(Of MonthlyPayrollVacation)

            'Return The EmployeeMonthlyPayrollVacations With The Specified ClusterCode, PropertyCode,PayMonth, EmployeeNumber
            Return GetMonthlyPayrollVacations(ClusterCode, PropertyCode, PayMonth).Where(Function(X) X.EmployeeNumber = EmployeeNumber)

        End Function


        ' GetEmployeeProfileAllowancesViewBeforePayrollCalculation: as in the Bayan line (003_Raldano/src/Bayan/Business/PR/PR.vb).
        Public Function GetEmployeeProfileAllowancesViewBeforePayrollCalculation(ByVal Employee As Entities.Employee, ByVal PayrollMonth As Entities.PayrollMonth, ByVal AllowanceMode As String) As List(Of EmployeeRecurringAllowance)

            Dim EmployeeProfileAllowances As List(Of EmployeeRecurringAllowance) = (From EmployeeAlowance In GetEmployeeProfileAllowances(Employee.ClusterCode, Employee.PropertyCode, Employee.EmployeeNumber, AllowanceMode, False, PayrollMonth.FirstDate, PayrollMonth.LastDate).ToList
                                                                                    Let EmployeeAllowanceAmount As Decimal = GetEmployeeAllowanceCalculatedAmountBeforeforPayrollCalculation(PayrollMonth, Employee.CurrentBasicSalary.GetValueOrDefault, EmployeeAlowance, EmployeeCurrencyDecimals:=Employee.Currency.CurrencyDecimals)
                                                                                    Select New EmployeeRecurringAllowance() With {.AllowanceCode = EmployeeAlowance.AllowanceCode, .AllowanceAmount = EmployeeAllowanceAmount}).ToList
            Return EmployeeProfileAllowances
        End Function

        Private Function GetEmployeeProfileAllowancesViewBeforePayrollCalculation(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal EmployeeNumber As String, ByVal AllowanceMode As String, ByVal IgnoreDateRange As Boolean, ByVal MonthFirstDate As Date, ByVal MonthLastDate As Date) As List(Of EmployeeRecurringAllowance)
            'get employee hr
            Dim Employee As Employee = GetHR.GetEmployee(ClusterCode, PropertyCode, EmployeeNumber)

            'get profile allowance
            Dim EmployeeProfileAllowances As List(Of EmployeeRecurringAllowance) = (From EmployeeAlowance In GetEmployeeProfileAllowances(ClusterCode, PropertyCode, EmployeeNumber, "ALL", False, MonthFirstDate, MonthLastDate).ToList
                                                                                    Let EmployeeAllowanceAmount As Decimal = GetEmployeeAllowanceCalculatedAmountBeforeforPayrollCalculation(Nothing, Employee.CurrentBasicSalary.GetValueOrDefault, EmployeeAlowance, EmployeeCurrencyDecimals:=Employee.Currency.CurrencyDecimals)
                                                                                    Select New EmployeeRecurringAllowance() With {.AllowanceCode = EmployeeAlowance.AllowanceCode, .AllowanceAmount = EmployeeAllowanceAmount}).ToList
            Return EmployeeProfileAllowances
        End Function


        ' GetEmployeeRecurringAllowancesViewForCalculation: as in the Bayan line (003_Raldano/src/Bayan/Business/PR/PR.vb).
        ''' <summary>
        ''' Profile allowances come first and property allowances are appended, so posting follows
        ''' that order.
        ''' </summary>
        Private Function GetEmployeeRecurringAllowancesViewForCalculation(ByVal Employee As Entities.Employee, ByVal PayrollMonth As Entities.PayrollMonth _
                                                                          , ByVal EmployeeMonthlyPayroll As Entities.MonthlyPayroll, ByVal MainSetup As Entities.MainSetup, ByVal PayrollSetup As Entities.PayrollSetup) As List(Of EmployeeRecurringAllowance)

            'get employee profile allowance
            Dim EmployeeRecurringAllowances As List(Of EmployeeRecurringAllowance) = GetEmployeeProfileAllowancesViewForCaclulation(Employee, PayrollMonth, EmployeeMonthlyPayroll, MainSetup)

            'get employee property allowance
            EmployeeRecurringAllowances.AddRange(GetEmployeePropertyAllowancesViewForCalculation(Employee, PayrollMonth, EmployeeMonthlyPayroll, MainSetup, PayrollSetup))
            Return EmployeeRecurringAllowances

        End Function


        ' GetEmployeeVacationDaysAffectingAllowance: as in the Bayan line (003_Raldano/src/Bayan/Business/PR/PR.EmployeeEntitlements.vb).
        ''' <summary>
        ''' Sum of the affecting vacation days within entitlement for all types, plus the days
        ''' beyond entitlement for the flagged types.
        ''' </summary>
        Private Function GetEmployeeVacationDaysAffectingAllowance( _
            ByVal Employee As Employee, ByVal PayrollMonth As PayrollMonth, _
            ByVal MonthDaysModeCode As String, ByVal AccruedVacationsOnOffDaysPaid As Boolean, _
            ByVal Allowance As Allowance, _
            ByVal VacationPeriodStartDate As Date, ByVal VacationPeriodEndDate As Date) As Decimal

            Dim AllowanceVacationsDays As Decimal = 0

            'Get Employee  Days affecting allowence not exceeding entitlement 
            AllowanceVacationsDays += GetEmployeeVacationDaysAffectingAllowanceNotExceedingEntitlement( _
                Employee, PayrollMonth, VacationPeriodStartDate, VacationPeriodEndDate, Allowance.AllowanceCode, MonthDaysModeCode, AccruedVacationsOnOffDaysPaid)

            'Get Employee holiday Days affecting allowence after exceeding entitlement 
            AllowanceVacationsDays += GetEmployeeVacationDaysAffectingAllowanceExceedingEntitlement( _
                Employee, PayrollMonth, VacationPeriodStartDate, VacationPeriodEndDate, PayrollMonth.EndDate, Allowance.AllowanceCode, MonthDaysModeCode, AccruedVacationsOnOffDaysPaid)

            Return AllowanceVacationsDays
        End Function

        Private Function GetEmployeeVacationDaysAffectingAllowance( _
            ByVal Employee As Employee, ByVal PayrollMonth As PayrollMonth, _
            ByVal VacationPeriodStartDate As Date, ByVal VacationPeriodEndDate As Date, _
            ByVal AllowanceCode As String, ByVal VacationTypeCode As String, _
            ByVal MonthDaysModeCode As String, _
            ByVal AccruedVacationsOnOffDaysPaid As Boolean, _
            ByVal ExceedingEntitlment As Boolean) As Decimal

            ' Month days mode "4" together with paid accrued vacations on off days chooses the
            ' variant that excludes off days. Every other combination uses the one that does not.
            If MonthDaysModeCode = "4" AndAlso AccruedVacationsOnOffDaysPaid Then
                Return GetEmployeeVacationDaysAffectingAllowanceExcludingOffDays( _
                            Employee, PayrollMonth, VacationPeriodStartDate, VacationPeriodEndDate, AllowanceCode, VacationTypeCode, ExceedingEntitlment)
            Else
                Return GetEmployeeVacationDaysAffectingAllowanceWithoutExcludingOffDays( _
                            Employee, PayrollMonth, VacationPeriodStartDate, VacationPeriodEndDate, AllowanceCode, VacationTypeCode, ExceedingEntitlment)
            End If

        End Function


        ' GetEmployeeVacationsByPayrollMonth: as in the Bayan line (003_Raldano/src/Bayan/Business/PR/PR.MonthlyPayrollPersistence.vb).
        Private Function GetEmployeeVacationsByPayrollMonth(ByVal ClusterCode As String, _
                                                            ByVal PropertyCode As String, _
                                                            ByVal EmployeeNumber As String, _
                                                            ByVal PayMonth As String, _
                                                            ByVal AdjustmentFlag As String) As IQueryable(Of Entities.EmployeeVacation)

            Dim EmployeeVacations As IQueryable(Of Entities.EmployeeVacation)

            EmployeeVacations = GetHR().GetEmployeeVacations(ClusterCode, PropertyCode, EmployeeNumber)

            ' An empty or null AdjustmentFlag matches every flag, so all of the employee's
            ' vacations for the month are returned.
            Dim result As IQueryable(Of Entities.EmployeeVacation) = From vacation In EmployeeVacations Where vacation.PayMonth = PayMonth AndAlso (String.IsNullOrEmpty(AdjustmentFlag) OrElse vacation.AdjustmentFlag = AdjustmentFlag)

            Return result

        End Function


        ' GetEmployeeYearlyTakenVacation: as in the Bayan line (003_Raldano/src/Bayan/Business/PR/PR.AutoCreditDeductionAndIndemnity.vb).
        Private Function GetEmployeeYearlyTakenVacation(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal EmployeeNumber As String, ByVal PayrollMonth As String, ByVal VacationTypeCode As String) As Decimal
            ' Expects the "MM/yyyy" form. For January FromMonth is 0, the loop does not run, and
            ' the result is 0.
            Dim FromMonth = CInt(Left(PayrollMonth, 2)) - 1
            Dim Year = Right(PayrollMonth, 4)
            Dim TotalTakenDays As Decimal = 0
            Dim Vacation As Raldano.Daltedex.Entities.MonthlyPayrollVacation
            For i = 1 To FromMonth
                PayrollMonth = CStr(i).PadLeft(2, "0"c) & "/" & Year
                Vacation = GetEmployeeMonthlyPayrollVacation(ClusterCode, PropertyCode, PayrollMonth, EmployeeNumber, VacationTypeCode)
                If Not Vacation Is Nothing Then
                    TotalTakenDays = TotalTakenDays + Vacation.Taken.GetValueOrDefault
                End If
            Next
            Return TotalTakenDays
        End Function


        ' GetExternalInterfaces: as in the Bayan line (003_Raldano/src/Bayan/Business/PR/PR.BankTransferFiles.vb).
        Private Function GetExternalInterfaces(ByVal ClusterCode As String, ByVal PropertyCode As String) As IQueryable(Of ExternalInterface)
            Dim ExternalInterfacePrst As New ExternalInterfacePrst(DataContext)
            Return (From EI In ExternalInterfacePrst.GetAll Where EI.ClusterCode = ClusterCode AndAlso EI.PropertyCode = PropertyCode)
        End Function


        ' GetMonthlyPayrollAcrualPaymentsByEmployeeNumber: as in the Bayan line (003_Raldano/src/Bayan/Business/PR/PR.vb).
        Private Function GetMonthlyPayrollAcrualPaymentsByEmployeeNumber(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal PayMonth As String, ByVal EmployeeNumber As String) As IQueryable(Of Entities.MonthlyPayrollAccrualPayment)
            ' Returns a deferred query; each caller's enumeration hits the database.
            Return (New MonthlyPayrollAccrualPaymentPrst(DataContext)).GetAll.Where(Function(A) A.ClusterCode = ClusterCode AndAlso A.PropertyCode = PropertyCode AndAlso A.PayMonth = PayMonth AndAlso A.EmployeeNumber = EmployeeNumber)
        End Function


        ' GetMonthlyPayrollCityLegers: as in the Bayan line (003_Raldano/src/Bayan/Business/PR/PR.CityLedger.vb).
    ''' <summary>
    ''' This is the base filter by cluster, property and month; the other ledger queries narrow it
    ''' further.
    ''' </summary>
    Private Function GetMonthlyPayrollCityLegers(ClusterCode As String, PropertyCode As String, PayMonth As String) As IQueryable(Of Entities.MonthlyPayrollCityLedger)

        Return New Persistence.DBContext.MonthlyPayrollCityLedgerPrst(DataContext).GetAll().
            Where(Function(CityLedger) CityLedger.ClusterCode = ClusterCode And
                  CityLedger.PropertyCode = PropertyCode And
                  CityLedger.PayMonth = PayMonth)

    End Function


        ' GetOvertimeByPayrollMonth: as in the Bayan line (003_Raldano/src/Bayan/Business/PR/PR.Overtime.vb).
        Private Function GetOvertimeByPayrollMonth(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal PayMonth As String) As IQueryable(Of Overtime)

            Dim OvertimePrst As New OvertimePrst(DataContext)

            Dim OvertimeEntityQry = OvertimePrst.GetAll

            Dim OvertimeQry = From Overtime In OvertimeEntityQry _
                            Where Overtime.ClusterCode = ClusterCode _
                            AndAlso Overtime.PropertyCode = PropertyCode _
                            AndAlso Overtime.PayMonth = PayMonth
            ' The query is deferred and runs only when the caller enumerates it.
            Return OvertimeQry

        End Function


        ' GetTotalAccruedOvertimeDays: as in the Bayan line (003_Raldano/src/Bayan/Business/PR/PR.Overtime.vb),
        ' where the days are worked out from the overtime type; a Daltedex overtime row stores its
        ' days (OTDays).
        Private Function GetTotalAccruedOvertimeDays(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal PayMonth As String, ByVal EmployeeNumber As String) As Decimal
            ' Only the employee's accrued rows of the month count; with none the sum is 0.
            Return (From Overtime In GetOvertimeByPayrollMonth(ClusterCode, PropertyCode, PayMonth)
                    Where Overtime.EmployeeNumber = EmployeeNumber AndAlso Overtime.Accrued).ToList.
                    Sum(Function(S) S.OTDays.GetValueOrDefault)
        End Function


        ' GetTotalEmployeeIncreasesUpToPayrollMonth: as in the Bayan line (003_Raldano/src/Bayan/Business/PR/PR.MonthlyPayrollPreparation.vb).
      Private Function GetTotalEmployeeIncreasesUpToPayrollMonth(ByVal Employee As Employee, ByVal PayrollMonth As PayrollMonth, ByVal ApplyMidMonthIncreaseToBasicSalary As Boolean) As Decimal
         Dim employeeIncreases = GetEmployeeMovementIncreasesUpToPayrollMonth(Employee, PayrollMonth, ApplyMidMonthIncreaseToBasicSalary).ToList()

         Dim total = employeeIncreases.Select(Function(i) i.Increas).Sum

         Return total
      End Function


        ' GetUnMappedSignificantAllowancesKeys: as in the Bayan line (003_Raldano/src/Bayan/Business/PR/PR.PayrollCalculationValidation.vb).
        ''' <summary>
        ''' Get UnMapped Significant Allowance Keys
        ''' </summary>
        ''' <param name="ClusterCode">ClusterCode</param>
        ''' <param name="PropertyCode">PropertyCode</param>
        ''' <returns></returns> 
        Private Function GetUnMappedSignificantAllowancesKeys(ByVal ClusterCode As String, ByVal PropertyCode As String) As List(Of String)
            'Declare Key List
            Dim AllowanceKeys As New List(Of String)
            'Get Bonus Salary Setup
            Dim BonusSalarySetup = GetST.GetBonusSalarySetup(ClusterCode, PropertyCode)
            'Check if Using Bonus Salary
            If BonusSalarySetup.UseBonuSalary Then
                'Chekt Bonus should be mapped
                Dim BonusAllowance = GetST.GetPropertySignificantAllowance(ClusterCode, PropertyCode, "BON")
                'Chect if Bonus is Mapped
                If BonusAllowance Is Nothing Then AllowanceKeys.Add("BON")
            End If
            'Basic Salary Allowance if EndOfService should be mapped
            Dim BasciSalaryAllowance = GetST.GetPropertySignificantAllowance(ClusterCode, PropertyCode, "BSD")
            'Check if Basic Salary is Mapped
            If BasciSalaryAllowance Is Nothing Then AllowanceKeys.Add("BSD")
            'Overtime Allowance if Over Time should be mapped
            Dim OvertimeAllowance = GetST.GetPropertySignificantAllowance(ClusterCode, PropertyCode, "OVT")
            'Check if Overtime is Mapped
            If OvertimeAllowance Is Nothing Then AllowanceKeys.Add("OVT")
            'Check if there is an employee seted up as Return SS Allowance
            If IsReturnSocialSecurityAllowanceUsed(ClusterCode, PropertyCode) Then
                'Chekt Return SS allowance
                Dim ReturnSSAllowance = GetST.GetPropertySignificantAllowance(ClusterCode, PropertyCode, "RSS")
                'Chect if ReturnSocialSecurity is Mapped
                If ReturnSSAllowance Is Nothing Then AllowanceKeys.Add("RSS")
            End If
            'Check if there is an employee seted up as Return TAX Allowance
            If IsReturnIncomeTaxAllowanceUsed(ClusterCode, PropertyCode) Then
                'Chekt Return Income tax allowance
                Dim ReturnIncomeTaxAllowance = GetST.GetPropertySignificantAllowance(ClusterCode, PropertyCode, "RTX")
                'Chect if ReturnIncomeTax is Mapped
                If ReturnIncomeTaxAllowance Is Nothing Then AllowanceKeys.Add("RTX")
                'Check if Totals Allowance is Mapped
                Dim TotalsAllowance = GetST.GetPropertySignificantAllowance(ClusterCode, PropertyCode, "TOT")
                'Check if Totals Allowance is Mapped
                If TotalsAllowance Is Nothing Then AllowanceKeys.Add("TOT")
            End If
            'Get Service Charge Setup
            Dim ServiceChargeSetup = GetST.GetServiceChargeSetup(ClusterCode, PropertyCode)
            'Check if Service Charge is used
            If ServiceChargeSetup.UseServiceCharge Then
                'Chekt Service Charge Allowance
                Dim ServiceChargeAllowance = GetST.GetPropertySignificantAllowance(ClusterCode, PropertyCode, "SCH")
                'Check if Service Charge is Mapped
                If ServiceChargeAllowance Is Nothing Then AllowanceKeys.Add("SCH")
            End If
            'Get Ticket Setup
            Dim TicketSetup = GetST.GetTicketSetup(ClusterCode, PropertyCode)
            'Check if TicketAccruals is used
            If TicketSetup.UseTicketAccruals Then
                'Chekt Ticket Allowance
                Dim TicketAllowance = GetST.GetPropertySignificantAllowance(ClusterCode, PropertyCode, "TKT")
                'Check if Ticket is Mapped
                If TicketAllowance Is Nothing Then AllowanceKeys.Add("TKT")
            End If
            'Return Allowance Keys
            Return AllowanceKeys
        End Function


        ' GetUnMappedSignificantAllowancesNames: as in the Bayan line (003_Raldano/src/Bayan/Business/PR/PR.PayrollCalculationValidation.vb).
        ''' <summary>
        ''' Get UnMapped Significant Allowances Names
        ''' </summary>
        ''' <param name="ClusterCode">ClusterCode</param>
        ''' <param name="AllowanceKeys">Allowance Keys</param>
        ''' <returns></returns>
        Private Function GetUnMappedSignificantAllowancesNames(ByVal ClusterCode As String, ByVal AllowanceKeys As List(Of String)) As List(Of String)
            'Declare Data
            Dim UnMappedAllowanceslNames As New List(Of String)
            ' Names are looked up by cluster only, because the key is by definition not mapped for
            ' the property. One name is added per key in key order, so the error lists them in the
            ' order the checks ran. An empty key list gives an empty name list.
            For Each AllowanceKey In AllowanceKeys
                'Get Significant Allowance
                Dim UnMappedAllowance = GetST.GetSignificantAllowance(ClusterCode, AllowanceKey)
                'Add Allowance Name
                UnMappedAllowanceslNames.Add(UnMappedAllowance.AllowanceDescription)
            Next
            'Return UnMappedAllowanceslNames
            Return UnMappedAllowanceslNames
        End Function


        ' GetUnMappedSignificantDeductionNames: as in the Bayan line (003_Raldano/src/Bayan/Business/PR/PR.PayrollCalculationValidation.vb).
        ''' <summary>
        ''' Get UnMapped Deduction Names.
        ''' </summary>
        ''' <param name="ClusterCode">ClusterCode</param>
        ''' <param name="DeductionKeys">Deduction Keys</param>
        ''' <returns></returns>
        Private Function GetUnMappedSignificantDeductionNames(ByVal ClusterCode As String, ByVal DeductionKeys As List(Of String)) As List(Of String)
            'Declare Data
            Dim UnMappedDeductionNames As New List(Of String)
            ' Names are looked up by cluster only, because the key is not mapped for the property.
            ' Output keeps key order, one name per key, and an empty key list gives an empty list.
            For Each DeductionKey In DeductionKeys
                'Get Significant Deduction
                Dim UnMappedDeduction = GetST.GetSignificantDeduction(ClusterCode, DeductionKey)
                'Add Deduction Name
                UnMappedDeductionNames.Add(UnMappedDeduction.DeductionDescription)
            Next
            'Return UnMappedDeductionNames
            Return UnMappedDeductionNames
        End Function


        ' GetUnMappeedSignificantDeductionsKeys: as in the Bayan line (003_Raldano/src/Bayan/Business/PR/PR.PayrollCalculationValidation.vb).
        ''' <summary>
        ''' Get UnMapped Significant Deductions Keys
        ''' </summary>
        ''' <param name="ClusterCode">ClusterCode</param>
        ''' <param name="PropertyCode">PropertyCode</param>
        ''' <param name="PayMonth">PayMonth</param>
        ''' <returns></returns>
        Private Function GetUnMappeedSignificantDeductionsKeys(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal PayMonth As String) As List(Of String)
            'Declare Key List
            Dim UnMapppedDeductionsKeys As New List(Of String)
            'Check if Salary Advances Deduction is Used.
            If IsSalaryAdvancesDeductionUsed(ClusterCode, PropertyCode, PayMonth) Then
                'Check Advance Deduction is Mapped
                Dim AdvanceDeduction = GetST.GetPropertySignificantDeduction(ClusterCode, PropertyCode, "ADV")
                'Check if Advance Deduction is NULL
                If AdvanceDeduction Is Nothing Then UnMapppedDeductionsKeys.Add("ADV")
            End If
            'Check Basic Salary Deduction is Mapped
            Dim BasicSalaryDeduction = GetST.GetPropertySignificantDeduction(ClusterCode, PropertyCode, "BSD")
            'Check if Basic Salary Deduction is NULL
            If BasicSalaryDeduction Is Nothing Then UnMapppedDeductionsKeys.Add("BSD")
            'Check if there is an employee have Money Lend from City Legder.
            If IsCityLedgerDeductionUsed(ClusterCode, PropertyCode, PayMonth) Then
                'Check CityLedger Deduction is Mapped
                Dim CityLedgerDeduction = GetST.GetPropertySignificantDeduction(ClusterCode, PropertyCode, "CLD")
                'Check if CityLedger Deduction is NULL
                If CityLedgerDeduction Is Nothing Then UnMapppedDeductionsKeys.Add("CLD")
            End If
            'Check MedicalInsurance Deduction is Mapped
            Dim MedicalInsuranceDeduction = GetST.GetPropertySignificantDeduction(ClusterCode, PropertyCode, "MDI")
            'Check if MedicalInsurance Deduction is NULL
            If MedicalInsuranceDeduction Is Nothing Then UnMapppedDeductionsKeys.Add("MDI")

            'Check if Social Security Deduction is Used and Not Mapped
            If IsSocialSecurityDeductionMapped(ClusterCode, PropertyCode) = False Then UnMapppedDeductionsKeys.Add("SSD")
            'Check if Income Tax Deduction is Used and Not Mapped
            If IsIncomeTaxDeductionMapped(ClusterCode, PropertyCode) = False Then UnMapppedDeductionsKeys.Add("TAX")
            'Return Deduction Keys
            Return UnMapppedDeductionsKeys
        End Function


        ' InsertMonthlyPayrollForCalculation: as in the Bayan line (003_Raldano/src/Bayan/Business/PR/PR.MonthlyPayrollPersistence.vb).
        Private Sub InsertMonthlyPayrollForCalculation(ByVal Employee As Entities.Employee, _
                                                       ByVal PayrollMonth As Entities.PayrollMonth, _
                                                       ByVal Commit As Boolean)
            Dim MonthlyPayrollEntity As New Entities.MonthlyPayroll

            SetMonthlyPayrollBasicData(Employee, PayrollMonth, MonthlyPayrollEntity)
            SetMonthlyPayrollCalculationData(Employee, PayrollMonth, MonthlyPayrollEntity)

            InsertMonthlyPayroll(MonthlyPayrollEntity, Commit)

            ' The new record is added to the employee's in-memory collection, so later steps in
            ' the same run can see it without a reload.
            Employee.MonthlyPayrolls.Add(MonthlyPayrollEntity)
        End Sub


        ' InsertMonthlyPayrollForSheets: as in the Bayan line (003_Raldano/src/Bayan/Business/PR/PR.MonthlyPayrollPersistence.vb).
        Private Sub InsertMonthlyPayrollForSheets(ByVal ClusterCode As String, _
                                                  ByVal PropertyCode As String, _
                                                  ByVal PayMonth As String, _
                                                  ByVal EmployeeNumber As String, Commit As Boolean)

            ' Sheet records get basic data only. Calculation fields such as Terminated and
            ' IndemnitySalary are not set here.
            Dim Employee As Entities.Employee = GetHR().GetEmployee(ClusterCode, PropertyCode, EmployeeNumber)

            Dim PayrollMonth As Entities.PayrollMonth = GetPayrollMonth(ClusterCode, PropertyCode, PayMonth)
            Dim MonthlyPayrollEntity As New Entities.MonthlyPayroll
            SetMonthlyPayrollBasicData(Employee, PayrollMonth, MonthlyPayrollEntity)

            InsertMonthlyPayroll(MonthlyPayrollEntity, Commit)
        End Sub


        ' InsertMonthlyPayrollTaxCalculation: as in the Bayan line (003_Raldano/src/Bayan/Business/PR/PR.MonthlyPayrollTaxCalculation.vb).
        Private Sub InsertMonthlyPayrollTaxCalculation(ByVal EmployeeMonthlyPayroll As MonthlyPayroll,
                                                      ByVal RecordDescription As String, ByVal ExemptionAmount As Decimal?,
                                                      ByVal TaxableIncome As Decimal?, ByVal RecordType As String,
                                                      ByVal TaxPercent As Decimal?, ByVal ExemptionTypeID As Integer?,
                                                      ByVal AllowanceCode As String, ByVal Commit As Boolean)
            ' Record numbers continue from the highest existing one and start at 1 on an empty
            ' list. Existing 1, 2 and 5 give 6, and gaps are never reused.
            Dim RecordNumber As Integer = If(EmployeeMonthlyPayroll.MonthlyPayrollTaxCalculations.Count > 0, _
                                             EmployeeMonthlyPayroll.MonthlyPayrollTaxCalculations.Select(Function(Z) Z.RecordNumber).Max + 1, 1)

            '-----------------------------------------------------------------------

            Dim Entity As New MonthlyPayrollTaxCalculation() With _
                            {.ClusterCode = EmployeeMonthlyPayroll.ClusterCode, .PropertyCode = EmployeeMonthlyPayroll.PropertyCode,
                             .PayMonth = EmployeeMonthlyPayroll.PayMonth, .ForMonth = EmployeeMonthlyPayroll.PayMonth, .EmployeeNumber = EmployeeMonthlyPayroll.EmployeeNumber,
                             .RecordNumber = RecordNumber,
                             .RecordDescription = RecordDescription,
                             .ExemptionAmount = ExemptionAmount,
                             .TaxableIncome = TaxableIncome,
                             .RecordType = RecordType,
                             .TaxPercent = TaxPercent,
                             .ExemptionTypeID = ExemptionTypeID, .AllowanceCode = AllowanceCode}
            ' Validation runs before Add, so a missing required field throws and leaves the
            ' payroll's collection unchanged.
            ValidateInsertMonthlyPayrollTaxCalculation(Entity)

            '-----------------------------------------------------------------------

            EmployeeMonthlyPayroll.MonthlyPayrollTaxCalculations.Add(Entity)
        End Sub


        ' InsertMonthlyPayrollVacation: as in the Bayan line (003_Raldano/src/Bayan/Business/PR/PR.MonthlyPayrollVacations.vb).
        Private Sub InsertMonthlyPayrollVacation(ByVal Employee As Employee, ByVal MonthlyPayroll As MonthlyPayroll, ByVal PayrollMonth As PayrollMonth, ByVal VacationTypeCode As String)

            Dim MonthlyPayrollVacation As New MonthlyPayrollVacation With {.ClusterCode = Employee.ClusterCode, .PropertyCode = Employee.PropertyCode, .PayMonth = PayrollMonth.PayMonth, .EmployeeNumber = Employee.EmployeeNumber, .VacationTypeCode = VacationTypeCode}

            SetMonthlyPayrollVactionData(Employee, MonthlyPayrollVacation, PayrollMonth)

            'If All of the payroll vacation's OpenBalance ,Added, Taken, Paid ,Adjustment =0, then don't insert it
            If MonthlyPayrollVacation.OpenBalance <> 0 OrElse MonthlyPayrollVacation.Added <> 0 OrElse MonthlyPayrollVacation.Taken <> 0 _
                    OrElse MonthlyPayrollVacation.Paid <> 0 OrElse MonthlyPayrollVacation.Adjustment <> 0 Then

                ValidateInsertMonthlyPayrollVacation(MonthlyPayrollVacation)
                MonthlyPayroll.MonthlyPayrollVacations.Add(MonthlyPayrollVacation)

            End If

        End Sub


        ' InsertPayrollMonthDefaultExchangeRates: as in the Bayan line (003_Raldano/src/Bayan/Business/PR/PR.Payroll.vb).
        Private Sub InsertPayrollMonthDefaultExchangeRates(ByVal PayrollMonth As PayrollMonth, ByVal Commit As Boolean)
            Dim Property_ As [Property] = GetST().GetProperty(PayrollMonth.ClusterCode, PayrollMonth.PropertyCode)
            Dim PropertyCurrencies As List(Of PropertyCurrency) = Property_.PropertyCurrencies.ToList
            ' With no property currencies the method returns before SaveChanges.
            If PropertyCurrencies.Count = 0 Then
                Exit Sub
            End If
            For Each PropertyCurrency As PropertyCurrency In PropertyCurrencies
                ' Currencies that already have a rate for the month are skipped. Without this,
                ' preparing the same month again would raise DuplicateKeyException in
                ' ValidateInsertMonthlyExchangeRate.
                If ExchangeRateExists(PayrollMonth.ClusterCode, PayrollMonth.PropertyCode, PayrollMonth.PayMonth, PropertyCurrency.CurrencyCode) Then
                    Continue For
                Else
                    ' Each insert passes Commit False, so all new rates are saved together by the
                    ' one SaveChanges below.
                    InsertMonthlyExchangeRate(PayrollMonth.ClusterCode, PayrollMonth.PropertyCode, PayrollMonth.PayMonth, PropertyCurrency.CurrencyCode, PropertyCurrency.ExchangeRate, False)
                End If
            Next
            SaveChanges(Commit)
        End Sub


        ' InsertSalaryTransferForTerminatedEmployees: as in the Bayan line (003_Raldano/src/Bayan/Business/PR/PR.DueSalaryAndBankTransfers.vb).
        ''' <summary>
        ''' Writes at most one transfer row, for the whole remaining salary, to the termination
        ''' branch. A zero amount writes nothing. A negative amount writes no transfer and instead
        ''' logs an "N" message.
        ''' </summary>
        Private Sub InsertSalaryTransferForTerminatedEmployees(
                                                ByVal Employee As Employee,
                                                ByVal PayrollMonth As PayrollMonth,
                                                ByVal EmployeeMonthlyPayroll As MonthlyPayroll,
                                                ByVal RemainingSalary As Decimal,
                                                ByVal TerminationBankBranchCode As String,
                                                ByVal Commit As Boolean)
            'Put RemainingSalary in one row with termination bank branch code in MonthlyPayrollBankTransfer
            If RemainingSalary > 0 Then
                Dim MonthlyPayrollBankTransfer As MonthlyPayrollBankTransfer

                MonthlyPayrollBankTransfer = New MonthlyPayrollBankTransfer

                MonthlyPayrollBankTransfer.ClusterCode = Employee.ClusterCode
                MonthlyPayrollBankTransfer.PropertyCode = Employee.PropertyCode
                MonthlyPayrollBankTransfer.PayMonth = PayrollMonth.PayMonth
                MonthlyPayrollBankTransfer.EmployeeNumber = Employee.EmployeeNumber
                MonthlyPayrollBankTransfer.BankBranchCode = TerminationBankBranchCode
                MonthlyPayrollBankTransfer.TransferAmount = RemainingSalary

                ' False is passed here. The enclosing Calculate method's SaveChanges(Commit) is
                ' the step that persists this insert along with the payroll row change.
                InsertMonthlyPayrollBankTransfer(MonthlyPayrollBankTransfer, False)
                EmployeeMonthlyPayroll.BankBranchCode = TerminationBankBranchCode
            ElseIf RemainingSalary < 0 Then
                InsertMessagesLog(Employee.ClusterCode,
                                       Employee.PropertyCode,
                                       Employee.EmployeeNumber,
                                       "N",
                                       New AnonymousTypes.SystemLexicon("NegativeSalarynotTransferred").LexiconValue,
                                       False)
            End If
        End Sub


        ' UpdateMonthlyPayrollForCalculation: as in the Bayan line (003_Raldano/src/Bayan/Business/PR/PR.MonthlyPayrollPersistence.vb).
        Private Sub UpdateMonthlyPayrollForCalculation(ByVal MonthlyPayrollEntity As Entities.MonthlyPayroll, _
                                                       ByVal Commit As Boolean)

            ' This relies on the Employee and PayrollMonth navigation properties being loaded.
            ' Basic data is refreshed from the current employee values before the calculation data
            ' is set.
            SetMonthlyPayrollBasicData(MonthlyPayrollEntity.Employee, MonthlyPayrollEntity.PayrollMonth, MonthlyPayrollEntity)
            SetMonthlyPayrollCalculationData(MonthlyPayrollEntity.Employee, MonthlyPayrollEntity.PayrollMonth, MonthlyPayrollEntity)
            UpdateMonthlyPayroll(MonthlyPayrollEntity, Commit)
        End Sub


        ' UpdateMonthlyPayrollVacation: as in the Bayan line (003_Raldano/src/Bayan/Business/PR/PR.MonthlyPayrollVacations.vb).
        Private Sub UpdateMonthlyPayrollVacation(ByVal Employee As Employee, ByVal MonthlyPayrollVacation As MonthlyPayrollVacation, ByVal PayrollMonth As PayrollMonth)

            SetMonthlyPayrollVactionData(Employee, MonthlyPayrollVacation, PayrollMonth)
            ' Updates skip the duplicate check because the row already belongs to this payroll.
            ValidateUpdateMonthlyPayrollVacation(MonthlyPayrollVacation)

        End Sub


        ' UpdatePayrollMonthPeriodDetails: as in the Bayan line (003_Raldano/src/Bayan/Business/PR/PR.MonthlyPayrollPersistence.vb).
        Private Sub UpdatePayrollMonthPeriodDetails(ByVal PayrollMonth As Entities.PayrollMonth, ByVal Commit As Boolean)
            Dim MainSetup As MainSetup = GetST().GetMainSetup(PayrollMonth.ClusterCode, _
                                                              PayrollMonth.PropertyCode)

            Dim ActualStartDate, ActualEndDate, ActualFirstDate, ActualLastDate As Date
            ' The ByRef outputs are filled in First, Last, Start, End order. This differs from the
            ' declaration order above, so reordering these arguments would swap the dates.
            GetST().GetCalculatedMonthDates(PayrollMonth.ClusterCode, _
                                            PayrollMonth.PropertyCode, _
                                            PayrollMonth.PayMonth, _
                                            ActualFirstDate, _
                                            ActualLastDate, _
                                            ActualStartDate, _
                                            ActualEndDate, _
                                            MainSetup.MonthCutOffDay, _
                                            MainSetup.AutoAdjustVacationDaysAccordingtoCalendarDays)

            PayrollMonth.StartDate = ActualStartDate

            PayrollMonth.EndDate = ActualEndDate

            PayrollMonth.FirstDate = ActualFirstDate
            PayrollMonth.LastDate = ActualLastDate

            ' Both day counts are inclusive, e.g. a start on the 1st and an end on the 30th gives
            ' 29 + 1 = 30 days.
            PayrollMonth.MonthVacationDays = DateDiff(DateInterval.Day, ActualStartDate, ActualEndDate) + 1
            PayrollMonth.MonthCalendarDays = DateDiff(DateInterval.Day, ActualFirstDate, ActualLastDate) + 1
            ' This is called only after the new dates and day counts are assigned to PayrollMonth.
            PayrollMonth.MonthPayrollDays = GetCalculatedMonthPayrollDays(PayrollMonth)
            ' The payroll month is a tracked row, so saving keeps the new dates.
            SaveChanges(Commit)
        End Sub


        ' ValidateDeleteMonthlyPayrollAllowance: as in the Bayan line (003_Raldano/src/Bayan/Business/PR/PR.MonthlyPayrollAllowances.vb).
        Private Sub ValidateDeleteMonthlyPayrollAllowance(MonthlyAllowance As MonthlyPayrollAllowance)
            ' The payroll-month check runs before the amount rule, so its failure is reported
            ' first.
            ValidatePayrollMonthTransaction(MonthlyAllowance.ClusterCode, MonthlyAllowance.PropertyCode, MonthlyAllowance.PayMonth, MonthlyAllowance.EmployeeNumber)
            If Not ValidforDelete(MonthlyAllowance) Then
                Throw New InvalidValueException(MainHelper.GetPropertyName(Of MonthlyPayrollAllowance, Nullable(Of Decimal))(Function(T) T.AllowanceAmount))
            End If

        End Sub


        ' ValidateInsertMonthlyPayrollAllowance: as in the Bayan line (003_Raldano/src/Bayan/Business/PR/PR.MonthlyPayrollAllowances.vb).
        Private Sub ValidateInsertMonthlyPayrollAllowance(MonthlyAllowanceEntity As MonthlyPayrollAllowance)
            ValidateMonthlyPayrollAllowance(MonthlyAllowanceEntity)

            ' The key is cluster, property, pay month, for month, allowance code and employee. Any
            ' existing match rejects the insert, and the error names AllowanceCode.
            Dim tempMonthlyPayroll As MonthlyPayrollAllowance = GetMonthlyPayrollAllowance(MonthlyAllowanceEntity.ClusterCode, _
                                                                                           MonthlyAllowanceEntity.PropertyCode, _
                                                                                           MonthlyAllowanceEntity.PayMonth, _
                                                                                           MonthlyAllowanceEntity.ForMonth, _
                                                                                           MonthlyAllowanceEntity.AllowanceCode, _
                                                                                           MonthlyAllowanceEntity.EmployeeNumber)

            If tempMonthlyPayroll IsNot Nothing Then
                Throw New DuplicateKeyException(MainHelper.GetPropertyName(Of MonthlyPayrollAllowance, String)(
                                                  Function(T) T.AllowanceCode))
            End If
        End Sub


        ' ValidateMonthlyPayrollAllowance: as in the Bayan line (003_Raldano/src/Bayan/Business/PR/PR.MonthlyPayrollAllowances.vb).
        ''' <summary>
        ''' Field checks that insert and update share. Required keys are checked first, so the
        ''' payroll-month check below only runs with non-empty values.
        ''' </summary>
        Private Sub ValidateMonthlyPayrollAllowance(Allowance As MonthlyPayrollAllowance)

            If String.IsNullOrEmpty(Allowance.ClusterCode) Then
                Throw New RequiredFieldException(MainHelper.GetPropertyName(Of MonthlyPayrollAllowance, String)(Function(T) T.ClusterCode))
            End If
            If String.IsNullOrEmpty(Allowance.PropertyCode) Then
                Throw New RequiredFieldException(MainHelper.GetPropertyName(Of MonthlyPayrollAllowance, String)(Function(T) T.PropertyCode))
            End If
            If String.IsNullOrEmpty(Allowance.PayMonth) Then
                Throw New RequiredFieldException(MainHelper.GetPropertyName(Of MonthlyPayrollAllowance, String)(Function(T) T.PayMonth))
            End If
            If String.IsNullOrEmpty(Allowance.AllowanceCode) Then
                Throw New RequiredFieldException(MainHelper.GetPropertyName(Of MonthlyPayrollAllowance, String)(Function(T) T.AllowanceCode))
            End If
            If String.IsNullOrEmpty(Allowance.EmployeeNumber) Then
                Throw New RequiredFieldException(MainHelper.GetPropertyName(Of MonthlyPayrollAllowance, String)(Function(T) T.EmployeeNumber))
            End If
            ' A null AllowanceAmount makes this comparison Nothing, which If treats as False, so
            ' null passes. Zero is allowed.
            Dim BaseValue As Decimal = 0
            If Allowance.AllowanceAmount < BaseValue Then
                Throw New InvalidValueException(MainHelper.GetPropertyName(Of MonthlyPayrollAllowance, Nullable(Of Decimal))(Function(T) T.AllowanceAmount))
            End If

            ' This runs only after every field check has passed.
            ValidatePayrollMonthTransaction(Allowance.ClusterCode, Allowance.PropertyCode, Allowance.PayMonth, Allowance.EmployeeNumber)
        End Sub


        ' ValidateUpdateMonthlyPayroll: as in the Bayan line (003_Raldano/src/Bayan/Business/PR/PR.MonthlyPayrollPersistence.vb).
        Private Sub ValidateUpdateMonthlyPayroll(ByVal MonthlyPayroll As Entities.MonthlyPayroll)

            ValidateMonthlyPayroll(MonthlyPayroll)

        End Sub


        ' ApplyEmployeeIncomeTaxExemptions: as in the Bayan line (003_Raldano/src/Bayan/Business/PR/PR.TaxableIncomeAndExemptions.vb).
    Private Sub ApplyEmployeeIncomeTaxExemptions(ByVal EmployeeMonthlyPayroll As Entities.MonthlyPayroll, ByVal Exemptions As Dictionary(Of String, Decimal), ByVal ExemptionTypeID As Integer, ByRef TaxableIncome As Decimal, ByVal Commit As Boolean)

        Dim CurrencyDecimals = GetST.GetProperty(EmployeeMonthlyPayroll.ClusterCode, EmployeeMonthlyPayroll.PropertyCode).Country.Currency.CurrencyDecimals
        Dim AllowanceCode As String = Nothing

        For Each ExemptionItem In Exemptions

            Dim keyArray = ExemptionItem.Key.Split(","c)
            ' Only type 1 keys carry an allowance code, in their first comma-separated part.
            AllowanceCode = If(ExemptionTypeID <> 1, Nothing, keyArray(0))
            Dim Description = GetExemptionRecordDescription(ExemptionTypeID, keyArray)
            Dim ExemptionAmount = Math.Round(ExemptionItem.Value, CurrencyDecimals, MidpointRounding.AwayFromZero)

            ' The full exemption is subtracted even if it takes the income below zero; only the
            ' recorded running balance is floored at 0. Zero amounts change nothing, so they are
            ' skipped without a record.
            TaxableIncome -= ExemptionAmount
            If ExemptionAmount = 0 Then Continue For

            InsertMonthlyPayrollTaxCalculation(EmployeeMonthlyPayroll, Description, -ExemptionAmount, If(TaxableIncome > 0, Math.Round(TaxableIncome, CurrencyDecimals, MidpointRounding.AwayFromZero), 0D), "E", Nothing, ExemptionTypeID, AllowanceCode, False)

        Next

        SaveChanges(Commit)
    End Sub


        ' ExchangeRateExists: as in the Bayan line (003_Raldano/src/Bayan/Business/PR/PR.Payroll.vb).
        Private Function ExchangeRateExists(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal PayMonth As String, ByVal CurrencyCode As String) As Boolean
            Dim ExchangeRate As MonthlyExchangeRate = GetMonthlyExchangeRate(ClusterCode, PropertyCode, PayMonth, CurrencyCode)
            Return ExchangeRate IsNot Nothing
        End Function


        ' GetCalculatedMonthPayrollDays: as in the Bayan line (003_Raldano/src/Bayan/Business/PR/PR.Payroll.vb).
        Private Function GetCalculatedMonthPayrollDays(ByVal PayrollMonth As PayrollMonth)
            Dim Setup As MainSetup = GetST().GetMainSetup(PayrollMonth.ClusterCode, PayrollMonth.PropertyCode)
            Dim MonthPayrollDays As Decimal
            Select Case Setup.MonthDaysModeCode
                Case "1"
                    ' DateDiff leaves out the last day, so 1 is added to count both ends. A month
                    ' from the 1st to the 31st gives 30 + 1 = 31.
                    MonthPayrollDays = DateDiff(DateInterval.Day, PayrollMonth.FirstDate, PayrollMonth.LastDate) + 1
                Case "2"
                    MonthPayrollDays = 30
                Case "3"
                    ' 365 / 12 = 30.41666..., which is kept as 30.42.
                    MonthPayrollDays = Math.Round(365 / 12, 2, MidpointRounding.AwayFromZero)
                Case "4"
                    MonthPayrollDays = 30
            End Select
            ' A mode code outside "1" to "4" matches no case and returns 0.
            Return MonthPayrollDays
        End Function


        ' GetCalculatedMonthlyTaxableIncome: as in the Bayan line (003_Raldano/src/Bayan/Business/PR/PR.TaxableIncomeAndExemptions.vb).
    Private Function GetCalculatedMonthlyTaxableIncome(ByVal Employee As Entities.Employee, ByVal PayrollMonth As Entities.PayrollMonth, ByVal EmployeeMonthlyPayroll As Entities.MonthlyPayroll, ByVal BonusSalarySetup As Entities.BonusSalarySetup, ByVal BonusSalaryAllowance As Entities.Allowance, ByVal TaxRoundingDecimasl As Integer) As Decimal


        Dim EmployeeAllowances = GetST.GetAllowances(Employee.ClusterCode, Employee.PropertyCode)


        ' Only non-recurring allowances are added here. The same rule applies: each code must
        ' match an entry in EmployeeAllowances.
        Dim AllowaneAmount = (From mp In EmployeeMonthlyPayroll.MonthlyPayrollAllowances.Select(Function(pa) New With {.MonthlyPayrollAllowance = pa, _
                                                                                             .Allowance = (From ea In EmployeeAllowances _
                                                                                                            Where ea.AllowanceCode = pa.AllowanceCode).FirstOrDefault}) _
                              Where mp.MonthlyPayrollAllowance.FixedIncomeTax = False AndAlso _
                               mp.Allowance.Taxable = True AndAlso _
                               mp.Allowance.Recurring = False
                              Select mp.MonthlyPayrollAllowance.MonthlyAmount).Sum.GetValueOrDefault

        Dim BonusSalaryTaxShare As Decimal = 0D

        ' A bonus share is added only when bonus salary is used and its tax is deducted monthly.
        If BonusSalarySetup.UseBonuSalary = True AndAlso _
           BonusSalarySetup.DeductBonusSalaryIncomeTaxonMonthlyBasis = True Then
            BonusSalaryTaxShare = GetBonusSalaryTaxShare(Employee, PayrollMonth, _
                                                         EmployeeMonthlyPayroll, BonusSalarySetup.MinimumMonths, BonusSalaryAllowance)
        End If

        Dim TotalAmount = EmployeeMonthlyPayroll.ActualBasicSalary.GetValueOrDefault _
                          + AllowaneAmount _
                          + BonusSalaryTaxShare

        ' AwayFromZero rounds midpoints up in size. For example, 10.125 with 2 decimals becomes
        ' 10.13.
        TotalAmount = Math.Round(TotalAmount, TaxRoundingDecimasl, MidpointRounding.AwayFromZero)


        Return TotalAmount

    End Function


        ' GetCalculatedYearlyTaxableIncome: as in the Bayan line (003_Raldano/src/Bayan/Business/PR/PR.DeductionsAndTaxableIncome.vb).
    Private Function GetCalculatedYearlyTaxableIncome(Employee As Employee, _
                                                      PayrollMonth As PayrollMonth, _
                                                      EmployeeMonthlyPayroll As MonthlyPayroll, _
                                                      TaxRoundingDecimasl As Integer) As Decimal
        Dim ActualBasicSalary As Decimal = GetAccumulatedActualBasicSalary(Employee, PayrollMonth, EmployeeMonthlyPayroll)
        Dim PreviousMonthesCount As Integer = GetEmployeePreviousMonthsCount(Employee.ClusterCode, Employee.PropertyCode, Employee.EmployeeNumber, PayrollMonth)
        ' PayMonth must start with a two-digit month number, such as "05". A shorter or
        ' non-numeric value throws here.
        Dim CurrentYearCorrectionMonthNumber As Integer, CurrentMonthNumberInYear As Integer = CInt(PayrollMonth.PayMonth.Substring(0, 2))
        ' Months of this year before the current one that have no earlier payroll. For a May
        ' joiner with no earlier months this is 4, so the multiplier below is 8.
        CurrentYearCorrectionMonthNumber = CurrentMonthNumberInYear - 1 - PreviousMonthesCount
        Dim TaxableAllowances As Decimal = GetAccumulatedAllowances(Employee, PayrollMonth, EmployeeMonthlyPayroll, False)
        Dim NonTaxableAllowances As Decimal = GetAccumulatedAllowances(Employee, PayrollMonth, EmployeeMonthlyPayroll, True)
        ' Annualised estimate: the basic salary and the True-flag allowance total are averaged
        ' over the months paid so far, then multiplied by the months paid plus the months left.
        ' The False-flag total is added once. Example: month 5, 2 earlier months, basic 3000, True
        ' total 300, False total 500 gives a correction of 2, a multiplier of 10, and (3300 / 3) *
        ' 10 + 500 = 11500.
        Dim YearlyTaxableAmount As Decimal = (((ActualBasicSalary + NonTaxableAllowances) / (PreviousMonthesCount + 1)) * (12 - CurrentYearCorrectionMonthNumber)) + _
                                             TaxableAllowances
        ' Midpoints round away from zero, so 0.5 becomes 1.
        YearlyTaxableAmount = Math.Round(YearlyTaxableAmount, TaxRoundingDecimasl, MidpointRounding.AwayFromZero)
        Return YearlyTaxableAmount
    End Function


        ' GetEmployeeIncomeTaxExemptionTypes: as in the Bayan line (003_Raldano/src/Bayan/Business/PR/PR.ExemptionTypesAndLoanDeduction.vb).
        ''' <summary>
        ''' Only exemption types of the employee's cluster that list the employee's type are
        ''' returned.
        ''' </summary>
        Private Function GetEmployeeIncomeTaxExemptionTypes(ByVal Employee As Employee) As Linq.IQueryable(Of IncomeTaxExemptionType)
            Return (From ExemptionType In GetIncomeTaxExemptionTypes(Employee.ClusterCode)
                    Where ExemptionType.IncomeTaxExemptionEmployeeTypes.Any(Function(x) x.EmployeeTypeCode = Employee.EmployeeTypeCode))
        End Function


        ' GetEmployeeMovementIncreasesUpToPayrollMonth: as in the Bayan line (003_Raldano/src/Bayan/Business/PR/PR.MonthlyPayrollPreparation.vb).
      Private Function GetEmployeeMovementIncreasesUpToPayrollMonth(ByVal Employe As Employee, ByVal PayrollMonth As PayrollMonth, ByVal ApplyMidMonthIncreaseToBasicSalary As Boolean) As IQueryable(Of EmployeeMovementIncreas)
         ' With the mid-month flag, increases starting on any day up to the month's last date
         ' count, otherwise only those starting on or before its first date. For example, an
         ' increase starting on the 15th counts only when the flag is set.
         Dim pickDateToFilterWith = If(ApplyMidMonthIncreaseToBasicSalary, PayrollMonth.LastDate, PayrollMonth.FirstDate)

         ' Increases dated before the employee's start date are left out. Both date bounds are
         ' inclusive.
         Return GetHR().GetEmployeeMovementIncreases(Employe.ClusterCode, Employe.PropertyCode, Employe.EmployeeNumber).
                        Where(Function(Increase) Increase.StartDate >= Employe.StartDate AndAlso Increase.StartDate <= pickDateToFilterWith)
      End Function


        ' GetEmployeeProfileAllowancesViewForCaclulation: as in the Bayan line (003_Raldano/src/Bayan/Business/PR/PR.vb).
        Private Function GetEmployeeProfileAllowancesViewForCaclulation(ByVal Employee As Entities.Employee, ByVal PayrollMonth As Entities.PayrollMonth,
                                                        ByVal EmployeeMonthlyPayroll As Entities.MonthlyPayroll, ByVal MainSetup As Entities.MainSetup) As List(Of EmployeeRecurringAllowance)

            ' The original amount and the calculated amount both use the basic salary stored on
            ' this month's payroll record, not the employee's current salary; the amounts are
            ' worked out on the allowance's days in the month (GetEmployeeAllowanceDaysByPayrollMonth).
            Dim EmployeeProfileAllowances As List(Of EmployeeRecurringAllowance) = (From EmployeeAlowance In GetEmployeeProfileAllowances(Employee.ClusterCode, Employee.PropertyCode, Employee.EmployeeNumber, "ALL", False, PayrollMonth.FirstDate, PayrollMonth.LastDate).ToList
                                                                                                         Let EmployeeAllowanceOriginalAmount As Decimal = GetEmployeeProfileAllowanceOriginalAmount(EmployeeAlowance, EmployeeMonthlyPayroll.BasicSalary.GetValueOrDefault, Employee.Currency.CurrencyDecimals)
                                                                                                         Let AllowanceDays As Decimal = GetEmployeeAllowanceDaysByPayrollMonth(Employee, PayrollMonth, MainSetup.MonthDaysModeCode, MainSetup.AccruedVacationOnOffDaysPaid, EmployeeAlowance.Allowance,
                                                                                                                                                                If(EmployeeAlowance.StartDate > PayrollMonth.FirstDate, EmployeeAlowance.StartDate, PayrollMonth.FirstDate),
                                                                                                                                                                If(EmployeeAlowance.EndDate.HasValue AndAlso EmployeeAlowance.EndDate.Value < PayrollMonth.LastDate, EmployeeAlowance.EndDate.Value, PayrollMonth.LastDate), True)
                                                                                                         Let EmployeeAllowanceAmount As Decimal = GetEmployeeAllowanceCalculatedAmountforPayrollCalculation(PayrollMonth, EmployeeMonthlyPayroll.BasicSalary.GetValueOrDefault, EmployeeAlowance, AllowanceDays:=AllowanceDays, EmployeeCurrencyDecimals:=Employee.Currency.CurrencyDecimals, PayrollCalculationModeID:=MainSetup.PayrollCalculationModeID)
                                                                                                         Select New EmployeeRecurringAllowance() With {.AllowanceCode = EmployeeAlowance.AllowanceCode, .AllowanceAmount = EmployeeAllowanceAmount,
                                                                                                                                                               .AllowanceDays = AllowanceDays, .OriginalAmount = EmployeeAllowanceOriginalAmount}).ToList
            Return EmployeeProfileAllowances
        End Function


        ' GetEmployeeVacationDaysAffectingAllowanceExceedingEntitlement: as in the Bayan line (003_Raldano/src/Bayan/Business/PR/PR.EmployeeEntitlements.vb).
        ''' <summary>
        ''' For each vacation type flagged as affected beyond entitlement, adds only the
        ''' within-entitlement days not already covered by the open-balance days.
        ''' </summary>
        Private Function GetEmployeeVacationDaysAffectingAllowanceExceedingEntitlement( _
           ByVal Employee As Employee, ByVal PayrollMonth As PayrollMonth, _
           ByVal VacationPeriodStartDate As Date, ByVal VacationPeriodEndDate As Date, ByVal MonthEndDate As Date, _
           ByVal AllowanceCode As String, _
            ByVal MonthDaysModeCode As String, _
            ByVal AccruedVacationsOnOffDaysPaid As Boolean) As Decimal

            'Get all employee vacation types to check if allowance is affected by holidays exceeding entitlement 
            Dim AllEmployeeVacationTypes As IEnumerable(Of VacationType) = GetST.GetVacationTypes(Employee.ClusterCode, Employee.PropertyCode).ToList.Where(Function(VacationType) VacationType.AffectedByExceedingEntitlement = True)

            Dim AllowanceVacationsDays As Decimal = 0

            ' Only types with AffectedByExceedingEntitlement set are checked.
            For Each VacationType As VacationType In AllEmployeeVacationTypes
                Dim AllowanceVacationsDaysExceedingEntitlement As Decimal = 0
                Dim AllowanceVacationsDaysNotExceedingEntitlement As Decimal = 0

                'Get Employee Holiday Days Affecting Not Exceeding entitlement 
                AllowanceVacationsDaysNotExceedingEntitlement = GetEmployeeVacationDaysAffectingAllowance( _
                     Employee, PayrollMonth, VacationPeriodStartDate, VacationPeriodEndDate, AllowanceCode, VacationType.VacationTypeCode, MonthDaysModeCode, AccruedVacationsOnOffDaysPaid, True)

                'Get Employee Holiday Days Affecting After Exceeding entitlement 
                AllowanceVacationsDaysExceedingEntitlement = GetVacationDaysAffectingAllowanceForOpenBalance( _
                     Employee, PayrollMonth, VacationPeriodStartDate, VacationPeriodEndDate, MonthEndDate, AllowanceCode, VacationType.VacationTypeCode, MonthDaysModeCode, AccruedVacationsOnOffDaysPaid)

                ' Nothing is added when the within-entitlement days are zero, or when the days
                ' beyond entitlement are at least as many. Example: 5 within and 2 beyond adds 3;
                ' 5 within and 6 beyond adds 0.
                If AllowanceVacationsDaysNotExceedingEntitlement = 0 Then
                    Continue For
                ElseIf AllowanceVacationsDaysExceedingEntitlement <= 0 Then
                    AllowanceVacationsDays += AllowanceVacationsDaysNotExceedingEntitlement
                ElseIf AllowanceVacationsDaysExceedingEntitlement < AllowanceVacationsDaysNotExceedingEntitlement Then
                    AllowanceVacationsDays += (AllowanceVacationsDaysNotExceedingEntitlement - AllowanceVacationsDaysExceedingEntitlement)
                End If

            Next
            Return AllowanceVacationsDays
        End Function


        ' GetEmployeeVacationDaysAffectingAllowanceNotExceedingEntitlement: as in the Bayan line (003_Raldano/src/Bayan/Business/PR/PR.EmployeeEntitlements.vb).
        Private Function GetEmployeeVacationDaysAffectingAllowanceNotExceedingEntitlement( _
            ByVal Employee As Employee, ByVal PayrollMonth As PayrollMonth, _
            ByVal VacationPeriodStartDate As Date, ByVal VacationPeriodEndDate As Date, _
            ByVal AllowanceCode As String, _
            ByVal MonthDaysModeCode As String, _
            ByVal AccruedVacationsOnOffDaysPaid As Boolean) As Decimal
            Dim AllowanceVacationsDays As Decimal = 0

            ' Nothing as the type code and False cover all vacation types within entitlement.
            AllowanceVacationsDays = GetEmployeeVacationDaysAffectingAllowance( _
                    Employee, PayrollMonth, VacationPeriodStartDate, VacationPeriodEndDate, AllowanceCode, Nothing, MonthDaysModeCode, AccruedVacationsOnOffDaysPaid, False)

            Return AllowanceVacationsDays
        End Function


        ' GetEmployeeVacationDaysAffectingAllowanceWithoutExcludingOffDays: as in the Bayan line (003_Raldano/src/Bayan/Business/PR/PR.VacationDaysAffectingAllowance.vb).
        Private Function GetEmployeeVacationDaysAffectingAllowanceWithoutExcludingOffDays(ByVal Employee As Employee,
                                                                                          ByVal PayrollMonth As PayrollMonth,
                                                                                          ByVal VacationPeriodStartDate As Date,
                                                                                          ByVal VacationPeriodEndDate As Date,
                                                                                          ByVal AllowanceCode As String,
                                                                                          ByVal VacationTypeCode As String,
                                                                                          ByVal ExceedingEntitlment As Boolean) As Decimal
            Dim EmployeeVacations = GetHR.GetEmployeeVacations(Employee.ClusterCode, Employee.PropertyCode, Employee.EmployeeNumber)

            ' AndAlso binds tighter than OrElse, so a normal entry counts if it overlaps the
            ' vacation period and has an end date, and a late entry counts only if it starts on
            ' the payroll month end date. Both must also be non-credit and linked to the allowance
            ' with a matching exceeding-entitlement flag. A Nothing type code accepts any linked
            ' type.
            Dim FilteredEmployeeVacations = EmployeeVacations.Where(Function(EV) (EV.AdjustmentFlag = "N" _
                                                                    AndAlso EV.StartDate <= VacationPeriodEndDate _
                                                                    AndAlso EV.EndDate.HasValue AndAlso EV.EndDate >= VacationPeriodStartDate _
                                                                    OrElse _
                                                                    EV.AdjustmentFlag = "L" _
                                                                    AndAlso EV.StartDate = PayrollMonth.EndDate) _
                                                                    AndAlso EV.VacationType.AllowanceVacationTypes.Any(Function(x) x.AllowanceCode = AllowanceCode _
                                                                                                                                    AndAlso x.ExceedingEntitlementOnly = ExceedingEntitlment _
                                                                                                                                    AndAlso (VacationTypeCode Is Nothing OrElse x.VacationTypeCode = VacationTypeCode)) _
                                                                    AndAlso EV.Credit = False).ToList
            ' Only "N" and "L" entries pass the filter, so these two lists cover every match.
            Dim NormalVacationFilteredEmployeeVacations = FilteredEmployeeVacations.Where(Function(EV) EV.AdjustmentFlag = "N").ToList
            Dim LateVacationFilteredEmployeeVacations = FilteredEmployeeVacations.Where(Function(EV) EV.AdjustmentFlag = "L").ToList

            ' The predicates are applied separately, so an entry matching more than one of them is
            ' added once for each match.
            Dim TotalFullDaysOff = NormalVacationFilteredEmployeeVacations.Where(AddressOf HasFullDaysOff).Sum(Function(EV) EV.DaysOffCount) + _
                                   NormalVacationFilteredEmployeeVacations.Where(AddressOf HasNormalEndDiffHalfDaysOff).Sum(Function(EV) EV.StartHalfDayOffCount) + _
                                   NormalVacationFilteredEmployeeVacations.Where(AddressOf HasDifferentEndHalfAndFullDaysOff).Sum(Function(EV) EV.StartHalfDayOffCount) + _
                                   NormalVacationFilteredEmployeeVacations.Where(AddressOf HasDifferentEndHalfAndFullDaysOff).Sum(Function(EV) EV.EndHalfDayOffCount)
            ' Late-adjusted entries add only their start half-day count; their other day counts
            ' are never included.
            Dim TotalHalfDaysOff = LateVacationFilteredEmployeeVacations.Sum(Function(EV) EV.StartHalfDayOffCount)

            ' Sum over an empty list is zero, so the result is 0 when no entry matches.
            Return TotalFullDaysOff + TotalHalfDaysOff

        End Function


        ' GetIncomeTaxExemptionTypes: as in the Bayan line (003_Raldano/src/Bayan/Business/PR/PR.ExemptionTypesAndLoanDeduction.vb).
        Private Function GetIncomeTaxExemptionTypes(ByVal ClusterCode As String) As Linq.IQueryable(Of IncomeTaxExemptionType)

            Return (From ExemptionType In New IncomeTaxExemptionTypePrst(DataContext).GetAll() _
                     Where ExemptionType.ClusterCode = ClusterCode)
        End Function


        ' GetMonthlyPayrollVacations: as in the Bayan line (003_Raldano/src/Bayan/Business/PR/PR.MonthlyPayrollVacations.vb).
        Private Function GetMonthlyPayrollVacations(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal PayMonth As String) As IQueryable(Of MonthlyPayrollVacation)

            'Return MonthlyPayrollVacations For The Specified ClusterCode ,PropertyCode,and PayMonth
            Dim MonthlyPayrollVacationPrst As New Persistence.DBContext.MonthlyPayrollVacationPrst(DataContext)
            Return MonthlyPayrollVacationPrst.GetAll.Where(Function(X) X.ClusterCode = ClusterCode AndAlso X.PropertyCode = PropertyCode AndAlso X.PayMonth = PayMonth)

        End Function


        ' InsertMonthlyExchangeRate: as in the Bayan line (003_Raldano/src/Bayan/Business/PR/PR.Payroll.vb).
        Private Sub InsertMonthlyExchangeRate( _
            ByVal ClusterCode As String, _
            ByVal PropertyCode As String, _
            ByVal PayMonth As String, _
            ByVal CurrencyCode As String, _
            ByVal ExchangeRate As Decimal, _
            ByVal Commit As Boolean)

            Dim MonthlyPayrollExchangeRate As New MonthlyExchangeRate With {.ClusterCode = ClusterCode, _
                                                                            .PropertyCode = PropertyCode, _
                                                                            .PayMonth = PayMonth, _
                                                                            .CurrencyCode = CurrencyCode, _
                                                                            .ExchangeRate = ExchangeRate}
            ValidateInsertMonthlyExchangeRate(MonthlyPayrollExchangeRate)
            Dim MonthlyExchangeRatePrst = New MonthlyExchangeRatePrst(DataContext)
            MonthlyExchangeRatePrst.Insert(MonthlyPayrollExchangeRate, Commit)
        End Sub


        ' InsertMonthlyPayroll: as in the Bayan line (003_Raldano/src/Bayan/Business/PR/PR.MonthlyPayrollPersistence.vb).
        Private Sub InsertMonthlyPayroll(ByVal MonthlyPayroll As Entities.MonthlyPayroll, _
                                         ByVal Commit As Boolean)

            ValidateInsertMonthlyPayroll(MonthlyPayroll)

            Dim MonthlyPayrollPersistence As New MonthlyPayrollPrst(DataContext)
            MonthlyPayrollPersistence.Insert(MonthlyPayroll, Commit)

        End Sub


        ' InsertMonthlyPayrollBankTransfer: as in the Bayan line (003_Raldano/src/Bayan/Business/PR/PR.DueSalaryAndBankTransfers.vb).
        Private Sub InsertMonthlyPayrollBankTransfer(
                              ByVal MonthlyPayrollBankTransfer As MonthlyPayrollBankTransfer,
                              ByVal Commit As Boolean)
            ' Validation runs before the insert, so a record missing any required key is never
            ' handed to the persistence layer.
            ValidateInsertMonthlyPayrollBankTransfer(MonthlyPayrollBankTransfer)
            Dim MonthlyPayrollBankTransferPersist As New MonthlyPayrollBankTransferPrst(DataContext)

            MonthlyPayrollBankTransferPersist.Insert(MonthlyPayrollBankTransfer, Commit)
        End Sub


        ' IsCityLedgerDeductionUsed: as in the Bayan line (003_Raldano/src/Bayan/Business/PR/PR.PayrollCalculationValidation.vb).
        ''' <summary>
        ''' To check is Is City Ledger Deduction Used.
        ''' </summary>
        ''' <param name="ClusterCode">ClusterCode</param>
        ''' <param name="PropertyCode">PropertyCode</param>
        ''' <param name="PayMonth">PayMonth</param>
        ''' <returns></returns>
        Private Function IsCityLedgerDeductionUsed(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal PayMonth As String) As Boolean
            'Check if there is an employee have Money Lend from City Legder.
            Dim CityLedgerRecords = GetMonthlyPayrollCityLegers(ClusterCode, PropertyCode, PayMonth)
            ' Any city ledger record in this pay month makes the CLD mapping required. In a month
            ' with none, a missing CLD mapping does not block the run.
            Return CityLedgerRecords.Count > 0
        End Function


        ' IsIncomeTaxDeductionMapped: as in the Bayan line (003_Raldano/src/Bayan/Business/PR/PR.PayrollCalculationValidation.vb).
        ''' <summary>
        ''' To check is Income Tax Deduction is Mapped if used
        ''' </summary>
        ''' <param name="ClusterCode">ClusterCode</param>
        ''' <param name="PropertyCode">PropertyCode</param>
        ''' <returns></returns>
        Private Function IsIncomeTaxDeductionMapped(ByVal ClusterCode As String, ByVal PropertyCode As String) As Boolean
            'Get Income Tax Setup
            Dim IncomeTaxSetup = GetST.GetIncomeTaxSetup(ClusterCode, PropertyCode)
            'Check if Income Tax Deduction is used
            If IncomeTaxSetup.UseIncomeTax Then
                'Check if Income Tax Deduction is Mapped
                Dim IncomeTaxDeduction = GetST.GetPropertySignificantDeduction(ClusterCode, PropertyCode, "TAX")
                'Check if Income Tax Deduction is NULL
                If IncomeTaxDeduction Is Nothing Then Return False
            End If
            ' Returning True when income tax is not in use means the TAX mapping is only demanded
            ' from properties whose income tax setup has UseIncomeTax set.
            Return True
        End Function


        ' IsReturnIncomeTaxAllowanceUsed: as in the Bayan line (003_Raldano/src/Bayan/Business/PR/PR.PayrollCalculationValidation.vb).
        ''' <summary>
        ''' Check Is Return Income Tax Allowance Used
        ''' </summary>
        ''' <param name="ClusterCode">ClusterCode</param>
        ''' <param name="PropertyCode">PropertyCode</param>
        ''' <returns></returns>
        Private Function IsReturnIncomeTaxAllowanceUsed(ByVal ClusterCode As String, ByVal PropertyCode As String) As Boolean
            ' A single employee flagged ReturnIncomeTax makes both the RTX and TOT mappings
            ' required. With no such employee neither key is checked, even if unmapped.
            Dim ReturnIncomeTaxEmployees = GetHR.GetEmployees(ClusterCode, PropertyCode, False).Where(Function(x) x.ReturnIncomeTax = True)
            Return ReturnIncomeTaxEmployees.Count > 0
        End Function


        ' IsReturnSocialSecurityAllowanceUsed: as in the Bayan line (003_Raldano/src/Bayan/Business/PR/PR.PayrollCalculationValidation.vb).
        ''' <summary>
        ''' Check Is Return Social Security Allowance Used
        ''' </summary>
        ''' <param name="ClusterCode">ClusterCode</param>
        ''' <param name="PropertyCode">PropertyCode</param>
        ''' <returns></returns>
        Private Function IsReturnSocialSecurityAllowanceUsed(ByVal ClusterCode As String, ByVal PropertyCode As String) As Boolean
            ' A single employee flagged SSReturn makes the RSS mapping required. With none, RSS is
            ' not checked.
            Dim ReturnSSEmployees = GetHR.GetEmployees(ClusterCode, PropertyCode, False).Where(Function(x) x.SSReturn = True)
            Return ReturnSSEmployees.Count > 0
        End Function


        ' IsSalaryAdvancesDeductionUsed: as in the Bayan line (003_Raldano/src/Bayan/Business/PR/PR.PayrollCalculationValidation.vb).
        ''' <summary>
        ''' To check is Salary Advances Deduction is used.
        ''' </summary>
        ''' <param name="ClusterCode">ClusterCode</param>
        ''' <param name="PropertyCode">PropertyCode</param>
        ''' <param name="PayMonth">PayMonth</param>
        ''' <returns></returns>
        Private Function IsSalaryAdvancesDeductionUsed(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal PayMonth As String) As Boolean
            'Check if there is an employee with Salary Advance
            Dim SalaryAdvances = GetMonthlyPayrollAdvances(ClusterCode, PropertyCode, PayMonth)
            ' Any salary advance in this pay month makes the ADV mapping required. In a month with
            ' no advances, a missing ADV mapping does not block the run.
            Return SalaryAdvances.Count > 0
        End Function


        ' IsSocialSecurityDeductionMapped: as in the Bayan line (003_Raldano/src/Bayan/Business/PR/PR.PayrollCalculationValidation.vb).
        ''' <summary>
        ''' To check is Social Security Deduction is Mapped if used
        ''' </summary>
        ''' <param name="ClusterCode">ClusterCode</param>
        ''' <param name="PropertyCode">PropertyCode</param>
        ''' <returns></returns>
        Private Function IsSocialSecurityDeductionMapped(ByVal ClusterCode As String, ByVal PropertyCode As String) As Boolean
            'Get Social Security Setup
            Dim SocialSecuritySetup = GetST.GetSocialSecuritySetup(ClusterCode, PropertyCode)
            'Check if Social Security Deduction is used
            If SocialSecuritySetup.UseSocialSecurity Then
                'Check if Social Security Deduction is Mapped
                Dim SocialSecurityDeduction = GetST.GetPropertySignificantDeduction(ClusterCode, PropertyCode, "SSD")
                'Check if Social Security Deduction is NULL
                If SocialSecurityDeduction Is Nothing Then Return False
            End If
            ' Returning True when social security is not in use means an unused deduction is never
            ' reported. Only a property that uses social security and lacks the SSD mapping gets
            ' False, which adds "SSD" to the unmapped list.
            Return True
        End Function


        ' SetMonthlyPayrollBasicData: as in the Bayan line (003_Raldano/src/Bayan/Business/PR/PR.MonthlyPayrollPersistence.vb).
        Private Sub SetMonthlyPayrollBasicData(ByVal Employee As Entities.Employee, _
                                               ByVal PayrollMonth As Entities.PayrollMonth, _
                                               ByVal MonthlyPayroll As Entities.MonthlyPayroll)

            MonthlyPayroll.ClusterCode = Employee.ClusterCode
            MonthlyPayroll.PropertyCode = Employee.PropertyCode
            MonthlyPayroll.PayMonth = PayrollMonth.PayMonth
            MonthlyPayroll.EmployeeNumber = Employee.EmployeeNumber
            MonthlyPayroll.CurrencyCode = Employee.CurrencyCode

            MonthlyPayroll.BasicSalary = Employee.CurrentBasicSalary
            MonthlyPayroll.EmployeeTypeCode = Employee.EmployeeTypeCode
            MonthlyPayroll.GradeCode = Employee.GradeCode
            MonthlyPayroll.PayrollUnitPropertyCode = Employee.PayrollUnitPropertyCode
            MonthlyPayroll.PayrollUnitID = Employee.PayrollUnitID
            MonthlyPayroll.OccupationCode = Employee.OccupationCode
            MonthlyPayroll.ExchangeRate = GetExchangeRateByMonth(Employee.ClusterCode, Employee.PropertyCode, PayrollMonth.PayMonth, Employee.CurrencyCode)
            MonthlyPayroll.UnitID = Employee.UnitID

            ' This runs after ExchangeRate and the other fields are copied, and it takes the
            ' employee and month as passed in.
            MonthlyPayroll.MonthPayrollDays = GetCalculatedEmployeeMonthPayrollDays(Employee, PayrollMonth)
        End Sub


        ' SetMonthlyPayrollCalculationData: as in the Bayan line (003_Raldano/src/Bayan/Business/PR/PR.MonthlyPayrollPersistence.vb).
        Private Sub SetMonthlyPayrollCalculationData(ByVal Employee As Entities.Employee, _
                                                     ByVal PayrollMonth As Entities.PayrollMonth, _
                                                     ByVal MonthlyPayroll As Entities.MonthlyPayroll)

            MonthlyPayroll.SSSalary = Employee.SSSalary
            ' This reads the public instance field, so the caller must set SuspnededEmployee
            ' before building the record.
            MonthlyPayroll.SuspendSalary = SuspnededEmployee

            Select Case Employee.EmployeeStateCode
                Case "C"
                    MonthlyPayroll.Terminated = False
                Case "T"
                    Dim LDay As Date = PayrollMonth.LastDate

                    ' Terminated is set True only when the termination date falls on or before the
                    ' month's LastDate. For a later date, or for any other state code, the
                    ' existing value stays as it is, so an updated record keeps its previous flag.
                    If Employee.TerminationDate <= LDay Then
                        MonthlyPayroll.Terminated = True
                    End If

            End Select

            If Employee.EligibleForIndemnity Then
                Dim IndemnitySalary As Decimal
                IndemnitySalary = GetEmployeeIndemnitySalary(Employee, PayrollMonth.PayMonth)

                ' AwayFromZero rounds midpoints up in size, e.g. 1234.565 with 2 currency decimals
                ' gives 1234.57 rather than the banker's 1234.56.
                MonthlyPayroll.IndemnitySalary = Math.Round(IndemnitySalary, Employee.Currency.CurrencyDecimals, MidpointRounding.AwayFromZero)
            Else
                MonthlyPayroll.IndemnitySalary = 0
            End If

        End Sub


        ' SetMonthlyPayrollVactionData: as in the Bayan line (003_Raldano/src/Bayan/Business/PR/PR.MonthlyPayrollVacations.vb).
        ''' <summary>
        ''' Fills every figure of the row for the payroll period, ending early only when a
        ''' termination date extends it as described below.
        ''' </summary>
        Private Sub SetMonthlyPayrollVactionData(ByVal Employee As Employee, ByVal MonthlyPayrollVacation As MonthlyPayrollVacation, ByVal PayrollMonth As PayrollMonth)

            Dim EndDate As Date

            Dim StartDate As Date = PayrollMonth.StartDate

            ' The period is only stretched when the termination date falls inside the calendar
            ' month (FirstDate to LastDate) but after the payroll EndDate. Otherwise the payroll
            ' EndDate is kept.
            If Employee.TerminationDate IsNot Nothing AndAlso Employee.TerminationDate >= PayrollMonth.FirstDate AndAlso Employee.TerminationDate <= PayrollMonth.LastDate _
                    AndAlso Employee.TerminationDate > PayrollMonth.EndDate Then
                'there is payroll for this month without considering terminaiton date
                EndDate = Employee.TerminationDate
            Else
                EndDate = PayrollMonth.EndDate
            End If

            Dim EmployeeVacations As List(Of EmployeeVacation) = GetEmployeeVacationsWithinPeriod(Employee, StartDate, EndDate, MonthlyPayrollVacation.VacationTypeCode)

            ' The opening balance comes from the previous month, not from EmployeeVacations, so it
            ' does not depend on the StartDate to EndDate window.
            MonthlyPayrollVacation.OpenBalance = GetEmployeeVacationsOpenBalance(Employee, PayrollMonth, MonthlyPayrollVacation.VacationTypeCode)
            MonthlyPayrollVacation.Added = GetAddedEmployeeVacations(EmployeeVacations)
            MonthlyPayrollVacation.Taken = GetTakenEmployeeVacations(EmployeeVacations)
            MonthlyPayrollVacation.Adjustment = GetAdjustmentEmployeeVacations(EmployeeVacations)
            MonthlyPayrollVacation.Paid = GetPaidEmployeeVacations(EmployeeVacations)
            ' Adjustment is subtracted like Taken and Paid. For example, 10 + 2.5 − 3 − 1 − 0
            ' gives 8.5. All five inputs must be set before this line.
            MonthlyPayrollVacation.CloseBalance = MonthlyPayrollVacation.OpenBalance + MonthlyPayrollVacation.Added - MonthlyPayrollVacation.Taken _
                - MonthlyPayrollVacation.Adjustment - MonthlyPayrollVacation.Paid

        End Sub


        ' ValidateInsertMonthlyPayrollTaxCalculation: as in the Bayan line (003_Raldano/src/Bayan/Business/PR/PR.MonthlyPayrollTaxCalculation.vb).
        Private Sub ValidateInsertMonthlyPayrollTaxCalculation(ByVal Entity As MonthlyPayrollTaxCalculation)
            ValidateRequiredFields(Entity)
            ValidateMonthlyPayrollTaxCalculation(Entity)
        End Sub


        ' ValidateInsertMonthlyPayrollVacation: as in the Bayan line (003_Raldano/src/Bayan/Business/PR/PR.MonthlyPayrollVacations.vb).
        Private Sub ValidateInsertMonthlyPayrollVacation(ByVal MonthlyPayrollVacation As MonthlyPayrollVacation)

            ValidateMonthlyPayrollVacation(MonthlyPayrollVacation)
            ' This duplicate check queries the persistence layer by the full key, including
            ' VacationTypeCode.
            Dim MonthlyPayrollVacationExists As MonthlyPayrollVacation = GetEmployeeMonthlyPayrollVacation(MonthlyPayrollVacation.ClusterCode, MonthlyPayrollVacation.PropertyCode, MonthlyPayrollVacation.PayMonth, MonthlyPayrollVacation.EmployeeNumber, MonthlyPayrollVacation.VacationTypeCode)

            If MonthlyPayrollVacationExists IsNot Nothing Then
                Throw New DuplicateKeyException(MainHelper.GetPropertyName(Of MonthlyPayrollVacation, String)(Function(T) T.VacationTypeCode))
            End If

        End Sub


        ' ValidateMonthlyPayroll: as in the Bayan line (003_Raldano/src/Bayan/Business/PR/PR.MonthlyPayrollPersistence.vb).
        Private Sub ValidateMonthlyPayroll(ByVal MonthlyPayroll As MonthlyPayroll)
            ' An empty string is rejected in the same way as Nothing.
            If String.IsNullOrEmpty(MonthlyPayroll.ClusterCode) Then Throw New RequiredFieldException(GetPropertyName(Of MonthlyPayroll, String)(Function(T) T.ClusterCode))
            If String.IsNullOrEmpty(MonthlyPayroll.PropertyCode) Then Throw New RequiredFieldException(GetPropertyName(Of MonthlyPayroll, String)(Function(T) T.PropertyCode))
            If String.IsNullOrEmpty(MonthlyPayroll.PayMonth) Then Throw New RequiredFieldException(GetPropertyName(Of MonthlyPayroll, String)(Function(T) T.PayMonth))
            If String.IsNullOrEmpty(MonthlyPayroll.EmployeeNumber) Then Throw New RequiredFieldException(GetPropertyName(Of MonthlyPayroll, String)(Function(T) T.EmployeeNumber))
            If String.IsNullOrEmpty(MonthlyPayroll.OccupationCode) Then Throw New RequiredFieldException(GetPropertyName(Of MonthlyPayroll, String)(Function(T) T.OccupationCode))
        End Sub


        ' ValidateUpdateMonthlyPayrollVacation: as in the Bayan line (003_Raldano/src/Bayan/Business/PR/PR.MonthlyPayrollVacations.vb).
        Private Sub ValidateUpdateMonthlyPayrollVacation(ByVal MonthlyPayrollVacation As MonthlyPayrollVacation)

            ValidateMonthlyPayrollVacation(MonthlyPayrollVacation)

        End Sub


        ' GetAccumulatedActualBasicSalary: as in the Bayan line (003_Raldano/src/Bayan/Business/PR/PR.DeductionsAndTaxableIncome.vb).
    Private Function GetAccumulatedActualBasicSalary(Employee As Entities.Employee, PayrollMonth As Entities.PayrollMonth, EmployeeMonthlyPayroll As Entities.MonthlyPayroll) As Decimal
        Dim MonthlyPayrollQuery As IQueryable(Of Entities.MonthlyPayroll) = GetMonthlyPayrolls(PayrollMonth.ClusterCode, PayrollMonth.PropertyCode)
        ' Only earlier months of the same calendar year are summed. The current month is added
        ' from the in-memory record, so unsaved changes count.
        Dim ActualBasicSalaryQuery As IQueryable(Of Decimal?) = MonthlyPayrollQuery.Where(Function(MonthlyPayroll) MonthlyPayroll.EmployeeNumber = Employee.EmployeeNumber AndAlso _
                                                                                                                  MonthlyPayroll.PayrollMonth.FirstDate < PayrollMonth.FirstDate AndAlso _
                                                                                                                  MonthlyPayroll.PayrollMonth.FirstDate.Year = PayrollMonth.FirstDate.Year). _
                                                                                            Select(Function(MonthlyPayroll) MonthlyPayroll.ActualBasicSalary)
        Dim TotalActualBasicSalary As Decimal? = ActualBasicSalaryQuery.Sum
        ' An empty or all-null sum gives Nothing, which counts as zero.
        Dim TotalAccumulatedActualBasicSalary As Decimal = TotalActualBasicSalary.GetValueOrDefault + EmployeeMonthlyPayroll.ActualBasicSalary.GetValueOrDefault
        Return TotalAccumulatedActualBasicSalary
    End Function


        ' GetAccumulatedAllowances: as in the Bayan line (003_Raldano/src/Bayan/Business/PR/PR.TaxableIncomeAndExemptions.vb).
    Private Function GetAccumulatedAllowances(ByVal Employee As Entities.Employee, ByVal PayrollMonth As Entities.PayrollMonth, ByVal EmployeeMonthlyPayroll As Entities.MonthlyPayroll, ByVal Recurring As Boolean) As Decimal

        Dim EmployeeAllowances = GetST.GetAllowances(Employee.ClusterCode, Employee.PropertyCode)

        ' This is the year-to-date total: stored months earlier in the same calendar year, plus
        ' the current month's unsaved allowances. Every current allowance code must exist in
        ' EmployeeAllowances, or the Recurring test fails on Nothing.
        Dim AccumulatedAllowancesAmount = (From Entity In GetMonthlyPayrollAllowances(Employee.ClusterCode, Employee.PropertyCode)
                                           Where Entity.EmployeeNumber = Employee.EmployeeNumber AndAlso _
                                            Entity.PayrollMonth.FirstDate < PayrollMonth.FirstDate AndAlso _
                                            Entity.PayrollMonth.FirstDate.Year = PayrollMonth.FirstDate.Year AndAlso _
                                            Entity.Allowance.Taxable = True AndAlso _
                                            Entity.Allowance.FixedIncomeTax = False AndAlso _
                                            If(Recurring, Entity.Allowance.Recurring = True, Entity.Allowance.Recurring = False)
                                           Select Entity.TotalAmount).Sum.GetValueOrDefault _
                                           +
                                          (From mp In EmployeeMonthlyPayroll.MonthlyPayrollAllowances.Select(Function(pa) New With _
                                                                                                             {.MonthlyPayrollAllowance = pa, _
                                                                                                              .Allowance = (From ea In EmployeeAllowances _
                                                                                                                             Where ea.AllowanceCode = pa.AllowanceCode).FirstOrDefault}) _
                                           Where mp.Allowance.Taxable = True AndAlso mp.MonthlyPayrollAllowance.FixedIncomeTax = False _
                                            AndAlso If(Recurring, mp.Allowance.Recurring = True, mp.Allowance.Recurring = False)
                                           Select mp.MonthlyPayrollAllowance.MonthlyAmount).Sum.GetValueOrDefault

        Return AccumulatedAllowancesAmount

    End Function


        ' GetAddedEmployeeVacations: as in the Bayan line (003_Raldano/src/Bayan/Business/PR/PR.MonthlyPayrollVacations.vb).
        Public Function GetAddedEmployeeVacations(ByVal EmployeeVacations As List(Of EmployeeVacation)) As Decimal

            Dim Added As Decimal
            Dim FirstAddedVacations As List(Of EmployeeVacation) = EmployeeVacations.Where(AddressOf AddedVacationFilter1).ToList()
            Dim SecondAddedVacations As List(Of EmployeeVacation) = EmployeeVacations.Where(AddressOf AddedVacationFilter2).ToList()
            Dim ThirdAddedVacations As List(Of EmployeeVacation) = EmployeeVacations.Where(AddressOf AddedVacationFilter3).ToList()

            ' Each filter runs over the whole list on its own, so a vacation matching more than
            ' one filter is counted once per match.
            Added = FirstAddedVacations.Select(AddressOf AddedVacationDays1).Sum() + SecondAddedVacations.Select(AddressOf AddedVacationDays2).Sum() _
                + ThirdAddedVacations.Select(AddressOf AddedVacationDays3).Sum()

            Return Added

        End Function


        ' GetBonusSalaryTaxShare: as in the Bayan line (003_Raldano/src/Bayan/Business/PR/PR.TaxableIncomeAndExemptions.vb).
    Private Function GetBonusSalaryTaxShare(ByVal Employee As Entities.Employee, ByVal PayrollMonth As Entities.PayrollMonth, ByVal EmployeeMonthlyPayroll As Entities.MonthlyPayroll, ByVal MinimumBonusMonth As Integer?, ByVal BonusSalaryAllowance As Entities.Allowance) As Decimal

        Dim NotEligible As Integer

        ' Payment duration codes D and H never receive a bonus share.
        If Employee.EmployeeType.PaymentDurationCode = "D" OrElse Employee.EmployeeType.PaymentDurationCode = "H" Then
            NotEligible = 1
        ElseIf SuspnededEmployee = True Then
            NotEligible = 1
        Else
            NotEligible = If(Employee.EligibleForBonus, 0, 1)
        End If

        ' The minimum-months test counts from the start date. For example, a 15 March start with 3
        ' months reaches 15 June, which is after 1 June, so June gets no share.
        If NotEligible <> 0 OrElse _
           (MinimumBonusMonth IsNot Nothing AndAlso MinimumBonusMonth > 0 AndAlso _
           DateAdd(DateInterval.Month, MinimumBonusMonth.Value, Employee.StartDate) > PayrollMonth.FirstDate) OrElse _
           BonusSalaryAllowance.Taxable = False Then Return 0D

        ' This takes the first bonus rule in or after the current calendar month. With no rule
        ' left this year, nothing is spread.
        Dim BonusSalaryRule = (From Rule In GetBonusSalaryRules(Employee.ClusterCode, Employee.PropertyCode)
                               Where Rule.BonusMonth >= PayrollMonth.FirstDate.Month
                               Order By Rule.BonusMonth).FirstOrDefault
        Dim BonusSalaryRuleOneBefore As Entities.BonusSalaryRule
        Dim NumOfMonths As Integer
        Dim BasicSalary As Decimal?
        Dim TotalAmount As Double
        Dim TotalAmountRounded As Double

        If BonusSalaryRule Is Nothing Then Return 0D


        BonusSalaryRuleOneBefore = (From Rule In GetBonusSalaryRules(Employee.ClusterCode, Employee.PropertyCode)
                                    Where Rule.BonusMonth < BonusSalaryRule.BonusMonth
                                    Order By Rule.BonusMonth Descending).FirstOrDefault
        ' Months since the previous rule, or since January if there is none. For example, with
        ' rules in months 6 and 12 and payroll month 8, the share is 12 - 6 = 6 months; a basic
        ' salary of 1200 at 50% gives 600 / 6 = 100 a month.
        NumOfMonths = BonusSalaryRule.BonusMonth - If(BonusSalaryRuleOneBefore IsNot Nothing, BonusSalaryRuleOneBefore.BonusMonth, 0)
        BasicSalary = EmployeeMonthlyPayroll.BasicSalary
        TotalAmount = (Convert.ToDouble(BasicSalary.GetValueOrDefault) * BonusSalaryRule.BasicSalaryPercent) / 100.0
        ' The bonus share is rounded to the employee's currency decimals, not the tax rounding
        ' setting.
        TotalAmountRounded = Math.Round(TotalAmount / NumOfMonths, Employee.Currency.CurrencyDecimals, MidpointRounding.AwayFromZero)

        Return CDec(TotalAmountRounded)


    End Function


        ' GetEmployeeIndemnitySalary: as in the Bayan line (003_Raldano/src/Bayan/Business/PR/PR.MonthlyPayrollPersistence.vb).
        Public Function GetEmployeeIndemnitySalary(ByVal Employee As Entities.Employee, _
                                                   ByVal PayMonth As String) As Decimal
            Return GetEmployeeSalary(Employee, PayMonth, "IND")
        End Function


        ' GetEmployeePreviousMonthsCount: as in the Bayan line (003_Raldano/src/Bayan/Business/PR/PR.SocialSecurityShareAmounts.vb).
        ''' <summary>
        ''' This counts payroll records of the same calendar year with an earlier month, so a
        ''' January payroll gives 0. Several records in one month each add to the count.
        ''' </summary>
        Private Function GetEmployeePreviousMonthsCount(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal EmployeeNumber As String, ByVal PayrollMonth As PayrollMonth) As Integer
            Return GetMonthlyPayrolls(ClusterCode, PropertyCode).Where(Function(MonthlyPayroll) _
                                                                           MonthlyPayroll.EmployeeNumber = EmployeeNumber _
                                                                       AndAlso MonthlyPayroll.PayrollMonth.FirstDate.Year = PayrollMonth.FirstDate.Year _
                                                                       AndAlso MonthlyPayroll.PayrollMonth.FirstDate.Month < PayrollMonth.FirstDate.Month).Count
        End Function


        ' GetMonthlyExchangeRate: as in the Bayan line (003_Raldano/src/Bayan/Business/PR/PR.Payroll.vb).
        Private Function GetMonthlyExchangeRate(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal PayMonth As String, ByVal CurrencyCode As String) As MonthlyExchangeRate
            ' SingleOrDefault returns Nothing when no row matches. It throws when more than one
            ' row shares the same cluster, property, month and currency.
            Return (From ExchangeRate In GetMonthlyExchangeRates(ClusterCode, PropertyCode, PayMonth)
                           Where ExchangeRate.CurrencyCode = CurrencyCode).SingleOrDefault
        End Function


        ' GetTakenEmployeeVacations: as in the Bayan line (003_Raldano/src/Bayan/Business/PR/PR.MonthlyPayrollVacations.vb).
        Public Function GetTakenEmployeeVacations(ByVal EmployeeVacations As List(Of EmployeeVacation)) As Decimal

            Dim FirstTakenVacations As List(Of EmployeeVacation) = EmployeeVacations.Where(AddressOf TakenVacationFilter1).ToList()
            Dim SecondTakenVacations As List(Of EmployeeVacation) = EmployeeVacations.Where(AddressOf TakenVacationFilter2).ToList()

            ' The same rule applies here: a vacation matching both filters is counted in both
            ' sums.
            Dim Taken As Decimal = FirstTakenVacations.Select(AddressOf TakenVacationDays1).Sum() + SecondTakenVacations.Select(AddressOf TakenVacationDays2).Sum()

            Return Taken

        End Function


        ' ValidateInsertMonthlyExchangeRate: as in the Bayan line (003_Raldano/src/Bayan/Business/PR/PR.Payroll.vb).
        Private Sub ValidateInsertMonthlyExchangeRate(ByVal MonthlyPayrollExchangeRate As MonthlyExchangeRate)
            Dim ExchangeRate As MonthlyExchangeRate = GetMonthlyExchangeRate(MonthlyPayrollExchangeRate.ClusterCode, _
                                                                             MonthlyPayrollExchangeRate.PropertyCode, _
                                                                             MonthlyPayrollExchangeRate.PayMonth, _
                                                                             MonthlyPayrollExchangeRate.CurrencyCode)
            If ExchangeRate IsNot Nothing Then
                Throw New DuplicateKeyException(MainHelper.GetPropertyName(Of MonthlyExchangeRate, String)(Function(T) T.CurrencyCode))
            End If
            ValidateMonthlyExchangeRate(MonthlyPayrollExchangeRate)
        End Sub


        ' ValidateInsertMonthlyPayroll: as in the Bayan line (003_Raldano/src/Bayan/Business/PR/PR.MonthlyPayrollPersistence.vb).
        Private Sub ValidateInsertMonthlyPayroll(ByVal MonthlyPayroll As Entities.MonthlyPayroll)

            Dim CheckMonthlyPayroll As Entities.MonthlyPayroll = GetEmployeeMonthlyPayroll(MonthlyPayroll.ClusterCode, _
                                                                                           MonthlyPayroll.PropertyCode, _
                                                                                           MonthlyPayroll.PayMonth, _
                                                                                           MonthlyPayroll.EmployeeNumber)
            ' A record with the same cluster, property, month and employee number already exists,
            ' so the insert is rejected.
            If Not CheckMonthlyPayroll Is Nothing Then Throw New DuplicateKeyException(GetPropertyName(Of MonthlyPayroll, String)(Function(T) T.EmployeeNumber))

            ValidateMonthlyPayroll(MonthlyPayroll)

        End Sub


        ' ValidateInsertMonthlyPayrollBankTransfer: as in the Bayan line (003_Raldano/src/Bayan/Business/PR/PR.DueSalaryAndBankTransfers.vb).
        Private Sub ValidateInsertMonthlyPayrollBankTransfer(ByVal MonthlyPayrollBankTransfer As MonthlyPayrollBankTransfer)
            ValidateMonthlyPayrollBankTransfer(MonthlyPayrollBankTransfer)
        End Sub


        ' ValidateMonthlyPayrollTaxCalculation: as in the Bayan line (003_Raldano/src/Bayan/Business/PR/PR.MonthlyPayrollTaxCalculation.vb).
        Private Sub ValidateMonthlyPayrollTaxCalculation(ByVal Entity As MonthlyPayrollTaxCalculation)

        End Sub


        ' ValidateMonthlyPayrollVacation: as in the Bayan line (003_Raldano/src/Bayan/Business/PR/PR.MonthlyPayrollVacations.vb).
        Private Sub ValidateMonthlyPayrollVacation(ByVal MonthlyPayrollVacation As MonthlyPayrollVacation)

            ' All five key fields must be non-empty. The checks stop at the first missing one.
            If String.IsNullOrEmpty(MonthlyPayrollVacation.ClusterCode) Then
                Throw New RequiredFieldException(MainHelper.GetPropertyName(Of MonthlyPayrollVacation, String)(Function(T) T.ClusterCode))
            End If

            If String.IsNullOrEmpty(MonthlyPayrollVacation.PropertyCode) Then
                Throw New RequiredFieldException(MainHelper.GetPropertyName(Of MonthlyPayrollVacation, String)(Function(T) T.PropertyCode))
            End If

            If String.IsNullOrEmpty(MonthlyPayrollVacation.PayMonth) Then
                Throw New RequiredFieldException(MainHelper.GetPropertyName(Of MonthlyPayrollVacation, String)(Function(T) T.PayMonth))
            End If

            If String.IsNullOrEmpty(MonthlyPayrollVacation.EmployeeNumber) Then
                Throw New RequiredFieldException(MainHelper.GetPropertyName(Of MonthlyPayrollVacation, String)(Function(T) T.EmployeeNumber))
            End If

            If String.IsNullOrEmpty(MonthlyPayrollVacation.VacationTypeCode) Then
                Throw New RequiredFieldException(MainHelper.GetPropertyName(Of MonthlyPayrollVacation, String)(Function(T) T.VacationTypeCode))
            End If

        End Sub


        ' ValidateRequiredFields: as in the Bayan line (003_Raldano/src/Bayan/Business/PR/PR.MonthlyPayrollTaxCalculation.vb).
        Private Sub ValidateRequiredFields(ByVal Entity As MonthlyPayrollTaxCalculation)
            ' Checks run in order and stop at the first empty field. The exception carries that
            ' property's name.
            If String.IsNullOrEmpty(Entity.ClusterCode) Then Throw New RequiredFieldException(MainHelper.GetPropertyName(Of MonthlyPayrollTaxCalculation, String)(Function(X) X.ClusterCode))
            If String.IsNullOrEmpty(Entity.PropertyCode) Then Throw New RequiredFieldException(MainHelper.GetPropertyName(Of MonthlyPayrollTaxCalculation, String)(Function(X) X.PropertyCode))
            If String.IsNullOrEmpty(Entity.PayMonth) Then Throw New RequiredFieldException(MainHelper.GetPropertyName(Of MonthlyPayrollTaxCalculation, String)(Function(X) X.PayMonth))
            If String.IsNullOrEmpty(Entity.ForMonth) Then Throw New RequiredFieldException(MainHelper.GetPropertyName(Of MonthlyPayrollTaxCalculation, String)(Function(X) X.ForMonth))
            If String.IsNullOrEmpty(Entity.EmployeeNumber) Then Throw New RequiredFieldException(MainHelper.GetPropertyName(Of MonthlyPayrollTaxCalculation, String)(Function(X) X.EmployeeNumber))
        End Sub


        ' GetBonusSalaryRules: as in the Bayan line (003_Raldano/src/Bayan/Business/PR/PR.AutoCreditDeductionAndIndemnity.vb).
        Private Function GetBonusSalaryRules(ByVal ClusterCode As String, ByVal PropertyCode As String) As IQueryable(Of BonusSalaryRule)
            Dim BonusSalaryRulePrst = New Persistence.DBContext.BonusSalaryRulePrst(DataContext)
            Return (From X In BonusSalaryRulePrst.GetAll Where X.ClusterCode = ClusterCode AndAlso X.PropertyCode = PropertyCode)
        End Function


        ' GetMonthlyExchangeRates: as in the Bayan line (003_Raldano/src/Bayan/Business/PR/PR.Payroll.vb).
        Private Function GetMonthlyExchangeRates(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal PayMonth As String) As IQueryable(Of MonthlyExchangeRate)
            Dim MonthlyExchangeRatePrst = New MonthlyExchangeRatePrst(DataContext)
            ' This returns an unexecuted query. The database is read only when a caller enumerates
            ' it or adds an operator such as SingleOrDefault.
            Return From ExchangeRate In MonthlyExchangeRatePrst.GetAll
                         Where ExchangeRate.ClusterCode = ClusterCode _
                            AndAlso ExchangeRate.PropertyCode = PropertyCode _
                            AndAlso ExchangeRate.PayMonth = PayMonth

        End Function


        ' ValidateMonthlyExchangeRate: as in the Bayan line (003_Raldano/src/Bayan/Business/PR/PR.Payroll.vb).
        Private Sub ValidateMonthlyExchangeRate(ByVal MonthlyExchangeRate As MonthlyExchangeRate)
            ' A rate must be above zero, so 0 and negative values are rejected.
            If MonthlyExchangeRate.ExchangeRate <= 0 Then
                Throw New InvalidValueException(MainHelper.GetPropertyName(Of MonthlyExchangeRate, Double)(Function(T) T.ExchangeRate))
            End If
        End Sub


        ' ValidateMonthlyPayrollBankTransfer: as in the Bayan line (003_Raldano/src/Bayan/Business/PR/PR.DueSalaryAndBankTransfers.vb).
        ''' <summary>
        ''' Checks run in this order, and the first empty field is the one reported. Only these key
        ''' strings are checked here.
        ''' </summary>
        Private Sub ValidateMonthlyPayrollBankTransfer(ByVal MonthlyPayrollBankTransfer As MonthlyPayrollBankTransfer)
            If String.IsNullOrEmpty(MonthlyPayrollBankTransfer.ClusterCode) Then
                Throw New RequiredFieldException(MainHelper.GetPropertyName(Of MonthlyPayrollBankTransfer, String)(Function(x) x.ClusterCode))
            End If

            If String.IsNullOrEmpty(MonthlyPayrollBankTransfer.PropertyCode) Then
                Throw New RequiredFieldException(MainHelper.GetPropertyName(Of MonthlyPayrollBankTransfer, String)(Function(x) x.PropertyCode))
            End If

            If String.IsNullOrEmpty(MonthlyPayrollBankTransfer.PayMonth) Then
                Throw New RequiredFieldException(MainHelper.GetPropertyName(Of MonthlyPayrollBankTransfer, String)(Function(x) x.PayMonth))
            End If
            If String.IsNullOrEmpty(MonthlyPayrollBankTransfer.EmployeeNumber) Then
                Throw New RequiredFieldException(MainHelper.GetPropertyName(Of MonthlyPayrollBankTransfer, String)(Function(x) x.EmployeeNumber))
            End If
            If String.IsNullOrEmpty(MonthlyPayrollBankTransfer.BankBranchCode) Then
                Throw New RequiredFieldException(MainHelper.GetPropertyName(Of MonthlyPayrollBankTransfer, String)(Function(x) x.BankBranchCode))
            End If
        End Sub


        ' AddedVacationDays1: as in the Bayan line (025_RaldanoBayanBusiness/src/Bayan/Business/PR/PR.VacationFilters.vb).
        Private Function AddedVacationDays1(ByVal EmployeeVacation As EmployeeVacation) As Decimal
            Return EmployeeVacation.VacationDays
        End Function


        ' AddedVacationDays2: as in the Bayan line (025_RaldanoBayanBusiness/src/Bayan/Business/PR/PR.VacationFilters.vb).
        Private Function AddedVacationDays2(ByVal EmployeeVacation As EmployeeVacation) As Decimal
            Return EmployeeVacation.VacationDays
        End Function


        ' AddedVacationDays3: as in the Bayan line (025_RaldanoBayanBusiness/src/Bayan/Business/PR/PR.VacationFilters.vb).
        Private Function AddedVacationDays3(ByVal EmployeeVacation As EmployeeVacation) As Decimal
            Return EmployeeVacation.VacationDays
        End Function


        ' AddedVacationFilter1: as in the Bayan line (025_RaldanoBayanBusiness/src/Bayan/Business/PR/PR.VacationFilters.vb).
        ''' <summary>Credits entered by a user.</summary>
        Private Function AddedVacationFilter1(ByVal EmployeeVacation As EmployeeVacation) As Boolean
            Return EmployeeVacation.Credit AndAlso EmployeeVacation.AdjustmentFlag = "D" AndAlso Not EmployeeVacation.AddedBySystem AndAlso Not EmployeeVacation.AddedByTK
        End Function


        ' AddedVacationFilter2: as in the Bayan line (025_RaldanoBayanBusiness/src/Bayan/Business/PR/PR.VacationFilters.vb).
        ''' <summary>Credits the system added (accruals).</summary>
        Private Function AddedVacationFilter2(ByVal EmployeeVacation As EmployeeVacation) As Boolean
            Return EmployeeVacation.Credit AndAlso EmployeeVacation.AdjustmentFlag = "D" AndAlso EmployeeVacation.AddedBySystem
        End Function


        ' AddedVacationFilter3: as in the Bayan line (025_RaldanoBayanBusiness/src/Bayan/Business/PR/PR.VacationFilters.vb).
        ''' <summary>Credits posted from timekeeping (work on off days).</summary>
        Private Function AddedVacationFilter3(ByVal EmployeeVacation As EmployeeVacation) As Boolean
            Return EmployeeVacation.Credit AndAlso EmployeeVacation.AdjustmentFlag = "D" AndAlso EmployeeVacation.AddedByTK AndAlso Not EmployeeVacation.AddedBySystem
        End Function


        ' ApplyTaxOnTaxReturnIncomeTax: as in the Bayan line (025_RaldanoBayanBusiness/src/Bayan/Business/PR/PR.Helpers.vb).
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


        ' CalculateEmployeeAnnualAutoCreditVacationForYearEnd: as in the Bayan line (025_RaldanoBayanBusiness/src/Bayan/Business/PR/PR.CalculationSteps.vb).
        ''' <summary>
        ''' At the end of Year, for each annual auto-credit vacation type (AutoCredit and not
        ''' MonthlyAutoCredit): a type that is not accrued closes its remaining positive balance
        ''' (a "Z" debit on the month's last date), and every such type credits the employee's
        ''' entitlement for the next year ("C", dated 1 January). The rows of an earlier run for the
        ''' same year are removed first. Employees paid by the day or the hour get none.
        ''' </summary>
        Private Sub CalculateEmployeeAnnualAutoCreditVacationForYearEnd(ByVal Employee As Employee, ByVal MonthlyPayroll As MonthlyPayroll, ByVal PayrollMonth As PayrollMonth, ByVal Year As Integer, ByVal Commit As Boolean)
            Try
                If Employee.EmployeeType IsNot Nothing AndAlso (Employee.EmployeeType.PaymentDurationCode = "D" OrElse Employee.EmployeeType.PaymentDurationCode = "H") Then Exit Sub

                Dim NextYearStart As New Date(Year + 1, 1, 1)
                Dim VacationPrst As New EmployeeVacationPrst(DataContext)
                For Each VacationType In GetST().GetVacationTypes(Employee.ClusterCode, Employee.PropertyCode).Where(Function(x) x.AutoCredit AndAlso x.MonthlyAutoCredit = False).ToList
                    Dim TypeCode As String = VacationType.VacationTypeCode

                    For Each Earlier In Employee.EmployeeVacations.Where(Function(V) V.VacationTypeCode = TypeCode AndAlso V.AddedBySystem AndAlso
                                                                             ((V.AdjustmentFlag = Constants.AdjustmentFlags_AnnualAutoCreditBalanceClosure AndAlso V.PayMonth = PayrollMonth.PayMonth) OrElse
                                                                              (V.AdjustmentFlag = Constants.AdjustmentFlags_AutoCredit AndAlso V.StartDate = NextYearStart))).ToList
                        VacationPrst.Delete(Earlier, False)
                    Next

                    If Not VacationType.Accrued Then
                        Dim Balance As EmployeeVacationBalance = Employee.EmployeeVacationBalances.FirstOrDefault(Function(B) B.VacationTypeCode = TypeCode)
                        If Balance IsNot Nothing AndAlso Balance.CurrentBalance > 0 Then
                            Employee.EmployeeVacations.Add(New EmployeeVacation With {.ClusterCode = Employee.ClusterCode, .PropertyCode = Employee.PropertyCode,
                                                                                      .EmployeeNumber = Employee.EmployeeNumber, .VacationTypeCode = TypeCode,
                                                                                      .AdjustmentFlag = Constants.AdjustmentFlags_AnnualAutoCreditBalanceClosure,
                                                                                      .StartDate = PayrollMonth.LastDate.Date, .VacationDays = Balance.CurrentBalance,
                                                                                      .Credit = False, .AddedBySystem = True, .AddedByTK = False, .PayMonth = PayrollMonth.PayMonth,
                                                                                      .VacationDescription = New AnonymousTypes.SystemLexicon("CalculateEmployeeAnnualAutoCreditVacationForYearEnd").LexiconValue})
                        End If
                    End If

                    Dim Entitlement = Employee.EmployeeVacationEntitlements.FirstOrDefault(Function(x) x.VacationTypeCode = TypeCode)
                    If Entitlement Is Nothing OrElse Entitlement.EntitlementDays <= 0 Then Continue For
                    Employee.EmployeeVacations.Add(New EmployeeVacation With {.ClusterCode = Employee.ClusterCode, .PropertyCode = Employee.PropertyCode,
                                                                              .EmployeeNumber = Employee.EmployeeNumber, .VacationTypeCode = TypeCode,
                                                                              .AdjustmentFlag = Constants.AdjustmentFlags_AutoCredit, .StartDate = NextYearStart,
                                                                              .VacationDays = Math.Round(Entitlement.EntitlementDays, 2, MidpointRounding.AwayFromZero),
                                                                              .Credit = True, .AddedBySystem = True, .AddedByTK = False, .PayMonth = PayrollMonth.PayMonth,
                                                                              .VacationDescription = New AnonymousTypes.SystemLexicon("AutoCredit").LexiconValue})
                Next
                SaveChanges(Commit)
            Catch ex As Exception
                Throw New PayrollCalculationException(New AnonymousTypes.SystemLexicon("CalculateEmployeeAnnualAutoCreditVacationForYearEnd").LexiconValue, If(ex.InnerException Is Nothing, ex.Message, ex.InnerException.Message))
            End Try
        End Sub


        ' CalculateEmployeeSubtractiveHoursDeduction: as in the Bayan line (025_RaldanoBayanBusiness/src/Bayan/Business/PR/PR.CalculationSteps.vb).
        ''' <summary>
        ''' The employee's approved monthly latency (its DeductedHours, else late arrival plus early
        ''' departure plus skip hours) is deducted by the property's subtractive-hours discrepancy
        ''' rule: from the rule's vacation type, from its deduction (salary), or from the vacation
        ''' first and the salary for what the balance cannot cover. A day is the attendance setup's
        ''' weekly working hours over six working days.
        ''' </summary>
        Private Sub CalculateEmployeeSubtractiveHoursDeduction(ByVal Employee As Employee, ByVal EmployeeMonthlyPayroll As MonthlyPayroll, ByVal PayrollMonth As PayrollMonth, ByVal AttendanceSetup As AttendanceSetup, ByVal Commit As Boolean)
            Try
                If AttendanceSetup Is Nothing OrElse EmployeeMonthlyPayroll Is Nothing Then Exit Sub
                Dim Latency As MonthlyLatency = New MonthlyLatencyPrst(DataContext).GetAll.
                    Where(Function(L) L.ClusterCode = Employee.ClusterCode AndAlso L.PropertyCode = Employee.PropertyCode AndAlso
                                      L.PayMonth = PayrollMonth.PayMonth AndAlso L.EmployeeNumber = Employee.EmployeeNumber AndAlso L.Approved).FirstOrDefault
                If Latency Is Nothing Then Exit Sub
                Dim ValueToDeduct As Decimal = If(Latency.DeductedHours, Latency.LateArrivalHours.GetValueOrDefault + Latency.EarlyDepartureHours.GetValueOrDefault + Latency.SkipHours.GetValueOrDefault)
                If ValueToDeduct <= 0 Then Exit Sub

                Dim SubtractiveHoursType As Integer = Constants.DiscrepancyTypes.SubtractiveHours
                Dim Rule As DiscrepancyRule = New DiscrepancyRulePrst(DataContext).GetAll.
                    Where(Function(R) R.ClusterCode = Employee.ClusterCode AndAlso R.PropertyCode = Employee.PropertyCode AndAlso R.DiscrepancyTypeID = SubtractiveHoursType).SingleOrDefault
                If Rule Is Nothing Then Exit Sub

                Dim ScheduledHours As Decimal = AttendanceSetup.WeeklyWorkingHours / 6D
                If ScheduledHours <= 0 Then Exit Sub
                HandleSubtractiveHoursByRule(Employee, EmployeeMonthlyPayroll, PayrollMonth, Rule, ValueToDeduct, ScheduledHours, Commit)
            Catch ex As Exception
                Throw New PayrollCalculationException(New AnonymousTypes.SystemLexicon("CalculateEmployeeSubtractiveHoursDeduction").LexiconValue, If(ex.InnerException Is Nothing, ex.Message, ex.InnerException.Message))
            End Try
        End Sub


        ' CalculateIncomeTax: as in the Bayan line (025_RaldanoBayanBusiness/src/Bayan/Business/PR/PR.Helpers.vb).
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


        ' CalculateIndemnityForEmployee: as in the Bayan line (025_RaldanoBayanBusiness/src/Bayan/Business/PR/PR.Indemnity.vb).
        ''' <summary>
        ''' Works out the employee's indemnity days up to the end of the payroll month (or the
        ''' termination date, if earlier). The service period runs from IndemnityStartDate (else
        ''' CorporateStartDate, else StartDate), plus ExtraDays, less the unpaid days when the setup
        ''' subtracts them from the slices. Each rule row gives IndemnityDaysPerYear for the service
        ''' years up to its ServiceYears; years beyond the last row use the last row's rate. A
        ''' voluntary termination multiplies by the rule's VoluntaryTerminationFactor (the last
        ''' slice's factor for all slices when the setup says so). Below the minimum service years
        ''' (unless ignored) the days are 0. IndemnityPeriodInDays returns the counted service days.
        ''' </summary>
        Private Sub CalculateIndemnityForEmployee(ByVal Employee As Employee, ByVal PayrollMonth As PayrollMonth, ByVal IndemnityRules As IQueryable(Of IndemnityRule),
                                                  ByVal IndemnitySetup As IndemnitySetup, ByVal IndemnityAllowance As Allowance, ByVal IgnoreIndemnityMinimumServiceYears As Boolean,
                                                  ByRef IndemnityDays As Decimal, ByRef IndemnityPeriodInDays As Decimal, ByVal ExtraDays As Decimal)
            IndemnityDays = 0
            IndemnityPeriodInDays = 0

            Dim StartDate As Date = If(Employee.IndemnityStartDate, If(Employee.CorporateStartDate, Employee.StartDate))
            Dim EndDate As Date = PayrollMonth.LastDate.Date
            If Employee.TerminationDate.HasValue AndAlso Employee.TerminationDate.Value.Date < EndDate Then EndDate = Employee.TerminationDate.Value.Date
            If EndDate < StartDate Then Exit Sub

            Dim PeriodDays As Decimal = CDec((EndDate - StartDate).TotalDays) + 1 + ExtraDays
            If IndemnitySetup.UnpaidDaysSubtractedFromIndemnitySlices AndAlso IndemnityAllowance IsNot Nothing Then
                ' Only the days beyond the entitlement (unpaid, or taken above it) are taken off.
                Dim UnpaidDays As Decimal = GetIndemnityVacationDays(Employee, PayrollMonth, IndemnityAllowance.AllowanceCode, StartDate, EndDate, Not IndemnitySetup.PreviousIndemnityNotPaid)
                If UnpaidDays > 0 Then PeriodDays -= UnpaidDays
            End If
            If PeriodDays <= 0 Then Exit Sub
            IndemnityPeriodInDays = PeriodDays

            Dim ServiceYears As Decimal = PeriodDays / 365D
            If Not IgnoreIndemnityMinimumServiceYears AndAlso IndemnitySetup.MinimumServiceYears.HasValue AndAlso ServiceYears < IndemnitySetup.MinimumServiceYears.Value Then Exit Sub

            Dim Slices As DataTable = GetIndemnityRulesByOccupation(IndemnityRules, Employee.OccupationCode, False)
            Dim Rows As List(Of DataRow) = Slices.Rows.Cast(Of DataRow).
                Where(Function(R) CBool(R("Foreigner")) = Employee.Foreigner).
                OrderBy(Function(R) CDec(R("ServiceYears"))).ToList
            If Rows.Count = 0 Then Rows = Slices.Rows.Cast(Of DataRow).OrderBy(Function(R) CDec(R("ServiceYears"))).ToList
            If Rows.Count = 0 Then Exit Sub

            Dim Voluntary As Boolean = Employee.LastCareerTermination IsNot Nothing AndAlso Employee.LastCareerTermination.Voluntary
            Dim LastFactor As Decimal = 1D
            Dim Days As Decimal = 0
            Dim SliceStart As Decimal = 0
            For i As Integer = 0 To Rows.Count - 1
                Dim SliceEnd As Decimal = If(i = Rows.Count - 1, Decimal.MaxValue, CDec(Rows(i)("ServiceYears")))
                If ServiceYears <= SliceStart Then Exit For
                Dim YearsInSlice As Decimal = Math.Min(ServiceYears, SliceEnd) - SliceStart
                Dim Factor As Decimal = If(Voluntary AndAlso Not IsDBNull(Rows(i)("VoluntaryTerminationFactor")), CDec(Rows(i)("VoluntaryTerminationFactor")), 1D)
                LastFactor = Factor
                Days += YearsInSlice * CInt(Rows(i)("IndemnityDaysPerYear")) * If(IndemnitySetup.UseLastIndemnitySliceVoluntaryTerminationFactor, 1D, Factor)
                SliceStart = SliceEnd
            Next
            If IndemnitySetup.UseLastIndemnitySliceVoluntaryTerminationFactor Then Days *= LastFactor

            IndemnityDays = Days
        End Sub


        ' CreateEmployeesBasicDetailsView: as in the Bayan line (003_Raldano/src/Bayan/Business/PR/PR.EmployeesBasicDetails.vb).
        Private Function CreateEmployeesBasicDetailsView(EmployeesQry As IQueryable(Of Employee)) As List(Of Raldano.Daltedex.Entities.Extensions.Views.HR.EmployeeProfile.BasicDetails)

            ' The projection is part of the query, so nothing is read until ToList runs it.
            Dim EmployeesDetails As IQueryable(Of Raldano.Daltedex.Entities.Extensions.Views.HR.EmployeeProfile.BasicDetails) = From Employee In EmployeesQry _
                                                                                                                          Select New Raldano.Daltedex.Entities.Extensions.Views.HR.EmployeeProfile.BasicDetails With {
                                                                                                                                                                                                                             .ClusterCode = Employee.ClusterCode,
                                                                                                                                                                                                                             .PropertyCode = Employee.PropertyCode,
                                                                                                                                                                                                                             .EmployeeNumber = Employee.EmployeeNumber,
                                                                                                                                                                                                                             .EmployeeShortName = Employee.EmployeeShortName,
                                                                                                                                                                                                                             .EmployeeShortNameAlternate = Employee.EmployeeShortNameAlternate,
                                                                                                                                                                                                                             .EmployeeStandardName = Employee.EmployeeStandardName,
                                                                                                                                                                                                                             .EmployeeStandardNameAlternate = Employee.EmployeeStandardNameAlternate,
                                                                                                                                                                                                                             .EmployeeFullName = Employee.EmployeeFullName,
                                                                                                                                                                                                                             .EmployeeFullNameAlternate = Employee.EmployeeFullNameAlternate
                                                                                                                                                                                                                                    }


            Return EmployeesDetails.ToList

        End Function


        ' GetDependantAge: as in the Bayan line (025_RaldanoBayanBusiness/src/Bayan/Business/PR/PR.VacationFilters.vb).
        ''' <summary>
        ''' A dependant's age in whole years, at the payroll month's first date when the basis is
        ''' "F" (first date), else at its last date.
        ''' </summary>
        Private Function GetDependantAge(ByVal PayrollMonth As PayrollMonth, ByVal BirthDate As Date?, ByVal DependantAgeBasis As String) As Integer
            Dim AtDate As Date = If(DependantAgeBasis = "F", PayrollMonth.FirstDate, PayrollMonth.LastDate)
            Dim Age As Integer = AtDate.Year - BirthDate.Value.Year
            If BirthDate.Value.Date > AtDate.AddYears(-Age) Then Age -= 1
            Return Age
        End Function


        ' GetEmployeeAllowanceCalculatedAmountBeforeforPayrollCalculation: as in the Bayan line (003_Raldano/src/Bayan/Business/PR/PR.vb).
        ''' <summary>
        ''' PayrollMonth is never read, so callers may pass Nothing.
        ''' </summary>
        Private Function GetEmployeeAllowanceCalculatedAmountBeforeforPayrollCalculation(ByVal PayrollMonth As Entities.PayrollMonth, ByVal EmployeeCurrentBasicSalary As Decimal, ByVal EmployeeAlowance As Entities.EmployeeAllowance, ByVal EmployeeCurrencyDecimals As Integer) As Decimal

            Dim AllowanceAmount As Decimal
            If EmployeeAlowance.Allowance.PercentOfBasic Then
                AllowanceAmount = EmployeeCurrentBasicSalary * (EmployeeAlowance.AllowanceAmount / 100)
            ElseIf EmployeeAlowance.Allowance.Daily Then
                ' The preview assumes a fixed 30-day month for daily allowances, e.g. 12.50 a day
                ' gives 375.00. The real month's days are not used here.
                AllowanceAmount = EmployeeAlowance.AllowanceAmount * 30
            Else
                AllowanceAmount = EmployeeAlowance.AllowanceAmount
            End If
            Return Math.Round(AllowanceAmount, EmployeeCurrencyDecimals, MidpointRounding.AwayFromZero)

        End Function


        ' GetEmployeeAllowanceCalculatedAmountforPayrollCalculation: as in the Bayan line (003_Raldano/src/Bayan/Business/PR/PR.vb).
        ''' <summary>
        ''' Percent-of-basic uses the payroll basic and Daily multiplies by AllowanceDays. Any other
        ''' allowance is prorated by GetCalculatedAmount from calendar and payroll days.
        ''' </summary>
        Private Function GetEmployeeAllowanceCalculatedAmountforPayrollCalculation(ByVal PayrollMonth As Entities.PayrollMonth, ByVal MonthlyPayrollBasicSalary As Decimal,
                                                                                  ByVal EmployeeAlowance As Entities.EmployeeAllowance, ByVal AllowanceDays As Decimal, ByVal EmployeeCurrencyDecimals As Integer, ByVal PayrollCalculationModeID As Integer) As Decimal

            Dim AllowanceAmount As Decimal
            If EmployeeAlowance.Allowance.PercentOfBasic Then
                ' Percent-of-basic example: a basic of 2000.00 at 15 gives 300.00.
                AllowanceAmount = MonthlyPayrollBasicSalary * (EmployeeAlowance.AllowanceAmount / 100)
            ElseIf EmployeeAlowance.Allowance.Daily Then
                AllowanceAmount = EmployeeAlowance.AllowanceAmount * AllowanceDays
            Else
                AllowanceAmount = GetST.GetCalculatedAmount(PayrollCalculationModeID, AllowanceDays, EmployeeAlowance.AllowanceAmount, PayrollMonth.MonthCalendarDays, PayrollMonth.MonthPayrollDays, True, EmployeeCurrencyDecimals)
            End If
            ' AwayFromZero rounds midpoints up in size, e.g. 12.345 at 2 decimals gives 12.35, not
            ' the 12.34 that banker's rounding would give.
            Return Math.Round(AllowanceAmount, EmployeeCurrencyDecimals, MidpointRounding.AwayFromZero)

        End Function


        ' GetEmployeeMonthlyPayrollAdvances: as in the Bayan line (025_RaldanoBayanBusiness/src/Bayan/Business/PR/PR.Helpers.vb).
        Private Function GetEmployeeMonthlyPayrollAdvances(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal PayMonth As String, ByVal EmployeeNumber As String) As IQueryable(Of MonthlyPayrollAdvance)
            Return GetMonthlyPayrollAdvances(ClusterCode, PropertyCode, PayMonth).Where(Function(A) A.EmployeeNumber = EmployeeNumber)
        End Function


        ' GetEmployeeProfileAllowanceOriginalAmount: as in the Bayan line (003_Raldano/src/Bayan/Business/PR/PR.vb).
        ''' <summary>
        ''' The original amount is the full monthly figure before any day proration. For a Daily
        ''' allowance it is the per-day rate unchanged.
        ''' </summary>
        Private Function GetEmployeeProfileAllowanceOriginalAmount(ByVal EmployeeAlowance As Entities.EmployeeAllowance, ByVal EmployeeMonthlyPayrollBasicSalary As Decimal, ByVal EmployeeCurrencyDecimals As Integer) As Decimal

            Dim AllowanceAmount As Decimal
            If EmployeeAlowance.Allowance.PercentOfBasic Then
                AllowanceAmount = EmployeeMonthlyPayrollBasicSalary * (EmployeeAlowance.AllowanceAmount / 100)
            Else
                AllowanceAmount = EmployeeAlowance.AllowanceAmount
            End If
            Return Math.Round(AllowanceAmount, EmployeeCurrencyDecimals, MidpointRounding.AwayFromZero)

        End Function


        ' GetEmployeeSalary: as in the Bayan line (025_RaldanoBayanBusiness/src/Bayan/Business/PR/PR.Helpers.vb).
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


        ' GetEmployeesForOvertimesheet: as in the Bayan line (003_Raldano/src/Bayan/Business/PR/PR.LaborSheets.vb).
        ''' <summary>
        ''' Returns a query, not a list, so later filters still run in the database. An employee
        ''' qualifies only if OvertimeDate falls inside the employment window and the currency
        ''' matches.
        ''' </summary>
        Private Function GetEmployeesForOvertimesheet(ClusterCode As String, PropertyCode As String, OvertimeDate As Date, UserID As String, CurrencyCode As String, EmployeeTypesList As List(Of String), EmployeeStateCode As String, IncludeArchived As Boolean) As IQueryable(Of Entities.Employee)

            ' A missing type list is replaced by an empty one so the Count and Contains calls
            ' below have a list to work on. An empty list means every employee type is accepted.
            If EmployeeTypesList Is Nothing Then EmployeeTypesList = New List(Of String)
            Dim EmployeeQry As IQueryable(Of Entities.Employee) = GetHR().GetEmployeesByUserID(ClusterCode, PropertyCode, UserID, IncludeArchived)
            ' Both date bounds are inclusive, so an employee who starts or leaves on OvertimeDate
            ' still qualifies. A null TerminationDate means no end date. A null or empty
            ' EmployeeStateCode accepts every state.
            Return EmployeeQry.Where(Function(Employee) OvertimeDate >= Employee.StartDate AndAlso (Employee.TerminationDate Is Nothing OrElse OvertimeDate <= Employee.TerminationDate) AndAlso
                                                         Employee.CurrencyCode = CurrencyCode AndAlso
                                                        (EmployeeTypesList.Count = 0 OrElse EmployeeTypesList.Contains(Employee.EmployeeTypeCode)) AndAlso
                                                        (String.IsNullOrEmpty(EmployeeStateCode) OrElse EmployeeStateCode = Employee.EmployeeStateCode))
        End Function


        ' GetEmployeesForSheets: as in the Bayan line (003_Raldano/src/Bayan/Business/PR/PR.EmployeesBasicDetails.vb).
        Private Function GetEmployeesForSheets(ClusterCode As String, PropertyCode As String, UserID As String,
                                      CurrencyCode As String, EmployeeTypesList As List(Of String), EmployeeStateCode As String) As IQueryable(Of Employee)

            ' Sheets never include archived staff.
            Dim EmployeesList As IQueryable(Of Employee) = GetEmployees(ClusterCode, PropertyCode, UserID, CurrencyCode, EmployeeTypesList, EmployeeStateCode, False)

            Return EmployeesList

        End Function


        ' GetMonthlyPayrollAdvances: as in the Bayan line (025_RaldanoBayanBusiness/src/Bayan/Business/PR/PR.Helpers.vb).
        Private Function GetMonthlyPayrollAdvances(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal PayMonth As String) As IQueryable(Of MonthlyPayrollAdvance)
            Return (New MonthlyPayrollAdvancePrst(DataContext)).GetAll.Where(Function(A) A.ClusterCode = ClusterCode AndAlso A.PropertyCode = PropertyCode AndAlso A.PayMonth = PayMonth)
        End Function


        ' HasDifferentEndHalfAndFullDaysOff: as in the Bayan line (025_RaldanoBayanBusiness/src/Bayan/Business/PR/PR.VacationFilters.vb).
        ''' <summary>A vacation with a half day off at its end (its start half day is counted with it).</summary>
        Private Function HasDifferentEndHalfAndFullDaysOff(ByVal EmployeeVacation As EmployeeVacation) As Boolean
            Return EmployeeVacation.EndHalfDayOffCount > 0
        End Function


        ' HasFullDaysOff: as in the Bayan line (025_RaldanoBayanBusiness/src/Bayan/Business/PR/PR.VacationFilters.vb).
        ''' <summary>A vacation that holds whole days off.</summary>
        Private Function HasFullDaysOff(ByVal EmployeeVacation As EmployeeVacation) As Boolean
            Return EmployeeVacation.DaysOffCount > 0
        End Function


        ' HasNormalEndDiffHalfDaysOff: as in the Bayan line (025_RaldanoBayanBusiness/src/Bayan/Business/PR/PR.VacationFilters.vb).
        ''' <summary>A vacation with a half day off at its start and none at its end.</summary>
        Private Function HasNormalEndDiffHalfDaysOff(ByVal EmployeeVacation As EmployeeVacation) As Boolean
            Return EmployeeVacation.StartHalfDayOffCount > 0 AndAlso EmployeeVacation.EndHalfDayOffCount = 0
        End Function


        ' InsertSalaryTransferForCurrentEmployees: as in the Bayan line (025_RaldanoBayanBusiness/src/Bayan/Business/PR/PR.SalaryTransfers.vb).
        ''' <summary>
        ''' Splits the net salary over the employee's active banks: each bank with a TransferAmount
        ''' gets that amount (at most what is left), in TransferID order; the bank without an
        ''' amount gets the rest. What no bank takes stays cash. A negative salary is not
        ''' transferred and is logged as an "N" message, as for terminated employees.
        ''' </summary>
        Private Sub InsertSalaryTransferForCurrentEmployees(ByVal Employee As Employee,
                                                            ByVal PayrollMonth As PayrollMonth,
                                                            ByVal EmployeeMonthlyPayroll As MonthlyPayroll,
                                                            ByVal RemainingSalary As Decimal,
                                                            ByVal Commit As Boolean)
            If RemainingSalary < 0 Then
                InsertMessagesLog(Employee.ClusterCode, Employee.PropertyCode, Employee.EmployeeNumber, "N",
                                  New AnonymousTypes.SystemLexicon("NegativeSalarynotTransferred").LexiconValue, False)
                Exit Sub
            End If
            If RemainingSalary = 0 Then Exit Sub

            Dim ActiveBanks As List(Of EmployeeBank) = GetActiveEmployeeBanks(Employee)
            Dim Transfers As New Dictionary(Of String, Decimal)
            For Each Bank As EmployeeBank In ActiveBanks.Where(Function(B) B.TransferAmount.HasValue).OrderBy(Function(B) B.TransferID)
                If RemainingSalary <= 0 Then Exit For
                Dim Amount As Decimal = Math.Min(Bank.TransferAmount.Value, RemainingSalary)
                If Amount <= 0 Then Continue For
                Transfers(Bank.BankBranchCode) = If(Transfers.ContainsKey(Bank.BankBranchCode), Transfers(Bank.BankBranchCode), 0D) + Amount
                RemainingSalary -= Amount
            Next
            Dim OpenBank As EmployeeBank = ActiveBanks.Where(Function(B) Not B.TransferAmount.HasValue).OrderBy(Function(B) B.TransferID).FirstOrDefault
            If OpenBank IsNot Nothing AndAlso RemainingSalary > 0 Then
                Transfers(OpenBank.BankBranchCode) = If(Transfers.ContainsKey(OpenBank.BankBranchCode), Transfers(OpenBank.BankBranchCode), 0D) + RemainingSalary
            End If

            For Each Transfer In Transfers
                InsertMonthlyPayrollBankTransfer(New MonthlyPayrollBankTransfer With {.ClusterCode = Employee.ClusterCode,
                                                                                      .PropertyCode = Employee.PropertyCode,
                                                                                      .PayMonth = PayrollMonth.PayMonth,
                                                                                      .EmployeeNumber = Employee.EmployeeNumber,
                                                                                      .BankBranchCode = Transfer.Key,
                                                                                      .TransferAmount = Transfer.Value}, False)
            Next
            If Transfers.Count > 0 Then
                EmployeeMonthlyPayroll.BankBranchCode = If(OpenBank IsNot Nothing AndAlso Transfers.ContainsKey(OpenBank.BankBranchCode), OpenBank.BankBranchCode, Transfers.Keys.First)
            End If
            SaveChanges(Commit)
        End Sub


        ' OpenBalanceVacationFilter: as in the Bayan line (025_RaldanoBayanBusiness/src/Bayan/Business/PR/PR.VacationFilters.vb).
        ''' <summary>
        ''' The entries of the previous month's end date that open the new year's balance: the
        ''' credits the system added (the year-end auto credit).
        ''' </summary>
        Private Function OpenBalanceVacationFilter(ByVal EmployeeVacation As EmployeeVacation) As Boolean
            Return EmployeeVacation.Credit AndAlso EmployeeVacation.AddedBySystem
        End Function


        ' OvertimeAmountFilter: as in the Bayan line (025_RaldanoBayanBusiness/src/Bayan/Business/PR/PR.VacationFilters.vb).
        ''' <summary>Overtime that is not accrued is paid as an amount.</summary>
        Private Function OvertimeAmountFilter(ByVal Overtime As Overtime) As Boolean
            Return Not Overtime.Accrued
        End Function


        ' OvertimeAmountSelector: as in the Bayan line (025_RaldanoBayanBusiness/src/Bayan/Business/PR/PR.VacationFilters.vb).
        Private Function OvertimeAmountSelector(ByVal Overtime As Overtime) As Decimal
            Return Overtime.OTAmount
        End Function


        ' OvertimeDaysFilter: as in the Bayan line (025_RaldanoBayanBusiness/src/Bayan/Business/PR/PR.VacationFilters.vb).
        ''' <summary>Accrued overtime is paid as days.</summary>
        Private Function OvertimeDaysFilter(ByVal Overtime As Overtime) As Boolean
            Return Overtime.Accrued
        End Function


        ' OvertimeDaysSelector: as in the Bayan line (025_RaldanoBayanBusiness/src/Bayan/Business/PR/PR.VacationFilters.vb).
        Private Function OvertimeDaysSelector(ByVal Overtime As Overtime) As Decimal?
            Return Overtime.OTDays
        End Function


        ' SelectAllowanceVacationTypeCode: as in the Bayan line (025_RaldanoBayanBusiness/src/Bayan/Business/PR/PR.VacationFilters.vb).
        Private Function SelectAllowanceVacationTypeCode(ByVal AllowanceVacationType As AllowanceVacationType) As String
            Return AllowanceVacationType.VacationTypeCode
        End Function


        ' TakenVacationDays1: as in the Bayan line (025_RaldanoBayanBusiness/src/Bayan/Business/PR/PR.VacationFilters.vb).
        Private Function TakenVacationDays1(ByVal EmployeeVacation As EmployeeVacation) As Decimal
            Return EmployeeVacation.VacationDays
        End Function


        ' TakenVacationDays2: as in the Bayan line (025_RaldanoBayanBusiness/src/Bayan/Business/PR/PR.VacationFilters.vb).
        Private Function TakenVacationDays2(ByVal EmployeeVacation As EmployeeVacation) As Decimal
            Return EmployeeVacation.VacationDays
        End Function


        ' TakenVacationFilter1: as in the Bayan line (025_RaldanoBayanBusiness/src/Bayan/Business/PR/PR.VacationFilters.vb).
        ''' <summary>Ordinary vacations taken.</summary>
        Private Function TakenVacationFilter1(ByVal EmployeeVacation As EmployeeVacation) As Boolean
            Return Not EmployeeVacation.Credit AndAlso EmployeeVacation.AdjustmentFlag = "N"
        End Function


        ' TakenVacationFilter2: as in the Bayan line (025_RaldanoBayanBusiness/src/Bayan/Business/PR/PR.VacationFilters.vb).
        ''' <summary>Leaves on the month's last day.</summary>
        Private Function TakenVacationFilter2(ByVal EmployeeVacation As EmployeeVacation) As Boolean
            Return Not EmployeeVacation.Credit AndAlso EmployeeVacation.AdjustmentFlag = cEmployeeVacationAdjustmentFlagLastDayLeave
        End Function


        ' TransactionwithinEmployeeWorkInterval: as in the Bayan line (003_Raldano/src/Bayan/Business/PR/PR.EmployeesBasicDetails.vb).
        Private Function TransactionwithinEmployeeWorkInterval(ClusterCode As String, PropertyCode As String, TransactionDate As String, EmployeeNumber As String) As Boolean

            '  check that the transaction date is between employee work interval 
            Dim currentEmployeeDetails = Me.GetHR().GetEmployee(ClusterCode, PropertyCode, EmployeeNumber)

            ' An unknown employee is treated as outside any work interval.
            If currentEmployeeDetails Is Nothing Then

                Return False

            End If

            ' CDate parses the text with the current culture and throws if it is not a date. The
            ' start date itself counts as inside the interval.
            If CDate(TransactionDate) < currentEmployeeDetails.StartDate Then
                Return False
            End If

            ' With no termination date the employee is still working, so there is no upper bound.
            If currentEmployeeDetails.TerminationDate IsNot Nothing Then
                ' The termination date itself still counts as inside the interval.
                If CDate(TransactionDate) > currentEmployeeDetails.TerminationDate Then
                    Return False
                End If
            End If

            Return True

        End Function


        ' UpdateEmployeeSocialSecurityShares: as in the Bayan line (025_RaldanoBayanBusiness/src/Bayan/Business/PR/PR.PayrollHelpers.vb).
        ''' <summary>Stores the calculated shares on the employee.</summary>
        Private Sub UpdateEmployeeSocialSecurityShares(ByVal Employee As Employee, ByVal EmployeeShare As Decimal, ByVal EmployerShare As Decimal, ByVal Commit As Boolean)
            Employee.SSEmployeeShare = EmployeeShare
            Employee.SSEmployerShare = EmployerShare
            SaveChanges(Commit)
        End Sub


        ' GetActiveEmployeeBanks: as in the Bayan line (003_Raldano/src/Bayan/Business/PR/PR.DueSalaryAndBankTransfers.vb).
        ''' <summary>
        ''' Inactive bank records are left out. An employee without active banks gets an empty list,
        ''' not Nothing.
        ''' </summary>
        Private Function GetActiveEmployeeBanks(ByVal Employee As Employee) As List(Of EmployeeBank)
            'Get Active EmployeeBanks list
            Dim ActiveEmpBanksList As List(Of EmployeeBank) = _
                      Employee.EmployeeBanks.Where(Function(x) _
                                            (x.IsActive = True)
                                            ).ToList
            Return ActiveEmpBanksList
        End Function


        ' GetCalculatedFixedIncomeTaxAllowances: as in the Bayan line (003_Raldano/src/Bayan/Business/PR/PR.MonthlyPayrollTaxCalculation.vb).
        Private Function GetCalculatedFixedIncomeTaxAllowances(ByVal EmployeeMonthlyPayroll As MonthlyPayroll, ByVal BonusSalarySetup As BonusSalarySetup,
                                                               ByVal BonusSalaryAllowance As Allowance) As Decimal
            ' Sums FixedValue plus FixedTaxableValue of each selected allowance. For example, 1000
            ' fixed and 250 fixed taxable give 1250. The result is 0 when nothing is selected.
            Return GetST() _
                .GetAllowances(EmployeeMonthlyPayroll.ClusterCode, EmployeeMonthlyPayroll.PropertyCode) _
                .AsEnumerable() _
                .Where(Function(X) X Is BonusSalaryAllowance OrElse _
                                   EmployeeMonthlyPayroll.MonthlyPayrollAllowances _
                                        .Select(Function(Y) Y.Allowance) _
                                        .Where(Function(Y) X Is Y).Count > 0 OrElse _
                                   (X.SeparatelyPaid AndAlso _
                                    (X.SeparateProcessingMonths Is Nothing OrElse ( _
                                        BonusSalarySetup IsNot Nothing AndAlso BonusSalarySetup.ProcessingMonth IsNot Nothing AndAlso ( _
                                            (Not X.SeparateProcessingMonths.IsEmpty AndAlso X.SeparateProcessingMonths.Where(Function(Y) Y.ProcessingMonth = BonusSalarySetup.ProcessingMonth).Count > 0) OrElse _
                                            (Not BonusSalarySetup.ExcludeFixedProratedIncomeTaxAllowances AndAlso Not X.FixedProratedValues.IsEmpty AndAlso
                                             X.FixedProratedValues.Where(Function(Y) Y.Month = BonusSalarySetup.ProcessingMonth).Any) _
                                        )) _
                                    ))) _
                        .Join(EmployeeMonthlyPayroll.MonthlyPayrollAllowances, Function(X) X, Function(Y) Y.Allowance,
                              Function(X, Y) New _
                              With {.FixedValue = Y.FixedValue, .FixedTaxableValue = Y.FixedTaxableValue}) _
                        .Sum(Function(X) (CDbl(X.FixedValue) + CDbl(X.FixedTaxableValue)))
        End Function


        ' GetEmployees: as in the Bayan line (003_Raldano/src/Bayan/Business/PR/PR.EmployeesBasicDetails.vb).
        Private Function GetEmployees(ClusterCode As String, PropertyCode As String, UserID As String,
                                      CurrencyCode As String, EmployeeTypesList As List(Of String), EmployeeStateCode As String, IncludeArchived As Boolean) As IQueryable(Of Employee)

            ' Nothing is treated as an empty list, so a missing type list also means every staff
            ' type.
            If (EmployeeTypesList Is Nothing) Then
                EmployeeTypesList = New List(Of String)
            End If

            ' UserID must hold a whole number; CInt throws InvalidCastException otherwise.
            Dim allEmployees As IQueryable(Of Employee) = GetHR.GetEmployeesByUserID(ClusterCode, PropertyCode, CInt(UserID), IncludeArchived)

            ' An empty type list means no type filter, and an empty or missing state code means
            ' any state; the currency must always match.
            Dim Employees = allEmployees.Where(Function(Employee) Employee.CurrencyCode = CurrencyCode AndAlso
                                               (EmployeeTypesList.Count = 0 OrElse EmployeeTypesList.Contains(Employee.EmployeeTypeCode)) AndAlso
                                               (String.IsNullOrEmpty(EmployeeStateCode) OrElse (EmployeeStateCode = Employee.EmployeeStateCode)))

            ' The filtered query is returned unexecuted; callers may add more conditions before it
            ' runs.
            Return From Employee In Employees

        End Function


        ' GetIncomeTaxAmount: as in the Bayan line (003_Raldano/src/Bayan/Business/PR/PR.IncomeTax.vb).
        Private Function GetIncomeTaxAmount(ByVal Employee As Daltedex.Entities.Employee, _
                                            ByVal PayrollMonth As Daltedex.Entities.PayrollMonth, _
                                            ByVal EmployeeMonthlyPayroll As Daltedex.Entities.MonthlyPayroll, _
                                            ByVal OriginalTaxableIncome As Decimal, _
                                            ByVal IncomeTaxSetup As Daltedex.Entities.IncomeTaxSetup, _
                                            ByVal FixedIncomeTaxAllowancesAmount As Decimal, _
                                            ByVal Commit As Boolean) As Decimal

            Dim IncomeTaxAmount As Decimal

            ' A fixed tax replaces the slice calculation. It is converted with the payroll
            ' exchange rate, and fixed allowance tax is not added in this branch.
            If Employee.FixedIncomeTax Then
                IncomeTaxAmount = Employee.FixedIncomeTaxAmount * EmployeeMonthlyPayroll.ExchangeRate

            ElseIf OriginalTaxableIncome <> 0 Then

                IncomeTaxAmount = GetIncomeTaxBySlices(Employee, _
                                                       PayrollMonth, _
                                                       EmployeeMonthlyPayroll, _
                                                       OriginalTaxableIncome, _
                                                       IncomeTaxSetup, _
                                                       False)

                If IncomeTaxSetup.UseIncrementalCalculation Then
                    ' The rounded yearly figure is only recorded. The unrounded amount is what
                    ' gets divided below, so rounding happens once, on the cumulative result.
                    InsertMonthlyPayrollTaxCalculationForIncomeTax(EmployeeMonthlyPayroll, _
                                                                   New AnonymousTypes.SystemLexicon("YearlyIncomeTax").LexiconValue, _
                                                                   Math.Round(IncomeTaxAmount, IncomeTaxSetup.TaxRoundingDecimals), _
                                                                   Nothing, _
                                                                   False)

                    Dim _IncrementalCalculationPreviousMonthsCount = GetEmployeePreviousMonthsCount(Employee.ClusterCode, _
                                                                                                    Employee.PropertyCode, _
                                                                                                    Employee.EmployeeNumber, _
                                                                                                    PayrollMonth)

                    Dim _IncrementalCalculationCurrentMonthNumber = _IncrementalCalculationPreviousMonthsCount + 1
                    Dim _IncrementalMonthsCount As Integer = 0
                    Dim _MonthlyIncomeTax As Decimal

                    ' Months left in the tax year, counted from the employee's first paid month.
                    ' For April with 3 previous months it is 12 - (4 - 1 - 3) = 12. For an
                    ' employee whose first month is April (no previous months) it is 12 - 3 = 9.
                    _IncrementalMonthsCount = 12 - (PayrollMonth.FirstDate.Month - 1 - _IncrementalCalculationPreviousMonthsCount)

                    _MonthlyIncomeTax = IncomeTaxAmount / _IncrementalMonthsCount

                    ' This is the cumulative tax due up to and including this month, not this
                    ' month's share. In the first April example it covers 4 months of yearly / 12.
                    ' In the second it covers 1 month of yearly / 9.
                    IncomeTaxAmount = Math.Round(_MonthlyIncomeTax * _IncrementalCalculationCurrentMonthNumber, IncomeTaxSetup.TaxRoundingDecimals)

                    InsertMonthlyPayrollTaxCalculationForIncomeTax(EmployeeMonthlyPayroll, _
                                                                   New AnonymousTypes.SystemLexicon("IncrementalMonthlyIncomeTax").LexiconValue, _
                                                                   IncomeTaxAmount, Nothing, False)

                    Dim TotalIncomeTaxForPreviousMonths = GetTotalIncomeTaxForPreviousMonths(EmployeeMonthlyPayroll, _
                                                                                             PayrollMonth, _
                                                                                             IncomeTaxSetup.TaxRoundingDecimals)

                    InsertMonthlyPayrollTaxCalculationForIncomeTax(EmployeeMonthlyPayroll, _
                                                                   New AnonymousTypes.SystemLexicon("TotalIncomeTaxForPreviousMonths").LexiconValue, _
                                                                   TotalIncomeTaxForPreviousMonths, Nothing, False)

                    ' Subtracting tax already taken in earlier months leaves only this month's
                    ' part. A change in income is caught up in the current month this way.
                    IncomeTaxAmount -= TotalIncomeTaxForPreviousMonths
                    ' If earlier months withheld more than is due to date, the result would be
                    ' negative. It is clamped to zero, so no refund comes out of this calculation.
                    If IncomeTaxAmount < 0 Then
                        IncomeTaxAmount = 0
                    End If

                    InsertMonthlyPayrollTaxCalculationForIncomeTax(EmployeeMonthlyPayroll, _
                                                                   New AnonymousTypes.SystemLexicon("ActualMonthlyIncomeTax").LexiconValue, _
                                                                   IncomeTaxAmount, Nothing, False)
                End If

                ' Fixed allowance tax is added after the incremental spreading, so it is neither
                ' divided across months nor reduced by previous months' tax.
                IncomeTaxAmount += FixedIncomeTaxAllowancesAmount

            Else

                ' With zero taxable income only the fixed allowance tax is due, and nothing is
                ' recorded.
                IncomeTaxAmount = FixedIncomeTaxAllowancesAmount

            End If

            ' This runs on every branch, so calculation records inserted above are handled by the
            ' same call.
            SaveChanges(Commit)

            Return IncomeTaxAmount

        End Function


        ' GetIndemnityRulesByOccupation: as in the Bayan line (003_Raldano/src/Bayan/Business/PR/PR.IndemnityRulesAndCalculationViews.vb).
        Private Function GetIndemnityRulesByOccupation(IndemnityRules As IQueryable(Of Entities.IndemnityRule), OccupationCode As String, AccrualIndemnity As Boolean) As DataTable

            Dim dt As New DataTable
            dt.Columns.Add("ServiceYears", GetType(Decimal))
            dt.Columns.Add("IndemnityDaysPerYear", GetType(Integer))
            dt.Columns.Add("VoluntaryTerminationFactor", GetType(Decimal))
            dt.Columns.Add("Foreigner", GetType(Boolean))

            ' Occupation-specific rules are read first so they take precedence. For each
            ' ServiceYears value, only the first rule by RuleNumber is kept.
            For Each I As Entities.IndemnityRule In (From IR In IndemnityRules Where IR.OccupationCode = OccupationCode Order By IR.RuleNumber)
                dt.DefaultView.RowFilter = "ServiceYears=" & I.ServiceYears
                If dt.DefaultView.Count = 0 Then
                    Dim Row As DataRow = dt.NewRow
                    Row("ServiceYears") = I.ServiceYears
                    If AccrualIndemnity = True Then
                        Row("IndemnityDaysPerYear") = I.IndemnityAccrualDaysPerYear
                    Else
                        Row("IndemnityDaysPerYear") = I.IndemnityDaysPerYear
                    End If
                    Row("VoluntaryTerminationFactor") = I.VoluntaryTerminationFactor
                    Row("Foreigner") = I.Foreigner
                    dt.Rows.Add(Row)
                End If
            Next

            ' Rules with no occupation only fill in ServiceYears values that no occupation rule
            ' has already supplied.
            For Each I As Entities.IndemnityRule In (From IR In IndemnityRules Where IR.OccupationCode Is Nothing Order By IR.RuleNumber)
                dt.DefaultView.RowFilter = "ServiceYears=" & I.ServiceYears
                If dt.DefaultView.Count = 0 Then
                    Dim Row As DataRow = dt.NewRow
                    Row("ServiceYears") = I.ServiceYears
                    If AccrualIndemnity = True Then
                        Row("IndemnityDaysPerYear") = I.IndemnityAccrualDaysPerYear
                    Else
                        Row("IndemnityDaysPerYear") = I.IndemnityDaysPerYear
                    End If
                    Row("VoluntaryTerminationFactor") = I.VoluntaryTerminationFactor
                    Row("Foreigner") = I.Foreigner
                    dt.Rows.Add(Row)
                End If
            Next

            ' The filter must be cleared before ToTable, or the copy would hold only the rows
            ' matching the last filter.
            dt.DefaultView.RowFilter = ""
            dt.DefaultView.Sort = "ServiceYears ASC"
            dt = dt.DefaultView.ToTable

            Return dt

        End Function


        ' GetIndemnityVacationDays: as in the Bayan line (003_Raldano/src/Bayan/Business/PR/PR.IndemnityRulesAndCalculationViews.vb).
        ''' <summary>
        ''' Returns the vacation days in the range beyond the indemnity-related entitlement; the
        ''' result can be negative when fewer days were taken than accrued.
        ''' </summary>
        Private Function GetIndemnityVacationDays(Employee As Entities.Employee, PayrollMonth As Entities.PayrollMonth, IndemnityAllowanceCode As String, StartDate As Date, EndDate As Date, IncludePreviousUnpaidDays As Boolean) As Decimal

            Dim DifferenceYears As Integer = EndDate.Year - StartDate.Year
            Dim DifferenceDays As Decimal = 0
            Dim DaysPerYear As Decimal = 0
            Dim VacationDays As Decimal = GetEmployeeVacationDaysAffectingAllowance(Employee, PayrollMonth, StartDate, EndDate, IndemnityAllowanceCode, Nothing, "4", False, False)

            ' Only vacation types tied to the indemnity allowance count toward the yearly
            ' entitlement; types marked ExceedingEntitlementOnly are left out.
            For Each vacationType In GetST().GetVacationTypes(Employee.ClusterCode, Employee.PropertyCode).Where(Function(x) x.AllowanceVacationTypes.Any(Function(y) y.AllowanceCode = IndemnityAllowanceCode And y.ExceedingEntitlementOnly <> True))
                ' Auto-credited types use the employee's own entitlement, and all others use the
                ' type's default annual days.
                If (vacationType.MonthlyAutoCredit Or vacationType.AutoCredit) Then
                    DaysPerYear = DaysPerYear + GetEmployeeVacationEntitlementDays(Employee.ClusterCode, Employee.PropertyCode, Employee.EmployeeNumber, vacationType.VacationTypeCode)
                Else
                    DaysPerYear += vacationType.DefaultAnnualDays
                End If
            Next

            Dim CurrentStartDate As Date = StartDate
            Dim CurrentEndDate As Date = EndDate

            ' The range is split into calendar years so each slice can be prorated on its own.
            ' When StartDate and EndDate share a year, this runs once over the whole range. When
            ' EndDate's year is before StartDate's, it does not run.
            For i = 0 To DifferenceYears
                DifferenceDays = 0

                If i = 0 Then
                    CurrentStartDate = StartDate
                Else
                    ' Each later slice starts on January 1, the day after the previous December
                    ' 31.
                    CurrentStartDate = DateAdd(DateInterval.Day, 1, CurrentEndDate)
                End If
                If i = DifferenceYears Then
                    CurrentEndDate = EndDate
                Else
                    CurrentEndDate = New Date(CurrentStartDate.Year, 12, 31)
                End If
                ' A full calendar year counts as exactly one year, even in a leap year, rather
                ' than as 366/365.
                If CurrentStartDate.Day = 1 And CurrentStartDate.Month = 1 And CurrentEndDate.Day = 31 And CurrentEndDate.Month = 12 Then
                    DifferenceDays = 1
                Else
                    ' A partial year is prorated on 365 days. For example, July 1 to December 31
                    ' is 184 days, which gives 184 / 365 ≈ 0.504, or about 15.12 days at 30 days
                    ' per year.
                    DifferenceDays = (DateDiff(DateInterval.Day, CurrentStartDate, CurrentEndDate) + 1) / 365
                End If
                DifferenceDays = DifferenceDays * DaysPerYear
                VacationDays = VacationDays - DifferenceDays
            Next

            If IncludePreviousUnpaidDays Then
                ' A missing carried-over value counts as zero.
                VacationDays += Employee.IndemnityPreviousUnpaidDays.GetValueOrDefault
            End If
            Return VacationDays

        End Function


        ' InsertMonthlyPayrollTaxCalculationForIncomeTax: as in the Bayan line (003_Raldano/src/Bayan/Business/PR/PR.MonthlyPayrollTaxCalculation.vb).
        Private Sub InsertMonthlyPayrollTaxCalculationForIncomeTax(ByVal EmployeeMonthlyPayroll As MonthlyPayroll,
                                   ByVal RecordDescription As String, ByVal IncomeTax As Decimal, ByVal RecordType As String, ByVal Commit As Boolean)

            ' A plain income tax line has zero exemption and no tax percent, exemption type or
            ' allowance code.
            Call InsertMonthlyPayrollTaxCalculation(EmployeeMonthlyPayroll, RecordDescription,
                                                    0, IncomeTax, RecordType, Nothing, Nothing, Nothing, Commit)

        End Sub

        ' GetEmployeeBasicSalaryByPayrollMonth: as in the Bayan line (003_Raldano/src/Bayan/Business/PR/PR.EmployeesBasicDetails.vb).
        Private Function GetEmployeeBasicSalaryByPayrollMonth(ClusterCode As String, PropertyCode As String, PayMonth As String, EmployeeNumber As String) As Decimal

            Dim EmployeeDetails = Me.GetHR.GetEmployee(ClusterCode, PropertyCode, EmployeeNumber)
            ' A closed month uses the salary stored on that month's payroll, and falls back to the
            ' current salary when the employee has no payroll row for it.
            If PayrollMonthIsClosed(ClusterCode, PropertyCode, PayMonth) Then

                Dim selectedMonthPayroll = GetEmployeeMonthlyPayroll(ClusterCode, PropertyCode, PayMonth, EmployeeNumber)

                Return If(selectedMonthPayroll Is Nothing, EmployeeDetails.CurrentBasicSalary.GetValueOrDefault, selectedMonthPayroll.BasicSalary.GetValueOrDefault)

            End If

            ' An open month always uses the current basic salary.
            Return EmployeeDetails.CurrentBasicSalary.GetValueOrDefault

        End Function

    End Class

End Namespace
