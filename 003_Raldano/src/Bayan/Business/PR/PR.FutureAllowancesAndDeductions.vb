Imports Raldano.Bayan.Base
Imports Raldano.Bayan.Entities
Imports Raldano.Bayan.Interfaces.PR
Imports Raldano.Bayan.Entities.Extensions
Imports System.Data.Entity.Infrastructure
Imports Raldano.Bayan.Entities.Extensions.Views
Imports System.Data.Entity
Imports Raldano.Bayan.Interfaces.TK
Imports Raldano.Bayan.Interfaces.ST

Namespace Bayan.Business.PR
Partial Public Class PR
  Inherits BusinessManagerBase
  Implements IPR

#Region "Basic Salary"

#Region "IncomeTax Calculation"

  ''' <summary>
  ''' Projects the payroll's current allowance rows to yearly figures and totals them per allowance.
  ''' Each row is matched to the first Allowance with the same code. Its TotalAmount (0 when
  ''' Nothing) is multiplied by the payroll exchange rate (also 0 when Nothing), then by 12 when the
  ''' allowance is recurring and the setup uses incremental calculation, otherwise by 1. Rows are
  ''' grouped by "code,name" and summed, giving one pair per allowance.
  ''' </summary>
  Private Function getFutureAllowances(ByVal currentAllowances As IEnumerable(Of MonthlyPayrollAllowance) _
                                      , ByVal allowances As IQueryable(Of Allowance) _
                                      , ByVal MonthlyPayroll As MonthlyPayroll _
                                      , ByVal IncomeTaxSetup As IncomeTaxSetup) As IQueryable(Of KeyValuePair(Of String, Decimal))
    ' For example, two rows of one recurring allowance with totals 100 and 50, an exchange rate of
    ' 1.5 and incremental calculation on give 100 × 1.5 × 12 + 50 × 1.5 × 12 = 2700 under that
    ' allowance's key. With incremental calculation off the same rows give 225, and a payroll with
    ' no exchange rate gives 0 for every key.
    Dim result As Dictionary(Of String, Decimal) = currentAllowances _
                                                 .Select(Function(MonthlyPayrollAllowance) New With {MonthlyPayrollAllowance _
                                                                 , .Allowance = allowances.Where(Function(X) X.AllowanceCode = MonthlyPayrollAllowance.AllowanceCode).FirstOrDefault}) _
                                                  .Select(Function(A) New With {A.MonthlyPayrollAllowance, A.Allowance, .Multiplier = If(A.Allowance.Recurring AndAlso IncomeTaxSetup.UseIncrementalCalculation, 12, 1)}) _
                                                  .Select(Function(A) New With {.AllowanceInfo = A.Allowance.AllowanceCode & "," & A.Allowance.AllowanceName _
                                                                              , .TotalAmount = CType(A.MonthlyPayrollAllowance.TotalAmount.GetValueOrDefault * MonthlyPayroll.ExchangeRate.GetValueOrDefault * A.Multiplier, Decimal)}) _
                                                  .GroupBy(Function(A) A.AllowanceInfo) _
                                                  .Select(Function(A) New KeyValuePair(Of String, Decimal)(A.Key _
                                                                                                                                        , (From B In A Select B.TotalAmount).Sum)) _
                                                                                                                                        .ToDictionary(Function(S) S.Key, Function(S) S.Value)

    ' ToDictionary has already run the query, so the returned queryable wraps in-memory pairs; an
    ' empty input gives an empty result.
    Return result.AsQueryable
  End Function

  ''' <summary>
  ''' Totals the employee's recurring allowance records per allowance, using the same "code,name"
  ''' key format and the same 12-or-1 multiplier rule as getFutureAllowances. It uses an inner join
  ''' instead of a per-row lookup, so a record whose code has no Allowance is simply left out.
  ''' </summary>
  Private Function getRecurringFutureAllowances(ByVal employeeRecurringAllowances As IQueryable(Of Payroll.Calculation.EmployeeRecurringAllowance) _
                                        , ByVal allowances As IQueryable(Of Allowance) _
                                        , ByVal MonthlyPayroll As MonthlyPayroll _
                                        , ByVal IncomeTaxSetup As IncomeTaxSetup) As IQueryable(Of KeyValuePair(Of String, Decimal))

    'Filter only the recurring family allowances where the employeres have teir family included in their allowance. 
    'because in employee recurring allowance screen, I added also non recurring allowances with accumulation equal to total amount
    'because they don't have nothing to do with recurring calculation, and this causes problem in the recurring allowance like basic salary replacements
    Dim familyAllowanceCodes = allowances.Where(Function(X) X.FamilyAllowance).Select(Function(A) A.AllowanceCode).ToList
    ' Family allowance records pass only when the employee has at least one dependant and a
    ' non-empty included dependants value. Every record whose code is not a family allowance
    ' passes unchanged, so a family allowance with DependantCount 0 adds nothing to the totals.
    employeeRecurringAllowances = employeeRecurringAllowances.Where(Function(Allowance) (Allowance.DependantCount > 0 AndAlso Not Allowance.IncludedDependants = String.Empty AndAlso familyAllowanceCodes.Contains(Allowance.AllowanceCode)) OrElse (Not familyAllowanceCodes.Contains(Allowance.AllowanceCode)))
   
    ' Each record adds TotalAmount times the exchange rate (0 when Nothing) times the multiplier
    ' to its group. For example, a recurring record of 200 at rate 1 under incremental calculation
    ' adds 2400 to its key.
    Dim result As Dictionary(Of String, Decimal) = employeeRecurringAllowances _
                                                 .Join(allowances, Function(MonthlyPayrollAllowance) MonthlyPayrollAllowance.AllowanceCode _
                                                                 , Function(X) X.AllowanceCode _
                                                                 , Function(MonthlyPayrollAllowance, Allowance) New KeyValuePair(Of Payroll.Calculation.EmployeeRecurringAllowance, Allowance)(MonthlyPayrollAllowance, Allowance)) _
                                                  .Select(Function(A) New With {.RecurringAllowance = A.Key, .Allowance = A.Value, .Multiplier = If(A.Value.Recurring AndAlso IncomeTaxSetup.UseIncrementalCalculation, 12, 1)}) _
                                                  .GroupBy(Function(A) A.Allowance.AllowanceCode & "," & A.Allowance.AllowanceName) _
                                                  .Select(Function(A) New KeyValuePair(Of String, Decimal)(A.Key _
                                                                                                                  , (From B In A Select CType(B.RecurringAllowance.TotalAmount * MonthlyPayroll.ExchangeRate.GetValueOrDefault * B.Multiplier, Decimal)).Sum)) _
                                                                                                                                        .ToDictionary(Function(S) S.Key, Function(S) S.Value)

    Return result.AsQueryable
  End Function

  ''' <summary>
  ''' Builds totals for newly hired employees, each input pair holding an employee and one of that
  ''' employee's allowances. Records are grouped by the joined allowance's "code,name", so several
  ''' employees with the same allowance add up under one key, and a pair whose code matches no given
  ''' allowance is dropped by the join.
  ''' </summary>
  Private Function getNewEmployeeAllowances(ByVal hiredEmployeesAllowances As IQueryable(Of KeyValuePair(Of Employee, Allowance)) _
                                           , ByVal allowances As IQueryable(Of Allowance) _
                                           , ByVal MonthlyPayroll As MonthlyPayroll _
                                           , ByVal IncomeTaxSetup As IncomeTaxSetup) As IQueryable(Of KeyValuePair(Of String, Decimal))
    ' Joins against the allowances given. The amount is the employee's basic salary rather than the
    ' allowance's own total, times the exchange rate. For recurring allowances under incremental
    ' calculation it is also multiplied by 12 divided by the payroll month, so a payroll ending in
    ' March gives 12 / 3 = 4.
    Dim result As Dictionary(Of String, Decimal) = hiredEmployeesAllowances _
                                                  .Join(allowances, Function(E) E.Value.AllowanceCode, Function(A) A.AllowanceCode _
                                                                               , Function(E, A) New With {.EmployeeAllowance = E, .Allowance = A}) _
                                                  .Select(Function(J) New With {.Employee = J.EmployeeAllowance.Key _
                                                                              , .Allowance = J.Allowance _
                                                                              , .Multiplier = If(J.Allowance.Recurring AndAlso IncomeTaxSetup.UseIncrementalCalculation _
                                                                                                                  , (12 / MonthlyPayroll.LastDate.Month) _
                                                                                                                  , 1)}) _
                                                  .GroupBy(Function(A) A.Allowance.AllowanceCode & "," & A.Allowance.AllowanceName) _
                                                  .Select(Function(A) New KeyValuePair(Of String, Decimal)(A.Key _
                                                                                                            , (From B In A Select (B.Employee.GetBasicSalaryAmount * MonthlyPayroll.ExchangeRate.GetValueOrDefault) * B.Multiplier).Sum)) _
                                                                                                            .ToDictionary(Function(S) S.Key, Function(S) S.Value)

    Return result.AsQueryable

  End Function

  ''' <summary>
  ''' Deduction counterpart of getFutureAllowances: current deduction rows are matched to the first
  ''' Deduction with the same code, converted by the exchange rate and summed per "code,name". Here
  ''' the multiplier depends only on the setup, so every row is multiplied by 12 under incremental
  ''' calculation whether or not the deduction is recurring.
  ''' </summary>
  Private Function getFutureDeductions(ByVal currentDeductions As IEnumerable(Of MonthlyPayrollDeduction) _
                                      , ByVal deductions As IQueryable(Of Deduction) _
                                      , ByVal MonthlyPayroll As MonthlyPayroll _
                                      , ByVal IncomeTaxSetup As IncomeTaxSetup) As IQueryable(Of KeyValuePair(Of String, Decimal))
    ' For example, a single deduction row of 40 at exchange rate 1 gives 480 with incremental
    ' calculation on and 40 with it off.
    Dim result As Dictionary(Of String, Decimal) = currentDeductions _
                                                 .Select(Function(MonthlyPayrollDeduction) New With {MonthlyPayrollDeduction _
                                                                 , .Deduction = deductions.Where(Function(X) X.DeductionCode = MonthlyPayrollDeduction.DeductionCode).FirstOrDefault}) _
                                                  .Select(Function(A) New With {A.MonthlyPayrollDeduction, A.Deduction, .Multiplier = If(IncomeTaxSetup.UseIncrementalCalculation, 12, 1)}) _
                                                  .Select(Function(A) New With {.DeductionInfo = A.Deduction.DeductionCode & "," & A.Deduction.DeductionName _
                                                                              , .TotalAmount = CType(A.MonthlyPayrollDeduction.TotalAmount.GetValueOrDefault * MonthlyPayroll.ExchangeRate.GetValueOrDefault * A.Multiplier, Decimal)}) _
                                                  .GroupBy(Function(A) A.DeductionInfo) _
                                                  .Select(Function(A) New KeyValuePair(Of String, Decimal)(A.Key _
                                                                                                                                        , (From B In A Select B.TotalAmount).Sum)) _
                                                                                                                                        .ToDictionary(Function(S) S.Key, Function(S) S.Value)

    Return result.AsQueryable
  End Function

  ''' <summary>
  ''' With a payroll ending in month 5 the recurring multiplier is 12 / 5 = 2.4, because VB's /
  ''' operator divides as Double rather than truncating. A payroll ending in month 12 gives 1, the
  ''' same factor a non-recurring deduction always gets.
  ''' </summary>
  Private Function getNewEmployeeDeductions(ByVal hiredEmployeeDeductions As IQueryable(Of KeyValuePair(Of Employee, Deduction)) _
                                           , ByVal deductions As IQueryable(Of Deduction) _
                                           , ByVal MonthlyPayroll As MonthlyPayroll _
                                           , ByVal IncomeTaxSetup As IncomeTaxSetup) As IQueryable(Of KeyValuePair(Of String, Decimal))
    ' Uses the same projection as for new employee allowances, joined against the deductions given.
    Dim result As Dictionary(Of String, Decimal) = hiredEmployeeDeductions _
                                                  .Join(deductions, Function(E) E.Value.DeductionCode, Function(D) D.DeductionCode _
                                                                               , Function(E, D) New With {.EmployeeDeduction = E, .Deduction = D}) _
                                                  .Select(Function(J) New With {.Employee = J.EmployeeDeduction.Key _
                                                                              , .Deduction = J.Deduction _
                                                                              , .Multiplier = If(J.Deduction.Recurring AndAlso IncomeTaxSetup.UseIncrementalCalculation _
                                                                                                                  , (12 / MonthlyPayroll.LastDate.Month) _
                                                                                                                  , 1)}) _
                                                  .GroupBy(Function(A) A.Deduction.DeductionCode & "," & A.Deduction.DeductionName) _
                                                  .Select(Function(A) New KeyValuePair(Of String, Decimal)(A.Key _
                                                                                                            , (From B In A Select (B.Employee.GetBasicSalaryAmount * MonthlyPayroll.ExchangeRate.GetValueOrDefault) * B.Multiplier).Sum)) _
                                                                                                            .ToDictionary(Function(S) S.Key, Function(S) S.Value)

    Return result.AsQueryable

  End Function

  ''' <summary>
  ''' Keeps the dependants that are eligible for income tax exemption and whose number is in the
  ''' given list. A list that is Nothing or empty selects every eligible dependant. So {1, 3} keeps
  ''' dependants 1 and 3, while an empty list keeps all of them; ineligible dependants are dropped
  ''' either way.
  ''' </summary>
  Private Function getIncludedDependants(ByVal employeeDependants As IEnumerable(Of EmployeeDependant) _
                                             , ByVal includedDependantNumbers As List(Of Int32)) As IEnumerable(Of EmployeeDependant)
    Return employeeDependants.Where(Function(Dependants) (includedDependantNumbers Is Nothing OrElse includedDependantNumbers.Count = 0 OrElse includedDependantNumbers.Contains(Dependants.DependantNumber)) AndAlso Dependants.EligibleForIncometaxExemption)
  End Function

  ''' <summary>
  ''' Age is days divided by 365.25, a fractional value that allows for leap days, so with MaximumAge
  ''' 18 a dependant drops out on or just after the 18th birthday. Matching either the type code or the relation code is enough. School
  ''' type and maximum age are checked only when set, but Student must equal IsStudent exactly.
  ''' </summary>
  Private Function filterCurrentEmployeeDependants(ByVal employeeDependants As IQueryable(Of EmployeeDependant) _
              , ByVal familyExemption As IncomeTaxFamilyExemption _
              , ByVal payrollMonth As PayrollMonth) As IQueryable(Of EmployeeDependant)
    ' A dependant counts for the payroll month only when it has no InformDate or was informed on
    ' or before the month's last date, and its age is measured at that same last date. With
    ' MaximumAge 18 the limit is 18 × 365.25 = 6574.5 days, so a dependant aged 6574 days gives
    ' 17.999 and is kept, while 6575 days gives 18.001 and is dropped.
    Return employeeDependants _
            .Where(Function(Dependant) (Dependant.InformDate Is Nothing OrElse Dependant.InformDate <= payrollMonth.LastDate) AndAlso
                       Dependant.EligibleForIncometaxExemption) _
            .Select(Function(Dependant) New With {
                                             Key .Dependant = Dependant,
                                              Key .Age = DateDiff(DateInterval.Day, Dependant.BirthDate, payrollMonth.LastDate) / 365.25}) _
            .Where(Function(Dependant) (Dependant.Dependant.DependantTypeCode = familyExemption.DependantTypeCode OrElse
                            Dependant.Dependant.DependantType.DependantRelationCode = familyExemption.DependantRelationCode) AndAlso
                            (familyExemption.SchoolTypeCode Is Nothing OrElse (Dependant.Dependant.SchoolTypeCode = familyExemption.SchoolTypeCode)) AndAlso
                            (Dependant.Dependant.Student = familyExemption.IsStudent) AndAlso
                            If(familyExemption.MaximumAge IsNot Nothing, Dependant.Age <= familyExemption.MaximumAge, True)) _
            .Select(Function(Dependant) Dependant.Dependant)

  End Function

  ''' <summary>
  ''' In-memory counterpart of filterCurrentEmployeeDependants, with the same inform date,
  ''' eligibility, type or relation, school type and student checks. Only the age rule differs: a
  ''' dependant older than MaximumAge is still kept when the exemption is not for students and the
  ''' dependant is marked Unemployed.
  ''' </summary>
  Private Function getTermincatedEmployeeDependants(ByVal employeeDependants As IEnumerable(Of EmployeeDependant) _
            , ByVal familyExemption As IncomeTaxFamilyExemption _
            , ByVal payrollMonth As PayrollMonth) As IEnumerable(Of EmployeeDependant)
    ' For example, with MaximumAge 18 a non-student dependant aged 20 is kept if Unemployed and
    ' dropped otherwise, while one aged 16 is kept either way. Under a student exemption, any
    ' dependant over the limit is dropped because IsStudent is then True. With no MaximumAge, age
    ' is not checked at all.
    Return employeeDependants _
                .Where(Function(Dependant) Dependant.EligibleForIncometaxExemption AndAlso
                           (Dependant.InformDate Is Nothing OrElse Dependant.InformDate <= payrollMonth.LastDate)) _
                .Select(Function(Dependant) New With {
                                                 Key .Dependant = Dependant,
                                                  Key .Age = DateDiff(DateInterval.Day, Dependant.BirthDate, payrollMonth.LastDate) / 365.25}) _
                .Where(Function(Dependant) (Dependant.Dependant.DependantTypeCode = familyExemption.DependantTypeCode OrElse
                                Dependant.Dependant.DependantType.DependantRelationCode = familyExemption.DependantRelationCode) AndAlso
                                (familyExemption.SchoolTypeCode Is Nothing OrElse (Dependant.Dependant.SchoolTypeCode = familyExemption.SchoolTypeCode)) AndAlso
                                (familyExemption.IsStudent = Dependant.Dependant.Student) AndAlso
                                If(familyExemption.MaximumAge IsNot Nothing AndAlso Not Dependant.Age <= familyExemption.MaximumAge, (Not familyExemption.IsStudent AndAlso Dependant.Dependant.Unemployed), True)) _
                .Select(Function(Dependant) Dependant.Dependant)

  End Function

  ''' <summary>
  ''' Selects, from summed allowance totals, those whose allowance is both taxable and
  ''' FixedIncomeTax, keeping each original key and amount. When the setup uses bonus salary and
  ''' deducts its income tax on a monthly basis, the payroll's bonus allowance code is left out;
  ''' otherwise the bonus is treated like any other allowance.
  ''' </summary>
  Private Function getIncomeTaxAllowances(ByVal sumOfAllowances As IQueryable(Of KeyValuePair(Of String, Decimal)) _
                                        , ByVal actualAllowances As IQueryable(Of KeyValuePair(Of String, Decimal)) _
                                        , ByVal allowances As IQueryable(Of Allowance) _
                                        , ByVal MonthlyPayroll As MonthlyPayroll _
                                        , incomeTaxSetup As IncomeTaxSetup) As IQueryable(Of KeyValuePair(Of String, Decimal))
    ' The allowance code is recovered as the text before the first comma of each "code,name" key,
    ' so every key must contain a comma; with none, IndexOf returns -1 and Substring throws. A key
    ' whose code matches no Allowance is dropped by the join.
    Dim result As Dictionary(Of String, Decimal) = sumOfAllowances _
                                                .Join(allowances, Function(S) S.Key.Substring(0, S.Key.IndexOf(",")), Function(A) A.AllowanceCode _
                                                           , Function(SAL, A) New With {.SAL = SAL, .A = A}) _
                                                .Where(Function(SA) SA.A.Taxable AndAlso SA.A.FixedIncomeTax AndAlso Not If(incomeTaxSetup.UseBonuSalary AndAlso incomeTaxSetup.DeductBonusSalaryIncomeTaxonMonthlyBasis, SA.A.AllowanceCode = MonthlyPayroll.BonuseAllowanceCode, False)) _
                                                 .ToDictionary(Function(SA) SA.SAL.Key, Function(SA) SA.SAL.Value)
    Return result.AsQueryable
  End Function

  ''' <summary>
  ''' Companion to getIncomeTaxAllowances over the same kind of totals: it keeps taxable allowances
  ''' without FixedIncomeTax. Together the two split taxable totals by that flag. Non-taxable totals
  ''' appear in neither, and the bonus exclusion exists only in the fixed list.
  ''' </summary>
  Private Function getIncomeTaxAllowancesExempted(ByVal sumOfAllowances As IQueryable(Of KeyValuePair(Of String, Decimal)) _
                                        , ByVal allowances As IQueryable(Of Allowance) _
                                        , ByVal monthlyPayroll As MonthlyPayroll _
                                        , ByVal incomeTaxSetup As IncomeTaxSetup) As IQueryable(Of KeyValuePair(Of String, Decimal))
    ' The key is cut at its first comma in the same way as in getIncomeTaxAllowances, so the same
    ' rule on comma-containing keys holds here.
    Dim result As Dictionary(Of String, Decimal) = sumOfAllowances _
                                                .Join(allowances, Function(S) S.Key.Substring(0, S.Key.IndexOf(",")), Function(A) A.AllowanceCode _
                                                           , Function(SAL, A) New With {.SAL = SAL, .A = A}) _
                                                .Where(Function(SA) SA.A.Taxable AndAlso Not SA.A.FixedIncomeTax) _
                                                 .ToDictionary(Function(SA) SA.SAL.Key, Function(SA) SA.SAL.Value)
    Return result.AsQueryable
  End Function

#End Region

  ''' <summary>
  ''' Returns the current allowances that belong to the same basic salary replacement group as the
  ''' given allowance. Each is keyed by allowance code alone and valued at TotalAmount (0 when
  ''' Nothing), with no exchange rate or multiplier applied. Because ToDictionary rejects duplicate
  ''' keys, each allowance code may appear on only one joined row.
  ''' </summary>
  Private Function getBasicSalaryFutureAllowances(ByVal basicSalaryAllowance As Allowance,
                                                        ByVal currentAllowances As IQueryable(Of MonthlyPayrollAllowance),
                                                        ByVal allowances As IQueryable(Of Allowance)) As IQueryable(Of KeyValuePair(Of String, Decimal))

    ' The group number is turned into text so it can be compared with allowance codes. Group 3
    ' becomes "3", the same form getNewRecurringAllowances uses for its replacement keys.
    Dim basicSalaryReplacementAllowance = CType(basicSalaryAllowance.BasicSalaryReplacementAllowance, Int32).ToString
    ' Rows are kept when their allowance is in the same replacement group, except a row whose own
    ' code equals the group number as text. For example, for group 3, rows coded "A1" and "A2" in
    ' group 3 are returned, while a row coded "3" is not.
    Dim result As Dictionary(Of String, Decimal) = currentAllowances _
                                               .Join(allowances, Function(MonthlyPayrollAllowance) MonthlyPayrollAllowance.AllowanceCode, Function(X) X.AllowanceCode, Function(MonthlyPayrollAllowance, Allowance) New With {.MonthlyPayrollAllowance = MonthlyPayrollAllowance, .Allowance = Allowance}) _
                                               .Where(Function(C) C.Allowance.BasicSalaryReplacementAllowance = basicSalaryAllowance.BasicSalaryReplacementAllowance _
                                                        AndAlso C.MonthlyPayrollAllowance.AllowanceCode <> basicSalaryReplacementAllowance) _
                                               .Select(Function(C) New KeyValuePair(Of String, Decimal)(C.MonthlyPayrollAllowance.AllowanceCode, C.MonthlyPayrollAllowance.TotalAmount.GetValueOrDefault)) _
                                               .ToDictionary(Function(F) F.Key, Function(F) F.Value)
    Return result.AsQueryable
  End Function

  ''' <summary>
  ''' Returns the current allowance rows whose code is that of the given basic salary allowance,
  ''' valued at TotalAmount (0 when Nothing) without exchange rate or multiplier. All keys equal
  ''' that one code, so a second matching row would make ToDictionary throw, and with no matching
  ''' row the result is empty.
  ''' </summary>
  Private Function getFutureBasicSalaryReplacementAllowance(ByVal basicSalaryAllowance As Allowance,
                                               ByVal currentAllowances As IQueryable(Of MonthlyPayrollAllowance),
                                               ByVal allowances As IQueryable(Of Allowance)) As IQueryable(Of KeyValuePair(Of String, Decimal))

    Dim result As Dictionary(Of String, Decimal) = currentAllowances _
                                               .Join(allowances, Function(MonthlyPayrollAllowance) MonthlyPayrollAllowance.AllowanceCode, Function(X) X.AllowanceCode, Function(MonthlyPayrollAllowance, Allowance) New With {.MonthlyPayrollAllowance = MonthlyPayrollAllowance, .Allowance = Allowance}) _
                                               .Where(Function(C) C.Allowance.AllowanceCode = basicSalaryAllowance.AllowanceCode) _
                                               .Select(Function(C) New KeyValuePair(Of String, Decimal)(C.MonthlyPayrollAllowance.AllowanceCode, C.MonthlyPayrollAllowance.TotalAmount.GetValueOrDefault)) _
                                               .ToDictionary(Function(F) F.Key, Function(F) F.Value)
    Return result.AsQueryable
  End Function


#End Region

#Region "Generate Deductions"

  ''' <summary>
  ''' For example, with lastDate in month 3, a deduction starting in month 4 of the same year is not
  ''' yet due. One starting in month 3 or earlier that year is due, as is one starting in any
  ''' earlier year, provided it has no EndDate. Days and times are ignored, so a start late in
  ''' lastDate's month still counts.
  ''' </summary>
  Private Function getEmployeesDeductionToGenarate(ByVal details As IQueryable(Of EmployeeDeduction) _
                                                    , ByVal lastDate As DateTime) As IQueryable(Of EmployeeDeduction)
    ' The start year and month are compared with those of lastDate, the year first. Only
    ' deductions with no EndDate are kept.
    Return details.Where(Function(EA) (EA.StartDate.Year < lastDate.Year OrElse (EA.StartDate.Year = lastDate.Year AndAlso EA.StartDate.Month <= lastDate.Month)) AndAlso EA.EndDate Is Nothing)
  End Function

  ''' <summary>
  ''' Builds projected yearly amounts from each hired employee's basic salary for recurring
  ''' allowances and deductions. Replacement allowances and replacement deductions are summed per
  ''' replacement number, while other recurring allowances and deductions stay as one entry each
  ''' under "code,name". Each amount is basic salary times getExchangeRate of the payroll rate, then
  ''' times 12 when the item is ActiveRecurring and this is not the first calculation, otherwise
  ''' times 12 divided by the payroll month.
  ''' </summary>
  Private Function getNewRecurringAllowances(ByVal hiredEmployeeAllowances As IQueryable(Of KeyValuePair(Of Employee, Allowance)) _
                                             , ByVal hiredEmployeeDeductions As IQueryable(Of KeyValuePair(Of Employee, Deduction)) _
                                             , ByVal calculateFirstTime As Boolean _
                                             , ByVal monthlyPayroll As MonthlyPayroll) As IQueryable(Of KeyValuePair(Of String, Decimal))
    'Monthly Payroll Recurring Allowances
    Dim recurringSalaryReplacementAllowances = hiredEmployeeAllowances.Where(Function(A) A.Value.BasicSalaryReplacement _
                                              AndAlso A.Value.Recurring) _
                                                .Select(Function(E) New KeyValuePair(Of Int32, Decimal) _
                                                                        (E.Value.BasicSalaryReplacementAllowance _
                                                                           , E.Key.GetBasicSalaryAmount * getExchangeRate(monthlyPayroll.ExchangeRate) * If(E.Value.ActiveRecurring AndAlso Not calculateFirstTime, 12, (12 / monthlyPayroll.LastDate.Month)))) _
                                                .GroupBy(Function(E) E.Key) _
                                                .ToDictionary(Function(G) G.Key, Function(G) G.Sum(Function(K) K.Value)).ToList

    ' For example, where getExchangeRate returns 1, a basic salary of 1000 in a payroll ending in
    ' month 4 gives 1000 × 12 / 4 = 3000 on a first calculation, and 12000 afterwards for an
    ' ActiveRecurring allowance. These entries are not grouped, so two employees with the same
    ' allowance give two pairs with the same key. ToList lets the replacement totals be added to
    ' this list below.
    Dim recurringAllowances = hiredEmployeeAllowances.Where(Function(A) Not A.Value.BasicSalaryReplacement AndAlso A.Value.Recurring) _
                                                                            .Select(Function(E) New KeyValuePair(Of String, Decimal) _
                                                                                                    (E.Value.AllowanceCode & "," & E.Value.AllowanceName _
                                                                                                       , E.Key.GetBasicSalaryAmount * getExchangeRate(monthlyPayroll.ExchangeRate) * If(E.Value.ActiveRecurring AndAlso Not calculateFirstTime AndAlso E.Value.Recurring, 12, (12 / monthlyPayroll.LastDate.Month)))).ToList

    ' Replacement deductions are grouped by the allowance replacement number they carry, the same
    ' numbering used for the replacement allowances above.
    Dim recurringSalaryReplacementDeductions = hiredEmployeeDeductions.Where(Function(A) A.Value.BasicSalaryReplacement _
                                                                                AndAlso A.Value.Recurring) _
                                             .Select(Function(E) New KeyValuePair(Of Int32, Decimal) _
                                             (E.Value.BasicSalaryReplacementAllowance _
                                                , E.Key.GetBasicSalaryAmount * getExchangeRate(monthlyPayroll.ExchangeRate) * If(E.Value.ActiveRecurring AndAlso Not calculateFirstTime, 12, (12 / monthlyPayroll.LastDate.Month)))) _
                                             .GroupBy(Function(E) E.Key) _
                                             .ToDictionary(Function(G) G.Key, Function(G) G.Sum(Function(K) K.Value)).ToList

    'Monthly Payroll Recurring Deductions
    Dim recurringDeductions = hiredEmployeeDeductions.Where(Function(A) Not A.Value.BasicSalaryReplacement AndAlso A.Value.Recurring) _
                                                                            .Select(Function(E) New KeyValuePair(Of String, Decimal) _
                                                                                                                  (E.Value.DeductionCode & "," & E.Value.DeductionName _
                                                                                                                    , E.Key.GetBasicSalaryAmount * getExchangeRate(monthlyPayroll.ExchangeRate) * If(E.Value.ActiveRecurring AndAlso Not calculateFirstTime, 12, (12 / monthlyPayroll.LastDate.Month)))).ToList


    ' Each allowance replacement total is added to the allowance list, keyed by the replacement
    ' number as text.
    For Each A In recurringSalaryReplacementAllowances
      recurringAllowances.Add(New KeyValuePair(Of String, Decimal)(A.Key.ToString, A.Value))
    Next
    ' For example, deduction replacements for number 3 totalling 300 give one entry, 3 = 300.
    Dim allRecurringSalaryReplacement = recurringSalaryReplacementDeductions.AsQueryable.GroupBy(Function(E) E.Key) _
                                             .ToDictionary(Function(G) G.Key, Function(G) G.Sum(Function(K) K.Value))

    ' Each deduction replacement total is added to the deduction list.
    ' Its key is only the number as text, with no name and no comma, so a number can appear once
    ' from each list in the result.
    For Each a In allRecurringSalaryReplacement
      recurringDeductions.Add(New KeyValuePair(Of String, Decimal)(a.Key.ToString, a.Value))
    Next
    ' Allowance entries come first, then deduction entries. The result is a plain sequence rather
    ' than a dictionary, so repeated keys from different employees or from both lists are all
    ' kept, and empty inputs give an empty result.
    Return recurringAllowances.Concat(recurringDeductions).AsQueryable
  End Function

#End Region

End Class
End Namespace
