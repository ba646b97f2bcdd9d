' Works out an employee's taxable income for a payroll month and reduces it by income tax
' exemptions. GetAccumulatedAllowances and GetCalculatedMonthlyTaxableIncome pair each
' current-month allowance row with its allowance definition by code. The second of these adds a
' bonus share from GetBonusSalaryTaxShare. CalculateIncomeTaxExemptions converts taxable income by
' the exchange rate and builds an exemption dictionary for each exemption type. It hands each
' dictionary to ApplyEmployeeIncomeTaxExemptions, which lowers the income through a ByRef argument
' and records tax calculation rows. The SuspnededEmployee field is read by both the bonus and
' exemption methods, and saving happens only through SaveChanges(Commit) at the end of each outer
' call.
Imports System.Linq.Expressions
Imports Raldano.Bayan.Entities.Extensions
Imports EF = System.Data.Entity
Imports Raldano.Bayan.Entities

Namespace Bayan.Business.PR
Partial Public Class PR
    Inherits Base.BusinessManagerBase
    Implements Interfaces.PR.IPR


    ''' <summary>
    ''' Sums taxable allowances that do not use fixed income tax and match the Recurring flag. The
    ''' first part reads the employee's stored payroll allowances for earlier months of the same
    ''' calendar year. The second part reads the allowances already on this month's payroll.
    ''' GetValueOrDefault turns a null sum into zero on both sides.
    ''' </summary>
    Private Function GetAccumulatedAllowances(ByVal Employee As Entities.Employee, ByVal PayrollMonth As Entities.PayrollMonth, ByVal EmployeeMonthlyPayroll As Entities.MonthlyPayroll, ByVal Recurring As Boolean) As Decimal

        Dim EmployeeAllowances = GetST.GetAllowances(Employee.ClusterCode, Employee.PropertyCode)

        ' For a March payroll month, January and February rows qualify. December of the prior year
        ' fails the Year test, and March itself fails the strict less-than test.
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

    ''' <summary>
    ''' Adds the actual basic salary, this month's taxable non-recurring allowances without fixed
    ''' tax, and an optional bonus share, then rounds away from zero. Recurring allowances are left
    ''' out of this total.
    ''' </summary>
    Private Function GetCalculatedMonthlyTaxableIncome(ByVal Employee As Entities.Employee, ByVal PayrollMonth As Entities.PayrollMonth, ByVal EmployeeMonthlyPayroll As Entities.MonthlyPayroll, ByVal BonusSalarySetup As Entities.BonusSalarySetup, ByVal BonusSalaryAllowance As Entities.Allowance, ByVal TaxRoundingDecimasl As Integer) As Decimal


        Dim EmployeeAllowances = GetST.GetAllowances(Employee.ClusterCode, Employee.PropertyCode)


        Dim AllowaneAmount = (From mp In EmployeeMonthlyPayroll.MonthlyPayrollAllowances.Select(Function(pa) New With {.MonthlyPayrollAllowance = pa, _
                                                                                             .Allowance = (From ea In EmployeeAllowances _
                                                                                                            Where ea.AllowanceCode = pa.AllowanceCode).FirstOrDefault}) _
                              Where mp.MonthlyPayrollAllowance.FixedIncomeTax = False AndAlso _
                               mp.Allowance.Taxable = True AndAlso _
                               mp.Allowance.Recurring = False
                              Select mp.MonthlyPayrollAllowance.MonthlyAmount).Sum.GetValueOrDefault

        Dim BonusSalaryTaxShare As Decimal = 0D

        ' The bonus share counts only when bonus salary is in use and its tax is deducted monthly;
        ' otherwise it stays zero.
        If BonusSalarySetup.UseBonuSalary = True AndAlso _
           BonusSalarySetup.DeductBonusSalaryIncomeTaxonMonthlyBasis = True Then
            BonusSalaryTaxShare = GetBonusSalaryTaxShare(Employee, PayrollMonth, _
                                                         EmployeeMonthlyPayroll, BonusSalarySetup.MinimumMonths, BonusSalaryAllowance)
        End If

        Dim TotalAmount = EmployeeMonthlyPayroll.ActualBasicSalary.GetValueOrDefault _
                          + AllowaneAmount _
                          + BonusSalaryTaxShare

        ' Example: 1000 + 250.125 + 83.333 = 1333.458, which rounds to 1333.46 with two decimals.
        TotalAmount = Math.Round(TotalAmount, TaxRoundingDecimasl, MidpointRounding.AwayFromZero)


        Return TotalAmount

    End Function

    ''' <summary>
    ''' Returns this month's slice of the next bonus payment, or zero when the employee does not
    ''' qualify. Daily ("D") and hourly ("H") payment durations, a suspended employee and an
    ''' employee not eligible for bonus all yield zero.
    ''' </summary>
    Private Function GetBonusSalaryTaxShare(ByVal Employee As Entities.Employee, ByVal PayrollMonth As Entities.PayrollMonth, ByVal EmployeeMonthlyPayroll As Entities.MonthlyPayroll, ByVal MinimumBonusMonth As Integer?, ByVal BonusSalaryAllowance As Entities.Allowance) As Decimal

        Dim NotEligible As Integer

        If Employee.EmployeeType.PaymentDurationCode = "D" OrElse Employee.EmployeeType.PaymentDurationCode = "H" Then
            NotEligible = 1
        ElseIf SuspnededEmployee = True Then
            NotEligible = 1
        Else
            NotEligible = If(Employee.EligibleForBonus, 0, 1)
        End If

        ' Zero is also returned while the start date plus MinimumBonusMonth months is still after
        ' the payroll month's first date, or when the bonus allowance is not taxable.
        If NotEligible <> 0 OrElse _
           (MinimumBonusMonth IsNot Nothing AndAlso MinimumBonusMonth > 0 AndAlso _
           DateAdd(DateInterval.Month, MinimumBonusMonth.Value, Employee.StartDate) > PayrollMonth.FirstDate) OrElse _
           BonusSalaryAllowance.Taxable = False Then Return 0D

        ' Takes the nearest rule whose BonusMonth is at or after the payroll month's calendar
        ' month; with none, the result is zero.
        Dim BonusSalaryRule = (From Rule In GetBonusSalaryRules(Employee.ClusterCode, Employee.PropertyCode)
                               Where Rule.BonusMonth >= PayrollMonth.FirstDate.Month
                               Order By Rule.BonusMonth).FirstOrDefault
        Dim BonusSalaryRuleOneBefore As Entities.BonusSalaryRule
        Dim NumOfMonths As Integer
        Dim BasicSalary As Decimal?
        Dim TotalAmount As Double
        Dim TotalAmountRounded As Double

        If BonusSalaryRule Is Nothing Then Return 0D


        ' The previous rule marks where the accrual period starts, so NumOfMonths is the gap
        ' between the two bonus months. It is the bonus month itself when no earlier rule exists.
        ' Example: rules at months 6 and 12 with payroll month 8 give 12 - 6 = 6 months. A basic
        ' salary of 1200 at 50% gives 600, so 100 per month.
        BonusSalaryRuleOneBefore = (From Rule In GetBonusSalaryRules(Employee.ClusterCode, Employee.PropertyCode)
                                    Where Rule.BonusMonth < BonusSalaryRule.BonusMonth
                                    Order By Rule.BonusMonth Descending).FirstOrDefault
        NumOfMonths = BonusSalaryRule.BonusMonth - If(BonusSalaryRuleOneBefore IsNot Nothing, BonusSalaryRuleOneBefore.BonusMonth, 0)
        BasicSalary = EmployeeMonthlyPayroll.BasicSalary
        ' Uses BasicSalary rather than ActualBasicSalary, computes in Double, and rounds to the
        ' employee currency's decimals before converting back to Decimal.
        TotalAmount = (Convert.ToDouble(BasicSalary.GetValueOrDefault) * BonusSalaryRule.BasicSalaryPercent) / 100.0
        TotalAmountRounded = Math.Round(TotalAmount / NumOfMonths, Employee.Currency.CurrencyDecimals, MidpointRounding.AwayFromZero)

        Return CDec(TotalAmountRounded)


    End Function

    ''' <summary>
    ''' Suspended employees get no exemption processing. A null exchange rate makes the converted
    ''' taxable income zero.
    ''' </summary>
    Private Sub CalculateIncomeTaxExemptions(ByVal Employee As Entities.Employee, ByVal PayrollMonth As Entities.PayrollMonth, ByVal EmployeeMonthlyPayroll As Entities.MonthlyPayroll, ByVal MainSetup As Entities.MainSetup, ByVal IncomeTaxSetup As Entities.IncomeTaxSetup, ByVal Commit As Boolean)

        If SuspnededEmployee Then
            Return
        End If

        Dim TaxableIncome = Convert.ToDouble(EmployeeMonthlyPayroll.TaxableIncome.GetValueOrDefault) * EmployeeMonthlyPayroll.ExchangeRate.GetValueOrDefault

        '---------------------------------
        'calculate deduction days
        '---------------------------------

        Dim DeductionDays As Decimal

        ' DeductionDays stays zero unless exemptions depend on paid days. It feeds the personal,
        ' student, family and special exemption calculators.
        If IncomeTaxSetup.ExemptionsBasedOnPaidDays Then

            Dim FutureEmployeeExtraDays = GetHR.GetFutureTerminationEmployeeExtraDays(Employee, PayrollMonth, MainSetup.MonthDaysModeCode)
            DeductionDays = GetEmployeeDeductionDays(EmployeeMonthlyPayroll, FutureEmployeeExtraDays)

        End If

        '------------------------------------------------
        'calculate and apply employee income tax exemptions 
        '------------------------------------------------

        If Employee.DeductIncomeTax Then

            ' Uses the employee's own exemption types and falls back to the cluster's list when
            ' the employee has none.
            Dim EmployeeExemptionTypes = GetEmployeeIncomeTaxExemptionTypes(Employee).ToList

            If EmployeeExemptionTypes.Count = 0 Then
                EmployeeExemptionTypes = GetIncomeTaxExemptionTypes(Employee.ClusterCode).ToList
            End If

            Dim TaxExemptionValues As New Dictionary(Of String, Decimal)
            Dim TaxExemptionValues1 As Dictionary(Of String, Decimal)
            Dim TaxExemptionValues2 As Dictionary(Of String, Decimal)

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
                        TaxExemptionValues1 = GetEmployeeStudentExemptions(Employee, PayrollMonth, EmployeeMonthlyPayroll, IncomeTaxSetup, MainSetup, DeductionDays)
                        TaxExemptionValues2 = GetEmployeeFamilyExemptions(Employee, PayrollMonth, EmployeeMonthlyPayroll, IncomeTaxSetup, MainSetup, DeductionDays)
                        ' Type 5 merges student and family exemptions into one dictionary;
                        ' ToDictionary throws if both share a key.
                        TaxExemptionValues = TaxExemptionValues1.Concat(TaxExemptionValues2).ToDictionary(Function(item) item.Key, Function(item) item.Value)

                    Case 6
                        TaxExemptionValues = GetEmployeeSpecialExemptions(Employee, PayrollMonth, EmployeeMonthlyPayroll, IncomeTaxSetup, MainSetup, DeductionDays)
                End Select

                ' The remaining income passes through each type in turn, so later exemptions only
                ' reduce what earlier ones left. Once it reaches zero or below, no further types
                ' are calculated.
                Dim RemainingTaxableIncome As Decimal = CDec(TaxableIncome)
                ApplyEmployeeIncomeTaxExemptions(EmployeeMonthlyPayroll, TaxExemptionValues, ExemptionType.ExemptionTypeID, RemainingTaxableIncome, False)
                TaxableIncome = Convert.ToDouble(RemainingTaxableIncome)

                If TaxableIncome <= 0 Then Exit For

            Next

        End If

        ' Exemption rows are inserted without committing, and are persisted here according to
        ' Commit.
        SaveChanges(Commit)

    End Sub

    ''' <summary>
    ''' Each key is comma-separated. For type 1 its first part is taken as the allowance code, and
    ''' the description comes from all parts. Amounts are rounded to the property country's currency
    ''' decimals before being subtracted.
    ''' </summary>
    Private Sub ApplyEmployeeIncomeTaxExemptions(ByVal EmployeeMonthlyPayroll As Entities.MonthlyPayroll, ByVal Exemptions As Dictionary(Of String, Decimal), ByVal ExemptionTypeID As Integer, ByRef TaxableIncome As Decimal, ByVal Commit As Boolean)

        Dim CurrencyDecimals = GetST.GetProperty(EmployeeMonthlyPayroll.ClusterCode, EmployeeMonthlyPayroll.PropertyCode).Country.Currency.CurrencyDecimals
        Dim AllowanceCode As String = Nothing

        For Each ExemptionItem In Exemptions

            Dim keyArray = ExemptionItem.Key.Split(","c)
            AllowanceCode = If(ExemptionTypeID <> 1, Nothing, keyArray(0))
            Dim Description = GetExemptionRecordDescription(ExemptionTypeID, keyArray)
            Dim ExemptionAmount = Math.Round(ExemptionItem.Value, CurrencyDecimals, MidpointRounding.AwayFromZero)

            ' The subtraction is not floored but the recorded balance is. Example: income 500 with
            ' exemptions of 300 and 250 records balances of 200 and 0, while TaxableIncome ends at
            ' -50, which stops the caller's loop.
            TaxableIncome -= ExemptionAmount
            ' A zero exemption leaves income unchanged and writes no calculation row.
            If ExemptionAmount = 0 Then Continue For

            ' The row stores the exemption as a negative amount with entry type "E" and the
            ' exemption type ID.
            InsertMonthlyPayrollTaxCalculation(EmployeeMonthlyPayroll, Description, -ExemptionAmount, If(TaxableIncome > 0, Math.Round(TaxableIncome, CurrencyDecimals, MidpointRounding.AwayFromZero), 0D), "E", Nothing, ExemptionTypeID, AllowanceCode, False)

        Next

        SaveChanges(Commit)
    End Sub

End Class
End Namespace
