' Computes an employee's monthly income tax and the family exemptions that reduce it. Exemption
' rules are filtered for the employee and ordered by rule number, then matched against the
' employee's dependants by type, relation and age. Each exemption's amount is converted to a
' monthly or annual figure, optionally prorated by paid days, and halved when it is split between
' spouses. The tax itself is either a fixed amount, a slice-based amount, or, in incremental mode,
' a year-to-date figure minus tax already taken. Each incremental step is written to the payroll's
' tax-calculation trail before changes are saved.
Imports Raldano.Bayan.Base
Imports Raldano.Bayan.Entities.Extensions.AnonymousTypes
Imports Raldano.Bayan.Entities.Extensions.Constants
Imports Raldano.Core

Namespace Bayan.Business.PR
    Partial Public Class PR
        Inherits BusinessManagerBase
        Implements Interfaces.PR.IPR

#Region "Income Tax"

        ''' <summary>
        ''' An exemption with no AllowanceCode applies to every allowance, and an empty
        ''' MaritalStateCode matches any marital state. Exemptions that name neither a dependant
        ''' type nor a relation are excluded, so only dependant-based rules remain. The result is an
        ''' IQueryable, so the filter and the RuleNumber ordering run only when the caller
        ''' enumerates it.
        ''' </summary>
        Private Function GetOrderedIncomeTaxDependantsExemptions(ByVal Employee As Bayan.Entities.Employee, _
                                                                ByVal AllowanceCode As String) As IQueryable(Of Bayan.Entities.IncomeTaxFamilyExemption)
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

        ''' <summary>
        ''' A null type or relation on the exemption acts as a wildcard. A dependant whose BirthDate
        ''' equals Nothing passes whatever the age limits are. Otherwise the age is computed with
        ''' the exemption's DependantAgeBasis and checked against each limit that is set. For
        ''' example, with MaximumAge 18, a dependant aged 19 is dropped.
        ''' </summary>
        Private Function GetEmployeeDependantsIncludedInTaxExemption(ByVal Employee As Bayan.Entities.Employee, _
                                                                     ByVal PayrollMonth As Bayan.Entities.PayrollMonth, _
                                                                     ByVal Exemption As Bayan.Entities.IncomeTaxFamilyExemption) As List(Of Bayan.Entities.EmployeeDependant)
            Dim Result = Employee.EmployeeDependants.Where(Function(Dependant) _
                                                               (Exemption.DependantTypeCode Is Nothing OrElse _
                                                               Exemption.DependantTypeCode = Dependant.DependantTypeCode) AndAlso _
                                                               (Exemption.DependantRelationCode Is Nothing OrElse _
                                                               Exemption.DependantRelationCode = Dependant.DependantRelationCode) AndAlso _
                                                               (Dependant.BirthDate = Nothing OrElse _
                                                               (Exemption.MinimumAge Is Nothing OrElse _
                                                               GetDependantAge(PayrollMonth, Dependant.BirthDate, Exemption.DependantAgeBasis) >= Exemption.MinimumAge) AndAlso _
                                                               (Exemption.MaximumAge Is Nothing OrElse _
                                                               GetDependantAge(PayrollMonth, Dependant.BirthDate, Exemption.DependantAgeBasis) <= Exemption.MaximumAge))).ToList
            Return Result
        End Function

        ''' <summary>
        ''' Starts from the prorated exemption amount, with a missing ExemptionAmount counted as 0.
        ''' The amount is halved only when all three conditions hold: the exemption targets relation
        ''' "C" or type "S" or "D", the employee is "M" with at least one dependant of type "L", and
        ''' the setup enables splitting. For example, 1200 a year in non-incremental mode gives 100
        ''' a month, and the split leaves 50.
        ''' </summary>
        Private Function GetExemptionAmountPerDependant(ByVal Employee As Bayan.Entities.Employee, _
                                                        ByVal PayrollMonth As Bayan.Entities.PayrollMonth, _
                                                        ByVal EmployeeMonthlyPayroll As Bayan.Entities.MonthlyPayroll, _
                                                        ByVal Exemption As Bayan.Entities.IncomeTaxFamilyExemption, _
                                                        ByVal IncomeTaxSetup As Bayan.Entities.IncomeTaxSetup, _
                                                        ByVal MainSetup As Bayan.Entities.MainSetup, _
                                                        ByVal DeductionDays As Decimal) As Decimal
            Dim ExemptionAmountPerDependant = GetActualExemptionAmountByPaidDays(PayrollMonth, _
                                                                                 EmployeeMonthlyPayroll, _
                                                                                 MainSetup, _
                                                                                 IncomeTaxSetup, _
                                                                                 Exemption.ExemptionAmount.GetValueOrDefault(), _
                                                                                 DeductionDays)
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

        ''' <summary>
        ''' Declared without an As clause, so the Decimal result is returned as Object and converted
        ''' at the call site.
        ''' </summary>
        Private Function GetActualExemptionAmountByPaidDays(ByVal PayrollMonth As Bayan.Entities.PayrollMonth, _
                                                            ByVal EmployeeMonthlyPayroll As Bayan.Entities.MonthlyPayroll, _
                                                            ByVal MainSetup As Bayan.Entities.MainSetup, _
                                                            ByVal IncomeTaxSetup As Bayan.Entities.IncomeTaxSetup, _
                                                            ByVal ExemptionAmount As Decimal, _
                                                            ByVal DeductionDays As Decimal)
            Dim ActualExemptionAmount = GetActualExemptionAmount(ExemptionAmount, IncomeTaxSetup)
            ' Proration by paid days is delegated to GetST.GetCalculatedAmount. It receives the
            ' payroll calculation mode, the deduction days, the month's calendar days and the
            ' payroll days, where a missing MonthPayrollDays is passed as 0.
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

        Private Function GetActualExemptionAmount(ByVal ExemptionAmount As Decimal, ByVal IncomeTaxSetup As Bayan.Entities.IncomeTaxSetup)

            Dim ActualExemptionAmount As Decimal

            ' In incremental mode the amount stays annual, which matches the yearly tax that
            ' GetIncomeTaxAmount later spreads over the months. Otherwise it becomes a monthly
            ' figure, so 2400 yields 200.
            Dim MonthsInYear = If(IncomeTaxSetup.UseIncrementalCalculation, 1, 12)

            ActualExemptionAmount = ExemptionAmount / MonthsInYear

            Return ActualExemptionAmount

        End Function

        ''' <summary>
        ''' The branches are checked in order: a fixed tax per employee, then a slice-based
        ''' calculation when there is taxable income, and otherwise only the tax on fixed
        ''' allowances.
        ''' </summary>
        Private Function GetIncomeTaxAmount(ByVal Employee As Bayan.Entities.Employee, _
                                            ByVal PayrollMonth As Bayan.Entities.PayrollMonth, _
                                            ByVal EmployeeMonthlyPayroll As Bayan.Entities.MonthlyPayroll, _
                                            ByVal OriginalTaxableIncome As Decimal, _
                                            ByVal IncomeTaxSetup As Bayan.Entities.IncomeTaxSetup, _
                                            ByVal FixedIncomeTaxAllowancesAmount As Decimal, _
                                            ByVal Commit As Boolean) As Decimal

            Dim IncomeTaxAmount As Decimal

            If Employee.FixedIncomeTax Then
                ' The fixed amount is converted with the payroll's exchange rate.
                ' FixedIncomeTaxAllowancesAmount is not added in this branch.
                IncomeTaxAmount = Employee.FixedIncomeTaxAmount * EmployeeMonthlyPayroll.ExchangeRate

            ElseIf OriginalTaxableIncome <> 0 Then

                IncomeTaxAmount = GetIncomeTaxBySlices(Employee, _
                                                       PayrollMonth, _
                                                       EmployeeMonthlyPayroll, _
                                                       OriginalTaxableIncome, _
                                                       IncomeTaxSetup, _
                                                       False)

                If IncomeTaxSetup.UseIncrementalCalculation Then
                    ' The unrounded slice result is kept for the incremental arithmetic below.
                    ' Only the recorded trail row uses the rounded value.
                    InsertMonthlyPayrollTaxCalculationForIncomeTax(EmployeeMonthlyPayroll, _
                                                                   New SystemLexicon("YearlyIncomeTax").LexiconValue, _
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

                    ' The months counted are those from the employee's first recorded month
                    ' through December. For example, with April as the payroll month (month 4) and
                    ' 1 previous month, 12 - (3 - 1) = 10, and the current month number is 2. If
                    ' every month since January is recorded, the count is 12.
                    _IncrementalMonthsCount = 12 - (PayrollMonth.FirstDate.Month - 1 - _IncrementalCalculationPreviousMonthsCount)

                    ' For example, a yearly tax of 12000 over 10 months gives 1200 a month.
                    ' Through month 2 the cumulative due is 2400, rounded to TaxRoundingDecimals.
                    _MonthlyIncomeTax = IncomeTaxAmount / _IncrementalMonthsCount

                    IncomeTaxAmount = Math.Round(_MonthlyIncomeTax * _IncrementalCalculationCurrentMonthNumber, IncomeTaxSetup.TaxRoundingDecimals)

                    InsertMonthlyPayrollTaxCalculationForIncomeTax(EmployeeMonthlyPayroll, _
                                                                   New SystemLexicon("IncrementalMonthlyIncomeTax").LexiconValue, _
                                                                   IncomeTaxAmount, Nothing, False)

                    ' Previous months' tax is retrieved already rounded, so the subtraction below
                    ' works on rounded figures.
                    Dim TotalIncomeTaxForPreviousMonths = GetTotalIncomeTaxForPreviousMonths(EmployeeMonthlyPayroll, _
                                                                                             PayrollMonth, _
                                                                                             IncomeTaxSetup.TaxRoundingDecimals)

                    InsertMonthlyPayrollTaxCalculationForIncomeTax(EmployeeMonthlyPayroll, _
                                                                   New SystemLexicon("TotalIncomeTaxForPreviousMonths").LexiconValue, _
                                                                   TotalIncomeTaxForPreviousMonths, Nothing, False)

                    ' The current month's tax is the cumulative due less what was already taken.
                    ' With 2400 due and 1000 taken, this month owes 1400.
                    IncomeTaxAmount -= TotalIncomeTaxForPreviousMonths
                    ' When earlier months took more than is now due, the result is clamped to zero
                    ' rather than producing a negative deduction.
                    If IncomeTaxAmount < 0 Then
                        IncomeTaxAmount = 0
                    End If

                    InsertMonthlyPayrollTaxCalculationForIncomeTax(EmployeeMonthlyPayroll, _
                                                                   New SystemLexicon("ActualMonthlyIncomeTax").LexiconValue, _
                                                                   IncomeTaxAmount, Nothing, False)
                End If

                ' The fixed allowance tax is added after the incremental steps, so it does not
                ' appear in any of the recorded trail rows.
                IncomeTaxAmount += FixedIncomeTaxAllowancesAmount

            Else

                ' With zero taxable income, no slices are computed and no trail rows are written.
                IncomeTaxAmount = FixedIncomeTaxAllowancesAmount

            End If

            ' Commit is passed to SaveChanges on every branch, including those that inserted no
            ' trail rows.
            SaveChanges(Commit)

            Return IncomeTaxAmount

        End Function

#End Region

    End Class
End Namespace
