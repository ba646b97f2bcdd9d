' Turns partial-increase and partial-decrease vacation reconciliation costs into pairs of voucher
' lines on a shared BOVoucher. Each routine gets per-employee cost rows from its own cost builder
' and keeps the mapping rules of one rule code. For each rule it finds the cost row with the same
' payroll segment history and employee. A nonzero cost yields an AP line, which needs the credit
' account, and an expense line, which needs the debit account, both for the absolute amount. The
' cost's sign and the routine decide each line's isCrAccountType flag, and a missing account sends
' the same amount and comment to InsertBOErrorLog instead.
#Region "Imports"

Imports System.Transactions
Imports ApplicationGlobal
Imports Raldano.Daltedex.Base
Imports Raldano.Daltedex.Business.HR
Imports Raldano.Daltedex.Business.TK
Imports Raldano.Daltedex.Entities
Imports Raldano.Daltedex.Entities.Extensions
Imports Raldano.Daltedex.Entities.Extensions.SystemViews
Imports Raldano.Daltedex.EntityFramework
Imports Raldano.Daltedex.Interfaces.HR
Imports Raldano.Daltedex.Interfaces.PR
Imports Raldano.Daltedex.Interfaces.ST
Imports Raldano.Daltedex.Interfaces.TK
Imports Raldano.Daltedex.Persistence
Imports Raldano.Core

#End Region

Namespace Daltedex.Business.PR

    Partial Public Class PR
        Inherits BusinessManagerBase
        Implements IPR

#Region "Member Functions"

#Region "Private Functions"

        ''' <summary>
        ''' Posts the partial-increase reconciliation for every BO015 mapping rule. BOVoucher,
        ''' RecordNumber and ErrorRecordNumber are ByRef and go into every UpdateVoucherDetails and
        ''' InsertBOErrorLog call. Any numbering those calls keep therefore runs on from one rule to
        ''' the next and is visible to the caller afterwards.
        ''' </summary>
        Private Sub CreateAccrualVacationTakenCostReconciliationDetailsForPartialIncreases(ByVal STManager As Interfaces.ST.IST,
                                                                                           ByVal MonthlyPayrollsVacation As List(Of MonthlyPayrollVacation),
                                                                                           ByRef BOVoucher As BOVoucher,
                                                                                           ByVal BOTCodeSources As List(Of BOTCodeSource),
                                                                                           ByVal MonthDaysModeCode As String,
                                                                                           ByVal EmployeesVacationEntitlements As List(Of EmployeeVacationEntitlement),
                                                                                           ByVal EmployeesWithRules As List(Of BOVoucherEmployeeMappingRule),
                                                                                           ByVal PartialIncreases As List(Of EmployeeMovement),
                                                                                           ByRef RecordNumber As Integer,
                                                                                           ByRef ErrorRecordNumber As Integer)

            ' One signed cost row per employee and payroll segment history. The rows are built
            ' from the payroll vacation rows, the entitlements, the month-days mode and the
            ' partial-increase movements. This routine only reads them and never changes them.
            Dim MonthlyPayrollsVacationPartialIncreasesReconciliationsCost As List(Of MonthlyPayrollVacationCost)

            MonthlyPayrollsVacationPartialIncreasesReconciliationsCost =
                GetMonthlyPayrollVacationPartialIncreaseReconciliationCost(MonthlyPayrollsVacation:=MonthlyPayrollsVacation,
                                                                           EmployeesVacationEntitlements:=EmployeesVacationEntitlements,
                                                                           MonthDaysModeCode:=MonthDaysModeCode,
                                                                           PartialIncreases:=PartialIncreases)
            ' Subset of EmployeesWithRules that this routine posts. Rules with any other mapping
            ' code are ignored here.
            Dim EmployeesWithRules_Reconciliation As List(Of BOVoucherEmployeeMappingRule)

            ' If no rule has code BO015, the loop never runs. The voucher and both counters are
            ' then left exactly as the caller passed them.
            EmployeesWithRules_Reconciliation =
                EmployeesWithRules.
                Where(Function(EmployeeWithRule) EmployeeWithRule.
                                                    MappingRuleCode = ApplicationGlobal.BOMappingRules.BO015).ToList

            ' Each rule is handled independently. A missing account on one rule affects only that
            ' rule's lines, never the others.
            For Each EmployeeWithRule In EmployeesWithRules_Reconciliation

                Dim Cost As Decimal
                Dim MonthlyPayrollReconciliationsCost As MonthlyPayrollVacationCost
                Dim OperationComment As String

                ' The cost row must agree on six keys: segment history code, employee number, the
                ' segment's cluster and property, and the cluster and property reached through the
                ' segment history's Property. If several rows match, FirstOrDefault takes the
                ' first in list order.
                MonthlyPayrollReconciliationsCost =
                    (From X In MonthlyPayrollsVacationPartialIncreasesReconciliationsCost
                     Where (X.PayrollSegmentHistoryCode = EmployeeWithRule.MonthlyPayroll.PayrollSegmentHistory.Code) AndAlso
                     (X.EmployeeNumber = EmployeeWithRule.EmployeeNumber) AndAlso
                     (X.PayrollSegmentHistoryCodeClusterCode = EmployeeWithRule.MonthlyPayroll.PayrollSegmentHistory.ClusterCode) AndAlso
                     (X.PayrollSegmentHistoryCodePropertyCode = EmployeeWithRule.MonthlyPayroll.PayrollSegmentHistory.PropertyCode) AndAlso
                     (X.EmployeeNumberClusterCode = EmployeeWithRule.MonthlyPayroll.PayrollSegmentHistory.Property.Cluster.Code) AndAlso
                     (X.EmployeeNumberPropertyCode = EmployeeWithRule.MonthlyPayroll.PayrollSegmentHistory.Property.Code)).FirstOrDefault

                ' Cost keeps its sign at this point. The branches below choose the direction of
                ' both lines from that sign.
                Cost = MonthlyPayrollReconciliationsCost.Cost

                ' Every comment built below starts with the vacation type name, so each voucher
                ' line and error entry can be traced to its vacation type.
                OperationComment = "Vacation type: " & MonthlyPayrollReconciliationsCost.VacationTypeName

                ' Positive cost: the AP line gets isCrAccountType True and the expense line False.
                ' For example, Cost 250 gives two 250 lines with those flags. A cost of exactly
                ' zero matches neither branch, so no voucher line and no error entry are produced
                ' for that rule.
                If Cost > 0 Then

                    OperationComment = OperationComment & "-AP partial increase reconciliation for taken vacations"

                    ' The AP line is posted only when the rule has a credit account. Otherwise the
                    ' amount goes to the error log, and the expense line below is still attempted.
                    If EmployeeWithRule.CRAccountNumber IsNot Nothing Then

                        ' isCrCurrLocCostCenters is True for the AP line in both sign branches.
                        ' Only isCrAccountType changes with the sign.
                        UpdateVoucherDetails(STManager:=STManager,
                                             BillingItem:=EmployeeWithRule,
                                             isCrAccountType:=True,
                                             isCrCurrLocCostCenters:=True,
                                             Cost:=Cost,
                                             OperationComment:=OperationComment,
                                             RecordNumber:=RecordNumber,
                                             BOVoucher:=BOVoucher,
                                             VacationTypeCode:=MonthlyPayrollReconciliationsCost.VacationTypeCode,
                                             BOTCodeSources:=BOTCodeSources)
                    Else

                        ' The error entry is keyed by the payroll's cluster, property, employee
                        ' and pay month, plus the voucher type. It also carries the cost and
                        ' comment the voucher line would have had.
                        InsertBOErrorLog(ClusterCode:=EmployeeWithRule.MonthlyPayroll.ClusterCode,
                                         PropertyCode:=EmployeeWithRule.MonthlyPayroll.PropertyCode,
                                         EmployeeNumber:=EmployeeWithRule.MonthlyPayroll.EmployeeNumber,
                                         BOVoucherTypeCode:=BOVoucher.VoucherTypeCode,
                                         PayMonth:=EmployeeWithRule.MonthlyPayroll.PayMonth,
                                         ErrorRecordNumber:=ErrorRecordNumber,
                                         Cost:=Cost,
                                         OperationComment:=OperationComment,
                                         BOVoucher:=BOVoucher)
                    End If

                    ' The comment is rebuilt from the vacation type name rather than appended to,
                    ' because OperationComment already ends with the AP text.
                    OperationComment = "Vacation type: " & MonthlyPayrollReconciliationsCost.VacationTypeName & "-Expense partial increase reconciliation for taken vacations"

                    ' The expense line depends only on the debit account and not on how the AP
                    ' line went. One rule can therefore produce one voucher line and one error
                    ' entry.
                    If EmployeeWithRule.DBAccountNumber IsNot Nothing Then


                        ' isCrCurrLocCostCenters is False for the expense line in both sign
                        ' branches, the reverse of the AP line.
                        UpdateVoucherDetails(STManager:=STManager,
                                             BillingItem:=EmployeeWithRule,
                                             isCrAccountType:=False,
                                             isCrCurrLocCostCenters:=False,
                                             Cost:=Cost,
                                             OperationComment:=OperationComment,
                                             RecordNumber:=RecordNumber,
                                             BOVoucher:=BOVoucher,
                                             VacationTypeCode:=MonthlyPayrollReconciliationsCost.VacationTypeCode,
                                             BOTCodeSources:=BOTCodeSources)
                    Else
                        ' Same keys as the AP error entry. Only the comment text differs, so the
                        ' log shows which of the two lines could not be posted.
                        InsertBOErrorLog(ClusterCode:=EmployeeWithRule.MonthlyPayroll.ClusterCode,
                                         PropertyCode:=EmployeeWithRule.MonthlyPayroll.PropertyCode,
                                         EmployeeNumber:=EmployeeWithRule.MonthlyPayroll.EmployeeNumber,
                                         BOVoucherTypeCode:=BOVoucher.VoucherTypeCode,
                                         PayMonth:=EmployeeWithRule.MonthlyPayroll.PayMonth,
                                         ErrorRecordNumber:=ErrorRecordNumber,
                                         Cost:=Cost,
                                         OperationComment:=OperationComment,
                                         BOVoucher:=BOVoucher)
                    End If

                Else

                    ' Negative cost: both lines carry the absolute amount with the flags swapped,
                    ' so the AP line gets False and the expense line True. For example, Cost -80
                    ' gives two 80 lines in the opposite direction to a positive cost.
                    If Cost < 0 Then

                        ' From here on the amount passed on is never negative. Direction is
                        ' carried only by isCrAccountType.
                        Cost = System.Math.Abs(Cost)

                        ' The comment starts again from the vacation type name, so negative-cost
                        ' lines get the same text as positive-cost lines.
                        OperationComment = "Vacation type: " & MonthlyPayrollReconciliationsCost.VacationTypeName
                        OperationComment = OperationComment & "-AP partial increase reconciliation for taken vacations"

                        ' Same credit-account gate as the positive branch. A missing account logs
                        ' the absolute amount instead.
                        If EmployeeWithRule.CRAccountNumber IsNot Nothing Then

                            ' Reversed flag: the AP line has isCrAccountType False, while
                            ' isCrCurrLocCostCenters stays True as in the positive branch.
                            UpdateVoucherDetails(STManager:=STManager,
                                                 BillingItem:=EmployeeWithRule,
                                                 isCrAccountType:=False,
                                                 isCrCurrLocCostCenters:=True,
                                                 Cost:=Cost,
                                                 OperationComment:=OperationComment,
                                                 RecordNumber:=RecordNumber,
                                                 BOVoucher:=BOVoucher,
                                                 VacationTypeCode:=MonthlyPayrollReconciliationsCost.VacationTypeCode,
                                                 BOTCodeSources:=BOTCodeSources)
                        Else

                            ' Logged with the absolute amount, so the error entry does not show
                            ' the original negative sign.
                            InsertBOErrorLog(ClusterCode:=EmployeeWithRule.MonthlyPayroll.ClusterCode,
                                             PropertyCode:=EmployeeWithRule.MonthlyPayroll.PropertyCode,
                                             EmployeeNumber:=EmployeeWithRule.MonthlyPayroll.EmployeeNumber,
                                             BOVoucherTypeCode:=BOVoucher.VoucherTypeCode,
                                             PayMonth:=EmployeeWithRule.MonthlyPayroll.PayMonth,
                                             ErrorRecordNumber:=ErrorRecordNumber,
                                             Cost:=Cost,
                                             OperationComment:=OperationComment,
                                             BOVoucher:=BOVoucher)
                        End If

                        ' The AP text is replaced with the expense text before the debit-account
                        ' check.
                        OperationComment = "Vacation type: " & MonthlyPayrollReconciliationsCost.VacationTypeName & "-Expense partial increase reconciliation for taken vacations"

                        ' Checked regardless of whether the AP line was posted or logged.
                        If EmployeeWithRule.DBAccountNumber IsNot Nothing Then

                            ' Reversed flag: the expense line has isCrAccountType True, while
                            ' isCrCurrLocCostCenters stays False.
                            UpdateVoucherDetails(STManager:=STManager,
                                                 BillingItem:=EmployeeWithRule,
                                                 isCrAccountType:=True,
                                                 isCrCurrLocCostCenters:=False,
                                                 Cost:=Cost,
                                                 OperationComment:=OperationComment,
                                                 RecordNumber:=RecordNumber,
                                                 BOVoucher:=BOVoucher,
                                                 VacationTypeCode:=MonthlyPayrollReconciliationsCost.VacationTypeCode,
                                                 BOTCodeSources:=BOTCodeSources)
                        Else

                            ' Logged with the absolute amount and the expense comment when the
                            ' rule has no debit account.
                            InsertBOErrorLog(ClusterCode:=EmployeeWithRule.MonthlyPayroll.ClusterCode,
                                             PropertyCode:=EmployeeWithRule.MonthlyPayroll.PropertyCode,
                                             EmployeeNumber:=EmployeeWithRule.MonthlyPayroll.EmployeeNumber,
                                             BOVoucherTypeCode:=BOVoucher.VoucherTypeCode,
                                             PayMonth:=EmployeeWithRule.MonthlyPayroll.PayMonth,
                                             ErrorRecordNumber:=ErrorRecordNumber,
                                             Cost:=Cost,
                                             OperationComment:=OperationComment,
                                             BOVoucher:=BOVoucher)
                        End If
                    End If
                End If
            Next
        End Sub

        ''' <summary>
        ''' Posts the partial-decrease reconciliation for every BO016 mapping rule, with the same
        ''' matching, gating and error logging as the increase routine. The flags are mirrored: a
        ''' positive cost gives the AP line isCrAccountType False and the expense line True, and a
        ''' negative cost gives the reverse. The same signed amount therefore lands on opposite
        ''' sides in the two routines.
        ''' </summary>
        Private Sub CreateAccrualVacationTakenCostReconciliationDetailsForPartialDecreases(ByVal STManager As Interfaces.ST.IST,
                                                                                           ByVal MonthlyPayrollsVacation As List(Of MonthlyPayrollVacation),
                                                                                           ByRef BOVoucher As BOVoucher,
                                                                                           ByVal BOTCodeSources As List(Of BOTCodeSource),
                                                                                           ByVal MonthDaysModeCode As String,
                                                                                           ByVal EmployeesVacationEntitlements As List(Of EmployeeVacationEntitlement),
                                                                                           ByVal EmployeesWithRules As List(Of BOVoucherEmployeeMappingRule),
                                                                                           ByVal PartialDecreases As List(Of EmployeeMovement),
                                                                                           ByRef RecordNumber As Integer,
                                                                                           ByRef ErrorRecordNumber As Integer)

            ' Signed cost rows built from the partial-decrease movements instead of the increases.
            ' The key fields are the same, so the same six-key match applies.
            Dim MonthlyPayrollsVacationPartialDecreasesReconciliationsCost As List(Of MonthlyPayrollVacationCost)

            ' All cost figures come from
            ' GetMonthlyPayrollVacationPartialDecreaseReconciliationCost. This routine only
            ' chooses sides and accounts for them.
            MonthlyPayrollsVacationPartialDecreasesReconciliationsCost =
                GetMonthlyPayrollVacationPartialDecreaseReconciliationCost(MonthlyPayrollsVacation:=MonthlyPayrollsVacation,
                                                                           EmployeesVacationEntitlements:=EmployeesVacationEntitlements,
                                                                           MonthDaysModeCode:=MonthDaysModeCode,
                                                                           PartialDecreases:=PartialDecreases)
            ' Rules this routine posts. A rule with any other mapping code, including BO015, is
            ' skipped here.
            Dim EmployeesWithRules_Reconciliation As List(Of BOVoucherEmployeeMappingRule)

            ' An empty filter result leaves the voucher and both counters untouched.
            EmployeesWithRules_Reconciliation =
                EmployeesWithRules.
                Where(Function(EmployeeWithRule) EmployeeWithRule.
                                                    MappingRuleCode = ApplicationGlobal.BOMappingRules.BO016).ToList

            ' Each BO016 rule is posted on its own, using the shared ByRef voucher and counters.
            For Each EmployeeWithRule In EmployeesWithRules_Reconciliation

                Dim Cost As Decimal
                Dim MonthlyPayrollReconciliationsCost As MonthlyPayrollVacationCost
                Dim OperationComment As String

                ' Six-key match on segment history code, employee number, and segment and employee
                ' cluster and property. The first matching row wins.
                MonthlyPayrollReconciliationsCost =
                    (From X In MonthlyPayrollsVacationPartialDecreasesReconciliationsCost
                     Where (X.PayrollSegmentHistoryCode = EmployeeWithRule.MonthlyPayroll.PayrollSegmentHistory.Code) AndAlso
                     (X.EmployeeNumber = EmployeeWithRule.EmployeeNumber) AndAlso
                     (X.PayrollSegmentHistoryCodeClusterCode = EmployeeWithRule.MonthlyPayroll.PayrollSegmentHistory.ClusterCode) AndAlso
                     (X.PayrollSegmentHistoryCodePropertyCode = EmployeeWithRule.MonthlyPayroll.PayrollSegmentHistory.PropertyCode) AndAlso
                     (X.EmployeeNumberClusterCode = EmployeeWithRule.MonthlyPayroll.PayrollSegmentHistory.Property.Cluster.Code) AndAlso
                     (X.EmployeeNumberPropertyCode = EmployeeWithRule.MonthlyPayroll.PayrollSegmentHistory.Property.Code)).FirstOrDefault

                ' Signed cost. Its sign and the fact that this is the decrease routine together
                ' fix the direction of both lines.
                Cost = MonthlyPayrollReconciliationsCost.Cost

                ' Every comment built below starts with the vacation type name.
                OperationComment = "Vacation type: " & MonthlyPayrollReconciliationsCost.VacationTypeName

                ' Positive cost: the AP line gets isCrAccountType False and the expense line True,
                ' the mirror of the increase routine. For example, Cost 40 gives two 40 lines. A
                ' zero cost falls through both branches and posts nothing.
                If Cost > 0 Then

                    ' The AP comment for decreases differs from the increase text only in the word
                    ' "decrease".
                    OperationComment = OperationComment & "-AP partial decrease reconciliation for taken vacations"

                    ' The AP line needs a credit account. Without one, the amount is logged and
                    ' the expense line is still tried.
                    If EmployeeWithRule.CRAccountNumber IsNot Nothing Then

                        ' isCrCurrLocCostCenters stays True for the AP line in both branches,
                        ' while isCrAccountType is False here.
                        UpdateVoucherDetails(STManager:=STManager,
                                             BillingItem:=EmployeeWithRule,
                                             isCrAccountType:=False,
                                             isCrCurrLocCostCenters:=True,
                                             Cost:=Cost,
                                             OperationComment:=OperationComment,
                                             RecordNumber:=RecordNumber,
                                             BOVoucher:=BOVoucher,
                                             VacationTypeCode:=MonthlyPayrollReconciliationsCost.VacationTypeCode,
                                             BOTCodeSources:=BOTCodeSources)
                    Else

                        ' Error entry with the rule's payroll keys and voucher type, carrying the
                        ' cost and AP comment.
                        InsertBOErrorLog(ClusterCode:=EmployeeWithRule.MonthlyPayroll.ClusterCode,
                                         PropertyCode:=EmployeeWithRule.MonthlyPayroll.PropertyCode,
                                         EmployeeNumber:=EmployeeWithRule.MonthlyPayroll.EmployeeNumber,
                                         BOVoucherTypeCode:=BOVoucher.VoucherTypeCode,
                                         PayMonth:=EmployeeWithRule.MonthlyPayroll.PayMonth,
                                         ErrorRecordNumber:=ErrorRecordNumber,
                                         Cost:=Cost,
                                         OperationComment:=OperationComment,
                                         BOVoucher:=BOVoucher)
                    End If

                    ' The comment is rebuilt from the vacation type name because the current value
                    ' ends with the AP text.
                    OperationComment = "Vacation type: " & MonthlyPayrollReconciliationsCost.VacationTypeName & "-Expense partial decrease reconciliation for taken vacations"

                    ' The expense line depends only on the debit account, independently of the AP
                    ' outcome.
                    If EmployeeWithRule.DBAccountNumber IsNot Nothing Then


                        ' The expense line gets isCrAccountType True here, the mirror of the
                        ' increase routine's positive branch.
                        UpdateVoucherDetails(STManager:=STManager,
                                             BillingItem:=EmployeeWithRule,
                                             isCrAccountType:=True,
                                             isCrCurrLocCostCenters:=False,
                                             Cost:=Cost,
                                             OperationComment:=OperationComment,
                                             RecordNumber:=RecordNumber,
                                             BOVoucher:=BOVoucher,
                                             VacationTypeCode:=MonthlyPayrollReconciliationsCost.VacationTypeCode,
                                             BOTCodeSources:=BOTCodeSources)
                    Else
                        ' Same keys as the AP error entry, with the expense comment, so the log
                        ' tells the two missing lines apart.
                        InsertBOErrorLog(ClusterCode:=EmployeeWithRule.MonthlyPayroll.ClusterCode,
                                         PropertyCode:=EmployeeWithRule.MonthlyPayroll.PropertyCode,
                                         EmployeeNumber:=EmployeeWithRule.MonthlyPayroll.EmployeeNumber,
                                         BOVoucherTypeCode:=BOVoucher.VoucherTypeCode,
                                         PayMonth:=EmployeeWithRule.MonthlyPayroll.PayMonth,
                                         ErrorRecordNumber:=ErrorRecordNumber,
                                         Cost:=Cost,
                                         OperationComment:=OperationComment,
                                         BOVoucher:=BOVoucher)
                    End If

                Else

                    ' Negative cost: the absolute amount is posted with the AP line True and the
                    ' expense line False. For example, Cost -15 gives two 15 lines, matching the
                    ' increase routine's positive-cost flags.
                    If Cost < 0 Then

                        ' From here the amount is non-negative and only the flags carry direction.
                        Cost = System.Math.Abs(Cost)

                        ' The comment restarts from the vacation type name so the text matches the
                        ' positive branch.
                        OperationComment = "Vacation type: " & MonthlyPayrollReconciliationsCost.VacationTypeName
                        OperationComment = OperationComment & "-AP partial decrease reconciliation for taken vacations"

                        ' Same credit-account gate. A missing account logs the absolute amount.
                        If EmployeeWithRule.CRAccountNumber IsNot Nothing Then

                            ' The AP line has isCrAccountType True and isCrCurrLocCostCenters
                            ' True.
                            UpdateVoucherDetails(STManager:=STManager,
                                                 BillingItem:=EmployeeWithRule,
                                                 isCrAccountType:=True,
                                                 isCrCurrLocCostCenters:=True,
                                                 Cost:=Cost,
                                                 OperationComment:=OperationComment,
                                                 RecordNumber:=RecordNumber,
                                                 BOVoucher:=BOVoucher,
                                                 VacationTypeCode:=MonthlyPayrollReconciliationsCost.VacationTypeCode,
                                                 BOTCodeSources:=BOTCodeSources)
                        Else

                            ' Logged with the absolute amount rather than the original negative
                            ' value.
                            InsertBOErrorLog(ClusterCode:=EmployeeWithRule.MonthlyPayroll.ClusterCode,
                                             PropertyCode:=EmployeeWithRule.MonthlyPayroll.PropertyCode,
                                             EmployeeNumber:=EmployeeWithRule.MonthlyPayroll.EmployeeNumber,
                                             BOVoucherTypeCode:=BOVoucher.VoucherTypeCode,
                                             PayMonth:=EmployeeWithRule.MonthlyPayroll.PayMonth,
                                             ErrorRecordNumber:=ErrorRecordNumber,
                                             Cost:=Cost,
                                             OperationComment:=OperationComment,
                                             BOVoucher:=BOVoucher)
                        End If

                        ' The AP text is replaced by the expense text before the debit-account
                        ' check.
                        OperationComment = "Vacation type: " & MonthlyPayrollReconciliationsCost.VacationTypeName & "-Expense partial decrease reconciliation for taken vacations"

                        ' Checked whether or not the AP line was posted.
                        If EmployeeWithRule.DBAccountNumber IsNot Nothing Then

                            ' The expense line has isCrAccountType False and
                            ' isCrCurrLocCostCenters False.
                            UpdateVoucherDetails(STManager:=STManager,
                                                 BillingItem:=EmployeeWithRule,
                                                 isCrAccountType:=False,
                                                 isCrCurrLocCostCenters:=False,
                                                 Cost:=Cost,
                                                 OperationComment:=OperationComment,
                                                 RecordNumber:=RecordNumber,
                                                 BOVoucher:=BOVoucher,
                                                 VacationTypeCode:=MonthlyPayrollReconciliationsCost.VacationTypeCode,
                                                 BOTCodeSources:=BOTCodeSources)
                        Else

                            ' Logged with the absolute amount and the expense comment when the
                            ' rule has no debit account.
                            InsertBOErrorLog(ClusterCode:=EmployeeWithRule.MonthlyPayroll.ClusterCode,
                                             PropertyCode:=EmployeeWithRule.MonthlyPayroll.PropertyCode,
                                             EmployeeNumber:=EmployeeWithRule.MonthlyPayroll.EmployeeNumber,
                                             BOVoucherTypeCode:=BOVoucher.VoucherTypeCode,
                                             PayMonth:=EmployeeWithRule.MonthlyPayroll.PayMonth,
                                             ErrorRecordNumber:=ErrorRecordNumber,
                                             Cost:=Cost,
                                             OperationComment:=OperationComment,
                                             BOVoucher:=BOVoucher)
                        End If
                    End If
                End If
            Next
        End Sub

#End Region

#End Region

    End Class

End Namespace
