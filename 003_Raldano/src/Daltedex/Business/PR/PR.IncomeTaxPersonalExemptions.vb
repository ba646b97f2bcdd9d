' Works out the income tax exemption amounts that a payroll run grants an employee, inside the
' partial PR business manager. Personal, student and special exemptions are each turned into a
' monthly figure by GetActualExemptionAmountByPaidDays, which receives the payroll month, the
' monthly payroll, both setups and the deduction days. Each of those, like the family exemptions,
' comes back as a dictionary keyed by a code string. Personal and student rules are looked up by
' the employee's cluster and property codes, and the matching rule with the lowest RuleNumber
' wins. Family exemptions multiply a per-dependant amount by a capped dependant count for each
' rule. Allowance dependant amounts are summed into one total in which each dependant is counted
' only by the first rule that matches it.
Imports Raldano.Daltedex.Base
Imports Raldano.Daltedex.Entities
Imports Raldano.Daltedex.Interfaces.PR
Imports System.Linq.Expressions
Imports Raldano.Daltedex.Interfaces.ST
Imports Raldano.Daltedex.Interfaces.TK
Imports Raldano.Daltedex.Interfaces.HR
Imports System.Data.Entity
Imports Raldano.Daltedex.Entities.Extensions
Namespace Daltedex.Business.PR
    Partial Public Class PR
        Inherits BusinessManagerBase


#Region "Calculate Payroll"

#Region "Helper Functions"


#Region "Exemptions"

#Region "Common Functions"

        '''<summary>
        ''' Get Employee Personal exemptions
        ''' </summary>
        Private Function GetEmployeePersonalExemptions(ByVal Employee As Employee,
                                                       ByVal PayrollMonth As PayrollMonth,
                                                       ByVal EmployeeMonthlyPayroll As MonthlyPayroll,
                                                       ByVal IncomeTaxSetup As IncomeTaxSetup,
                                                       ByVal MainSetup As MainSetup,
                                                       ByVal DeductionDays As Decimal) As Dictionary(Of String, Decimal)

            Dim SelectedExemption As IncomeTaxPersonalExemption
            Dim ActualExemptionAmount As Decimal

            ' The result holds at most one entry, and an empty dictionary means no personal
            ' exemption applies for this month.
            Dim PersonalExemptions = New Dictionary(Of String, Decimal)
            ' Besides the marital test, a rule must have a gender that is empty, equal to the
            ' employee's or code "3", and a nonzero amount. Of all matches the lowest RuleNumber
            ' is taken, so when two rules both fit, the smaller number decides.
            Dim Exemptions = GetIncomeTaxPersonalExemptions(Employee.ClusterCode, Employee.PropertyCode)


            ' Apply Personal Exemption Null , empty or equal to selected marital state
            SelectedExemption = Exemptions.Where(Function(Exemption) (String.IsNullOrEmpty(Exemption.MaritalStateCode) Or
                                                                     Exemption.MaritalStateCode = Employee.MaritalStateCode Or
                                                                                              Exemption.MaritalStateCode = "1") _
                                                                    And (String.IsNullOrEmpty(Exemption.GenderCode) Or
                                                                         Exemption.GenderCode = Employee.GenderCode Or Exemption.GenderCode = "3") _
                                                                    And Exemption.ExemptionAmount <> 0).
                                                                    OrderBy(Function(Exemption) Exemption.RuleNumber).FirstOrDefault

            ' When no rule matches, the dictionary stays empty.
            If SelectedExemption IsNot Nothing Then

                ' Get Actual Exemption Amount
                ActualExemptionAmount = GetActualExemptionAmountByPaidDays(PayrollMonth,
                                                                           EmployeeMonthlyPayroll,
                                                                           MainSetup,
                                                                           IncomeTaxSetup,
                                                                           SelectedExemption.ExemptionAmount,
                                                                           DeductionDays)

                ' A prorated amount of zero is not recorded, so callers get the same empty result
                ' as when no rule matched.
                If ActualExemptionAmount = 0 Then
                    Return PersonalExemptions
                End If

                ' The integer 1 is implicitly converted to the string key "1". This is the only
                ' key here that carries no rule number.
                PersonalExemptions.Add(1, ActualExemptionAmount)

            End If

            Return PersonalExemptions

        End Function


        '''<summary>
        ''' Get Employee Student exemptions
        ''' </summary>
        Private Function GetEmployeeStudentExemptions(ByVal Employee As Employee,
                                                      ByVal PayrollMonth As PayrollMonth,
                                                      ByVal EmployeeMonthlyPayroll As MonthlyPayroll,
                                                      ByVal IncomeTaxSetup As IncomeTaxSetup,
                                                      ByVal MainSetup As MainSetup,
                                                      ByVal DeductionDays As Decimal) As Dictionary(Of String, Decimal)

            ' Fractional age in years, compared against MaximumAge below without rounding.
            Dim EmployeeAge As Double

            Dim SelectedExemption As IncomeTaxFamilyExemption
            Dim ActualExemptionAmount As Decimal


            Dim StudentExemptions = New Dictionary(Of String, Decimal)

            ' Whole days between the birth date and the month's last date are divided by 365. For
            ' example, 7305 days gives about 20.01, so an employee born exactly twenty years
            ' before month end fails a MaximumAge of 20, while dependants, divided by 365.25,
            ' would pass.
            EmployeeAge = DateDiff(DateInterval.Day, Employee.BirthDate, PayrollMonth.LastDate) / 365

            ' Student rules come from the family exemption list and are told apart by the blank
            ' allowance, dependant type, school type and relation codes required below.
            Dim Exemptions = GetIncomeTaxFamilyExemptions(Employee.ClusterCode, Employee.PropertyCode)

            ' A rule applies only when its IsStudent flag equals the employee's Student flag and,
            ' if MaximumAge is set, the age is within it. The lowest RuleNumber wins.
            SelectedExemption = Exemptions.Where(Function(Exemption) _
                                                                   Exemption.AllowanceCode = Nothing And _
                                                                   Exemption.IsStudent = Employee.Student And _
                                                                   Exemption.DependantTypeCode = Nothing And _
                                                                   Exemption.SchoolTypeCode = Nothing And _
                                                                   Exemption.DependantRelationCode = Nothing And _
                                                                   (Exemption.MaximumAge Is Nothing Or EmployeeAge <= Exemption.MaximumAge)).
                                                                   OrderBy(Function(Exemption) Exemption.RuleNumber).FirstOrDefault

            If SelectedExemption IsNot Nothing Then


                ' Get Actual Exemption Amount
                ActualExemptionAmount = GetActualExemptionAmountByPaidDays(PayrollMonth,
                                                                           EmployeeMonthlyPayroll,
                                                                           MainSetup,
                                                                           IncomeTaxSetup,
                                                                           SelectedExemption.ExemptionAmount,
                                                                           DeductionDays)

                ' Zero after proration means no entry is added.
                If ActualExemptionAmount = 0 Then
                    Return StudentExemptions
                End If


                ' The key is the rule number followed by ",1", for example rule 4 gives "4,1".
                ' Family entries end in ",2", so keys from the two methods differ for the same
                ' rule number.
                StudentExemptions.Add(SelectedExemption.RuleNumber & "," & 1, ActualExemptionAmount)

            End If

            Return StudentExemptions

        End Function

        '''<summary>
        ''' Get Employee Special exemptions
        ''' </summary>
        Private Function GetEmployeeSpecialExemptions(ByVal Employee As Employee,
                                                      ByVal PayrollMonth As PayrollMonth,
                                                      ByVal EmployeeMonthlyPayroll As MonthlyPayroll,
                                                      ByVal IncomeTaxSetup As IncomeTaxSetup,
                                                      ByVal MainSetup As MainSetup,
                                                      ByVal DeductionDays As Decimal) As Dictionary(Of String, Decimal)

            Dim ExemptionAmount As Decimal
            Dim ActualExemptionAmount As Decimal

            ' Add Special Rule Exemptions
            Dim SpecialExemptions = New Dictionary(Of String, Decimal)

            ' Every special exemption assigned to the employee is processed, not just the first.
            ' The employee's own amount is capped at the rule's MaximumExemptionAmount when one is
            ' set: 500 against a maximum of 300 yields 300, while 200 stays 200.
            For Each SpeicalEmployeeExemption In Employee.EmployeeIncomeTaxSpecialExemptions.ToList
                ' Get Exemption Amount
                ExemptionAmount = If(Not SpeicalEmployeeExemption.IncomeTaxSpecialExemption.MaximumExemptionAmount.HasValue OrElse
                                     SpeicalEmployeeExemption.ExemptionAmount <=
                                     SpeicalEmployeeExemption.IncomeTaxSpecialExemption.MaximumExemptionAmount,
                                     SpeicalEmployeeExemption.ExemptionAmount,
                                     SpeicalEmployeeExemption.IncomeTaxSpecialExemption.MaximumExemptionAmount.Value)
                ' Get Actual Exemption Amount
                ActualExemptionAmount = GetActualExemptionAmountByPaidDays(PayrollMonth,
                                                                           EmployeeMonthlyPayroll,
                                                                           MainSetup,
                                                                           IncomeTaxSetup,
                                                                           ExemptionAmount,
                                                                           DeductionDays)

                ' Zero amounts after proration are skipped, so they add no key.
                If ActualExemptionAmount = 0 Then
                    Continue For
                End If

                ' The key joins the rule's ExemptionID and ExemptionName with a comma. Two
                ' assignments of the same special exemption produce the same key, and
                ' Dictionary.Add then throws ArgumentException.
                SpecialExemptions.Add(SpeicalEmployeeExemption.IncomeTaxSpecialExemption.ExemptionID &
                    "," & SpeicalEmployeeExemption.IncomeTaxSpecialExemption.ExemptionName, ActualExemptionAmount)

            Next
            Return SpecialExemptions

        End Function

        ''' <summary>
        ''' Totals the exemption for the dependants listed in DependantNumbers who also carry a
        ''' salary allowance with the given AllowanceCode, using the ordered rules for that
        ''' allowance. Unlike the dictionary methods, it returns one amount and does no proration by
        ''' paid days.
        ''' </summary>
        Private Function GetAllowanceDependantsExemptionAmount(ByVal Employee As Employee,
                                                               ByVal PayrollMonth As PayrollMonth,
                                                               ByVal IncomeTaxSetup As IncomeTaxSetup,
                                                               ByVal AllowanceCode As String,
                                                               ByVal DependantNumbers As List(Of Integer)) As Decimal

            ' A fresh list is built with ToList because GetDependantsExemptionAmount removes
            ' dependants from it as rules consume them, which leaves Employee.EmployeeDependants
            ' itself unchanged.
            Dim SelectedAllowanceDependants As List(Of EmployeeDependant)  ' Selected Dependants
            Dim DependantsFamilyExemptions As List(Of IncomeTaxFamilyExemption)

            ' Get Allowance Dependants
            SelectedAllowanceDependants = Employee.EmployeeDependants.
                Where(Function(Dependant) DependantNumbers.Contains(Dependant.DependantNumber) And
                                           Dependant.EmployeeDependantSalaryAllowances.Where(Function(SalaryAllowance) _
                                                                                                  SalaryAllowance.AllowanceCode = AllowanceCode).Any).ToList

            ' Get Exemption For Dependants
            DependantsFamilyExemptions = GetOrderedIncomeTaxDependantsExemptions(Employee, AllowanceCode).ToList

            ' Get Amount Exemption Applied Based On Last
            Return GetDependantsExemptionAmount(PayrollMonth, SelectedAllowanceDependants, DependantsFamilyExemptions, IncomeTaxSetup)

        End Function

        ''' <summary>
        ''' Walks the rules in the given order and counts each dependant under the first rule that
        ''' matches it. Matched dependants are removed from EmployeeDependants, so the caller's list
        ''' is changed and later rules see only the rest. The per-dependant amount is
        ''' ExemptionAmount for rules without an AllowanceCode and MaximumExemptionAmount otherwise,
        ''' passed through GetActualExemptionAmount.
        ''' </summary>
        Private Function GetDependantsExemptionAmount(ByVal PayrollMonth As PayrollMonth,
                                                      ByVal EmployeeDependants As List(Of EmployeeDependant),
                                                      ByVal DependantsExemptions As List(Of IncomeTaxFamilyExemption),
                                                      ByVal IncomeTaxSetup As IncomeTaxSetup) As Decimal


            Dim DependantCount As Integer
            Dim ActualExemptionAmount As Decimal
            ' Starts at zero and accumulates across all rules, so the result is zero when no rule
            ' matches.
            Dim ExemptionAmount As Decimal


            For Each Exemption As IncomeTaxFamilyExemption In DependantsExemptions


                ' A rule with no school type or no MaximumAge places no limit on that field. A
                ' student rule requires the dependant to be a student, while a non-student rule
                ' accepts both.
                Dim ExemptedDependantsCount =
                    (From Dependant In EmployeeDependants
                    Let BirthDateAge = DateDiff(DateInterval.Day, Dependant.BirthDate, PayrollMonth.LastDate) / 365.25
                    Where Exemption.SchoolTypeCode Is Nothing OrElse Dependant.SchoolTypeCode = Exemption.SchoolTypeCode
                    Where Not Exemption.IsStudent OrElse Dependant.Student
                    Where Not Exemption.MaximumAge IsNot Nothing OrElse BirthDateAge <= Exemption.MaximumAge
                    Select Dependant).ToList

                ' The count is capped at MaximumCount when one is set. For example, three matching
                ' dependants under a rule with MaximumCount 2 and a per-dependant amount of 100
                ' add 200.
                If ExemptedDependantsCount.Count > 0 Then

                    'Determine Dependants Count Based on Max Count determined
                    DependantCount = If(Exemption.MaximumCount Is Nothing OrElse ExemptedDependantsCount.Count <=
                                        Exemption.MaximumCount, ExemptedDependantsCount.Count, Exemption.MaximumCount)

                    ' Determine Individual Dependant Exemption Amount
                    ActualExemptionAmount = GetActualExemptionAmount(If(Exemption.AllowanceCode Is Nothing,
                                                                        Exemption.ExemptionAmount,
                                                                        Exemption.MaximumExemptionAmount),
                                                                     IncomeTaxSetup)

                    ExemptionAmount = ExemptionAmount + ActualExemptionAmount * DependantCount


                    ' Every matched dependant is removed, including any beyond MaximumCount, so in
                    ' the example above the third dependant is not offered to later rules either.
                    ' The query result is a separate list, which allows removing from
                    ' EmployeeDependants while looping over it.
                    For Each ExemptedDependant As EmployeeDependant In ExemptedDependantsCount
                        EmployeeDependants.Remove(ExemptedDependant)
                    Next

                End If

            Next

            ' The sum over all rules that matched at least one dependant.
            Return ExemptionAmount

        End Function

        '''<summary>
        ''' Family Exemptions includes : Wife , Husbands , Father, Mother and Dependants
        ''' </summary>
        Private Function GetEmployeeFamilyExemptions(ByVal Employee As Employee,
                                                     ByVal PayrollMonth As PayrollMonth,
                                                     ByVal EmployeemonthlyPayroll As MonthlyPayroll,
                                                     ByVal IncomeTaxSetup As IncomeTaxSetup,
                                                     ByVal MainSetup As MainSetup,
                                                     ByVal DeductionDays As Decimal) As Dictionary(Of String, Decimal)

            Dim DependantExemption As IncomeTaxFamilyExemption
            Dim DependantCount As Integer
            Dim ExemptionAmount As Decimal
            Dim ActualExemptionAmount As Decimal


            Dim FamilyExemptions = New Dictionary(Of String, Decimal)
            ' The same ordered-rule lookup used for allowance dependants is called here, with
            ' Nothing as the allowance code.
            Dim DependantExemptions = GetOrderedIncomeTaxDependantsExemptions(Employee, Nothing)
            ' Each rule is evaluated on its own. Dependants are not removed after matching, so one
            ' dependant can count under several rules, unlike in GetDependantsExemptionAmount.
            For Each DependantExemption In DependantExemptions

                Dim ExemptedDependantsCount = GetEmployeeDependantsIncludedInTaxExemption(Employee, PayrollMonth, DependantExemption)
                ' A rule that matches nobody adds no entry. Otherwise the count is capped by
                ' MaximumCount, as in GetDependantsExemptionAmount.
                If ExemptedDependantsCount.Count > 0 Then

                    'Determine Dependants Count Based on Max Count determined
                    DependantCount = If(DependantExemption.MaximumCount Is Nothing OrElse ExemptedDependantsCount.Count <=
                                        DependantExemption.MaximumCount, ExemptedDependantsCount.Count, DependantExemption.MaximumCount)

                    ' Determine Individual Dependant Exemption Amount
                    ActualExemptionAmount = GetExemptionAmountPerDependant(Employee, PayrollMonth, EmployeemonthlyPayroll,
                                                                           DependantExemption, IncomeTaxSetup,
                                                                           MainSetup, DeductionDays)

                    ' The amount is overwritten for each rule, not summed, because each rule gets
                    ' its own entry. For example, 2 dependants at 150 store 300.
                    ExemptionAmount = ActualExemptionAmount * DependantCount
                    ' The key is the rule number followed by ",2". Unlike the other methods, no
                    ' zero check is made here, so a zero amount is still added.
                    FamilyExemptions.Add(DependantExemption.RuleNumber & "," & 2, ExemptionAmount)

                End If

            Next

            ' Holds one entry per rule that matched at least one dependant.
            Return FamilyExemptions

        End Function


#End Region

#End Region



#End Region


#End Region

    End Class
End Namespace
