' Matches each monthly payroll against voucher mapping rules and builds the account assignments
' used for its voucher lines. For every payroll the rules are first narrowed to those whose unit,
' occupation, grade, employee type and employee criteria all fit that employee, with units also
' matched through the employee's parent admin units. The mapping mode then sets the granularity:
' one entry per payroll, or one entry per allowance, deduction or vacation row of the employee,
' each matched on its own code against the narrowed rules. An item with no matching rule still
' yields an entry carrying only the payroll and item code, so every examined item appears in the
' returned list, in payroll order.
Imports Raldano.Bayan.Entities
Imports Raldano.Bayan.Entities.Extensions
Imports Raldano.Bayan.Entities.Extensions.Constants
Imports Raldano.Bayan.Entities.Extensions.SystemViews
Imports Raldano.Bayan.Interfaces
Imports Raldano.Bayan.Interfaces.PR
Imports Raldano.Bayan.Interfaces.ST

Namespace Bayan.Business.PR
Partial Public Class PR
    Inherits Base.BusinessManagerBase
    Implements IPR

    ''' <summary>
    ''' The collection queryables serve as lookups for rules that name a collection ID instead of a
    ''' single code. The allowance, deduction and vacation queryables are filtered by employee
    ''' number inside the loop, and IsAccrualVacation only changes how the VacationType mode picks
    ''' its debit rule.
    ''' </summary>
    Private Function GetBOEmployeesRule(MonthlyPayrolls As List(Of MonthlyPayroll), Rules As IQueryable(Of BOMappingRule), UnitCollections As IQueryable(Of SystemCollection), OccupationCollections As IQueryable(Of SystemCollection), GradeCollections As IQueryable(Of SystemCollection), EmployeeTypeCollections As IQueryable(Of SystemCollection), EmployeeCollections As IQueryable(Of SystemCollection), AllowanceCollections As IQueryable(Of SystemCollection), VacationTypeCollections As IQueryable(Of SystemCollection), DeductionCollections As IQueryable(Of SystemCollection), MonthlyPayrollDeductions As IQueryable(Of MonthlyPayrollDeduction), MonthlyPayrollAllowances As IQueryable(Of MonthlyPayrollAllowance), MonthlyPayrollVacations As IQueryable(Of MonthlyPayrollVacation), MappingMode As Constants.BOVoucherMappingModes, Optional ByVal IsAccrualVacation As Boolean = False) As List(Of BOVoucherEmployeeMappingRule)
        ' Accumulates entries across all payrolls and modes; it is the only result and is returned
        ' unchanged at the end.
        Dim EmployeeMonthlyPayrollsRules As New List(Of BOVoucherEmployeeMappingRule)
        Dim EmployeeMappingRule As BOVoucherEmployeeMappingRule
        ' Each payroll is matched on its own, so rule selection for one employee never depends on
        ' another's.
        For Each MonthlyPayroll In MonthlyPayrolls
            ' Parent units of the payroll's admin unit, as returned by GetParentAdminUnits. A rule
            ' or unit collection naming any of them also applies. For example, if the payroll is
            ' in unit 12 and the parents returned are 3 and 1, a rule with UnitID 3 matches, and
            ' so does a unit collection listing 1.
            Dim Units As IQueryable(Of Integer) = GetST().GetParentAdminUnits(MonthlyPayroll.AdminUnit).[Select](Function(U) U.UnitID)
            ' Each dimension passes in one of three ways: the rule leaves both its code and its
            ' collection ID empty, its code equals the payroll's, or the collection with that ID
            ' lists the payroll's value. A rule is kept only if all five dimensions pass. Because
            ' AndAlso binds tighter than OrElse, a rule with both a code and a collection passes
            ' when either one matches. The query is deferred, so each FirstOrDefault below runs it
            ' again.
            Dim EmployeeRule = Rules.Where(Function(R) (Not R.UnitID.HasValue AndAlso Not R.UnitCollectionID.HasValue _
                    OrElse R.UnitID.HasValue AndAlso (R.UnitID = MonthlyPayroll.UnitID OrElse Units.Any(Function(x) x = R.UnitID)) _
                    OrElse R.UnitCollectionID.HasValue AndAlso UnitCollections.Where(Function(x) x.CollectionID = R.UnitCollectionID).FirstOrDefault().SystemCollectionAdminUnits.Any(Function(x) x.UnitID = MonthlyPayroll.UnitID OrElse Units.Any(Function(y) y = x.UnitID))) _
                AndAlso (String.IsNullOrEmpty(R.OccupationCode) AndAlso Not R.OccupationCollectionID.HasValue _
                    OrElse Not String.IsNullOrEmpty(R.OccupationCode) AndAlso R.OccupationCode = MonthlyPayroll.OccupationCode _
                    OrElse R.OccupationCollectionID.HasValue AndAlso OccupationCollections.Where(Function(x) x.CollectionID = R.OccupationCollectionID).FirstOrDefault().SystemCollectionOccupations.Any(Function(x) x.OccupationCode = MonthlyPayroll.OccupationCode)) _
                AndAlso (String.IsNullOrEmpty(R.GradeCode) AndAlso Not R.GradeCollectionID.HasValue _
                    OrElse Not String.IsNullOrEmpty(R.GradeCode) AndAlso R.GradeCode = MonthlyPayroll.GradeCode _
                    OrElse R.GradeCollectionID.HasValue AndAlso GradeCollections.Where(Function(x) x.CollectionID = R.GradeCollectionID).FirstOrDefault().SystemCollectionGrades.Any(Function(x) x.GradeCode = MonthlyPayroll.GradeCode)) _
                AndAlso (String.IsNullOrEmpty(R.EmployeeTypeCode) AndAlso Not R.EmployeeTypeCollectionID.HasValue _
                    OrElse Not String.IsNullOrEmpty(R.EmployeeTypeCode) AndAlso R.EmployeeTypeCode = MonthlyPayroll.EmployeeTypeCode _
                    OrElse R.EmployeeTypeCollectionID.HasValue AndAlso EmployeeTypeCollections.Where(Function(x) x.CollectionID = R.EmployeeTypeCollectionID).FirstOrDefault().SystemCollectionEmployeeTypes.Any(Function(x) x.EmployeeTypeCode = MonthlyPayroll.EmployeeTypeCode)) _
                AndAlso (String.IsNullOrEmpty(R.EmployeeNumber) AndAlso Not R.EmployeeCollectionID.HasValue _
                    OrElse Not String.IsNullOrEmpty(R.EmployeeNumber) AndAlso R.EmployeeNumber = MonthlyPayroll.EmployeeNumber _
                    OrElse R.EmployeeCollectionID.HasValue AndAlso EmployeeCollections.Where(Function(x) x.CollectionID = R.EmployeeCollectionID).FirstOrDefault().SystemCollectionEmployees.Any(Function(x) x.EmployeeNumber = MonthlyPayroll.EmployeeNumber))).Select(Function(R) R)
            ' Any mode not listed in the cases adds nothing for this payroll.
            Select Case MappingMode
                Case BOVoucherMappingModes.Allowance, BOVoucherMappingModes.PayrollTransaction, BOVoucherMappingModes.PayrollDetailsByEmployeeMapping
                    ' One entry per payroll (due salary and head count pass their own mode names).
                    ' Credit and debit are picked independently, so they can come from two
                    ' different rules. For example, rule A holds only a credit account and rule B
                    ' only a debit account; the entry then gets A's credit and B's debit.
                    Dim CRRule As BOMappingRule = EmployeeRule.Where(Function(R) Not String.IsNullOrEmpty(R.CRAccountNumber)).Select(Function(R) R).FirstOrDefault()
                    Dim DBRule As BOMappingRule = EmployeeRule.Where(Function(R) Not String.IsNullOrEmpty(R.DBAccountNumber)).Select(Function(R) R).FirstOrDefault()
                    ' Both branches add an entry, so these modes always give exactly one entry per
                    ' payroll, matched or not.
                    If CRRule IsNot Nothing OrElse DBRule IsNot Nothing Then
                        EmployeeMappingRule = New BOVoucherEmployeeMappingRule
                        ' The payroll is looked up again by employee number rather than taken from
                        ' the loop variable; the first payroll in the list with that number is
                        ' used, which is the current one when each employee appears once.
                        EmployeeMappingRule.MonthlyPayroll = MonthlyPayrolls.Where(Function(R) R.EmployeeNumber = MonthlyPayroll.EmployeeNumber).FirstOrDefault()
                        ' The ?. operator leaves the account and T values of an unmatched side as
                        ' Nothing instead of throwing, so a half-matched entry carries only one
                        ' side.
                        EmployeeMappingRule.DBAccountNumber = DBRule?.DBAccountNumber
                        EmployeeMappingRule.DBTValues = DBRule?.DBTValues
                        EmployeeMappingRule.CRAccountNumber = CRRule?.CRAccountNumber
                        EmployeeMappingRule.CRTvalues = CRRule?.CRTvalues
                    Else
                        ' An unmatched payroll gets an entry with no accounts and RuleNumber set
                        ' to Nothing.
                        EmployeeMappingRule = New BOVoucherEmployeeMappingRule
                        EmployeeMappingRule.MonthlyPayroll = MonthlyPayrolls.Where(Function(R) R.EmployeeNumber = MonthlyPayroll.EmployeeNumber).FirstOrDefault()
                        EmployeeMappingRule.RuleNumber = Nothing
                    End If
                    EmployeeMonthlyPayrollsRules.Add(EmployeeMappingRule)
                ' One entry per allowance row of this employee, each matched to a single rule that
                ' supplies both sides.
                Case BOVoucherMappingModes.AllowanceDefinition
                    Dim MonthlyPayrollAllowancesQuery = From x In MonthlyPayrollAllowances _
                                                            Where x.EmployeeNumber = MonthlyPayroll.EmployeeNumber _
                                                            Select x
                    For Each MonthlyPayrollAllowance In MonthlyPayrollAllowancesQuery
                        Dim AllowanceRule As BOMappingRule
                        ' A rule applies to an allowance if it names no allowance and no allowance
                        ' collection, names this allowance code exactly, or names a collection
                        ' listing the code. Only the exact-code branch requires TotalAmount above
                        ' zero: an allowance with total 0 skips a rule naming its code but still
                        ' matches a wildcard rule or a collection listing it.
                        Dim AllowancesQuery = From r In EmployeeRule _
                                                Where String.IsNullOrEmpty(r.AllowanceCode) AndAlso Not r.AllowanceCollectionID.HasValue _
                                                    OrElse Not String.IsNullOrEmpty(r.AllowanceCode) AndAlso MonthlyPayrollAllowance.AllowanceCode = r.AllowanceCode AndAlso MonthlyPayrollAllowance.TotalAmount > 0 _
                                                    OrElse r.AllowanceCollectionID.HasValue AndAlso AllowanceCollections.Where(Function(x) x.CollectionID = r.AllowanceCollectionID).FirstOrDefault().SystemCollectionAllowances.Any(Function(x) x.AllowanceCode = MonthlyPayrollAllowance.AllowanceCode) _
                                                Select r
                        ' The first rule in the order EmployeeRule yields is taken, with no
                        ' preference for exact codes; a wildcard rule listed before a rule naming
                        ' the code wins.
                        AllowanceRule = AllowancesQuery.FirstOrDefault()
                        If AllowanceRule IsNot Nothing Then
                            ' Unlike the per-payroll modes, one rule fills both credit and debit,
                            ' and its RuleNumber is recorded.
                            EmployeeMappingRule = New BOVoucherEmployeeMappingRule
                            EmployeeMappingRule.MonthlyPayroll = MonthlyPayrolls.Where(Function(R) R.EmployeeNumber = MonthlyPayrollAllowance.EmployeeNumber).FirstOrDefault()
                            EmployeeMappingRule.RuleNumber = AllowanceRule.RuleNumber
                            EmployeeMappingRule.AllowanceCode = MonthlyPayrollAllowance.AllowanceCode
                            EmployeeMappingRule.CRAccountNumber = AllowanceRule.CRAccountNumber
                            EmployeeMappingRule.CRTvalues = AllowanceRule.CRTvalues
                            EmployeeMappingRule.DBAccountNumber = AllowanceRule.DBAccountNumber
                            EmployeeMappingRule.DBTValues = AllowanceRule.DBTValues
                        Else
                            ' An allowance with no matching rule still gets an entry, keeping its
                            ' code with no accounts and RuleNumber set to Nothing.
                            EmployeeMappingRule = New BOVoucherEmployeeMappingRule
                            EmployeeMappingRule.MonthlyPayroll = MonthlyPayrolls.Where(Function(R) R.EmployeeNumber = MonthlyPayrollAllowance.EmployeeNumber).FirstOrDefault()
                            EmployeeMappingRule.RuleNumber = Nothing
                            EmployeeMappingRule.AllowanceCode = MonthlyPayrollAllowance.AllowanceCode
                        End If
                        EmployeeMonthlyPayrollsRules.Add(EmployeeMappingRule)
                    Next
                ' One entry per deduction row; a single matching rule fills both the employee and
                ' the employer accounts.
                Case BOVoucherMappingModes.Deduction
                    Dim MonthlyPayrollDeductionsQuery = From x In MonthlyPayrollDeductions _
                                                            Where x.EmployeeNumber = MonthlyPayroll.EmployeeNumber _
                                                            Select x
                    For Each MonthlyPayrollDeduction In MonthlyPayrollDeductionsQuery
                        Dim DeductionRule As BOMappingRule
                        ' Same three-way match as for allowances, but with no amount check in any
                        ' branch.
                        Dim DeductionsQuery = From R In EmployeeRule _
                                              Where String.IsNullOrEmpty(R.DeductionCode) AndAlso Not R.DeductionCollectionID.HasValue _
                                                  OrElse Not String.IsNullOrEmpty(R.DeductionCode) AndAlso R.DeductionCode = MonthlyPayrollDeduction.DeductionCode _
                                                  OrElse R.DeductionCollectionID.HasValue AndAlso DeductionCollections.Where(Function(x) x.CollectionID = R.DeductionCollectionID).FirstOrDefault().SystemCollectionDeductions.Any(Function(x) x.DeductionCode = MonthlyPayrollDeduction.DeductionCode) _
                                              Select R
                        DeductionRule = DeductionsQuery.FirstOrDefault()
                        If DeductionRule IsNot Nothing Then
                            EmployeeMappingRule = New BOVoucherEmployeeMappingRule
                            EmployeeMappingRule.MonthlyPayroll = MonthlyPayrolls.Where(Function(R) R.EmployeeNumber = MonthlyPayrollDeduction.EmployeeNumber).FirstOrDefault()
                            EmployeeMappingRule.RuleNumber = DeductionRule.RuleNumber
                            EmployeeMappingRule.DeductionCode = MonthlyPayrollDeduction.DeductionCode
                            EmployeeMappingRule.CRAccountNumber = DeductionRule.CRAccountNumber
                            EmployeeMappingRule.CRTvalues = DeductionRule.CRTvalues
                            EmployeeMappingRule.DBAccountNumber = DeductionRule.DBAccountNumber
                            EmployeeMappingRule.DBTValues = DeductionRule.DBTValues
                            ' The employer accounts come from the same rule as the employee
                            ' accounts, so this mode fills all four accounts from one rule.
                            EmployeeMappingRule.EmployerCRAccountNumber = DeductionRule.EmployerCRAccountNumber
                            EmployeeMappingRule.EmployerCRTvalues = DeductionRule.EmployerCRTvalues
                            EmployeeMappingRule.EmployerDBAccountNumber = DeductionRule.EmployerDBAccountNumber
                            EmployeeMappingRule.EmployerDBTvalues = DeductionRule.EmployerDBTvalues
                        Else
                            ' An unmatched deduction keeps its code with no accounts and
                            ' RuleNumber set to Nothing.
                            EmployeeMappingRule = New BOVoucherEmployeeMappingRule
                            EmployeeMappingRule.MonthlyPayroll = MonthlyPayrolls.Where(Function(R) R.EmployeeNumber = MonthlyPayrollDeduction.EmployeeNumber).FirstOrDefault()
                            EmployeeMappingRule.RuleNumber = Nothing
                            EmployeeMappingRule.DeductionCode = MonthlyPayrollDeduction.DeductionCode
                        End If
                        EmployeeMonthlyPayrollsRules.Add(EmployeeMappingRule)
                    Next
                ' One entry per vacation row, with credit and debit chosen by two separate rule
                ' searches.
                Case BOVoucherMappingModes.VacationType
                    Dim MonthlyPayrollVacationsQuery = From x In MonthlyPayrollVacations _
                                                            Where x.EmployeeNumber = MonthlyPayroll.EmployeeNumber _
                                                            Select x
                    For Each MonthlyPayrollVacation In MonthlyPayrollVacationsQuery
                        ' The credit rule is the first matching rule that has a credit account;
                        ' rules with only a debit account are never chosen here.
                        Dim ActualVacationRuleQuery = From R In EmployeeRule _
                                              Where Not String.IsNullOrEmpty(R.CRAccountNumber) _
                                                  AndAlso (String.IsNullOrEmpty(R.VacationTypeCode) AndAlso Not R.VacationTypeCollectionID.HasValue _
                                                      OrElse Not String.IsNullOrEmpty(R.VacationTypeCode) AndAlso MonthlyPayrollVacation.VacationTypeCode = R.VacationTypeCode _
                                                      OrElse R.VacationTypeCollectionID.HasValue AndAlso VacationTypeCollections.Where(Function(x) x.CollectionID = R.VacationTypeCollectionID).FirstOrDefault().SystemCollectionVacationTypes.Any(Function(x) MonthlyPayrollVacation.VacationTypeCode = x.VacationTypeCode)) _
                                              Select R
                        Dim ActualVacationRule As BOMappingRule = ActualVacationRuleQuery.FirstOrDefault()
                        ' The debit rule must have a debit account. When IsAccrualVacation is True
                        ' it must also have a credit account; when False the credit account is not
                        ' checked. For example, with IsAccrualVacation True, a rule holding only a
                        ' debit account is skipped and the debit comes from the first rule that
                        ' holds both accounts.
                        Dim AccrualVacationRuleQuery = From R In EmployeeRule _
                                              Where Not String.IsNullOrEmpty(R.DBAccountNumber) _
                                                  AndAlso (IsAccrualVacation AndAlso Not String.IsNullOrEmpty(R.CRAccountNumber) OrElse IsAccrualVacation = False) _
                                                  AndAlso (String.IsNullOrEmpty(R.VacationTypeCode) AndAlso Not R.VacationTypeCollectionID.HasValue _
                                                      OrElse Not String.IsNullOrEmpty(R.VacationTypeCode) AndAlso MonthlyPayrollVacation.VacationTypeCode = R.VacationTypeCode _
                                                      OrElse R.VacationTypeCollectionID.HasValue AndAlso VacationTypeCollections.Where(Function(x) x.CollectionID = R.VacationTypeCollectionID).FirstOrDefault().SystemCollectionVacationTypes.Any(Function(x) MonthlyPayrollVacation.VacationTypeCode = x.VacationTypeCode)) _
                                              Select R
                        Dim AccrualVacationRule As BOMappingRule = AccrualVacationRuleQuery.FirstOrDefault()
                        ' If either search found a rule the entry gets whatever sides were found;
                        ' credit and debit may come from two different rules, and RuleNumber is
                        ' not copied from either.
                        If ActualVacationRule IsNot Nothing OrElse AccrualVacationRule IsNot Nothing Then
                            EmployeeMappingRule = New BOVoucherEmployeeMappingRule
                            EmployeeMappingRule.MonthlyPayroll = MonthlyPayrolls.Where(Function(R) R.EmployeeNumber = MonthlyPayrollVacation.EmployeeNumber).FirstOrDefault()
                            EmployeeMappingRule.VacationTypeCode = MonthlyPayrollVacation.VacationTypeCode
                            ' Credit comes from the first search and debit from the second; an
                            ' unmatched side stays Nothing through ?.
                            EmployeeMappingRule.CRAccountNumber = ActualVacationRule?.CRAccountNumber
                            EmployeeMappingRule.CRTvalues = ActualVacationRule?.CRTvalues
                            EmployeeMappingRule.DBAccountNumber = AccrualVacationRule?.DBAccountNumber
                            EmployeeMappingRule.DBTValues = AccrualVacationRule?.DBTValues
                        Else
                            ' No rule for this vacation type: the entry keeps only the payroll and
                            ' vacation type code.
                            EmployeeMappingRule = New BOVoucherEmployeeMappingRule
                            EmployeeMappingRule.MonthlyPayroll = MonthlyPayrolls.Where(Function(R) R.EmployeeNumber = MonthlyPayrollVacation.EmployeeNumber).FirstOrDefault()
                            EmployeeMappingRule.RuleNumber = Nothing
                            EmployeeMappingRule.VacationTypeCode = MonthlyPayrollVacation.VacationTypeCode
                        End If
                        EmployeeMonthlyPayrollsRules.Add(EmployeeMappingRule)
                    Next
                ' One entry per deduction row, filling only the employer accounts; employer credit
                ' and employer debit are searched separately, as in the per-payroll modes.
                Case BOVoucherMappingModes.EmployerDeduction
                    Dim MonthlyPayrollDeductionsQuery = From x In MonthlyPayrollDeductions _
                                                            Where x.EmployeeNumber = MonthlyPayroll.EmployeeNumber _
                                                            Select x
                    For Each MonthlyPayrollDeduction In MonthlyPayrollDeductionsQuery
                        ' The employer debit rule must hold an employer debit account and match
                        ' the deduction code by wildcard, exact code or collection.
                        Dim EmployerDBRuleQuery = From R In EmployeeRule _
                                              Where Not String.IsNullOrEmpty(R.EmployerDBAccountNumber) _
                                                  AndAlso (String.IsNullOrEmpty(R.DeductionCode) AndAlso Not R.DeductionCollectionID.HasValue _
                                                      OrElse Not String.IsNullOrEmpty(R.DeductionCode) AndAlso R.DeductionCode = MonthlyPayrollDeduction.DeductionCode _
                                                      OrElse R.DeductionCollectionID.HasValue AndAlso DeductionCollections.Where(Function(x) x.CollectionID = R.DeductionCollectionID).FirstOrDefault().SystemCollectionDeductions.Any(Function(x) x.DeductionCode = MonthlyPayrollDeduction.DeductionCode)) _
                                              Select R
                        Dim EmployerDBRule As BOMappingRule = EmployerDBRuleQuery.FirstOrDefault()
                        ' Same match as above, but requiring an employer credit account, so the
                        ' two sides can come from different rules.
                        Dim EmployerCRRuleQuery = From R In EmployeeRule _
                                              Where Not String.IsNullOrEmpty(R.EmployerCRAccountNumber) _
                                                  AndAlso (String.IsNullOrEmpty(R.DeductionCode) AndAlso Not R.DeductionCollectionID.HasValue _
                                                      OrElse Not String.IsNullOrEmpty(R.DeductionCode) AndAlso R.DeductionCode = MonthlyPayrollDeduction.DeductionCode _
                                                      OrElse R.DeductionCollectionID.HasValue AndAlso DeductionCollections.Where(Function(x) x.CollectionID = R.DeductionCollectionID).FirstOrDefault().SystemCollectionDeductions.Any(Function(x) x.DeductionCode = MonthlyPayrollDeduction.DeductionCode)) _
                                              Select R
                        Dim EmployerCRRule As BOMappingRule = EmployerCRRuleQuery.FirstOrDefault()
                        ' Employee-side accounts are never set in this mode, whichever branch
                        ' runs.
                        If EmployerCRRule IsNot Nothing OrElse EmployerDBRule IsNot Nothing Then
                            EmployeeMappingRule = New BOVoucherEmployeeMappingRule
                            EmployeeMappingRule.MonthlyPayroll = MonthlyPayrolls.Where(Function(R) R.EmployeeNumber = MonthlyPayrollDeduction.EmployeeNumber).FirstOrDefault()
                            EmployeeMappingRule.DeductionCode = MonthlyPayrollDeduction.DeductionCode
                            EmployeeMappingRule.EmployerCRAccountNumber = EmployerCRRule?.EmployerCRAccountNumber
                            EmployeeMappingRule.EmployerCRTvalues = EmployerCRRule?.EmployerCRTvalues
                            EmployeeMappingRule.EmployerDBAccountNumber = EmployerDBRule?.EmployerDBAccountNumber
                            EmployeeMappingRule.EmployerDBTvalues = EmployerDBRule?.EmployerDBTvalues
                        Else
                            ' No rule with either employer account matched: the entry keeps only
                            ' the payroll and deduction code.
                            EmployeeMappingRule = New BOVoucherEmployeeMappingRule
                            EmployeeMappingRule.MonthlyPayroll = MonthlyPayrolls.Where(Function(R) R.EmployeeNumber = MonthlyPayrollDeduction.EmployeeNumber).FirstOrDefault()
                            EmployeeMappingRule.RuleNumber = Nothing
                            EmployeeMappingRule.DeductionCode = MonthlyPayrollDeduction.DeductionCode
                        End If
                        EmployeeMonthlyPayrollsRules.Add(EmployeeMappingRule)
                    Next

            End Select
        Next
        ' Entries appear grouped by payroll in the order of MonthlyPayrolls, and within a payroll
        ' in the order its item rows were read.
        Return EmployeeMonthlyPayrollsRules
    End Function

End Class
End Namespace
