Imports System.Data.Entity
Imports Raldano.Bayan.Entities
Imports Raldano.Bayan.Base
Imports Raldano.Bayan.Interfaces.PR
Imports Raldano.Bayan.Persistence.DBContext
Imports Raldano.Core.Framework.Business.BmUtil
Imports Raldano.Bayan.Entities.Extensions
Imports Raldano.Bayan.Entities.Extensions.Views.PR
Imports Raldano.Bayan.Entities.Extensions.Views.Payroll.Calculation
Imports Raldano.Core.Linq.Dynamic
Imports Raldano.Core.Framework.Business.BmErrors

Namespace Bayan.Business.PR

    Partial Public Class PR
        Inherits BusinessManagerBase
        Implements IPR

        Private ConnStr As String
        ''' <summary>
        ''' Shared per-employee switch read by the accrual, advance and recurring allowance
        ''' calculations, so it must match the employee being processed before any of them is
        ''' called.
        ''' </summary>
        Public SuspnededEmployee As Boolean


#Region "Monthly Payroll Allowance/Deduction Calculation"

        ''' <summary>
        ''' Posts one allowance line per accrual payment record of the employee for the pay month,
        ''' under the payment allowance code of that record's vacation type.
        ''' </summary>
        Private Sub CalculateEmployeeAccrualPaymentAllowance(ByVal Employee As Entities.Employee, ByVal PayrollMonth As Entities.PayrollMonth, ByVal MonthlyPayroll As Entities.MonthlyPayroll, ByVal Commit As Boolean)
            Try

                'validate suspended employee
                If SuspnededEmployee OrElse Employee.EmployeeType.PaymentDurationCode = "D" OrElse Employee.EmployeeType.PaymentDurationCode = "H" Then
                    ' Suspended employees and those whose payment duration code is "D" or "H" get
                    ' no accrual payment lines; nothing is saved for them.
                    Return
                End If

                ' The query is deferred and runs only when the loop below enumerates it.
                Dim MonthlyPayrollAccrualPayments As IQueryable(Of MonthlyPayrollAccrualPayment) = GetMonthlyPayrollAcrualPaymentsByEmployeeNumber(Employee.ClusterCode, Employee.PropertyCode, PayrollMonth.PayMonth, Employee.EmployeeNumber)

                Dim AllowanceCode As String
                Dim TotalPaidAmount As Decimal?
                Dim TotalDeductionAmount As Decimal?

                For Each MonthlyPayrollAccrualPayment As MonthlyPayrollAccrualPayment In MonthlyPayrollAccrualPayments
                    AllowanceCode = MonthlyPayrollAccrualPayment.VacationType.PaymentAllowanceCode
                    ' Paid amount is paid days times pay rate, e.g. 5 days at 120 gives 600; if
                    ' either value is missing the amount becomes Nothing and is posted as 0.
                    TotalPaidAmount = If(MonthlyPayrollAccrualPayment.PaidDays.HasValue AndAlso MonthlyPayrollAccrualPayment.PayRate.HasValue, MonthlyPayrollAccrualPayment.PaidDays.GetValueOrDefault() * MonthlyPayrollAccrualPayment.PayRate.GetValueOrDefault(), Nothing)
                    ' The number of paid days, not a money amount, is carried here and posted in
                    ' the ninth argument.
                    TotalDeductionAmount = MonthlyPayrollAccrualPayment.PaidDays
                    ' The same PayMonth is passed as both month arguments. The paid days go in the
                    ' slot that recurring allowances fill with zero, and the days slot gets zero.
                    UpdateEmployeeMonthlyPayrollAllowance(Employee, MonthlyPayroll, PayrollMonth.PayMonth, PayrollMonth.PayMonth, AllowanceCode, Nothing, TotalPaidAmount.GetValueOrDefault(), Decimal.Zero, TotalDeductionAmount.GetValueOrDefault(), False)
                Next

                ' Changes are saved once after every line is posted, and this also runs when the
                ' employee had no accrual payments.
                SaveChanges(Commit)

            Catch ex As Exception
                'throw exception
                Throw New PayrollCalculationException(New AnonymousTypes.SystemLexicon("CalculateEmployeeAccrualPaymentAllowance").LexiconValue, If(ex.InnerException Is Nothing, ex.Message, ex.InnerException.Message))
            End Try
        End Sub


        ''' <summary>
        ''' Matches on cluster, property, pay month and employee number together; returns an
        ''' unexecuted IQueryable.
        ''' </summary>
        Private Function GetMonthlyPayrollAcrualPaymentsByEmployeeNumber(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal PayMonth As String, ByVal EmployeeNumber As String) As IQueryable(Of Entities.MonthlyPayrollAccrualPayment)
            Return (New MonthlyPayrollAccrualPaymentPrst(DataContext)).GetAll.Where(Function(A) A.ClusterCode = ClusterCode AndAlso A.PropertyCode = PropertyCode AndAlso A.PayMonth = PayMonth AndAlso A.EmployeeNumber = EmployeeNumber)
        End Function
#Region "Advance Deduction"

        ''' <summary>
        ''' Posts the employee's advances for the pay month as a single deduction line under the
        ''' given deduction's code.
        ''' </summary>
        Private Sub CalculateAdvancesDeduction(ByVal Employee As Entities.Employee, ByVal PayrollMonth As Entities.PayrollMonth, _
                                               ByVal MonthlyPayroll As Entities.MonthlyPayroll, ByVal AdvanceDeduction As Entities.Deduction, ByVal Commit As Boolean)

            Try

                'validate suspended employee
                If SuspnededEmployee Then
                    Return
                End If

                ' Both the advance query and the sum below are limited to this employee and pay
                ' month.
                Dim EmployeeMonthlyPayrollAdvances As IQueryable(Of MonthlyPayrollAdvance) = GetEmployeeMonthlyPayrollAdvances(Employee.ClusterCode, Employee.PropertyCode, PayrollMonth.PayMonth, Employee.EmployeeNumber)

                Dim EmployeeMonthlyPayrollAdvancesSum As Decimal? = EmployeeMonthlyPayrollAdvances.Sum(Function(x) x.AdvanceAmount)
                ' Summing a nullable column over no rows yields Nothing, which becomes 0 here, so
                ' an employee without advances is handled by the check below.
                Dim EmployeeMonthlyPayrollAdvancesAmount As Decimal = EmployeeMonthlyPayrollAdvancesSum.GetValueOrDefault()

                'validate no advances
                If EmployeeMonthlyPayrollAdvancesAmount = 0 Then
                    Return
                End If

                ' The whole total goes into the first amount slot, e.g. advances of 300 and 200
                ' post one 500 deduction; the remaining amounts are zero.
                UpdateEmployeeMonthlyPayrollDeduction(Employee, MonthlyPayroll, PayrollMonth.PayMonth, PayrollMonth.PayMonth, AdvanceDeduction.DeductionCode, EmployeeMonthlyPayrollAdvancesAmount, Decimal.Zero, Decimal.Zero, Decimal.Zero, False)

                SaveChanges(Commit)

            Catch ex As Exception
                'throw exception
                Throw New PayrollCalculationException(New AnonymousTypes.SystemLexicon("CalculateAdvancesDeduction").LexiconValue, If(ex.InnerException Is Nothing, ex.Message, ex.InnerException.Message))
            End Try
        End Sub

#End Region
#Region "Property Allowances"

        ''' <summary>
        ''' Preview of property allowances only, for the current payroll month, in "ALL" mode; the
        ''' unit, occupation and grade passed in are forwarded unchanged and are not read from the
        ''' employee record here.
        ''' </summary>
        Public Function GetEmployeePropertyAllowancesView(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal EmployeeNumber As String, ByVal EmployeeUnitID As Integer, ByVal EmployeeOccupationCode As String, ByVal EmployeeGradeCode As String) As List(Of EmployeeRecurringAllowance)

            Dim CurrentPayrollMonth As PayrollMonth = GetCurrentPayrollMonth(ClusterCode, PropertyCode)
            Dim Employee As Employee = GetEmployee(ClusterCode, PropertyCode, EmployeeNumber)
            Dim EmployeeAllowances As List(Of EmployeeRecurringAllowance)
            Dim PayrollSetup As PayrollSetup = GetST.GetPayrollSetup(ClusterCode, PropertyCode)
            EmployeeAllowances = New List(Of EmployeeRecurringAllowance)
            EmployeeAllowances = GetEmployeePropertyAllowancesViewBeforeCalculation(Employee, CurrentPayrollMonth, "ALL", PayrollSetup, EmployeeUnitID, EmployeeOccupationCode, EmployeeGradeCode)
            Return EmployeeAllowances
        End Function




#End Region

#Region "Allowance/Deduction"

        ''' <summary>
        ''' Posts recurring (profile plus property) allowances for the employee; when the employee
        ''' was hired in an already closed month, the allowances of every retroactive month are
        ''' posted too.
        ''' </summary>
        Private Sub CalculateEmployeeRecurringAllowances(ByVal Employee As Entities.Employee, ByVal PayrollMonth As Entities.PayrollMonth, _
                                                         ByVal MonthlyPayroll As Entities.MonthlyPayroll, ByVal MainSetup As Entities.MainSetup, ByVal PayrollSetup As Entities.PayrollSetup,
                                                         ByVal EmployeeHiredInClosedMonth As Boolean, ByVal EmployeeHiredInClosedMonthRetroactiveMonths As List(Of PayrollMonth), _
                                                         ByVal EmployeeHasFutureTerminationCalculation As Boolean, ByVal FutureTerminationEmployeeExtraDays As Integer, ByVal Commit As Boolean)
            Try

                'validate suspended/hourly employee
                If SuspnededEmployee Or Employee.EmployeeType.PaymentDurationCode = "H" Then
                    ' Only suspended and hourly ("H") employees are skipped here; daily employees
                    ' still get recurring allowances.
                    Return
                End If

                'check if employee hired in closed month
                If EmployeeHiredInClosedMonth Then

                    'add current month to list
                    If EmployeeHiredInClosedMonthRetroactiveMonths.Contains(PayrollMonth) = False Then
                        ' This adds to the caller's list, so the list is changed after the call;
                        ' the check stops the current month from being calculated twice.
                        EmployeeHiredInClosedMonthRetroactiveMonths.Add(PayrollMonth)
                    End If

                    ' Each month's allowances are worked out with that month's dates and days but
                    ' posted under the current PayMonth, so all retroactive amounts land in this
                    ' payroll.
                    For Each HireMonth As PayrollMonth In EmployeeHiredInClosedMonthRetroactiveMonths

                        Dim EmployeeRecurringAllowances As List(Of EmployeeRecurringAllowance) = GetEmployeeRecurringAllowancesViewForCalculation(Employee, HireMonth, _
                                                                                                            MonthlyPayroll, MainSetup, PayrollSetup)

                        For Each EmployeeRecurringAllowance As EmployeeRecurringAllowance In EmployeeRecurringAllowances
                            UpdateEmployeeMonthlyPayrollAllowance(Employee, MonthlyPayroll, PayrollMonth.PayMonth, PayrollMonth.PayMonth, EmployeeRecurringAllowance.AllowanceCode, _
                                                                  EmployeeRecurringAllowance.OriginalAmount, EmployeeRecurringAllowance.AllowanceAmount, EmployeeRecurringAllowance.AllowanceDays, Decimal.Zero, False)

                        Next

                        ' Saving happens once per retroactive month, inside the loop.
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


        ''' <summary>
        ''' Profile allowances come first and property allowances are appended; entries sharing an
        ''' allowance code are kept separately and each is posted.
        ''' </summary>
        Private Function GetEmployeeRecurringAllowancesViewForCalculation(ByVal Employee As Entities.Employee, ByVal PayrollMonth As Entities.PayrollMonth _
                                                                          , ByVal EmployeeMonthlyPayroll As Entities.MonthlyPayroll, ByVal MainSetup As Entities.MainSetup, ByVal PayrollSetup As Entities.PayrollSetup) As List(Of EmployeeRecurringAllowance)

            'get employee profile allowance
            Dim EmployeeRecurringAllowances As List(Of EmployeeRecurringAllowance) = GetEmployeeProfileAllowancesViewForCaclulation(Employee, PayrollMonth, EmployeeMonthlyPayroll, MainSetup)

            'get employee property allowance
            EmployeeRecurringAllowances.AddRange(GetEmployeePropertyAllowancesViewForCalculation(Employee, PayrollMonth, EmployeeMonthlyPayroll, MainSetup, PayrollSetup))
            Return EmployeeRecurringAllowances

        End Function


#End Region

        ''' <summary>
        ''' Preview counterpart of the calculation merge: current salary, optional allowance mode
        ''' and unit/occupation/grade values instead of the month's payroll record.
        ''' </summary>
        Private Function GetEmployeeRecurringAllowancesView(ByVal Employee As Entities.Employee, ByVal PayrollMonth As Entities.PayrollMonth, ByVal AllowanceMode As String, ByVal PayrollSetup As Entities.PayrollSetup, ByVal EmployeeUnitID As Integer, ByVal EmployeeOccupationcode As String, ByVal EmployeeGradeCode As String) As List(Of EmployeeRecurringAllowance)

            'get employee profile allowance
            Dim EmployeeRecurringAllowances As List(Of EmployeeRecurringAllowance) = GetEmployeeProfileAllowancesViewBeforePayrollCalculation(Employee, PayrollMonth, AllowanceMode)

            'get employee property allowance
            EmployeeRecurringAllowances.AddRange(GetEmployeePropertyAllowancesViewBeforeCalculation(Employee, PayrollMonth, AllowanceMode, PayrollSetup, EmployeeUnitID, EmployeeOccupationcode, EmployeeGradeCode))
            Return EmployeeRecurringAllowances

        End Function

#Region "Profile Allowance"

        ''' <summary>
        ''' The allowance period is clamped to the month. For example, an allowance starting on the
        ''' 10th with no end date counts from the 10th to the month's last date, and one ending
        ''' before the month ends stops at its end date.
        ''' </summary>
        Private Function GetEmployeeProfileAllowancesViewForCaclulation(ByVal Employee As Entities.Employee, ByVal PayrollMonth As Entities.PayrollMonth,
                                                        ByVal EmployeeMonthlyPayroll As Entities.MonthlyPayroll, ByVal MainSetup As Entities.MainSetup) As List(Of EmployeeRecurringAllowance)

            ' The original amount and the calculated amount both use the basic salary stored on
            ' this month's payroll record, not the employee's current salary. The allowances are
            ' read first (ToList): the amounts are worked out in memory, on the allowance's days in
            ' the month (GetEmployeeAllowanceDaysByPayrollMonth).
            Dim EmployeeProfileAllowances As List(Of EmployeeRecurringAllowance) = (From EmployeeAlowance In GetEmployeeProfileAllowances(Employee.ClusterCode, Employee.PropertyCode, Employee.EmployeeNumber, "ALL", False, PayrollMonth.FirstDate, PayrollMonth.LastDate).ToList
                                                                                                         Let EmployeeAllowanceOriginalAmount As Decimal = GetEmployeeProfileAllowanceOriginalAmount(EmployeeAlowance, EmployeeMonthlyPayroll.BasicSalary, Employee.Currency.CurrencyDecimals)
                                                                                                         Let AllowanceDays As Decimal = GetEmployeeAllowanceDaysByPayrollMonth(Employee, PayrollMonth, MainSetup.MonthDaysModeCode, MainSetup.AccruedVacationOnOffDaysPaid, EmployeeAlowance.Allowance,
                                                                                                                                                                If(EmployeeAlowance.StartDate > PayrollMonth.FirstDate, EmployeeAlowance.StartDate, PayrollMonth.FirstDate),
                                                                                                                                                                If(EmployeeAlowance.EndDate.HasValue AndAlso EmployeeAlowance.EndDate.Value < PayrollMonth.LastDate, EmployeeAlowance.EndDate.Value, PayrollMonth.LastDate), True)
                                                                                                         Let EmployeeAllowanceAmount As Decimal = GetEmployeeAllowanceCalculatedAmountforPayrollCalculation(PayrollMonth, EmployeeMonthlyPayroll.BasicSalary, EmployeeAlowance, AllowanceDays:=AllowanceDays, EmployeeCurrencyDecimals:=Employee.Currency.CurrencyDecimals, PayrollCalculationModeID:=MainSetup.PayrollCalculationModeID)
                                                                                                         Select New EmployeeRecurringAllowance() With {.AllowanceCode = EmployeeAlowance.AllowanceCode, .AllowanceAmount = EmployeeAllowanceAmount,
                                                                                                                                                               .AllowanceDays = AllowanceDays, .OriginalAmount = EmployeeAllowanceOriginalAmount}).ToList
            Return EmployeeProfileAllowances
        End Function

        Public Function GetEmployeeProfileAllowancesViewBeforePayrollCalculation(ByVal Employee As Entities.Employee, ByVal PayrollMonth As Entities.PayrollMonth, ByVal AllowanceMode As String) As List(Of EmployeeRecurringAllowance)

            ' Filters by the given AllowanceMode and values each allowance on the employee's
            ' current basic salary (0 if unset); AllowanceDays and OriginalAmount stay at their
            ' defaults.
            Dim EmployeeProfileAllowances As List(Of EmployeeRecurringAllowance) = (From EmployeeAlowance In GetEmployeeProfileAllowances(Employee.ClusterCode, Employee.PropertyCode, Employee.EmployeeNumber, AllowanceMode, False, PayrollMonth.FirstDate, PayrollMonth.LastDate).ToList
                                                                                    Let EmployeeAllowanceAmount As Decimal = GetEmployeeAllowanceCalculatedAmountBeforeforPayrollCalculation(PayrollMonth, Employee.CurrentBasicSalary.GetValueOrDefault, EmployeeAlowance, EmployeeCurrencyDecimals:=Employee.Currency.CurrencyDecimals)
                                                                                    Select New EmployeeRecurringAllowance() With {.AllowanceCode = EmployeeAlowance.AllowanceCode, .AllowanceAmount = EmployeeAllowanceAmount}).ToList
            Return EmployeeProfileAllowances
        End Function


        ''' <summary>
        ''' Amount actually paid for the month, rounded to the employee's currency decimals.
        ''' </summary>
        Private Function GetEmployeeAllowanceCalculatedAmountforPayrollCalculation(ByVal PayrollMonth As Entities.PayrollMonth, ByVal MonthlyPayrollBasicSalary As Decimal,
                                                                                  ByVal EmployeeAlowance As Entities.EmployeeAllowance, ByVal AllowanceDays As Decimal, ByVal EmployeeCurrencyDecimals As Integer, ByVal PayrollCalculationModeID As Integer) As Decimal

            Dim AllowanceAmount As Decimal
            If EmployeeAlowance.Allowance.PercentOfBasic Then
                ' Percent-of-basic ignores the days: basic 5000 at 10 gives 500 even for a partial
                ' month.
                AllowanceAmount = MonthlyPayrollBasicSalary * (EmployeeAlowance.AllowanceAmount / 100)
            ElseIf EmployeeAlowance.Allowance.Daily Then
                ' Daily allowances pay the rate per allowance day, e.g. 25 times 22 days gives
                ' 550.
                AllowanceAmount = EmployeeAlowance.AllowanceAmount * AllowanceDays
            Else
                ' Any other allowance is prorated by GetST.GetCalculatedAmount from the allowance
                ' days, the month's calendar and payroll days, and the calculation mode.
                AllowanceAmount = GetST.GetCalculatedAmount(PayrollCalculationModeID, AllowanceDays, EmployeeAlowance.AllowanceAmount, PayrollMonth.MonthCalendarDays, PayrollMonth.MonthPayrollDays, True, EmployeeCurrencyDecimals)
            End If
            ' Midpoints round away from zero, e.g. 12.345 with 2 decimals becomes 12.35.
            Return Math.Round(AllowanceAmount, EmployeeCurrencyDecimals, MidpointRounding.AwayFromZero)

        End Function

        ''' <summary>
        ''' Full monthly figure before proration: a percentage is resolved on the payroll basic
        ''' salary, and any other amount, a daily rate included, is kept as entered.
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

#End Region


        ''' <summary>
        ''' Loads the employee from HR by code and values each allowance on the current basic
        ''' salary.
        ''' </summary>
        Private Function GetEmployeeProfileAllowancesViewBeforePayrollCalculation(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal EmployeeNumber As String, ByVal AllowanceMode As String, ByVal IgnoreDateRange As Boolean, ByVal MonthFirstDate As Date, ByVal MonthLastDate As Date) As List(Of EmployeeRecurringAllowance)
            'get employee hr
            Dim Employee As Employee = GetHR.GetEmployee(ClusterCode, PropertyCode, EmployeeNumber)

            'get profile allowance
            Dim EmployeeProfileAllowances As List(Of EmployeeRecurringAllowance) = (From EmployeeAlowance In GetEmployeeProfileAllowances(ClusterCode, PropertyCode, EmployeeNumber, "ALL", False, MonthFirstDate, MonthLastDate)
                                                                                    Let EmployeeAllowanceAmount As Decimal = GetEmployeeAllowanceCalculatedAmountBeforeforPayrollCalculation(Nothing, Employee.CurrentBasicSalary.GetValueOrDefault, EmployeeAlowance, EmployeeCurrencyDecimals:=Employee.Currency.CurrencyDecimals)
                                                                                    Select New EmployeeRecurringAllowance() With {.AllowanceCode = EmployeeAlowance.AllowanceCode, .AllowanceAmount = EmployeeAllowanceAmount}).ToList
            Return EmployeeProfileAllowances
        End Function

        ''' <summary>
        ''' Preview amount that needs no day count; the PayrollMonth parameter is not read.
        ''' </summary>
        Private Function GetEmployeeAllowanceCalculatedAmountBeforeforPayrollCalculation(ByVal PayrollMonth As Entities.PayrollMonth, ByVal EmployeeCurrentBasicSalary As Decimal, ByVal EmployeeAlowance As Entities.EmployeeAllowance, ByVal EmployeeCurrencyDecimals As Integer) As Decimal

            Dim AllowanceAmount As Decimal
            If EmployeeAlowance.Allowance.PercentOfBasic Then
                AllowanceAmount = EmployeeCurrentBasicSalary * (EmployeeAlowance.AllowanceAmount / 100)
            ElseIf EmployeeAlowance.Allowance.Daily Then
                ' A daily allowance is shown as 30 days' worth, e.g. 25 per day previews as 750,
                ' whatever the month's length.
                AllowanceAmount = EmployeeAlowance.AllowanceAmount * 30
            Else
                ' A fixed allowance is shown at its full entered amount, with no proration.
                AllowanceAmount = EmployeeAlowance.AllowanceAmount
            End If
            Return Math.Round(AllowanceAmount, EmployeeCurrencyDecimals, MidpointRounding.AwayFromZero)

        End Function

#End Region


    End Class


End Namespace
