' The payroll voucher's detail builders that CreatePayrollVoucher calls and no file holds:
' vacations (VD), unclaimed wages (UWD) and in-kind allowances (IAD), written like their neighbours
' (CreateCashAllowanceDetails, CreateWagesReceivablesDetails, CreateDeductionEmployerShareDetails).
Imports Raldano.Bayan.Entities
Imports Raldano.Bayan.Entities.Extensions
Imports Raldano.Bayan.Entities.Extensions.SystemViews
Imports Raldano.Bayan.Interfaces.ST

Namespace Bayan.Business.PR

    Partial Public Class PR

        ''' <summary>
        ''' Posts the vacation pay of the month (MonthlyPayrollVacation.Amount) as a debit to the
        ''' vacation type's mapped account; a vacation with no debit mapping goes to the error log.
        ''' </summary>
        Private Sub CreateVacationsDetails(ByVal STManager As IST, ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal PayMonth As String, ByVal MonthlyPayrolls As List(Of MonthlyPayroll), ByVal UnitCollections As IQueryable(Of SystemCollection), ByVal OccupationCollections As IQueryable(Of SystemCollection), ByVal GradeCollections As IQueryable(Of SystemCollection), ByVal EmployeeTypeCollections As IQueryable(Of SystemCollection), ByVal EmployeeCollections As IQueryable(Of SystemCollection), ByVal VacationTypeCollections As IQueryable(Of SystemCollection), ByRef BOVoucher As BOVoucher, ByVal BOTCodeSources As List(Of BOTCodeSource), ByRef RecordNumber As Integer, ByRef ErrorRecordNumber As Integer)
            ' Only vacations with a positive amount go on. The query stays an IQueryable because
            ' GetBOEmployeesRule receives it as well as the list built below.
            Dim MonthlyPayrollVacations As IQueryable(Of MonthlyPayrollVacation) = GetMonthlyPayrollVacations(ClusterCode, PropertyCode, PayMonth).Where(Function(V) V.Amount > 0D)
            ' Matches the month's payrolls against the property's vacation-type mapping rules in
            ' VacationType mode. Unused collection slots are passed as Nothing. The loop reads
            ' each returned rule's MonthlyPayroll, VacationTypeCode and DBAccountNumber.
            Dim VacationRules As List(Of BOVoucherEmployeeMappingRule) =
                GetBOEmployeesRule(MonthlyPayrolls, GetBOVacationTypeMappingRulesView(STManager, ClusterCode, PropertyCode), UnitCollections, OccupationCollections, GradeCollections, EmployeeTypeCollections, EmployeeCollections, Nothing, VacationTypeCollections, Nothing, Nothing, Nothing, MonthlyPayrollVacations, Constants.BOVoucherMappingModes.VacationType, False)
            ' Loaded once, so each rule's lookup below searches this list in memory and does not
            ' run a new query.
            Dim Vacations As List(Of MonthlyPayrollVacation) = MonthlyPayrollVacations.ToList
            For Each VacationRule In VacationRules
                ' The match is on employee number and vacation type code. If an employee has two
                ' vacations of one type in the month, this rule picks only the first found.
                Dim MonthlyPayrollVacation As MonthlyPayrollVacation = Vacations.FirstOrDefault(Function(V) V.EmployeeNumber = VacationRule.MonthlyPayroll.EmployeeNumber AndAlso V.VacationTypeCode = VacationRule.VacationTypeCode)
                ' A rule with no matching vacation adds no line and no error log entry.
                If MonthlyPayrollVacation Is Nothing Then Continue For
                ' Falls back to the type code when the vacation has no VacationType loaded, so the
                ' description is never just the prefix.
                Dim Description As String = "Vacation: " & If(MonthlyPayrollVacation.VacationType IsNot Nothing, MonthlyPayrollVacation.VacationType.VacationName, MonthlyPayrollVacation.VacationTypeCode)
                If Not String.IsNullOrEmpty(VacationRule.DBAccountNumber) Then
                    ' The filter above kept only positive amounts, so GetValueOrDefault returns
                    ' the real amount here. The vacation type code goes along with the rule and
                    ' the T-code sources.
                    UpdateVoucherDetails(STManager, VacationRule, False, False, MonthlyPayrollVacation.Amount.GetValueOrDefault, Description, RecordNumber, BOVoucher, MonthlyPayrollVacation.VacationTypeCode, BOTCodeSources)
                Else
                    ' With no debit account, no voucher line is added for this vacation. The error
                    ' log still records the employee, amount and description.
                    InsertBOErrorLog(ClusterCode, PropertyCode, VacationRule.MonthlyPayroll.EmployeeNumber, BOVoucher.VoucherTypeCode, PayMonth, ErrorRecordNumber, MonthlyPayrollVacation.Amount.GetValueOrDefault, Description, BOVoucher)
                End If
            Next
        End Sub

        ''' <summary>
        ''' Adds one unclaimed-wages credit line per payroll with a negative net salary, the
        ''' counterpart of the receivable-wages debit lines.
        ''' </summary>
        Private Sub CreateUnClaimedWagesDetails(ClusterCode As String, PropertyCode As String, PayMonth As String, MonthlyPayrolls As List(Of MonthlyPayroll), BOMappingSetup As BOSetup, ByRef BOVOucher As BOVoucher, ByRef RecordNumber As Integer, ByRef ErrorRecordNumber As Integer)
            ' Only payrolls whose net salary is below zero get a line; zero or positive net
            ' salaries are skipped.
            For Each EligibleEmployee In MonthlyPayrolls.Where(Function(M) M.NetSalary < Decimal.Zero)
                ' RecordNumber is shared by reference with the other builders of the voucher. The
                ' counter is raised before the line is built, so numbering carries on from their
                ' last line, e.g. 17 becomes 18.
                RecordNumber += 1
                Dim BOVoucherDetail As New BOVoucherDetail
                With BOVoucherDetail
                    .ClusterCode = ClusterCode
                    .PropertyCode = PropertyCode
                    .RecordNumber = RecordNumber
                    .PayMonth = PayMonth
                    .EmployeeNumber = EligibleEmployee.EmployeeNumber
                    .VoucherTypeCode = BOVOucher.VoucherTypeCode
                    ' The account and T-values come from the back-office setup, not from employee
                    ' mapping rules. No error log path applies to these lines.
                    .AccountNumber = BOMappingSetup.UnclaimedWagesAccountNumber
                    ' The negative net salary becomes a positive credit, e.g. a net salary of
                    ' -1,250.50 gives a CRAmount of 1,250.50. Value is read directly because the
                    ' filter above already required a value below zero.
                    .CRAmount = Math.Abs(EligibleEmployee.NetSalary.Value)
                    .TValues = BOMappingSetup.UnclaimedWagesTValues
                    .RecordDescription = "Unclaimed Wages"
                    ' The currency is taken from each payroll, not from the voucher.
                    .CurrencyCode = EligibleEmployee.CurrencyCode
                End With
                ' The line goes straight into the voucher's detail collection, with no rule
                ' matching or UpdateVoucherDetails call.
                BOVOucher.BOVoucherDetails.Add(BOVoucherDetail)
            Next
        End Sub

        ''' <summary>
        ''' Posts the month's in-kind allowances: not paid through the net salary, so each gets
        ''' both its expense (debit) and its payable (credit) line; a side with no mapped account
        ''' goes to the error log.
        ''' </summary>
        Private Sub CreateInkindAllowanceDetails(ByVal STManager As IST, ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal PayMonth As String, ByVal MonthlyPayrolls As List(Of MonthlyPayroll), ByVal UnitCollections As IQueryable(Of SystemCollection), ByVal OccupationCollections As IQueryable(Of SystemCollection), ByVal GradeCollections As IQueryable(Of SystemCollection), ByVal EmployeeTypeCollections As IQueryable(Of SystemCollection), ByVal EmployeeCollections As IQueryable(Of SystemCollection), ByVal AllowanceCollections As IQueryable(Of SystemCollection), ByRef BOVoucher As BOVoucher, ByVal BOTCodeSources As List(Of BOTCodeSource), ByRef RecordNumber As Integer, ByRef ErrorRecordNumber As Integer)
            ' Allowance mappings with neither a debit nor a credit account are dropped. The rest
            ' are copied into BOMappingRule objects in RuleNumber order, the order
            ' GetBOEmployeesRule then receives. A rule with only one side is kept; the loop logs
            ' the missing side.
            Dim BOMappingRuleList As IQueryable(Of BOMappingRule) =
                (From y In STManager.GetBOAllowanceMappings(ClusterCode, PropertyCode)
                 Where Not String.IsNullOrEmpty(y.DBAccountNumber) OrElse Not String.IsNullOrEmpty(y.CRAccountNumber)
                 Order By y.RuleNumber
                 Select New BOMappingRule() With {
                    .AllowanceCode = y.AllowanceCode, .AllowanceCollectionID = y.AllowanceCollectionID,
                    .EmployeeNumber = y.EmployeeNumber, .EmployeeTypeCode = y.EmployeeTypeCode, .EmployeeTypeCollectionID = y.EmployeeTypeCollectionID,
                    .GradeCode = y.GradeCode, .GradeCollectionID = y.GradeCollectionID, .OccupationCode = y.OccupationCode, .OccupationCollectionID = y.OccupationCollectionID,
                    .RuleNumber = y.RuleNumber, .UnitID = y.UnitID, .UnitCollectionID = y.UnitCollectionID, .EmployeeCollectionID = y.EmployeeCollectionID,
                    .DBAccountNumber = y.DBAccountNumber, .DBTValues = y.DBTValues, .CRAccountNumber = y.CRAccountNumber, .CRTvalues = y.CRTValues})

            ' Only in-kind allowances with a positive total are taken; other allowances are left
            ' to other builders.
            Dim MonthlyPayrollAllowances As IQueryable(Of MonthlyPayrollAllowance) =
                (From A In GetMonthlyPayrollAllowances(ClusterCode, PropertyCode, PayMonth) Where A.Allowance.Inkind = True AndAlso A.TotalAmount > 0D)
            ' Same matcher as for vacations, but in AllowanceDefinition mode. The allowance
            ' collections and the allowance query fill different argument slots than the vacation
            ' call used.
            Dim AllowanceRules As List(Of BOVoucherEmployeeMappingRule) =
                GetBOEmployeesRule(MonthlyPayrolls, BOMappingRuleList, UnitCollections, OccupationCollections, GradeCollections, EmployeeTypeCollections, EmployeeCollections, AllowanceCollections, Nothing, Nothing, Nothing, MonthlyPayrollAllowances, Nothing, Constants.BOVoucherMappingModes.AllowanceDefinition, False)
            ' Loaded once so the per-rule lookup runs in memory.
            Dim Allowances As List(Of MonthlyPayrollAllowance) = MonthlyPayrollAllowances.ToList

            For Each AllowanceRule In AllowanceRules
                ' The match is on employee number and allowance code; a rule with no matching
                ' allowance is skipped without logging.
                Dim MonthlyPayrollAllowance As MonthlyPayrollAllowance = Allowances.FirstOrDefault(Function(A) A.EmployeeNumber = AllowanceRule.MonthlyPayroll.EmployeeNumber AndAlso A.AllowanceCode = AllowanceRule.AllowanceCode)
                If MonthlyPayrollAllowance Is Nothing Then Continue For
                ' The same amount feeds both sides, so an allowance totalling 300 gives 300 on its
                ' expense line and 300 on its payable line.
                Dim Amount As Decimal = MonthlyPayrollAllowance.TotalAmount.GetValueOrDefault
                Dim Description As String = "In-kind allowance: " & MonthlyPayrollAllowance.Allowance.AllowanceName
                ' The debit and credit sides are checked independently: a rule missing one account
                ' still posts the other side.
                If Not String.IsNullOrEmpty(AllowanceRule.DBAccountNumber) Then
                    UpdateVoucherDetails(STManager, AllowanceRule, False, False, Amount, Description, RecordNumber, BOVoucher, Nothing, BOTCodeSources, Nothing, MonthlyPayrollAllowance.AllowanceCode, Nothing, False)
                Else
                    ' The suffix tells the two error entries apart when neither account is mapped.
                    InsertBOErrorLog(ClusterCode, PropertyCode, AllowanceRule.MonthlyPayroll.EmployeeNumber, BOVoucher.VoucherTypeCode, PayMonth, ErrorRecordNumber, Amount, Description & " expense not mapped", BOVoucher)
                End If
                If Not String.IsNullOrEmpty(AllowanceRule.CRAccountNumber) Then
                    ' Same call as the debit side with both flags set to True, which per the
                    ' summary makes this the payable line.
                    UpdateVoucherDetails(STManager, AllowanceRule, True, True, Amount, Description, RecordNumber, BOVoucher, Nothing, BOTCodeSources, Nothing, MonthlyPayrollAllowance.AllowanceCode, Nothing, False)
                Else
                    ' An allowance missing only its credit account still has its debit posted
                    ' above, so only the payable side is recorded here.
                    InsertBOErrorLog(ClusterCode, PropertyCode, AllowanceRule.MonthlyPayroll.EmployeeNumber, BOVoucher.VoucherTypeCode, PayMonth, ErrorRecordNumber, Amount, Description & " AP not mapped", BOVoucher)
                End If
            Next
        End Sub

    End Class

End Namespace
