' Builds the voucher lines that reconcile accrued vacation cost after partial increases and
' partial decreases, for adjustment, paid and taken vacations. Each of the five subs first asks a
' cost method of this class for a list of costs by vacation type. It then walks the mapping rules
' that pass its own filter, looks up the cost for each rule's vacation type and writes a pair of
' lines: an AP line against the rule's credit account and an expense line against its debit
' account. A side whose account number is Nothing goes to InsertBOErrorLog with the same amount
' and text instead of UpdateVoucherDetails. The adjustment and paid subs branch on the sign of the
' cost and skip zero, while the taken subs post the cost as it stands.
Imports Raldano.Daltedex.Interfaces.ST
Imports Raldano.Daltedex.Interfaces.PR
Imports Raldano.Daltedex.Entities


Imports Raldano.Daltedex.Base
Imports Raldano.Daltedex.Interfaces.HR
Imports Raldano.Daltedex.Interfaces.TK
Imports System.Transactions
Imports Raldano.Daltedex.Entities.Extensions.SystemViews
Imports Raldano.Daltedex.Persistence
Imports Raldano.Daltedex.Entities.Extensions
Imports System.Data.Entity
Imports Raldano.Daltedex.Business.TK

Namespace Daltedex.Business.PR
    Partial Public Class PR
        Inherits BusinessManagerBase
        Implements IPR

#Region " Methods "

#Region " Accrual Vacation "

        ''' <summary>
        ''' Posts the adjustment-vacation partial-decrease reconciliation for each rule whose
        ''' MonthlyPayrollVacationTop1 and EmployeeMovementTop1 are both Nothing. RecordNumber,
        ''' ErrorRecordNumber and BOVoucher are never reassigned here; they are only forwarded to
        ''' UpdateVoucherDetails and InsertBOErrorLog. A positive cost gives flags (True, True) on
        ''' AP and (False, False) on expense. A negative cost gives (False, True) and (True, False)
        ''' on its absolute value, and zero writes nothing.
        ''' </summary>
        Private Sub CreateAccrualVacationPartialDecreaseAdjustmentReconciliationDetails(ByVal STManager As IST, ByVal MonthlyPayrollsVacation As List(Of MonthlyPayrollVacation), _
      ByRef BOVoucher As Raldano.Daltedex.Entities.BOVoucher, ByVal BOTCodeSources As List(Of BOTCodeSource), ByVal MonthDaysModeCode As String, _
      ByVal EmployeesVacationEntitlements As List(Of EmployeeVacationEntitlement), ByVal EmployeesWithRules As List(Of BOVoucherEmployeeMappingRule), ByVal PartialDecreases As List(Of EmployeeMovement), ByRef RecordNumber As Integer, ByRef ErrorRecordNumber As Integer)
            ' The cost list is computed once, from the payroll vacations, entitlements, partial
            ' decreases and month-days mode, and reused for every rule in the loop; only
            ' VacationTypeCode, VacationTypeName and Cost are read from its entries.
            Dim MonthlyPayrollVacationCosts As List(Of MonthlyPayrollVacationCost) = Me.GetMonthlyPayrollVacationAdjustmentPartialDecreaseReconciliationCost(MonthlyPayrollsVacation, _
            EmployeesVacationEntitlements, PartialDecreases, MonthDaysModeCode)

            ' ToList copies EmployeesWithRules, so the filtered loop runs over a snapshot of the
            ' rules taken when the loop starts. Only rules with no MonthlyPayrollVacationTop1 and
            ' no EmployeeMovementTop1 get lines from this sub.
            For Each BOVoucherEmployeeMappingRule In EmployeesWithRules.ToList() _
          .Where(Function(GroupByItems) GroupByItems.MonthlyPayrollVacationTop1 Is Nothing _
          AndAlso GroupByItems.EmployeeMovementTop1 Is Nothing)

                ' FirstOrDefault takes the first cost entry for the rule's vacation type, and Cost
                ' and VacationTypeName are read from it without a check. The cost list must
                ' therefore hold an entry for every vacation type among the filtered rules, or a
                ' null reference error is raised here.
                Dim MonthlyPayrollVacationCost As MonthlyPayrollVacationCost = MonthlyPayrollVacationCosts _
         .Where(Function(GroupByItems) GroupByItems.VacationTypeCode = BOVoucherEmployeeMappingRule.VacationTypeCode).FirstOrDefault()
                Dim VacationAdjustmentPartialDecreaseReconciliationCost As Decimal = MonthlyPayrollVacationCost.Cost

                ' Both lines of the pair share this prefix; for a vacation type named Annual the
                ' AP text becomes "Vacation type: Annual-AP partial decrease reconciliation for
                ' adjustment vacations".
                Dim DescriptionPrefix As String = "Vacation type: " + MonthlyPayrollVacationCost.VacationTypeName

                Dim Description As String
                ' A positive cost posts with the first flag True on the AP side and False on the
                ' expense side. Throughout this file, the second flag is True for every AP line
                ' and False for every expense line.
                If VacationAdjustmentPartialDecreaseReconciliationCost > 0 Then
                    Description = DescriptionPrefix + "-AP partial decrease reconciliation for adjustment vacations"
                    ' The AP line needs the rule's credit account. Without one, the amount and
                    ' text are logged under the rule's payroll cluster, property, employee and pay
                    ' month and the voucher's type code, and no AP line is written.
                    If BOVoucherEmployeeMappingRule.CRAccountNumber IsNot Nothing Then
                        Me.UpdateVoucherDetails(STManager, BOVoucherEmployeeMappingRule, True, True, _
                                VacationAdjustmentPartialDecreaseReconciliationCost, Description, RecordNumber, BOVoucher, MonthlyPayrollVacationCost.VacationTypeCode, BOTCodeSources)
                    Else
                        ' The error log reads the rule's MonthlyPayroll, so that must be set on
                        ' any rule that lacks an account number.
                        Me.InsertBOErrorLog(BOVoucherEmployeeMappingRule.MonthlyPayroll.ClusterCode, BOVoucherEmployeeMappingRule.MonthlyPayroll.PropertyCode, _
                        BOVoucherEmployeeMappingRule.MonthlyPayroll.EmployeeNumber, BOVoucher.VoucherTypeCode, BOVoucherEmployeeMappingRule.MonthlyPayroll.PayMonth, ErrorRecordNumber, _
                        VacationAdjustmentPartialDecreaseReconciliationCost, Description, BOVoucher)
                    End If
                    ' The expense side is decided on its own, so one side of the pair can be
                    ' posted while the other is logged as an error.
                    Description = DescriptionPrefix + "-Expense partial decrease reconciliation for adjustment vacations"
                    ' The expense line needs the rule's debit account; a missing one sends this
                    ' side's amount to the error log instead.
                    If BOVoucherEmployeeMappingRule.DBAccountNumber IsNot Nothing Then
                        Me.UpdateVoucherDetails(STManager, BOVoucherEmployeeMappingRule, False, False, _
                                VacationAdjustmentPartialDecreaseReconciliationCost, Description, RecordNumber, BOVoucher, MonthlyPayrollVacationCost.VacationTypeCode, BOTCodeSources)
                    Else
                        Me.InsertBOErrorLog(BOVoucherEmployeeMappingRule.MonthlyPayroll.ClusterCode, BOVoucherEmployeeMappingRule.MonthlyPayroll.PropertyCode, _
                        BOVoucherEmployeeMappingRule.MonthlyPayroll.EmployeeNumber, BOVoucher.VoucherTypeCode, BOVoucherEmployeeMappingRule.MonthlyPayroll.PayMonth, ErrorRecordNumber, _
                        VacationAdjustmentPartialDecreaseReconciliationCost, Description, BOVoucher)
                    End If
                ElseIf VacationAdjustmentPartialDecreaseReconciliationCost < 0 Then
                    VacationAdjustmentPartialDecreaseReconciliationCost = Math.Abs(VacationAdjustmentPartialDecreaseReconciliationCost)
                    Dim ReverseDescription As String
                    ReverseDescription = DescriptionPrefix + "-AP parital decrease reconciliation for adjustment vacations"
                    ' In this branch, the error log also receives the absolute amount rather than
                    ' the original negative cost.
                    If BOVoucherEmployeeMappingRule.CRAccountNumber IsNot Nothing Then
                        Me.UpdateVoucherDetails(STManager, BOVoucherEmployeeMappingRule, False, True, _
                                VacationAdjustmentPartialDecreaseReconciliationCost, ReverseDescription, RecordNumber, BOVoucher, MonthlyPayrollVacationCost.VacationTypeCode, BOTCodeSources)
                    Else
                        Me.InsertBOErrorLog(BOVoucherEmployeeMappingRule.MonthlyPayroll.ClusterCode, BOVoucherEmployeeMappingRule.MonthlyPayroll.PropertyCode, _
                        BOVoucherEmployeeMappingRule.MonthlyPayroll.EmployeeNumber, BOVoucher.VoucherTypeCode, BOVoucherEmployeeMappingRule.MonthlyPayroll.PayMonth, ErrorRecordNumber, _
                        VacationAdjustmentPartialDecreaseReconciliationCost, ReverseDescription, BOVoucher)
                    End If
                    ' This is the expense side of the reversed pair, again gated on the debit
                    ' account alone.
                    ReverseDescription = DescriptionPrefix + "-Expense partial decrease reconciliation for adjustment vacations"
                    If BOVoucherEmployeeMappingRule.DBAccountNumber IsNot Nothing Then
                        Me.UpdateVoucherDetails(STManager, BOVoucherEmployeeMappingRule, True, False, _
                                VacationAdjustmentPartialDecreaseReconciliationCost, ReverseDescription, RecordNumber, BOVoucher, MonthlyPayrollVacationCost.VacationTypeCode, BOTCodeSources)
                    Else
                        Me.InsertBOErrorLog(BOVoucherEmployeeMappingRule.MonthlyPayroll.ClusterCode, BOVoucherEmployeeMappingRule.MonthlyPayroll.PropertyCode, _
                        BOVoucherEmployeeMappingRule.MonthlyPayroll.EmployeeNumber, BOVoucher.VoucherTypeCode, BOVoucherEmployeeMappingRule.MonthlyPayroll.PayMonth, ErrorRecordNumber, _
                        VacationAdjustmentPartialDecreaseReconciliationCost, ReverseDescription, BOVoucher)
                    End If
                End If
            Next

        End Sub
        ''' <summary>
        ''' Posts the paid-vacation partial-increase reconciliation for rules whose
        ''' MonthlyPayrollVacationTop2 and EmployeeMovementTop1 are both Nothing. Its flag patterns
        ''' are the reverse of the decrease subs. A positive cost gives (False, True) on AP and
        ''' (True, False) on expense, a negative cost gives (True, True) and (False, False) on its
        ''' absolute value, and zero writes nothing.
        ''' </summary>
        Private Sub CreateAccrualVacationPartialIncreasePaidReconciliationDetails(ByVal STManager As IST, ByVal MonthlyPayrollsVacation As List(Of MonthlyPayrollVacation), _
      ByRef BOVoucher As Raldano.Daltedex.Entities.BOVoucher, ByVal BOTCodeSources As List(Of BOTCodeSource), ByVal MonthDaysModeCode As String, _
      ByVal EmployeesVacationEntitlements As List(Of EmployeeVacationEntitlement), ByVal EmployeesWithRules As List(Of BOVoucherEmployeeMappingRule), ByVal PartialIncreases As List(Of EmployeeMovement), ByRef RecordNumber As Integer, ByRef ErrorRecordNumber As Integer)
            ' This is the cost list for paid vacations under partial increases; it is built once
            ' before the loop from the same four inputs the other subs use.
            Dim MonthlyPayrollVacationCosts As List(Of MonthlyPayrollVacationCost) = Me.GetMonthlyPayrollVacationPaidPartialIncreaseReconciliationCost(MonthlyPayrollsVacation, _
            EmployeesVacationEntitlements, PartialIncreases, MonthDaysModeCode)
            ' Paid rules are filtered on MonthlyPayrollVacationTop2 rather than Top1, and
            ' EmployeeMovementTop1 must still be Nothing.
            For Each BOVoucherEmployeeMappingRule In EmployeesWithRules.ToList() _
          .Where(Function(GroupByItems) GroupByItems.MonthlyPayrollVacationTop2 Is Nothing _
          AndAlso GroupByItems.EmployeeMovementTop1 Is Nothing)

                ' This lookup has the same contract as in the other subs: a matching entry must
                ' exist for each filtered rule's vacation type.
                Dim MonthlyPayrollVacationCost As MonthlyPayrollVacationCost = MonthlyPayrollVacationCosts _
         .Where(Function(GroupByItems) GroupByItems.VacationTypeCode = BOVoucherEmployeeMappingRule.VacationTypeCode).FirstOrDefault()
                Dim VacationPaidPartialIncreaseReconciliationCost As Decimal = MonthlyPayrollVacationCost.Cost

                Dim DescriptionPrefix As String = "Vacation type: " + MonthlyPayrollVacationCost.VacationTypeName

                Dim Description As String
                ' For a cost of 80 with both accounts present, this writes an AP line of 80 with
                ' (False, True) and an expense line of 80 with (True, False).
                If VacationPaidPartialIncreaseReconciliationCost > 0 Then

                    Description = DescriptionPrefix + "-AP partial increase reconciliation for paid vacations"
                    ' Without a credit account, the AP amount is logged as an error for this
                    ' rule's payroll and is not posted.
                    If BOVoucherEmployeeMappingRule.CRAccountNumber IsNot Nothing Then
                        Me.UpdateVoucherDetails(STManager, BOVoucherEmployeeMappingRule, False, True, _
                               VacationPaidPartialIncreaseReconciliationCost, Description, RecordNumber, BOVoucher, MonthlyPayrollVacationCost.VacationTypeCode, BOTCodeSources)
                    Else
                        Me.InsertBOErrorLog(BOVoucherEmployeeMappingRule.MonthlyPayroll.ClusterCode, BOVoucherEmployeeMappingRule.MonthlyPayroll.PropertyCode, _
                        BOVoucherEmployeeMappingRule.MonthlyPayroll.EmployeeNumber, BOVoucher.VoucherTypeCode, BOVoucherEmployeeMappingRule.MonthlyPayroll.PayMonth, ErrorRecordNumber, _
                        VacationPaidPartialIncreaseReconciliationCost, Description, BOVoucher)
                    End If
                    Description = DescriptionPrefix + "-Expense partial increase reconciliation for paid vacations"
                    ' The debit account check is independent of the credit check above; each side
                    ' falls back to the error log separately.
                    If BOVoucherEmployeeMappingRule.DBAccountNumber IsNot Nothing Then
                        Me.UpdateVoucherDetails(STManager, BOVoucherEmployeeMappingRule, True, False, _
                               VacationPaidPartialIncreaseReconciliationCost, Description, RecordNumber, BOVoucher, MonthlyPayrollVacationCost.VacationTypeCode, BOTCodeSources)
                    Else
                        Me.InsertBOErrorLog(BOVoucherEmployeeMappingRule.MonthlyPayroll.ClusterCode, BOVoucherEmployeeMappingRule.MonthlyPayroll.PropertyCode, _
                        BOVoucherEmployeeMappingRule.MonthlyPayroll.EmployeeNumber, BOVoucher.VoucherTypeCode, BOVoucherEmployeeMappingRule.MonthlyPayroll.PayMonth, ErrorRecordNumber, _
                        VacationPaidPartialIncreaseReconciliationCost, Description, BOVoucher)
                    End If
                ElseIf VacationPaidPartialIncreaseReconciliationCost < 0 Then
                    ' For a cost of -80, the amount becomes 80 and the flags switch to (True,
                    ' True) on AP and (False, False) on expense, the same pattern a positive cost
                    ' gets in the decrease subs.
                    VacationPaidPartialIncreaseReconciliationCost = Math.Abs(VacationPaidPartialIncreaseReconciliationCost)
                    Dim ReverseDescription As String
                    ReverseDescription = DescriptionPrefix + "-AP parital increase reconciliation for paid vacations"
                    ' The reversed AP line still depends on the credit account; otherwise the
                    ' absolute amount is logged.
                    If BOVoucherEmployeeMappingRule.CRAccountNumber IsNot Nothing Then
                        Me.UpdateVoucherDetails(STManager, BOVoucherEmployeeMappingRule, True, True, _
                               VacationPaidPartialIncreaseReconciliationCost, ReverseDescription, RecordNumber, BOVoucher, MonthlyPayrollVacationCost.VacationTypeCode, BOTCodeSources)
                    Else
                        Me.InsertBOErrorLog(BOVoucherEmployeeMappingRule.MonthlyPayroll.ClusterCode, BOVoucherEmployeeMappingRule.MonthlyPayroll.PropertyCode, _
                        BOVoucherEmployeeMappingRule.MonthlyPayroll.EmployeeNumber, BOVoucher.VoucherTypeCode, BOVoucherEmployeeMappingRule.MonthlyPayroll.PayMonth, ErrorRecordNumber, _
                        VacationPaidPartialIncreaseReconciliationCost, ReverseDescription, BOVoucher)
                    End If
                    ReverseDescription = DescriptionPrefix + "-Expense partial increse reconciliation for paid vacations"
                    ' The reversed expense line still depends on the debit account.
                    If BOVoucherEmployeeMappingRule.DBAccountNumber IsNot Nothing Then
                        Me.UpdateVoucherDetails(STManager, BOVoucherEmployeeMappingRule, False, False, _
                               VacationPaidPartialIncreaseReconciliationCost, ReverseDescription, RecordNumber, BOVoucher, MonthlyPayrollVacationCost.VacationTypeCode, BOTCodeSources)
                    Else
                        Me.InsertBOErrorLog(BOVoucherEmployeeMappingRule.MonthlyPayroll.ClusterCode, BOVoucherEmployeeMappingRule.MonthlyPayroll.PropertyCode, _
                        BOVoucherEmployeeMappingRule.MonthlyPayroll.EmployeeNumber, BOVoucher.VoucherTypeCode, BOVoucherEmployeeMappingRule.MonthlyPayroll.PayMonth, ErrorRecordNumber, _
                        VacationPaidPartialIncreaseReconciliationCost, ReverseDescription, BOVoucher)
                    End If
                End If
            Next

        End Sub

        ''' <summary>
        ''' Posts the paid-vacation partial-decrease reconciliation. It uses the same rule filter as
        ''' the paid increase sub, with MonthlyPayrollVacationTop2 and EmployeeMovementTop1 both
        ''' Nothing, and the same flag patterns as the adjustment decrease sub.
        ''' </summary>
        Private Sub CreateAccrualVacationPartialDecreasePaidReconciliationDetails(ByVal STManager As IST, ByVal MonthlyPayrollsVacation As List(Of MonthlyPayrollVacation), _
     ByRef BOVoucher As Raldano.Daltedex.Entities.BOVoucher, ByVal BOTCodeSources As List(Of BOTCodeSource), ByVal MonthDaysModeCode As String, _
     ByVal EmployeesVacationEntitlements As List(Of EmployeeVacationEntitlement), ByVal EmployeesWithRules As List(Of BOVoucherEmployeeMappingRule), ByVal PartialDecreases As List(Of EmployeeMovement), ByRef RecordNumber As Integer, ByRef ErrorRecordNumber As Integer)
            ' This is the cost list for paid vacations under partial decreases; it is computed
            ' once and shared by every rule in the loop.
            Dim MonthlyPayrollVacationCosts As List(Of MonthlyPayrollVacationCost) = Me.GetMonthlyPayrollVacationPaidPartialDecreaseReconciliationCost(MonthlyPayrollsVacation, _
            EmployeesVacationEntitlements, PartialDecreases, MonthDaysModeCode)

            ' Only rules without a MonthlyPayrollVacationTop2 and without an EmployeeMovementTop1
            ' are processed; the list is copied by ToList before filtering.
            For Each BOVoucherEmployeeMappingRule In EmployeesWithRules.ToList() _
          .Where(Function(GroupByItems) GroupByItems.MonthlyPayrollVacationTop2 Is Nothing _
          AndAlso GroupByItems.EmployeeMovementTop1 Is Nothing)

                ' The cost entry for the rule's vacation type must exist, since its fields are
                ' read directly below.
                Dim MonthlyPayrollVacationCost As MonthlyPayrollVacationCost = MonthlyPayrollVacationCosts _
         .Where(Function(GroupByItems) GroupByItems.VacationTypeCode = BOVoucherEmployeeMappingRule.VacationTypeCode).FirstOrDefault()
                Dim VacationPaidPartialDecreaseReconciliationCost As Decimal = MonthlyPayrollVacationCost.Cost

                Dim DescriptionPrefix As String = "Vacation type: " + MonthlyPayrollVacationCost.VacationTypeName

                Dim Description As String
                ' A positive cost gives (True, True) for AP and (False, False) for expense; for a
                ' cost of 200 both lines carry 200.
                If VacationPaidPartialDecreaseReconciliationCost > 0 Then
                    Description = DescriptionPrefix + "-AP partial decrease reconciliation for paid vacations"
                    ' The AP side is posted only when the credit account is set; otherwise the
                    ' cost is logged under the rule's payroll data.
                    If BOVoucherEmployeeMappingRule.CRAccountNumber IsNot Nothing Then
                        Me.UpdateVoucherDetails(STManager, BOVoucherEmployeeMappingRule, True, True, _
                                VacationPaidPartialDecreaseReconciliationCost, Description, RecordNumber, BOVoucher, MonthlyPayrollVacationCost.VacationTypeCode, BOTCodeSources)
                    Else
                        Me.InsertBOErrorLog(BOVoucherEmployeeMappingRule.MonthlyPayroll.ClusterCode, BOVoucherEmployeeMappingRule.MonthlyPayroll.PropertyCode, _
                        BOVoucherEmployeeMappingRule.MonthlyPayroll.EmployeeNumber, BOVoucher.VoucherTypeCode, BOVoucherEmployeeMappingRule.MonthlyPayroll.PayMonth, ErrorRecordNumber, _
                        VacationPaidPartialDecreaseReconciliationCost, Description, BOVoucher)
                    End If
                    Description = DescriptionPrefix + "-Expense partial decrease reconciliation for paid vacations"
                    ' The expense side is posted only when the debit account is set, independent
                    ' of the AP outcome.
                    If BOVoucherEmployeeMappingRule.DBAccountNumber IsNot Nothing Then
                        Me.UpdateVoucherDetails(STManager, BOVoucherEmployeeMappingRule, False, False, _
                                VacationPaidPartialDecreaseReconciliationCost, Description, RecordNumber, BOVoucher, MonthlyPayrollVacationCost.VacationTypeCode, BOTCodeSources)
                    Else
                        Me.InsertBOErrorLog(BOVoucherEmployeeMappingRule.MonthlyPayroll.ClusterCode, BOVoucherEmployeeMappingRule.MonthlyPayroll.PropertyCode, _
                        BOVoucherEmployeeMappingRule.MonthlyPayroll.EmployeeNumber, BOVoucher.VoucherTypeCode, BOVoucherEmployeeMappingRule.MonthlyPayroll.PayMonth, ErrorRecordNumber, _
                        VacationPaidPartialDecreaseReconciliationCost, Description, BOVoucher)
                    End If
                ElseIf VacationPaidPartialDecreaseReconciliationCost < 0 Then
                    ' A negative cost is made absolute and the first flag on each side is
                    ' inverted; a cost of zero reaches neither branch and writes nothing.
                    VacationPaidPartialDecreaseReconciliationCost = Math.Abs(VacationPaidPartialDecreaseReconciliationCost)
                    Dim ReverseDescription As String
                    ReverseDescription = DescriptionPrefix + "-AP parital decrease reconciliation for paid vacations"
                    ' The reversed AP line needs the credit account, and the absolute amount is
                    ' what gets logged if it is missing.
                    If BOVoucherEmployeeMappingRule.CRAccountNumber IsNot Nothing Then
                        Me.UpdateVoucherDetails(STManager, BOVoucherEmployeeMappingRule, False, True, _
                                VacationPaidPartialDecreaseReconciliationCost, ReverseDescription, RecordNumber, BOVoucher, MonthlyPayrollVacationCost.VacationTypeCode, BOTCodeSources)
                    Else
                        Me.InsertBOErrorLog(BOVoucherEmployeeMappingRule.MonthlyPayroll.ClusterCode, BOVoucherEmployeeMappingRule.MonthlyPayroll.PropertyCode, _
                        BOVoucherEmployeeMappingRule.MonthlyPayroll.EmployeeNumber, BOVoucher.VoucherTypeCode, BOVoucherEmployeeMappingRule.MonthlyPayroll.PayMonth, ErrorRecordNumber, _
                        VacationPaidPartialDecreaseReconciliationCost, ReverseDescription, BOVoucher)
                    End If
                    ReverseDescription = DescriptionPrefix + "-Expense partial decrease reconciliation for paid vacations"
                    ' The reversed expense line needs the debit account.
                    If BOVoucherEmployeeMappingRule.DBAccountNumber IsNot Nothing Then
                        Me.UpdateVoucherDetails(STManager, BOVoucherEmployeeMappingRule, True, False, _
                                VacationPaidPartialDecreaseReconciliationCost, ReverseDescription, RecordNumber, BOVoucher, MonthlyPayrollVacationCost.VacationTypeCode, BOTCodeSources)
                    Else
                        Me.InsertBOErrorLog(BOVoucherEmployeeMappingRule.MonthlyPayroll.ClusterCode, BOVoucherEmployeeMappingRule.MonthlyPayroll.PropertyCode, _
                        BOVoucherEmployeeMappingRule.MonthlyPayroll.EmployeeNumber, BOVoucher.VoucherTypeCode, BOVoucherEmployeeMappingRule.MonthlyPayroll.PayMonth, ErrorRecordNumber, _
                        VacationPaidPartialDecreaseReconciliationCost, ReverseDescription, BOVoucher)
                    End If
                End If
            Next

        End Sub
        ''' <summary>
        ''' Posts the taken-vacation partial-increase reconciliation for rules whose
        ''' MonthlyPayrollVacationTop3 and EmployeeMovementTop1 are both Nothing. Unlike the
        ''' adjustment and paid subs, it has no sign check. Every filtered rule gets an AP line with
        ''' (False, True) and an expense line with (True, False), carrying the cost as computed, so
        ''' a zero cost is still posted and a negative cost is passed on with its sign.
        ''' </summary>
        Private Sub CreateAccrualVacationPartialIncreaseTakenReconciliationDetails(ByVal STManager As IST, ByVal MonthlyPayrollsVacation As List(Of MonthlyPayrollVacation), _
      ByRef BOVoucher As Raldano.Daltedex.Entities.BOVoucher, ByVal BOTCodeSources As List(Of BOTCodeSource), ByVal MonthDaysModeCode As String, _
      ByVal EmployeesVacationEntitlements As List(Of EmployeeVacationEntitlement), ByVal EmployeesWithRules As List(Of BOVoucherEmployeeMappingRule), ByVal PartialIncreases As List(Of EmployeeMovement), ByRef RecordNumber As Integer, ByRef ErrorRecordNumber As Integer)
            ' This is the cost list for taken vacations under partial increases; it is computed
            ' once before the loop.
            Dim MonthlyPayrollVacationCosts As List(Of MonthlyPayrollVacationCost) = Me.GetMonthlyPayrollVacationTakenPartialIncreaseReconciliationCost(MonthlyPayrollsVacation, _
            EmployeesVacationEntitlements, PartialIncreases, MonthDaysModeCode)

            ' Taken rules are filtered on MonthlyPayrollVacationTop3, and EmployeeMovementTop1
            ' must still be Nothing.
            For Each BOVoucherEmployeeMappingRule In EmployeesWithRules.ToList() _
          .Where(Function(GroupByItems) GroupByItems.MonthlyPayrollVacationTop3 Is Nothing _
          AndAlso GroupByItems.EmployeeMovementTop1 Is Nothing)

                ' As in the other subs, the rule's vacation type must have an entry in the cost
                ' list, because Cost and VacationTypeName are read from the result unchecked.
                Dim MonthlyPayrollVacationCost As MonthlyPayrollVacationCost = MonthlyPayrollVacationCosts _
         .Where(Function(GroupByItems) GroupByItems.VacationTypeCode = BOVoucherEmployeeMappingRule.VacationTypeCode).FirstOrDefault()
                Dim VacationTakenPartialIncreaseReconciliationCost As Decimal = MonthlyPayrollVacationCost.Cost

                Dim DescriptionPrefix As String = "Vacation type: " + MonthlyPayrollVacationCost.VacationTypeName

                Dim Description As String

                ' With no branching on sign, the AP line is written for any cost value; for
                ' example, 0, -45 and 45 all produce a line with the flags (False, True).
                Description = DescriptionPrefix + "-AP partial increase reconciliation for taken vacations"
                ' A missing credit account sends the unmodified cost and text to the error log
                ' instead of posting.
                If BOVoucherEmployeeMappingRule.CRAccountNumber IsNot Nothing Then
                    Me.UpdateVoucherDetails(STManager, BOVoucherEmployeeMappingRule, False, True, _
                           VacationTakenPartialIncreaseReconciliationCost, Description, RecordNumber, BOVoucher, MonthlyPayrollVacationCost.VacationTypeCode, BOTCodeSources)
                Else
                    Me.InsertBOErrorLog(BOVoucherEmployeeMappingRule.MonthlyPayroll.ClusterCode, BOVoucherEmployeeMappingRule.MonthlyPayroll.PropertyCode, _
                    BOVoucherEmployeeMappingRule.MonthlyPayroll.EmployeeNumber, BOVoucher.VoucherTypeCode, BOVoucherEmployeeMappingRule.MonthlyPayroll.PayMonth, ErrorRecordNumber, _
                    VacationTakenPartialIncreaseReconciliationCost, Description, BOVoucher)
                End If
                ' On the expense side, the debit account check is made separately from the credit
                ' check above.
                Description = DescriptionPrefix + "-Expense partial increase reconciliation for taken vacations"
                ' When the debit account is set, the expense line is posted with (True, False) and
                ' the same unmodified cost.
                If BOVoucherEmployeeMappingRule.DBAccountNumber IsNot Nothing Then
                    Me.UpdateVoucherDetails(STManager, BOVoucherEmployeeMappingRule, True, False, _
                           VacationTakenPartialIncreaseReconciliationCost, Description, RecordNumber, BOVoucher, MonthlyPayrollVacationCost.VacationTypeCode, BOTCodeSources)
                Else
                    Me.InsertBOErrorLog(BOVoucherEmployeeMappingRule.MonthlyPayroll.ClusterCode, BOVoucherEmployeeMappingRule.MonthlyPayroll.PropertyCode, _
                    BOVoucherEmployeeMappingRule.MonthlyPayroll.EmployeeNumber, BOVoucher.VoucherTypeCode, BOVoucherEmployeeMappingRule.MonthlyPayroll.PayMonth, ErrorRecordNumber, _
                    VacationTakenPartialIncreaseReconciliationCost, Description, BOVoucher)
                End If
            Next

        End Sub

        ''' <summary>
        ''' Posts the taken-vacation partial-decrease reconciliation with the same filter as the
        ''' taken increase sub and, like it, no sign check. It uses the decrease flag pattern,
        ''' (True, True) for AP and (False, False) for expense, whatever the sign of the cost.
        ''' </summary>
        Private Sub CreateAccrualVacationPartialDecreaseTakenReconciliationDetails(ByVal STManager As IST, ByVal MonthlyPayrollsVacation As List(Of MonthlyPayrollVacation), _
     ByRef BOVoucher As Raldano.Daltedex.Entities.BOVoucher, ByVal BOTCodeSources As List(Of BOTCodeSource), ByVal MonthDaysModeCode As String, _
     ByVal EmployeesVacationEntitlements As List(Of EmployeeVacationEntitlement), ByVal EmployeesWithRules As List(Of BOVoucherEmployeeMappingRule), ByVal PartialDecreases As List(Of EmployeeMovement), ByRef RecordNumber As Integer, ByRef ErrorRecordNumber As Integer)
            ' This is the cost list for taken vacations under partial decreases, built once from
            ' the same inputs as the other subs.
            Dim MonthlyPayrollVacationCosts As List(Of MonthlyPayrollVacationCost) = Me.GetMonthlyPayrollVacationTakenPartialDecreaseReconciliationCost(MonthlyPayrollsVacation, _
            EmployeesVacationEntitlements, PartialDecreases, MonthDaysModeCode)

            ' Only rules with no MonthlyPayrollVacationTop3 and no EmployeeMovementTop1 are
            ' processed.
            For Each BOVoucherEmployeeMappingRule In EmployeesWithRules.ToList() _
          .Where(Function(GroupByItems) GroupByItems.MonthlyPayrollVacationTop3 Is Nothing _
          AndAlso GroupByItems.EmployeeMovementTop1 Is Nothing)

                ' The lookup expects one matching entry per vacation type; only the first match is
                ' used if there are more.
                Dim MonthlyPayrollVacationCost As MonthlyPayrollVacationCost = MonthlyPayrollVacationCosts _
         .Where(Function(GroupByItems) GroupByItems.VacationTypeCode = BOVoucherEmployeeMappingRule.VacationTypeCode).FirstOrDefault()
                Dim VacationTakenPartialDecreaseReconciliationCost As Decimal = MonthlyPayrollVacationCost.Cost

                Dim DescriptionPrefix As String = "Vacation type: " + MonthlyPayrollVacationCost.VacationTypeName

                Dim Description As String

                ' The AP line is written for every filtered rule regardless of sign; a cost of -30
                ' is posted as -30 with (True, True).
                Description = DescriptionPrefix + "-AP partial decrease reconciliation for taken vacations"
                If BOVoucherEmployeeMappingRule.CRAccountNumber IsNot Nothing Then
                    ' The AP line is posted with the credit account present; otherwise the raw
                    ' cost is logged.
                    Me.UpdateVoucherDetails(STManager, BOVoucherEmployeeMappingRule, True, True, _
                            VacationTakenPartialDecreaseReconciliationCost, Description, RecordNumber, BOVoucher, MonthlyPayrollVacationCost.VacationTypeCode, BOTCodeSources)
                Else
                    Me.InsertBOErrorLog(BOVoucherEmployeeMappingRule.MonthlyPayroll.ClusterCode, BOVoucherEmployeeMappingRule.MonthlyPayroll.PropertyCode, _
                    BOVoucherEmployeeMappingRule.MonthlyPayroll.EmployeeNumber, BOVoucher.VoucherTypeCode, BOVoucherEmployeeMappingRule.MonthlyPayroll.PayMonth, ErrorRecordNumber, _
                    VacationTakenPartialDecreaseReconciliationCost, Description, BOVoucher)
                End If
                ' The expense description and posting follow the same no-sign-check rule as the AP
                ' side above.
                Description = DescriptionPrefix + "-Expense partial decrease reconciliation for taken vacations"
                If BOVoucherEmployeeMappingRule.DBAccountNumber IsNot Nothing Then
                    ' The expense line uses (False, False), the opposite of the increase sub's
                    ' (True, False) for the same side.
                    Me.UpdateVoucherDetails(STManager, BOVoucherEmployeeMappingRule, False, False, _
                            VacationTakenPartialDecreaseReconciliationCost, Description, RecordNumber, BOVoucher, MonthlyPayrollVacationCost.VacationTypeCode, BOTCodeSources)
                Else
                    ' If the debit account is missing, only this expense side is logged; any AP
                    ' line already written for the rule stays on the voucher.
                    Me.InsertBOErrorLog(BOVoucherEmployeeMappingRule.MonthlyPayroll.ClusterCode, BOVoucherEmployeeMappingRule.MonthlyPayroll.PropertyCode, _
                    BOVoucherEmployeeMappingRule.MonthlyPayroll.EmployeeNumber, BOVoucher.VoucherTypeCode, BOVoucherEmployeeMappingRule.MonthlyPayroll.PayMonth, ErrorRecordNumber, _
                    VacationTakenPartialDecreaseReconciliationCost, Description, BOVoucher)
                End If
            Next

        End Sub

#End Region


#End Region

    End Class
End Namespace
