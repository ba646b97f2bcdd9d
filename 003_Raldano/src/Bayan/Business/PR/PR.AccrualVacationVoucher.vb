' Builds the monthly accrual vacation voucher, type code "V", for one property and pay month, or
' rebuilds it if one already exists. CreateAccrualVacationVoucher loads the payroll, vacation,
' entitlement and mapping-rule data once. It then passes that data, the voucher and two shared
' record counters through a fixed chain of steps, and each step adds voucher detail lines or
' error-log entries. The chain runs the added-cost lines first, then adjustments, previous-month
' and taken-cost reconciliations, and salary increase and decrease movements. Partial-month
' movement steps run only when mid-month increases are not applied to basic salary. A new voucher
' is inserted only at the end, and everything is persisted with one SaveChanges call.
Imports Raldano.Bayan.Base
Imports Raldano.Bayan.Entities.Extensions
Imports Raldano.Bayan.Entities.Extensions.SystemViews
Imports Raldano.Bayan.Interfaces.PR
Imports Raldano.Bayan.Business.ST
Imports Raldano.Bayan.Business.HR
Imports Raldano.Bayan.Entities
Imports System.Transactions
Imports Raldano.Bayan.Business.TK
Imports Raldano.Bayan.Interfaces.HR
Imports Raldano.Bayan.Interfaces.TK
Imports Raldano.Bayan.Interfaces.ST


Namespace Bayan.Business.PR
Partial Public Class PR
    Inherits BusinessManagerBase
    Implements IPR


    ''' <summary>
    ''' Running this again for the same month replaces the voucher's contents instead of adding a
    ''' second voucher. The existing detail lines and the logged errors for type "V" in that month
    ''' are cleared before any step runs.
    ''' </summary>
    Public Sub CreateAccrualVacationVoucher(ClusterCode As String, PropertyCode As String, PayMonth As String, LoginEmployeePropertyCode As String, LoginEmployeeNumber As String) Implements IPR.CreateAccrualVacationVoucher
        Dim BOVoucher As BOVoucher
        Dim InsertBOVoucherFlag As Boolean = False
        ' Validation runs before any data is read or changed, so a rejected month leaves the
        ' existing voucher untouched.
        ValidateCreateVoucher(ClusterCode, PropertyCode, PayMonth)
        Dim STManager = GetST()
        ' GetBOVoucher returns Nothing when no "V" voucher exists for this property and month, and
        ' only in that case is a new one built and flagged for insertion at the end.
        BOVoucher = GetBOVoucher(ClusterCode, PropertyCode, "V", PayMonth)
        If BOVoucher Is Nothing Then

            BOVoucher = New BOVoucher
            BOVoucher.ClusterCode = ClusterCode
            BOVoucher.PropertyCode = PropertyCode
            BOVoucher.VoucherTypeCode = "V"
            BOVoucher.PayMonth = PayMonth
            BOVoucher.LastVoucherByNumber = LoginEmployeeNumber
            BOVoucher.LastVoucherByPropertyCode = LoginEmployeePropertyCode
            BOVoucher.LastVoucherDate = Now
            ' SingleOrDefault leaves the voucher type as Nothing when the cluster has no type
            ' coded "V", and throws when it has more than one.
            BOVoucher.BOVouchType = STManager.GetBOVouchTypes(ClusterCode).SingleOrDefault(Function(x) x.VouchTypeCode = "V")
            InsertBOVoucherFlag = True

        Else

            ' Clearing the old details means the steps below rebuild every line from current data
            ' instead of appending to lines from a previous run.
            BOVoucher.BOVoucherDetails.Clear()
            BOVoucher.LastVoucherDate = Now
            BOVoucher.LastVoucherByNumber = LoginEmployeeNumber
            BOVoucher.LastVoucherByPropertyCode = LoginEmployeePropertyCode
        End If
        ' The list is built before the loop, so the removals do not run while the error-log query
        ' is still being read. Logs from an earlier run are dropped, so only errors from this run
        ' remain.
        Dim BOErrorLogList As List(Of BOErrorLog) = GetBOErrorLog(ClusterCode, PropertyCode, "V", PayMonth).ToList
        For Each item In BOErrorLogList
            BOVoucher.BOVouchType.BOErrorLogs.Remove(item)
        Next
        Dim BOVoucherTypeSetup = STManager.GetBOVoucherTypeSetup(ClusterCode, PropertyCode, "V")
        ' When the flag is False every monthly payroll row is kept. When it is True, rows marked
        ' Terminated are filtered out at the Where below.
        Dim ExcludeTerminatedEmployees As Boolean = BOVoucherTypeSetup.ExcludeTerminatedEmployees
        Dim EmployeeDepartments = STManager.GetSystemCollectionsByCollectionType(ClusterCode, CollectionTypes.Department)
        Dim EmployeeSectors = STManager.GetSystemCollectionsByCollectionType(ClusterCode, CollectionTypes.Sector)
        Dim EmployeeSubSectors = STManager.GetSystemCollectionsByCollectionType(ClusterCode, CollectionTypes.SubSector)
        Dim EmployeeSubsubSectors = STManager.GetSystemCollectionsByCollectionType(ClusterCode, CollectionTypes.SubSubSector)
        Dim EmployeeJobs = STManager.GetSystemCollectionsByCollectionType(ClusterCode, CollectionTypes.GOSICard)
        Dim EmployeeShifts = STManager.GetSystemCollectionsByCollectionType(ClusterCode, CollectionTypes.Shift)
        ' Only vacations whose type requires BO mapping are used. The query is passed as is to
        ' GetBOEmployeesRule and turned into a list at MonthlypayrollvacationsList for the other
        ' steps.
        Dim Monthlypayrollvacations = GetMonthlyPayrollVacations(ClusterCode, PropertyCode, PayMonth).Where(Function(M) M.VacationType.RequiresBOMapping)
        Dim MonthDaysModeCode As String = STManager.GetMainSetup(ClusterCode, PropertyCode).MonthDaysMode.MonthDaysModeCode
        Dim PayrollMonth As PayrollMonth = GetPayrollMonth(ClusterCode, PropertyCode, PayMonth)
        Dim Monthlypayrolls As IQueryable(Of MonthlyPayroll) = Nothing
        Monthlypayrolls = GetMonthlyPayrolls(ClusterCode, PropertyCode, PayMonth).Where(Function(M) (ExcludeTerminatedEmployees = False OrElse M.Terminated = False))
        Dim BOTCodeSources = STManager.GetBOTCodeSources(ClusterCode).ToList
        Dim BOVacationTypeMappingRulesView As IQueryable(Of BOMappingRule) = GetBOVacationTypeMappingRulesView(STManager, ClusterCode, PropertyCode)
        ' The payroll rows are read into a list once, and the rules built from them carry each
        ' employee's MonthlyPayroll, which the steps use for cluster, property, employee number
        ' and month.
        Dim Monthlypayrollslist As List(Of MonthlyPayroll) = Monthlypayrolls.ToList
        ' The rules are resolved in the AddedCost mapping mode. Each resulting rule ties one
        ' employee's payroll row to a vacation type and its CR and DB accounts.
        Dim EmployeesWithRules As List(Of BOVoucherEmployeeMappingRule) = GetBOEmployeesRule(Monthlypayrollslist, BOVacationTypeMappingRulesView, EmployeeDepartments, EmployeeSectors, EmployeeSubSectors, EmployeeSubsubSectors, EmployeeJobs, Nothing, EmployeeShifts, Nothing, Nothing, Nothing, Monthlypayrollvacations, Constants.BOVoucherMappingModes.AddedCost, True)
        ' Entitlements are limited to mapped vacation types with cost mode code 3. They are read
        ' into a list once and shared by every step.
        Dim EmployeesVacationEntitlements = GetEmployeesVacationEntitlement(ClusterCode, PropertyCode).Where(Function(E) E.VacationType.RequiresBOMapping = True AndAlso E.VacationType.CostModeCode = 3).ToList
        ' The same two counters go to every step in order. CreateAccrualVacation takes them by
        ' reference, so the numbers it uses for detail lines and error logs are carried on to the
        ' next step.
        Dim RecordNumber As Integer = 0
        Dim ErrorRecordNumber As Integer = 0
        ' All steps receive this one list, so each works from the same set of current-month
        ' vacations.
        Dim MonthlypayrollvacationsList As List(Of MonthlyPayrollVacation) = Monthlypayrollvacations.ToList
        CreateAccrualVacation(STManager, MonthlypayrollvacationsList, BOVoucher, BOTCodeSources, MonthDaysModeCode, EmployeesVacationEntitlements,
                              RecordNumber, ErrorRecordNumber, EmployeesWithRules)
        CreateAccrualVacationAdjustment(STManager, MonthlypayrollvacationsList, BOVoucher, BOTCodeSources, MonthDaysModeCode,
                                          RecordNumber, ErrorRecordNumber, EmployeesVacationEntitlements, EmployeesWithRules)

        Dim PreviousPayrollMonth As PayrollMonth = Nothing
        Dim PayrollMonths As IQueryable(Of PayrollMonth) = Nothing
        Dim PreviousMonthlypayrollVacationlist As List(Of MonthlyPayrollVacation)
        PayrollMonths = GetPayrollMonths(ClusterCode, PropertyCode, True)

        ' Sorting by FirstDate descending and keeping months that start before the current one
        ' makes FirstOrDefault pick the latest earlier month. For months starting 1 Jan, 1 Feb and
        ' 1 Mar with March current, February is chosen. When no earlier month exists, the result
        ' is Nothing and the previous-month reconciliation is skipped.
        PreviousPayrollMonth = PayrollMonths.OrderByDescending(Function(x) x.FirstDate).Where(Function(M) M.FirstDate < PayrollMonth.FirstDate).FirstOrDefault
        If PreviousPayrollMonth IsNot Nothing Then
            ' The previous month's vacations are filtered the same way as the current ones, on
            ' RequiresBOMapping only, so the reconciliation compares like with like.
            PreviousMonthlypayrollVacationlist = GetMonthlyPayrollVacations(ClusterCode, PropertyCode, PreviousPayrollMonth.PayMonth).Where(Function(V) V.VacationType.RequiresBOMapping = True).ToList
            CreateAccrualVacationCostReconciliationDetails(STManager, MonthlypayrollvacationsList, PreviousMonthlypayrollVacationlist, BOVoucher, BOTCodeSources, MonthDaysModeCode,
                                                            EmployeesVacationEntitlements, EmployeesWithRules,
                                                            RecordNumber, ErrorRecordNumber)
        End If
        ' The taken-cost reconciliation runs whether or not a previous month was found.
        CreateAccrualVacationTakenCostReconciliationDetails(STManager, MonthlypayrollvacationsList, BOVoucher, BOTCodeSources, MonthDaysModeCode,
                                                          EmployeesVacationEntitlements, EmployeesWithRules,
                                                          RecordNumber, ErrorRecordNumber)

        ' This setting selects the partial-movement branch further down, and it is also passed to
        ' the increase and decrease steps.
        Dim ApplyMidMonthIncreaseToBasicSalary = STManager.GetPayrollSetup(ClusterCode, PropertyCode).ApplyMidMonthIncreaseToBasicSalary
        Dim IncreaseEmployeeMovements As List(Of EmployeeMovement) = GetMonthlyIncreaseMovements(ClusterCode, PropertyCode, PayMonth).ToList
        Dim DecreaseEmployeeMovements As List(Of EmployeeMovement) = GetMonthlyDecreaseMovements(ClusterCode, PropertyCode, PayMonth).ToList

        ' Increase and decrease movements for the pay month are always reconciled, before any
        ' partial-movement steps.
        CreateAccrualVacationIncreaseReconciliationDetails(STManager, ClusterCode, PropertyCode, MonthlypayrollvacationsList, BOVoucher, BOTCodeSources, MonthDaysModeCode,
                                                           PayrollMonth, EmployeesVacationEntitlements, EmployeesWithRules, IncreaseEmployeeMovements,
                                                               RecordNumber, ErrorRecordNumber, ApplyMidMonthIncreaseToBasicSalary)

        CreateAccrualVacationDecreaseReconciliationDetails(STManager, ClusterCode, PropertyCode, MonthlypayrollvacationsList, BOVoucher, BOTCodeSources, MonthDaysModeCode,
                                                           PayrollMonth, EmployeesVacationEntitlements, EmployeesWithRules, DecreaseEmployeeMovements,
                                                               RecordNumber, ErrorRecordNumber, ApplyMidMonthIncreaseToBasicSalary)
        ' The partial steps run in increase and decrease pairs, in this order: open balance,
        ' added, adjustment, paid and taken. The taken cost for partial increases and decreases
        ' comes last.
        If ApplyMidMonthIncreaseToBasicSalary = False Then
            ' Partial movements are looked up using the payroll month's first and last dates along
            ' with the pay month.
            Dim PartialIncreaseEmployeeMovements As List(Of EmployeeMovement) = GetMonthlyPartialIncreaseMovements(ClusterCode, PropertyCode, PayrollMonth.FirstDate, PayrollMonth.LastDate, PayMonth).ToList
            Dim PartialDecreaseEmployeeMovements As List(Of EmployeeMovement) = GetMonthlyPartialDecreaseMovements(ClusterCode, PropertyCode, PayrollMonth.FirstDate, PayrollMonth.LastDate, PayMonth).ToList

            CreateAccrualVacationPartialIncreaseOpenBalanceReconciliationDetails(STManager, MonthlypayrollvacationsList, BOVoucher, BOTCodeSources, MonthDaysModeCode,
                                                EmployeesVacationEntitlements, EmployeesWithRules, PartialIncreaseEmployeeMovements,
                                                               RecordNumber, ErrorRecordNumber)
            CreateAccrualVacationPartialDecreaseOpenBalanceReconciliationDetails(STManager, MonthlypayrollvacationsList, BOVoucher, BOTCodeSources, MonthDaysModeCode,
                                                EmployeesVacationEntitlements, EmployeesWithRules, PartialDecreaseEmployeeMovements,
                                                               RecordNumber, ErrorRecordNumber)


            CreateAccrualVacationPartialIncreaseAddedReconciliationDetails(STManager, MonthlypayrollvacationsList, BOVoucher, BOTCodeSources, MonthDaysModeCode,
                                                EmployeesVacationEntitlements, EmployeesWithRules, PartialIncreaseEmployeeMovements,
                                                               RecordNumber, ErrorRecordNumber)
            CreateAccrualVacationPartialDecreaseAddedReconciliationDetails(STManager, MonthlypayrollvacationsList, BOVoucher, BOTCodeSources, MonthDaysModeCode,
                                                EmployeesVacationEntitlements, EmployeesWithRules, PartialDecreaseEmployeeMovements,
                                                               RecordNumber, ErrorRecordNumber)

            CreateAccrualVacationPartialIncreaseAdejustmentReconciliationDetails(STManager, MonthlypayrollvacationsList, BOVoucher, BOTCodeSources, MonthDaysModeCode,
                                                EmployeesVacationEntitlements, EmployeesWithRules, PartialIncreaseEmployeeMovements,
                                                               RecordNumber, ErrorRecordNumber)
            CreateAccrualVacationPartialDecreaseAdjustmentReconciliationDetails(STManager, MonthlypayrollvacationsList, BOVoucher, BOTCodeSources, MonthDaysModeCode,
                                                EmployeesVacationEntitlements, EmployeesWithRules, PartialDecreaseEmployeeMovements,
                                                               RecordNumber, ErrorRecordNumber)

            CreateAccrualVacationPartialIncreasePaidReconciliationDetails(STManager, MonthlypayrollvacationsList, BOVoucher, BOTCodeSources, MonthDaysModeCode,
                                                EmployeesVacationEntitlements, EmployeesWithRules, PartialIncreaseEmployeeMovements,
                                                               RecordNumber, ErrorRecordNumber)
            CreateAccrualVacationPartialDecreasePaidReconciliationDetails(STManager, MonthlypayrollvacationsList, BOVoucher, BOTCodeSources, MonthDaysModeCode,
                                                EmployeesVacationEntitlements, EmployeesWithRules, PartialDecreaseEmployeeMovements,
                                                               RecordNumber, ErrorRecordNumber)

            CreateAccrualVacationPartialIncreaseTakenReconciliationDetails(STManager, MonthlypayrollvacationsList, BOVoucher, BOTCodeSources, MonthDaysModeCode,
                                                EmployeesVacationEntitlements, EmployeesWithRules, PartialIncreaseEmployeeMovements,
                                                               RecordNumber, ErrorRecordNumber)
            CreateAccrualVacationPartialDecreaseTakenReconciliationDetails(STManager, MonthlypayrollvacationsList, BOVoucher, BOTCodeSources, MonthDaysModeCode,
                                                EmployeesVacationEntitlements, EmployeesWithRules, PartialDecreaseEmployeeMovements,
                                                               RecordNumber, ErrorRecordNumber)

            CreateAccrualVacationTakenCostReconciliationDetailsForPartialIncreases(STManager, MonthlypayrollvacationsList, BOVoucher, BOTCodeSources, MonthDaysModeCode,
                                                EmployeesVacationEntitlements, EmployeesWithRules, PartialIncreaseEmployeeMovements, RecordNumber, ErrorRecordNumber)
            CreateAccrualVacationTakenCostReconciliationDetailsForPartialDecreases(STManager, MonthlypayrollvacationsList, BOVoucher, BOTCodeSources, MonthDaysModeCode,
                                                EmployeesVacationEntitlements, EmployeesWithRules, PartialDecreaseEmployeeMovements, RecordNumber, ErrorRecordNumber)

        End If

        ' An existing voucher is not inserted again. Its cleared and rebuilt details are persisted
        ' by the SaveChanges call below.
        If InsertBOVoucherFlag = True Then
            InsertBOVoucher(BOVoucher, False)
        End If
        ' The method saves only once, after all steps, so the changes it makes in memory are
        ' written together after the last step.
        SaveChanges(True)

    End Sub

    ''' <summary>
    ''' Checks that a voucher may be built for the month. Posted is checked before
    ''' PayrollCalculated, so a month that is both posted and uncalculated raises the closed-month
    ''' exception.
    ''' </summary>
    Private Sub ValidateCreateAccrualVacationVoucher(ClusterCode As String, PropertyCode As String, PayMonth As String)

        Dim PayrollMonth As PayrollMonth = GetPayrollMonth(ClusterCode, PropertyCode, PayMonth)
        If PayrollMonth.Posted = True Then
            Throw New CreateVoucherForClosedMonthException
        End If

        If PayrollMonth.PayrollCalculated = False Then
            Throw New CreateVoucherForUnCalculatedMonthException
        End If

    End Sub

    ''' <summary>
    ''' Writes the added vacation cost lines. For each employee rule that has a matching cost, it
    ''' posts the cost once against the rule's CR account and once against its DB account. When an
    ''' account is missing, the amount is sent to the error log instead. RecordNumber and
    ''' ErrorRecordNumber are ByRef, so the numbers used here carry over to the caller's later
    ''' steps.
    ''' </summary>
    Private Sub CreateAccrualVacation(STManager As IST, Monthlypayrollvacations As List(Of MonthlyPayrollVacation), ByRef BOVoucher As BOVoucher, BOTCodeSources As List(Of BOTCodeSource), MonthDaysModeCode As String,
                                      EmployeesVacationEntitlements As List(Of EmployeeVacationEntitlement), ByRef RecordNumber As Integer, ByRef ErrorRecordNumber As Integer, EmployeesWithRules As List(Of BOVoucherEmployeeMappingRule))
        ' The cost entries are worked out from the current vacations and the entitlements, with
        ' the month-days mode passed in. Each entry carries an employee number, a vacation type
        ' code and name, and a cost.
        Dim MonthlyPayrollVacationCosts As List(Of MonthlyPayrollVacationCost) = GetMonthlyPayrollVacationAddedCost(Monthlypayrollvacations, EmployeesVacationEntitlements, MonthDaysModeCode)
        ' Rules are kept only for employees with a cost entry of their own of the rule's
        ' vacation type.
        Dim EmployeesWithRulesList As List(Of BOVoucherEmployeeMappingRule) = EmployeesWithRules.Where(Function(X) MonthlyPayrollVacationCosts.Any(Function(C) C.EmployeeNumber = X.MonthlyPayroll.EmployeeNumber AndAlso C.VacationTypeCode = X.VacationTypeCode)).ToList
        For Each BOVoucherEmployeeMappingRule In EmployeesWithRulesList
            ' Each rule is matched to its employee's cost entry of its own vacation type.
            Dim MonthlyPayrollVacationCost As MonthlyPayrollVacationCost = MonthlyPayrollVacationCosts.Where(Function(X) X.EmployeeNumber = BOVoucherEmployeeMappingRule.MonthlyPayroll.EmployeeNumber AndAlso X.VacationTypeCode = BOVoucherEmployeeMappingRule.VacationTypeCode).FirstOrDefault
            ' The filter on EmployeesWithRulesList uses the same employee and vacation-type test
            ' as this lookup, so a match always exists here. If several entries share an employee
            ' and type, only the first one's cost is used.
            Dim Cost As Decimal = MonthlyPayrollVacationCost.Cost

            ' Both sides share this text and differ only by suffix. For a type named Annual the
            ' lines read "Vacation type: Annual-AP" and "Vacation type: Annual-Expense", which
            ' tells them apart in the voucher and in the error log.
            Dim DescriptionCore As String = "Vacation type: " & MonthlyPayrollVacationCost.VacationTypeName
            Dim Description As String
            Description = DescriptionCore & "-AP"
            ' Each side is checked on its own. A rule that lacks only one account still posts the
            ' other side and logs the full cost for the missing one.
            If BOVoucherEmployeeMappingRule.CRAccountNumber IsNot Nothing Then
                ' The credit call passes True for both flags and the debit call passes False for
                ' both. Apart from the description, these flags are the only arguments that differ
                ' between the two sides.
                UpdateVoucherDetails(STManager, BOVoucherEmployeeMappingRule, True, True, Cost, Description, RecordNumber, BOVoucher, MonthlyPayrollVacationCost.VacationTypeCode, BOTCodeSources, Nothing, Nothing, Nothing, False)
            Else
                InsertBOErrorLog(BOVoucherEmployeeMappingRule.MonthlyPayroll.ClusterCode, BOVoucherEmployeeMappingRule.MonthlyPayroll.PropertyCode, BOVoucherEmployeeMappingRule.MonthlyPayroll.EmployeeNumber, BOVoucher.VoucherTypeCode, BOVoucherEmployeeMappingRule.MonthlyPayroll.PayMonth, ErrorRecordNumber, Cost, Description, BOVoucher)
            End If
            ' The debit side reuses the same cost as the credit side, so with both accounts
            ' present each employee's entry contributes equal amounts to each side.
            Description = DescriptionCore & "-Expense"
            If BOVoucherEmployeeMappingRule.DBAccountNumber IsNot Nothing Then
                UpdateVoucherDetails(STManager, BOVoucherEmployeeMappingRule, False, False, Cost, Description, RecordNumber, BOVoucher, MonthlyPayrollVacationCost.VacationTypeCode, BOTCodeSources, Nothing, Nothing, Nothing, False)
            Else
                InsertBOErrorLog(BOVoucherEmployeeMappingRule.MonthlyPayroll.ClusterCode, BOVoucherEmployeeMappingRule.MonthlyPayroll.PropertyCode, BOVoucherEmployeeMappingRule.MonthlyPayroll.EmployeeNumber, BOVoucher.VoucherTypeCode, BOVoucherEmployeeMappingRule.MonthlyPayroll.PayMonth, ErrorRecordNumber, Cost, Description, BOVoucher)
            End If
        Next

    End Sub

End Class
End Namespace
