' The property allowance and deduction rules that apply to one employee, which the PR calculation
' (PR.PropertyAllowances.vb, PR.RecurringDeductionsView.vb) calls and no file holds. A rule's criteria that are not set
' (Nothing) match every employee.
Imports Raldano.Bayan.Entities
Imports Raldano.Bayan.Entities.Extensions.Views.Payroll.Calculation

Namespace Bayan.Business.PR

    Partial Public Class PR

        ''' <summary>
        ''' The property allowance rules matching the employee's unit, occupation and grade (as
        ''' given), employee type, gender, nationality, marital state, foreigner flag and service
        ''' years at the month's end, in force during the month (unless IgnoreDateRange) and of the
        ''' allowance mode ("ALL", "OVT", "VAC", "IND", "ISS"), in rule-number order.
        ''' </summary>
        Private Function GetPropertyAllowances(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal EmployeeNumber As String, ByVal UnitID As Integer?,
                                               ByVal OccupationCode As String, ByVal GradeCode As String, ByVal IgnoreDateRange As Boolean,
                                               ByVal MonthFirstDate As Date, ByVal MonthLastDate As Date, ByVal AllowanceMode As String) As IQueryable(Of PropertyAllowance)
            ' Unit, occupation and grade are taken from the arguments, not from this record; the
            ' other criteria (type, gender, nationality, marital state, foreigner flag, start
            ' date) are read from it.
            Dim Employee As Employee = GetHR().GetEmployee(ClusterCode, PropertyCode, EmployeeNumber)
            ' An unknown employee yields an empty query rather than Nothing, so callers can
            ' enumerate the result without a null check.
            If Employee Is Nothing Then Return New List(Of PropertyAllowance)().AsQueryable
            ' ToList loads the property's rules so the filter, including the call to
            ' RuleMatchesEmployee, runs in memory; AsQueryable only wraps the resulting list. A
            ' rule with no linked Allowance passes every mode, and a mode string outside the five
            ' listed keeps only such rules.
            Return (From A In GetST().GetPropertyAllowances(ClusterCode, PropertyCode).ToList
                    Where RuleMatchesEmployee(Employee, UnitID, OccupationCode, GradeCode, A.UnitID, A.OccupationCode, A.GradeCode, A.EmployeeTypeCode, A.GenderCode,
                                              A.NationalityCode, A.MaritalStateCode, A.Foreigner, A.ServiceYears, A.StartDate, A.EndDate, IgnoreDateRange, MonthFirstDate, MonthLastDate) AndAlso
                          (AllowanceMode = "ALL" OrElse A.Allowance Is Nothing OrElse
                           (AllowanceMode = "OVT" AndAlso A.Allowance.AffectsOTCalculation) OrElse
                           (AllowanceMode = "VAC" AndAlso A.Allowance.AffectsVacationPaymentCalculation) OrElse
                           (AllowanceMode = "IND" AndAlso A.Allowance.AffectsIndemnityCalculation) OrElse
                           (AllowanceMode = "ISS" AndAlso A.Allowance.IncludedInSocialSecurity))
                    Order By A.RuleNumber
                    Select A).AsQueryable
        End Function

        ''' <summary>
        ''' The property deduction rules matching the employee, as for allowances.
        ''' </summary>
        Private Function GetPropertyDeductions(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal Employee As Employee, ByVal UnitID As Integer?,
                                               ByVal OccupationCode As String, ByVal GradeCode As String, ByVal IgnoreDateRange As Boolean,
                                               ByVal MonthFirstDate As Date, ByVal MonthLastDate As Date) As List(Of PropertyDeduction)
            ' Unlike the allowance lookup, this takes an Employee the caller has already loaded
            ' and applies no mode filter; the matching is the same in-memory filter in RuleNumber
            ' order.
            Return (From D In GetST().GetPropertyDeductions(ClusterCode, PropertyCode).ToList
                    Where RuleMatchesEmployee(Employee, UnitID, OccupationCode, GradeCode, D.UnitID, D.OccupationCode, D.GradeCode, D.EmployeeTypeCode, D.GenderCode,
                                              D.NationalityCode, D.MaritalStateCode, D.Foreigner, D.ServiceYears, D.StartDate, D.EndDate, IgnoreDateRange, MonthFirstDate, MonthLastDate)
                    Order By D.RuleNumber
                    Select D).ToList
        End Function

        ''' <summary>
        ''' Each criterion rejects only when it is set on the rule and differs from the employee, so
        ''' a rule with every criterion empty matches everyone. It returns False at the first
        ''' mismatch, and the allowance and deduction selections both use it.
        ''' </summary>
        Private Shared Function RuleMatchesEmployee(Employee As Employee, UnitID As Integer?, OccupationCode As String, GradeCode As String,
                                                    RuleUnitID As Integer?, RuleOccupationCode As String, RuleGradeCode As String, RuleEmployeeTypeCode As String,
                                                    RuleGenderCode As String, RuleNationalityCode As String, RuleMaritalStateCode As String, RuleForeigner As Boolean,
                                                    RuleServiceYears As Integer?, RuleStartDate As Date?, RuleEndDate As Date?, IgnoreDateRange As Boolean,
                                                    MonthFirstDate As Date, MonthLastDate As Date) As Boolean
            If RuleUnitID.HasValue AndAlso RuleUnitID <> UnitID Then Return False
            ' For string criteria, an empty string counts as unset, just like Nothing.
            If Not String.IsNullOrEmpty(RuleOccupationCode) AndAlso RuleOccupationCode <> OccupationCode Then Return False
            If Not String.IsNullOrEmpty(RuleGradeCode) AndAlso RuleGradeCode <> GradeCode Then Return False
            If Not String.IsNullOrEmpty(RuleEmployeeTypeCode) AndAlso RuleEmployeeTypeCode <> Employee.EmployeeTypeCode Then Return False
            If Not String.IsNullOrEmpty(RuleGenderCode) AndAlso RuleGenderCode <> Employee.GenderCode Then Return False
            If Not String.IsNullOrEmpty(RuleNationalityCode) AndAlso RuleNationalityCode <> Employee.NationalityCode Then Return False
            If Not String.IsNullOrEmpty(RuleMaritalStateCode) AndAlso RuleMaritalStateCode <> Employee.MaritalStateCode Then Return False
            ' The foreigner flag works one way only: a flagged rule requires a foreign employee,
            ' while an unflagged rule matches foreign and local employees alike.
            If RuleForeigner AndAlso Not Employee.Foreigner Then Return False
            ' A 5-year rule keeps the employee only if StartDate plus 5 years falls on or before
            ' MonthLastDate, so an employee whose fifth anniversary is the month's last day
            ' qualifies.
            If RuleServiceYears.HasValue AndAlso Employee.StartDate.AddYears(RuleServiceYears.Value) > MonthLastDate Then Return False
            ' IgnoreDateRange skips only the rule's validity period; the service-years test above
            ' still uses MonthLastDate.
            If Not IgnoreDateRange Then
                ' Together with the next line, this is an overlap test: a rule is kept if its
                ' period touches any day of the month, and a missing bound is open. A rule ending
                ' on the month's first day still applies.
                If RuleStartDate.HasValue AndAlso RuleStartDate.Value > MonthLastDate Then Return False
                If RuleEndDate.HasValue AndAlso RuleEndDate.Value < MonthFirstDate Then Return False
            End If
            Return True
        End Function

        ''' <summary>
        ''' The employee's dependants a dependant-based allowance rule pays for as of AsOfDate: of
        ''' the rule's dependant type and relation and school type, younger than its maximum age,
        ''' at most its maximum count (oldest first). A rule with no dependant criteria pays for
        ''' none (it counts once).
        ''' </summary>
        Private Function GetEmployeeDependantsIncludedInPropertyAllowance(ByVal Employee As Employee, ByVal PropertyAllowance As PropertyAllowance, ByVal AsOfDate As Date) As List(Of EmployeeDependant)
            ' The allowance's dependant fields go through the same selector the deduction rules
            ' use, so both kinds of rule pick dependants identically.
            Return IncludedDependants(Employee, PropertyAllowance.DependantTypeCode, PropertyAllowance.DependantRelationCode, PropertyAllowance.SchoolTypeCode,
                                      PropertyAllowance.MaxAge, PropertyAllowance.MaxCount, AsOfDate)
        End Function

        Private Shared Function IncludedDependants(Employee As Employee, DependantTypeCode As String, DependantRelationCode As String, SchoolTypeCode As String,
                                                   MaxAge As Integer?, MaxCount As Integer?, AsOfDate As Date) As List(Of EmployeeDependant)
            ' Only type and relation make a rule dependant-based; a rule with only a school type
            ' or a maximum age set selects no dependants here.
            If DependantTypeCode Is Nothing AndAlso DependantRelationCode Is Nothing Then Return New List(Of EmployeeDependant)
            ' Here only Nothing is a wildcard; an empty string must equal the dependant's code.
            ' With MaxAge 18, a dependant is kept while the 18th birthday is after AsOfDate. A
            ' dependant with no birth date passes the age test and, as the smallest date, sorts
            ' first. DependantNumber breaks ties.
            Dim Result = Employee.EmployeeDependants.
                Where(Function(D) (DependantTypeCode Is Nothing OrElse D.DependantTypeCode = DependantTypeCode) AndAlso
                                  (DependantRelationCode Is Nothing OrElse D.DependantRelationCode = DependantRelationCode) AndAlso
                                  (SchoolTypeCode Is Nothing OrElse D.SchoolTypeCode = SchoolTypeCode) AndAlso
                                  (Not MaxAge.HasValue OrElse D.BirthDate = Nothing OrElse D.BirthDate.AddYears(MaxAge.Value) > AsOfDate)).
                OrderBy(Function(D) D.BirthDate).ThenBy(Function(D) D.DependantNumber).ToList
            ' This keeps the oldest MaxCount dependants: with 4 matches and MaxCount 3, the
            ' youngest is dropped. MaxCount 0 leaves the list empty.
            If MaxCount.HasValue AndAlso Result.Count > MaxCount.Value Then Result = Result.Take(MaxCount.Value).ToList
            Return Result
        End Function

        ''' <summary>
        ''' The employee's profile recurring deductions at their stored amounts.
        ''' </summary>
        Private Function GetEmployeeProfileDeductions(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal EmployeeNumber As String) As List(Of EmployeeRecurringDeduction)
            ' Amounts are copied as stored. No dates, dependant count or dependant list are set,
            ' and entries with the same code are not merged.
            Return (From Deduction In GetEmployeeDeductions(ClusterCode, PropertyCode, EmployeeNumber).ToList
                    Select New EmployeeRecurringDeduction With {.ClusterCode = ClusterCode,
                                                                .PropertyCode = PropertyCode,
                                                                .EmployeeNumber = EmployeeNumber,
                                                                .DeductionCode = Deduction.DeductionCode,
                                                                .DeductionAmount = Deduction.DeductionAmount}).ToList
        End Function

        ''' <summary>
        ''' The property deduction rules that apply to the employee, one line per deduction code:
        ''' a percent-of-basic rule takes that share of the current basic salary, a fixed one its
        ''' amount converted from the master currency, each times the dependants it covers for a
        ''' dependant-based rule; lines of the same code add up.
        ''' </summary>
        Private Function GetEmployeePropertyDeductions(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal EmployeeNumber As String, ByVal PayMonth As String,
                                                       ByVal IgnoreDateRange As Boolean, ByVal EmployeeUnitID As Integer, ByVal EmployeeOccupationCode As String,
                                                       ByVal EmployeeGradeCode As String, ByVal FirstDate As Date, ByVal LastDate As Date) As List(Of EmployeeRecurringDeduction)
            Dim Result As New List(Of EmployeeRecurringDeduction)
            Dim Employee As Employee = GetHR().GetEmployee(ClusterCode, PropertyCode, EmployeeNumber)
            ' An unknown employee gives an empty list, so the caller's AddRange adds nothing.
            If Employee Is Nothing Then Return Result
            Dim PayrollSetup As PayrollSetup = GetST().GetPayrollSetup(ClusterCode, PropertyCode)
            ' The master rate and the employee's rate are both fetched for the pay month and used
            ' only to convert fixed amounts below.
            Dim MasterRate As Decimal = CDec(GetExchangeRateByMonth(ClusterCode, PropertyCode, PayMonth, PayrollSetup.MasterCurrencyCode))
            Dim EmployeeRate As Decimal = CDec(GetExchangeRateByMonth(ClusterCode, PropertyCode, PayMonth, Employee.CurrencyCode))
            ' A zero rate is treated as 1, so the fixed-amount division below never divides by
            ' zero.
            If MasterRate = 0 Then MasterRate = 1D
            If EmployeeRate = 0 Then EmployeeRate = 1D
            ' An employee with no currency record rounds to 2 decimals.
            Dim Decimals As Integer = If(Employee.Currency IsNot Nothing, Employee.Currency.CurrencyDecimals, 2)

            ' Rules arrive in RuleNumber order, so the first rule of a code sets the line's
            ' StartDate, EndDate and IsSchoolingAllowance; later rules of that code only add to
            ' it.
            For Each Rule In GetPropertyDeductions(ClusterCode, PropertyCode, Employee, EmployeeUnitID, EmployeeOccupationCode, EmployeeGradeCode, IgnoreDateRange, FirstDate, LastDate)
                ' Dependant ages are measured at the month's last date.
                Dim Dependants As List(Of EmployeeDependant) = IncludedDependants(Employee, Rule.DependantTypeCode, Rule.DependantRelationCode, Rule.SchoolTypeCode, Rule.MaxAge, Rule.MaxCount, LastDate)
                Dim DependantBased As Boolean = Rule.DependantTypeCode IsNot Nothing OrElse Rule.DependantRelationCode IsNot Nothing
                ' A rule that is not dependant-based counts once. A dependant-based rule with no
                ' matching dependants gives 0 and is skipped, so it creates no line.
                Dim Factor As Decimal = If(DependantBased, Dependants.Count, 1)
                If Factor = 0 Then Continue For
                ' For a percent rule of 5 with a basic salary of 2000 and factor 1, the amount is
                ' 5 × 0.01 × 2000 = 100, with no currency conversion, and a missing salary counts
                ' as 0. For a fixed rule of 50 with 2 dependants, a master rate of 1 and an
                ' employee rate of 0.5, it is 2 × 50 × 1 / 0.5 = 200.
                Dim Amount As Decimal = If(Rule.PercentOfBasic,
                                           Factor * Rule.DeductionAmount * 0.01D * Employee.CurrentBasicSalary.GetValueOrDefault,
                                           Factor * Rule.DeductionAmount * MasterRate / EmployeeRate)
                ' Each rule's amount is rounded before merging, so a line's total is a sum of
                ' already-rounded amounts.
                Amount = Math.Round(Amount, Decimals, MidpointRounding.AwayFromZero)
                Dim Code As String = Rule.DeductionCode
                ' Code is copied to a local variable so the lambda compares against this rule's
                ' code.
                Dim Line As EmployeeRecurringDeduction = Result.Find(Function(L) L.DeductionCode = Code)
                If Line Is Nothing Then
                    Result.Add(New EmployeeRecurringDeduction With {.ClusterCode = ClusterCode, .PropertyCode = PropertyCode, .EmployeeNumber = EmployeeNumber,
                                                                    .DeductionCode = Code, .DeductionAmount = Amount, .StartDate = Rule.StartDate, .EndDate = Rule.EndDate,
                                                                    .DependantCount = Dependants.Count,
                                                                    .IncludedDependants = If(Dependants.Count > 0, String.Join(",", Dependants.Select(Function(D) D.DependantNumber)), Nothing),
                                                                    .IsSchoolingAllowance = Not String.IsNullOrEmpty(Rule.SchoolTypeCode)})
                Else
                    ' A dependant covered by two rules of the same code is counted twice here and
                    ' listed twice below.
                    Line.DeductionAmount += Amount
                    Line.DependantCount += Dependants.Count
                    If Dependants.Count > 0 Then
                        ' Dependant numbers are appended in rule order, comma-separated, without a
                        ' leading comma when the line had none before.
                        Line.IncludedDependants = If(String.IsNullOrEmpty(Line.IncludedDependants), "", Line.IncludedDependants & ",") & String.Join(",", Dependants.Select(Function(D) D.DependantNumber))
                    End If
                End If
            Next
            ' The list holds one line per deduction code, in the order each code first appeared.
            Return Result
        End Function

    End Class

End Namespace
