' Bayan PR helpers for the employee's social security salary and what it includes, which the other Bayan PR
' files call; they follow the Daltedex line's PR in Bayan's types.
Imports Raldano.Bayan.Entities.Extensions.Constants
Imports System.Data.Entity
Imports Raldano.Bayan.Entities
Imports Raldano.Bayan.Entities.Extensions
Imports Raldano.Bayan.Entities.Extensions.AnonymousTypes
Imports Raldano.Bayan.Entities.Extensions.Payroll
Imports Raldano.Bayan.Entities.Extensions.Views.Payroll
Imports Raldano.Bayan.Entities.Extensions.Views.Payroll.Calculation
Imports Raldano.Bayan.Interfaces.ST
Imports Raldano.Bayan.Interfaces.TK
Imports Raldano.Bayan.Persistence
Imports Raldano.Bayan.Persistence.DBContext
Imports System.Transactions

Namespace Bayan.Business.PR

    Partial Public Class PR

        ''' <summary>
        ''' The result never exceeds the month's days. A missing SSDays or MonthPayrollDays counts
        ''' as 0, so under mode "4" a payroll with no day count gives 0 whatever SSDays holds.
        ''' </summary>
        Private Function GetSocialSecurityDeductionDays(MonthDaysModeCode As String, PayrollMonth As PayrollMonth, EmployeeMonthlyPayroll As MonthlyPayroll) As Decimal
            ' Mode "4" uses the payroll's own day count; every other mode uses calendar days.
            Dim MonthDays As Decimal = If(MonthDaysModeCode = "4", EmployeeMonthlyPayroll.MonthPayrollDays.GetValueOrDefault, CDec(PayrollMonth.MonthCalendarDays))
            ' Social security days are capped at the month's days. For example, 32 days in a
            ' 30-day month gives 30.
            Return If(EmployeeMonthlyPayroll.SSDays.GetValueOrDefault < MonthDays, EmployeeMonthlyPayroll.SSDays.GetValueOrDefault, MonthDays)
        End Function
        ''' <summary>
        ''' The employee's own SSMember flag decides membership. Any failure while calculating or
        ''' storing is rethrown as a PayrollCalculationException labelled with this step's lexicon
        ''' text.
        ''' </summary>
        Private Sub RecalculateEmployeeSocialSecuritySalary(Employee As Employee, PayrollMonth As PayrollMonth, EmployeeMonthlyPayroll As MonthlyPayroll, SocialSecuritySetup As SocialSecuritySetup, PayrollSetup As PayrollSetup, ServiceChargeSetup As ServiceChargeSetup, BonusSalarySetup As BonusSalarySetup, Commit As Boolean)
            Try
                ' For a non-member this is 0, and that 0 is still stored on the employee below.
                Dim NewSocialSecuritySalary As Decimal = GetEmployeeCalculatedSocialSecuritySalary(Employee, PayrollMonth, EmployeeMonthlyPayroll, SocialSecuritySetup, PayrollSetup, ServiceChargeSetup, BonusSalarySetup, Employee.SSMember)
                UpdateEmployeeSocialSecuritySalary(Employee, NewSocialSecuritySalary, Commit)
            Catch ex As Exception
                ' The inner exception's message is preferred when there is one.
                Throw New PayrollCalculationException(New AnonymousTypes.SystemLexicon("RecalculateEmployeeSocialSecuritySalary").LexiconValue, If(ex.InnerException IsNot Nothing, ex.InnerException.Message, ex.Message))
            End Try
        End Sub

        ''' <summary>
        ''' Sets the value on the tracked Employee entity. Whether it is written now depends on
        ''' Commit, so a caller that batches several employees passes False and saves once.
        ''' </summary>
        Private Sub UpdateEmployeeSocialSecuritySalary(Employee As Employee, SocialSecuritySalary As Decimal, Commit As Boolean)
            ' ssss must not be Nothing, because its SalaryRoundingDecimals is read with no check.
            Dim ssss As SocialSecuritySetup = GetST().GetSocialSecuritySetup(Employee.ClusterCode, Employee.PropertyCode)

            ' The setup here is re-read for the employee's cluster and property and rounds half
            ' away from zero. For example, 12.345 becomes 12.35 at 2 decimals.
            Employee.SSSalary = Math.Round(SocialSecuritySalary, ssss.SalaryRoundingDecimals, MidpointRounding.AwayFromZero)
            SaveChanges(Commit)
        End Sub


        ''' <summary>
        ''' Chooses one of two bases by the setup's flag: the figures of the month's calculated
        ''' payroll, or the employee's profile data. Either result is then rounded, and non-members
        ''' skip both.
        ''' </summary>
        Private Function GetEmployeeCalculatedSocialSecuritySalary(Employee As Employee, PayrollMonth As PayrollMonth, EmployeeMonthlyPayroll As MonthlyPayroll, SocialSecuritySetup As SocialSecuritySetup, PayrollSetup As PayrollSetup, ServiceChargeSetup As ServiceChargeSetup, BonusSalarySetup As BonusSalarySetup, SocialSecurityMember As Boolean) As Decimal
            Dim EmployeeSocialSecuritySalary As Decimal = 0
            ' Non-members always get 0.
            If SocialSecurityMember Then
                If SocialSecuritySetup.SalaryCalculationBasedOnMonthlyPayrollCalculation Then
                    EmployeeSocialSecuritySalary = GetSocialSecuritySalaryBasedOnMonthCalculation(Employee, PayrollMonth, EmployeeMonthlyPayroll, SocialSecuritySetup)
                Else
                    EmployeeSocialSecuritySalary = GetSocialSecuritySalaryBasedOnEmployeeProfileData(Employee, PayrollMonth, SocialSecuritySetup, ServiceChargeSetup, PayrollSetup, BonusSalarySetup)
                End If
                ' This rounding uses the default midpoint rule, to even, so at 2 decimals 12.345
                ' becomes 12.34. The store step later rounds away from zero.
                EmployeeSocialSecuritySalary = Math.Round(EmployeeSocialSecuritySalary, SocialSecuritySetup.SalaryRoundingDecimals)
            End If
            Return EmployeeSocialSecuritySalary
        End Function

        ''' <summary>
        ''' Actual basic salary, plus included allowances net of their exemptions, minus the
        ''' deductions marked exempt. The result is floored at 0 and then held between the setup's
        ''' limits.
        ''' </summary>
        Private Function GetSocialSecuritySalaryBasedOnMonthCalculation(Employee As Employee, PayrollMonth As PayrollMonth, EmployeeMonthlyPayroll As MonthlyPayroll, SocialSecuritySetup As SocialSecuritySetup) As Decimal
            ' Without a monthly payroll there is nothing to base the salary on.
            If EmployeeMonthlyPayroll Is Nothing Then Return 0
            ' Allowance totals are read from the month's payroll rows, not from the profile.
            Dim AllowancesIncluded As Decimal = GetEmployeeMonthlyAllowancesIncludedInSocialSecurity(Employee, PayrollMonth, EmployeeMonthlyPayroll)
            ' Bayan marks the deductions that come off the social security salary with ExemptedFromSocialSecurity.
            Dim DeductionsExcluded As Decimal = EmployeeMonthlyPayroll.MonthlyPayrollDeductions.Where(Function(D) D.Deduction IsNot Nothing AndAlso D.Deduction.ExemptedFromSocialSecurity).
                                                Sum(Function(D) D.TotalAmount.GetValueOrDefault)
            ' The If guard stops a negative deduction total from raising the salary. For example,
            ' basic 800, included allowances 300 and exempt deductions 150 give 950.
            Dim SocialSecuritySalary As Decimal = EmployeeMonthlyPayroll.ActualBasicSalary.GetValueOrDefault + AllowancesIncluded - If(DeductionsExcluded > 0, DeductionsExcluded, 0)
            ' Flooring to 0 happens before the limits, so a minimum can still lift a zero salary.
            ' A null payroll exchange rate counts as 1.
            Return ApplySocialSecuritySalaryLimits(If(SocialSecuritySalary < 0, 0, SocialSecuritySalary), SocialSecuritySetup, If(EmployeeMonthlyPayroll.ExchangeRate, 1D))
        End Function

        ''' <summary>
        ''' From the employee's profile rather than the month's calculation: the current basic
        ''' salary, plus the recurring allowances included in social security that run in the
        ''' payroll month (each less its exemption), plus the service charge and bonus amounts
        ''' included in it; then the setup's minimum and maximum.
        ''' </summary>
        Private Function GetSocialSecuritySalaryBasedOnEmployeeProfileData(Employee As Employee, PayrollMonth As PayrollMonth, SocialSecuritySetup As SocialSecuritySetup, ServiceChargeSetup As ServiceChargeSetup, PayrollSetup As PayrollSetup, BonusSalarySetup As BonusSalarySetup) As Decimal
            ' The rate comes from the month's exchange rate for the employee's currency. A missing
            ' or non-positive rate leaves 1, so the setup amounts are used unconverted.
            Dim ExchangeRate As Decimal = 1D
            Dim MonthRate As MonthlyExchangeRate = GetMonthlyExchangeRate(Employee.ClusterCode, Employee.PropertyCode, PayrollMonth.PayMonth, Employee.CurrencyCode)
            If MonthRate IsNot Nothing AndAlso MonthRate.ExchangeRate > 0 Then ExchangeRate = CDec(MonthRate.ExchangeRate)
            Dim BasicSalary As Decimal = Employee.GetBasicSalaryAmount

            ' Only allowances set up as included in social security for the employee's cluster and
            ' property can contribute.
            Dim SSAllowances As List(Of Allowance) = GetST().GetAllowances(Employee.ClusterCode, Employee.PropertyCode).Where(Function(A) A.IncludedInSocialSecurity).ToList
            Dim Amounts As New Dictionary(Of String, Decimal)
            ' An allowance counts if it overlaps the month at all. It starts on or before the last
            ' date and has no end, or ends on or after the first date. Its full amount is taken,
            ' not pro-rated, so one starting on the 20th counts whole.
            For Each EA In Employee.EmployeeAllowances.Where(Function(A) A.StartDate <= PayrollMonth.LastDate AndAlso (Not A.EndDate.HasValue OrElse A.EndDate.Value >= PayrollMonth.FirstDate))
                Dim Code As String = EA.AllowanceCode
                If Not SSAllowances.Any(Function(A) A.AllowanceCode = Code) Then Continue For
                ' Rows with the same code are added together, so 100 and 50 under one code give
                ' 150. The exemption is then applied once, to 150.
                Amounts(Code) = If(Amounts.ContainsKey(Code), Amounts(Code), 0D) + EA.AllowanceAmount
            Next
            ' Service charge and bonus are merged under their own allowance codes. If such a code
            ' is also a recurring allowance, both amounts add into one entry.
            If ServiceChargeSetup IsNot Nothing Then
                For Each SC In GetCalculatedEmployeeServiceChargeAmountIncludedInSocialSecuritySalary(Employee, PayrollMonth, ServiceChargeSetup)
                    Amounts(SC.Key) = If(Amounts.ContainsKey(SC.Key), Amounts(SC.Key), 0D) + SC.Value
                Next
            End If
            If BonusSalarySetup IsNot Nothing Then
                For Each B In GetCalculatedEmployeeBonusSalaryAmountIncludedInSocialSecuritySalary(Employee, PayrollMonth, BonusSalarySetup)
                    Amounts(B.Key) = If(Amounts.ContainsKey(B.Key), Amounts(B.Key), 0D) + B.Value
                Next
            End If

            ' Each code's exemption is cut to that code's total. For example, 300 with an
            ' exemption of 120 adds 180, and an exemption of 500 is cut to 300, adding 0.
            Dim AllowancesIncluded As Decimal = Amounts.Sum(Function(A) A.Value - GetEmployeeSocialSecurityAllowanceExemptionAmount(Employee, PayrollMonth, BasicSalary, ExchangeRate, A.Key, A.Value))
            Dim SocialSecuritySalary As Decimal = BasicSalary + AllowancesIncluded
            ' The profile path ends the same way as the monthly path: floor at 0, then the limits
            ' at the month's exchange rate.
            Return ApplySocialSecuritySalaryLimits(If(SocialSecuritySalary < 0, 0, SocialSecuritySalary), SocialSecuritySetup, ExchangeRate)
        End Function

        ''' <summary>
        ''' The minimum is applied before the maximum, both converted into the payroll's currency
        ''' by the exchange rate (e.g. 1000 / 4 = 250).
        ''' </summary>
        Private Shared Function ApplySocialSecuritySalaryLimits(SocialSecuritySalary As Decimal, SocialSecuritySetup As SocialSecuritySetup, ExchangeRate As Decimal) As Decimal
            ' A zero rate is treated as 1 so that the divisions below are defined.
            If ExchangeRate = 0 Then ExchangeRate = 1D
            If SocialSecuritySetup.MinimumSalary.HasValue AndAlso SocialSecuritySalary < SocialSecuritySetup.MinimumSalary.Value / ExchangeRate Then
                SocialSecuritySalary = SocialSecuritySetup.MinimumSalary.Value / ExchangeRate
            End If
            ' The maximum is checked last, so it wins when the minimum is above it. For example, a
            ' maximum of 3000 at rate 4 caps a salary of 900 at 750.
            If SocialSecuritySetup.MaximumSalary.HasValue AndAlso SocialSecuritySalary > SocialSecuritySetup.MaximumSalary.Value / ExchangeRate Then
                SocialSecuritySalary = SocialSecuritySetup.MaximumSalary.Value / ExchangeRate
            End If
            Return SocialSecuritySalary
        End Function

        ''' <summary>
        ''' Keeps only the payroll allowance rows whose code exists in setup and is included in
        ''' social security. Rows with no matching setup entry are dropped, and a payroll with no
        ''' allowance rows gives 0.
        ''' </summary>
        Private Function GetEmployeeMonthlyAllowancesIncludedInSocialSecurity(Employee As Employee, PayrollMonth As PayrollMonth, EmployeeMonthlyPayroll As MonthlyPayroll) As Decimal
            Dim SSAllowances As List(Of Allowance) = GetST().GetAllowances(EmployeeMonthlyPayroll.ClusterCode, EmployeeMonthlyPayroll.PropertyCode).ToList
            ' Amounts are summed per allowance code, so each code's exemption applies once to its total.
            Dim ByCode = (From MPA In EmployeeMonthlyPayroll.MonthlyPayrollAllowances
                          Let SSAllowance = SSAllowances.FirstOrDefault(Function(A) A.AllowanceCode = MPA.AllowanceCode)
                          Where SSAllowance IsNot Nothing AndAlso SSAllowance.IncludedInSocialSecurity
                          Select MPA.AllowanceCode, Amount = MPA.TotalAmount.GetValueOrDefault).
                          GroupBy(Function(A) A.AllowanceCode).ToDictionary(Function(G) G.Key, Function(G) G.Sum(Function(X) X.Amount))
            ' The percent cap uses the month's actual basic salary. Conversion uses the payroll's
            ' exchange rate, or 1 when it is null.
            Return ByCode.Sum(Function(A) A.Value - GetEmployeeSocialSecurityAllowanceExemptionAmount(Employee, PayrollMonth, EmployeeMonthlyPayroll.ActualBasicSalary.GetValueOrDefault,
                                                                                                      If(EmployeeMonthlyPayroll.ExchangeRate, 1D), A.Key, A.Value))
        End Function

        ''' <summary>
        ''' The exemption is the smallest applicable cap: the allowance's amount cap (converted by
        ''' the exchange rate), its percent of basic salary, and the dependants' exemptions; never
        ''' more than the allowance total.
        ''' </summary>
        Private Function GetEmployeeSocialSecurityAllowanceExemptionAmount(Employee As Employee, PayrollMonth As PayrollMonth, BasicSalary As Decimal, EmployeeExchangeRate As Decimal, AllowanceCode As String, AllowanceTotalAmount As Decimal) As Decimal
            If EmployeeExchangeRate = 0 Then EmployeeExchangeRate = 1D
            Dim Exemptions As New List(Of Decimal)
            ' The employee's recurring allowance for this code is looked up with the "ISS" key.
            ' Its IncludedDependants lists the dependant numbers that count toward the cap.
            Dim RecurringAllowance As EmployeeRecurringAllowance = GetEmployeePropertyAllowanceForDependants(Employee, PayrollMonth, AllowanceCode, "ISS")
            If RecurringAllowance IsNot Nothing AndAlso Not String.IsNullOrEmpty(RecurringAllowance.IncludedDependants) Then
                ' Every comma-separated entry must convert to an integer. A blank entry, such as
                ' one left by a trailing comma, makes CInt throw.
                Dim DependantNumbers As List(Of Integer) = RecurringAllowance.IncludedDependants.Split(","c).Select(Function(N) CInt(N)).ToList
                Dim DependantsExemptionAmount As Decimal = GetAllowanceDependantsSocialSecurityExemptionAmount(Employee, AllowanceCode, DependantNumbers, EmployeeExchangeRate)
                ' A zero dependants total adds no cap, so it cannot pull the exemption down to 0.
                If DependantsExemptionAmount > 0 Then Exemptions.Add(DependantsExemptionAmount)
            End If
            Dim Security As Allowance = GetST().GetAllowance(Employee.ClusterCode, Employee.PropertyCode, AllowanceCode)
            If Security IsNot Nothing Then
                If Security.MaximumSocialSecurityExemptionAmount.HasValue Then Exemptions.Add(Security.MaximumSocialSecurityExemptionAmount.Value / EmployeeExchangeRate)
                ' The percent cap is taken on the basic salary passed in, so 10 percent of 2000
                ' gives 200.
                If Security.MaximumSocialSecurityExemptionPercent.HasValue Then Exemptions.Add(BasicSalary * Security.MaximumSocialSecurityExemptionPercent.Value * 0.01D)
            End If
            ' The smallest cap wins, cut to the allowance total. Caps of 300 and 200 on an
            ' allowance of 150 give 150, and with no caps nothing is exempt.
            Return If(Exemptions.Count > 0, Math.Min(Exemptions.Min(), AllowanceTotalAmount), 0D)
        End Function

        ''' <summary>
        ''' Sums the amount per dependant for each exemption rule that applies to this allowance
        ''' code or to every code, counting only the listed dependants. Each rule's amount is
        ''' converted by the exchange rate.
        ''' </summary>
        Private Function GetAllowanceDependantsSocialSecurityExemptionAmount(Employee As Employee, AllowanceCode As String, DependantNumbers As List(Of Integer), EmployeeExchangeRate As Decimal) As Decimal
            Dim Amount As Decimal = 0
            Dim Included As List(Of EmployeeDependant) = Employee.EmployeeDependants.Where(Function(ED) DependantNumbers.Contains(ED.DependantNumber)).ToList
            ' Rules apply in RuleNumber order and matched dependants are removed, so the earliest rule claims a dependant.
            For Each Rule As SocialSecurityExemption In GetST().GetSocialSecurityExemptions(Employee.ClusterCode, Employee.PropertyCode).
                    Where(Function(E) (E.AllowanceCode Is Nothing OrElse E.AllowanceCode = AllowanceCode) AndAlso
                                      (E.DependantTypeCode IsNot Nothing OrElse E.DependantRelationCode IsNot Nothing)).
                    OrderBy(Function(E) E.RuleNumber).ToList
                ' A dependant matches a rule only when both its type code and its relation code
                ' equal the rule's.
                Dim Matching As List(Of EmployeeDependant) = Included.Where(Function(ED) ED.DependantTypeCode = Rule.DependantTypeCode AndAlso ED.DependantRelationCode = Rule.DependantRelationCode).ToList
                If Matching.Count = 0 Then Continue For
                ' When a rule has a MaximumCount, it limits how many matches are paid. For
                ' example, 3 matching children, a maximum of 2 and an amount of 400 at rate 1 add
                ' 800. All 3 are still removed below, so a later rule cannot claim the third.
                Dim Count As Integer = If(Rule.MaximumCount Is Nothing OrElse Matching.Count <= Rule.MaximumCount, Matching.Count, Rule.MaximumCount.Value)
                Amount += (Rule.MaximumExemptionAmount.GetValueOrDefault / EmployeeExchangeRate) * Count
                For Each D In Matching
                    Included.Remove(D)
                Next
            Next
            Return Amount
        End Function

        ''' <summary>
        ''' Returns an empty result when service charge is off or there is no "SCH" allowance for
        ''' the property. Otherwise it returns one entry under that allowance's code.
        ''' </summary>
        Private Function GetCalculatedEmployeeServiceChargeAmountIncludedInSocialSecuritySalary(Employee As Employee, PayrollMonth As PayrollMonth, ServiceChargeSetup As ServiceChargeSetup) As Dictionary(Of String, Decimal)
            Dim Result As New Dictionary(Of String, Decimal)
            Dim Significant As PropertySignificantAllowance = GetST().GetPropertySignificantAllowance(Employee.ClusterCode, Employee.PropertyCode, "SCH")
            If Not ServiceChargeSetup.UseServiceCharge OrElse Significant Is Nothing Then Return Result
            Dim ServiceCharge As Decimal
            ' If the service charge allowance is not included in social security, the entry is
            ' still added but with 0.
            If Significant.Allowance IsNot Nothing AndAlso Significant.Allowance.IncludedInSocialSecurity Then
                If ServiceChargeSetup.AverageAmountIncludedInSocialSecuritySalaryCalculation Then
                    ' The average is taken over the calendar year before the payroll month.
                    Dim PayrollYear As Integer = PayrollMonth.FirstDate.Year - 1
                    ' The average is taken only when the employee has months in that year;
                    ' otherwise the amount stays 0.
                    If GetEmployeeMonthsCountByYear(Employee, PayrollYear) > 0 Then ServiceCharge = GetAverageAllowanceAmount(Employee, Significant.AllowanceCode, PayrollYear)
                ElseIf Employee.FixedSCAmount Then
                    ' With a fixed service charge the employee's own amount is used, and a null
                    ' amount counts as 0.
                    ServiceCharge = Employee.SCAmount.GetValueOrDefault
                Else
                    ' Otherwise the estimate is the approximate rate times the employee's points,
                    ' so 1.5 times 20 points gives 30.
                    ServiceCharge = ServiceChargeSetup.ApproximateRate.GetValueOrDefault * Employee.SCPoints
                End If
            End If
            Result.Add(Significant.AllowanceCode, ServiceCharge)
            Return Result
        End Function

        ''' <summary>
        ''' Mirrors the service charge lookup with the "BON" allowance and the UseBonuSalary flag.
        ''' It returns empty when either is missing and otherwise one entry, which is 0 when the
        ''' allowance is excluded or there were no months.
        ''' </summary>
        Private Function GetCalculatedEmployeeBonusSalaryAmountIncludedInSocialSecuritySalary(Employee As Employee, PayrollMonth As PayrollMonth, BonusSalarySetup As BonusSalarySetup) As Dictionary(Of String, Decimal)
            Dim Result As New Dictionary(Of String, Decimal)
            Dim Significant As PropertySignificantAllowance = GetST().GetPropertySignificantAllowance(Employee.ClusterCode, Employee.PropertyCode, "BON")
            If Not BonusSalarySetup.UseBonuSalary OrElse Significant Is Nothing Then Return Result
            Dim BonusSalaryAmount As Decimal
            If Significant.Allowance IsNot Nothing AndAlso Significant.Allowance.IncludedInSocialSecurity Then
                ' Always averaged over the previous calendar year.
                Dim PayrollYear As Integer = PayrollMonth.FirstDate.Year - 1
                ' With no months in the previous year the bonus stays 0, yet its code is still
                ' added below.
                If GetEmployeeMonthsCountByYear(Employee, PayrollYear) > 0 Then BonusSalaryAmount = GetAverageAllowanceAmount(Employee, Significant.AllowanceCode, PayrollYear)
            End If
            Result.Add(Significant.AllowanceCode, BonusSalaryAmount)
            Return Result
        End Function

    End Class

End Namespace
