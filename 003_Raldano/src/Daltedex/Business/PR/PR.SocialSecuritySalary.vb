' Works out and stores an employee's social security salary. The calculated value is rounded,
' written to Employee.SSSalary and saved. Non-members always get 0. Members take one of two
' routes, chosen by the social security setup. The month route starts from the monthly payroll's
' actual basic salary. It adds the social-security allowances less their per-code exemptions, then
' subtracts the flagged deductions. The result is clamped to zero and to the setup minimum and
' maximum, which are divided by the payroll exchange rate. Exemptions take the smallest of an
' amount cap, a basic-salary percentage and dependant rules that are applied in RuleNumber order.
Imports System.Data.Entity
Imports Raldano.Daltedex.Entities
Imports Raldano.Daltedex.Entities.Extensions
Imports Raldano.Daltedex.Entities.Extensions.AnonymousTypes
Imports Raldano.Daltedex.Entities.Extensions.Payroll
Imports Raldano.Daltedex.Entities.Extensions.Views.Payroll
Imports Raldano.Daltedex.Entities.Extensions.Views.Payroll.Calculation
Imports Raldano.Daltedex.Interfaces.ST
Imports Raldano.Daltedex.Interfaces.TK
Imports Raldano.Daltedex.Persistence
Imports Raldano.Daltedex.Persistence.DBContext
Imports System.Transactions

Namespace Daltedex.Business.PR

    Partial Public Class PR
        Inherits Base.BusinessManagerBase
        Implements Interfaces.PR.IPR

#Region "Social Security Recalculation"

        ''' <summary>
        ''' Mode code "4" measures the month by the payroll's own MonthPayrollDays, and any other
        ''' code uses calendar days. The result is the smaller of SSDays and that length. For
        ''' example, SSDays 25 in a 30-day month gives 25, and SSDays 31 gives 30.
        ''' </summary>
        Private Function GetSocialSecurityDeductionDays(MonthDaysModeCode As String, PayrollMonth As PayrollMonth, EmployeeMonthlyPayroll As MonthlyPayroll) As Decimal
            Dim MonthDays As Decimal = If(MonthDaysModeCode = "4", EmployeeMonthlyPayroll.MonthPayrollDays.GetValueOrDefault, CDec(PayrollMonth.MonthCalendarDays))
            Return If(EmployeeMonthlyPayroll.SSDays.GetValueOrDefault < MonthDays, EmployeeMonthlyPayroll.SSDays.GetValueOrDefault, MonthDays)
        End Function

#End Region

        ''' <summary>
        ''' Any failure is rethrown as PayrollCalculationException. It carries the lexicon text for
        ''' this step and the inner exception's message when there is one, otherwise the outer
        ''' message.
        ''' </summary>
        Private Sub RecalculateEmployeeSocialSecuritySalary(Employee As Employee, PayrollMonth As PayrollMonth, EmployeeMonthlyPayroll As MonthlyPayroll, SocialSecuritySetup As SocialSecuritySetup, PayrollSetup As PayrollSetup, ServiceChargeSetup As ServiceChargeSetup, BonusSalarySetup As BonusSalarySetup, Commit As Boolean)
            Try
                Dim NewSocialSecuritySalary As Decimal = GetEmployeeCalculatedSocialSecuritySalary(Employee, PayrollMonth, EmployeeMonthlyPayroll, SocialSecuritySetup, PayrollSetup, ServiceChargeSetup, BonusSalarySetup, Employee.SSMember)
                UpdateEmployeeSocialSecuritySalary(Employee, NewSocialSecuritySalary, Commit)
            Catch ex As Exception
                Throw New PayrollCalculationException(New AnonymousTypes.SystemLexicon("RecalculateEmployeeSocialSecuritySalary").LexiconValue, If(ex.InnerException IsNot Nothing, ex.InnerException.Message, ex.Message))
            End Try
        End Sub

        ''' <summary>
        ''' The setup used for rounding is fetched again by the employee's cluster and property, not
        ''' taken from the caller. The value may therefore be rounded to a different precision than
        ''' in GetEmployeeCalculatedSocialSecuritySalary.
        ''' </summary>
        Private Sub UpdateEmployeeSocialSecuritySalary(Employee As Employee, SocialSecuritySalary As Decimal, Commit As Boolean)
            Dim ssss As SocialSecuritySetup = GetST().GetSocialSecuritySetup(Employee.ClusterCode, Employee.PropertyCode)

            ' This is a second rounding, here away from zero, after the banker's rounding already
            ' applied in GetEmployeeCalculatedSocialSecuritySalary. With 2 decimals, 100.125
            ' becomes 100.12 there and stays 100.12 here.
            Employee.SSSalary = Math.Round(SocialSecuritySalary, ssss.SalaryRoundingDecimals, MidpointRounding.AwayFromZero)
            SaveChanges(Commit)
        End Sub

        Private Function GetEmployeeCalculatedSocialSecuritySalary(Employee As Employee, PayrollMonth As PayrollMonth, EmployeeMonthlyPayroll As MonthlyPayroll, SocialSecuritySetup As SocialSecuritySetup, PayrollSetup As PayrollSetup, ServiceChargeSetup As ServiceChargeSetup, BonusSalarySetup As BonusSalarySetup, SocialSecurityMember As Boolean) As Decimal

            Dim EmployeeSocialSecuritySalary As Decimal = 0

            ' Non-members skip both routes, so their stored SS salary becomes 0.
            If SocialSecurityMember Then

                If SocialSecuritySetup.SalaryCalculationBasedOnMonthlyPayrollCalculation Then
                    EmployeeSocialSecuritySalary = GetSocialSecuritySalaryBasedOnMonthCalculation(Employee, PayrollMonth, EmployeeMonthlyPayroll, SocialSecuritySetup)
                Else
                    EmployeeSocialSecuritySalary = GetSocialSecuritySalaryBasedOnEmployeeProfileData(Employee, PayrollMonth, SocialSecuritySetup, ServiceChargeSetup, PayrollSetup, BonusSalarySetup)
                End If

                ' Math.Round without a mode rounds half to even.
                EmployeeSocialSecuritySalary = Math.Round(EmployeeSocialSecuritySalary, SocialSecuritySetup.SalaryRoundingDecimals)

            End If

            Return EmployeeSocialSecuritySalary
        End Function

        ''' <summary>
        ''' Returns 0 when there is no monthly payroll. For example, basic 1000 plus allowances 200
        ''' minus deductions 50 gives 1150. With a maximum of 1500 at rate 1.5, the cap is 1000, so
        ''' the result is 1000.
        ''' </summary>
        Public Function GetSocialSecuritySalaryBasedOnMonthCalculation(Employee As Employee, PayrollMonth As PayrollMonth, EmployeeMonthlyPayroll As MonthlyPayroll, SocialSecuritySetup As SocialSecuritySetup) As Decimal
            If EmployeeMonthlyPayroll Is Nothing Then
                Return 0
            End If
            Dim EmployeeMonthlyAllowancesIncludedInSocialSecurity = GetEmployeeMonthlyAllowancesIncludedInSocialSecurity(Employee, PayrollMonth, EmployeeMonthlyPayroll)

            ' The sum uses the Amount of the linked PayrollDeduction for every deduction flagged
            ' for the gross salary. A negative total is ignored below, so it can never raise the
            ' salary.
            Dim EmployeeMonthlyDeductions As Decimal = EmployeeMonthlyPayroll.MonthlyPayrollDeductions.Where(Function(MPa) MPa.PayrollDeduction.IncludeInSocialSecurityGrossSalary = True).
            Sum(Function(Deduction) Deduction.PayrollDeduction.Amount)

            Dim SocialSecuritySalary As Decimal = EmployeeMonthlyPayroll.ActualBasicSalary.GetValueOrDefault + EmployeeMonthlyAllowancesIncludedInSocialSecurity -
                                       If(EmployeeMonthlyDeductions > 0, EmployeeMonthlyDeductions, 0)

            ' The floor at zero runs before the bounds, so a configured minimum can still lift a
            ' zero salary.
            SocialSecuritySalary = If(SocialSecuritySalary < 0, 0, SocialSecuritySalary)

            ' The bounds are held in the setup and converted by the payroll exchange rate. The
            ' maximum is checked after the minimum, so when the minimum exceeds the maximum the
            ' maximum wins.
            If SocialSecuritySetup.MinimumSalary IsNot Nothing Then
                Dim MinSalary As Double = SocialSecuritySetup.MinimumSalary.GetValueOrDefault / EmployeeMonthlyPayroll.ExchangeRate.GetValueOrDefault
                If SocialSecuritySalary < MinSalary Then
                    SocialSecuritySalary = MinSalary
                End If
            End If

            If SocialSecuritySetup.MaximumSalary IsNot Nothing Then
                Dim maxSalary As Double = (SocialSecuritySetup.MaximumSalary.GetValueOrDefault / EmployeeMonthlyPayroll.ExchangeRate.GetValueOrDefault)
                If SocialSecuritySalary > maxSalary Then
                    SocialSecuritySalary = maxSalary
                End If
            End If

            Return SocialSecuritySalary

        End Function

        Private Function GetEmployeeMonthlyAllowancesIncludedInSocialSecurity(Employee As Employee, PayrollMonth As PayrollMonth,
                                                                              EmployeeMonthlyPayroll As MonthlyPayroll) As Decimal

            ' All allowance definitions for the payroll's cluster and property are loaded once and
            ' matched in memory.
            Dim SSAllowances As List(Of Allowance) = GetST().GetAllowances(EmployeeMonthlyPayroll.ClusterCode, EmployeeMonthlyPayroll.PropertyCode).ToList

            ' First throws if a payroll allowance has no matching definition by AllowanceID.
            ' Allowances not included in social security are dropped, and amounts are summed per
            ' AllowanceCode so each code gets one exemption.
            Dim EmployeeMonthlyAllowancesIncludedInSocialSecurityGroupedByAllowanceCode =
                (From MonthlyPayrollAllowance In EmployeeMonthlyPayroll.MonthlyPayrollAllowances
                    Let SSAllowance = SSAllowances.First(Function(Allowance) Allowance.AllowanceID = MonthlyPayrollAllowance.AllowanceID)
                    Where SSAllowance.IncludedInSocialSecurity
                    Select AllowanceCode = SSAllowance.AllowanceCode, Amount = MonthlyPayrollAllowance.Amount) _
                    .GroupBy(Function(A) A.AllowanceCode).ToDictionary(Function(Group) Group.Key, Function(Group) Group.Sum(Function(Grp) Grp.Amount))

            ' Each code contributes its total minus its exemption. The exemption is capped at that
            ' total, so a non-negative total never contributes less than zero.
            Dim EmployeeMonthlyAllowancesIncludedInSocialSecurity As Decimal =
                (From AllowanceDic In EmployeeMonthlyAllowancesIncludedInSocialSecurityGroupedByAllowanceCode
                 Let ExemptionAmount = GetEmployeeSocialSecurityAllowanceExemptionAmount(Employee,
                                                                                         PayrollMonth,
                                                                                         EmployeeMonthlyPayroll.ActualBasicSalary,
                                                                                         EmployeeMonthlyPayroll.ExchangeRate,
                                                                                         AllowanceDic.Key,
                                                                                         AllowanceDic.Value)
                 Select AllowanceDic.Value - ExemptionAmount).Sum


            Return EmployeeMonthlyAllowancesIncludedInSocialSecurity
        End Function

#Region "Social Security Exemptions "

        Private Function GetEmployeeSocialSecurityAllowanceExemptionAmount(Employee As Employee, PayrollMonth As PayrollMonth, BasicSalary As Decimal, EmployeeExchangeRate As Decimal, AllowanceCode As String, AllowanceTotalAmount As Decimal) As Decimal

            ' Looks up a recurring allowance for this code under the "ISS" key. Only when one
            ' exists do dependant-based exemptions apply, and otherwise the dependants amount
            ' stays 0.
            Dim RecurringAllowance As EmployeeRecurringAllowance = GetEmployeePropertyAllowanceForDependants(Employee, PayrollMonth, AllowanceCode, "ISS")
            Dim DependantsExemptionAmount As Decimal
            Dim DependantNumbers As List(Of Integer)
            Dim AllowancesExemptions As New List(Of Decimal)


            If RecurringAllowance IsNot Nothing Then
                ' IncludedDependants is a comma-separated list of dependant numbers. Nothing
                ' becomes an empty list, empty entries are skipped, and a non-numeric entry makes
                ' CInt throw.
                DependantNumbers = If(RecurringAllowance.IncludedDependants, String.Empty).Split(New Char() {CChar(",")}, StringSplitOptions.RemoveEmptyEntries).Select(Function(DpTNumber) CInt(DpTNumber)).ToList
                DependantsExemptionAmount = GetAllowanceDependantsSocialSecurityExemptionAmount(Employee, PayrollMonth, AllowanceCode, DependantNumbers, EmployeeExchangeRate)
            End If

            Dim SecuFinalExem As Decimal
            Dim Security As Allowance = GetST().GetAllowance(Employee.ClusterCode, Employee.PropertyCode, AllowanceCode)

            ' The fixed amount cap is held in the setup currency and is divided by the employee's
            ' exchange rate.
            If Security.MaximumSocialSecurityExemptionAmount IsNot Nothing Then
                AllowancesExemptions.Add(Security.MaximumSocialSecurityExemptionAmount / EmployeeExchangeRate)
            End If

            ' The percentage cap is taken from the payroll's actual basic salary. For example, 10%
            ' of 1500 gives 150.
            If Security.MaximumSocialSecurityExemptionPercent IsNot Nothing Then
                Dim PercentageExemption As Double = (BasicSalary * Security.MaximumSocialSecurityExemptionPercent) * 0.01
                AllowancesExemptions.Add(PercentageExemption)
            End If

            ' A zero dependants amount is left out so it cannot become the minimum and wipe out
            ' the other caps.
            If DependantsExemptionAmount > 0 Then
                AllowancesExemptions.Add(DependantsExemptionAmount)
            End If
            If AllowancesExemptions.Count > 0 Then
                ' The exemption is the smallest applicable cap, and never more than the allowance
                ' total. For example, with an amount cap of 300 / rate 1.5 = 200, 10% of basic
                ' 1500 = 150 and dependants 180, the exemption is 150.
                SecuFinalExem = Math.Min(AllowancesExemptions.Min(), AllowanceTotalAmount)
            End If
            ' With no caps configured and no dependant amount, the exemption is 0 and the whole
            ' allowance counts.
            Return SecuFinalExem
        End Function

        Private Function GetAllowanceDependantsSocialSecurityExemptionAmount(Employee As Employee, PayrollMonth As PayrollMonth, AllowanceCode As String, DependantNumbers As List(Of Integer), EmployeeExchangeRate As Decimal) As Decimal

            Dim DependantsExemptionAmount As Decimal = 0
            ' Only dependants listed on the recurring allowance take part. The list is a local
            ' copy, so removals below do not touch Employee.EmployeeDependants.
            Dim EmployeeIncludedDependants As List(Of EmployeeDependant) = Employee.EmployeeDependants.Where(Function(ED) DependantNumbers.Contains(ED.DependantNumber)).ToList
            Dim DependantsExemptions As List(Of SocialSecurityExemption) = GetOrderedSocialSecurityDependantsExemptions(Employee, AllowanceCode).ToList

            For Each DependantExemption As SocialSecurityExemption In DependantsExemptions

                ' Both codes are compared with VB string equality. A rule code of Nothing
                ' therefore only matches dependants whose code is Nothing or empty.
                Dim RuleApplicableDependants As List(Of EmployeeDependant) =
                    EmployeeIncludedDependants.Where(Function(ED) ED.DependantTypeCode = DependantExemption.DependantTypeCode AndAlso
                                                                  ED.DependantRelationCode = DependantExemption.DependantRelationCode).
                                               Select(Function(ED) ED).
                                               ToList
                If RuleApplicableDependants.Count > 0 Then
                    ' MaximumCount limits how many matching dependants earn the amount. For
                    ' example, 3 matches with a maximum of 2 at 150 and rate 1.5 add 100 × 2 =
                    ' 200.
                    Dim ApplicableNumberOfDependants As Integer = If(DependantExemption.MaximumCount Is Nothing OrElse RuleApplicableDependants.Count <= DependantExemption.MaximumCount,
                                                                 RuleApplicableDependants.Count, DependantExemption.MaximumCount)

                    DependantsExemptionAmount += (DependantExemption.MaximumExemptionAmount / EmployeeExchangeRate) * ApplicableNumberOfDependants

                    'Removes dependants already counted so that later rules do not include them again.
                    For Each Dependant As EmployeeDependant In RuleApplicableDependants
                        ' All matching dependants are removed, including those beyond
                        ' MaximumCount, so the excess cannot be picked up by a later rule.
                        EmployeeIncludedDependants.Remove(Dependant)
                    Next
                End If

            Next

            Return DependantsExemptionAmount
        End Function

        Private Function GetOrderedSocialSecurityDependantsExemptions(Employee As Employee, AllowanceCode As String) As IQueryable(Of SocialSecurityExemption)

            ' A rule applies when it has no AllowanceCode, or one equal to this code, and names a
            ' dependant type or relation. RuleNumber order decides which rule claims a dependant
            ' first. The query is deferred until ToList in the caller.
            Return GetSocialSecurityExemptions(Employee.ClusterCode, Employee.PropertyCode).
                   Where(Function(Exemption) (Exemption.AllowanceCode Is Nothing OrElse Exemption.AllowanceCode = AllowanceCode) AndAlso
                                             (Exemption.DependantTypeCode IsNot Nothing OrElse Exemption.DependantRelationCode IsNot Nothing)).
                   OrderBy(Function(Exemption) Exemption.RuleNumber)

        End Function

        Private Function GetSocialSecurityExemptions(ClusterCode As String, PropertyCode As String) As IQueryable(Of SocialSecurityExemption)

            Dim SecurityExemptionPersistence As SocialSecurityExemptionPrst = New SocialSecurityExemptionPrst(DataContext)
            ' Deferred query over the DataContext limited to one cluster and property. Callers can
            ' add further filters before it runs.
            GetSocialSecurityExemptions = SecurityExemptionPersistence.GetAll.
                Where(Function(Exemption) Exemption.ClusterCode = ClusterCode AndAlso Exemption.PropertyCode = PropertyCode)

            Return GetSocialSecurityExemptions
        End Function

#End Region

        Private Function GetCalculatedEmployeeServiceChargeAmountIncludedInSocialSecuritySalary(Employee As Employee, PayrollMonth As PayrollMonth, ServiceChargeSetup As ServiceChargeSetup) As Dictionary(Of String, Decimal)
            ' The "SCH" significant allowance identifies the service charge allowance for the
            ' property. If service charge is off or none is configured, the result is an empty
            ' dictionary.
            Dim EmployeeSignificantServiceCharge As PropertySignificantAllowance = GetST().GetPropertySignificantAllowance(Employee.ClusterCode, Employee.PropertyCode, "SCH")
            Dim ServiceCharge As Decimal
            Dim EmployeeMonthlyServiceChargeIncludedInSocialSecuritySalary As New Dictionary(Of String, Decimal)

            If Not ServiceChargeSetup.UseServiceCharge OrElse EmployeeSignificantServiceCharge Is Nothing Then
                Return EmployeeMonthlyServiceChargeIncludedInSocialSecuritySalary
            End If

            ' If the allowance is not included in social security, the code is still added below
            ' with an amount of 0.
            If EmployeeSignificantServiceCharge IsNot Nothing AndAlso EmployeeSignificantServiceCharge.Allowance.IncludedInSocialSecurity Then

                If ServiceChargeSetup.AverageAmountIncludedInSocialSecuritySalaryCalculation Then

                    ' The average is taken over the previous calendar year. It is computed only if
                    ' the employee has months in that year, and otherwise stays 0.
                    Dim PayrollYear = PayrollMonth.FirstDate.Year - 1
                    Dim EmployeeMonthsCount As Integer = GetEmployeeMonthsCountByYear(Employee, PayrollYear)

                    If EmployeeMonthsCount > 0 Then
                        ServiceCharge = GetAverageAllowanceAmount(Employee, EmployeeSignificantServiceCharge.AllowanceCode, PayrollYear)
                    End If

                Else
                    If Employee.FixedSCAmount Then
                        ServiceCharge = Employee.SCAmount
                    Else
                        ' Without a fixed amount, the charge is estimated from points. For
                        ' example, rate 2.5 × 40 points gives 100.
                        ServiceCharge = ServiceChargeSetup.ApproximateRate * Employee.SCPoints
                    End If
                End If
            End If
            EmployeeMonthlyServiceChargeIncludedInSocialSecuritySalary.Add(EmployeeSignificantServiceCharge.AllowanceCode, ServiceCharge)

            Return EmployeeMonthlyServiceChargeIncludedInSocialSecuritySalary
        End Function

        Private Function GetCalculatedEmployeeBonusSalaryAmountIncludedInSocialSecuritySalary(Employee As Employee, PayrollMonth As PayrollMonth, BonusSalarySetup As BonusSalarySetup) As Dictionary(Of String, Decimal)

            ' Same pattern as service charge under the "BON" significant allowance, except the
            ' amount is always the previous year's average. The result has at most one entry.
            Dim EmployeeSignificantBonusSalary As PropertySignificantAllowance = GetST().GetPropertySignificantAllowance(Employee.ClusterCode, Employee.PropertyCode, "BON")
            Dim BonusSalaryAmount As Decimal
            Dim EmployeeMonthlyBonusSalaryIncludedInSocialSecuritySalary As New Dictionary(Of String, Decimal)

            If Not BonusSalarySetup.UseBonuSalary OrElse EmployeeSignificantBonusSalary Is Nothing Then
                Return EmployeeMonthlyBonusSalaryIncludedInSocialSecuritySalary
            End If
            If EmployeeSignificantBonusSalary IsNot Nothing AndAlso EmployeeSignificantBonusSalary.Allowance.IncludedInSocialSecurity Then
                Dim PayrollYear = PayrollMonth.FirstDate.Year - 1
                Dim EmployeeMonthsCount As Integer = GetEmployeeMonthsCountByYear(Employee, PayrollYear)

                If EmployeeMonthsCount > 0 Then

                    BonusSalaryAmount = GetAverageAllowanceAmount(Employee, EmployeeSignificantBonusSalary.AllowanceCode, PayrollYear)
                End If
            End If
            EmployeeMonthlyBonusSalaryIncludedInSocialSecuritySalary.Add(EmployeeSignificantBonusSalary.AllowanceCode, BonusSalaryAmount)

            Return EmployeeMonthlyBonusSalaryIncludedInSocialSecuritySalary
        End Function


    End Class

End Namespace
