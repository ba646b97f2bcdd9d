' Computes two payroll lines for an employee's monthly payroll inside the partial PR business
' manager. The first is a deduction for paid auto-credit vacation days that fall beyond what each
' vacation rule fully covers. The vacation path sums the days taken earlier in the year and finds
' the rule tier those days reach. It then prices this month's days against that tier and the
' following ones, and posts the result through UpdateEmployeeMonthlyPayrollDeduction. The
' indemnity path takes days from CalculateIndemnityForEmployee, prices them against basic plus
' indemnity-related salary, applies an optional cap and posts through
' UpdateEmployeeMonthlyPayrollAllowance; both public methods pass Commit through and rethrow
' failures as PayrollCalculationException.
Imports Raldano.Bayan.Base
Imports Raldano.Bayan.Entities
Imports Raldano.Bayan.Interfaces.PR
Imports System.Reflection
Imports Raldano.Bayan.Entities.Extensions
Imports Raldano.Bayan.Entities.Extensions.AnonymousTypes
Imports System.Data.Entity.SqlServer
Imports Raldano.Bayan.EntityFramework
Imports Raldano.Bayan.Interfaces.HR
Imports System.Data.Entity
Imports Raldano.Bayan.Interfaces.ST
Imports Raldano.Bayan.Persistence

Namespace Bayan.Business.PR

    Partial Public Class PR
        Inherits BusinessManagerBase
        Implements IPR


#Region "Private Methods"


        ''' <summary>
        ''' Builds a deferred query of bonus salary rules for one cluster and property; nothing runs
        ''' against the store until the caller enumerates it.
        ''' </summary>
        Private Function GetBonusSalaryRules(ByVal ClusterCode As String, ByVal PropertyCode As String) As IQueryable(Of BonusSalaryRule)
            Dim BonusSalaryRulePrst = New Persistence.DBContext.BonusSalaryRulePrst(DataContext)
            Return (From X In BonusSalaryRulePrst.GetAll Where X.ClusterCode = ClusterCode AndAlso X.PropertyCode = PropertyCode)
        End Function

#End Region

#Region "Autocredit vacation deduction"

        ''' <summary>
        ''' Posts one deduction per qualifying vacation type for this month's taken days that its
        ''' rules cover at less than 100 percent. Qualifying types are auto-credit, not monthly
        ''' auto-credit, paid and carry a deduction code.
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
                    ' A type is skipped when none of its rules carries its own type code.
                    If Not VacationRuleRulesToDeduct.ToList.Any(Function(R) R.VacationTypeCode = VacationTypeCode) Then
                        Continue For
                    End If
                    ' This check sits inside the loop, so it ends the whole method rather than
                    ' just this type, and it is only reached once a type with matching rules is
                    ' found; suspended employees and those with payment duration code D or H get
                    ' no vacation deduction.
                    If SuspnededEmployee Or Employee.EmployeeType.PaymentDurationCode = "D" Or Employee.EmployeeType.PaymentDurationCode = "H" Then
                        Exit Sub

                    End If

                    ' Days of this type taken in earlier months of the year, before this payroll
                    ' month.
                    TotalTakenDays = GetEmployeeYearlyTakenVacation(Employee.ClusterCode, Employee.PropertyCode, Employee.EmployeeNumber, PayrollMonth.PayMonth, VacationTypeCode)
                    Dim MonthlyPayrollVacation = MonthlyPayroll.MonthlyPayrollVacations.ToList.Where(Function(V) V.VacationTypeCode = VacationTypeCode).FirstOrDefault
                    ' Only types with days taken this month go on; those days become the days left
                    ' to price.
                    If MonthlyPayrollVacation Is Nothing OrElse MonthlyPayrollVacation.Taken.GetValueOrDefault = 0 Then
                        Continue For
                    End If
                    DeductionValue = MonthlyPayrollVacation.Taken.GetValueOrDefault
                    AllowancesValue = 0
                    VacationTakenDays = TotalTakenDays

                    VacationRuleNumber = -1
                    ' Walks the rules in the order the collection yields them, subtracting each
                    ' full rule allowance from the earlier-taken days until it reaches the rule
                    ' those days end in. VacationTakenDays then holds the days already used inside
                    ' that rule. Example: two rules of 15 days and 20 days taken earlier; the
                    ' first rule is used up (allowances 15) and the second is found with 5 days
                    ' used.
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
                    ' When the earlier days exceed every rule, no rule is found and this type
                    ' posts nothing.
                    If VacationRuleNumber = -1 Then
                        Continue For
                    End If
                    VacationTakenDuringMonthRepeat = 0
                    DaysAffectVacation = 0
                    ' Prices this month's days rule by rule from the found rule on, at Basic /
                    ' MonthPayrollDays per day times the share the rule does not cover. Continuing
                    ' the example with 12 days this month, Basic 3000, 30 payroll days and the
                    ' second rule at 50 percent: 10 days fit (15 - 5), charging 10 * 3000 * 0.5 /
                    ' 30 = 500, and 2 days remain.
                    For Each VacationRule In VacationRuleRulesToDeduct.ToList

                        If VacationRule.RuleNumber < VacationRuleNumber Then
                            Continue For
                        End If
                        If DeductionValue = 0 Then
                            Exit For
                        End If
                        VacationAllowedDays = VacationRule.VacationDays
                        DaysePayEquvAllowed = VacationRule.CoveragePercent
                        If DeductionValue > (VacationAllowedDays - VacationTakenDays) Then
                            VacationAllowedDay = VacationAllowedDays - VacationTakenDays
                            VacationTakenDuringMonthRepeat = VacationTakenDuringMonthRepeat + (Basic * VacationAllowedDay) * (1 - DaysePayEquvAllowed * 0.01) / MonthlyPayroll.MonthPayrollDays
                            ' Only the first rule priced starts partly used; later rules offer
                            ' their full allowance.
                            VacationTakenDays = 0
                            DeductionValue = DeductionValue - VacationAllowedDay
                            ' Days at full coverage cost nothing and are not counted as affecting
                            ' the payroll.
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
                    ' Days left after the last rule are charged at the full daily rate; in the
                    ' example 2 * 3000 / 30 = 200, giving 700 over 12 affected days.
                    If VacationRuleRulesToDeduct.ToList.Count = 0 OrElse DeductionValue = 0 Then
                    Else

                        VacationTakenDuringMonthRepeat = VacationTakenDuringMonthRepeat + ((Basic * DeductionValue) / MonthlyPayroll.MonthPayrollDays)
                        DaysAffectVacation = DaysAffectVacation + DeductionValue
                    End If
                    ' Rounded to the currency's decimals with halves away from zero; only a
                    ' positive amount is posted, with the payroll month as both from and to month.
                    VacationTakenDuringMonthRepeat = Math.Round(VacationTakenDuringMonthRepeat, NumberOfDecimalInCurrency, MidpointRounding.AwayFromZero)
                    If VacationTakenDuringMonthRepeat > 0 Then
                        UpdateEmployeeMonthlyPayrollDeduction(Employee, MonthlyPayroll, PayrollMonth.PayMonth, PayrollMonth.PayMonth, VacationType.DeductionCode, VacationTakenDuringMonthRepeat, 0, 0, DaysAffectVacation, Commit)
                    End If

                Next

            Catch ex As Exception
                ' Any failure, including division by zero when MonthPayrollDays is 0, is rethrown
                ' as PayrollCalculationException with the lexicon text and the inner exception's
                ' message when there is one.
                Throw New PayrollCalculationException(New AnonymousTypes.SystemLexicon("CalculateAutoCreditVacationDeduction").LexiconValue, If(ex.InnerException Is Nothing, ex.Message, ex.InnerException.Message))
            End Try
        End Sub

        ''' <summary>
        ''' Expects PayrollMonth as a two-digit month, a slash and a four-digit year. It sums the
        ''' Taken days of the given type over months 01 up to the month before it in that year: for
        ''' month 05 it reads 01 to 04, and for month 01 the loop is empty and 0 is returned. Months
        ''' with no record add nothing.
        ''' </summary>
        Private Function GetEmployeeYearlyTakenVacation(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal EmployeeNumber As String, ByVal PayrollMonth As String, ByVal VacationTypeCode As String) As Decimal
            Dim FromMonth = CInt(Left(PayrollMonth, 2)) - 1
            Dim Year = Right(PayrollMonth, 4)
            Dim TotalTakenDays As Decimal = 0
            Dim Vacation As Raldano.Bayan.Entities.MonthlyPayrollVacation
            For i = 1 To FromMonth
                ' Reassigning the parameter stays local because it is passed ByVal.
                PayrollMonth = CStr(i).PadLeft(2, "0"c) & "/" & Year
                Vacation = GetEmployeeMonthlyPayrollVacation(ClusterCode, PropertyCode, PayrollMonth, EmployeeNumber, VacationTypeCode)
                If Not Vacation Is Nothing Then
                    TotalTakenDays = TotalTakenDays + Vacation.Taken.GetValueOrDefault
                End If
            Next
            Return TotalTakenDays
        End Function

#End Region

#Region "Indemnity"

        ''' <summary>
        ''' Computes and posts the indemnity allowance. The ByRef outputs are cleared first, so an
        ''' ineligible employee, who exits early, gets zeros in all three.
        ''' </summary>
        Public Sub CalculateIndemnity(ByVal Employee As Employee, ByVal MonthlyPayroll As MonthlyPayroll, ByVal PayrollMonth As PayrollMonth, ByVal IndemnityRules As IQueryable(Of Entities.IndemnityRule), ByVal IndemnitySetup As Entities.IndemnitySetup, ByVal IndemnityAllowance As Entities.Allowance, ByVal IgnoreIndemnityMinimumServiceYears As Boolean, ByRef TheIndemnityDays As Decimal, ByRef TheIndemnityPeriodInDays As Decimal, ByRef DaysAffectIndemnity As Decimal, ByVal Commit As Boolean)
            Try


                Dim IndemnityAmount, IndemnityDays, IndemnityRemunerating As Decimal
                Dim EmployeeProperty As Raldano.Bayan.Entities.Property
                Dim IndemnityMonthDays As Decimal
                Dim MaxpaymentAmount As Integer
                IndemnityAmount = 0
                IndemnityDays = 0
                IndemnityRemunerating = 0
                TheIndemnityDays = 0 : TheIndemnityPeriodInDays = 0 : DaysAffectIndemnity = 0
                Dim CurrencyCode As String = MonthlyPayroll.CurrencyCode
                Dim NumberOfDecimalInCurrency As Integer = GetST.GetCurrency(CurrencyCode).CurrencyDecimals
                ' Currency and property are read before the eligibility check, so a failure in
                ' these lookups is raised even for ineligible employees.
                EmployeeProperty = GetST.GetProperty(Employee.ClusterCode, Employee.PropertyCode)

                If Not Employee.EligibleForIndemnity Then Exit Sub
                ' Fills IndemnityDays and IndemnityRemunerating by reference; the last argument is
                ' passed as 0.
                CalculateIndemnityForEmployee(Employee, PayrollMonth, IndemnityRules, IndemnitySetup, IndemnityAllowance, IgnoreIndemnityMinimumServiceYears, IndemnityDays, IndemnityRemunerating, 0)
                ' The caller gets the indemnity days, the service days, and the days the indemnity line
                ' is posted with (the service days).
                TheIndemnityDays = IndemnityDays : TheIndemnityPeriodInDays = IndemnityRemunerating : DaysAffectIndemnity = IndemnityRemunerating
                Dim IndemnityRemunerationSalary As Decimal = GetEmployeeSalary(Employee, PayrollMonth.PayMonth, "IND")
                ' The salary basis is the basic salary plus the employee salary returned for code
                ' IND.
                Dim RemunerativeSalary As Decimal = MonthlyPayroll.BasicSalary + IndemnityRemunerationSalary
                IndemnityMonthDays = IndemnitySetup.IndemnityMonthDays
                ' Under month days mode code 4 with the setup flag set, the divisor becomes 30
                ' less the employee's monthly off days, for example 30 - 4 = 26; otherwise the
                ' setup's IndemnityMonthDays is used.
                If EmployeeProperty.MainSetup.MonthDaysMode.MonthDaysModeCode = "4" AndAlso IndemnitySetup.IndemnityMonthDaysByEmployeePayrollDays Then
                    Dim CalendarDays = 30
                    IndemnityMonthDays = CalendarDays - Employee.OffDaysPerMonth
                End If
                ' Days times salary over the divisor, rounded with Math.Round's default
                ' midpoint-to-even rather than away from zero; for example 21 * 2600 / 26 = 2100.
                ' A zero divisor raises DivideByZeroException, which the catch wraps.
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
                ' Only a positive amount is posted, as the allowance's value with the service days
                ' as its days.
                If IndemnityAmount > 0 Then
                    UpdateEmployeeMonthlyPayrollAllowance(Employee, MonthlyPayroll, PayrollMonth.PayMonth, PayrollMonth.PayMonth, IndemnityAllowance.AllowanceCode, 0, IndemnityAmount, 0, IndemnityRemunerating, Commit)
                End If
            Catch ex As Exception
                Throw New PayrollCalculationException(New AnonymousTypes.SystemLexicon("CalculateIndemnity").LexiconValue, If(ex.InnerException Is Nothing, ex.Message, ex.InnerException.Message))
            End Try
        End Sub

#End Region

    End Class

End Namespace
