' Computes an employee's monthly payroll deductions (recurring deductions, fund contributions and
' income tax) and the taxable income the tax is based on, posting each result onto the employee's
' MonthlyPayroll through UpdateEmployeeMonthlyPayrollDeduction or
' UpdateEmployeeMonthlyPayrollAllowance. Each top-level routine passes Commit False to the helpers
' it calls and saves once at its end with its own Commit flag. Most routines check the shared
' SuspnededEmployee flag and exit early when it is set. The income tax path runs taxable income,
' exemptions and tax in that order, and may run them again after posting a tax-return allowance.
' Failures in the three top-level routines are rethrown as PayrollCalculationException.
Imports Raldano.Bayan.Base
Imports Raldano.Bayan.Interfaces.PR
Imports Raldano.Bayan.Persistence
Imports Raldano.Bayan.Entities
Imports System.Data.Entity
Imports Raldano.Bayan.Entities.Extensions
Imports Raldano.Bayan.Entities.Extensions.Views.Payroll.Calculation
Imports System.Data.SqlClient
Imports Raldano.Bayan.Entities.Extensions.Reports.PayrollTables
Imports Raldano.Bayan.Entities.Extensions.Exceptions
Imports Raldano.Bayan.Entities.Extensions.Constants
Imports System.Transactions
Imports Raldano.Bayan.Entities.Extensions.AnonymousTypes
Imports Raldano.Core

Namespace Bayan.Business.PR
Partial Public Class PR
    Inherits BusinessManagerBase
    Implements IPR

#Region "Calculations Functions ... "

#Region "Deduction Functions ..."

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
            ' Deductions are selected for this pay month and for the unit, occupation and grade
            ' held on this month's payroll rather than on the employee record.
            Dim EmployeeRecurringDeductionsView As List(Of EmployeeRecurringDeduction) = _
                GetEmployeeRecurringDeductionsViewByPayrollMonth(Employee.ClusterCode, _
                                             Employee.PropertyCode, _
                                             Employee.EmployeeNumber, _
                                             PayrollMonth.PayMonth, _
                                             False, _
                                             MonthlyPayroll.UnitID, _
                                             MonthlyPayroll.OccupationCode, _
                                             MonthlyPayroll.GradeCode)

            ' Suspended employees and employees whose payment duration code is "H" get no
            ' recurring deductions; Or evaluates both sides, so Employee.EmployeeType must be
            ' loaded even for a suspended employee.
            If SuspnededEmployee Or Employee.EmployeeType.PaymentDurationCode = "H" Then Exit Sub

            For Each EmployeeRecurringDeduction As EmployeeRecurringDeduction In EmployeeRecurringDeductionsView

                ' The deduction setup is looked up per row by the row's own cluster, property and
                ' code, and its NotAffectedbyWorkingDays flag decides between a prorated amount
                ' and the full amount.
                Dim Deduction As Deduction = GetST().GetDeduction(EmployeeRecurringDeduction.ClusterCode, _
                                                                  EmployeeRecurringDeduction.PropertyCode, _
                                                                  EmployeeRecurringDeduction.DeductionCode)
                Dim DeductionAmount As Object, DeductionDays As Decimal

                ' Prorated path: the setup amount is scaled by the employee's deduction days using
                ' the property's payroll calculation mode and the month's calendar and payroll day
                ' counts, passing the currency's decimal places.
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
                    ' Fixed path: the full setup amount is posted and the days are recorded as
                    ' zero, so the posting carries no day basis.
                    DeductionAmount = EmployeeRecurringDeduction.DeductionAmount : DeductionDays = 0
                End If
                ' Posted as the employee share only, with a zero employer share, and with the from
                ' and to month both set to the current pay month.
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
            ' One save after the loop covers every deduction posted above, controlled by the
            ' caller's Commit flag.
            SaveChanges(Commit)
        Catch ex As Exception
            ' Rethrown with this step's lexicon label and the inner exception's message when there
            ' is one, otherwise the exception's own message.
            Throw New PayrollCalculationException(New AnonymousTypes.SystemLexicon("CalculateEmployeeRecurringDeductions").LexiconValue, If(ex.InnerException Is Nothing, ex.Message, ex.InnerException.Message))
        End Try
    End Sub

    ''' <summary>
    ''' Deduction days are TotalDays minus APVOFDays minus the future-termination extra days, e.g.
    ''' 30 - 4 - 2 = 24. TotalDays must have a value, because a Nothing difference cannot convert to
    ''' the Decimal return and throws; nothing keeps the result from going below zero.
    ''' </summary>
    Private Function GetEmployeeDeductionDays(MonthlyPayroll As Entities.MonthlyPayroll, FutureTerminationEmployeeExtraDays As Integer) As Decimal
        Dim DeductionDays As Decimal = FutureTerminationEmployeeExtraDays
        Dim TotalDeductionDays As Decimal? = MonthlyPayroll.TotalDays - MonthlyPayroll.APVOFDays - DeductionDays
        Return TotalDeductionDays
    End Function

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
            ' Same skip rule as recurring deductions, here reading the code through
            ' EmployeeType.PaymentDuration.
            If SuspnededEmployee Or Employee.EmployeeType.PaymentDuration.PaymentDurationCode = "H" Then Exit Sub
            Dim EmployeeFunds As IQueryable(Of Entities.Fund) = GetST().GetFunds(Employee.ClusterCode, Employee.PropertyCode)

            ' Every fund is posted with the employee's deduction days; a fund with a minimum is
            ' skipped when they fall short of it.
            Dim DeductionDays As Decimal = GetEmployeeDeductionDays(MonthlyPayroll, FutureTerminationEmployeeExtraDays)
            For Each Fund As Entities.Fund In EmployeeFunds
                ' A fund applies only to employee types listed in FundEmployeeTypes, so a fund
                ' with an empty list is skipped for everyone.
                If Not Fund.FundEmployeeTypes.Any(Function(FundEmployeeType) FundEmployeeType.EmployeeTypeCode = Employee.EmployeeTypeCode) Then Continue For
                ' Employees named in the fund's exclusion list are skipped individually.
                If Fund.FundExclusions.Any(Function(FundExclusion) FundExclusion.EmployeeNumber = Employee.EmployeeNumber) Then Continue For

                ' Waiting period: the fund starts only once StartDate plus FundMonths months is
                ' not after the payroll month's start. E.g. start 15 Jan with FundMonths 3 gives
                ' 15 Apr, so a month starting 1 Apr is skipped and one starting 1 May is included.
                ' Nothing or zero means no wait.
                If Fund.FundMonths.HasValue AndAlso Fund.FundMonths > 0 Then If DateAdd(DateInterval.Month, Fund.FundMonths.Value, Employee.StartDate) > PayrollMonth.StartDate Then Continue For
                If Fund.FundMinimumDays.HasValue AndAlso Fund.FundMinimumDays > 0 Then
                    If DeductionDays < Fund.FundMinimumDays.Value Then Continue For
                End If

                Dim EmployeeShareAmount As Decimal, EmployerShareAmount As Decimal

                ' Percentage branch: both shares are percentages of the full CurrentBasicSalary,
                ' not prorated by days, each rounded to the currency's decimals; e.g. 5% of 2000
                ' gives 100.00. The Double results are converted back to Decimal on assignment.
                If Fund.PercentOfBasic Then

                    Dim EmployeeSharePercentage As Double = Convert.ToDouble(Fund.EmployeeShare) * 0.01
                    EmployeeShareAmount = EmployeeSharePercentage * Employee.CurrentBasicSalary
                    EmployeeShareAmount = Math.Round(EmployeeShareAmount, Employee.Currency.CurrencyDecimals)

                    Dim EmployerSharePercentage As Double = Convert.ToDouble(Fund.EmployerShare) * 0.01
                    EmployerShareAmount = EmployerSharePercentage * Employee.CurrentBasicSalary
                    EmployerShareAmount = Math.Round(EmployerShareAmount, Employee.Currency.CurrencyDecimals)
                Else

                    ' Fixed branch: both shares are scaled by MasterCurrencyExchangeRate divided
                    ' by this payroll's ExchangeRate, e.g. 50 × (1 / 0.5) = 100, and are not
                    ' rounded here.
                    EmployeeShareAmount = Convert.ToDouble(Fund.EmployeeShare) * _
                        (MasterCurrencyExchangeRate / MonthlyPayroll.ExchangeRate)
                    EmployerShareAmount = Convert.ToDouble(Fund.EmployerShare) * _
                        (MasterCurrencyExchangeRate / MonthlyPayroll.ExchangeRate)
                End If
                ' Employee and employer shares are posted together under the fund's deduction
                ' code.
                UpdateEmployeeMonthlyPayrollDeduction(Employee, MonthlyPayroll, _
                                                      PayrollMonth.PayMonth, _
                                                      PayrollMonth.PayMonth, _
                                                      Fund.DeductionCode, _
                                                      EmployeeShareAmount, _
                                                      EmployerShareAmount, 0, _
                                                      DeductionDays, False)
            Next
            ' Saved once for all funds, as with recurring deductions.
            SaveChanges(Commit)
        Catch ex As Exception
            ' Wrapped the same way as recurring-deduction errors, under this step's lexicon label.
            Throw New PayrollCalculationException(New AnonymousTypes.SystemLexicon("CalculateFundsDeduction").LexiconValue, If(ex.InnerException Is Nothing, ex.Message, ex.InnerException.Message))
        End Try
    End Sub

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
            ' The RTX allowance and TAX deduction are resolved for the property before any
            ' calculation; a lookup that finds no entry throws on the member access and is wrapped
            ' below.
            Dim ReturnIncomeTaxAllowance As Allowance = GetST().GetPropertySignificantAllowance(Employee.ClusterCode, Employee.PropertyCode, "RTX").Allowance
            Dim IncomeTaxSignificantDeduction As Deduction = GetST().GetPropertySignificantDeduction(Employee.ClusterCode, Employee.PropertyCode, "TAX").Deduction

            ' Order matters: CalculateTaxableIncome stores TaxableIncome on the payroll before
            ' exemptions and tax are worked out. Each step runs with Commit False.
            CalculateTaxableIncome(Employee, PayrollMonth, EmployeeMonthlyPayroll, IncomeTaxSetup, BonusSalarySetup, BonusSalaryAllowance, False)
            CalculateIncomeTaxExemptions(Employee, PayrollMonth, EmployeeMonthlyPayroll, MainSetup, IncomeTaxSetup, False)
            CalculateIncomeTax(Employee, PayrollMonth, EmployeeMonthlyPayroll, IncomeTaxSetup, BonusSalarySetup, BonusSalaryAllowance, False)

            ' When tax is returned to the employee, the computed IncomeTax is posted as the RTX
            ' allowance. A taxable RTX allowance adds to income, so the three steps run again to
            ' give the tax that includes it.
            If Employee.ReturnIncomeTax Then
                CalculateReturnIncomeTaxAlowance(Employee, EmployeeMonthlyPayroll, ReturnIncomeTaxAllowance, False)
                If ReturnIncomeTaxAllowance.Taxable Then
                    CalculateTaxableIncome(Employee, PayrollMonth, EmployeeMonthlyPayroll, IncomeTaxSetup, BonusSalarySetup, BonusSalaryAllowance, False)
                    CalculateIncomeTaxExemptions(Employee, PayrollMonth, EmployeeMonthlyPayroll, MainSetup, IncomeTaxSetup, False)
                    CalculateIncomeTax(Employee, PayrollMonth, EmployeeMonthlyPayroll, IncomeTaxSetup, BonusSalarySetup, BonusSalaryAllowance, False)
                End If
            End If

            ' The TAX deduction is posted only for taxed employees with a positive result; a zero
            ' or Nothing IncomeTax makes the condition false and posts nothing.
            If Employee.DeductIncomeTax Then
                If EmployeeMonthlyPayroll.IncomeTax > 0 Then
                    UpdateEmployeeMonthlyPayrollDeduction(Employee, _
                                                          EmployeeMonthlyPayroll, PayrollMonth.PayMonth, _
                                                          PayrollMonth.PayMonth, IncomeTaxSignificantDeduction.DeductionCode, _
                                                          EmployeeMonthlyPayroll.IncomeTax, _
                                                          Decimal.Zero, Decimal.Zero, Decimal.Zero, False)
                    ' The tax-on-tax adjustment applies only when the returned allowance was
                    ' taxable, that is, only after the second run above.
                    If Employee.ReturnIncomeTax AndAlso ReturnIncomeTaxAllowance.Taxable Then
                        ApplyTaxOnTaxReturnIncomeTax(Employee, EmployeeMonthlyPayroll, _
                            ReturnIncomeTaxAllowance, False)
                    End If
                End If
            End If
            ' A single save covers the taxable income, exemptions, tax, allowance and deduction
            ' changes made above.
            SaveChanges(Commit)
        Catch ex As Exception
            Throw New PayrollCalculationException(New AnonymousTypes.SystemLexicon("CalculateEmployeeIncomeTaxDeduction").LexiconValue, If(ex.InnerException Is Nothing, ex.Message, ex.InnerException.Message))
        End Try
    End Sub

#End Region

#Region " Allowance Calculations Functions ... "

    ''' <summary>
    ''' Posts the RTX allowance equal to the current IncomeTax, with the month's TotalDays as its
    ''' day figure; Nothing values become zero. The ReturnIncomeTax check repeats the caller's, so
    ''' the method also stands on its own.
    ''' </summary>
    Private Sub CalculateReturnIncomeTaxAlowance(Employee As Entities.Employee, EmployeeMonthlyPayroll As MonthlyPayroll, ReturnIncomeTaxAllowance As Allowance, Commit As Boolean)

        If SuspnededEmployee Or Not Employee.ReturnIncomeTax Then Exit Sub

        Dim AllowanceAmount As Decimal = EmployeeMonthlyPayroll.IncomeTax.GetValueOrDefault
        Dim DaysAmount As Decimal = EmployeeMonthlyPayroll.TotalDays.GetValueOrDefault
        UpdateEmployeeMonthlyPayrollAllowance(Employee, EmployeeMonthlyPayroll, EmployeeMonthlyPayroll.PayMonth, EmployeeMonthlyPayroll.PayMonth, _
                                              ReturnIncomeTaxAllowance.AllowanceCode, Nothing, AllowanceAmount, Decimal.Zero, DaysAmount, Commit)
    End Sub

#End Region

#Region " Tax Calculations Functions ... "

    Private Sub CalculateTaxableIncome(Employee As Entities.Employee, PayrollMonth As Entities.PayrollMonth, EmployeeMonthlyPayroll As Entities.MonthlyPayroll, IncomeTaxSetup As IncomeTaxSetup, BonusSalarysetup As BonusSalarySetup, BonusSalaryAllowance As Allowance, Commit As Boolean)
        ' For a suspended employee TaxableIncome is left as it was, unlike the Else branch below,
        ' which clears it.
        If SuspnededEmployee Then Exit Sub
        Dim TaxableAmount As Decimal = Decimal.Zero
        If Employee.DeductIncomeTax Then
            ' The yearly projection is used only when incremental calculation is on and the
            ' employee's tax is not fixed; otherwise the monthly figure is used.
            If IncomeTaxSetup.UseIncrementalCalculation AndAlso Not Employee.FixedIncomeTax Then
                TaxableAmount = GetCalculatedYearlyTaxableIncome(Employee, PayrollMonth, EmployeeMonthlyPayroll, _
                    IncomeTaxSetup.TaxRoundingDecimals)
            Else
                TaxableAmount = GetCalculatedMonthlyTaxableIncome(Employee, PayrollMonth, EmployeeMonthlyPayroll, BonusSalarysetup, _
                    BonusSalaryAllowance, IncomeTaxSetup.TaxRoundingDecimals)
            End If
            ' Rounded away from zero, then multiplied by the payroll's ExchangeRate, e.g. 1234.565
            ' gives 1234.57 and at rate 1.5 gives 1851.855. The converted amount is not rounded
            ' again, and a Nothing rate gives zero.
            TaxableAmount = Math.Round(TaxableAmount, IncomeTaxSetup.TaxRoundingDecimals, MidpointRounding.AwayFromZero)
            TaxableAmount = Convert.ToDouble(TaxableAmount) * _
                EmployeeMonthlyPayroll.ExchangeRate.GetValueOrDefault()
            ' Logged as a tax calculation line before exemptions are applied, so the breakdown
            ' shows the pre-exemption figure.
            InsertMonthlyPayrollTaxCalculation(EmployeeMonthlyPayroll, _
                                               New AnonymousTypes.SystemLexicon("TaxableIncomeBeforeExemptions").LexiconValue, _
                                               Decimal.Zero, TaxableAmount, "T", Nothing, Nothing, Nothing, False)
            EmployeeMonthlyPayroll.TaxableIncome = TaxableAmount
        Else
            ' Clearing to Nothing keeps a stale figure from an earlier run when tax is no longer
            ' deducted.
            EmployeeMonthlyPayroll.TaxableIncome = Nothing
        End If
        SaveChanges(Commit)
    End Sub

    ''' <summary>
    ''' Projects a yearly taxable amount: the average monthly basic salary plus the allowances
    ''' fetched with the True flag, taken over the previous and current months, multiplied by the
    ''' months of the year not before them, plus the allowances fetched with the False flag added
    ''' once.
    ''' </summary>
    Private Function GetCalculatedYearlyTaxableIncome(Employee As Employee, _
                                                      PayrollMonth As PayrollMonth, _
                                                      EmployeeMonthlyPayroll As MonthlyPayroll, _
                                                      TaxRoundingDecimasl As Integer) As Decimal
        Dim ActualBasicSalary As Decimal = GetAccumulatedActualBasicSalary(Employee, PayrollMonth, EmployeeMonthlyPayroll)
        Dim PreviousMonthesCount As Integer = GetEmployeePreviousMonthsCount(Employee.ClusterCode, Employee.PropertyCode, Employee.EmployeeNumber, PayrollMonth)
        ' PayMonth's first two characters are read as the month number; CInt throws when they are
        ' not numeric.
        Dim CurrentYearCorrectionMonthNumber As Integer, CurrentMonthNumberInYear As Integer = CInt(PayrollMonth.PayMonth.Substring(0, 2))
        ' This counts the months earlier in the year that had no payroll. E.g. an April run (4)
        ' with 3 previous months gives 0, and with 1 previous month gives 2.
        CurrentYearCorrectionMonthNumber = CurrentMonthNumberInYear - 1 - PreviousMonthesCount
        Dim TaxableAllowances As Decimal = GetAccumulatedAllowances(Employee, PayrollMonth, EmployeeMonthlyPayroll, False)
        Dim NonTaxableAllowances As Decimal = GetAccumulatedAllowances(Employee, PayrollMonth, EmployeeMonthlyPayroll, True)
        ' E.g. April with PreviousMonthesCount 1, accumulated basic 6000 and no True-flag
        ' allowances: 6000 / 2 × (12 - 2) = 30000, plus the False-flag allowances, which are not
        ' projected.
        Dim YearlyTaxableAmount As Decimal = (((ActualBasicSalary + NonTaxableAllowances) / (PreviousMonthesCount + 1)) * (12 - CurrentYearCorrectionMonthNumber)) + _
                                             TaxableAllowances
        YearlyTaxableAmount = Math.Round(YearlyTaxableAmount, TaxRoundingDecimasl, MidpointRounding.AwayFromZero)
        Return YearlyTaxableAmount
    End Function

    ''' <summary>
    ''' Sums ActualBasicSalary of this employee's earlier payrolls in the same calendar year, with
    ''' the year taken from FirstDate, within the payroll month's cluster and property. It then adds
    ''' the current payroll's in-memory value; the strict &lt; excludes the current month from the
    ''' query, so it is not counted twice. Nothing totals count as zero.
    ''' </summary>
    Private Function GetAccumulatedActualBasicSalary(Employee As Entities.Employee, PayrollMonth As Entities.PayrollMonth, EmployeeMonthlyPayroll As Entities.MonthlyPayroll) As Decimal
        Dim MonthlyPayrollQuery As IQueryable(Of Entities.MonthlyPayroll) = GetMonthlyPayrolls(PayrollMonth.ClusterCode, PayrollMonth.PropertyCode)
        Dim ActualBasicSalaryQuery As IQueryable(Of Decimal?) = MonthlyPayrollQuery.Where(Function(MonthlyPayroll) MonthlyPayroll.EmployeeNumber = Employee.EmployeeNumber AndAlso _
                                                                                                                  MonthlyPayroll.PayrollMonth.FirstDate < PayrollMonth.FirstDate AndAlso _
                                                                                                                  MonthlyPayroll.PayrollMonth.FirstDate.Year = PayrollMonth.FirstDate.Year). _
                                                                                            Select(Function(MonthlyPayroll) MonthlyPayroll.ActualBasicSalary)
        Dim TotalActualBasicSalary As Decimal? = ActualBasicSalaryQuery.Sum
        Dim TotalAccumulatedActualBasicSalary As Decimal = TotalActualBasicSalary.GetValueOrDefault + EmployeeMonthlyPayroll.ActualBasicSalary.GetValueOrDefault
        Return TotalAccumulatedActualBasicSalary
    End Function

#End Region

#End Region

End Class
End Namespace
